' Declares the constants, ID lists, width fields and controls of a menu form class that is split
' across partial files. Program IDs are kept as string constants. Controls are held in Friend
' WithEvents fields, so handlers in the class can bind to them with Handles clauses.
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A Const value is copied into every use when the code is compiled, so changing it here
    ''' changes every place in the class that uses it.
    ''' </summary>
    Private Const C_MSGBOX_TITLE As String = "メインメニュー"

    'プログラムID
    Private Const C_PGID_YAYOI_SETTEI As String = "F21"
    ''' <summary>
    ''' Each SETTEI/SAKUSEI pair joins an F-prefixed ID to a C-prefixed ID with the same final
    ''' digit, for example F21 with C81 and F22 with C82.
    ''' </summary>
    Private Const C_PGID_YAYOI_SAKUSEI As String = "C81"
    Private Const C_PGID_BUGYO_SETTEI As String = "F22"
    Private Const C_PGID_BUGYO_SAKUSEI As String = "C82"
    Private Const C_PGID_BUGYO_I_SETTEI As String = "F23"
    Private Const C_PGID_BUGYO_I_SAKUSEI As String = "C83"
    Private Const C_PGID_DAIJIN_SETTEI As String = "F24"
    Private Const C_PGID_DAIJIN_SAKUSEI As String = "C84"

    ''' <summary>
    ''' These two IDs match the suffixes of the ToolStrip_LS33 and ToolStrip_LS34 menu items
    ''' declared below.
    ''' </summary>
    Private Const C_PGID_MIHARAI_ZAN As String = "LS33"
    Private Const C_PGID_MIHARAI_MOTO As String = "LS34"

    Private Const C_PGID_DB_BACKUP As String = "F15" 'DBバックアップ
    Private Const C_PGID_LICENSE As String = "C02"

    Private mstrPgid As String

    ''' <summary>
    ''' This list starts as Nothing, so it must be created with New before any Add or Contains call,
    ''' or that call throws NullReferenceException.
    ''' </summary>
    Private m_mihaPgID As List(Of String)

    ''' <summary>
    ''' Both lists also start as Nothing and need the same New before use.
    ''' </summary>
    Private m_fbHikiNyuOpPgID As List(Of String)
    Private m_fbWebReportOpPgID As List(Of String)

    ''' <summary>
    ''' Despite the C_ prefix, these are writable Integer fields, not constants, and they hold 0
    ''' until assigned.
    ''' </summary>
    Private C_npnlDocWidth As Integer
    Private C_npnlInfoWidth As Integer

    ''' <summary>
    ''' This field is not declared WithEvents, so its events cannot be bound with a Handles clause
    ''' and need AddHandler instead.
    ''' </summary>
    Private InfoLinkLabel As LinkLabel

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new control to a WithEvents field moves its Handles-bound handlers from the old
    ''' control to the new one.
    ''' </summary>
    Friend WithEvents ToolStrip_LU41 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LU51 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LU42 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LZ01 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LZ11 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LZ13 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LZ12 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS01 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS03 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS04 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStrip_LS11 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS30 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS31 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStrip_LS33 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS34 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS05 As ToolStripMenuItem
    ''' <summary>
    ''' Visual Basic accepts Unicode letters in identifiers, so names with Japanese characters
    ''' compile like any other name.
    ''' </summary>
    Friend WithEvents マニュアルToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_GyomuManual As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_SousaManual As ToolStripMenuItem
    Friend WithEvents ToolStrip_DL16 As ToolStripMenuItem
    Friend WithEvents LinkLabel4 As LinkLabel
    Friend WithEvents ToolStripMenuItem_LornefenSupport As ToolStripMenuItem
    Friend WithEvents LinkLabel14 As LinkLabel
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents Button5 As Button
    Friend WithEvents LinkLabel20 As LinkLabel
    Friend WithEvents Button6 As Button
    Friend WithEvents LinkLabel22 As LinkLabel
    Friend WithEvents LinkLabel21 As LinkLabel
    Friend WithEvents ToolStrip_LS20 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS21 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_FAQ As ToolStripMenuItem
    Friend WithEvents lblSelfUserID As Label
    Friend WithEvents menuItemLicense As ToolStripMenuItem
    Friend WithEvents menuItemDelDenData As ToolStripMenuItem
    Friend WithEvents Button10 As Button
    Friend WithEvents Button11 As Button
    Friend WithEvents Button12 As Button
    Friend WithEvents MenuItemOpelog As ToolStripMenuItem
    Friend WithEvents オプションToolStripMenuItem As ToolStripMenuItem
End Class
