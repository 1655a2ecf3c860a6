Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace DR11

    ''' <summary>
    ''' 売上更新履歴照会 (DR11): its jobs as a user runs them on the rows of db/data.sql: slip 1101
    ''' entered on 12/01 (pens 30, a memo) and changed on 12/02 (pens 40, a discount line); slip 1104
    ''' entered and deleted.
    ''' </summary>
    <Collection("DR11")>
    Public Class DR11JobTests

        Private Shared Function Open(ParamArray PI_AddParam() As String) As HistoryScreen(Of FRM_DR11_001)
            ' PI_AddParam is passed on to the screen driver. The quick-display tests pass three
            ' values, the last one being a data number.
            Return New HistoryScreen(Of FRM_DR11_001)("DR11", "売上更新履歴照会", "txtDenNo", PI_AddParam)
        End Function

        ''' <summary>The lines as "product:quantity" (two rows a line).</summary>
        Private Shared Function Lines(ByVal s As HistoryScreen(Of FRM_DR11_001)) As String
            ' Two grid rows for each line, as in DR06, but with different positions for the
            ' product and quantity.
            Return s.Lines(2, 2, 1, 4)
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ProgramStart.AssertShows("DR11", "TDR11")
        End Sub

        <Fact>
        Public Sub SlipNo_ShowsItsVersions_AndTheButtonsMoveBetweenThem()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("1101")
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           Assert.Equal("T1001", s.Label("lblTokskCd"))
                           ' Entered, then changed (the current slip is the last change).
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("修正後", s.Label("lblLogFl"))
                           ' The changed slip has three lines. The third, A0001 with quantity 0,
                           ' is the discount line added by the change.
                           Assert.Equal("A0002:10 A0001:40 A0001:0", Lines(s))
                           Assert.Equal("10,000", s.Label("lblGokeiKin"))
                           Assert.Equal("1:新規", s.Move("btnMoveFirst"))
                           Assert.Equal("A0002:10 A0001:30", Lines(s))
                           Assert.Equal("9,000", s.Label("lblGokeiKin"))
                           Assert.Equal("午前中に納品", s.Label("lblMemo"))
                           ' At the first version the way back only beeps.
                           Assert.Equal("1:新規", s.Move("btnMovePrevious"))
                           Assert.Equal("2:修正後", s.Move("btnMoveNext"))
                           Assert.Equal("1:新規", s.Move("btnMoveFirst"))
                           Assert.Equal("2:修正後", s.Move("btnMoveLast"))
                           ' A slip that still exists shows no deletion notice.
                           Assert.False(s.Ctl(Of Control)("lblNotice").Visible)
                           Assert.True(s.BackToKey())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DeletedSlip_ShowsItsVersionsUpToTheDeletion_WithTheNotice()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("1104")
                           s.Driver.Check()
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("削除前", s.Label("lblLogFl"))
                           Assert.Equal("R0001:2", Lines(s))
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F4_LooksUpASlip()
            Ui.Run(Sub()
                       Using s = Open()
                           s.Driver.When(Of FRM_FK03_URI)(
                               Sub(d)
                                   Dim grd As DataGridView = Ui.Member(Of DataGridView)(d, "grdMain")
                                   Ui.Member(Of TextBox)(d, "txtDenYmdFr").Text = "2026/12/01"
                                   Ui.Member(Of Button)(d, "btnSearch").PerformClick()
                                   Ui.Pump(Function() grd.Rows.Count > 0, 10000, "the slip list")
                                   For Each r As DataGridViewRow In grd.Rows
                                       ' Slip numbers in this grid are compared without trimming,
                                       ' unlike the order list of DR06.
                                       If CStr(r.Cells("DEN_NO").Value) = "1101" Then grd.CurrentCell = r.Cells(0)
                                   Next
                                   Ui.Member(Of Button)(d, "btnSelect").PerformClick()
                               End Sub)
                           Ui.PressKey(s.Ctl(Of Control)("txtDenNo"), Keys.F4)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           ' The number box holds the chosen slip number exactly as the lookup
                           ' returned it.
                           Assert.Equal("1101", s.Label("txtDenNo"))
                           Assert.Equal("A0002:10 A0001:40 A0001:0", Lines(s))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Memo_ShowsTheVersionsMemo()
            Ui.Run(Sub()
                       Using s = Open()
                           s.EnterNo("1101")
                           ' Moves to the first version, so the memo dialog must show the memo
                           ' entered with the slip.
                           s.Move("btnMoveFirst")
                           Dim shown As String = Nothing
                           s.Driver.When(Of FRM_DR11_002)(Sub(d)
                                                              shown = Ui.Find(Of Control)(d, "lblMemo").Text
                                                              d.Close()
                                                          End Sub)
                           ' btnMemo opens FRM_DR11_002. The scripted handler copies its memo into
                           ' shown and closes it, and shown is read after Check.
                           s.Ctl(Of Button)("btnMemo").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.Equal("午前中に納品", shown)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub QuickDisplay_FromTheCallersDataNo()
            Ui.Run(Sub()
                       ' The current slip: its one version, no history buttons.
                       Using s = Open("", "0", "1102")
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           Assert.Equal("1102", s.Label("txtDenNo"))
                           Assert.Equal("山田工務店", s.Label("lblTokskNm1"))
                           Assert.Equal("月締", s.Label("lblSimeType"))
                           Assert.Equal("R0001:10", Lines(s))
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "pnlRireki")))
                       End Using
                       ' A deleted slip: its deletion, with the notice.
                       Using s = Open("", "0", "1104")
                           s.Driver.Check()
                           Assert.Equal("R0001:2", Lines(s))
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_UnknownSlipNo_AndUnknownDataNo()
            Ui.Run(Sub()
                       Using s = Open()
                           ' A typed unknown number and an unknown data number give different
                           ' messages.
                           s.EnterNo("9999")
                           s.Driver.Check()
                           Assert.Contains("入力された伝票Noは存在しません。", s.Driver.AllMessages())
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "grpHd")))
                       End Using
                       Using s = Open("", "0", "99999")
                           s.Driver.Check()
                           Assert.Contains("指定された売上伝票は存在しません。", s.Driver.AllMessages())
                           ' The message names the data number: 99999 is shown as データNo[99999].
                           Assert.Contains("データNo[99999]", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
