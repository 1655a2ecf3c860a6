Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace DR81

    ''' <summary>
    ''' 支払更新履歴照会 (DR81): its jobs as a user runs them on the rows of db/data.sql: payment 8101
    ''' to LS0501 entered on 11/30 (30,000) and changed on 12/01 (a second line of 10,000); payment
    ''' 8102 entered and deleted.
    ''' </summary>
    <Collection("DR81")>
    Public Class DR81JobTests

        ''' <summary>
        ''' Each test opens a fresh DR81 history screen, titled 支払更新履歴照会, with txtDenNo as its key
        ''' box. PI_AddParam is passed through unchanged. QuickDisplay passes ("", "0", dataNo), and
        ''' the screen then opens on that data number without any slip number being typed.
        ''' </summary>
        Private Shared Function Open(ParamArray PI_AddParam() As String) As HistoryScreen(Of FRM_DR81_001)
            Return New HistoryScreen(Of FRM_DR81_001)("DR81", "支払更新履歴照会", "txtDenNo", PI_AddParam)
        End Function

        ''' <summary>The lines as "amount:remark".</summary>
        Private Shared Function Lines(ByVal s As HistoryScreen(Of FRM_DR81_001)) As String
            ' The four numbers are passed to HistoryScreen.Lines unchanged. The assertions compare
            ' the result with entries joined by a single space, e.g. two lines give "30,000:11月分支払
            ' 10,000:追加".
            Return s.Lines(1, 5, 0, 6)
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' The menu's command-line start is checked with program "DR81" and "TDR81".
            ProgramStart.AssertShows("DR81", "TDR81")
        End Sub

        <Fact>
        Public Sub SlipNo_ShowsItsVersions_AndTheButtonsMoveBetweenThem()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("8101")
                           s.Driver.Check()
                           ' The messages are read after Check, so a message raised while 8101
                           ' loads fails the test here.
                           Assert.Empty(s.Driver.Messages)
                           Assert.Equal("LS0501", s.Label("lblSirskCd"))
                           Assert.Equal("東京レンタル機材株式会社", s.Label("lblSirskNm").Trim())
                           ' Entered, changed, and the slip as it is now (the code compares the last two
                           ' only when the last is an entry).
                           Assert.Equal("3", s.Label("lblRirekiCnt"))
                           Assert.Equal("現在", s.Label("lblLogFl"))
                           ' The current version carries the time of the 12/01 change, not the
                           ' 11/30 entry.
                           Assert.Equal("2026/12/01 10:00:00", s.Label("lblMntYmd"))
                           Assert.Equal("30,000:11月分支払 10,000:追加", Lines(s))
                           ' The total is the sum of both current lines: 30,000 + 10,000 = 40,000.
                           Assert.Equal("40,000", s.Label("lblGokeiKin"))
                           Assert.True(s.Ctl(Of RadioButton)("radShaDenSyuFl_Normal").Checked)
                           Assert.True(s.Ctl(Of CheckBox)("chkFbFl").Checked)
                           ' Move returns "position:label". The first version is the 11/30 entry,
                           ' which has only the 30,000 line, so its total drops to 30,000.
                           Assert.Equal("1:新規", s.Move("btnMoveFirst"))
                           Assert.Equal("30,000:11月分支払", Lines(s))
                           Assert.Equal("30,000", s.Label("lblGokeiKin"))
                           ' Previous on the first version stays on "1:新規", so the buttons stop at
                           ' the ends rather than wrapping.
                           Assert.Equal("1:新規", s.Move("btnMovePrevious"))
                           Assert.Equal("2:修正後", s.Move("btnMoveNext"))
                           Assert.Equal("3:現在", s.Move("btnMoveLast"))
                           ' After the round trip through the versions, the screen can still go
                           ' back to slip-number entry.
                           Assert.True(s.BackToKey())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub EmptyFileRow_ThePointerMovedOverIt_LeavesTheScreenOpen()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("8101")
                           ' The pointer is placed at (120, 10) in the label's own coordinates and
                           ' turned into screen coordinates, over the file-path row that is empty
                           ' for 8101.
                           Cursor.Position = s.Ctl(Of Control)("lblFilePath_Title").PointToScreen(New Drawing.Point(120, 10))
                           Ui.PumpFor(300)
                           s.Driver.Check()
                           ' The only promise is that the form is still visible after the pointer
                           ' rests there.
                           Assert.True(s.Form.Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DeletedSlip_ShowsItsVersionsUpToTheDeletion_WithTheNotice()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("8102")
                           s.Driver.Check()
                           ' The deleted slip has two versions, its entry and its deletion, and
                           ' the one shown is labelled 削除前.
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("削除前", s.Label("lblLogFl"))
                           ' The single line has an empty remark, so nothing follows the colon.
                           Assert.Equal("5,000:", Lines(s))
                           ' lblNotice is the mark of a deleted slip. The current slip in
                           ' QuickDisplay keeps it hidden.
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub QuickDisplay_FromTheCallersDataNo()
            Ui.Run(Sub()
                       ' The current slip: its one version, no history buttons.
                       Using s = Open("", "0", "8101")
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           ' The data number passed to Open fills the slip-number box, so no
                           ' EnterNo is needed.
                           Assert.Equal("8101", s.Label("txtDenNo"))
                           Assert.Equal("40,000", s.Label("lblGokeiKin"))
                           Assert.Equal("当方負担", s.Label("lblTesuuryoFl"))
                           ' With a single version, the history panel itself is hidden.
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "pnlRireki")))
                           Assert.False(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                       ' A deleted slip: its deletion, with the notice.
                       Using s = Open("", "0", "8102")
                           s.Driver.Check()
                           Assert.Equal("5,000:", Lines(s))
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_NoSlipNo_UnknownSlipNo_AndUnknownDataNo()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("")
                           ' Both mistakes are made on one screen. AllMessages returns them in
                           ' order, joined by " / ".
                           s.EnterNo("9999")
                           s.Driver.Check()
                           Assert.Equal("伝票Noを入力して下さい。 / 入力された伝票Noは存在しません。", s.Driver.AllMessages())
                           ' After both failures the header group stays hidden.
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "grpHd")))
                       End Using
                       ' The unknown data number 99999 comes through the caller's parameters, and
                       ' the message names it in brackets.
                       Using s = Open("", "0", "99999")
                           s.Driver.Check()
                           Assert.Contains("指定された支払伝票は存在しません。", s.Driver.AllMessages())
                           Assert.Contains("データNo[99999]", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
