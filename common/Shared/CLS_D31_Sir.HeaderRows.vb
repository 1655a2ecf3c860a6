' Builds INSERT, UPDATE and DELETE statements for the D31_SIR_HD header table by concatenating the
' fields of a gtypSirHd structure into SQL text, then passes each statement to m_Com01.RunSql.
' Every text value goes through ToSqlText, which doubles embedded single quotes inside the
' literals; numeric fields are appended as they are. The insert and the update each derive
' TOTAL_KIN and LINE_CNT from an identical pass over the detail rows in Bd, so the two loops must
' be kept in step. Each public method returns 0 only after RunSql reports Ok, and otherwise
' returns -255 with a Japanese message in PO_ErrMsg that names the DATA_NO. Exceptions are caught
' and reported the same way.
Option Explicit On
Option Strict On

Imports System.Text


Partial Public Class CLS_D31_Sir

    'CLS_D31_Sirで使うもの

    ''' <summary>
    ''' SQL文の文字列リテラル内に埋め込む値の引用符を二重化する。
    ''' </summary>
    Private Shared Function ToSqlText(ByVal value As Object) As String
        ' CStr on an Object holding Nothing yields Nothing, and the next line turns that into an
        ' empty string, so callers can always wrap the result in quotes. For example, O'Neil
        ' becomes O''Neil, which the database reads back with a single quote.
        Dim text As String = CStr(value)
        If text Is Nothing Then Return ""
        Return text.Replace("'", "''")
    End Function

    ''' <summary>
    ''' D31_SIR_HDに登録するメソッド。（他テーブルは別のクラスにて）
    ''' </summary>
    ''' <param name="PI_HdStruct">追加するデータ</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">例外エラーメッセージ</param>
    ''' <returns>0:正常 -255:エラー</returns>
    ''' <remarks>D31_SIR_HDテーブルに追加する</remarks>
    Public Function Insert_D31_SIR_HD(ByRef PI_HdStruct As gtypSirHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String _
                                     ) As Integer

        Const C_MY_METHOD_NAME As String = "Insert_D31_SIR_HD"              'このメソッド名
        ' Written into MNT_PG_ID. The update method uses the same literal, so rows stamped by
        ' either path carry the same program ID.
        Const C_EXEC_PROGID As String = "C22"                               '処理を実行したプログラムID

        Dim strSQL As StringBuilder = New StringBuilder

        ' Starts at the error code. Only the assignment after a successful Select Case changes it,
        ' so every Exit Try and every caught exception returns -255.
        Dim RtnCode As Integer = -255

        Dim myComReTryCom01 As Com01Def.Com01Err

        Try

            ' Cleared at entry so a caller that reuses its variable sees no leftover text after a
            ' successful call.
            PO_ErrMsg = ""
            strSQL.Length = 0
            ' The column list and the VALUES list are matched only by position. A column added,
            ' removed or reordered here must change at the same place in the VALUES section, and
            ' only the final entry, CNTER, goes without a trailing comma.
            strSQL.AppendLine("INSERT INTO D31_SIR_HD (")
            strSQL.AppendLine(" KAISYA_CD, ")                               'm.KAISYA_CD
            strSQL.AppendLine(" DATA_NO, ")                                 'U.データNo
            strSQL.AppendLine(" SETL_YMD, ")                                'U.決算日付
            strSQL.AppendLine(" MON_SIMYMD, ")                              'U.会計処理日付
            strSQL.AppendLine(" DEN_YMD, ")                                 'U.伝票作成日付
            strSQL.AppendLine(" SIYO_NITTEI, ")                             'U.使用年月日程
            strSQL.AppendLine(" START_YMD, ")                               'U.配達開始日付
            strSQL.AppendLine(" HAIT_YMD, ")                                'U.配達日付
            strSQL.AppendLine(" HAIT_TIME, ")                               'U.配達時
            strSQL.AppendLine(" HAIT_KBN, ")                                'U.配達時区分
            strSQL.AppendLine(" HAIT_JOKEN, ")                              'U.配達時条件
            strSQL.AppendLine(" END_YMD, ")                                 'U.配達終了日付
            strSQL.AppendLine(" HENK_TIME, ")                               'U.配達変更時
            strSQL.AppendLine(" HENK_KBN, ")                                'U.配達変更時区分
            strSQL.AppendLine(" HENK_JOKEN, ")                              'U.配達変更時条件
            strSQL.AppendLine(" KIKAN, ")                                   'U.配達期間
            strSQL.AppendLine(" TIKU_CD, ")                                 'U.担当部署コード
            strSQL.AppendLine(" DEN_NO, ")                                  'U.伝票No
            strSQL.AppendLine(" SIHSK_CD, ")                                'U.支払先コード
            strSQL.AppendLine(" SIRSK_CD, ")                                'U.仕入先コード
            strSQL.AppendLine(" GOTANTOU, ")                                'U.午電担当
            strSQL.AppendLine(" GENKAKE_FL, ")                              'U.現掛先区分
            strSQL.AppendLine(" TAX_PROC_FL, ")                             'U.消費税処理区分
            strSQL.AppendLine(" JDATA_NO, ")                                'U.受注データNo
            strSQL.AppendLine(" JYU_NO, ")                                  'U.受注No
            strSQL.AppendLine(" HDATA_NO, ")                                'U.発注データNo
            strSQL.AppendLine(" HTU_NO, ")                                  'U.発注No
            strSQL.AppendLine(" TAN_CD, ")                                  'U.担当者コード
            strSQL.AppendLine(" BUKA_CD, ")                                 'U.発注部課コード
            strSQL.AppendLine(" JIGYOU_CD, ")                               'U.事業コード
            strSQL.AppendLine(" KENMEI, ")                                  'U.件名
            strSQL.AppendLine(" CHOKUSO_CD, ")                              'U.直送先コード
            strSQL.AppendLine(" CHOKUSO_NM1, ")                             'U.直送先名１
            strSQL.AppendLine(" CHOKUSO_NM2, ")                             'U.直送先名２
            strSQL.AppendLine(" POST_NO, ")                                 'U.直送先郵便番号
            strSQL.AppendLine(" ADR1, ")                                    'U.直送先住所１
            strSQL.AppendLine(" ADR2, ")                                    'U.直送先住所２
            strSQL.AppendLine(" TELNO, ")                                   'U.直送先電話番号
            strSQL.AppendLine(" SIME_YMD, ")                                'U.支払締日
            strSQL.AppendLine(" KEIJO_FL, ")                                'U.計上済フラグ
            strSQL.AppendLine(" TEKI_CD, ")                                 'U.摘要コード
            strSQL.AppendLine(" TEKI_NM1, ")                                'U.摘要名１
            strSQL.AppendLine(" TEKI_NM2, ")                                'U.摘要名２
            strSQL.AppendLine(" MEMO, ")                                    'U.メモ
            strSQL.AppendLine(" TORIHIKI_HOU, ")                            'U.取引方法
            strSQL.AppendLine(" FILE_PATH, ")                               'U.添付ファイル
            strSQL.AppendLine(" CHECK_FL, ")                                'U.チェックフラグ
            strSQL.AppendLine(" DEN_FL, ")                                  'U.伝票作成フラグ
            strSQL.AppendLine(" TENSO_FL, ")                                'U.転送フラグ
            strSQL.AppendLine(" SIH_FL, ")                                  'U.仕入計上フラグ
            strSQL.AppendLine(" IMPORT_FL, ")                               'U.取込済フラグ
            strSQL.AppendLine(" TOTAL_KIN, ")                               'U.仕入合計
            strSQL.AppendLine(" LINE_CNT, ")                                'U.行数
            strSQL.AppendLine(" MNT_PG_ID, ")                               'U.メンテプログラムＩＤ  
            strSQL.AppendLine(" MNT_PC_NM, ")                               'U.メンテ処理ＰＣ名
            strSQL.AppendLine(" TRK_YMD, ")                                 'U.登録日
            strSQL.AppendLine(" MNT_YMD, ")                                 'U.更新日
            strSQL.AppendLine(" CHG_YMD, ")                                 'U.変更日
            strSQL.AppendLine(" INPMAN, ")                                  'U.登録者
            strSQL.AppendLine(" CNTER ")                                    'U.相関カウンタ    
            strSQL.AppendLine(") VALUES (")
            ' Codes and dates are wrapped in plain quotes after ToSqlText has doubled any quote
            ' inside them.
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.KAISYA_CD) & "', ")         'm.KAISYA_CD
            ' Numeric members such as DATA_NO are appended with no quotes and no ToSqlText, so the
            ' SQL receives whatever text VB concatenation produces for the member's value.
            strSQL.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")             'U.データNo
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.SETL_YMD) & "', ")          'U.決算日付
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.MON_SIMYMD) & "', ")        'U.会計処理日付
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.DEN_YMD) & "', ")           'U.伝票作成日付
            ' The N prefix makes this a Unicode string literal, which free-text columns such as
            ' schedules, names, addresses and memos use so that Japanese characters reach the
            ' column intact.
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.SIYO_NITTEI) & "', ")      'U.使用年月日程
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.START_YMD) & "', ")         'U.配達開始日付
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.HAIT_YMD) & "', ")          'U.配達日付
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.HAIT_TIME) & "', ")         'U.配達時
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.HAIT_KBN) & "', ")          'U.配達時区分
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.HAIT_JOKEN) & "', ")       'U.配達時条件
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.END_YMD) & "', ")           'U.配達終了日付
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.HENK_TIME) & "', ")         'U.配達変更時
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.HENK_KBN) & "', ")          'U.配達変更時区分
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.HENK_JOKEN) & "', ")       'U.配達変更時条件
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.KIKAN) & "', ")            'U.配達期間
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.TIKU_CD) & "', ")           'U.担当部署コード
            strSQL.AppendLine(" " & PI_HdStruct.DEN_NO & ", ")              'U.伝票No
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.SIHSK_CD) & "', ")          'U.支払先コード
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.SIRSK_CD) & "', ")          'U.仕入先コード
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.GOTANTOU) & "', ")         'U.午電担当
            ' CInt turns the flag members into integers before concatenation, so the column
            ' receives a numeric literal.
            strSQL.AppendLine(" " & CInt(PI_HdStruct.GENKAKE_FL) & ", ")    'U.現掛先区分
            strSQL.AppendLine(" " & CInt(PI_HdStruct.TAX_PROC_FL) & ", ")   'U.消費税処理区分
            strSQL.AppendLine(" " & PI_HdStruct.JDATA_NO & ", ")            'U.受注データNo
            ' The order number is trimmed and then right-aligned in nine characters. For example,
            ' " 123 " is stored as six spaces followed by 123. If JYU_NO is Nothing, Trim throws,
            ' and the Catch block reports the exception with -255.
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.JYU_NO.Trim.PadLeft(9)) & "', ") 'U.受注No
            strSQL.AppendLine(" " & PI_HdStruct.HDATA_NO & ", ")            'U.発注データNo
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.HTU_NO.Trim.PadLeft(9)) & "', ") 'U.発注No
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.TAN_CD) & "', ")            'U.担当者コード
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.BUKA_CD) & "', ")           'U.発注部課コード
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.JIGYOU_CD) & "', ")         'U.事業コード
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.KENMEI) & "', ")           'U.件名
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.CHOKUSO_CD) & "', ")        'U.直送先コード
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.CHOKUSO_NM1) & "', ")      'U.直送先名１
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.CHOKUSO_NM2) & "', ")      'U.直送先名２
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.POST_NO) & "', ")          'U.直送先郵便番号
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.ADR1) & "', ")             'U.直送先住所１
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.ADR2) & "', ")             'U.直送先住所２
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.TELNO) & "', ")            'U.直送先電話番号
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.SIME_YMD) & "', ")          'U.支払締日
            strSQL.AppendLine(" " & CInt(PI_HdStruct.KEIJO_FL) & ", ")      'U.計上済フラグ
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.TEKI_CD) & "', ")           'U.摘要コード
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.TEKI_NM1) & "', ")         'U.摘要名１
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.TEKI_NM2) & "', ")         'U.摘要名２
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.MEMO) & "', ")             'U.メモ
            strSQL.AppendLine(" N'" & ToSqlText(PI_HdStruct.TORIHIKI_HOU) & "', ")     'U.取引方法
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.FILE_PATH) & "', ")         'U.添付ファイル
            strSQL.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")            'U.チェックフラグ
            strSQL.AppendLine(" " & PI_HdStruct.DEN_FL & ", ")              'U.伝票作成フラグ
            strSQL.AppendLine(" " & CInt(PI_HdStruct.TENSO_FL) & ", ")      'U.転送フラグ
            strSQL.AppendLine(" " & PI_HdStruct.SIH_FL & ", ")              'U.仕入計上フラグ
            ' IMPORT_FL is written only here; the update's SET list leaves it out, so the value
            ' given at insert time persists.
            strSQL.AppendLine(" " & PI_HdStruct.IMPORT_FL & ", ")           'U.取込済フラグ
            'Ⅾ.Bdの合算
            Dim W_tCnt As Integer = 0
            ' TOTAL_KIN and LINE_CNT are computed from the detail rows in Bd rather than taken
            ' from header members, so the stored header matches the rows passed in with it.
            Dim W_SiharaiGokei As Decimal = 0
            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' A row whose KousinSiji is Del adds nothing to the total or to the count.
                If PI_HdStruct.Bd(ii).KousinSiji = enmKouSiji.Del Then
                    '### 処理なし
                Else
                    ' A row with DelChk set is also excluded from both figures. Every other row
                    ' adds ZEIOFF plus IKKATUZEI; for example, rows of 1000+80 and 500+0 give a
                    ' total of 1580.
                    If PI_HdStruct.Bd(ii).DelChk = False Then
                        W_SiharaiGokei = W_SiharaiGokei + PI_HdStruct.Bd(ii).ZEIOFF + PI_HdStruct.Bd(ii).IKKATUZEI
                    End If
                    If PI_HdStruct.Bd(ii).DelChk = False Then
                        ' Detail codes 995, 996 and 997 are tested before the line-number check,
                        ' so such a row is counted even when its LINE_NO equals
                        ' FK01.gunyTAX_LAST_LINE_NO. Any other row on that line number is added to
                        ' the total but not counted. For example, three live rows, one of them a
                        ' non-995–997 row on that line number, give a LINE_CNT of 2.
                        If PI_HdStruct.Bd(ii).DENKU_CD = "995" Or PI_HdStruct.Bd(ii).DENKU_CD = "997" Or PI_HdStruct.Bd(ii).DENKU_CD = "996" Then
                            W_tCnt += 1
                        ElseIf PI_HdStruct.Bd(ii).LINE_NO = FK01.gunyTAX_LAST_LINE_NO Then
                            '### 処理なし(件数に加算しない)
                        Else
                            W_tCnt += 1
                        End If
                    End If
                End If
            Next

            ' The Decimal total and the integer count are written unquoted, in the positions of
            ' TOTAL_KIN and LINE_CNT in the column list.
            strSQL.AppendLine(" " & W_SiharaiGokei & ", ")                  'I.仕入合計
            strSQL.AppendLine(" " & W_tCnt & ", ")                          'U.行数
            strSQL.AppendLine(" '" & C_EXEC_PROGID & "', ")                 'U.メンテプログラムＩＤ
            ' FK01.gstrTanmatuName is shared state held outside this class; it is read at the
            ' moment the statement is built.
            strSQL.AppendLine(" '" & ToSqlText(FK01.gstrTanmatuName) & "', ")          'U.メンテ処理ＰＣ名
            ' The one PI_MntYmd fills the registration, update and change dates, so a new row has
            ' all three equal. Later updates change only MNT_YMD and CHG_YMD.
            strSQL.AppendLine(" '" & ToSqlText(PI_MntYmd) & "', ")                     'U.登録日
            strSQL.AppendLine(" '" & ToSqlText(PI_MntYmd) & "', ")                     'U.更新日
            strSQL.AppendLine(" '" & ToSqlText(PI_MntYmd) & "', ")                     'U.変更日
            strSQL.AppendLine(" '" & ToSqlText(PI_HdStruct.INPMAN) & "', ")            'U.登録者
            ' CNTER starts at 0 on insert, and each successful update adds one to it.
            strSQL.AppendLine(" " & 0 & " ")                                'U.相関カウンタ
            strSQL.AppendLine(") ")

            '実行
            myComReTryCom01 = m_Com01.RunSql(strSQL.ToString)

            ' Duplicate-key and lock results each get their own message. Every result other than
            ' Ok reaches Exit Try, which skips the success assignment and leaves -255.
            Select Case myComReTryCom01
                Case Com01Def.Com01Err.PrKeyErr 'プライマリキーエラー
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & ControlChars.CrLf & _
                                "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr 'レコードロック
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & ControlChars.CrLf & _
                                "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try

                ' Ok sets no message and falls through to the success assignment below.
                Case Com01Def.Com01Err.Ok 'Nomal
                    'メッセージなし

                Case Else 'Error
                    PO_ErrMsg = "仕入データヘッダの追加に失敗しました。" & ControlChars.CrLf & _
                                "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
            End Select

            ' Reached only when RunSql returned Ok; this is the insert's only path to a 0 result.
            RtnCode = 0

        Catch ex As Exception

            ' Frame 0 of a StackTrace created here is this method itself. The message therefore
            ' reports this class and method name after the exception text, not the frame where the
            ' exception was raised.
            Dim stTrace As StackTrace = New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        stFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        stFrame.GetMethod.Name

        End Try

        Return RtnCode

    End Function


    ''' <summary>
    ''' D31_SIR_HDを更新するメソッド。(他テーブルは別のクラスにて)
    ''' </summary>
    ''' <param name="PI_HdStruct">追加するデータ</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">例外エラーメッセージ</param>
    ''' <returns>0:正常 -255:エラー</returns>
    ''' <remarks></remarks>
    Public Function Update_D31_SIR_HD(ByRef PI_HdStruct As gtypSirHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String _
                                     ) As Integer

        Const C_MY_METHOD_NAME As String = "Update_D31_SIR_HD"          'このメソッド名
        Const C_EXEC_PROGID As String = "C22"                               '処理を実行したプログラムID

        ' A fresh builder per call, so a statement never carries text from an earlier call.
        Dim strSQL As New StringBuilder

        ' Passed to RunSql and read afterwards as the number of rows the UPDATE affected.
        Dim iUpCnt As Integer                       '更新処理実行による戻り値

        ' Same convention as the insert: the result stays -255 unless a row is confirmed updated.
        Dim RtnCode As Integer = -255               '戻り値

        Dim myComReTryCom01 As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            '実行する処理内容
            strSQL.Length = 0
            ' The SET list leaves out KAISYA_CD and DATA_NO, which form the WHERE key. It also
            ' leaves out TRK_YMD and IMPORT_FL, so those keep the values written at insert.
            strSQL.AppendLine("UPDATE D31_SIR_HD SET ")
            strSQL.AppendLine(" SETL_YMD = '" & ToSqlText(PI_HdStruct.SETL_YMD) & "', ")                'U.決算日付
            strSQL.AppendLine(" MON_SIMYMD = '" & ToSqlText(PI_HdStruct.MON_SIMYMD) & "', ")              'U.会計処理日付
            strSQL.AppendLine(" DEN_YMD = '" & ToSqlText(PI_HdStruct.DEN_YMD) & "', ")                   'U.伝票作成日付
            strSQL.AppendLine(" SIYO_NITTEI = N'" & ToSqlText(PI_HdStruct.SIYO_NITTEI) & "', ")         'U.使用年月日程
            strSQL.AppendLine(" START_YMD = '" & ToSqlText(PI_HdStruct.START_YMD) & "', ")               'U.配達開始日付
            strSQL.AppendLine(" HAIT_YMD = '" & ToSqlText(PI_HdStruct.HAIT_YMD) & "', ")                  'U.配達日付
            strSQL.AppendLine(" HAIT_TIME = '" & ToSqlText(PI_HdStruct.HAIT_TIME) & "', ")                'U.配達時
            strSQL.AppendLine(" HAIT_KBN = '" & ToSqlText(PI_HdStruct.HAIT_KBN) & "', ")                  'U.配達時区分
            strSQL.AppendLine(" HAIT_JOKEN = N'" & ToSqlText(PI_HdStruct.HAIT_JOKEN) & "', ")         'U.配達時条件
            strSQL.AppendLine(" END_YMD = '" & ToSqlText(PI_HdStruct.END_YMD) & "', ")                   'U.配達終了日付
            strSQL.AppendLine(" HENK_TIME = '" & ToSqlText(PI_HdStruct.HENK_TIME) & "', ")                 'U.配達変更時
            strSQL.AppendLine(" HENK_KBN = '" & ToSqlText(PI_HdStruct.HENK_KBN) & "', ")                 'U.配達変更時区分
            strSQL.AppendLine(" HENK_JOKEN = N'" & ToSqlText(PI_HdStruct.HENK_JOKEN) & "', ")         'U.配達変更時条件
            strSQL.AppendLine(" KIKAN = N'" & ToSqlText(PI_HdStruct.KIKAN) & "', ")                    'U.配達期間
            strSQL.AppendLine(" TIKU_CD = '" & ToSqlText(PI_HdStruct.TIKU_CD) & "', ")                'U.担当部署コード
            strSQL.AppendLine(" DEN_NO = " & PI_HdStruct.DEN_NO & ", ")                       'U.伝票No
            strSQL.AppendLine(" SIHSK_CD = '" & ToSqlText(PI_HdStruct.SIHSK_CD) & "', ")               'U.支払先コード
            strSQL.AppendLine(" SIRSK_CD = '" & ToSqlText(PI_HdStruct.SIRSK_CD) & "', ")                 'U.仕入先コード
            strSQL.AppendLine(" GOTANTOU = N'" & ToSqlText(PI_HdStruct.GOTANTOU) & "', ")             'U.午電担当
            strSQL.AppendLine(" GENKAKE_FL = " & CInt(PI_HdStruct.GENKAKE_FL) & ", ")       'U.現掛先区分
            strSQL.AppendLine(" TAX_PROC_FL = " & CInt(PI_HdStruct.TAX_PROC_FL) & ", ")        'U.消費税処理区分
            strSQL.AppendLine(" JDATA_NO = " & PI_HdStruct.JDATA_NO & ", ")                   'U.受注データNo
            ' Same nine-character right alignment as the insert, so an order number stored by
            ' either method has the same padded form.
            strSQL.AppendLine(" JYU_NO = '" & ToSqlText(PI_HdStruct.JYU_NO.Trim.PadLeft(9)) & "', ")     'U.受注No
            strSQL.AppendLine(" HDATA_NO = " & PI_HdStruct.HDATA_NO & ", ")                   'U.発注データNo
            strSQL.AppendLine(" HTU_NO = '" & ToSqlText(PI_HdStruct.HTU_NO.Trim.PadLeft(9)) & "', ")     'U.発注No
            strSQL.AppendLine(" TAN_CD = '" & ToSqlText(PI_HdStruct.TAN_CD) & "', ")                     'U.担当者コード
            strSQL.AppendLine(" BUKA_CD = '" & ToSqlText(PI_HdStruct.BUKA_CD) & "', ")                   'U.発注部課コード
            strSQL.AppendLine(" JIGYOU_CD = '" & ToSqlText(PI_HdStruct.JIGYOU_CD) & "', ")               'U.事業コード
            strSQL.AppendLine(" KENMEI = N'" & ToSqlText(PI_HdStruct.KENMEI) & "', ")                 'U.件名
            strSQL.AppendLine(" CHOKUSO_CD = '" & ToSqlText(PI_HdStruct.CHOKUSO_CD) & "', ")               'U.直送先コード
            strSQL.AppendLine(" CHOKUSO_NM1 = N'" & ToSqlText(PI_HdStruct.CHOKUSO_NM1) & "', ")       'U.直送先名１
            strSQL.AppendLine(" CHOKUSO_NM2 = N'" & ToSqlText(PI_HdStruct.CHOKUSO_NM2) & "', ")       'U.直送先名２
            strSQL.AppendLine(" POST_NO = N'" & ToSqlText(PI_HdStruct.POST_NO) & "', ")               'U.直送先郵便番号
            strSQL.AppendLine(" ADR1 = N'" & ToSqlText(PI_HdStruct.ADR1) & "', ")                      'U.直送先住所１
            strSQL.AppendLine(" ADR2 = N'" & ToSqlText(PI_HdStruct.ADR2) & "', ")                     'U.直送先住所２
            strSQL.AppendLine(" TELNO = N'" & ToSqlText(PI_HdStruct.TELNO) & "', ")                  'U.直送先電話番号
            strSQL.AppendLine(" SIME_YMD = '" & ToSqlText(PI_HdStruct.SIME_YMD) & "', ")                 'U.支払締日
            strSQL.AppendLine(" KEIJO_FL = " & CInt(PI_HdStruct.KEIJO_FL) & ", ")           'U.計上済フラグ
            strSQL.AppendLine(" TEKI_CD = '" & ToSqlText(PI_HdStruct.TEKI_CD) & "', ")               'U.摘要コード
            strSQL.AppendLine(" TEKI_NM1 = N'" & ToSqlText(PI_HdStruct.TEKI_NM1) & "', ")      'U.摘要名１
            strSQL.AppendLine(" TEKI_NM2 = N'" & ToSqlText(PI_HdStruct.TEKI_NM2) & "', ")      'U.摘要名２
            strSQL.AppendLine(" MEMO = N'" & ToSqlText(PI_HdStruct.MEMO) & "', ")                     'U.メモ
            strSQL.AppendLine(" TORIHIKI_HOU = N'" & ToSqlText(PI_HdStruct.TORIHIKI_HOU) & "', ")     'U.取引方法
            strSQL.AppendLine(" FILE_PATH = '" & ToSqlText(PI_HdStruct.FILE_PATH) & "', ")              'U.添付ファイル
            strSQL.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")                 'U.チェックフラグ
            strSQL.AppendLine(" DEN_FL = " & PI_HdStruct.DEN_FL & ", ")                  'U.伝票作成フラグ
            strSQL.AppendLine(" TENSO_FL = " & CInt(PI_HdStruct.TENSO_FL) & ", ")         'U.転送フラグ
            strSQL.AppendLine(" SIH_FL = " & PI_HdStruct.SIH_FL & ", ")                  'U.仕入計上フラグ
            'Ⅾ.Bdの合算
            Dim W_tCnt As Integer = 0
            ' Must stay identical to the loop in the insert. If the rules for TOTAL_KIN or
            ' LINE_CNT change in only one copy, updating a header would store different figures
            ' than inserting the same data.
            Dim W_SiharaiGokei As Decimal = 0
            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(ii).KousinSiji = enmKouSiji.Del Then
                    '### 処理なし
                Else
                    If PI_HdStruct.Bd(ii).DelChk = False Then
                        W_SiharaiGokei = W_SiharaiGokei + PI_HdStruct.Bd(ii).ZEIOFF + PI_HdStruct.Bd(ii).IKKATUZEI
                    End If
                    If PI_HdStruct.Bd(ii).DelChk = False Then
                        If PI_HdStruct.Bd(ii).DENKU_CD = "995" Or PI_HdStruct.Bd(ii).DENKU_CD = "997" Or PI_HdStruct.Bd(ii).DENKU_CD = "996" Then
                            W_tCnt += 1
                        ElseIf PI_HdStruct.Bd(ii).LINE_NO = FK01.gunyTAX_LAST_LINE_NO Then
                            '### 処理なし(件数に加算しない)
                        Else
                            W_tCnt += 1
                        End If
                    End If
                End If
            Next

            strSQL.AppendLine(" TOTAL_KIN = " & W_SiharaiGokei & ", ")              'I.仕入合計
            strSQL.AppendLine(" MNT_PG_ID = '" & C_EXEC_PROGID & "', ")             'U.メンテプログラムＩＤ
            strSQL.AppendLine(" MNT_PC_NM = '" & ToSqlText(FK01.gstrTanmatuName) & "', ")      'U.メンテ処理ＰＣ名
            strSQL.AppendLine(" LINE_CNT = " & W_tCnt & ", ")                       'U.行数
            strSQL.AppendLine(" MNT_YMD = '" & ToSqlText(PI_MntYmd) & "', ")                   'U.更新日
            strSQL.AppendLine(" CHG_YMD = '" & ToSqlText(PI_MntYmd) & "', ")                   'U.変更日
            strSQL.AppendLine(" INPMAN = '" & ToSqlText(PI_HdStruct.INPMAN) & "', ")           'U.登録者
            ' Incremented inside the statement rather than set from the structure, so each
            ' successful update raises the stored counter by one from whatever value the row
            ' holds.
            strSQL.AppendLine(" CNTER = (CNTER + 1) ")                              'U.相関カウンタ
            strSQL.AppendLine("WHERE ")
            ' DATA_NO and KAISYA_CD together pick the single header row to rewrite. If no row
            ' matches, the statement still runs without error and affects zero rows.
            strSQL.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")        'U.データNo
            strSQL.AppendLine(" KAISYA_CD = '" & ToSqlText(PI_HdStruct.KAISYA_CD) & "' ")      'm.KAISYA_CD

            '実行
            myComReTryCom01 = m_Com01.RunSql(strSQL.ToString, iUpCnt)

            ' Only a lock gets its own message here; duplicate keys cannot arise because neither
            ' key column is in the SET list.
            Select Case myComReTryCom01
                Case Com01Def.Com01Err.LockErr 'Lock Err
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & ControlChars.CrLf & _
                                "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok
                    ' An Ok result with zero affected rows means no header matched the DATA_NO and
                    ' KAISYA_CD pair. This is reported as a failure and keeps -255.
                    If iUpCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & ControlChars.CrLf & _
                                    "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                        Exit Try
                    End If

                Case Else 'Error
                    PO_ErrMsg = "仕入データヘッダの更新に失敗しました。" & ControlChars.CrLf & _
                                "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
            End Select

            ' Reached only when RunSql returned Ok and at least one row was updated.
            RtnCode = 0

        Catch ex As Exception

            ' As in the insert, frame 0 names this method, so the message identifies
            ' Update_D31_SIR_HD.
            Dim stTrace As StackTrace = New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        stFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        stFrame.GetMethod.Name

        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' D31_SIR_HDを削除するメソッド。
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">削除するデータの伝票データno</param>
    ''' <param name="PO_ErrMsg">例外エラーメッセージ</param>
    ''' <returns>0:正常 -255:エラー</returns>
    ''' <remarks></remarks>
    Public Function Delete_D31_SIR_HD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_DataNo As Integer, _
                                      ByRef PO_ErrMsg As String _
                                      ) As Integer

        Const C_MY_METHOD_NAME As String = "Delete_D31_SIR_HD"          'このメソッド名

        Dim strSQL As String                        'SQL文格納
        ' Passed to RunSql in the same way as in the update, but the result below never reads it.
        Dim iUpCnt As Integer                       '更新処理実行による戻り値

        Dim RtnCode As Integer = -255               '戻り値

        Dim myComReTryCom01 As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            ' Built by plain string concatenation. PI_DataNo is an Integer and is appended
            ' unquoted, while the company code goes through ToSqlText.
            strSQL = ""
            strSQL = strSQL & "DELETE FROM D31_SIR_HD "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & ToSqlText(PI_KaisyaCd) & "' "

            '実行
            myComReTryCom01 = m_Com01.RunSql(strSQL, iUpCnt)

            ' The statement removes only the header row matching the given DATA_NO and KAISYA_CD;
            ' this method touches no other table.
            Select Case myComReTryCom01
                Case Com01Def.Com01Err.LockErr 'Lock Err
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & ControlChars.CrLf & _
                                "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                ' Unlike the update, the Ok case does not check the affected row count, so
                ' deleting a DATA_NO with no matching row still returns 0.
                Case Com01Def.Com01Err.Ok

                    'データが削除されていること

                Case Else 'Error
                    ' Every result other than Lock or Ok reaches Exit Try and keeps -255.
                    PO_ErrMsg = "仕入データヘッダの更新に失敗しました。" & ControlChars.CrLf & _
                                "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            ' Reached only when RunSql returned Ok, whether or not a row existed.
            RtnCode = 0

        Catch ex As Exception

            ' Frame 0 names this method, so the message identifies Delete_D31_SIR_HD after the
            ' exception text.
            Dim stTrace As StackTrace = New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        stFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        stFrame.GetMethod.Name

        End Try

        ' 0 means RunSql reported Ok. -255 means a lock, another RunSql error, or an exception,
        ' each described in PO_ErrMsg.
        Return RtnCode

    End Function


End Class
