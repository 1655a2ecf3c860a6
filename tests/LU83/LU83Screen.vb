Imports System.Windows.Forms
Imports MiteRio

Namespace LU83

    ''' <summary>
    ''' 未収売上確認表 (LU83) on the rows of db/data.sql: credit customers LU8301 (slips 2301, 11,000 of
    ''' which 3,000 paid; 2302, 5,500 paid in full in two deposits) and LU8302 (2303, 都度, 2,200 not
    ''' paid; 2304 a cash sale), all closed 2025/03/31.
    ''' </summary>
    Public NotInheritable Class LU83Screen
        Inherits ListScreen(Of FRM_LU83_001)

        Public Shared Sub Init()
            SetUp("LU83", "未収売上確認表")
        End Sub

        Public Sub New(Optional ByVal PI_Init As Boolean = True)
            MyBase.New("LU83", "未収売上確認表", PI_Init)
        End Sub

        ''' <summary>The closing-date range (yyyyMMdd) and the customer range as the user types them.</summary>
        Public Sub Conditions(ByVal PI_Fr As String, ByVal PI_To As String, Optional ByVal PI_TokFr As String = "LU8301", Optional ByVal PI_TokTo As String = "LU8302")
            Ctl(Of Control)("txtSimeYmdFr").Text = PI_Fr
            Ctl(Of Control)("txtSimeYmdTo").Text = PI_To
            Ctl(Of Control)("txtTokskCdFr").Text = PI_TokFr
            Ctl(Of Control)("txtTokskCdTo").Text = PI_TokTo
        End Sub

        ''' <summary>差引残高 あり / なし.</summary>
        Public Sub Balances(ByVal PI_Ari As Boolean, ByVal PI_Nasi As Boolean)
            Ctl(Of CheckBox)("chkZanAri").Checked = PI_Ari
            Ctl(Of CheckBox)("chkZanNasi").Checked = PI_Nasi
        End Sub

        ''' <summary>集計 (F1): the list as "slip/name/sales/paid/balance" per grid row.</summary>
        Public Function Search() As String
            Ctl(Of Button)("btnSearch").PerformClick()
            Ui.PumpFor(100)
            Return Rows()
        End Function

        Public Function Rows() As String
            Dim parts As New List(Of String)
            If Not Listed Then Return ""
            For r As Integer = 0 To Sheet.RowCount - 1
                parts.Add(Sheet.Cells(r, 3).Text & "/" & Sheet.Cells(r, 2).Text.Trim() & "/" & Sheet.Cells(r, 10).Text & "/" & Sheet.Cells(r, 12).Text & "/" & Sheet.Cells(r, 13).Text)
            Next
            Return String.Join(" | ", parts)
        End Function

    End Class

End Namespace
