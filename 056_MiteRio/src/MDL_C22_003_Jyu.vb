' Imports a separated text file of order lines as order slips, and bulk-deletes previously
' imported slips. DataImport_Jyu drives the import in order. ReadImportDataToList turns each line
' into a row of the JyuImp table, using ReadImportDataToNewRow_Jyu per column,
' SetImportDataDefault for missing items and ImportDataErrChk_Jyu for rules across columns.
' MakeJyuLst then groups rows by import key into slip structures with body and tax lines, and
' InsertJyuDataFromList writes them inside one transaction. Module fields carry the row table,
' built slips, error lists and counters between these steps, so DataImport_Jyu resets them first,
' and g_labelList_Jyu must already be built by MakeKoumokuList_Jyu. DataDeleteJyu deletes nothing
' if any selected imported slip already has shipment records; otherwise it deletes them all in one
' transaction.
Option Explicit On
Option Strict Off
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Runtime.InteropServices
Imports System.Collections.Generic
Imports FarPoint
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports System.Text

Partial Module MDL_C22_003_Jyu

    ''' <summary>
    ''' Holds the original file lines of slips left out of registration, with the header line first
    ''' when the file has one. MakeErrImportFile writes them out so they can be corrected and
    ''' imported again. ReadImportDataToList clears the list and MakeJyuLst fills it.
    ''' </summary>
    Private m_ImpDataErrLst As New List(Of MDL_C22_001.typImpErr) '処理対象外伝票番号（無処理） Delegateより先に初期化

    ''' <summary>
    ''' Finished slip headers with their body and tax lines, built by MakeJyuLst and written one
    ''' slip at a time by InsertJyuDataFromList. DataImport_Jyu uses its count to decide whether
    ''' anything is left to register.
    ''' </summary>
    Private m_JyuHdLst As New List(Of CLS_D06_Jyu.gtypJyuHd)

    ''' <summary>
    ''' Per-line error messages, each tied to a 1-based file line. When this list is not empty,
    ''' DataImport_Jyu writes the error log and returns -50.
    ''' </summary>
    Private m_ImpErrLst As New List(Of MDL_C22_001.typImpErr)
    ''' <summary>
    ''' Warnings go to the same log path, but only after the commit, and they change a successful
    ''' result to 10 instead of stopping the run.
    ''' </summary>
    Private m_ImpWrnLst As New List(Of MDL_C22_001.typImpErr)

    ''' <summary>
    ''' Import keys of slips that have at least one row with an error. MakeJyuLst checks every new
    ''' key against this list and leaves out all rows of a listed key. One entry is added per row
    ''' with an error, so a key can appear several times.
    ''' </summary>
    Private m_ImpDataErrLst_Den As New List(Of MDL_C22_001.typImpErr_Den)

    ''' <summary>
    ''' Cache of rental period price rows per product code, filled on demand by
    ''' AddToKikanTnkLst_OneHin and cleared at the start of each import.
    ''' </summary>
    Private m_KikanTnk As New List(Of typKikanTnkOneHin)

    ''' <summary>
    ''' DataSet that receives the JyuImp table. It is disposed and recreated on every DataImport_Jyu
    ''' call, so the next run can add a table with the same name.
    ''' </summary>
    Private m_ds_ImpJyu As DataSet = Nothing
    ''' <summary>
    ''' The JyuImp table holds one row per non-blank data line, including rows with errors. Its
    ''' columns are built from g_labelList_Jyu by SetData_DataTable.
    ''' </summary>
    Private m_dtImp As DataTable = Nothing

    ''' <summary>
    ''' Rebuilds g_labelList_Jyu, the item definitions that SetData_DataTable later turns into the
    ''' columns of the JyuImp table. Returns 0, or -255 with the exception text in PO_ErrMsg. Four
    ''' groups are added in order: hidden common items (type 3), slip header input items (type 0),
    ''' header label items on a seven-row grid (type 1) and detail label items on a six-row grid
    ''' (type 2).
    ''' </summary>
    Public Function MakeKoumokuList_Jyu(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless all four loops complete without an exception.
        Dim RtnCode As Integer = -255
        Dim uOneData As New MDL_C22_001.KoumokuDef

        Try

            PO_ErrMsg = ""

            ' Cleared first so that a repeated call does not append the same definitions a second
            ' time.
            g_labelList_Jyu.Clear()

            '*****************************************************
            ' 共通項目

            '共通項目(ID=0)→親IDなし
            For kMei As Integer = 0 To 8
                ' A new definition on each pass, so no value carries over from the previous item;
                ' Initialize resets the remaining fields.
                uOneData = New MDL_C22_001.KoumokuDef
                uOneData.Initialize()
                ' Type 3 covers department, office, cash/credit flag, tax handling and tax rate,
                ' which SetImportDataDefault and SetJyuStructForAdd take from master data rather
                ' than from visible labels.
                uOneData.isKoumokuType = 3
                uOneData.labelPoint = New System.Drawing.Point
                ' These items are never shown as labels, so their position stays at the origin.
                uOneData.labelVisible = False
                uOneData.isSelected = True                           '2013/04/21
                Select Case kMei
                    Case 0
                        uOneData.labelTag = "BUKA_CD"
                        uOneData.labelText = "部課ｺｰﾄﾞ"
                        uOneData.colType = enmColType.str
                    Case 1
                        uOneData.labelTag = "JIGYOU_CD"
                        uOneData.labelText = "事業所ｺｰﾄﾞ"
                        uOneData.colType = enmColType.str
                    Case 2
                        uOneData.labelTag = "GENKAKE_FL"
                        uOneData.labelText = "現掛区分"
                        ' colType sets the column type that SetData_DataTable uses: int for the
                        ' flag values here, str for codes, dec for amounts in later groups.
                        uOneData.colType = enmColType.int
                    Case 3
                        uOneData.labelTag = "TAX_PROC_FL"
                        uOneData.labelText = "税処理区分"
                        uOneData.colType = enmColType.int
                    Case 4
                        uOneData.labelTag = "ZEIRIT"
                        uOneData.labelText = "消費税等率"
                        uOneData.colType = enmColType.int
                    Case Else
                        ' Only cases 0 to 4 exist. At 5 the loop ends, so the upper bound of 8 is
                        ' never reached and exactly five common items are added.
                        Exit For
                End Select
                If uOneData.labelText <> "" Then
                    g_labelList_Jyu.Add(uOneData)
                End If
            Next

            '*****************************************************
            ' 受注ヘッダー
            '受注ヘッダー(ID=1)→親IDなし
            For kMei As Integer = 0 To 8
                uOneData = New MDL_C22_001.KoumokuDef
                uOneData.Initialize()
                ' Type 0 items are the slip header input items. Those flagged isHdCol contribute
                ' to the import key that groups file rows into one slip.
                uOneData.isKoumokuType = 0
                Select Case kMei
                    Case 0
                        '採番方法が「採番確定時」の時は表示しない
                        If g_Saiban.SaibanHou_Jyu = FKDef.genmSaibanHou.Nyuryoku Then
                            ' The order number item exists only under manual numbering. Otherwise
                            ' its label stays empty and the check below leaves it out of the list,
                            ' so the file then carries no order number column.
                            uOneData.labelTag = "JYU_NO"
                            uOneData.labelText = "受注No"
                            ' With isHdCol set, the order number is part of the import key, so
                            ' rows with different numbers never merge into one slip.
                            uOneData.isHdCol = True              '2016/05/10
                        End If
                    Case 1
                        uOneData.labelTag = "DEN_YMD"
                        uOneData.labelText = "受注日"
                        uOneData.colType = enmColType.str
                        uOneData.isHdCol = True              '2016/05/10
                    Case 2
                        uOneData.labelTag = "TOKSK_CD"
                        uOneData.labelText = "得意先コード"
                        uOneData.colType = enmColType.str
                        uOneData.isHdCol = True              '2016/05/10
                    Case 3
                        uOneData.labelTag = "START_YMD"
                        uOneData.labelText = "開始日"
                        uOneData.colType = enmColType.str
                        uOneData.isHdCol = True              '2016/05/10
                    Case 4
                        uOneData.labelTag = "HAIT_YMD"
                        uOneData.labelText = "配達日"
                        uOneData.colType = enmColType.str
                        uOneData.isHdCol = True              '2016/05/10
                    Case 5
                        ' Product, warehouse, quantity and unit price are detail values. They have
                        ' no isHdCol, so they never split rows into different slips.
                        uOneData.labelTag = "HIN_CD"
                        uOneData.labelText = "商品コード"
                        uOneData.colType = enmColType.str
                    Case 6
                        uOneData.labelTag = "SOUKO_CD"
                        uOneData.labelText = "倉庫コード"
                        uOneData.colType = enmColType.str
                    Case 7      '2016/05/12
                        uOneData.labelTag = "SUR"
                        uOneData.labelText = "受注数量"
                        uOneData.colType = enmColType.dec
                    Case 8      '2016/05/12
                        uOneData.labelTag = "TANKA"
                        uOneData.labelText = "受注単価"
                        uOneData.colType = enmColType.dec
                    Case Else
                        Exit For
                End Select
                ' Under automatic numbering the order number entry has empty text and is skipped
                ' here.
                If uOneData.labelText <> "" Then
                    g_labelList_Jyu.Add(uOneData)
                End If
            Next

            '*****************************************************
            ' 受注ヘッダー（付随項目）

            'ラベル表示項目
            For kMei As Integer = 0 To 42
                uOneData = New MDL_C22_001.KoumokuDef
                uOneData.Initialize()
                ' Type 1 items are header values shown as labels. All of them carry isHdCol, so a
                ' difference in any of them between two rows starts a new slip.
                uOneData.isKoumokuType = 1
                ' Position is column by column with seven rows each: item 9 gives
                ' Point(Floor(9/7), 9 Mod 7) = (1, 2). Numbers without a Case, such as 13, 19 and
                ' 20, leave their grid cell empty because the position follows the loop counter,
                ' not the count of added items.
                uOneData.labelPoint = New System.Drawing.Point(Math.Floor(kMei / 7), kMei Mod 7)
                uOneData.labelVisible = True
                uOneData.isHdCol = True                   '2016/05/10
                Select Case kMei
                    Case 0      '2019/12/10
                        uOneData.labelTag = "TOKSK_NM1"
                        uOneData.labelText = "得意先名１"
                        uOneData.colType = enmColType.str
                    Case 1      '2017/05/15
                        uOneData.labelTag = "TOKSK_NM2"
                        uOneData.labelText = "得意先名２"
                        uOneData.colType = enmColType.str
                    Case 2
                        uOneData.labelTag = "TAN_CD"
                        uOneData.labelText = "担当者コード"
                        uOneData.colType = enmColType.str
                    Case 3
                        uOneData.labelTag = "SIYO_NITTEI"
                        uOneData.labelText = "使用日程"
                        uOneData.colType = enmColType.str
                    Case 4
                        uOneData.labelTag = "KIKAN_END_YMD"
                        uOneData.labelText = "終了日"
                        uOneData.colType = enmColType.str
                    Case 5      '2019/02/13
                        uOneData.labelTag = "HAIT_TIME"
                        uOneData.labelText = "納品時刻"
                        uOneData.colType = enmColType.str
                    Case 6      '2019/02/13
                        uOneData.labelTag = "HAIT_KBN"
                        uOneData.labelText = "配達区分"
                        uOneData.colType = enmColType.str
                    Case 7      '2019/02/13
                        uOneData.labelTag = "HAIT_JOKEN"
                        uOneData.labelText = "配達条件"
                        uOneData.colType = enmColType.str
                    Case 8      '2019/02/13
                        uOneData.labelTag = "END_YMD"
                        uOneData.labelText = "返却日"
                        uOneData.colType = enmColType.str
                    Case 9      '2019/02/13
                        uOneData.labelTag = "HENK_TIME"
                        uOneData.labelText = "返却時刻"
                        uOneData.colType = enmColType.str
                    Case 10      '2019/02/13
                        uOneData.labelTag = "HENK_KBN"
                        uOneData.labelText = "返却区分"
                        uOneData.colType = enmColType.str
                    Case 11      '2019/02/13
                        uOneData.labelTag = "HENK_JOKEN"
                        uOneData.labelText = "返却条件"
                        uOneData.colType = enmColType.str
                    Case 12      '2016/05/13
                        uOneData.labelTag = "KIKAN"
                        uOneData.labelText = "期間"
                        uOneData.colType = enmColType.str
                    Case 14
                        uOneData.labelTag = "TIKU_CD"
                        uOneData.labelText = "地区コード"
                        uOneData.colType = enmColType.str
                    Case 15      '2017/06/01
                        uOneData.labelTag = "TOKSK_TNO"
                        uOneData.labelText = "先方注文No"
                        uOneData.colType = enmColType.str
                    Case 16      '2017/06/01
                        uOneData.labelTag = "GOTANTOU"
                        uOneData.labelText = "先方担当者"
                        uOneData.colType = enmColType.str
                    Case 17      '2017/06/01
                        uOneData.labelTag = "SIME_TYPE"
                        uOneData.labelText = "締切形式"
                        uOneData.colType = enmColType.int
                    Case 18      '2018/09/07
                        uOneData.labelTag = "KENMEI"
                        uOneData.labelText = "件名"
                        uOneData.colType = enmColType.str
                    Case 21
                        uOneData.labelTag = "NOUNYU_CD"
                        uOneData.labelText = "納入先コード"
                        uOneData.colType = enmColType.str
                    Case 22
                        uOneData.labelTag = "NOUNYU_NM1"
                        uOneData.labelText = "納入先名１"
                        uOneData.colType = enmColType.str
                    Case 23
                        uOneData.labelTag = "NOUNYU_NM2"
                        uOneData.labelText = "納入先名２"
                        uOneData.colType = enmColType.str
                    Case 24
                        uOneData.labelTag = "POST_NO"
                        uOneData.labelText = "納入先郵便番号"
                        uOneData.colType = enmColType.str
                    Case 25
                        uOneData.labelTag = "ADR1"
                        uOneData.labelText = "納入先住所１"
                        uOneData.colType = enmColType.str
                    Case 26
                        uOneData.labelTag = "ADR2"
                        uOneData.labelText = "納入先住所２"
                        uOneData.colType = enmColType.str
                    Case 27
                        uOneData.labelTag = "TELNO"
                        uOneData.labelText = "納入先電話番号"
                        uOneData.colType = enmColType.str
                    Case 28
                        uOneData.labelTag = "TEKI_CD"
                        uOneData.labelText = "摘要コード"
                        uOneData.colType = enmColType.str
                    Case 29
                        uOneData.labelTag = "TEKI_NM1"
                        uOneData.labelText = "摘要名１"
                        uOneData.colType = enmColType.str
                    Case 30
                        uOneData.labelTag = "TEKI_NM2"
                        uOneData.labelText = "摘要名２"
                        uOneData.colType = enmColType.str
                    Case 31
                        uOneData.labelTag = "MEMO"
                        uOneData.labelText = "メモ"
                        uOneData.colType = enmColType.str
                    Case 32
                        uOneData.labelTag = "TORIHIKI_HOU"
                        uOneData.labelText = "取引方法"
                        uOneData.colType = enmColType.str
                    Case 33
                        uOneData.labelTag = "SIHARAI_CD"
                        uOneData.labelText = "支払方法"
                        uOneData.colType = enmColType.str
                    Case 34
                        uOneData.labelTag = "MOKUTEKI_CD"        '2018/08/22
                        uOneData.labelText = "使用目的"
                        uOneData.colType = enmColType.str
                End Select
                ' Counters with no Case (13, 19, 20 and 35 to 42) fall through the Select with
                ' empty text and are dropped here.
                If uOneData.labelText <> "" Then
                    g_labelList_Jyu.Add(uOneData)
                End If
            Next

            '*****************************************************
            ' 受注ヘッダー　品名１から

            For kMei As Integer = 0 To 35
                uOneData = New MDL_C22_001.KoumokuDef
                uOneData.Initialize()
                ' Type 2 items are detail-line labels. They have no isHdCol, so they never affect
                ' the import key.
                uOneData.isKoumokuType = 2
                ' Six rows per column: item 14 lands at (Floor(14/6), 14 Mod 6) = (2, 2). The
                ' numbers 5, 10, 11 and 16 to 35 have no Case and leave gaps in the grid.
                uOneData.labelPoint = New System.Drawing.Point(Math.Floor(kMei / 6), kMei Mod 6)
                uOneData.labelVisible = True
                Select Case kMei
                    Case 0      '2019/12/10
                        uOneData.labelTag = "DENKU_CD"
                        uOneData.labelText = "伝区コード"
                        uOneData.colType = enmColType.str
                    Case 1      '2017/05/15
                        uOneData.labelTag = "HIN_NM1"
                        uOneData.labelText = "品名"
                        uOneData.colType = enmColType.str
                    Case 2
                        uOneData.labelTag = "KIKAKU"
                        ' The spec label comes from gstrKIKAKU_TITLE, so its column title follows
                        ' that setting; the length error message in ReadImportDataToNewRow_Jyu
                        ' uses the same title.
                        uOneData.labelText = gstrKIKAKU_TITLE
                        uOneData.colType = enmColType.str
                    Case 3
                        uOneData.labelTag = "HIN_SYU_CD"
                        uOneData.labelText = "商品種別ｺｰﾄﾞ"
                        uOneData.colType = enmColType.str
                    Case 4      '2017/05/15
                        uOneData.labelTag = "TANI_NM"
                        uOneData.labelText = "単位"
                        uOneData.colType = enmColType.str
                    Case 6      '2017/12/20
                        uOneData.labelTag = "KIN"
                        uOneData.labelText = "受注金額"
                        uOneData.colType = enmColType.dec
                    Case 7
                        uOneData.labelTag = "GENTANKA"
                        uOneData.labelText = "受注原単価"
                        uOneData.colType = enmColType.dec
                    Case 8
                        uOneData.labelTag = "GENKA"
                        uOneData.labelText = "受注原価"
                        uOneData.colType = enmColType.dec
                    Case 9      '2015/11/19
                        uOneData.labelTag = "KAZEI_CD"
                        uOneData.labelText = "課税区分コード"
                        uOneData.colType = enmColType.str
                    Case 12     '2016/08/01
                        uOneData.labelTag = "BIKOU"
                        uOneData.labelText = "備考"
                        uOneData.colType = enmColType.str
                    Case 13     '2016/08/01
                        uOneData.labelTag = "BIKOU2"
                        uOneData.labelText = "備考２"
                        uOneData.colType = enmColType.str
                    Case 14     '2016/12/19 ClassificationMark
                        uOneData.labelTag = "CHECK_MK"
                        uOneData.labelText = "チェックマーク"
                        uOneData.colType = enmColType.int
                    Case 15     '2018/01/18
                        uOneData.labelTag = "KOUSEI_SUR"
                        uOneData.labelText = "構成数"
                        uOneData.colType = enmColType.dec
                End Select
                If uOneData.labelText <> "" Then
                    g_labelList_Jyu.Add(uOneData)
                End If
            Next

            ' Reached only when all four groups were added without an exception.
            RtnCode = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the module type
            ' and method name; every method in this module reports exceptions this way.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With
        End Try

        MakeKoumokuList_Jyu = RtnCode

    End Function

    ''' <summary>
    ''' 一括取込 外部ファイルから取込データを作成する
    ''' </summary>
    ''' <param name="PI_OwnerForm">OwnerForm</param>
    ''' <param name="PI_FullPath">外部ファイルのフルパス</param>
    ''' <param name="PI_IsIncludeHeader">ヘッダー有り(True)/無し(False)</param>
    ''' <param name="PI_ErrLogFullPath">エラーログファイル(フルパス)</param>
    ''' <param name="PI_JikkouLogFullPath">実行ログファイル(フルパス)</param>
    ''' <param name="PI_CaractorCode">文字コード</param>
    ''' <param name="PI_Separator">区切り文字（現在はタブ固定。将来性？）</param>
    ''' <param name="PO_SyoriCnt">処理件数</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <Histroy>Created 2014/09/16</Histroy>
    ''' <Histroy>2017/05/22 インポートファイルを選択したまま止まる件を対応（SJISで読み込みを行っていた為）</Histroy>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DataImport_Jyu(ByVal PI_OwnerForm As System.Windows.Forms.Form _
                                  , ByVal PI_FullPath As String _
                                  , ByVal PI_IsIncludeHeader As Boolean _
                                  , ByVal PI_ErrLogFullPath As String _
                                  , ByVal PI_ErrImportFullPath As String _
                                  , ByVal PI_JikkouLogFullPath As String _
                                  , ByVal PI_CaractorCode As MDL_C22_Main.enmCharactorCode _
                                  , ByVal PI_Separator As Char _
                                  , ByRef PO_SyoriCnt As MDL_C22_Main.gtypSyoriCnt _
                                  , ByRef PO_ErrMsg As String _
                                  , ByRef PO_SaiWrnMsg As String _
                                  ) As Integer

        ' Result codes are 0 for success and 10 for a commit with warnings. -50 means data errors
        ' were logged and 100 means cancelled. -100 or -150 are passed up from registration, and
        ' -255 covers everything else, including an exception.
        Dim RtnCode As Integer = -255                                    '関数戻り値

        Dim ret As Integer
        ' True from a successful BeginTrans until Commit. The Finally block rolls back whenever it
        ' is still set, so every exit after the start, including an exception, undoes the slips
        ' already inserted.
        Dim bIsTrans As Boolean = False                  'TRUE:トランザクション中

        ' Progress and cancel form shared by all three stages. Stage index 0, 1 and 2 in
        ' ShowProgress matches the three captions passed to its constructor: reading, building and
        ' registering.
        Dim ofrmC22_001 As FRM_COM09_001 = Nothing

        Dim swImpJi As System.IO.StreamWriter = Nothing        '実行ログ書き込みストリーム

        Dim frmType As FK02.FK02Siyokbn = FK02.FK02Siyokbn.SiyoAll

        Try

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            ' Output counters are reset first so that a failed run returns zeros.
            PO_SyoriCnt.Initialize()

            ' m_SyoriCnt collects ReadCnt in MakeJyuLst and WriteCnt in InsertJyuDataFromList. It
            ' is copied to the caller only after the commit.
            m_SyoriCnt.Initialize()

            '2019/08/20
            If m_ds_ImpJyu IsNot Nothing Then
                ' A previous run leaves its JyuImp table here. Disposing and replacing the set
                ' lets ReadImportDataToList add a table of the same name again.
                m_ds_ImpJyu.Dispose()
                m_ds_ImpJyu = Nothing
            End If

            m_ds_ImpJyu = New DataSet

            ' Every module-level list is emptied so that slips and messages from an earlier import
            ' cannot mix into this one.
            m_JyuHdLst.Clear()
            m_ImpErrLst.Clear()
            m_ImpWrnLst.Clear()
            m_ImpDataErrLst_Den.Clear()

            g_Errmsg.Clear()

            m_KikanTnk.Clear()

            '税抜商品種別取得
            g_sHinSyuCd_Zei = ""
            ' Looks up the product registered under the tax code and stores its kind code in
            ' g_sHinSyuCd_Zei for the tax lines UpdateJyuStruct appends. A positive result leaves
            ' that code empty and carries on; a negative one aborts with -255.
            ret = FK02.FK02_Search_Hin(FK01.gunyZEI_CD, False, frmType, "", "", "", 0, -1, 0, 0)
            If ret = 0 Then
                g_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD
            ElseIf ret < 0 Then
                Exit Try
            End If

            '伝票区分（受注）
            ret = FK07.FK07_SetDenkuLst("4", g_DenkuAll, Nothing, PO_ErrMsg, 1, "", False)
            ' FK07_SetDenkuLst loaded the slip kinds of category "4" into g_DenkuAll, which
            ' DENKU_CD values are checked against while reading. Result 15 is reported as missing
            ' master data, and any nonzero result aborts.
            If ret <> 0 Then
                If ret = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & "（受注伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If

            ' Every column in Koumoku_Jyu is marked selected, and IsKoumokuSelected later answers
            ' from this selection. SetImportDataDefault fills an item from master data only when
            ' it is not selected. The body builders take KIN, GENTANKA and GENKA from the file
            ' only when they are selected.
            Call ClearKoumokuSelected()
            For Ctr As Integer = 0 To m_Koumoku.Koumoku_Jyu.Count - 1

                '欄項目をすべて選択にする
                Call SetKoumokuSelected(m_Koumoku.Koumoku_Jyu(Ctr).ID)

            Next

            '*********************************************************************************
            ' フォーム生成・表示
            '*********************************************************************************
            '' エラー・警告閲覧用フォームを生成
            ofrmC22_001 = New FRM_COM09_001(PI_OwnerForm, True, {"インポートファイルの読み込み", "登録する伝票データの内容を作成", m_SyoriNm(m_taisyo) & "データの登録"})

            '' ロード処理
            '' インポートデータの読み込み
            Dim aryImportData() As String = Nothing
            ReDim aryImportData(0)
            ' Code page 65001 is UTF-8 and 932 is Shift_JIS; any setting other than UTF-8 is read
            ' as Shift_JIS. ReadAllLines returns one array element per text line.
            If PI_CaractorCode = enmCharactorCode.utf8 Then
                aryImportData = IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(65001)) '2017/05/22
            Else
                aryImportData = IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(932))   '2017/05/22
            End If

            'データのチェック・データセットに読み込み
            ret = ReadImportDataToList(ofrmC22_001, aryImportData, PI_Separator, PI_FullPath, PI_IsIncludeHeader, PO_ErrMsg)
            ' ReadImportDataToList returns 0 when the table was built, 100 on cancel and -255
            ' otherwise. Rows with errors do not change the 0; they only fill m_ImpErrLst.
            Select Case ret

                Case 0

                    '有効なデータがなくなった
                    If m_ds_ImpJyu.Tables("JyuImp").Rows.Count = 0 Then
                        ' The table also holds rows with errors, so zero rows means the file had
                        ' no non-blank data line. The error log is written only if errors exist,
                        ' and the no-data message is returned in both cases.
                        If m_ImpErrLst.Count > 0 Then
                            ' -50 tells the caller that an error log was attempted and that
                            ' g_Errmsg has a message to show.
                            RtnCode = -50

                            m_OneErrMsg.Initialize()

                            ' The message names the log path only when MakeErrLogFile returned 0.
                            If MDL_C22_001.MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If

                            ' g_Errmsg collects messages for the caller to show after the run
                            ' ends.
                            g_Errmsg.Add(m_OneErrMsg)
                        End If

                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"

                        Exit Try

                    ElseIf m_joken.TorikomiErrType = enmTorikomiErrType.AllErr AndAlso m_ImpErrLst.Count > 0 Then
                        ' In the all-or-nothing mode a single row error stops the run before any
                        ' slip is built, even when other rows are valid.
                        RtnCode = -50

                        m_OneErrMsg.Initialize()

                        If MDL_C22_001.MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If

                        g_Errmsg.Add(m_OneErrMsg)

                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"

                        Exit Try
                    End If

                Case 100
                    ' The user pressed cancel while lines were being read.
                    RtnCode = 100
                    Exit Try

                Case Else
                    ' Reading failed with -255. Errors found before the failure are still written
                    ' to the log.
                    If m_ImpErrLst.Count > 0 Then
                        RtnCode = -50

                        m_OneErrMsg.Initialize()

                        If MDL_C22_001.MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If

                        g_Errmsg.Add(m_OneErrMsg)
                    End If

                    Exit Try
            End Select

            ' Groups rows into slips. Slips with errors are left out and their lines collected in
            ' m_ImpDataErrLst. A result of 0 with entries in m_ImpErrLst means some slips were
            ' left out.
            ret = MakeJyuLst(ofrmC22_001, aryImportData, PI_IsIncludeHeader, PO_ErrMsg)
            Select Case ret
                Case 0
                    If m_ImpErrLst.Count > 0 Then
                        RtnCode = -50

                        m_OneErrMsg.Initialize()

                        If MDL_C22_001.MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If

                        ' All-or-nothing mode: nothing is registered once any error exists.
                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                            '取込処理中断
                            m_OneErrMsg.strErrMsg = m_OneErrMsg.strErrMsg & vbCrLf & "取込処理を中断します。"

                            g_Errmsg.Add(m_OneErrMsg)

                            Exit Try
                        Else
                            g_Errmsg.Add(m_OneErrMsg)

                            'テキストファイル作成
                            m_OneErrMsg.Initialize()

                            ' In the partial mode the left-out lines are saved as a separate file
                            ' for correction, while the remaining slips go on to registration.
                            If MDL_C22_001.MakeErrImportFile(m_ImpDataErrLst, PI_ErrImportFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを" & PI_ErrImportFullPath & " に作成しました。"
                            End If

                            g_Errmsg.Add(m_OneErrMsg)

                            '2016/09/29 一括取込が残っていないとき
                            If m_JyuHdLst.Count = 0 Then
                                ' If every slip was left out there is nothing to insert, so the
                                ' run stops before a transaction is opened.
                                PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                                Exit Try
                            End If
                        End If
                    Else
                        ' No errors: leaves the Select and continues to registration.
                        Exit Select
                    End If

                Case 100
                    RtnCode = 100
                    Exit Try

                Case Else
                    Exit Try
            End Select

            'トランザクション開始
            ret = FK01.gcnnMain.BeginTrans
            ' Any result but Ok aborts before bIsTrans is set, so the Finally block does not roll
            ' back.
            If ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Set only after a successful start, so the Finally block never rolls back a
            ' transaction that was not begun.
            bIsTrans = True

            ' Inserts every slip in m_JyuHdLst. A cancel here returns 100 and the rollback
            ' discards the slips already written, so registration is all-or-nothing.
            ret = InsertJyuDataFromList(ofrmC22_001, PO_ErrMsg, PO_SaiWrnMsg)
            Select Case ret

                Case 0
                    '処理成功
                    Exit Select

                ' -150 and -100 come from InsertOneDenpyo and are passed to the caller unchanged.
                Case -150, -100
                    'テーブル状況不正　スキーマ不一致
                    RtnCode = ret
                    Exit Try

                Case 100
                    'ユーザー中止
                    RtnCode = ret

                    Exit Try

                Case Else
                    'その他エラー
                    Exit Try

            End Select

            '正常終了（完了）
            FK01.gcnnMain.Commit()
            ' Cleared right after Commit so that the Finally block does not roll back data already
            ' committed.
            bIsTrans = False

            ' Counts are handed out only for a committed run.
            PO_SyoriCnt = m_SyoriCnt

            ' Warnings do not block the commit. They only change the result to 10 and reuse the
            ' error log path.
            If m_ImpWrnLst.Count > 0 Then
                RtnCode = 10

                If MDL_C22_001.MakeErrLogFile(m_ImpWrnLst, PI_ErrLogFullPath) <> 0 Then
                    PO_ErrMsg = "取込データに警告がありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                Else
                    PO_ErrMsg = "取込データに警告がありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                End If
            Else
                RtnCode = 0
            End If

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With
        Finally

            ' Every exit between BeginTrans and Commit, including an exception, ends here and
            ' undoes the partial inserts.
            If bIsTrans Then
                FK01.gcnnMain.RollBack()
                bIsTrans = False
            End If

            Try
                ' Closing has its own Try so that a failure while closing cannot replace the
                ' result or the message already set.
                If ofrmC22_001 IsNot Nothing Then
                    ofrmC22_001.Close()
                    ofrmC22_001 = Nothing
                End If
            Catch ex As Exception

            End Try

            Try
                If swImpJi IsNot Nothing Then
                    swImpJi.Close()
                    swImpJi = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

        DataImport_Jyu = RtnCode

    End Function

End Module

Partial Module MDL_C22_003_Jyu

    '-------------------------------------------------------------------------------
    '　機能：テキスト・EXCELファイル用取込処理
    '　引数：PI_frmSyori           - IN - 進捗状況表示フォーム
    '　　　：PO_sLineArray()       -  OUT-取込データ(CSV)行別配列
    '　　　：PI_Separator          - IN - 区切り文字
    '　　　：PI_FullPath           - IN - 取込ファイルフルパス
    '　　　：PI_IsIncludeHeader    - IN - 見出し行含む場合True、含まない場合False
    '　　　：PO_ErrMsg             -  OUT-エラーメッセージ
    '　戻値：0  - 正常
    '  　　　100- キャンセルボタン押下
    '  　　 -255- その他エラー
    '-------------------------------------------------------------------------------
    Private Function ReadImportDataToList(ByRef PI_frmSyori As FRM_COM09_001, _
                                          ByRef PO_sLineArray() As String, _
                                          ByVal PI_Separator As Char, _
                                          ByVal PI_FullPath As String, _
                                          ByVal PI_IsIncludeHeader As Boolean, _
                                          ByRef PO_ErrMsg As String _
                                          ) As Integer

        '返値用
        ReadImportDataToList = -255
        ' Index of the first data line: 1 skips the header line, 0 reads from the top. Nothing
        ' converts to 0 for an Integer.
        Dim LOOP_STARTCODE As Integer = Nothing         'LOOP開始コード
        Dim sBuf() As String                            '読み込んだCSV行データをCSV項目に分割 
        Dim IsError As Boolean = False                  '取込データの内容に異常が見つかった場合True
        ' Reused for every row with an error. Only its Imp_Key is set before it is added to
        ' m_ImpDataErrLst_Den.
        Dim ErrDen As MDL_C22_001.typImpErr_Den
        ErrDen = New MDL_C22_001.typImpErr_Den
        Dim Imp_Key_Pri As String = ""                  '前行の取込キー
        Dim koumoku As MDL_C22_001.KoumokuDef           '項目定義用変数
        koumoku = New MDL_C22_001.KoumokuDef
        Dim Imp_Key As String = ""                      '取込キーチェック用変数

        Try
            '初期化
            Call m_ImpDataErrLst.Clear()
            Call m_ImpDataErrLst_Den.Clear()
            PO_ErrMsg = ""
            'LOOP開始コード
            If PI_IsIncludeHeader = True Then
                LOOP_STARTCODE = 1
            Else
                LOOP_STARTCODE = 0
            End If
            '進捗率ゼロをセット
            Call PI_frmSyori.ShowProgress(0, 0, PO_sLineArray.Length)

            'データテーブル作成
            m_dtImp = New DataTable("JyuImp")
            ' SetData_DataTable builds the columns from g_labelList_Jyu, so MakeKoumokuList_Jyu
            ' must have run first. A failure returns -255 with its message.
            If MDL_C22_001.SetData_DataTable(MDL_C22_001.g_labelList_Jyu, m_dtImp, PO_ErrMsg) <> 0 Then Exit Function

            '取込データの入った行数チェック
            If PO_sLineArray.Length < LOOP_STARTCODE Then
                ' Only an empty file read with the header option fails here (length 0 is less than
                ' 1). A header-only file passes and yields an empty table, which DataImport_Jyu
                ' then reports as having no data.
                PO_ErrMsg = "テキストファイル内に取込可能なデータがありません。"
                Exit Function
            End If

            '取込データの1行内にある各項目に改行コード、及び"の存在チェック
            If MDL_C22_001.KaigyoChk(PO_sLineArray, PI_Separator, LOOP_STARTCODE, PO_ErrMsg) <> 0 Then
                ' KaigyoChk scans every data line from the start index. A single failing field
                ' aborts the whole import with -255 instead of flagging one row.
                PO_ErrMsg = _
                    "取込データの項目の一部で改行コードが使用されている、" & vbCrLf & _
                    "または「""」が前後どちらか一方にしかついていないため、インポートできません。" & vbCrLf & _
                    "エラー原因を取り除いて再度取込して下さい。"
                Exit Function
            End If

            '項目定義マスターと取込データの項目が一致しているかのチェック
            If MDL_C22_001.KoumokuChk(PO_sLineArray, PI_Separator, m_ImpErrLst, LOOP_STARTCODE, PO_ErrMsg) <> 0 Then Exit Function

            'LOOP（行）
            For i As Integer = LOOP_STARTCODE To PO_sLineArray.Length - 1
                ' Blank or whitespace-only lines get no row at all, but the progress count still
                ' advances for them.
                If PO_sLineArray(i).Trim <> "" Then
                    ' New row from the table schema. It is added after all checks even when they
                    ' found errors, so rows with errors stay visible to MakeJyuLst, which then
                    ' lists their lines.
                    Dim dr As DataRow = m_dtImp.NewRow          '取込データ用行変数

                    '取込データの項目見出し以外の行で空行以外の行の場合、取込データをリストに格納
                    IsError = False     '取込データの内容に異常が見つかった場合True
                    ' The key is rebuilt for each row from the header-level values that
                    ' ReadImportDataToNewRow_Jyu appends column by column.
                    Imp_Key = ""
                    sBuf = Nothing
                    ' Fields are split on the separator first; DeleteKakomi strips surrounding
                    ' quotes afterwards.
                    sBuf = Split(PO_sLineArray(i), PI_Separator)
                    '各項目が仮囲み記号（"）で囲まれていれば仮囲み記号を除去
                    If MDL_C22_001.DeleteKakomi(sBuf, m_ImpErrLst, i, PO_ErrMsg) <> 0 Then
                        ' A quoting error marks the row but its columns are still read, so every
                        ' problem on the line gets reported.
                        IsError = True              'エラーあり
                    End If

                    ' データテーブルの必須項目にデータを格納する
                    dr("RowIdxInTxtFile") = i + 1

                    'LOOP（項目）
                    For j As Integer = 0 To MDL_C22_001.m_Koumoku.Koumoku_Jyu.Count - 1

                        '変数の初期化
                        koumoku.Initialize()
                        ' Columns are matched by position: the j-th field of the line belongs to
                        ' the j-th entry of Koumoku_Jyu.
                        koumoku = MDL_C22_001.m_Koumoku.Koumoku_Jyu(j)

                        '各項目の取込データのチェック後、取込データを取込データリストに格納
                        If ReadImportDataToNewRow_Jyu(koumoku, dr, sBuf(j).Trim, m_ImpErrLst, i, IsError, Imp_Key, PO_ErrMsg) <> 0 Then Exit Function

                    Next

                    ' ノンコアデータのデフォルト値をセットする
                    If SetImportDataDefault(dr, m_ImpErrLst, i, IsError, PO_ErrMsg) <> 0 Then Exit Function

                    '取込データ全体に対するチェック
                    If ImportDataErrChk_Jyu(dr, m_ImpErrLst, i, IsError, PO_ErrMsg) <> 0 Then Exit Function

                    'プライマリキーを新しくセット
                    dr("ROW_NO") = i            '取込元の行数
                    ' MakeJyuLst sorts by IMP_KEY, then by ROW_NO (the 0-based array index, next
                    ' to the 1-based RowIdxInTxtFile). Rows with equal keys therefore join one
                    ' slip even when other rows lie between them, and they keep file order inside
                    ' it.
                    dr("IMP_KEY") = Imp_Key     '取込キー（同一取込キーの取込データが連続した場合１伝票と考える）

                    '前行の取込キーを更新
                    If Imp_Key_Pri <> dr("IMP_KEY").ToString Then
                        Imp_Key_Pri = dr("IMP_KEY").ToString
                    End If

                    ' 取込エラー伝票リストに追加
                    If IsError = True Then
                        ' Records the slip key so that MakeJyuLst leaves out every row sharing it,
                        ' not just this one.
                        ErrDen.Imp_Key = dr("IMP_KEY").ToString
                        m_ImpDataErrLst_Den.Add(ErrDen)
                    End If

                    ' データテーブルに行インサート
                    m_dtImp.Rows.Add(dr)
                End If

                '処理続行
                Call PI_frmSyori.ShowProgress(0, i + 1, PO_sLineArray.Length)
                ' DoEvents lets the form repaint and register a click on its cancel button between
                ' lines.
                Call Application.DoEvents()

                'キャンセルボタンが押された場合の処理
                If PI_frmSyori.CancelClicked = True Then
                    ' A cancel leaves m_dtImp out of the DataSet. DataImport_Jyu stops on 100
                    ' before it touches the table.
                    ReadImportDataToList = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            ' TABLE追加
            m_ds_ImpJyu.Tables.Add(m_dtImp)

            ' The result is 0 even when rows have errors; DataImport_Jyu judges them from
            ' m_ImpErrLst.
            ReadImportDataToList = 0

        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim MyStackFrame As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        MyStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        MyStackFrame.GetMethod.Name
        End Try
        Return ReadImportDataToList
    End Function

End Module

Partial Module MDL_C22_003_Jyu
    ''' <summary>
    ''' [処理名] ImportDataRowへデータを読み込む
    ''' [機能] 
    ''' [備考]
    ''' </summary>
    ''' <param name="PI_OneKmk">(INP)1項目定義情報</param>
    ''' <param name="PO_newRow">(OUT)新規行</param>
    ''' <param name="PI_sImpCol">(INP)インポートデータ列</param>
    ''' <param name="PO_ImpErrLst">(OUT)エラーリスト</param>
    ''' <param name="PI_Row">(INP)インポート行</param>
    ''' <param name="PO_blnErrFlg">(OUT)エラーが発生した場合True</param>
    ''' <param name="PO_strImpKey">(OUT)キー(HDのみ)</param>
    ''' <returns>0:OK,-1:NG,-255:ｼｽﾃﾑｴﾗｰ</returns>
    Private Function ReadImportDataToNewRow_Jyu(ByVal PI_OneKmk As KoumokuDef, ByRef PO_newRow As DataRow, _
                         ByVal PI_sImpCol As String, ByRef PO_ImpErrLst As List(Of typImpErr), _
                         ByVal PI_Row As Integer, ByRef PO_blnErrFlg As Boolean, ByRef PO_strImpKey As String, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 after storing the value, even when the value failed a check; such errors only
        ' add to PO_ImpErrLst and set PO_blnErrFlg. -255 means a lookup or decimal check failed
        ' internally, and ReadImportDataToList then stops reading.
        Dim RtnCode As Integer = -255
        Dim iRet As Integer = 0

        Dim iRet1 As Integer = 0
        ' Receives a code's position in its master cache. Each lookup case writes it to the row's
        ' LstIdx column and resets it, so -1 in such a column means no master record was found.
        Dim idx As Integer = -1

        Try

            ' Dispatches on the item ID; an ID with no Case stores nothing in the row.
            Select Case PI_OneKmk.ID

                Case Is = "JYU_NO"
                    PO_newRow("JYU_NO") = PI_sImpCol.Trim   '受注No

                    ' Under automatic numbering the value is stored but not checked, and
                    ' SetJyuStructForAdd does not use it.
                    If g_Saiban.SaibanHou_Jyu = FKDef.genmSaibanHou.Nyuryoku Then
                        '採番方法が「入力」の時

                        '正規化チェック
                        If PO_newRow("JYU_NO").ToString = "" Then
                            '未入力
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注Noが指定されていません。")
                            ' Messages use PI_Row + 1, the 1-based file line, which matches
                            ' RowIdxInTxtFile.
                            PO_blnErrFlg = True

                        Else
                            '正規化チェック
                            iRet = CheckJyuHtuNo(PO_newRow("JYU_NO"), PO_ImpErrLst, PI_Row, "受注No", PO_ErrMsg)
                            If iRet <> 0 Then
                                PO_blnErrFlg = True
                            End If

                        End If

                    Else
                        '採番方法が「自動採番」の時
                        '領域使用不可
                    End If

                Case Is = "DEN_YMD"
                    PO_newRow("DEN_YMD") = PI_sImpCol.Trim      '受注日

                    '必須入力チェック
                    If PO_newRow("DEN_YMD").ToString = "" Then
                        '未入力
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注日が指定されていません。")
                        PO_blnErrFlg = True

                    Else
                        '正規化チェック
                        iRet = Com06_CheckYmd(PO_newRow("DEN_YMD").ToString)
                        If iRet <> 0 Then
                            '正規化チェックNG
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注日が不正です。")
                            PO_blnErrFlg = True

                        Else
                            ' An empty bound switches off that side of the range check.
                            If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" Then

                                ' Bounds and the order date are compared as strings, which orders
                                ' correctly for same-width year-month-day digit text such as the
                                ' yyyyMMdd form used elsewhere in this module. A date equal to a
                                ' bound is accepted.
                                If gunyINP_MIN_YMD_JYUHTU > PO_newRow("DEN_YMD").ToString Then

                                    '受発注入力可能年月日自より前の場合
                                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注日が受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、取込処理できません。")
                                    PO_blnErrFlg = True

                                End If

                            End If

                            If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" Then

                                If PO_newRow("DEN_YMD").ToString > gunyINP_MAX_YMD_JYUHTU Then

                                    '受発注入力可能年月日至より後の場合
                                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注日が受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、取込処理できません。")
                                    PO_blnErrFlg = True

                                End If

                            End If

                        End If
                    End If

                Case Is = "SIYO_NITTEI"
                    PO_newRow("SIYO_NITTEI") = PI_sImpCol.Trim      '使用日程

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("SIYO_NITTEI"), 40, "L", False) <> CStr(PO_newRow("SIYO_NITTEI")) Then
                        ' Com06_StrCut cuts the value to 40 and the result is compared with the
                        ' original; any difference means the value was longer than the limit,
                        ' which the message counts in bytes. Every length check below works the
                        ' same way.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "使用日程が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True

                    End If

                Case Is = "START_YMD"
                    PO_newRow("START_YMD") = PI_sImpCol.Trim      '開始日

                    '入力チェック
                    If PO_newRow("START_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                        PO_blnErrFlg = True
                    End If

                    ' The format is checked only when a value exists; an empty value was already
                    ' reported above.
                    If PO_newRow("START_YMD").ToString <> "" Then
                        iRet = Com06_CheckYmd(PO_newRow("START_YMD").ToString)
                        If iRet <> 0 Then
                            '正規化チェックNG
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が不正です。")
                            PO_blnErrFlg = True

                        End If
                    End If

                Case Is = "KIKAN_END_YMD"
                    PO_newRow("KIKAN_END_YMD") = PI_sImpCol.Trim      '期間終了日

                    ' The end date is optional. A given value must be a valid date, and
                    ' ImportDataErrChk_Jyu later requires it to be on or after START_YMD.
                    If PO_newRow("KIKAN_END_YMD").ToString <> "" Then
                        iRet = Com06_CheckYmd(PO_newRow("KIKAN_END_YMD").ToString)
                        If iRet <> 0 Then
                            '正規化チェックNG
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "終了日が不正です。")
                            PO_blnErrFlg = True

                        End If
                    End If

                Case Is = "HAIT_YMD"
                    PO_newRow("HAIT_YMD") = PI_sImpCol.Trim      '配達日

                    '入力チェック
                    If PO_newRow("HAIT_YMD").ToString = "" Then
                        ' A missing delivery date is also reported by ImportDataErrChk_Jyu, so the
                        ' line can get two messages for it.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が指定されていません。")
                        PO_blnErrFlg = True
                    End If

                    If PO_newRow("HAIT_YMD").ToString <> "" Then
                        iRet = Com06_CheckYmd(PO_newRow("HAIT_YMD").ToString)
                        If iRet <> 0 Then
                            '正規化チェックNG
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                            PO_blnErrFlg = True

                        End If
                    End If

                Case Is = "HAIT_TIME"
                    PO_newRow("HAIT_TIME") = PI_sImpCol.Trim      '配達時刻

                    '正規化チェック
                    If PO_newRow("HAIT_TIME").ToString <> "" Then
                        ' CheckTime records its own message. The text is stored as given, and
                        ' SetJyuStructForAdd later reads its first four characters as hours and
                        ' minutes.
                        iRet = CheckTime(PO_newRow("HAIT_TIME"), PO_ImpErrLst, PI_Row, "配達時刻", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "HAIT_KBN"
                    PO_newRow("HAIT_KBN") = PI_sImpCol.Trim      '配達区分

                    '正規化チェック
                    If CStr(PO_newRow("HAIT_KBN")) <> "" Then
                        ' Checks run in sequence, code format, length up to 4, then existence, and
                        ' every failure is reported, not just the first.
                        iRet = CheckCode(PO_newRow("HAIT_KBN"), PO_ImpErrLst, PI_Row, "配達区分", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("HAIT_KBN"), 4, "L", False) <> CStr(PO_newRow("HAIT_KBN")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達区分が" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒品目リストに追加(配送-配達区分)
                        iRet1 = AddToHaihenKbnLst(PO_newRow("HAIT_KBN"), FKDef.genmHaihenFl.UriHaitatu, g_HaitKbnLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' 0 means found and idx holds the cache position. 15 means unknown, so the
                        ' code is cleared from the row and the row flagged. Any other result
                        ' aborts with -255.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("HAIT_KBN") = ""
                                PO_blnErrFlg = True

                            Case Else
                                ' The GoTo skips the import key append and leaves RtnCode at -255.
                                GoTo Exit_Function

                        End Select

                    End If

                    '配送-配達区分-品目リストのインデックスを設定
                    PO_newRow("HaitLstIdx") = idx
                    ' When the field was blank no lookup ran, so the index column received -1.
                    idx = -1

                Case Is = "HAIT_JOKEN"
                    PO_newRow("HAIT_JOKEN") = PI_sImpCol.Trim      '配達条件

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("HAIT_JOKEN"), 40, "L", False) <> CStr(PO_newRow("HAIT_JOKEN")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達条件が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "END_YMD"
                    PO_newRow("END_YMD") = PI_sImpCol.Trim      '配達完了日

                    If PO_newRow("END_YMD").ToString <> "" Then
                        iRet = Com06_CheckYmd(PO_newRow("END_YMD").ToString)
                        If iRet <> 0 Then
                            '正規化チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                            PO_blnErrFlg = True

                        End If
                    End If

                Case Is = "HENK_TIME"
                    PO_newRow("HENK_TIME") = PI_sImpCol.Trim   '返却時刻

                    '正規化チェック
                    If PO_newRow("HENK_TIME").ToString <> "" Then
                        iRet = CheckTime(PO_newRow("HENK_TIME"), PO_ImpErrLst, PI_Row, "返却時刻", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "HENK_KBN"
                    PO_newRow("HENK_KBN") = PI_sImpCol.Trim   '返却区分

                    '正規化チェック
                    If CStr(PO_newRow("HENK_KBN")) <> "" Then
                        iRet = CheckCode(PO_newRow("HENK_KBN"), PO_ImpErrLst, PI_Row, "配達区分", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("HENK_KBN"), 4, "L", False) <> CStr(PO_newRow("HENK_KBN")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却区分が" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒品目リストに追加(配送-配達区分)
                        iRet1 = AddToHaihenKbnLst(PO_newRow("HENK_KBN"), FKDef.genmHaihenFl.UriHenkyaku, g_HenkKbnLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' Return kinds are looked up with the return flag into g_HenkKbnLst,
                        ' separately from delivery kinds.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("HENK_KBN") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '配送-配達区分-品目リストのインデックスを設定
                    PO_newRow("HenkLstIdx") = idx
                    idx = -1

                Case Is = "HENK_JOKEN"
                    PO_newRow("HENK_JOKEN") = PI_sImpCol.Trim      '返却条件

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("HENK_JOKEN"), 40, "L", False) <> CStr(PO_newRow("HENK_JOKEN")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却条件が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "KIKAN"
                    PO_newRow("KIKAN") = PI_sImpCol.Trim   '期間

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("KIKAN"), 8, "L", False) <> CStr(PO_newRow("KIKAN")) Then
                        ' This is the header's period text. Body lines of lump-sum rental products
                        ' get their own period name in SetJyuBdStructForAdd.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "期間が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TIKU_CD"
                    PO_newRow("TIKU_CD") = PI_sImpCol.Trim   '地区コード

                    '正規化チェック
                    If CStr(PO_newRow("TIKU_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("TIKU_CD"), PO_ImpErrLst, PI_Row, "地区", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("TIKU_CD"), 4, "L", False) <> CStr(PO_newRow("TIKU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "地区コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒地区リストに追加
                        iRet1 = AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("TIKU_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '地区-地区リストのインデックスを設定
                    PO_newRow("TikuLstIdx") = idx
                    idx = -1

                Case Is = "TOKSK_CD"
                    PO_newRow("TOKSK_CD") = PI_sImpCol.Trim      '得意先コード

                    '必須入力チェック
                    If CStr(PO_newRow("TOKSK_CD")) = "" Then
                        '未入力
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが指定されていません。")
                        PO_blnErrFlg = True

                    Else
                        '正規化チェック
                        iRet = CheckCode(PO_newRow("TOKSK_CD"), PO_ImpErrLst, PI_Row, "得意先", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("TOKSK_CD"), 14, "L", False) <> CStr(PO_newRow("TOKSK_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '得意先取得
                        '存在チェック⇒得意先リストに追加
                        iRet1 = AddToTokskLst(PO_newRow("TOKSK_CD"), g_TokskLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' The customer's cache position drives most defaults in
                        ' SetImportDataDefault. An unknown code leaves -1, and those defaults are
                        ' then skipped.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("TOKSK_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '得意先-得意先リストのインデックスを設定
                    PO_newRow("TokskLstIdx") = idx
                    idx = -1

                    ' Checked after the index is stored: a customer that exists but is not set to
                    ' in use is an error, although its code and index stay in the row.
                    If CInt(PO_newRow("TokskLstIdx")) >= 0 AndAlso g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        '得意先マスタを取得できた場合で使用区分が「使用する」ではない場合
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If


                Case Is = "TOKSK_NM1"
                    PO_newRow("TOKSK_NM1") = PI_sImpCol.Trim      '得意先名１

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TOKSK_NM1"), 100, "L", False) <> CStr(PO_newRow("TOKSK_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TOKSK_NM2"
                    PO_newRow("TOKSK_NM2") = PI_sImpCol.Trim      '得意先名２

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TOKSK_NM2"), 100, "L", False) <> CStr(PO_newRow("TOKSK_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "GOTANTOU"
                    PO_newRow("GOTANTOU") = PI_sImpCol.Trim      '御担当

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("GOTANTOU"), 20, "L", False) <> CStr(PO_newRow("GOTANTOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方担当者が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TOKSK_TNO"
                    PO_newRow("TOKSK_TNO") = PI_sImpCol.Trim      '得意先注文No.

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TOKSK_TNO"), 20, "L", False) <> CStr(PO_newRow("TOKSK_TNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方注文Noが" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "SIME_TYPE"
                    PO_newRow("SIME_TYPE") = PI_sImpCol.Trim      '締切形式

                    '正規化チェック
                    If CStr(PO_newRow("SIME_TYPE")) = "1" Or CStr(PO_newRow("SIME_TYPE")) = "2" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "締切形式に" & 0 & "," & 2 & "以外が設定されています。")
                        PO_blnErrFlg = True
                    End If

                    'マスタチェックは不要

                Case Is = "TAN_CD"
                    PO_newRow("TAN_CD") = PI_sImpCol.Trim   '営業担当コード

                    '必須入力チェック
                    If CStr(PO_newRow("TAN_CD")) = "" Then
                        '未入力
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが指定されていません。")
                        PO_blnErrFlg = True

                    Else
                        '正規化チェック
                        iRet = CheckCode(PO_newRow("TAN_CD"), PO_ImpErrLst, PI_Row, "営業担当", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("TAN_CD"), 4, "L", False) <> CStr(PO_newRow("TAN_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒営業担当リストに追加
                        iRet1 = AddToTanLst(PO_newRow("TAN_CD"), g_TanLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("TAN_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '営業担当-営業担当リストのインデックスを設定
                    PO_newRow("TanLstIdx") = idx
                    ' TanLstIdx later supplies department and office codes in
                    ' SetImportDataDefault.
                    idx = -1

                Case Is = "KENMEI"
                    PO_newRow("KENMEI") = PI_sImpCol.Trim      '件名

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("KENMEI"), 40, "L", False) <> CStr(PO_newRow("KENMEI")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "件名が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "NOUNYU_CD"
                    PO_newRow("NOUNYU_CD") = PI_sImpCol.Trim      '納入先コード

                    '正規化チェック
                    If CStr(PO_newRow("NOUNYU_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("NOUNYU_CD"), PO_ImpErrLst, PI_Row, "納入先", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("NOUNYU_CD"), 14, "L", False) <> CStr(PO_newRow("NOUNYU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒納入先リストに追加
                        iRet1 = AddToNounyuLst(PO_newRow("NOUNYU_CD"), g_NounyuLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("NOUNYU_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '得意先-納入先-納入先リストのインデックスを設定
                    PO_newRow("NounyuLstIdx") = idx
                    ' NounyuLstIdx supplies the delivery name, postal code, address and phone
                    ' defaults.
                    idx = -1

                Case Is = "NOUNYU_NM1"
                    PO_newRow("NOUNYU_NM1") = PI_sImpCol.Trim      '納入先名１

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("NOUNYU_NM1"), 100, "L", False) <> CStr(PO_newRow("NOUNYU_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "NOUNYU_NM2"
                    PO_newRow("NOUNYU_NM2") = PI_sImpCol.Trim      '納入先名２

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("NOUNYU_NM2"), 100, "L", False) <> CStr(PO_newRow("NOUNYU_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "POST_NO"
                    PO_newRow("POST_NO") = PI_sImpCol.Trim      '郵便番号

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("POST_NO"), 8, "L", False) <> CStr(PO_newRow("POST_NO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "郵便番号が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "ADR1"
                    PO_newRow("ADR1") = PI_sImpCol.Trim      '納入先住所１

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("ADR1"), 100, "L", False) <> CStr(PO_newRow("ADR1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "ADR2"
                    PO_newRow("ADR2") = PI_sImpCol.Trim      '納入先住所２

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("ADR2"), 100, "L", False) <> CStr(PO_newRow("ADR2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TELNO"
                    PO_newRow("TELNO") = PI_sImpCol.Trim      '電話番号

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TELNO"), 15, "L", False) <> CStr(PO_newRow("TELNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "電話番号が" & 15 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TEKI_CD"
                    PO_newRow("TEKI_CD") = PI_sImpCol.Trim   '摘要コード

                    '正規化チェック
                    If CStr(PO_newRow("TEKI_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("TEKI_CD"), PO_ImpErrLst, PI_Row, "摘要", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("TEKI_CD"), 7, "L", False) <> CStr(PO_newRow("TEKI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & 7 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒摘要リストに追加
                        iRet1 = AddToTekiyouLst(PO_newRow("TEKI_CD"), g_TekiyouLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("TEKI_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '摘要
                    PO_newRow("TekiyouLstIdx") = idx
                    ' TekiyouLstIdx supplies the remark name defaults.
                    idx = -1

                Case Is = "TEKI_NM1"
                    PO_newRow("TEKI_NM1") = PI_sImpCol.Trim      '摘要名１

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TEKI_NM1"), 20, "L", False) <> CStr(PO_newRow("TEKI_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名１が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TEKI_NM2"
                    PO_newRow("TEKI_NM2") = PI_sImpCol.Trim      '摘要名２

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TEKI_NM2"), 20, "L", False) <> CStr(PO_newRow("TEKI_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名２が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "MEMO"
                    PO_newRow("MEMO") = PI_sImpCol.Trim         'メモ

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("MEMO"), 200, "L", False) <> CStr(PO_newRow("MEMO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "メモが" & 200 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TORIHIKI_HOU"
                    PO_newRow("TORIHIKI_HOU") = PI_sImpCol.Trim      '取引方法

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TORIHIKI_HOU"), 40, "L", False) <> CStr(PO_newRow("TORIHIKI_HOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "取引方法が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "SIHARAI_CD"
                    PO_newRow("SIHARAI_CD") = PI_sImpCol.Trim      '支払方法コード

                    '正規化チェック
                    If CStr(PO_newRow("SIHARAI_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("SIHARAI_CD"), PO_ImpErrLst, PI_Row, "支払方法", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("SIHARAI_CD"), 2, "L", False) <> CStr(PO_newRow("SIHARAI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払方法コードが" & 2 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒支払方法リストに追加
                        iRet1 = AddToShiharaiLst(PO_newRow("SIHARAI_CD"), g_ShiharaiLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("SIHARAI_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '支払方法
                    PO_newRow("ShiharaiLstIdx") = idx
                    idx = -1

                Case Is = "MOKUTEKI_CD"
                    PO_newRow("MOKUTEKI_CD") = PI_sImpCol.Trim      '目的コード

                    '正規化チェック
                    If CStr(PO_newRow("MOKUTEKI_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("MOKUTEKI_CD"), PO_ImpErrLst, PI_Row, "支払方法", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("MOKUTEKI_CD"), 2, "L", False) <> CStr(PO_newRow("MOKUTEKI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払方法コードが" & 2 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒目的リストに追加
                        iRet1 = AddToMokutekiLst(PO_newRow("MOKUTEKI_CD"), g_MokutekiLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("MOKUTEKI_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '目的
                    PO_newRow("MokutekiLstIdx") = idx
                    idx = -1

                Case Is = "DENKU_CD"
                    '伝区コード
                    PO_newRow("DENKU_CD") = PI_sImpCol.Trim

                    '必須チェック
                    If CStr(PO_newRow("DENKU_CD")).Trim = "" Then
                        '未入力
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが指定されていません。")
                        PO_blnErrFlg = True

                    Else
                        '伝区コードチェック
                        '存在チェック
                        iRet = FK07_GetDenkuIdx(g_DenkuAll, PO_newRow("DENKU_CD").ToString)
                        ' FK07_GetDenkuIdx returns -1 for a code not in g_DenkuAll. The code is
                        ' then cleared, so the cash/credit check in ImportDataErrChk_Jyu sees an
                        ' empty kind.
                        If iRet = -1 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが不正です。")
                            PO_newRow("DENKU_CD") = ""
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "SOUKO_CD"
                    PO_newRow("SOUKO_CD") = PI_sImpCol.Trim      '倉庫コード

                    '正規化チェック
                    If CStr(PO_newRow("SOUKO_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("SOUKO_CD"), PO_ImpErrLst, PI_Row, "倉庫", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("SOUKO_CD"), 4, "L", False) <> CStr(PO_newRow("SOUKO_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒倉庫リストに追加
                        iRet1 = AddToSoukoLst(PO_newRow("SOUKO_CD"), g_SoukoLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("SOUKO_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '倉庫-品目リストのインデックスを設定
                    PO_newRow("SoukoLstIdx") = idx
                    idx = -1

                Case Is = "HIN_CD"
                    PO_newRow("HIN_CD") = PI_sImpCol.Trim      '品目コード

                    '正規化チェック
                    If PO_newRow("HIN_CD").ToString <> "" Then
                        iRet = CheckCode(PO_newRow("HIN_CD"), PO_ImpErrLst, PI_Row, "商品", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("HIN_CD"), 14, "L", False) <> CStr(PO_newRow("HIN_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' AddToHinLst is the only source of HinLstIdx. Rows without a product code
                        ' keep -1, and every product-based default and check tests the index
                        ' first.
                        iRet1 = AddToHinLst(PO_newRow("HIN_CD"), g_HinLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        Select Case iRet1
                            Case 0
                            Case 15
                                '商品マスタの登録がない場合
                                PO_newRow("HIN_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '品目-品目リストのインデックスを設定
                    PO_newRow("HinLstIdx") = idx
                    idx = -1

                    ' The same in-use rule as for customers: the product stays in the row but the
                    ' line is flagged.
                    If CInt(PO_newRow("HinLstIdx")) >= 0 AndAlso g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        '商品マスタを取得できた場合で使用区分が「使用する」ではない場合
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True

                    End If


                Case Is = "HIN_NM1"
                    PO_newRow("HIN_NM1") = PI_sImpCol.Trim      '品目名１

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("HIN_NM1"), 40, "L", False) <> CStr(PO_newRow("HIN_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "品名１が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "KIKAKU"
                    PO_newRow("KIKAKU") = PI_sImpCol.Trim      '規格

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("KIKAKU"), 40, "L", False) <> CStr(PO_newRow("KIKAKU")) Then
                        ' The message uses the same configurable title as the column label.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, gstrKIKAKU_TITLE & "が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "HIN_SYU_CD"
                    PO_newRow("HIN_SYU_CD") = PI_sImpCol.Trim      '商品種別コード

                    '正規化チェック
                    If CStr(PO_newRow("HIN_SYU_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("HIN_SYU_CD"), PO_ImpErrLst, PI_Row, "商品種別", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("HIN_SYU_CD"), 3, "L", False) <> CStr(PO_newRow("HIN_SYU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒商品種別リストに追加
                        iRet1 = AddToHinSyuLst(PO_newRow("HIN_SYU_CD"), g_HinSyuLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("HIN_SYU_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '商品種別リストのインデックスを設定
                    PO_newRow("HinSyuLstIdx") = idx
                    idx = -1

                Case Is = "KAZEI_CD"
                    PO_newRow("KAZEI_CD") = PI_sImpCol.Trim      '課税区分コード

                    '正規化チェック
                    '課税区分の存在チェック
                    If CStr(PO_newRow("KAZEI_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("KAZEI_CD"), PO_ImpErrLst, PI_Row, "課税区分", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("KAZEI_CD"), 3, "L", False) <> CStr(PO_newRow("KAZEI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒課税区分リストに追加
                        iRet1 = AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("KAZEI_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '課税区分リストのインデックスを設定
                    PO_newRow("KazeiLstIdx") = idx
                    idx = -1

                ' IsNumeric runs on the untrimmed text and CDec on the trimmed one. The value is
                ' stored before the range check, so an out-of-range number stays in the row while
                ' the row is flagged. The limits are -9,999,999 to 9,999,999.
                Case Is = "KOUSEI_SUR"
                    '数値チェック
                    If IsNumeric(PI_sImpCol) Then
                        '数値変換
                        PO_newRow("KOUSEI_SUR") = CDec(PI_sImpCol.Trim)

                        '数値整合性チェック
                        If CDec(PO_newRow("KOUSEI_SUR")) > 9999999D Then
                            '最大値超えの場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成数が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True

                        ElseIf CDec(PO_newRow("KOUSEI_SUR")) < -9999999D Then
                            '最小値未満の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成数が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True

                        Else
                            '小数点チェック
                            iRet = CheckDecimalPointValue(PO_newRow("KOUSEI_SUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            ' CheckDecimalPointValue checks the decimals allowed for this item ID.
                            ' 0 passes, any other code except -255 is a data error, and -255
                            ' aborts the whole read.
                            Select Case iRet
                                Case 0
                                Case Is <> -255
                                    PO_blnErrFlg = True
                                Case Else
                                    PO_blnErrFlg = True
                                    GoTo Exit_Function

                            End Select
                        End If

                    Else
                        ' An empty field means one unit per set, the same value
                        ' SetImportDataDefault uses when the column is absent. Text that is not a
                        ' number is an error.
                        If PI_sImpCol.Trim = "" Then
                            '数値が未設定の時は1
                            PO_newRow("KOUSEI_SUR") = 1
                        Else
                            '数値が設定されていて数値でない時
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成数が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True

                        End If
                    End If

                ' Same scheme as the set count with limits of -9,999,999 to 9,999,999, but an
                ' empty quantity becomes 0.
                Case Is = "SUR"
                    '数値チェック
                    If IsNumeric(PI_sImpCol) Then
                        '数値変換
                        PO_newRow("SUR") = CDec(PI_sImpCol.Trim)

                        '数値整合性チェック
                        If CDec(PO_newRow("SUR")) > 9999999D Then
                            '最大値超えの場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True

                        ElseIf CDec(PO_newRow("SUR")) < -9999999D Then
                            '最小値未満の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True

                        Else
                            '小数点チェック
                            iRet = CheckDecimalPointValue(PO_newRow("SUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            Select Case iRet
                                Case 0
                                Case Is <> -255
                                    PO_blnErrFlg = True
                                Case Else
                                    PO_blnErrFlg = True
                                    GoTo Exit_Function

                            End Select
                        End If

                    Else

                        ' An empty quantity is stored as 0, so the blank-quantity check in
                        ' ImportDataErrChk_Jyu applies only when the file has no quantity column.
                        If PI_sImpCol.Trim = "" Then
                            '数値が未設定の時は0
                            PO_newRow("SUR") = 0
                        Else
                            '数値が設定されていて数値でない時
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "TANI_NM"
                    PO_newRow("TANI_NM") = PI_sImpCol.Trim      '単位名称

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TANI_NM"), 4, "L", False) <> CStr(PO_newRow("TANI_NM")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単位名称が" & 4 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' Unit price limits are -999,999,999 to 999,999,999; an empty price becomes 0.
                Case Is = "TANKA"
                    '数値チェック
                    If IsNumeric(PI_sImpCol) Then
                        '数値変換
                        PO_newRow("TANKA") = CDec(PI_sImpCol.Trim)

                        '数値整合性チェック
                        If CDec(PO_newRow("TANKA")) > 999999999D Then
                            '最大値超えの場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True

                        ElseIf CDec(PO_newRow("TANKA")) < -999999999D Then
                            '最小値未満の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True

                        Else
                            '小数点チェック
                            iRet = CheckDecimalPointValue(PO_newRow("TANKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            Select Case iRet
                                Case 0
                                Case Is <> -255
                                    PO_blnErrFlg = True
                                Case Else
                                    PO_blnErrFlg = True
                                    GoTo Exit_Function

                            End Select
                        End If

                    Else

                        If PI_sImpCol.Trim = "" Then
                            '数値が未設定の時は0
                            PO_newRow("TANKA") = 0
                        Else
                            '数値が設定されていて数値でない時
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                ' Amount limits are -99,999,999,999 to 99,999,999,999. The body builders use this
                ' value only when KIN is selected; otherwise they recompute it from quantity and
                ' unit price.
                Case Is = "KIN"
                    '数値チェック
                    If IsNumeric(PI_sImpCol) Then
                        '数値変換
                        PO_newRow("KIN") = CDec(PI_sImpCol.Trim)

                        '数値整合性チェック
                        If CDec(PO_newRow("KIN")) > 99999999999D Then
                            '最大値超えの場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True

                        ElseIf CDec(PO_newRow("KIN")) < -99999999999D Then
                            '最小値未満の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True

                        Else
                            '小数点チェック
                            iRet = CheckDecimalPointValue(PO_newRow("KIN").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            Select Case iRet
                                Case 0
                                Case Is <> -255
                                    PO_blnErrFlg = True
                                Case Else
                                    PO_blnErrFlg = True
                                    GoTo Exit_Function

                            End Select
                        End If

                    Else

                        If PI_sImpCol.Trim = "" Then
                            '数値が未設定の時は0
                            PO_newRow("KIN") = 0
                        Else
                            '数値が設定されていて数値でない時
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                ' Cost unit price limits are -999,999,999 to 999,999,999. A non-zero value on a
                ' remark (490) or component (491) line is rejected later in ImportDataErrChk_Jyu.
                Case Is = "GENTANKA"
                    '数値チェック
                    If IsNumeric(PI_sImpCol) Then
                        '数値変換
                        PO_newRow("GENTANKA") = CDec(PI_sImpCol.Trim)

                        '数値整合性チェック
                        If CDec(PO_newRow("GENTANKA")) > 999999999D Then
                            '最大値超えの場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True

                        ElseIf CDec(PO_newRow("GENTANKA")) < -999999999D Then
                            '最小値未満の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True

                        Else
                            '小数点チェック
                            iRet = CheckDecimalPointValue(PO_newRow("GENTANKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            Select Case iRet
                                Case 0
                                Case Is <> -255
                                    PO_blnErrFlg = True
                                Case Else
                                    PO_blnErrFlg = True
                                    GoTo Exit_Function

                            End Select
                        End If

                    Else

                        If PI_sImpCol.Trim = "" Then
                            '数値が未設定の時は0
                            PO_newRow("GENTANKA") = 0
                        Else
                            '数値が設定されていて数値でない時
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True

                        End If
                    End If

                ' Cost amount limits are -99,999,999,999 to 99,999,999,999; the same 490/491
                ' restriction applies.
                Case Is = "GENKA"
                    '数値チェック
                    If IsNumeric(PI_sImpCol) Then
                        '数値変換
                        PO_newRow("GENKA") = CDec(PI_sImpCol.Trim)

                        '数値整合性チェック
                        If CDec(PO_newRow("GENKA")) > 99999999999D Then
                            '最大値超えの場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True

                        ElseIf CDec(PO_newRow("GENKA")) < -99999999999D Then
                            '最小値未満の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True

                        Else
                            '小数点チェック
                            iRet = CheckDecimalPointValue(PO_newRow("GENKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            Select Case iRet
                                Case 0
                                Case Is <> -255
                                    PO_blnErrFlg = True
                                Case Else
                                    PO_blnErrFlg = True
                                    GoTo Exit_Function

                            End Select
                        End If

                    Else

                        If PI_sImpCol.Trim = "" Then
                            '数値が未設定の時は0
                            PO_newRow("GENKA") = 0
                        Else
                            '数値が設定されていて数値でない時
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "BIKOU"
                    PO_newRow("BIKOU") = PI_sImpCol.Trim      '備考

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("BIKOU"), 40, "L", False) <> CStr(PO_newRow("BIKOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "BIKOU2"
                    PO_newRow("BIKOU2") = PI_sImpCol.Trim      '備考2

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("BIKOU2"), 40, "L", False) <> CStr(PO_newRow("BIKOU2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考２が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "MEI_MEMO"
                    PO_newRow("MEI_MEMO") = PI_sImpCol.Trim         '明細メモ

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("MEI_MEMO"), 200, "L", False) <> CStr(PO_newRow("MEI_MEMO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "明細メモが" & 200 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' Blank means 0, and only "0" and "1" are accepted as given. Anything else is
                ' stored as 0 and the row flagged.
                Case Is = "CHECK_MK"
                    'チェックマーク

                    '正規化チェック
                    Select Case PI_sImpCol.Trim
                        Case Is = ""
                            PO_newRow("CHECK_MK") = 0

                        Case Is = "0", "1"
                            PO_newRow("CHECK_MK") = PI_sImpCol.Trim 'チェックマーク

                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "チェックマークが不正です。")
                            PO_newRow("CHECK_MK") = 0
                            PO_blnErrFlg = True

                    End Select

            End Select

            ' Header-level items append their stored value, taken after the checks, to the running
            ' import key in column order without separators. A code cleared by a failed lookup
            ' adds nothing. Example: customer code A01 followed by delivery kind 2000 adds
            ' "A012000".
            If PI_OneKmk.isHdCol Then
                '行特定可能項目の場合
                PO_strImpKey = PO_strImpKey & PO_newRow(PI_OneKmk.ID).ToString
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name

        End Try

' Normal completion and the GoTo exits both arrive here; a GoTo leaves -255.
Exit_Function:
        '====================
        ReadImportDataToNewRow_Jyu = RtnCode

    End Function

End Module

Partial Module MDL_C22_003_Jyu
#Region "データインポート処理"
    'add 20161012 受注システムの機能をコピー----------------------------------------------------------------------------------start
    ''' <summary>
    ''' インポートデータ項目に初期値を一括設定
    ''' </summary>
    ''' <param name="PO_newRow"></param>
    ''' <param name="PO_ImpErrLst"></param>
    ''' <param name="PI_Row"></param>
    ''' <param name="PO_blnErrFlg"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetImportDataDefault(ByRef PO_newRow As DataRow _
                                            , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                            , ByVal PI_Row As Integer _
                                            , ByRef PO_blnErrFlg As Boolean _
                                            , ByRef PO_ErrMsg As String _
                                          ) As Integer

        ' Returns 0 once all defaults are applied, or -255 when a master lookup fails or an
        ' exception occurs. A lookup that finds no record returns 15, which clears the value and
        ' flags the row instead.
        SetImportDataDefault = -255

        ' Shared cache-position slot for the lookups below, reset to -1 after each use.
        Dim IO_LstIdx As Integer = -1


        Try
            '----------------------------------------------------------------------
            '------------ 得意先項目デフォルト設定 --------------------------------
            '----------------------------------------------------------------------
            '地区コード（取込データが無い場合（excelに「地区コード」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("TIKU_CD") = False Then
                ' The area default comes from the customer master only when TIKU_CD is not
                ' selected and a customer was found. The code is then looked up like an imported
                ' one, so TikuLstIdx is valid too.
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    If g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.TIKU_CD.Trim <> "" Then
                        'インポートデータに地区コードをセット
                        PO_newRow("TIKU_CD") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.TIKU_CD.Trim

                        '地区マスタチェック
                        Select Case AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, IO_LstIdx, PO_ImpErrLst, PI_Row, "得意先マスタの", PO_ErrMsg)
                            Case 0
                                '処理無し
                            Case 15
                                PO_newRow("TIKU_CD") = ""
                                PO_blnErrFlg = True
                            Case Else
                                ' Any unexpected lookup result returns -255, and
                                ' ReadImportDataToList stops reading.
                                Exit Function
                        End Select

                        'ListIdxをセット
                        PO_newRow("TikuLstIdx") = IO_LstIdx
                        IO_LstIdx = -1
                    End If
                End If
            End If

            '得意先略称（取込データが無い場合（excelに「得意先略称」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("TOKSK_NM1") = False Then
                ' Names come from the customer master only when the item is not selected. When it
                ' is selected, the file's value is kept even if empty.
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("TOKSK_NM1") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.NM1.Trim
                End If
            End If

            '得意先名（取込データが無い場合（excelに「得意先名」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("TOKSK_NM2") = False Then
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("TOKSK_NM2") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.NM2.Trim
                End If
            End If

            '御担当（取込データが無い場合（excelに「御担当」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("GOTANTOU") = False Then
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("GOTANTOU") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.GOTANTOU1.Trim
                End If
            End If

            '現掛区分（得意先マスタ）
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                ' Cash/credit and tax handling always come from the customer master; the file
                ' cannot supply them. Without a found customer they stay unset.
                PO_newRow("GENKAKE_FL") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.GENKAKE_FL
            End If

            '税処理区分（得意先マスタ）
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                PO_newRow("TAX_PROC_FL") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.TAX_PROC_FL
            End If
            '----------------------------------------------------------------------
            '------------ 担当者項目デフォルト設定 --------------------------------
            '----------------------------------------------------------------------
            '担当者コード,部課コード,事業コード（取込データが無い場合（excelに「担当者コード」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            '  ※レポジトリ区分のデフォルト設定を受注マスタから部課コード,事業コードにコピー
            If IsKoumokuSelected("TAN_CD") = False Then
                ' In master mode the customer's sales representative becomes the person in charge.
                ' In the other mode the logged-in input user, department and office are used.
                If gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Master Then
                    If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                        If g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.EIG_TNT_CD.Trim <> "" Then
                            'インポートデータに担当者コードをセット
                            PO_newRow("TAN_CD") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.EIG_TNT_CD

                            '担当者マスタチェック
                            Select Case AddToTanLst(PO_newRow("TAN_CD").ToString, g_TanLst, IO_LstIdx, PO_ImpErrLst, PI_Row, "得意先マスタの", PO_ErrMsg)
                                Case 0
                                    '処理無し
                                Case 15
                                    PO_newRow("TAN_CD") = ""
                                    PO_blnErrFlg = True
                                Case Else
                                    Exit Function
                            End Select
                        End If
                    End If
                    'ListIdxをセット
                    PO_newRow("TanLstIdx") = IO_LstIdx
                    IO_LstIdx = -1

                    ' Department and office follow the person found in the staff master; with no
                    ' match they stay unset.
                    If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                        PO_newRow("BUKA_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.BUKA_CD.Trim
                        PO_newRow("JIGYOU_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.JIGYOU_CD.Trim
                    End If
                Else
                    ' Fixed input-user values are used; TanLstIdx is not touched in this branch.
                    PO_newRow("TAN_CD") = gstrInpMan
                    PO_newRow("BUKA_CD") = gstrInpBuka
                    PO_newRow("JIGYOU_CD") = gstrInpJigyou
                End If
            Else

                ' With an imported person code, department and office still come from the staff
                ' record found while reading.
                If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                    PO_newRow("BUKA_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.BUKA_CD.Trim
                    PO_newRow("JIGYOU_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.JIGYOU_CD.Trim
                End If
            End If

            '----------------------------------------------------------------------
            '------------ 納品先項目デフォルト設定 --------------------------------
            '----------------------------------------------------------------------
            '納入先名（取込データが無い場合（excelに「納品先名」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("NOUNYU_NM1") = False Then
                ' Delivery details fall back to the delivery master record matched by NOUNYU_CD.
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("NOUNYU_NM1") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.NOUNYU_NM1.Trim
                End If
            End If

            '納入先名２（取込データが無い場合（excelに「納品先名2」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("NOUNYU_NM2") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("NOUNYU_NM2") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.NOUNYU_NM2.Trim
                End If
            End If

            '郵便番号（取込データが無い場合（excelに「郵便番号」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("POST_NO") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("POST_NO") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.POST_NO.Trim
                End If
            End If

            '納付先住所（取込データが無い場合（excelに「納付先住所」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("ADR1") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("ADR1") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.ADR1.Trim
                End If
            End If

            '納入先住所２（取込データが無い場合（excelに「納品先住所2」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("ADR2") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("ADR2") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.ADR2.Trim
                End If
            End If

            '電話番号（取込データが無い場合（excelに「電話番号」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("TELNO") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("TELNO") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.TELNO.Trim
                End If
            End If

            '----------------------------------------------------------------------
            '------------ 摘要項目デフォルト設定 --------------------------------
            '----------------------------------------------------------------------
            '適用名（取込データが無い場合（excelに「適用名」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("TEKI_NM1") = False Then
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM1") = g_TekiyouLst(CInt(PO_newRow("TekiyouLstIdx"))).TekiyouMst.TEKI_NM1.Trim
                End If
            End If

            '適用名２（取込データが無い場合（excelに「適用名2」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("TEKI_NM2") = False Then
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM2") = g_TekiyouLst(CInt(PO_newRow("TekiyouLstIdx"))).TekiyouMst.TEKI_NM2.Trim
                End If
            End If

            '----------------------------------------------------------------------
            '------------ 明細項目デフォルト設定（単位行ごと） --------------------
            '----------------------------------------------------------------------
            '伝区コード（取込データが無い場合（excelに「伝区コード」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("DENKU_CD") = False Then
                ' The default slip kind is "420" for cash customers and "410" otherwise. These are
                ' the plain sales kinds that pass the cash/credit check in ImportDataErrChk_Jyu.
                If CInt(PO_newRow("GENKAKE_FL")) = FKDef.genmGenKakeFl.Cash Then
                    PO_newRow("DENKU_CD") = "420"
                Else
                    PO_newRow("DENKU_CD") = "410"
                End If
            End If

            '商品名（取込データが無い場合（excelに「商品名」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("HIN_NM1") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("HIN_NM1") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.NM1.Trim
                End If
            End If

            '規格（取込データが無い場合（excelに「規格」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("KIKAKU") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("KIKAKU") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.NM2.Trim
                End If
            End If

            '商品種別コード（取込データが無い場合（excelに「商品種別コード」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            'インポートデータに伝票摘要（伝区コード=490）の種別が存在する場合、種別に何も入っていないデータは
            '伝票摘要だと判断して、デフォルト設定はしない
            If IsKoumokuSelected("HIN_SYU_CD") = False Then
                ' A remark line ("490") gets no product kind, because ImportDataErrChk_Jyu rejects
                ' a kind on such lines.
                If PO_newRow("DENKU_CD") <> "490" Then
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                        If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.HIN_SYU_CD.Trim <> "" Then
                            '商品種別コードセット
                            PO_newRow("HIN_SYU_CD") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.HIN_SYU_CD.Trim

                            '商品種別コードマスタチェック
                            Select Case AddToHinSyuLst(PO_newRow("HIN_SYU_CD"), g_HinSyuLst, IO_LstIdx, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                                Case 0
                                    '処理無し
                                Case 15
                                    PO_newRow("HIN_SYU_CD") = ""
                                    PO_blnErrFlg = True
                                Case Else
                                    Exit Function
                            End Select

                            'ListIdxをセット
                            PO_newRow("HinSyuLstIdx") = IO_LstIdx
                            IO_LstIdx = -1
                        End If
                    End If
                End If
            End If

            '課税区分コード（取込データが無い場合（excelに「課税区分コード」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("KAZEI_CD") = False Then
                ' The tax code default is the product's sales tax code, checked against the tax
                ' master like an imported one so KazeiLstIdx is set.
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.KAZEI_URICD.Trim <> "" Then
                        '課税区分コードセット
                        PO_newRow("KAZEI_CD") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.KAZEI_URICD.Trim

                        '課税区分コードマスタチェック
                        Select Case AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, IO_LstIdx, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                            Case 0
                                '処理無し
                            Case 15
                                PO_newRow("KAZEI_CD") = ""
                                PO_blnErrFlg = True
                            Case Else
                                Exit Function
                        End Select

                        'ListIdxをセット
                        PO_newRow("KazeiLstIdx") = IO_LstIdx
                        IO_LstIdx = -1
                    End If
                End If
            End If

            '消費税率（課税区分コード・売上（課税区分分類＝１）に設定されている税率をデフォルト設定）
            PO_newRow("ZEIRIT") = FK14_GetZeirit(g_KazeiAll, CStr(PO_newRow("KAZEI_CD")).Trim _
                                                , CStr(PO_newRow("START_YMD")).Trim)

            '構成数（取込データが無い場合（excelに「構成数」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("KOUSEI_SUR") = False Then
                ' Sets one only when the column is absent; an empty value in a present column
                ' already became 1 while reading.
                PO_newRow("KOUSEI_SUR") = 1
            End If

            '単位（取込データが無い場合（excelに「単位」項目が無い or 取込データが空欄or半角スペース）、デフォルト設定）
            If IsKoumokuSelected("TANI_NM") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("TANI_NM") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.TANI_NM.Trim
                End If
            End If

            SetImportDataDefault = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Applies rules that span several columns of one row, after defaults are set: numbering mode,
    ''' date order, required delivery date, slip kind against cash/credit, and product, quantity,
    ''' tax, warehouse, cost and set-count rules per slip kind. Errors go to PO_ImpErrLst and set
    ''' PO_blnErrFlg; the function returns 0 unless an exception occurs.
    ''' </summary>
    Private Function ImportDataErrChk_Jyu(ByRef PO_newRow As DataRow _
                                            , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                            , ByVal PI_Row As Integer _
                                            , ByRef PO_blnErrFlg As Boolean _
                                            , ByRef PO_ErrMsg As String
                                           ) As Integer
        'データインポート後エラーチェック

        ImportDataErrChk_Jyu = -255

        Try

            '-----------------------------------------------
            '------------- ヘッダー行 ----------------------
            '-----------------------------------------------
            '採番方法チェック
            If g_Saiban.SaibanHou_Jyu = FKDef.genmSaibanHou.Nyuryoku Then
                ' Under manual numbering the order number column must exist and be filled on every
                ' row.
                If IsKoumokuSelected("JYU_NO") = False Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、インポート項目に受注Noを指定してください。")
                    PO_blnErrFlg = True
                Else
                    If PO_newRow("JYU_NO").ToString.Trim = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、受注Noを指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            '開始日事前チェック（ワークテーブル更新時に必ずセットする）
            If PO_newRow("START_YMD").ToString = "" Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                PO_blnErrFlg = True
            Else
                '終了日、返却日≧開始日チェック
                If PO_newRow("KIKAN_END_YMD").ToString <> "" Then
                    ' String comparison of year-month-day text; an end date equal to the start
                    ' date passes.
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

            '納品日時
            If PO_newRow("HAIT_YMD").ToString = "" Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納品日時が指定されていません。")
                PO_blnErrFlg = True
            End If

            'Excelデータ一括インポート時の伝区項目エラーチェック 2016/06/09
            Select Case CType(PO_newRow("GENKAKE_FL"), FKDef.genmGenKakeFl)
                ' Credit customers may use 410, 412, 413, 490 and 491, and cash customers 420,
                ' 422, 423, 490 and 491. Any other cash/credit value skips this check.
                Case FKDef.genmGenKakeFl.Kake
                    Select Case PO_newRow("DENKU_CD").ToString
                        ' Each empty Case accepts one code without action; the colons only put
                        ' them on one line.
                        Case "410" : Case "412" : Case "413" : Case "490" : Case "491"
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【掛】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
                Case FKDef.genmGenKakeFl.Cash
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "420" : Case "422" : Case "423" : Case "490" : Case "491"
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【現金】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
            End Select
            '-----------------------------------------------
            '-------------- 明細（商品）行 -----------------
            '-----------------------------------------------
            '商品コードチェック
            If PO_newRow("HIN_CD").ToString = "" Then
                ' A remark line (490) needs no product, while every other kind does.
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "490"
                        '伝票摘要は処理なし
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            '諸経費の場合はインポート不可
            If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                ' Products flagged as miscellaneous expenses (SYOKEIHI_FL = 1) cannot be imported
                ' on any line.
                If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SYOKEIHI_FL = 1 Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "諸経費の商品は指定できません。")
                    PO_blnErrFlg = True
                End If
            End If

            '数量チェック
            If PO_newRow("SUR").ToString.Trim = "" Then
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "490"
                        '伝票摘要は処理なし
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            '課税区分コードチェック
            If PO_newRow("KAZEI_CD").ToString.Trim = "" Then
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "490"
                        '伝票摘要は処理なし
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            Else
                '課税区分分類チェック
                If CInt(PO_newRow("KazeiLstIdx")) >= 0 Then
                    ' The tax code must belong to the sales class. The index exists only when the
                    ' code was found in the tax master.
                    If g_KazeiLst(CInt(PO_newRow("KazeiLstIdx"))).KazeiMst.ZEIBUN <> genmZeibun.Uri Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが不正です。課税区分分類が「売上」の課税区分を指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            '倉庫コードチェック
            Select Case PO_newRow("DENKU_CD").ToString
                ' For kinds 410, 420, 432 and 491, a product whose stock management setting is
                ' Need must name a warehouse.
                Case "410", "420", "432", "491"
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                        '在庫管理要否チェック（商品マスタに設定されている在庫管理要否が「3:要」の商品は、データインポート時に倉庫の指定があることをチェックする）
                        If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                            If PO_newRow("SOUKO_CD").ToString = "" Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "在庫管理要の商品は倉庫の指定が必須です。")
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If
                ' All other kinds have their warehouse cleared, so SetJyuBdStructForAdd never
                ' carries one for them.
                Case Else
                    '商品,構成品行以外は、倉庫を設定しない
                    PO_newRow("SOUKO_CD") = ""
            End Select

            '原単価項目チェック
            If PO_newRow("GENTANKA").ToString = "" Or PO_newRow("GENTANKA").ToString = "0" Then
                '未処理
            Else
                ' A cost unit price of "" or "0" passes. Any other value is refused on remark and
                ' component lines.
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "490", "491"
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要、構成品の場合は原単価が設定できません")
                        PO_blnErrFlg = True
                    Case Else
                        '未処理
                End Select
            End If

            '原価項目チェック
            If PO_newRow("GENKA").ToString = "" Or PO_newRow("GENKA").ToString = "0" Then
                '未処理
            Else
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "490", "491"
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要、構成品の場合は原価が設定できません")
                        PO_blnErrFlg = True
                    Case Else
                        '未処理
                End Select
            End If

            '構成数項目チェック
            Select Case PO_newRow("KOUSEI_SUR").ToString
                ' A set count of 1 (or none) is always accepted, 0 only on remark lines, and any
                ' other value only on component (491) lines. Example: a count of 3 on a 410 line
                ' is an error.
                Case "", "1"
                    '未処理
                Case "0"
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "490" : '未処理
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要伝区、構成伝区以外は、構成数に1を指定してください")
                            PO_blnErrFlg = True
                    End Select
                Case Else
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "491" : '未処理
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成品以外は、構成数を指定できません")
                            PO_blnErrFlg = True
                    End Select
            End Select

            '商品種別コードチェック
            If PO_newRow("HIN_SYU_CD").ToString <> "" Then
                ' A product kind on a remark line is an error, which is why SetImportDataDefault
                ' gives no default there.
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "490"
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要伝区は種別は設定できません")
                        PO_blnErrFlg = True
                End Select
            End If


            ImportDataErrChk_Jyu = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    'add 20161012 受注システムの機能をコピー----------------------------------------------------------------------------------end
#End Region

End Module

Partial Module MDL_C22_003_Jyu

    '受注伝票作成用データセット

#Region "取込実行"
    ''' <summary>受注データのデータセットからオブジェクトを作成</summary>
    ''' <param name="PI_frmSyori">  (INP)処理画面インスタンス</param>
    ''' <param name="PO_sLineArray">(OUT) 取込ファイルの内容の行単位の配列</param>
    ''' <param name="PI_IsIncludeHeader">  (INP)１行目がヘッダーならtrue</param>
    ''' <param name="PO_ErrMsg">    (OUT)エラーメッセージ</param>
    ''' <returns>0:正常終了, 0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function MakeJyuLst(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_sLineArray() As String, _
                                ByVal PI_IsIncludeHeader As Boolean, _
                                ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROC_NAME As String = "受注データ情報オブジェクト変換"

        Dim ret As Integer = -255 '戻値
        Dim wRet As Integer
        Dim wHdStruct As CLS_D06_Jyu.gtypJyuHd
        wHdStruct = Nothing
        Dim wBdStruct As CLS_D06_Jyu.gtypJyuBd
        wBdStruct = Nothing

        ' Key of the slip last processed. It changes only when a slip is built, so each row of a
        ' left-out key keeps differing from it and is handled one by one.
        Dim wOldKey As String = ""
        ' Running body sequence within the current slip, starting at 1. After the bodies it is the
        ' first sequence number for the tax lines.
        Dim wJMeiSeq As Integer = 1

        Dim wToritugiTantoAll As New DataTable
        ' Set when a body line or the order of set lines has an error while a slip is built; the
        ' slip is then listed instead of registered.
        Dim bBangoAddFl As Boolean = False

        Try
            m_JyuHdLst.Clear()

            PO_ErrMsg = ""

            Dim dr_ImpJyu As DataRow()
            ' Sorting by IMP_KEY then ROW_NO brings equal keys together even when their rows were
            ' not adjacent in the file, and keeps file order within each group.
            dr_ImpJyu = m_ds_ImpJyu.Tables("JyuImp").Select(Nothing, "IMP_KEY ASC , ROW_NO ASC ")
            Dim keystr As String = ""
            ' A same-schema copy that holds the rows in sorted order, so index i walks through one
            ' slip after another.
            wToritugiTantoAll = m_ds_ImpJyu.Tables("JyuImp").Clone
            For Each drR As DataRow In dr_ImpJyu
                wToritugiTantoAll.ImportRow(drR)
                ' With sorted rows each change of key is a new slip: keys A, A, B give ReadCnt 2.
                If keystr <> drR.Item("IMP_KEY").ToString Then
                    m_SyoriCnt.ReadCnt += 1
                    keystr = drR.Item("IMP_KEY").ToString
                End If
            Next


            ' Stage 1 progress counts rows, not slips.
            PI_frmSyori.ShowProgress(1, 0, wToritugiTantoAll.Rows.Count)

            For i As Integer = 0 To wToritugiTantoAll.Rows.Count - 1
                ' Acts on the first row of each key. Later rows of a built slip match wOldKey and
                ' pass by, because the whole group was handled at once.
                If wToritugiTantoAll.Rows(i).Item("IMP_KEY").ToString <> wOldKey Then
                    '前回キーと異なる場合

                    '受注番号重複エラーがないか検索
                    For n As Integer = 0 To m_ImpDataErrLst_Den.Count - 1
                        ' A key with any row that has an error is listed line by line in
                        ' m_ImpDataErrLst with its original text. The header line goes first, and
                        ' only once, when the file has one.
                        If wToritugiTantoAll.Rows(i).Item("IMP_KEY").ToString = m_ImpDataErrLst_Den(n).Imp_Key Then
                            '既にエラー有なら、取込対象から除外
                            If PI_IsIncludeHeader AndAlso m_ImpDataErrLst.Count = 0 Then
                                'エラーリストにヘッダーの行を追加する
                                AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                            End If
                            ' RowIdxInTxtFile is 1-based, so 1 is subtracted to fetch the original
                            ' line from the array.
                            Call AddToImpErrLst(m_ImpDataErrLst, _
                                                CInt(wToritugiTantoAll.Rows(i).Item("RowIdxInTxtFile")), _
                                                PO_sLineArray(CInt(wToritugiTantoAll.Rows(i).Item("RowIdxInTxtFile")) - 1).ToString) 'エラー項目についても値を設定
                            ' The jump leaves wOldKey unchanged, so the next row of the same key
                            ' enters here again and is listed as well.
                            GoTo TakeNext_1
                        End If
                    Next

                    '内部リストに登録

                    If m_ImpDataErrLst.Count = 0 OrElse m_joken.TorikomiErrType <> enmTorikomiErrType.AllErr Then
                        '     2:エラーを含むレコードはすべて取込中止
                        wRet = SetJyuStructForAdd(wToritugiTantoAll.Rows(i), wHdStruct, PO_ErrMsg)
                        ' Any nonzero header result ends the method with ret still -255, including
                        ' the -50 from a settlement-date error.
                        If wRet <> 0 Then
                            GoTo Exit_Function
                        End If

                        ' Marking the key as done lets the remaining rows of this slip pass by.
                        ' The enclosing test stops building new slips once lines have been listed
                        ' in all-or-nothing mode.
                        wOldKey = wToritugiTantoAll.Rows(i).Item("IMP_KEY").ToString
                        wJMeiSeq = 1

                        ' Fetches every row of this key; single quotes in the key are doubled so
                        ' the filter expression stays valid.
                        Dim drsBd As DataRow() = wToritugiTantoAll.Select("IMP_KEY = '" & wOldKey.Replace("'", "''") & "'", "")
                        ' True once a set-parent product line appears in this slip; component
                        ' lines (491) are accepted only after that.
                        Dim bSangoF = False
                        For iK As Integer = 0 To drsBd.Length - 1
                            Select Case drsBd(iK).Item("DENKU_CD").ToString.Trim
                                Case "491" 'セット品同梱の構成品行の時
                                    ' A component before any set parent is an error for the whole
                                    ' slip. After a parent, the GoTo jumps past the error to the
                                    ' end of this Case.
                                    If bSangoF = True Then
                                        GoTo TakeNext_3
                                    End If
                                    Call AddToImpErrLst(m_ImpErrLst, _
                                                       CInt(drsBd(iK).Item("RowIdxInTxtFile")), _
                                                       "構成伝区の前にはセット品親の商品を指定してください")
                                    bBangoAddFl = True
TakeNext_3:
                                ' Product lines of kinds 410, 420 and 430 open a set when their
                                ' product's SET_OYAKO_FL is Oya. Lines without a found product are
                                ' ignored here.
                                Case "410", "420", "430" 'セット品ラインのとき
                                    Dim nowSet As genmSetOyakoFl
                                    If CInt(drsBd(iK).Item("HinLstIdx")) >= 0 Then
                                        '品名の存在している時だけ、セット区分の確認を行う
                                        nowSet = g_HinLst(CInt(drsBd(iK).Item("HinLstIdx"))).HinMst.SET_OYAKO_FL
                                        If nowSet = genmSetOyakoFl.Oya Then
                                            'セット品だった時だけ  セット関連処理
                                            bSangoF = True
                                        End If
                                    End If
                            End Select

                            ' Each slip kind has its own body builder: 490 remark, 412/422/432
                            ' discount, 413/433 expense, and all others regular product lines.
                            Select Case drsBd(iK).Item("DENKU_CD").ToString.Trim
                                Case "490"
                                    wRet = SetJyuBdStructForAdd_Tekiyou(drsBd(iK), wHdStruct, wBdStruct, wJMeiSeq, PO_ErrMsg)
                                Case "412", "422", "432"   '売上値引
                                    wRet = SetJyuBdStructForAdd_Nebiki(drsBd(iK), wHdStruct, wBdStruct, wJMeiSeq, PO_ErrMsg)
                                Case "413", "433"   '運賃・経費
                                    wRet = SetJyuBdStructForAdd_Keihi(drsBd(iK), wHdStruct, wBdStruct, wJMeiSeq, PO_ErrMsg)
                                Case Else
                                    wRet = SetJyuBdStructForAdd(drsBd(iK), wHdStruct, wBdStruct, wJMeiSeq, PO_ErrMsg)
                            End Select

                            ' -50 means the line has a data error. The slip is marked, but
                            ' building continues so all of its errors reach the log. Any other
                            ' nonzero result aborts.
                            If wRet = -50 Then
                                bBangoAddFl = True
                            ElseIf wRet <> 0 Then
                                GoTo Exit_Function
                            End If

                            ' The line is appended even when it has an error; the flag decides
                            ' afterwards whether the slip is kept.
                            wHdStruct.Bd.Add(wBdStruct)
                            wJMeiSeq += 1
                        Next

                        ' Adds tax rounding and tax lines. The customer record comes from the
                        ' first row's TokskLstIdx, and wJMeiSeq is the next free sequence number.
                        wRet = UpdateJyuStruct(wHdStruct, g_TokskLst(CInt(wToritugiTantoAll.Rows(i).Item("TokskLstIdx"))).TokskMst, wJMeiSeq, PO_ErrMsg)
                        If wRet <> 0 Then
                            GoTo Exit_Function
                        End If

                        If bBangoAddFl = True Then
                            ' Every file line of this key (plus the header, once) is listed,
                            ' and the slip is left out of m_JyuHdLst.
                            For iRoop As Integer = 0 To wToritugiTantoAll.Rows.Count - 1
                                If wToritugiTantoAll.Rows(iRoop).Item("IMP_KEY").ToString = wOldKey Then
                                    '既にエラー有なら、取込対象から除外
                                    If PI_IsIncludeHeader AndAlso m_ImpDataErrLst.Count = 0 Then
                                        'エラーリストにヘッダーの行を追加する
                                        AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                    End If
                                    Call AddToImpErrLst(m_ImpDataErrLst, _
                                                        CInt(wToritugiTantoAll.Rows(iRoop).Item("RowIdxInTxtFile")), _
                                                        PO_sLineArray(CInt(wToritugiTantoAll.Rows(iRoop).Item("RowIdxInTxtFile")) - 1).ToString) 'エラー項目についても値を設定
                                End If
                            Next
                            GoTo TakeNext_1
                        End If


                        ' Only slips without any error reach the registration list.
                        m_JyuHdLst.Add(wHdStruct)
                    End If

                End If
' Progress and cancel are checked for every row, including rows passed by as part of a slip
' already handled.
TakeNext_1:
                PI_frmSyori.ShowProgress(1, i + 1, wToritugiTantoAll.Rows.Count)
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    ' Cancel returns 100, and DataImport_Jyu then stops before the transaction.
                    ret = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_Function
                End If
            Next

            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace() ' 現在のスタック トレースを取得
            Dim sf As StackFrame = st.GetFrame(0) ' 現在のスタック フレームを取得
            PO_ErrMsg = _
                ex.Message & vbNewLine & vbNewLine & _
                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                sf.GetMethod.Name
        End Try

Exit_Function:
        MakeJyuLst = ret

    End Function

    ''' <summary>CSVから受注レコードの内容に読み替えて構造体にセット(ヘッダー部)</summary>
    ''' <param name="PI_ImpData">(INP)取り込んだレコードの情報</param>
    ''' <param name="PO_HdStruct">(OUT)受注伝票ヘッダー構造体</param>
    ''' <param name="PO_ErrMsg" >  (OUT)エラーメッセージ</param>
    ''' <returns                > 0    :正常終了 
    ''' <returns                > 0以外:異常終了</returns>
    ''' <remarks >
    ''' </remarks>
    Private Function SetJyuStructForAdd(ByVal PI_ImpData As DataRow _
                                      , ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                      , ByRef PO_ErrMsg As String _
                                      ) As Integer

        Const THIS_PROC_NAME As String = "受注構造体設定(新規追加用)"
        ' Returns 0, -50 when the settlement date could not be derived (the error is logged
        ' against the row), or -255 on an exception.
        Dim ret As Integer = -255
        Dim wRet As Integer
        Dim bError As Boolean = False
        Try
            PO_ErrMsg = ""
            PO_HdStruct.Initialize()

            PO_HdStruct.KAISYA_CD = gstrKaiCd

            ' Under automatic numbering the number is left empty and the imported value is
            ' ignored.
            If g_Saiban.SaibanHou_Jyu = genmSaibanHou.Nyuryoku Then
                PO_HdStruct.JYU_NO = PI_ImpData("JYU_NO").ToString
            Else
                PO_HdStruct.JYU_NO = "" '新規追加モードでは空で良い
            End If
            PO_HdStruct.DEN_YMD = PI_ImpData("DEN_YMD").ToString

            '決算期の取得
            wRet = FK01_CalcKessanYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.SETL_YMD)
            ' FK01_CalcKessanYmd derives SETL_YMD from the order date. -100 means the date lies
            ' before the oldest registered fiscal period. On failure the rest of the header is not
            ' filled.
            If wRet <> 0 Then
                If wRet = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbNewLine & _
                              "受注日に指定することはできません。"
                Else
                    PO_ErrMsg = "決算年月日の算出に失敗しました。　(伝票日付=" &
                              PO_HdStruct.DEN_YMD & ")"
                End If
                Call AddToImpErrLst(m_ImpErrLst, _
                                    CInt(PI_ImpData("RowIdxInTxtFile")), PO_ErrMsg)

                bError = True
            Else
                PO_HdStruct.SIYO_NITTEI = PI_ImpData("SIYO_NITTEI").ToString
                PO_HdStruct.START_YMD = PI_ImpData("START_YMD").ToString
                PO_HdStruct.KIKAN_END_YMD = PI_ImpData("KIKAN_END_YMD").ToString
                PO_HdStruct.HAIT_YMD = PI_ImpData("HAIT_YMD").ToString

                If Trim(PI_ImpData("HAIT_TIME").ToString) <> "" Then
                    ' Stored as hours and minutes by inserting a colon after the first two
                    ' characters: "0930" becomes "09:30".
                    PO_HdStruct.HAIT_TIME = PI_ImpData("HAIT_TIME").ToString.Substring(0, 2) & ":" & PI_ImpData("HAIT_TIME").ToString.Substring(2, 2)
                Else
                    PO_HdStruct.HAIT_TIME = ""
                End If

                ' A blank delivery kind becomes "2000"; the return kind below uses the same
                ' default.
                If Trim(PI_ImpData("HAIT_KBN").ToString) = "" Then
                    PO_HdStruct.HAIT_KBN = "2000"
                Else
                    PO_HdStruct.HAIT_KBN = PI_ImpData("HAIT_KBN").ToString
                End If

                PO_HdStruct.HAIT_JOKEN = PI_ImpData("HAIT_JOKEN").ToString

                PO_HdStruct.END_YMD = PI_ImpData("END_YMD").ToString
                If Trim(PI_ImpData("HENK_TIME").ToString) <> "" Then
                    PO_HdStruct.HENK_TIME = PI_ImpData("HENK_TIME").ToString.Substring(0, 2) & ":" & PI_ImpData("HENK_TIME").ToString.Substring(2, 2)
                Else
                    PO_HdStruct.HENK_TIME = ""
                End If
                If Trim(PI_ImpData("HENK_KBN").ToString) = "" Then
                    PO_HdStruct.HENK_KBN = "2000"
                Else
                    PO_HdStruct.HENK_KBN = PI_ImpData("HENK_KBN").ToString
                End If
                PO_HdStruct.HENK_JOKEN = PI_ImpData("HENK_JOKEN").ToString
                PO_HdStruct.KIKAN = PI_ImpData("KIKAN").ToString
                PO_HdStruct.TIKU_CD = PI_ImpData("TIKU_CD").ToString
                PO_HdStruct.TOKSK_CD = PI_ImpData("TOKSK_CD").ToString
                ' Billing code from the customer master; left at its initialized value when no
                ' customer was found.
                If CInt(PI_ImpData("TokskLstIdx")) >= 0 Then
                    PO_HdStruct.SEQSK_CD = g_TokskLst(CInt(PI_ImpData("TokskLstIdx"))).TokskMst.SEQSK_CD.Trim
                End If
                PO_HdStruct.TOKSK_NM1 = PI_ImpData("TOKSK_NM1").ToString.Trim
                PO_HdStruct.TOKSK_NM2 = PI_ImpData("TOKSK_NM2").ToString.Trim
                PO_HdStruct.GOTANTOU = PI_ImpData("GOTANTOU").ToString
                PO_HdStruct.TOKSK_TNO = PI_ImpData("TOKSK_TNO").ToString
                ' Enum casts of the values SetImportDataDefault copied from the customer master.
                PO_HdStruct.GENKAKE_FL = CType(PI_ImpData("GENKAKE_FL"), FKDef.genmGenKakeFl)
                PO_HdStruct.TAX_PROC_FL = CType(PI_ImpData("TAX_PROC_FL"), FKDef.genmTaxProcFl)
                PO_HdStruct.TAN_CD = PI_ImpData("TAN_CD").ToString
                PO_HdStruct.BUKA_CD = PI_ImpData("BUKA_CD").ToString
                PO_HdStruct.JIGYOU_CD = PI_ImpData("JIGYOU_CD").ToString
                PO_HdStruct.KENMEI = PI_ImpData("KENMEI").ToString.Trim
                PO_HdStruct.NOUNYU_CD = PI_ImpData("NOUNYU_CD").ToString.Trim
                PO_HdStruct.NOUNYU_NM1 = PI_ImpData("NOUNYU_NM1").ToString.Trim
                PO_HdStruct.NOUNYU_NM2 = PI_ImpData("NOUNYU_NM2").ToString.Trim
                PO_HdStruct.POST_NO = PI_ImpData("POST_NO").ToString.Trim
                PO_HdStruct.ADR1 = PI_ImpData("ADR1").ToString.Trim
                PO_HdStruct.ADR2 = PI_ImpData("ADR2").ToString.Trim
                PO_HdStruct.TELNO = PI_ImpData("TELNO").ToString.Trim
                PO_HdStruct.TEKI_CD = PI_ImpData("TEKI_CD").ToString.Trim
                PO_HdStruct.TEKI_NM1 = PI_ImpData("TEKI_NM1").ToString.Trim
                PO_HdStruct.TEKI_NM2 = PI_ImpData("TEKI_NM2").ToString.Trim
                PO_HdStruct.MEMO = PI_ImpData("MEMO").ToString.Trim
                PO_HdStruct.TORIHIKI_HOU = PI_ImpData("TORIHIKI_HOU").ToString.Trim
                PO_HdStruct.SIHARAI_CD = PI_ImpData("SIHARAI_CD").ToString.Trim
                PO_HdStruct.MOKUTEKI_CD = PI_ImpData("MOKUTEKI_CD").ToString.Trim
                PO_HdStruct.CHECK_FL = 0
                PO_HdStruct.DENHA_FL = 0
                ' IMPORT_FL Tran marks the slip as imported. The bulk delete query filters on this
                ' same flag.
                PO_HdStruct.IMPORT_FL = FKDef.genmImportFl.Tran
                PO_HdStruct.INPMAN = gstrInpMan

                If CInt(PI_ImpData("TokskLstIdx")) >= 0 Then
                    ' Amount and tax rounding flags come from the customer. The body builders pass
                    ' them to AutoCalc_Kin and AutoCalc_LineZei.
                    PO_HdStruct.KNG_HSU_FL = g_TokskLst(CInt(PI_ImpData("TokskLstIdx"))).TokskMst.KNG_HSU_FL
                End If
                If CInt(PI_ImpData("TokskLstIdx")) >= 0 Then
                    PO_HdStruct.TAX_HSU_FL = g_TokskLst(CInt(PI_ImpData("TokskLstIdx"))).TokskMst.TAX_HSU_FL
                End If

                PO_HdStruct.CNTER_Tok = -1

                ' Add tells the slip class to insert the header rather than update it.
                PO_HdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add
            End If

            If bError Then
                ret = -50
            Else
                ret = 0
            End If


        Catch ex As Exception
            Dim st As New StackTrace() ' 現在のスタック トレースを取得
            Dim sf As StackFrame = st.GetFrame(0) ' 現在のスタック フレームを取得
            PO_ErrMsg = _
                ex.Message & vbNewLine & vbNewLine & _
                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                sf.GetMethod.Name

        End Try
        SetJyuStructForAdd = ret
    End Function

    ''' <summary>CSVから受注レコードの内容に読み替えて構造体にセット(明細部)</summary>
    ''' <param name="PO_ImpData"   >(OUT)取り込んだレコードの情報</param>
    ''' <param name="PO_HdStruct"  >(INP)受注伝票ヘッダー構造体</param>
    ''' <param name="PO_BdStruct"  >(OUT)受注伝票明細構造体</param>
    ''' <param name="PI_BodySeq"   >(INP)項目行の順を表す整数</param>
    ''' <param name="PO_ErrMsg"    >(OUT)エラーメッセージ</param>
    ''' <returns                   > 0  :正常終了 
    ''' <returns                   > 0以外:異常終了</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function SetJyuBdStructForAdd(ByRef PO_ImpData As DataRow _
                                       , ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                       , ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd _
                                       , ByVal PI_BodySeq As Integer _
                                       , ByRef PO_ErrMsg As String _
                                       ) As Integer

        Const THIS_PROC_NAME As String = "受注明細構造体設定(新規追加用)"

        ' Returns 0, -50 when a calculation failed (each failure is logged against the row), or
        ' -255 on an exception or a failed period lookup.
        Dim ret As Integer = -255
        Dim wRet As Integer

        Dim wTekiyouYmd As String = ""

        Dim wMatchIdxHin As Integer
        Dim wHinKeyNum As Integer
        Dim wMatchIdxTnk As Integer

        Dim bError As Boolean = False

        Dim valSURtype As Decimal
        Dim valKINtype As Decimal

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False 'False
            ' JMEI_SEQ and LINE_NO both take the running sequence, so body lines are numbered 1,
            ' 2, 3 in slip order.
            PO_BdStruct.JMEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq

            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.SYUKKA_FL = genmSyukkaFl.Mi
            ' The warehouse is carried only when a product was found. ImportDataErrChk_Jyu has
            ' already cleared it for kinds that must not have one.
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim
            End If
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                ' The product-kind class decides below whether the rental period lookup runs.
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If

            ' Typed values are taken as stored in the row; Option Strict Off lets the object
            ' convert on assignment.
            PO_BdStruct.SUR = PO_ImpData("SUR")
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
            PO_BdStruct.TANKA = PO_ImpData("TANKA")
            '直接入力項目に設定されていれば取込データを設定（除）
            If IsKoumokuSelected("KIN") Then
                ' The amount comes from the file when KIN is an import column. Otherwise it is
                ' computed from quantity and unit price with the customer's rounding flag.
                PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))
            Else
                '未指定時は、個数、単価より金額を再計算する
                wRet = AutoCalc_Kin(PO_BdStruct.SUR, PO_BdStruct.TANKA, _
                                    PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg)
                ' A calculation failure is logged against the file line and makes the result -50,
                ' but the other fields are still filled.
                If wRet <> 0 Then
                    Call AddToImpErrLst(m_ImpErrLst, _
                                        CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                    bError = True
                End If
            End If
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            PO_BdStruct.CHECK_MK = PO_ImpData("CHECK_MK")
            PO_BdStruct.KOUSEI_SUR = PO_ImpData("KOUSEI_SUR")
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString
            ' The tax rate is taken at the slip start date, not at the order date.
            wTekiyouYmd = PO_HdStruct.START_YMD


            ' FK14_GetZeirit picks the rate in force at that date for the line's tax code.
            ' AutoCalc_LineZei then fills ZEIOFF and ZEI from the amount using the customer's tax
            ' handling and rounding.
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, wTekiyouYmd)
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, _
                            PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                Call AddToImpErrLst(m_ImpErrLst, _
                            CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                bError = True
            End If
            ' Lump-sum tax starts at zero on every line; UpdateJyuStruct may set it on one line
            ' per rate group.
            PO_BdStruct.IKKATUZEI = 0
            'レンタルで一括記帳可(値引行項目を含む)の時　かつ　貸出期間に終了日が指定されていた時 貸出期間の確認を行う
            If PO_BdStruct.HIN_SYU_BNR = genmHinSyuBnr.Rent_Ikkatu AndAlso PO_HdStruct.END_YMD.Trim <> "" Then
                Dim wKikanCd As String = ""
                ' Finds the first rental period of this product that covers start to return date,
                ' and its name becomes KIKAN. ReadFromDB True reloads the product's periods from
                ' the database on each call. A lookup error returns -255 for the line.
                If GetMatchIdxFromKikanTnkLst(PO_BdStruct.HIN_CD, PO_HdStruct.START_YMD, PO_HdStruct.END_YMD, wMatchIdxHin, wHinKeyNum, wKikanCd, PO_ErrMsg, True) <> 0 Then
                    GoTo Exit_Function
                End If
                ' Stays empty when no period covers the range.
                PO_BdStruct.KIKAN = wKikanCd
            End If


            '直接入力項目に設定されていれば取込データを設定(除)
            If IsKoumokuSelected("GENTANKA") Then
                PO_BdStruct.GENTANKA = PO_ImpData("GENTANKA")
            Else
                ' Without a cost unit price column the product master decides. The last purchase
                ' price is used when GENKA_HOU is LastSir, and HGEN_TNK_NUKI whenever that leaves
                ' 0.
                If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                    Dim whg As Decimal = g_HinLst(CInt(PO_ImpData("HinLstIdx"))).HinMst.HGEN_TNK_NUKI
                    Dim whg_hou As genmGenkaHou = g_HinLst(CInt(PO_ImpData("HinLstIdx"))).HinMst.GENKA_HOU

                    '前回仕切単価を取得する場合
                    If whg_hou = genmGenkaHou.LastSir Then
                        ' GetLastSirTnk uses the slip date, tax handling and rate to place the
                        ' last purchase price in GENTANKA.
                        If GetLastSirTnk(PO_BdStruct.HIN_CD, PO_HdStruct.TAX_PROC_FL,
                                     PO_BdStruct.ZEIRIT, PO_HdStruct.DEN_YMD,
                                     PO_BdStruct.GENTANKA, PO_ErrMsg) <> 0 Then
                            Call AddToImpErrLst(m_ImpErrLst,
                                         CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                            bError = True
                        End If
                    End If
                    ' Applies whenever GENTANKA is 0 at this point, whichever cost method the
                    ' product uses.
                    If PO_BdStruct.GENTANKA = 0 Then PO_BdStruct.GENTANKA = whg
                End If
            End If
            '直接入力項目に設定されていれば取込データを設定(除)
            If IsKoumokuSelected("GENKA") Then
                PO_BdStruct.GENKA = PO_ImpData("GENKA")
            Else
                '未指定時は、個数、原単価より原価金額を再計算する
                wRet = AutoCalc_Genka(PO_BdStruct.SUR, PO_BdStruct.GENTANKA,
                                      PO_BdStruct.Hin_GENKA_HOU,
                                      PO_HdStruct.KNG_HSU_FL, PO_BdStruct.GENKA, PO_ErrMsg)
                ' The cost amount is recomputed from quantity and cost unit price unless GENKA is
                ' an import column.
                If wRet <> 0 Then
                    Call AddToImpErrLst(m_ImpErrLst,
                                        CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                    bError = True
                End If
            End If
            '原価計算に関わらず消費税再計算（「一行納品と区分があるため」
            If AutoCalc_LineZei(PO_BdStruct.GENKA, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, _
                            PO_BdStruct.GEN_ZEIOFF, PO_BdStruct.GEN_ZEI, PO_ErrMsg) <> 0 Then
                Call AddToImpErrLst(m_ImpErrLst, _
                            CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                bError = True
            End If

            PO_BdStruct.INPMAN = gstrInpMan

            PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

            If bError Then
                ret = -50
            Else
                ret = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace() ' 現在のスタック トレースを取得
            Dim sf As StackFrame = st.GetFrame(0) ' 現在のスタック フレームを取得
            PO_ErrMsg = _
                ex.Message & vbNewLine & vbNewLine & _
                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                sf.GetMethod.Name

        End Try

Exit_Function:
        SetJyuBdStructForAdd = ret

    End Function
#End Region

End Module

Module MDL_C22_003_Jyu

    ''' <summary>
    ''' Message record filled just before each g_Errmsg.Add and reinitialized before reuse during
    ''' the import.
    ''' </summary>
    Private m_OneErrMsg As MDL_C22_Main.gtypErrMsg                     '１件のエラー内容

    ''' <summary>
    ''' Read and write counters of the current import, copied to the caller after the commit.
    ''' </summary>
    Private m_SyoriCnt As MDL_C22_Main.gtypSyoriCnt


    '=========================================================================================
    '機能      :売上データの値納品書の新規追加を行うために、受注の明細（値納品書）データを１行設定する
    '           
    '詳細内容  :
    '           
    '引数      :  
    '           ByRef PO_ImpData As System.Data.DataRow        : (O)取込データ
    '           ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd     : (O)受注ヘッダデータ
    '           ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd     : (O)受注ボディデータ
    '           ByVal PI_BodySeq As Integer                    : (I)行番号
    '           ByRef PO_ErrMsg As String                 　     (O)エラーメッセージ
    '
    '戻り値    :終了コード
    '
    '備考　　　:
    '=========================================================================================
    Private Function SetJyuBdStructForAdd_Nebiki(ByRef PO_ImpData As System.Data.DataRow _
                                               , ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                               , ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd _
                                               , ByVal PI_BodySeq As Integer _
                                               , ByRef PO_ErrMsg As String) As Integer

        ' Discount lines follow the price, amount and tax steps of regular lines, but get no
        ' warehouse, rental period or cost values. Returns C_NORMAL, -50 on a calculation error,
        ' or -255.
        Dim iRet As Integer = -255
        Dim sKijyunDate As String = ""
        Dim bErrExist As Boolean = False

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            PO_BdStruct.JMEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.SYUKKA_FL = FKDef.genmSyukkaFl.Mi
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString()
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString()
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString()
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If
            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))
            PO_BdStruct.KOUSEI_SUR = CDec(PO_ImpData("KOUSEI_SUR"))
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim

            PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))
            If IsKoumokuSelected("KIN") = True Then
                PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))
            Else
                ' Same amount rule as regular lines: KIN from the file when selected, otherwise
                ' computed.
                If AutoCalc_Kin(PO_BdStruct.SUR, PO_BdStruct.TANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg) <> C_NORMAL Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                    bErrExist = True
                End If
            End If

            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))

            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString()

            '基準日には伝票の処理日を使用する。
            sKijyunDate = PO_HdStruct.START_YMD

            '税率を取得する。
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, sKijyunDate)

            ' Line tax uses the rate at the slip start date, as for regular lines.
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> C_NORMAL Then
                AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                bErrExist = True
            End If

            PO_BdStruct.IKKATUZEI = 0
            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

            If bErrExist = True Then
                iRet = -50
            Else
                iRet = C_NORMAL
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        End Try

        SetJyuBdStructForAdd_Nebiki = iRet

    End Function

    '=========================================================================================
    '機能      :売上データの経費納品書の新規追加を行うために、納品書データを１行設定する
    '           
    '詳細内容  :
    '           
    '引数      :  
    '           ByRef PO_ImpData As System.Data.DataRow         : (O)取込データ
    '           ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd      : (O)受注ヘッダデータ
    '           ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd     : (O)受注ボディデータ
    '           ByVal PI_BodySeq As Integer                     : (I)行番号
    '           ByRef PO_ErrMsg As String                        : (O)エラーメッセージ
    '
    '戻り値    :終了コード
    '           
    '           
    '
    '備考　　　:
    '=========================================================================================
    Private Function SetJyuBdStructForAdd_Keihi(ByRef PO_ImpData As System.Data.DataRow _
                                               , ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                               , ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd _
                                               , ByVal PI_BodySeq As Integer _
                                               , ByRef PO_ErrMsg As String) As Integer

        ' Expense lines (413, 433) are built exactly like discount lines; only the slip kind
        ' copied from the row differs.
        Dim iRet As Integer = -255
        Dim sKijyunDate As String = ""
        Dim bErrExist As Boolean = False

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            PO_BdStruct.JMEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.SYUKKA_FL = FKDef.genmSyukkaFl.Mi
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString()
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString()
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString()
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If
            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))
            PO_BdStruct.KOUSEI_SUR = CDec(PO_ImpData("KOUSEI_SUR"))
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim

            PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))
            If IsKoumokuSelected("KIN") = True Then
                PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))
            Else
                If AutoCalc_Kin(PO_BdStruct.SUR, PO_BdStruct.TANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg) <> C_NORMAL Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                    bErrExist = True
                End If
            End If

            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))

            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString()

            '基準日には伝票の処理日を使用する。
            sKijyunDate = PO_HdStruct.START_YMD

            '税率を取得する。
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, sKijyunDate)

            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> C_NORMAL Then
                AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                bErrExist = True
            End If

            PO_BdStruct.IKKATUZEI = 0
            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

            If bErrExist = True Then
                iRet = -50
            Else
                iRet = C_NORMAL
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        End Try

        SetJyuBdStructForAdd_Keihi = iRet

    End Function

    '=========================================================================================
    '機能      :売上データの摘要の新規追加を行うために、受注の明細（摘要）データを１行設定する
    '           
    '詳細内容  :
    '           
    '           
    '引数      :  
    '           ByRef PO_ImpData As System.Data.DataRow         : (O)取込データ
    '           ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd      : (O)受注ヘッダデータ
    '           ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd     : (O)受注ボディデータ
    '           ByVal PI_BodySeq As Integer                     : (I)行番号
    '           ByRef PO_ErrMsg As String                  　     (O)エラーメッセージ
    '
    '戻り値    :終了コード
    '
    '備考　　　:
    '=========================================================================================
    Private Function SetJyuBdStructForAdd_Tekiyou(ByRef PO_ImpData As System.Data.DataRow _
                                               , ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                               , ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd _
                                               , ByVal PI_BodySeq As Integer _
                                               , ByRef PO_ErrMsg As String) As Integer

        ' Remark lines keep only the text fields and check mark. Product, quantity, money and tax
        ' are forced empty or zero, and the zero rate keeps these lines out of rounding and tax
        ' lines in UpdateJyuStruct. Returns C_NORMAL unless an exception occurs.
        Dim iRet As Integer = -255

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            PO_BdStruct.JMEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.SYUKKA_FL = FKDef.genmSyukkaFl.Mi

            PO_BdStruct.SOUKO_CD = ""
            PO_BdStruct.HIN_CD = ""
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString()
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString()
            PO_BdStruct.HIN_SYU_CD = ""
            PO_BdStruct.SUR = 0
            PO_BdStruct.TANI_NM = ""
            PO_BdStruct.KOUSEI_SUR = 0

            PO_BdStruct.TANKA = 0
            PO_BdStruct.KIN = 0

            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))

            PO_BdStruct.KAZEI_CD = ""
            PO_BdStruct.ZEIRIT = 0
            PO_BdStruct.ZEIOFF = 0

            PO_BdStruct.ZEI = 0

            PO_BdStruct.IKKATUZEI = 0

            PO_BdStruct.GENTANKA = 0
            PO_BdStruct.GENKA = 0
            PO_BdStruct.GEN_ZEIOFF = 0
            PO_BdStruct.GEN_ZEI = 0

            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

            iRet = C_NORMAL

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        End Try

        SetJyuBdStructForAdd_Tekiyou = iRet

    End Function

    '=========================================================================================
    '機能      :受注データの内消費税行の計算および登録する
    '           
    '詳細内容  :
    '           PI_Toksk     : 得意先マスタ取得済の場合、設定する。なければNothing値を設定。  (I)
    '           
    '引数      :  ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd   : (I/O)受注ヘッダデータ
    '           　PI_Toksk　As CLS_M32_Toksk.gtypToksk         : (I)得意先マスタ情報       
    '           　PI_MaxBodySeq As Integer　                   : (I)更新開始行No
    '           ByRef PO_ErrMsg As String                　     (O)エラーメッセージ
    '
    '戻り値    :終了コード
    '
    '備考　　　:
    '=========================================================================================
    Private Function UpdateJyuStruct(ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                         , ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk _
                                         , ByVal PI_MaxBodySeq As Integer _
                                         , ByRef PO_ErrMsg As String) As Integer

        ' Returns C_NORMAL, or -255 when totalling or tax calculation fails. The header's Bd list
        ' is changed in place.
        Dim iRet As Integer = -255
        Dim stJyuBd As New CLS_D06_Jyu.gtypJyuBd
        Dim iLoop1 As Integer
        Dim bAutoCalcZei As Boolean = False
        Dim sDenkuCd As String = ""
        ' Tax lines are numbered from gunyTAX_LAST_LINE_NO onward, separately from body line
        ' numbers.
        Dim iLineNo As Integer = gunyTAX_LAST_LINE_NO
        Dim typZeiritFour() As typTotalByZeirit

        Try
            PO_ErrMsg = ""

            ' A new global total list for each slip, so totals of earlier slips are not carried
            ' over; AutoCalcDenpyoZei works on this list.
            g_TotalByZeirit = New List(Of typTotalByZeirit)

            '各行の課税コードまたは税込区分、税率、消費税を税集計構造体にセットする
            For iLoop1 = 0 To PO_HdStruct.Bd.Count - 1

                stJyuBd = PO_HdStruct.Bd(iLoop1)

                ' Each line adds its amount and taxes to the group for its tax code and rate.
                If AddToTotalByZeirit(stJyuBd.KAZEI_CD, "", stJyuBd.ZEIRIT, stJyuBd.KIN, stJyuBd.ZEIOFF, stJyuBd.ZEI, CType(False, Boolean), "", PO_ErrMsg) <> C_NORMAL Then
                    Exit Try
                End If

            Next iLoop1

            ' Only the three slip-level tax modes get slip rounding; other modes go straight to
            ' the tax line step.
            Select Case PO_HdStruct.TAX_PROC_FL

                Case FKDef.genmTaxProcFl.DenUti

                    If AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, _
                                             PO_HdStruct.TAX_HSU_FL, _
                                             PO_ErrMsg, False) <> C_NORMAL Then
                        '税計算エラー
                        Exit Try
                    End If
                    bAutoCalcZei = True

                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto

                    If AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, _
                                             PO_HdStruct.TAX_HSU_FL, _
                                             PO_ErrMsg, False) <> C_NORMAL Then
                        '税計算エラー
                        Exit Try
                    End If
                    bAutoCalcZei = True

            End Select

            If bAutoCalcZei = True Then

                '得意先の税区分（内消費税　or 外消費税）に係わらず、明細行の金額から合計税額の端数分
                'を算出し、各税率の金額を再計算する
                For iLoop1 = 0 To g_TotalByZeirit.Count - 1
                    ' Groups with a zero rate, such as those of remark lines, are skipped.
                    If g_TotalByZeirit(iLoop1).ZEIRIT <> 0 Then

                        For i As Integer = 0 To PO_HdStruct.Bd.Count - 1

                            stJyuBd = PO_HdStruct.Bd(i)

                            ' The rounding difference goes to the first line of the group only,
                            ' and the inner loop then stops.
                            If stJyuBd.KAZEI_CD = g_TotalByZeirit(iLoop1).KAZEI_CD _
                                AndAlso stJyuBd.ZEIRIT = g_TotalByZeirit(iLoop1).ZEIRIT Then

                                If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                    ' Inclusive tax moves the difference from ZEIOFF into ZEI,
                                    ' keeping their sum: with HasuuZei 1, ZEIOFF 1000 and ZEI 80
                                    ' become 999 and 81.
                                    stJyuBd.ZEIOFF -= g_TotalByZeirit(iLoop1).HasuuZei
                                    stJyuBd.ZEI += g_TotalByZeirit(iLoop1).HasuuZei
                                    stJyuBd.IKKATUZEI = g_TotalByZeirit(iLoop1).IKKATUZEI
                                Else
                                    ' Exclusive modes add the difference to ZEI only.
                                    stJyuBd.ZEI += g_TotalByZeirit(iLoop1).HasuuZei
                                End If
                                ' Stored back so the Bd list holds the adjusted line.
                                PO_HdStruct.Bd(i) = stJyuBd
                                Exit For
                            End If

                        Next
                    End If
                Next iLoop1
            End If

            '消費税行の伝区コードを設定する。
            Select Case PO_HdStruct.GENKAKE_FL

                ' Tax line slip kind is 971 for cash customers and 961 for all others.
                Case FKDef.genmGenKakeFl.Cash
                    sDenkuCd = "971"

                Case Else
                    sDenkuCd = "961"

            End Select

            '外の時は、消費税行を追加していく
            If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then

                ' Tax lines are added only for the two exclusive modes; inclusive slips keep their
                ' tax inside the body lines.
                If g_TotalByZeirit.Count > 0 Then

                    '端数丸め結果を元に、消費税行を追加する
                    typZeiritFour = (From n In g_TotalByZeirit _
                                              Order By n.KAZEI_CD, n.ZEIRIT _
                                              Select n).ToArray


                    ' Groups are sorted by tax code, then rate, so tax lines appear in a fixed
                    ' order. Example: three body lines leave PI_MaxBodySeq at 4, and two non-zero
                    ' rate groups add tax lines with sequences 4 and 5.
                    For iLoop1 = 0 To typZeiritFour.Count - 1

                        If typZeiritFour(iLoop1).ZEIRIT <> 0 Then
                            ' The line carries the tax product code, the kind code found at import
                            ' start, and the group's code, rate and lump-sum tax; other fields
                            ' keep their initialized values.
                            stJyuBd.Initialize()
                            stJyuBd.JMEI_SEQ = PI_MaxBodySeq
                            stJyuBd.LINE_NO = iLineNo
                            stJyuBd.DENKU_CD = sDenkuCd
                            stJyuBd.HIN_CD = gunyZEI_CD
                            stJyuBd.HIN_NM1 = "消費税"
                            stJyuBd.HIN_SYU_CD = g_sHinSyuCd_Zei
                            stJyuBd.KAZEI_CD = typZeiritFour(iLoop1).KAZEI_CD
                            stJyuBd.ZEIRIT = typZeiritFour(iLoop1).ZEIRIT
                            stJyuBd.IKKATUZEI = typZeiritFour(iLoop1).IKKATUZEI
                            stJyuBd.INPMAN = gstrInpMan
                            stJyuBd.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

                            PO_HdStruct.Bd.Add(stJyuBd)
                            PI_MaxBodySeq += 1
                            iLineNo += 1
                        End If

                    Next iLoop1
                End If
            End If

            iRet = C_NORMAL

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        End Try

        UpdateJyuStruct = iRet

    End Function

#Region "一括インポートの一括削除用処理"

    '=========================================================================================
    '機能      :一括削除の条件に一致する受注データを一括削除する
    '           売上が発生している受注データがあれば、エラーログを作成する
    '
    '引数      :PI_OwnerForm       : (I)親フォーム
    '          :PI_ErrLogFullPath  : (I)エラーログのフルパス
    '          :PO_ErrMsg          : (O)エラーメッセージ
    '
    '戻り値    :終了コード
    '
    '備考　　　:
    '=========================================================================================
    Public Function DataDeleteJyu(ByVal PI_OwnerForm As System.Windows.Forms.Form _
                                , ByVal PI_ErrLogFullPath As String _
                                , ByRef PO_ErrMsg As String) As Integer

        ' Returns C_NORMAL after deleting, -50 when some selected slips already have shipments
        ' (nothing is deleted), 15 when no slip matches, 100 on cancel, and -255 otherwise.
        Dim iRet As Integer = -255
        Dim iRtn As Integer
        Dim eRet As Com01Def.Com01Err
        Dim sSvrTime As String
        Dim bTranBegun As Boolean = False
        Dim frmSyori As FRM_COM09_001 = Nothing
        Dim dsData As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' Only m_ImpErrLst is reset; it collects the order numbers that block deletion.
            m_ImpErrLst.Clear()

            frmSyori = New FRM_COM09_001(PI_OwnerForm, True, New String() {"削除データの読み込み", "受注データの削除"})
            ' Stage 0 counts two steps: the shipment check and the slip search.
            frmSyori.ShowProgress(0, 0, 2)

            ' Server time is taken once and passed to every delete.
            sSvrTime = gcnnMain.GetSvrTime(False)

            '売上が発生している受注データを検索する
            Dim sSql As String = MakeSqlJyuSyukka_Check(PO_ErrMsg)
            dsData = New DataSet
            ' The query from MakeSqlJyuSyukka_Check returns the selected imported slips that have
            ' shipment records.
            eRet = gcnnMain.ExecuteAdapter(sSql, dsData, "")

            Select Case eRet

                ' Ok is the branch where such slips were found. Each one is logged, and deletion
                ' does not start.
                Case Com01Def.Com01Err.Ok

                    For iLoop1 As Integer = 0 To dsData.Tables(0).Rows.Count - 1
                        ' Each blocking slip is reported by its order number.
                        AddToImpDataErrLst_Delete(m_ImpErrLst, "受注番号:" & dsData.Tables(0).Rows(iLoop1)("JYU_NO").ToString.Trim, "売上が発生しているため、このデータを削除できません。")
                    Next iLoop1

                    If MakeErrLogFile_Delete(m_ImpErrLst, PI_ErrLogFullPath) <> C_NORMAL Then
                        m_OneErrMsg.strErrMsg = "一括削除データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                    Else
                        m_OneErrMsg.strErrMsg = "一括削除データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                    End If
                    g_Errmsg.Add(m_OneErrMsg)

                    iRet = -50

                ' Inv is the branch that goes on to deletion.
                Case Com01Def.Com01Err.Inv

                    frmSyori.CountUp(0)
                    Application.DoEvents()

                    If frmSyori.CancelClicked Then
                        iRet = 100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                    '削除対象の受注伝票を取得する
                    Dim lstJyuHd As New List(Of CLS_D06_Jyu.gtypJyuHd)
                    ' GetDenpyoLst selects the slips to delete using the conditions in
                    ' g_clsJyu.m_Joken; 15 means none matched.
                    iRtn = g_clsJyu.GetDenpyoLst(lstJyuHd, PO_ErrMsg, True)
                    If iRtn <> C_NORMAL Then
                        If iRtn = 15 Then
                            iRet = 15
                            PO_ErrMsg = "指定した条件に一致する一括削除対象の受注伝票が存在しません。"
                        Else
                            PO_ErrMsg = "一括削除対象の受注伝票の検索に失敗しました。"
                        End If
                        Exit Try
                    End If

                    frmSyori.CountUp(0)
                    Application.DoEvents()

                    If frmSyori.CancelClicked Then
                        iRet = 100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                    'トランザクション開始
                    eRet = gcnnMain.BeginTrans()
                    If eRet <> Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = "トランザクションの開始に失敗しました。"
                        Exit Try
                    End If
                    bTranBegun = True

                    frmSyori.ShowProgress(1, 0, lstJyuHd.Count)

                    For iLoop1 As Integer = 0 To lstJyuHd.Count - 1

                        ' A failed delete leaves bTranBegun set, so the Finally block undoes the
                        ' deletes already done.
                        iRtn = g_clsJyu.DeleteOneDenpyo(lstJyuHd(iLoop1), sSvrTime, False, PO_ErrMsg)
                        If iRtn <> C_NORMAL Then
                            Exit Try
                        End If

                        frmSyori.ShowProgress(1, iLoop1 + 1, lstJyuHd.Count)
                        Application.DoEvents()

                        ' Cancelling partway also rolls back, so either all selected slips are
                        ' deleted or none are.
                        If frmSyori.CancelClicked Then
                            iRet = 100
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If

                    Next iLoop1

                    lstJyuHd.Clear()

                    gcnnMain.Commit()
                    bTranBegun = False

                    iRet = C_NORMAL

                ' Any other adapter result is treated as a failed search.
                Case Else

                    PO_ErrMsg = "一括削除対象の受注出荷履歴の検索に失敗しました。"

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name

        Finally
            'エラーが発生していれば、トランザクションをロールバックする
            If bTranBegun = True Then
                gcnnMain.RollBack()
                bTranBegun = False
            End If

            Try
                If frmSyori IsNot Nothing Then
                    frmSyori.Close()
                    frmSyori = Nothing
                End If
            Catch exClose As Exception
            End Try

            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch exDispose As Exception
            End Try

        End Try

        DataDeleteJyu = iRet

    End Function

    '=========================================================================================
    '機能      :一括削除対象の受注出荷履歴の検索で使用するSQL文字列を作成する
    '
    '
    '引数      : PO_ErrMsg      - O - エラーメッセージ
    '
    '戻り値    :作成したSQL文字列
    '
    '備考　　　:
    '
    '=========================================================================================
    Private Function MakeSqlJyuSyukka_Check(ByRef PO_ErrMsg As String) As String

        ' Builds a DISTINCT list of imported order slips with at least one shipment record,
        ' joining header, body and shipment rows on company, slip number and body sequence. Each
        ' optional condition ends in AND and the company condition always comes last, so the WHERE
        ' clause is complete whichever options are empty.
        Dim sSql As New StringBuilder

        sSql.Length = 0

        sSql.AppendLine("SELECT DISTINCT ")
        sSql.AppendLine(" JH.KAISYA_CD, ")
        sSql.AppendLine(" JH.JDATA_NO, ")
        sSql.AppendLine(" JH.JYU_NO ")
        sSql.AppendLine("FROM ")
        sSql.AppendLine(" D06_JYU_HD AS JH ")
        sSql.AppendLine("INNER JOIN D07_JYU_BD AS JB ON ")
        sSql.AppendLine(" (JH.KAISYA_CD = JB.KAISYA_CD AND ")
        sSql.AppendLine("  JH.JDATA_NO = JB.JDATA_NO) ")
        sSql.AppendLine("INNER JOIN D08_JYU_SYUKKA AS JS ON ")
        sSql.AppendLine(" (JB.KAISYA_CD = JS.KAISYA_CD AND ")
        sSql.AppendLine("  JB.JMEI_SEQ = JS.JMEI_SEQ AND ")
        sSql.AppendLine("  JB.JDATA_NO = JS.JDATA_NO) ")
        sSql.AppendLine("WHERE ")
        With g_clsJyu.m_Joken
            If .JyuNo_Fr <> "" Then
                ' The order number is padded on the left with spaces to nine characters before
                ' comparison: "123" becomes six spaces followed by "123".
                sSql.AppendLine(" JH.JYU_NO = '" & Com06_ForSql(.JyuNo_Fr.Trim().PadLeft(9), False) & "' AND ")
            End If
            If .Trk_Ymd_Fr <> "" Then
                ' The registration date range includes both ends.
                sSql.AppendLine(" JH.TRK_YMD >= '" & Com06_ForSql(.Trk_Ymd_Fr, False) & "' AND ")
            End If
            If .Trk_Ymd_To <> "" Then
                sSql.AppendLine(" JH.TRK_YMD <= '" & Com06_ForSql(.Trk_Ymd_To, False) & "' AND ")
            End If
            ' Only slips carrying the imported flag set by SetJyuStructForAdd are considered.
            sSql.AppendLine(" JH.IMPORT_FL = " & CType(FKDef.genmImportFl.Tran, String) & " AND ")
            sSql.AppendLine(" JH.KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")

        End With
        sSql.AppendLine("ORDER BY ")
        sSql.AppendLine(" JH.JDATA_NO ASC ")

        MakeSqlJyuSyukka_Check = sSql.ToString()

    End Function

#End Region

    '=========================================================================================
    '機能      :一括インポートによる受注データの一括登録をする
    '           受注データを有している場合、Ｄ－０６、Ｄ－０７の各データに登録する
    '
    '詳細内容　:
    '          
    '引数      :PI_frmSyori        : (I)処理中画面
    '          :PO_ErrMsg          : (O)エラーメッセージ
    '          :PO_SaiWrnMsg       : (O)警告メッセージ
    '
    '戻り値    :終了コード
    '
    '備考　　　:
    '=========================================================================================
    Private Function InsertJyuDataFromList(ByRef PI_frmSyori As FRM_COM09_001 _
                                            , ByRef PO_ErrMsg As String _
                                            , ByRef PO_SaiWrnMsg As String) As Integer

        ' Returns C_NORMAL when all slips were inserted, 100 on cancel, -150 or -100 from
        ' InsertOneDenpyo, and -255 for any other failure. DataImport_Jyu commits or rolls back
        ' the transaction.
        Dim iRet As Integer = -255
        Dim iRtn As Integer
        Dim sSvrTime As String

        Try

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            '***************************************
            'DBへの登録処理
            '***************************************
            sSvrTime = gcnnMain.GetSvrTime(False)

            ' Stage 2 progress counts slips.
            PI_frmSyori.ShowProgress(2, 0, m_JyuHdLst.Count)

            '受注データ（D06、D07）を登録する
            For iLoop1 As Integer = 0 To m_JyuHdLst.Count - 1

                'DBへの登録処理
                iRtn = g_clsJyu.InsertOneDenpyo(m_JyuHdLst(iLoop1), sSvrTime, False, PO_ErrMsg, PO_SaiWrnMsg)

                Select Case iRtn

                    ' Cancel is polled after each successful slip. Returning 100 leads
                    ' DataImport_Jyu to roll back all slips inserted so far.
                    Case C_NORMAL

                        PI_frmSyori.ShowProgress(2, iLoop1 + 1, m_JyuHdLst.Count)
                        Application.DoEvents()

                        If PI_frmSyori.CancelClicked Then
                            iRet = 100
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If

                        '伝票件数をカウント
                        m_SyoriCnt.WriteCnt += 1

                        Exit Select

                    Case -150, -100

                        iRet = iRtn
                        '処理中断
                        Exit Try

                    Case Else

                        ' Other failures leave -255, with the text from InsertOneDenpyo in
                        ' PO_ErrMsg.
                        Exit Try
                End Select
            Next iLoop1

            iRet = C_NORMAL

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally

        End Try

        InsertJyuDataFromList = iRet

    End Function

End Module

Partial Module MDL_C22_003_Jyu

    ''' <summary>
    ''' One product's rental period price rows, cached in m_KikanTnk so a product is read from the
    ''' database once per import unless a reload is requested.
    ''' </summary>
    Private Structure typKikanTnkOneHin
        Dim HIN_CD As String
        Dim KikanTnkLst As List(Of CLS_M61_KikanTnk.gtypKikanTnk)

        ''' <summary>
        ''' Gives each entry a new list of its own, so entries never share one.
        ''' </summary>
        Public Sub Initialize()
            HIN_CD = ""
            KikanTnkLst = New List(Of CLS_M61_KikanTnk.gtypKikanTnk)
            KikanTnkLst.Clear()
        End Sub
    End Structure

    ''' <summary>
    ''' Finds or loads a product's period price rows and returns the entry's position in m_KikanTnk
    ''' through PO_Idx. An entry without rows reports index 0, and PI_ReadFromDB drops and reloads a
    ''' cached entry. Returns 0, or -255 on a read failure or an exception.
    ''' </summary>
    Private Function AddToKikanTnkLst_OneHin(ByVal PI_HinCd As String, ByRef PO_Idx As Integer, ByRef PO_ErrMsg As String _
                                             , Optional PI_ReadFromDB As Boolean = False) As Integer
        AddToKikanTnkLst_OneHin = -255

        Dim stcHin As New typKikanTnkOneHin

        Try
            PO_Idx = -1
            PO_ErrMsg = ""

            'Listから指定された品目コード情報を検索
            For i_Ken = 0 To m_KikanTnk.Count - 1
                ' Codes are compared trimmed, so padded and unpadded codes find the same entry.
                If m_KikanTnk(i_Ken).HIN_CD.Trim = PI_HinCd.Trim Then
                    If PI_ReadFromDB Then
                        ' On a reload request the cached entry is removed and the search stops,
                        ' falling through to the database read.
                        m_KikanTnk.RemoveAt(i_Ken)
                        Exit For
                    Else
                        ' A cached product without rows reports index 0 instead of its own
                        ' position.
                        If m_KikanTnk(i_Ken).KikanTnkLst.Count = 0 Then
                            'データ無し
                            PO_Idx = 0
                        Else
                            PO_Idx = i_Ken
                        End If
                        AddToKikanTnkLst_OneHin = 0
                        Exit Function
                    End If
                End If
            Next

            '貸出期間単価情報の取得
            stcHin.Initialize()
            stcHin.HIN_CD = PI_HinCd.Trim
            Dim iRtn As Integer
            ' GetKikanTnk returns 0 with rows and 15 when the product has none; any other value
            ' aborts.
            iRtn = g_clsKikanTnk.GetKikanTnk(stcHin.HIN_CD, stcHin.KikanTnkLst, PO_ErrMsg)
            Select Case iRtn
                Case 0
                    m_KikanTnk.Add(stcHin)
                    ' Position of the entry just appended.
                    PO_Idx = m_KikanTnk.Count - 1
                    GoTo End_sub
                Case 15
                    ' The product is cached with an empty list so later calls do not query again,
                    ' and index 0 is reported.
                    stcHin.KikanTnkLst.Clear()
                    m_KikanTnk.Add(stcHin)
                    PO_Idx = 0
                    ' When reloading, rows stored without a product code are read into the list of
                    ' the entry at index 0, the entry returned for products without rows of their
                    ' own.
                    If PI_ReadFromDB = True Then
                        '品目コード無しの全件情報読込み（先頭に読込み）
                        If g_clsKikanTnk.GetKikanTnk_HinCdNasi(m_KikanTnk(0).KikanTnkLst, PO_ErrMsg) < 0 Then
                            Exit Function
                        End If
                    End If
                Case Else
                    Exit Function
            End Select

End_sub:
            AddToKikanTnkLst_OneHin = 0
            Exit Function

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                              & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                              & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Finds the first period of a product whose length, counted from the start date, reaches the
    ''' end date, and returns its position and name. Returns 0 also when nothing matches or a date
    ''' is invalid; PO_KikanIdx then stays -1 and PO_KikanNm is unchanged. Returns -255 when loading
    ''' failed or on an exception.
    ''' </summary>
    Private Function GetMatchIdxFromKikanTnkLst(ByVal PI_HinCd As String, ByVal PI_StartYmd As String, ByVal PI_EndYmd As String _
                                                , ByRef PO_HinIdx As Integer _
                                                , ByRef PO_KikanIdx As Integer, ByRef PO_KikanNm As String _
                                                , ByRef PO_ErrMsg As String, Optional PI_ReadFromDB As Boolean = False) As Integer

        GetMatchIdxFromKikanTnkLst = -255

        Try

            PO_HinIdx = -1
            PO_KikanIdx = -1
            PO_ErrMsg = ""

            'Listから指定された品目コード分貸出期間単価登録内容を読込み
            If AddToKikanTnkLst_OneHin(PI_HinCd.Trim, PO_HinIdx, PO_ErrMsg, PI_ReadFromDB) <> 0 Then Exit Function

            Dim dtStart As Date
            Dim dtWk As Date
            ' Both dates must be valid. Otherwise no period is searched and the call still counts
            ' as success.
            If Com06.Com06_CheckYmd(PI_StartYmd) = 0 AndAlso Com06.Com06_CheckYmd(PI_EndYmd) = 0 Then
                dtStart = Com06.Com06_ToDate(PI_StartYmd, False)
                dtWk = Com06.Com06_ToDate(PI_EndYmd, False)
            Else
                GetMatchIdxFromKikanTnkLst = 0
                Exit Function
            End If

            With m_KikanTnk(PO_HinIdx)
                ' Periods are tried in list order, so the first one long enough wins.
                For i_Kikan = 0 To .KikanTnkLst.Count - 1
                    ' Each period is measured from the start date again.
                    dtWk = dtStart
                    With .KikanTnkLst(i_Kikan)
                        ' Months are added before days. With TO_MON 1 and TO_DAY 3, from the 10th
                        ' of a month the period ends on the 13th of the next month, and an end
                        ' date on or before that matches.
                        If .TO_MON > 0 Then dtWk = dtWk.AddMonths(.TO_MON)
                        If .TO_DAY > 0 Then dtWk = dtWk.AddDays(.TO_DAY)
                    End With

                    ' The end date string is compared with the yyyyMMdd text of the period end, so
                    ' it must be in that same form for the comparison to order correctly.
                    If PI_EndYmd <= dtWk.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo) Then
                        PO_KikanIdx = i_Kikan
                        PO_KikanNm = m_KikanTnk(PO_HinIdx).KikanTnkLst(i_Kikan).KIKAN_NM
                        Exit For
                    End If
                Next
            End With

            GetMatchIdxFromKikanTnkLst = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                              & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                              & sf.GetMethod.Name
        End Try

    End Function

End Module
