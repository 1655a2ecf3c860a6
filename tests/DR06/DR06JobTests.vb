Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace DR06

    ''' <summary>
    ''' 受注更新履歴照会 (DR06): its jobs as a user runs them on the rows of db/data.sql: order 600601
    ''' entered on 11/25 (pens 5, a memo) and changed on 11/26 (pens 8, paper 1, an attached file);
    ''' order 600602 entered and deleted.
    ''' </summary>
    <Collection("DR06")>
    Public Class DR06JobTests

        Private Shared Function Open() As HistoryScreen(Of FRM_DR06_001)
            ' Each test gets a driver for the DR06 screen, with txtJyuNo as the field that EnterNo
            ' types into.
            Return New HistoryScreen(Of FRM_DR06_001)("DR06", "受注更新履歴照会", "txtJyuNo")
        End Function

        ''' <summary>The lines as "product:quantity" (two rows a line).</summary>
        Private Shared Function Lines(ByVal s As HistoryScreen(Of FRM_DR06_001)) As String
            ' Two grid rows for each line, so the first argument is 2 where DR01 passes 1.
            Return s.Lines(2, 1, 1, 3)
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ProgramStart.AssertShows("DR06", "TDR06")
        End Sub

        <Fact>
        Public Sub OrderNo_ShowsItsVersions_AndTheButtonsMoveBetweenThem()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("600601")
                           s.Driver.Check()
                           ' Requires the message list to be empty, which is stricter than
                           ' comparing the joined text with "".
                           Assert.Empty(s.Driver.Messages)
                           Assert.Equal("T1001", s.Label("lblTokskCd"))
                           ' Entered, then changed (the current order is the last change).
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("修正後", s.Label("lblLogFl"))
                           Assert.Equal("A0001:8 A0002:1", Lines(s))
                           ' 1,300 and its tax outside (伝票毎－外税).
                           Assert.Equal("1,430", s.Label("lblGokeiKin"))
                           Assert.Equal("470", s.Label("lblArariGak"))
                           Assert.Equal("1:新規", s.Move("btnMoveFirst"))
                           Assert.Equal("A0001:5", Lines(s))
                           ' At entry only 5 pens: 550 is 500 plus its 50 of tax under the same
                           ' tax-outside rule.
                           Assert.Equal("550", s.Label("lblGokeiKin"))
                           Assert.Equal("午前中に納品", s.Label("lblMemo"))
                           ' At the first version the way back only beeps.
                           Assert.Equal("1:新規", s.Move("btnMovePrevious"))
                           Assert.Equal("2:修正後", s.Move("btnMoveNext"))
                           Assert.Equal("1:新規", s.Move("btnMoveFirst"))
                           Assert.Equal("2:修正後", s.Move("btnMoveLast"))
                           Assert.True(s.BackToKey())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub ClosingType_IsTheShownVersions()
            ' The order was entered for a per-slip (都度) customer, then changed once it closed monthly.
            TestEnv.Exec("UPDATE DR06_JYU_HD_LOG SET SIME_TYPE = 2 WHERE KAISYA_CD = @p0 AND JDATA_NO = 600601 AND MNT_YMD = '2026-11-25 09:00:00'", TestEnv.KaiCd)
            Try
                Ui.Run(Sub()
                           Using s = Open()
                               s.EnterNo("600601")
                               s.Driver.Check()
                               ' The current version shows the customer as 月締, while the first
                               ' version shows the 都度 written into its log row. The label
                               ' therefore follows the version on screen, not the customer as it
                               ' is now.
                               Assert.Equal("月締", s.Label("lblSimeType"))
                               Assert.Equal("1:新規", s.Move("btnMoveFirst"))
                               Assert.Equal("都度", s.Label("lblSimeType"))
                           End Using
                       End Sub)
            Finally
                ' Restores the log row's closing type even if an assertion fails, so other tests
                ' see the seed.
                TestEnv.Exec("UPDATE DR06_JYU_HD_LOG SET SIME_TYPE = 0 WHERE KAISYA_CD = @p0 AND JDATA_NO = 600601 AND MNT_YMD = '2026-11-25 09:00:00'", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub CurrentOrder_PerSlipInnerTax_ShowsItsTax()
            ' The current order turned 伝票毎－内税: 1,300 with its tax of 130 inside.
            TestEnv.Exec("UPDATE D06_JYU_HD SET TAX_PROC_FL = 2 WHERE KAISYA_CD = @p0 AND JDATA_NO = 600601", TestEnv.KaiCd)
            Try
                Ui.Run(Sub()
                           Using s = Open()
                               s.EnterNo("600601")
                               s.Driver.Check()
                               ' With the current header changed, the count is 3 instead of the 2
                               ' seen in the other tests.
                               Assert.Equal("3", s.Label("lblRirekiCnt"))
                               Assert.Equal("内税計", s.Label("lblZeiSum_Title"))
                               Assert.Equal("130", s.Label("lblZeiSum"))
                               ' With the tax inside, the total stays at 1,300 and the 130 is
                               ' shown as part of it.
                               Assert.Equal("1,300", s.Label("lblGokeiKin"))
                           End Using
                       End Sub)
            Finally
                TestEnv.Exec("UPDATE D06_JYU_HD SET TAX_PROC_FL = 1 WHERE KAISYA_CD = @p0 AND JDATA_NO = 600601", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub DeletedOrder_ShowsItsVersionsUpToTheDeletion_WithTheNotice()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("600602")
                           s.Driver.Check()
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("削除前", s.Label("lblLogFl"))
                           ' The deleted order's last version holds one rental line of quantity 2.
                           Assert.Equal("R0001:2", Lines(s))
                           ' A rental line: its amount is the rental total.
                           Assert.Equal("10,000", s.Label("lblRentalSum"))
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub AttachedFile_IsALink_OnlyWhereItHasAPath()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("600601")
                           Dim lnk As LinkLabel = s.Ctl(Of LinkLabel)("lblFilePath")
                           ' The current version has a file path, and its whole text is made the
                           ' link.
                           Assert.Equal("\\server\share\600601.pdf", lnk.Text)
                           Assert.Equal(lnk.Text.Length, lnk.LinkArea.Length)
                           ' Opening a file that is not there gives the error as a message.
                           Ui.CallPrivate(s.Form, "lblFilePath_LinkClicked", lnk, New LinkLabelLinkClickedEventArgs(lnk.Links(0)))
                           Ui.PumpFor(100)
                           Assert.Single(s.Driver.Messages)
                           s.Move("btnMoveFirst")
                           ' The first version has no file, so the text is empty and the link area
                           ' has zero length, leaving nothing to click.
                           Assert.Equal("", lnk.Text)
                           Assert.Equal(0, lnk.LinkArea.Length)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F4_LooksUpAnOrder()
            Ui.Run(Sub()
                       Using s = Open()
                           ' The lookup dialog is scripted before F4 is pressed, so the handler is
                           ' waiting when the dialog opens.
                           s.Driver.When(Of FRM_FK03_JYU)(
                               Sub(d)
                                   Dim grd As DataGridView = Ui.Member(Of DataGridView)(d, "grdMain")
                                   Ui.Member(Of TextBox)(d, "txtDenYmdFr").Text = "2026/11/01"
                                   Ui.Member(Of Button)(d, "btnSearch").PerformClick()
                                   ' Waits for the list to fill, up to 10000, and fails with "the
                                   ' order list" if it stays empty.
                                   Ui.Pump(Function() grd.Rows.Count > 0, 10000, "the order list")
                                   For Each r As DataGridViewRow In grd.Rows
                                       ' Order numbers in the grid are trimmed before comparing.
                                       ' The current cell marks the row that Select then returns.
                                       If CStr(r.Cells("JYU_NO").Value).Trim() = "600601" Then grd.CurrentCell = r.Cells(0)
                                   Next
                                   Ui.Member(Of Button)(d, "btnSelect").PerformClick()
                               End Sub)
                           Ui.PressKey(s.Ctl(Of Control)("txtJyuNo"), Keys.F4)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           ' The number box receives the chosen number, compared after the same
                           ' trimming.
                           Assert.Equal("600601", s.Label("txtJyuNo").Trim())
                           Assert.Equal("A0001:8 A0002:1", Lines(s))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_UnknownOrderNo()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("999999")
                           s.Driver.Check()
                           Assert.Contains("入力された受注Noは存在しません。", s.Driver.AllMessages())
                           ' An unknown number leaves the header group hidden, so no old data
                           ' stays on show.
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "grpHd")))
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
