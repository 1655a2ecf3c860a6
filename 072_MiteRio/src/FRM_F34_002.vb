Option Strict Off

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_F34_002
    '従来のコンポーネントの設定
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These entry fields are Public, so code outside this form can read or set them directly;
    ''' renaming them or narrowing their access can break such callers.
    ''' </summary>
    Public WithEvents txtKenpinYmd As Ctl_GcColorDate
    Public WithEvents txtKenpinSur As Ctl_GcColorNum
    Public WithEvents txtSoukoCd As Ctl_GcCdBox
    Public WithEvents txtSirskCd As Ctl_GcCdBox
    Public WithEvents txtHinCd As Ctl_GcCdBox
    Public WithEvents txtHdataNo As Ctl_GcColorText
    Public WithEvents txtKaisyaCd As Ctl_GcColorText
    Public WithEvents txtKenpinYmd_Tana As Ctl_GcColorDate
    Public WithEvents txtKenpinSur_Tana As Ctl_GcColorNum
    Public WithEvents txtSoukoCd_Tana As Ctl_GcCdBox
    Public WithEvents txtHinCd_Tana As Ctl_GcCdBox
    Public WithEvents txtKaisyaCd_Tana As Ctl_GcColorText
    Public WithEvents txtInpman_Tana As Ctl_GcCdBox
    Public WithEvents txtInpman As Ctl_GcCdBox
    Friend WithEvents pnlInput_Tana As System.Windows.Forms.Panel
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents spd_Hattyu As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd_Hattyu_sheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblLastCopy_Hattyu As System.Windows.Forms.Label
    Friend WithEvents btnDelete_Hattyu As System.Windows.Forms.Button
    Friend WithEvents btnRefresh_Hattyu As System.Windows.Forms.Button
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents spd_Tuiseki As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd_Tuiseki_sheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete_Tuiseki As System.Windows.Forms.Button
    Friend WithEvents btnRefresh_Tuiseki As System.Windows.Forms.Button

#Region "コンストラクタ"

    Private m_cnnTempDB_Sub As Com01 'DB分ける対応

#End Region

#Region "Publicメンバー"
    '***** 各モジュールからのデータ更新チェック *****
    Public m_Kyoka_DataUpdate As Boolean          ' データー更新可能チェック
#End Region

    'フォームがコンポーネントをクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects may already be finalized, so the container is only disposed on an explicit
            ' Dispose. components stays Nothing when no container-hosted component was added,
            ' hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form still releases its window handle and child controls
            ' even if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
