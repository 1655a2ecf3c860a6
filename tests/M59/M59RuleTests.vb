Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M59

    ''' <summary>
    ''' セット品登録 (M59): the checks that the jobs rest on: which products may be a set, what the
    ''' save refuses, and what the copy dialog refuses.
    ''' </summary>
    <Collection("M59")>
    Public Class M59RuleTests
        Implements IDisposable

        ''' <summary>
        ''' Read when xUnit creates the class for a test, so before that test's screen starts;
        ''' Dispose hands this same id back to M59Env.Leave, whatever the test's setup left in the
        ''' shared FK01.gstrPgID.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>
        ''' xUnit disposes each test's instance after the test, so this runs after failing tests
        ''' too.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            M59Env.Leave(m_pgId)
        End Sub

        ''' <summary>
        ''' Each row pairs a product code that M59Env.Seed provides with the message expected when
        ''' that code is confirmed as a set. Assert.Contains is a substring check, so only the start
        ''' of the A0001 message is fixed.
        ''' </summary>
        <Theory>
        <InlineData("A0001", "当商品は[S0001]")>
        <InlineData("R0001", "在庫管理「必要」と設定されているためセット品に指定できません")>
        <InlineData("E0001", "諸経費として設定されているためセット品に指定できません")>
        Public Sub ShowSet_ProductThatCannotBeASet_IsRefused(ByVal PI_Cd As String, ByVal PI_Msg As String)
            Ui.Run(Sub()
                       ' Seeding comes before the screen is built, because Confirm loads the set
                       ' from these rows.
                       M59Env.Seed()
                       Using s As New M59Screen
                           s.Confirm(PI_Cd)
                           s.Driver.Check()
                           Assert.Contains(PI_Msg, s.Driver.AllMessages())
                           ' A refused code leaves the box empty and still open for input, so
                           ' another code can be typed at once.
                           Assert.Equal("", s.SetCd.Text)
                           Assert.False(s.SetCd.ReadOnly)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub ShowAndDelete_SetWithNoComponents_ResetsTheSetProduct()
            Ui.Run(Sub()
                       M59Env.Seed()
                       ' Only the header row of S0002 is written, with no component rows, so the
                       ' set is registered but empty.
                       TestEnv.Exec("INSERT INTO M59_KOUSEI_HIN_H (KAISYA_CD, KANSEIHIN_CD, KOUSEIHIN_FL, INPMAN, CNTER) VALUES (@p0, 'S0002', 2, '9999', 0)", TestEnv.KaiCd)
                       ' S0002 is marked in M52_HIN with SET_OYAKO_FL = 1, so the last assertion
                       ' can show that the delete sets it back to 0.
                       TestEnv.Exec("UPDATE M52_HIN SET SET_OYAKO_FL = 1 WHERE KAISYA_CD = @p0 AND HIN_CD = 'S0002'", TestEnv.KaiCd)
                       Using s As New M59Screen
                           s.Confirm("S0002")
                           s.Driver.Check()
                           ' An empty set still loads without any message and opens in mode 修正,
                           ' rather than being refused. AllMessages is passed as the failure text
                           ' so a failing run shows what appeared.
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           Assert.Equal("修正", s.Mode)
                           ' The Yes answer is set before the key, because the question appears
                           ' while F9 is being handled.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F9)
                           s.Driver.Check()
                           ' After the delete, both the header row and the flag on the product are
                           ' gone.
                           Assert.Equal(0, TestEnv.Query("SELECT 1 FROM M59_KOUSEI_HIN_H WHERE KAISYA_CD = @p0 AND KANSEIHIN_CD = 'S0002'", TestEnv.KaiCd).Rows.Count)
                           Assert.Equal(0, M59Env.OyakoFl("S0002"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Save_RefusesBadComponents_AndWritesNothing()
            Ui.Run(Sub()
                       ' All four refusals below run on one screen, each followed by F5. Row 0 is
                       ' retyped each time, so every step adds one new fault to the same grid.
                       M59Env.Seed()
                       Using s As New M59Screen
                           s.Confirm("S0002")
                           ' No component at all.
                           s.Key(Keys.F5)
                           Assert.Contains("構成商品を１つ以上指定してください", s.Driver.AllMessages())

                           ' The set itself as its component.
                           s.TypeInCell(0, M59Screen.ColHin, "S0002")
                           s.Key(Keys.F5)
                           Assert.Contains("セット品と同じ商品を構成商品に指定できません", s.Driver.AllMessages())

                           ' Another set as a component.
                           s.TypeInCell(0, M59Screen.ColHin, "S0001")
                           s.Key(Keys.F5)
                           Assert.Contains("構成商品にセット品は指定できません", s.Driver.AllMessages())

                           ' The same component twice.
                           s.TypeInCell(0, M59Screen.ColHin, "A0001")
                           s.TypeInCell(1, M59Screen.ColHin, "A0001")
                           s.Key(Keys.F5)
                           Assert.Contains("構成商品が重複しています", s.Driver.AllMessages())
                           ' Check comes after all four refusals. The final asserts show that no
                           ' refused F5 wrote any components or set the flag.
                           s.Driver.Check()
                           Assert.Equal("", M59Env.Saved("S0002"))
                           Assert.Equal(0, M59Env.OyakoFl("S0002"))
                       End Using
                   End Sub)
        End Sub

        ''' <summary>
        ''' S0001 is a set that is already registered; Z9999 is not in the product master. Each row
        ''' gives the text the dialog's explanation label must show for that code.
        ''' </summary>
        <Theory>
        <InlineData("S0001", "この完成商品コードは既に登録されています")>
        <InlineData("Z9999", "この完成商品コードは商品マスタに登録されていません")>
        Public Sub Copy_ToACodeThatCannotTakeIt_IsRefused(ByVal PI_NewCd As String, ByVal PI_Msg As String)
            Ui.Run(Sub()
                       M59Env.Seed()
                       Using s As New M59Screen
                           s.Confirm("S0001")
                           ' Both values start as values the asserts would reject (Nothing and
                           ' True), so if the second script never runs the test cannot pass.
                           Dim setumei As String = Nothing
                           Dim okEnabled As Boolean = True
                           ' The first script types the new code and presses Enter. The second
                           ' reads the explanation label and the OK button's state, then leaves
                           ' with Escape.
                           s.Driver.When(Of FRM_M59_004)(
                               Sub(d)
                                   Dim txt As Ctl_GcCdBox = Ui.Find(Of Ctl_GcCdBox)(d, "txtNewHinCd")
                                   txt.Text = PI_NewCd
                                   Ui.PressKey(txt, Keys.Enter)
                               End Sub,
                               Sub(d)
                                   setumei = Ui.Find(Of Label)(d, "lblSetumei").Text
                                   okEnabled = Ui.Find(Of Button)(d, "btnOk").Enabled
                                   Ui.PressKey(d, Keys.Escape)
                               End Sub)
                           s.Key(Keys.F11)
                           ' Key only waits for the screen's workers, so the test also pumps until
                           ' both dialog scripts have run, for up to 20 seconds.
                           Ui.Pump(Function() s.Driver.ScriptsDone, 20000, "the copy dialog")
                           s.Driver.Check()
                           Assert.Equal(PI_Msg, setumei)
                           ' For either refused code the OK button stays disabled.
                           Assert.False(okEnabled)
                           ' Closing the dialog leaves the shown set as it was.
                           Assert.Equal("S0001", s.SetCd.Text)
                           Assert.Equal("修正", s.Mode)
                       End Using
                   End Sub)
        End Sub

        ''' <summary>
        ''' F5 on the dialog must not confirm a code that the dialog refused.
        ''' </summary>
        <Fact>
        Public Sub Copy_F5WhileOkIsDisabled_DoesNotConfirm()
            Ui.Run(Sub()
                       M59Env.Seed()
                       Using s As New M59Screen
                           s.Confirm("S0001")
                           ' This starts as True so that the assertion fails if the third script
                           ' never runs.
                           Dim closed As Boolean = True
                           s.Driver.When(Of FRM_M59_004)(
                               Sub(d)
                                   Dim txt As Ctl_GcCdBox = Ui.Find(Of Ctl_GcCdBox)(d, "txtNewHinCd")
                                   txt.Text = "S0001"
                                   Ui.PressKey(txt, Keys.Enter)
                               End Sub,
                               Sub(d)
                                   ' F5 is pressed on the dialog after S0001 has been refused
                                   ' there, while OK is disabled.
                                   Ui.PressKey(d, Keys.F5)
                               End Sub,
                               Sub(d)
                                   ' The dialog is still showing if F5 did nothing. Escape then
                                   ' closes it so the wait for the scripts can end.
                                   closed = Not d.Visible
                                   If Not closed Then Ui.PressKey(d, Keys.Escape)
                               End Sub)
                           s.Key(Keys.F11)
                           Ui.Pump(Function() s.Driver.ScriptsDone, 20000, "the copy dialog")
                           s.Driver.Check()
                           Assert.False(closed)
                           Assert.Equal("S0001", s.SetCd.Text)
                           Assert.Equal("修正", s.Mode)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
