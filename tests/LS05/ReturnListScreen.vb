Imports System.Windows.Forms
Imports MiteRio

''' <summary>
''' The return lists 仕入返却一覧表 (LS05) and 返却一覧表 (LU05): one screen, on purchases or on sales.
''' Their rows in db/data.sql belong to one partner (supplier or customer), whose code the search
''' always carries so that other parts' slips stay out of the list.
''' </summary>
Public MustInherit Class ReturnListScreen(Of TForm As {Form, New})
    Inherits ListScreen(Of TForm)

    Private ReadOnly m_partnerBox As String
    Private ReadOnly m_partnerCd As String
    Private ReadOnly m_miHenBox As String

    Protected Sub New(ByVal PI_PgID As String, ByVal PI_PgNm As String, ByVal PI_PartnerBox As String, ByVal PI_PartnerCd As String, ByVal PI_MiHenBox As String, Optional ByVal PI_Init As Boolean = True)
        MyBase.New(PI_PgID, PI_PgNm, PI_Init)
        m_partnerBox = PI_PartnerBox
        m_partnerCd = PI_PartnerCd
        m_miHenBox = PI_MiHenBox
    End Sub

    ''' <summary>The return-date range typed as the user types it (yyyyMMdd), and the partner.</summary>
    Public Sub Dates(ByVal PI_Fr As String, ByVal PI_To As String)
        Ctl(Of Control)("txtHenkYmdFr").Text = PI_Fr
        Ctl(Of Control)("txtHenkYmdTo").Text = PI_To
        Ui.TypeCode(Ctl(Of Control)(m_partnerBox), m_partnerCd)
    End Sub

    ''' <summary>The boxes 未返却, 一部返却済, 全数返却済.</summary>
    Public Sub Statuses(ByVal PI_Mi As Boolean, ByVal PI_Ichibu As Boolean, ByVal PI_All As Boolean)
        Ctl(Of CheckBox)(m_miHenBox).Checked = PI_Mi
        Ctl(Of CheckBox)("chkIchibuHen").Checked = PI_Ichibu
        Ctl(Of CheckBox)("chkAllHen").Checked = PI_All
    End Sub

    ''' <summary>集計 (F1): the list as "status/slip/return date/returned" per grid row.</summary>
    Public Function Search() As String
        Ctl(Of Button)("btnSearch").PerformClick()
        Ui.PumpFor(100)
        Return Rows()
    End Function

    Public Function Rows() As String
        Dim parts As New List(Of String)
        If Not Listed Then Return ""
        For r As Integer = 0 To Sheet.RowCount - 1
            parts.Add(Sheet.Cells(r, 2).Text & "/" & Sheet.Cells(r, 3).Text & "/" & Sheet.Cells(r, 18).Text & "/" & Sheet.Cells(r, 19).Text)
        Next
        Return String.Join(" ", parts)
    End Function

End Class
