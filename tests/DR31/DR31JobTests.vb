Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace DR31

    ''' <summary>
    ''' 仕入更新履歴照会 (DR31): its jobs on two purchase slips of LS0501 that each test writes, their
    ''' history through the purchase class's own log writers: slip 3101 entered on 12/01 (pens 10,
    ''' memo 初回) and changed on 12/02 (pens 20 and paper 1, memo 変更); slip 3102 entered and deleted.
    ''' </summary>
    <Collection("DR31")>
    Public Class DR31JobTests
        Implements IDisposable

        ''' <summary>
        ''' Dispose deletes every row carrying these two data numbers from four tables, so any other
        ''' row that used them would be deleted along with the test's own.
        ''' </summary>
        Private Const C_DATA1 As Integer = 93101
        Private Const C_DATA2 As Integer = 93102

        ''' <summary>
        ''' The connection lives in the shared FK01.gcnnMain, so only the first test to run opens it
        ''' and later ones reuse it. Each Log call comes straight after the Put that holds the state
        ''' its entry is taken from, so the order of these calls is the history the tests read back.
        ''' </summary>
        Public Sub New()
            If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
            ' Cleanup runs before setup as well, so rows left by an earlier run that never reached
            ' Dispose don't add extra versions.
            Dispose()
            Dim sir As New CLS_D31_Sir(FK01.gcnnMain)
            ' First version: one line, 10 × 60, so KIN is 600. That is the total asserted at the
            ' first version.
            Put(C_DATA1, 3101, "初回", "A0001", 10, 60)
            Log(sir, C_DATA1, FKDef.genmLogKbn.Insert, "2026/12/01 10:00:00")
            ' Second version: 20 × 60 + 1 × 500 = 1,700, the total shown for the current slip.
            Put(C_DATA1, 3101, "変更", "A0001", 20, 60, "A0002", 1, 500)
            Log(sir, C_DATA1, FKDef.genmLogKbn.Update, "2026/12/02 10:00:00")
            ' One line of 2 × 15,000 = 30,000, the total shown for the deleted slip.
            Put(C_DATA2, 3102, "", "R0001", 2, 15000)
            Log(sir, C_DATA2, FKDef.genmLogKbn.Insert, "2026/12/01 11:00:00")
            ' The Delete entry is written while the slip's rows still exist. The two deletes below
            ' then remove the live rows, lines before header, so slip 3102 remains only in the log
            ' tables.
            Log(sir, C_DATA2, FKDef.genmLogKbn.Delete, "2026/12/03 11:00:00")
            TestEnv.Exec("DELETE FROM D32_SIR_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, C_DATA2)
            TestEnv.Exec("DELETE FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, C_DATA2)
        End Sub

        ''' <summary>The slip as it is now: its header and lines (product, quantity, unit price).</summary>
        Private Shared Sub Put(ByVal PI_DataNo As Integer, ByVal PI_DenNo As Integer, ByVal PI_Memo As String, ParamArray PI_Lines() As Object)
            ' Deleting first makes Put replace the slip instead of adding to it, so a second Put
            ' with the same data number leaves only the second version's lines.
            TestEnv.Exec("DELETE FROM D32_SIR_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, PI_DataNo)
            TestEnv.Exec("DELETE FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, PI_DataNo)
            ' Supplier, date, department and person are fixed. Only the slip number and memo
            ' change per call, and the memo is what tells the versions apart on screen.
            TestEnv.Exec("INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, SIHSK_CD, JIGYOU_CD, TAN_CD, MEMO, KEIJO_FL, INPMAN) VALUES (@p0, @p1, @p2, '20261201', 'LS0501', 'LS0501', '01', '9999', @p3, 1, '9999')",
                         TestEnv.KaiCd, PI_DataNo, PI_DenNo, PI_Memo)
            For i As Integer = 0 To PI_Lines.Length - 1 Step 3
                TestEnv.Exec("INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, SUR, TANKA, KIN, ZEIOFF, INPMAN) VALUES (@p0, @p1, @p2, @p2, '110', @p3, @p3, '002', '0001', @p4, @p5, @p6, @p6, '9999')",
                             TestEnv.KaiCd, PI_DataNo, i \ 3 + 1, PI_Lines(i), PI_Lines(i + 1), PI_Lines(i + 2), CDec(PI_Lines(i + 1)) * CDec(PI_Lines(i + 2)))
            Next
        End Sub

        ''' <summary>
        ''' Writes the header log entry, then the log entries for all lines, with the same kind and
        ''' timestamp. Either writer returning anything but 0 fails the test during construction.
        ''' </summary>
        Private Shared Sub Log(ByVal sir As CLS_D31_Sir, ByVal PI_DataNo As Integer, ByVal PI_Kbn As FKDef.genmLogKbn, ByVal PI_Ymd As String)
            Dim msg As String = ""
            Assert.Equal(0, sir.Insert_DR31_SIR_HD_LOG(TestEnv.KaiCd, PI_DataNo, PI_Kbn, PI_Ymd, msg))
            Assert.Equal(0, sir.Insert_DR32_SIR_BD_LOG_All(TestEnv.KaiCd, PI_DataNo, PI_Kbn, PI_Ymd, msg))
        End Sub

        ''' <summary>
        ''' Clears the live and the log tables for both data numbers. The constructor calls it too,
        ''' before building the history.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            For Each t As String In {"D32_SIR_BD", "D31_SIR_HD", "DR32_SIR_BD_LOG", "DR31_SIR_HD_LOG"}
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND DATA_NO IN (@p1, @p2)", TestEnv.KaiCd, C_DATA1, C_DATA2)
            Next
        End Sub

        ''' <summary>
        ''' PI_AddParam is passed on as extra start values. The quick-display test passes "", "0"
        ''' and a data number, and the other tests pass none.
        ''' </summary>
        Private Shared Function Open(ParamArray PI_AddParam() As String) As HistoryScreen(Of FRM_DR31_001)
            Return New HistoryScreen(Of FRM_DR31_001)("DR31", "仕入更新履歴照会", "txtDenNo", PI_AddParam)
        End Function

        ''' <summary>The lines as "product:quantity" (two rows a line).</summary>
        Private Shared Function Lines(ByVal s As HistoryScreen(Of FRM_DR31_001)) As String
            ' The same helper is called with (2, 1, 1, 4) for the DR41 screen, so these numbers
            ' belong to this screen's grid layout.
            Return s.Lines(2, 2, 1, 4)
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Starts program DR31 as the menu would, with terminal TDR41.
            ProgramStart.AssertShows("DR31", "TDR31")
        End Sub

        <Fact>
        Public Sub SlipNo_ShowsItsVersions_AndTheButtonsMoveBetweenThem()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("3101")
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           Assert.Equal("LS0501", s.Label("lblSirskCd"))
                           Assert.Equal("東京レンタル機材株式会社", s.Label("lblSirskNm").Trim())
                           ' Entered and changed; the current slip is the change, so it is not shown again.
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("修正後", s.Label("lblLogFl"))
                           Assert.Equal("A0001:20 A0002:1", Lines(s))
                           Assert.Equal("1,700", s.Label("lblGokeiKin"))
                           Assert.Equal("変更", s.Label("lblMemo"))
                           ' Move's result is compared as "position:kind". The first version is
                           ' the Insert entry, with its 10 × 60 = 600 total and memo 初回.
                           Assert.Equal("1:新規", s.Move("btnMoveFirst"))
                           Assert.Equal("A0001:10", Lines(s))
                           Assert.Equal("600", s.Label("lblGokeiKin"))
                           Assert.Equal("初回", s.Label("lblMemo"))
                           ' At the first version the way back only beeps.
                           Assert.Equal("1:新規", s.Move("btnMovePrevious"))
                           ' Next, Previous and Last then step between positions 1 and 2 and land
                           ' where expected.
                           Assert.Equal("2:修正後", s.Move("btnMoveNext"))
                           Assert.Equal("1:新規", s.Move("btnMovePrevious"))
                           Assert.Equal("2:修正後", s.Move("btnMoveLast"))
                           ' The slip still has live rows, so no notice is shown.
                           Assert.False(s.Ctl(Of Control)("lblNotice").Visible)
                           Assert.True(s.BackToKey())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DeletedSlip_ShowsItsVersionsUpToTheDeletion_WithTheNotice()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("3102")
                           s.Driver.Check()
                           ' Slip 3102 has an Insert and a Delete entry. The last one is shown as
                           ' 削除前, with the 2 × 15,000 line.
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("削除前", s.Label("lblLogFl"))
                           Assert.Equal("R0001:2", Lines(s))
                           Assert.Equal("30,000", s.Label("lblGokeiKin"))
                           ' The constructor removed 3102's live rows, and the notice appears for
                           ' exactly that case.
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Memo_ShowsTheVersionsMemo()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("3101")
                           ' The memo asked for is that of version 1, not the current 変更.
                           s.Move("btnMoveFirst")
                           s.Ctl(Of Button)("btnMemo").PerformClick()
                           ' The pump gives the click time to raise its message before Check
                           ' collects the messages.
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.Equal("初回", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F4_LooksUpADeletedSlip()
            Ui.Run(Sub()
                       Using s = Open()
                           ' The script is registered before F4 opens the purchase look-up, and it
                           ' runs when that dialog shows. Its date range covers 12/01. Slip 3102
                           ' has no live rows, so the look-up has to list it from the log for the
                           ' asserts below to pass.
                           s.Driver.When(Of FRM_FK03_SIR)(
                               Sub(d)
                                   Dim grd As DataGridView = Ui.Member(Of DataGridView)(d, "grdMain")
                                   Ui.Member(Of TextBox)(d, "txtDenYmdFr").Text = "2026/12/01"
                                   Ui.Member(Of TextBox)(d, "txtDenYmdTo").Text = "2026/12/31"
                                   Ui.Member(Of TextBox)(d, "txtDenNo").Text = "3102"
                                   Ui.Member(Of Button)(d, "btnSearch").PerformClick()
                                   ' Waits up to 10,000 for the search to fill the grid, so the
                                   ' first row exists before it is selected.
                                   Ui.Pump(Function() grd.Rows.Count > 0, 10000, "the slip list")
                                   grd.CurrentCell = grd.Rows(0).Cells(0)
                                   Ui.Member(Of Button)(d, "btnSelect").PerformClick()
                               End Sub)
                           Ui.PressKey(s.Ctl(Of Control)("txtDenNo"), Keys.F4)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.Equal("3102", s.Label("txtDenNo"))
                           Assert.Equal("削除前", s.Label("lblLogFl"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub QuickDisplay_FromTheCallersDataNo()
            Ui.Run(Sub()
                       ' The current slip: its one version, no history buttons.
                       Using s = Open("", "0", CStr(C_DATA1))
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           Assert.Equal("3101", s.Label("txtDenNo"))
                           Assert.Equal("A0001:20 A0002:1", Lines(s))
                           ' Quick display hides the panel of history buttons.
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "pnlRireki")))
                           Assert.False(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                       ' A deleted slip: its deletion, with the notice.
                       Using s = Open("", "0", CStr(C_DATA2))
                           s.Driver.Check()
                           Assert.Equal("R0001:2", Lines(s))
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_EmptyAndUnknownSlipNo_AndUnknownDataNo()
            Ui.Run(Sub()
                       Using s = Open()
                           ' An empty entry, then a number no row here carries. Both messages are
                           ' collected in order and joined by " / ".
                           s.EnterNo("")
                           s.EnterNo("9999")
                           s.Driver.Check()
                           Assert.Equal("伝票Noを入力して下さい。 / 入力された伝票Noは存在しません。", s.Driver.AllMessages())
                           ' No slip was loaded, so the header group stays hidden.
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "grpHd")))
                       End Using
                       ' Data number 99999 is not among the rows this class writes, and the
                       ' message quotes it back.
                       Using s = Open("", "0", "99999")
                           s.Driver.Check()
                           Assert.Contains("指定された仕入伝票は存在しません。", s.Driver.AllMessages())
                           Assert.Contains("データNo[99999]", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
