Imports MiteRio.MDL_C22_001
Imports MiteRio.MDL_C22_Main
Imports System.IO
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports System
Imports System.Collections.Generic
Imports FarPoint.Win

Partial Module MDL_C22_004_Sir

#Region "グローバル"

    Private m_OneErrMsg As gtypErrMsg   'エラーメッセージ格納
    Private m_SyoriCnt As gtypSyoriCnt  'データ毎の処理数ｶｳﾝﾄ

    '取込チェックエラー情報を格納
    Private m_ImpDataErrLst As New List(Of typImpErr)
    '伝票単位
    Private m_ImpDataErrLst_Den As New List(Of typImpErr_Den)


    Private m_SirHdLst As New List(Of CLS_D31_Sir.gtypSirHd)

    'インポートエラー時に処理メッセージに表示するエラー一覧を格納するリスト
    Private m_ImpErrLst As New List(Of typImpErr)
    'インポート警告（登録は行われるが、データを確認すべき項目）時に処理メッセージに表示する警告一覧を格納するリスト
    Private m_ImpWrnLst As New List(Of typImpErr)

    Private m_SeiqSimChk As typSeiqSimChk

    Private m_ds_ImpSir As DataSet = Nothing               'データインポート用データセット
    Private m_dtImp As DataTable = Nothing                 'データインポート用データテーブル

#End Region

#Region "項目ﾘｽ登録"

    ''' <summary>
    ''' 仕入データの項目リスト登録
    ''' </summary>
    ''' <returns></returns>
    Public Function MakeKoumokuList_Sir(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success and -255 if an exception is thrown while building the list.
        MakeKoumokuList_Sir = -255
        Dim wKoumoku As KoumokuLabel
        wKoumoku = Nothing
        Try

            PO_ErrMsg = ""

            ' The list is rebuilt from scratch on every call, so calling this again cannot add
            ' duplicates.
            g_labelList_Sir.Clear()

            Dim lngCnt As Integer = -1

            'ヘッダー部
            Do
                lngCnt = lngCnt + 1
                wKoumoku = Nothing
                ' Reset on every pass so nothing from the previous item carries over. Without it,
                ' a pass that sets no text would add the previous label a second time.
                wKoumoku.Initialize()
                wKoumoku.isKoumokuType = enmKoumoku.hd
                wKoumoku.labelPoint = New Point
                wKoumoku.labelVisible = False
                wKoumoku.isSelected = True
                Select Case lngCnt
                    Case 0
                        wKoumoku.labelTag = "BUKA_CD"
                        wKoumoku.labelText = "部課ｺｰﾄﾞ"
                        wKoumoku.colType = enmColType.str
                    Case 1
                        wKoumoku.labelTag = "JIGYOU_CD"
                        wKoumoku.labelText = "事業所ｺｰﾄﾞ"
                        wKoumoku.colType = enmColType.str
                    Case 2
                        wKoumoku.labelTag = "GENKAKE_FL"
                        wKoumoku.labelText = "現掛区分"
                        wKoumoku.colType = enmColType.int
                    Case 3
                        wKoumoku.labelTag = "TAX_PROC_FL"
                        wKoumoku.labelText = "税処理区分"
                        wKoumoku.colType = enmColType.int
                    Case 4
                        wKoumoku.labelTag = "ZEIRIT"
                        wKoumoku.labelText = "消費税等率"
                        wKoumoku.colType = enmColType.int

                    Case Else
                        ' The loop stops at the first number with no case, so item numbers must
                        ' stay contiguous. Any gap must be listed as an empty case.
                        Exit Do
                End Select

                ' An item with empty text is never registered, even when its case ran.
                If wKoumoku.labelText <> "" Then
                    '名前（ラベルテキスト）が空のラベルは登録しない
                    g_labelList_Sir.Add(wKoumoku)
                End If

            Loop

            lngCnt = -1
            'グリッド部
            Do
                lngCnt = lngCnt + 1
                wKoumoku = Nothing
                wKoumoku.Initialize()
                wKoumoku.isKoumokuType = enmKoumoku.gr

                Select Case lngCnt
                    Case 0
                        ' DEN_NO is importable only when slip numbers are entered by hand.
                        ' Otherwise this pass sets no text and the item is not registered.
                        If g_Saiban.SaibanHou_Sir = FKDef.genmSaibanHou.Nyuryoku Then
                            wKoumoku.labelTag = "DEN_NO"
                            wKoumoku.labelText = "伝票No"
                            wKoumoku.isHdCol = True
                        End If
                    Case 1
                        wKoumoku.labelTag = "DEN_YMD"
                        wKoumoku.labelText = "仕入日"
                        wKoumoku.colType = enmColType.str
                        wKoumoku.isHdCol = True
                    Case 2
                        wKoumoku.labelTag = "SIRSK_CD"
                        wKoumoku.labelText = "仕入先コード"
                        wKoumoku.colType = enmColType.str
                        wKoumoku.isHdCol = True
                    Case 3
                        wKoumoku.labelTag = "START_YMD"
                        wKoumoku.labelText = "開始日"
                        wKoumoku.colType = enmColType.str
                        wKoumoku.isHdCol = True
                    Case 4
                        wKoumoku.labelTag = "HAIT_YMD"
                        wKoumoku.labelText = "配達日"
                        wKoumoku.colType = enmColType.str
                        wKoumoku.isHdCol = True
                    Case 5
                        wKoumoku.labelTag = "HIN_CD"
                        wKoumoku.labelText = "商品コード"
                        wKoumoku.colType = enmColType.str
                    Case 6
                        wKoumoku.labelTag = "SOUKO_CD"
                        wKoumoku.labelText = "倉庫コード"
                        wKoumoku.colType = enmColType.str
                    Case 7
                        wKoumoku.labelTag = "SUR"
                        wKoumoku.labelText = "仕入数量"
                        wKoumoku.colType = enmColType.dec
                    Case 8
                        wKoumoku.labelTag = "KIN"
                        wKoumoku.labelText = "仕入金額"
                        wKoumoku.colType = enmColType.dec

                    Case Else
                        Exit Do
                End Select

                If wKoumoku.labelText <> "" Then
                    '名前（ラベルテキスト）が空のラベルは登録しない
                    g_labelList_Sir.Add(wKoumoku)
                End If

            Loop

            lngCnt = -1
            '詳細 大項目
            Do
                lngCnt = lngCnt + 1
                wKoumoku = Nothing
                wKoumoku.Initialize()
                wKoumoku.isKoumokuType = enmKoumoku.dgdet1

                ' Each number has a fixed grid slot: column is the number divided by 7 (rounded
                ' down), row is the number Mod 7. For example, 15 (GOTANTOU) goes to column 2, row
                ' 1. Reserved numbers still take a slot, which keeps later items in place.
                wKoumoku.labelPoint = New Point(CInt(Math.Floor(lngCnt / 7)), lngCnt Mod 7)
                wKoumoku.labelVisible = True
                wKoumoku.isHdCol = True
                Select Case lngCnt
                    Case 0
                        wKoumoku.labelTag = "SIME_YMD"
                        wKoumoku.labelText = "支払締日"
                        wKoumoku.colType = enmColType.str
                    Case 1
                        wKoumoku.labelTag = "SIYO_NITTEI"
                        wKoumoku.labelText = "使用日程"
                        wKoumoku.colType = enmColType.str
                    Case 2
                        wKoumoku.labelTag = "HAIT_TIME"
                        wKoumoku.labelText = "納品時刻"
                        wKoumoku.colType = enmColType.str
                    Case 3
                        wKoumoku.labelTag = "HAIT_KBN"
                        wKoumoku.labelText = "配達区分"
                        wKoumoku.colType = enmColType.str
                    Case 4
                        wKoumoku.labelTag = "HAIT_JOKEN"
                        wKoumoku.labelText = "配達条件"
                        wKoumoku.colType = enmColType.str
                    Case 5
                        wKoumoku.labelTag = "TAN_CD"
                        wKoumoku.labelText = "担当者コード"
                        wKoumoku.colType = enmColType.str
                    Case 6
                        wKoumoku.labelTag = "KEIJO_FL"
                        wKoumoku.labelText = "計上フラグ"
                        wKoumoku.colType = enmColType.int
                    Case 7
                        wKoumoku.labelTag = "END_YMD"
                        wKoumoku.labelText = "返却日"
                        wKoumoku.colType = enmColType.str
                    Case 8
                        wKoumoku.labelTag = "HENK_TIME"
                        wKoumoku.labelText = "返却時刻"
                        wKoumoku.colType = enmColType.str
                    Case 9
                        wKoumoku.labelTag = "HENK_KBN"
                        wKoumoku.labelText = "返却区分"
                        wKoumoku.colType = enmColType.str
                    Case 10
                        wKoumoku.labelTag = "HENK_JOKEN"
                        wKoumoku.labelText = "返却条件"
                        wKoumoku.colType = enmColType.str
                    Case 11
                        wKoumoku.labelTag = "KIKAN"
                        wKoumoku.labelText = "期間"
                        wKoumoku.colType = enmColType.str
                    Case 14
                        wKoumoku.labelTag = "TIKU_CD"
                        wKoumoku.labelText = "地区コード"
                        wKoumoku.colType = enmColType.str
                    Case 15
                        wKoumoku.labelTag = "GOTANTOU"
                        wKoumoku.labelText = "先方担当者"
                        wKoumoku.colType = enmColType.str
                    Case 16
                        wKoumoku.labelTag = "KENMEI"
                        wKoumoku.labelText = "件名"
                        wKoumoku.colType = enmColType.str
                    Case 21
                        wKoumoku.labelTag = "CHOKUSO_CD"
                        wKoumoku.labelText = "直送先コード"
                        wKoumoku.colType = enmColType.str
                    Case 22
                        wKoumoku.labelTag = "CHOKUSO_NM1"
                        wKoumoku.labelText = "直送先名１"
                        wKoumoku.colType = enmColType.str
                    Case 23
                        wKoumoku.labelTag = "CHOKUSO_NM2"
                        wKoumoku.labelText = "直送先名２"
                        wKoumoku.colType = enmColType.str
                    Case 24
                        wKoumoku.labelTag = "POST_NO"
                        wKoumoku.labelText = "直送先郵便番号"
                        wKoumoku.colType = enmColType.str
                    Case 25
                        wKoumoku.labelTag = "ADR1"
                        wKoumoku.labelText = "直送先住所１"
                        wKoumoku.colType = enmColType.str
                    Case 26
                        wKoumoku.labelTag = "ADR2"
                        wKoumoku.labelText = "直送先住所２"
                        wKoumoku.colType = enmColType.str
                    Case 27
                        wKoumoku.labelTag = "TELNO"
                        wKoumoku.labelText = "直送先電話番号"
                        wKoumoku.colType = enmColType.str
                    Case 28
                        wKoumoku.labelTag = "TEKI_CD"
                        wKoumoku.labelText = "摘要コード"
                        wKoumoku.colType = enmColType.str
                    Case 29
                        wKoumoku.labelTag = "TEKI_NM1"
                        wKoumoku.labelText = "摘要名１"
                        wKoumoku.colType = enmColType.str
                    Case 30
                        wKoumoku.labelTag = "TEKI_NM2"
                        wKoumoku.labelText = "摘要名２"
                        wKoumoku.colType = enmColType.str
                    Case 31
                        wKoumoku.labelTag = "MEMO"
                        wKoumoku.labelText = "メモ"
                        wKoumoku.colType = enmColType.str
                    Case 32
                        wKoumoku.labelTag = "TORIHIKI_HOU"
                        wKoumoku.labelText = "取引方法"
                        wKoumoku.colType = enmColType.str
                    ' These empty cases keep the loop running through unused numbers. Without them
                    ' Case Else would stop the loop at 12, and TIKU_CD and every later item would
                    ' never be registered.
                    Case 12, 13, 17 To 20, 33 To 42

                    Case Else
                        Exit Do
                End Select

                If wKoumoku.labelText <> "" Then
                    '名前（ラベルテキスト）が空のラベルは登録しない
                    g_labelList_Sir.Add(wKoumoku)
                End If

            Loop


            lngCnt = -1
            '詳細 商品（明細）項目
            Do
                lngCnt = lngCnt + 1
                wKoumoku = Nothing
                wKoumoku.Initialize()
                wKoumoku.isKoumokuType = enmKoumoku.dgdet2

                ' There are six rows per column here. For example, 12 (BIKOU) goes to column 2,
                ' row 0, and 14 (CHECK_MK) goes to column 2, row 2.
                wKoumoku.labelPoint = New Point(CInt(Math.Floor(lngCnt / 6)), lngCnt Mod 6)
                wKoumoku.labelVisible = True
                Select Case lngCnt
                    Case 0
                        wKoumoku.labelTag = "DENKU_CD"
                        wKoumoku.labelText = "伝区コード"
                        wKoumoku.colType = enmColType.str
                    Case 1
                        wKoumoku.labelTag = "HIN_NM1"
                        wKoumoku.labelText = "品名"
                        wKoumoku.colType = enmColType.str
                    Case 2
                        wKoumoku.labelTag = "KIKAKU"
                        ' The label text comes from a setting. If that setting is empty, KIKAKU is
                        ' not registered.
                        wKoumoku.labelText = FK01.gstrKIKAKU_TITLE
                        wKoumoku.colType = enmColType.str
                    Case 3
                        wKoumoku.labelTag = "HIN_SYU_CD"
                        wKoumoku.labelText = "商品種別ｺｰﾄﾞ"
                        wKoumoku.colType = enmColType.str
                    Case 4
                        wKoumoku.labelTag = "TANI_NM"
                        wKoumoku.labelText = "単位"
                        wKoumoku.colType = enmColType.str
                    Case 6
                        wKoumoku.labelTag = "TANKA"
                        wKoumoku.labelText = "仕入単価"
                        wKoumoku.colType = enmColType.dec
                    Case 7
                        wKoumoku.labelTag = "KAZEI_CD"
                        wKoumoku.labelText = "課税区分コード"
                        wKoumoku.colType = enmColType.str
                    Case 12
                        wKoumoku.labelTag = "BIKOU"
                        wKoumoku.labelText = "備考"
                        wKoumoku.colType = enmColType.str
                    Case 13
                        wKoumoku.labelTag = "BIKOU2"
                        wKoumoku.labelText = "備考２"
                        wKoumoku.colType = enmColType.str

                    Case 14
                        wKoumoku.labelTag = "CHECK_MK"
                        wKoumoku.labelText = "チェックマーク"
                        wKoumoku.colType = enmColType.int
                    ' These empty cases keep the loop running past unused numbers so that BIKOU,
                    ' BIKOU2 and CHECK_MK are still reached. Case Else ends the loop at the first
                    ' number with no case.
                    Case 5, 8 To 11, 15 To 35

                    Case Else
                        Exit Do
                End Select

                If wKoumoku.labelText <> "" Then
                    '名前（ラベルテキスト）が空のラベルは登録しない
                    g_labelList_Sir.Add(wKoumoku)
                End If

            Loop

            MakeKoumokuList_Sir = 0

        Catch ex As Exception

            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
            Exit Function

        End Try

    End Function


#End Region

#Region " インポート処理 "

    ''' <summary>
    ''' テキストデータをインポートする。
    ''' </summary>
    ''' <param name="PI_OwnerForm">処理進捗表示フォーム表示の際のオーナーフォーム</param>
    ''' <param name="PI_FullPath">取込元ファイルフルパス</param>
    ''' <param name="PI_IsIncludeHeader">一行目（ヘッダ行）取込要否フラグ</param>
    ''' <param name="PI_ErrLogFullPath">エラーログ作成要の場合のフルパス</param>
    ''' <param name="PI_ErrImportFullPath">未処理データ取込の場合のファイルパス</param>
    ''' <param name="PI_JikkouLogFullPath">取込済データ削除の場合の取込処理結果作成ファイルフルパス</param>
    ''' <param name="PO_SyoriCnt">処理件数</param>
    ''' <param name="PO_ErrMsg">エラー時エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DataImport_Sir(ByVal PI_OwnerForm As Form, _
                                   ByVal PI_FullPath As String, _
                                   ByVal PI_IsIncludeHeader As Boolean, _
                                   ByVal PI_ErrLogFullPath As String, _
                                   ByVal PI_ErrImportFullPath As String, _
                                   ByVal PI_JikkouLogFullPath As String, _
                                   ByVal PI_CaractorCode As enmCharactorCode, _
                                   ByVal PI_Separator As Char, _
                                   ByRef PO_SyoriCnt As gtypSyoriCnt, _
                                   ByRef PO_ErrMsg As String, _
                                   ByRef PO_SaiWrnMsg As String) As Integer

        ' Return codes are: -255 for an exception or an early failure; -50 for data errors; 100
        ' when cancelled; -100 or -150 passed through from InsertSirDataFromList; 10 when saved
        ' with warnings; 0 for success. Every GoTo STEP3_END returns the value already set at that
        ' point.
        DataImport_Sir = -255
        Dim wRtn As Integer

        Dim wIsTransactionStart As Boolean = False
        Dim wfrmSyori As FRM_COM09_001 = Nothing
        Dim wsw As StreamWriter = Nothing   '取込データテキストファイル

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            PO_SyoriCnt.Initialize()
            m_SyoriCnt.Initialize()

            ' Module-level state lives on between calls. The data set and all lists are rebuilt
            ' here so nothing from a previous import leaks in.
            If Not m_ds_ImpSir Is Nothing Then
                m_ds_ImpSir.Dispose()
                m_ds_ImpSir = Nothing
            End If
            m_ds_ImpSir = New DataSet

            m_SirHdLst.Clear()

            m_ImpErrLst.Clear()
            m_ImpWrnLst.Clear()

            m_ImpDataErrLst_Den.Clear()

            m_SeiqSimChk.Initialize()

            g_Errmsg.Clear()

            '税処理区分の取得用商品種別ｺｰﾄﾞを取得
            g_sHinSyuCd_Zei = ""
            ' A result of 0 stores the item kind code used for tax. A negative result aborts. Any
            ' positive result leaves g_sHinSyuCd_Zei empty and the import goes on.
            Select Case FK02.FK02_Search_Hin(FK01.gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
                Case 0
                    g_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD
                Case Is < 0
                    GoTo STEP3_END
            End Select

            '伝区ｺｰﾄﾞがこの中にどれか一つでも存在しない場合はエラーとする
            Select Case FK07.FK07_SetDenkuLst("1", g_DenkuAll, Nothing, PO_ErrMsg, 1, "", False)
                Case 0
                ' Result 15 gets its own message. Any other non-zero result keeps the message
                ' already placed in PO_ErrMsg by FK07_SetDenkuLst.
                Case 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "（仕入伝区マスタのデータが不足しています。）"
                    GoTo STEP3_END
                Case Else
                    GoTo STEP3_END
            End Select

            ClearKoumokuSelected()
            For ii As Integer = 0 To m_Koumoku.Koumoku_Sir.Count - 1
                SetKoumokuSelected(m_Koumoku.Koumoku_Sir(ii).ID)
            Next

            wfrmSyori = New FRM_COM09_001(PI_OwnerForm, _
                                           True, _
                                           New String() {"インポートファイルの読み込み", _
                                                         "登録する伝票データの内容を作成", _
                                                        m_SyoriNm(CInt(m_taisyo)) & "データの登録"})

            '字句解析
            Dim wLineTextArray() As String = New String(0) {}
            ' Code page 65001 is UTF-8 and 932 is Shift-JIS. Any setting other than utf8 is read
            ' as Shift-JIS. ReadAllLines splits at every line break, even inside quotes, which is
            ' why KaigyoChk is run later.
            If PI_CaractorCode = enmCharactorCode.utf8 Then
                wLineTextArray = System.IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(65001))
            Else
                wLineTextArray = System.IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(932))
            End If

            wRtn = ReadImportDataToList(wfrmSyori, wLineTextArray, PI_Separator, PI_FullPath, PI_IsIncludeHeader, PO_ErrMsg)
            Select Case wRtn
                Case 0
                    ' With zero valid rows the import always stops. An error log is written only
                    ' if errors were collected.
                    If m_ds_ImpSir.Tables("SirImp").Rows.Count = 0 Then
                        '全チェック時には必ずエラーのためここはない
                        If m_ImpErrLst.Count > 0 Then
                            DataImport_Sir = -50
                            m_OneErrMsg.Initialize()
                            If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & _
                                                        "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & _
                                                        "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)
                        End If
                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                        GoTo STEP3_END
                    Else
                        '全チェックで、正常なデータがあった場合でもエラー時は処理中断のため
                        'ここでエラー一覧を表示する必要はない。
                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                            If m_ImpErrLst.Count > 0 Then
                                DataImport_Sir = -50
                                m_OneErrMsg.Initialize()
                                If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                                    m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & _
                                                            "エラーログを作成できませんでした。"
                                Else
                                    m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & _
                                                            "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                                End If
                                g_Errmsg.Add(m_OneErrMsg)
                                PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                                GoTo STEP3_END
                            End If
                        End If
                    End If
                Case 100
                    DataImport_Sir = 100
                    GoTo STEP3_END

                ' A failure before any row was added can still have collected data errors, so the
                ' log is written before leaving.
                Case Else
                    '全チェック以外のケースで一行目や２行目にエラーがあった場合は
                    '中断となるためここで処理を抜ける
                    If m_ImpErrLst.Count > 0 Then
                        DataImport_Sir = -50
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & _
                                                    "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & _
                                                    "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        g_Errmsg.Add(m_OneErrMsg)
                    End If
                    GoTo STEP3_END

            End Select


            '仕入伝票単位でリストを作成
            'DB追加処理は別に行う
            wRtn = MakeSirLst(wfrmSyori, wLineTextArray, PI_IsIncludeHeader, PO_ErrMsg)
            Select Case wRtn
                Case 0
                    If m_ImpErrLst.Count > 0 Then   'エラーがある場合はエラー一覧を表示する

                        'エラー時は中止するかを確認する
                        '中止する場合には、エラーヘッダを残したエラーログを作成する
                        '中止しない場合には、エラーにならなかったデータのみでインポート処理を続行する
                        'エラーヘッダや既存の情報はエラーログに残る。
                        '未処理データはエラーログではなくテキストファイルに保存する。
                        DataImport_Sir = -50
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & _
                                                    "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & _
                                                    "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        ' AllErr stops here, before any database work. The other modes log the
                        ' errors, write the skipped rows to PI_ErrImportFullPath, and go on with
                        ' the remaining slips.
                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                            m_OneErrMsg.strErrMsg += vbCrLf & "取込処理を中断します。"
                            g_Errmsg.Add(m_OneErrMsg)
                            GoTo STEP3_END
                        Else
                            g_Errmsg.Add(m_OneErrMsg)
                            m_OneErrMsg.Initialize()
                            If MakeErrImportFile(m_ImpDataErrLst, PI_ErrImportFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを" & PI_ErrImportFullPath & " に作成しました。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)

                            ' If every slip was skipped there is nothing to save, so no
                            ' transaction is started.
                            If m_SirHdLst.Count = 0 Then
                                PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                                GoTo STEP3_END
                            End If
                        End If
                    End If
                Case 100
                    DataImport_Sir = 100
                    GoTo STEP3_END

                Case Else
                    GoTo STEP3_END

            End Select

            '-------------------------------
            'インポートしたデータの登録処理
            '-------------------------------

            If FK01.gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo STEP3_END
            End If
            ' The flag is set only after BeginTrans succeeds, so RollBack is never called on a
            ' transaction that was not started.
            wIsTransactionStart = True

            '仕入データの振分けDB登録処理を行う
            wRtn = InsertSirDataFromList(wfrmSyori, PO_ErrMsg, PO_SaiWrnMsg)
            Select Case wRtn
                Case 0

                Case -100, 100, -150
                    DataImport_Sir = wRtn
                    GoTo STEP3_END

                Case Else
                    GoTo STEP3_END
            End Select

            FK01.gcnnMain.Commit()
            ' The flag is cleared right after Commit so the Finally block does not roll back
            ' committed slips.
            wIsTransactionStart = False

            ' Counts are handed back only after the commit. On any failure, PO_SyoriCnt stays as
            ' it was initialized at the start.
            PO_SyoriCnt = m_SyoriCnt

            ' Warnings do not undo the commit. They are written to the same log path as errors,
            ' and the function returns 10.
            If m_ImpWrnLst.Count > 0 Then
                DataImport_Sir = 10

                'エラー一覧をエラーログファイルに出力
                If MakeErrLogFile(m_ImpWrnLst, PI_ErrLogFullPath) <> 0 Then
                    PO_ErrMsg = "取込データに警告がありましたが、" & vbCrLf & _
                                "エラーログを作成できませんでした。"
                Else
                    PO_ErrMsg = "取込データに警告がありました。" & vbCrLf & _
                                "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                End If
            Else
                DataImport_Sir = 0
            End If

        Catch ex As Exception

            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
            Exit Function

        Finally

            ' Leaving the Try by GoTo STEP3_END or by Exit Function still runs this block. Because
            ' of that, any failure after BeginTrans, including a failed InsertSirDataFromList, is
            ' rolled back here.
            If wIsTransactionStart Then
                'データ登録処理中にError終了した場合
                FK01.gcnnMain.RollBack()
                wIsTransactionStart = False
            End If

            ' Failures while closing are swallowed so they cannot replace the result or message
            ' already set.
            Try
                If wfrmSyori IsNot Nothing Then
                    wfrmSyori.Close()
                    wfrmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Try
                If wsw IsNot Nothing Then
                    wsw.Close()
                    wsw = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

STEP3_END:
        Exit Function

    End Function


    ''' <summary>
    ''' 取込データからデータセットへの格納部分
    ''' </summary>
    ''' <param name="PI_frmSyori">インポート状況表示フォーム</param>
    ''' <param name="PO_sLineArray">２次元配列のテキスト格納</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadImportDataToList(ByRef PI_frmSyori As FRM_COM09_001, _
                                          ByRef PO_sLineArray() As String, _
                                          ByVal PI_Separator As Char, _
                                          ByVal PI_FullPath As String, _
                                          ByVal PI_IsIncludeHeader As Boolean, _
                                          ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 when all lines are read, 100 on cancel, and -255 on an exception or a check
        ' failure. Data errors in a row do not make the result non-zero; they are gathered in
        ' m_ImpErrLst.
        ReadImportDataToList = -255

        Dim lngStart As Integer = 0
        Dim strAryLine_HanbaiKin() As String
        Dim wIsImpErr As Boolean = False
        Dim wImpDataErrLst_Den As New typImpErr_Den
        Dim wOldDenNo As String = ""
        Dim wKoumoku As New KoumokuDef

        Dim wDenKey As String = ""

        Try

            ' The list of skipped rows is cleared here, not in DataImport_Sir, so each read starts
            ' empty.
            m_ImpDataErrLst.Clear()
            m_ImpDataErrLst_Den.Clear()

            PO_ErrMsg = ""
            'ファイル先頭行の項目名取込フラグに応じた開始行の設定
            If PI_IsIncludeHeader = True Then
                lngStart = 1
            Else
                lngStart = 0
            End If

            ' Progress for step 0 counts every line, including the header and blank lines.
            PI_frmSyori.ShowProgress(0, 0, PO_sLineArray.Length)

            'データセットの設定処理
            '-----------------------

            '取込データをデータテーブルに設定するための処理
            'データテーブルの作成 ～ 項目情報の設定
            m_dtImp = New DataTable("SirImp")

            'ユーザー定義項目リストを基に、データセットの設定を行う
            'データセットにユーザー定義の項目リストを基に項目を設定する
            If SetData_DataTable(g_labelList_Sir, m_dtImp, PO_ErrMsg) <> 0 Then
                GoTo STEP2_END
            End If

            '取込対象行数のチェック
            If PO_sLineArray.Length < lngStart Then
                PO_ErrMsg = "テキストファイル内に取込可能なデータがありません。"
                GoTo STEP2_END
            End If

            '取込データの項目に改行コードがあるかどうか（コンマなど取込時の区切り文字は改行）
            'また、開始クォートと終了クォートのあるなしの整合性の確認（データ内にコンマがある場合など)
            If KaigyoChk(PO_sLineArray, PI_Separator, lngStart, PO_ErrMsg) <> 0 Then
                PO_ErrMsg = "取込データの項目の一部で改行コードが使用されている、" & vbCrLf & _
                            "または「""」が前後どちらか一方にしかついていないため、インポートできません。" & vbCrLf & _
                            "エラー原因を取り除いて再度取込して下さい。"
                GoTo STEP2_END
            End If

            If KoumokuChk(PO_sLineArray, PI_Separator, m_ImpErrLst, lngStart, PO_ErrMsg) <> 0 Then
                GoTo STEP2_END
            End If

            '------------------------------------------
            '取込データのリストへの読み込み処理
            '------------------------------------------
            For ii As Integer = lngStart To PO_sLineArray.Length - 1

                ' A blank line adds no row but still advances the progress bar and the cancel
                ' check.
                If PO_sLineArray(ii).Trim = "" Then GoTo STEP2RTN_NEXT      '空行（内容がない場合）は取込対象外

                Dim wNewRow As DataRow = m_dtImp.NewRow

                wIsImpErr = False
                wDenKey = ""
                strAryLine_HanbaiKin = Nothing
                strAryLine_HanbaiKin = Split(PO_sLineArray(ii), PI_Separator)
                ' A failure here marks the row as in error but does not stop the read.
                If DeleteKakomi(strAryLine_HanbaiKin, m_ImpErrLst, ii, PO_ErrMsg) <> 0 Then
                    wIsImpErr = True
                End If

                wNewRow("RowIdxInTxtFile") = CInt(ii) + 1
                ' Field jj is read as the jj-th item of Koumoku_Sir, so column order in the file
                ' must match that list. A line with fewer fields makes the index throw, and the
                ' Catch then ends the read with -255.
                For jj As Integer = 0 To m_Koumoku.Koumoku_Sir.Count - 1
                    wKoumoku.Initialize()
                    wKoumoku = m_Koumoku.Koumoku_Sir(jj)
                    ' A non-zero result here is a processing failure and aborts the read. Bad data
                    ' only sets wIsImpErr and adds to m_ImpErrLst.
                    If ReadImportDataToNewRow_Sir(wKoumoku, _
                                             wNewRow, _
                                             strAryLine_HanbaiKin(jj).Trim, _
                                             m_ImpErrLst, _
                                             ii, _
                                             wIsImpErr, _
                                             wDenKey, _
                                             PO_ErrMsg) <> 0 Then
                        GoTo STEP2_END
                    End If
                Next

                'データの関連項目にデフォルト値を設定
                If SetImportDataDefault(wNewRow, m_ImpErrLst, ii, wIsImpErr, PO_ErrMsg) <> 0 Then
                    GoTo STEP2_END
                End If

                'エラーチェック等（データ取込後のチェック）を行う
                If ImportDataErrChk_Sir(wNewRow, m_ImpErrLst, ii, wIsImpErr, PO_ErrMsg) <> 0 Then
                    GoTo STEP2_END
                End If

                '項目情報（文字列）を付加
                wNewRow("IMP_KEY") = wDenKey

                If wOldDenNo <> wNewRow("IMP_KEY").ToString Then
                    wOldDenNo = wNewRow("IMP_KEY").ToString
                End If

                ' Each erroneous row records its slip key, so a slip can be listed more than once.
                If wIsImpErr Then
                    wImpDataErrLst_Den.Imp_Key = wNewRow("IMP_KEY").ToString
                    m_ImpDataErrLst_Den.Add(wImpDataErrLst_Den)
                End If

                ' Rows with errors are still added. Rows are kept or dropped later by slip key.
                m_dtImp.Rows.Add(wNewRow)

STEP2RTN_NEXT:
                PI_frmSyori.ShowProgress(0, ii + 1, PO_sLineArray.Length)
                ' DoEvents lets the cancel button be handled. Cancel is checked once after each
                ' line.
                Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    ReadImportDataToList = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo STEP2_END
                End If

            Next ii

            ' The table joins the data set only after every line is read. The caller uses
            ' Tables("SirImp") only when 0 is returned.
            m_ds_ImpSir.Tables.Add(m_dtImp)

            ReadImportDataToList = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

STEP2_END:

    End Function


#End Region


End Module
