Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace DR01

    ''' <summary>
    ''' 見積更新履歴照会 (DR01): its data readers as the screen runs them on the rows of db/data.sql:
    ''' quotation 6501 entered on 12/03 with pens 30 and changed to pens 50 (as D01/D02 hold it);
    ''' quotation 6503 entered and deleted.
    ''' </summary>
    <Collection("DR01")>
    Public Class DR01JobTests

        Private Shared Function Open() As HistoryScreen(Of FRM_DR01_001)
            ' Each test gets a driver for the DR01 screen, with its title and txtDenObox, the
            ' field that EnterNo types into.
            Return New HistoryScreen(Of FRM_DR01_001)("DR01", "見積更新履歴照会", "txtDenNo")
        End Function

        ''' <summary>The lines as "product:quantity".</summary>
        Private Shared Function Lines(ByVal s As HistoryScreen(Of FRM_DR01_001)) As String
            ' One grid row for each line; DR06 and DR11 pass 2 as the first argument for their two
            ' rows a line.
            Return s.Lines(1, 1, 0, 4)
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ProgramStart.AssertShows("DR01", "TDR01")
        End Sub

        <Fact>
        Public Sub QuotationNo_ShowsItsVersions_AndTheButtonsMoveBetweenThem()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("6501")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Equal("T1001", s.Label("lblTokskCd"))
                           ' Entered, then changed (the current quotation is the last change).
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("修正後", s.Label("lblLogFl"))
                           Assert.Equal("A0002:20 A0001:50", Lines(s))
                           ' The change from 30 pens to 50 adds 20 pens, and the total rises from
                           ' 15,000 to 17,000, which is 100 for each added pen.
                           Assert.Equal("17,000", s.Label("lblGokeiKin"))
                           Assert.Equal("1:新規", s.Move("btnMoveFirst"))
                           Assert.Equal("A0002:20 A0001:30", Lines(s))
                           Assert.Equal("15,000", s.Label("lblGokeiKin"))
                           ' Previous on the first version leaves the screen where it is.
                           Assert.Equal("1:新規", s.Move("btnMovePrevious"))
                           Assert.Equal("2:修正後", s.Move("btnMoveLast"))
                           ' Each test ends by going back to number entry, which must succeed.
                           Assert.True(s.BackToKey())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DeletedQuotation_ShowsItsVersionsUpToTheDeletion_WithTheNotice()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("6503")
                           s.Driver.Check()
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           ' A deleted quotation opens on its last version before the deletion,
                           ' and the notice is shown.
                           Assert.Equal("削除前", s.Label("lblLogFl"))
                           Assert.Equal("R0001:1", Lines(s))
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_NoNumber_AndUnknownNumber()
            Ui.Run(Sub()
                       Using s = Open()
                           ' An empty number and an unknown number each give their own message, in
                           ' this order, and the header group stays hidden after both.
                           s.EnterNo("")
                           s.EnterNo("99999")
                           s.Driver.Check()
                           Assert.Equal("見積Noを入力して下さい。 / 入力された見積Noは存在しません。", s.Driver.AllMessages())
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "grpHd")))
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
