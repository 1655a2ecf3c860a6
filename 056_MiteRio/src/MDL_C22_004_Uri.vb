' Imports delimited sales data into sales slips, and deletes sales slips in bulk.
' MakeKoumokuList_Uri defines the importable columns. DataImport_Uri reads the file into the
' UriImp table one line at a time through ReadImportDataToList, which calls
' ReadImportDataToNewRow_Uri for each column and then SetImportDataDefault and
' ImportDataErrChk_Uri. MakeUriLst groups rows that share an import key into slip structures,
' using the SetUri* builders and UpdateUriStruct, and InsertUriDataFromList saves them inside one
' transaction. Module fields carry state between these stages and are cleared at the start of each
' import: per-line errors, the keys of flawed rows, the raw lines of rejected slips, and the slips
' to insert.
Option Strict Off
Option Explicit On
Imports System.Text
Imports System.IO
Imports System.Windows.Forms
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Framework.Windows.Input
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Data.OleDb
Imports FarPoint.CalcEngine
Imports System.Globalization


Partial Module MDL_C22_004_Uri
    ''' <summary>
    ''' Rebuilds g_labelList_Uri from four item groups, in this order: HeadHosoku, Detail, Hosoku
    ''' and DetailHosoku. Each group is a Do loop over mCount whose Select fills one KoumokuDef per
    ''' index. The first index with no matching Case jumps to the group's exit label, so a loop ends
    ''' one past its highest Case. Returns 0 on success, or -255 with PO_ErrMsg filled when an
    ''' exception occurs.
    ''' </summary>
    Public Function MakeKoumokuList_Uri(ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255
        Dim koumoku As MDL_C22_001.KoumokuDef = New MDL_C22_001.KoumokuDef()

        Try
            PO_ErrMsg = ""

            ' The list is cleared first so a repeated call rebuilds it instead of appending a
            ' second copy of every item.
            g_labelList_Uri.Clear()

            ' mCount starts at -1 because each pass increments it before the Select, so the first
            ' index handled is 0.
            Dim mCount As Integer = -1
            Do
                mCount = mCount + 1
                ' Each pass starts from a fresh, initialized KoumokuDef, so no tag, text or flag
                ' from the previous index carries over into this one.
                koumoku = New MDL_C22_001.KoumokuDef()
                koumoku.Initialize()
                koumoku.isKoumokuType = enmKoumokuType.HeadHosoku
                koumoku.labelPoint = New System.Drawing.Point()
                ' HeadHosoku items are not shown (labelVisible False), keep an empty labelPoint
                ' and are marked isSelected. The later groups leave isSelected as Initialize sets
                ' it.
                koumoku.labelVisible = False
                koumoku.isSelected = True
                ' Indexes 0 to 4 are defined and index 5 reaches Case Else, so this group always
                ' adds five items in this order.
                Select Case mCount
                    Case 0
                        koumoku.labelTag = "BUKA_CD"
                        koumoku.labelText = "部課ｺｰﾄﾞ"
                        koumoku.colType = enmColType.str
                        '-------------------------------
                    Case 1     'INS 2017/09/15
                        koumoku.labelTag = "JIGYOU_CD"
                        koumoku.labelText = "事業所ｺｰﾄﾞ"
                        koumoku.colType = enmColType.str
                        '-------------------------------
                    Case 2
                        koumoku.labelTag = "GENKAKE_FL"
                        koumoku.labelText = "現掛区分"
                        ' GENKAKE_FL, TAX_PROC_FL and ZEIRIT are int columns whose row values are
                        ' not taken from the file in the end. SetImportDataDefault copies the
                        ' first two from the customer master whenever the customer resolves, and
                        ' always calculates ZEIRIT from KAZEI_CD and DEN_YMD.
                        koumoku.colType = enmColType.int
                        '------------------------------------------
                    Case 3
                        koumoku.labelTag = "TAX_PROC_FL"
                        koumoku.labelText = "税処理区分"
                        koumoku.colType = enmColType.int
                        '------------------------------------------
                    Case 4
                        koumoku.labelTag = "ZEIRIT"
                        koumoku.labelText = "消費税等率"
                        koumoku.colType = enmColType.int

                    ' This GoTo is the only way out of the unconditional Do loop. Without it the
                    ' loop would never end, because later indexes add nothing.
                    Case Else
                        '使用していない項目
                        GoTo NextExit
                End Select

                ' An item with an empty labelText is dropped. No case in this group leaves it
                ' empty, but the same guard in the later loops is how unused indexes and the
                ' conditional DEN_NO item are skipped.
                If koumoku.labelText <> "" Then
                    MDL_C22_001.g_labelList_Uri.Add(koumoku)
                End If
            Loop
NextExit:

            ' The Detail group restarts mCount at -1 and defines indexes 0 to 8; index 9 is its
            ' exit.
            mCount = -1
            Do
                mCount = mCount + 1
                koumoku = New MDL_C22_001.KoumokuDef()
                koumoku.Initialize()
                ' Detail items set no labelPoint or labelVisible, so both keep the values
                ' Initialize gives them.
                koumoku.isKoumokuType = enmKoumokuType.Detail
                Select Case mCount
                    ' DEN_NO gets a tag and text only when g_Saiban.SaibanHou_Uri is Nyuryoku.
                    ' Otherwise labelText stays empty and the guard below leaves DEN_NO out of the
                    ' list, so it cannot be an import column.
                    Case 0
                        'INS 2018/02/08 BEGIN
                        If MDL_C22_001.g_Saiban.SaibanHou_Uri = FKDef.genmSaibanHou.Nyuryoku Then
                            ' isHdCol marks an item whose value ReadImportDataToNewRow_Uri appends
                            ' to the row's import key. Rows with equal keys become one slip in
                            ' MakeUriLst, so DEN_NO, DEN_YMD, TOKSK_CD, START_YMD and HAIT_YMD all
                            ' take part in deciding where one slip ends and the next begins.
                            koumoku.labelTag = "DEN_NO"
                            koumoku.labelText = "伝票No"
                            'ADD 2018/07/10 BEGIN
                            koumoku.isHdCol = True
                            'ADD 2018/07/10 END
                        End If
                        'INS 2018/02/08 END
                    Case 1
                        ' DEN_YMD is required on every line, and the import checks it against
                        ' gunyINP_MIN_YMD and gunyINP_MAX_YMD.
                        koumoku.labelTag = "DEN_YMD"
                        koumoku.labelText = "売上日"
                        ' Dates are stored as text (enmColType.str). ImportDataErrChk_Uri and
                        ' GetMatchIdxFromKikanTnkLst later compare them as strings rather than as
                        ' Date values.
                        koumoku.colType = enmColType.str
                        'ADD 2018/07/10 BEGIN
                        koumoku.isHdCol = True
                        'ADD 2018/07/10 END
                    Case 2
                        koumoku.labelTag = "TOKSK_CD"
                        koumoku.labelText = "得意先コード"
                        koumoku.colType = enmColType.str
                        'ADD 2018/07/10 BEGIN
                        koumoku.isHdCol = True
                        'ADD 2018/07/10 END
                    Case 3
                        koumoku.labelTag = "START_YMD"
                        koumoku.labelText = "開始日"
                        koumoku.colType = enmColType.str
                        'ADD 2018/07/10 BEGIN
                        koumoku.isHdCol = True
                        'ADD 2018/07/10 END
                    Case 4
                        koumoku.labelTag = "HAIT_YMD"
                        koumoku.labelText = "配達日"
                        koumoku.colType = enmColType.str
                        'ADD 2018/07/10 BEGIN
                        koumoku.isHdCol = True
                        'ADD 2018/07/10 END
                    Case 5
                        ' From HIN_CD onward the Detail items do not set isHdCol. Rows that differ
                        ' only in HIN_CD, SOUKO_CD, SUR or KIN keep the same import key and become
                        ' separate lines of one slip.
                        koumoku.labelTag = "HIN_CD"
                        koumoku.labelText = "商品コード"
                        koumoku.colType = enmColType.str

                    Case 6
                        koumoku.labelTag = "SOUKO_CD"
                        koumoku.labelText = "倉庫コード"
                        koumoku.colType = enmColType.str

                    Case 7
                        koumoku.labelTag = "SUR"
                        koumoku.labelText = "売上数量"
                        ' SUR and KIN are dec columns. ReadImportDataToNewRow_Uri converts them
                        ' with CDec and stores 0 for a blank cell.
                        koumoku.colType = enmColType.dec
                    Case 8
                        koumoku.labelTag = "KIN"
                        koumoku.labelText = "売上金額"
                        koumoku.colType = enmColType.dec
                    Case Else
                        '使用していない項目
                        GoTo NextExit2
                End Select

                If koumoku.labelText <> "" Then
                    MDL_C22_001.g_labelList_Uri.Add(koumoku)
                End If


            Loop
NextExit2:

            ' The Hosoku group handles indexes 0 to 42. Index 43 is the first with no Case and
            ' ends the loop.
            mCount = -1
            Do
                mCount = mCount + 1
                koumoku = New MDL_C22_001.KoumokuDef()
                koumoku.Initialize()
                koumoku.isKoumokuType = enmKoumokuType.Hosoku
                ' labelPoint lays the items out seven per column, with X = Floor(mCount / 7) and Y
                ' = mCount Mod 7. Math.Floor returns a Double, which Option Strict Off lets
                ' convert to Integer. For mCount 15, Floor(15 / 7) = 2 and 15 Mod 7 = 1, giving
                ' Point(2, 1). Unused indexes still take a slot, so NOUNYU_CD at index 21 lands at
                ' Point(3, 0).
                koumoku.labelPoint = New System.Drawing.Point(Math.Floor(mCount / 7), mCount Mod 7)
                ' Every item in this group is visible and also marked isHdCol. A line that differs
                ' from the one before in any of these values, such as TOKSK_NM1 or MEMO, therefore
                ' gets a different import key and starts a new slip.
                koumoku.labelVisible = True
                'ADD 2018/07/10 BEGIN
                koumoku.isHdCol = True
                'ADD 2018/07/10 END

                Select Case mCount
                    ' TOKSK_NM1 and TOKSK_NM2 may be omitted from the file. SetImportDataDefault
                    ' then copies NM1 and NM2 from the resolved customer.
                    Case 0
                        koumoku.labelTag = "TOKSK_NM1"
                        koumoku.labelText = "得意先名１"
                        koumoku.colType = enmColType.str
                    Case 1
                        koumoku.labelTag = "TOKSK_NM2"
                        koumoku.labelText = "得意先名２"
                        koumoku.colType = enmColType.str
                    Case 2
                        koumoku.labelTag = "TAN_CD"
                        koumoku.labelText = "担当者コード"
                        koumoku.colType = enmColType.str
                        'ADD 2018/06/25 BEGIN
                    Case 3
                        koumoku.labelTag = "SIYO_NITTEI"
                        koumoku.labelText = "使用日程"
                        koumoku.colType = enmColType.str
                        'ADD 2018/06/25 END
                    Case 4
                        koumoku.labelTag = "KIKAN_END_YMD"
                        koumoku.labelText = "終了日"
                        koumoku.colType = enmColType.str
                    Case 5
                        koumoku.labelTag = "HAIT_TIME"
                        koumoku.labelText = "納品時刻"
                        koumoku.colType = enmColType.str
                    Case 6
                        koumoku.labelTag = "HAIT_KBN"
                        koumoku.labelText = "配達区分"
                        koumoku.colType = enmColType.str
                    Case 7
                        koumoku.labelTag = "HAIT_JOKEN"
                        koumoku.labelText = "配達条件"
                        koumoku.colType = enmColType.str
                    Case 8
                        koumoku.labelTag = "END_YMD"
                        koumoku.labelText = "返却日"
                        koumoku.colType = enmColType.str

                    Case 9
                        koumoku.labelTag = "HENK_TIME"
                        koumoku.labelText = "返却時刻"
                        koumoku.colType = enmColType.str
                    Case 10
                        koumoku.labelTag = "HENK_KBN"
                        koumoku.labelText = "返却区分"
                        koumoku.colType = enmColType.str
                    Case 11
                        koumoku.labelTag = "HENK_JOKEN"
                        koumoku.labelText = "返却条件"
                        koumoku.colType = enmColType.str
                    Case 12
                        koumoku.labelTag = "KIKAN"
                        koumoku.labelText = "期間"
                        koumoku.colType = enmColType.str
                        'ADD 2018/07/10 BEGIN
                    Case 13
                        koumoku.labelTag = "SIME_YMD"
                        koumoku.labelText = "請求締日"
                        koumoku.colType = enmColType.str
                        'ADD 2018/07/10 END
                    Case 14
                        koumoku.labelTag = "TIKU_CD"
                        koumoku.labelText = "地区コード"
                        koumoku.colType = enmColType.str
                    Case 15
                        koumoku.labelTag = "TOKSK_TNO"
                        koumoku.labelText = "先方注文No"
                        koumoku.colType = enmColType.str
                    Case 16
                        koumoku.labelTag = "GOTANTOU"
                        koumoku.labelText = "先方担当者"
                        koumoku.colType = enmColType.str
                    Case 17
                        koumoku.labelTag = "SIME_TYPE"
                        koumoku.labelText = "締切形式"
                        koumoku.colType = enmColType.int

                    Case 18
                        koumoku.labelTag = "KENMEI"
                        koumoku.labelText = "件名"
                        koumoku.colType = enmColType.str
                    Case 19
                        koumoku.labelTag = "KEIJO_FL"
                        koumoku.labelText = "計上フラグ"
                        koumoku.colType = enmColType.int
                    ' Index 20 is matched by the empty Case further down, so it adds nothing and
                    ' does not end the loop. Numbering resumes at 21, which shifts NOUNYU_CD and
                    ' every later item one layout slot along.
                    Case 21
                        '------------------------------------------------------------------------------------
                        'INS 2018/01/22 BEGIN
                        koumoku.labelTag = "NOUNYU_CD"
                        koumoku.labelText = "納入先コード"
                        koumoku.colType = enmColType.str
                    Case 22
                        koumoku.labelTag = "NOUNYU_NM1"
                        koumoku.labelText = "納入先名１"
                        koumoku.colType = enmColType.str
                    Case 23
                        koumoku.labelTag = "NOUNYU_NM2"
                        koumoku.labelText = "納入先名２"
                        koumoku.colType = enmColType.str
                    Case 24
                        koumoku.labelTag = "POST_NO"
                        koumoku.labelText = "納入先郵便番号"
                        koumoku.colType = enmColType.str
                    Case 25
                        koumoku.labelTag = "ADR1"
                        koumoku.labelText = "納入先住所１"
                        koumoku.colType = enmColType.str
                    Case 26
                        koumoku.labelTag = "ADR2"
                        koumoku.labelText = "納入先住所２"
                        koumoku.colType = enmColType.str
                    Case 27
                        koumoku.labelTag = "TELNO"
                        koumoku.labelText = "納入先電話番号"
                        koumoku.colType = enmColType.str
                        'INS 2018/01/22 END

                        'INS 2018/02/20 BEGIN
                    Case 28
                        koumoku.labelTag = "TEKI_CD"
                        koumoku.labelText = "摘要コード"
                        koumoku.colType = enmColType.str
                    Case 29
                        koumoku.labelTag = "TEKI_NM1"
                        koumoku.labelText = "摘要名１"
                        koumoku.colType = enmColType.str
                    Case 30
                        koumoku.labelTag = "TEKI_NM2"
                        koumoku.labelText = "摘要名２"
                        koumoku.colType = enmColType.str
                        'INS 2018/02/20 END
                    Case 31
                        koumoku.labelTag = "MEMO"
                        koumoku.labelText = "メモ"
                        koumoku.colType = enmColType.str
                    Case 32
                        koumoku.labelTag = "TORIHIKI_HOU"
                        koumoku.labelText = "取引方法"
                        koumoku.colType = enmColType.str
                    Case 33
                        'INS 2019/02/04 BEGIN
                        koumoku.labelTag = "SIHARAI_CD"
                        koumoku.labelText = "支払方法"
                        koumoku.colType = enmColType.str
                        'INS 2019/02/04 END
                    Case 34
                        koumoku.labelTag = "MOKUTEKI_CD"
                        koumoku.labelText = "使用目的"
                        koumoku.colType = enmColType.str
                    ' Indexes 20 and 35 to 42 match this empty Case, which keeps the loop running
                    ' while labelText stays empty, so nothing is added for them. Only index 43
                    ' reaches Case Else.
                    Case 20, 35, 36, 37, 38, 39, 40, 41, 42

                    Case Else
                        GoTo NextExit3
                End Select

                If koumoku.labelText <> "" Then
                    MDL_C22_001.g_labelList_Uri.Add(koumoku)
                End If

            Loop
NextExit3:

            mCount = -1
            Do
                mCount = mCount + 1
                koumoku = New MDL_C22_001.KoumokuDef()
                koumoku.Initialize()
                koumoku.isKoumokuType = enmKoumokuType.DetailHosoku
                ' Line supplements are laid out six per column. For example, index 6 (TANKA) maps
                ' to Point(1, 0), index 9 (KAZEI_CD) to Point(1, 3) and index 12 (BIKOU) to
                ' Point(2, 0).
                koumoku.labelPoint = New System.Drawing.Point(Math.Floor(mCount / 6), mCount Mod 6)
                koumoku.labelVisible = True

                Select Case mCount
                    Case 0
                        koumoku.labelTag = "DENKU_CD"
                        koumoku.labelText = "伝区コード"
                        koumoku.colType = enmColType.str

                    Case 1
                        koumoku.labelTag = "HIN_NM1"
                        koumoku.labelText = "品名"
                        koumoku.colType = enmColType.str

                    Case 2
                        koumoku.labelTag = "KIKAKU"
                        ' The KIKAKU caption comes from FK01.gstrKIKAKU_TITLE rather than a
                        ' literal. ReadImportDataToNewRow_Uri uses the same global in the length
                        ' error for this column.
                        koumoku.labelText = FK01.gstrKIKAKU_TITLE
                        koumoku.colType = enmColType.str

                    Case 3
                        'INS 2018/06/08 BEGIN <商品マスタの商品種別コードに変更
                        koumoku.labelTag = "HIN_SYU_CD"
                        ' When HIN_SYU_CD is not an import column, SetImportDataDefault takes it
                        ' from the product master, except on DENKU_CD 590 lines.
                        koumoku.labelText = "商品種別ｺｰﾄﾞ"
                        koumoku.colType = enmColType.str
                        'INS 2018/06/08 END
                    Case 4
                        koumoku.labelTag = "TANI_NM"
                        koumoku.labelText = "単位"
                        koumoku.colType = enmColType.str

                    Case 6  ' "売単価"
                        koumoku.labelTag = "TANKA"
                        ' TANKA is a decimal column. When KIN is not imported,
                        ' SetUriBdStructForAdd calculates KIN from TANKA and SUR.
                        koumoku.labelText = "売上単価"
                        koumoku.colType = enmColType.dec

                    Case 7
                        koumoku.labelTag = "GENTANKA"
                        koumoku.labelText = "売上原単価"
                        koumoku.colType = enmColType.dec

                    Case 8
                        koumoku.labelTag = "GENKA"
                        koumoku.labelText = "売上原価"
                        koumoku.colType = enmColType.dec

                    Case 9  '課税区分
                        koumoku.labelTag = "KAZEI_CD"
                        koumoku.labelText = "課税区分コード"
                        koumoku.colType = enmColType.str

                    Case 12
                        koumoku.labelTag = "BIKOU"
                        koumoku.labelText = "備考"
                        koumoku.colType = enmColType.str

                    Case 13
                        koumoku.labelTag = "BIKOU2"
                        koumoku.labelText = "備考２"
                        koumoku.colType = enmColType.str

                    Case 14
                        koumoku.labelTag = "CHECK_MK"
                        koumoku.labelText = "チェックマーク"
                        koumoku.colType = enmColType.int

                    Case 15
                        koumoku.labelTag = "KOUSEI_SUR"
                        ' KOUSEI_SUR defaults to 1, both for a blank cell and when the column is
                        ' absent, and 1 is accepted for every DENKU_CD.
                        koumoku.labelText = "構成数"
                        koumoku.colType = enmColType.dec

                    ' Indexes 5, 10, 11 and 16 to 35 add nothing but keep the loop running. Index
                    ' 36 is the exit, so the index positions, and with them the layout slots, stay
                    ' fixed.
                    Case 5, 10, 11, 16 To 35

                    Case Else
                        '使用していない項目
                        GoTo NextExit4
                End Select

                If koumoku.labelText <> "" Then
                    MDL_C22_001.g_labelList_Uri.Add(koumoku)
                End If

            Loop
NextExit4:

            ' Reaching this line means all four groups were built. An exception skips it and
            ' leaves -255.
            intRet = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method now running, so the message names the type
            ' and method where the exception was caught. Every method below builds its exception
            ' message the same way.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString & vbCrLf _
                        & st.GetMethod().Name

        End Try

        ' The list may be partly built when -255 is returned, because entries added before the
        ' exception are not removed.
        Return intRet

    End Function
    ''' <summary>
    ''' Buffer for one message at a time: it is initialized, filled and then added to g_Errmsg, the
    ''' collection of messages gathered during the import.
    ''' </summary>
    Private m_OneErrMsg As gtypErrMsg
    ''' <summary>
    ''' Counters for the current run. MakeUriLst adds 1 to ReadCnt per distinct import key, and
    ''' InsertUriDataFromList adds 1 to WriteCnt per inserted slip.
    ''' </summary>
    Private m_SyoriCnt As gtypSyoriCnt
    ''' <summary>
    ''' Raw text lines of every slip MakeUriLst rejects, with the file's header line first when
    ''' there is one. DataImport_Uri writes them to PI_ErrImportFullPath with MakeErrImportFile.
    ''' </summary>
    Private m_ImpDataErrLst As New List(Of typImpErr)
    ''' <summary>
    ''' Import keys of lines that received any error while being read. MakeUriLst rejects every row
    ''' that shares one of these keys, including rows that had no error of their own.
    ''' </summary>
    Private m_ImpDataErrLst_Den As New List(Of typImpErr_Den)
    ''' <summary>
    ''' Slips that passed every check. MakeUriLst builds them and InsertUriDataFromList inserts them
    ''' in list order.
    ''' </summary>
    Private m_UriHdLst As New List(Of CLS_D11_Uri.gtypUriHd)
    ''' <summary>
    ''' Per-line error messages with 1-based file line numbers, filled by every stage from reading
    ''' to slip building. DataImport_Uri writes them to PI_ErrLogFullPath with MakeErrLogFile.
    ''' </summary>
    Private m_ImpErrLst As New List(Of typImpErr)
    ''' <summary>
    ''' Warnings collected for the run. When the list is not empty after commit, it is written to
    ''' the error log path and the import returns 10.
    ''' </summary>
    Private m_ImpWrnLst As New List(Of typImpErr) 'INS 2019/01/11
    ''' <summary>
    ''' Per-customer cache of SIME_YMD values already checked, so CheckSeiqSimeZumi runs only once
    ''' for each customer and date during one import.
    ''' </summary>
    Private m_SeiqSimChk As typSeiqSimChk = New typSeiqSimChk

    'INS 2019/06/23 BEGIN 軽減税率対応
    ''' <summary>
    ''' 期間単価情報
    ''' </summary>
    ''' <remarks></remarks>
    Dim m_KikanTnk As New List(Of typKikanTnkOneHin)
    ''' <summary>
    ''' Holds the UriImp table after ReadImportDataToList completes. It is disposed and replaced at
    ''' the start of every DataImport_Uri call.
    ''' </summary>
    Private m_ds_ImpUri As System.Data.DataSet = Nothing
    ''' <summary>
    ''' The UriImp table being filled. It joins m_ds_ImpUri only after every line has been read.
    ''' </summary>
    Private m_dtImp As DataTable = Nothing
    '----------------------------------------------------------------------------------------
    '   機能：function ImportDataから呼ばれ、各データの読込み用
    '
    '   引数：PO_ErrMsg     :   エラーメッセージ
    '       ：PI_FullPath   :   全体パス
    '       ：PI_IsIncludeHeader    :   先頭行ヘッダ有り・無し区分
    '       ：PI_ErrLogFullPath     :   エラーログ用フルパス
    '       ：PI_CaractorCode       :   文字コード UTF-8・シフトJIS
    '       ：PO_SyoriCnt           :   処理件数
    '
    '   戻値：0     :   正常
    '
    '----------------------------------------------------------------------------------------
    Public Function DataImport_Uri(ByVal PI_OwnerForm As System.Windows.Forms.Form,
                                   ByVal PI_FullPath As String _
                                 , ByVal PI_IsIncludeHeader As Boolean _
                                 , ByVal PI_ErrLogFullPath As String _
                                 , ByVal PI_ErrImportFullPath As String _
                                 , ByVal PI_JikkouLogFullPath As String _
                                 , ByVal PI_CaractorCode As enmCharactorCode _
                                 , ByVal PI_Separator As Char _
                                 , ByRef PO_SyoriCnt As gtypSyoriCnt _
                                 , ByRef PO_ErrMsg As String _
                                 , ByRef PO_SaiWrnMsg As String _
                                  ) As Integer
        ' intRet starts at -255 and is changed only on paths the code handles explicitly: -50 when
        ' errors were written to the log, 100 on cancel, -150 or -100 passed up from the insert,
        ' 10 when warnings exist, and 0 on a clean commit. Every failure jumps to EndProc, and
        ' Finally then rolls back any open transaction and closes the progress form.
        Dim intRet As Integer = -255
        Dim ret As Integer
        ' TransBegin is True only between a successful BeginTrans and Commit, so Finally rolls
        ' back exactly when the run left a transaction open.
        Dim TransBegin As Boolean = False
        Dim frmProg As FRM_COM09_001 = Nothing
        Dim swImportOK As StreamWriter = Nothing

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' Both counters are reset at the start. PO_SyoriCnt receives m_SyoriCnt only after
            ' commit, so a failed run reports the zeros set here.
            PO_SyoriCnt.Initialize()
            m_SyoriCnt.Initialize()

            'INS 2016/11/22 取込ファイルのDateSet Disposeさせる前のデータを都度クリア
            If Not m_ds_ImpUri Is Nothing Then
                ' The previous run's DataSet is disposed and replaced, so a UriImp table from an
                ' earlier file can never be read as part of this one.
                m_ds_ImpUri.Dispose()
                m_ds_ImpUri = Nothing
            End If
            m_ds_ImpUri = New System.Data.DataSet
            ' These lists are module fields and survive between calls, so they are cleared here.
            ' Without this, a stale key in m_ImpDataErrLst_Den could reject rows of this file, and
            ' old messages would reappear in its error log.
            m_UriHdLst.Clear()
            m_ImpErrLst.Clear()             'INS 2016/09/20
            m_ImpWrnLst.Clear()             'INS 2019/01/11
            m_ImpDataErrLst_Den.Clear()     'INS 2016/12/19
            m_SeiqSimChk.Initialize()       'INS 2017/01/18
            ' g_Errmsg is cleared so that only this run's messages are in it when the import ends.
            g_Errmsg.Clear()

            'INS 2019/06/23 BEGIN 軽減税率対応
            m_KikanTnk.Clear()
            'INS 2019/06/23 END

            'INS 2019/08/08 BEGIN
            g_sHinSyuCd_Zei = ""
            ' Looks up the product whose code is FK01.gunyZEI_CD to get its HIN_SYU_CD, which
            ' UpdateUriStruct puts on every tax line it appends. A result of 0 stores that code
            ' and a negative result stops the import. Any positive result leaves g_sHinSyuCd_Zei
            ' blank and the import continues.
            ret = FK02.FK02_Search_Hin(FK01.gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            If ret = 0 Then
                g_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD
            ElseIf ret < 0 Then
                GoTo EndProc
            End If
            'INS 2019/08/08 END

            '伝区マスタ情報の読込み
            ret = FK07.FK07_SetDenkuLst("5", g_DenkuAll, Nothing, PO_ErrMsg, 1, "", False) 'INS 2019/05/21
            ' FK07_SetDenkuLst loads the slip-type list into g_DenkuAll, which the DENKU_CD check
            ' in ReadImportDataToNewRow_Uri searches. Any nonzero result stops the import before
            ' the file is opened, and a result of 15 gets its own message.
            If ret <> 0 Then
                If ret = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                              & "（売上伝区マスタのデータが不足しています。）"
                End If
                GoTo EndProc
            End If

            'ADD 2019/08/19 BEGIN
            ClearKoumokuSelected()
            ' All selection marks are cleared first, then each column configured in
            ' m_Koumoku.Koumoku_Uri is marked. IsKoumokuSelected then tells SetImportDataDefault,
            ' ImportDataErrChk_Uri and the line builders whether a value came from the file or
            ' must be defaulted or calculated.
            For i As Integer = 0 To m_Koumoku.Koumoku_Uri.Count - 1
                SetKoumokuSelected(m_Koumoku.Koumoku_Uri(i).ID)
            Next
            'ADD 2019/08/19 END
            'ADD 2016/08/23 BEGIN ＣＳＶ取込処理と同じになるようにしました。
            '-------------------------------------------------
            '画面表示
            '-------------------------------------------------
            frmProg = New FRM_COM09_001(PI_OwnerForm, True, New String() {"インポートファイルの読み込み", "登録する伝票データの内容を作成", m_SyoriNm(m_taisyo) & "データの登録"})
            'ADD 2016/08/23 END

            'ADD 2019/01/24 BEGIN
            Dim rcsvAll(0) As String
            ' The whole file is read into memory at once. The line array goes to
            ' ReadImportDataToList and again to MakeUriLst, which copies rejected lines out of it
            ' by line number. The progress form created above has three steps;
            ' ReadImportDataToList reports on step 0, MakeUriLst on step 1 and
            ' InsertUriDataFromList on step 2, and each checks CancelClicked.
            If PI_CaractorCode = enmCharactorCode.utf8 Then
                ' 65001 is the UTF-8 code page. The Else branch uses 932, the Shift-JIS code page,
                ' for every other PI_CaractorCode value.
                rcsvAll = File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(65001))
            Else
                rcsvAll = File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(932))
            End If
            'ADD 2019/01/24 END

            '取込ファイルの文字コードに沿った読込み
            ret = ReadImportDataToList(frmProg, rcsvAll, PI_Separator _
                                       , PI_FullPath _
                                       , PI_IsIncludeHeader _
                                       , PO_ErrMsg)


            ' Read result: 0 continues, 100 means the user cancelled, and anything else stops the
            ' import. Where this Select shows it, errors already in m_ImpErrLst are written to the
            ' log before the import stops.
            Select Case ret
                ' The UriImp table exists on this path because ReadImportDataToList adds it only
                ' when it returns 0. Rows with errors are still in the table, so zero rows means
                ' the file had no non-blank data lines. The result becomes -50 only when there
                ' were logged errors; otherwise it stays -255.
                Case 0
                    '取込件数なし
                    If m_ds_ImpUri.Tables("UriImp").Rows.Count = 0 Then
                        If m_ImpErrLst.Count > 0 Then
                            '取込ファイルにエラーがあった場合、エラーログ書込み
                            intRet = -50
                            m_OneErrMsg.Initialize()
                            ' MakeErrLogFile returns nonzero when the log cannot be written. The
                            ' message then says so instead of pointing to PI_ErrLogFullPath.
                            If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf _
                                                       & "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf _
                                                       & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)
                        End If

                        ' PO_ErrMsg carries the main message, while the note about the log file
                        ' goes through g_Errmsg.
                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                        GoTo EndProc
                    End If

                    'INS 2019/06/18 BEGIN
                    'INS 2017/06/30 BEGIN
                    If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                        ' In AllErr mode any error found while reading stops the import before
                        ' slips are built, so no line of the file is saved.
                        If m_ImpErrLst.Count > 0 Then
                            '取込ファイルにエラーがあった場合、エラーログ書込み
                            intRet = -50
                            m_OneErrMsg.Initialize()
                            If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf _
                                                       & "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf _
                                                       & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)
                            'INS 2019/06/18 END

                            PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                            GoTo EndProc
                        End If
                    End If
                    '-------------------------


                Case 100
                    ' Cancel during reading returns 100. No transaction exists yet, so there is
                    ' nothing to undo.
                    intRet = 100
                    GoTo EndProc

                ' A failed read can still have logged line errors, for example field-count
                ' mismatches from KoumokuChk, so they are written before the import stops with
                ' -50.
                Case Else
                    'ADD 2019/05/20 BEGIN エラーログ出力しないといけないため以下へ
                    If m_ImpErrLst.Count > 0 Then
                        '取込ファイルにエラーがあった場合、エラーログ書込み
                        intRet = -50
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf _
                                                   & "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf _
                                                   & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        g_Errmsg.Add(m_OneErrMsg)
                    End If
                    'ADD 2019/05/20 END
                    GoTo EndProc
            End Select


            'ヘッダ部、明細部の内容チェック
            ret = MakeUriLst(frmProg, rcsvAll, PI_IsIncludeHeader, PO_ErrMsg)

            ' MakeUriLst turns rows into slips. In AllErr mode any logged error stops the import.
            ' In any other TorikomiErrType mode, slips with errors are rejected, their raw lines
            ' go to the unprocessed file, and the remaining slips are still saved.
            Select Case ret
                Case 0
                    ' intRet is set to -50 here, but once the transaction commits it is replaced
                    ' with 10 or 0. In that case the logged errors reach the caller only through
                    ' g_Errmsg.
                    If m_ImpErrLst.Count > 0 Then
                        '取込ファイルにエラーがあった場合、エラーログ書込み
                        intRet = -50
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf _
                                                   & "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf _
                                                   & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If

                        'INS 2019/06/18 BEGIN
                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                            '中断
                            m_OneErrMsg.strErrMsg = m_OneErrMsg.strErrMsg & vbCrLf & "取込処理を中断します。"
                            g_Errmsg.Add(m_OneErrMsg)
                            GoTo EndProc

                            'INS 2019/06/18 END

                            'ブレーク毎の取込はエラーがあってもエラーデータでない
                            'データは取込む様にする。（2016/05/31）
                        Else
                            'エラーログ出力後
                            'エラーの分はエラーデータとして
                            'ログを出力して残りのデータは取込んで下さい
                            g_Errmsg.Add(m_OneErrMsg)

                            '未処理分のテキストファイル書込み
                            m_OneErrMsg.Initialize()
                            ' m_ImpDataErrLst holds the raw lines of every rejected slip, header
                            ' first when the file has one. They are written to
                            ' PI_ErrImportFullPath in that order.
                            If MakeErrImportFile(m_ImpDataErrLst, PI_ErrImportFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを" _
                                                       & PI_ErrImportFullPath & " に作成しました。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)

                            ' When every slip was rejected there is nothing to insert, so the
                            ' import stops with -50 and the no-valid-data message instead of
                            ' opening a transaction.
                            If m_UriHdLst.Count = 0 Then
                                PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                                GoTo EndProc
                            End If

                        End If
                    End If
                Case 100
                    intRet = 100
                    GoTo EndProc

                ' Any other MakeUriLst result is fatal, and PO_ErrMsg already holds its text. A
                ' fiscal-date failure in SetUriStructForAdd also ends up here.
                Case Else
                    GoTo EndProc

            End Select


            'トランザクション開始
            If FK01.gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then
                ' No transaction was opened, so intRet stays -50 or -255 and nothing needs rolling
                ' back.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"


                GoTo EndProc
            End If
            ' TransBegin is set only after BeginTrans succeeds, so Finally never rolls back a
            ' transaction this call did not open.
            TransBegin = True

            'モジュール内変数及び取込データの値を、売上データへ登録
            ret = InsertUriDataFromList(frmProg, PO_ErrMsg, PO_SaiWrnMsg)

            Select Case ret
                ' -150 and -100 are passed to the caller. Every other negative result leaves intRet
                ' as it was, and Finally rolls back everything saved so far.
                Case Is <= -100
                    Select Case ret
                        Case -150, -100
                            intRet = ret
                            GoTo EndProc
                        Case Else
                            '致命的なエラーで処理中断
                            GoTo EndProc
                    End Select
                Case 0 '正常終了
                    GoTo NormalEnd
                ' A cancel during the insert returns 100. The jump to EndProc leaves TransBegin
                ' True, so Finally rolls back every slip already inserted.
                Case 100 '処理対象ファイル無し
                    intRet = ret
                    GoTo EndProc
                Case Else
                    GoTo EndProc

            End Select
' Only this path commits. TransBegin is cleared right after the commit so Finally does not roll
' back committed work.
NormalEnd:
            'コミット
            FK01.gcnnMain.Commit()
            ' The counters reach the caller only here, after commit. A rolled-back run reports the
            ' zeros set at the start.
            TransBegin = False

            '処理件数にモジュール変数の値をセット
            PO_SyoriCnt = m_SyoriCnt

            ' After a successful commit, warnings make the result 10 and are written to the same
            ' log path as errors. With no warnings the result is 0.
            If m_ImpWrnLst.Count > 0 Then
                intRet = 10
                If MakeErrLogFile(m_ImpWrnLst, PI_ErrLogFullPath) <> 0 Then
                    PO_ErrMsg = "取込データに警告がありましたが、" & vbCrLf _
                               & "エラーログを作成できませんでした。"
                Else
                    PO_ErrMsg = "取込データに警告がありました。" & vbCrLf _
                               & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                End If
            Else
                intRet = 0
            End If


' Every GoTo EndProc lands here and falls through to Finally with intRet as it was last set.
EndProc:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            'エラーが発生した場合の処理
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                    & st.GetMethod().ReflectedType.ToString & vbCrLf _
                                    & st.GetMethod().Name

        Finally
            ' Rollback undoes every slip inserted in this run when the run ended before commit,
            ' whether by failure, cancel or exception.
            If TransBegin = True Then
                FK01.gcnnMain.RollBack()
                TransBegin = False
            End If

            Try
                ' Closing the progress form is wrapped in its own Try, so a failure while closing
                ' cannot replace the result or the message.
                If frmProg Is Nothing = False Then
                    frmProg.Close()
                    frmProg = Nothing
                End If
            Catch ex As Exception
                '後処理のエラー無視
            End Try

            Try
                If swImportOK Is Nothing = False Then
                    swImportOK.Close()
                    swImportOK = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

        Return intRet
    End Function

End Module

Partial Module MDL_C22_004_Uri

    '*********************************************************************************
    '機能          	:インポートデータの読込を行う
    '
    '返り値			:-255 - エラー
    '                100  - 処理中止
    '                0    - 全データ正常
    '
    '機能説明       	:
    '引数  I/O ﾀｲﾌﾟ			説明
    '
    '備考        	:
    '*********************************************************************************
    Private Function ReadImportDataToList(ByRef PI_frmSyori As FRM_COM09_001, _
                                                ByRef PO_sLineArray() As String, _
                                                ByVal PI_Separator As Char, _
                                                ByVal PI_FullPath As String, _
                                                ByVal PI_IsIncludeHeader As Boolean, _
                                                ByRef PO_ErrMsg As String _
                                                ) As Integer
        ' Reads each non-blank data line into a new row of the UriImp table. Fields are taken in
        ' the order of m_Koumoku.Koumoku_Uri, then defaults are applied and cross-field checks
        ' run. A line with errors is still added, but its import key goes to m_ImpDataErrLst_Den
        ' so MakeUriLst rejects its whole slip. Returns 0 with the table added to m_ds_ImpUri, 100
        ' on cancel, or -255 when a routine fails fatally or an exception occurs.
        Dim wRtn As Integer = -255
        Dim wCol() As String
        Dim wStartRow As Integer = 0
        Dim wErrFlg As Boolean = False
        ' One typImpErr_Den is reused for every flagged line; only Imp_Key is set before each Add.
        Dim wImpErrTclass As New typImpErr_Den
        Dim wImp_Key As String = ""
        Dim declare_Koumoku As KoumokuDef = Nothing
        Dim declare_ImpKey As String = ""

        Try

            '初期化
            m_ImpDataErrLst.Clear()
            ' Both rejected-slip lists are cleared because MakeUriLst fills m_ImpDataErrLst for
            ' this file only and checks keys against m_ImpDataErrLst_Den.
            m_ImpDataErrLst_Den.Clear()    'インポートデータエラークラスの内容も初期化する。

            PO_ErrMsg = ""

            'ヘッダ有の場合、開始行は2
            If PI_IsIncludeHeader = True Then
                ' With a header, wStartRow 1 skips the first line. Reported line numbers still
                ' count the header, because RowIdxInTxtFile is the array index plus one.
                wStartRow = 1
            Else
                wStartRow = 0
            End If

            ' Progress step 0 counts every line of the file, including the header and blank lines.
            PI_frmSyori.ShowProgress(0, 0, PO_sLineArray.Length)

            '取込データテーブル作成
            m_dtImp = New DataTable("UriImp")

            ' SetData_DataTable creates the table's columns from g_labelList_Uri. The code below
            ' also writes RowIdxInTxtFile, ROW_NO, IMP_KEY and the *LstIdx columns, so these must
            ' exist in the table as well.
            If SetData_DataTable(g_labelList_Uri, m_dtImp, PO_ErrMsg) <> 0 Then
                GoTo Exit_ReadImportData
            End If

            'インポートファイルに1行もない場合
            If PO_sLineArray.Length < wStartRow Then
                ' Only a header-flagged file with no lines at all fails here, since Length 0 is
                ' less than 1. An empty file without a header passes, adds no rows, and the caller
                ' then reports it as having no data.
                PO_ErrMsg = "テキストファイル内に取込可能なデータがありません。"
                GoTo Exit_ReadImportData
            End If

            '取込データの項目の一部で改行コードが使用されている場合、エラーメッセージを表示
            If KaigyoChk(PO_sLineArray, PI_Separator, wStartRow, PO_ErrMsg) <> 0 Then
                ' Any nonzero result from KaigyoChk stops the read, and its own message is
                ' replaced by this fixed explanation.
                PO_ErrMsg = "取込データの項目の一部で改行コードが使用されている、" & vbCrLf & _
                            "または「""」が前後どちらか一方にしかついていないため、インポートできません。" & vbCrLf & _
                            "エラー原因を取り除いて再度取込して下さい。"
                GoTo Exit_ReadImportData
            End If

            '取込み行がセル数と合っているか確認
            If KoumokuChk(PO_sLineArray, PI_Separator, m_ImpErrLst, wStartRow, PO_ErrMsg) <> 0 Then
                ' KoumokuChk compares each line's field count with the configured columns and
                ' records mismatches in m_ImpErrLst. A nonzero result stops the read, and the
                ' caller still writes those errors to the log.
                GoTo Exit_ReadImportData
            End If

            ' ii is the 0-based index into the whole file, so with a header the first data line is
            ' ii 1.
            For ii As Integer = wStartRow To PO_sLineArray.Length - 1

                '取込みデータNULL確認
                If PO_sLineArray(ii).Trim <> "" Then

                    ' Blank and whitespace-only lines are skipped without an error but still
                    ' advance the progress bar below.
                    Dim ImpRow As DataRow = m_dtImp.NewRow

                    wErrFlg = False
                    declare_ImpKey = ""    'エラーチェックのインポートキー

                    ' Fields are split on PI_Separator alone, and DeleteKakomi then works on the
                    ' resulting array.
                    wCol = Split(PO_sLineArray(ii), PI_Separator)

                    ' A nonzero result from DeleteKakomi flags the line but does not stop the
                    ' read, so its other fields are still checked and logged.
                    If DeleteKakomi(wCol, m_ImpErrLst, ii, PO_ErrMsg) <> 0 Then
                        wErrFlg = True
                    End If

                    ' RowIdxInTxtFile is the 1-based line number in the file, header included; for
                    ' example, ii 4 gives 5. Every later error message and the raw-line copy in
                    ' MakeUriLst use this value.
                    ImpRow.Item("RowIdxInTxtFile") = ii + 1

                    ' Field xx is matched to the xx-th configured column, so the file's column
                    ' order must follow m_Koumoku.Koumoku_Uri.
                    For xx As Integer = 0 To m_Koumoku.Koumoku_Uri.Count - 1
                        declare_Koumoku.Initialize()
                        declare_Koumoku = m_Koumoku.Koumoku_Uri.Item(xx)

                        ' A nonzero result means a lookup failed with a result other than 0 or 15,
                        ' CheckDecimalPointValue returned -255, or an exception occurred. Ordinary
                        ' validation errors only set wErrFlg, so this condition stops the whole
                        ' read.
                        If ReadImportDataToNewRow_Uri( _
                                        declare_Koumoku _
                                        , ImpRow _
                                        , wCol(xx).Trim _
                                        , m_ImpErrLst _
                                        , ii _
                                        , wErrFlg _
                                        , declare_ImpKey _
                                        , PO_ErrMsg _
                                        ) <> 0 Then
                            GoTo Exit_ReadImportData

                        End If

                    Next

                    'CSV内の項目欠けをデフォルト値で補う
                    If SetImportDataDefault( _
                                    ImpRow _
                                    , m_ImpErrLst _
                                    , ii _
                                    , wErrFlg _
                                    , PO_ErrMsg _
                                    ) <> 0 Then

                        ' Defaults are applied only after every column has been read, because they
                        ' depend on lookup indexes such as TokskLstIdx, HinLstIdx and NounyuLstIdx
                        ' set by the column handlers. A nonzero result here is fatal.
                        GoTo Exit_ReadImportData

                    End If

                    '桁数、必須チェック
                    If ImportDataErrChk_Uri(ImpRow, m_ImpErrLst, ii, wErrFlg, PO_ErrMsg) <> 0 Then

                        ' ImportDataErrChk_Uri runs after the defaults so its cross-field checks
                        ' see defaulted values, such as a DENKU_CD chosen from GENKAKE_FL. It may
                        ' also clear SOUKO_CD.
                        GoTo Exit_ReadImportData
                    End If

                    '行番号、インポートキー
                    ImpRow.Item("ROW_NO") = ii
                    ' ROW_NO keeps the 0-based array index so MakeUriLst can restore file order
                    ' within a key. IMP_KEY is the concatenation of key-item values collected
                    ' while the columns were read.
                    ImpRow.Item("IMP_KEY") = declare_ImpKey

                    If wImp_Key <> ImpRow.Item("IMP_KEY").ToString Then
                        wImp_Key = ImpRow.Item("IMP_KEY").ToString

                    End If

                    ' A flagged line is not dropped. It stays in the table, and recording its key
                    ' here makes MakeUriLst reject every line that shares that key.
                    If wErrFlg = True Then
                        wImpErrTclass.Imp_Key = ImpRow.Item("IMP_KEY").ToString
                        m_ImpDataErrLst_Den.Add(wImpErrTclass)
                    End If

                    m_dtImp.Rows.Add(ImpRow)

                End If

                PI_frmSyori.ShowProgress(0, ii + 1, PO_sLineArray.Length)

                ' DoEvents lets the progress form handle clicks between lines, so CancelClicked
                ' can become True while the loop runs.
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    wRtn = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_ReadImportData
                End If

            Next

            ' The table joins m_ds_ImpUri only here, after all lines have been read. On cancel or
            ' failure it is never added, and DataImport_Uri does not look for it then.
            m_ds_ImpUri.Tables.Add(m_dtImp)

            wRtn = 0

Exit_ReadImportData:

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame _
                = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try

        ReadImportDataToList = wRtn
    End Function


End Module

Partial Module MDL_C22_004_Uri
    ''' <summary>
    ''' 売上/売上返品　インポートデータ　レコード１行１項目を転写
    ''' </summary>
    ''' <param name="PI_OneKmk">(INPUT)インポート項目定義１項目</param>
    ''' <param name="PO_newRow">(I/O)    インポートデータ　新規行(値を転写するレコードエリア)</param>
    ''' <param name="PI_sImpCol">(INPUT)読み込んだ１項目の値</param>
    ''' <param name="PO_ImpErrLst">(I/O)インポートエラーリスト</param>
    ''' <param name="PI_Row">(INPUT)行番号</param>
    ''' <param name="PO_blnErrFlg">(OUTPUT)インポートエラーの有無</param>
    ''' <param name="PO_strImpKey">(I/O)インポートキーの値</param>
    ''' <param name="PO_ErrMsg">(OUTPUT)例外発生時のエラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:エラー</returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    Private Function ReadImportDataToNewRow_Uri(PI_OneKmk As KoumokuDef,
                                                ByRef PO_newRow As DataRow,
                                                PI_sImpCol As String,
                                                ByRef PO_ImpErrLst As List(Of typImpErr),
                                                PI_Row As Integer,
                                                ByRef PO_blnErrFlg As Boolean,
                                                ByRef PO_strImpKey As String,
                                                ByRef PO_ErrMsg As String) As Integer

        ' Handles one field of one line according to PI_OneKmk.ID. It stores the trimmed value in
        ' PO_newRow, validates it, and for code fields stores the index of the matching cached
        ' master entry in the related *LstIdx column. Validation errors go to PO_ImpErrLst with
        ' line number PI_Row + 1 and set PO_blnErrFlg, and the function still returns 0 so the
        ' read continues. An ID with no Case is not stored.
        Const THIS_METHOD_NAME As String = "ReadImportDataToNewRow_Uri"

        Dim intCnt As Integer = -255
        Dim intRtn As Integer = 0
        ' intIdx receives the index from the AddTo*Lst lookups. When a code is blank the lookup is
        ' skipped and -1 is stored, which later steps treat as no master record.
        Dim intIdx As Integer = -1

        Try

            'テーブルレイアウト定義の順番で処理を行う
            Select Case PI_OneKmk.ID

                Case "DEN_NO" '伝票No
                    PO_newRow("DEN_NO") = PI_sImpCol.Trim()

                    ' DEN_NO is checked only under manual numbering (Nyuryoku). Otherwise the
                    ' value is stored but SetUriStructForAdd ignores it and uses 0.
                    If g_Saiban.SaibanHou_Uri = genmSaibanHou.Nyuryoku Then

                        If PO_newRow("DEN_NO").ToString() = "" Then
                            '伝票Noが指定されていない場合、エラーとするが、処理は継続
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝票Noが指定されていません。")
                            PO_blnErrFlg = True
                        Else
                            ' CheckDenNo records its own message in PO_ImpErrLst; a nonzero result
                            ' only flags the line.
                            intRtn = CheckDenNo(PO_newRow("DEN_NO"), PO_ImpErrLst, PI_Row, "伝票No", PO_ErrMsg)
                            If intRtn <> 0 Then
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            End If
                        End If

                    End If

                Case "DEN_YMD" '売上/返品日
                    PO_newRow("DEN_YMD") = PI_sImpCol.Trim()

                    ' DEN_YMD is required and must pass Com06_CheckYmd, so the range checks below
                    ' see only valid dates.
                    If PO_newRow("DEN_YMD").ToString() = "" Then
                        '未入力は必須エラー
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が指定されていません。")
                        PO_blnErrFlg = True
                    ElseIf Com06_CheckYmd(PO_newRow("DEN_YMD").ToString()) <> 0 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が不正です。")
                        PO_blnErrFlg = True   'エラー
                    Else

                        '入力可能範囲最小(自)未設定またはスペース以外の時
                        If Trim(gunyINP_MIN_YMD) <> "" Then
                            'かつ売上/返品日が入力可能範囲最小(自)より小さい時
                            If gunyINP_MIN_YMD > PO_newRow("DEN_YMD").ToString() Then
                                ' The limits are compared with DEN_YMD as strings. Ordinal
                                ' comparison follows date order for same-length digit dates, for
                                ' example "20190331" < "20190401". A blank limit switches that
                                ' side of the check off.
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が入力可能年月日自(" &
                                               Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、取込処理できません。")
                                PO_blnErrFlg = True   '注意
                            End If
                        End If
                        '入力可能範囲最大(至)未設定またはスペース以外の時
                        If Trim(gunyINP_MAX_YMD) <> "" Then
                            'かつ日付が入力可能範囲最大(至)より大きい時
                            If PO_newRow("DEN_YMD").ToString() > gunyINP_MAX_YMD Then
                                ' A date equal to either limit passes; only dates strictly outside
                                ' the range are flagged.
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、取込処理できません。")
                                PO_blnErrFlg = True   '注意
                            End If
                        End If

                    End If

                Case "SIME_YMD" '請求締日
                    PO_newRow("SIME_YMD") = PI_sImpCol.Trim()

                    ' SIME_YMD is required only when the file has that column. Otherwise
                    ' SetImportDataDefault calculates it from DEN_YMD.
                    If PO_newRow("SIME_YMD").ToString() = "" Then
                        '未入力は必須エラー
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "請求締日が指定されていません。")
                        PO_blnErrFlg = True
                    End If

                Case "KEIJO_FL" '計上
                    Select Case PI_sImpCol.Trim()
                        ' 0.ToString() and 1.ToString() give "0" and "1", so only those exact
                        ' texts are accepted.
                        Case 0.ToString(), 1.ToString()
                            PO_newRow("KEIJO_FL") = PI_sImpCol.Trim()
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "計上が不正です。(計上する：" & 0.ToString() & "、計上しない：" & 1.ToString() & "が指定できます）")
                            ' An invalid value is replaced by 0 so the column still holds a number
                            ' for the later CType conversion in SetUriStructForAdd. The error flag
                            ' already keeps the slip out.
                            PO_newRow("KEIJO_FL") = 0   '計上する
                            PO_blnErrFlg = True
                    End Select

                Case "SIYO_NITTEI" '使用日程
                    PO_newRow("SIYO_NITTEI") = PI_sImpCol.Trim()

                    ' Length checks cut the value to the byte limit with Com06_StrCut and compare
                    ' the result with the original. If the cut changes the value, it is too long;
                    ' for example, a 41-byte text cut to 40 no longer matches and is flagged.
                    If Com06_StrCut(PO_newRow("SIYO_NITTEI"), 40, "L") <> CStr(PO_newRow("SIYO_NITTEI")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "使用日程が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "START_YMD" '開始日
                    PO_newRow("START_YMD") = PI_sImpCol.Trim()

                    If PO_newRow("START_YMD").ToString() = "" Then
                        '未入力は必須エラー
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                        PO_blnErrFlg = True
                    End If

                    ' A blank START_YMD gets only the required-field error, because OrElse treats
                    ' blank as acceptable here and skips the date check.
                    If PO_newRow("START_YMD").ToString() = "" OrElse
                        Com06_CheckYmd(PO_newRow("START_YMD").ToString()) = 0 Then
                        '何もしない
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が不正です。")
                        PO_blnErrFlg = True   'エラー
                    End If

                Case "KIKAN_END_YMD" '終了日
                    ' KIKAN_END_YMD may be blank. A non-blank value must be a valid date, and
                    ' ImportDataErrChk_Uri later requires it to be on or after START_YMD.
                    PO_newRow("KIKAN_END_YMD") = PI_sImpCol.Trim()

                    'KIKAN_END_YMD(期間：終了日)は未入力可です。
                    If PO_newRow("KIKAN_END_YMD").ToString() = "" OrElse
                        Com06_CheckYmd(PO_newRow("KIKAN_END_YMD").ToString()) = 0 Then
                        '何もしない
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "終了日が不正です。")
                        PO_blnErrFlg = True   'エラー
                    End If

                Case "HAIT_YMD" '配達日
                    PO_newRow("HAIT_YMD") = PI_sImpCol.Trim()

                    ' HAIT_YMD follows the same pattern as START_YMD: a blank value is one
                    ' required-field error, and a non-blank value must be a valid date.
                    If PO_newRow("HAIT_YMD").ToString() = "" Then
                        '未入力の時は必須エラー
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が指定されていません。")
                        PO_blnErrFlg = True
                    End If

                    If PO_newRow("HAIT_YMD").ToString() = "" OrElse
                        Com06_CheckYmd(PO_newRow("HAIT_YMD").ToString()) = 0 Then
                        '何もしない
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                        PO_blnErrFlg = True   'エラー
                    End If

                Case "HAIT_TIME" '配達時刻
                    PO_newRow("HAIT_TIME") = PI_sImpCol.Trim()

                    ' HAIT_TIME is optional, and a non-blank value goes through CheckTime.
                    ' SetUriStructForAdd later inserts a colon after the first two characters.
                    If PO_newRow("HAIT_TIME").ToString() = "" Then
                        '未入力であっても必須エラーにはしない

                    Else
                        intRtn = CheckTime(PO_newRow("HAIT_TIME"), PO_ImpErrLst, PI_Row, "配達時刻", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                    End If

                Case "HAIT_KBN" '配達区分
                    PO_newRow("HAIT_KBN") = PI_sImpCol.Trim()

                    '未入力であっても必須エラーにはしない
                    If CStr(PO_newRow("HAIT_KBN")) <> "" Then

                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("HAIT_KBN"), PO_ImpErrLst, PI_Row, "配達区分", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("HAIT_KBN"), 4, "L") <> CStr(PO_newRow("HAIT_KBN")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達区分が" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' The code is resolved against g_HaitKbnLst with genmHaihenFl.UriHaitatu.
                        ' A result of 15 blanks the code and flags the line; any other nonzero
                        ' result jumps to procEnd and aborts the whole read.
                        intRtn = AddToHaihenKbnLst(PO_newRow("HAIT_KBN"), genmHaihenFl.UriHaitatu,
                                                   g_HaitKbnLst, intIdx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("HAIT_KBN") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If

                    End If
                    ' The index is stored even for a blank code, in which case it is -1.
                    ' SetUriStructForAdd stores its own default for a blank HAIT_KBN.
                    PO_newRow("HaitLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "HAIT_JOKEN" '配達条件
                    PO_newRow("HAIT_JOKEN") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("HAIT_JOKEN"), 40, "L") <> CStr(PO_newRow("HAIT_JOKEN")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達条件が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "END_YMD" '終了日
                    ' END_YMD may be blank. When present it must be a valid date and not precede
                    ' START_YMD. For lines whose HIN_SYU_BNR is Rent_Ikkatu it also sets the end
                    ' of the KikanTnk search in SetUriBdStructForAdd.
                    PO_newRow("END_YMD") = PI_sImpCol.Trim()

                    '終了日(END_YMD)は未入力可です。
                    If PO_newRow("END_YMD").ToString() = "" OrElse
                        Com06_CheckYmd(PO_newRow("END_YMD").ToString()) = 0 Then
                        '何もしない
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                        PO_blnErrFlg = True   'エラー
                    End If

                Case "HENK_TIME" '返却時刻
                    PO_newRow("HENK_TIME") = PI_sImpCol.Trim()

                    ' HENK_TIME is handled like HAIT_TIME: optional, checked by CheckTime, and
                    ' later given a colon after two characters.
                    If PO_newRow("HENK_TIME").ToString() = "" Then
                        '未入力であっても必須エラーにはしない

                    Else
                        intRtn = CheckTime(PO_newRow("HENK_TIME"), PO_ImpErrLst, PI_Row, "返却時刻", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                    End If

                Case "HENK_KBN" '返却区分
                    PO_newRow("HENK_KBN") = PI_sImpCol.Trim()

                    '未入力であっても必須エラーにはしない
                    If CStr(PO_newRow("HENK_KBN")) <> "" Then

                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("HENK_KBN"), PO_ImpErrLst, PI_Row, "配達区分", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("HENK_KBN"), 4, "L") <> CStr(PO_newRow("HENK_KBN")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却区分が" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' HENK_KBN is resolved against g_HenkKbnLst with genmHaihenFl.UriHenkyaku,
                        ' with the same handling of 15 and other results as HAIT_KBN.
                        intRtn = AddToHaihenKbnLst(PO_newRow("HENK_KBN"), genmHaihenFl.UriHenkyaku,
                                                   g_HenkKbnLst, intIdx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("HENK_KBN") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If

                    End If
                    PO_newRow("HenkLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "HENK_JOKEN" '返却条件
                    PO_newRow("HENK_JOKEN") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("HENK_JOKEN"), 40, "L") <> CStr(PO_newRow("HENK_JOKEN")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却条件が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "KIKAN" '期間
                    PO_newRow("KIKAN") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("KIKAN"), 8, "L") <> CStr(PO_newRow("KIKAN")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "期間が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TORIHIKI_HOU" '取引方法
                    PO_newRow("TORIHIKI_HOU") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TORIHIKI_HOU"), 40, "L") <> CStr(PO_newRow("TORIHIKI_HOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "取引方法が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "SIHARAI_CD" '支払方法コード
                    PO_newRow("SIHARAI_CD") = PI_sImpCol.Trim()

                    '未入力であっても必須エラーにはしない
                    If CStr(PO_newRow("SIHARAI_CD")) <> "" Then

                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("SIHARAI_CD"), PO_ImpErrLst, PI_Row, "支払方法", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("SIHARAI_CD"), 2, "L") <> CStr(PO_newRow("SIHARAI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払方法コードが" & 2 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' SIHARAI_CD and MOKUTEKI_CD are optional 2-byte codes resolved through
                        ' g_ShiharaiLst and g_MokutekiLst. A result of 15 blanks the code and
                        ' flags the line; any other failure aborts the read.
                        intRtn = AddToShiharaiLst(PO_newRow("SIHARAI_CD"), g_ShiharaiLst, intIdx,
                                                   PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("SIHARAI_CD") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If

                    End If
                    PO_newRow("ShiharaiLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "MOKUTEKI_CD" '目的コード
                    PO_newRow("MOKUTEKI_CD") = PI_sImpCol.Trim()

                    '未入力であっても必須エラーにはしない
                    If CStr(PO_newRow("MOKUTEKI_CD")) <> "" Then

                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("MOKUTEKI_CD"), PO_ImpErrLst, PI_Row, "支払方法", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("MOKUTEKI_CD"), 2, "L") <> CStr(PO_newRow("MOKUTEKI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払方法コードが" & 2 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToMokutekiLst(PO_newRow("MOKUTEKI_CD"), g_MokutekiLst, intIdx,
                                                   PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("MOKUTEKI_CD") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If

                    End If
                    PO_newRow("MokutekiLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "TIKU_CD" '地区コード
                    PO_newRow("TIKU_CD") = PI_sImpCol.Trim()

                    '未入力であっても必須エラーにはしない
                    If CStr(PO_newRow("TIKU_CD")) <> "" Then

                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("TIKU_CD"), PO_ImpErrLst, PI_Row, "地区", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("TIKU_CD"), 4, "L") <> CStr(PO_newRow("TIKU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "地区コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' A TIKU_CD from the file is resolved here. When the column is absent,
                        ' SetImportDataDefault copies the code from the customer master and
                        ' resolves it the same way.
                        intRtn = AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("TIKU_CD") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If

                    End If
                    PO_newRow("TikuLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "TOKSK_CD" '得意先コード
                    PO_newRow("TOKSK_CD") = PI_sImpCol.Trim()

                    ' TOKSK_CD is required. It must resolve before the defaults run, because
                    ' SetImportDataDefault takes names, GENKAKE_FL, TAX_PROC_FL, staff, delivery
                    ' and closing-date data from the customer found here.
                    If CStr(PO_newRow("TOKSK_CD")) = "" Then
                        '必須エラー
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("TOKSK_CD"), PO_ImpErrLst, PI_Row, "得意先", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("TOKSK_CD"), 14, "L") <> CStr(PO_newRow("TOKSK_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToTokskLst(PO_newRow("TOKSK_CD"), g_TokskLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("TOKSK_CD") = ""
                                '必須エラー
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If

                    End If
                    ' TokskLstIdx is how later steps reach the customer. SetImportDataDefault,
                    ' MakeUriLst and SetUriStructForAdd all index g_TokskLst with it and treat a
                    ' negative value as no customer.
                    PO_newRow("TokskLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                    '使用区分の確認(使用区分使用しない場合、エラー)
                    If CInt(PO_newRow("TokskLstIdx")) >= 0 Then   '得意先が見つかった場合
                        ' Only a resolved customer can be checked. One whose SIYO_KBN is not
                        ' SiyoOn is flagged, but its index stays in the row.
                        If g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "TOKSK_NM1" '得意先名１
                    PO_newRow("TOKSK_NM1") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TOKSK_NM1"), 100, "L") <> CStr(PO_newRow("TOKSK_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TOKSK_NM2" '得意先名２
                    PO_newRow("TOKSK_NM2") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TOKSK_NM2"), 100, "L") <> CStr(PO_newRow("TOKSK_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "GOTANTOU" '御担当
                    PO_newRow("GOTANTOU") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("GOTANTOU"), 20, "L") <> CStr(PO_newRow("GOTANTOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方担当者が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TOKSK_TNO" '先方注文No
                    PO_newRow("TOKSK_TNO") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TOKSK_TNO"), 20, "L") <> CStr(PO_newRow("TOKSK_TNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方注文Noが" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "SIME_TYPE" '締切形式
                    PO_newRow("SIME_TYPE") = PI_sImpCol.Trim()

                    If CStr(PO_newRow("SIME_TYPE")) = "1" Or CStr(PO_newRow("SIME_TYPE")) = "2" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "締切形式に" & 0 & "," & 2 & "以外が設定されています。")
                        PO_blnErrFlg = True   'エラー
                    End If

                Case "TAN_CD" '担当コード
                    PO_newRow("TAN_CD") = PI_sImpCol.Trim()

                    ' TAN_CD is required when its column is present. The resolved TanLstIdx lets
                    ' SetImportDataDefault copy BUKA_CD and JIGYOU_CD from that staff record.
                    If CStr(PO_newRow("TAN_CD")) = "" Then
                        '必須エラー
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("TAN_CD"), PO_ImpErrLst, PI_Row, "営業担当", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("TAN_CD"), 4, "L") <> CStr(PO_newRow("TAN_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToTanLst(PO_newRow("TAN_CD"), g_TanLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("TAN_CD") = ""
                                '必須エラー
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If

                    End If
                    PO_newRow("TanLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "KENMEI" '件名
                    PO_newRow("KENMEI") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("KENMEI"), 40, "L") <> CStr(PO_newRow("KENMEI")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "件名が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "NOUNYU_CD" '納入先コード
                    PO_newRow("NOUNYU_CD") = PI_sImpCol.Trim()

                    ' NOUNYU_CD is optional. When it resolves, SetImportDataDefault fills
                    ' NOUNYU_NM1, NOUNYU_NM2, POST_NO, ADR1, ADR2 and TELNO from g_NounyuLst for
                    ' any of those columns the file lacks.
                    If CStr(PO_newRow("NOUNYU_CD")) <> "" Then
                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("NOUNYU_CD"), PO_ImpErrLst, PI_Row, "納入先", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("NOUNYU_CD"), 14, "L") <> CStr(PO_newRow("NOUNYU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToNounyuLst(PO_newRow("NOUNYU_CD"), g_NounyuLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("NOUNYU_CD") = ""
                                '必須エラー
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If
                    End If
                    PO_newRow("NounyuLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "NOUNYU_NM1" '納入先名１
                    PO_newRow("NOUNYU_NM1") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("NOUNYU_NM1"), 100, "L") <> CStr(PO_newRow("NOUNYU_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "NOUNYU_NM2" '納入先名２
                    PO_newRow("NOUNYU_NM2") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("NOUNYU_NM2"), 100, "L") <> CStr(PO_newRow("NOUNYU_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "POST_NO" '郵便番号
                    PO_newRow("POST_NO") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("POST_NO"), 8, "L") <> CStr(PO_newRow("POST_NO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "郵便番号が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "ADR1" '先方住所１
                    PO_newRow("ADR1") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("ADR1"), 100, "L") <> CStr(PO_newRow("ADR1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "ADR2" '先方住所２
                    PO_newRow("ADR2") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("ADR2"), 100, "L") <> CStr(PO_newRow("ADR2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TELNO" '電話番号
                    PO_newRow("TELNO") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TELNO"), 15, "L") <> CStr(PO_newRow("TELNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "電話番号が" & 15 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TEKI_CD" '摘要コード
                    PO_newRow("TEKI_CD") = PI_sImpCol.Trim()

                    ' TEKI_CD is an optional 7-byte code. A resolved TekiyouLstIdx lets
                    ' SetImportDataDefault fill TEKI_NM1 and TEKI_NM2 when those columns are
                    ' absent.
                    If CStr(PO_newRow("TEKI_CD")) <> "" Then
                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("TEKI_CD"), PO_ImpErrLst, PI_Row, "摘要", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("TEKI_CD"), 7, "L") <> CStr(PO_newRow("TEKI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & 7 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToTekiyouLst(PO_newRow("TEKI_CD"), g_TekiyouLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("TEKI_CD") = ""
                                '必須エラー
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If
                    End If
                    PO_newRow("TekiyouLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "TEKI_NM1" '摘要名１
                    PO_newRow("TEKI_NM1") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TEKI_NM1"), 20, "L") <> CStr(PO_newRow("TEKI_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名１が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TEKI_NM2" '摘要名２
                    PO_newRow("TEKI_NM2") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TEKI_NM2"), 20, "L") <> CStr(PO_newRow("TEKI_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名２が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "MEMO" 'メモ
                    PO_newRow("MEMO") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("MEMO"), 200, "L") <> CStr(PO_newRow("MEMO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "メモが" & 200 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "DENKU_CD" '伝区コード
                    PO_newRow("DENKU_CD") = PI_sImpCol.Trim()

                    ' DENKU_CD is required and is checked against g_DenkuAll, which DataImport_Uri
                    ' loads before the read. FK07_GetDenkuIdx returns -1 for a missing code, and
                    ' intRtn is reused to hold that index.
                    If CStr(PO_newRow("DENKU_CD")).Trim() = "" Then
                        '伝区コードが指定されていない場合、エラーとする
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        'マスタチェック
                        intRtn = FK07_GetDenkuIdx(g_DenkuAll, PO_newRow("DENKU_CD").ToString())
                        If intRtn <> -1 Then
                            '指定された伝区コードが伝区マスタに存在する場合、問題なしとする
                            '何もしない
                        Else
                            '不正な伝区コード
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが不正です。")
                            PO_newRow("DENKU_CD") = ""
                            PO_blnErrFlg = True
                        End If

                    End If

                Case "SOUKO_CD" '倉庫コード
                    PO_newRow("SOUKO_CD") = PI_sImpCol.Trim()

                    '未入力であっても必須エラーにはしない
                    If CStr(PO_newRow("SOUKO_CD")) <> "" Then

                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("SOUKO_CD"), PO_ImpErrLst, PI_Row, "倉庫", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("SOUKO_CD"), 4, "L") <> CStr(PO_newRow("SOUKO_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' SOUKO_CD is optional here. ImportDataErrChk_Uri later requires it for
                        ' products whose ZAIKO_YOUHI is Need on the DENKU_CD values it lists, and
                        ' clears it on all other DENKU_CD values.
                        intRtn = AddToSoukoLst(PO_newRow("SOUKO_CD"), g_SoukoLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("SOUKO_CD") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd    'DB異常は即処理中止
                            End If
                        End If

                    End If
                    PO_newRow("SoukoLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "HIN_CD" '商品コード
                    PO_newRow("HIN_CD") = PI_sImpCol.Trim()

                    ' HIN_CD is optional at this stage. ImportDataErrChk_Uri requires it on every
                    ' line whose DENKU_CD is not 590.
                    If PO_newRow("HIN_CD").ToString() <> "" Then
                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("HIN_CD"), PO_ImpErrLst, PI_Row, "商品", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If
                        '文字数チェック
                        If Com06_StrCut(PO_newRow("HIN_CD"), 14, "L") <> CStr(PO_newRow("HIN_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToHinLst(PO_newRow("HIN_CD"), g_HinLst, intIdx,
                                             PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("HIN_CD") = ""
                                '除外エラーなら取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If
                    End If
                    ' HinLstIdx feeds the product defaults in SetImportDataDefault (HIN_NM1,
                    ' KIKAKU, HIN_SYU_CD, KAZEI_CD, TANI_NM), the checks in ImportDataErrChk_Uri
                    ' and the unit-cost lookup in SetUriBdStructForAdd.
                    PO_newRow("HinLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                    '使用区分の確認(使用区分使用しない場合、エラー)
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then   '商品が見つかった場合
                        If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "HIN_NM1" '品名１
                    PO_newRow("HIN_NM1") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("HIN_NM1"), 40, "L") <> CStr(PO_newRow("HIN_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "品名１が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "KIKAKU" '品名２
                    PO_newRow("KIKAKU") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("KIKAKU"), 40, "L") <> CStr(PO_newRow("KIKAKU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, gstrKIKAKU_TITLE & "が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "HIN_SYU_CD" '商品種別コード
                    PO_newRow("HIN_SYU_CD") = PI_sImpCol.Trim()

                    If CStr(PO_newRow("HIN_SYU_CD")) <> "" Then
                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("HIN_SYU_CD"), PO_ImpErrLst, PI_Row, "商品種別", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("HIN_SYU_CD"), 3, "L") <> CStr(PO_newRow("HIN_SYU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' A resolved HinSyuLstIdx later supplies the line's HIN_SYU_BNR in the
                        ' line builders, and that value decides whether the KikanTnk lookup runs.
                        intRtn = AddToHinSyuLst(PO_newRow("HIN_SYU_CD"), g_HinSyuLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("HIN_SYU_CD") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd    'DB異常は即処理中止
                            End If
                        End If
                    End If
                    PO_newRow("HinSyuLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "KAZEI_CD" '課税区分コード
                    PO_newRow("KAZEI_CD") = PI_sImpCol.Trim()

                    If CStr(PO_newRow("KAZEI_CD")) <> "" Then
                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("KAZEI_CD"), PO_ImpErrLst, PI_Row, "課税区分", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If
                        '文字数チェック
                        If Com06_StrCut(PO_newRow("KAZEI_CD"), 3, "L") <> CStr(PO_newRow("KAZEI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' KazeiLstIdx lets ImportDataErrChk_Uri require a code whose ZEIBUN is 1.
                        ' The code also selects the tax rate for DEN_YMD in SetImportDataDefault
                        ' and the line builders.
                        intRtn = AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("KAZEI_CD") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If
                    End If
                    PO_newRow("KazeiLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "SUR" '数量
                    ' IsNumeric tests the raw text, while CDec converts the trimmed text. A
                    ' numeric value is range-checked against ±9999999 and then passed with the
                    ' column ID to CheckDecimalPointValue. For example, 12.5 is within range and
                    ' is then checked for its decimal places.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("SUR") = CDec(PI_sImpCol.Trim())

                        If CDec(PO_newRow("SUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("SUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            '通常範囲内だが小数点以下の位置が不適切
                        Else
                            intRtn = CheckDecimalPointValue(PO_newRow("SUR").ToString().Trim(), PI_OneKmk.ID,
                                                                    PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If intRtn = 0 Then
                                '正常なので何もしない
                            Else
                                PO_blnErrFlg = True
                                ' CheckDecimalPointValue returning -255 is fatal and ends the
                                ' read; any other nonzero result only flags the line.
                                If intRtn = -255 Then
                                    GoTo procEnd
                                End If
                            End If
                        End If

                    Else
                        '数量は空白が正常
                        If PI_sImpCol.Trim() = "" Then
                            ' A blank quantity is stored as 0. A non-numeric one is flagged and
                            ' the column is left unset.
                            PO_newRow("SUR") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "KOUSEI_SUR" '構成数
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("KOUSEI_SUR") = CDec(PI_sImpCol.Trim())

                        If CDec(PO_newRow("KOUSEI_SUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成数が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("KOUSEI_SUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成数が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            '通常範囲内だが小数点以下の位置が不適切
                        Else
                            intRtn = CheckDecimalPointValue(PO_newRow("KOUSEI_SUR").ToString().Trim(), PI_OneKmk.ID,
                                                             PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If intRtn = 0 Then
                                '正常なので何もしない
                            Else
                                PO_blnErrFlg = True
                                If intRtn = -255 Then
                                    GoTo procEnd
                                End If
                            End If
                        End If

                    Else
                        '構成数は空白が正常
                        If PI_sImpCol.Trim() = "" Then
                            ' KOUSEI_SUR differs from the other numbers: a blank becomes 1, not 0,
                            ' and ImportDataErrChk_Uri accepts 1 for every DENKU_CD.
                            PO_newRow("KOUSEI_SUR") = 1
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成数が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "TANI_NM" '単位名称
                    PO_newRow("TANI_NM") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TANI_NM"), 4, "L") <> CStr(PO_newRow("TANI_NM")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単位名称が" & 4 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TANKA" '単価
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("TANKA") = CDec(PI_sImpCol.Trim())

                        ' TANKA and GENTANKA allow up to ±999999999, and KIN and GENKA up to
                        ' ±99999999999. A value outside its limit is still stored, but the line is
                        ' flagged.
                        If CDec(PO_newRow("TANKA")) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("TANKA")) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            '通常範囲内だが小数点以下の位置が不適切
                        Else
                            intRtn = CheckDecimalPointValue(PO_newRow("TANKA").ToString().Trim(), PI_OneKmk.ID,
                                                             PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If intRtn = 0 Then
                                '正常なので何もしない
                            Else
                                PO_blnErrFlg = True
                                If intRtn = -255 Then
                                    GoTo procEnd
                                End If
                            End If
                        End If

                    Else
                        '単価は空白が正常
                        If PI_sImpCol.Trim() = "" Then
                            PO_newRow("TANKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "KIN" '金額
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("KIN") = CDec(PI_sImpCol.Trim())

                        If CDec(PO_newRow("KIN")) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("KIN")) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            '通常範囲内だが小数点以下の位置が不適切
                        Else
                            intRtn = CheckDecimalPointValue(PO_newRow("KIN").ToString().Trim(), PI_OneKmk.ID,
                                                             PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If intRtn = 0 Then
                                '正常なので何もしない
                            Else
                                PO_blnErrFlg = True
                                If intRtn = -255 Then
                                    GoTo procEnd
                                End If
                            End If
                        End If

                    Else
                        '金額は空白が正常
                        If PI_sImpCol.Trim() = "" Then
                            ' A blank KIN becomes 0. SetUriBdStructForAdd recalculates KIN only
                            ' when the KIN column is absent, so a blank KIN in a file that has the
                            ' column is saved as 0.
                            PO_newRow("KIN") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "GENTANKA" '原単価
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("GENTANKA") = CDec(PI_sImpCol.Trim())

                        If CDec(PO_newRow("GENTANKA")) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("GENTANKA")) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            '通常範囲内だが小数点以下の位置が不適切
                        Else
                            intRtn = CheckDecimalPointValue(PO_newRow("GENTANKA").ToString().Trim(), PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If intRtn = 0 Then
                                '正常なので何もしない
                            Else
                                PO_blnErrFlg = True
                                If intRtn = -255 Then
                                    GoTo procEnd
                                End If
                            End If
                        End If

                    Else
                        '原単価は空白が正常
                        If PI_sImpCol.Trim() = "" Then
                            PO_newRow("GENTANKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "GENKA" '原価
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("GENKA") = CDec(PI_sImpCol.Trim())

                        If CDec(PO_newRow("GENKA")) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("GENKA")) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            '通常範囲内だが小数点以下の位置が不適切
                        Else
                            intRtn = CheckDecimalPointValue(PO_newRow("GENKA").ToString().Trim(), PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If intRtn = 0 Then
                                '正常なので何もしない
                            Else
                                PO_blnErrFlg = True
                                If intRtn = -255 Then
                                    GoTo procEnd
                                End If
                            End If
                        End If

                    Else
                        '原価は空白が正常
                        If PI_sImpCol.Trim() = "" Then
                            PO_newRow("GENKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "BIKOU" '備考
                    PO_newRow("BIKOU") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("BIKOU"), 40, "L") <> CStr(PO_newRow("BIKOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "BIKOU2" '備考２
                    PO_newRow("BIKOU2") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("BIKOU2"), 40, "L") <> CStr(PO_newRow("BIKOU2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考２が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "MEI_MEMO" '明細メモ
                    PO_newRow("MEI_MEMO") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("MEI_MEMO"), 200, "L") <> CStr(PO_newRow("MEI_MEMO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "明細メモが" & 200 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "CHECK_MK" 'チェックマーク
                    ' A blank CHECK_MK becomes 0. Only "0" and "1" are accepted; any other text is
                    ' flagged and replaced by 0.
                    Select Case PI_sImpCol.Trim()
                        Case ""
                            PO_newRow("CHECK_MK") = 0
                        Case "0", "1"
                            PO_newRow("CHECK_MK") = PI_sImpCol.Trim()
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "チェックマークが不正です。")
                            PO_newRow("CHECK_MK") = 0
                            PO_blnErrFlg = True
                    End Select

            End Select

            ' After the value is stored, a key item appends its final value, possibly blanked by a
            ' failed lookup, to PO_strImpKey with nothing in between. For example, DEN_YMD
            ' "20190401" followed by TOKSK_CD "C01" gives "20190401C01". The order follows the
            ' configured columns.
            If PI_OneKmk.isHdCol = True Then
                'インポートキー項目の場合、パラメタに退避(比較用)
                PO_strImpKey = PO_strImpKey & PO_newRow(PI_OneKmk.ID).ToString()
            End If

            'インポート処理終了
            intCnt = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & st.GetMethod.ReflectedType.ToString & vbCrLf _
                      & st.GetMethod.Name
        End Try

' procEnd is reached either normally with intCnt set to 0, or by GoTo from a fatal lookup with
' intCnt still -255.
procEnd:
        Return intCnt

    End Function

End Module

Partial Module MDL_C22_004_Uri


    '================================================================================
    '機能      :得意先、納入先名などのデフォルト値を設定する関数
    '================================================================================
    Private Function SetImportDataDefault(ByRef PO_newRow As DataRow,
                                          ByRef PO_ImpErrLst As List(Of typImpErr),
                                          ByVal PI_Row As Integer,
                                          ByRef PO_blnErrFlg As Boolean,
                                          ByRef PO_ErrMsg As String) As Integer

        '関数名
        Const THIS_FUNC_NAME As String = "SetImportDataDefault"

        ' Fills the columns the file does not carry, mostly from the g_TokskLst, g_TanLst,
        ' g_NounyuLst, g_TekiyouLst and g_HinLst entries resolved during the column pass.
        ' IsKoumokuSelected decides whether the file value is kept. GENKAKE_FL and TAX_PROC_FL are
        ' always taken from a resolved customer, and ZEIRIT is always calculated. Returns 0, or
        ' leaves -255 when a lookup returns neither 0 nor 15 or an exception occurs.
        SetImportDataDefault = -255
        Dim intIdx As Integer = -1

        Try


            '------------------------------------------------
            '   締日（デフォルト値）：
            '------------------------------------------------
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                ' SetSeiqSimeYmd is given this row's customer before g_SimeYmdChkArgs is read to
                ' calculate SIME_YMD below.
                SetSeiqSimeYmd(g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst)
            Else
            End If

            '------------------------------------------------
            '   地区（デフォルト値）：得意先マスタ
            '------------------------------------------------
            If IsKoumokuSelected("TIKU_CD") = False Then

                ' TIKU_CD is defaulted only when the file lacks the column and the customer record
                ' has a code. The copied code is then resolved like a file value: a result of 15
                ' blanks it and flags the line.
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    If g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.TIKU_CD.Trim() = "" Then

                    Else
                        PO_newRow("TIKU_CD") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.TIKU_CD.Trim

                        Select Case AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, intIdx, PO_ImpErrLst, PI_Row, "得意先マスタの", PO_ErrMsg)
                            Case 0
                            Case 15
                                PO_newRow("TIKU_CD") = ""
                                PO_blnErrFlg = True
                            Case Else
                                ' Exit Function returns the initial -255, which
                                ' ReadImportDataToList treats as fatal.
                                Exit Function
                        End Select

                        PO_newRow("TikuLstIdx") = intIdx
                        intIdx = -1

                    End If
                End If
            End If


            '------------------------------------------------
            '   締日（デフォルト値）：
            '------------------------------------------------
            If IsKoumokuSelected("SIME_YMD") = False Then

                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    Dim WK_SIME_YMD As String = ""
                    ' FK01_CalcSimeYmd derives SIME_YMD from DEN_YMD using the SIME_TYPE, SIME_YMD
                    ' and KET_MD settings in g_SimeYmdChkArgs. On failure the line is logged under
                    ' RowIdxInTxtFile, which is already 1-based, and SIME_YMD receives whatever
                    ' WK_SIME_YMD holds.
                    If FK01.FK01_CalcSimeYmd(PO_newRow("DEN_YMD").ToString, g_SimeYmdChkArgs.SIME_TYPE, g_SimeYmdChkArgs.SIME_YMD, g_SimeYmdChkArgs.KET_MD, WK_SIME_YMD) <> 0 Then
                        PO_ErrMsg = "締日の算出に失敗しました"
                        Call AddToImpErrLst(m_ImpErrLst, PO_newRow("RowIdxInTxtFile"), PO_ErrMsg)
                        PO_blnErrFlg = True
                    End If

                    PO_newRow("SIME_YMD") = WK_SIME_YMD
                Else
                End If
            End If

            '------------------------------------------------
            '   経情集計FL（デフォルト値）：
            '------------------------------------------------
            If Not (IsKoumokuSelected("KEIJO_FL")) Then
                ' Without a KEIJO_FL column every line gets 1.
                PO_newRow("KEIJO_FL") = 1
            End If

            '------------------------------------------------
            '   得意先名１（デフォルト値）：
            '   得意先マスタの「TOKSK_NM1」を見ること。
            '------------------------------------------------
            If IsKoumokuSelected("TOKSK_NM1") = False Then

                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("TOKSK_NM1") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.NM1.Trim
                Else
                End If
            End If

            '------------------------------------------------
            '   得意先名２（デフォルト値）：
            '   得意先マスタの「TOKSK_NM2」を見ること。
            '------------------------------------------------
            If IsKoumokuSelected("TOKSK_NM2") = False Then

                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("TOKSK_NM2") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.NM2.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   御担当（デフォルト値）：
            '------------------------------------------------
            If IsKoumokuSelected("GOTANTOU") = False Then

                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("GOTANTOU") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.GOTANTOU1.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   源泉計算FL（デフォルト値）：
            '------------------------------------------------
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                ' GENKAKE_FL and TAX_PROC_FL are copied from a resolved customer whatever the file
                ' holds. The DENKU_CD default below, the DENKU_CD rules in ImportDataErrChk_Uri
                ' and the tax handling in UpdateUriStruct all depend on them.
                PO_newRow("GENKAKE_FL") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.GENKAKE_FL
            End If

            '------------------------------------------------
            '   内消費税区分（デフォルト値）：
            '------------------------------------------------
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                PO_newRow("TAX_PROC_FL") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.TAX_PROC_FL
            End If

            '------------------------------------------------
            '   担当コード（デフォルト値）：  2009/09/04
            '   得意先マスタ・入力担当を見ること。
            '------------------------------------------------
            '営業のみ
            '２重に定義しないように,Ver1.15
            If IsKoumokuSelected("TAN_CD") = False Then     'Ver1.10
                ' When gunyINP_TAN_KBN is Master, TAN_CD comes from the customer's EIG_TNT_CD, and
                ' BUKA_CD and JIGYOU_CD come from that staff record. Otherwise all three come from
                ' FK01.gstrInpMan, gstrInpBuka and gstrInpJigyou.
                If gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Master Then   'Ver1.11
                    If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                        If g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.EIG_TNT_CD.Trim() = "" Then

                        Else
                            PO_newRow("TAN_CD") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.EIG_TNT_CD

                            Select Case AddToTanLst(PO_newRow("TAN_CD").ToString, g_TanLst, intIdx, PO_ImpErrLst, PI_Row, "得意先マスタの", PO_ErrMsg)
                                Case 0
                                Case 15
                                    PO_newRow("TAN_CD") = ""
                                    PO_blnErrFlg = True
                                Case Else
                                    Exit Function
                            End Select

                        End If
                    Else
                    End If

                    ' intIdx is still -1 when the customer did not resolve or has no EIG_TNT_CD.
                    ' TanLstIdx -1 then skips the BUKA_CD and JIGYOU_CD copy below.
                    PO_newRow("TanLstIdx") = intIdx
                    intIdx = -1

                    '担当コードの有無は関係なく、商品については担当者マスタより設定する。
                    If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                        '部門コード（デフォルト値）：
                        PO_newRow("BUKA_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.BUKA_CD.Trim

                        '事業コード（デフォルト値）：  'Ver1.17
                        PO_newRow("JIGYOU_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim

                    End If
                Else
                    ' These three globals replace any TAN_CD, BUKA_CD and JIGYOU_CD the row
                    ' already had.
                    PO_newRow("TAN_CD") = FK01.gstrInpMan
                    PO_newRow("BUKA_CD") = FK01.gstrInpBuka
                    PO_newRow("JIGYOU_CD") = FK01.gstrInpJigyou
                End If                                          'Ver1.11
            Else
                'データ伝票へのＵＲＩ
                'TanLstIdxに纏める条件がなかった為、追加
                If CInt(PO_newRow("TanLstIdx")) >= 0 Then

                    '部門コード（デフォルト値）：
                    PO_newRow("BUKA_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.BUKA_CD.Trim

                    '事業コード（デフォルト値）：  'Ver1.17
                    PO_newRow("JIGYOU_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim

                End If

            End If                                              'Ver1.10

            '------------------------------------------------
            '   締日（デフォルト値）：
            '------------------------------------------------
            If IsKoumokuSelected("SIME_YMD") = False Then       'Ver1.18
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    Dim WK_SIME_YMD As String = ""
                    If FK01.FK01_CalcSimeYmd(PO_newRow("DEN_YMD").ToString, g_SimeYmdChkArgs.SIME_TYPE, g_SimeYmdChkArgs.SIME_YMD, g_SimeYmdChkArgs.KET_MD, WK_SIME_YMD) <> 0 Then
                        PO_ErrMsg = "締日の算出に失敗しました"
                        Call AddToImpErrLst(m_ImpErrLst, PO_newRow("RowIdxInTxtFile"), PO_ErrMsg)
                        PO_blnErrFlg = True
                    End If

                    PO_newRow("SIME_YMD") = WK_SIME_YMD
                Else
                End If
            End If                                              'Ver1.18

            '------------------------------------------------
            '   経情集計FL（デフォルト値）：
            '------------------------------------------------
            If Not (IsKoumokuSelected("KEIJO_FL")) Then    'Ver1.18
                PO_newRow("KEIJO_FL") = 1
            End If                                              'Ver1.18

            '------------------------------------------------
            '   納入先名１（デフォルト値）：
            '   納入先マスタの「NOUNYU_NM1」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("NOUNYU_NM1") Then

                ' Each of NOUNYU_NM1, NOUNYU_NM2, POST_NO, ADR1, ADR2 and TELNO is copied from the
                ' resolved g_NounyuLst entry only when its own column is absent. When no NOUNYU_CD
                ' resolved, nothing is filled.
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("NOUNYU_NM1") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.NOUNYU_NM1.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   納入先名２（デフォルト値）：
            '   納入先マスタの「NOUNYU_NM2」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("NOUNYU_NM2") Then

                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("NOUNYU_NM2") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.NOUNYU_NM2.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   納入先郵便番号（デフォルト値）：
            '   納入先マスタの「POST_NO」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("POST_NO") Then

                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("POST_NO") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.POST_NO.Trim
                Else
                End If

            End If
            '------------------------------------------------
            '   納入先住所１（デフォルト値）：
            '   納入先マスタの「ADR1」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("ADR1") Then

                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("ADR1") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.ADR1.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   納入先住所２（デフォルト値）：
            '   納入先マスタの「ADR2」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("ADR2") Then

                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("ADR2") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.ADR2.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   納入先電話番号１（デフォルト値）：
            '   納入先マスタの「TELNO」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("TELNO") Then

                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("TELNO") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.TELNO.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   摘要１（デフォルト値）：
            '   摘要マスタの「TEKI_NM1」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("TEKI_NM1") Then

                ' TEKI_NM1 and TEKI_NM2 follow the same rule using g_TekiyouLst.
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM1") = g_TekiyouLst(PO_newRow("TekiyouLstIdx")).TekiyouMst.TEKI_NM1.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   摘要２（デフォルト値）：
            '   摘要マスタの「TEKI_NM2」を見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("TEKI_NM2") Then

                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM2") = g_TekiyouLst(PO_newRow("TekiyouLstIdx")).TekiyouMst.TEKI_NM2.Trim
                Else
                End If

            End If

            '------------------------------------------------
            '   伝区コード（デフォルト値）：
            '------------------------------------------------
            '源泉計算FLの値によって項目転送をする          'Ver1.15
            If Not IsKoumokuSelected("DENKU_CD") Then
                ' When DENKU_CD is absent, GENKAKE_FL, already copied from the customer above,
                ' chooses it: 2 gives "520" and any other value gives "510". Moving this block
                ' above that copy would make the choice from the earlier value.
                If CInt(PO_newRow("GENKAKE_FL")) = 2 Then
                    PO_newRow("DENKU_CD") = "520"
                Else
                    PO_newRow("DENKU_CD") = "510"
                End If
            End If

            '商品名１                              'Ver1.2
            If Not IsKoumokuSelected("HIN_NM1") Then      'Ver1.2

                ' HIN_NM1 and KIKAKU fall back to the product's NM1 and NM2 when their columns are
                ' absent.
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("HIN_NM1") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.NM1.Trim
                Else
                End If

            End If                                          'Ver1.2

            '規格名称                              'Ver1.2
            If Not IsKoumokuSelected("KIKAKU") Then       'Ver1.2

                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("KIKAKU") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.NM2.Trim
                Else
                End If

            End If                                          'Ver1.2

            '------------------------------------------------
            '   品種コード（デフォルト値）：
            '------------------------------------------------
            '商品マスタの「HIN_SYU_CD」を見ること。
            '伝区コードが590:消費税額の時は取込対象外     'Ver1.26
            If Not IsKoumokuSelected("HIN_SYU_CD") Then
                ' HIN_SYU_CD is not defaulted on DENKU_CD 590 lines, which agrees with the
                ' ImportDataErrChk_Uri rule that rejects a HIN_SYU_CD on them.
                If CStr(PO_newRow("DENKU_CD")) = "590" Then      'Ver1.26
                Else
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                        If g_HinLst(PO_newRow("HinLstIdx")).HinMst.HIN_SYU_CD.Trim() = "" Then

                        Else
                            PO_newRow("HIN_SYU_CD") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.HIN_SYU_CD.Trim

                            Select Case AddToHinSyuLst(PO_newRow("HIN_SYU_CD"), g_HinSyuLst, intIdx, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                                Case 0
                                Case 15
                                    PO_newRow("HIN_SYU_CD") = ""
                                    PO_blnErrFlg = True
                                Case Else
                                    Exit Function
                            End Select

                            PO_newRow("HinSyuLstIdx") = intIdx
                            intIdx = -1

                        End If

                    Else

                    End If
                End If
            End If

            '   課税区分コード（デフォルト値）：
            '   商品マスタの「KAZEI_URI_CD」を
            '   見ること。
            '------------------------------------------------
            If Not IsKoumokuSelected("KAZEI_CD") Then
                ' KAZEI_CD defaults to the product's KAZEI_URICD and is resolved in g_KazeiLst so
                ' ImportDataErrChk_Uri can check its ZEIBUN. ZEIRIT, set right after for every row
                ' by FK14_GetZeirit, depends on this KAZEI_CD and on DEN_YMD, so the default must
                ' come first.
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    If g_HinLst(PO_newRow("HinLstIdx")).HinMst.KAZEI_URICD.Trim() = "" Then

                    Else
                        PO_newRow("KAZEI_CD") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.KAZEI_URICD.Trim()

                        Select Case AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, intIdx, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                            Case 0
                            Case 15
                                PO_newRow("KAZEI_CD") = ""
                                PO_blnErrFlg = True
                            Case Else
                                Exit Function
                        End Select

                        PO_newRow("KazeiLstIdx") = intIdx
                        intIdx = -1

                    End If
                Else
                End If
            End If

            '   消費税率（デフォルト値）：

            PO_newRow("ZEIRIT") = MDL_FK14.FK14_GetZeirit(g_KazeiAll, CStr(PO_newRow("KAZEI_CD")).Trim, CStr(PO_newRow("DEN_YMD")).Trim)

            '------------------------------------------------
            '   単位名（デフォルト値）：
            '------------------------------------------------
            If Not IsKoumokuSelected("TANI_NM") Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("TANI_NM") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.TANI_NM.Trim
                Else
                End If
            End If

            '------------------------------------------------
            '   構成数量（デフォルト値）：
            '------------------------------------------------
            If Not IsKoumokuSelected("KOUSEI_SUR") Then
                ' Without a KOUSEI_SUR column every line gets 1, the value ImportDataErrChk_Uri
                ' accepts for any DENKU_CD.
                PO_newRow("KOUSEI_SUR") = 1
            End If

            ' Reaching 0 means every default was applied. Lookup failures with result 15 have only
            ' flagged the line.
            SetImportDataDefault = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try
End_sub:
    End Function


End Module

Partial Module MDL_C22_004_Uri

#Region "変数定義"

#End Region

#Region "事前チェック"

    ''' <summary>
    ''' 項目に対するエラーチェックを行う
    ''' </summary>
    ''' <param name="PO_newRow"></param>
    ''' <param name="PO_ImpErrLst"></param>
    ''' <param name="PI_Row"></param>
    ''' <param name="PO_blnErrFlg"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ImportDataErrChk_Uri(ByRef PO_newRow As DataRow, ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByRef PO_blnErrFlg As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Runs cross-field checks on a row that has been fully read and defaulted: numbering, date
        ' order, SIME_YMD, DENKU_CD against GENKAKE_FL, and rules that depend on DENKU_CD. Each
        ' failure is logged with PI_Row + 1 and sets PO_blnErrFlg, and the function still returns
        ' 0. Besides checking, it clears SOUKO_CD on lines whose DENKU_CD is outside its list. It
        ' returns -255 only after an exception, which ends the read.
        ImportDataErrChk_Uri = -255
        Dim intAns As Integer = 0
        Dim strAns As String

        Try

            ' Under manual numbering the DEN_NO column must be configured and filled. The
            ' per-column handler runs only when the column exists, so this check also catches a
            ' missing DEN_NO column.
            If g_Saiban.SaibanHou_Uri = FKDef.genmSaibanHou.Nyuryoku Then
                If IsKoumokuSelected("DEN_NO") = False Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、インポート項目に伝票Noを指定してください。")
                    PO_blnErrFlg = True
                Else
                    If PO_newRow("DEN_NO").ToString.Trim = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、伝票Noを指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            ' A SIME_YMD from the file must not precede DEN_YMD in string order and must agree
            ' with FK01_CheckSimeYmd for the current g_SimeYmdChkArgs.
            If IsKoumokuSelected("SIME_YMD") = True Then
                If PO_newRow("SIME_YMD").ToString < PO_newRow("DEN_YMD").ToString Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "請求締日には売上日以降の日付を入力して下さい。")
                    PO_blnErrFlg = True
                End If

                ' A result of -100 gets a fixed message. Any other failure logs the routine's
                ' PO_ErrMsg and then clears it, so the text is not carried back to the caller.
                intAns = FK01_CheckSimeYmd(PO_newRow("SIME_YMD").ToString, g_SimeYmdChkArgs, "", "", PO_ErrMsg)
                If intAns <> 0 Then
                    If intAns = -100 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "請求締日が得意先マスタの登録と一致しません。")
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PO_ErrMsg)
                        PO_ErrMsg = ""
                    End If
                    PO_blnErrFlg = True
                End If
            End If

            ' KIKAN_END_YMD and END_YMD are compared only when START_YMD is present, because an
            ' empty start would make the string comparisons meaningless.
            If PO_newRow("START_YMD").ToString = "" Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                PO_blnErrFlg = True
            Else
                ' KIKAN_END_YMD and END_YMD are optional, but when present neither may precede
                ' START_YMD. For example, START_YMD 20190410 with END_YMD 20190409 is flagged,
                ' while an equal date passes.
                If PO_newRow("KIKAN_END_YMD").ToString <> "" Then
                    If PO_newRow("KIKAN_END_YMD").ToString < PO_newRow("START_YMD").ToString Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "終了日には開始日以降の日付を入力して下さい。")
                        PO_blnErrFlg = True
                    End If
                End If

                If PO_newRow("END_YMD").ToString <> "" Then
                    If PO_newRow("END_YMD").ToString < PO_newRow("START_YMD").ToString Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却日時には開始日以降の日付を入力して下さい。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            If PO_newRow("START_YMD").ToString = "" Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納品日時が指定されていません。")
                PO_blnErrFlg = True
            End If


            ' GENKAKE_FL limits DENKU_CD. Kake allows 510, 511, 512, 513, 590 and 591, and Cash
            ' allows 520, 521, 522, 523, 590 and 591. Any other GENKAKE_FL gets no check here.
            Select Case CType(PO_newRow("GENKAKE_FL"), FKDef.genmGenKakeFl)
                Case FKDef.genmGenKakeFl.Kake
                    '現掛区分=掛  --> 伝区コード　510、512、513、511、590、591
                    strAns = PO_newRow("DENKU_CD").ToString()
                    If strAns <> "510" AndAlso strAns <> "512" AndAlso strAns <> "513" AndAlso strAns <> "511" _
                        AndAlso strAns <> "590" AndAlso strAns <> "591" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【掛】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                        PO_blnErrFlg = True
                    End If

                Case FKDef.genmGenKakeFl.Cash
                    '現掛区分=現金  --> 伝区コード　520、522、523、521、590、591
                    strAns = PO_newRow("DENKU_CD").ToString()
                    If strAns <> "520" AndAlso strAns <> "522" AndAlso strAns <> "523" AndAlso strAns <> "521" _
                        AndAlso strAns <> "590" AndAlso strAns <> "591" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【現金】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                        PO_blnErrFlg = True
                    End If
            End Select

            ' HIN_CD is required on every line except those with DENKU_CD 590.
            If PO_newRow("HIN_CD").ToString = "" Then
                strAns = PO_newRow("DENKU_CD").ToString()
                If strAns <> "590" Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが指定されていません。")
                    PO_blnErrFlg = True
                End If
            End If

            If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                ' A product whose SYOKEIHI_FL is 1 cannot be imported.
                If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SYOKEIHI_FL = 1 Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "諸経費の商品は指定できません。")
                    PO_blnErrFlg = True
                End If
            End If

            If PO_newRow("SUR").ToString.Trim = "" Then
                strAns = PO_newRow("DENKU_CD").ToString()
                If strAns <> "590" Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が指定されていません。")
                    PO_blnErrFlg = True
                End If
            End If

            ' KAZEI_CD is required except on 590 lines, and a resolved code must have ZEIBUN 1.
            If PO_newRow("KAZEI_CD").ToString.Trim = "" Then
                strAns = PO_newRow("DENKU_CD").ToString()
                If strAns <> "590" Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが指定されていません。")
                    PO_blnErrFlg = True
                End If
            Else
                If CInt(PO_newRow("KazeiLstIdx")) >= 0 Then
                    If g_KazeiLst(CInt(PO_newRow("KazeiLstIdx"))).KazeiMst.ZEIBUN <> 1 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが不正です。課税区分分類が「売上」の課税区分を指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            ' For the listed DENKU_CD values, a resolved product whose ZAIKO_YOUHI is Need must
            ' have SOUKO_CD. Every other DENKU_CD has SOUKO_CD cleared, so 513 or 590 lines, for
            ' example, never keep one.
            Select Case PO_newRow("DENKU_CD").ToString()
                Case "510", "511", "512", "520", "521", "522", "530", "531", "532", "591"
                    Select Case CInt(PO_newRow("HinLstIdx"))
                        Case Is >= 0
                            If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                                If PO_newRow("SOUKO_CD").ToString = "" Then
                                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "在庫管理要の商品は倉庫の指定が必須です。")
                                    PO_blnErrFlg = True
                                End If
                            End If

                    End Select

                Case Else
                    ' This is the only place in the read stage where a check changes a value
                    ' instead of just flagging it.
                    PO_newRow("SOUKO_CD") = ""

            End Select

            ' A GENTANKA or GENKA other than blank or "0" is rejected on 590 and 591 lines.
            If PO_newRow("GENTANKA").ToString = "" Or PO_newRow("GENTANKA").ToString = "0" Then

            Else
                strAns = PO_newRow("DENKU_CD").ToString
                If strAns = "590" OrElse strAns = "591" Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要、構成品の場合は原単価が設定できません")
                    PO_blnErrFlg = True
                End If
            End If

            If PO_newRow("GENKA").ToString = "" Or PO_newRow("GENKA").ToString = "0" Then

            Else
                strAns = PO_newRow("DENKU_CD").ToString
                If strAns = "590" OrElse strAns = "591" Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要、構成品の場合は原価が設定できません")
                    PO_blnErrFlg = True
                End If
            End If

            ' "" and "1" are accepted for every code, "0" only for 590, and any other quantity
            ' only for 591.
            Select Case PO_newRow("KOUSEI_SUR").ToString
                Case "", "1"
                Case "0"
                    strAns = PO_newRow("DENKU_CD").ToString
                    If strAns <> "590" Then '手打ちの場合か摘要伝区以外で
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要伝区、構成伝区以外は、構成数に1を指定してください")
                        PO_blnErrFlg = True
                    End If

                ' For example, KOUSEI_SUR 3 is flagged on a 510 line and accepted on a 591 line.
                Case Else
                    strAns = PO_newRow("DENKU_CD").ToString
                    If strAns <> "591" Then '手打ちの場合か構成品伝区以外で
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成品以外は、構成数を指定できません")
                        PO_blnErrFlg = True
                    End If

            End Select

            ' A 590 line must not carry HIN_SYU_CD, which is why SetImportDataDefault does not
            ' default it there.
            If PO_newRow("HIN_SYU_CD").ToString <> "" Then
                strAns = PO_newRow("DENKU_CD").ToString()
                Select Case strAns
                    Case "590"
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要伝区は種別は設定できません")
                        PO_blnErrFlg = True
                End Select
            End If

            ImportDataErrChk_Uri = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        End Try

    End Function


#End Region

#Region "売上確定データ作成"
    ''' <summary>
    ''' 売上確定ヘッダー構造体のリストを作る
    ''' </summary>
    ''' <param name="PI_frmSyori"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeUriLst(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_sLineArray As String(), ByVal PI_IsIncludeHeader As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Turns the UriImp rows into slips. Rows are ordered by IMP_KEY and ROW_NO, each key group
        ' becomes one header with one line per row, and the slip is added to m_UriHdLst only if no
        ' row of it failed. A rejected group's raw lines go to m_ImpDataErrLst. Returns 0 once all
        ' groups are processed, 100 on cancel, and -255 when a builder or UpdateUriStruct fails
        ' fatally or an exception occurs.
        MakeUriLst = -255
        Dim structUriHd As New CLS_D11_Uri.gtypUriHd
        Dim structUriBd As New CLS_D11_Uri.gtypUriBd
        Dim strImpKeyOld As String = ""
        ' intMeisaiCount is the 1-based line sequence within the current slip. After the line loop
        ' it is one past the last line and is passed to UpdateUriStruct as the sequence for the
        ' first tax line.
        Dim intMeisaiCount As Integer = 1
        Dim intAns As Integer
        Dim dt As New DataTable
        Dim blErr As Boolean = False
        Dim blOya As Boolean = False

        Try

            m_UriHdLst.Clear()

            PO_ErrMsg = ""

            'IMP_KEY,ROW_NO順にソート
            Dim drs As DataRow() = m_ds_ImpUri.Tables("UriImp").Select(Nothing, "IMP_KEY ASC , ROW_NO ASC ")

            ' Sorting puts all rows with one key next to each other, in file order, so each key is
            ' counted once and each group starts where the key changes. For example, keys A, B, A
            ' in the file sort to A, A, B, and ReadCnt grows by 2.
            Dim OldKey As String = ""
            ' The sorted rows are copied into a clone so that dt.Rows(i) follows the sort order;
            ' the loop below works on dt.
            dt = m_ds_ImpUri.Tables("UriImp").Clone
            For Each dr As DataRow In drs
                dt.ImportRow(dr)

                If OldKey <> dr("IMP_KEY").ToString Then
                    m_SyoriCnt.ReadCnt += 1
                    OldKey = dr("IMP_KEY").ToString
                End If
            Next

            ' Progress step 1 counts rows, not slips.
            PI_frmSyori.ShowProgress(1, 0, dt.Rows.Count)
            For i As Integer = 0 To dt.Rows.Count - 1

                ' Only the first row of each key group does work. The other rows of the group are
                ' handled through dt.Select below and are skipped here because strImpKeyOld then
                ' matches them.
                If dt.Rows(i)("IMP_KEY").ToString <> strImpKeyOld Then
                    '同じIMP_KEYのエラーが発生済みの場合は全件エラー
                    For k As Integer = 0 To m_ImpDataErrLst_Den.Count - 1
                        If dt.Rows(i)("IMP_KEY").ToString = m_ImpDataErrLst_Den(k).Imp_Key Then
                            If PI_IsIncludeHeader AndAlso m_ImpDataErrLst.Count = 0 Then
                                AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                            End If
                            AddToImpErrLst(m_ImpDataErrLst, CInt(dt.Rows(i)("RowIdxInTxtFile")), PO_sLineArray(CInt(dt.Rows(i)("RowIdxInTxtFile")) - 1).ToString)
                            GoTo CONTINUE_Inport_Loop
                        End If
                    Next

                    ' blErr collects line-level failures for this group; any one of them rejects
                    ' the whole slip below.
                    blErr = False

                    If CInt(dt.Rows(i)("TokskLstIdx")) >= 0 Then
                        SetSeiqSimeYmd(g_TokskLst(CInt(dt.Rows(i)("TokskLstIdx"))).TokskMst)
                    End If

                    ' SetUriStructForAdd fills the header from the group's first row. Any nonzero
                    ' result, including its -50 for a fiscal-date failure, ends MakeUriLst with
                    ' -255.
                    intAns = SetUriStructForAdd(dt.Rows(i), structUriHd, PO_ErrMsg)
                    If intAns <> 0 Then GoTo EXIT_FUNCTION

                    ' A non-blank SIME_YMD is checked against the customer's SEIQ_KAKUTEI_YMD
                    ' through the cache in AddToSeiqSimChkLst. A rejection only marks this slip.
                    If structUriHd.SIME_YMD.Trim <> "" Then
                        If CInt(dt.Rows(i)("TokskLstIdx")) >= 0 Then
                            intAns = AddToSeiqSimChkLst(g_TokskLst(CInt(dt.Rows(i)("TokskLstIdx"))).TokskMst, structUriHd.SIME_YMD, CInt(dt.Rows(i)("RowIdxInTxtFile")), PO_ErrMsg)
                            If intAns <> 0 Then
                                blErr = True
                            End If
                        End If
                    End If

                    ' In AllErr mode, once any slip has gone to m_ImpDataErrLst, later groups are
                    ' neither built nor added. In other modes every group is built.
                    If m_ImpDataErrLst.Count = 0 OrElse m_joken.TorikomiErrType <> enmTorikomiErrType.AllErr Then
                        strImpKeyOld = dt.Rows(i)("IMP_KEY").ToString
                        intMeisaiCount = 1

                        ' Single quotes in the key are doubled for the filter expression, so O'K
                        ' becomes 'O''K'.
                        Dim dr() As DataRow = dt.Select("IMP_KEY = '" + strImpKeyOld.Replace("'", "''") + "'", "")

                        ' blOya records whether a line has already appeared whose product has
                        ' SET_OYAKO_FL Oya. A 591 line before any such 510, 520 or 530 line is an
                        ' error. Once set, blOya stays set for the rest of the slip.
                        blOya = False

                        For iRow As Integer = 0 To dr.Length - 1

                            Select Case dr(iRow)("DENKU_CD").ToString.Trim
                                Case "591"
                                    If blOya = False Then
                                        AddToImpErrLst(m_ImpErrLst, CInt(dr(iRow)("RowIdxInTxtFile")), "構成伝区の前にはセット品親の商品を指定してください")
                                        blErr = True
                                        ' The line is still built after this error so its other
                                        ' problems are logged too; blErr already rejects the slip.
                                        GoTo Hinmokuchk
                                    End If
                                Case "510", "520", "530"
                                    If CInt(dr(iRow)("HinLstIdx")) >= 0 Then
                                        Select Case g_HinLst(CInt(dr(iRow)("HinLstIdx"))).HinMst.SET_OYAKO_FL
                                            Case FKDef.genmSetOyakoFl.Oya
                                                blOya = True
                                        End Select
                                    End If
                            End Select

Hinmokuchk:


                            ' DENKU_CD picks the builder: 512, 522 and 532 use the _Nebiki
                            ' builder, 513 and 533 the _Keihi builder, 590 the _Tekiyou builder,
                            ' and every other code SetUriBdStructForAdd.
                            Select Case dr(iRow)("DENKU_CD").ToString.Trim
                                Case "512", "522", "532"
                                    intAns = SetUriBdStructForAdd_Nebiki(dr(iRow), structUriHd, structUriBd, intMeisaiCount, PO_ErrMsg) '割引の場合
                                Case "513", "533"
                                    intAns = SetUriBdStructForAdd_Keihi(dr(iRow), structUriHd, structUriBd, intMeisaiCount, PO_ErrMsg)  '運賃の場合
                                Case "590"
                                    intAns = SetUriBdStructForAdd_Tekiyou(dr(iRow), structUriHd, structUriBd, intMeisaiCount, PO_ErrMsg)  '摘要の場合
                                Case Else
                                    intAns = SetUriBdStructForAdd(dr(iRow), structUriHd, structUriBd, intMeisaiCount, PO_ErrMsg)
                            End Select

                            ' -50 means the builder logged a line error. The line is still added
                            ' and numbered, but the slip will be rejected. Any other nonzero
                            ' result is fatal.
                            Select Case intAns
                                '一意キー情報（伝票日付・伝票区分・伝票番号）が変わった場合、売上単位となるのでＢＤ更新無し、成功とする、分解された行をエラーとする           
                                Case -50
                                    blErr = True
                                Case 0
                                Case Else
                                    GoTo EXIT_FUNCTION
                            End Select

                            ' The same structUriBd is refilled for every line; each builder calls
                            ' Initialize on it before setting fields.
                            structUriHd.Bd.Add(structUriBd)
                            intMeisaiCount += 1

                        Next

                        '税額、金額の編集
                        If blErr = False AndAlso CInt(dt.Rows(i)("TokskLstIdx")) >= 0 Then
                            ' Slip-level tax and AutoMake_KaisyuYoteiData are worked out only for
                            ' a slip with no line errors and a resolved customer, whose record
                            ' supplies SIME_TYPE. A result of 15 is logged against the group's
                            ' first line and rejects the slip; any other failure ends MakeUriLst.
                            intAns = UpdateUriStruct(structUriHd, g_TokskLst(CInt(dt.Rows(i)("TokskLstIdx"))).TokskMst, intMeisaiCount, PO_ErrMsg)
                            If intAns <> 0 Then
                                If intAns = 15 Then
                                    AddToImpErrLst(m_ImpErrLst, CInt(dt.Rows(i)("RowIdxInTxtFile")), PO_ErrMsg)
                                    blErr = True
                                Else
                                    GoTo EXIT_FUNCTION
                                End If
                            End If
                        End If

                        ' Every row with the rejected key is copied to m_ImpDataErrLst by scanning
                        ' all of dt, with the header first if the list was empty.
                        If blErr = True Then
                            For k As Integer = 0 To dt.Rows.Count - 1
                                If dt.Rows(k)("IMP_KEY").ToString = strImpKeyOld Then
                                    If PI_IsIncludeHeader AndAlso m_ImpDataErrLst.Count = 0 Then
                                        AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                    End If
                                    AddToImpErrLst(m_ImpDataErrLst, CInt(dt.Rows(k)("RowIdxInTxtFile")), PO_sLineArray(CInt(dt.Rows(k)("RowIdxInTxtFile")) - 1).ToString)
                                End If
                            Next

                            GoTo CONTINUE_Inport_Loop

                        End If

                        'エラーない場合に追加
                        m_UriHdLst.Add(structUriHd)

                    End If

                End If

' Built groups, rejected groups and rows skipped as part of a group all reach this point, so the
' progress update and cancel check run once per row.
CONTINUE_Inport_Loop:
                '-----------プログレスバー表示-----------------
                PI_frmSyori.ShowProgress(1, i + 1, dt.Rows.Count)
                System.Windows.Forms.Application.DoEvents()

                If PI_frmSyori.CancelClicked = True Then
                    ' Cancel returns 100 before anything is inserted. DataImport_Uri then stops
                    ' without opening a transaction.
                    MakeUriLst = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo EXIT_FUNCTION
                End If
            Next

            MakeUriLst = 0


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name

        End Try

EXIT_FUNCTION:

    End Function

#End Region
End Module

Partial Module MDL_C22_004_Uri

    '   関数名    ：SetUriStructForAdd
    '   機能      ：売上伝票（売上ヘッダー）構造体データ設定(追加)
    '   注意事項  ：
    '   戻り値    ：=0   : 正常終了
    '             ：<0   : 異常終了
    Private Function SetUriStructForAdd(ByVal PI_ImpData As DataRow, ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, ByRef PO_ErrMsg As String) As Integer

        ' Fills a slip header from the first row of a key group, using values from the row, the
        ' customer record (SEQSK_CD, KNG_HSU_FL, TAX_HSU_FL) and module globals. KNG_HSU_FL and
        ' TAX_HSU_FL must be set here before the line builders pass them to AutoCalc_Kin,
        ' AutoCalc_LineZei and AutoCalc_Genka. Returns 0, -50 after logging a fiscal-date error,
        ' or -255 on exception.
        Dim lngFncRtn As Integer = -255 'Function Return
        Dim intRtn As Integer
        Dim ErrFl As Boolean = False

        Try
            PO_ErrMsg = ""

            '変数初期化
            PO_HdStruct.Initialize()

            '直接設定する項目
            PO_HdStruct.KAISYA_CD = gstrKaiCd                   '会社CD

            ' Only manual numbering takes DEN_NO from the file, converted with CType to Integer;
            ' otherwise 0 is stored.
            If g_Saiban.SaibanHou_Uri = genmSaibanHou.Nyuryoku Then
                PO_HdStruct.DEN_NO = CType(PI_ImpData("DEN_NO"), Integer)       '伝票No
            Else
                PO_HdStruct.DEN_NO = 0                          '伝票No
            End If
            PO_HdStruct.DEN_YMD = PI_ImpData("DEN_YMD").ToString    '伝票日付

            ' FK01_CalcKessanYmd derives SETL_YMD from DEN_YMD. A result of -100 gets a message
            ' about dates older than the oldest registered fiscal period. On failure the error is
            ' logged, the rest of the header stays unfilled, and the function returns -50.
            intRtn = FK01_CalcKessanYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.SETL_YMD)
            If intRtn <> 0 Then
                If intRtn = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf &
                                "売上日に指定することはできません。"
                Else
                    PO_ErrMsg = "決算年月日の算出に失敗しました。　(伝票日付=" & PO_HdStruct.DEN_YMD & ")"
                End If
                AddToImpErrLst(m_ImpErrLst, CType(PI_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                ErrFl = True
            Else

                PO_HdStruct.SIYO_NITTEI = PI_ImpData("SIYO_NITTEI").ToString   ' 使用日程
                PO_HdStruct.START_YMD = PI_ImpData("START_YMD").ToString       ' 開始日
                PO_HdStruct.KIKAN_END_YMD = PI_ImpData("KIKAN_END_YMD").ToString    ' 返却終了案内日
                PO_HdStruct.HAIT_YMD = PI_ImpData("HAIT_YMD").ToString     ' 配達希望年月日

                ' HAIT_TIME text such as 0930 becomes 09:30: the first two characters, a colon,
                ' then characters three and four. A blank time stays blank.
                If Trim(PI_ImpData("HAIT_TIME").ToString) <> "" Then                ' 配達希望時間（時）
                    PO_HdStruct.HAIT_TIME = PI_ImpData("HAIT_TIME").ToString.Substring(0, 2) & ":" & PI_ImpData("HAIT_TIME").ToString.Substring(2, 2)
                Else                                                                ' 配達希望時間（分）
                    PO_HdStruct.HAIT_TIME = ""
                End If

                ' A blank HAIT_KBN is stored as "2000", and the same default applies to HENK_KBN
                ' below.
                If Trim(PI_ImpData("HAIT_KBN").ToString) = "" Then
                    PO_HdStruct.HAIT_KBN = "2000"                              ' 配達希望時間帯区分
                Else
                    PO_HdStruct.HAIT_KBN = PI_ImpData("HAIT_KBN").ToString
                End If

                PO_HdStruct.HAIT_JOKEN = PI_ImpData("HAIT_JOKEN").ToString     ' 配達時間指定
                PO_HdStruct.END_YMD = PI_ImpData("END_YMD").ToString         ' 終了日

                If Trim(PI_ImpData("HENK_TIME").ToString) <> "" Then
                    PO_HdStruct.HENK_TIME = PI_ImpData("HENK_TIME").ToString.Substring(0, 2) & ":" & PI_ImpData("HENK_TIME").ToString.Substring(2, 2)
                Else
                    PO_HdStruct.HENK_TIME = ""
                End If

                If Trim(PI_ImpData("HENK_KBN").ToString) = "" Then
                    PO_HdStruct.HENK_KBN = "2000"                              ' 返却時間帯区分
                Else
                    PO_HdStruct.HENK_KBN = PI_ImpData("HENK_KBN").ToString
                End If

                PO_HdStruct.HENK_JOKEN = PI_ImpData("HENK_JOKEN").ToString

                PO_HdStruct.KIKAN = PI_ImpData("KIKAN").ToString               ' 期間
                ' MON_SIMYMD is derived from DEN_YMD by FK01_CalcMonSimYmd.
                FK01_CalcMonSimYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.MON_SIMYMD)         ' 集計対象年月
                ' SIME_YMD passes through Com06_DDto99 before it is stored. AddToSeiqSimChkLst
                ' applies the same conversion when it compares dates.
                PO_HdStruct.SIME_YMD = Com06_DDto99(PI_ImpData("SIME_YMD").ToString)   ' 請求締年月日
                PO_HdStruct.KEIJO_FL = CType(PI_ImpData("KEIJO_FL"), genmKeijoFl)       ' 計上済フラグ
                ' SEQSK_CD is set only for a resolved customer, so an unresolved one leaves the
                ' value Initialize gave.
                If CType(PI_ImpData("TokskLstIdx"), Integer) >= 0 Then
                    PO_HdStruct.SEQSK_CD = g_TokskLst(CType(PI_ImpData("TokskLstIdx"), Integer)).TokskMst.SEQSK_CD.Trim   ' 請求先CD１
                End If
                PO_HdStruct.TOKSK_CD = PI_ImpData("TOKSK_CD").ToString     ' 得意先CD
                If CType(PI_ImpData("TokskLstIdx"), Integer) >= 0 Then
                    PO_HdStruct.SEQSK_CD = g_TokskLst(CType(PI_ImpData("TokskLstIdx"), Integer)).TokskMst.SEQSK_CD.Trim   ' 請求先CD１
                End If
                PO_HdStruct.TOKSK_NM1 = PI_ImpData("TOKSK_NM1").ToString.Trim   ' 得意先名１
                PO_HdStruct.TOKSK_NM2 = PI_ImpData("TOKSK_NM2").ToString.Trim   ' 得意先名２
                PO_HdStruct.GOTANTOU = PI_ImpData("GOTANTOU").ToString   ' 御担当
                PO_HdStruct.TOKSK_TNO = PI_ImpData("TOKSK_TNO").ToString   ' 得意先TEL
                ' GENKAKE_FL and TAX_PROC_FL come from the row, where SetImportDataDefault already
                ' copied them from the customer. UpdateUriStruct branches on both values.
                PO_HdStruct.GENKAKE_FL = CType(PI_ImpData("GENKAKE_FL"), genmGenKakeFl) ' 原掛区分
                PO_HdStruct.TAX_PROC_FL = CType(PI_ImpData("TAX_PROC_FL"), genmTaxProcFl)    ' 消費税区分
                PO_HdStruct.TAN_CD = PI_ImpData("TAN_CD").ToString        ' 担当者CD
                PO_HdStruct.BUKA_CD = PI_ImpData("BUKA_CD").ToString        ' 部課CD
                PO_HdStruct.JIGYOU_CD = PI_ImpData("JIGYOU_CD").ToString       ' 事業所CD

                PO_HdStruct.KENMEI = PI_ImpData("KENMEI").ToString.Trim

                PO_HdStruct.NOUNYU_CD = PI_ImpData("NOUNYU_CD").ToString.Trim        ' 納入先ＣＤ
                PO_HdStruct.NOUNYU_NM1 = PI_ImpData("NOUNYU_NM1").ToString.Trim        ' 納入先名１
                PO_HdStruct.NOUNYU_NM2 = PI_ImpData("NOUNYU_NM2").ToString.Trim        ' 納入先名２
                PO_HdStruct.POST_NO = PI_ImpData("POST_NO").ToString.Trim        ' 郵便Ｎｏ
                PO_HdStruct.ADR1 = PI_ImpData("ADR1").ToString.Trim        ' 住所１
                PO_HdStruct.ADR2 = PI_ImpData("ADR2").ToString.Trim        ' 住所２
                PO_HdStruct.TELNO = PI_ImpData("TELNO").ToString.Trim        ' 電話Ｎｏ
                PO_HdStruct.TEKI_CD = PI_ImpData("TEKI_CD").ToString.Trim        ' 摘要CD
                PO_HdStruct.TEKI_NM1 = PI_ImpData("TEKI_NM1").ToString.Trim        ' 摘要名1
                PO_HdStruct.TEKI_NM2 = PI_ImpData("TEKI_NM2").ToString.Trim        ' 摘要名2
                PO_HdStruct.MEMO = PI_ImpData("MEMO").ToString.Trim        ' メモ
                PO_HdStruct.TORIHIKI_HOU = PI_ImpData("TORIHIKI_HOU").ToString.Trim        ' 取引方法
                PO_HdStruct.SIHARAI_CD = PI_ImpData("SIHARAI_CD").ToString.Trim        ' 支払条件
                PO_HdStruct.MOKUTEKI_CD = PI_ImpData("MOKUTEKI_CD").ToString.Trim        ' 目的
                PO_HdStruct.CHECK_FL = 0                                                ' チェックフラグ
                PO_HdStruct.DEN_FL = 0                                                  ' 伝票フラグ
                PO_HdStruct.IMPORT_FL = FKDef.genmImportFl.Tran                         ' Importデータフラグ
                PO_HdStruct.INPMAN = gstrInpMan                                         ' 入力者CD

                If CType(PI_ImpData("TokskLstIdx"), Integer) >= 0 Then
                    PO_HdStruct.KNG_HSU_FL = g_TokskLst(CType(PI_ImpData("TokskLstIdx"), Integer)).TokskMst.KNG_HSU_FL
                End If
                If CType(PI_ImpData("TokskLstIdx"), Integer) >= 0 Then
                    PO_HdStruct.TAX_HSU_FL = g_TokskLst(CType(PI_ImpData("TokskLstIdx"), Integer)).TokskMst.TAX_HSU_FL
                End If

                '2018/02/13 ADD START ---------------------------------------------------------------------
                PO_HdStruct.CNTER_Tok = -1
                '2018/02/13 ADD  END  ---------------------------------------------------------------------

                '更新指示
                PO_HdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
            End If

            If ErrFl Then
                lngFncRtn = -50
            Else
                lngFncRtn = 0
            End If

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)             'スタックトレースオブジェクト作成()
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return lngFncRtn

    End Function


    '   関数名    ：SetUriBdStructForAdd
    '   機能      ：売上伝票（売上明細）構造体データ設定(追加)
    '   注意事項  ：
    '   戻り値    ：=0   : 正常終了
    '             ：<0   : 異常終了
    Private Function SetUriBdStructForAdd(ByRef PO_ImpData As DataRow, ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, ByVal PI_BodySeq As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Builds an ordinary line from one row. Amounts from the file are used when their columns
        ' are configured; otherwise KIN, GENTANKA and GENKA are calculated. ZEIRIT must be known
        ' before the sales tax, GetLastSirTnk and the cost tax, and GENTANKA before GENKA. Returns
        ' 0, -50 after logging a calculation error, or -255 when the KikanTnk lookup fails or an
        ' exception occurs.
        Dim lngFncRtn As Integer = -255     'Function Return
        Dim strKIKAN_SIM As String = ""     '対象期間終了年月日
        Dim ErrFl As Boolean = False

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize() '変数初期化
            PO_BdStruct.DelChk = False 'DELチェックボックス
            ' MEI_SEQ and LINE_NO both take the row's 1-based position within its slip.
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim '伝区

            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0

            ' SOUKO_CD is kept only on a line whose product resolved.
            If CType(PO_ImpData("HinLstIdx"), Integer) >= 0 Then
                PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim     ' 倉庫CD
            End If
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim         ' 品番CD
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString           ' 品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString              ' 規格
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString           ' 品種区分CD

            ' HIN_SYU_BNR comes from g_HinSyuLst when HIN_SYU_CD resolved, and decides below
            ' whether the KikanTnk lookup runs.
            If CType(PO_ImpData("HinSyuLstIdx"), Integer) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CType(PO_ImpData("HinSyuLstIdx"), Integer)).HinSyuMst.HIN_SYU_BNR
            End If

            PO_BdStruct.SUR = CType(PO_ImpData("SUR"), Decimal)           ' 数量
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim         ' 単位名称
            PO_BdStruct.TANKA = CType(PO_ImpData("TANKA"), Decimal)           ' 単価

            '自動計算
            If IsKoumokuSelected("KIN") Then
                PO_BdStruct.KIN = CType(PO_ImpData("KIN"), Decimal) ' 金額
            Else
                ' Without a KIN column the amount is calculated by AutoCalc_Kin from SUR and TANKA
                ' using the header's KNG_HSU_FL. A failure is logged against the line and the
                ' build goes on.
                If AutoCalc_Kin(PO_BdStruct.SUR, PO_BdStruct.TANKA, CType(PO_HdStruct.KNG_HSU_FL, genmKngHsuFl), PO_BdStruct.KIN, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                    ErrFl = True
                End If
            End If

            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim             '備考
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim           '備考2

            PO_BdStruct.CHECK_MK = CType(PO_ImpData("CHECK_MK"), Integer)         ' メーカーチェック
            PO_BdStruct.KOUSEI_SUR = CType(PO_ImpData("KOUSEI_SUR"), Decimal)     ' 構成数

            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString             '課税CD

            strKIKAN_SIM = PO_HdStruct.DEN_YMD
            ' The tax rate is looked up for KAZEI_CD on the slip's DEN_YMD, then AutoCalc_LineZei
            ' derives ZEIOFF and ZEI from KIN using TAX_PROC_FL, TAX_HSU_FL and that rate.
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, strKIKAN_SIM) '消費税率
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                ErrFl = True
            End If

            PO_BdStruct.IKKATUZEI = 0                                    ' 一括前税額
            ' This runs only when HIN_SYU_BNR is Rent_Ikkatu and the header has an END_YMD. The
            ' product's KikanTnk rows are searched for the span from START_YMD to END_YMD.
            ' PI_ReadFromDB True makes the product's cached rows reload for every such line. A
            ' lookup failure exits the Try with -255, which MakeUriLst treats as fatal.
            If PO_BdStruct.HIN_SYU_BNR = genmHinSyuBnr.Rent_Ikkatu Then ' レンタル・一括
                If PO_HdStruct.END_YMD.Trim <> "" Then
                    '期間指定にて期間単価テーブルから対象期間に該当する期間とその単価を取得（期間単位の時かつ、終了日が設定されている時）
                    Dim strKIKAN_OT As String = ""
                    Dim intFncRtn As Integer = GetMatchIdxFromKikanTnkLst(PO_BdStruct.HIN_CD,
                                                                          PO_HdStruct.START_YMD, PO_HdStruct.END_YMD,
                                                                          Nothing, Nothing, strKIKAN_OT, PO_ErrMsg, True)
                    If intFncRtn <> 0 Then
                        Exit Try
                    End If
                    ' When no row matches, strKIKAN_OT stays empty and KIKAN is stored blank.
                    PO_BdStruct.KIKAN = strKIKAN_OT                      ' 期間
                End If
            End If

            '画面入力対象外項目（ここからセット）
            If IsKoumokuSelected("GENTANKA") Then
                PO_BdStruct.GENTANKA = CType(PO_ImpData("GENTANKA"), Decimal) ' 原単価
            Else
                ' Without a GENTANKA column, a product whose GENKA_HOU is LastSir first tries
                ' GetLastSirTnk, which uses ZEIRIT and DEN_YMD. If GENTANKA is still 0 afterwards,
                ' or the product uses another method, the product master's HGEN_TNK_NUKI is used.
                If CType(PO_ImpData("HinLstIdx"), Integer) >= 0 Then
                    ' 原単価取得（原単価抜き、原価方法）
                    Dim curHGEN_TNK_NUKI As Decimal = g_HinLst(CType(PO_ImpData("HinLstIdx"), Integer)).HinMst.HGEN_TNK_NUKI
                    Dim enmHGENKA_HOU As genmGenkaHou = g_HinLst(CType(PO_ImpData("HinLstIdx"), Integer)).HinMst.GENKA_HOU

                    ' 仕入単価の抽出（原単価・最終仕入単価の場合）
                    If enmHGENKA_HOU = genmGenkaHou.LastSir Then     ' 最終仕入単価
                        If GetLastSirTnk(PO_BdStruct.HIN_CD, CType(PO_HdStruct.TAX_PROC_FL, genmTaxProcFl), PO_BdStruct.ZEIRIT,
                                        PO_HdStruct.DEN_YMD, PO_BdStruct.GENTANKA, PO_ErrMsg) <> 0 Then
                            AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                            ErrFl = True
                        End If
                    End If
                    ' For example, GetLastSirTnk returning 0 leaves GENTANKA at 0, so
                    ' HGEN_TNK_NUKI becomes the line's unit cost.
                    If PO_BdStruct.GENTANKA = 0 Then
                        PO_BdStruct.GENTANKA = curHGEN_TNK_NUKI
                    End If
                End If
            End If

            If IsKoumokuSelected("GENKA") Then
                PO_BdStruct.GENKA = CType(PO_ImpData("GENKA"), Decimal) ' 原価
            Else
                ' Without a GENKA column the cost is calculated by AutoCalc_Genka from SUR and
                ' GENTANKA using the header's KNG_HSU_FL.
                If AutoCalc_Genka(PO_BdStruct.SUR, PO_BdStruct.GENTANKA, CType(PO_BdStruct.Hin_GENKA_HOU, genmGenkaHou), CType(PO_HdStruct.KNG_HSU_FL, genmKngHsuFl), PO_BdStruct.GENKA, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                    ErrFl = True
                End If
            End If

            ' The cost tax always uses the line's ZEIRIT and header settings, even when GENKA came
            ' from the file.
            If AutoCalc_LineZei(PO_BdStruct.GENKA, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.GEN_ZEIOFF, PO_BdStruct.GEN_ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                ErrFl = True
            End If

            PO_BdStruct.INPMAN = gstrInpMan ' 入力者CD

            '更新指示
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            ' -50 tells MakeUriLst a line error was logged. Every step after the failing one still
            ' ran, so the line is returned as far as it was filled.
            If ErrFl Then
                lngFncRtn = -50
            Else
                lngFncRtn = 0
            End If

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)     'スタックトレースオブジェクト作成()
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return lngFncRtn

    End Function

    ''' <summary>
    ''' Builds a line for DENKU_CD 512, 522 and 532. It copies product, quantity, unit and text
    ''' fields like SetUriBdStructForAdd, but sets no TANKA, SOUKO_CD, cost or KIKAN. It then
    ''' derives the line tax with the header's tax settings. Returns 0, -50 after logging a tax
    ''' error, or -255 on exception.
    ''' </summary>
    Private Function SetUriBdStructForAdd_Nebiki(ByRef PO_ImpData As DataRow, ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, ByVal PI_BodySeq As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = -255     'Function Return
        Dim strKIKAN_SIM As String = ""     '対象期間終了年月日
        Dim ErrFl As Boolean = False

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize() '変数初期化
            PO_BdStruct.DelChk = False 'DELチェックボックス
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim '伝区
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim         ' 品番CD
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString           ' 品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString              ' 規格
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString           ' 品種区分CD

            If CType(PO_ImpData("HinSyuLstIdx"), Integer) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CType(PO_ImpData("HinSyuLstIdx"), Integer)).HinSyuMst.HIN_SYU_BNR
            End If

            PO_BdStruct.KOUSEI_SUR = CType(PO_ImpData("KOUSEI_SUR"), Decimal)
            PO_BdStruct.SUR = CType(PO_ImpData("SUR"), Decimal)           ' 数量
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim         ' 単位名称

            '自動計算
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim             '備考
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim           '備考2

            PO_BdStruct.CHECK_MK = CType(PO_ImpData("CHECK_MK"), Integer)         ' メーカーチェック

            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString             '課税CD

            strKIKAN_SIM = PO_HdStruct.DEN_YMD
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, strKIKAN_SIM) '消費税率

            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                ErrFl = True
            End If

            PO_BdStruct.IKKATUZEI = 0                                    ' 一括前税額

            PO_BdStruct.INPMAN = gstrInpMan ' 入力者CD

            '更新指示
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            If ErrFl Then
                lngFncRtn = -50
            Else
                lngFncRtn = 0
            End If

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)     'スタックトレースオブジェクト作成()
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return lngFncRtn

    End Function


    '   関数名    ：SetUriBdStructForAdd_Keihi
    '   機能      ：売上伝票（売上明細経費）構造体データ設定(追加)
    '   注意事項  ：
    '   戻り値    ：=0   : 正常終了
    '             ：<0   : 異常終了
    Private Function SetUriBdStructForAdd_Keihi(ByRef PO_ImpData As DataRow, ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, ByVal PI_BodySeq As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Builds a line for DENKU_CD 513 and 533 the same way as the _Nebiki builder, except that
        ' BIKOU2 is not copied.
        Dim lngFncRtn As Integer = -255     'Function Return
        Dim strKIKAN_SIM As String = ""     '対象期間終了年月日
        Dim ErrFl As Boolean = False

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize() '変数初期化
            PO_BdStruct.DelChk = False 'DELチェックボックス
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim '伝区
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim         ' 品番CD
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString           ' 品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString              ' 規格
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString           ' 品種区分CD

            If CType(PO_ImpData("HinSyuLstIdx"), Integer) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CType(PO_ImpData("HinSyuLstIdx"), Integer)).HinSyuMst.HIN_SYU_BNR
            End If

            PO_BdStruct.KOUSEI_SUR = CType(PO_ImpData("KOUSEI_SUR"), Decimal)
            PO_BdStruct.SUR = CType(PO_ImpData("SUR"), Decimal)           ' 数量
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim         ' 単位名称

            '自動計算
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim             '備考

            PO_BdStruct.CHECK_MK = CType(PO_ImpData("CHECK_MK"), Integer)         ' メーカーチェック

            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString             '課税CD

            strKIKAN_SIM = PO_HdStruct.DEN_YMD
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, strKIKAN_SIM) '消費税率

            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                ErrFl = True
            End If

            PO_BdStruct.IKKATUZEI = 0                                    ' 一括前税額

            PO_BdStruct.INPMAN = gstrInpMan ' 入力者CD

            '更新指示
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            If ErrFl Then
                lngFncRtn = -50
            Else
                lngFncRtn = 0
            End If

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)     'スタックトレースオブジェクト作成()
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return lngFncRtn

    End Function

    '   関数名    ：SetUriBdStructForAdd_Tekiyou
    '   機能      ：売上伝票（売上明細摘要）構造体データ設定(追加)
    '   注意事項  ：
    '   戻り値    ：=0   : 正常終了
    '             ：<0   : 異常終了
    Private Function SetUriBdStructForAdd_Tekiyou(ByRef PO_ImpData As DataRow, ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, ByVal PI_BodySeq As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Builds a DENKU_CD 590 line. Only HIN_NM1, KIKAKU, BIKOU and CHECK_MK come from the row,
        ' and every code, quantity, price, tax and cost field is set to blank or 0. It has no
        ' error path other than an exception, and otherwise returns 0.
        Dim lngFncRtn As Integer = -255 'Function Return

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize()                    '変数初期化
            PO_BdStruct.DelChk = False                  'DELチェックボックス
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim '伝区
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.SOUKO_CD = ""
            PO_BdStruct.HIN_CD = ""
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString           ' 品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString              ' 規格
            PO_BdStruct.HIN_SYU_CD = ""
            PO_BdStruct.SUR = 0
            PO_BdStruct.TANI_NM = ""
            PO_BdStruct.TANKA = 0
            PO_BdStruct.KIN = 0
            PO_BdStruct.KOUSEI_SUR = 0
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim             '備考

            PO_BdStruct.CHECK_MK = CType(PO_ImpData("CHECK_MK"), Integer)         ' チェックメーカー
            PO_BdStruct.KAZEI_CD = ""
            PO_BdStruct.ZEIRIT = 0
            PO_BdStruct.ZEIOFF = 0
            PO_BdStruct.ZEI = 0
            PO_BdStruct.GENTANKA = 0
            PO_BdStruct.GENKA = 0
            PO_BdStruct.GEN_ZEIOFF = 0
            PO_BdStruct.GEN_ZEI = 0
            PO_BdStruct.INPMAN = gstrInpMan           ' 入力者CD

            '更新指示
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            lngFncRtn = 0

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)             'スタックトレースオブジェクト作成()
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return (lngFncRtn)

    End Function

End Module

Partial Module MDL_C22_004_Uri

    ''' <summary>
    ''' Finishes a slip once its lines are built. It totals the lines per KAZEI_CD and ZEIRIT and
    ''' adds each total's HasuuZei to one matching line. For DenSoto and DenMeisaiSoto it appends
    ''' one tax line per non-zero rate, then checks SIME_YMD and sets or clears
    ''' AutoMake_KaisyuYoteiData. PI_MaxBodySeq is the MEI_SEQ for the first appended tax line.
    ''' Returns 0, or -255 with the reason in PO_ErrMsg.
    ''' </summary>
    Private Function UpdateUriStruct(ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk, ByVal PI_MaxBodySeq As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255
        Dim intFuncRet As Integer = 0
        Dim typBd As CLS_D11_Uri.gtypUriBd = Nothing
        Dim blnHasu As Boolean = False
        Dim strDenkuCd As String = ""
        Dim strKaisyuCd As String = ""
        ' Tax lines take LINE_NO from FK01.gunyTAX_LAST_LINE_NO upward rather than continuing the
        ' item lines' numbering.
        Dim intLineNo As Integer = FK01.gunyTAX_LAST_LINE_NO

        Try
            PO_ErrMsg = ""

            ' g_TotalByZeirit is shared with MDL_C22_001 and rebuilt here for each slip, so
            ' AutoCalcDenpyoZei works on this slip's totals only.
            MDL_C22_001.g_TotalByZeirit = New List(Of MDL_C22_001.typTotalByZeirit)
            For i As Integer = 0 To PO_HdStruct.Bd.Count - 1
                typBd = PO_HdStruct.Bd(i)
                ' Every line, 590 lines included, is added to the totals for its KAZEI_CD and
                ' ZEIRIT.
                intFuncRet = MDL_C22_001.AddToTotalByZeirit(typBd.KAZEI_CD, "", typBd.ZEIRIT, typBd.KIN, typBd.ZEIOFF, typBd.ZEI, False, "", PO_ErrMsg)
                If intFuncRet <> 0 Then
                    Return intRet
                End If
            Next

            ' Only DenUti, DenSoto and DenMeisaiSoto get slip-level tax from AutoCalcDenpyoZei.
            ' For any other TAX_PROC_FL the line taxes stay as built and no tax lines are
            ' appended.
            Select Case PO_HdStruct.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.DenUti
                    intFuncRet = MDL_C22_001.AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_ErrMsg, False)
                    If intFuncRet <> 0 Then
                        Return intRet
                    End If
                    blnHasu = True
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    intFuncRet = MDL_C22_001.AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_ErrMsg, False)
                    If intFuncRet <> 0 Then
                        Return intRet
                    End If
                    blnHasu = True
            End Select

            If blnHasu Then
                For j As Integer = 0 To MDL_C22_001.g_TotalByZeirit.Count - 1
                    ' Each total with a non-zero rate gives its HasuuZei to the first line with
                    ' the same KAZEI_CD and ZEIRIT. Under DenUti the amount moves from ZEIOFF to
                    ' ZEI, keeping their sum, and IKKATUZEI is copied; for example, HasuuZei 1 on
                    ' ZEIOFF 1000 and ZEI 90 gives 999 and 91. Otherwise it is only added to ZEI.
                    If MDL_C22_001.g_TotalByZeirit(j).ZEIRIT <> 0 Then
                        For k As Integer = 0 To PO_HdStruct.Bd.Count - 1
                            typBd = PO_HdStruct.Bd(k)
                            If typBd.KAZEI_CD = MDL_C22_001.g_TotalByZeirit(j).KAZEI_CD AndAlso typBd.ZEIRIT = MDL_C22_001.g_TotalByZeirit(j).ZEIRIT Then
                                If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                    typBd.ZEIOFF -= MDL_C22_001.g_TotalByZeirit(j).HasuuZei
                                    typBd.ZEI += MDL_C22_001.g_TotalByZeirit(j).HasuuZei
                                    typBd.IKKATUZEI = MDL_C22_001.g_TotalByZeirit(j).IKKATUZEI
                                Else
                                    typBd.ZEI += MDL_C22_001.g_TotalByZeirit(j).HasuuZei
                                End If
                                ' The element is copied into typBd, changed, and written back to
                                ' the same position, so the change reaches the slip's line list.
                                PO_HdStruct.Bd(k) = typBd
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If

            ' Appended tax lines use DENKU_CD 971 on a Cash slip and 961 for any other GENKAKE_FL.
            Select Case PO_HdStruct.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    strDenkuCd = "971"
                Case Else
                    strDenkuCd = "961"
            End Select

            If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                If MDL_C22_001.g_TotalByZeirit.Count > 0 Then
                    Dim arrZei As MDL_C22_001.typTotalByZeirit()
                    ' Tax lines are appended in KAZEI_CD then ZEIRIT order, skipping zero rates.
                    ' For example, with item lines numbered up to 2, PI_MaxBodySeq is 3: the first
                    ' tax line gets MEI_SEQ 3 and LINE_NO gunyTAX_LAST_LINE_NO, and the next one
                    ' gets one more of each.
                    arrZei = MDL_C22_001.g_TotalByZeirit.OrderBy(Function(n) n.KAZEI_CD).ThenBy(Function(n) n.ZEIRIT).ToArray()
                    For m As Integer = 0 To arrZei.Count - 1
                        If arrZei(m).ZEIRIT <> 0 Then
                            typBd.Initialize()
                            typBd.MEI_SEQ = PI_MaxBodySeq
                            typBd.LINE_NO = intLineNo
                            typBd.DENKU_CD = strDenkuCd
                            ' Each tax line carries product code FK01.gunyZEI_CD, the HIN_SYU_CD
                            ' that DataImport_Uri looked up for that code, and its amount in
                            ' IKKATUZEI.
                            typBd.HIN_CD = FK01.gunyZEI_CD
                            typBd.HIN_NM1 = "消費税"
                            typBd.HIN_SYU_CD = MDL_C22_001.g_sHinSyuCd_Zei
                            typBd.KAZEI_CD = arrZei(m).KAZEI_CD
                            typBd.ZEIRIT = CInt(arrZei(m).ZEIRIT)
                            typBd.IKKATUZEI = arrZei(m).IKKATUZEI
                            typBd.INPMAN = FK01.gstrInpMan
                            typBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                            PO_HdStruct.Bd.Add(typBd)
                            PI_MaxBodySeq += 1
                            intLineNo += 1
                        End If
                    Next
                End If
            End If

            ' FK01_CheckSimeYmd validates the header's SIME_YMD against g_SimeYmdChkArgs and
            ' returns strKaisyuCd, which is used below. Any failure ends with -255.
            intFuncRet = FK01.FK01_CheckSimeYmd(PO_HdStruct.SIME_YMD, MDL_C22_001.g_SimeYmdChkArgs, strKaisyuCd, "", PO_ErrMsg)
            If intFuncRet <> 0 Then
                Return intRet
            End If

            ' Only a Kake slip whose customer has SIME_TYPE Tudo and whose KEIJO_FL is Sumi is
            ' marked ReMake. Its base amount is ZEIOFF plus IKKATUZEI over all lines, tax lines
            ' included, and GetOneKaisyu fills KaisyuMstRec for strKaisyuCd and that amount. Every
            ' other slip is marked DeleteOnly with amount 0.
            If PO_HdStruct.GENKAKE_FL = FKDef.genmGenKakeFl.Kake AndAlso PI_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso PO_HdStruct.KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                Dim decGokeiKin As Decimal = 0
                For n As Integer = 0 To PO_HdStruct.Bd.Count - 1
                    ' For example, one line with ZEIOFF 1000 and IKKATUZEI 0 and another with
                    ' ZEIOFF 500 and IKKATUZEI 150 add up to 1650.
                    decGokeiKin += PO_HdStruct.Bd(n).ZEIOFF + PO_HdStruct.Bd(n).IKKATUZEI
                Next
                PO_HdStruct.AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.ReMake
                PO_HdStruct.GokeiKin_for_KaisyuYoteiData = decGokeiKin
                PO_HdStruct.KaisyuMstRec.Initialize()
                intFuncRet = MDL_C22_001.g_clsKaisyu.GetOneKaisyu(strKaisyuCd, PO_HdStruct.GokeiKin_for_KaisyuYoteiData, PO_HdStruct.KaisyuMstRec, PO_ErrMsg)
                If intFuncRet <> 0 Then
                    ' A result of 15 gets a long message naming the code and amount; any nonzero
                    ' result returns -255.
                    If intFuncRet = 15 Then
                        PO_ErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf & "都度締切の回収予定データを作成できません。" & vbCrLf & "（回収方法コード[" & strKaisyuCd & "]　対象金額[" & CStr(PO_HdStruct.GokeiKin_for_KaisyuYoteiData) & "]）" & vbCrLf &
                                    vbCrLf & "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf & "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf & "範囲内になるデータが登録されているか確認して下さい。"
                    End If
                    Return intRet
                End If
            Else
                PO_HdStruct.AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.DeleteOnly
                PO_HdStruct.GokeiKin_for_KaisyuYoteiData = 0
                PO_HdStruct.KaisyuMstRec.Initialize()
            End If

            intRet = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Checks a slip's SIME_YMD against its customer once per customer and date, and caches the
    ''' verdict in m_SeiqSimChk. The first slip for a pair calls CheckSeiqSimeZumi and stores any
    ''' message. Every slip for that pair, the first included, logs a stored message against its own
    ''' line and returns -255. Returns 0 when the date is acceptable.
    ''' </summary>
    Private Function AddToSeiqSimChkLst(ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk, ByVal PI_SimeYmd As String, ByVal PI_RowIdxInTxtFile As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255
        Dim intFuncRet As Integer
        Dim typToksk As typTokskSimeYmd = Nothing
        Dim intTokskIdx As Integer = -1
        Dim typSime As typSimeYmd = Nothing
        Dim intSimeIdx As Integer = -1
        Dim strWrnMsg As String = ""

        Try
            PO_ErrMsg = ""

            With m_SeiqSimChk
                For i As Integer = 0 To .TokskLst.Count - 1
                    ' Customers are matched on trimmed CD. An unknown customer is appended with
                    ' its CD and RM before its dates are looked up.
                    If .TokskLst(i).TokskCd.Trim() = PI_Toksk.CD.Trim() Then
                        intTokskIdx = i
                        Exit For
                    End If
                Next
            End With

            If intTokskIdx = -1 Then
                typToksk.Initialize()
                typToksk.TokskCd = PI_Toksk.CD.Trim()
                typToksk.TokskRm = PI_Toksk.RM.Trim()
                With m_SeiqSimChk.TokskLst
                    .Add(typToksk)
                    intTokskIdx = .Count - 1
                End With
            End If

            With m_SeiqSimChk.TokskLst(intTokskIdx)
                For j As Integer = 0 To .SimeYmdLst.Count - 1
                    ' Dates are compared after Com06_DDto99, so two texts that convert to the same
                    ' value share one cache entry.
                    If .SimeYmdLst(j).SIME_YMD.Trim() = Com06.Com06_DDto99(PI_SimeYmd).Trim() Then
                        intSimeIdx = j
                        Exit For
                    End If
                Next
            End With

            If intSimeIdx = -1 Then
                ' typToksk is a copy of the list element. Its SimeYmdLst is appended to, and the
                ' whole element is written back afterwards.
                typToksk = m_SeiqSimChk.TokskLst(intTokskIdx)
                intFuncRet = CheckSeiqSimeZumi(PI_Toksk, PI_SimeYmd, PI_RowIdxInTxtFile, strWrnMsg, PO_ErrMsg)
                Select Case intFuncRet
                    ' Results 0 and 100 cache the date as acceptable, and -100 caches it with the
                    ' warning text in ErrMsg. Any other result returns -255 without caching, so
                    ' the next slip for the same pair tries again.
                    Case 0, 100
                        typSime.Initialize()
                        typSime.SIME_YMD = Com06.Com06_DDto99(PI_SimeYmd).Trim()
                        With typToksk.SimeYmdLst
                            .Add(typSime)
                            intSimeIdx = .Count - 1
                        End With
                    Case -100
                        typSime.Initialize()
                        typSime.SIME_YMD = Com06.Com06_DDto99(PI_SimeYmd).Trim()
                        typSime.ErrMsg = strWrnMsg
                        With typToksk.SimeYmdLst
                            .Add(typSime)
                            intSimeIdx = .Count - 1
                        End With
                    Case Else
                        Return intRet
                End Select
                m_SeiqSimChk.TokskLst(intTokskIdx) = typToksk
            End If

            With m_SeiqSimChk.TokskLst(intTokskIdx).SimeYmdLst(intSimeIdx)
                ' A cached message rejects this slip as well. For example, three slips with the
                ' same customer and a blocked date each log the message for their own line.
                If .ErrMsg <> "" Then
                    MDL_C22_001.AddToImpErrLst(m_ImpErrLst, PI_RowIdxInTxtFile, .ErrMsg)
                    Return intRet
                End If
            End With

            intRet = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Blocks a SIME_YMD on or before the customer's SEIQ_KAKUTEI_YMD by returning -100 with
    ''' PO_WrnMsg set. Returns 0 when the customer has no SEIQ_KAKUTEI_YMD or the date is later, and
    ''' -255 on exception.
    ''' </summary>
    Private Function CheckSeiqSimeZumi(ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk, ByVal PI_SimeYmd As String, ByVal PI_RowIdxInTxtFile As Integer, ByRef PO_WrnMsg As String, ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255

        Try
            PO_WrnMsg = ""
            PO_ErrMsg = ""

            If Trim(PI_Toksk.SEIQ_KAKUTEI_YMD) <> "" Then
                Dim strKakuteiYmd As String = Com06.Com06_99toDD(PI_Toksk.SEIQ_KAKUTEI_YMD)
                Dim strSimeYmd As String = Com06.Com06_99toDD(PI_SimeYmd)
                Dim strSimeYmdDisp As String = Com06.ToYMDFormat(strSimeYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                ' Both dates are converted with Com06_99toDD and compared as strings. For example,
                ' SEIQ_KAKUTEI_YMD 20190331 blocks SIME_YMD 20190331 and 20190320 but not
                ' 20190430.
                If strKakuteiYmd >= strSimeYmd Then
                    PO_WrnMsg = "請求締日は" & strSimeYmdDisp & "となりますが、" & Com06.ToYMDFormat(strKakuteiYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & "の請求確定済みのため、登録できません。"
                    intRet = -100
                    Return intRet
                End If
            End If

            intRet = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Inserts every slip in m_UriHdLst through g_clsUri.InsertOneDenpyo inside the caller's
    ''' transaction. Returns 0 when all are inserted, -150 or -100 as the insert returns them, 100
    ''' on cancel, and -255 on any other failure. The caller rolls back on every result except 0.
    ''' </summary>
    Private Function InsertUriDataFromList(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            Dim intFuncRet As Integer
            ' The server time is fetched once, so every slip in the run is passed the same time.
            Dim strSvrTime As String = FK01.gcnnMain.GetSvrTime(False)

            PI_frmSyori.ShowProgress(2, 0, m_UriHdLst.Count)
            For i As Integer = 0 To m_UriHdLst.Count - 1
                intFuncRet = MDL_C22_001.g_clsUri.InsertOneDenpyo(m_UriHdLst(i), strSvrTime, False, PO_ErrMsg, PO_SaiWrnMsg, True)
                Select Case intFuncRet
                    Case 0
                    Case -150, -100
                        intRet = intFuncRet
                        Return intRet
                    Case Else
                        Return intRet
                End Select

                PI_frmSyori.ShowProgress(2, i + 1, m_UriHdLst.Count)
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    intRet = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Return intRet
                End If

                ' WriteCnt reaches m_UriHdLst.Count only when every slip is inserted, and the
                ' caller copies it only after commit.
                m_SyoriCnt.WriteCnt += 1
            Next

            intRet = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Deletes, in one transaction, every sales slip that g_clsUri.GetDenpyoLst returns. Returns 0
    ''' after commit, 15 when nothing matches, 100 on cancel, and -255 on failure. Finally rolls
    ''' back whenever the transaction is still open.
    ''' </summary>
    Public Function DataDeleteUri(ByVal PI_OwnerForm As Form, ByVal PI_ErrLogFullPath As String, ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255
        Dim intFuncRet As Integer
        Dim strSvrTime As String
        Dim blnTrans As Boolean = False
        Dim frmSyori As FRM_COM09_001 = Nothing
        Dim dsData As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            m_ImpErrLst.Clear()

            frmSyori = New FRM_COM09_001(PI_OwnerForm, True, New String() {"削除データの読み込み", "売上データの削除"})
            ' Step 0 of the progress form covers loading the list, and step 1 counts deleted
            ' slips.
            frmSyori.ShowProgress(0, 0, 2)

            strSvrTime = FK01.gcnnMain.GetSvrTime(False)

            Dim lstUriHd As New List(Of CLS_D11_Uri.gtypUriHd)
            intFuncRet = MDL_C22_001.g_clsUri.GetDenpyoLst(lstUriHd, PO_ErrMsg, True)
            If intFuncRet <> 0 Then
                If intFuncRet = 15 Then
                    intRet = 15
                    PO_ErrMsg = "指定した条件に一致する一括削除対象の売上伝票が存在しません。"
                Else
                    PO_ErrMsg = "一括削除対象の売上伝票の検索に失敗しました。"
                End If
                Return intRet
            End If

            frmSyori.CountUp(0)
            Application.DoEvents()
            ' A cancel at this point happens before BeginTrans, so nothing has been deleted.
            If frmSyori.CancelClicked Then
                intRet = 100
                PO_ErrMsg = "処理を中止しました。"
                Return intRet
            End If

            ' If BeginTrans fails, blnTrans stays False and Finally has nothing to roll back.
            If FK01.gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Return intRet
            End If
            blnTrans = True

            frmSyori.ShowProgress(1, 0, lstUriHd.Count)
            For i As Integer = 0 To lstUriHd.Count - 1
                ' The first failed delete returns -255 with the transaction still open, so Finally
                ' rolls back every delete made in this run.
                intFuncRet = MDL_C22_001.g_clsUri.DeleteOneDenpyo(lstUriHd(i), strSvrTime, False, PO_ErrMsg, True)
                If intFuncRet <> 0 Then
                    Return intRet
                End If

                frmSyori.ShowProgress(1, i + 1, lstUriHd.Count)
                Application.DoEvents()
                If frmSyori.CancelClicked Then
                    intRet = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Return intRet
                End If
            Next
            lstUriHd.Clear()

            FK01.gcnnMain.Commit()
            blnTrans = False

            intRet = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name

        Finally
            If blnTrans Then
                FK01.gcnnMain.RollBack()
                blnTrans = False
            End If

            Try
                If frmSyori IsNot Nothing Then
                    frmSyori.Close()
                    frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Finds or loads the KikanTnk rows for one product in the m_KikanTnk cache and returns the
    ''' position in PO_Idx. With PI_ReadFromDB True a cached entry is removed and loaded again.
    ''' Returns 0, or -255 when GetKikanTnk fails with a result other than 0 or 15, or when an
    ''' exception occurs.
    ''' </summary>
    Private Function AddToKikanTnkLst_OneHin(ByVal PI_HinCd As String, ByRef PO_Idx As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_ReadFromDB As Boolean = False) As Integer
        Dim intRet As Integer = -255
        Dim intFuncRet As Integer
        Dim typHin As typKikanTnkOneHin = Nothing

        Try
            PO_Idx = -1
            PO_ErrMsg = ""

            For i As Integer = 0 To m_KikanTnk.Count - 1
                ' Products are matched on trimmed HIN_CD. The first match is either returned or,
                ' when PI_ReadFromDB is set, removed so the code below loads it again.
                If m_KikanTnk(i).HIN_CD.Trim() = PI_HinCd.Trim() Then
                    If PI_ReadFromDB Then
                        m_KikanTnk.RemoveAt(i)
                        Exit For
                    End If
                    If m_KikanTnk(i).KikanTnkLst.Count = 0 Then
                        PO_Idx = 0
                    Else
                        PO_Idx = i
                    End If
                    intRet = 0
                    Return intRet
                End If
            Next

            typHin.Initialize()
            typHin.HIN_CD = PI_HinCd.Trim()
            ' A result of 0 from GetKikanTnk appends the product with its rows and returns the new
            ' last index.
            intFuncRet = MDL_C22_001.g_clsKikanTnk.GetKikanTnk(typHin.HIN_CD, typHin.KikanTnkLst, PO_ErrMsg)
            Select Case intFuncRet
                Case 0
                    m_KikanTnk.Add(typHin)
                    PO_Idx = m_KikanTnk.Count - 1
                Case 15
                    typHin.KikanTnkLst.Clear()
                    m_KikanTnk.Add(typHin)
                    PO_Idx = 0
                    If PI_ReadFromDB Then
                        intFuncRet = MDL_C22_001.g_clsKikanTnk.GetKikanTnk_HinCdNasi(m_KikanTnk(0).KikanTnkLst, PO_ErrMsg)
                        If intFuncRet < 0 Then
                            Return intRet
                        End If
                    End If
                Case Else
                    Return intRet
            End Select

            intRet = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Finds the first of a product's cached KikanTnk rows whose limit reaches PI_EndYmd, and
    ''' returns its index and KIKAN_NM. When either date fails Com06_CheckYmd it returns 0 with no
    ''' match, leaving PO_KikanIdx -1 and PO_KikanNm unchanged.
    ''' </summary>
    Private Function GetMatchIdxFromKikanTnkLst(ByVal PI_HinCd As String, ByVal PI_StartYmd As String, ByVal PI_EndYmd As String, ByRef PO_HinIdx As Integer, ByRef PO_KikanIdx As Integer, ByRef PO_KikanNm As String, ByRef PO_ErrMsg As String, Optional ByVal PI_ReadFromDB As Boolean = False) As Integer
        Dim intRet As Integer = -255

        Try
            PO_HinIdx = -1
            PO_KikanIdx = -1
            PO_ErrMsg = ""

            If AddToKikanTnkLst_OneHin(PI_HinCd.Trim(), PO_HinIdx, PO_ErrMsg, PI_ReadFromDB) <> 0 Then
                Return intRet
            End If

            Dim dtStart As Date
            ' Both dates must be valid for the search to run; only the start date is kept, as the
            ' base for each row's limit.
            If Com06.Com06_CheckYmd(PI_StartYmd) = 0 AndAlso Com06.Com06_CheckYmd(PI_EndYmd) = 0 Then
                dtStart = Com06.Com06_ToDate(PI_StartYmd, False)
                Com06.Com06_ToDate(PI_EndYmd, False)
            Else
                intRet = 0
                Return intRet
            End If

            ' Rows are scanned in stored order and the first one that fits wins.
            With m_KikanTnk(PO_HinIdx)
                For i As Integer = 0 To .KikanTnkLst.Count - 1
                    ' Each row's limit is the start date plus TO_MON months and then TO_DAY days;
                    ' zero or negative parts are skipped. For example, start 20190410 with TO_MON
                    ' 1 and TO_DAY 0 gives 20190510, so END_YMD 20190505 matches. AddMonths clamps
                    ' to the month end, so 20190131 plus one month is 20190228.
                    Dim dtLimit As Date = dtStart
                    With .KikanTnkLst(i)
                        If .TO_MON > 0 Then
                            dtLimit = dtLimit.AddMonths(.TO_MON)
                        End If
                        If .TO_DAY > 0 Then
                            dtLimit = dtLimit.AddDays(.TO_DAY)
                        End If
                    End With
                    ' The limit is formatted as yyyyMMdd with the invariant culture and compared
                    ' with PI_EndYmd as text, so an end date equal to the limit matches.
                    If PI_EndYmd <= dtLimit.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo) Then
                        PO_KikanIdx = i
                        PO_KikanNm = m_KikanTnk(PO_HinIdx).KikanTnkLst(i).KIKAN_NM
                        Exit For
                    End If
                Next
            End With

            intRet = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' 締切単位をチェックするための構造体
    ''' </summary>
    Private Structure typSeiqSimChk
        ''' <summary>
        ''' 得意先マスタ単位のリスト
        ''' </summary>
        ''' <remarks></remarks>
        Public TokskLst As List(Of typTokskSimeYmd)

        ''' <summary>
        ''' X行目の締切日が処理済みであることを示すWARNINGメッセージカウンター
        ''' </summary>
        ''' <remarks></remarks>
        Public SimeWrnCnt As Integer

        ''' <summary>
        ''' 初期化メソッド
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' typSeiqSimChk holds one typTokskSimeYmd per customer seen in this run. Initialize
            ' gives it a new empty list, and DataImport_Uri calls it before each import.
            Me.TokskLst = New List(Of typTokskSimeYmd)
            Me.TokskLst.Clear()
            Me.SimeWrnCnt = 0
        End Sub
    End Structure

    ''' <summary>
    ''' 締切単位をチェックするための構造体
    ''' </summary>
    Private Structure typTokskSimeYmd

        ''' <summary>
        ''' 得意先コード
        ''' </summary>
        ''' <remarks></remarks>
        Public TokskCd As String

        ''' <summary>
        ''' 得意先名（略称）
        ''' </summary>
        ''' <remarks></remarks>
        Public TokskRm As String

        ''' <summary>
        ''' 締年月日（YYYYMMDD)
        ''' </summary>
        ''' <remarks></remarks>
        Public SimeYmdLst As List(Of typSimeYmd)

        ''' <summary>
        ''' 同じ得意先内でX行目の締切日が処理済みであることを示すWARNINGメッセージカウンター
        ''' </summary>
        ''' <remarks></remarks>
        Public SimeWrnCnt As Integer

        ''' <summary>
        ''' 初期化メソッド
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' typTokskSimeYmd is one customer's entry. TokskCd is the lookup key in
            ' AddToSeiqSimChkLst, and SimeYmdLst holds the SIME_YMD values already checked for
            ' that customer.
            Me.TokskCd = ""
            Me.TokskRm = ""
            Me.SimeYmdLst = New List(Of typSimeYmd)
            Me.SimeYmdLst.Clear()
            Me.SimeWrnCnt = 0
        End Sub
    End Structure

    ''' <summary>
    ''' 締年月日毎構造体
    ''' </summary>
    Private Structure typSimeYmd

        ''' <summary>
        ''' 締年月日（YYYYMMDD)
        ''' </summary>
        ''' <remarks></remarks>
        Public SIME_YMD As String

        ''' <summary>
        ''' WARNINGメッセージ
        ''' </summary>
        ''' <remarks></remarks>
        Public WrnMsg As String

        ''' <summary>
        ''' ERRORメッセージ
        ''' </summary>
        ''' <remarks></remarks>
        Public ErrMsg As String

        ''' <summary>
        ''' 初期化メソッド
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' typSimeYmd is one checked date. SIME_YMD is stored after Com06_DDto99, and
            ' AddToSeiqSimChkLst puts CheckSeiqSimeZumi's message into ErrMsg, where a non-empty
            ' value rejects every slip with that customer and date.
            Me.SIME_YMD = ""
            Me.WrnMsg = ""
            Me.ErrMsg = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 期間短縮品名単位
    ''' </summary>
    Private Structure typKikanTnkOneHin

        ''' <summary>
        ''' 品名コード
        ''' </summary>
        ''' <remarks></remarks>
        Public HIN_CD As String

        ''' <summary>
        ''' 期間短縮情報リスト
        ''' </summary>
        Public KikanTnkLst As List(Of CLS_M61_KikanTnk.gtypKikanTnk)

        ''' <summary>
        ''' 初期化メソッド
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' typKikanTnkOneHin caches one product's KikanTnk rows under its trimmed HIN_CD.
            ' GetMatchIdxFromKikanTnkLst reads TO_MON, TO_DAY and KIKAN_NM from those rows.
            Me.HIN_CD = ""
            Me.KikanTnkLst = New List(Of CLS_M61_KikanTnk.gtypKikanTnk)
            Me.KikanTnkLst.Clear()
        End Sub
    End Structure

End Module
