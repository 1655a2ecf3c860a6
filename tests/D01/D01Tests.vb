Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports Xunit

Namespace D01

    ''' <summary>
    ''' 見積入力 (D01): the screen as its start opens it; the new-slip numbering (F7), the edit and
    ''' delete key entry (F8 / F9), the help line of the focused field and the showing of one
    ''' detail line, which is all the first commit holds of the program.
    ''' </summary>
    <Collection("D01")>
    Public Class D01Tests
        Implements IDisposable

        ''' <summary>
        ''' A snapshot of the globals taken before the constructor body runs. Dispose restores it,
        ''' so changes such as gunyUSE_SOUKO do not leak into other tests.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub New()
            TestEnv.SetStartValues("TD01", "PCD01", "D01", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.D01." & Process.GetCurrentProcess().Id))
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            ' Resets the quotation numbering before each test, because tests change or delete it.
            Undo()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>The quotation numbering of db/data.sql: perpetual numbers, none drawn yet.</summary>
        Private Shared Sub Undo()
            ' The row is deleted and then inserted again, so it comes back whether a test changed
            ' SAIBANHOU or removed it. With DEN_NO 0, the new-slip screen shows 1 as its next
            ' number.
            TestEnv.Exec("DELETE FROM C03_SAIBAN WHERE KAISYA_CD = @p0 AND DEN_BNR = 'C'", TestEnv.KaiCd)
            TestEnv.Exec("INSERT INTO C03_SAIBAN (KAISYA_CD, DEN_BNR, KIKAN, SAIBANHOU, MIN_NO, MAX_NO, DATA_NO, DEN_NO, INPMAN, CNTER) VALUES (@p0, 'C', '', 4, 1, 0, 0, 0, '9999', 0)", TestEnv.KaiCd)
        End Sub

        ''' <summary>
        ''' Runs PI_Body on a shown and settled screen.
        ''' </summary>
        Private Shared Sub WithScreen(ByVal PI_Body As Action(Of FRM_D01_001, ModalDriver))
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim frm As New FRM_D01_001
                           Try
                               frm.Show()
                               ' Waits up to 20 s until the form is visible and has a handle.
                               Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 20000, "the screen to show")
                               ' A further 200 ms of pumping lets the loading code set the first
                               ' focus and the help line before the body asserts.
                               Ui.PumpFor(200)
                               PI_Body(frm, drv)
                           Finally
                               frm.Close()
                               frm.Dispose()
                           End Try
                       End Using
                   End Sub)
        End Sub

        Private Shared Function Txt(ByVal frm As Form, ByVal PI_Name As String) As Control
            ' Looks a control up by name as a plain Control, so labels, text boxes and combos all
            ' expose Text and Enabled.
            Return Ui.Find(Of Control)(frm, PI_Name)
        End Function

        Private Shared Function Setumei(ByVal frm As Form) As String
            Return Txt(frm, "lblSetumei").Text
        End Function

        <Fact>
        Public Sub Start_NewSlipShowsTheNextQuotationNoAndAsksForTheCustomer()
            WithScreen(Sub(frm, drv)
                           Assert.Equal("新規", Txt(frm, "lblMode").Text)
                           Assert.Equal("1", Txt(frm, "txtMitNo").Text)
                           Assert.False(Txt(frm, "txtMitNo").Enabled)
                           Assert.True(Txt(frm, "txtTokskCd").Focused)
                           Assert.StartsWith("【得意先】", Setumei(frm))
                           Assert.Equal("請求時外税", Txt(frm, "cboTaxProcFl").Text)
                           ' only shown: the number is not taken
                           Assert.Equal(0, CInt(TestEnv.Query("SELECT DEN_NO FROM C03_SAIBAN WHERE KAISYA_CD = @p0 AND DEN_BNR = 'C'", TestEnv.KaiCd).Rows(0)(0)))
                           ' The screen opens without any message box.
                           Assert.Equal("", drv.AllMessages())
                       End Sub)
        End Sub

        <Fact>
        Public Sub F8AndF9_ClearTheKeyOnceAndAskForTheQuotationNo()
            WithScreen(Sub(frm, drv)
                           ' A customer code is typed first so that the test can show F8 clears
                           ' it.
                           Txt(frm, "txtTokskCd").Text = "T1001"
                           Ui.PressKey(frm, Keys.F8)
                           Ui.PumpFor(100)
                           Assert.Equal("修正", Txt(frm, "lblMode").Text)
                           Assert.Equal("", Txt(frm, "txtMitNo").Text)
                           Assert.Equal("", Txt(frm, "txtTokskCd").Text)
                           Assert.False(Txt(frm, "txtTokskCd").Enabled)
                           Assert.True(Txt(frm, "txtMitNo").Focused)
                           Assert.StartsWith("【見積No】", Setumei(frm))
                           ' edit -> delete keeps the number typed
                           Txt(frm, "txtMitNo").Text = "6501"
                           Ui.PressKey(frm, Keys.F9)
                           Ui.PumpFor(100)
                           Assert.Equal("削除", Txt(frm, "lblMode").Text)
                           Assert.Equal("6501", Txt(frm, "txtMitNo").Text)
                           ' back to new: the number is drawn again
                           Ui.PressKey(frm, Keys.F7)
                           Ui.PumpFor(100)
                           Assert.Equal("1", Txt(frm, "txtMitNo").Text)
                           Assert.Equal("", drv.AllMessages())
                       End Sub)
        End Sub

        <Fact>
        Public Sub NewSlip_ManualNumberingAsksForTheNo_AndAMissingNumberingIsSaid()
            ' With SAIBANHOU 1, the new slip shows an empty number field that is enabled and
            ' focused, as the assertions below check.
            TestEnv.Exec("UPDATE C03_SAIBAN SET SAIBANHOU = 1 WHERE KAISYA_CD = @p0 AND DEN_BNR = 'C'", TestEnv.KaiCd)
            WithScreen(Sub(frm, drv)
                           Assert.Equal("", Txt(frm, "txtMitNo").Text)
                           Assert.True(Txt(frm, "txtMitNo").Enabled)
                           Assert.True(Txt(frm, "txtMitNo").Focused)
                           Assert.Equal("", drv.AllMessages())
                           ' The numbering row is deleted while the screen is open, so the F7 that
                           ' follows finds no numbering.
                           TestEnv.Exec("DELETE FROM C03_SAIBAN WHERE KAISYA_CD = @p0 AND DEN_BNR = 'C'", TestEnv.KaiCd)
                           Ui.PressKey(frm, Keys.F8)
                           Ui.PressKey(frm, Keys.F7)
                           Ui.PumpFor(200)
                           ' A message is shown for the missing numbering.
                           Assert.NotEqual("", drv.AllMessages())
                           ' the key stays as it was (edit mode), nothing drawn
                           Assert.Equal("修正", Txt(frm, "lblMode").Text)
                       End Sub)
        End Sub

        <Fact>
        Public Sub HelpLine_FollowsTheFocusedFieldAndTheGridColumn()
            WithScreen(Sub(frm, drv)
                           Txt(frm, "txtDenYmd").Focus()
                           Ui.PumpFor(50)
                           Assert.Equal("【見積日】必須項目です", Setumei(frm))
                           Ui.Find(Of RadioButton)(frm, "optMitState1").Focus()
                           Ui.PumpFor(50)
                           Assert.StartsWith("【状況】", Setumei(frm))
                           ' Called through reflection with a control name, a row and a column. A
                           ' grid column is chosen with an empty name: column 9 gives the quantity
                           ' line and column 7 the warehouse line.
                           Ui.CallPrivate(frm, "ShowSetumei", "", 0, 9)
                           Assert.StartsWith("【見積数量】", Setumei(frm))
                           Ui.CallPrivate(frm, "ShowSetumei", "", 0, 7)
                           Assert.StartsWith("【倉庫】", Setumei(frm))
                           ' With warehouses switched off, the warehouse column has no help line.
                           ' m_saved restores the global.
                           FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Nasi
                           Ui.CallPrivate(frm, "ShowSetumei", "", 0, 7)
                           Assert.Equal("", Setumei(frm))
                           ' F11 and a hidden column have no line
                           Ui.CallPrivate(frm, "ShowSetumei", "btnF11", -1, -1)
                           Assert.Equal("", Setumei(frm))
                           Ui.CallPrivate(frm, "ShowSetumei", "", 0, 30)
                           Assert.Equal("", Setumei(frm))
                       End Sub)
        End Sub

        Private Shared Function OneLine() As CLS_D01_Mit.gtypMitBd
            Dim bd As New CLS_D01_Mit.gtypMitBd
            bd.Initialize()
            ' Quantity 50 × unit price 100 gives the amount 5,000.
            bd.LINE_NO = 1 : bd.DENKU_CD = "011" : bd.DENKU_RM = "掛売上" : bd.HIN_CD = "A0001" : bd.HIN_NM1 = "ボールペン黒"
            bd.SOUKO_CD = "0001" : bd.SOUKO_RM = "本社倉庫" : bd.SUR = 50 : bd.TANKA = 100 : bd.KIN = 5000
            ' The memo contains a line break, to show that the grid cell joins it into one line.
            bd.LOSS_FL = FKDef.genmMitLossFl.Sittyu : bd.SET_OYAKO_FL = FKDef.genmSetOyakoFl.Oya : bd.MEI_MEMO = "至急" & vbCrLf & "確認"
            Return bd
        End Function

        <Fact>
        Public Sub DetailLine_ShowsTheLine_WarehouseOnlyWhenUsed_RowDeleteLockedInDelete()
            WithScreen(Sub(frm, drv)
                           Dim sheet As SheetView = Ui.Find(Of FpSpread)(frm, "spd1").ActiveSheet
                           ' args is kept in a variable so that its third element can be read
                           ' after the call.
                           Dim args() As Object = {0, OneLine(), ""}
                           Assert.Equal(0, CInt(Ui.CallPrivate(frm, "SetSpd_OneLine", args)))
                           Assert.Equal("A0001", sheet.Cells(0, 4).Text)
                           Assert.Equal("本社倉庫", sheet.Cells(0, 7).Text)
                           Assert.Equal(True, CBool(sheet.Cells(0, 1).Value))
                           Assert.Equal("セット", sheet.Cells(0, 19).Text)
                           ' The CrLf is dropped: "至急" and "確認" are shown joined.
                           Assert.Equal("至急確認", sheet.Cells(0, 24).Text)
                           Assert.Equal(5000D, CDec(sheet.Cells(0, 15).Value))
                           Assert.False(sheet.Cells(0, 0).Locked)

                           ' The warehouse use is switched off and the screen is put in delete
                           ' mode before the second line is shown.
                           FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Nasi
                           Ui.PressKey(frm, Keys.F9)
                           args = {1, OneLine(), ""}
                           Assert.Equal(0, CInt(Ui.CallPrivate(frm, "SetSpd_OneLine", args)))
                           Assert.Equal("", sheet.Cells(1, 7).Text)
                           ' In delete mode, the row-delete cell of the new line is locked.
                           Assert.True(sheet.Cells(1, 0).Locked)
                           Assert.Equal("", CStr(args(2)))
                       End Sub)
        End Sub

    End Class

End Namespace
