' Builds the accounting-journal work tables from posted sales and payment slips, and looks up each
' slip's latest posted history date. Insert_WF21_SIWAKE_URI_Kuro copies sales header and body rows
' into WF21_SIWAKE_URI with one server-side INSERT…SELECT, filtered by the module-level g_
' settings. MakeWkData_Sha first inserts the payment black rows. When the output kind is Mi and
' red/black transfer is on, it then adds red rows for changed and deleted payment slips, calling
' Seek_DR81_SHA_HD_LOG before each one, and reports progress through m_Step_MakeWk. The g_ filter
' values must be set before these functions run. All functions shown return 0 on success;
' otherwise they return a nonzero code and put the message in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports VBReport.Viewer
Imports VBReport.Document
Imports VBReport.CellReport
Imports System.Text
Imports System.Data.SqlClient
Imports MiteRio.Com01Def
Imports MiteRio.FKDef

Partial Module MDL_F21_001
    '***** ”F21:弥生仕訳データ作成” *****

    Private m_Step_MakeWk As typStepInfo

    ''' <summary>
    ''' Sumi makes the sales insert reselect rows already output and posted. Mi, together with
    ''' red/black transfer, makes MakeWkData_Sha add red rows after the black ones.
    ''' </summary>
    Public g_nOutKbn As genmOutKbn              '出力区分（F21専用）

    ''' <summary>
    ''' A blank value drops the lower bound. Under the close-date basis this is the only date used,
    ''' passed through Com06_DDto99 and matched for equality.
    ''' </summary>
    Public g_sDenYmdFr As String           '伝票開始日付
    ''' <summary>
    ''' A blank value drops the upper bound. It is ignored when g_nSyutuKjn is not DenYmd.
    ''' </summary>
    Public g_sDenYmdTo As String           '伝票終了日付

    ''' <summary>
    ''' DenYmd filters by the slip date range. Any other value filters UH.SIME_YMD by equality with
    ''' the converted start date.
    ''' </summary>
    Public g_nSyutuKjn As genmSyutuKjn                '出力基準
    ''' <summary>
    ''' Matched against YSM.TENKI_KBN in the sales insert, and it decides which inner CASE builds
    ''' the credit subsidiary column KASI_HJO.
    ''' </summary>
    Public g_nUriTenkiKbn As genmTenkiKbn               '売上転記区分

    ''' <summary>
    ''' 仕訳をまとめる単位のキー（伝票・日・取引先・合計）。
    ''' </summary>
    Private Structure typGrpKey
        Dim DATA_NO As Integer
        Dim DEN_NO As Integer
        Dim DEN_YMD As String
        Dim TEKI_NM1 As String
        Dim TEKI_NM2 As String
        Dim TORISK_CD As String
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim TORISK_YAYOI_HJO As String
        Dim BUKA_YAYOI_BMN As String
    End Structure

    ''' <summary>
    ''' 弥生会計の仕訳一行（識別フラグ、借方・貸方、摘要ほか）。
    ''' </summary>
    Public Structure gtypSiwakeRec
        Dim SIKIBETU_FL As String
        Dim DATA_NO As Integer
        Dim DENPYO_NO As String
        Dim KESSAN As String
        Dim DENPYO_YMD As String
        Dim KARI_KMK As String
        Dim KARI_HJO As String
        Dim KARI_BMN As String
        Dim KARI_ZEIKBN As String
        ''' <summary>
        ''' Decimal keeps amount and tax sums exact in base ten.
        ''' </summary>
        Dim KARI_GAK As Decimal
        Dim KARI_ZEI As Decimal
        Dim KASI_KMK As String
        Dim KASI_HJO As String
        Dim KASI_BMN As String
        Dim KASI_ZEIKBN As String
        Dim KASI_GAK As Decimal
        Dim KASI_ZEI As Decimal
        Dim TEKIYOU As String
        Dim BANGOU As String
        Dim KIJITU As String
        Dim TORI_TYPE As Integer
        Dim SEISEIMOTO As String
        Dim MEMO As String
        Dim FUSEN1 As Integer
        Dim FUSEN2 As Integer
        Dim TYOUSEI As String
        Dim GyakuSiwakeFlg As Boolean
    End Structure

    '=========================================================================
    '　	処 理 名 : 支払からの出力データを作成する
    '   関 数 名 : MakeWkData_Sha
    '   機能概要 : 支払からの出力データを作成する
    '   備    考 :
    ' 　Parameter:(I/ )引数名     =内容
    '     引　数 : (I/ ) arg1   - 進捗を表示するフォーム
    '            : (I/O) arg2   - エラーメッセージ
    ' 　    戻り値 : 0           - 正常終了
    '            : 0以外        - エラー(エラーメッセージが返ります)
    '=========================================================================
    Private Function MakeWkData_Sha(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer

        Const FUNCTION_NAME As String = "MakeWkData_Sha"

        ' -255 remains the result on every early exit that sets no code of its own. This includes
        ' a failed Seek, whose code 15 is not passed up. Only the cancel path sets -100.
        MakeWkData_Sha = -255

        Dim dstRet As DataSet = Nothing
        Dim dstTmp As DataSet = Nothing
        Dim stSQL As String
        Dim nRet As Com01Def.Com01Err
        Dim nRow As Integer
        ' Shared by both loops. Each Seek call clears it to "" before querying, so a failed lookup
        ' never leaves an earlier slip's date behind.
        Dim sMnt_Ymd As String = ""

        Try

            'ｴﾗｰﾒｯｾｰｼﾞ初期化
            PO_ErrMsg = ""

            '仕訳ワーク(支払)追加(クロ) ----------------------------------------------------
            If Insert_WF21_SIWAKE_SHA_Kuro(PO_ErrMsg) <> 0 Then
                'エラーの場合、メッセージを表示して終了
                Exit Function
            End If

            ' The progress bar gains 100 for the black insert. Each later loop then moves up to
            ' another 100 inside the phase and commits that 100 when the phase ends.
            m_Step_MakeWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

            ' When this test fails, only the black insert has run and the function returns 0
            ' straight away.
            If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then

                '仕訳ワーク(支払)のデータを対象にすることで
                '赤黒区分の仕訳ワーク(支払)を作成
                '-------------------------------------------------
                stSQL = ""
                ' DISTINCT gives each DATA_NO one red pass, even when the slip has several lines
                ' in the work table. Only rows with LOG_FL None, TENSO_FL Henko and DATA_KBN Tenki
                ' qualify.
                stSQL = stSQL & "SELECT "
                stSQL = stSQL & " DISTINCT SW.DATA_NO "
                stSQL = stSQL & "FROM "
                stSQL = stSQL & " WF21_SIWAKE_SHA AS SW "

                stSQL = stSQL & "WHERE "
                stSQL = stSQL & " SW.LOG_FL = " & CInt(FKDef.genmLogKbn.None) & " AND "
                stSQL = stSQL & " SW.TENSO_FL = " & CInt(FKDef.genmTensoFl.Henko) & " AND "
                stSQL = stSQL & " SW.DATA_KBN = " & CInt(enmDataKbn.Tenki) & " "  '転記済みのデータのみ

                dstRet = New DataSet

                nRet = gcnnMain.ExecuteAdapter(stSQL, dstRet, "")

                ' Inv is handled like Ok here, so the loop reads Tables(0) as it stands. The Seek
                ' functions treat the same code as missing history instead.
                Select Case nRet
                    Case Com01Def.Com01Err.Ok,
                         Com01Def.Com01Err.Inv

                    Case Else
                        PO_ErrMsg = "弥生仕訳ワーク(支払)の読み込みに失敗しました。"
                        Exit Function
                End Select

                For nRow = 0 To dstRet.Tables(0).Rows.Count - 1

                    '支払履歴HDより最新の修正年月を取得
                    '---------------------------------------------
                    If Seek_DR81_SHA_HD_LOG(CInt(dstRet.Tables(0).Rows(nRow).Item("DATA_NO")), sMnt_Ymd, PO_ErrMsg) <> 0 Then
                        Exit Function
                    End If

                    ' Changed slips pass Rireki_NotDel and an empty last argument. The
                    ' deleted-slip loop below passes Rireki_Del and the deleted history row's own
                    ' MNT_YMD.
                    If Insert_WF21_SIWAKE_SHA_Aka(CInt(dstRet.Tables(0).Rows(nRow).Item("DATA_NO")), sMnt_Ymd, enmDataKbn.Rireki_NotDel, PO_ErrMsg, "") <> 0 Then
                        Exit Function
                    End If

                    ' '/' divides as floating point and CInt rounds. With 3 rows the bar shows
                    ' PbrVal+33, then +67 (200/3 = 66.67), then +100. With zero rows the loop body
                    ' never runs, so the division is never reached.
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal + CInt(((nRow + 1) * 100) / dstRet.Tables(0).Rows.Count), m_Step_MakeWk.PbrMax)
                    ' Lets the form handle a pending cancel click before CancelClicked is read.
                    Application.DoEvents()
                    ' Cancel is checked after each slip. Red rows already inserted by earlier
                    ' iterations are not removed by this function.
                    If PI_frmSyori.CancelClicked = True Then
                        MakeWkData_Sha = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next nRow

                ' Commits the 100 steps of the changed-slip phase, so the next loop's fractions
                ' start from the new base.
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

                '支払HD-履歴より削除されたデータを
                '対象とする
                '----------------------------------------
                stSQL = ""
                ' Has no DISTINCT. A DATA_NO with several deleted, transfer-changed history rows
                ' for the company is processed once per row, each time with that row's MNT_YMD.
                stSQL = stSQL & "SELECT "
                stSQL = stSQL & " SHL.DATA_NO, SHL.MNT_YMD "
                stSQL = stSQL & "FROM "
                stSQL = stSQL & " DR81_SHA_HD_LOG AS SHL "

                stSQL = stSQL & "WHERE "
                stSQL = stSQL & " SHL.LOG_FL = " & CInt(FKDef.genmLogKbn.Delete) & " AND "
                stSQL = stSQL & " SHL.TENSO_FL = " & CInt(FKDef.genmTensoFl.Henko) & " AND "
                stSQL = stSQL & " SHL.KAISYA_CD = '" & gstrKaiCd & "' "

                dstTmp = New DataSet

                nRet = gcnnMain.ExecuteAdapter(stSQL, dstTmp, "")

                Select Case nRet
                    Case Com01Def.Com01Err.Ok,
                         Com01Def.Com01Err.Inv

                    Case Else
                        PO_ErrMsg = "支払履歴データヘッダの読み込みに失敗しました。"
                        Exit Function
                End Select

                For nRow = 0 To dstTmp.Tables(0).Rows.Count - 1
                    ' The date here is again the newest posted history date. It can differ from
                    ' the deleted row's MNT_YMD, which goes to the insert separately as the last
                    ' argument.
                    If Seek_DR81_SHA_HD_LOG(CInt(dstTmp.Tables(0).Rows(nRow).Item("DATA_NO")), sMnt_Ymd, PO_ErrMsg) <> 0 Then
                        Exit Function
                    End If

                    '仕訳ワーク(赤黒区分削除分)の追加
                    '-----------------------------------
                    If Insert_WF21_SIWAKE_SHA_Aka(CInt(dstTmp.Tables(0).Rows(nRow).Item("DATA_NO")), sMnt_Ymd, enmDataKbn.Rireki_Del, PO_ErrMsg, CStr(dstTmp.Tables(0).Rows(nRow).Item("MNT_YMD"))) <> 0 Then
                        Exit Function
                    End If

                    ' Same arithmetic as the first loop, over the deleted-history row count.
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal + CInt(((nRow + 1) * 100) / dstTmp.Tables(0).Rows.Count), m_Step_MakeWk.PbrMax)
                    Application.DoEvents()
                    If PI_frmSyori.CancelClicked = True Then
                        MakeWkData_Sha = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next nRow

                ' Closes the deleted-slip phase. The bar has now gained 300 in this function on
                ' the red/black path.
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

            End If

            ' Reached only after every enabled phase finished without error or cancel.
            MakeWkData_Sha = 0
            Exit Function

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself. The message therefore names this
            ' module and function, not the frame where the exception arose. The result stays -255.
            Dim stb As StackTrace = New StackTrace
            Dim sf As StackFrame = stb.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                sf.GetMethod().Name

            Exit Function

        Finally
            ' Both DataSets are disposed here whichever way the Try block ended. The inner Try
            ' discards dispose errors so they cannot replace the return value or message.
            Try

                If Not dstRet Is Nothing Then
                    dstRet.Dispose()
                    dstRet = Nothing
                End If

                If Not dstTmp Is Nothing Then
                    dstTmp.Dispose()
                    dstTmp = Nothing
                End If

            Catch ex As Exception

            End Try

        End Try

    End Function

    '=========================================================================
    '　関 数 名 : Seek_DR11_URI_HD_LOG
    '   機能概要 : DR11_URI_HD_LOGの最新の修正日取得
    '   備    考 : 売上データの最新の修正日を取得する
    ' 　Parameter:(I/ )引数名   =内容
    '     引　数 : (I/ ) arg1   - PI_DataNo データNo
    '            : (I/O) arg2   - PO_MntYmd 修正日
    '            : (I/O) arg3   - エラーメッセージ
    ' 　    戻り値 : 0           - 正常終了
    '            : 0以外        - エラー(エラーメッセージが返ります)
    '=========================================================================
    Private Function Seek_DR11_URI_HD_LOG(ByVal PI_DataNo As Integer, _
                                          ByRef PO_MntYmd As String,
                                          ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME As String = "Seek_DR11_URI_HD_LOG"
        ' Returns 0 with a date, 15 when no matching history row is found, and -255 on a read
        ' failure or exception.
        Seek_DR11_URI_HD_LOG = -255

        Dim nRet As Com01Def.Com01Err
        Dim stSQL As String
        Dim dstRet As DataSet = Nothing

        Try

            ' Both outputs are cleared first, because the caller reuses one variable for many
            ' slips.
            PO_MntYmd = ""
            PO_ErrMsg = ""

            '最新の日付の売上履歴が削除されているケースが存在しているため
            '明示的にソート
            '------------------------------------------------------
            stSQL = ""
            ' TOP 1 with MNT_YMD DESC returns the newest posted (TENSO_FL and KEIJO_FL both Sumi)
            ' history row. With two matching rows, the later MNT_YMD wins. A newer row with
            ' another flag value is skipped, since it fails the WHERE.
            stSQL = stSQL & "SELECT TOP 1 "
            stSQL = stSQL & " UHL.MNT_YMD "

            stSQL = stSQL & "FROM "
            stSQL = stSQL & " DR11_URI_HD_LOG AS UHL "

            stSQL = stSQL & "WHERE "
            stSQL = stSQL & " UHL.DATA_NO = " & PI_DataNo & " AND "
            stSQL = stSQL & " UHL.TENSO_FL = " & CInt(FKDef.genmTensoFl.Sumi) & " AND "
            stSQL = stSQL & " UHL.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND "
            stSQL = stSQL & " UHL.KAISYA_CD = '" & gstrKaiCd & "' "  '会社コード

            stSQL = stSQL & "ORDER BY "
            stSQL = stSQL & " UHL.MNT_YMD DESC "

            dstRet = New DataSet
            ' The date is read from Rows(0) after the status check. Option Strict Off lets the
            ' Object cell be assigned to the String output.
            nRet = gcnnMain.ExecuteAdapter(stSQL, dstRet, "")

            ' Inv is reported as lost history with code 15, asking for the administrator. Any
            ' other non-Ok status gives a read-failure message and -255.
            If nRet <> Com01Def.Com01Err.Ok Then

                If nRet = Com01Def.Com01Err.Inv Then
                    Seek_DR11_URI_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した売上データの履歴データが削除されています。" & vbCrLf & _
                                "（売上データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                    Exit Function

                Else
                    PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。"
                    Exit Function
                End If

            End If

            '修正日付を取得
            ' -----------------------
            PO_MntYmd = dstRet.Tables(0).Rows(0).Item("MNT_YMD")

            ' PO_MntYmd has already been filled from the first row at this point.
            Seek_DR11_URI_HD_LOG = 0
            Exit Function

        Catch ex As Exception
            ' The reported method comes from frame 0, which is this function. The result stays
            ' -255.
            Dim stb As StackTrace = New StackTrace
            Dim sf As StackFrame = stb.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                sf.GetMethod().Name
            Exit Function

        Finally
            Try

                ' The DataSet is released on every path, and dispose errors are discarded.
                If Not dstRet Is Nothing Then
                    dstRet.Dispose()
                    dstRet = Nothing
                End If

            Catch ex As Exception

            End Try

        End Try

    End Function
    '=========================================================================
    '　関 数 名 : Seek_DR71_NYUKN_HD_LOG
    '   機能概要 : DR71_NYUKN_HD_LOGの最新の修正日取得
    '   備    考 : 入金データの最新の修正日を取得する
    ' 　Parameter:(I/ )引数名   =内容
    '     引　数 : (I/ ) arg1   - PI_DataNo データNo
    '            : (I/O) arg2   - PO_MntYmd 修正日
    '            : (I/O) arg3   - エラーメッセージ
    ' 　    戻り値 : 0           - 正常終了
    '            : 0以外        - エラー(エラーメッセージが返ります)
    '=========================================================================
    Private Function Seek_DR71_NYUKN_HD_LOG(ByVal PI_DataNo As Integer, _
                                          ByRef PO_MntYmd As String,
                                          ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME As String = "Seek_DR71_NYUKN_HD_LOG"
        ' Return codes match the sales lookup: 0 with a date, 15 for no history, -255 otherwise.
        Seek_DR71_NYUKN_HD_LOG = -255

        Dim nRet As Com01Def.Com01Err
        Dim stSQL As String
        Dim dstRet As DataSet = Nothing

        Try

            PO_MntYmd = ""
            PO_ErrMsg = ""

            '最新の日付の入金履歴が削除されているケースが存在しているため
            '明示的にソート
            '------------------------------------------------------
            stSQL = ""
            ' Unlike the sales and purchase lookups, there is no KEIJO_FL condition. Only TENSO_FL
            ' Sumi and company restrict which history rows can be newest.
            stSQL = stSQL & "SELECT TOP 1 "
            stSQL = stSQL & " NHL.MNT_YMD "

            stSQL = stSQL & "FROM "
            stSQL = stSQL & " DR71_NYUKN_HD_LOG AS NHL "

            stSQL = stSQL & "WHERE "
            stSQL = stSQL & " NHL.DATA_NO = " & PI_DataNo & " AND "
            stSQL = stSQL & " NHL.TENSO_FL = " & CInt(FKDef.genmTensoFl.Sumi) & " AND "
            stSQL = stSQL & " NHL.KAISYA_CD = '" & gstrKaiCd & "' "  '会社コード

            stSQL = stSQL & "ORDER BY "
            stSQL = stSQL & " NHL.MNT_YMD DESC "

            dstRet = New DataSet
            nRet = gcnnMain.ExecuteAdapter(stSQL, dstRet, "")

            If nRet <> Com01Def.Com01Err.Ok Then

                ' Inv is read as lost receipt history and returns 15. Other failures keep -255.
                If nRet = Com01Def.Com01Err.Inv Then
                    Seek_DR71_NYUKN_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した入金データの履歴データが削除されています。" & vbCrLf & _
                                "（入金データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                    Exit Function

                Else
                    PO_ErrMsg = "入金履歴データヘッダの読み込みに失敗しました。"
                    Exit Function
                End If

            End If

            '修正日付を取得
            ' -----------------------
            PO_MntYmd = dstRet.Tables(0).Rows(0).Item("MNT_YMD")

            ' Success needs a first row, which was read just above.
            Seek_DR71_NYUKN_HD_LOG = 0
            Exit Function

        Catch ex As Exception
            Dim stb As StackTrace = New StackTrace
            Dim sf As StackFrame = stb.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                sf.GetMethod().Name
            Exit Function

        Finally
            Try

                ' Disposal is guarded so cleanup cannot change the result.
                If Not dstRet Is Nothing Then
                    dstRet.Dispose()
                    dstRet = Nothing
                End If

            Catch ex As Exception

            End Try

        End Try

    End Function
    '=========================================================================
    '　関 数 名 : Seek_DR31_SIR_HD_LOG
    '   機能概要 : DR31_SIR_HD_LOGの最新の修正日取得
    '   備    考 : 仕入データの最新の修正日を取得する
    ' 　Parameter:(I/ )引数名   =内容
    '     引　数 : (I/ ) arg1   - PI_DataNo データNo
    '            : (I/O) arg2   - PO_MntYmd 修正日
    '            : (I/O) arg3   - エラーメッセージ
    ' 　    戻り値 : 0           - 正常終了
    '            : 0以外        - エラー(エラーメッセージが返ります)
    '=========================================================================
    Private Function Seek_DR31_SIR_HD_LOG(ByVal PI_DataNo As Integer, _
                                          ByRef PO_MntYmd As String,
                                          ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME As String = "Seek_DR31_SIR_HD_LOG"
        ' Code 15 marks missing purchase history. -255 covers read errors and exceptions.
        Seek_DR31_SIR_HD_LOG = -255

        Dim nRet As Com01Def.Com01Err
        Dim stSQL As String
        Dim dstRet As DataSet = Nothing

        Try

            PO_MntYmd = ""
            PO_ErrMsg = ""

            '最新の日付の仕入履歴が削除されているケースが存在しているため
            '明示的にソート
            '------------------------------------------------------
            stSQL = ""
            ' Needs both TENSO_FL and KEIJO_FL at Sumi, like the sales lookup. The descending sort
            ' picks the latest such MNT_YMD.
            stSQL = stSQL & "SELECT TOP 1 "
            stSQL = stSQL & " SHL.MNT_YMD "

            stSQL = stSQL & "FROM "
            stSQL = stSQL & " DR31_SIR_HD_LOG AS SHL "

            stSQL = stSQL & "WHERE "
            stSQL = stSQL & " SHL.DATA_NO = " & PI_DataNo & " AND "
            stSQL = stSQL & " SHL.TENSO_FL = " & CInt(FKDef.genmTensoFl.Sumi) & " AND "
            stSQL = stSQL & " SHL.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND "
            stSQL = stSQL & " SHL.KAISYA_CD = '" & gstrKaiCd & "' "  '会社コード

            stSQL = stSQL & "ORDER BY "
            stSQL = stSQL & " SHL.MNT_YMD DESC "

            dstRet = New DataSet
            nRet = gcnnMain.ExecuteAdapter(stSQL, dstRet, "")

            If nRet <> Com01Def.Com01Err.Ok Then

                ' Inv returns 15 with the purchase data number in the message.
                If nRet = Com01Def.Com01Err.Inv Then
                    Seek_DR31_SIR_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した仕入データの履歴データが削除されています。" & vbCrLf & _
                                "（仕入データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                    Exit Function

                Else
                    PO_ErrMsg = "仕入履歴データヘッダの読み込みに失敗しました。"
                    Exit Function
                End If

            End If

            '修正日付を取得
            ' -----------------------
            PO_MntYmd = dstRet.Tables(0).Rows(0).Item("MNT_YMD")

            ' Reached only after the first row's MNT_YMD has been copied out.
            Seek_DR31_SIR_HD_LOG = 0
            Exit Function

        Catch ex As Exception
            Dim stb As StackTrace = New StackTrace
            Dim sf As StackFrame = stb.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                sf.GetMethod().Name
            Exit Function

        Finally
            Try

                ' Disposal on every path, with dispose errors swallowed.
                If Not dstRet Is Nothing Then
                    dstRet.Dispose()
                    dstRet = Nothing
                End If

            Catch ex As Exception

            End Try

        End Try

    End Function
    '=========================================================================
    '　関 数 名 : Seek_DR81_SHA_HD_LOG
    '   機能概要 : DR81_SHA_HD_LOGの最新の修正日取得
    '   備    考 : 支払データの最新の修正日を取得する
    ' 　Parameter:(I/ )引数名   =内容
    '     引　数 : (I/ ) arg1   - PI_DataNo データNo
    '            : (I/O) arg2   - PO_MntYmd 修正日
    '            : (I/O) arg3   - エラーメッセージ
    ' 　    戻り値 : 0           - 正常終了
    '            : 0以外        - エラー(エラーメッセージが返ります)
    '=========================================================================
    Private Function Seek_DR81_SHA_HD_LOG(ByVal PI_DataNo As Integer, _
                                          ByRef PO_MntYmd As String,
                                          ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME As String = "Seek_DR81_SHA_HD_LOG"
        ' MakeWkData_Sha calls this for both changed and deleted payment slips. It only checks
        ' that the result is 0.
        Seek_DR81_SHA_HD_LOG = -255

        Dim nRet As Com01Def.Com01Err
        Dim stSQL As String
        Dim dstRet As DataSet = Nothing

        Try

            PO_MntYmd = ""
            PO_ErrMsg = ""

            '最新の日付の支払履歴が削除されているケースが存在しているため
            '明示的にソート
            '------------------------------------------------------
            stSQL = ""
            ' Filters on TENSO_FL Sumi and company, with no KEIJO_FL condition. The newest such
            ' MNT_YMD is returned.
            stSQL = stSQL & "SELECT TOP 1 "
            stSQL = stSQL & " SHL.MNT_YMD "

            stSQL = stSQL & "FROM "
            stSQL = stSQL & " DR81_SHA_HD_LOG AS SHL "

            stSQL = stSQL & "WHERE "
            stSQL = stSQL & " SHL.DATA_NO = " & PI_DataNo & " AND "
            stSQL = stSQL & " SHL.TENSO_FL = " & CInt(FKDef.genmTensoFl.Sumi) & " AND "
            stSQL = stSQL & " SHL.KAISYA_CD = '" & gstrKaiCd & "' "

            stSQL = stSQL & "ORDER BY "
            stSQL = stSQL & " SHL.MNT_YMD DESC "

            dstRet = New DataSet
            nRet = gcnnMain.ExecuteAdapter(stSQL, dstRet, "")

            If nRet <> Com01Def.Com01Err.Ok Then

                ' Inv yields 15. MakeWkData_Sha then exits with -255 and shows this message.
                If nRet = Com01Def.Com01Err.Inv Then
                    Seek_DR81_SHA_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した支払データの履歴データが削除されています。" & vbCrLf & _
                                "（支払データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                    Exit Function

                Else
                    PO_ErrMsg = "支払履歴データヘッダの読み込みに失敗しました。"
                    Exit Function
                End If

            End If

            '修正日付を取得
            ' -----------------------
            PO_MntYmd = dstRet.Tables(0).Rows(0).Item("MNT_YMD")

            ' The output date was set from Rows(0) just above.
            Seek_DR81_SHA_HD_LOG = 0
            Exit Function

        Catch ex As Exception
            Dim stb As StackTrace = New StackTrace
            Dim sf As StackFrame = stb.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                sf.GetMethod().Name
            Exit Function

        Finally
            Try

                ' Disposal on every path, with dispose errors swallowed.
                If Not dstRet Is Nothing Then
                    dstRet.Dispose()
                    dstRet = Nothing
                End If

            Catch ex As Exception

            End Try

        End Try

    End Function
    '=========================================================================
    '　関 数 名 : Insert_WF21_SIWAKE_URI_Kuro
    '　機能概要 : SIWAKE_URIテーブルへの挿入 クロ
    '　備    考 :
    ' 　Parameter:(I/ )引数名   =内容
    '     引　数 : (I/O) arg1   - PO_ErrMsg  エラーメッセージ
    ' 　    戻り値 : 0           - 正常終了
    '            : 0以外        - エラー(エラーメッセージが返ります)
    '=========================================================================
    Private Function Insert_WF21_SIWAKE_URI_Kuro(ByRef PO_ErrMsg As String) As Integer

        Const FUNCTION_NAME As String = "Insert_WF21_SIWAKE_URI_Kuro"

        Dim nRet As Com01Def.Com01Err   'ｽﾄｱｸﾞﾘでﾘﾀｰﾝｺｰﾄﾞ
        ' Holds the whole statement, so INSERT and SELECT run in one server call.
        Dim sb As StringBuilder = New StringBuilder()   'SQL文

        ' Only reaches 0 when RunSql reports Ok. PrKeyErr, LockErr, other errors and exceptions
        ' keep -255 with a message.
        Insert_WF21_SIWAKE_URI_Kuro = -255

        Try

            'ｴﾗｰﾒｯｾｰｼﾞ初期化
            PO_ErrMsg = ""

            sb.Length = 0
            ' The target column list and the SELECT list below are matched by position. A new
            ' column must be added to both at the same place.
            sb.AppendLine("INSERT INTO WF21_SIWAKE_URI (")
            sb.AppendLine(" DATA_KBN, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" MEI_SEQ, ")
            sb.AppendLine(" LINE_NO, ")
            sb.AppendLine(" DEN_YMD, ")
            sb.AppendLine(" DEN_NO, ")
            sb.AppendLine(" TOKSK_CD, ")
            sb.AppendLine(" TAX_PROC_FL, ")
            sb.AppendLine(" M32_YAYOI_HJO, ")
            sb.AppendLine(" M28_YAYOI_BMN, ")
            sb.AppendLine(" TEKI_NM1, ")
            sb.AppendLine(" TEKI_NM2, ")
            sb.AppendLine(" KEIJO_FL, ")
            sb.AppendLine(" TENSO_FL, ")
            sb.AppendLine(" LOG_FL, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" DENKU_RM, ")
            sb.AppendLine(" ZEIDEN_FL, ")
            sb.AppendLine(" GENKAKE_FL, ")
            sb.AppendLine(" SUR_FUGO, ")
            sb.AppendLine(" TANKA_FUGO, ")
            sb.AppendLine(" KNG_FUGO, ")
            sb.AppendLine(" KAZEI_CD, ")
            sb.AppendLine(" ZEIRIT, ")
            sb.AppendLine(" KIN, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" ZEI, ")
            sb.AppendLine(" IKKATUZEI, ")
            sb.AppendLine(" KARI_KMK, ")
            sb.AppendLine(" KASI_KMK ")
            sb.AppendLine(" , KASI_HJO ")
            sb.AppendLine(") ")
            sb.AppendLine("SELECT ")
            ' Every copied row is stamped with DATA_KBN Tenki and LOG_FL None. MakeWkData_Sha
            ' selects on these same two values for the payment table.
            sb.AppendLine(" " & CInt(enmDataKbn.Tenki) & " AS DATA_KBN, ") 'データ区分（転記済み）
            sb.AppendLine(" UH.DATA_NO, ")
            sb.AppendLine(" UB.MEI_SEQ, ")
            sb.AppendLine(" UB.LINE_NO, ")
            sb.AppendLine(" UH.DEN_YMD, ")
            sb.AppendLine(" UH.DEN_NO, ")
            sb.AppendLine(" UH.TOKSK_CD, ")
            sb.AppendLine(" UH.TAX_PROC_FL, ")
            ' Subsidiary and department codes come from the customer and department masters
            ' through the LEFT JOINs below.
            sb.AppendLine(" TK.YAYOI_HJO AS M32_YAYOI_HJO, ")
            sb.AppendLine(" BK.YAYOI_BMN AS M28_YAYOI_BMN, ")
            sb.AppendLine(" UH.TEKI_NM1, ")
            sb.AppendLine(" UH.TEKI_NM2, ")
            sb.AppendLine(" UH.KEIJO_FL, ")
            sb.AppendLine(" UH.TENSO_FL, ")
            sb.AppendLine(" " & CInt(FKDef.genmLogKbn.None) & " AS LOG_FL, ")
            sb.AppendLine(" UH.MNT_YMD, ")
            sb.AppendLine(" UB.DENKU_CD, ")
            sb.AppendLine(" DK.DENKU_RM, ")
            sb.AppendLine(" DK.ZEIDEN_FL, ")
            sb.AppendLine(" DK.GENKAKE_FL, ")
            sb.AppendLine(" DK.SUR_FUGO, ")
            sb.AppendLine(" DK.TANKA_FUGO, ")
            sb.AppendLine(" DK.KNG_FUGO, ")
            sb.AppendLine(" UB.KAZEI_CD, ")
            sb.AppendLine(" UB.ZEIRIT, ")
            sb.AppendLine(" UB.KIN, ")
            sb.AppendLine(" UB.ZEIOFF, ")
            sb.AppendLine(" UB.ZEI, ")
            sb.AppendLine(" UB.IKKATUZEI, ")
            ' The debit account always comes from the C81_YAYOI row for the line's slip kind.
            sb.AppendLine(" YSM.KARI_KMK, ")
            sb.AppendLine("/*  貸方科目 */")
            sb.AppendLine("/*  売上伝区のみ商品種別Mから取得 */")
            ' For slip kinds '510' and '520', a nonblank product-kind HNS.YAYOI_KASI_KMK wins;
            ' otherwise YSM.KASI_KMK is used. A '520' line with no product-kind row gets NULL,
            ' which ISNULL turns into '', so YSM.KASI_KMK is used.
            sb.AppendLine(" (CASE WHEN (UB.DENKU_CD = '510' OR UB.DENKU_CD = '520') THEN ")
            sb.AppendLine("   (CASE WHEN ISNULL(HNS.YAYOI_KASI_KMK, '') <> '' THEN HNS.YAYOI_KASI_KMK ELSE YSM.KASI_KMK END ) ")
            sb.AppendLine(" ELSE YSM.KASI_KMK END ) AS KASI_KMK, ")
            sb.AppendLine("/*  貸方補助 */")
            sb.AppendLine("/*  売上伝区のみ商品種別Mから取得 */")
            ' Opens the outer CASE for KASI_HJO. The inner CASE appended next covers only
            ' '510'/'520' lines, and the WHEN/ELSE lines after the Select Case cover every other
            ' slip kind.
            sb.AppendLine(" (CASE WHEN (UB.DENKU_CD = '510' OR UB.DENKU_CD = '520') THEN ")

            ' For Denpyo or ToriskGrp, a '510' line with a blank product-kind subsidiary falls
            ' back to TK.YAYOI_HJO when KASI_HJO_FL is 1. Otherwise it uses YSM.KASI_HJO or ''.
            ' For any other transfer kind, such a line gets the product-kind subsidiary or ''.
            Select Case g_nUriTenkiKbn
                Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                    '貸方補助フラグ=1の場合は得意先の弥生補助を使用する

                    sb.AppendLine("   (CASE ")
                    sb.AppendLine("         WHEN ISNULL(HNS.YAYOI_KASI_HJO, '') <> '' THEN HNS.YAYOI_KASI_HJO  ")
                    sb.AppendLine("         WHEN ISNULL(YSM.KASI_HJO_FL, 0) = 1 THEN TK.YAYOI_HJO ")
                    sb.AppendLine("         ELSE ISNULL(YSM.KASI_HJO, '') ")
                    sb.AppendLine("         END ) ")
                Case Else
                    sb.AppendLine("     (CASE WHEN ISNULL(HNS.YAYOI_KASI_HJO, '') <> '' THEN HNS.YAYOI_KASI_HJO ELSE '' END ) ")
            End Select

            ' Applies to lines that are not '510'/'520' under every transfer kind: flag 1 takes
            ' the customer's subsidiary, anything else takes YSM.KASI_HJO, with NULL read as ''.
            sb.AppendLine(" WHEN ISNULL(YSM.KASI_HJO_FL, 0) = 1 THEN TK.YAYOI_HJO ")
            sb.AppendLine(" ELSE ISNULL(YSM.KASI_HJO, '') ")
            sb.AppendLine(" END ) AS KASI_HJO ")
            ' All joins are LEFT, but the WHERE tests on DK.SIWAKE_FL, TK.YAYOI_HJO and
            ' YSM.TENKI_KBN are not true for NULL. So a line whose slip kind, customer or mapping
            ' row is missing is not inserted.
            sb.AppendLine("FROM ")
            sb.AppendLine(" D11_URI_HD AS UH ")
            ' A header with no body lines gives NULL slip-kind columns and is dropped by the
            ' SIWAKE_FL condition.
            sb.AppendLine(" LEFT JOIN D12_URI_BD AS UB ON ")
            sb.AppendLine("  (UH.DATA_NO = UB.DATA_NO AND ")
            sb.AppendLine("   UB.KAISYA_CD = '" & gstrKaiCd & "') ")
            sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            sb.AppendLine("  (UB.DENKU_CD = DK.DENKU_CD AND ")
            sb.AppendLine("   DK.KAISYA_CD = '" & gstrKaiCd & "') ")
            sb.AppendLine(" LEFT JOIN C81_YAYOI AS YSM ON ")
            sb.AppendLine("  (DK.DENKU_CD = YSM.DENKU_CD AND ")
            sb.AppendLine("   YSM.KAISYA_CD = '" & gstrKaiCd & "') ")
            sb.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            sb.AppendLine("  (UH.TOKSK_CD = TK.TOKSK_CD AND ")
            sb.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "') ")
            sb.AppendLine(" LEFT JOIN M28_BUKA AS BK ON ")
            sb.AppendLine("  (UH.BUKA_CD = BK.BUKA_CD AND ")
            sb.AppendLine("   BK.KAISYA_CD = '" & gstrKaiCd & "') ")
            sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            sb.AppendLine("  (HNS.HIN_SYU_CD = UB.HIN_SYU_CD AND ")
            sb.AppendLine("   HNS.KAISYA_CD = '" & gstrKaiCd & "') ")
            sb.AppendLine("WHERE ")
            ' Only slip kinds flagged for journal output take part.
            sb.AppendLine(" DK.SIWAKE_FL = " & CInt(FKDef.genmSiwakeFl.Ari) & " AND ")
            ' Customers whose subsidiary equals this dash literal are excluded, and so are
            ' customers with a NULL subsidiary.
            sb.AppendLine(" TK.YAYOI_HJO <> '------------------------' AND ")
            ' Each branch, and each date fragment after it, ends with "AND". The company condition
            ' is appended last with no AND to close the chain. A new fragment must keep this
            ' pattern.
            If g_nOutKbn = genmOutKbn.Sumi Then
                '既出力済データを対象にする場合
                sb.AppendLine(" UH.TENSO_FL = " & CInt(FKDef.genmTensoFl.Sumi) & " AND ")
                sb.AppendLine(" UH.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")
            ElseIf gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                '赤黒転記の場合
                sb.AppendLine(" (")
                ' Red/black mode takes posted lines not yet marked Sumi for transfer, plus lines
                ' marked Henko whose KEIJO_FL is Mi.
                sb.AppendLine(" (")
                sb.AppendLine(" UH.TENSO_FL <> " & CInt(FKDef.genmTensoFl.Sumi) & " AND ")
                sb.AppendLine(" UH.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " ")
                sb.AppendLine(" ) OR ( ")
                sb.AppendLine(" UH.TENSO_FL = " & CInt(FKDef.genmTensoFl.Henko) & " AND ")
                sb.AppendLine(" UH.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Mi) & " ")
                sb.AppendLine(" )")
                sb.AppendLine(" ) AND ")
            Else
                '新規仕訳のみ
                sb.AppendLine(" UH.TENSO_FL <> " & CInt(FKDef.genmTensoFl.Sumi) & " AND ")
                ' New-only mode has just the first half of the red/black condition.
                sb.AppendLine(" UH.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")
            End If
            ' DenYmd applies whichever of the start and end dates is nonblank. Otherwise only the
            ' start date is used, as an exact SIME_YMD match after Com06_DDto99.
            If g_nSyutuKjn = genmSyutuKjn.DenYmd Then
                '営業日付を出力基準日にする場合
                If g_sDenYmdFr.Trim() <> "" Then
                    '開始伝票処理日付
                    sb.AppendLine(" UH.DEN_YMD >= '" & g_sDenYmdFr.Replace("'", "''") & "' AND ")
                End If
                ' Single quotes are doubled so the date text stays inside its SQL literal.
                If g_sDenYmdTo.Trim() <> "" Then
                    '終了伝票処理日付
                    sb.AppendLine(" UH.DEN_YMD <= '" & g_sDenYmdTo.Replace("'", "''") & "' AND ")
                End If
            Else
                '請求締日を出力基準日にする場合
                If g_sDenYmdFr.Trim() <> "" Then
                    '請求締日
                    sb.AppendLine(" UH.SIME_YMD = '" & CStr(Com06_DDto99(g_sDenYmdFr)).Replace("'", "''") & "' AND ")
                End If

            End If

            ' Only mapping rows whose TENKI_KBN equals the chosen sales transfer kind join
            ' through, so it also limits which debit and credit accounts are used.
            sb.AppendLine(" YSM.TENKI_KBN = " & CInt(g_nUriTenkiKbn) & " AND ")
            ' Company code closes the WHERE clause and carries no trailing AND.
            sb.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "' ") '会社コード

            ' The whole INSERT…SELECT runs as one statement.
            nRet = gcnnMain.RunSql(sb.ToString(), 0)

            ' A duplicate primary key, from another terminal or an earlier run on this one, gets
            ' its own message. The result stays -255.
            If nRet = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = _
                            "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                            "(弥生仕訳ワーク(売上))"
                Exit Function

            ElseIf nRet = Com01Def.Com01Err.LockErr Then
                ' A lock conflict is reported separately from other SQL failures.
                PO_ErrMsg = _
                            "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                            "(弥生仕訳ワーク(売上))"
                Exit Function

            ElseIf nRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "弥生仕訳ワーク(売上)の追加に失敗しました。"
                Exit Function
            End If

            ' Set only after RunSql returned Ok.
            Insert_WF21_SIWAKE_URI_Kuro = 0

        Catch ex As Exception
            ' The message names this method through stack frame 0. The result stays -255.
            Dim stb As StackTrace = New StackTrace
            Dim sf As StackFrame = stb.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                sf.GetMethod().Name
        End Try
    End Function

End Module
