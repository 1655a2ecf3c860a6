Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace D11

    ''' <summary>
    ''' The checks that the D11 jobs rest on: the harmless mistakes of the slip (its own messages,
    ''' nothing saved), of the copy dialog and of the stock check's period.
    ''' </summary>
    <Collection("D11")>
    Public Class D11RuleTests
        Implements IDisposable

        ''' <summary>
        ''' Read once when the test instance is built, so Dispose hands D11Env.Leave the same
        ''' program id that was current at construction, whatever the shared field holds by then.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>
        ''' xUnit builds a fresh instance for each test and disposes it afterwards, so every test
        ''' ends by clearing the D11 data and then leaving the environment with the saved id.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            D11Data.Clear()
            D11Env.Leave(m_pgId)
        End Sub

        ''' <summary>
        ''' ZZZ999 is taken to be a code the seed does not hold; the test needs three things: the
        ''' customer search form appeared, the code box was emptied and the mode stayed Add_1.
        ''' </summary>
        <Fact>
        Public Sub UnknownCustomer_IsClearedAndTheSearchOpens()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           Dim searched As Boolean = False
                           ' The handler records that the search form came up and closes it at
                           ' once; if the form never appears the flag stays False and the first
                           ' assert fails with its message.
                           s.Driver.When(Of FRM_FK02_001)(Sub(f)
                                                               searched = True
                                                               f.Close()
                                                           End Sub)
                           s.Enter("txtTokskCd", "ZZZ999")
                           s.Driver.Check()
                           Assert.True(searched, "the customer search did not open")
                           Assert.Equal("", s.Txt("txtTokskCd").Text)
                           ' The mode stays Add_1 here, while a refused save in SaveRefused leaves
                           ' Add_2: an unknown customer keeps the screen at its first stage.
                           Assert.Equal("Add_1", s.Mode)
                       End Using
                   End Sub)
        End Sub

        ''' <summary>F5 on the slip with the mistake PI_Make makes; its message comes and nothing is saved.</summary>
        Private Shared Sub SaveRefused(ByVal PI_Toksk As String, ByVal PI_Make As Action(Of D11Screen), ByVal PI_Msg As String)
            ' Each call seeds afresh and opens its own screen, so callers may invoke it several
            ' times in one test without one case leaking into the next. PI_Msg is matched with
            ' Assert.Contains against all collected messages, so other messages may appear
            ' alongside it.
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           s.Enter("txtTokskCd", PI_Toksk)
                           ' PI_Make runs after the customer is entered, so its change is the last
                           ' one before F5; an empty lambda leaves the grid untouched.
                           PI_Make(s)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Contains(PI_Msg, s.Driver.AllMessages())
                           Assert.Equal("Add_2", s.Mode)
                           ' Zero rows proves nothing was written, given the seed leaves the slip
                           ' table empty as the other tests also assume.
                           Assert.Equal(0, D11Data.Slips().Rows.Count)
                       End Using
                   End Sub)
        End Sub

        ''' <summary>
        ''' Fills row 0 with the seeded product and a quantity of 1 and leaves the amount column to
        ''' the screen; EmptiedAmountCell relies on that computed amount being nonzero.
        ''' </summary>
        Private Shared Sub OneLine(ByVal s As D11Screen)
            s.GoCell(0, "HIN_CD")
            s.TypeInCell(D11Data.Hin)
            s.GoCell(0, "SUR")
            s.TypeInCell(1D)
        End Sub

        ''' <summary>A rental line (R0002) whose 明細終了日 is PI_End.</summary>
        Private Shared Sub RentalLine(ByVal s As D11Screen, ByVal PI_End As Date)
            ' Same steps as OneLine but with product R0002 and a third cell, the line end date,
            ' typed as eight-digit yyyyMMdd text.
            s.GoCell(0, "HIN_CD")
            s.TypeInCell("R0002")
            s.GoCell(0, "SUR")
            s.TypeInCell(1D)
            s.GoCell(0, "MEI_END_YMD")
            s.TypeInCell(PI_End.ToString("yyyyMMdd"))
        End Sub

        <Fact>
        Public Sub LineEndDate_BeforeTheDeliveryDate_IsRefused_AfterItSaves()
            ' First half: an end date of yesterday, before a delivery date of today, must be
            ' refused. Second half: five days ahead must save exactly one slip.
            SaveRefused(D11Data.Toksk, Sub(s) RentalLine(s, Today.AddDays(-1)), "明細返却日には納品日以降の日付を入力して下さい。")
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           s.Enter("txtTokskCd", D11Data.Toksk)
                           RentalLine(s, Today.AddDays(5))
                           ' If the stock-check window FRM_FK23 opens during the save, this
                           ' handler closes it so the save can go on.
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal(1, D11Data.Slips().Rows.Count)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub EmptiedAmountCell_LeavesTheLineAtZero()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           s.Enter("txtTokskCd", D11Data.Toksk)
                           OneLine(s)
                           s.GoCell(0, "KIN")
                           ' Guards against a trivial pass: unless the amount is nonzero first,
                           ' the final zero assert would prove nothing.
                           Assert.NotEqual(0D, CDec(s.Cell(0, "KIN")))
                           ' The amount's digits taken away with BackSpace, then Enter.
                           Dim ed As TextBox = DirectCast(s.Editor, TextBox)
                           ' Setting Text in code resets a WinForms TextBox's Modified flag, so it
                           ' is set back to True to look like a user's edit that the grid must
                           ' commit.
                           ed.Text = ""
                           ed.Modified = True
                           Ui.PressKey(ed, Keys.Enter)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           ' An empty message string means the blank amount raised no error; the
                           ' assert after it requires the cell to hold 0 rather than keep the old
                           ' amount.
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Equal(0D, CDec(s.Cell(0, "KIN")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub NoLines_IsRefused()
            ' The lambda does nothing, so the grid has no rows when F5 is pressed.
            SaveRefused(D11Data.Toksk, Sub(s)
                                           ' nothing entered in the grid
                                       End Sub, "明細を1行以上入力して下さい。")
        End Sub

        <Fact>
        Public Sub HeaderFieldsLeftEmpty_AreRefused()
            ' Two independent runs; each first fills one valid line, so the only gap left is the
            ' header field being tested.
            SaveRefused(D11Data.Toksk, Sub(s)
                                           OneLine(s)
                                           Dim d As GrapeCity.Win.Editors.GcDate = CType(s.Txt("txtDenYmd"), GrapeCity.Win.Editors.GcDate)
                                           d.Focus()
                                           ' Setting the GcDate's Value to Nothing leaves the slip
                                           ' date empty, as if the user had deleted it.
                                           d.Value = Nothing
                                       End Sub, "売上日を入力して下さい。")
            SaveRefused(D11Data.Toksk, Sub(s)
                                           OneLine(s)
                                           Dim t As Control = s.Txt("txtTanCd")
                                           t.Focus()
                                           t.Text = ""
                                       End Sub, "担当者を入力して下さい。")
        End Sub

        <Fact>
        Public Sub ClosingDateBeforeTheSlipDate_IsRefused()
            ' D11002 closes per slip: its closing date is entered on the slip.
            SaveRefused(D11Data.TokskTudo, Sub(s)
                                               OneLine(s)
                                               ' Yesterday is earlier than a slip date of today,
                                               ' which is what the expected message objects to.
                                               Dim d As GrapeCity.Win.Editors.GcDate = CType(s.Txt("txtSimeYmd"), GrapeCity.Win.Editors.GcDate)
                                               d.Focus()
                                               d.Value = Today.AddDays(-1)
                                           End Sub, "請求締日には売上日以降の日付を入力して下さい。")
        End Sub

        <Fact>
        Public Sub FirstInputDate_RefusesAnEarlierSlipDate()
            ' The check reads the operating setting again (C15_UNYO) before it runs.
            Dim today As String = Date.Today.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
            ' Reads the company-wide row (empty PG_ID and TAN_CD) so Finally can put it back;
            ' Rows(0) requires that the row exists.
            Dim was As String = CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = '' AND TAN_CD = '' AND UNYO_KEY = 'INP_MIN_YMD'", TestEnv.KaiCd).Rows(0)(0))
            ' Sets the earliest allowed input date to today, so a slip date of yesterday falls
            ' before it.
            TestEnv.Exec("UPDATE C15_UNYO SET UNYO_VAL = @p1 WHERE KAISYA_CD = @p0 AND PG_ID = '' AND TAN_CD = '' AND UNYO_KEY = 'INP_MIN_YMD'", TestEnv.KaiCd, today)
            ' Try/Finally restores the setting even when an assertion fails, since the row is
            ' shared by every later test.
            Try
                SaveRefused(D11Data.Toksk, Sub(s)
                                               OneLine(s)
                                               Dim d As GrapeCity.Win.Editors.GcDate = CType(s.Txt("txtDenYmd"), GrapeCity.Win.Editors.GcDate)
                                               d.Focus()
                                               d.Value = Date.Today.AddDays(-1)
                                           End Sub, "売上日には、入力可能年月日自(" & Date.Today.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & ")以降の日付のみ入力可能です。")
            Finally
                ' Puts the saved value back, then reloads the operating settings so what is held
                ' in memory matches the row again; err receives any error text and is not checked.
                TestEnv.Exec("UPDATE C15_UNYO SET UNYO_VAL = @p1 WHERE KAISYA_CD = @p0 AND PG_ID = '' AND TAN_CD = '' AND UNYO_KEY = 'INP_MIN_YMD'", TestEnv.KaiCd, was)
                Dim err As String = ""
                FK01.FK01_GetUnyoInfoComm(err)
            End Try
        End Sub

        ''' <summary>
        ''' Four handlers are given for FRM_D11_004, one per appearance of the dialog: empty code,
        ''' unknown code, per-slip closing with tax on the bill, then Cancel. Each of the first
        ''' three OK presses must be refused for the dialog to come back.
        ''' </summary>
        <Fact>
        Public Sub CopyDialog_RefusesAnEmptyOrUnknownCustomerAndPerSlipClosingWithTaxOnTheBill()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           s.AddSlip(D11Data.Toksk, D11Data.Hin, 1D)
                           ' Opens the just-saved slip by its DEN_NO through F8, so F10 copies an
                           ' existing slip.
                           s.OpenSlip(Keys.F8, CStr(D11Data.Slips().Rows(0)("DEN_NO")))
                           s.Driver.When(Of FRM_D11_004)(
                               Sub(f)
                                   Ui.Find(Of Control)(f, "txtTokskCd_New").Text = ""
                                   Ui.Find(Of Button)(f, "btnOk").PerformClick()
                               End Sub,
                               Sub(f)
                                   Ui.Find(Of Control)(f, "txtTokskCd_New").Text = "ZZZ999"
                                   Ui.Find(Of Button)(f, "btnOk").PerformClick()
                               End Sub,
                               Sub(f)
                                   Ui.Find(Of Control)(f, "txtTokskCd_New").Text = D11Data.Toksk
                                   ' Selects the combo entry whose code is the enum value as text;
                                   ' with the next line this builds the refused pairing of
                                   ' per-slip closing and tax added on the bill.
                                   FK04.FK04_GetComboSelectIndex(Ui.Find(Of Control)(f, "cboSimeType_New"), CStr(CInt(FKDef.genmSimeType.Tudo)), True, 0, 0)
                                   FK04.FK04_GetComboSelectIndex(Ui.Find(Of Control)(f, "cboTaxProcFl_New"), CStr(CInt(FKDef.genmTaxProcFl.SeiqSoto)), True, 0, 0)
                                   Ui.Find(Of Button)(f, "btnOk").PerformClick()
                               End Sub,
                               Sub(f) Ui.Find(Of Button)(f, "btnCancel").PerformClick())
                           s.Key(Keys.F10)
                           s.Driver.Check()
                           Dim msgs As String = s.Driver.AllMessages()
                           Assert.Contains("得意先を入力して下さい。", msgs)
                           Assert.Contains("入力された得意先コードは存在しません。", msgs)
                           Assert.Contains("締切＝都度で税処理区分＝請求時外税の伝票は作成できません。", msgs)
                           ' Cancelled: the shown slip stays.
                           Assert.Equal("Edit_2", s.Mode)
                           ' Still one slip: none of the four dialog rounds produced a copy.
                           Assert.Equal(1, D11Data.Slips().Rows.Count)
                       End Using
                   End Sub)
        End Sub

        ''' <summary>
        ''' The form is built directly rather than from a slip. Two searches run: the first with its
        ''' default settings, the second with a chosen period whose end, 10 December, is ten days
        ''' before its start, 20 December. Between them both messages must appear.
        ''' </summary>
        <Fact>
        Public Sub StockCheckPeriod_NeedsAStartAndAnEndNotBeforeIt()
            Ui.Run(Sub()
                       D11Env.Init()
                       ' Both the driver and the form are disposed when the Using block ends; the
                       ' form is also closed explicitly before that.
                       Using d As New ModalDriver, f As New FRM_FK23("5", 0, "", "")
                           f.Show()
                           Ui.PumpFor(100)
                           Dim search As Button = Ui.Find(Of Button)(f, "btnSearch")
                           search.PerformClick()
                           Ui.PumpFor(100)
                           Ui.Find(Of RadioButton)(f, "radKikanSitei").Checked = True
                           Ui.Find(Of Control)(f, "txtKikanFr").Text = "2026/12/20"
                           Ui.Find(Of Control)(f, "txtKikanTo").Text = "2026/12/10"
                           search.PerformClick()
                           Ui.PumpFor(100)
                           d.Check()
                           Assert.Contains("期間の開始日を入力してください", d.AllMessages())
                           Assert.Contains("期間の終了日は開始日以降を指定してください", d.AllMessages())
                           f.Close()
                       End Using
                   End Sub)
        End Sub

        ''' <summary>
        ''' A layout check: the title menu must be visible with items, must not overlap the mode
        ''' label's rectangle, and its right edge must lie within the title panel's client width.
        ''' </summary>
        <Fact>
        Public Sub TitleMenu_StandsAfterTheModeLabelInsideTheTitleBand()
            Ui.Run(Sub()
                       Using s As New D11Screen
                           Dim menu As MenuStrip = s.Form.titleMenu
                           Dim mode As Control = s.Txt("lblMode")
                           Assert.True(menu.Visible AndAlso menu.Items.Count > 0, "no title menu")
                           Assert.False(menu.Bounds.IntersectsWith(mode.Bounds), "the title menu covers " & mode.Text)
                           Assert.True(menu.Right <= s.Form.pnlTitle.ClientSize.Width, "the title menu runs past the band")
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub CreditCheck_UsesTheTemporaryLimitInItsPeriod_ThenTheRegularOne()
            ' D11001: 常備 800 until a year on, 臨時 400 until PI_RDay; a slip of 5 x 100 (550 with tax).
            Dim tDay As String = Today.AddYears(1).ToString("yyyyMMdd")
            ' Each call reseeds, sets a regular limit of 800 good for a year and a temporary limit
            ' of 400 until PI_RDay, adds a 5 x 100 slip and answers No to any question, returning
            ' the messages.
            Dim slip = Function(PI_RDay As Date) As String
                           Dim msg As String = Nothing
                           Ui.Run(Sub()
                                      D11Data.Seed()
                                      TestEnv.Exec("UPDATE M32_TOKSK SET YSN_T_DAY = @p2, YSN_T_GAK = 800, YSN_R_DAY = @p3, YSN_R_GAK = 400 WHERE KAISYA_CD = @p0 AND TOKSK_CD = @p1", TestEnv.KaiCd, D11Data.Toksk, tDay, PI_RDay.ToString("yyyyMMdd"))
                                      Using s As New D11Screen
                                          s.Driver.Answer(DialogResult.No)
                                          s.AddSlip(D11Data.Toksk, D11Data.Hin, 5D)
                                          s.Driver.Check()
                                          msg = s.Driver.AllMessages()
                                      End Using
                                  End Sub)
                           Return msg
                       End Function
            Try
                ' Within the 臨時 period the 400 limit asks (the answer No keeps the slip unsaved).
                Dim rDay As Date = Today.AddDays(10)
                ' Ten days ahead the temporary limit applies: 550 exceeds 400, so the credit
                ' question appears and names that end date.
                Assert.Contains(rDay.ToString("yyyy/MM/dd") & " までの登録済み伝票の純売掛債権額は", slip(rDay))
                Assert.Equal(0, D11Data.Slips().Rows.Count)
                ' Once it has passed, the 常備 800 lets the slip save.
                Assert.DoesNotContain("純売掛債権", slip(Today.AddDays(-5)))
                Assert.Equal(1, D11Data.Slips().Rows.Count)
            Finally
                ' Clears both limit pairs whatever happened, so the seeded customer carries no
                ' credit limits into other tests.
                TestEnv.Exec("UPDATE M32_TOKSK SET YSN_T_DAY = '', YSN_T_GAK = 0, YSN_R_DAY = '', YSN_R_GAK = 0 WHERE KAISYA_CD = @p0 AND TOKSK_CD = @p1", TestEnv.KaiCd, D11Data.Toksk)
            End Try
        End Sub

        <Fact>
        Public Sub CustomerCredit_CountsEachSlipsTaxAndEachOpenOrderLineOnce()
            ' LU5101's seed slips 18101 / 18102 (10,000 + 500, no tax on their lines) sold order 5101's line 1
            ' and order 5102; order 5101's line 2 (A0001 10 x 100, tax 100) is open. A slip from order 5101
            ' takes its 伝票毎外税, so it counts its tax once, from the slip's tax line.
            Dim dataNo As Integer = 0
            ' dataNo stays 0 unless the save got as far as being read back, so Finally only
            ' deletes a slip that exists.
            Try
                Ui.Run(Sub()
                           D11Data.Seed()
                           Using s As New D11Screen
                               Dim credit = Function() As String
                                                Dim shown As String = Nothing
                                                s.Enter("txtTokskCd", "LU5101")
                                                s.Driver.When(Of FRM_FK20_URI)(Sub(f)
                                                                                     ' Each list row becomes "name=value" from its first
                                                                                     ' two columns, joined with "|", so the asserts can
                                                                                     ' look for one pair as a substring.
                                                                                     shown = String.Join("|", Ui.Find(Of ListView)(f, "lvwSaiken").Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(0).Text & "=" & i.SubItems(1).Text))
                                                                                     f.Close()
                                                                                 End Sub)
                                                s.Menu("得意先債権情報を表示(&U)")
                                                s.Driver.Check()
                                                ' Back to the customer (F6 and Yes) for the next slip.
                                                s.Driver.Answer(DialogResult.Yes)
                                                s.Key(Keys.F6)
                                                s.Driver.Check()
                                                Return shown
                                            End Function
                               Dim before As String = credit()
                               ' 10,500 is the two seed slips, 10,000 + 500; 1,100 is the open
                               ' line, 1,000 + tax 100.
                               Assert.Contains("売掛残=10,500", before)
                               Assert.Contains("受注残=1,100", before)
                               ' Order 5101 offers its open line alone; the slip from it is 1,000 + tax 100.
                               s.Enter("txtJyuNo", "5101")
                               Assert.Equal("A0001", CStr(s.Cell(0, "HIN_CD")))
                               Assert.Equal("本", CStr(s.Cell(0, "TANI_NM")))
                               ' The order has no start day: the user types it and takes it as the delivery day too.
                               s.Driver.Answer(DialogResult.Yes)
                               s.Enter("txtStartYmd", Today.ToString("yyyy/MM/dd"))
                               s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                               s.Key(Keys.F5)
                               s.WaitIdle()
                               s.Driver.Check()
                               ' Looks for lines sold against JDATA_NO 18001 other than seed slip
                               ' 18101. dataNo is taken before the asserts, so cleanup still runs
                               ' if they fail.
                               Dim sold As DataTable = TestEnv.Query("SELECT DATA_NO, JMEI_SEQ FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND JDATA_NO = 18001 AND DATA_NO <> 18101", TestEnv.KaiCd)
                               dataNo = CInt(sold.Rows(0)("DATA_NO"))
                               Assert.Equal(1, sold.Rows.Count)
                               Assert.Equal(2, CInt(sold.Rows(0)("JMEI_SEQ")))
                               ' The next slip keeps the order's No: the user clears it for a slip by customer.
                               s.Enter("txtJyuNo", "")
                               Dim after As String = credit()
                               ' 10,500 + 1,100 = 11,600 and the order balance falls to 0: the 100
                               ' tax is counted once, from the slip, and not again from the order.
                               Assert.Contains("売掛残=11,600", after)
                               Assert.Contains("受注残=0", after)
                           End Using
                       End Sub)
            Finally
                If dataNo <> 0 Then
                    D11Data.DeleteSlip(dataNo)
                    TestEnv.Exec("DELETE FROM D08_JYU_SYUKKA WHERE KAISYA_CD = @p0 AND URI_DATA_NO = @p1", TestEnv.KaiCd, dataNo)
                End If
                TestEnv.Exec("UPDATE D07_JYU_BD SET SYUKKA_FL = 0 WHERE KAISYA_CD = @p0 AND JDATA_NO = 18001 AND JMEI_SEQ = 2", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub CopyDialog_ACustomerOnAdvanceReceipt_OpensWithItsNewSlipOnCredit()
            ' The dialog's 現掛 list holds 掛売上 and 現金売上 only; a customer on 前受 (GENKAKE_FL 3) takes 掛売上.
            Try
                Ui.Run(Sub()
                           D11Data.Seed()
                           Using s As New D11Screen
                               s.AddSlip(D11Data.Toksk, D11Data.Hin, 1D)
                               ' The customer becomes advance-receipt only after the source slip
                               ' is saved, so just the copy dialog sees the new setting.
                               TestEnv.Exec("UPDATE M32_TOKSK SET GENKAKE_FL = @p2 WHERE KAISYA_CD = @p0 AND TOKSK_CD = @p1", TestEnv.KaiCd, D11Data.Toksk, CInt(FKDef.genmGenKakeFl.Mae))
                               s.OpenSlip(Keys.F8, CStr(D11Data.Slips().Rows(0)("DEN_NO")))
                               Dim okEnabled As Boolean = False
                               Dim genkake As String = Nothing
                               s.Driver.When(Of FRM_D11_004)(Sub(f)
                                                                   okEnabled = Ui.Find(Of Button)(f, "btnOk").Enabled
                                                                   genkake = Ui.Find(Of Control)(f, "cboGenkakeFl_New").Text
                                                                   Ui.Find(Of Button)(f, "btnCancel").PerformClick()
                                                               End Sub)
                               s.Key(Keys.F10)
                               s.Driver.Check()
                               ' ScriptsDone confirms the handler really ran; without it the two
                               ' asserts below would test default values.
                               Assert.True(s.Driver.ScriptsDone, "the copy dialog did not open")
                               Assert.True(okEnabled, "the copy dialog can only be cancelled: " & s.Driver.AllMessages())
                               Assert.Equal("掛売上", genkake)
                           End Using
                       End Sub)
            Finally
                ' Sets the customer back to Kake, the value the other tests expect of the seeded
                ' customer.
                TestEnv.Exec("UPDATE M32_TOKSK SET GENKAKE_FL = @p2 WHERE KAISYA_CD = @p0 AND TOKSK_CD = @p1", TestEnv.KaiCd, D11Data.Toksk, CInt(FKDef.genmGenKakeFl.Kake))
            End Try
        End Sub

    End Class

End Namespace
