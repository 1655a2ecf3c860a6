' Turns handheld receiving records in the temporary database (H04_NYUKA) into purchase slips in
' the main database. It then deletes those records and rebuilds the temporary order-header list
' (D21_HTU_HD) from main-database order lines that still await receipt. ProcNyukaKenpin drives the
' run: ReadTempDB_H04_NYUKA loads and checks the rows, UpdateMainDBProc groups consecutive rows
' into slips through MakeSirHd, MakeSirBd and MakeSirData_Chosei, and UpdateTempDBProc refreshes
' the temporary tables. Module fields carry state between steps: m_dtH04_NyuKenpin and m_dtUnyo
' are loaded once per run, while m_BdTotal, m_TotalByZeirit and m_TaxLine are rebuilt for each
' slip and read by the tax helpers. The Integer functions return 0 on success and -255 otherwise,
' and each caller stops at the first failure.
Option Explicit On

''' <summary>
''' Module-level fields below are shared by every procedure here, so they keep values from the last
''' slip or run until the next reset; the code is not meant to run two imports at once.
''' </summary>
Module MDL_F34_005_NYUKA
    ''' <summary>
    ''' Written into g_logSyori as the process name for every failure entry logged by
    ''' ProcNyukaKenpin.
    ''' </summary>
    Private Const MC_SYORI_TITLE As String = "入荷"
    ''' <summary>
    ''' Item name given to the tax line that MakeSirData_Chosei appends for slip-level external tax.
    ''' </summary>
    Private Const C_SIR_DENPYOUZEI_HINMEI As String = "消費税"
    '==================================================
    ' 付加項目から読み込んだデータ
    '==================================================
    '一時DBH04_NYUKA検品データ 
    Private m_dtH04_NyuKenpin As DataTable 'H04_NYUKA検品データ 
    ''' <summary>
    ''' Filled by ReadMainDB_Unyo with every C15_UNYO row, then filtered with DataTable.Select at
    ''' each slip break in UpdateMainDBProc.
    ''' </summary>
    Private m_dtUnyo As DataTable '運用設定マスタ


    '税行情報
    Private m_TaxLine As typTaxLine
    '[仕入伝票Hd]/[仕入伝票Bd]データ
    Private m_BdTotal As typBdTotal
    'Bdを税率ごとに集計した情報
    Private m_TotalByZeirit() As typTotalByZeirit

    ' 仕訳データ関連の構造体
    Public Structure typTaxLine                             '税行情報
        ''' <summary>
        ''' Filled per slip by MakeSirData_Chosei through AutoCalcDenpyoZei. MeiSeq is only ever
        ''' reset to zero in this module.
        ''' </summary>
        Dim MeiSeq As Integer                               　　　　　　'明細SEQ
        ''' <summary>
        ''' Slip-level tax minus the sum of the line taxes. MakeSirData_Chosei adds it to the first
        ''' taxed line so that line taxes total the slip-level figure.
        ''' </summary>
        Dim LineZei As Decimal                              　　　　　　'税額（課税拡張時のみ参照する）
        ''' <summary>
        ''' Sum over tax-rate groups of the tax computed on each group total; it becomes IKKATUZEI
        ''' on the adjusted or appended tax line.
        ''' </summary>
        Dim IkkatuZei As Decimal                            　　　　　　'一括税額
        ''' <summary>
        ''' Zeroes every field so the structure can be reused for the next slip.
        ''' </summary>
        Sub Initialize()
            MeiSeq = 0
            LineZei = 0
            IkkatuZei = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Rebuilt by MakeSirData_Chosei for each slip from its Bd lines; Calc_Kaik_Miha_Ikkatuzei
    ''' reads it afterwards to split the slip-level tax, so it must be filled before that call.
    ''' </summary>
    Public Structure typBdTotal                             '[仕入伝票Bd]データ集計用
        Dim LineCnt As Integer                              　　　　　　'件数
        Dim KIN As Decimal                                  　　　　　　'金額
        Dim ZEIOFF As Decimal                               　　　　　　'税抜金額
        Dim ZEI As Decimal                                  　　　　　　'伝票内の入力された税額
        Dim IKKATUZEI As Decimal                            　　　　　　'Hd.一括税額
        ''' <summary>
        ''' The Kake_ fields collect lines whose DENKU_CD is 110 to 113 and the Syokeihi_ fields
        ''' collect DENKU_CD 114; the "_Kazei" counts include only lines with a nonzero ZEIRIT.
        ''' </summary>
        Dim Kake_LineCnt As Integer                         　　　　　　'買掛金科目(110～113)の件数
        Dim Kake_LineCnt_Kazei As Integer                   　　　　　　'　　　　　〃　　　　のうち課税分の件数
        Dim Kake_KIN As Decimal                             　　　　　　'　　　　　〃　　　　の金額
        Dim Kake_ZEIOFF As Decimal                          　　　　　　'　　　　　〃　　　　の税抜金額
        Dim Kake_ZEI As Decimal                             　　　　　　'　　　　　〃　　　　の内消費税額
        Dim Syokeihi_LineCnt As Integer                     　　　　　　'消費品科目(114)の件数
        Dim Syokeihi_LineCnt_Kazei As Integer               　　　　　　'　　　　　〃　　　　のうち課税分の件数
        Dim Syokeihi_KIN As Decimal                         　　　　　　'　　　　　〃　　　　の金額
        Dim Syokeihi_ZEIOFF As Decimal                      　　　　　　'　　　　　〃　　　　の税抜金額
        Dim Syokeihi_ZEI As Decimal                         　　　　　　'　　　　　〃　　　　の内消費税額
        ''' <summary>
        ''' Zeroes every total so figures from the previous slip do not leak into the next one.
        ''' </summary>
        Sub Initialize()
            LineCnt = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
            Kake_LineCnt = 0
            Kake_LineCnt_Kazei = 0
            Kake_KIN = 0
            Kake_ZEIOFF = 0
            Kake_ZEI = 0
            Syokeihi_LineCnt = 0
            Syokeihi_LineCnt_Kazei = 0
            Syokeihi_KIN = 0
            Syokeihi_ZEIOFF = 0
            Syokeihi_ZEI = 0
        End Sub
    End Structure
    ''' <summary>
    ''' One element per distinct tax rate on the slip. MakeSirData_Chosei seeds element 0 at rate 0
    ''' and AddToTotalByZeirit appends the others.
    ''' </summary>
    Public Structure typTotalByZeirit                       'Bdを税率ごとに集計した情報
        Dim ZEIRIT As Decimal                                '税率
        Dim KIN As Decimal                                   '金額
        Dim ZEIOFF As Decimal                                '税抜金額
        Dim ZEI As Decimal                                   '内消費税額
        ''' <summary>
        ''' Zeroes the rate and totals; AddToTotalByZeirit sets ZEIRIT right after calling it for a
        ''' new rate.
        ''' </summary>
        Sub Initialize()
            ZEIRIT = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
        End Sub
    End Structure

    ''' <summary>
    ''' 検品処理
    ''' </summary>
    Public Sub ProcNyukaKenpin()

        'エラーメッセージ
        Dim ErrMsg As String = ""
        'データセット
        Dim ds As DataSet = Nothing
        'BeginTrans済フラグ
        Dim blnBeginTrans As Boolean = False
        ' Runs the whole import inside one temporary-database transaction. Each step signals
        ' failure by a negative return and a message, and Exit Try jumps to Finally with
        ' blnBeginTrans still True, so the temporary work is rolled back. UpdateMainDBProc opens
        ' and commits its own main-database transaction before UpdateTempDBProc runs, so a later
        ' rollback here reaches only the temporary database.
        Try
            '検品データを一時DBから取得
            m_dtH04_NyuKenpin = Nothing

            '一時DB･本DBトランザクション用
            'トランザクションで使用する入力処理日を取得
            Dim mntYmd As String = gcnnMain.GetSvrTime(False)

            'BeginTrans
            If m_cnnTempDB.BeginTrans() <> 0 Then
                ' Exit Try skips the rest of the run; blnBeginTrans is still False, so Finally
                ' does not roll back a transaction that never started.
                ErrMsg = "トランザクションの開始に失敗しました。(一時DB）"
                Exit Try
            End If
            ' Set only after BeginTrans succeeded; from here every failure path relies on Finally
            ' to roll back.
            blnBeginTrans = True

            '一時DB検品データの読込
            ds = New DataSet
            ' Fills ds and m_dtH04_NyuKenpin and validates the required columns; one bad row stops
            ' the whole run before anything is written.
            If ReadTempDB_H04_NYUKA(ds, ErrMsg) < 0 Then
                Exit Try
            End If

            'データが無ければ次へ
            If ds.Tables(0).Rows.Count <> 0 Then
                '本DBの更新
                '仕入伝票作成
                If UpdateMainDBProc(mntYmd, ErrMsg) < 0 Then
                    ' UpdateMainDBProc rolls back its own main-database work when it fails, and
                    ' this exit then rolls back the temporary database in Finally.
                    Exit Try
                End If
            End If

            '一時DBの更新
            'H04検品データ削除、D21発注データ更新
            If UpdateTempDBProc(ErrMsg) < 0 Then
                ' Runs even when no H04 rows were read, so every successful run deletes H04 for
                ' the company and rebuilds D21 from the main database.
                Exit Try
            End If

            '一時DBトランザクション終了
            'コミット
            m_cnnTempDB.Commit()
            '----------------
            blnBeginTrans = False

        Catch ex As Exception
            ' StackTrace(0).GetFrame(0) is the frame of the method that builds it, so the message
            ' names this method and its module rather than the method that threw; the same pattern
            ' recurs in each Catch below.
            Dim stFrame As New StackTrace(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                     stFrame.GetFrame(0).GetMethod.Name
        Finally
            ' Still True only when Commit was not reached, whether through Exit Try or an
            ' exception.
            If blnBeginTrans Then
                m_cnnTempDB.RollBack()
                blnBeginTrans = False
            End If
            ' Only failures are logged. The three lists get one item each here, so the same index
            ' in g_logSyori, g_logTime and g_logMsg describes one failure.
            If ErrMsg <> "" Then
                '実行ログ書込（エラーの時のみ）
                g_logSyori.Add(MC_SYORI_TITLE)
                ' InvariantInfo keeps the timestamp layout independent of the machine's regional
                ' settings.
                g_logTime.Add(Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                g_logMsg.Add(ErrMsg)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 一時DB(H04_NYUKA)読込処理
    ''' </summary>
    ''' <param name="PO_ds">（OUT)データセット</param>
    ''' <param name="PO_ErrMsg">（OUT)エラーメッセージ</param>
    ''' <returns>0=正常終了、0以外=エラー</returns>
    Private Function ReadTempDB_H04_NYUKA(ByRef PO_ds As DataSet, _
                                          ByRef PO_ErrMsg As String) As Integer

        '戻り値
        ReadTempDB_H04_NYUKA = -255
        'SQL格納変数
        Dim strSQL As New System.Text.StringBuilder
        ' Returns -255 unless it reaches the end. Reads every H04 row of the current company
        ' together with its D21 order header, writes the count and the rows to the run log, then
        ' checks required columns. On success m_dtH04_NyuKenpin holds the rows that
        ' UpdateMainDBProc turns into slips.
        Try
            PO_ErrMsg = ""

            'SQL作成
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H04.AUTO_NO, ")
            strSQL.AppendLine(" H04.KAISYA_CD, ")
            strSQL.AppendLine(" H04.SOUKO_CD, ")
            strSQL.AppendLine(" H04.HDATA_NO, ")
            ' A row with HDATA_NO 0 keeps its own supplier code; a row tied to an order takes the
            ' supplier from the D21 header. If no D21 row matches a nonzero HDATA_NO, the LEFT
            ' JOIN yields NULL here, and CStr on it in the checks below throws, which the Catch
            ' turns into the error text.
            strSQL.AppendLine(" (CASE WHEN H04.HDATA_NO = 0 THEN H04.SIRSK_CD ELSE D21.SIRSK_CD END) AS SIRSK_CD, ")
            strSQL.AppendLine(" H04.KENPIN_YMD, ")
            strSQL.AppendLine(" H04.HIN_CD, ")
            strSQL.AppendLine(" H04.KENPIN_SUR, ")
            strSQL.AppendLine(" H04.TRK_YMD, ")
            strSQL.AppendLine(" H04.INPMAN ")
            '発注番号
            strSQL.AppendLine(" , IsNull(D21.HTU_NO, '') AS HTU_NO ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" H04_NYUKA AS H04 ")
            '発注データ（HD)
            strSQL.AppendLine(" LEFT JOIN D21_HTU_HD  AS D21 ON ")
            strSQL.AppendLine("  D21.HDATA_NO = H04.HDATA_NO AND  ")
            strSQL.AppendLine("  D21.KAISYA_CD = H04.KAISYA_CD ")
            strSQL.AppendLine("WHERE ")
            ' Quotes in the company code are doubled so the value stays inside the SQL string
            ' literal.
            strSQL.AppendLine(" H04.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            strSQL.AppendLine("ORDER BY ")
            ' UpdateMainDBProc compares each row only with the row before it, so this order
            ' decides which rows end up on the same slip.
            strSQL.AppendLine(" H04.KAISYA_CD, H04.SIRSK_CD, H04.KENPIN_YMD, H04.HDATA_NO, H04.HIN_CD, H04.SOUKO_CD  ")

            'SELECT実行
            If m_cnnTempDB.ExecuteAdapter(strSQL.ToString, PO_ds, "nyuKenpin") < 0 Then
                PO_ErrMsg = "一時DBのハンディ入荷データの読み込みに失敗しました。"
                Exit Try
            End If

            'テーブルに集約
            m_dtH04_NyuKenpin = PO_ds.Tables("nyuKenpin")


            '実行ログ書込
            '----------------
            Dim dtShow As DataTable = Nothing
            ' dtShow is Nothing, so this call carries only the count text; the next call passes
            ' the rows themselves with an empty caption.
            WriteJikkoLog(dtShow, "ハンディ入荷データ【 H04_NYUKA 】取得　" & CStr(m_dtH04_NyuKenpin.Rows.Count) & "件　")

            WriteJikkoLog(m_dtH04_NyuKenpin, "")
            '----------------

            'データエラーチェック
            For i As Integer = m_dtH04_NyuKenpin.Rows.Count - 1 To 0 Step -1
                Dim dr = m_dtH04_NyuKenpin.Rows(i)
                ' Built before the checks so each error message can identify the row by its
                ' number, supplier, item and inspector.
                Dim msg As String = "自動No[" & CStr(dr("AUTO_NO")) & "]、仕入先ｺｰﾄﾞ[" & CStr(dr("SIRSK_CD")) & "]、商品ｺｰﾄﾞ[" & CStr(dr("HIN_CD")) & "]、検品担当者ｺｰﾄﾞ[" & CStr(dr("INPMAN")) & "]"
                If CStr(dr("KAISYA_CD")).Trim = "" Then
                    PO_ErrMsg = "ハンディ入荷データに会社ｺｰﾄﾞが設定されていないレコードがあります。" & vbCrLf & msg
                    Exit Try
                End If
                ' A row passes when it has a supplier code or an order number; only a row with
                ' neither is rejected.
                If CStr(dr("SIRSK_CD")).Trim = "" AndAlso
                           CStr(dr("HDATA_NO")).Trim = "" Then
                    PO_ErrMsg = "ハンディ入荷データに仕入先ｺｰﾄﾞも発注ﾃﾞｰﾀNoも設定されていないレコードがあります" & vbCrLf & msg
                    Exit Try
                End If
                ' The inspection date becomes the slip date and is one of the slip break keys, so
                ' it cannot be blank.
                If CStr(dr("KENPIN_YMD")).Trim = "" Then
                    PO_ErrMsg = "ハンディ入荷データに今回入荷日が設定されていないレコードがあります" & vbCrLf & msg
                    Exit Try
                End If
                ' The item code is needed by MakeSirBd both to match an order line and to read the
                ' item master.
                If CStr(dr("HIN_CD")).Trim = "" Then
                    PO_ErrMsg = "ハンディ入荷データに商品ｺｰﾄﾞが設定されていないレコードがあります" & vbCrLf & msg
                    Exit Try
                End If
            Next

            '終了処理
            ReadTempDB_H04_NYUKA = 0

        Catch ex As Exception
            Dim stFrame As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 本DB更新処理
    ''' </summary>
    ''' <param name="PI_mntYmd">（IN)入力処理年月日</param>
    ''' <returns>0=正常終了、0以外=エラー</returns>
    Private Function UpdateMainDBProc(ByRef PI_mntYmd As String, _
                         ByRef PO_ErrMsg As String) As Integer

        '戻り値
        UpdateMainDBProc = -255
        'SQL格納変数
        Dim strSQL As New System.Text.StringBuilder
        'BeginTrans済フラグ
        Dim blnBeginTrans As Boolean = False

        '[仕入伝票Hd_Record]
        Dim SirDenHd_Rec As New CLS_D31_Sir.gtypSirHd() '仕入伝票Hd作成用
        '[発注伝票Hd_Record]
        Dim HtuDenHd_Rec As New CLS_D21_Htu.gtypHtuHd() '発注伝票読込バッファ
        '[仕入先取得レコード]
        Dim SirskInfo As gtypSirsk_Rec = Nothing
        '[仕入先取得用引数]
        Dim FK08ReadArg As gtypFK08SirTnkArg = Nothing

        ' Builds purchase slips by control break inside one main-database transaction. Each row
        ' whose company, order number, inspection date or supplier differs from the previous row
        ' starts a new header; every row adds one line to the current header. When a break occurs
        ' after the first row, the header built so far gets its tax adjustment and is inserted,
        ' and the last header is closed after the loop. Finally rolls back all slips of the run if
        ' any step fails.
        Try

            PO_ErrMsg = ""

            ' Nothing only if no read has set it; success is returned without opening the main
            ' transaction.
            If m_dtH04_NyuKenpin Is Nothing Then
                UpdateMainDBProc = 0
                Exit Try
            End If

            '本DBトランザクション開始
            '---------------
            If gcnnMain.BeginTrans() <> 0 Then
                ' blnBeginTrans stays False, so Finally does not try to roll back.
                PO_ErrMsg = "トランザクションの開始に失敗しました。(本データ）"
                Exit Try
            End If
            '-------------- 
            blnBeginTrans = True

            'データセット
            '[運用設定レコード]
            m_dtUnyo = Nothing

            '運用設定の読込
            If ReadMainDB_Unyo(PO_ErrMsg) < 0 Then
                ' Loaded before the row loop because every slip break queries m_dtUnyo.
                Exit Try
            End If

            '検品日のチェック
            If ErrCheck(m_dtH04_NyuKenpin, PO_ErrMsg) < 0 Then
                ' Every row's date is checked before any slip is built, so one out-of-range date
                ' stops the whole batch.
                Exit Try
            End If

            ' Example: rows A and B share supplier, date and order, and row C has a later date. A
            ' starts slip 1, B joins it, and C's break inserts slip 1 (A, B) and starts slip 2.
            ' Slip 2 is inserted after the loop.
            For sirRecIdx As Integer = 0 To m_dtH04_NyuKenpin.Rows.Count - 1

                '編集対象レコード
                Dim dr As DataRow = m_dtH04_NyuKenpin.Rows(sirRecIdx)

                'ブレイク時に比較するための1つ覚えレコード
                '(1レコード前の入荷検品データ)
                Dim preDr As DataRow = Nothing
                ' Stays Nothing for the first row, which the break test below treats as a break.
                If sirRecIdx <> 0 Then
                    '1レコード目ではない場合は前レコードを格納
                    preDr = m_dtH04_NyuKenpin.Rows(sirRecIdx - 1)
                End If

                '仕入伝票Hdを生成する ブレイク判定

                'ブレイク時に仕入伝票を作成する。
                'ブレイクキー：会社コード、発注データno、検品日、仕入先コード
                '［注］実行中に会社コードは変わらないが（Ｆ３４対象データ選択時のチェックなど参照）、
                '　　　　　１レコード目だとpreDrがNothingになるため比較不可能なのでブレイクキーの一つとして入れている。
                'また、preDrがnothingのときpreDrにアクセスするとnullpointer exceptionになる

                Dim isBreak As Boolean = False
                ' The first row always breaks and so always gets a supplier lookup and a header
                ' before MakeSirBd needs them.
                If preDr Is Nothing Then
                    isBreak = True
                ElseIf CStr(preDr("KAISYA_CD")) <> CStr(dr("KAISYA_CD")) Then
                    isBreak = True
                    '会社コード
                    gstrKaiCd = CStr(preDr("KAISYA_CD")).Trim
                ElseIf CInt(preDr("HDATA_NO")) <> CInt(dr("HDATA_NO")) Then
                    isBreak = True
                ElseIf CStr(preDr("KENPIN_YMD")).Trim <> CStr(dr("KENPIN_YMD")).Trim Then
                    isBreak = True
                ElseIf CStr(preDr("SIRSK_CD")).Trim <> CStr(dr("SIRSK_CD")).Trim Then
                    isBreak = True
                End If

                If sirRecIdx <> 0 Then
                    ' A break on a later row closes the previous slip. SirskInfo and SirDenHd_Rec
                    ' still belong to that slip here, because they are replaced only further down.
                    If isBreak Then

                        'データセット
                        '[仕入先取得レコード]
                        '[仕入伝票Bd調整用レコード]
                        If MakeSirData_Chosei(SirskInfo, SirDenHd_Rec, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If

                        '仕入伝票作成[追加,削除]
                        If g_clsSir.InsertOneDenpyo(SirDenHd_Rec, PI_mntYmd, False, PO_ErrMsg, "", True) < 0 Then
                            Exit Try
                        End If
                    End If
                End If


                'ブレイク時情報読込
                If isBreak Then

                    '---------------------------------------------
                    '●仕入先情報
                    '---------------------------------------------
                    '運用設定の取得 単価設定区分
                    Dim SirTankaKbnRows() As DataRow
                    ' Each setting is looked up at every break with empty PG_ID and TAN_CD. Only
                    ' the first matching row is used, and when nothing matches the global keeps
                    ' its earlier value.
                    Dim unySIRHINTANKA_KBN As String = "SIRHIN_TANKA_KBN"
                    SirTankaKbnRows = m_dtUnyo.Select("KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND " &
                                                          "UNYO_KEY = '" & unySIRHINTANKA_KBN & "' AND " &
                                                          "PG_ID = '' AND " &
                                                          "TAN_CD = '' ")
                    If SirTankaKbnRows.Length > 0 Then
                        gunySIRHIN_TANKA_KBN = CType(SirTankaKbnRows(0)("UNYO_VAL"), FKDef.genmSirhinTankaKbn)
                    End If
                    '運用設定の取得 仕入伝票内税最終行理由区分
                    Dim TaxLastRows() As DataRow
                    Dim unyTAX_LAST_LINE_NO As String = "TAX_LAST_LINE_NO"
                    TaxLastRows = m_dtUnyo.Select("KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND " &
                                                          "UNYO_KEY = '" & unyTAX_LAST_LINE_NO & "' AND " &
                                                          "PG_ID = '' AND " &
                                                          "TAN_CD = '' ")
                    If TaxLastRows.Length > 0 Then
                        ' Later used by MakeSirData_Chosei as the LINE_NO of the appended tax
                        ' line.
                        gunyTAX_LAST_LINE_NO = CInt(TaxLastRows(0)("UNYO_VAL"))
                    End If
                    '運用設定の取得 ZEI_CD
                    Dim ZeiCdRows() As DataRow
                    Dim unyZEI_CD As String = "ZEI_CD"
                    ZeiCdRows = m_dtUnyo.Select("KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND " &
                                                          "UNYO_KEY = '" & unyZEI_CD & "' AND " &
                                                          "PG_ID = '' AND " &
                                                          "TAN_CD = '' ")
                    If ZeiCdRows.Length > 0 Then
                        ' Later used by MakeSirData_Chosei as the item code of the appended tax
                        ' line.
                        gunyZEI_CD = CStr(ZeiCdRows(0)("UNYO_VAL"))
                    End If

                    '仕入先Ｍの取得
                    If FK02.FK02_Search_Sirsk(CStr(dr("SIRSK_CD")).Trim, False, FK02Siyokbn.SiyoOn, "") <> 0 Then
                        PO_ErrMsg = "仕入先情報の取得に失敗しました（仕入先ｺｰﾄﾞ＝" & CStr(dr("SIRSK_CD")).Trim & ")"
                        Exit Try
                    End If
                    SirskInfo = gusrFK02_Sirsk

                    '仕入先が支払い締切を実施している場合は算出した仕入日は不可
                    If SirskInfo.SHA_SIM_YMD.Trim <> "" Then
                        If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Nasi Then
                            If CStr(dr("KENPIN_YMD")).Trim < SirskInfo.SHA_SIM_YMD.Trim Then
                                PO_ErrMsg = "仕入先（仕入先ｺｰﾄﾞ＝" & CStr(dr("SIRSK_CD")).Trim & "）は" &
                                            Com06_DayFmt(SirskInfo.SHA_SIM_YMD) & "で支払締切済みのため、" &
                                            Com06_DayFmt(CStr(dr("KENPIN_YMD"))) & "で仕入伝票を登録できません"
                                Exit Try
                            End If
                        End If
                    End If

                    '---------------------------------------------
                    '●発注データ
                    '---------------------------------------------
                    'データクリア
                    HtuDenHd_Rec.Initialize()
                    ' The order is read only for nonzero HDATA_NO; otherwise HtuDenHd_Rec keeps
                    ' its cleared state, and MakeSirHd branches on its HDATA_NO.
                    If CInt(dr("HDATA_NO")) <> 0 Then
                        ' The message from GetOneDenpyo is replaced with one that names the order
                        ' number.
                        If g_clsHtu.GetOneDenpyo(CInt(dr("HDATA_NO")), HtuDenHd_Rec, PO_ErrMsg, False) <> 0 Then
                            PO_ErrMsg = "発注伝票の取得に失敗しました（発注データNo＝" & CStr(dr("HDATA_NO")).Trim & ")"
                            Exit Try
                        End If
                    End If

                    '単価取得引数取得
                    '仕入先マスタ可変パラメータ
                    FK08ReadArg.SIRSK_CD = SirskInfo.SIRSK_CD                       '仕入先コード
                    FK08ReadArg.TKA_SYURUI = SirskInfo.TKA_SYURUI                   '単価種類
                    FK08ReadArg.TKA_KAKE_RATE = SirskInfo.TKA_KAKE_RATE             '単価掛率
                    FK08ReadArg.TKA_SYURUI_RENT = SirskInfo.TKA_SYURUI_RENT         'レンタル単価種類
                    FK08ReadArg.TKA_KAKE_RATE_RENT = SirskInfo.TKA_KAKE_RATE_RENT   'レンタル単価掛率
                    '「仕入単価と一緒に消費税額を取得」での参照対象税種別の設定
                    If SirskInfo.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                        '伝票内消費税
                        FK08ReadArg.ZeiType = FK08ZeiType.Komi
                    Else
                        FK08ReadArg.ZeiType = FK08ZeiType.Nuki
                    End If
                    FK08ReadArg.TAX_HSU_FL = SirskInfo.TAX_HSU_FL                   '消費税端数処理
                    FK08ReadArg.KNG_HSU_FL = SirskInfo.KNG_HSU_FL                   '金額端数処理
                    ' Taken from the global that the setting lookup above may have just refreshed.
                    FK08ReadArg.SIRHIN_TANKA_KBN = gunySIRHIN_TANKA_KBN                       '仕入（商品）単価設定区分


                    '---------------------------------------------
                    '●仕入伝票Hdの作成
                    '---------------------------------------------
                    'データクリア
                    SirDenHd_Rec = New CLS_D31_Sir.gtypSirHd
                    '仕入伝票Hd編集
                    If MakeSirHd(dr, SirskInfo, HtuDenHd_Rec, PI_mntYmd, SirDenHd_Rec, PO_ErrMsg) < 0 Then
                        Exit Try 'エラーあり
                    End If
                End If

                '仕入伝票bdの作成
                If MakeSirBd(dr, SirskInfo, HtuDenHd_Rec, FK08ReadArg, SirDenHd_Rec, PO_ErrMsg) < 0 Then
                    Exit Try
                End If

            Next

            'データセット
            '[仕入先取得レコード]
            '[仕入伝票Bd調整用レコード]
            If MakeSirData_Chosei(SirskInfo, SirDenHd_Rec, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            '仕入伝票作成 [追加,削除]
            If g_clsSir.InsertOneDenpyo(SirDenHd_Rec, PI_mntYmd, False, PO_ErrMsg, "", True) < 0 Then
                Exit Try
            End If

            '本DBをコミット
            '---------------
            gcnnMain.Commit()
            '-------------- 
            blnBeginTrans = False

            '終了処理
            UpdateMainDBProc = 0

        Catch ex As Exception
            ' The exception text replaces PO_ErrMsg, and Finally still rolls back the main
            ' transaction.
            Dim stFrame As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.Name
        Finally
            ' True on any exit before Commit, so no slip from a failed run stays in the main
            ' database.
            If blnBeginTrans Then
                gcnnMain.RollBack()
                blnBeginTrans = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' 本DB(C15_UNYO)読込処理
    ''' </summary>
    ''' <returns>0=正常終了、0以外=エラー</returns>
    Private Function ReadMainDB_Unyo(ByRef PO_ErrMsg As String) As Integer

        '戻り値
        ReadMainDB_Unyo = -255
        'SQL格納変数
        Dim strSQL As New System.Text.StringBuilder
        ' Returns -255 unless it reaches the end. Reads every C15_UNYO row with no filter into
        ' m_dtUnyo; narrowing by company, key, program and operator happens later in
        ' DataTable.Select.
        Try
            PO_ErrMsg = ""

            'SQL作成
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" PG_ID, ")
            strSQL.AppendLine(" TAN_CD, ")
            strSQL.AppendLine(" UNYO_KEY, ")
            strSQL.AppendLine(" KEY_NM, ")
            strSQL.AppendLine(" CAPTION, ")
            strSQL.AppendLine(" UNYO_VAL, ")
            strSQL.AppendLine(" HENKO_OK, ")
            strSQL.AppendLine(" HYOJI_OK, ")
            strSQL.AppendLine(" BIKOU_1, ")
            strSQL.AppendLine(" BIKOU_2, ")
            strSQL.AppendLine(" BIKOU_3, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" INPMAN, ")
            strSQL.AppendLine(" CNTER ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" C15_UNYO ")

            'データセット
            Dim ds As DataSet = New DataSet

            'SELECT実行
            If gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "") < 0 Then
                PO_ErrMsg = "一時から運用設定マスタの読み込みに失敗しました。"
                Exit Try
            End If

            'テーブルに集約
            m_dtUnyo = ds.Tables(0)

            '終了処理
            ReadMainDB_Unyo = 0

        Catch ex As Exception
            Dim stFrame As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Checks each inspection date against the global entry window gunyINP_MIN_YMD to
    ''' gunyINP_MAX_YMD, where a blank bound means no limit. Dates are compared as strings, so this
    ''' holds only when they share one fixed-width format. The first row outside the window sets the
    ''' message and leaves -255.
    ''' </summary>
    Private Function ErrCheck(ByRef PI_kenpinTable As DataTable, _
                              ByRef PO_ErrMsg As String) As Integer

        ErrCheck = -255

        Try
            PO_ErrMsg = ""

            '検品データの数だけループ
            For i As Integer = 0 To PI_kenpinTable.Rows.Count - 1

                '検品データのレコード
                Dim dr As DataRow = PI_kenpinTable.Rows(i)

                '入力可能年月日自数値
                If Trim(gunyINP_MIN_YMD) <> "" Then
                    ' A lower bound that sorts after the inspection date means the date falls
                    ' before the window.
                    If gunyINP_MIN_YMD > CStr(dr("KENPIN_YMD")).Trim Then
                        PO_ErrMsg = "検品日が入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、入荷（仕入伝票）の登録はできません"
                        Exit Try
                    End If
                End If

                '入力可能年月日至数値
                If Trim(gunyINP_MAX_YMD) <> "" Then
                    ' An inspection date that sorts after the upper bound falls beyond the window.
                    If CStr(dr("KENPIN_YMD")).Trim > gunyINP_MAX_YMD Then
                        PO_ErrMsg = "検品日が入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、入荷（仕入伝票）の登録はできません"
                        Exit Try
                    End If
                End If


            Next '検品データの数だけループ

            'すべてのチェックでエラーじゃなかった場合
            ErrCheck = 0

        Catch ex As Exception
            Dim stFrame As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Builds the slip header for a new group. Dates and closing data come from the row's
    ''' inspection date and the supplier; the remaining fields come from the order header when its
    ''' HDATA_NO is nonzero and from supplier defaults otherwise. Any failed lookup leaves -255 and
    ''' a message, and UpdateMainDBProc then stops the run.
    ''' </summary>
    Private Function MakeSirHd(ByRef PI_dr As DataRow, _
                               ByRef PI_sirskInfo As gtypSirsk_Rec, _
                               ByRef PI_htuHd As CLS_D21_Htu.gtypHtuHd, _
                               ByRef PI_mntYmd As String, _
                               ByRef PO_SirHd As CLS_D31_Sir.gtypSirHd, _
                               ByRef PO_ErrMsg As String) As Integer

        MakeSirHd = -255

        Try
            PO_ErrMsg = ""

            '仕入先営業担当者の取得
            Dim wJnt As Integer
            ' The supplier's sales rep must be found even when the order branch is taken; its
            ' department and office codes are used only in the no-order branch.
            wJnt = FK02_Search_Tanto(PI_sirskInfo.EIG_TNT_CD, False, FK02Siyokbn.SiyoOn, "", "")
            If wJnt <> 0 Then
                PO_ErrMsg = "仕入先営業担当者の担当者情報の取得に失敗しました（担当者ｺｰﾄﾞ＝" & PI_sirskInfo.EIG_TNT_CD & ")"
                Exit Try
            End If
            Dim Tanto As gtypTanto_Rec = gusrFK02_Tanto

            'データクリア
            PO_SirHd.Initialize()

            '固有情報

            PO_SirHd.DATA_NO = 0                                                                    'データＮｏ
            PO_SirHd.DEN_NO = 0                                                                     '伝票No
            PO_SirHd.KAISYA_CD = gstrKaiCd                                                          '会社コード
            '仕入伝票日付(検品日)

            PO_SirHd.DEN_YMD = CStr(PI_dr("KENPIN_YMD")).Trim

            '決算期
            wJnt = FK01_CalcKessanYmd(PO_SirHd.DEN_YMD, PO_SirHd.SETL_YMD)
            If wJnt <> 0 Then
                ' Only -100 gets a specific message; other nonzero results exit with the message
                ' as left above.
                If wJnt = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & _
                                "仕入日に入力することはできません。"
                End If
                Exit Try
            End If
            '月末集計日  
            FK01_CalcMonSimYmd(PO_SirHd.DEN_YMD, PO_SirHd.MON_SIMYMD)
            PO_SirHd.SIHSK_CD = PI_sirskInfo.SIHSK_CD                                               '支払先コード
            PO_SirHd.SIRSK_CD = CStr(PI_dr("SIRSK_CD")).Trim                                        '仕入先コード
            '締日 入力された検品日と仕入先情報を元に算出する
            wJnt = FK01_CalcSimeYmd(PO_SirHd.DEN_YMD, PI_sirskInfo.SIME_TYPE, {"", CStr(PI_sirskInfo.SIME_YMD1).PadLeft(2, "0"c), "", ""}, {"", ""}, PO_SirHd.SIME_YMD)

            ' Only a negative result counts as failure here, unlike the other lookups, which
            ' reject any nonzero result.
            If wJnt < 0 Then
                PO_ErrMsg = "仕入先情報から締日の算出に失敗しました（仕入先ｺｰﾄﾞ＝" & PI_sirskInfo.SIRSK_CD & "、仕入日＝" & PO_SirHd.SIME_YMD & ")"
                Exit Try
            End If
            '締日を99日に変換
            PO_SirHd.SIME_YMD = Com06_DDto99(PO_SirHd.SIME_YMD)
            PO_SirHd.KEIJO_FL = genmKeijoFl.Mi
            PO_SirHd.M42_TAN_CD = PI_sirskInfo.EIG_TNT_CD.Trim                                      'M42_TAN_CD
            '端数処理区分(金額計算用)
            PO_SirHd.KNG_HSU_FL = PI_sirskInfo.KNG_HSU_FL                                           '金額_端数処理区分
            PO_SirHd.TAX_HSU_FL = PI_sirskInfo.TAX_HSU_FL                                           '消費税_端数処理区分
            PO_SirHd.DEN_FL = 0                                                                     '伝票フラグ
            PO_SirHd.INPMAN = CStr(PI_dr("INPMAN")).Trim                                            '入力者コード
            PO_SirHd.TENSO_FL = genmTensoFl.Mi                                                      '転送フラグ
            PO_SirHd.SIH_FL = 0                                                                     '仕入フラグ
            PO_SirHd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add                                        '更新指示（追加、更新、削除）

            ' Zero means no order was read for this group, so header fields fall back to the
            ' supplier master, the sales rep and fixed defaults.
            If PI_htuHd.HDATA_NO = 0 Then
                '新規作成

                '発注データに情報がない場合は仕入先マスタ及びユーザー情報に元づいてセットする
                PO_SirHd.SIYO_NITTEI = ""           '使用日程
                ' Without an order, both start and delivery dates take the slip date.
                PO_SirHd.START_YMD = PO_SirHd.DEN_YMD  '開始日
                PO_SirHd.HAIT_YMD = PO_SirHd.DEN_YMD  '配達日
                PO_SirHd.HAIT_TIME = ""             '配達時間
                PO_SirHd.HAIT_KBN = "2000"          '配達区分
                PO_SirHd.HAIT_JOKEN = ""            '配達条件
                PO_SirHd.END_YMD = ""               '終了日
                PO_SirHd.HENK_TIME = ""             '返却時間
                PO_SirHd.HENK_KBN = "2000"          '返却区分
                PO_SirHd.HENK_JOKEN = ""            '返却条件
                PO_SirHd.KIKAN = ""                 '期間
                PO_SirHd.TIKU_CD = ""               '地区コード

                '仕入先マスタより
                PO_SirHd.GOTANTOU = ""              '御担当
                PO_SirHd.GENKAKE_FL = PI_sirskInfo.GENKAKE_FL       '現金掛区分
                PO_SirHd.TAX_PROC_FL = PI_sirskInfo.TAX_PROC_FL     '伝票作成時設定の消費税処理フラグ

                '発注ヘッダーより
                PO_SirHd.JDATA_NO = 0               '受注データＮｏ
                PO_SirHd.JYU_NO = ""
                ' Taken from the row, which for this branch normally has no order, together with
                ' the order number from the read query.
                PO_SirHd.HDATA_NO = CInt(PI_dr("HDATA_NO"))   '発注データＮｏ
                PO_SirHd.HTU_NO = CStr(PI_dr("HTU_NO"))      '発注Ｎｏ
                PO_SirHd.TAN_CD = PI_sirskInfo.EIG_TNT_CD              '担当者コード

                '仕入先営業担当者より
                PO_SirHd.BUKA_CD = Tanto.BUKA_CD        '部課コード
                PO_SirHd.JIGYOU_CD = Tanto.JIGYOU_CD     '事業所コード
                '
                PO_SirHd.KENMEI = ""                '件名
                PO_SirHd.CHOKUSO_CD = ""            '直送先コード
                PO_SirHd.CHOKUSO_NM1 = ""           '直送先名1
                PO_SirHd.CHOKUSO_NM2 = ""           '直送先名2
                PO_SirHd.POST_NO = ""               '郵便Ｎｏ
                PO_SirHd.ADR1 = ""                  '住所１
                PO_SirHd.ADR2 = ""                  '住所２
                PO_SirHd.TELNO = ""                 '電話番号
                PO_SirHd.TEKI_CD = ""               '摘要コード
                PO_SirHd.TEKI_NM1 = ""              '摘要名１
                PO_SirHd.TEKI_NM2 = ""              '摘要名2
                PO_SirHd.MEMO = ""                  'メモ
                PO_SirHd.TORIHIKI_HOU = ""          '取引法

                '仕入先マスタの地区コードで地区マスタからM27_TAN_CDを引き当てる
                If PI_sirskInfo.TIKU_CD.Trim <> "" Then
                    wJnt = FK02.FK02_Search_Tiku(PI_sirskInfo.TIKU_CD, False)
                    If wJnt <> 0 Then
                        PO_ErrMsg = "仕入先Mの地区情報取得に失敗しました（地区ｺｰﾄﾞ＝" & PI_sirskInfo.TIKU_CD & ")"
                        Exit Try
                    End If
                    PO_SirHd.M27_TAN_CD = FK02.gusrFK02_Tiku.TAN_CD.Trim
                End If
            Else
                '発注データより複写

                PO_SirHd.SIYO_NITTEI = PI_htuHd.SIYO_NITTEI         '使用日程
                ' In this branch every descriptive and link field is copied as-is from the order
                ' header, including its area code.
                PO_SirHd.START_YMD = PI_htuHd.START_YMD             '開始日
                PO_SirHd.HAIT_YMD = PI_htuHd.HAIT_YMD               '配達日
                PO_SirHd.HAIT_TIME = PI_htuHd.HAIT_TIME             '配達時間
                PO_SirHd.HAIT_KBN = PI_htuHd.HAIT_KBN               '配達区分
                PO_SirHd.HAIT_JOKEN = PI_htuHd.HAIT_JOKEN           '配達条件
                PO_SirHd.END_YMD = PI_htuHd.END_YMD                 '終了日
                PO_SirHd.HENK_TIME = PI_htuHd.HENK_TIME             '返却時間
                PO_SirHd.HENK_KBN = PI_htuHd.HENK_KBN               '返却区分
                PO_SirHd.HENK_JOKEN = PI_htuHd.HENK_JOKEN           '返却条件
                PO_SirHd.KIKAN = PI_htuHd.KIKAN                     '期間
                PO_SirHd.TIKU_CD = PI_htuHd.TIKU_CD                 '地区コード

                PO_SirHd.GOTANTOU = PI_htuHd.GOTANTOU               '御担当
                PO_SirHd.GENKAKE_FL = PI_htuHd.GENKAKE_FL           '現金掛区分
                PO_SirHd.TAX_PROC_FL = PI_htuHd.TAX_PROC_FL         '伝票作成時設定の消費税処理フラグ

                PO_SirHd.JDATA_NO = PI_htuHd.JDATA_NO               '受注データＮｏ
                PO_SirHd.JYU_NO = PI_htuHd.JYU_NO                   '受注Ｎｏ
                PO_SirHd.HDATA_NO = PI_htuHd.HDATA_NO               '発注データＮｏ
                PO_SirHd.HTU_NO = PI_htuHd.HTU_NO                   '発注Ｎｏ
                PO_SirHd.TAN_CD = PI_htuHd.TAN_CD                   '担当者コード

                PO_SirHd.BUKA_CD = PI_htuHd.BUKA_CD                 '部課コード
                PO_SirHd.JIGYOU_CD = PI_htuHd.JIGYOU_CD             '事業所コード
                '
                PO_SirHd.KENMEI = PI_htuHd.KENMEI                   '件名
                PO_SirHd.CHOKUSO_CD = PI_htuHd.CHOKUSO_CD           '直送先コード
                PO_SirHd.CHOKUSO_NM1 = PI_htuHd.CHOKUSO_NM1         '直送先名1
                PO_SirHd.CHOKUSO_NM2 = PI_htuHd.CHOKUSO_NM2         '直送先名2
                PO_SirHd.POST_NO = PI_htuHd.POST_NO                 '郵便Ｎｏ
                PO_SirHd.ADR1 = PI_htuHd.ADR1                       '住所１
                PO_SirHd.ADR2 = PI_htuHd.ADR2                       '住所２
                PO_SirHd.TELNO = PI_htuHd.TELNO                     '電話番号
                PO_SirHd.TEKI_CD = PI_htuHd.TEKI_CD                 '摘要コード
                PO_SirHd.TEKI_NM1 = PI_htuHd.TEKI_NM1               '摘要名１
                PO_SirHd.TEKI_NM2 = PI_htuHd.TEKI_NM2               '摘要名2
                PO_SirHd.MEMO = PI_htuHd.MEMO                       'メモ
                PO_SirHd.TORIHIKI_HOU = PI_htuHd.TORIHIKI_HOU       '取引法

                '発注ヘッダーより
                If PO_SirHd.TIKU_CD.Trim <> "" Then
                    wJnt = FK02.FK02_Search_Tiku(PO_SirHd.TIKU_CD, False)
                    If wJnt <> 0 Then
                        PO_ErrMsg = "地区情報取得に失敗しました（地区ｺｰﾄﾞ＝" & PI_sirskInfo.TIKU_CD & ")"
                        Exit Try
                    End If
                    PO_SirHd.M27_TAN_CD = FK02.gusrFK02_Tiku.TAN_CD.Trim               '地区マスタからM27_TAN_CDを設定
                End If

            End If


            'すべてのチェックでエラーじゃなかった場合
            MakeSirHd = 0

        Catch ex As Exception
            Dim stFrame As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入伝票Bd1行分編集。
    ''' </summary>
    ''' <param name="PI_dr"></param>
    ''' <param name="PI_htuHd"></param>
    ''' <param name="PI_sirTnkArg"></param>
    ''' <param name="PO_SirHd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function MakeSirBd(ByRef PI_dr As DataRow, _
                               ByRef PI_sirskInfo As gtypSirsk_Rec, _
                               ByRef PI_htuHd As CLS_D21_Htu.gtypHtuHd, _
                               ByRef PI_sirTnkArg As FK08.gtypFK08SirTnkArg, _
                               ByRef PO_SirHd As CLS_D31_Sir.gtypSirHd, _
                               ByRef PO_ErrMsg As String) As Integer

        ' Appends one Bd line to PO_SirHd for one H04 row. It matches the row's item against open
        ' lines of the order. A match copies price, tax code and links from the order line and
        ' sets the receipt flag. No match builds the line from the item master and supplier
        ' pricing. Both paths then share warehouse, tax rate, period, amount and tax calculation.
        MakeSirBd = -255

        'クラス代入
        Dim SirDenBd As New CLS_D31_Sir.gtypSirBd()

        Try
            PO_ErrMsg = ""

            '商品マスタから商品情報を読み込む
            Dim HinInfo As New FK02.gtypHin_Rec
            Dim wJnt As Integer
            Dim hinCd As String = CStr(PI_dr("HIN_CD")).Trim
            ' The item master is read for every row. HinInfo supplies the name and tax code for
            ' unmatched lines, and ZAIKO_YOUHI for the warehouse decision on all lines.
            wJnt = FK02.FK02_Search_Hin(hinCd, False, FK02Siyokbn.SiyoOn, "", "", "", 0, -1, 0, 0)   'FK02_商品マスタ読込み
            If wJnt <> 0 Then
                PO_ErrMsg = "入荷商品の商品情報取得に失敗しました（商品ｺｰﾄﾞ＝" & hinCd & ")"
                Exit Try
            ElseIf wJnt = 0 Then
                '商品マスタ情報コピー
                HinInfo = FK02.gusrFK02_Hin
            End If

            '検品データの商品ｺｰﾄﾞと一致する発注明細行の検索
            Dim foundIndex As Integer = -1
            ' The loop does not stop at a hit, so the last matching order line wins. Example: with
            ' matches at indexes 0 and 2, foundIndex ends at 2. With no order read, Bd has no
            ' matching line and the item master path is taken.
            For htuMeiSeq As Integer = 0 To PI_htuHd.Bd.Count - 1
                '対象の伝票区分の発注明細で
                '商品ｺｰﾄﾞが一致し、全数入荷済みでない行
                If PI_htuHd.Bd(htuMeiSeq).DENKU_CD = "010" OrElse _
                         PI_htuHd.Bd(htuMeiSeq).DENKU_CD = "013" OrElse _
                         PI_htuHd.Bd(htuMeiSeq).DENKU_CD = "020" OrElse _
                         PI_htuHd.Bd(htuMeiSeq).DENKU_CD = "023" OrElse _
                         PI_htuHd.Bd(htuMeiSeq).DENKU_CD = "030" OrElse _
                         PI_htuHd.Bd(htuMeiSeq).DENKU_CD = "033" Then
                    ' An order line already marked fully received is skipped, so a second receipt
                    ' goes to a line still open.
                    If hinCd = CStr(PI_htuHd.Bd(htuMeiSeq).HIN_CD).Trim AndAlso
                                    PI_htuHd.Bd(htuMeiSeq).NYUUKA_FL <> genmNyuukaFl.All Then
                        foundIndex = htuMeiSeq
                    End If
                End If
            Next

            '仕入伝票Bdの編集
            SirDenBd.Initialize()
            ' One-based and in insertion order: the third line added gets MEI_SEQ 3, and LINE_NO
            ' is the same number.
            SirDenBd.MEI_SEQ = PO_SirHd.Bd.Count + 1      '伝票明細No
            SirDenBd.LINE_NO = SirDenBd.MEI_SEQ         'Line_No 行表示順序

            '−−−−−索引の商品コードを持つ発注データがない場合−−−−−
            If foundIndex < 0 Then

                '商品マスタから仕入伝票Bdを追加する

                '発注ヘッダーなしの仕入伝票Bdなので発注データ連関項目はブランク
                SirDenBd.HDATA_NO = 0                       '発注データＮｏ
                SirDenBd.HTU_NO = ""                        '発注Ｎｏ
                SirDenBd.HMEI_SEQ = 0                       '発注明細Ｎｏ
                SirDenBd.HLINE_NO = 0
                SirDenBd.JDATA_NO = 0
                SirDenBd.JYU_NO = ""
                SirDenBd.JMEI_SEQ = 0                       'JMEI_SEQ 
                SirDenBd.JLINE_NO = 0                       'JLINE_NO
                ' 伝票区分（仕入伝票Hdの現金掛区分より）
                Select Case PO_SirHd.GENKAKE_FL
                    Case genmGenKakeFl.Cash
                        SirDenBd.DENKU_CD = "120"           '伝票区分(現金仕入)
                    Case genmGenKakeFl.Mae
                        SirDenBd.DENKU_CD = "130"           '伝票区分(前金仕入)
                    Case Else
                        SirDenBd.DENKU_CD = "110"           '伝票区分(仕入)
                End Select
                SirDenBd.HIN_CD = hinCd                         '品番
                SirDenBd.HIN_NM1 = HinInfo.HIN_NM               '品名
                SirDenBd.KIKAKU = HinInfo.HIN_NM2               '規格
                SirDenBd.HIN_SYU_CD = "002"
                ' The supplier-side tax code from the item master decides the tax rate looked up
                ' further down.
                SirDenBd.KAZEI_CD = HinInfo.KAZEI_SIRCD         '課税率 仕入先別課税区分
                '単価の設定
                '-------------------------
                If SirDenBd.HIN_SYU_CD = "001" Then
                    FK08.GetSirTnk_Rental(PI_sirTnkArg, SirDenBd.HIN_CD, SirDenBd.TANKA)                    '単価
                Else
                    FK08.GetSirTnk_Hanbai(PI_sirTnkArg, SirDenBd.HIN_CD, SirDenBd.TANKA, genmKakerituYouhi.NotNeed)                    '単価
                End If
                '-------------------------
                SirDenBd.BIKOU = ""                 '備考
                SirDenBd.BIKOU2 = ""                '備考２

            Else
                '発注データの行から仕入伝票Bdを追加する

                'データセットに追加
                SirDenBd.HDATA_NO = PI_htuHd.HDATA_NO           '発注データＮｏ 
                SirDenBd.HTU_NO = PI_htuHd.HTU_NO               '発注Ｎｏ
                SirDenBd.HMEI_SEQ = PI_htuHd.Bd(foundIndex).HMEI_SEQ          '発注明細Ｎｏ
                SirDenBd.HLINE_NO = PI_htuHd.Bd(foundIndex).LINE_NO        '発注行Ｎｏ
                SirDenBd.JDATA_NO = PI_htuHd.Bd(foundIndex).JDATA_NO
                SirDenBd.JYU_NO = PI_htuHd.Bd(foundIndex).JYU_NO
                SirDenBd.JMEI_SEQ = PI_htuHd.Bd(foundIndex).JMEI_SEQ
                SirDenBd.JLINE_NO = PI_htuHd.Bd(foundIndex).JLINE_NO
                ' 伝票区分
                '発注データの伝票区分に対応する仕入の伝票区分をとる
                Select Case PI_htuHd.Bd(foundIndex).DENKU_CD
                    Case "013"
                        SirDenBd.DENKU_CD = "113"
                    Case "020"
                        SirDenBd.DENKU_CD = "120"
                    Case "023"
                        SirDenBd.DENKU_CD = "123"
                    Case "030"
                        SirDenBd.DENKU_CD = "130"
                    Case "033"
                        SirDenBd.DENKU_CD = "133"
                    Case Else
                        SirDenBd.DENKU_CD = "110"
                End Select

                '入荷区分 
                '発注で設定された残数以上の入荷数指定をしたら「全」
                'それより下だったら「一部」
                If CDec(PI_dr("KENPIN_SUR")) >= (PI_htuHd.Bd(foundIndex).SUR - PI_htuHd.Bd(foundIndex).NyuukaSur) Then
                    SirDenBd.NYUUKA_FL = genmNyuukaFl.All
                ElseIf CDec(PI_dr("KENPIN_SUR")) < (PI_htuHd.Bd(foundIndex).SUR - PI_htuHd.Bd(foundIndex).NyuukaSur) Then
                    SirDenBd.NYUUKA_FL = genmNyuukaFl.Itibu
                End If

                SirDenBd.HIN_CD = hinCd                         '品番
                SirDenBd.HIN_NM1 = PI_htuHd.Bd(foundIndex).HIN_NM1           '品名
                SirDenBd.KIKAKU = PI_htuHd.Bd(foundIndex).KIKAKU             '規格
                SirDenBd.HIN_SYU_CD = PI_htuHd.Bd(foundIndex).HIN_SYU_CD
                SirDenBd.KAZEI_CD = PI_htuHd.Bd(foundIndex).KAZEI_CD        '課税率
                SirDenBd.TANKA = PI_htuHd.Bd(foundIndex).TANKA            '単価
                SirDenBd.BIKOU = PI_htuHd.Bd(foundIndex).BIKOU              '備考
                SirDenBd.BIKOU2 = PI_htuHd.Bd(foundIndex).BIKOU2            '備考２
            End If

            '伝票区分にあった単価更新フラグ設定
            '-------------------------
            Dim denkuIdx As Integer
            ' The update-price flag comes from the purchase slip-type table entry found for this
            ' line's code.
            denkuIdx = FK07_GetDenkuIdx(g_DenkuSir, SirDenBd.DENKU_CD)
            SirDenBd.TANKA_UPD_FL = g_DenkuSir(denkuIdx).TANKA_UPD_FL
            ''-------------------------
            '入荷場所
            '商品マスタの在庫要否により倉庫コードを設定する
            Select Case SirDenBd.DENKU_CD
                Case "113", "123", "133", "114"

                Case Else
                    If HinInfo.ZAIKO_YOUHI = 1 Then
                        SirDenBd.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim
                    End If
            End Select

            '数量
            SirDenBd.SUR = CDec(PI_dr("KENPIN_SUR"))          '数量
            '税率
            SirDenBd.ZEIRIT = MDL_FK14.FK14_GetZeirit(g_KazeiAll, SirDenBd.KAZEI_CD, PO_SirHd.DEN_YMD)

            'Bd.期間設定
            Select Case SirDenBd.DENKU_CD
                Case "110", "120", "130"
                    ' Only plain purchase codes with item type "001" get a period. Unmatched lines
                    ' carry "002", so only lines from an order can reach this.
                    If SirDenBd.HIN_SYU_CD = "001" Then
                        SirDenBd.MEI_START_YMD = PO_SirHd.START_YMD         '開始日
                        SirDenBd.MEI_END_YMD = PO_SirHd.END_YMD             '終了日
                        If Com06.Com06_CheckYmd(SirDenBd.MEI_START_YMD) = 0 AndAlso
                               Com06.Com06_CheckYmd(SirDenBd.MEI_END_YMD) = 0 Then    '開始日・終了日ともにYMD形式であること
                            If SirDenBd.MEI_START_YMD = SirDenBd.MEI_END_YMD Then
                                SirDenBd.KIKAN = "当日"
                            ElseIf SirDenBd.MEI_START_YMD < SirDenBd.MEI_END_YMD Then
                                Dim fromDate As Date
                                fromDate = Com06_ToDate(SirDenBd.MEI_START_YMD, False)
                                Dim toDate As Date
                                toDate = Com06_ToDate(SirDenBd.MEI_END_YMD, False)
                                Dim days As Long
                                ' Example: an end date two days after the start gives DateDiff 2,
                                ' days 3 and KIKAN "2泊"; equal dates give "当日" above.
                                days = DateDiff("d", fromDate, toDate) + 1

                                ' From 9999 days on, the inclusive month count is used instead, so
                                ' 1 plus the number of month boundaries crossed.
                                If days < 9999 Then
                                    SirDenBd.KIKAN = CStr(days - 1) & "泊"
                                Else
                                    Dim months As Long
                                    months = DateDiff("m", fromDate, toDate) + 1
                                    ' No KIKAN is set when the start date is after the end date or
                                    ' either date is not valid.
                                    SirDenBd.KIKAN = CStr(months) & "ヵ月"
                                End If
                            End If
                        End If
                    End If
            End Select


            '単価・内税
            '-------------------------
            If PO_SirHd.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                SirDenBd.TANKA_ZEIOFF = SirDenBd.TANKA * 100 / (100 + SirDenBd.ZEIRIT)
                '標準税額計算単価端数処理区分の端数処理を行う
                SirDenBd.TANKA_ZEIOFF = CDec(COM07_RoundDecimal(SirDenBd.TANKA_ZEIOFF, gKetaTANKA_SYOSU_CALC, CType(PI_sirskInfo.TAX_HSU_FL, Com07.Com07_RoundKbn), False))
            Else
                ' Every other tax setting treats the entered price as already excluding tax.
                SirDenBd.TANKA_ZEIOFF = SirDenBd.TANKA
            End If

            '-------------------------
            '金額
            SirDenBd.KIN = CDec(COM07_RoundDecimal(SirDenBd.SUR * SirDenBd.TANKA, 0, CType(PI_sirskInfo.KNG_HSU_FL, Com07.Com07_RoundKbn), True))

            '消費税額, 非課税額
            Select Case PO_SirHd.TAX_PROC_FL
                Case genmTaxProcFl.DenUti  '伝票内税
                    COM07_CalcZeiOff(SirDenBd.KIN, SirDenBd.ZEIRIT, Com07.Com07_Zeikbn.Uti, CType(PO_SirHd.TAX_HSU_FL, Com07.Com07_RoundKbn), SirDenBd.ZEIOFF, SirDenBd.ZEI)
                Case genmTaxProcFl.SeiqSoto, genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    COM07_CalcZeiOff(SirDenBd.KIN, SirDenBd.ZEIRIT, Com07.Com07_Zeikbn.Soto, CType(PO_SirHd.TAX_HSU_FL, Com07.Com07_RoundKbn), SirDenBd.ZEIOFF, SirDenBd.ZEI)
                Case Else
                    SirDenBd.ZEIOFF = SirDenBd.KIN
                    SirDenBd.ZEI = 0
            End Select


            '一括税額はゼロ
            SirDenBd.IKKATUZEI = 0  '一括税額
            SirDenBd.INPMAN = CStr(PI_dr("INPMAN")).Trim
            SirDenBd.CNTER = -1
            SirDenBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add                                        '更新指示（追加、更新、削除）

            'データ追加
            PO_SirHd.Bd.Add(SirDenBd)

            'すべてのチェックでエラーじゃなかった場合
            MakeSirBd = 0

        Catch ex As Exception
            Dim stFrame As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入伝票Bd調整(消費税行の追加)
    ''' </summary>
    ''' <param name="PI_sirskInfo">仕入先Ｍの取得レコード</param>
    ''' <param name="PO_SirHd">仕入伝票Hd_Record</param>
    ''' <param name="PO_ErrMsg">（ByRef)エラーメッセージ</param>
    ''' <returns>0=正常終了、0以外=エラー</returns>
    Private Function MakeSirData_Chosei(ByRef PI_sirskInfo As gtypSirsk_Rec, _
                                        ByRef PO_SirHd As CLS_D31_Sir.gtypSirHd, _
                                        ByRef PO_ErrMsg As String) As Integer

        '戻り値初期化
        MakeSirData_Chosei = -255
        '仕入伝票Bd編集用
        Dim SirDenBd As New CLS_D31_Sir.gtypSirBd()
        'ローカル変数初期化
        Dim LastZeiSir_Exists As Boolean = False

        ' Finalises one slip before insertion. It totals the lines into m_BdTotal and
        ' m_TotalByZeirit, and for the in-slip tax settings AutoCalcDenpyoZei yields the
        ' slip-level tax and its gap from the line taxes. The gap goes onto the first taxed line,
        ' and for external in-slip tax a tax line carrying the slip-level total is appended. Other
        ' tax settings get no adjustment and no extra line.
        Try

            PO_ErrMsg = ""

            ' Module state is cleared at each call, because the same fields hold the previous
            ' slip's figures.
            m_BdTotal.Initialize()
            '税率ごとの集計用配列
            ReDim m_TotalByZeirit(0)
            m_TotalByZeirit(0).Initialize()

            'Bd行数、税率ごとの金額・消費税額の集計

            m_TaxLine.Initialize()
            ' Every line counts toward the overall totals; only codes 110–114 also count toward
            ' the split that Calc_Kaik_Miha_Ikkatuzei uses.
            For i As Integer = 0 To PO_SirHd.Bd.Count - 1
                SirDenBd = PO_SirHd.Bd(i)
                With m_BdTotal
                    .LineCnt += 1
                    .KIN += SirDenBd.KIN
                    .ZEIOFF += SirDenBd.ZEIOFF
                    .ZEI += SirDenBd.ZEI
                    .IKKATUZEI += SirDenBd.IKKATUZEI
                    Select Case SirDenBd.DENKU_CD
                        Case "110", "111", "112", "113"
                            .Kake_LineCnt += 1
                            If SirDenBd.ZEIRIT <> 0 Then
                                .Kake_LineCnt_Kazei += 1
                            End If
                            .Kake_KIN += SirDenBd.KIN
                            .Kake_ZEIOFF += SirDenBd.ZEIOFF
                            .Kake_ZEI += SirDenBd.ZEI
                        Case "114"
                            .Syokeihi_LineCnt += 1
                            If SirDenBd.ZEIRIT <> 0 Then
                                .Syokeihi_LineCnt_Kazei += 1
                            End If
                            .Syokeihi_KIN += SirDenBd.KIN
                            .Syokeihi_ZEIOFF += SirDenBd.ZEIOFF
                            .Syokeihi_ZEI += SirDenBd.ZEI
                    End Select
                End With

                '税率ごとの金額・消費税額を集計（データが無ければ追加)
                If AddToTotalByZeirit(SirDenBd.ZEIRIT, SirDenBd.KIN, SirDenBd.ZEIOFF, SirDenBd.ZEI, m_TotalByZeirit, PO_ErrMsg) <> 0 Then
                    Exit Try
                End If
            Next

            '伝票単位の消費税計算の場合の消費税額を計算する 
            Select Case PO_SirHd.TAX_PROC_FL
                Case genmTaxProcFl.DenUti
                    '消費税額を順次算出する
                    If AutoCalcDenpyoZei(PO_SirHd.TAX_PROC_FL, _
                                         PO_SirHd.TAX_HSU_FL, _
                                         m_TaxLine.IkkatuZei, _
                                         m_TaxLine.LineZei, _
                                         m_TotalByZeirit, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If
                    ' For internal tax the adjustment runs even when the gap is zero, so IKKATUZEI
                    ' is always written onto the first taxed line.
                    LastZeiSir_Exists = True
                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    '消費税額を計算
                    If AutoCalcDenpyoZei(PO_SirHd.TAX_PROC_FL, _
                                         PO_SirHd.TAX_HSU_FL, _
                                         m_TaxLine.IkkatuZei, _
                                         m_TaxLine.LineZei, _
                                         m_TotalByZeirit, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If
                    ' For external tax the first taxed line is changed only when the slip-level
                    ' tax differs from the sum of line taxes.
                    If m_TaxLine.LineZei <> 0 Then
                        LastZeiSir_Exists = True
                    End If
            End Select

            '最初の課税行に調整税額を格納する
            If LastZeiSir_Exists Then
                ' Example: two external-tax lines at 10% on 95 each may get 9 tax each (18 total).
                ' If the tax on the group total of 190 comes to 19, the gap of 1 is added to the
                ' first taxed line only.
                For i As Integer = 0 To PO_SirHd.Bd.Count - 1
                    SirDenBd = PO_SirHd.Bd(i)
                    If LastZeiSir_Exists AndAlso SirDenBd.ZEIRIT <> 0 Then
                        If PO_SirHd.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                            '伝票内税ならば、税抜金額を減らして消費税額を増やし、一括税額を設定する
                            SirDenBd.ZEIOFF -= m_TaxLine.LineZei
                            SirDenBd.ZEI += m_TaxLine.LineZei
                            SirDenBd.IKKATUZEI = m_TaxLine.IkkatuZei
                        Else
                            '伝票外税ならば、消費税額を増やす
                            SirDenBd.ZEI += m_TaxLine.LineZei
                        End If
                        LastZeiSir_Exists = False
                    End If
                    ' Lines before the first taxed one are written back unchanged; the loop stops
                    ' right after the adjusted line.
                    PO_SirHd.Bd(i) = SirDenBd
                    If Not LastZeiSir_Exists Then
                        Exit For
                    End If
                Next
            End If
            '伝票外税の場合は、消費税明細行を新たに追加
            If PO_SirHd.TAX_PROC_FL = genmTaxProcFl.DenSoto OrElse _
                   PO_SirHd.TAX_PROC_FL = genmTaxProcFl.DenMeisaiSoto Then
                SirDenBd.Initialize()
                ' MEI_SEQ puts the tax line after every item line, while LINE_NO takes the display
                ' position from the TAX_LAST_LINE_NO setting.
                SirDenBd.MEI_SEQ = PO_SirHd.Bd.Count + 1                                       '伝票明細No
                SirDenBd.LINE_NO = gunyTAX_LAST_LINE_NO                                         'Line_No 行表示順序
                Select Case PO_SirHd.GENKAKE_FL
                    Case genmGenKakeFl.Cash
                        SirDenBd.DENKU_CD = "975"                                               '伝票区分 現金仕入消費税
                    Case genmGenKakeFl.Mae
                        SirDenBd.DENKU_CD = "985"                                               '伝票区分 前金仕入消費税
                    Case Else
                        SirDenBd.DENKU_CD = "965"                                               '伝票区分 仕入消費税
                End Select
                SirDenBd.HIN_CD = gunyZEI_CD                                                    '品名コード * 消費税品名は運用設定
                SirDenBd.HIN_NM1 = C_SIR_DENPYOUZEI_HINMEI                                      '品名名1
                Dim jnt As Integer
                ' The tax item is looked up with SiyoAll; if the lookup fails, HIN_SYU_CD keeps
                ' its cleared value and the slip is still built.
                jnt = FK02_Search_Hin(gunyZEI_CD, False, FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
                If jnt = 0 Then
                    SirDenBd.HIN_SYU_CD = gusrFK02_Hin.HIN_SYU_CD
                End If
                SirDenBd.KAZEI_CD = ""
                SirDenBd.ZEIRIT = 0
                ' Carries the slip-level tax total from AutoCalcDenpyoZei; the tax line itself has
                ' no rate and no tax code.
                SirDenBd.IKKATUZEI = m_TaxLine.IkkatuZei                                        '一括税額 * 消費税額の合計
                Calc_Kaik_Miha_Ikkatuzei(PO_SirHd.GENKAKE_FL, SirDenBd.IKKATUZEI, SirDenBd.KAIK_IKKATUZEI, SirDenBd.MIHA_IKKATUZEI)
                SirDenBd.INPMAN = PO_SirHd.INPMAN                                               '入力者コード
                SirDenBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add                                '更新指示（追加、更新、削除）
                '一括税額から買掛金・未払金額を編集する
                Call Calc_Kaik_Miha_Ikkatuzei(PO_SirHd.GENKAKE_FL, SirDenBd.IKKATUZEI, SirDenBd.KAIK_IKKATUZEI, SirDenBd.MIHA_IKKATUZEI)
                ' Appended last, so a following call of this method for another slip starts from a
                ' new header.
                PO_SirHd.Bd.Add(SirDenBd)
            End If

            '終了
            MakeSirData_Chosei = 0

        Catch ex As Exception
            Dim stFrame As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Finds the group whose rate equals PI_Zeirit by linear search, appending a new zeroed group
    ''' for an unseen rate, then adds the amount, excluded amount and line tax. Example: starting
    ''' from [rate 0], a line at rate 10 grows the array to [0, 10]; the next rate-10 line adds into
    ''' index 1.
    ''' </summary>
    Public Function AddToTotalByZeirit(ByVal PI_Zeirit As Integer, _
                                       ByVal PI_Kin As Decimal, _
                                       ByVal PI_Zeioff As Decimal, _
                                       ByVal PI_LineZei As Decimal, _
                                       ByRef PO_TotalByZeirit() As typTotalByZeirit, _
                                       ByRef PO_ErrMsg As String) As Integer
        AddToTotalByZeirit = -255
        Dim ByZeiritIdx As Integer = -1
        Try
            '税率ごとの集計から、引き数で指定された消費税率に対応するものを探す
            For IdxCnt As Integer = 0 To PO_TotalByZeirit.Length - 1
                If PO_TotalByZeirit(IdxCnt).ZEIRIT = PI_Zeirit Then
                    ByZeiritIdx = IdxCnt
                    Exit For
                End If
            Next
            '新規消費税率の場合は配列を拡張して追加
            If ByZeiritIdx = -1 Then
                ' The new index equals the old length, so ReDim Preserve grows the array by
                ' exactly one and keeps existing totals.
                ByZeiritIdx = PO_TotalByZeirit.Length
                ReDim Preserve PO_TotalByZeirit(ByZeiritIdx)
                With PO_TotalByZeirit(ByZeiritIdx)
                    .Initialize()
                    .ZEIRIT = PI_Zeirit
                End With
            End If
            With PO_TotalByZeirit(ByZeiritIdx)
                .KIN += PI_Kin
                .ZEIOFF += PI_Zeioff
                .ZEI += PI_LineZei
            End With
            AddToTotalByZeirit = 0
        Catch ex As Exception
            Dim stFrame As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.Name
        End Try
    End Function


    ''' <summary>
    ''' 伝票単位の消費税計算: 税率ごとの集計（PI_TotalByZeirit）から伝票の消費税額を税率ごとに
    ''' 求めて合計し（PO_IkkatuZei）、明細の消費税額の合計との差（PO_LineZei）を返す。
    ''' 伝票内税は金額×税率/(100+税率)、伝票外税は税抜金額×税率/100、端数は TAX_HSU_FL。
    ''' </summary>
    ''' <returns>0=正常終了、0以外=エラー</returns>
    Private Function AutoCalcDenpyoZei(ByVal PI_TaxProcFl As genmTaxProcFl, _
                                       ByVal PI_TaxHsuFl As genmTaxHsuFl, _
                                       ByRef PO_IkkatuZei As Decimal, _
                                       ByRef PO_LineZei As Decimal, _
                                       ByRef PI_TotalByZeirit() As typTotalByZeirit, _
                                       ByRef PO_ErrMsg As String) As Integer
        ' Example for external tax: rate-10 group with ZEIOFF 190 and line taxes 18, rate-8 group
        ' with ZEIOFF 100 and line taxes 8. Group taxes of 19 and 8 give PO_IkkatuZei 27, line tax
        ' sum 26 and PO_LineZei 1. The rate-0 group adds nothing.
        AutoCalcDenpyoZei = -255
        Try
            Dim decZeiOff As Decimal
            Dim decZei As Decimal
            Dim decMeisaiZei As Decimal = 0
            ' Reset before summing because the caller passes the module's m_TaxLine field, which
            ' holds the previous slip's value.
            PO_IkkatuZei = 0
            For i As Integer = 0 To PI_TotalByZeirit.Length - 1
                With PI_TotalByZeirit(i)
                    If PI_TaxProcFl = genmTaxProcFl.DenUti Then
                        COM07_CalcZeiOff(.KIN, .ZEIRIT, Com07.Com07_Zeikbn.Uti, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), decZeiOff, decZei)
                    Else
                        COM07_CalcZeiOff(.ZEIOFF, .ZEIRIT, Com07.Com07_Zeikbn.Soto, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), decZeiOff, decZei)
                    End If
                    PO_IkkatuZei += decZei
                    decMeisaiZei += .ZEI
                End With
            Next
            ' Can be negative when line rounding gave more tax than the group-level calculation.
            PO_LineZei = PO_IkkatuZei - decMeisaiZei
            AutoCalcDenpyoZei = 0
        Catch ex As Exception
            Dim stFrame As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Splits slip-level tax between payable and accrued parts using m_BdTotal, which must already
    ''' hold this slip's totals. For credit slips: no 114 lines puts everything on the payable side,
    ''' and no 110–113 lines puts everything on the accrued side. With both, taxed 110–113 lines
    ''' send the 114 tax to accrued and the rest to payable; without taxed 110–113 lines, the
    ''' 110–113 tax goes to payable and the rest to accrued. Example: 150 with 40 of 114 tax gives
    ''' 110 and 40.
    ''' </summary>
    Private Sub Calc_Kaik_Miha_Ikkatuzei(ByVal PI_GenkakeFl As genmGenKakeFl, _
                                        ByVal PI_Ikkatuzei As Decimal, _
                                        ByRef PO_KaikIkkatuzei As Decimal, _
                                        ByRef PO_MihaIkkatuzei As Decimal)
        If PI_GenkakeFl = genmGenKakeFl.Kake Then
            If m_BdTotal.Syokeihi_LineCnt = 0 Then
                '一括税額がすべて買掛金
                PO_KaikIkkatuzei = PI_Ikkatuzei
                PO_MihaIkkatuzei = 0
            ElseIf m_BdTotal.Kake_LineCnt = 0 Then
                '一括税額がすべて未払金
                PO_KaikIkkatuzei = 0
                PO_MihaIkkatuzei = PI_Ikkatuzei
            ElseIf m_BdTotal.Kake_LineCnt_Kazei > 0 Then
                '一括税額の内、消費品分の消費税額との差が買掛金
                PO_KaikIkkatuzei = PI_Ikkatuzei - m_BdTotal.Syokeihi_ZEI
                PO_MihaIkkatuzei = m_BdTotal.Syokeihi_ZEI
            Else
                '一括税額の内、買掛金分の消費税額が買掛金
                PO_KaikIkkatuzei = m_BdTotal.Kake_ZEI
                PO_MihaIkkatuzei = PI_Ikkatuzei - m_BdTotal.Kake_ZEI
            End If
        Else
            ' Cash and prepaid slips put the whole slip-level tax on the payable side.
            PO_KaikIkkatuzei = PI_Ikkatuzei
            PO_MihaIkkatuzei = 0
        End If
    End Sub

    ''' <summary>
    ''' Runs inside the caller's temporary transaction: it deletes the company's H04 rows, then
    ''' rebuilds D21. Any failure returns -255 and the caller rolls back both steps together.
    ''' </summary>
    Private Function UpdateTempDBProc(ByRef PO_ErrMsg As String) As Integer
        '戻り値
        UpdateTempDBProc = -255
        'SQL格納変数
        Dim strSQL As New System.Text.StringBuilder
        Try
            PO_ErrMsg = ""

            'H04検品データ削除
            strSQL.Length = 0
            ' Removes every H04 row of the company, the same set ReadTempDB_H04_NYUKA selected.
            strSQL.AppendLine("DELETE FROM H04_NYUKA ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            'DELETE実行
            If m_cnnTempDB.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "一時DBのハンディ入荷データの削除に失敗しました ）"
                Exit Try
            End If

            'D21発注残データ更新
            If UpdateTempDB_D21_HTU_HD(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            '終了処理
            UpdateTempDBProc = 0

        Catch ex As Exception
            Dim stFrame As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Replaces the company's D21 rows in the temporary database with one row per order that still
    ''' has open lines in the main database. The delete and every insert run in the caller's
    ''' transaction, so a failed insert also undoes the delete when the caller rolls back.
    ''' </summary>
    Private Function UpdateTempDB_D21_HTU_HD(ByRef PO_ErrMsg As String) As Integer
        '戻り値
        UpdateTempDB_D21_HTU_HD = -255
        'SQL格納変数
        Dim strSQL As New System.Text.StringBuilder
        'D21発注データのSELECT結果受け用
        Dim dtD21_HTU_HD As DataSet = Nothing
        Try
            PO_ErrMsg = ""

            'D21発注残データ削除
            strSQL.Length = 0
            strSQL.AppendLine("DELETE FROM D21_HTU_HD ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" KAISYA_CD ='" & Replace(gstrKaiCd, "'", "''") & "' ")

            'DELETE実行
            If m_cnnTempDB.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "一時DBの発注データの削除に失敗しました。"
                Exit Try
            End If

            '本DBの発注データを元に一時DBの発注データを作成し直す
            strSQL.Length = 0
            strSQL.AppendLine(MakeSql_HtuZan())
            dtD21_HTU_HD = New DataSet
            ' Runs after UpdateMainDBProc has committed, so the query sees the main database as
            ' that commit left it.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, dtD21_HTU_HD, "") < 0 Then
                PO_ErrMsg = "本DBから発注データの取得に失敗しました"
                Exit Try
            End If
            ' One INSERT per order; the first failure stops the loop and leaves -255.
            For i As Integer = 0 To dtD21_HTU_HD.Tables(0).Rows.Count - 1
                Dim dr As DataRow = dtD21_HTU_HD.Tables(0).Rows(i)
                'D21発注残データ追加
                strSQL.Length = 0
                strSQL.AppendLine("INSERT INTO D21_HTU_HD (")
                strSQL.AppendLine(" KAISYA_CD, ")
                strSQL.AppendLine(" HDATA_NO, ")
                strSQL.AppendLine(" HTU_NO, ")
                strSQL.AppendLine(" SIRSK_CD, ")
                strSQL.AppendLine(" TRK_YMD, ")
                strSQL.AppendLine(" MNT_YMD, ")
                strSQL.AppendLine(" INPMAN, ")
                strSQL.AppendLine(" CNTER ")
                strSQL.AppendLine(") VALUES (")
                strSQL.AppendLine(" '" & Replace(CStr(dr("KAISYA_CD")), "'", "''") & "', ")
                strSQL.AppendLine(" " & CInt(dr("HDATA_NO")) & ", ")
                strSQL.AppendLine(" '" & Replace(CStr(dr("HTU_NO")), "'", "''") & "', ")
                strSQL.AppendLine(" '" & Replace(CStr(dr("SIRSK_CD")), "'", "''") & "', ")
                ' Dates are written in an invariant text layout so the SQL literal does not depend
                ' on regional settings.
                strSQL.AppendLine(" '" & CDate(dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "', ")
                strSQL.AppendLine(" '" & CDate(dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "', ")
                strSQL.AppendLine(" '" & Replace(CStr(dr("INPMAN")), "'", "''") & "', ")
                ' CNTER is written unquoted as a number.
                strSQL.AppendLine(" " & CStr(dr("CNTER")) & " ")
                strSQL.AppendLine(") ")

                'INSERT
                If m_cnnTempDB.RunSql(strSQL.ToString, 0) < 0 Then
                    PO_ErrMsg = "一時DBの発注データの追加に失敗しました。"
                    Exit Try
                End If
            Next

            '終了処理
            UpdateTempDB_D21_HTU_HD = 0

        Catch ex As Exception
            Dim stFrame As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        stFrame.GetFrame(0).GetMethod.Name
        End Try
    End Function


    ''' <summary>
    ''' 本DB-発注伝票残数取得SQL
    ''' </summary>
    ''' <returns></returns>
    Private Function MakeSql_HtuZan() As String

        ' Builds the query for UpdateTempDB_D21_HTU_HD. The inner query keeps the company's order
        ' lines that are not fully received, have a warehouse and a nonzero quantity, and groups
        ' them to one row per order number. The outer LEFT JOIN adds the D21 header, and IsNull
        ' fills blanks or 0 when no header exists.
        Dim strSQL As New System.Text.StringBuilder With {.Length = 0}
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" D22.KAISYA_CD, ")
        strSQL.AppendLine(" D22.HDATA_NO, ")
        strSQL.AppendLine(" IsNull(D21.HTU_NO, '') AS HTU_NO, ")
        strSQL.AppendLine(" IsNull(D21.SIRSK_CD, '') AS SIRSK_CD, ")
        strSQL.AppendLine(" IsNull(D21.TRK_YMD, '') AS TRK_YMD, ")
        strSQL.AppendLine(" IsNull(D21.MNT_YMD, '') AS MNT_YMD, ")
        strSQL.AppendLine(" IsNull(D21.INPMAN, '') AS INPMAN, ")
        strSQL.AppendLine(" IsNull(D21.CNTER, 0) AS CNTER ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine("( ")
        strSQL.AppendLine("----------------------- ")
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" KAISYA_CD, ")
        strSQL.AppendLine(" HDATA_NO ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D22_HTU_BD ")
        strSQL.AppendLine("WHERE ")
        ' CType on the enum gives its numeric value as text, so the SQL compares NYUUKA_FL with a
        ' number.
        strSQL.AppendLine(" NYUUKA_FL <> " & CType(genmNyuukaFl.All, String) & " AND ")
        strSQL.AppendLine(" SOUKO_CD <> '' AND  ")
        strSQL.AppendLine(" SUR <> 0 AND ")
        '  未入荷・一部入荷（一部全部の説明はNYUUKA_FLの説明を参照）
        '入荷場所未入力の場合は、行が存在してもリストに表示されることはないので
        '上記の条件から除外する仕様
        strSQL.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' " & " ")
        ' Grouping makes an order with several open lines appear once in the rebuilt list.
        strSQL.AppendLine(" GROUP BY KAISYA_CD, HDATA_NO ")
        strSQL.AppendLine("----------------------- ")
        strSQL.AppendLine(") AS D22 ")
        ' The company filter is repeated in the join so a header from another company with the
        ' same order number is not picked up.
        strSQL.AppendLine(" LEFT JOIN D21_HTU_HD AS D21 ON  ")
        strSQL.AppendLine(" D21.HDATA_NO = D22.HDATA_NO AND ")
        strSQL.AppendLine(" D21.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' " & " ")
        strSQL.AppendLine("ORDER BY D22.KAISYA_CD, D22.HDATA_NO ")
        Return strSQL.ToString
    End Function

End Module
