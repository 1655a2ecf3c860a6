Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M32

    ''' <summary>
    ''' 得意先登録 (M32): one test per job of the screen, driven as a user drives it (keys, the
    ''' questions answered, its dialogs) on the database stand-in.
    ''' </summary>
    <Collection("M32")>
    Public Class M32JobTests
        Implements IDisposable

        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            M32Env.Leave(m_pgId)
        End Sub

        <Fact>
        Public Sub Detail_EnterCode_ShowsTheCustomer()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.EnterCode(M32Env.CdA)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           Assert.Equal("修正", s.Mode)
                           Assert.Equal("テスト得意先Ａ", s.Text("txtNm1"))
                           Assert.Equal("テストＡ", s.Text("txtRm"))
                           Assert.Equal("東京都千代田区1-1", s.Text("txtAdr1"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_ChangeAndF5_UpdatesTheCustomer()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.EnterCode(M32Env.CdA)
                           s.Type("txtNm1", "テスト得意先Ａ改")
                           s.Type("txtTelno", "03-3232-9999")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal("テスト得意先Ａ改", CStr(M32Env.Saved(M32Env.CdA, "TOKSK_NM1")))
                           Assert.Equal("03-3232-9999", CStr(M32Env.Saved(M32Env.CdA, "TELNO")))
                           Assert.Equal(1, CInt(M32Env.Saved(M32Env.CdA, "CNTER")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_NewCodeAndF5_AddsTheCustomer()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.EnterCode(M32Env.CdNew)
                           Assert.Equal("新規", s.Mode)
                           s.Type("txtNm1", "新規得意先")
                           s.Type("txtRm", "新規")
                           s.Type("txtEigTntCd", "9999")
                           s.Type("txtKaisyuCd1", "01")
                           s.Type("txtKaisyuCdTudo", "01")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           Assert.Equal("新規得意先", CStr(M32Env.Saved(M32Env.CdNew, "TOKSK_NM1")))
                           Assert.Equal(M32Env.CdNew, CStr(M32Env.Saved(M32Env.CdNew, "SEQSK_CD")).Trim())
                           Assert.Equal("9999", CStr(M32Env.Saved(M32Env.CdNew, "EIG_TNT_CD")).Trim())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_F9Yes_DeletesTheCustomer()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.EnterCode(M32Env.CdA)
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F9)
                           s.Driver.Check()
                           Assert.Contains("表示中の得意先を削除してもよろしいですか？", s.Driver.AllMessages())
                           Assert.Null(M32Env.Saved(M32Env.CdA, "TOKSK_CD"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_F8AndSearchByCode_ShowsTheCustomers()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T32")
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           Assert.Equal("T32A", s.Sheet.Cells(0, CustomerMasterForm.enmCol.Cd).Text)
                           Assert.Equal("テスト得意先Ａ", s.Sheet.Cells(0, CustomerMasterForm.enmCol.Nm1).Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_EditCellAndF5_UpdatesTheCustomer()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T32")
                           s.TypeInCell(0, CustomerMasterForm.enmCol.Rm, "一覧修正")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           Assert.Equal("一覧修正", CStr(M32Env.Saved(M32Env.CdA, "TOKSK_RM")))
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
