Imports MiteRio
Imports Xunit

Namespace MR32

    ''' <summary>得意先履歴照会 (MR32): customer T1001 (its telephone number changed on 2026/12/01); M32's class saves T1002.</summary>
    <Collection("MR32")>
    Public Class MR32Tests
        Inherits MasterHistoryTests(Of FRM_MR32_001)

        ''' <summary>
        ''' These values feed the tests that MasterHistoryTests runs for this screen.
        ''' </summary>
        Protected Overrides ReadOnly Property PgID As String = "MR32"
        Protected Overrides ReadOnly Property PgNm As String = "得意先履歴照会"
        Protected Overrides ReadOnly Property Cd As String = "T1001"
        Protected Overrides ReadOnly Property Field As String = "TELNO"
        Protected Overrides ReadOnly Property OldVal As String = "06-1111-0000"
        Protected Overrides ReadOnly Property NewVal As String = "06-1111-2222"
        Protected Overrides ReadOnly Property ChangeCd As String = "T1002"
        Protected Overrides ReadOnly Property LogTable As String = "MR32_TOKSK_LOG"
        Protected Overrides ReadOnly Property KeyCol As String = "TOKSK_CD"

        ''' <summary>
        ''' Reads customer PI_Cd through the customer master's class, replaces its telephone number
        ''' and saves it. Returns the number it had before, and fails the test if reading or saving
        ''' does not return 0.
        ''' </summary>
        Protected Overrides Function SaveField(ByVal PI_Cd As String, ByVal PI_Value As String) As String
            Dim cls As New CLS_M32_Toksk(FK01.gcnnMain)
            Dim msg As String = ""
            Assert.Equal(0, cls.GetOneToksk(PI_Cd, msg))
            Dim d As CLS_M32_Toksk.gtypToksk = cls.myData
            Dim was As String = d.TELNO
            d.TELNO = PI_Value
            Assert.True(cls.FncUpdate(d, True, msg) = 0, msg)
            Return was
        End Function

        <Fact>
        Public Sub DeletedCustomer_ShowsItsDeletion()
            Ui.Run(Sub()
                       Using s As New Screen(PgID, PgNm)
                           s.EnterCd("MR3201")
                           s.Driver.Check()
                           Assert.Equal("削除", s.Text("lblLogFl"))
                           ' The counter shows the deletion as the second of two entries.
                           Assert.Equal("  2/  2", s.Text("lblCounter"))
                           ' The fourth column is hidden, so only the row's own values show for a
                           ' deletion.
                           Assert.False(s.Sheet.Columns(3).Visible)
                           Assert.Equal("削除済商会", s.Sheet.Cells(s.FieldRow("TOKSK_NM1"), 2).Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub ChangeWithoutItsAfterImage_ShowsTheEntryItself()
            ' MR3202: registered, then a change entry (変更前) whose 変更後 row is missing.
            TestEnv.Exec("INSERT INTO MR32_TOKSK_LOG (KAISYA_CD, LOG_FL, NEW_CNTER, TOKSK_CD, TOKSK_NM1, TOKSK_RM, TRK_YMD, MNT_YMD, INPMAN, CNTER) VALUES" &
                         " (@p0, 0, 0, 'MR3202', N'後像なし商会', N'後像なし', '2026-10-01 09:00:00', '2026-10-01 09:00:00', '9999', 0)," &
                         " (@p0, 1, 1, 'MR3202', N'後像なし商会', N'後像なし', '2026-10-01 09:00:00', '2026-10-05 09:00:00', '9999', 0)", TestEnv.KaiCd)
            Try
                Ui.Run(Sub()
                           Using s As New Screen(PgID, PgNm)
                               s.EnterCd("MR3202")
                               s.Driver.Check()
                               ' A missing after-image must not raise any message.
                               Assert.Empty(s.Driver.Messages)
                               Assert.Equal("変更", s.Text("lblLogFl"))
                               Assert.Equal("システム管理者", s.Text("lblInpman"))
                               ' The update time shown is the change entry's own MNT_YMD.
                               Assert.Equal("2026/10/05 09:00:00", s.Text("txtUpdTime"))
                               ' No later entry exists, so "after" is disabled while "previous"
                               ' leads back to the registration.
                               Assert.False(s.Ctl(Of System.Windows.Forms.Button)("btnAfter").Enabled)
                               Assert.True(s.Ctl(Of System.Windows.Forms.Button)("btnPrev").Enabled)
                           End Using
                       End Sub)
            Finally
                ' The inserted log rows are removed even when an assertion fails.
                TestEnv.Exec("DELETE FROM MR32_TOKSK_LOG WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'MR3202'", TestEnv.KaiCd)
            End Try
        End Sub

    End Class

End Namespace
