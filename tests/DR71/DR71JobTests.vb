Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace DR71

    ''' <summary>
    ''' 入金更新履歴照会 (DR71): its jobs as a user runs them on the rows of db/data.sql: receipt 7101
    ''' from T1001 entered on 12/05 (20,000) and changed on 12/06 (25,000); receipt 7102 entered and
    ''' deleted.
    ''' </summary>
    <Collection("DR71")>
    Public Class DR71JobTests

        ''' <summary>
        ''' PI_AddParam is passed on as extra start values. The quick-display test passes "", "0"
        ''' and a data number.
        ''' </summary>
        Private Shared Function Open(ParamArray PI_AddParam() As String) As HistoryScreen(Of FRM_DR71_001)
            Return New HistoryScreen(Of FRM_DR71_001)("DR71", "入金更新履歴照会", "txtDenNo", PI_AddParam)
        End Function

        ''' <summary>The lines as "amount:remark".</summary>
        Private Shared Function Lines(ByVal s As HistoryScreen(Of FRM_DR71_001)) As String
            Return s.Lines(1, 5, 0, 6)
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Starts program DR71 as the menu would, with terminal TDR71.
            ProgramStart.AssertShows("DR71", "TDR71")
        End Sub

        <Fact>
        Public Sub SlipNo_ShowsItsVersions_AndTheButtonsMoveBetweenThem()
            Ui.Run(Sub()
                       Using s = Open()
                           ' An empty message list means the receipt number is found with no
                           ' prompt.
                           s.EnterNo("7101")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Equal("T1001", s.Label("lblTokskCd"))
                           Assert.Equal("株式会社テスト商店", s.Label("lblTokskNm").Trim())
                           ' Entered, then changed (the current receipt is the last change).
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("修正後", s.Label("lblLogFl"))
                           ' Receipt 7101's current version is the Update entry, 25,000, which is
                           ' also the total. The Insert entry held 20,000.
                           Assert.Equal("25,000:振込", Lines(s))
                           Assert.Equal("25,000", s.Label("lblGokeiKin"))
                           Assert.Equal("通常", s.Label("lblDenpyoSyu"))
                           Assert.Equal("1:新規", s.Move("btnMoveFirst"))
                           Assert.Equal("20,000:振込", Lines(s))
                           ' At position 1, Previous leaves the position at 1.
                           Assert.Equal("1:新規", s.Move("btnMovePrevious"))
                           Assert.Equal("2:修正後", s.Move("btnMoveNext"))
                           Assert.Equal("2:修正後", s.Move("btnMoveLast"))
                           ' As in DR31, the same call checks the return to the key entry.
                           Assert.True(s.BackToKey())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DeletedSlip_ShowsItsVersionsUpToTheDeletion_WithTheNotice()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("7102")
                           s.Driver.Check()
                           ' Receipt 7102 has an Insert and a Delete entry. The last one, 削除前,
                           ' shows the 3,000 cash line, and the notice marks the receipt as
                           ' deleted.
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("削除前", s.Label("lblLogFl"))
                           Assert.Equal("3,000:現金", Lines(s))
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub QuickDisplay_FromTheCallersDataNo()
            Ui.Run(Sub()
                       ' The current slip: its one version, no history buttons.
                       Using s = Open("", "0", "7101")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Equal("7101", s.Label("txtDenNo"))
                           Assert.Equal("25,000", s.Label("lblGokeiKin"))
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "pnlRireki")))
                           Assert.False(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                       ' A deleted slip: its deletion, with the notice.
                       Using s = Open("", "0", "7102")
                           s.Driver.Check()
                           Assert.Equal("3,000:現金", Lines(s))
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_NoSlipNo_UnknownSlipNo_AndUnknownDataNo()
            Ui.Run(Sub()
                       Using s = Open()
                           ' An empty entry, then an unknown number. Both messages are collected
                           ' in order and joined by " / ".
                           s.EnterNo("")
                           s.EnterNo("9999")
                           s.Driver.Check()
                           Assert.Equal("伝票Noを入力して下さい。 / 入力された伝票Noは存在しません。", s.Driver.AllMessages())
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "grpHd")))
                       End Using
                       ' An unknown data number gets this program's receipt message, which quotes
                       ' the number back.
                       Using s = Open("", "0", "99999")
                           s.Driver.Check()
                           Assert.Contains("指定された入金伝票は存在しません。", s.Driver.AllMessages())
                           Assert.Contains("データNo[99999]", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
