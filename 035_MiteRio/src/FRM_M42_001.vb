Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数定義"
    '明細の列定義（共通）
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    ''' <summary>
    ''' These style names are lookup keys. Each must stay unique, and renaming one means renaming it
    ''' everywhere that style is created or applied.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
#End Region

#Region "変数定義"
    '取得データ
    Private m_sirskData As List(Of CLS_M42_Sirsk.gtypSirsk)
    '詳細部分の高さ
    Private m_grpSyosaiHeight As Integer

    '対象を表す列挙体
    Private m_curTaisyo As enmTaisyo

    '明細選択行
    Private m_curRow As Integer             '行
    ''' <summary>
    ''' This is 0 until it is assigned, the same value as the first column, so 0 alone does not mean
    ''' a cell has been selected.
    ''' </summary>
    Private m_curCol As Integer             '列
    ''' <summary>
    ''' This is Nothing until it is assigned, so code that reads it must handle Nothing.
    ''' </summary>
    Private m_curEditor As Control          'エディタコントロール

    '明細項目変更フラグ
    Private m_SpdMouseDownFlg As Boolean    'マウスON/OFFフラグ（明細クリックを捕捉するため使用）

    '列対応（明細見出しの列と処理対象の列は一致しないこともあるため）
    Private m_chgCol As Integer             '変更列
    ''' <summary>
    ''' All the column fields below start at 0 until they are assigned, and 0 is also the index of
    ''' the first Spread column. An unassigned value therefore cannot be told apart from the first
    ''' column.
    ''' </summary>
    Private m_delCol As Integer             '受取人削除＆戻し可否列
    Private m_cdCol As Integer              '受取人コード列
    Private m_nmCol As Integer              '受取人名列
    Private m_rmCol As Integer              '受取人略名列
    Private m_trkCol As Integer             '特殊扱い列
#End Region

#Region "モード設定・取得"
    ''' <summary>
    ''' This holds the form's current mode.
    ''' </summary>
    Private m_mode As MyMode
#End Region

#Region "仕訳対象かを識別するプロパティ"
    Private m_targetHjo As hjoCheck
#End Region

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is declared WithEvents. Assigning a new instance to one moves its
    ''' Handles clauses to that instance, and the old instance stops raising events into this form.
    ''' </summary>
    Friend WithEvents pnlItiran As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblInpman As System.Windows.Forms.Label
    Friend WithEvents txtNm1 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtFaxno As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTelno As MiteRio.Ctl_GcColorText
    Friend WithEvents txtAdr2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtAdr1 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtPostNo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtKm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtRm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNm2 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblTikuRm As System.Windows.Forms.Label
    Friend WithEvents txtUrl As MiteRio.Ctl_GcColorText
    Friend WithEvents txtMail As MiteRio.Ctl_GcColorText
    Friend WithEvents txtEigTntCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtTikuCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents txtKeisyoNm As MiteRio.Ctl_GcColorText
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblMntYmd As System.Windows.Forms.Label
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents txtCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents pnlKobetuBody As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtItiranMstCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtItiranStr As MiteRio.Ctl_GcColorText
    Friend WithEvents txtItiranCd As MiteRio.Ctl_GcColorText
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents pnlItiranHead As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtJoken As MiteRio.Ctl_GcColorText
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
