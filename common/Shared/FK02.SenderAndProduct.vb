' Looks up sender records (M36_SOUFU) and product records for the current company, either directly
' by code or through the FRM_FK02_001 selection dialog. Each search builds a SQL text, then either
' hands it to the dialog through the shared globals genmFK02_Mode, gstrFK02_Sql and
' gblnFK02_Select, or runs it on gcnnMain and copies the first row into gusrFK02_Soufu or
' gusrFK02_Hin. SetHinRec does the product row copy and is public so other code can reuse it. Both
' searches return 0 on success, 100 when the dialog closes without a selection, 15 when the
' adapter reports Inv, and -255 otherwise, after showing a message box.
Imports System.Text

Partial Public Module FK02

    '==============================================================================
    '   定数定義
    '==============================================================================
    '==============================================================================
    '   モジュール変数
    '==============================================================================

    '抽出による商品・送付元の再検索が必要かどうかの判断に使用
    Public gusrFK02_Soufu As gtypSoufu_Rec
    ''' <summary>
    ''' Reset at the start of each FK02_Search_Hin call; on the direct path it holds the first
    ''' result row, and on the dialog path it carries the filter values passed in.
    ''' </summary>
    Public gusrFK02_Hin As gtypHin_Rec

    ''' <summary>
    ''' Per-call input that callers set before FK02_Search_Hin: it is trimmed at the start and
    ''' cleared in Finally, so it applies to one call only.
    ''' </summary>
    Public gusrFK02_HinCdTop As String
    ''' <summary>
    ''' Cleared in FK02_Search_Hin's Finally on every exit, like gusrFK02_HinCdTop.
    ''' </summary>
    Public gusrFK02_HinOutTokskCd As String

    '==============================================================================
    '   関数名  : FK02_Search_Soufu
    '   機能説明: 送付元マスタから対象レコードを取得する。
    '   備考    : 
    '==============================================================================
    Public Function FK02_Search_Soufu(PI_SoufuCd As String, PI_ShowDisp As Boolean,
                                      Optional PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As Integer

        Dim dsList As DataSet = Nothing
        Dim Local_frmMod As FRM_FK02_001 = Nothing
        ' Stays -255 unless a path below sets it, so an exception or a non-Inv read failure
        ' returns -255.
        Dim intRtn As Integer = -255
        Dim strMsg As String = ""

        Try
            PI_SoufuCd = Trim(PI_SoufuCd)
            ' -------------------------------
            '   init
            ' -------------------------------
            gusrFK02_Soufu.Initialize()

            '
            '   sql 
            '
            Dim strSelectSQL As String = ""
            ' With the dialog the text starts at the column list without SELECT and the WHERE has
            ' no code condition, so every sender of the company that matches the SIYO_KBN choice
            ' is passed on.
            If PI_ShowDisp = False Then
                strSelectSQL = strSelectSQL & "SELECT"
            End If
            strSelectSQL = strSelectSQL & " SF.SOUFU_CD,"
            strSelectSQL = strSelectSQL & " SF.SOUFU_KM,"
            strSelectSQL = strSelectSQL & " SF.SOUFU_NM1,"
            strSelectSQL = strSelectSQL & " SF.SOUFU_NM2,"
            strSelectSQL = strSelectSQL & " SF.SOUFU_RM,"
            strSelectSQL = strSelectSQL & " SF.POST_NO,"
            strSelectSQL = strSelectSQL & " SF.ADR1,"
            strSelectSQL = strSelectSQL & " SF.ADR2,"
            strSelectSQL = strSelectSQL & " SF.TELNO "
            strSelectSQL = strSelectSQL & "FROM"
            strSelectSQL = strSelectSQL & " M36_SOUFU AS SF "
            strSelectSQL = strSelectSQL & "WHERE"
            If PI_ShowDisp = False Then
                ' Single quotes are doubled so the code stays one SQL literal; the condition ends
                ' in AND because the company condition always follows.
                strSelectSQL = strSelectSQL & " SF.SOUFU_CD = '" & Replace(PI_SoufuCd, "'", "''") & "' AND"
            End If

            ' SiyoAll, or any other value, adds no SIYO_KBN condition.
            Select Case PI_SiyoKbnCond
                Case FK02Siyokbn.SiyoOn
                    strSelectSQL = strSelectSQL & " SF.SIYO_KBN = 1 AND"
                Case FK02Siyokbn.SiyoOff
                    strSelectSQL = strSelectSQL & " SF.SIYO_KBN = 0 AND"
                Case Else

            End Select
            ' Always present and always last, so each earlier condition ending in AND is closed
            ' here.
            strSelectSQL = strSelectSQL & " SF.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp Then
                ' -------------------------------
                '   表示する場合
                ' -------------------------------
                genmFK02_Mode = FK02Mode.Soufu
                ' Cleared before showing, so a dialog closed without setting it counts as a cancel
                ' and returns 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strSelectSQL

                Local_frmMod = New FRM_FK02_001

                Local_frmMod.ShowDialog()
                ' Disposed and set to Nothing at once so the Finally block does not dispose it a
                ' second time on the normal path.
                Local_frmMod.Dispose()
                Local_frmMod = Nothing

                If gblnFK02_Select Then
                    '選択したら
                    intRtn = 0   '0
                Else
                    intRtn = 100   '100
                End If

            Else
                ' -------------------------------
                '   表示しない場合
                ' -------------------------------

                '
                '   データ取得
                '
                Dim enmResult As Com01Def.Com01Err
                '
                '   データセットに読込む
                '
                dsList = New DataSet
                ' ExecuteAdapter fills dsList; Inv returns 15 with no message, and any other
                ' non-Ok result sets strMsg and returns -255.
                enmResult = gcnnMain.ExecuteAdapter(strSelectSQL, dsList, "")
                If enmResult <> Com01Def.Com01Err.Ok Then
                    If enmResult = Com01Def.Com01Err.Inv Then
                        intRtn = 15
                        ' Exit Try goes straight to Finally, which shows a box only when strMsg is
                        ' set; Inv leaves it empty, so the caller gets 15 silently.
                        Exit Try
                    End If
                    strMsg = "送付元マスタの読み込みに失敗しました。"
                    Exit Try
                End If

                'データセット数は１となる
                With gusrFK02_Soufu
                    ' Only row 0 is read; with an empty result Rows(0) throws, and the Catch turns
                    ' that into a message and -255. CStr also throws on a DBNull column.
                    .SOUFU_CD = CStr(dsList.Tables(0).Rows(0).Item("SOUFU_CD")).Trim()
                    .SOUFU_NM1 = CStr(dsList.Tables(0).Rows(0).Item("SOUFU_NM1")).Trim()
                    .SOUFU_NM2 = CStr(dsList.Tables(0).Rows(0).Item("SOUFU_NM2")).Trim()
                    .SOUFU_RM = CStr(dsList.Tables(0).Rows(0).Item("SOUFU_RM")).Trim()
                    .POST_NO = CStr(dsList.Tables(0).Rows(0).Item("POST_NO")).Trim()
                    .ADR1 = CStr(dsList.Tables(0).Rows(0).Item("ADR1")).Trim()
                    .ADR2 = CStr(dsList.Tables(0).Rows(0).Item("ADR2")).Trim()
                    .TELNO = CStr(dsList.Tables(0).Rows(0).Item("TELNO")).Trim()
                End With

                dsList.Dispose()
                dsList = Nothing
                intRtn = 0   '0
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this function, so the message ends with its declaring
            ' type and name.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            ' Disposal here only acts when an exception left the form or dataset still set; errors
            ' are swallowed so the message below is still shown.
            Try
                If Local_frmMod IsNot Nothing Then
                    Call Local_frmMod.Dispose()
                End If
            Catch ex As Exception
            End Try
            Try
                If dsList IsNot Nothing Then
                    dsList.Dispose()
                End If
            Catch ex As Exception
            End Try
            ' Shown at most once per call, whether strMsg came from a read failure or the Catch.
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    '==============================================================================
    '   関数名  : FK02_Search_Hin
    '   機能説明: 商品マスタから対象レコードを取得する。
    '   備考    : PI_TokskCdまたはPI_SirskCdに値を入れた場合に、
    '           : 特殊仕入先コード、仕入先コードのチェックを行う
    '==============================================================================
    Public Function FK02_Search_Hin(PI_HinCd As String, PI_ShowDisp As Boolean,
                                    Optional PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll,
                                    Optional PI_TokskCd As String = "",
                                    Optional PI_SirskCd As String = "",
                                    Optional PI_JigyouCd As String = "",
                                    Optional PI_ZaikoYou As Integer = 0,
                                    Optional ByVal PI_KouseihinFL As Integer = -1,
                                    Optional PI_SyokeihiCheckOn As Integer = 0,
                                    Optional PI_SyokeihiLockOn As Integer = 0) As Integer


        Dim enmResult As Com01Def.Com01Err            'データアクセスエラー

        Dim strSELECT_SQL As New StringBuilder()
        Dim dsList As DataSet = Nothing
        Dim Local_frmMod As FRM_FK02_001 = Nothing
        ' Stays -255 unless a path below sets it, so an exception or a non-Inv read failure
        ' returns -255.
        Dim intRtn As Integer = -255
        Dim strMsg As String = ""

        Try
            PI_HinCd = Trim(PI_HinCd)
            PI_TokskCd = Trim(PI_TokskCd)
            PI_SirskCd = Trim(PI_SirskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' Trimmed together with the other inputs so stray spaces never reach the SQL or the
            ' dialog.
            gusrFK02_HinCdTop = Trim(gusrFK02_HinCdTop)
            ' -------------------------------
            '   init
            ' -------------------------------
            gusrFK02_Hin.Initialize()

            '
            '   sql 
            '
            MakeSQL_SearchHin(False, PI_HinCd, PI_ShowDisp, PI_SiyoKbnCond, PI_ZaikoYou, PI_KouseihinFL, strSELECT_SQL)

            ' In both branches strSELECT_SQL comes from MakeSQL_SearchHin; only the direct branch
            ' extends it further.
            If PI_ShowDisp Then
                ' -------------------------------
                '   表示する場合
                ' -------------------------------
                genmFK02_Mode = FK02Mode.Hin
                gblnFK02_Select = False
                ' The dialog reads the SQL and mode from these globals, so they must be set before
                ' ShowDialog.
                gstrFK02_Sql = strSELECT_SQL.ToString

                '特殊仕入先コードor仕入先コード取得
                If PI_TokskCd <> "" Then
                    ' Only one supplier code is passed on: PI_TokskCd wins when both are given,
                    ' and neither is stored when both are empty.
                    gusrFK02_Hin.TOKSK_CD = PI_TokskCd
                ElseIf PI_SirskCd <> "" Then
                    gusrFK02_Hin.SIRSK_CD = PI_SirskCd
                Else
                End If
                ' On this path the remaining filters reach the dialog through gusrFK02_Hin rather
                ' than through SQL; PI_SyokeihiCheckOn is only turned into SQL on the direct path.
                gusrFK02_Hin.JIGYOU_CD = PI_JigyouCd
                gusrFK02_Hin.ZAIKO_YOUHI = PI_ZaikoYou
                gusrFK02_Hin.M59_KOUSEIHIN_FL = PI_KouseihinFL
                gusrFK02_Hin.SYOKEIHI_FL_CheckOn = PI_SyokeihiCheckOn
                gusrFK02_Hin.SYOKEIHI_FL_LockOn = PI_SyokeihiLockOn

                Local_frmMod = New FRM_FK02_001

                Local_frmMod.ShowDialog()
                Local_frmMod.Dispose()
                Local_frmMod = Nothing

                '
                '       + ｷｬﾝｾﾙ = 100 ｶﾞ ﾘﾀｰﾝ
                '               それ以外は 0 または 255 が返される
                '
                If gblnFK02_Select Then
                    '選択したら
                    intRtn = 0   '0
                Else
                    ' Returned when gblnFK02_Select is still False after the dialog closes.
                    intRtn = 100   '100
                End If

            Else
                ' -------------------------------
                '   表示しない場合
                ' -------------------------------

                '
                '   WHERE SQL
                '
                Dim strSYOKEIHI_FL_OR As String
                ' PI_SyokeihiCheckOn is a bit mask: bit 1 allows SYOKEIHI_FL = 0 and bit 2 allows
                ' SYOKEIHI_FL = 1. For example, 1 gives ( HN.SYOKEIHI_FL = 0 ), 2 gives (
                ' HN.SYOKEIHI_FL = 1 ), and 3 gives ( HN.SYOKEIHI_FL = 0 OR HN.SYOKEIHI_FL = 1 ).
                If PI_SyokeihiCheckOn <> 0 Then
                    strSYOKEIHI_FL_OR = ""
                    If (PI_SyokeihiCheckOn And 1) > 0 Then
                        strSYOKEIHI_FL_OR = " HN.SYOKEIHI_FL = 0 "
                    End If
                    If (PI_SyokeihiCheckOn And 2) > 0 Then
                        If strSYOKEIHI_FL_OR <> "" Then
                            strSYOKEIHI_FL_OR = strSYOKEIHI_FL_OR & " OR "
                        End If
                        strSYOKEIHI_FL_OR = strSYOKEIHI_FL_OR & " HN.SYOKEIHI_FL = 1 "
                    End If
                    ' Joined with AND to the conditions already in strSELECT_SQL; the parentheses
                    ' keep the OR from widening those conditions.
                    strSELECT_SQL.AppendLine(" AND (" & strSYOKEIHI_FL_OR & ") ")
                End If

                '
                '   データ取得
                '
                '
                '   データセットに読込む
                '
                dsList = New DataSet
                ' Same result handling as the sender search: Inv gives 15 silently, any other
                ' failure gives a message and -255.
                enmResult = gcnnMain.ExecuteAdapter(strSELECT_SQL.ToString, dsList, "")
                If enmResult <> Com01Def.Com01Err.Ok Then
                    If enmResult = Com01Def.Com01Err.Inv Then
                        intRtn = 15
                        Exit Try
                    End If
                    strMsg = "商品マスタの読み込みに失敗しました。"
                    Exit Try
                End If

                ' Only the first row is copied; an empty result throws at Rows(0) and ends in the
                ' Catch with -255.
                SetHinRec(dsList.Tables(0).Rows(0), gusrFK02_Hin)

                dsList.Dispose()
                dsList = Nothing
                intRtn = 0   '0
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            ' Cleared on every exit, whether success, cancel or error, so a later call never
            ' inherits them.
            gusrFK02_HinCdTop = ""
            gusrFK02_HinOutTokskCd = ""
            gusrFK02_HinOutTokskCd = ""

            '念のため
            Try
                If Local_frmMod IsNot Nothing Then
                    Call Local_frmMod.Dispose()
                End If
            Catch ex As Exception
            End Try
            Try
                If dsList IsNot Nothing Then
                    dsList.Dispose()
                End If
            Catch ex As Exception
            End Try
            ' Shown at most once per call, whether strMsg came from a read failure or the Catch.
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Copies one product row into PO_HinRec, trimming text columns and converting numeric ones;
    ''' ByRef lets the caller's variable, such as gusrFK02_Hin, receive the values.
    ''' </summary>
    Public Sub SetHinRec(ByRef PI_dtRow As DataRow, ByRef PO_HinRec As gtypHin_Rec)
        ' Initialize first, so fields with no column here, such as the SYOKEIHI_FL_CheckOn and
        ' LockOn values, fall back to their initial values and keep no leftovers from an earlier
        ' call.
        PO_HinRec.Initialize()
        With PI_dtRow
            PO_HinRec.HIN_CD = CStr(.Item("HIN_CD")).Trim()
            PO_HinRec.HIN_KM = CStr(.Item("HIN_KM")).Trim()
            PO_HinRec.HIN_NM = CStr(.Item("HIN_NM")).Trim()
            PO_HinRec.HIN_RM = CStr(.Item("HIN_RM")).Trim()
            PO_HinRec.HIN_NM2 = CStr(.Item("HIN_NM2")).Trim()
            PO_HinRec.MEKAHIN = CStr(.Item("MEKAHIN")).Trim()
            PO_HinRec.JIGYOU_CD = CStr(.Item("JIGYOU_CD")).Trim()
            PO_HinRec.HIN_BNR_CD1 = CStr(.Item("HIN_BNR_CD1")).Trim()
            PO_HinRec.HIN_BNR_NM1 = CStr(.Item("HIN_BNR_NM1")).Trim()
            PO_HinRec.HIN_BNR_CD2 = CStr(.Item("HIN_BNR_CD2")).Trim()
            PO_HinRec.HIN_BNR_NM2 = CStr(.Item("HIN_BNR_NM2")).Trim()
            PO_HinRec.HIN_BNR_CD3 = CStr(.Item("HIN_BNR_CD3")).Trim()
            PO_HinRec.HIN_BNR_NM3 = CStr(.Item("HIN_BNR_NM3")).Trim()
            ' CInt and CDec throw on DBNull, so every column read here must be present and
            ' non-null, or the caller's Catch handles it.
            PO_HinRec.SYOKEIHI_FL = CInt(.Item("SYOKEIHI_FL"))
            PO_HinRec.BUGYO_KARI_KMK = CStr(.Item("BUGYO_KARI_KMK")).Trim()
            PO_HinRec.BUGYO_KARI_HJO_FL = CInt(.Item("BUGYO_KARI_HJO_FL"))
            PO_HinRec.BUGYO_KARI_HJO = CStr(.Item("BUGYO_KARI_HJO")).Trim()
            PO_HinRec.YAYOI_KARI_KMK = CStr(.Item("YAYOI_KARI_KMK")).Trim()
            PO_HinRec.YAYOI_KARI_HJO_FL = CInt(.Item("YAYOI_KARI_HJO_FL"))
            PO_HinRec.YAYOI_KARI_HJO = CStr(.Item("YAYOI_KARI_HJO")).Trim()
            PO_HinRec.ZAIKO_YOUHI = CInt(.Item("ZAIKO_YOUHI"))
            PO_HinRec.TUISEKI_FL = CInt(.Item("TUISEKI_FL"))
            PO_HinRec.KAKERITU_YOUHI = CInt(.Item("KAKERITU_YOUHI"))
            PO_HinRec.SYUTOKU_YMD = CStr(.Item("SYUTOKU_YMD")).Trim()
            PO_HinRec.SYUTOKU_KIN = CDec(.Item("SYUTOKU_KIN"))
            PO_HinRec.TAIYO_NENSU = CInt(.Item("TAIYO_NENSU"))
            PO_HinRec.HIN_SYU_CD = CStr(.Item("HIN_SYU_CD")).Trim()
            PO_HinRec.HIN_SYU_RM = CStr(.Item("HIN_SYU_RM")).Trim()
            PO_HinRec.HIN_SYU_BNR = CInt(.Item("HIN_SYU_BNR"))
            PO_HinRec.SET_OYAKO_FL = CInt(.Item("SET_OYAKO_FL"))
            PO_HinRec.HIN_KBN1 = CStr(.Item("HIN_KBN1")).Trim()
            PO_HinRec.HIN_KBN2 = CStr(.Item("HIN_KBN2")).Trim()
            PO_HinRec.HIN_KBN3 = CStr(.Item("HIN_KBN3")).Trim()
            PO_HinRec.HIN_KBN4 = CStr(.Item("HIN_KBN4")).Trim()
            PO_HinRec.HIN_KBN5 = CStr(.Item("HIN_KBN5")).Trim()
            PO_HinRec.KAZEI_URICD = CStr(.Item("KAZEI_URICD")).Trim()
            PO_HinRec.KAZEI_SIRCD = CStr(.Item("KAZEI_SIRCD")).Trim()
            PO_HinRec.TANA_HOU = CInt(.Item("TANA_HOU"))
            PO_HinRec.GENKA_HOU = CInt(.Item("GENKA_HOU"))
            PO_HinRec.HGEN_TNK_NUKI = CDec(.Item("HGEN_TNK_NUKI"))
            PO_HinRec.HSIR_TNK_NUKI = CDec(.Item("HSIR_TNK_NUKI"))
            PO_HinRec.HSIR_TNK_KOMI = CDec(.Item("HSIR_TNK_KOMI"))
            PO_HinRec.HURI_TNK_NUKI = CDec(.Item("HURI_TNK_NUKI"))
            PO_HinRec.HURI_TNK_KOMI = CDec(.Item("HURI_TNK_KOMI"))
            PO_HinRec.URI_TNK1_NUKI = CDec(.Item("URI_TNK1_NUKI"))
            PO_HinRec.URI_TNK1_KOMI = CDec(.Item("URI_TNK1_KOMI"))
            PO_HinRec.URI_TNK2_NUKI = CDec(.Item("URI_TNK2_NUKI"))
            PO_HinRec.URI_TNK2_KOMI = CDec(.Item("URI_TNK2_KOMI"))
            PO_HinRec.URI_TNK3_NUKI = CDec(.Item("URI_TNK3_NUKI"))
            PO_HinRec.URI_TNK3_KOMI = CDec(.Item("URI_TNK3_KOMI"))
            PO_HinRec.URI_TNK4_NUKI = CDec(.Item("URI_TNK4_NUKI"))
            PO_HinRec.URI_TNK4_KOMI = CDec(.Item("URI_TNK4_KOMI"))
            PO_HinRec.HGEN_TNK_NUKI_RENT = CDec(.Item("HGEN_TNK_NUKI_RENT"))
            PO_HinRec.HSIR_TNK_NUKI_RENT = CDec(.Item("HSIR_TNK_NUKI_RENT"))
            PO_HinRec.HSIR_TNK_KOMI_RENT = CDec(.Item("HSIR_TNK_KOMI_RENT"))
            PO_HinRec.HURI_TNK_NUKI_RENT = CDec(.Item("HURI_TNK_NUKI_RENT"))
            PO_HinRec.HURI_TNK_KOMI_RENT = CDec(.Item("HURI_TNK_KOMI_RENT"))
            PO_HinRec.URI_TNK1_NUKI_RENT = CDec(.Item("URI_TNK1_NUKI_RENT"))
            PO_HinRec.URI_TNK1_KOMI_RENT = CDec(.Item("URI_TNK1_KOMI_RENT"))
            PO_HinRec.URI_TNK2_NUKI_RENT = CDec(.Item("URI_TNK2_NUKI_RENT"))
            PO_HinRec.URI_TNK2_KOMI_RENT = CDec(.Item("URI_TNK2_KOMI_RENT"))
            PO_HinRec.URI_TNK3_NUKI_RENT = CDec(.Item("URI_TNK3_NUKI_RENT"))
            PO_HinRec.URI_TNK3_KOMI_RENT = CDec(.Item("URI_TNK3_KOMI_RENT"))
            PO_HinRec.URI_TNK4_NUKI_RENT = CDec(.Item("URI_TNK4_NUKI_RENT"))
            PO_HinRec.URI_TNK4_KOMI_RENT = CDec(.Item("URI_TNK4_KOMI_RENT"))
            PO_HinRec.MESSON_TNK_NUKI = CDec(.Item("MESSON_TNK_NUKI"))
            PO_HinRec.MESSON_TNK_KOMI = CDec(.Item("MESSON_TNK_KOMI"))
            PO_HinRec.ZAIKO_TNK_NUKI = CDec(.Item("ZAIKO_TNK_NUKI"))
            PO_HinRec.TANI_NM = CStr(.Item("TANI_NM")).Trim()
            PO_HinRec.TOKSK_CD = CStr(.Item("TOKSK_CD")).Trim()
            PO_HinRec.TOKSK_RM = CStr(.Item("TOKSK_RM")).Trim()
            PO_HinRec.SIRSK_CD = CStr(.Item("SIRSK_CD")).Trim()
            PO_HinRec.SIRSK_RM = CStr(.Item("SIRSK_RM")).Trim()
            PO_HinRec.HATU_LOTTO = CDec(.Item("HATU_LOTTO"))
            PO_HinRec.LEAD_TIME = CInt(.Item("LEAD_TIME"))
            PO_HinRec.HIRI_SUR = CDec(.Item("HIRI_SUR"))
            PO_HinRec.TANI_JUR = CDec(.Item("TANI_JUR"))
            PO_HinRec.JUR_TANI_NM = CStr(.Item("JUR_TANI_NM")).Trim()
            PO_HinRec.KNG_HSU_FL = CInt(.Item("KNG_HSU_FL"))
            PO_HinRec.GAZO_PATH = CStr(.Item("GAZO_PATH")).Trim()
            PO_HinRec.COMMENT = CStr(.Item("COMMENT")).Trim()
            PO_HinRec.SIYO_KBN = CInt(.Item("SIYO_KBN"))
            PO_HinRec.HINDO = CInt(.Item("HINDO"))
            PO_HinRec.M59_KOUSEIHIN_FL = CInt(.Item("M59_KOUSEIHIN_FL"))
            ' The source column is KOUSEI_SUR, not M60_KOUSEI_SUR, so the SQL must return that
            ' exact name.
            PO_HinRec.M60_KOUSEI_SUR = CDec(.Item("KOUSEI_SUR"))
            PO_HinRec.M09_HIN_NM = CStr(.Item("M09_HIN_NM")).Trim()
            PO_HinRec.M09_HIN_NM2 = CStr(.Item("M09_HIN_NM2")).Trim()
            PO_HinRec.M10_HIN_NM = CStr(.Item("M10_HIN_NM")).Trim()
            PO_HinRec.M10_HIN_NM2 = CStr(.Item("M10_HIN_NM2")).Trim()
            ' Runs after all fields are filled, so HIN_CD and SET_OYAKO_FL are already set from
            ' the row.
            If PO_HinRec.SET_OYAKO_FL = FKDef.genmSetOyakoFl.Oya Then
                ' For a parent set item the record's own code and the record itself are passed on,
                ' so the record may be changed further after the row copy.
                Call FK02_Search_KouseiHin(PO_HinRec.HIN_CD, PO_HinRec, "")
            End If
        End With
    End Sub

End Module
