' Stores this form's option settings in the program's ini file, under a section named after the
' form, and reacts to changes on the form's controls. ReadIni loads the base voucher type (radio
' buttons), the four relay checkboxes and five display checkboxes; WriteIni saves them back as
' "Jyu"/"Uri"/"Htu"/"Sir" and "1"/"0" strings. radTaisyo_CheckedChanged resets labels, relay
' defaults, number formats and the customer/supplier code boxes whenever the base type changes.
' ReadIni sets the radio before the relay keys, so relay values from the ini replace the defaults
' the radio handler may apply. InitChildCtrlAllowDrop and the KeyPress handler set up drop and
' full-width-space behaviour for text boxes.
Imports GrapeCity.Win.Editors

Partial Public Class FRM_LU54_001
    Inherits FRM_COM01_001

#Region "変数"
#End Region

#Region "列挙体設定"

    ''' <summary>
    ''' The mode values are fixed explicitly at 0, 1 and 2, so code that stores or compares them as
    ''' integers keeps working if members are reordered.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    'シートでの列名
    Private Enum enmCol
        ''' <summary>
        ''' Column order of the sheet. Ten base columns take indexes 0 to 9, then four relay groups
        ''' of nine columns each follow. ListEnd therefore equals 46, the column count, and changes
        ''' if any member is added or removed.
        ''' </summary>
        KijunDataNo
        GoukeiFl
        KijunDenNo
        KijunDenLineNo
        KijunDenYmd
        NoukiYmd
        KijunTokSirRm
        KijunHinNm1
        KijunZanSur
        KijunSur

        ''' <summary>
        ''' The receiving-order relay group starts at index 10, just after KijunSur (9).
        ''' </summary>
        RelayDataNo_Jyu
        RelayDenNo_Jyu
        RelayDenLineNo_Jyu
        RelayDenYmd_Jyu
        RelayDenTokSir_Jyu
        RelayDenHinNm1_Jyu
        RelayDenSur_Jyu
        RelayDenTanka_Jyu
        RelayDenKin_Jyu

        ''' <summary>
        ''' The sales relay group starts at index 19, nine columns after the receiving-order group.
        ''' </summary>
        RelayDataNo_Uri
        RelayDenNo_Uri
        RelayDenLineNo_Uri
        RelayDenYmd_Uri
        RelayDenTokSir_Uri
        RelayDenHinNm1_Uri
        RelayDenSur_Uri
        RelayDenTanka_Uri
        RelayDenKin_Uri

        ''' <summary>
        ''' The purchase-order relay group starts at index 28.
        ''' </summary>
        RelayDataNo_Htu
        RelayDenNo_Htu
        RelayDenLineNo_Htu
        RelayDenYmd_Htu
        RelayDenTokSir_Htu
        RelayDenHinNm1_Htu
        RelayDenSur_Htu
        RelayDenTanka_Htu
        RelayDenKin_Htu

        ''' <summary>
        ''' The purchasing relay group starts at index 37. Its last column, RelayDenKin_Sir, is 45.
        ''' </summary>
        RelayDataNo_Sir
        RelayDenNo_Sir
        RelayDenLineNo_Sir
        RelayDenYmd_Sir
        RelayDenTokSir_Sir
        RelayDenHinNm1_Sir
        RelayDenSur_Sir
        RelayDenTanka_Sir
        RelayDenKin_Sir

        'リストエンド
        ListEnd
    End Enum

    'シートで使用するシート名
    Private Enum enmSht
        ''' <summary>
        ''' The only sheet member, so Main has the value 0.
        ''' </summary>
        Main
    End Enum

#End Region

#Region "初期処理"

    ''' <summary>キー情報を読み込む</summary>
    ''' <returns>0:正常、-255:異常</returns>
    ''' <remarks></remarks>
    Private Function ReadIni() As Integer

        ' strMsg stays empty unless the Catch block fills it, and the Finally block uses that to
        ' decide whether to show an error.
        Dim strMsg As String = ""
        Dim strValue As String = ""
        Dim intRet As Integer = -255

        ' A key counts as read only when Com05_IniGet returns 0. Any other return falls back to
        ' the default in the Else branch.
        Try
            '準拠
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "Kijun", strValue) = 0 Then
                ' An existing Kijun key holding a value other than the four codes leaves every
                ' radio as it was. Only a key that cannot be read forces Jyu.
                Select Case True
                    Case strValue = "Jyu"
                        ' Setting a radio can raise radTaisyo_CheckedChanged, which overwrites the
                        ' relay checkboxes. This is why the relay keys are read after this step.
                        radJyu.Checked = True
                    Case strValue = "Uri"
                        radUri.Checked = True
                    Case strValue = "Htu"
                        radHtu.Checked = True
                    Case strValue = "Sir"
                        radSir.Checked = True
                End Select
            Else
                radJyu.Checked = True
            End If

            'リレー有無(受注)
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "RelayJyu", strValue) = 0 Then
                ' Only the exact string "1" checks the box. "0", an empty string or any other text
                ' unchecks it, matching the "1"/"0" written by WriteIni.
                If strValue = "1" Then
                    chkJyu.Checked = True
                Else
                    chkJyu.Checked = False
                End If
            Else
                chkJyu.Checked = False
            End If

            'リレー有無(売上)
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "RelayUri", strValue) = 0 Then
                If strValue = "1" Then
                    chkUri.Checked = True
                Else
                    chkUri.Checked = False
                End If
            Else
                chkUri.Checked = False
            End If

            'リレー有無(発注)
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "RelayHtu", strValue) = 0 Then
                If strValue = "1" Then
                    chkHtu.Checked = True
                Else
                    chkHtu.Checked = False
                End If
            Else
                chkHtu.Checked = False
            End If

            'リレー有無(仕入)
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "RelaySir", strValue) = 0 Then
                If strValue = "1" Then
                    chkSir.Checked = True
                Else
                    chkSir.Checked = False
                End If
            Else
                chkSir.Checked = False
            End If

            '見出し得意先仕入先
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_HdTokSir", strValue) = 0 Then
                If strValue = "1" Then
                    chkHyoji_HdTokSir.Checked = True
                Else
                    chkHyoji_HdTokSir.Checked = False
                End If
            Else
                chkHyoji_HdTokSir.Checked = False
            End If

            '品名
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_HinNm", strValue) = 0 Then
                If strValue = "1" Then
                    chkHyoji_HinNm.Checked = True
                Else
                    chkHyoji_HinNm.Checked = False
                End If
            Else
                chkHyoji_HinNm.Checked = False
            End If

            'ラインNo
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_LineNo", strValue) = 0 Then
                If strValue = "1" Then
                    chkHyoji_LineNo.Checked = True
                Else
                    chkHyoji_LineNo.Checked = False
                End If
            Else
                chkHyoji_LineNo.Checked = False
            End If

            '数量
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_Sur", strValue) = 0 Then
                If strValue = "1" Then
                    chkHyoji_Sur.Checked = True
                Else
                    chkHyoji_Sur.Checked = False
                End If
            Else
                chkHyoji_Sur.Checked = False
            End If

            '単価金額
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_TankaKin", strValue) = 0 Then
                If strValue = "1" Then
                    chkHyoji_TankaKin.Checked = True
                Else
                    chkHyoji_TankaKin.Checked = False
                End If
            Else
                chkHyoji_TankaKin.Checked = False
            End If

            ' The result becomes 0 only when every read above completes. An exception leaves -255.
            intRet = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with the
            ' declaring type and "ReadIni".
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                ' The error is shown here rather than thrown, so the caller sees only the -255
                ' return value.
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet

    End Function

    ''' <summary>キー情報を書き込む</summary>
    ''' <returns>0:正常、-255:異常</returns>
    ''' <remarks></remarks>
    Private Function WriteIni() As Integer

        Dim strMsg As String = ""
        Dim intRet As Integer = -255

        Try
            '準拠
            Select Case True
                Case radJyu.Checked
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "Kijun", "Jyu")
                Case radUri.Checked
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "Kijun", "Uri")
                Case radHtu.Checked
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "Kijun", "Htu")
                Case radSir.Checked
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "Kijun", "Sir")
            End Select

            'リレー有無
            If chkJyu.Checked = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "RelayJyu", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "RelayJyu", "0")
            End If
            If chkUri.Checked = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "RelayUri", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "RelayUri", "0")
            End If
            If chkHtu.Checked = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "RelayHtu", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "RelayHtu", "0")
            End If
            If chkSir.Checked = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "RelaySir", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "RelaySir", "0")
            End If

            '見出し得意先仕入先
            If chkHyoji_HdTokSir.Checked = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_HdTokSir", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_HdTokSir", "0")
            End If

            '品名
            If chkHyoji_HinNm.Checked = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_HinNm", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_HinNm", "0")
            End If

            'ラインNo
            If chkHyoji_LineNo.Checked = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_LineNo", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_LineNo", "0")
            End If

            '数量
            If chkHyoji_Sur.Checked = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_Sur", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_Sur", "0")
            End If

            '単価金額
            If chkHyoji_TankaKin.Checked = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_TankaKin", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "Hyoji_TankaKin", "0")
            End If

            ' 0 means every Com05_IniSet call returned without throwing. Their return values are
            ' not examined here.
            intRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet

    End Function

#End Region

#Region "基底クラス継承モジュール"
#End Region

#Region "コントロールイベント"

    ''' <summary>
    ''' Handles all four base-type radios, so switching types can run this once for the radio that
    ''' clears and once for the one that becomes checked. Each run works only from the current
    ''' Checked states, and each run clears the voucher-number range.
    ''' </summary>
    Private Sub radTaisyo_CheckedChanged(sender As Object, e As EventArgs) Handles radSir.CheckedChanged, radHtu.CheckedChanged, radUri.CheckedChanged, radJyu.CheckedChanged

        ' For each base type, the relay checkbox of that same type is disabled and unchecked,
        ' along with one other. Jyu disables Sir, Uri disables Htu, Htu disables Uri and Sir
        ' disables Jyu. Default checks are Jyu→Uri, Uri→Jyu, Htu→Jyu and Sir, Sir→Htu.
        If radJyu.Checked = True Then
            lblDenNo_Title.Text = "受注No"
            lblDenYmd_Title.Text = "受注日"
            chkJyu.Enabled = False
            chkJyu.Checked = False
            chkUri.Enabled = True
            chkUri.Checked = True
            chkHtu.Enabled = True
            chkHtu.Checked = False
            chkSir.Enabled = False
            chkSir.Checked = False
            ' Jyu and Htu numbers use the "Aa9" format, while Uri and Sir use "9". Switching types
            ' changes what the From/To boxes accept.
            txtDenNoFr.Format = "Aa9"
            txtDenNoTo.Format = "Aa9"
        ElseIf radUri.Checked = True Then
            lblDenNo_Title.Text = "売上No"
            lblDenYmd_Title.Text = "売上日"
            chkJyu.Enabled = True
            chkJyu.Checked = True
            chkUri.Enabled = False
            chkUri.Checked = False
            chkHtu.Enabled = False
            chkHtu.Checked = False
            chkSir.Enabled = True
            chkSir.Checked = False
            txtDenNoFr.Format = "9"
            txtDenNoTo.Format = "9"
        ElseIf radHtu.Checked = True Then
            lblDenNo_Title.Text = "発注No"
            lblDenYmd_Title.Text = "発注日"
            chkJyu.Enabled = True
            chkJyu.Checked = True
            chkUri.Enabled = False
            chkUri.Checked = False
            chkHtu.Enabled = False
            chkHtu.Checked = False
            chkSir.Enabled = True
            chkSir.Checked = True
            txtDenNoFr.Format = "Aa9"
            txtDenNoTo.Format = "Aa9"
        Else
            lblDenNo_Title.Text = "仕入No"
            lblDenYmd_Title.Text = "仕入日"
            chkJyu.Enabled = True
            chkJyu.Checked = False
            chkUri.Enabled = True
            chkUri.Checked = False
            chkHtu.Enabled = True
            chkHtu.Checked = True
            chkSir.Enabled = False
            chkSir.Checked = False
            txtDenNoFr.Format = "9"
            txtDenNoTo.Format = "9"
        End If

        Select Case True
            ' Htu and Sir are supplier-based types, so the customer code is made read-only,
            ' removed from the Tab order and emptied. CdCheck is then re-run on the empty code.
            Case radHtu.Checked, radSir.Checked
                txtTokskCd.ReadOnly = True
                txtTokskCd.TabStop = False
                txtTokskCd.Text = ""
                txtTokskCd.CdCheck()
                txtSirskCd.ReadOnly = False
                txtSirskCd.TabStop = True
            ' Jyu and Uri are customer-based, so the supplier code box gets the same treatment and
            ' the customer code becomes editable.
            Case radJyu.Checked, radUri.Checked
                txtSirskCd.ReadOnly = True
                txtSirskCd.TabStop = False
                txtSirskCd.Text = ""
                txtSirskCd.CdCheck()
                txtTokskCd.ReadOnly = False
                txtTokskCd.TabStop = True
        End Select

        '変更されたらクリア
        txtDenNoFr.Text = ""
        ' Both ends are cleared on every change because a number typed under the previous type's
        ' format may not fit the new one.
        txtDenNoTo.Text = ""

    End Sub

    ''' <summary>
    ''' ドロップ関連、初期設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        ' Checks only the direct Controls of each container passed in, and goes deeper only
        ' through Panel and GroupBox. Text boxes inside other container types are not reached.
        For intCnt As Integer = 0 To PI_Container.Length - 1
            ' ParamArrayなので念のためのForEach
            For Each ctrl As Control In PI_Container(intCnt).Controls
                Select Case True
                    Case TypeOf ctrl Is Ctl_GcColorText
                        ' The Count check keeps SideButtons(0) from being read on a box that has
                        ' no side buttons. AllowDrop is set only when that first button is shown.
                        If CType(ctrl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If CType(ctrl, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                '表示時はドロップを許可する
                                CType(ctrl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If

                    Case TypeOf ctrl Is Panel, TypeOf ctrl Is GroupBox
                        If ctrl.HasChildren = True Then
                            ' The nested container is passed as a one-element ParamArray, so the
                            ' same loop handles its children.
                            InitChildCtrlAllowDrop(ctrl)
                        End If
                End Select
            Next
        Next

    End Sub

#End Region

#Region "テキストボックス"

    Private Sub txtDenNoFr_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDenNoFr.KeyPress, txtDenNoTo.KeyPress
        ' A full-width space (U+3000) is swallowed here so it does not enter the text. It is then
        ' passed to txtDenNo_KeyDown as if the Space key had been pressed.
        If e.KeyChar = "　" Then
            e.Handled = True

            Dim args As New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Space)
            ' Only the From and To boxes are attached to this handler, so the sender's name always
            ' matches one of these cases.
            Select Case CType(sender, Control).Name
                Case txtDenNoFr.Name,
                     txtDenNoTo.Name
                    txtDenNo_KeyDown(sender, args)
            End Select
        End If
    End Sub

#End Region

End Class
