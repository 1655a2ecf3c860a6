Imports System.Windows.Forms
Imports MiteRio

Namespace LU81

    ''' <summary>売上一覧表 (LU81) on the rows of db/data.sql (customer LU8101, November 2026).</summary>
    Public NotInheritable Class LU81Screen
        Inherits ListScreen(Of SalesListForm)

        Public Shared Sub Init()
            SetUp("LU81", "売上一覧表")
        End Sub

        Public Sub New(Optional ByVal PI_Init As Boolean = True)
            MyBase.New("LU81", "売上一覧表", PI_Init)
        End Sub

        ''' <summary>The sales-date range (yyyyMMdd) and the customer range as the user types them.</summary>
        Public Sub Conditions(ByVal PI_Fr As String, ByVal PI_To As String, Optional ByVal PI_TokFr As String = "LU8101", Optional ByVal PI_TokTo As String = "LU8101")
            Ctl(Of Control)("txtDenYmdFr").Text = PI_Fr
            Ctl(Of Control)("txtDenYmdTo").Text = PI_To
            Ui.TypeCode(Ctl(Of Control)("txtTokskCdFr"), PI_TokFr)
            Ui.TypeCode(Ctl(Of Control)("txtTokskCdTo"), PI_TokTo)
        End Sub

        ''' <summary>集計 (F1): the list as "slip/customer/credit/cash" per grid row.</summary>
        Public Function Search() As String
            Ctl(Of Button)("btnSearch").PerformClick()
            Ui.PumpFor(100)
            Return Rows()
        End Function

        Public Function Rows() As String
            Dim parts As New List(Of String)
            If Not Listed Then Return ""
            For r As Integer = 0 To Sheet.RowCount - 1
                parts.Add(Sheet.Cells(r, 2).Text & "/" & Sheet.Cells(r, 8).Text & "/" & Sheet.Cells(r, 9).Text & "/" & Sheet.Cells(r, 10).Text)
            Next
            Return String.Join(" | ", parts)
        End Function

    End Class

End Namespace
