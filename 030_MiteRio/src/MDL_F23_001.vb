' Fills accounting journal work tables from sales and payment slips so they can be exported as
' journal entries. Insert_WF23_SIWAKE_URI_Kuro copies qualifying sales header and body rows,
' joined to several master tables, into WF23_SIWAKE_URI with one INSERT ... SELECT whose filter
' comes from the module-level globals, so the caller must set those globals first. MakeWkData_Sha
' first inserts the payment work rows, then, for untransferred output with red/black posting
' enabled, adds Aka history rows for payments changed or physically deleted after transfer. For
' each such payment, a Seek_*_HD_LOG function finds the latest transferred history date, which is
' passed to the Aka insert. Progress is reported through the shared m_Step_MakeWk counter. Results
' follow one convention: 0 success, -255 failure, -100 user cancel, 15 missing history.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors

Imports System.Text
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic

Partial Module MDL_F23_001

    ''' <summary>
    ''' Progress state shared by the work-table steps: StepNo names the step, PbrVal is the running
    ''' bar value and PbrMax its ceiling. MakeWkData_Sha adds 100 after the payment insert and 100
    ''' after each of its two history loops, so up to 300 is added here.
    ''' </summary>
    Private m_Step_MakeWk As typStepInfo
    ''' <summary>
    ''' Output target read by the insert SQL and by MakeWkData_Sha: Sumi re-selects slips already
    ''' transferred and posted, and any other value selects untransferred ones. The red/black
    ''' history pass runs only when it equals Mi.
    ''' </summary>
    Public g_nOutKbn As genmOutKbn
    ''' <summary>
    ''' Inclusive lower slip-date bound when g_nSyutuKjn is DenYmd; otherwise it is converted by
    ''' Com06.Com06_DDto99 and matched exactly against SIME_YMD. A blank or whitespace value drops
    ''' the condition. It must not be Nothing, because .Trim is called on it.
    ''' </summary>
    Public g_sDenYmdFr As String
    ''' <summary>
    ''' Inclusive upper slip-date bound, used only in DenYmd mode. A blank value skips it, so with
    ''' both bounds blank every date qualifies.
    ''' </summary>
    Public g_sDenYmdTo As String
    ''' <summary>
    ''' Chooses between a slip-date range and a single closing date (SIME_YMD) as the extraction
    ''' range.
    ''' </summary>
    Public g_nSyutuKjn As genmSyutuKjn
    ''' <summary>
    ''' Compared with C83_BUGYO.TENKI_KBN, so only mapping rows for this posting category produce
    ''' sales work rows.
    ''' </summary>
    Public g_nUriTenkiKbn As genmTenkiKbn

    ''' <summary>
    ''' 仕訳をまとめる単位のキー（伝票・日・取引先・合計）。
    ''' </summary>
    Private Structure typGrpKey
        Dim DATA_NO As Integer
        Dim DEN_NO As String
        Dim DEN_YMD As String
        Dim TEKI_NM1 As String
        Dim TEKI_NM2 As String
        Dim TORISK_CD As String
        Dim TORISK_RM As String
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim TOKSK_BUGYO_TORISK As String
        Dim SIRSK_BUGYO_TORISK As String
        Dim BUKA_BUGYO_BMN As String
    End Structure

    ''' <summary>
    ''' 奉行の仕訳一行（伝票区切、借方・貸方、摘要、付箋）。
    ''' </summary>
    Public Structure gtypSiwakeRec
        ''' <summary>
        ''' DENPYO_FL separates journal slips. The rest of the fields come in debit (KARI_) and
        ''' credit (KASI_) sets with identical layouts: account, sub-account, department and
        ''' partner, then four tax attributes as strings, then the amount and the tax as Decimal.
        ''' </summary>
        Dim DENPYO_FL As String
        Dim DATA_NO As Integer
        Dim DENPYO_YMD As String
        Dim DENPYO_NO As String
        Dim KARI_KMK As String
        Dim KARI_HJO As String
        Dim KARI_BMN As String
        Dim KARI_TORISK As String
        Dim KARI_ZEIKBN As String
        Dim KARI_ZEIKEISAN As String
        Dim KARI_ZEISYUBETSU As String
        Dim KARI_ZEIRIT As String
        Dim KARI_GAK As Decimal
        Dim KARI_ZEI As Decimal
        Dim KASI_KMK As String
        Dim KASI_HJO As String
        Dim KASI_BMN As String
        Dim KASI_TORISK As String
        Dim KASI_ZEIKBN As String
        Dim KASI_ZEIKEISAN As String
        Dim KASI_ZEISYUBETSU As String
        Dim KASI_ZEIRIT As String
        Dim KASI_GAK As Decimal
        Dim KASI_ZEI As Decimal
        Dim TEKIYOU As String
        Dim FUSEN_MOJI As String
        Dim FUSEN_COLOR As Integer
        Dim GyakuSiwakeFlg As Boolean
    End Structure

    '**********************************************************
    '*  処理名    ：ワークテーブル作成
    '*  関数名    ：MakeWkData / MakeWkData_Sha
    '*  機能      ：データワークテーブルデータの作成
    '*  引数      ：PI_frmSyori (I)   :進捗表示フォームオブジェクト
    '*            ：PO_ErrMsg   (O)   :エラーメッセージ
    '*  戻り値    ：0:正常完了,0以外:失敗
    '*  備考      ：
    '**********************************************************
    Private Function MakeWkData_Sha(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer

        ' Holds the adapter result. For these reads Ok and Inv (no rows) both count as success;
        ' any other value aborts with a read-failure message.
        Dim strSELECT As Com01Def.Com01Err
        Dim strSQL As String
        Dim objSHA_DS As System.Data.DataSet = Nothing
        Dim objSHA_LOG_DS As System.Data.DataSet = Nothing
        ' Filled by each Seek_DR81_SHA_HD_LOG call and reused across every loop iteration. The
        ' seek clears it first, so a failed lookup never carries the previous row's date into the
        ' next insert.
        Dim strMntYmd As String = ""

        Try
            ' Pessimistic default: every Exit Try or exception leaves -255 unless a path
            ' overwrites it (0 at the end, -100 on cancel). A 15 returned by a seek is not passed
            ' on; the caller sees -255 together with that seek's message.
            MakeWkData_Sha = -255

            'エラーメッセージの初期化
            PO_ErrMsg = ""

            '奉行仕訳ワーク(支払)に登録する
            If Insert_WF23_SIWAKE_SHA_Kuro(PO_ErrMsg) <> 0 Then
                ' The payment work rows must be inserted first, because the red/black pass below
                ' reads back exactly those rows (LOG_FL None, TENSO_FL Henko, DATA_KBN Tenki) to find
                ' which records need history entries.
                Exit Try
            End If
            ' Stage one is done. The bar moves by a fixed 100, e.g. from 0 to 100, regardless of
            ' how many rows the insert produced.
            m_Step_MakeWk.PbrVal += 100                                 '進捗＋100
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, _
                                     m_Step_MakeWk.PbrVal, _
                                     m_Step_MakeWk.PbrMax)              '進捗表示

            ' History rows are generated only when the output target is Mi and the company setting
            ' enables red/black posting. With Sumi output, or with the setting off, the function
            ' returns 0 right after the insert. And (not AndAlso) evaluates both operands.
            If g_nOutKbn = genmOutKbn.Mi And _
                    FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then

                '▼▼▼ 赤黒転記ありの場合
                '---------------------------------------------------------------------------------
                '※赤黒転記ありの場合、
                '・奉行仕訳ワーク(赤黒)作成の流れは
                '  まず、未転記のデータ(赤黒)を奉行仕訳ワークに登録
                '  次に履歴(削除データ)を登録するが、奉行仕訳ワークに登録状態の取得方法が異なる
                '---------------------------------------------------------------------------------
                'SQL文の編集
                '---------------------------------------------------------------------------------
                ' （支払）
                strSQL = ""
                strSQL = strSQL & "SELECT "
                ' DISTINCT makes each DATA_NO appear once, even when several work rows share it,
                ' so each changed payment gets its history rows only once.
                strSQL = strSQL & " DISTINCT SW.DATA_NO "
                strSQL = strSQL & "FROM "
                strSQL = strSQL & " WF23_SIWAKE_SHA AS SW "
                strSQL = strSQL & "WHERE "
                ' The three filters keep only the rows flagged as changed after transfer. Rows
                ' carrying other LOG_FL or DATA_KBN values, such as the history rows added below,
                ' are not reselected.
                strSQL = strSQL & " SW.LOG_FL = " & FKDef.genmLogKbn.None & " AND "
                strSQL = strSQL & " SW.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
                strSQL = strSQL & " SW.DATA_KBN = " & enmDataKbn.Tenki & " "

                'レコードセットオブジェクトのインスタンス生成
                objSHA_DS = New DataSet

                '検索
                strSELECT = FK01.gcnnMain.ExecuteAdapter(strSQL, objSHA_DS, "")
                Select Case strSELECT

                    ' Inv means zero rows; it is treated as success, so the loop below simply runs
                    ' zero times.
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv

                    Case Else

                        PO_ErrMsg = "奉行仕訳ワーク(支払)の読み込みに失敗しました。"
                        Exit Try

                End Select

                ' For each changed payment, look up the latest transferred history date and insert
                ' its Aka rows as Rireki_NotDel. Either call failing leaves -255 and the message
                ' set by the callee.
                For i As Integer = 0 To objSHA_DS.Tables(0).Rows.Count - 1

                    '支払データの履歴データヘッダ（削除データ）が存在するか検索する
                    If Seek_DR81_SHA_HD_LOG(objSHA_DS.Tables(0).Rows(i)("DATA_NO"), strMntYmd, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    '奉行仕訳ワーク(支払)の登録
                    If Insert_WF23_SIWAKE_SHA_Aka(objSHA_DS.Tables(0).Rows(i)("DATA_NO"), strMntYmd, enmDataKbn.Rireki_NotDel, PO_ErrMsg, "") <> 0 Then
                        Exit Try
                    End If

                    ' Sub-progress inside the current 100-wide band. With 4 rows the bar shows
                    ' PbrVal+25, +50, +75 and +100; with 3 rows CInt rounds 33.33 to 33 and 66.67
                    ' to 67. An empty table never enters the loop, so the division cannot be by
                    ' zero.
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, _
                                             m_Step_MakeWk.PbrVal + CInt((i + 1) * 100 / objSHA_DS.Tables(0).Rows.Count), _
                                             m_Step_MakeWk.PbrMax)      '進捗表示
                    ' Pumps the message loop so the progress form repaints and a click on its
                    ' cancel button can set CancelClicked before the check below.
                    System.Windows.Forms.Application.DoEvents()

                    '中止ボタンが押下された場合
                    If PI_frmSyori.CancelClicked = True Then
                        ' -100 distinguishes a user cancel from a failure. Rows already inserted
                        ' into the work table are not removed by this function.
                        MakeWkData_Sha = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                ' Stage two is done. The bar jumps to the end of the band even if the loop had no
                ' rows.
                m_Step_MakeWk.PbrVal += 100                             '進捗＋100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, _
                                         m_Step_MakeWk.PbrVal, _
                                         m_Step_MakeWk.PbrMax)          '進捗表示

                ' ★★支払履歴データ（物理削除データ）★★
                'SQL文の編集
                strSQL = ""
                strSQL = strSQL & "SELECT "
                ' Second source: payment history headers logged as physical deletions (LOG_FL
                ' Delete) whose change is flagged Henko, for the current company only. The MNT_YMD
                ' of each row is carried through to the insert.
                strSQL = strSQL & " SHL.DATA_NO, SHL.MNT_YMD "
                strSQL = strSQL & "FROM "
                strSQL = strSQL & " DR81_SHA_HD_LOG AS SHL "
                strSQL = strSQL & "WHERE "
                strSQL = strSQL & " SHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND "
                strSQL = strSQL & " SHL.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND "
                strSQL = strSQL & " SHL.KAISYA_CD = '" & gstrKaiCd & "' "

                'レコードセットオブジェクトのインスタンス生成
                objSHA_LOG_DS = New DataSet

                '検索
                strSELECT = FK01.gcnnMain.ExecuteAdapter(strSQL, objSHA_LOG_DS, "")
                Select Case strSELECT

                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv

                    Case Else

                        PO_ErrMsg = "支払履歴データヘッダの読み込みに失敗しました。"
                        Exit Try

                End Select

                ' No DISTINCT here: each deletion log row is processed separately, so a DATA_NO
                ' that appears in several such rows is handled once per row, each time with that
                ' row's MNT_YMD.
                For i As Integer = 0 To objSHA_LOG_DS.Tables(0).Rows.Count - 1

                    '支払データの履歴データヘッダ（削除データ）が存在するか検索する
                    If Seek_DR81_SHA_HD_LOG(objSHA_LOG_DS.Tables(0).Rows(i)("DATA_NO"), strMntYmd, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    '奉行仕訳ワーク(支払)の登録
                    If Insert_WF23_SIWAKE_SHA_Aka(objSHA_LOG_DS.Tables(0).Rows(i)("DATA_NO"), strMntYmd, enmDataKbn.Rireki_Del, PO_ErrMsg, objSHA_LOG_DS.Tables(0).Rows(i)("MNT_YMD")) <> 0 Then
                        Exit Try
                    End If

                    ' Same band arithmetic as the first loop, on top of the value reached after
                    ' stage two.
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, _
                                             m_Step_MakeWk.PbrVal + CInt((i + 1) * 100 / objSHA_LOG_DS.Tables(0).Rows.Count), _
                                             m_Step_MakeWk.PbrMax)      '進捗表示
                    System.Windows.Forms.Application.DoEvents()

                    '中止ボタンが押下された場合
                    If PI_frmSyori.CancelClicked = True Then
                        MakeWkData_Sha = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                ' Stage three is done. When the history branch runs, the bar has moved 300 in
                ' total; when it is skipped, only 100.
                m_Step_MakeWk.PbrVal += 100                             '進捗＋100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, _
                                         m_Step_MakeWk.PbrVal, _
                                         m_Step_MakeWk.PbrMax)          '進捗表示
            End If

            ' Reached only when no Exit Try fired along the way.
            MakeWkData_Sha = 0

        Catch ex As Exception

            ' GetFrame(0) is this method's own frame, so the message ends with the module type and
            ' method name. The return value stays at -255.
            Dim st As New StackTrace()                              'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = st.GetFrame(0)                   '現在のACTION を取得する
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            ' Disposal has its own Try so a cleanup error cannot replace the result or message
            ' already set. Both datasets are created only inside the history branch, hence the
            ' Nothing checks.
            Try
                If objSHA_DS IsNot Nothing Then
                    objSHA_DS.Dispose()
                    objSHA_DS = Nothing
                End If

                If objSHA_LOG_DS IsNot Nothing Then
                    objSHA_LOG_DS.Dispose()
                    objSHA_LOG_DS = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try
    End Function

    ''' <summary>
    ''' Finds the latest MNT_YMD among sales history headers for PI_DataNo that were transferred and
    ''' posted (TENSO_FL and KEIJO_FL Sumi) for the current company. Returns 0 with PO_MntYmd set,
    ''' 15 when no such row exists, and -255 on a read error or exception. PO_MntYmd is blank on
    ''' every non-zero return because it is cleared before the query.
    ''' </summary>
    Private Function Seek_DR11_URI_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSELECT As Com01Def.Com01Err
        Dim strSQL As String
        Dim objURI_HD_LOG_DS As System.Data.DataSet = Nothing

        Try
            Seek_DR11_URI_HD_LOG = -255

            'パラメタ初期化
            PO_MntYmd = ""
            PO_ErrMsg = ""

            'SQL文の編集
            strSQL = ""
            ' TOP 1 with ORDER BY MNT_YMD DESC keeps only the most recent match: if a slip has
            ' three transferred history headers, only the one with the largest MNT_YMD is read.
            strSQL = strSQL & "SELECT TOP 1 "
            strSQL = strSQL & " UHL.MNT_YMD "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " DR11_URI_HD_LOG AS UHL "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " UHL.DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " UHL.TENSO_FL = " & FKDef.genmTensoFl.Sumi & " AND "
            strSQL = strSQL & " UHL.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND "
            ' The company condition keeps other companies' history out of the result even if they
            ' share a DATA_NO.
            strSQL = strSQL & " UHL.KAISYA_CD = '" & gstrKaiCd & "' "
            strSQL = strSQL & "ORDER BY "
            strSQL = strSQL & " UHL.MNT_YMD DESC "

            'レコードセットオブジェクトのインスタンス生成
            objURI_HD_LOG_DS = New DataSet

            '検索
            strSELECT = FK01.gcnnMain.ExecuteAdapter(strSQL, objURI_HD_LOG_DS, "")
            Select Case strSELECT

                Case Com01Def.Com01Err.Ok

                    '正常終了

                Case Com01Def.Com01Err.Inv

                    '抽出データ0件
                    Seek_DR11_URI_HD_LOG = 15
                    ' 15 is a separate code for an integrity problem: the slip was transferred and
                    ' later changed or deleted, yet no transferred history remains. The message
                    ' tells the user to contact the administrator, and the caller stops.
                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                              & "転記後修正/削除した売上データの履歴データが削除されています。" & vbCrLf _
                              & "（売上データNo＝" & PI_DataNo & "）" & vbCrLf _
                              & "システム管理者に連絡して下さい。"
                    Exit Try

                Case Else
                    '上記以外エラー
                    PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。"
                    ' Any other adapter result is a read failure and keeps -255.
                    Exit Try

            End Select

            '戻り値設定
            PO_MntYmd = objURI_HD_LOG_DS.Tables(0).Rows(0)("MNT_YMD")

            ' Success is set only after PO_MntYmd has been read from the first row, which exists
            ' because the result was Ok.
            Seek_DR11_URI_HD_LOG = 0

        Catch ex As Exception
            Dim st As New StackTrace()                              'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = st.GetFrame(0)                   '現在の ACTION を取得する
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If objURI_HD_LOG_DS IsNot Nothing Then
                    objURI_HD_LOG_DS.Dispose()
                    objURI_HD_LOG_DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Same contract as the sales lookup, but for payments received; this query has no KEIJO_FL
    ''' condition, only TENSO_FL Sumi.
    ''' </summary>
    Private Function Seek_DR71_NYUKN_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSELECT As Com01Def.Com01Err
        Dim strSQL As String
        Dim objNYUKN_HD_LOG_DS As System.Data.DataSet = Nothing

        Try
            Seek_DR71_NYUKN_HD_LOG = -255

            'パラメタ初期化
            PO_MntYmd = ""
            PO_ErrMsg = ""

            'SQL文の編集
            strSQL = ""
            strSQL = strSQL & "SELECT TOP 1 "
            strSQL = strSQL & " NHL.MNT_YMD "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " DR71_NYUKN_HD_LOG AS NHL "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " NHL.DATA_NO = " & PI_DataNo & " AND "
            ' Only the transfer flag and the company identify the candidate rows here; the most
            ' recent one is taken as in the other lookups.
            strSQL = strSQL & " NHL.TENSO_FL = " & FKDef.genmTensoFl.Sumi & " AND "
            strSQL = strSQL & " NHL.KAISYA_CD = '" & gstrKaiCd & "' "
            strSQL = strSQL & "ORDER BY "
            strSQL = strSQL & " NHL.MNT_YMD DESC "

            'レコードセットオブジェクトのインスタンス生成
            objNYUKN_HD_LOG_DS = New DataSet

            '検索
            strSELECT = FK01.gcnnMain.ExecuteAdapter(strSQL, objNYUKN_HD_LOG_DS, "")
            Select Case strSELECT

                Case Com01Def.Com01Err.Ok

                    '正常終了

                Case Com01Def.Com01Err.Inv

                    '抽出データ0件
                    Seek_DR71_NYUKN_HD_LOG = 15
                    ' Same integrity message as the sales lookup, naming received-payment data and
                    ' the DATA_NO.
                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                              & "転記後修正/削除した入金データの履歴データが削除されています。" & vbCrLf _
                              & "（入金データNo＝" & PI_DataNo & "）" & vbCrLf _
                              & "システム管理者に連絡して下さい。"
                    Exit Try

                Case Else
                    '上記以外エラー
                    PO_ErrMsg = "入金履歴データヘッダの読み込みに失敗しました。"
                    Exit Try

            End Select

            '戻り値設定
            PO_MntYmd = objNYUKN_HD_LOG_DS.Tables(0).Rows(0)("MNT_YMD")

            Seek_DR71_NYUKN_HD_LOG = 0

        Catch ex As Exception
            Dim st As New StackTrace()                              'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = st.GetFrame(0)                   '現在の ACTION を取得する
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If objNYUKN_HD_LOG_DS IsNot Nothing Then
                    objNYUKN_HD_LOG_DS.Dispose()
                    objNYUKN_HD_LOG_DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Purchase counterpart of the sales lookup: latest MNT_YMD for PI_DataNo with TENSO_FL and
    ''' KEIJO_FL Sumi, for the current company. It uses the same result codes: 0, 15 or -255.
    ''' </summary>
    Private Function Seek_DR31_SIR_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSELECT As Com01Def.Com01Err
        Dim strSQL As String
        Dim objSIR_HD_LOG_DS As System.Data.DataSet = Nothing

        Try
            Seek_DR31_SIR_HD_LOG = -255

            'パラメタ初期化
            PO_MntYmd = ""
            PO_ErrMsg = ""

            'SQL文の編集
            strSQL = ""
            strSQL = strSQL & "SELECT TOP 1 "
            strSQL = strSQL & " SHL.MNT_YMD "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " DR31_SIR_HD_LOG AS SHL "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SHL.DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " SHL.TENSO_FL = " & FKDef.genmTensoFl.Sumi & " AND "
            strSQL = strSQL & " SHL.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND "
            strSQL = strSQL & " SHL.KAISYA_CD = '" & gstrKaiCd & "' "
            strSQL = strSQL & "ORDER BY "
            strSQL = strSQL & " SHL.MNT_YMD DESC "

            'レコードセットオブジェクトのインスタンス生成
            objSIR_HD_LOG_DS = New DataSet

            '検索
            strSELECT = FK01.gcnnMain.ExecuteAdapter(strSQL, objSIR_HD_LOG_DS, "")
            Select Case strSELECT

                Case Com01Def.Com01Err.Ok

                    '正常終了

                Case Com01Def.Com01Err.Inv

                    '抽出データ0件
                    Seek_DR31_SIR_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                              & "転記後修正/削除した仕入データの履歴データが削除されています。" & vbCrLf _
                              & "（仕入データNo＝" & PI_DataNo & "）" & vbCrLf _
                              & "システム管理者に連絡して下さい。"
                    Exit Try

                Case Else
                    '上記以外エラー
                    PO_ErrMsg = "仕入履歴データヘッダの読み込みに失敗しました。"
                    Exit Try

            End Select

            '戻り値設定
            PO_MntYmd = objSIR_HD_LOG_DS.Tables(0).Rows(0)("MNT_YMD")

            Seek_DR31_SIR_HD_LOG = 0

        Catch ex As Exception
            Dim st As New StackTrace()                              'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = st.GetFrame(0)                   '現在の ACTION を取得する
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If objSIR_HD_LOG_DS IsNot Nothing Then
                    objSIR_HD_LOG_DS.Dispose()
                    objSIR_HD_LOG_DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Payment history lookup used by MakeWkData_Sha for both changed and deleted payments. Like
    ''' the received-payment version, it filters on TENSO_FL Sumi alone, without a KEIJO_FL
    ''' condition.
    ''' </summary>
    Private Function Seek_DR81_SHA_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSELECT As Com01Def.Com01Err
        Dim strSQL As String
        Dim objSHA_HD_LOG_DS As System.Data.DataSet = Nothing

        Try
            Seek_DR81_SHA_HD_LOG = -255

            'パラメタ初期化
            PO_MntYmd = ""
            PO_ErrMsg = ""

            'SQL文の編集
            strSQL = ""
            strSQL = strSQL & "SELECT TOP 1 "
            strSQL = strSQL & " SHL.MNT_YMD "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " DR81_SHA_HD_LOG AS SHL "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SHL.DATA_NO = " & PI_DataNo & " AND "
            ' Only transferred history counts, so a payment whose history was never transferred
            ' yields 15 even if other history rows exist.
            strSQL = strSQL & " SHL.TENSO_FL = " & FKDef.genmTensoFl.Sumi & " AND "
            strSQL = strSQL & " SHL.KAISYA_CD = '" & gstrKaiCd & "' "
            strSQL = strSQL & "ORDER BY "
            strSQL = strSQL & " SHL.MNT_YMD DESC "

            'レコードセットオブジェクトのインスタンス生成
            objSHA_HD_LOG_DS = New DataSet

            '検索
            strSELECT = FK01.gcnnMain.ExecuteAdapter(strSQL, objSHA_HD_LOG_DS, "")
            Select Case strSELECT

                Case Com01Def.Com01Err.Ok

                    '正常終了

                Case Com01Def.Com01Err.Inv

                    '抽出データ0件
                    Seek_DR81_SHA_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                              & "転記後修正/削除した支払データの履歴データが削除されています。" & vbCrLf _
                              & "（支払データNo＝" & PI_DataNo & "）" & vbCrLf _
                              & "システム管理者に連絡して下さい。"
                    Exit Try

                Case Else
                    '上記以外エラー
                    PO_ErrMsg = "支払履歴データヘッダの読み込みに失敗しました。"
                    Exit Try

            End Select

            '戻り値設定
            PO_MntYmd = objSHA_HD_LOG_DS.Tables(0).Rows(0)("MNT_YMD")

            Seek_DR81_SHA_HD_LOG = 0

        Catch ex As Exception
            Dim st As New StackTrace()                              'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = st.GetFrame(0)                   '現在の ACTION を取得する
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If objSHA_HD_LOG_DS IsNot Nothing Then
                    objSHA_HD_LOG_DS.Dispose()
                    objSHA_HD_LOG_DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Builds work rows in WF23_SIWAKE_URI from qualifying sales body lines with a single INSERT
    ''' ... SELECT, so no data passes through the client. Each row combines header, detail,
    ''' slip-type, tax, partner, department and mapping-master values. The WHERE clause is assembled
    ''' from g_nOutKbn, the red/black setting, g_nSyutuKjn with the date globals, and
    ''' g_nUriTenkiKbn. Returns 0 on success and -255 with PO_ErrMsg set otherwise.
    ''' </summary>
    Private Function Insert_WF23_SIWAKE_URI_Kuro(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim strINSERT As Com01Def.Com01Err
        Dim nRecCnt As Integer

        Try
            Insert_WF23_SIWAKE_URI_Kuro = -255

            'パラメタ初期化
            PO_ErrMsg = ""
            strSQL.Length = 0

            ' The column list must match the SELECT list below position by position; adding a
            ' column means adding it in both places, in the same order.
            strSQL.AppendLine("INSERT INTO WF23_SIWAKE_URI (")
            strSQL.AppendLine(" DATA_KBN, ")                                            'データ区分 (FkHB - FKDef.enmDataKbn)
            strSQL.AppendLine(" DATA_NO, ")                                             'データNo
            strSQL.AppendLine(" MEI_SEQ, ")                                             '明細連番
            strSQL.AppendLine(" LINE_NO, ")                                             '行番号
            strSQL.AppendLine(" DEN_YMD, ")                                             '伝票年月日
            strSQL.AppendLine(" DEN_NO, ")                                              '伝票番号
            strSQL.AppendLine(" TOKSK_CD, ")                                            '得意先コード
            strSQL.AppendLine(" TAX_PROC_FL, ")                                         '消費税処理区分
            strSQL.AppendLine(" M32_TOKSK_RM, ")                                        '得意先略名(M32)
            strSQL.AppendLine(" M32_BUGYO_TORISK, ")                                    '部門科目名(M32)
            strSQL.AppendLine(" M28_BUGYO_BMN, ")                                       '部門名(M28)
            strSQL.AppendLine(" TEKI_NM1, ")                                            '摘要コード1
            strSQL.AppendLine(" TEKI_NM2, ")                                            '摘要内容2
            strSQL.AppendLine(" KEIJO_FL, ")                                            '経理状況区分 (FkHB - FKDef.genmKeijoFl)
            strSQL.AppendLine(" TENSO_FL, ")                                            '転送済区分
            strSQL.AppendLine(" LOG_FL, ")                                              '履歴区分 (FkHB - FKDef.genmLogKbn)
            strSQL.AppendLine(" MNT_YMD, ")                                             '更新年月日
            strSQL.AppendLine(" DENKU_CD, ")                                            '伝区 
            strSQL.AppendLine(" DENKU_RM, ")                                            '伝区略名
            strSQL.AppendLine(" ZEIDEN_FL, ")                                           '税伝票計上区分
            strSQL.AppendLine(" GENKAKE_FL, ")                                          '原価加区分
            strSQL.AppendLine(" SUR_FUGO, ")                                            '数量符号区分
            strSQL.AppendLine(" TANKA_FUGO, ")                                          '単価符号区分
            strSQL.AppendLine(" KNG_FUGO, ")                                            '金額符号区分
            strSQL.AppendLine(" KAZEI_CD, ")                                            '課税区分コード
            strSQL.AppendLine(" ZEIRIT, ")                                              '税率
            strSQL.AppendLine(" BUGYO_I_ZEIKBN, ")                                      '非課税区分(事業者区分)
            strSQL.AppendLine(" KIN, ")                                                 '伝票金額
            strSQL.AppendLine(" ZEIOFF, ")                                              '税抜額
            strSQL.AppendLine(" ZEI, ")                                                 '消費税額
            strSQL.AppendLine(" IKKATUZEI, ")                                           '一括税額
            strSQL.AppendLine(" KARI_KMK, ")                                            '借方科目
            strSQL.AppendLine(" KASI_KMK ")                                             '貸方科目
            strSQL.AppendLine(" , KASI_HJO ")                                           '貸方補助
            strSQL.AppendLine(") ")

            strSQL.AppendLine("SELECT ")
            ' Constants rather than source columns: every row gets DATA_KBN Tenki and LOG_FL None.
            ' MakeWkData_Sha selects on this same pair of values in the payment work table.
            strSQL.AppendLine(" " & enmDataKbn.Tenki & " AS DATA_KBN, ")           'データ区分
            strSQL.AppendLine(" UH.DATA_NO, ")                                          'データNo
            strSQL.AppendLine(" UB.MEI_SEQ, ")                                          '明細連番
            strSQL.AppendLine(" UB.LINE_NO, ")                                          '行番号
            strSQL.AppendLine(" UH.DEN_YMD, ")                                          '伝票年月日
            strSQL.AppendLine(" UH.DEN_NO, ")                                           '伝票番号
            strSQL.AppendLine(" UH.TOKSK_CD, ")                                         '得意先コード
            strSQL.AppendLine(" UH.TAX_PROC_FL, ")                                      '消費税処理区分
            strSQL.AppendLine(" TK.TOKSK_RM AS M32_TOKSK_RM, ")                         '得意先略名(M32)
            strSQL.AppendLine(" TK.BUGYO_TORISK AS M32_BUGYO_TORISK, ")                 '部門科目名(M32)
            strSQL.AppendLine(" BK.BUGYO_BMN AS M28_BUGYO_BMN, ")                       '部門名(M28)
            strSQL.AppendLine(" UH.TEKI_NM1, ")                                         '摘要コード1
            strSQL.AppendLine(" UH.TEKI_NM2, ")                                         '摘要内容2
            strSQL.AppendLine(" UH.KEIJO_FL, ")                                         '経理状況区分
            strSQL.AppendLine(" UH.TENSO_FL, ")                                         '転送済区分
            strSQL.AppendLine(" " & FKDef.genmLogKbn.None & " AS LOG_FL, ")                '履歴区分
            strSQL.AppendLine(" UH.MNT_YMD, ")                                          '更新年月日
            strSQL.AppendLine(" UB.DENKU_CD, ")                                         '伝区 
            strSQL.AppendLine(" DK.DENKU_RM, ")                                         '伝区略名
            strSQL.AppendLine(" DK.ZEIDEN_FL, ")                                        '税伝票計上区分
            strSQL.AppendLine(" DK.GENKAKE_FL, ")                                       '原価加区分
            strSQL.AppendLine(" DK.SUR_FUGO, ")                                         '数量符号区分
            strSQL.AppendLine(" DK.TANKA_FUGO, ")                                       '単価符号区分
            strSQL.AppendLine(" DK.KNG_FUGO, ")                                         '金額符号区分
            strSQL.AppendLine(" UB.KAZEI_CD, ")                                         '課税区分コード
            strSQL.AppendLine(" UB.ZEIRIT, ")                                           '税率
            ' A tax code with no M01_KAZEI_HD match yields a single space instead of NULL.
            strSQL.AppendLine(" ISNULL(KH.BUGYO_I_ZEIKBN, ' ') AS BUGYO_I_ZEIKBN, ")   '事業者区分
            strSQL.AppendLine(" UB.KIN, ")                                              '伝票金額
            strSQL.AppendLine(" UB.ZEIOFF, ")                                           '税抜額
            strSQL.AppendLine(" UB.ZEI, ")                                              '消費税額
            strSQL.AppendLine(" UB.IKKATUZEI, ")                                        '一括税額
            strSQL.AppendLine(" BSM.KARI_KMK, ")                                        '借方科目
            strSQL.AppendLine("/*  貸方科目 */")
            strSQL.AppendLine("/*  売上伝区のみ商品種別Mから取得 */")
            ' Credit account: for slip types 510 and 520, a non-empty BUGYO_KASI_KMK on the
            ' product-type master wins; otherwise the C83_BUGYO mapping's KASI_KMK is used. E.g.
            ' DENKU_CD 510 with that master value NULL or blank falls back to BSM.KASI_KMK, and
            ' DENKU_CD 530 always uses BSM.
            strSQL.AppendLine(" (CASE WHEN (UB.DENKU_CD = '510' OR UB.DENKU_CD = '520') THEN ")
            strSQL.AppendLine("   (CASE WHEN ISNULL(HNS.BUGYO_KASI_KMK, '') <> '' THEN HNS.BUGYO_KASI_KMK ELSE BSM.KASI_KMK END ) ")
            strSQL.AppendLine(" ELSE BSM.KASI_KMK END ) AS KASI_KMK, ")
            strSQL.AppendLine("/*  貸方補助 */")
            strSQL.AppendLine("/*  売上伝区のみ商品種別Mから取得 */")
            ' The credit sub-account follows the same slip-type rule, but it falls back to an
            ' empty string, never to a mapping value.
            strSQL.AppendLine(" (CASE WHEN (UB.DENKU_CD = '510' OR UB.DENKU_CD = '520') THEN ")
            strSQL.AppendLine("   (CASE WHEN ISNULL(HNS.BUGYO_KASI_HJO, '') <> '' THEN HNS.BUGYO_KASI_HJO ELSE '' END ) ")
            strSQL.AppendLine(" ELSE '' ")
            strSQL.AppendLine(" END ) AS KASI_HJO ")
            strSQL.AppendLine("FROM ")
            ' All joins are LEFT, but the WHERE conditions on DK.SIWAKE_FL and BSM.TENKI_KBN
            ' reject NULLs. As a result, a body line with no matching slip-type or mapping row,
            ' and a header with no body lines, contributes nothing.
            strSQL.AppendLine(" D11_URI_HD AS UH ")
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS UB ON ")
            strSQL.AppendLine("  (UH.DATA_NO = UB.DATA_NO AND ")
            strSQL.AppendLine("   UB.KAISYA_CD = '" & gstrKaiCd & "') ")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            strSQL.AppendLine("  (UB.DENKU_CD = DK.DENKU_CD AND ")
            strSQL.AppendLine("   DK.KAISYA_CD = '" & gstrKaiCd & "') ")
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            ' Unlike the other master joins, this tax-header join has no company condition.
            strSQL.AppendLine("  (UB.KAZEI_CD = KH.KAZEI) ")
            strSQL.AppendLine(" LEFT JOIN C83_BUGYO AS BSM ON ")
            strSQL.AppendLine("  (DK.DENKU_CD = BSM.DENKU_CD AND ")
            strSQL.AppendLine("   BSM.KAISYA_CD = '" & gstrKaiCd & "') ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            strSQL.AppendLine("  (UH.TOKSK_CD = TK.TOKSK_CD AND ")
            strSQL.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "') ")
            strSQL.AppendLine(" LEFT JOIN M28_BUKA AS BK ON ")
            strSQL.AppendLine("  (UH.BUKA_CD = BK.BUKA_CD AND ")
            strSQL.AppendLine("   BK.KAISYA_CD = '" & gstrKaiCd & "') ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  (HNS.HIN_SYU_CD = UB.HIN_SYU_CD AND ")
            strSQL.AppendLine("   HNS.KAISYA_CD = '" & gstrKaiCd & "') ")
            strSQL.AppendLine("WHERE ")
            ' Every fragment from here on ends with AND, because the fixed KAISYA_CD condition
            ' closes the clause. Any added filter must follow this pattern and come before that
            ' line.
            strSQL.AppendLine(" DK.SIWAKE_FL = " & FKDef.genmSiwakeFL.Ari & " AND ")

            ' Sumi output re-extracts slips that are already transferred and posted.
            If g_nOutKbn = genmOutKbn.Sumi Then
                strSQL.AppendLine(" UH.TENSO_FL = " & FKDef.genmTensoFl.Sumi & " AND ")
                strSQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
            Else
                ' With red/black posting, untransferred output takes posted slips that are not
                ' transferred, plus slips flagged Henko whose KEIJO_FL is back to Mi. The outer
                ' parentheses keep the OR from escaping the surrounding AND chain.
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    strSQL.AppendLine(" (")
                    strSQL.AppendLine(" (")
                    strSQL.AppendLine(" UH.TENSO_FL <> " & FKDef.genmTensoFl.Sumi & " AND ")
                    strSQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " ")
                    strSQL.AppendLine(" ) OR ( ")
                    strSQL.AppendLine(" UH.TENSO_FL = " & FKDef.genmTensoFl.Henko & " AND ")
                    strSQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Mi & " ")
                    strSQL.AppendLine(" )")
                    strSQL.AppendLine(" ) AND ")
                Else
                    ' Without red/black posting, only posted slips that are not transferred
                    ' qualify; Henko slips with KEIJO_FL Mi are left out.
                    strSQL.AppendLine(" UH.TENSO_FL <> " & FKDef.genmTensoFl.Sumi & " AND ")
                    strSQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
                End If
            End If

            '処理範囲区分
            If g_nSyutuKjn = genmSyutuKjn.DenYmd Then
                '年月日の場合
                If g_sDenYmdFr.Trim <> "" Then
                    ' A string comparison on DEN_YMD, inclusive at both ends; each bound is added
                    ' only when it is non-blank.
                    strSQL.AppendLine(" UH.DEN_YMD >= '" & g_sDenYmdFr & "' AND ")
                End If
                If g_sDenYmdTo.Trim <> "" Then
                    strSQL.AppendLine(" UH.DEN_YMD <= '" & g_sDenYmdTo & "' AND ")
                End If
            Else
                '締処理後の場合
                If g_sDenYmdFr.Trim <> "" Then
                    ' Closing-date mode uses only g_sDenYmdFr, converted by Com06.Com06_DDto99 and
                    ' compared for equality; g_sDenYmdTo is ignored.
                    strSQL.AppendLine(" UH.SIME_YMD = '" & Com06.Com06_DDto99(g_sDenYmdFr) & "' AND ")
                End If
            End If

            strSQL.AppendLine(" BSM.TENKI_KBN = " & g_nUriTenkiKbn & " AND ")
            strSQL.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' RunSql executes the whole statement at once; only its result code decides whether
            ' the step succeeded.
            strINSERT = FK01.gcnnMain.RunSql(strSQL.ToString, nRecCnt)
            Select Case strINSERT

                ' The Ok case needs no action; the return value is set to 0 after the Select.
                Case Com01Def.Com01Err.Ok

                    '正常終了

                Case Com01Def.Com01Err.PrKeyErr

                    '他端末もしくは自端末で同じ主キーをもつデータが登録された場合
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録され" & _
                                        "たため登録できませんでした。" & vbCrLf & "(奉行仕訳ワーク(売上))"
                    Exit Try

                ' LockErr means another process, or this one, holds the table. Like the key
                ' conflict, it aborts with -255 and a message naming the sales work table.
                Case Com01Def.Com01Err.LockErr

                    '排他制御エラーの場合
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(奉行仕訳ワーク(売上))"
                    Exit Try

                Case Else

                    PO_ErrMsg = "奉行仕訳ワーク(売上)の追加に失敗しました。"
                    Exit Try

            End Select

            Insert_WF23_SIWAKE_URI_Kuro = 0

        Catch ex As Exception

            ' There is no Finally here because the StringBuilder holds no resource to release. The
            ' return value stays -255 and the message names this method.
            Dim st As New StackTrace()                              'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = st.GetFrame(0)                   '現在の ACTION を取得する
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function

End Module
