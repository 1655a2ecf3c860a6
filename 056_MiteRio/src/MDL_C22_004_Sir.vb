' Imports purchase slips from a delimited text file into the database, and separately bulk-deletes
' purchase slips, sharing module-level lists and counters across the steps. DataImport_Sir drives
' the import. It reads every line, then ReadImportDataToList turns each non-blank line into a row
' of the SirImp table through ReadImportDataToNewRow_Sir, SetImportDataDefault and
' ImportDataErrChk_Sir. MakeSirLst groups those rows by their composite IMP_KEY into header
' structures with detail and tax lines, and InsertSirDataFromList writes them inside one
' transaction that DataImport_Sir commits or rolls back. MakeKoumokuList_Sir must have filled
' g_labelList_Sir first, because the import table's columns are built from it. DataDeleteSir is a
' separate path that loads the slips chosen for bulk deletion and deletes them in one transaction.
Imports MiteRio.MDL_C22_001
Imports MiteRio.MDL_C22_Main
Imports System.IO
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports System
Imports System.Collections.Generic
Imports FarPoint.Win
Imports FarPoint.Win.Spread.Model
Imports MiteRio.MDL_C22_004

Partial Module MDL_C22_004_Sir

#Region "グローバル"

    ''' <summary>
    ''' Scratch message reused for every entry put into g_Errmsg: it is re-initialized, given its
    ''' text and then added.
    ''' </summary>
    Private m_OneErrMsg As gtypErrMsg   'エラーメッセージ格納
    ''' <summary>
    ''' Counts for the current import. MakeSirLst adds one ReadCnt per distinct slip key and
    ''' InsertSirDataFromList adds one WriteCnt per inserted slip. DataImport_Sir copies them to the
    ''' caller only after the commit.
    ''' </summary>
    Private m_SyoriCnt As gtypSyoriCnt  'データ毎の処理数ｶｳﾝﾄ

    '取込チェックエラー情報を格納
    Private m_ImpDataErrLst As New List(Of typImpErr)
    '伝票単位
    Private m_ImpDataErrLst_Den As New List(Of typImpErr_Den)


    ''' <summary>
    ''' Slips that passed every check. MakeSirLst builds them and InsertSirDataFromList inserts them
    ''' in list order. The list is cleared at the start of each import and again at the start of
    ''' each build.
    ''' </summary>
    Private m_SirHdLst As New List(Of CLS_D31_Sir.gtypSirHd)

    'インポートエラー時に処理メッセージに表示するエラー一覧を格納するリスト
    Private m_ImpErrLst As New List(Of typImpErr)
    'インポート警告（登録は行われるが、データを確認すべき項目）時に処理メッセージに表示する警告一覧を格納するリスト
    Private m_ImpWrnLst As New List(Of typImpErr)

    ''' <summary>
    ''' Per-supplier cache of closing dates already checked, so AddToSeiqSimChkLst runs its check
    ''' once per supplier and date within one import.
    ''' </summary>
    Private m_SeiqSimChk As typSeiqSimChk

    ''' <summary>
    ''' Disposed and recreated by each DataImport_Sir call. It receives the table "SirImp" only when
    ''' ReadImportDataToList has handled every line, and MakeSirLst reads that table by name.
    ''' </summary>
    Private m_ds_ImpSir As DataSet = Nothing               'データインポート用データセット
    ''' <summary>
    ''' The import table filled line by line. It joins m_ds_ImpSir only at the end of
    ''' ReadImportDataToList.
    ''' </summary>
    Private m_dtImp As DataTable = Nothing                 'データインポート用データテーブル

#End Region

#Region "項目ﾘｽ登録"

    ''' <summary>
    ''' 仕入データの項目リスト登録
    ''' </summary>
    ''' <returns></returns>
    Public Function MakeKoumokuList_Sir(ByRef PO_ErrMsg As String) As Integer
        ' Fills g_labelList_Sir in four passes, one per item group: header, grid, detail header
        ' and detail line. Each pass counts lngCnt up from 0 and builds one KoumokuDef per number.
        ' The first number with no matching Case ends the pass through Exit Do, so a new item
        ' needs the next free number, not one past a gap. Returns 0 when all passes finish. On an
        ' exception it returns -255 with a message and leaves the list partly filled.
        MakeKoumokuList_Sir = -255
        Dim wKoumoku As MDL_C22_001.KoumokuDef
        wKoumoku = Nothing
        Try

            PO_ErrMsg = ""

            g_labelList_Sir.Clear()

            ' lngCnt starts at -1 because each pass increments it before the Select, so the first
            ' item handled is number 0.
            Dim lngCnt As Integer = -1

            'ヘッダー部
            Do
                lngCnt = lngCnt + 1
                ' Assigning Nothing resets every field of the working item before Initialize runs.
                ' Values such as isHdCol or colType set for the previous number therefore never
                ' carry over.
                wKoumoku = Nothing
                wKoumoku.Initialize()
                wKoumoku.isKoumokuType = enmKoumoku.hd
                ' Header items get a zero label position and stay hidden; they become table
                ' columns rather than labels placed on a screen.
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

                    ' Exit Do ends the header pass; number 5 is the first number without a case
                    ' here.
                    Case Else
                        Exit Do
                End Select

                ' Only items with a label text are added. This is also how numbers that reach an
                ' empty case are skipped.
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
                        ' DEN_NO is defined only when slip numbers are entered by hand. With any
                        ' other numbering method this case leaves labelText empty, so the item is
                        ' not added below, and the pass still continues with number 1.
                        If g_Saiban.SaibanHou_Sir = FKDef.genmSaibanHou.Nyuryoku Then
                            wKoumoku.labelTag = "DEN_NO"
                            wKoumoku.labelText = "伝票No"
                            ' isHdCol marks an item whose value is appended to the slip key when
                            ' it is read (see the end of ReadImportDataToNewRow_Sir). Rows that
                            ' differ in any such value therefore end up in different slips.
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

                    ' The grid pass ends at number 9.
                    Case Else
                        Exit Do
                End Select

                If wKoumoku.labelText <> "" Then
                    '名前（ラベルテキスト）が空のラベルは登録しない
                    g_labelList_Sir.Add(wKoumoku)
                End If

            Loop

            ' Every item in this pass is flagged isHdCol below, so all of its values also take
            ' part in the slip key.
            lngCnt = -1
            '詳細 大項目
            Do
                lngCnt = lngCnt + 1
                wKoumoku = Nothing
                wKoumoku.Initialize()
                wKoumoku.isKoumokuType = enmKoumoku.dgdet1

                ' Items are laid out seven per column. X is lngCnt divided by 7 and rounded down,
                ' and Y is the remainder, so number 9 lands at (1, 2) and number 14 at (2, 0).
                ' Because the position follows the number, a reserved number leaves its slot
                ' empty.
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
                    ' These numbers match a case that sets nothing, so the pass keeps going
                    ' without adding an item and their layout slots stay free. Number 43 is the
                    ' first that reaches Case Else.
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

                ' Detail line items are laid out six per column, so number 7 lands at (1, 1) and
                ' number 14 at (2, 2).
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
                        ' The caption comes from FK01.gstrKIKAKU_TITLE rather than a fixed text.
                        ' The length error for KIKAKU in ReadImportDataToNewRow_Sir uses the same
                        ' caption.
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
                    ' Reserved numbers up to 35 keep the pass running without adding items; number
                    ' 36 ends it.
                    Case 5, 8 To 11, 15 To 35

                    Case Else
                        Exit Do
                End Select

                If wKoumoku.labelText <> "" Then
                    '名前（ラベルテキスト）が空のラベルは登録しない
                    g_labelList_Sir.Add(wKoumoku)
                End If

            Loop

            ' Success is reported only after all four passes have finished.
            MakeKoumokuList_Sir = 0

        Catch ex As Exception

            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            ' The message joins the exception text with the type and method name of frame 0 of a
            ' new stack trace, which is the current method. The same pattern is used by every
            ' method here.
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

        ' The result stays -255 unless a step sets it. Values set below are 0 for success, 10 for
        ' committed with warnings, -50 when data errors were found, 100 for cancelled, and -100 or
        ' -150 passed up from the insert step. A run that continues past errors first sets -50,
        ' and a successful insert then overwrites it with 0 or 10, so callers must also read
        ' g_Errmsg.
        DataImport_Sir = -255
        Dim wRtn As Integer

        ' Tells the Finally block whether a transaction is open. It is set right after BeginTrans
        ' and cleared right after Commit, so every exit in between rolls back.
        Dim wIsTransactionStart As Boolean = False
        Dim wfrmSyori As FRM_COM09_001 = Nothing
        Dim wsw As StreamWriter = Nothing   '取込データテキストファイル

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' Both counters start at zero. The caller's copy is filled only after the commit, so a
            ' failed or cancelled run reports zero counts.
            PO_SyoriCnt.Initialize()
            m_SyoriCnt.Initialize()

            ' The dataset from a previous run is released and replaced, so Tables("SirImp") below
            ' can only be the table added by this run.
            If Not m_ds_ImpSir Is Nothing Then
                m_ds_ImpSir.Dispose()
                m_ds_ImpSir = Nothing
            End If
            m_ds_ImpSir = New DataSet

            ' The module-level lists keep their contents between calls, so each is cleared before
            ' reading. Otherwise errors or slips from the previous file would be reported or
            ' inserted again.
            m_SirHdLst.Clear()

            m_ImpErrLst.Clear()
            m_ImpWrnLst.Clear()

            m_ImpDataErrLst_Den.Clear()

            ' Resets the per-supplier closing date cache used by AddToSeiqSimChkLst.
            m_SeiqSimChk.Initialize()

            g_Errmsg.Clear()

            '税処理区分の取得用商品種別ｺｰﾄﾞを取得
            g_sHinSyuCd_Zei = ""
            ' Looks up the product registered as the tax item to get its product type code, which
            ' UpdateSirStruct puts on every tax line it appends. A negative result aborts the
            ' import. Any positive result leaves the code empty and the import continues.
            Select Case FK02.FK02_Search_Hin(FK01.gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
                Case 0
                    g_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD
                Case Is < 0
                    GoTo STEP3_END
            End Select

            '伝区ｺｰﾄﾞがこの中にどれか一つでも存在しない場合はエラーとする
            Select Case FK07.FK07_SetDenkuLst("1", g_DenkuAll, Nothing, PO_ErrMsg, 1, "", False)
                ' The purchase category list g_DenkuAll loaded here is what
                ' ReadImportDataToNewRow_Sir checks DENKU_CD against. Result 15 gets a fixed
                ' message; any other nonzero result keeps the message set by the call.
                Case 0
                Case 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "（仕入伝区マスタのデータが不足しています。）"
                    GoTo STEP3_END
                Case Else
                    GoTo STEP3_END
            End Select

            ' Marks every item of the current definition as selected, so IsKoumokuSelected later
            ' tells whether a column is present in the file. SetImportDataDefault fills only the
            ' items that are not present.
            ClearKoumokuSelected()
            For ii As Integer = 0 To m_Koumoku.Koumoku_Sir.Count - 1
                SetKoumokuSelected(m_Koumoku.Koumoku_Sir(ii).ID)
            Next

            ' The progress form has three stages, and the first argument of ShowProgress picks
            ' one: 0 while lines are read, 1 while slips are built, 2 while slips are inserted.
            wfrmSyori = New FRM_COM09_001(PI_OwnerForm, _
                                           True, _
                                           New String() {"インポートファイルの読み込み", _
                                                         "登録する伝票データの内容を作成", _
                                                        m_SyoriNm(CInt(m_taisyo)) & "データの登録"})

            '字句解析
            Dim wLineTextArray() As String = New String(0) {}
            ' The whole file is read into memory at once, as UTF-8 (code page 65001) or as
            ' Japanese Shift_JIS (code page 932); any other enum value also uses 932. Each
            ' physical line becomes one record, which is why line breaks inside fields are
            ' rejected during reading.
            If PI_CaractorCode = enmCharactorCode.utf8 Then
                wLineTextArray = System.IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(65001))
            Else
                wLineTextArray = System.IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(932))
            End If

            ' Fills the SirImp table from the lines. A result of 0 means reading finished, 100
            ' means the user cancelled, and anything else means reading stopped early.
            wRtn = ReadImportDataToList(wfrmSyori, wLineTextArray, PI_Separator, PI_FullPath, PI_IsIncludeHeader, PO_ErrMsg)
            Select Case wRtn
                Case 0
                    ' Rows with errors are still added to the table, so zero rows means the file
                    ' has no non-blank line after the header.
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
                ' Cancellation is returned as 100 together with the message set by the reader.
                Case 100
                    DataImport_Sir = 100
                    GoTo STEP3_END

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
            ' MakeSirLst returns 0 even when it rejected slips; rejected slips show up as entries
            ' in m_ImpErrLst.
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
                        ' In stop mode the messages are kept and the import ends. Otherwise the
                        ' rejected slips' original lines are written to PI_ErrImportFullPath so
                        ' they can be corrected and imported again, and the good slips go on to be
                        ' inserted.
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

                            ' When every slip was rejected there is nothing to insert, so the run
                            ' ends with -50 and this message.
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

            If FK01.gcnnMain.BeginTrans <> Com01Def.Com01Err.Ok Then
                ' If the transaction cannot start, nothing has been written yet and the flag stays
                ' False, so no rollback is attempted.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo STEP3_END
            End If
            wIsTransactionStart = True

            '仕入データの振分けDB登録処理を行う
            wRtn = InsertSirDataFromList(wfrmSyori, PO_ErrMsg, PO_SaiWrnMsg)
            Select Case wRtn
                Case 0

                ' These codes from the insert step are passed to the caller unchanged; any other
                ' failure keeps -255. In either case the Finally block rolls back every slip
                ' inserted so far.
                Case -100, 100, -150
                    DataImport_Sir = wRtn
                    GoTo STEP3_END

                Case Else
                    GoTo STEP3_END
            End Select

            ' One commit covers every slip of the run, so the slips are written all together or
            ' not at all. The flag is cleared next so the Finally block does not roll back.
            FK01.gcnnMain.Commit()
            wIsTransactionStart = False

            PO_SyoriCnt = m_SyoriCnt

            ' Entries in m_ImpWrnLst do not stop the import. The data is already committed, the
            ' result becomes 10, and the entries are written to the same log path used for errors.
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
            ' Exit Function inside Catch still runs the Finally block, so an open transaction is
            ' rolled back and the progress form is closed.
            Exit Function

        Finally

            ' Any exit between BeginTrans and Commit arrives here with the flag still set, whether
            ' it came by GoTo, Exit Function or exception.
            If wIsTransactionStart Then
                'データ登録処理中にError終了した場合
                FK01.gcnnMain.RollBack()
                wIsTransactionStart = False
            End If

            ' Closing the form has its own Try, so a failure here cannot replace the result or the
            ' message already set.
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

' Each GoTo that reaches this label leaves the Try block, so the Finally block runs before the
' function returns.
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

        ' Builds the SirImp table from the file lines and adds it to m_ds_ImpSir only when every
        ' line has been handled. Returns 0 on success and 100 on cancel; any other stop keeps -255
        ' and leaves the table out of the dataset. Data errors do not stop the loop: they go into
        ' m_ImpErrLst, and the slip keys of lines with errors go into m_ImpDataErrLst_Den.
        ReadImportDataToList = -255

        Dim lngStart As Integer = 0
        Dim strAryLine_HanbaiKin() As String
        Dim wIsImpErr As Boolean = False
        Dim wImpDataErrLst_Den As New typImpErr_Den
        Dim wOldDenNo As String = ""
        Dim wKoumoku As New KoumokuDef

        Dim wDenKey As String = ""

        Try

            ' Cleared here because MakeSirLst and MakeErrImportFile use these lists for the
            ' current file only.
            m_ImpDataErrLst.Clear()
            m_ImpDataErrLst_Den.Clear()

            PO_ErrMsg = ""
            'ファイル先頭行の項目名取込フラグに応じた開始行の設定
            If PI_IsIncludeHeader = True Then
                ' With a header line the loop starts at index 1, so the first line is neither read
                ' as data nor checked.
                lngStart = 1
            Else
                lngStart = 0
            End If

            ' The progress total is the full line count, including the header and blank lines, and
            ' each pass of the loop advances it by one.
            PI_frmSyori.ShowProgress(0, 0, PO_sLineArray.Length)

            'データセットの設定処理
            '-----------------------

            '取込データをデータテーブルに設定するための処理
            'データテーブルの作成 ～ 項目情報の設定
            m_dtImp = New DataTable("SirImp")

            'ユーザー定義項目リストを基に、データセットの設定を行う
            'データセットにユーザー定義の項目リストを基に項目を設定する
            If SetData_DataTable(g_labelList_Sir, m_dtImp, PO_ErrMsg) <> 0 Then
                ' The table's columns come from g_labelList_Sir, so MakeKoumokuList_Sir must run
                ' first. Later steps also write RowIdxInTxtFile, IMP_KEY and the list index
                ' columns, so the table must contain those as well.
                GoTo STEP2_END
            End If

            '取込対象行数のチェック
            If PO_sLineArray.Length < lngStart Then
                ' Only an empty file with a header expected gives fewer lines than the start
                ' index, for example 0 lines against start 1. A file holding just the header
                ' passes this check and ends with zero rows.
                PO_ErrMsg = "テキストファイル内に取込可能なデータがありません。"
                GoTo STEP2_END
            End If

            '取込データの項目に改行コードがあるかどうか（コンマなど取込時の区切り文字は改行）
            'また、開始クォートと終了クォートのあるなしの整合性の確認（データ内にコンマがある場合など)
            If KaigyoChk(PO_sLineArray, PI_Separator, lngStart, PO_ErrMsg) <> 0 Then
                ' KaigyoChk inspects all lines before any line is read into the table, so a single
                ' broken line stops the whole import with this message.
                PO_ErrMsg = "取込データの項目の一部で改行コードが使用されている、" & vbCrLf & _
                            "または「""」が前後どちらか一方にしかついていないため、インポートできません。" & vbCrLf & _
                            "エラー原因を取り除いて再度取込して下さい。"
                GoTo STEP2_END
            End If

            ' A nonzero result stops reading. The entries KoumokuChk put into m_ImpErrLst are
            ' logged by the Case Else branch of DataImport_Sir.
            If KoumokuChk(PO_sLineArray, PI_Separator, m_ImpErrLst, lngStart, PO_ErrMsg) <> 0 Then
                GoTo STEP2_END
            End If

            '------------------------------------------
            '取込データのリストへの読み込み処理
            '------------------------------------------
            For ii As Integer = lngStart To PO_sLineArray.Length - 1

                ' Blank lines are skipped, but the loop index still counts them. Line numbers in
                ' error messages and in RowIdxInTxtFile therefore match the file.
                If PO_sLineArray(ii).Trim = "" Then GoTo STEP2RTN_NEXT      '空行（内容がない場合）は取込対象外

                Dim wNewRow As DataRow = m_dtImp.NewRow

                ' The error flag and the slip key start fresh for each line.
                wIsImpErr = False
                wDenKey = ""
                strAryLine_HanbaiKin = Nothing
                ' Split cuts at every separator character. Quote marks around fields are handled
                ' next by DeleteKakomi, and its failure only marks the line as erroneous.
                strAryLine_HanbaiKin = Split(PO_sLineArray(ii), PI_Separator)
                If DeleteKakomi(strAryLine_HanbaiKin, m_ImpErrLst, ii, PO_ErrMsg) <> 0 Then
                    wIsImpErr = True
                End If

                ' RowIdxInTxtFile is the 1-based line number in the file, header included: with a
                ' header, index 1 is stored as 2. MakeSirLst subtracts 1 to fetch the original
                ' line text.
                wNewRow("RowIdxInTxtFile") = ii + 1
                ' Field jj of the line is matched with item jj of m_Koumoku.Koumoku_Sir, so the
                ' file's column order must follow the item order. A line with fewer fields than
                ' items makes the array index fail, and the Catch ends the read with -255.
                For jj As Integer = 0 To m_Koumoku.Koumoku_Sir.Count - 1
                    wKoumoku.Initialize()
                    wKoumoku = m_Koumoku.Koumoku_Sir(jj)
                    If ReadImportDataToNewRow_Sir(wKoumoku, _
                                             wNewRow, _
                                             strAryLine_HanbaiKin(jj).Trim, _
                                             m_ImpErrLst, _
                                             ii, _
                                             wIsImpErr, _
                                             wDenKey, _
                                             PO_ErrMsg) <> 0 Then
                        ' ReadImportDataToNewRow_Sir returns nonzero only for failures it cannot
                        ' record as data errors. Data errors come back through wIsImpErr and
                        ' m_ImpErrLst while the read continues.
                        GoTo STEP2_END
                    End If
                Next

                'データの関連項目にデフォルト値を設定
                If SetImportDataDefault(wNewRow, m_ImpErrLst, ii, wIsImpErr, PO_ErrMsg) <> 0 Then
                    ' Defaults run only after every field is read, because they rely on list
                    ' indexes stored by the field step, such as SirskLstIdx and HinLstIdx.
                    GoTo STEP2_END
                End If

                'エラーチェック等（データ取込後のチェック）を行う
                If ImportDataErrChk_Sir(wNewRow, m_ImpErrLst, ii, wIsImpErr, PO_ErrMsg) <> 0 Then
                    ' Cross-field checks come after the defaults because they test values the
                    ' defaults may have filled, such as GENKAKE_FL, DENKU_CD and KAZEI_CD.
                    GoTo STEP2_END
                End If

                '項目情報（文字列）を付加
                wNewRow("IMP_KEY") = wDenKey

                If wOldDenNo <> wNewRow("IMP_KEY").ToString Then
                    wOldDenNo = wNewRow("IMP_KEY").ToString
                End If

                ' A line with any error records its slip key, and MakeSirLst later rejects every
                ' row carrying that key, so one bad line rejects its whole slip.
                If wIsImpErr Then
                    wImpDataErrLst_Den.Imp_Key = wNewRow("IMP_KEY").ToString
                    m_ImpDataErrLst_Den.Add(wImpDataErrLst_Den)
                End If

                ' The row is added even when it has errors, so MakeSirLst can still find every
                ' line of a rejected slip and copy it to the unprocessed list.
                m_dtImp.Rows.Add(wNewRow)

STEP2RTN_NEXT:
                PI_frmSyori.ShowProgress(0, ii + 1, PO_sLineArray.Length)
                ' DoEvents lets the progress form repaint and receive a Cancel click, which is
                ' checked after each line.
                Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    ReadImportDataToList = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo STEP2_END
                End If

            Next ii

            ' The table is attached only here, after the last line. After any earlier stop,
            ' DataImport_Sir does not read it.
            m_ds_ImpSir.Tables.Add(m_dtImp)

            ReadImportDataToList = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            ' No exit statement follows, so execution falls through to STEP2_END with the result
            ' still -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

STEP2_END:

    End Function


#End Region


End Module

Partial Module MDL_C22_004_Sir

#Region "仕入インポート"

#Region "仕入データ取込処理"
    ''' <summary>
    ''' インポートデータの1項目にあたる列の数値を新規レコードの1項目に設定
    ''' </summary>
    ''' <param name="PI_OneKmk">項目定義（入力元のCSV項目にあたるもの）</param>
    ''' <param name="PO_newRow">生成するインポート用テーブルの１行</param>
    ''' <param name="PI_sImpCol">インポートファイルの項目（列）の値</param>
    Private Function ReadImportDataToNewRow_Sir(ByVal PI_OneKmk As KoumokuDef, ByRef PO_newRow As DataRow,
                                                ByVal PI_sImpCol As String, ByRef PO_ImpErrLst As List(Of MDL_C22_001.typImpErr),
                                                ByVal PI_Row As Integer, ByRef PO_blnErrFlg As Boolean,
                                                ByRef PO_strImpKey As String, ByRef PO_ErrMsg As String) As Integer
        ' Validates one field of a line and stores it in the row. Most cases follow the same
        ' pattern: store the trimmed value, check it is present when required, check its form,
        ' compare it with a byte limit, and look the code up in its master list. Data errors add
        ' an entry with the 1-based line number PI_Row + 1 and set PO_blnErrFlg, and the function
        ' still returns 0. It returns -255 only on an exception or an unexpected result from a
        ' lookup or digit check.
        Dim iRtn As Integer = -255  '-255=異常終了
        Dim iChk As Integer = 0
        ' Index returned by the list lookup. When the value is empty, -1 is stored in the row's
        ' index column, and later steps read -1 as no master record.
        Dim idx As Integer = -1
        Try
            '取り込んだ項目の種類に応じてチェックを行う

            Select Case PI_OneKmk.ID
                ' The value is always stored, but it is checked only when slip numbers are entered
                ' by hand.
                Case Is = "DEN_NO"
                    PO_newRow("DEN_NO") = PI_sImpCol.Trim

                    '入力モード時、必須チェック
                    If g_Saiban.SaibanHou_Sir <> genmSaibanHou.Nyuryoku Then Exit Select
                    If PO_newRow("DEN_NO").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝票Noが指定されていません。")
                        PO_blnErrFlg = True
                        Exit Select
                    End If
                    '伝票No入力チェック
                    iChk = CheckDenNo(PO_newRow("DEN_NO"), PO_ImpErrLst, PI_Row, "伝票No", PO_ErrMsg)
                    If iChk <> 0 Then
                        PO_blnErrFlg = True
                        Exit Select
                    End If

                ' The purchase date is required and must be a valid date. It is then checked
                ' against the allowed input range, and each side of the range is tested
                ' separately.
                Case Is = "DEN_YMD"
                    PO_newRow("DEN_YMD") = PI_sImpCol.Trim
                    '未入力、日付チェック
                    If PO_newRow("DEN_YMD").ToString() = "" Then  '必須チェック
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入日が指定されていません。")
                        PO_blnErrFlg = True
                        Exit Select
                    End If
                    If Com06_CheckYmd(PO_newRow("DEN_YMD").ToString()) <> 0 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入日が不正です。")
                        PO_blnErrFlg = True
                        Exit Select
                    End If

                    '更新モード時、入力可能年月日自前チェック
                    If Trim(gunyINP_MIN_YMD) <> "" Then
                        ' The limits are compared as strings, so the order holds only when both
                        ' sides use the same fixed-width date text. An empty limit means no limit
                        ' on that side.
                        If gunyINP_MIN_YMD > PO_newRow("DEN_YMD").ToString() Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入日が入力可能年月日自(" &
                                        ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、取込処理できません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                    '更新モード時、入力可能年月日至前チェック
                    If Trim(gunyINP_MAX_YMD) <> "" Then
                        If gunyINP_MAX_YMD < PO_newRow("DEN_YMD").ToString() Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入日が入力可能年月日至(" &
                                            ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、取込処理できません。")
                            PO_blnErrFlg = True
                        End If
                    End If


                Case Is = "SIME_YMD"
                    PO_newRow("SIME_YMD") = PI_sImpCol.Trim

                    '入力モード時、必須チェック
                    If PO_newRow("SIME_YMD").ToString() = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払締日が指定されていません。")
                        PO_blnErrFlg = True
                        Exit Select
                    End If
                ' Only the text forms of genkKeijo.Keijo and genkKeijo.NoKeijo produced by
                ' ToString are accepted. Anything else is an error, and the row is given Keijo.
                Case Is = "KEIJO_FL"
                    Select Case PI_sImpCol.Trim
                        Case Is = genkKeijo.Keijo.ToString, genkKeijo.NoKeijo.ToString
                            PO_newRow("KEIJO_FL") = PI_sImpCol.Trim
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "計上が不正です。" &
                                                                               "(" & "計上する：" & genkKeijo.Keijo.ToString &
                                                                               "、" & "計上しない：" & genkKeijo.NoKeijo.ToString &
                                                                               "が指定できます）")

                            PO_newRow("KEIJO_FL") = genkKeijo.Keijo
                            PO_blnErrFlg = True
                            Exit Select
                    End Select

                Case Is = "SIYO_NITTEI"
                    PO_newRow("SIYO_NITTEI") = PI_sImpCol.Trim
                    '入力モード時、使用日程チェック
                    If Com06_StrCut(PO_newRow("SIYO_NITTEI"), 40, "L", False) <> PO_newRow("SIYO_NITTEI") Then
                        ' The byte limit check cuts the value to the limit with Com06_StrCut and
                        ' compares the result with the original; if cutting changed it, the value
                        ' is too long. For example, with a limit of 40, a 45-byte text cut to 40
                        ' bytes no longer equals the original.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "使用日程が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' The start date is required. The date check runs only on a non-empty value, so an
                ' empty field adds one entry, not two.
                Case Is = "START_YMD"
                    PO_newRow("START_YMD") = PI_sImpCol.Trim
                    '未入力、日付チェック
                    If PO_newRow("START_YMD").ToString() = "" Then  '必須チェック
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                        PO_blnErrFlg = True
                    End If
                    If PO_newRow("START_YMD").ToString() <> "" Then
                        If Com06_CheckYmd(PO_newRow("START_YMD").ToString()) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "HAIT_YMD"
                    PO_newRow("HAIT_YMD") = PI_sImpCol.Trim
                    '未入力、日付チェック
                    If PO_newRow("HAIT_YMD").ToString() = "" Then  '必須チェック
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が指定されていません。")
                        PO_blnErrFlg = True
                    End If
                    If PO_newRow("HAIT_YMD").ToString() <> "" Then
                        If Com06_CheckYmd(PO_newRow("HAIT_YMD").ToString()) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "HAIT_TIME"
                    PO_newRow("HAIT_TIME") = PI_sImpCol.Trim
                    If PO_newRow("HAIT_TIME").ToString() <> "" Then
                        ' Times are optional; a given value is checked by CheckTime.
                        ' SetSirStructForAdd later reads its first four characters as hours and
                        ' minutes.
                        iChk = CheckTime(PO_newRow("HAIT_TIME"), PO_ImpErrLst, PI_Row, "配達時刻", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If
                    End If

                ' Optional delivery category code. When present, it is checked, limited to 4 bytes
                ' and looked up with AddToHaihenKbnLst. Lookup result 15 clears the code and marks
                ' the line; any other nonzero result aborts with -255.
                Case Is = "HAIT_KBN"
                    PO_newRow("HAIT_KBN") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("HAIT_KBN") <> "" Then
                        iChk = CheckCode(PO_newRow("HAIT_KBN"), PO_ImpErrLst, PI_Row, "配達区分", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("HAIT_KBN"), 4, "L", False) <> PO_newRow("HAIT_KBN") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達区分が" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToHaihenKbnLst(PO_newRow("HAIT_KBN"), genmHaihenFl.UriHaitatu, g_HaitKbnLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("HAIT_KBN") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    ' HaitLstIdx receives the index that was found, or -1 when the field was
                    ' empty.
                    PO_newRow("HaitLstIdx") = idx
                    idx = -1

                Case Is = "HAIT_JOKEN"
                    PO_newRow("HAIT_JOKEN") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("HAIT_JOKEN"), 40, "L", False) <> PO_newRow("HAIT_JOKEN") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達条件が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' The return date is optional; a given value must be a valid date.
                Case Is = "END_YMD"
                    PO_newRow("END_YMD") = PI_sImpCol.Trim
                    If PO_newRow("END_YMD").ToString() <> "" Then
                        '日付チェック
                        If Com06_CheckYmd(PO_newRow("END_YMD").ToString()) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "HENK_TIME"
                    PO_newRow("HENK_TIME") = PI_sImpCol.Trim
                    If PO_newRow("HENK_TIME").ToString() <> "" Then
                        iChk = CheckTime(PO_newRow("HENK_TIME"), PO_ImpErrLst, PI_Row, "返却時刻", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If
                    End If

                ' Handled the same way as HAIT_KBN, but looked up in the return category list
                ' g_HenkKbnLst.
                Case Is = "HENK_KBN"
                    PO_newRow("HENK_KBN") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("HENK_KBN") <> "" Then
                        iChk = CheckCode(PO_newRow("HENK_KBN"), PO_ImpErrLst, PI_Row, "返却区分", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("HENK_KBN"), 4, "L", False) <> PO_newRow("HENK_KBN") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却区分が" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToHaihenKbnLst(PO_newRow("HENK_KBN"), genmHaihenFl.UriHenkyaku, g_HenkKbnLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("HENK_KBN") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("HenkLstIdx") = idx
                    idx = -1

                Case Is = "HENK_JOKEN"
                    PO_newRow("HENK_JOKEN") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("HENK_JOKEN"), 40, "L", False) <> PO_newRow("HENK_JOKEN") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却条件が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "KIKAN"
                    PO_newRow("KIKAN") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("KIKAN"), 8, "L", False) <> PO_newRow("KIKAN") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "期間が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' Handled like the other codes, looked up in the area list g_TikuLst; the index
                ' goes to TikuLstIdx.
                Case Is = "TIKU_CD"
                    PO_newRow("TIKU_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("TIKU_CD") <> "" Then
                        iChk = CheckCode(PO_newRow("TIKU_CD"), PO_ImpErrLst, PI_Row, "地区", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("TIKU_CD"), 4, "L", False) <> PO_newRow("TIKU_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "地区コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("TIKU_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("TikuLstIdx") = idx
                    idx = -1

                ' The supplier code is required. The index stored in SirskLstIdx drives most
                ' defaults in SetImportDataDefault (closing date, area, cash or credit, tax
                ' handling, staff) and the header built by SetSirStructForAdd.
                Case Is = "SIRSK_CD"
                    PO_newRow("SIRSK_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("SIRSK_CD") = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先コードが指定されていません。")
                        PO_blnErrFlg = True

                    Else
                        iChk = CheckCode(PO_newRow("SIRSK_CD"), PO_ImpErrLst, PI_Row, "仕入先", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("SIRSK_CD"), 14, "L", False) <> PO_newRow("SIRSK_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToSirskLst(PO_newRow("SIRSK_CD"), g_SirskLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("SIRSK_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("SirskLstIdx") = idx
                    idx = -1

                    '使用区分チェック
                    If CInt(PO_newRow("SirskLstIdx")) >= 0 AndAlso
                       g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then

                        ' A supplier that exists but whose use flag is not SiyoOn is rejected.
                        ' When the index is -1 this test is skipped.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "GOTANTOU"
                    PO_newRow("GOTANTOU") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("GOTANTOU"), 20, "L", False) <> PO_newRow("GOTANTOU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方担当者が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' The staff code is required whenever this column is in the file; when the column
                ' is absent, SetImportDataDefault fills it.
                Case Is = "TAN_CD"
                    PO_newRow("TAN_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("TAN_CD") = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが指定されていません。")
                        PO_blnErrFlg = True

                    Else
                        iChk = CheckCode(PO_newRow("TAN_CD"), PO_ImpErrLst, PI_Row, "営業担当", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("TAN_CD"), 4, "L", False) <> PO_newRow("TAN_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToTanLst(PO_newRow("TAN_CD"), g_TanLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("TAN_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("TanLstIdx") = idx
                    idx = -1

                Case Is = "KENMEI"
                    PO_newRow("KENMEI") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("KENMEI"), 40, "L", False) <> PO_newRow("KENMEI") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "件名が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' Direct delivery code. Its index in ChokusoLstIdx supplies the name, postal code,
                ' address and phone defaults.
                Case Is = "CHOKUSO_CD"
                    PO_newRow("CHOKUSO_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("CHOKUSO_CD") <> "" Then
                        iChk = CheckCode(PO_newRow("CHOKUSO_CD"), PO_ImpErrLst, PI_Row, "直送先", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("CHOKUSO_CD"), 14, "L", False) <> PO_newRow("CHOKUSO_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToChokusoLst(PO_newRow("CHOKUSO_CD"), g_ChokusoLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("CHOKUSO_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("ChokusoLstIdx") = idx
                    idx = -1

                Case Is = "CHOKUSO_NM1"
                    PO_newRow("CHOKUSO_NM1") = PI_sImpCol.Trim
                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("CHOKUSO_NM1"), 100, "L", False) <> PO_newRow("CHOKUSO_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "CHOKUSO_NM2"
                    PO_newRow("CHOKUSO_NM2") = PI_sImpCol.Trim
                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("CHOKUSO_NM2"), 100, "L", False) <> PO_newRow("CHOKUSO_NM2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "POST_NO"
                    PO_newRow("POST_NO") = PI_sImpCol.Trim
                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("POST_NO"), 8, "L", False) <> PO_newRow("POST_NO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "郵便番号が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "ADR1"
                    PO_newRow("ADR1") = PI_sImpCol.Trim
                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("ADR1"), 100, "L", False) <> PO_newRow("ADR1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先住所１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "ADR2"
                    PO_newRow("ADR2") = PI_sImpCol.Trim
                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("ADR2"), 100, "L", False) <> PO_newRow("ADR2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先住所２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TELNO"
                    PO_newRow("TELNO") = PI_sImpCol.Trim
                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("TELNO"), 15, "L", False) <> PO_newRow("TELNO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "電話番号が" & 15 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' Remark code. Its index in TekiyouLstIdx supplies the remark text defaults.
                Case Is = "TEKI_CD"
                    PO_newRow("TEKI_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("TEKI_CD") <> "" Then
                        iChk = CheckCode(PO_newRow("TEKI_CD"), PO_ImpErrLst, PI_Row, "摘要", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("TEKI_CD"), 7, "L", False) <> PO_newRow("TEKI_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & 7 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToTekiyouLst(PO_newRow("TEKI_CD"), g_TekiyouLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("TEKI_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("TekiyouLstIdx") = idx
                    idx = -1

                Case Is = "TEKI_NM1"
                    PO_newRow("TEKI_NM1") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("TEKI_NM1"), 20, "L", False) <> PO_newRow("TEKI_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名１が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TEKI_NM2"
                    PO_newRow("TEKI_NM2") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("TEKI_NM2"), 20, "L", False) <> PO_newRow("TEKI_NM2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名２が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "MEMO"
                    PO_newRow("MEMO") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("MEMO"), 200, "L", False) <> PO_newRow("MEMO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "メモが" & 200 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TORIHIKI_HOU"
                    PO_newRow("TORIHIKI_HOU") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("TORIHIKI_HOU"), 40, "L", False) <> PO_newRow("TORIHIKI_HOU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "取引方法が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' The category code is required and must be in g_DenkuAll, which DataImport_Sir
                ' loads before reading. An unknown code is cleared, so later checks see it as
                ' empty.
                Case Is = "DENKU_CD"
                    PO_newRow("DENKU_CD") = PI_sImpCol.Trim

                    '入力モード時、必須チェック
                    If CStr(PO_newRow("DENKU_CD")).Trim = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが指定されていません。")
                        PO_blnErrFlg = True
                        Exit Select
                    End If

                    '入力モード時、伝区存在チェック
                    iChk = FK07_GetDenkuIdx(g_DenkuAll, PO_newRow("DENKU_CD").ToString)
                    If iChk = -1 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが不正です。")
                        PO_newRow("DENKU_CD") = ""
                        PO_blnErrFlg = True
                    End If

                ' Optional warehouse code whose index goes to SoukoLstIdx. ImportDataErrChk_Sir
                ' later requires it for stock-managed products in some categories and clears it
                ' for all other categories.
                Case Is = "SOUKO_CD"
                    PO_newRow("SOUKO_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("SOUKO_CD") <> "" Then
                        iChk = CheckCode(PO_newRow("SOUKO_CD"), PO_ImpErrLst, PI_Row, "倉庫", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("SOUKO_CD"), 4, "L", False) <> PO_newRow("SOUKO_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToSoukoLst(PO_newRow("SOUKO_CD"), g_SoukoLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("SOUKO_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("SoukoLstIdx") = idx
                    idx = -1

                ' The product code is optional at this step; ImportDataErrChk_Sir requires it
                ' unless the category is 190. The index stored in HinLstIdx feeds the name, type,
                ' tax and unit defaults.
                Case Is = "HIN_CD"
                    PO_newRow("HIN_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("HIN_CD").ToString <> "" Then
                        iChk = CheckCode(PO_newRow("HIN_CD"), PO_ImpErrLst, PI_Row, "商品", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("HIN_CD"), 14, "L", False) <> PO_newRow("HIN_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToHinLst(PO_newRow("HIN_CD"), g_HinLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("HIN_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("HinLstIdx") = idx
                    idx = -1

                    '使用区分チェック
                    If CInt(PO_newRow("HinLstIdx")) >= 0 AndAlso
                       g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then

                        ' Same use-flag rule as for suppliers.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "HIN_NM1"
                    PO_newRow("HIN_NM1") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("HIN_NM1"), 40, "L", False) <> PO_newRow("HIN_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "品名１が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "KIKAKU"
                    PO_newRow("KIKAKU") = PI_sImpCol.Trim
                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("KIKAKU"), 40, "L", False) <> PO_newRow("KIKAKU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, gstrKIKAKU_TITLE & "が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' Product type code, limited to 3 bytes and looked up in g_HinSyuLst. Its index
                ' supplies HIN_SYU_BNR on the detail line.
                Case Is = "HIN_SYU_CD"
                    PO_newRow("HIN_SYU_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("HIN_SYU_CD") <> "" Then
                        iChk = CheckCode(PO_newRow("HIN_SYU_CD"), PO_ImpErrLst, PI_Row, "商品種別", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("HIN_SYU_CD"), 3, "L", False) <> PO_newRow("HIN_SYU_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToHinSyuLst(PO_newRow("HIN_SYU_CD"), g_HinSyuLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("HIN_SYU_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("HinSyuLstIdx") = idx
                    idx = -1

                ' Tax category code, limited to 3 bytes and looked up in g_KazeiLst.
                ' ImportDataErrChk_Sir later requires its ZEIBUN to be 2.
                Case Is = "KAZEI_CD"
                    PO_newRow("KAZEI_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("KAZEI_CD") <> "" Then
                        iChk = CheckCode(PO_newRow("KAZEI_CD"), PO_ImpErrLst, PI_Row, "課税区分", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("KAZEI_CD"), 3, "L", False) <> PO_newRow("KAZEI_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("KAZEI_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("KazeiLstIdx") = idx
                    idx = -1

                ' Quantity. A numeric field is converted and must lie within ±9,999,999; then
                ' CheckDecimalPointValue checks it, together with the item ID. An empty field
                ' stores 0, and any other text is an error with nothing stored. For example "12.5"
                ' is converted, "" stores 0 and "abc" is an error.
                Case Is = "SUR"
                    'データ型チェック
                    If IsNumeric(PI_sImpCol) = True Then
                        PO_newRow("SUR") = CDec(PI_sImpCol.Trim)

                        If CDec(PO_newRow("SUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                        If CDec(PO_newRow("SUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数桁チェック
                        iChk = CheckDecimalPointValue(PO_newRow("SUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        ' From the digit check, -255 means the check itself failed and aborts the
                        ' read; any other nonzero value is a data error.
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                            If iChk = -255 Then
                                GoTo Exit_handle
                            End If
                        End If

                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("SUR") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "TANI_NM"
                    PO_newRow("TANI_NM") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("TANI_NM"), 4, "L", False) <> PO_newRow("TANI_NM") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単位名称が" & 4 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' Unit price, handled the same way as quantity with limits of ±999,999,999. When
                ' this column is absent, the detail builders derive the price from KIN and SUR.
                Case Is = "TANKA"
                    'データ型チェック
                    If IsNumeric(PI_sImpCol) = True Then
                        PO_newRow("TANKA") = CDec(PI_sImpCol.Trim)

                        If CDec(PO_newRow("TANKA")) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                        If CDec(PO_newRow("TANKA")) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数桁チェック
                        iChk = CheckDecimalPointValue(PO_newRow("TANKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                            If iChk = -255 Then
                                GoTo Exit_handle
                            End If
                        End If

                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("TANKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                ' Amount, handled the same way with limits of ±99,999,999,999.
                Case Is = "KIN"
                    'データ型チェック
                    If IsNumeric(PI_sImpCol) = True Then
                        PO_newRow("KIN") = CDec(PI_sImpCol.Trim)

                        If CDec(PO_newRow("KIN")) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                        If CDec(PO_newRow("KIN")) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数桁チェック
                        iChk = CheckDecimalPointValue(PO_newRow("KIN").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                            If iChk = -255 Then
                                GoTo Exit_handle
                            End If
                        End If

                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("KIN") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "BIKOU"
                    PO_newRow("BIKOU") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("BIKOU"), 40, "L", False) <> PO_newRow("BIKOU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "BIKOU2"
                    PO_newRow("BIKOU2") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("BIKOU2"), 40, "L", False) <> PO_newRow("BIKOU2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' The check mark accepts only "", "0" or "1". An empty or invalid value stores 0,
                ' and only an invalid value is an error.
                Case Is = "CHECK_MK"

                    Select Case PI_sImpCol.Trim
                        '項目の指定がない場合、「0」を設定
                        Case Is = ""
                            PO_newRow("CHECK_MK") = 0

                        Case "0", "1"
                            PO_newRow("CHECK_MK") = PI_sImpCol.Trim

                            '値が不正な場合、エラーメッセージを追加して値は「0」
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "チェックマークが不正です。")
                            PO_newRow("CHECK_MK") = 0
                            PO_blnErrFlg = True

                    End Select

            End Select

            '取込元CSVのキー項目に当たる項目だったら排他キー用文字列に追加（同じキーのものを排他するため）
            If PI_OneKmk.isHdCol = True Then
                PO_strImpKey = PO_strImpKey & PO_newRow.Item(PI_OneKmk.ID).ToString()
            End If

            ' 0 is returned even when data errors were recorded; the caller learns of them through
            ' PO_blnErrFlg.
            iRtn = 0
            GoTo Exit_handle

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
            GoTo Exit_handle
        End Try

Exit_handle:
        '終了処理
        Return iRtn
    End Function
#End Region

#End Region

End Module

Partial Module MDL_C22_004_Sir

#Region "１行分データ設定処理（標準使用)　※掛データ"
    ''' <summary>
    ''' For one row whose fields have all been read, fills the values the file did not supply and
    ''' derives others from the masters. The order matters: GENKAKE_FL is set before the DENKU_CD
    ''' default that depends on it, DENKU_CD before the product type step that skips category 190,
    ''' and KAZEI_CD before the tax rate. Returns 0, or -255 on an exception or when a lookup helper
    ''' returns something other than 0 or 15.
    ''' </summary>
    Private Function SetImportDataDefault(ByRef PO_newRow As System.Data.DataRow,
                                          ByRef PO_ImpErrLst As List(Of MDL_C22_001.typImpErr),
                                          ByVal PI_Row As Integer,
                                          ByRef PO_blnErrFlg As Boolean,
                                          ByRef PO_ErrMsg As String) As Integer

        SetImportDataDefault = -255

        Dim idx As Integer = -1

        Try
            '選択した仕入先コードの仕入先情報をセットする
            If CInt(PO_newRow.Item("SirskLstIdx")) >= 0 Then
                ' SetSihaSimeYmd is called with this row's supplier before the closing date steps
                ' that read g_SimeYmdChkArgs, both here and in ImportDataErrChk_Sir. MakeSirLst
                ' calls it again for each slip.
                MDL_C22_001.SetSihaSimeYmd(MDL_C22_001.g_SirskLst(CInt(PO_newRow.Item("SirskLstIdx"))).SirskMst)
            End If

            '項目がなければ値を設定する
            If MDL_C22_001.IsKoumokuSelected("HAIT_YMD") = False Then
                ' Without a delivery date column, the delivery date equals the purchase date.
                PO_newRow.Item("HAIT_YMD") = PO_newRow.Item("DEN_YMD")
            End If
            If MDL_C22_001.IsKoumokuSelected("HAIT_KBN") = False Then
                ' Without the category columns, delivery and return categories both default to
                ' "2000", the same code SetSirStructForAdd uses for an empty value.
                PO_newRow.Item("HAIT_KBN") = "2000"
            End If
            If MDL_C22_001.IsKoumokuSelected("HENK_KBN") = False Then
                PO_newRow.Item("HENK_KBN") = "2000"
            End If


            ' When the column is absent and the supplier has an area, the area defaults to the
            ' supplier's area. The lookup passes "仕入先マスタの", so any message names the supplier
            ' master as the source.
            If MDL_C22_001.IsKoumokuSelected("TIKU_CD") = False Then
                If CInt(PO_newRow.Item("SirskLstIdx")) >= 0 Then
                    If MDL_C22_001.g_SirskLst(CInt(PO_newRow.Item("SirskLstIdx"))).SirskMst.TIKU_CD.Trim() <> "" Then
                        PO_newRow.Item("TIKU_CD") = MDL_C22_001.g_SirskLst(CInt(PO_newRow.Item("SirskLstIdx"))).SirskMst.TIKU_CD.Trim()
                        Select Case MDL_C22_001.AddToTikuLst(CStr(PO_newRow.Item("TIKU_CD")), MDL_C22_001.g_TikuLst, idx, PO_ImpErrLst, PI_Row, "仕入先マスタの", PO_ErrMsg)
                            Case 15 '指定したコードは件名マスタにありません
                                PO_newRow.Item("TIKU_CD") = ""
                                PO_blnErrFlg = True
                            Case 0   '正常終了
                            Case Else
                                Exit Function
                        End Select
                        PO_newRow.Item("TikuLstIdx") = idx
                        idx = -1
                    End If
                End If
            End If

            '現掛区分
            If CInt(PO_newRow.Item("SirskLstIdx")) >= 0 Then
                ' Cash or credit and the tax handling flag are taken from the supplier whenever it
                ' was found. ReadImportDataToNewRow_Sir has no case for either item.
                PO_newRow.Item("GENKAKE_FL") = MDL_C22_001.g_SirskLst(CInt(PO_newRow.Item("SirskLstIdx"))).SirskMst.GENKAKE_FL
            End If

            '軽減税率対象フラグ
            If CInt(PO_newRow.Item("SirskLstIdx")) >= 0 Then
                PO_newRow.Item("TAX_PROC_FL") = MDL_C22_001.g_SirskLst(CInt(PO_newRow.Item("SirskLstIdx"))).SirskMst.TAX_PROC_FL
            End If

            If MDL_C22_001.IsKoumokuSelected("TAN_CD") = False Then
                ' Without a staff column, master mode takes the supplier's sales staff, and
                ' department and office come from that staff's record. Otherwise the staff,
                ' department and office of the logged-in input person are used.
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Master Then
                    '担当者区分がマスタの場合

                    If CInt(PO_newRow.Item("SirskLstIdx")) >= 0 Then
                        PO_newRow.Item("TAN_CD") = MDL_C22_001.g_SirskLst(CInt(PO_newRow.Item("SirskLstIdx"))).SirskMst.EIG_TNT_CD
                        Select Case MDL_C22_001.AddToTanLst(PO_newRow.Item("TAN_CD").ToString, MDL_C22_001.g_TanLst, idx, PO_ImpErrLst, PI_Row, "仕入先マスタの", PO_ErrMsg)
                            Case 15 '指定したコードは件名マスタにありません
                                PO_newRow.Item("TAN_CD") = ""
                                PO_blnErrFlg = True
                            Case 0   '正常終了
                            Case Else
                                Exit Function
                        End Select
                    End If
                    ' TanLstIdx is written even when no supplier was found, as -1, and the
                    ' department and office step below is then skipped.
                    PO_newRow.Item("TanLstIdx") = idx
                    idx = -1

                    If CInt(PO_newRow.Item("TanLstIdx")) >= 0 Then
                        PO_newRow.Item("BUKA_CD") = MDL_C22_001.g_TanLst(CInt(PO_newRow.Item("TanLstIdx"))).TanMst.BUKA_CD.Trim
                        PO_newRow.Item("JIGYOU_CD") = MDL_C22_001.g_TanLst(CInt(PO_newRow.Item("TanLstIdx"))).TanMst.JIGYOU_CD.Trim
                    End If
                Else
                    '担当者区分が入力時の場合
                    PO_newRow.Item("TAN_CD") = FK01.gstrInpMan
                    PO_newRow.Item("BUKA_CD") = FK01.gstrInpBuka
                    PO_newRow.Item("JIGYOU_CD") = FK01.gstrInpJigyou
                End If
            Else
                ' With a staff column in the file, department and office still come from the staff
                ' record found for that code.
                If CInt(PO_newRow.Item("TanLstIdx")) >= 0 Then
                    PO_newRow.Item("BUKA_CD") = MDL_C22_001.g_TanLst(CInt(PO_newRow.Item("TanLstIdx"))).TanMst.BUKA_CD.Trim
                    PO_newRow.Item("JIGYOU_CD") = MDL_C22_001.g_TanLst(CInt(PO_newRow.Item("TanLstIdx"))).TanMst.JIGYOU_CD.Trim
                End If
            End If

            '締日
            If MDL_C22_001.IsKoumokuSelected("SIME_YMD") = False Then
                If CInt(PO_newRow.Item("SirskLstIdx")) >= 0 Then
                    Dim P_SimeYmd As String = ""
                    ' Without a closing date column, the date is computed from the purchase date
                    ' using the shared closing arguments. On failure an error is logged for the
                    ' row, and whatever the call left in P_SimeYmd is stored.
                    If FK01.FK01_CalcSimeYmd(PO_newRow.Item("DEN_YMD").ToString(),
                                             MDL_C22_001.g_SimeYmdChkArgs.SIME_TYPE,
                                             MDL_C22_001.g_SimeYmdChkArgs.SIME_YMD,
                                             MDL_C22_001.g_SimeYmdChkArgs.KET_MD,
                                             P_SimeYmd) <> 0 Then
                        PO_ErrMsg = "締日の算出に失敗しました"
                        MDL_C22_001.AddToImpErrLst(m_ImpErrLst, CInt(PO_newRow.Item("RowIdxInTxtFile")), PO_ErrMsg)
                        PO_blnErrFlg = True
                    End If
                    PO_newRow.Item("SIME_YMD") = P_SimeYmd

                End If
            End If

            '計上フラグ
            If MDL_C22_001.IsKoumokuSelected("KEIJO_FL") = False Then
                ' Without the column, every line is posted (1).
                PO_newRow.Item("KEIJO_FL") = 1 '計上
            End If

            '直送先ヘッダー名1
            If MDL_C22_001.IsKoumokuSelected("CHOKUSO_NM1") = False Then
                ' Direct delivery name, postal code, address and phone come from the record found
                ' for CHOKUSO_CD, each only when its own column is absent.
                If CInt(PO_newRow.Item("ChokusoLstIdx")) >= 0 Then
                    PO_newRow.Item("CHOKUSO_NM1") = MDL_C22_001.g_ChokusoLst(CInt(PO_newRow.Item("ChokusoLstIdx"))).ChokusoMst.CHOKUSO_NM1.Trim
                End If
            End If

            '直送先ヘッダー名2
            If MDL_C22_001.IsKoumokuSelected("CHOKUSO_NM2") = False Then
                If CInt(PO_newRow.Item("ChokusoLstIdx")) >= 0 Then
                    PO_newRow.Item("CHOKUSO_NM2") = MDL_C22_001.g_ChokusoLst(CInt(PO_newRow.Item("ChokusoLstIdx"))).ChokusoMst.CHOKUSO_NM2.Trim
                End If
            End If

            '郵便番号
            If MDL_C22_001.IsKoumokuSelected("POST_NO") = False Then
                If CInt(PO_newRow.Item("ChokusoLstIdx")) >= 0 Then
                    PO_newRow.Item("POST_NO") = MDL_C22_001.g_ChokusoLst(CInt(PO_newRow.Item("ChokusoLstIdx"))).ChokusoMst.POST_NO.Trim
                End If
            End If

            '住所１
            If MDL_C22_001.IsKoumokuSelected("ADR1") = False Then
                If CInt(PO_newRow.Item("ChokusoLstIdx")) >= 0 Then
                    PO_newRow.Item("ADR1") = MDL_C22_001.g_ChokusoLst(CInt(PO_newRow.Item("ChokusoLstIdx"))).ChokusoMst.ADR1.Trim
                End If
            End If

            '住所２
            If MDL_C22_001.IsKoumokuSelected("ADR2") = False Then
                If CInt(PO_newRow.Item("ChokusoLstIdx")) >= 0 Then
                    PO_newRow.Item("ADR2") = MDL_C22_001.g_ChokusoLst(CInt(PO_newRow.Item("ChokusoLstIdx"))).ChokusoMst.ADR2.Trim
                End If
            End If

            'TEL/FAX番号
            If MDL_C22_001.IsKoumokuSelected("TELNO") = False Then
                If CInt(PO_newRow.Item("ChokusoLstIdx")) >= 0 Then
                    PO_newRow.Item("TELNO") = MDL_C22_001.g_ChokusoLst(CInt(PO_newRow.Item("ChokusoLstIdx"))).ChokusoMst.TELNO.Trim
                End If
            End If

            '摘要１
            If MDL_C22_001.IsKoumokuSelected("TEKI_NM1") = False Then
                ' Remark texts follow the same rule, using the record found for TEKI_CD.
                If CInt(PO_newRow.Item("TekiyouLstIdx")) >= 0 Then
                    PO_newRow.Item("TEKI_NM1") = MDL_C22_001.g_TekiyouLst(CInt(PO_newRow.Item("TekiyouLstIdx"))).TekiyouMst.TEKI_NM1.Trim
                End If
            End If

            '摘要２
            If MDL_C22_001.IsKoumokuSelected("TEKI_NM2") = False Then
                If CInt(PO_newRow.Item("TekiyouLstIdx")) >= 0 Then
                    PO_newRow.Item("TEKI_NM2") = MDL_C22_001.g_TekiyouLst(CInt(PO_newRow.Item("TekiyouLstIdx"))).TekiyouMst.TEKI_NM2.Trim
                End If
            End If

            If MDL_C22_001.IsKoumokuSelected("DENKU_CD") = False Then
                ' The default category is "120" when GENKAKE_FL is 2 and "110" otherwise.
                ' ImportDataErrChk_Sir then checks the category against the cash or credit
                ' setting.
                If CInt(PO_newRow.Item("GENKAKE_FL")) = 2 Then
                    PO_newRow.Item("DENKU_CD") = "120"
                Else
                    PO_newRow.Item("DENKU_CD") = "110"
                End If
            End If

            '商品名
            If MDL_C22_001.IsKoumokuSelected("HIN_NM1") = False Then
                If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                    PO_newRow.Item("HIN_NM1") = MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.NM1.Trim
                End If
            End If

            'カナ名（規格）
            If MDL_C22_001.IsKoumokuSelected("KIKAKU") = False Then
                If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                    PO_newRow.Item("KIKAKU") = MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.NM2.Trim
                End If
            End If

            If MDL_C22_001.IsKoumokuSelected("HIN_SYU_CD") = False Then
                ' The product's type code is copied for every category except 190, because
                ' ImportDataErrChk_Sir rejects a type code on a 190 line.
                If CStr(PO_newRow.Item("DENKU_CD")) <> "190" Then

                    If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                        If MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.HIN_SYU_CD.Trim() <> "" Then
                            PO_newRow.Item("HIN_SYU_CD") = MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.HIN_SYU_CD.Trim()
                            Select Case MDL_C22_001.AddToHinSyuLst(CStr(PO_newRow.Item("HIN_SYU_CD")), MDL_C22_001.g_HinSyuLst, idx, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                                Case 15 '指定したコードは件名マスタにありません
                                    PO_newRow.Item("HIN_SYU_CD") = ""
                                    PO_blnErrFlg = True
                                Case 0   '正常終了
                                Case Else
                                    Exit Function
                            End Select
                            PO_newRow.Item("HinSyuLstIdx") = idx
                            idx = -1
                        End If
                    End If
                End If
            End If


            If MDL_C22_001.IsKoumokuSelected("KAZEI_CD") = False Then
                If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                    ' The default tax code is the product's purchase tax code, KAZEI_SIRCD. The
                    ' rate set right after this block is taken from g_KazeiAll for whatever
                    ' KAZEI_CD holds then, on the purchase date.
                    If MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.KAZEI_SIRCD.Trim() <> "" Then
                        PO_newRow.Item("KAZEI_CD") = MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.KAZEI_SIRCD.Trim()
                        Select Case MDL_C22_001.AddToKazeiLst(CStr(PO_newRow.Item("KAZEI_CD")), MDL_C22_001.g_KazeiLst, idx, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                            Case 15 '指定したコードは件名マスタにありません
                                PO_newRow.Item("KAZEI_CD") = ""
                                PO_blnErrFlg = True
                            Case 0   '正常終了
                            Case Else
                                Exit Function
                        End Select
                        PO_newRow.Item("KazeiLstIdx") = idx
                        idx = -1
                    End If
                End If
            End If

            '税率
            PO_newRow.Item("ZEIRIT") = MDL_FK14.FK14_GetZeirit(MDL_C22_001.g_KazeiAll,
                                                               CStr(PO_newRow.Item("KAZEI_CD")).Trim,
                                                               CStr(PO_newRow.Item("DEN_YMD")).Trim)

            If MDL_C22_001.IsKoumokuSelected("TANI_NM") = False Then
                If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                    PO_newRow.Item("TANI_NM") = MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.TANI_NM.Trim
                End If
            End If

            SetImportDataDefault = 0
        Catch ex As Exception
            Dim P_Frame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        P_Frame.GetMethod.ReflectedType.ToString & vbCrLf & P_Frame.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Cross-field checks for one row, run after the defaults. Each broken rule adds an entry and
    ''' sets PO_blnErrFlg, and checking continues, so one line can collect several entries. It can
    ''' also clear SOUKO_CD. Returns 0, or -255 on an exception.
    ''' </summary>
    Private Function ImportDataErrChk_Sir(ByRef PO_newRow As System.Data.DataRow,
                                          ByRef PO_ImpErrLst As List(Of MDL_C22_001.typImpErr),
                                          ByVal PI_Row As Integer,
                                          ByRef PO_blnErrFlg As Boolean,
                                          ByRef PO_ErrMsg As String) As Integer

        ImportDataErrChk_Sir = -255
        Dim lngRtn As Integer = 0

        Try
            ' With hand-entered numbering, the file must have a DEN_NO column and every line must
            ' have a value in it.
            If g_Saiban.SaibanHou_Sir = FKDef.genmSaibanHou.Nyuryoku Then
                If IsKoumokuSelected("DEN_NO") = False Then
                    'eGiddyの場合採番方法が「入力」イコール伝票番号は必須
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、インポート項目に伝票Noを指定してください。")
                    PO_blnErrFlg = True
                Else
                    If PO_newRow.Item("DEN_NO").ToString().Trim() = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、伝票Noを指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            Dim strSimeYmd, strDenkuCd As String

            '支払締日
            If MDL_C22_001.IsKoumokuSelected("SIME_YMD") = True Then
                ' A closing date taken from the file must not come before the purchase date
                ' (string comparison) and must pass FK01_CheckSimeYmd. Result -100 gets a fixed
                ' message. For other failures the call's message is logged and PO_ErrMsg is
                ' cleared, so it is not reported again as a processing failure.
                If PO_newRow.Item("SIME_YMD").ToString() < PO_newRow.Item("DEN_YMD").ToString() Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払締日には仕入日以降の日付を入力して下さい。")
                    PO_blnErrFlg = True
                End If
                strSimeYmd = ""
                strDenkuCd = ""
                lngRtn = FK01.FK01_CheckSimeYmd(PO_newRow.Item("SIME_YMD").ToString(),
                                                g_SimeYmdChkArgs, strSimeYmd, strDenkuCd, PO_ErrMsg)
                If lngRtn <> 0 Then
                    If lngRtn = -100 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払締日が仕入先マスタの登録と一致しません。")
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PO_ErrMsg)
                        PO_ErrMsg = ""
                    End If
                    PO_blnErrFlg = True
                End If

            End If

            '開始日
            If PO_newRow.Item("START_YMD").ToString() = "" Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                PO_blnErrFlg = True
            Else
                If PO_newRow.Item("END_YMD").ToString() <> "" Then
                    If PO_newRow.Item("END_YMD").ToString() < PO_newRow.Item("START_YMD").ToString() Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却日時には開始日以降の日付を入力して下さい。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            '納品日
            If PO_newRow.Item("START_YMD").ToString() = "" Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納品日時が指定されていません。")
                PO_blnErrFlg = True
            End If

            ' The category must fit the cash or credit setting: credit allows 110 to 114 and 190,
            ' cash allows 120 to 123 and 190. Any other GENKAKE_FL value skips this test.
            Select Case CInt(PO_newRow.Item("GENKAKE_FL"))
                Case FKDef.genmGenKakeFl.Kake '売掛の場合

                    strDenkuCd = PO_newRow.Item("DENKU_CD").ToString()
                    Select Case strDenkuCd
                        Case "110", "112", "113",
                            "111", "190", "114"

                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【掛】のため、伝区コード【" & PO_newRow.Item("DENKU_CD").ToString() & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select

                Case FKDef.genmGenKakeFl.Cash '現金の場合
                    strDenkuCd = PO_newRow.Item("DENKU_CD").ToString()
                    Select Case strDenkuCd
                        Case "120", "122", "123",
                            "121", "190"
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【現金】のため、伝区コード【" & PO_newRow.Item("DENKU_CD").ToString() & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
            End Select

            '商品コード1
            If PO_newRow.Item("HIN_CD").ToString() = "" Then
                ' Category 190 lines carry text only, so every other category requires a product.
                Select Case PO_newRow.Item("DENKU_CD").ToString()
                    Case "190"
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            ' Category 114 requires a product with SYOKEIHI_FL = 1, and every other category
            ' forbids such a product. Rows whose product was not found skip both tests.
            Select Case PO_newRow.Item("DENKU_CD").ToString()
                Case "114"
                    If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                        If MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.SYOKEIHI_FL <> 1 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区＝諸経費の場合は諸経費の商品を指定してください。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Else
                    If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                        If MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.SYOKEIHI_FL = 1 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区＝諸経費ではない場合、諸経費の商品は指定できません。")
                            PO_blnErrFlg = True
                        End If
                    End If

            End Select


            '数量1
            If PO_newRow.Item("SUR").ToString().Trim() = "" Then
                ' A blank here means no quantity was stored, which is an error for any line other
                ' than 190.
                Select Case PO_newRow.Item("DENKU_CD").ToString()
                    Case "190"
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            '課税区分
            If PO_newRow.Item("KAZEI_CD").ToString().Trim() = "" Then
                ' The tax code is required except for 190, and a code that was found must have
                ' ZEIBUN 2.
                Select Case PO_newRow.Item("DENKU_CD").ToString()
                    Case "190"
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            Else
                If CInt(PO_newRow.Item("KazeiLstIdx")) >= 0 Then
                    If MDL_C22_001.g_KazeiLst(CInt(PO_newRow.Item("KazeiLstIdx"))).KazeiMst.ZEIBUN <> 2 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが不正です。課税区分分類が「仕入」の課税区分を指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            ' For categories 110 to 112, 120 to 122 and 130 to 132, a product whose stock
            ' management is Need must name a warehouse. For every other category the warehouse is
            ' cleared, so the detail line gets none.
            Select Case PO_newRow.Item("DENKU_CD").ToString()
                Case "110", "111", "112",
                    "120", "121", "122",
                    "130", "131", "132"
                    If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                        If MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need AndAlso
                            PO_newRow.Item("SOUKO_CD").ToString() = "" Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "在庫管理要の商品は倉庫の指定が必須です。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case Else
                    PO_newRow.Item("SOUKO_CD") = ""
            End Select

            ' A 190 line may not carry a product type code.
            If PO_newRow.Item("HIN_SYU_CD").ToString() <> "" Then
                Select Case PO_newRow.Item("DENKU_CD").ToString()
                    Case "190"
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要伝区は種別は設定できません")
                        PO_blnErrFlg = True
                End Select
            End If

            ImportDataErrChk_Sir = 0
        Catch ex As Exception
            Dim P_Frame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        P_Frame.GetMethod.ReflectedType.ToString & vbCrLf & P_Frame.GetMethod.Name
        End Try

    End Function
#End Region

End Module

Partial Module MDL_C22_004_Sir

    '=== 2020/12/3 ADD S
    '=== 2020/12/3 ADD E
    ''' <summary>
    ''' 入力データシートの作成
    ''' </summary>
    ''' <param name="PI_frmSyori"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' <para>2020/01/31 : 新規作成</para>
    ''' </history>
    Private Function MakeSirLst(ByRef PI_frmSyori As FRM_COM09_001 _
                                , ByRef PO_sLineArray As String() _
                                , ByVal PI_IsIncludeHeader As Boolean _
                                , ByRef PO_ErrMsg As String _
                                ) As Integer

        ' Groups the SirImp rows by IMP_KEY into purchase slips and stores the slips without
        ' errors in m_SirHdLst. At the first row of each key it builds the header, every detail
        ' line of that key, the closing date check, and then totals, tax lines and payment data.
        ' Every row of a rejected slip goes to m_ImpDataErrLst with its original text. Returns 0,
        ' 100 on cancel, and -255 when a builder or helper fails.
        MakeSirLst = -255

        Dim iRet As Integer
        Dim tmpHdStruct As CLS_D31_Sir.gtypSirHd = Nothing
        Dim tmpBdStruct As CLS_D31_Sir.gtypSirBd = Nothing
        Dim strBefKey As String = ""
        ' The detail sequence starts at 1 for each slip. After the detail loop it is one past the
        ' last line, and UpdateSirStruct uses it as the MEI_SEQ of the first tax line.
        Dim intBodySeq As Integer = 1
        Dim dtDetail As New DataTable
        Dim IsExistErr As Boolean = False
        Try
            ' === 2020/12/3 ADD S
            Call m_SirHdLst.Clear()
            ' === 2020/12/3 ADD E

            PO_ErrMsg = ""

            ' Rows are sorted by key so the rows of each slip lie together, and the copy in
            ' dtDetail keeps that order. ReadCnt counts distinct keys, rejected slips included:
            ' keys A, A, B give 2.
            Dim drDetails() As DataRow = m_ds_ImpSir.Tables("SirImp").Select(Nothing, "IMP_KEY ASC ")
            Dim strBefLineKey As String = ""
            dtDetail = m_ds_ImpSir.Tables("SirImp").Clone
            For Each dr As DataRow In drDetails
                dtDetail.ImportRow(dr)
                If strBefLineKey <> dr("IMP_KEY").ToString Then
                    m_SyoriCnt.ReadCnt += 1
                    strBefLineKey = dr("IMP_KEY").ToString
                End If
            Next

            ' Stage 1 progress advances once per row, not once per slip.
            PI_frmSyori.ShowProgress(1, 0, dtDetail.Rows.Count)
            For i = 0 To dtDetail.Rows.Count - 1
                '---------------------------------------
                'キーが前回と異なる場合
                '---------------------------------------
                If dtDetail.Rows(i)("IMP_KEY").ToString <> strBefKey Then
                    '一つでも取込エラーとなったレコードの場合
                    For iRow_den = 0 To m_ImpDataErrLst_Den.Count() - 1
                        ' A slip flagged during reading is rejected here. strBefKey is not updated
                        ' on this path, so each later row of the same key also reaches this loop
                        ' and adds its own line.
                        If dtDetail.Rows(i)("IMP_KEY").ToString = m_ImpDataErrLst_Den(iRow_den).Imp_Key Then
                            'ヘッダがある場合
                            If PI_IsIncludeHeader = True Then
                                If m_ImpDataErrLst.Count = 0 Then
                                    ' When the file has a header line, it is added once as the
                                    ' first entry, so the unprocessed file starts with the same
                                    ' header.
                                    Call AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                End If
                            End If
                            ' RowIdxInTxtFile is 1-based, so subtracting 1 fetches the line's
                            ' original text: row number 5 reads PO_sLineArray(4).
                            Call AddToImpErrLst(m_ImpDataErrLst, CInt(dtDetail.Rows(i)("RowIdxInTxtFile")), PO_sLineArray(CInt(dtDetail.Rows(i)("RowIdxInTxtFile")) - 1).ToString)
                            GoTo LoopEnd
                        End If
                    Next
                    '=== 2020/12/3 ADD S
                    If CInt(dtDetail.Rows(i)("SirskLstIdx")) >= 0 Then
                        Call SetSihaSimeYmd(g_SirskLst(CInt(dtDetail.Rows(i)("SirskLstIdx"))).SirskMst)
                    End If
                    '=== 2020/12/3 ADD E

                    'ヘッダ登録
                    iRet = SetSirStructForAdd(dtDetail.Rows(i), tmpHdStruct, PO_ErrMsg)
                    ' Any nonzero header result, including -50 after the line error was logged,
                    ' ends the whole build at Err_Exit with -255.
                    If iRet <> 0 Then
                        GoTo Err_Exit
                    End If
                    'ヘッダ登録時に支払先の整合性チェック
                    If tmpHdStruct.SIME_YMD.Trim <> "" Then
                        ' When the header has a closing date and the supplier was found, the
                        ' supplier and date pair is checked through the cache. A failure marks the
                        ' slip as rejected, but its detail lines are still built so their own
                        ' errors get logged.
                        If CInt(dtDetail.Rows(i)("SirskLstIdx")) >= 0 Then
                            iRet = AddToSeiqSimChkLst(g_SirskLst(CInt(dtDetail.Rows(i)("SirskLstIdx"))).SirskMst _
                                                        , tmpHdStruct.SIME_YMD _
                                                        , CInt(dtDetail.Rows(i)("RowIdxInTxtFile")) _
                                                        , PO_ErrMsg)
                            If iRet <> 0 Then
                                IsExistErr = True
                            End If
                        End If
                    End If

                    '次のヘッダの場合は変数にセット
                    If m_ImpDataErrLst.Count = 0 OrElse m_joken.TorikomiErrType <> enmTorikomiErrType.AllErr Then
                        ' The build goes ahead unless stop mode already has rejected lines; in
                        ' that case DataImport_Sir ends the import anyway. strBefKey is set first,
                        ' so later rows of this key skip the whole block.
                        strBefKey = dtDetail.Rows(i)("IMP_KEY").ToString
                        intBodySeq = 1

                        ' DRを仮作成し、ループ
                        Dim drDetail() As DataRow = dtDetail.Select("IMP_KEY = '" & strBefKey.Replace("'", "''") & "'", "")

                        ' drDetail holds every row of this key. It is found with a filter in which
                        ' each single quote of the key is doubled, so the filter text stays valid.
                        For cnt = 0 To drDetail.Length - 1
                            ' The builder depends on the category: 190 gives a text-only line;
                            ' 112, 122 and 132 use the Nebiki builder; 113, 133 and 114 use the
                            ' Keihi builder; every other code uses the standard builder.
                            Select Case drDetail(cnt)("DENKU_CD").ToString.Trim
                                Case "190"
                                    iRet = SetSirBdStructForAdd_Tekiyou(drDetail(cnt), tmpHdStruct, tmpBdStruct, intBodySeq, PO_ErrMsg)
                                Case "112", "122", "132"
                                    iRet = SetSirBdStructForAdd_Nebiki(drDetail(cnt), tmpHdStruct, tmpBdStruct, intBodySeq, PO_ErrMsg)
                                Case "113", "133", "114"
                                    iRet = SetSirBdStructForAdd_Keihi(drDetail(cnt), tmpHdStruct, tmpBdStruct, intBodySeq, PO_ErrMsg)

                                Case Else
                                    iRet = SetSirBdStructForAdd(drDetail(cnt), tmpHdStruct, tmpBdStruct, intBodySeq, PO_ErrMsg)
                            End Select
                            ' -50 marks a data error but the loop goes on, so every line of the
                            ' slip has its errors logged. Any other nonzero result ends the build.
                            If iRet = -50 Then
                                IsExistErr = True
                            Else
                                Select Case iRet
                                    Case 0
                                    Case Else
                                        GoTo Err_Exit
                                End Select
                            End If
                            '-------------------------------------------------
                            '　税抜き金額をセットする
                            '-------------------------------------------------
                            If tmpHdStruct.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                                ' Tax-inclusive slips keep a tax-exclusive unit price, computed as
                                ' TANKA × 100 / (100 + ZEIRIT) and rounded to
                                ' gKetaTANKA_SYOSU_CALC places using the slip's tax rounding
                                ' setting. For example, price 110 at rate 10 gives 11000 / 110 =
                                ' 100. Other slips copy the price unchanged.
                                tmpBdStruct.TANKA_ZEIOFF = (tmpBdStruct.TANKA * 100) / (100 + tmpBdStruct.ZEIRIT)
                                tmpBdStruct.TANKA_ZEIOFF = COM07_RoundDecimal(tmpBdStruct.TANKA_ZEIOFF, gKetaTANKA_SYOSU_CALC, tmpHdStruct.TAX_HSU_FL, False)
                            Else
                                tmpBdStruct.TANKA_ZEIOFF = tmpBdStruct.TANKA
                            End If

                            ' Lines are added to Bd in the order drDetail returns them, with
                            ' MEI_SEQ and LINE_NO taken from intBodySeq.
                            Call tmpHdStruct.Bd.Add(tmpBdStruct)
                            intBodySeq += 1
                        Next

                        'データエラーがなければ仕入構造体を更新
                        If IsExistErr = False Then
                            If CInt(dtDetail.Rows(i)("SirskLstIdx")) >= 0 Then
                                ' Only error-free slips with a found supplier get totals, tax
                                ' lines and payment data. Result 15 is logged against the slip's
                                ' first row and rejects the slip; any other nonzero result ends
                                ' the build. A slip that passes here is then added to m_SirHdLst.
                                iRet = UpdateSirStruct(tmpHdStruct _
                                                     , g_SirskLst(CInt(dtDetail.Rows(i)("SirskLstIdx"))).SirskMst _
                                                     , intBodySeq _
                                                     , PO_ErrMsg)
                                Select Case iRet
                                    Case 0
                                    Case 15
                                        Call AddToImpErrLst(m_ImpErrLst, CInt(dtDetail.Rows(i)("RowIdxInTxtFile")), PO_ErrMsg)
                                        IsExistErr = True
                                    Case Else
                                        GoTo Err_Exit
                                End Select
                            End If
                        End If

                        '-------------------------------------
                        ' データエラーがある場合は、エラーリストに追加。  
                        '-------------------------------------
                        If IsExistErr Then
                            '一つでも取込エラーとなったレコードの場合
                            For iRow_den = 0 To dtDetail.Rows.Count - 1
                                ' The current row carries strBefKey, so this loop records every
                                ' row of the slip, then jumps to LoopEnd, so the slip is never
                                ' added to m_SirHdLst. Later rows of the same key skip the header
                                ' branch because strBefKey now equals their key.
                                If dtDetail.Rows(iRow_den)("IMP_KEY").ToString = strBefKey Then
                                    'ヘッダがある場合
                                    If PI_IsIncludeHeader = True Then
                                        If m_ImpDataErrLst.Count = 0 Then
                                            Call AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                        End If
                                    End If
                                    Call AddToImpErrLst(m_ImpDataErrLst, CInt(dtDetail.Rows(iRow_den)("RowIdxInTxtFile")), PO_sLineArray(CInt(dtDetail.Rows(iRow_den)("RowIdxInTxtFile")) - 1).ToString)
                                End If
                            Next
                            GoTo LoopEnd
                        End If

                        '入力データシートを作成
                        m_SirHdLst.Add(tmpHdStruct)
                    End If
                End If
LoopEnd:
                ' Progress and the cancel check run for every row, including rows skipped because
                ' their slip was already handled.
                PI_frmSyori.ShowProgress(1, i + 1, dtDetail.Rows.Count)
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    ' Cancel ends the build with 100. m_SirHdLst still holds the slips built so
                    ' far, but DataImport_Sir stops before inserting.
                    MakeSirLst = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Err_Exit
                End If
            Next

            MakeSirLst = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '現在のメソッドを呼び出したStackFrameオブジェクトの取得
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try

Err_Exit:

    End Function

    ''' <summary>
    ''' Fills the header structure from the first row of a slip. Returns -50 when the settlement
    ''' date cannot be derived; in that case the line error is logged and the remaining fields are
    ''' skipped. Returns 0 otherwise, and -255 on an exception.
    ''' </summary>
    Private Function SetSirStructForAdd(ByVal PI_ImpData As DataRow _
                                       , ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd _
                                       , ByRef PO_ErrMsg As String _
                                       ) As Integer

        SetSirStructForAdd = -255

        Dim iRet As Integer
        Dim IsExistErr As Boolean = False
        Try
            PO_ErrMsg = ""

            'ヘッダ構造体の初期化
            PO_HdStruct.Initialize()

            '---------------------------------------------------
            ' 会社ｺｰﾄﾞ
            ' 伝票番号
            ' 伝票日付
            ' 決算日付
            '---------------------------------------------------
            PO_HdStruct.KAISYA_CD = gstrKaiCd
            '採番方法:入力の場合、伝票番号をセットする
            If g_Saiban.SaibanHou_Sir = genmSaibanHou.Nyuryoku Then
                ' With hand-entered numbering the number is converted to Integer; otherwise 0 is
                ' stored here.
                PO_HdStruct.DEN_NO = CInt(PI_ImpData("DEN_NO"))
            Else
                PO_HdStruct.DEN_NO = 0
            End If
            PO_HdStruct.DEN_YMD = PI_ImpData("DEN_YMD").ToString
            ' SETL_YMD is derived from the purchase date. Result -100 means the date is older than
            ' the oldest fiscal period on record and gets its own message; for other failures the
            ' call's message is logged.
            iRet = FK01_CalcKessanYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.SETL_YMD)
            If iRet <> 0 Then
                If iRet = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" + vbCrLf + "仕入日に指定することはできません。"
                End If
                Call AddToImpErrLst(m_ImpErrLst, CInt(PI_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                IsExistErr = True
                GoTo LoopEnd
            End If

            PO_HdStruct.SIYO_NITTEI = PI_ImpData("SIYO_NITTEI").ToString  '仕入日程：任意入力
            PO_HdStruct.START_YMD = PI_ImpData("START_YMD").ToString
            PO_HdStruct.HAIT_YMD = PI_ImpData("HAIT_YMD").ToString
            '出荷時間
            If Trim(PI_ImpData("HAIT_TIME").ToString) <> "" Then
                ' A time stored as HHMM becomes HH:MM, so "0930" gives "09:30".
                PO_HdStruct.HAIT_TIME = PI_ImpData("HAIT_TIME").ToString.Substring(0, 2) & ":" & _
                                    PI_ImpData("HAIT_TIME").ToString.Substring(2, 2)
            Else
                PO_HdStruct.HAIT_TIME = ""
            End If
            '出荷時間区分
            If Trim(PI_ImpData("HAIT_KBN").ToString) = "" Then
                ' An empty delivery category becomes "2000".
                PO_HdStruct.HAIT_KBN = "2000"
            Else
                PO_HdStruct.HAIT_KBN = PI_ImpData("HAIT_KBN").ToString
            End If
            PO_HdStruct.HAIT_JOKEN = PI_ImpData("HAIT_JOKEN").ToString
            PO_HdStruct.END_YMD = PI_ImpData("END_YMD").ToString

            '返却時間
            If Trim(PI_ImpData("HENK_TIME").ToString) <> "" Then
                PO_HdStruct.HENK_TIME = PI_ImpData("HENK_TIME").ToString.Substring(0, 2) & ":" & _
                                    PI_ImpData("HENK_TIME").ToString.Substring(2, 2)
            Else
                PO_HdStruct.HENK_TIME = ""
            End If

            '返却時間区分
            If Trim(PI_ImpData("HENK_KBN").ToString) = "" Then
                PO_HdStruct.HENK_KBN = "2000"
            Else
                PO_HdStruct.HENK_KBN = PI_ImpData("HENK_KBN").ToString
            End If
            PO_HdStruct.HENK_JOKEN = PI_ImpData("HENK_JOKEN").ToString

            PO_HdStruct.KIKAN = PI_ImpData("KIKAN").ToString
            PO_HdStruct.TORIHIKI_HOU = PI_ImpData("TORIHIKI_HOU").ToString.Trim
            PO_HdStruct.TIKU_CD = PI_ImpData("TIKU_CD").ToString
            ' MON_SIMYMD is derived from the purchase date.
            Call FK01_CalcMonSimYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.MON_SIMYMD)
            'クライアント要望　支払締め文字列のため０９／１ー１２／３１データは　９／１１／３１ではなく９２／３１にて作成しているためトレースと同じように修正
            PO_HdStruct.SIME_YMD = Com06_DDto99(PI_ImpData("SIME_YMD").ToString)
            PO_HdStruct.KEIJO_FL = PI_ImpData("KEIJO_FL")
            '支払先検索コードをセット
            If CInt(PI_ImpData("SirskLstIdx")) >= 0 Then
                PO_HdStruct.SIHSK_CD = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.SIHSK_CD.Trim
            End If
            PO_HdStruct.SIRSK_CD = PI_ImpData("SIRSK_CD").ToString

            '支払先
            If CInt(PI_ImpData("SirskLstIdx")) >= 0 Then
                PO_HdStruct.SIHSK_CD = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.SIHSK_CD.Trim
            End If
            PO_HdStruct.SIRSK_NM1 = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.NM1.Trim
            PO_HdStruct.SIRSK_NM2 = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.NM2.Trim
            PO_HdStruct.GOTANTOU = PI_ImpData("GOTANTOU").ToString
            '原価掛け区分
            PO_HdStruct.GENKAKE_FL = PI_ImpData("GENKAKE_FL")
            '消費税処理方法
            PO_HdStruct.TAX_PROC_FL = PI_ImpData("TAX_PROC_FL")
            PO_HdStruct.TAN_CD = PI_ImpData("TAN_CD").ToString
            PO_HdStruct.BUKA_CD = PI_ImpData("BUKA_CD").ToString     '=== 20200625 ADD ===
            PO_HdStruct.JIGYOU_CD = PI_ImpData("JIGYOU_CD").ToString
            PO_HdStruct.KENMEI = PI_ImpData("KENMEI").ToString.Trim

            PO_HdStruct.CHOKUSO_CD = PI_ImpData("CHOKUSO_CD").ToString.Trim
            PO_HdStruct.CHOKUSO_NM1 = PI_ImpData("CHOKUSO_NM1").ToString.Trim
            PO_HdStruct.CHOKUSO_NM2 = PI_ImpData("CHOKUSO_NM2").ToString.Trim
            PO_HdStruct.POST_NO = PI_ImpData("POST_NO").ToString.Trim
            PO_HdStruct.ADR1 = PI_ImpData("ADR1").ToString.Trim
            PO_HdStruct.ADR2 = PI_ImpData("ADR2").ToString.Trim
            PO_HdStruct.TELNO = PI_ImpData("TELNO").ToString.Trim

            PO_HdStruct.TEKI_CD = PI_ImpData("TEKI_CD").ToString.Trim
            PO_HdStruct.TEKI_NM1 = PI_ImpData("TEKI_NM1").ToString.Trim
            PO_HdStruct.TEKI_NM2 = PI_ImpData("TEKI_NM2").ToString.Trim
            PO_HdStruct.MEMO = PI_ImpData("MEMO").ToString.Trim

            PO_HdStruct.CHECK_FL = 0    '未チェック
            PO_HdStruct.DEN_FL = 0      '未伝票発行
            PO_HdStruct.IMPORT_FL = FKDef.genmImportFl.Tran
            PO_HdStruct.INPMAN = gstrInpMan

            '印書用の計算に関わる情報を仕入先マスタから取得
            If CInt(PI_ImpData("SirskLstIdx")) >= 0 Then
                ' Amount and tax rounding settings come from the supplier. TAX_HSU_FL is used
                ' later when tax-exclusive prices and line taxes are computed for this slip.
                PO_HdStruct.KNG_HSU_FL = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.KNG_HSU_FL
            End If
            '消費税計算法を仕入先マスタから保持
            If CInt(PI_ImpData("SirskLstIdx")) >= 0 Then
                PO_HdStruct.TAX_HSU_FL = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.TAX_HSU_FL
            End If

            ' CNTER_Sir set to -1 and KousinSiji set to Add mark the structure as a new slip to be
            ' added.
            PO_HdStruct.CNTER_Sir = -1
            PO_HdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

LoopEnd:
            ' The GoTo for a settlement date failure arrives here directly, so the fields above
            ' keep their initial values in that case.
            If IsExistErr = True Then
                SetSirStructForAdd = -50
            Else
                SetSirStructForAdd = 0
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '現在のメソッドを呼び出したStackFrameオブジェクトの取得
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' 仕入明細レコード作成
    ''' ヘッダと明細テーブルのデータ
    ''' </summary>
    ''' <param name="PO_ImpData">格納テーブル</param>
    ''' <returns>0:正常　それ以外：エラー</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' <para>2021/02/08 : 新規作成</para>
    ''' </history>
    Private Function SetSirBdStructForAdd(ByRef PO_ImpData As DataRow _
                                          , ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd _
                                          , ByRef PO_BdStruct As CLS_D31_Sir.gtypSirBd _
                                          , ByVal PI_BodySeq As Integer _
                                          , ByRef PO_ErrMsg As String _
                                          ) As Integer

        ' Builds a standard detail line from one row, with PI_BodySeq used for both MEI_SEQ and
        ' LINE_NO. Returns -50 when the price cannot be derived or the line tax fails, each logged
        ' against the row. Returns 0 otherwise, and -255 on an exception.
        SetSirBdStructForAdd = -255
        Dim strDEN_YMD As String = ""
        Dim IsExistErr As Boolean = False
        Try
            PO_ErrMsg = ""

            '入力データ格納用構造体初期化
            PO_BdStruct.Initialize()

            '削除チェック
            PO_BdStruct.DelChk = False
            '明細連番
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            '行NO
            PO_BdStruct.LINE_NO = PI_BodySeq
            '伝区
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim

            '------------------------------------------------------------
            '製品在庫データに受注データから作成されたものがある場合
            '※不要
            '------------------------------------------------------------
            '受注伝票No.
            PO_BdStruct.JDATA_NO = 0
            '受注NO
            PO_BdStruct.JYU_NO = ""
            '受注明細連番
            PO_BdStruct.JMEI_SEQ = 0

            '------------------------------------------------------------
            '製品在庫データに発注データから作成されたものがある場合
            '※不要
            '------------------------------------------------------------
            '発注伝票No.
            PO_BdStruct.HDATA_NO = 0
            '発注NO
            PO_BdStruct.HTU_NO = ""
            '発注明細連番
            PO_BdStruct.HMEI_SEQ = 0

            '------------------------------------------------------------
            '製品在庫データに通常の在庫データがある場合
            '------------------------------------------------------------

            '倉庫
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                ' The warehouse is copied only when the product was found; otherwise it keeps its
                ' initial value.
                PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim
            End If
            '品名CD
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            '品名
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            '規格
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            '品種CD
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString
            '品種分類
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                ' HIN_SYU_BNR comes from the product type record found during reading.
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If
            '個数
            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))
            '単位名
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim

            '単価
            If IsKoumokuSelected("TANKA") = True Then
                '単価がCSVに存在する場合 設定
                PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))
            Else
                '単価がCSVに存在しない場合 計算
                If CDec(PO_ImpData("KIN")) <> 0 Then
                    ' With no TANKA in the import, the unit price is KIN / SUR rounded to
                    ' gKetaTANKA_SYOSU_DISP digits, e.g. KIN 1000 and SUR 4 give 250. A KIN of 0
                    ' gives 0 without dividing. SUR 0 with a nonzero KIN is logged as a line
                    ' error, and the method returns -50.
                    If PO_BdStruct.SUR = 0 Then
                        Call AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), "数量が0のため、単価を算出できません。")
                        IsExistErr = True
                    Else
                        PO_BdStruct.TANKA = COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.SUR _
                                                                        , gKetaTANKA_SYOSU_DISP _
                                                                        , Com07_RoundKbn.UpDown _
                                                                        , False _
                                                                        )
                    End If

                Else
                    PO_BdStruct.TANKA = 0
                End If
            End If

            PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))

            '課税CD
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString
            '------------------------------ 20200914 追加分岐
            strDEN_YMD = PO_HdStruct.DEN_YMD
            ' The rate comes from g_KazeiAll for the tax code on the slip's purchase date, which
            ' is why the header is built before its lines.
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll _
                       , PO_BdStruct.KAZEI_CD _
                       , strDEN_YMD _
                       )
            '------------------------------
            '消費税額
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) _
                               <> 0 Then
                ' AutoCalc_LineZei fills ZEIOFF and ZEI from KIN using the slip's tax handling and
                ' rounding. A failure is logged and the line is marked, but building continues.
                Call AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                IsExistErr = True
            End If
            '備考
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            'チェックマーク区分
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))

            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            '返戻値
            If IsExistErr = True Then
                SetSirBdStructForAdd = -50
            Else
                SetSirBdStructForAdd = 0
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '現在のメソッドを呼び出したStackFrameオブジェクトの取得
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try
    End Function

End Module

Partial Module MDL_C22_004_Sir

#Region "Import"

    ''' <summary>
    ''' Builds a detail line for categories 112, 122 and 132. It follows the standard builder,
    ''' except that it sets no warehouse and sets SEI_DATA_NO to 0. The same flag records both a
    ''' price that cannot be derived and a line tax failure; either one returns -50.
    ''' </summary>
    Private Function SetSirBdStructForAdd_Nebiki(ByRef PO_ImpData As DataRow _
                                , ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd _
                                , ByRef PO_BdStruct As CLS_D31_Sir.gtypSirBd _
                                , ByVal PI_BodySeq As Integer _
                                , ByRef PO_ErrMsg As String _
                            ) As Integer
        '----------------------------------------------
        '【機能】
        '　売上データ（売上（値引き）からの取込）から
        '　内部のデータ構造（売上管理の明細データ構造）にセットする。
        '【戻り値】
        '　-255:セット失敗、-50:消費税計算エラー、0:セット成功
        '----------------------------------------------
        SetSirBdStructForAdd_Nebiki = -255

        Dim w_AnbunZeirit As Decimal
        Dim w_Date As String = ""
        Dim w_ZeiErr As Boolean = False
        Try
            PO_ErrMsg = ""

            'クリア
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            '行Ｎｏをセット
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq

            '全体入力マスタのデフォルト伝区(売上(請求)／売上(掛))
            '（ヘッダーの文脈入力コードで、COM01_inpman_get_link_stdataによってセットされる）
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim

            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.HDATA_NO = 0
            PO_BdStruct.HTU_NO = ""
            PO_BdStruct.HMEI_SEQ = 0

            '品コード
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If

            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))

            '単位
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
            '単価　：品マスタを検索し 無い時に0
            If IsKoumokuSelected("TANKA") Then
                PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))
            Else
                If CDec(PO_ImpData("KIN")) <> 0 Then
                    ' When no unit price column is selected, the price is worked back from KIN /
                    ' SUR. For example, 1000 / 3 rounded to 2 places gives 333.33. If KIN is not
                    ' zero and SUR is zero, the line error is logged and the function returns
                    ' -50.
                    If PO_BdStruct.SUR = 0 Then
                        AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), "数量が0のため、単価を算出できません。")
                        w_ZeiErr = True
                    Else
                        PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.SUR, gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown)
                    End If
                Else
                    PO_BdStruct.TANKA = 0
                End If
            End If

            '金額
            PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))

            '課税区分
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString
            w_Date = PO_HdStruct.DEN_YMD
            'g_KazeiAll()から、日付時点で有効な税率を取得
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, _
                                                    PO_BdStruct.KAZEI_CD, w_Date)
            ' Line tax is computed as in the standard builder, from the slip's tax handling and
            ' rounding.
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                w_ZeiErr = True
            End If
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim

            PO_BdStruct.SEI_DATA_NO = 0
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))
            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            If w_ZeiErr = True Then
                SetSirBdStructForAdd_Nebiki = -50
            Else
                SetSirBdStructForAdd_Nebiki = 0
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Builds a detail line for categories 113, 133 and 114; its steps match the Nebiki builder.
    ''' </summary>
    Private Function SetSirBdStructForAdd_Keihi(ByRef PO_ImpData As DataRow _
                                , ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd _
                                , ByRef PO_BdStruct As CLS_D31_Sir.gtypSirBd _
                                , ByVal PI_BodySeq As Integer _
                                , ByRef PO_ErrMsg As String _
                            ) As Integer
        '----------------------------------------------
        '【機能】
        '　売上データ（売上（経費）からの取込）から
        '　内部のデータ構造（売上管理の明細データ構造）にセットする。
        '【戻り値】
        '　-255:セット失敗、-50:消費税計算エラー、0:セット成功
        '----------------------------------------------
        SetSirBdStructForAdd_Keihi = -255

        Dim w_AnbunZeirit As Decimal
        Dim w_Date As String = ""
        Dim w_ZeiErr As Boolean = False
        Try
            PO_ErrMsg = ""

            'クリア
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            '行Ｎｏをセット
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq

            '全体入力マスタのデフォルト伝区(売上(請求)／売上(掛))
            '（ヘッダーの文脈入力コードで、COM01_inpman_get_link_stdataによってセットされる）
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.HDATA_NO = 0
            PO_BdStruct.HTU_NO = ""
            PO_BdStruct.HMEI_SEQ = 0
            '品コード
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If

            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))
            '単位
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
            '単価　：品マスタを検索し 無い時に0
            If IsKoumokuSelected("TANKA") Then
                PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))
            Else
                If CDec(PO_ImpData("KIN")) <> 0 Then
                    ' Without a price column, KIN 500 with SUR 0 cannot give a price: the line is
                    ' logged and the builder returns -50. KIN 0 gives a price of 0 without
                    ' dividing.
                    If PO_BdStruct.SUR = 0 Then
                        AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), "数量が0のため、単価を算出できません。")
                        w_ZeiErr = True
                    Else
                        PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.SUR, gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown)
                    End If
                Else
                    PO_BdStruct.TANKA = 0
                End If
            End If

            '金額
            PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))
            '課税区分
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString

            w_Date = PO_HdStruct.DEN_YMD
            'g_KazeiAll()から、日付時点で有効な税率を取得
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, _
                                                    PO_BdStruct.KAZEI_CD, w_Date)
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                w_ZeiErr = True
            End If
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim

            PO_BdStruct.SEI_DATA_NO = 0
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))
            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            If w_ZeiErr = True Then
                SetSirBdStructForAdd_Keihi = -50
            Else
                SetSirBdStructForAdd_Keihi = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Builds a text-only detail line for category 190. Only the names, remarks and check mark are
    ''' copied; every code is emptied and every amount and rate is zero, so the line adds only zeros
    ''' to the tax totals. Returns 0, or -255 on an exception.
    ''' </summary>
    Private Function SetSirBdStructForAdd_Tekiyou(ByRef PO_ImpData As DataRow _
                                , ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd _
                                , ByRef PO_BdStruct As CLS_D31_Sir.gtypSirBd _
                                , ByVal PI_BodySeq As Integer _
                                , ByRef PO_ErrMsg As String _
                            ) As Integer
        '----------------------------------------------
        '【機能】
        '　売上データの摘要行からの取込用文字データを
        '　内部のデータ構造（売上管理の明細データ構造）にセットする。
        '【戻り値】
        '　-255:セット失敗、0:セット成功
        '----------------------------------------------
        SetSirBdStructForAdd_Tekiyou = -255

        Try
            PO_ErrMsg = ""

            'クリア
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            '行Ｎｏをセット
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq

            '全体入力マスタのデフォルト伝区(売上(請求)／売上(掛))
            '（ヘッダーの文脈入力コードで、COM01_inpman_get_link_stdataによってセットされる）
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.HDATA_NO = 0
            PO_BdStruct.HTU_NO = ""
            PO_BdStruct.HMEI_SEQ = 0
            PO_BdStruct.SOUKO_CD = ""
            '品コード
            PO_BdStruct.HIN_CD = ""
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            PO_BdStruct.HIN_SYU_CD = ""
            PO_BdStruct.SUR = 0

            PO_BdStruct.TANI_NM = ""
            PO_BdStruct.TANKA = 0
            PO_BdStruct.KIN = 0
            '課税区分
            PO_BdStruct.KAZEI_CD = ""
            PO_BdStruct.ZEIRIT = 0
            PO_BdStruct.ZEIOFF = 0
            PO_BdStruct.ZEI = 0
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim

            PO_BdStruct.SEI_DATA_NO = 0
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))
            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            SetSirBdStructForAdd_Tekiyou = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Completes a slip once its detail lines are built. It totals the lines by tax code and rate,
    ''' calls AutoCalcDenpyoZei_Sir for slip-level tax, moves rounding differences onto detail
    ''' lines, appends one tax line per rate for tax-exclusive slips, and sets the payment schedule
    ''' fields. Returns 0, or -255 on any failure, with a message where one is available.
    ''' </summary>
    Private Function UpdateSirStruct(ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd _
                              , ByVal PI_Sirsk As CLS_M42_Sirsk.gtypSirsk _
                              , ByVal PI_MaxBodySeq As Integer _
                              , ByRef PO_ErrMsg As String _
                            ) As Integer
        '----------------------------------------------
        '【機能】
        '　PO_HdStruct:売上管理の明細データ構造の値を月間累積ファイルの
        '　データ構造へ移す。
        '　同時に、消費税をセットする。
        '
        '　文字項目の小文字→大文字の変換は、各画面側にて実施する。
        '　(1)　品名
        '　(2)　数量３
        '　(3)  電話（取引先）
        '　(4)  担当者
        '【戻り値】
        '　-255:移送失敗、0:移送成功
        '----------------------------------------------
        UpdateSirStruct = -255

        Dim w_i As Integer
        Dim w_BdStruct As New CLS_D31_Sir.gtypSirBd
        Dim w_ZeiSetted As Boolean = False
        Dim w_KesaiYoteiType As String = ""
        Dim w_SimeCread As String = ""

        Dim w_Wk1 As Boolean = False, w_Wk2 As Boolean = False

        ' Tax lines take their LINE_NO from gunyTAX_LAST_LINE_NO upward, while their MEI_SEQ
        ' continues from PI_MaxBodySeq.
        Dim w_MaxL_No As Integer = gunyTAX_LAST_LINE_NO

        Try
            PO_ErrMsg = ""

            '全税行のソートされた集計データ作成
            g_TotalByZeirit = New List(Of typTotalByZeirit)
            ' g_TotalByZeirit is rebuilt for this slip from all of its lines. After
            ' AutoCalcDenpyoZei_Sir runs, the steps below read rounding and lump tax amounts from
            ' it.
            For w_i = 0 To PO_HdStruct.Bd.Count - 1
                w_BdStruct = PO_HdStruct.Bd(w_i)
                Select Case AddToTotalByZeirit(w_BdStruct.KAZEI_CD, "", w_BdStruct.ZEIRIT, w_BdStruct.KIN, w_BdStruct.ZEIOFF, w_BdStruct.ZEI, True, w_BdStruct.DENKU_CD, PO_ErrMsg)
                    Case 0

                    Case Else
                        GoTo RTN
                End Select
            Next

            '消費税計算
            Select Case PO_HdStruct.TAX_PROC_FL
                ' Only these three tax handling values compute slip tax. For any other value
                ' w_ZeiSetted stays False, and the slip gets no adjustment and no tax line.
                Case genmTaxProcFl.DenUti
                    '伝票内消費税セット
                    Select Case AutoCalcDenpyoZei_Sir(PO_HdStruct.TAX_PROC_FL _
                                                    , PO_HdStruct.TAX_HSU_FL _
                                                    , PO_HdStruct.GENKAKE_FL _
                                                    , PO_ErrMsg _
                                                    )
                        Case 0
                            w_ZeiSetted = True
                        Case Else
                            GoTo RTN
                    End Select
                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    '仮の外税行作成
                    Select Case AutoCalcDenpyoZei_Sir(PO_HdStruct.TAX_PROC_FL _
                                                    , PO_HdStruct.TAX_HSU_FL _
                                                    , PO_HdStruct.GENKAKE_FL _
                                                    , PO_ErrMsg _
                                    )
                        Case 0
                            w_ZeiSetted = True
                        Case Else
                            GoTo RTN
                    End Select
            End Select

            Dim s_Sort() As typTotalByZeirit
            Dim i_Sort As Integer

            If w_ZeiSetted Then

                For w_i = 0 To g_TotalByZeirit.Count - 1
                    ' Totals with a rate of 0 are skipped.
                    If g_TotalByZeirit(w_i).ZEIRIT <> 0 Then
                        '明細毎に消費税を計上
                        For w_j = 0 To PO_HdStruct.Bd.Count - 1
                            w_BdStruct = PO_HdStruct.Bd(w_j)
                            ' Rounding differences go to lines with the same tax code and rate. In
                            ' tax-inclusive slips the difference moves from ZEIOFF to ZEI, so
                            ' their sum is unchanged: ZEIOFF 1000 and ZEI 100 with a difference of
                            ' 1 become 999 and 101. w_Wk1 marks the credit difference as placed
                            ' and w_Wk2 the category 114 difference. Both start False for the slip
                            ' and stay set across the remaining rates.
                            If w_BdStruct.KAZEI_CD = g_TotalByZeirit(w_i).KAZEI_CD AndAlso w_BdStruct.ZEIRIT = g_TotalByZeirit(w_i).ZEIRIT Then
                                If PO_HdStruct.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                                    '伝票内税

                                    If PO_HdStruct.GENKAKE_FL = genmGenKakeFl.Kake Then
                                        '掛け時は掛け売上,掛け消費税交付金(004の対象データ）消費税交付金
                                        If w_BdStruct.DENKU_CD.Trim = "114" Then
                                            ' On credit slips the first matching 114 line takes
                                            ' Syokeihi_HasuuZei, and later 114 lines only copy
                                            ' their own tax. Lump tax of 114 lines counts as MIHA,
                                            ' while that of other categories counts as KAIK.
                                            If w_Wk2 = False Then
                                                w_BdStruct.ZEIOFF -= g_TotalByZeirit(w_i).Syokeihi_HasuuZei
                                                w_BdStruct.ZEI += g_TotalByZeirit(w_i).Syokeihi_HasuuZei
                                                w_BdStruct.IKKATUZEI = w_BdStruct.ZEI
                                                w_BdStruct.KAIK_IKKATUZEI = 0
                                                w_BdStruct.MIHA_IKKATUZEI = w_BdStruct.IKKATUZEI

                                                w_Wk2 = True
                                            Else
                                                w_BdStruct.IKKATUZEI = w_BdStruct.ZEI
                                                w_BdStruct.KAIK_IKKATUZEI = 0
                                                w_BdStruct.MIHA_IKKATUZEI = w_BdStruct.ZEI
                                            End If
                                        Else
                                            If w_Wk1 = False Then
                                                w_BdStruct.ZEIOFF -= g_TotalByZeirit(w_i).Kake_HasuuZei
                                                w_BdStruct.ZEI += g_TotalByZeirit(w_i).Kake_HasuuZei
                                                w_BdStruct.IKKATUZEI = w_BdStruct.ZEI
                                                w_BdStruct.MIHA_IKKATUZEI = 0
                                                w_BdStruct.KAIK_IKKATUZEI = w_BdStruct.IKKATUZEI
                                                w_Wk1 = True
                                            Else
                                                w_BdStruct.IKKATUZEI = w_BdStruct.ZEI
                                                w_BdStruct.MIHA_IKKATUZEI = 0
                                                w_BdStruct.KAIK_IKKATUZEI = w_BdStruct.ZEI
                                            End If
                                        End If
                                    Else
                                        '現金時は消費税交付金
                                        w_BdStruct.ZEIOFF -= g_TotalByZeirit(w_i).HasuuZei
                                        ' On cash tax-inclusive slips every matching line receives
                                        ' HasuuZei and the total's IKKATUZEI, because no flag
                                        ' limits this branch.
                                        w_BdStruct.ZEI += g_TotalByZeirit(w_i).HasuuZei
                                        w_BdStruct.IKKATUZEI = g_TotalByZeirit(w_i).IKKATUZEI
                                    End If

                                Else

                                    '外税
                                    If PO_HdStruct.GENKAKE_FL = genmGenKakeFl.Kake Then
                                        '掛時は掛け売上,掛け消費税交付金(004の対象データ）消費税交付金

                                        If w_BdStruct.DENKU_CD.Trim = "114" Then
                                            If w_Wk2 = False Then
                                                ' Tax-exclusive credit slips add the difference to
                                                ' ZEI of the first matching line only: one such line
                                                ' for category 114 and one for the other categories.
                                                w_BdStruct.ZEI += g_TotalByZeirit(w_i).Syokeihi_HasuuZei
                                                w_Wk2 = True
                                            End If
                                        Else
                                            If w_Wk1 = False Then
                                                w_BdStruct.ZEI += g_TotalByZeirit(w_i).Kake_HasuuZei
                                                w_Wk1 = True
                                            End If
                                        End If
                                    Else
                                        '現金時は消費税
                                        w_BdStruct.ZEI += g_TotalByZeirit(w_i).HasuuZei
                                        ' Cash sets both flags at once, so in tax-exclusive slips
                                        ' only the first matching line gets the difference, and
                                        ' the inner loop then ends.
                                        w_Wk1 = True
                                        w_Wk2 = True
                                    End If
                                End If
                                ' The changes are made on w_BdStruct and stored back into Bd at
                                ' index w_j.
                                PO_HdStruct.Bd(w_j) = w_BdStruct
                                If PO_HdStruct.TAX_PROC_FL <> genmTaxProcFl.DenUti Then
                                    ' For tax-exclusive slips, the scan of lines for this rate
                                    ' stops once both differences have been placed.
                                    If w_Wk1 = True AndAlso w_Wk2 = True Then
                                        Exit For
                                    End If
                                End If
                            End If
                        Next w_j
                    End If
                Next
            End If

            ' Tax lines get category "975" on cash slips and "965" otherwise. The payment totals
            ' further down read "965" lines.
            Select Case PO_HdStruct.GENKAKE_FL
                Case genmGenKakeFl.Cash
                    w_SimeCread = "975"
                Case Else
                    w_SimeCread = "965"
            End Select

            '消費税行の追加
            Select Case PO_HdStruct.TAX_PROC_FL
                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    '外税伝票の場合
                    If g_TotalByZeirit.Count > 0 Then

                        ' One tax line is added per nonzero rate, sorted by tax code and then
                        ' rate. Each carries the tax item code gunyZEI_CD, the product type found
                        ' by DataImport_Sir, and the lump tax split into KAIK and MIHA parts. With
                        ' three detail lines and two rates, the tax lines get MEI_SEQ 4 and 5, and
                        ' their LINE_NO starts at gunyTAX_LAST_LINE_NO.
                        s_Sort = (From n In g_TotalByZeirit _
                                 Order By _
                                    n.KAZEI_CD, _
                                    n.ZEIRIT _
                                ).ToArray

                        For i_Sort = 0 To s_Sort.Count - 1
                            If s_Sort(i_Sort).ZEIRIT <> 0 Then
                                ' Initialize clears the values left in w_BdStruct by the
                                ' adjustment loop.
                                w_BdStruct.Initialize()

                                w_BdStruct.MEI_SEQ = PI_MaxBodySeq
                                w_BdStruct.LINE_NO = w_MaxL_No
                                w_BdStruct.DENKU_CD = w_SimeCread
                                w_BdStruct.HIN_CD = gunyZEI_CD
                                w_BdStruct.HIN_NM1 = "消費税"
                                w_BdStruct.HIN_SYU_CD = g_sHinSyuCd_Zei

                                w_BdStruct.KAZEI_CD = s_Sort(i_Sort).KAZEI_CD
                                w_BdStruct.ZEIRIT = CInt(s_Sort(i_Sort).ZEIRIT)
                                w_BdStruct.IKKATUZEI = s_Sort(i_Sort).IKKATUZEI
                                w_BdStruct.KAIK_IKKATUZEI = s_Sort(i_Sort).Kake_IKKATUZEI
                                w_BdStruct.MIHA_IKKATUZEI = s_Sort(i_Sort).Syokeihi_IKKATUZEI
                                w_BdStruct.INPMAN = gstrInpMan
                                w_BdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

                                PO_HdStruct.Bd.Add(w_BdStruct)
                                PI_MaxBodySeq += 1
                                w_MaxL_No += 1

                            End If
                        Next

                    End If
            End Select

            '該当伝票の支払い予定データを再作成する
            'CLS_M42_Sirsk　変数は　売掛金/売上締め処理・AutoKesaiYoteiCreate 
            'を使用　
            Select Case FK01_CheckSimeYmd(PO_HdStruct.SIME_YMD _
                                    , g_SimeYmdChkArgs _
                                    , w_KesaiYoteiType _
                                    , "" _
                                    , PO_ErrMsg _
                                    )
                ' The closing date check also returns the payment type code in w_KesaiYoteiType; a
                ' failure ends the function with -255.
                Case 0

                Case Else
                    Exit Function
            End Select
            ' Payment schedule data is rebuilt only for a credit slip whose supplier has closing
            ' type Tudo and whose posting flag is Sumi. Every other slip gets DeleteOnly with a
            ' zero total.
            If PO_HdStruct.GENKAKE_FL = genmGenKakeFl.Kake AndAlso _
                PI_Sirsk.SIME_TYPE = genmSimeType.Tudo AndAlso _
                PO_HdStruct.KEIJO_FL = genmKeijoFl.Sumi Then

                Dim w_Goukei As Decimal = 0
                Dim w_UtiKaikKin As Decimal = 0
                Dim w_UtiMihaKin As Decimal = 0
                Dim i As Integer

                ' The total sums ZEIOFF plus IKKATUZEI over every line. Categories 110 to 113 add
                ' to the KAIK amount, 114 adds to the MIHA amount, and 965 tax lines are split by
                ' their own parts. For example, a 110 line with ZEIOFF 1000 and a 965 line with a
                ' KAIK part of 100 give a total of 1100 and a KAIK amount of 1100.
                For i = 0 To PO_HdStruct.Bd.Count - 1
                    w_Goukei += (PO_HdStruct.Bd(i).ZEIOFF + PO_HdStruct.Bd(i).IKKATUZEI)

                    '回収支払金額　　ただし、消費税交付金は除く
                    Select Case PO_HdStruct.Bd(i).DENKU_CD
                        Case "110", "111", "112", "113"
                            w_UtiKaikKin += (PO_HdStruct.Bd(i).ZEIOFF + PO_HdStruct.Bd(i).IKKATUZEI)
                        Case "114"
                            w_UtiMihaKin += (PO_HdStruct.Bd(i).ZEIOFF + PO_HdStruct.Bd(i).IKKATUZEI)
                        Case "965"
                            w_UtiKaikKin += PO_HdStruct.Bd(i).KAIK_IKKATUZEI
                            w_UtiMihaKin += PO_HdStruct.Bd(i).MIHA_IKKATUZEI
                    End Select


                Next

                PO_HdStruct.AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.ReMake
                PO_HdStruct.GokeiKin_for_KesaiYoteiData = w_Goukei

                '回収支払い情報のセットを追加　START
                PO_HdStruct.UtiKaikKin_for_KesaiYoteiData = w_UtiKaikKin
                PO_HdStruct.UtiMihaKin_for_KesaiYoteiData = w_UtiMihaKin

                '回収・支払方法マスタのレコード対象金額の範囲内でピックアップ
                PO_HdStruct.KaisyuMstRec.Initialize()
                ' GetOneKaisyu picks the payment method record for this type whose amount range
                ' covers the total. Result 15 sets a message naming the type and amount. Both
                ' failure branches leave the result at -255, which MakeSirLst handles at Err_Exit.
                Select Case g_clsKaisyu.GetOneKaisyu(w_KesaiYoteiType, PO_HdStruct.GokeiKin_for_KesaiYoteiData, PO_HdStruct.KaisyuMstRec, PO_ErrMsg)
                    Case 0
                    Case 15

                        PO_ErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf & _
                                        "都度締切の支払予定データを作成できません。" & vbCrLf & _
                                        "（支払方法コード[" & w_KesaiYoteiType & "]　対象金額[" & PO_HdStruct.GokeiKin_for_KesaiYoteiData & "]）" & vbCrLf & vbCrLf & _
                                        "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf & _
                                        "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf & _
                                        "範囲内になるデータが登録されているか確認して下さい。"
                        Exit Function
                    Case Else
                        Exit Function
                End Select

                '回収支払い情報のセットを追加　END



            Else
                PO_HdStruct.AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.DeleteOnly
                PO_HdStruct.GokeiKin_for_KesaiYoteiData = 0

                PO_HdStruct.KaisyuMstRec.Initialize()
            End If

            UpdateSirStruct = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

RTN:
    End Function
End Module

Partial Module MDL_C22_004_Sir

#Region "宣言"
    ''' <summary>
    ''' One closing date checked for a supplier, with the message the check produced. A non-empty
    ''' ErrMsg is logged again for every later slip with the same supplier and date.
    ''' </summary>
    Private Structure typSimeYmd
        Public SIME_YMD As String
        Public WrnMsg As String
        Public ErrMsg As String
        Public Sub Initialize()
            SIME_YMD = ""
            WrnMsg = ""
            ErrMsg = ""
        End Sub
    End Structure
    ''' <summary>
    ''' Cache entry for one supplier, holding its code, name and the closing dates checked for it.
    ''' Initialize must create the list, because a fresh structure value holds no list.
    ''' </summary>
    Private Structure typSirskSimeYmd
        Public SirskCd As String
        Public SirskRm As String
        Public SimeYmdLst As List(Of typSimeYmd)
        Public SimeWrnCnt As Integer
        Public Sub Initialize()
            SirskCd = ""
            SirskRm = ""
            SimeYmdLst = New List(Of typSimeYmd)
            SimeYmdLst.Clear()
            SimeWrnCnt = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Root of the cache. It is held in m_SeiqSimChk and reset by DataImport_Sir at the start of
    ''' each import.
    ''' </summary>
    Private Structure typSeiqSimChk
        Public SirskLst As List(Of typSirskSimeYmd)
        Public SimeWrnCnt As Integer
        Public Sub Initialize()
            SirskLst = New List(Of typSirskSimeYmd)
            SirskLst.Clear()
            SimeWrnCnt = 0
        End Sub
    End Structure
#End Region

#Region "メン変"
    '一括削除用の伝票一覧

    '請求締め処理日付チェック用変数
    '処理件数カウンタ
#End Region

#Region "請求締め日付チェック"
    ''' <summary>
    ''' Checks each supplier and closing date pair at most once per import. It finds or adds the
    ''' supplier by trimmed code, finds the date in the form given by Com06_DDto99, and runs
    ''' CheckSeiqSimeZumi only for a new date. From that check, -100 stores the returned warning as
    ''' the entry's error, 0 and 100 store a clean entry, and anything else returns -255. A stored
    ''' error is logged for the row and the function returns -255, which MakeSirLst treats as a
    ''' rejected slip.
    ''' </summary>
    Private Function AddToSeiqSimChkLst(ByVal PI_Sirsk As CLS_M42_Sirsk.gtypSirsk, ByVal PI_SimeYmd As String _
                                        , ByVal PI_RowIdxInTxtFile As Integer, ByRef PO_ErrMsg As String) As Integer
        AddToSeiqSimChkLst = -255

        Dim l_Rtn As Integer
        Dim l_SirskSimeYmd As typSirskSimeYmd = Nothing
        Dim l_SirskIdx As Integer = -1
        Dim l_SimeYmd As typSimeYmd = Nothing
        Dim l_SimeIdx As Integer = -1
        Dim l_WrnMsg As String = ""

        Try
            PO_ErrMsg = ""

            '仕入先の検索
            With m_SeiqSimChk
                For ii As Integer = 0 To .SirskLst.Count - 1
                    ' Supplier codes are compared after trimming, so codes that differ only by
                    ' padding share one entry.
                    If .SirskLst(ii).SirskCd.Trim() = PI_Sirsk.CD.Trim() Then
                        l_SirskIdx = ii
                        Exit For
                    End If
                Next
            End With

            '未登録の仕入先は追加
            If l_SirskIdx = -1 Then
                l_SirskSimeYmd.Initialize()
                l_SirskSimeYmd.SirskCd = PI_Sirsk.CD.Trim()
                l_SirskSimeYmd.SirskRm = PI_Sirsk.RM.Trim()
                With m_SeiqSimChk.SirskLst
                    .Add(l_SirskSimeYmd)
                    l_SirskIdx = .Count - 1
                End With
            End If

            '締め日付の検索
            With m_SeiqSimChk.SirskLst(l_SirskIdx)
                For jj As Integer = 0 To .SimeYmdLst.Count - 1
                    If .SimeYmdLst(jj).SIME_YMD.Trim() = Com06.Com06_DDto99(PI_SimeYmd).Trim() Then
                        l_SimeIdx = jj
                        Exit For
                    End If
                Next
            End With

            '未登録の締め日付はチェックして追加
            If l_SimeIdx = -1 Then
                ' The supplier entry is taken out, given the new date, and stored back at its
                ' index.
                l_SirskSimeYmd = m_SeiqSimChk.SirskLst(l_SirskIdx)
                l_Rtn = CheckSeiqSimeZumi(PI_Sirsk, PI_SimeYmd, PI_RowIdxInTxtFile, l_WrnMsg, PO_ErrMsg)
                Select Case l_Rtn
                    Case -100
                        l_SimeYmd.Initialize()
                        l_SimeYmd.SIME_YMD = Com06.Com06_DDto99(PI_SimeYmd).Trim()
                        l_SimeYmd.ErrMsg = l_WrnMsg
                        With l_SirskSimeYmd.SimeYmdLst
                            .Add(l_SimeYmd)
                            l_SimeIdx = .Count - 1
                        End With
                    Case 0, 100
                        l_SimeYmd.Initialize()
                        l_SimeYmd.SIME_YMD = Com06.Com06_DDto99(PI_SimeYmd).Trim()
                        With l_SirskSimeYmd.SimeYmdLst
                            .Add(l_SimeYmd)
                            l_SimeIdx = .Count - 1
                        End With
                    Case Else
                        Exit Function
                End Select
                m_SeiqSimChk.SirskLst(l_SirskIdx) = l_SirskSimeYmd
            End If

            'エラーがあればエラー一覧に追加
            With m_SeiqSimChk.SirskLst(l_SirskIdx).SimeYmdLst(l_SimeIdx)
                If .ErrMsg <> "" Then
                    MDL_C22_001.AddToImpErrLst(m_ImpErrLst, PI_RowIdxInTxtFile, .ErrMsg)
                    Exit Function
                End If
            End With

            AddToSeiqSimChkLst = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString & vbCrLf + st.GetMethod.Name
            '処理終了
        End Try
    End Function

    Private Function CheckSeiqSimeZumi(ByVal PI_Sirsk As CLS_M42_Sirsk.gtypSirsk, ByVal PI_SimeYmd As String _
                                       , ByVal PI_RowIdxInTxtFile As Integer, ByRef PO_WrnMsg As String _
                                       , ByRef PO_ErrMsg As String) As Integer
        CheckSeiqSimeZumi = -255
        Try
            PO_WrnMsg = ""
            PO_ErrMsg = ""

            CheckSeiqSimeZumi = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString & vbCrLf + st.GetMethod.Name
            '処理終了
        End Try
    End Function
#End Region

#Region "仕入データ登録処理"
    ''' <summary>
    ''' Inserts every built slip in list order, inside the transaction opened by DataImport_Sir. One
    ''' server time is fetched before the loop and passed to every insert. -150 and -100 from
    ''' InsertOneDenpyo are returned as they are, any other nonzero result becomes -255, and a
    ''' cancel returns 100.
    ''' </summary>
    Private Function InsertSirDataFromList(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String _
                                            , ByRef PO_SaiWrnMsg As String) As Integer
        InsertSirDataFromList = -255
        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            Dim l_SvrStartTime As String = FK01.gcnnMain.GetSvrTime(False)

            Dim l_rtn As Integer

            PI_frmSyori.ShowProgress(2, 0, m_SirHdLst.Count)

            For ii As Integer = 0 To m_SirHdLst.Count - 1
                'INSERT実行（名寄せ後のINSERT）
                l_rtn = g_clsSir.InsertOneDenpyo(m_SirHdLst(ii), l_SvrStartTime, False, PO_ErrMsg, PO_SaiWrnMsg, True)
                Select Case l_rtn
                    Case -150, -100
                        InsertSirDataFromList = l_rtn
                        Exit Function
                    Case Is <> 0
                        Exit Function
                End Select

                PI_frmSyori.ShowProgress(2, ii + 1, m_SirHdLst.Count)

                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    InsertSirDataFromList = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
                ' WriteCnt grows only after the cancel check passes, so it counts slips that were
                ' inserted while the run was not cancelled.
                m_SyoriCnt.WriteCnt += 1
            Next

            InsertSirDataFromList = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString & vbCrLf + st.GetMethod.Name
            '処理終了
        End Try
    End Function
#End Region

#Region "電卓から金額が変更された場合、掛け売にチェックがついているとき 買掛残と仮残を分離""  @since 7/2"
    ''' <summary>
    ''' Splits a slip's lump tax PI_Ikkatuzei into KAIK and MIHA parts using its lines. Lines of
    ''' categories Sir_110_Sir to Sir_113_KaiGen are counted and their ZEIOFF and ZEI summed; those
    ''' with a nonzero rate are also counted separately. Sir_114_NaiWari lines are counted and their
    ''' ZEI summed. For credit slips, no 114 line puts everything in KAIK, no 110-to-113 line puts
    ''' everything in MIHA, and taxed 110-to-113 lines leave the 114 tax in MIHA: lump 150 with 114
    ''' tax 50 gives KAIK 100 and MIHA 50. Non-credit slips put everything in KAIK.
    ''' </summary>
    Private Sub Calc_Kaik_Miha_Ikkatuzei(ByRef PI_HdStruct As CLS_D31_Sir.gtypSirHd, _
                                         ByVal PI_Ikkatuzei As Decimal, _
                                         ByRef PO_KaikIkkatuzei As Decimal, _
                                         ByRef PO_MihaIkkatuzei As Decimal)

        '掛け返品分離フラグ
        Dim l_KakeHenpinFl = 0
        Dim l_SyoKigenKakTot As Decimal = Nothing
        Dim l_SyoKigenKakZei As Decimal = Nothing
        Dim NaiZeiCnt = 0
        Dim SottiZeiCnt = 0
        Dim NaiZeiCntTotalKin As Decimal = Nothing
        Dim SottiZeiCntTotalKin As Decimal = Nothing
        For lc = 0 To PI_HdStruct.Bd.Count - 1
            Select Case PI_HdStruct.Bd(lc).DENKU_CD
                Case FKDef.D31Denku.Sir_110_Sir, FKDef.D31Denku.Sir_111_Gen, FKDef.D31Denku.Sir_112_Kai, FKDef.D31Denku.Sir_113_KaiGen
                    NaiZeiCnt += 1
                    NaiZeiCntTotalKin = NaiZeiCntTotalKin + PI_HdStruct.Bd(lc).ZEIOFF
                    SottiZeiCntTotalKin = SottiZeiCntTotalKin + PI_HdStruct.Bd(lc).ZEI
                    If PI_HdStruct.Bd(lc).ZEIRIT = 0 Then
                        Continue For
                    End If
                    SottiZeiCnt = SottiZeiCnt + 1
                Case FKDef.D31Denku.Sir_114_NaiWari             '内税割り
                    l_KakeHenpinFl = l_KakeHenpinFl + 1
                    l_SyoKigenKakTot = l_SyoKigenKakTot + PI_HdStruct.Bd(lc).ZEIOFF
                    l_SyoKigenKakZei = l_SyoKigenKakZei + PI_HdStruct.Bd(lc).ZEI
            End Select
        Next

        If PI_HdStruct.GENKAKE_FL = FKDef.genmGenKakeFl.Kake Then
            If l_KakeHenpinFl = 0 Then '掛け返品伝票がない場合
                PO_KaikIkkatuzei = PI_Ikkatuzei
                PO_MihaIkkatuzei = 0
                Exit Sub
            ElseIf NaiZeiCnt = 0 Then '返品伝票しか存在しない場合
                PO_KaikIkkatuzei = 0
                PO_MihaIkkatuzei = PI_Ikkatuzei
                Exit Sub
            ElseIf SottiZeiCnt > 0 Then
                '掛け返品伝票以外に明細があった場合
                PO_KaikIkkatuzei = PI_Ikkatuzei - l_SyoKigenKakZei

                PO_MihaIkkatuzei = l_SyoKigenKakZei
                Exit Sub
            Else
                PO_KaikIkkatuzei = SottiZeiCntTotalKin
                PO_MihaIkkatuzei = PI_Ikkatuzei - SottiZeiCntTotalKin
            End If
        Else
            PO_KaikIkkatuzei = PI_Ikkatuzei
            PO_MihaIkkatuzei = 0
        End If

    End Sub

#End Region

#Region "仕入一括削除"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     com01_002のDB削除処理（一括）部分参照
    ''' </summary>
    ''' <param name="PI_OwnerForm">(INPUT)親Form</param>
    ''' <param name="PI_ErrLogFullPath">(INPUT)エラーログファイルフルパス</param>
    ''' <param name="PO_ErrMsg">(OUTPUT)エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    ''' --------------------------------------------------------------------------------
    Public Function DataDeleteSir(ByVal PI_OwnerForm As System.Windows.Forms.Form, _
                                  ByVal PI_ErrLogFullPath As String, _
                                  ByRef PO_ErrMsg As String) As Integer

        ' Deletes every purchase slip chosen for bulk deletion inside one transaction.
        ' GetDenpyoLst loads the targets, with 15 meaning there are none, and each slip is deleted
        ' with the same server time. A failed delete or a cancel rolls back all deletions in the
        ' Finally block. Returns 0, 15 when nothing matches, 100 on cancel, and -255 otherwise.
        DataDeleteSir = -255

        Dim l_TranStart As Boolean = False
        Dim l_frmSyori As FRM_COM09_001 = Nothing
        Dim l_Rtn As Integer
        Dim l_SvrStartTime As String
        Dim l_SirDs As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            Call m_ImpErrLst.Clear()

            '進行状況フォーム
            l_frmSyori = New FRM_COM09_001(PI_OwnerForm, True, New String() {"削除データの読み込み", "仕入データの削除"})

            ' Stage 0 has two steps, and CountUp(0) below advances it once the list has been read.
            l_frmSyori.ShowProgress(0, 0, 2)

            l_SvrStartTime = FK01.gcnnMain.GetSvrTime(False)

            Dim l_DelSirHdLst As New List(Of CLS_D31_Sir.gtypSirHd)
            '一括削除対象を読み込み
            l_Rtn = g_clsSir.GetDenpyoLst(l_DelSirHdLst, PO_ErrMsg, True)
            Select Case l_Rtn
                Case 15
                    '未該当
                    DataDeleteSir = 15
                    PO_ErrMsg = "指定した条件に一致する一括削除対象の仕入伝票が存在しません。"
                    GoTo TAIHI_SYORI
                Case 0
                    '処理を続行
                Case Else
                    PO_ErrMsg = "一括削除対象の仕入伝票の検索に失敗しました。"
                    GoTo TAIHI_SYORI
            End Select

            'プログレスバーを更新
            l_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If l_frmSyori.CancelClicked = True Then
                DataDeleteSir = 100
                PO_ErrMsg = "処理を中止しました。"
                GoTo TAIHI_SYORI
            End If

            ' The transaction starts only after the list is read and the first cancel check
            ' passes, so a cancel up to that point writes nothing.
            If FK01.gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo TAIHI_SYORI
            End If
            l_TranStart = True

            'プログレスバーを更新
            l_frmSyori.ShowProgress(1, 0, l_DelSirHdLst.Count)

            '一括処理の伝票削除
            For ii As Integer = 0 To l_DelSirHdLst.Count - 1
                '一括で削除するのは２つあった一括に関する処理のうち後者のみ。掛処理の方は確定後の処理が不要であるため伝票の完全削除のみ
                l_Rtn = g_clsSir.DeleteOneDenpyo(l_DelSirHdLst(ii), l_SvrStartTime, False, PO_ErrMsg, True)
                ' One failed delete ends the loop, and the Finally block rolls back the deletes
                ' already done.
                If l_Rtn <> 0 Then
                    GoTo TAIHI_SYORI
                End If

                l_frmSyori.ShowProgress(1, ii + 1, l_DelSirHdLst.Count)

                System.Windows.Forms.Application.DoEvents()
                If l_frmSyori.CancelClicked = True Then
                    DataDeleteSir = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo TAIHI_SYORI
                End If
            Next

            '一括削除対象リストのクリア
            l_DelSirHdLst.Clear()

            'コミット
            FK01.gcnnMain.Commit()
            ' Cleared after the commit so the Finally block does not roll back.
            l_TranStart = False

            DataDeleteSir = 0

' Every GoTo above lands here, still inside the Try. The Finally block then rolls back any open
' transaction and closes the form.
TAIHI_SYORI:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString & vbCrLf + st.GetMethod.Name
            '処理終了
        Finally
            ' Rolls back after any exit between BeginTrans and Commit.
            If l_TranStart = True Then
                FK01.gcnnMain.RollBack()
                l_TranStart = False
            End If
            Try
                '進行状況フォームを閉じる
                If Not l_frmSyori Is Nothing Then
                    l_frmSyori.Close()
                    l_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                '明細データセットを破棄
                If Not l_SirDs Is Nothing Then
                    l_SirDs.Dispose()
                    l_SirDs = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function


#End Region


End Module
