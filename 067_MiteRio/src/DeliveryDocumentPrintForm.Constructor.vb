' Builds the delivery-document print form's starting state. It restores window placement and the
' preview choice from the program's ini file, then loads the saved conditions and the spreadsheet
' layout. It clears the search fields, fills the office combo and sets up the web-report upload
' controls. Any failure ends setup early and leaves a message in strErrMsg, which the Finally
' block shows before setting DialogResult to Abort so the caller can tell setup failed.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread                     ' スプレッド関連
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields            'InputMan関連
Imports GrapeCity.Win.Editors.ComponentModel                   'InputMan関連7/6追加分

Partial Public Class DeliveryDocumentPrintForm
    Inherits FRM_COM01_001

#Region "メンバー"

    ''' <summary>
    ''' Declared with upper bound 5, so it holds six print-target checkboxes, indexes 0 to 5, filled
    ''' in the constructor.
    ''' </summary>
    Private m_chkInsatuOn(5) As Ctl_ColorCheck

    '請求データ取得用構造体（税区分別合計）
    Dim m_TotalByZeirit As New List(Of typTotalByZeirit)

    '請求署名データ取得用構造体（取引先別）
    Dim m_WRUploadKin As Decimal = 0
    Dim m_WRUploadKaiNm As String = ""
    Dim m_WRUploadTorihikiskCd As String = ""
    Dim m_WRUploadTorihikiskNm1 As String = ""
    Dim m_WRUploadTorihikiskNm2 As String = ""
#End Region

    Public Sub New()
        InitializeComponent()

        Dim strErrMsg As String = ""
        Dim strValue As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '画面サイズ・位置の復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strValue) = 0 And strValue <> "" Then
                ' The stored value is the enum's number as text: "2" maximizes, "1" (minimized)
                ' applies nothing, and any other value such as "0" restores the saved size and
                ' position instead.
                If strValue = CStr(FormWindowState.Maximized) Then
                    WindowState = FormWindowState.Maximized
                ElseIf strValue <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strValue) = 0 And strValue <> "" Then
                        ' CInt throws on non-numeric text, which lands in the Catch block and
                        ' aborts the form.
                        Me.Width = CInt(strValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strValue) = 0 And strValue <> "" Then
                        Me.Height = CInt(strValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strValue) = 0 And strValue <> "" Then
                        Me.Top = CInt(strValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strValue) = 0 And strValue <> "" Then
                        Me.Left = CInt(strValue)
                    End If
                End If
            End If

            'プレビュー
            chkPreview.Checked = True
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strValue)
            ' Preview stays checked unless the stored value is exactly "0".
            If strValue = "0" Then
                chkPreview.Checked = False
            End If

            ' The template name combines the program ID and program name, so each program resolves
            ' its own Excel layout file.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            m_chkInsatuOn(0) = chkInsatuOn_Sei
            m_chkInsatuOn(1) = chkInsatuOn_Hikae
            m_chkInsatuOn(2) = chkInsatuOn_Juryo
            m_chkInsatuOn(3) = chkInsatuOn_Seiq
            m_chkInsatuOn(4) = chkInsatuOn_NouhiinKari
            m_chkInsatuOn(5) = chkInsatuOn_JuryoKari

            ' Conditions are reset before ReadIni so values it reads are not mixed with earlier
            ' ones.
            MDL_DL11_Main.m_Joken.Initialize()
            ReadIni()

            ' On a nonzero result setup stops here; Finally still runs and reports any message
            ' left in strErrMsg.
            If MDL_FK30_WebReport.GetC12Program("DL11", strErrMsg) <> 0 Then
                Return
            End If

            ' Z-order sets the docking order; pnlTitle is sent back last, so it is laid out first
            ' and pnl1 fills the space left over.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill
            If SetSpdDefine() <> 0 Then
                Return
            End If

            rdoHakkoYet.Checked = True
            txtDenYmdFr.Text = ""
            txtDenYmdTo.Text = ""
            txtChgYmdFr.Text = ""
            txtChgYmdTo.Text = ""
            txtDenNoFr.Text = ""
            txtDenNoTo.Text = ""
            txtTokskCd.Text = ""
            lblTokskNm.Text = ""

            '事業所コンボ
            FK04.FK04_SetCombo_Jigyou(True, strErrMsg, New Object() {cboJigyou})
            Dim objCombo As Object = cboJigyou
            FK04.FK04_GetComboSelectIndex(objCombo, MDL_DL11_Main.m_Joken.JigyouCd, True, -1, 0)

            'Webレポート連携
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                ' Upload is offered only with the web-report option; otherwise F7 is blanked and
                ' disabled so it cannot start an upload.
                chkWRRenkei.Visible = True
                chkWRRenkei.Enabled = True
                chkWRRenkei.Checked = False
                btnF7.Text = "ｱｯﾌﾟﾛｰﾄﾞ"
                btnF7.Enabled = True
            Else
                chkWRRenkei.Visible = False
                chkWRRenkei.Enabled = False
                chkWRRenkei.Checked = False
                btnF7.Text = ""
                btnF7.Enabled = False
            End If

        Catch ex As Exception
            ' Frame 0 is this constructor, so the message names the form class and the method.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
            Return
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

End Class
