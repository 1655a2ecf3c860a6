Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M52

    ''' <summary>
    ''' 商品登録 (M52): the checks that the save rests on (個別), each refusing with the code's own
    ''' message and writing nothing.
    ''' </summary>
    <Collection("M52")>
    Public Class M52RuleTests
        Implements IDisposable

        ''' <summary>
        ''' Read when xUnit builds the instance, before the test body runs, so Dispose can hand
        ''' M52Env.Leave the program ID as it stood before the test.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>
        ''' xUnit makes a new instance for each test and disposes it afterwards, so this cleanup
        ''' runs after every test, failed ones included.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            M52Env.Leave(m_pgId)
        End Sub

        ''' <summary>Selects the item of a combo whose Tag is PI_Tag.</summary>
        Private Shared Sub Pick(ByVal s As M52Screen, ByVal PI_Name As String, ByVal PI_Tag As String)
            Dim cbo As GrapeCity.Win.Editors.GcComboBox = s.Ctl(Of GrapeCity.Win.Editors.GcComboBox)(PI_Name)
            ' Every item is checked and each match sets the selection, so with duplicate tags the
            ' last match wins; with no match the selection is left as it was.
            For i As Integer = 0 To cbo.Items.Count - 1
                If CStr(cbo.Items(i).Tag) = PI_Tag Then cbo.SelectedIndex = i
            Next
        End Sub

        <Fact>
        Public Sub Save_NewProduct_RefusesMissingNamesAndTrackingWithoutStock()
            Ui.Run(Sub()
                       M52Env.Seed()
                       Using s As New M52Screen
                           s.Confirm("T52N")
                           s.SetText("txtHinBnrCd1", "01")
                           ' Each of the three F5 presses comes after filling the field that the
                           ' previous refusal named, so each press reaches the next check in turn.
                           s.Key(Keys.F5)
                           Assert.Contains("品名を入力して下さい。", s.Driver.AllMessages())

                           s.SetText("txtNm1", "テスト新商品")
                           ' Cleared explicitly so that the short-name check is reached whatever
                           ' the box held.
                           s.SetText("txtRm", "")
                           s.Key(Keys.F5)
                           Assert.Contains("商品略名を入力して下さい。", s.Driver.AllMessages())

                           s.SetText("txtRm", "新商品")
                           Pick(s, "cboZaikoYouhi", "0")
                           Pick(s, "cboTuisekiFl", "1")
                           s.Key(Keys.F5)
                           Assert.Contains("在庫管理しない商品は、追跡番号を使用できません", s.Driver.AllMessages())
                           s.Driver.Check()
                           ' After all three refusals, T52N still has no product name saved.
                           Assert.Null(M52Env.HinValue("T52N", "HIN_NM"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Save_NewProduct_RefusesACodeThatDiffersOnlyInCase()
            Ui.Run(Sub()
                       M52Env.Seed()
                       Using s As New M52Screen
                           s.Confirm("t52a")
                           ' The mode is 新規 because no product matches the lowercase code exactly;
                           ' the refusal expected next comes from the check that compares codes
                           ' regardless of case.
                           Assert.Equal("新規", s.Mode)
                           s.SetText("txtNm1", "テスト小文字")
                           s.SetText("txtRm", "小文字")
                           s.SetText("txtHinBnrCd1", "01")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Contains("大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません", s.Driver.AllMessages())
                           Assert.Null(M52Env.HinValue("t52a", "HIN_NM"))
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
