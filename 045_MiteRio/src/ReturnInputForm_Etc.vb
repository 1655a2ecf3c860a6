' Partial form class for entering returns. It handles title-menu commands: opening another program
' named by a menu item's Tag, changing the font size and saving it as a user setting, and clearing
' saved detail column widths. It reads the saved font size back from user settings, and checks a
' detail row's comma-separated tracking codes against its shipped and already-returned codes. A
' detail-grid button copies the current sale line's component rows from g_KouseiHin into
' g_KouseiHinTmp before showing KouseiDetailForm, then writes their return quantities and tracking
' codes back into g_KouseiHin when the dialog closes with OK.
Partial Public Class ReturnInputForm
    Inherits FRM_COM01_001

    '---< 定数定義 >----------------------------------------------------------------------------------


    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)

    Private Enum MyMode
        InitErr = 0
        Joken = 1
        Result2 = 2
    End Enum

    Private Enum bgKousinResult
        Ok = 0
        UriUpdated = 1
        UriDeleted = 2
        Err = 3
    End Enum

    ''' <summary>
    ''' Row/Col pairs give grid cell coordinates, for example BIKOU at row 0, column 3. Several
    ''' members share one value (six Row members are 0 and several Col members are 1), so use these
    ''' members by name, never by converting a value back.
    ''' </summary>
    Private Enum fldPos
        KIKAN_INFO_Row = 0
        KIKAN_INFO_Col = 1

        BIKOU_Row = 0
        BIKOU_Col = 3

        TOKSK_NM_Row = 1
        TOKSK_NM_Col = 1

        NOUNYU_NM_Row = 2
        NOUNYU_NM_Col = 1

        ADR_Row = 3
        ADR_Col = 1

        HAIT_INFO_Row = 0
        HAIT_INFO_Col = 5

        HENK_INFO_Row = 1
        HENK_INFO_Col = 5
        TUISEKI_CD_Row = 4
        TUISEKI_CD_Col = 1
        KOUSEI_BTN_Row = 4
        KOUSEI_BTN_Col = 4

    End Enum

    ''' <summary>
    ''' Members 0 to 10 are displayed fields, so Count_Dsp = 11. BdLstIdx also equals 11, which
    ''' makes it the first field after the displayed ones; it holds the row's index into g_UriBd.
    ''' The hidden fields continue from DATA_NO = 12 to Henk_TUISEKI_CD = 16, and Count_All = 17 is
    ''' the total.
    ''' </summary>
    Private Enum FieldId
        MEI_END_YMD
        DEN_NO
        TOKSK_RM
        HIN_CD              'HINNO
        HIN_NM1             'SPEC
        KIKAKU
        SUR
        HENK_ZAN_SUR
        KON_HENK_YMD
        KON_HENK_SUR
        KON_TUISEKI_CD
        Count_Dsp
        BdLstIdx = Count_Dsp
        DATA_NO
        MEI_SEQ
        Hin_TUISEKI_FL
        Syukka_TUISEKI_CD
        Henk_TUISEKI_CD
        Count_All
    End Enum

    '明細列幅保存機能を使用する

    Private Structure typKengen
        Dim Use As Boolean
        Dim Excute As Boolean
    End Structure

    Private Structure typBgKousinInfo
        Dim MaintenanceYmd As String  '処理年月日
        Dim Result As bgKousinResult    '処理結果
        Dim ErrMsg As String          'エラーメッセージ
        Dim FocusRow As Integer       'フォーカス位置（行）
        Dim FocusCol As Integer       'フォーカス位置（列）
        Dim FocusCtl As Control       'フォーカス
        ''' <summary>
        ''' Result starts as Err and both focus positions as -1, so the outcome counts as failed and
        ''' no focus target is set until a caller fills them in.
        ''' </summary>
        Public Sub Initialize()
            MaintenanceYmd = ""
            Result = bgKousinResult.Err
            ErrMsg = ""
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing
        End Sub
    End Structure

    '---------< 画面処理 >-------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------
    ' 機能      : タイトルメニューアイテム選択(クリック)処理
    '--------------------------------------------------------------------------------------------------
    Private Sub TitleMenuItem_Click(ByVal sender As System.Object,
                                    ByVal e As System.EventArgs)
        Dim ErrMessage As String = ""
        Try
            ' CType throws if the sender is not a ToolStripMenuItem; the Catch below turns that
            ' into a warning box.
            Dim myTsm As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ' A Tag marks a program launch. Items without a Tag are dispatched by their exact
            ' Text, including the accelerator, so renaming a menu item silently disables its case
            ' here.
            If Not myTsm.Tag Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                Call FK01_OpenPg(CType(myTsm.Tag, String))
                ' The wait cursor stays up for one second after FK01_OpenPg returns, and the UI
                ' thread is blocked for that second.
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
            Else
                Select Case myTsm.Text
                    Case "フォントサイズ大(&B)"
                        ' Sizes step by one point, for example 9 to 10. Going below 1 leaves a
                        ' size the Font constructor rejects, and that error is shown by the Catch
                        ' below.
                        ChangeFromSettei_FontSize(Me.Font.Size + 1)

                    Case "フォントサイズ小(&S)"
                        ChangeFromSettei_FontSize(Me.Font.Size - 1)

                    Case "明細列幅クリア(&W)"
                        SetspdWidthClear()

                    Case Else
                End Select
            End If
            Exit Sub
        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method, so the message names the catching
            ' method, not the frame that threw.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMessage = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Exit Sub still runs Finally, but ErrMessage is only non-empty after a Catch, so the
            ' success path shows nothing.
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '---< ｼｽﾃﾑ共通設定画面から変更したフォントサイズを再セット >----------------
    '------------------------------------------------------------------------------
    ' 機能      : ｼｽﾃﾑ共通設定画面から変更したフォントサイズを再セット
    ' 返り値    : なし
    '------------------------------------------------------------------------------
    Private Sub ChangeFromSettei_FontSize(ByVal PI_fontSize As Single)
        Dim ErrMessage As String = ""
        Try

            ' The editor is closed and the active cell is moved to the DEN_NO column of m_curRow
            ' before the form font changes.
            HideEditor(True)

            Me.ResultSpread.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(FieldId.DEN_NO).Retu)

            Dim myFont As Font = Me.Font
            ' Only the size changes; the font family is kept. The new size is stored under the
            ' FormFontSize key, which ReadUnyo_Settei reads back.
            Me.Font = New Font(myFont.Name, PI_fontSize)
            FK01_WriteUnyoInfo("D13", gstrInpMan, "FormFontSize", CStr(Me.Font.Size), "", True, True, "", "", "", "")

            Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMessage = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------
    ' 機能      : 明細列幅クリアメニュークリック。クリアする
    '------------------------------------------------------------------------------
    Private Sub SetspdWidthClear()
        Dim ErrMessage As String = ""
        Try
            ' The message tells the user to reopen the screen: the grid keeps its current widths
            ' until then. Clearing m_saveSpdWidth and blanking the spdWidth ini entry only affects
            ' what is stored.
            MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" & vbCrLf & "一旦伝票入力画面を終了して開きなおしてください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            m_saveSpdWidth = False
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", "")
            Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMessage = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '---------< ユーザー情報設定の読込 >----------------------------------------------------------
    '------------------------------------------------------------------------------
    ' 機能      : ユーザー情報設定から読み込み（画面毎）
    '------------------------------------------------------------------------------
    Private Sub ReadUnyo_Settei()
        Dim ErrMessage As String = ""
        Dim UnyoAry As New List(Of gtypUnyoInfo)
        Try

            With g_Settei
                '前回終了時の状態
                Call FK01_GetUnyoInfo("D13", gstrInpMan, "", UnyoAry, ErrMessage)
                For i As Integer = 0 To UnyoAry.Count - 1
                    Select Case UnyoAry(i).UNYO_KEY
                        Case "FormFontSize"
                            .FromFontSize = CSng(UnyoAry(i).UNYO_VAL)
                    End Select
                Next
            End With

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMessage = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the row passes and -255 otherwise, with PO_ErrMsg holding the reason. An
    ''' empty return tracking code passes only if nothing tracked was shipped. Otherwise the
    ''' comma-separated count must equal KON_HENK_SUR, every code must be among the shipped codes,
    ''' and none may already be returned.
    ''' </summary>
    Private Function CheckUriBd_TuisekiCd(ByRef PI_uriBd As DetailRow, ByRef PO_ErrMsg As String) As Integer
        Dim Ret_OK As Integer = -255
        Try

            PO_ErrMsg = ""
            If PI_uriBd.KON_TUISEKI_CD = "" Then
                If PI_uriBd.Syukka_TUISEKI_CD <> "" Then
                    PO_ErrMsg = "返却商品の追跡番号を入力してください"
                    ' Exit Try skips the Ret_OK = 0 assignment, so the method returns -255 with
                    ' the message set.
                    Exit Try
                End If
            Else
                ' Empty entries count, for example "A1,,A2" splits into 3 parts, so it passes only
                ' when KON_HENK_SUR is 3.
                If PI_uriBd.KON_HENK_SUR <> PI_uriBd.KON_TUISEKI_CD.Split(","c).Length Then
                    PO_ErrMsg = "返却数と追跡番号の数が一致しません。" & vbCrLf & _
                                "「,」（カンマ）で区切った数が返却数と同じになるように入力してください"
                    Exit Try
                End If
                If CheckSyukkaTuisekiCd(PI_uriBd.KON_TUISEKI_CD, PI_uriBd.Syukka_TUISEKI_CD) = False Then
                    PO_ErrMsg = "出荷されていない追跡番号が含まれています"
                    Exit Try
                End If
                If CheckHenkTuisekiCd(PI_uriBd.KON_TUISEKI_CD, PI_uriBd.Henk_TUISEKI_CD) = False Then
                    PO_ErrMsg = "返却済みの追跡番号が含まれています"
                    Exit Try
                End If
            End If

            Ret_OK = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return Ret_OK

    End Function

    ''' <summary>
    ''' Returns True only if every return code exactly matches one shipped code, stopping at the
    ''' first miss. For example, "A1,A3" against "A1,A2" gives False. There is no trimming, so "A1,
    ''' A2" does not match "A2".
    ''' </summary>
    Private Function CheckSyukkaTuisekiCd(ByVal PI_KonHenkCd As String, _
                                          ByVal PI_SyukkaCd As String) As Boolean
        Dim Ret_OK As Boolean = False
        Dim CdAry_KonHen() As String = PI_KonHenkCd.Split(","c)
        Dim CdAry_Syukka() As String = PI_SyukkaCd.Split(","c)

        For iHen As Integer = 0 To CdAry_KonHen.Length - 1
            Ret_OK = False
            For iSyu As Integer = 0 To CdAry_Syukka.Length - 1
                If CdAry_KonHen(iHen) = CdAry_Syukka(iSyu) Then
                    Ret_OK = True
                    Exit For
                End If
            Next
            If Ret_OK = False Then Exit For
        Next

        Return Ret_OK

    End Function

    ''' <summary>
    ''' Returns True only if no return code matches an already-returned code. An empty PI_HenSumiCd
    ''' splits into one empty string, so an empty entry in the return codes (as from a trailing
    ''' comma) counts as already returned.
    ''' </summary>
    Private Function CheckHenkTuisekiCd(ByVal PI_KonHenkCd As String, _
                                        ByVal PI_HenSumiCd As String) As Boolean
        Dim Ret_OK As Boolean = True
        Dim CdAry_KonHen() As String = PI_KonHenkCd.Split(","c)
        Dim CdAry_Hen() As String = PI_HenSumiCd.Split(","c)

        For iHen As Integer = 0 To CdAry_KonHen.Length - 1
            Ret_OK = True
            For iSyu As Integer = 0 To CdAry_Hen.Length - 1
                If CdAry_KonHen(iHen) = CdAry_Hen(iSyu) Then
                    Ret_OK = False
                    Exit For
                End If
            Next
            If Ret_OK = False Then Exit For
        Next

        Return Ret_OK

    End Function

#Region " spd2 イベント群 "
    ''' <summary>
    ''' The sale line comes from m_curRow in spd1_Main, not from the clicked cell in the event
    ''' arguments.
    ''' </summary>
    Private Sub spd2_ButtonClicked(ByVal sender As System.Object, _
                                   ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) _
                                   Handles DetailSpread.ButtonClicked
        Dim ErrMessage As String = ""
        Dim frmD13 As KouseiDetailForm = Nothing

        Try
            Dim BdLstIdx As Integer
            Dim DenNo_Uri As Integer
            Dim MeiSeq_Uri As Integer

            ' The temporary list is cleared so it holds only the components of the line being
            ' opened.
            g_KouseiHinTmp.Clear()

            BdLstIdx = GetCellValue_Integer(spd1_Main, m_curRow, m_SpdInfo.Fld(FieldId.BdLstIdx).Retu)
            DenNo_Uri = g_UriHd(g_UriBd(BdLstIdx).HdIdx).DATA_NO
            MeiSeq_Uri = g_UriBd(BdLstIdx).SET_MEI_SEQ

            'レコードを構成品一時保存領域に移す
            For i As Integer = 0 To g_KouseiHin.Count - 1
                Dim DenNo_Kousei As Integer = g_UriHd(g_KouseiHin(i).HdIdx).DATA_NO
                Dim MeiSeq_Kousei As Integer = g_KouseiHin(i).SET_MEI_SEQ

                ' A component belongs to this sale line when its header DATA_NO and SET_MEI_SEQ
                ' both match the line's.
                If Not (DenNo_Uri = DenNo_Kousei AndAlso _
                        MeiSeq_Uri = MeiSeq_Kousei) Then
                    Continue For

                Else
                    Dim WkBd_org As DetailRow
                    WkBd_org = g_KouseiHin(i)

                    ' The return quantity is per-set quantity times sets returned, for example
                    ' KOUSEI_SUR 2 with KON_HENK_SUR 3 gives 6.
                    WkBd_org.KON_HENK_SUR = WkBd_org.KOUSEI_SUR * g_UriBd(BdLstIdx).KON_HENK_SUR

                    WkBd_org.KON_TUISEKI_CD = g_KouseiHin(i).KON_TUISEKI_CD
                    g_KouseiHinTmp.Add(WkBd_org)

                End If
            Next
            frmD13 = New KouseiDetailForm(m_Kengen.Excute, BdLstIdx)

            frmD13.ShowDialog(Me)

            With frmD13
                ' On any result other than OK, Exit Sub leaves g_KouseiHin unchanged, and Finally
                ' disposes the dialog.
                If .DialogResult <> Windows.Forms.DialogResult.OK Then Exit Sub
            End With


            ' Setting the variable to Nothing after Dispose stops Finally from disposing the
            ' dialog a second time.
            frmD13.Dispose()
            frmD13 = Nothing

            'OKでかえてきた場合は追跡番号を入れる
            For i As Integer = 0 To g_KouseiHinTmp.Count - 1
                If g_KouseiHinTmp(i).Hin_TUISEKI_FL = genmTuisekiFl.Need Then
                    For iKouseiBd As Integer = 0 To g_KouseiHin.Count - 1
                        If g_KouseiHinTmp(i).HdIdx = g_KouseiHin(iKouseiBd).HdIdx AndAlso _
                            g_KouseiHinTmp(i).MEI_SEQ = g_KouseiHin(iKouseiBd).MEI_SEQ Then
                            Dim wkBd As DetailRow = g_KouseiHin(iKouseiBd)
                            wkBd.KON_HENK_SUR = g_KouseiHinTmp(i).KON_HENK_SUR
                            wkBd.KON_TUISEKI_CD = g_KouseiHinTmp(i).KON_TUISEKI_CD
                            g_KouseiHin(iKouseiBd) = wkBd
                            Exit For
                        End If
                    Next
                End If
            Next
            ' After an OK from the dialog, the update button is switched to its usable state.
            ChangeKosinBtnStateToCanUse()

            Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMessage = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If Not frmD13 Is Nothing Then
                Try
                    frmD13.Dispose()
                    frmD13 = Nothing
                Catch ex As Exception
                End Try
            End If
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

#End Region
End Class
