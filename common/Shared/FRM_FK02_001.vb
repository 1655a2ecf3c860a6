' Holds the designer-side part of a Windows Forms form: a Dispose override that releases the
' component container, two panels, constants for a message box title, module name, text style name
' and widths, and per-instance state such as search settings, heights, a dataset and a data table.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is true, and the Nothing check covers a form
        ' whose container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's Dispose runs in every case, after the components are released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel5 As Panel

    '----------------------------------------------------------------------------
    ' 定数宣言
    '----------------------------------------------------------------------------
#Region "定数宣言"
    Private Const C_MSGBOX_TITLE As String = "マスタデータ参照"

    Private Const C_MODULE_NAME As String = "FRM_FK02_001"

    Private Const C_STYLENAME_TEXT As String = "styText"

    ''' <summary>
    ''' Width values are held as constants so every use shares one setting.
    ''' </summary>
    Private Const C_CD14_WIDTH As Integer = 110
    Private Const C_CD4_WIDTH As Integer = 80
    Private Const C_NM_WIDTH As Integer = 290
    Private Const C_RM_WIDTH As Integer = 150
    Private Const C_OTHER_WIDTH As Integer = 70
#End Region

    '----------------------------------------------------------------------------
    ' Private メンバ変数宣言
    '----------------------------------------------------------------------------
#Region "メンバー変数"
    Private m_TopWiidCard As String
    Private m_Aimai As enmAimai
    Private m_iniFK02Mode As FK02.FK02Mode
    Private m_iniSql As String

    '部分一致の場合の検索文字
    Private m_kensakuKana() As String
    '画面の高さ
    Private m_formHight As Integer
    Private m_syosaiHight As Integer
    Private m_init_SYOKEIHI_FL_CheckOn As Integer

    Private m_ds As DataSet
    Private m_dtHinMulti As DataTable

#End Region
End Class
