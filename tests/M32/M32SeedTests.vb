Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M32

    ''' <summary>
    ''' Every customer and supplier that db/data.sql seeds, opened in 得意先登録 (M32) / 仕入先登録 (M42)
    ''' and run through the screen's own save check (FncErrCheckKobetu, as F5 calls it): each passes, and
    ''' the billing customer / payee, the closing day and the cash/credit kind that a save would write are
    ''' the stored ones.
    ''' </summary>
    <Collection("M32")>
    Public Class M32SeedTests
        Implements IDisposable

        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            M32Env.Leave(m_pgId)
            M42.M42Env.Leave(m_pgId)
            M52.M52Env.Leave(m_pgId)
        End Sub

        ''' <summary>The codes of the rows that db/data.sql inserts into PI_Table.</summary>
        Private Shared Function SeedCodes(ByVal PI_Table As String) As List(Of String)
            Dim sql As String = File.ReadAllText(Path.Combine(TestEnv.BinDir, "..", "..", "db", "data.sql"))
            Dim codes As New List(Of String)
            For Each ins As Match In Regex.Matches(sql, "INSERT INTO " & PI_Table & " \([^)]*\) VALUES(.*?);", RegexOptions.Singleline)
                For Each row As Match In Regex.Matches(ins.Groups(1).Value, "\(\s*'0001',\s*'([^']*)'")
                    codes.Add(row.Groups(1).Value)
                Next
            Next
            Return codes
        End Function

        ''' <summary>"code: what is wrong" when the screen's check refuses the row, or when the billing customer / payee (PI_OyaCol in PI_OyaBox), the closing day or the cash/credit kind that a save would write differ from the stored ones.</summary>
        Private Shared Function Refused(ByVal PI_Cd As String, ByVal PI_Form As Form, ByVal PI_Driver As ModalDriver, ByVal PI_Table As String,
                                        ByVal PI_CdCol As String, ByVal PI_OyaCol As String, ByVal PI_OyaBox As String) As String
            Dim ret As Integer = CInt(Ui.CallPrivate(PI_Form, "FncErrCheckKobetu"))
            Ui.PumpFor(100)
            Dim row As DataRow = TestEnv.Query("SELECT " & PI_OyaCol & ", SIME_YMD1, GENKAKE_FL FROM " & PI_Table & " WHERE KAISYA_CD = @p0 AND " & PI_CdCol & " = @p1", TestEnv.KaiCd, PI_Cd).Rows(0)
            Dim oya As String = Ui.Find(Of Control)(PI_Form, PI_OyaBox).Text
            Dim sime As String = Ui.Find(Of Control)(PI_Form, "cboSimeYmd1").Text
            Dim genkake As Object = Ui.Find(Of Ctl_GcColorCombo)(PI_Form, "cboGenkakeFl").SelectedItem.Tag
            If ret <> 0 Then Return PI_Cd & ": " & PI_Driver.AllMessages()
            If oya <> CStr(row(0)).Trim() Then Return PI_Cd & ": " & PI_OyaCol & " " & CStr(row(0)).Trim() & " -> " & oya
            If sime <> CStr(row(1)) Then Return PI_Cd & ": SIME_YMD1 " & CStr(row(1)) & " -> " & sime
            If CInt(genkake) <> CInt(row(2)) Then Return PI_Cd & ": GENKAKE_FL " & CStr(row(2)) & " -> " & CStr(genkake)
            Return Nothing
        End Function

        <Fact>
        Public Sub EverySeedCustomerAndSupplier_PassesTheSaveCheckUnchanged()
            Dim bad As New List(Of String)
            Ui.Run(Sub()
                       M32Env.Seed()
                       For Each cd As String In SeedCodes("M32_TOKSK")
                           Using s As New M32Screen
                               s.EnterCode(cd)
                               bad.Add(Refused(cd, s.Form, s.Driver, "M32_TOKSK", "TOKSK_CD", "SEQSK_CD", "txtSeqskCd"))
                           End Using
                       Next
                       M42.M42Env.Seed()
                       For Each cd As String In SeedCodes("M42_SIRSK")
                           Using s As New M42.M42Screen
                               s.EnterCode(cd)
                               bad.Add(Refused(cd, s.Form, s.Driver, "M42_SIRSK", "SIRSK_CD", "SIHSK_CD", "txtSihskCd"))
                           End Using
                       Next
                   End Sub)
            Assert.True(bad.Count > 20, "the seed rows of db/data.sql were not found")
            bad.RemoveAll(Function(b) b Is Nothing)
            Assert.True(bad.Count = 0, String.Join(vbLf, bad))
        End Sub

        ''' <summary>
        ''' Every product that db/data.sql seeds, opened in 商品登録 (M52) and run through the screen's save check
        ''' (FncErrCheckKobetu): each passes, and the 棚卸方法 / 原価方法 and the expense flag that a save would write
        ''' are the stored ones.
        ''' </summary>
        <Fact>
        Public Sub EverySeedProduct_PassesM52sSaveCheckUnchanged()
            Dim bad As New List(Of String)
            Ui.Run(Sub()
                       M52.M52Env.Seed()
                       For Each cd As String In SeedCodes("M52_HIN")
                           Using s As New M52.M52Screen
                               s.Confirm(cd)
                               Dim ret As Integer = CInt(Ui.CallPrivate(s.Form, "FncErrCheckKobetu"))
                               Ui.PumpFor(100)
                               Dim row As DataRow = TestEnv.Query("SELECT TANA_HOU, GENKA_HOU, SYOKEIHI_FL FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = @p1", TestEnv.KaiCd, cd).Rows(0)
                               Dim tana As Object = s.Ctl(Of Ctl_GcColorCombo)("cboTanaHou").SelectedItem
                               Dim genka As Object = s.Ctl(Of Ctl_GcColorCombo)("cboGenkaHou").SelectedItem
                               If ret <> 0 Then
                                   bad.Add(cd & ": " & s.Driver.AllMessages())
                               ElseIf tana Is Nothing OrElse CInt(tana.Tag) <> CInt(row(0)) Then
                                   bad.Add(cd & ": TANA_HOU " & CStr(row(0)))
                               ElseIf genka Is Nothing OrElse CInt(genka.Tag) <> CInt(row(1)) Then
                                   bad.Add(cd & ": GENKA_HOU " & CStr(row(1)))
                               ElseIf CInt(If(s.Ctl(Of CheckBox)("ExpenseFlagCheck").Checked, 1, 0)) <> CInt(row(2)) Then
                                   bad.Add(cd & ": SYOKEIHI_FL " & CStr(row(2)))
                               End If
                           End Using
                       Next
                   End Sub)
            Assert.True(bad.Count = 0, String.Join(vbLf, bad))
        End Sub

    End Class

End Namespace
