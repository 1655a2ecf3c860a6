Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M32

    ''' <summary>
    ''' 得意先登録 (M32): the checks that the save (個別) rests on, each refusing with the code's own
    ''' message and writing nothing, and the collection plan that 回収予定確認 shows.
    ''' </summary>
    <Collection("M32")>
    Public Class M32RuleTests
        Implements IDisposable

        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            M32Env.Leave(m_pgId)
        End Sub

        ''' <summary>Selects the item of a combo whose Tag is PI_Tag.</summary>
        Private Shared Sub Pick(ByVal s As M32Screen, ByVal PI_Name As String, ByVal PI_Tag As Integer)
            Dim cbo As GrapeCity.Win.Editors.GcComboBox = s.Ctl(Of GrapeCity.Win.Editors.GcComboBox)(PI_Name)
            For i As Integer = 0 To cbo.Items.Count - 1
                If CStr(cbo.Items(i).Tag) = CStr(PI_Tag) Then cbo.SelectedIndex = i
            Next
        End Sub

        <Fact>
        Public Sub Save_NewCustomer_RefusesWhatIsMissingOrContradicts()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Confirm("T32N")
                           s.Key(Keys.F5)
                           Assert.Contains("得意先名を入力して下さい。", s.Driver.AllMessages())
                           s.SetText("txtNm1", "テスト新規商会")
                           s.SetText("txtRm", "")
                           s.Key(Keys.F5)
                           Assert.Contains("得意先略名を入力して下さい。", s.Driver.AllMessages())
                           s.SetText("txtRm", "新規商会")
                           s.Key(Keys.F5)
                           Assert.Contains("営業担当者を入力して下さい。", s.Driver.AllMessages())
                           s.SetText("txtEigTntCd", "9999")
                           s.Ctl(Of CheckBox)("chkOyaFl").Checked = False
                           s.SetText("txtSeqskCd", "")
                           s.Key(Keys.F5)
                           Assert.Contains("請求先を指定してください。", s.Driver.AllMessages())
                           s.Ctl(Of CheckBox)("chkOyaFl").Checked = True
                           s.Ctl(Of RadioButton)("radSimeTudo").Checked = True
                           Pick(s, "cboTaxProcFl", FKDef.genmTaxProcFl.SeiqSoto)
                           s.Key(Keys.F5)
                           Assert.Contains("都度請求の場合、税処理区分で請求時外税は選択できません", s.Driver.AllMessages())
                           s.Ctl(Of RadioButton)("radSimeTuki").Checked = True
                           Pick(s, "cboGenkakeFl", FKDef.genmGenKakeFl.Cash)
                           s.Key(Keys.F5)
                           Assert.Contains("税処理区分が請求時一括の場合、現掛区分に現金は設定できません", s.Driver.AllMessages())
                           s.Driver.Check()
                           Assert.Null(M32Env.TokskValue("T32N", "TOKSK_NM1"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub CollectionPlan_NeedsABillingCode_AndListsTheNextClosings()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Confirm("T32A")
                           Dim plan As New List(Of String)
                           s.Driver.When(Of FRM_FK17)(
                               Sub(d)
                                   For Each it As Object In Ui.Find(Of ListBox)(d, "lstYotei").Items
                                       plan.Add(CStr(it))
                                   Next
                                   d.Close()
                               End Sub)
                           s.Ctl(Of Button)("btnYoteiKakunin").PerformClick()
                           Ui.Pump(Function() s.Driver.ScriptsDone, 20000, "the collection plan")
                           ' Closing at the month end, collected at the end of the next month (method 01).
                           Dim dtEnd As Date = New Date(Today.Year, Today.Month, 1).AddMonths(1).AddDays(-1)
                           Dim dtNext As Date = New Date(Today.Year, Today.Month, 1).AddMonths(2).AddDays(-1)
                           Assert.Equal(6, plan.Count)
                           Assert.StartsWith(dtEnd.ToString("yyyy/MM/dd") & " 締め → " & dtNext.ToString("yyyy/MM/dd") & " 回収", plan(0))

                           s.SetText("txtSeqskCd", "")
                           s.Ctl(Of Button)("btnYoteiKakunin").PerformClick()
                           Ui.PumpFor(200)
                           s.Driver.Check()
                           Assert.Contains("請求先コードを指定してください", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
