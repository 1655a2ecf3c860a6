Imports System.Windows.Forms
Imports MiteRio

Namespace LU82

    ''' <summary>売上日計表 (LU82) on the rows of db/data.sql (department 0080, November 2026).</summary>
    Public NotInheritable Class LU82Screen
        Inherits ListScreen(Of SalesDailyReportForm)

        Public Shared Sub Init()
            SetUp("LU82", "売上日計表")
        End Sub

        Public Sub New()
            MyBase.New("LU82", "売上日計表", True)
        End Sub

        ''' <summary>The slip months and department typed as the user types them (yyyyMM).</summary>
        Public Sub Conditions(ByVal PI_Fr As String, ByVal PI_To As String, ByVal PI_Buka As String)
            Ctl(Of Control)("txtDenYmFr").Text = PI_Fr
            Ctl(Of Control)("txtDenYmTo").Text = PI_To
            Ui.TypeCode(Ctl(Of Ctl_GcCdBox)("txtBukaCd"), PI_Buka)
        End Sub

        ''' <summary>エクセル (F10), the save dialog answered with PI_Path (Nothing: キャンセル).</summary>
        Public Sub Excel(ByVal PI_Path As String)
            ListPrograms.WithSaveDialog(PI_Path, Sub() Form.btnF10.PerformClick())
        End Sub

    End Class

End Namespace
