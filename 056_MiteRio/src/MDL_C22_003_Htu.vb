' Imports purchase-order slips from a delimited text file and bulk-deletes slips that were created
' by import. DataImport_Htu runs three progress stages in order. ReadImportDataToList parses each
' line into the HtuImp DataTable, validating every selected item and filling master defaults.
' MakeHtuLst groups those rows by IMP_KEY into header and body structures and adds tax lines.
' InsertHtuDataFromList then writes the slips inside one transaction, and module fields carry
' state from stage to stage, so MakeKoumokuList_Htu must first build g_labelList_Htu, from which
' the table columns are made.
Imports System.IO


Module MDL_C22_003_Htu

    ''' <summary>
    ''' Scratch message for g_Errmsg. Most uses call Initialize, fill strErrMsg and then add it to
    ''' g_Errmsg, so one field serves every message of an import or delete run.
    ''' </summary>
    Private m_OneErrMsg As gtypErrMsg
    Private m_SyoriCnt As gtypSyoriCnt          '処理件数
    Private m_ImpDataErrLst As New System.Collections.Generic.List(Of typImpErr)         '伝票を作成できる条件を満たさない発注入力テーブルからのデータを保持するリストに追加
    ''' <summary>
    ''' Holds the IMP_KEY of each row that failed validation while reading. One key can appear
    ''' several times, once per bad row. MakeHtuLst compares each slip's key against this list so it
    ''' can reject whole slips rather than single lines.
    ''' </summary>
    Private m_ImpDataErrLst_Den As New System.Collections.Generic.List(Of typImpErr_Den)         '伝票を作成できる条件を満たさない発注入力テーブルからのデータを保持するリストに追加
    ''' <summary>
    ''' Output of MakeHtuLst and input of InsertHtuDataFromList. It holds one header structure per
    ''' accepted slip, with its body lines and any tax lines in Bd.
    ''' </summary>
    Private m_HtuHdLst As New System.Collections.Generic.List(Of CLS_D21_Htu.gtypHtuHd)    '発注明細入力テーブルからのデータをこのリストに追加して、データを保持する
    ''' <summary>
    ''' Each entry pairs a one-based line number with a message. A non-empty list drives the -50
    ''' results of DataImport_Htu and is written to the error log. DataDeleteHtu reuses it for slip
    ''' numbers that cannot be deleted.
    ''' </summary>
    Private m_ImpErrLst As New System.Collections.Generic.List(Of typImpErr)             'コントロールマスタに存在しない値／型が一致しない値はこのリストに追加
    ''' <summary>
    ''' Cleared at the start of each import and read only after the commit in DataImport_Htu. There,
    ''' a non-empty list turns the result into 10 and is written to the same log path used for
    ''' errors.
    ''' </summary>
    Private m_ImpWrnLst As New System.Collections.Generic.List(Of typImpErr)             '丸め処理等のシステム的に修正した警告メッセージはこのリストに納める
    ''' <summary>
    ''' Disposed and recreated at the start of every import. ReadImportDataToList adds the HtuImp
    ''' table to it only after the whole file is read, so a read that stops early leaves it without
    ''' that table.
    ''' </summary>
    Private m_ds_ImpHtu As DataSet = Nothing
    ''' <summary>
    ''' The HtuImp table being built. Its columns come from SetData_DataTable using g_labelList_Htu.
    ''' The code here also writes helper columns into it: RowIdxInTxtFile, IMP_KEY and the master
    ''' list indexes named *LstIdx.
    ''' </summary>
    Private m_dtImp As DataTable = Nothing

    ''' <summary>
    ''' Rebuilds g_labelList_Htu, the catalogue of import items, in four groups told apart by
    ''' isKoumokuType. Type 3 holds hidden items, 0 the core slip and line items, 1 the header items
    ''' on a grid, and 2 the body items on a grid. Each group is a Do loop whose Select maps an
    ''' index to one item and leaves on Case Else, so the case list alone fixes each group's length.
    ''' Returns 0, or -255 with PO_ErrMsg set.
    ''' </summary>
    Public Function MakeKoumokuList_Htu(ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255
        Dim OneKmk As MDL_C22_001.KoumokuDef = Nothing

        Try
            PO_ErrMsg = ""
            ' Cleared first so repeated calls rebuild the list rather than append duplicate items.
            g_labelList_Htu.Clear()

            ''項目列：発注ヘッダー項目
            Dim labelIdx As Integer = -1
            Do
                labelIdx += 1
                OneKmk = New MDL_C22_001.KoumokuDef
                OneKmk.Initialize()
                ' Type 3 items have an empty grid point, are never visible and are always marked
                ' selected. SetImportDataDefault fills their values from the supplier and staff
                ' masters, and from FK14_GetZeirit for ZEIRIT, not from file fields.
                OneKmk.isKoumokuType = 3
                OneKmk.labelPoint = New Point
                OneKmk.labelVisible = False
                OneKmk.isSelected = True

                Select Case labelIdx
                    Case 0
                        OneKmk.labelTag = "BUKA_CD"
                        OneKmk.labelText = "部課ｺｰﾄﾞ"
                        OneKmk.colType = enmColType.str
                    Case 1
                        OneKmk.labelTag = "JIGYOU_CD"
                        OneKmk.labelText = "事業所ｺｰﾄﾞ"
                        OneKmk.colType = enmColType.str
                    Case 2
                        OneKmk.labelTag = "GENKAKE_FL"
                        OneKmk.labelText = "現掛区分"
                        OneKmk.colType = enmColType.int
                    Case 3
                        OneKmk.labelTag = "TAX_PROC_FL"
                        OneKmk.labelText = "税処理区分"
                        OneKmk.colType = enmColType.int
                    Case 4
                        OneKmk.labelTag = "ZEIRIT"
                        OneKmk.labelText = "消費税等率"
                        OneKmk.colType = enmColType.int
                    Case Else
                        Exit Do
                End Select
                ' The Add test is the same in every group: an index that leaves labelText empty
                ' adds nothing. In this group every index up to Case Else sets a label.
                If OneKmk.labelText <> "" Then g_labelList_Htu.Add(OneKmk)
            Loop

            ''項目列：発注明細項目 Start
            labelIdx = -1
            Do
                labelIdx += 1
                OneKmk = New MDL_C22_001.KoumokuDef
                OneKmk.Initialize()
                OneKmk.isKoumokuType = 0

                Select Case labelIdx
                    Case 0
                        ' HTU_NO is offered only when slip numbers are entered by hand. Otherwise
                        ' labelText stays empty and the Add test skips it, so index 0 of this
                        ' group yields no item.
                        If g_Saiban.SaibanHou_Htu = genmSaibanHou.Nyuryoku Then
                            OneKmk.labelTag = "HTU_NO"
                            OneKmk.labelText = "発注No"
                            ' Items flagged isHdCol feed the slip key. ReadImportDataToNewRow_Htu
                            ' appends the stored value of each such selected item to IMP_KEY, and
                            ' rows with equal keys become one slip. In this group that covers
                            ' HTU_NO, DEN_YMD, SIRSK_CD, START_YMD and HAIT_YMD.
                            OneKmk.isHdCol = True

                        End If
                    Case 1
                        OneKmk.labelTag = "DEN_YMD"
                        OneKmk.labelText = "発注日"
                        OneKmk.colType = enmColType.str
                        OneKmk.isHdCol = True

                    Case 2
                        OneKmk.labelTag = "SIRSK_CD"
                        OneKmk.labelText = "仕入先コード"
                        OneKmk.colType = enmColType.str
                        OneKmk.isHdCol = True

                    Case 3
                        OneKmk.labelTag = "START_YMD"
                        OneKmk.labelText = "開始日"
                        OneKmk.colType = enmColType.str
                        OneKmk.isHdCol = True

                    Case 4
                        OneKmk.labelTag = "HAIT_YMD"
                        OneKmk.labelText = "配達日"
                        OneKmk.colType = enmColType.str
                        OneKmk.isHdCol = True

                    Case 5
                        OneKmk.labelTag = "HIN_CD"
                        OneKmk.labelText = "商品コード"
                        OneKmk.colType = enmColType.str

                    Case 6
                        OneKmk.labelTag = "SOUKO_CD"
                        OneKmk.labelText = "倉庫コード"
                        OneKmk.colType = enmColType.str

                    Case 7
                        OneKmk.labelTag = "SUR"
                        OneKmk.labelText = "発注数量"
                        OneKmk.colType = enmColType.dec

                    Case 8
                        OneKmk.labelTag = "TANKA"
                        OneKmk.labelText = "発注単価"
                        OneKmk.colType = enmColType.dec

                    Case Else
                        Exit Do
                End Select
                If OneKmk.labelText <> "" Then g_labelList_Htu.Add(OneKmk)
            Loop
            '項目列：発注明細項目 End

            ''項目列：発注ヘッダー項目
            labelIdx = -1
            Do
                labelIdx += 1
                OneKmk = New MDL_C22_001.KoumokuDef
                OneKmk.Initialize()
                OneKmk.isKoumokuType = 1
                ' Header items sit on a grid filled column by column, seven rows per column. X is
                ' the whole part of labelIdx/7 and Y is labelIdx Mod 7, so index 11 (KIKAN) lands
                ' at (1, 4) and index 16 (KENMEI) at (2, 2). Math.Floor is needed because / on two
                ' Integers gives a Double.
                OneKmk.labelPoint = New Point(CInt(Math.Floor(labelIdx / 7)), labelIdx Mod 7)
                OneKmk.labelVisible = True
                ' Every item in this group is a key item. Two rows that differ in any selected
                ' header value therefore become separate slips.
                OneKmk.isHdCol = True

                Select Case labelIdx
                    Case 0
                        OneKmk.labelTag = "HTU_STATE"
                        OneKmk.labelText = "状況"
                        OneKmk.colType = enmColType.int
                    Case 1
                        OneKmk.labelTag = "SIYO_NITTEI"
                        OneKmk.labelText = "使用日程"
                        OneKmk.colType = enmColType.str
                    Case 2
                        OneKmk.labelTag = "HAIT_TIME"
                        OneKmk.labelText = "納品時刻"
                        OneKmk.colType = enmColType.str
                    Case 3
                        OneKmk.labelTag = "HAIT_KBN"
                        OneKmk.labelText = "配達区分"
                        OneKmk.colType = enmColType.str
                    Case 4
                        OneKmk.labelTag = "HAIT_JOKEN"
                        OneKmk.labelText = "配達条件"
                        OneKmk.colType = enmColType.str
                    Case 5
                        OneKmk.labelTag = "TAN_CD"
                        OneKmk.labelText = "担当者コード"
                        OneKmk.colType = enmColType.str
                    Case 7
                        OneKmk.labelTag = "END_YMD"
                        OneKmk.labelText = "返却日"
                        OneKmk.colType = enmColType.str
                    Case 8
                        OneKmk.labelTag = "HENK_TIME"
                        OneKmk.labelText = "返却時刻"
                        OneKmk.colType = enmColType.str
                    Case 9
                        OneKmk.labelTag = "HENK_KBN"
                        OneKmk.labelText = "返却区分"
                        OneKmk.colType = enmColType.str
                    Case 10
                        OneKmk.labelTag = "HENK_JOKEN"
                        OneKmk.labelText = "返却条件"
                        OneKmk.colType = enmColType.str
                    Case 11
                        OneKmk.labelTag = "KIKAN"
                        OneKmk.labelText = "期間"
                        OneKmk.colType = enmColType.str
                    Case 14
                        OneKmk.labelTag = "TIKU_CD"
                        OneKmk.labelText = "地区コード"
                        OneKmk.colType = enmColType.str
                    Case 15
                        OneKmk.labelTag = "GOTANTOU"
                        OneKmk.labelText = "先方担当者"
                        OneKmk.colType = enmColType.str
                    Case 16
                        OneKmk.labelTag = "KENMEI"
                        OneKmk.labelText = "件名"
                        OneKmk.colType = enmColType.str
                    Case 21
                        OneKmk.labelTag = "CHOKUSO_CD"
                        OneKmk.labelText = "直送先コード"
                        OneKmk.colType = enmColType.str
                    Case 22
                        OneKmk.labelTag = "CHOKUSO_NM1"
                        OneKmk.labelText = "直送先名１"
                        OneKmk.colType = enmColType.str
                    Case 23
                        OneKmk.labelTag = "CHOKUSO_NM2"
                        OneKmk.labelText = "直送先名２"
                        OneKmk.colType = enmColType.str
                    Case 24
                        OneKmk.labelTag = "POST_NO"
                        OneKmk.labelText = "直送先郵便番号"
                        OneKmk.colType = enmColType.str
                    Case 25
                        OneKmk.labelTag = "ADR1"
                        OneKmk.labelText = "直送先住所１"
                        OneKmk.colType = enmColType.str
                    Case 26
                        OneKmk.labelTag = "ADR2"
                        OneKmk.labelText = "直送先住所２"
                        OneKmk.colType = enmColType.str
                    Case 27
                        OneKmk.labelTag = "TELNO"
                        OneKmk.labelText = "直送先電話番号"
                        OneKmk.colType = enmColType.str
                    Case 28
                        OneKmk.labelTag = "TEKI_CD"
                        OneKmk.labelText = "摘要コード"
                        OneKmk.colType = enmColType.str
                    Case 29
                        OneKmk.labelTag = "TEKI_NM1"
                        OneKmk.labelText = "摘要名１"
                        OneKmk.colType = enmColType.str
                    Case 30
                        OneKmk.labelTag = "TEKI_NM2"
                        OneKmk.labelText = "摘要名２"
                        OneKmk.colType = enmColType.str
                    Case 31
                        OneKmk.labelTag = "MEMO"
                        OneKmk.labelText = "メモ"
                        OneKmk.colType = enmColType.str
                    Case 32
                        OneKmk.labelTag = "TORIHIKI_HOU"
                        OneKmk.labelText = "取引方法"
                        OneKmk.colType = enmColType.str
                    ' These indices are gaps. The Select does nothing, labelText stays empty and
                    ' no item is added, but the index still advances, so a grid cell is left
                    ' empty. Index 43 is the first to reach Case Else and ends the loop.
                    Case 6, 12, 13, 17, 18, 19, 20, 33, 34, 35, 36, 37, 38, 39, 40, 41, 42
                    Case Else
                        Exit Do
                End Select
                If OneKmk.labelText <> "" Then g_labelList_Htu.Add(OneKmk)
            Loop
            ''項目列：発注ボディ項目 Start
            labelIdx = -1
            Do
                labelIdx += 1
                OneKmk = New MDL_C22_001.KoumokuDef
                OneKmk.Initialize()
                OneKmk.isKoumokuType = 2
                ' Body items use a six-row grid: index 12 (BIKOU) gives (2, 0) and index 14
                ' (CHECK_MK) gives (2, 2).
                OneKmk.labelPoint = New Point(CInt(Math.Floor(labelIdx / 6)), labelIdx Mod 6)
                OneKmk.labelVisible = True

                Select Case labelIdx
                    Case 0
                        OneKmk.labelTag = "DENKU_CD"
                        OneKmk.labelText = "伝区コード"
                        OneKmk.colType = enmColType.str
                    Case 1
                        OneKmk.labelTag = "HIN_NM1"
                        OneKmk.labelText = "品名"
                        OneKmk.colType = enmColType.str
                    Case 2
                        OneKmk.labelTag = "KIKAKU"
                        ' The caption for KIKAKU comes from gstrKIKAKU_TITLE rather than fixed
                        ' text. The same title is used in KIKAKU's length error message.
                        OneKmk.labelText = gstrKIKAKU_TITLE
                        OneKmk.colType = enmColType.str
                    Case 3
                        OneKmk.labelTag = "HIN_SYU_CD"
                        OneKmk.labelText = "商品種別ｺｰﾄﾞ"
                        OneKmk.colType = enmColType.str
                    Case 4
                        OneKmk.labelTag = "TANI_NM"
                        OneKmk.labelText = "単位"
                        OneKmk.colType = enmColType.str
                    Case 6
                        OneKmk.labelTag = "KIN"
                        OneKmk.labelText = "発注金額"
                        OneKmk.colType = enmColType.dec
                    Case 7
                        OneKmk.labelTag = "KAZEI_CD"
                        OneKmk.labelText = "課税区分コード"
                        OneKmk.colType = enmColType.str
                    Case 12
                        OneKmk.labelTag = "BIKOU"
                        OneKmk.labelText = "備考"
                        OneKmk.colType = enmColType.str
                    Case 13
                        OneKmk.labelTag = "BIKOU2"
                        OneKmk.labelText = "備考２"
                        OneKmk.colType = enmColType.str
                    Case 14
                        OneKmk.labelTag = "CHECK_MK"
                        OneKmk.labelText = "チェックマーク"
                        OneKmk.colType = enmColType.int
                    ' More gap indices that reserve empty cells. Index 36 is the first to reach
                    ' Case Else.
                    Case 5, 8, 9, 10, 11, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35
                    Case Else
                        Exit Do
                End Select
                If OneKmk.labelText <> "" Then g_labelList_Htu.Add(OneKmk)
            Loop
            '項目列：発注ボディ項目 End

            rtn = 0


        Catch ex As Exception
            ' On any exception, PO_ErrMsg gets the exception message, the declaring class and the
            ' current method's name. Frame 0 of a new StackTrace is the method itself. The same
            ' pattern ends every method in this module.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' Runs one whole import. Returns 0 on success and 10 when slips were stored but warnings
    ''' exist. Returns -50 after data errors were logged, unless a later insert succeeds. Returns
    ''' 100 when the user cancelled, -100 or -150 as passed up from slip insertion, and -255 for
    ''' other failures. PO_ErrMsg and g_Errmsg carry the messages.
    ''' </summary>
    Public Function DataImport_Htu(ByVal PI_OwnerForm As Form, ByVal PI_FullPath As String, ByVal PI_IsIncludeHeader As Boolean,
                              ByVal PI_ErrLogFullPath As String, ByVal PI_ErrImportFullPath As String, ByVal PI_JikkouLogFullPath As String,
                              ByVal PI_CaractorCode As enmCharactorCode, ByVal PI_Separator As Char,
                              ByRef PO_SyoriCnt As gtypSyoriCnt, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim intRtn As Integer
        Dim blnTransactionStart As Boolean = False  'Exit Functionに来た場合にTransactionしているかを表す変数
        Dim frmCom09 As FRM_COM09_001 = Nothing
        Dim sw As StreamWriter = Nothing

        Try

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            ' Both counters are reset here. m_SyoriCnt is copied to PO_SyoriCnt only after a
            ' commit, so every run that does not commit returns zero counts.
            PO_SyoriCnt.Initialize()

            m_SyoriCnt.Initialize()

            ' Replacing the DataSet keeps a table from an earlier import out of this run;
            ' ReadImportDataToList adds a fresh HtuImp table later.
            If Not m_ds_ImpHtu Is Nothing Then
                m_ds_ImpHtu.Dispose()
                m_ds_ImpHtu = Nothing
            End If
            m_ds_ImpHtu = New DataSet

            m_HtuHdLst.Clear()
            m_ImpErrLst.Clear()
            m_ImpWrnLst.Clear()
            m_ImpDataErrLst_Den.Clear()

            ' g_Errmsg and g_sHinSyuCd_Zei are globals shared with other code. Clearing them here
            ' makes the messages and the tax product category reflect this run only.
            g_Errmsg.Clear()
            g_sHinSyuCd_Zei = ""

            ''発注入力データを格納する消費税計上用の商品分類コードを取得
            intRtn = FK02_Search_Hin(gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            ' A result of 0 means the tax product gunyZEI_CD was found, and its category is later
            ' placed on the tax lines UpdateHtuStruct creates. A positive result leaves the
            ' category empty and the import continues. A negative result ends the import.
            If intRtn = 0 Then
                g_sHinSyuCd_Zei = gusrFK02_Hin.HIN_SYU_CD

            ElseIf intRtn < 0 Then
                GoTo Err_Exit
            End If

            ' Loads the slip-type codes into g_DenkuAll, which FK07_GetDenkuIdx later searches to
            ' validate DENKU_CD. A result of 15 is reported as missing master data, and any
            ' nonzero result ends the import.
            intRtn = FK07_SetDenkuLst("0", g_DenkuAll, Nothing, PO_ErrMsg, 1, "", False)
            If intRtn <> 0 Then
                If intRtn = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & "（発注伝区マスタのデータが不足しています。）"
                End If
                GoTo Err_Exit
            End If

            ''選択項目をセット
            ClearKoumokuSelected()

            ' Marks each item of the chosen layout as selected; IsKoumokuSelected later decides
            ' from this whether a value comes from the file or from master defaults. The order of
            ' Koumoku_Htu is also the field order expected on each file line.
            For intKmk As Integer = 0 To m_Koumoku.Koumoku_Htu.Count - 1
                SetKoumokuSelected(m_Koumoku.Koumoku_Htu(intKmk).ID)
            Next

            ' The three captions match stage numbers 0, 1 and 2 given to ShowProgress by the
            ' reading, building and inserting steps.
            frmCom09 = New FRM_COM09_001(PI_OwnerForm, True, {"インポートファイルの読み込み", "登録する伝票データの内容を作成", m_SyoriNm(CInt(m_taisyo)) & "データの登録"})


            Dim sLineArray(0) As String


            ' UTF-8 files are read with code page 65001 and every other setting uses code page 932
            ' (Shift_JIS). ReadAllLines loads the whole file. The array is kept and passed down,
            ' so MakeHtuLst can copy original lines into the unprocessed-data list.
            If PI_CaractorCode = enmCharactorCode.utf8 Then
                sLineArray = IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(65001))
            Else
                sLineArray = IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(932))
            End If
            intRtn = ReadImportDataToList(frmCom09, sLineArray, PI_Separator, PI_FullPath, PI_IsIncludeHeader, PO_ErrMsg)

            ' A reading result of 0 only means the lines were parsed. Rows may still carry errors,
            ' because rows that fail validation are added to the table anyway.
            Select Case intRtn
                Case 0
                    ' Rows with errors are still added, so zero rows means no non-blank data line
                    ' was found. Any collected errors are logged and the import stops.
                    If m_ds_ImpHtu.Tables("HtuImp").Rows.Count = 0 Then
                        ''取り込むべきデータが無い
                        If m_ImpErrLst.Count > 0 Then
                            rtn = -50
                            m_OneErrMsg.Initialize()
                            If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf &
                                                        "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf &
                                                        "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)
                        End If
                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                        GoTo Err_Exit
                    Else
                        ' In AllErr mode, any error found while reading stops the import before
                        ' slips are built. In the other mode the errors are carried forward and
                        ' reported after MakeHtuLst.
                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr AndAlso m_ImpErrLst.Count > 0 Then
                            rtn = -50
                            ''1件でもエラーがある場合は取込処理を中断する
                            m_OneErrMsg.Initialize()
                            If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf &
                                                        "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf &
                                                        "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)
                            PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                            GoTo Err_Exit

                        End If
                    End If

                Case 100
                    rtn = 100
                    GoTo Err_Exit

                ' Any other reading result still writes the collected errors to the log before
                ' leaving. This includes -255 from a failed structural check, lookup or
                ' conversion.
                Case Else
                    If m_ImpErrLst.Count > 0 Then
                        rtn = -50
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf &
                                                    "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf &
                                                    "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        g_Errmsg.Add(m_OneErrMsg)
                    End If
                    GoTo Err_Exit
            End Select
            ' Builds slips from the table rows. The check that follows reads m_ImpErrLst, which by
            ' then holds both reading errors and errors found while building.
            intRtn = MakeHtuLst(frmCom09, sLineArray, PI_IsIncludeHeader, PO_ErrMsg)

            Select Case intRtn
                Case 0
                    If m_ImpErrLst.Count > 0 Then
                        rtn = -50
                        ''ⅱ）エラーがある場合：処理中断／正常データのみで登録／エラーが出荷した時点で、そのデータを含めて残りを中断
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf &
                                                    "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf &
                                                    "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If

                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                            ''1件でもエラーがある場合は取込処理を中断する
                            m_OneErrMsg.strErrMsg = m_OneErrMsg.strErrMsg & vbCrLf & "取込処理を中断します。"
                            g_Errmsg.Add(m_OneErrMsg)
                            GoTo Err_Exit
                        Else
                            ''1件でもエラーがある場合は正常データのみで取込処理を行う
                            g_Errmsg.Add(m_OneErrMsg)

                            ''未処理分のインポートファイルを作成
                            m_OneErrMsg.Initialize()
                            ' m_ImpDataErrLst holds every line of each rejected slip plus the
                            ' header. The written file can therefore be corrected and imported
                            ' again by itself.
                            If MakeErrImportFile(m_ImpDataErrLst, PI_ErrImportFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを" & PI_ErrImportFullPath & " に作成しました。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)

                            ' If every slip was rejected there is nothing to insert, and the
                            ' result stays -50.
                            If m_HtuHdLst.Count = 0 Then
                                ''登録処理を行う発注伝票は1件も無い
                                PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                                GoTo Err_Exit
                            End If
                        End If
                    End If
                Case 100
                    rtn = 100
                    GoTo Err_Exit
                Case Else
                    GoTo Err_Exit
            End Select

            ''トランザクションの開始処理
            If gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo Err_Exit
            End If

            ''トランザクション中にセット

            blnTransactionStart = True
            ' The flag is set before inserting, so the Finally block rolls back all inserts if
            ' insertion fails, is cancelled or throws.
            intRtn = InsertHtuDataFromList(frmCom09, PO_ErrMsg, PO_SaiWrnMsg)
            Select Case intRtn
                Case 0
                    ''取込処理成功
                    gcnnMain.Commit()
                    ' Cleared right after Commit so the Finally block does not try to roll back a
                    ' transaction that was committed.
                    blnTransactionStart = False
                    PO_SyoriCnt = m_SyoriCnt
                    ' Warnings do not block the commit. They only change the result to 10 and
                    ' produce a log at the error log path.
                    If m_ImpWrnLst.Count > 0 Then
                        rtn = 10
                        If MakeErrLogFile(m_ImpWrnLst, PI_ErrLogFullPath) <> 0 Then
                            PO_ErrMsg = "取込データに警告がありましたが、" & vbCrLf &
                                                    "エラーログを作成できませんでした。"
                        Else
                            PO_ErrMsg = "取込データに警告がありました。" & vbCrLf &
                                                    "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                    Else
                        rtn = 0
                    End If

                ' -100 and -150 come from InsertOneDenpyo and 100 from a cancel. Each is returned
                ' unchanged after the rollback in Finally.
                Case 100, -150, -100
                    '取込処理中断
                    rtn = intRtn
                    GoTo Err_Exit
                Case Else
                    GoTo Err_Exit
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            ' Leaving Catch with GoTo still runs Finally first, so the rollback and the closing of
            ' the progress form happen on every exit path.
            GoTo Err_Exit

        Finally
            ' Reached on every exit. A set flag means a transaction was begun but not committed.
            If blnTransactionStart = True Then
                gcnnMain.RollBack()
                blnTransactionStart = False
            End If

            ''''＝＝＝後始末
            ' ----- 使用しているオブジェクトを破棄
            Try
                ' Each cleanup step has its own empty Try, so a failure while closing the form
                ' neither stops the next cleanup nor replaces the function's result.
                If Not frmCom09 Is Nothing Then
                    frmCom09.Close()
                    frmCom09 = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If Not sw Is Nothing Then
                    sw.Close()
                    sw = Nothing
                End If
            Catch ex As Exception
            End Try


        End Try

Err_Exit:
        Return rtn


    End Function
    ''' <summary>
    ''' Stage 0 turns each non-blank line of PO_sLineArray into one HtuImp row. For each line it
    ''' splits on PI_Separator, strips enclosing quotes and validates each selected field by
    ''' position, then fills defaults, runs the cross-field checks and stores IMP_KEY. Rows with
    ''' errors are still added, and their key is recorded in m_ImpDataErrLst_Den. Returns 0, 100 on
    ''' cancel, or -255 when a structural check, lookup or decimal check fails.
    ''' </summary>
    Private Function ReadImportDataToList(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_sLineArray() As String,
                        ByVal PI_Separator As Char,
                    ByVal PI_FullPath As String, ByVal PI_IsIncludeHeader As Boolean,
                    ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim intFirstDetailRow As Integer = 0
        Dim sKoumoku() As String
        Dim blnErrFlg As Boolean = False
        Dim ImpErr As typImpErr_Den = Nothing
        Dim sBefImpKey As String = ""
        Dim OneKmk As KoumokuDef = Nothing
        Dim strImpKey As String = ""

        Try

            m_ImpDataErrLst.Clear()
            m_ImpDataErrLst_Den.Clear()

            PO_ErrMsg = ""

            ' With a header the first line is skipped. intBodyRow stays a zero-based index into
            ' the array in both cases.
            If PI_IsIncludeHeader = True Then
                intFirstDetailRow = 1
            Else
                intFirstDetailRow = 0
            End If

            PI_frmSyori.ShowProgress(0, 0, PO_sLineArray.Length)


            '' DataTableにインポートデータを格納
            ''取り込み結果格納用データテーブル作成
            m_dtImp = New DataTable("HtuImp")

            ''取り込み結果格納用データテーブルに項目追加
            If SetData_DataTable(g_labelList_Htu, m_dtImp, PO_ErrMsg) <> 0 Then
                GoTo Err_Exit
            End If

            '' 取り込んだファイルの行数をチェック
            If PO_sLineArray.Length < intFirstDetailRow Then
                PO_ErrMsg = "テキストファイル内に取込可能なデータがありません。"
                GoTo Err_Exit

            End If

            '' 改行チェック
            If KaigyoChk(PO_sLineArray, PI_Separator, intFirstDetailRow, PO_ErrMsg) <> 0 Then
                PO_ErrMsg = "取込データの項目の一部で改行コードが使用されている、" &
                            vbCrLf & "または「""」が前後どちらか一方にしかついていないため、インポートできません。" &
                            vbCrLf & "エラー原因を取り除いて再度取込して下さい。"
                GoTo Err_Exit
            End If


            ''インポートファイルの項目に足りない項目があるかチェック
            If KoumokuChk(PO_sLineArray, PI_Separator, m_ImpErrLst, intFirstDetailRow, PO_ErrMsg) <> 0 Then
                GoTo Err_Exit
            End If

            ''インポートファイルを読み込む
            For intBodyRow As Integer = intFirstDetailRow To PO_sLineArray.Length - 1
                ''１行読み込んだらインポートデータテーブルの1行としてDataRowに格納
                ''DataRowをインポートのデータテーブルに追加
                If PO_sLineArray(intBodyRow).Trim <> "" Then
                    Dim drNewRow As DataRow = m_dtImp.NewRow
                    blnErrFlg = False
                    strImpKey = ""

                    sKoumoku = Nothing
                    sKoumoku = Split(PO_sLineArray(intBodyRow), PI_Separator)

                    ' DeleteKakomi strips the enclosing quotes from the fields in place. Its
                    ' failure only flags the row as erroneous; reading goes on.
                    If DeleteKakomi(sKoumoku, m_ImpErrLst, intBodyRow, PO_ErrMsg) <> 0 Then
                        blnErrFlg = True
                    End If
                    drNewRow("RowIdxInTxtFile") = intBodyRow + 1

                    ' Field intKmk of the line is matched to item intKmk of Koumoku_Htu.
                    ' Validation problems only set blnErrFlg. A nonzero return means an unexpected
                    ' failure and ends reading with -255.
                    For intKmk As Integer = 0 To m_Koumoku.Koumoku_Htu.Count - 1
                        OneKmk.Initialize()
                        OneKmk = m_Koumoku.Koumoku_Htu(intKmk)

                        ''発注Noの取込形式のチェック
                        If ReadImportDataToNewRow_Htu(OneKmk, drNewRow, sKoumoku(intKmk).Trim,
                                    m_ImpErrLst, intBodyRow,
                                    blnErrFlg, strImpKey, PO_ErrMsg) <> 0 Then GoTo Err_Exit

                    Next

                    ' Defaults run after every field is read because they depend on indexes set
                    ' while reading, such as SirskLstIdx and HinLstIdx. The cross-field checks
                    ' then see the completed row, defaults included.
                    If SetImportDataDefault(drNewRow, m_ImpErrLst, intBodyRow,
                                    blnErrFlg, PO_ErrMsg) <> 0 Then GoTo Err_Exit

                    If ImportDataErrChk_Htu(drNewRow, m_ImpErrLst, intBodyRow, blnErrFlg, PO_ErrMsg) <> 0 Then
                        GoTo Err_Exit
                    End If

                    ' strImpKey was built field by field by ReadImportDataToNewRow_Htu from the
                    ' header items, in Koumoku_Htu order.
                    drNewRow("IMP_KEY") = strImpKey

                    If sBefImpKey <> drNewRow("IMP_KEY").ToString Then
                        sBefImpKey = drNewRow("IMP_KEY").ToString
                    End If

                    ' The row is still added below. Its recorded key lets MakeHtuLst reject the
                    ' whole slip the row belongs to, not just this line.
                    If blnErrFlg = True Then
                        ImpErr.Imp_Key = drNewRow("IMP_KEY").ToString
                        m_ImpDataErrLst_Den.Add(ImpErr)
                    End If

                    m_dtImp.Rows.Add(drNewRow)
                End If


                ' Progress and cancel are checked once per line. DoEvents lets the form handle the
                ' cancel button while the loop runs.
                PI_frmSyori.ShowProgress(0, intBodyRow + 1, PO_sLineArray.Length)
                Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    rtn = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Err_Exit
                End If
            Next

            ' The table joins the DataSet only once the whole file has been read. A cancelled or
            ' failed read therefore leaves m_ds_ImpHtu without HtuImp.
            m_ds_ImpHtu.Tables.Add(m_dtImp)

            rtn = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try
Err_Exit:
        Return rtn

    End Function
    ''' <summary>
    ''' Validates one field and stores it in the row under the item's ID. Errors are logged with the
    ''' one-based line number and set PO_blnErrFlg, yet the method still returns 0 for them. It
    ''' returns -255 only when a master lookup fails with something other than 15, the decimal check
    ''' returns -255, or an exception occurs. Finally it appends the stored value to PO_strImpKey
    ''' for header items.
    ''' </summary>
    Private Function ReadImportDataToNewRow_Htu(ByVal PI_OneKmk As KoumokuDef,
                                            ByRef PO_newRow As DataRow,
                                            ByVal PI_sImpCol As String,
                                            ByRef PO_ImpErrLst As List(Of typImpErr),
                                            ByVal PI_Row As Integer, ByRef PO_blnErrFlg As Boolean,
                                            ByRef PO_strImpKey As String, ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255
        Dim ret As Integer = 0
        Dim idx As Integer = -1

        Try
            Select Case PI_OneKmk.ID
                Case "HTU_NO"
                    PO_newRow("HTU_NO") = PI_sImpCol.Trim
                    ' Only under manual numbering is HTU_NO required and format-checked. Otherwise
                    ' whatever was stored is replaced by an empty HTU_NO in SetHtuStructForAdd.
                    If g_Saiban.SaibanHou_Htu = genmSaibanHou.Nyuryoku Then
                        If PO_newRow("HTU_NO").ToString = "" Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "発注Noが指定されていません。")
                            PO_blnErrFlg = True
                        Else
                            ret = CheckJyuHtuNo(CStr(PO_newRow("HTU_NO")), PO_ImpErrLst, PI_Row, "発注No", PO_ErrMsg)
                            If ret <> 0 Then
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If
                Case "DEN_YMD"
                    PO_newRow("DEN_YMD") = PI_sImpCol.Trim
                    If PO_newRow("DEN_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "発注日が指定されていません。")
                        PO_blnErrFlg = True

                    ElseIf Com06_CheckYmd(PO_newRow("DEN_YMD").ToString) <> 0 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "発注日が不正です。")
                        PO_blnErrFlg = True
                    Else
                        ''受発注入力可能年月日のチェック
                        ''自のチェック
                        If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" Then
                            If gunyINP_MIN_YMD_JYUHTU > PO_newRow("DEN_YMD").ToString Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "発注日が受発注入力可能年月日自(" &
                                               ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) &
                                               ")未満のため、取込処理できません。")
                                PO_blnErrFlg = True
                            End If
                        End If

                        ''至のチェック
                        If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" Then
                            If PO_newRow("DEN_YMD").ToString > gunyINP_MAX_YMD_JYUHTU Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "発注日が受発注入力可能年月日至(" &
                                               ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) &
                                               ")超のため、取込処理できません。")
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If

                Case "HTU_STATE"
                    ' The state must equal the numeric text of Hatyu or Yoyaku. Anything else,
                    ' including blank, is an error and stores 0, which keeps the later CInt in
                    ' SetHtuStructForAdd valid. When the item is not selected,
                    ' SetImportDataDefault stores Hatyu instead.
                    If (PI_sImpCol.Trim = CInt(genmHtuState.Hatyu).ToString) OrElse
                                (PI_sImpCol.Trim = CInt(genmHtuState.Yoyaku).ToString) Then
                        ''該当する内容が有る場合
                        PO_newRow("HTU_STATE") = PI_sImpCol.Trim

                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "状況が不正です。" &
                                       "(発注：" & CInt(genmHtuState.Hatyu).ToString & "、" &
                                       "予約：" & CInt(genmHtuState.Yoyaku).ToString & "が指定できます）")
                        PO_newRow("HTU_STATE") = 0
                        PO_blnErrFlg = True
                    End If

                Case "SIYO_NITTEI"
                    PO_newRow("SIYO_NITTEI") = PI_sImpCol.Trim
                    ' Com06_StrCut cuts the text to the given limit from the left, and the
                    ' messages show the limit counts bytes. A result that differs from the
                    ' original means the text was too long. Every length check in this method
                    ' works this way, so multibyte characters count more than once.
                    If Com06_StrCut(CStr(PO_newRow("SIYO_NITTEI")), 40, "L", False) <> CStr(PO_newRow("SIYO_NITTEI")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "使用日程が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "START_YMD"
                    PO_newRow("START_YMD") = PI_sImpCol.Trim
                    ' START_YMD and HAIT_YMD are required whenever they are imported.
                    ' ImportDataErrChk_Htu repeats the START_YMD test on every row.
                    If PO_newRow("START_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                        PO_blnErrFlg = True
                    End If
                    If PO_newRow("START_YMD").ToString <> "" Then
                        If Com06_CheckYmd(PO_newRow("START_YMD").ToString) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が不正です。")
                            PO_blnErrFlg = True

                        End If
                    End If
                Case "HAIT_YMD"
                    PO_newRow("HAIT_YMD") = PI_sImpCol.Trim
                    If PO_newRow("HAIT_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が指定されていません。")
                        PO_blnErrFlg = True
                    End If
                    If PO_newRow("HAIT_YMD").ToString <> "" Then
                        If Com06_CheckYmd(PO_newRow("HAIT_YMD").ToString) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case "HAIT_TIME"
                    PO_newRow("HAIT_TIME") = PI_sImpCol.Trim
                    If PO_newRow("HAIT_TIME").ToString <> "" Then
                        ' An empty time is allowed. A non-empty one must pass CheckTime, and
                        ' SetHtuStructForAdd later inserts a colon after its first two characters.
                        ret = CheckTime(CStr(PO_newRow("HAIT_TIME")), PO_ImpErrLst, PI_Row, "配達時刻", PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "HAIT_KBN"
                    PO_newRow("HAIT_KBN") = PI_sImpCol.Trim
                    If CStr(PO_newRow("HAIT_KBN")) <> "" Then
                        ret = CheckCode(CStr(PO_newRow("HAIT_KBN")), PO_ImpErrLst, PI_Row, "配達区分", PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(CStr(PO_newRow("HAIT_KBN")), 4, "L", False) <> CStr(PO_newRow("HAIT_KBN")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達区分が" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' Coded items follow one pattern: CheckCode validates the code's form, the
                        ' byte length is checked, then the AddTo lookup finds or adds the code's
                        ' master entry and returns its list index in idx. A result of 15 clears
                        ' the field and flags the row. Any other nonzero result stops reading.
                        ret = AddToHaihenKbnLst(CStr(PO_newRow("HAIT_KBN")), genmHaihenFl.UriHaitatu, g_HaitKbnLst, idx,
                                           PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If ret <> 0 Then
                            If ret = 15 Then
                                PO_newRow("HAIT_KBN") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                    End If
                    ' Stored even when the field is empty, in which case it is -1. idx is
                    ' reset because every lookup in this method shares it.
                    PO_newRow("HaitLstIdx") = idx
                    idx = -1

                Case "HAIT_JOKEN"
                    PO_newRow("HAIT_JOKEN") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("HAIT_JOKEN")), 40, "L", False) <> CStr(PO_newRow("HAIT_JOKEN")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達条件が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "END_YMD"
                    PO_newRow("END_YMD") = PI_sImpCol.Trim
                    If PO_newRow("END_YMD").ToString <> "" Then
                        If Com06_CheckYmd(PO_newRow("END_YMD").ToString) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                            PO_blnErrFlg = True

                        End If
                    End If
                Case "HENK_TIME"
                    PO_newRow("HENK_TIME") = PI_sImpCol.Trim
                    If PO_newRow("HENK_TIME").ToString <> "" Then
                        ret = CheckTime(CStr(PO_newRow("HENK_TIME")), PO_ImpErrLst, PI_Row, "返却時刻", PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "HENK_KBN"
                    PO_newRow("HENK_KBN") = PI_sImpCol.Trim
                    If CStr(PO_newRow("HENK_KBN")) <> "" Then
                        ret = CheckCode(CStr(PO_newRow("HENK_KBN")), PO_ImpErrLst, PI_Row, "配達区分", PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(CStr(PO_newRow("HENK_KBN")), 4, "L", False) <> CStr(PO_newRow("HENK_KBN")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却区分が" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ret = AddToHaihenKbnLst(CStr(PO_newRow("HENK_KBN")), genmHaihenFl.UriHenkyaku, g_HenkKbnLst, idx,
                                           PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If ret <> 0 Then
                            If ret = 15 Then
                                PO_newRow("HENK_KBN") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                    End If
                    PO_newRow("HenkLstIdx") = idx
                    idx = -1


                Case "HENK_JOKEN"
                    PO_newRow("HENK_JOKEN") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("HENK_JOKEN")), 40, "L", False) <> CStr(PO_newRow("HENK_JOKEN")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却条件が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "KIKAN"
                    PO_newRow("KIKAN") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("KIKAN")), 8, "L", False) <> CStr(PO_newRow("KIKAN")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "期間が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "TIKU_CD"
                    PO_newRow("TIKU_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("TIKU_CD")) <> "" Then
                        ret = CheckCode(CStr(PO_newRow("TIKU_CD")), PO_ImpErrLst, PI_Row, "地区", PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(CStr(PO_newRow("TIKU_CD")), 4, "L", False) <> CStr(PO_newRow("TIKU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "地区コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' A district code that resolves also stores TikuLstIdx.
                        ' SetImportDataDefault uses the supplier's district only when TIKU_CD is
                        ' not an import item.
                        ret = AddToTikuLst(CStr(PO_newRow("TIKU_CD")), g_TikuLst, idx,
                                           PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If ret <> 0 Then
                            If ret = 15 Then
                                PO_newRow("TIKU_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                    End If
                    PO_newRow("TikuLstIdx") = idx
                    idx = -1


                Case "SIRSK_CD"
                    PO_newRow("SIRSK_CD") = PI_sImpCol.Trim
                    ' The supplier code is required. Its master entry later supplies GENKAKE_FL,
                    ' TAX_PROC_FL, rounding flags and names, so much of the row depends on
                    ' SirskLstIdx.
                    If CStr(PO_newRow("SIRSK_CD")) = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        ret = CheckCode(CStr(PO_newRow("SIRSK_CD")), PO_ImpErrLst, PI_Row, "仕入先", PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(CStr(PO_newRow("SIRSK_CD")), 14, "L", False) <> CStr(PO_newRow("SIRSK_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ret = AddToSirskLst(CStr(PO_newRow("SIRSK_CD")), g_SirskLst, idx,
                                           PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If ret <> 0 Then
                            If ret = 15 Then
                                PO_newRow("SIRSK_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                    End If
                    PO_newRow("SirskLstIdx") = idx
                    idx = -1

                    ' A supplier that was found must also be marked in use. The index is tested
                    ' first because it stays -1 when the code was blank.
                    If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                        If g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case "GOTANTOU"
                    PO_newRow("GOTANTOU") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("GOTANTOU")), 20, "L", False) <> CStr(PO_newRow("GOTANTOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方担当者が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TAN_CD"
                    PO_newRow("TAN_CD") = PI_sImpCol.Trim
                    ' The staff code is required when imported. Its master entry later provides
                    ' BUKA_CD and JIGYOU_CD.
                    If CStr(PO_newRow("TAN_CD")) = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        ret = CheckCode(CStr(PO_newRow("TAN_CD")), PO_ImpErrLst, PI_Row, "営業担当", PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(CStr(PO_newRow("TAN_CD")), 4, "L", False) <> CStr(PO_newRow("TAN_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ret = AddToTanLst(CStr(PO_newRow("TAN_CD")), g_TanLst, idx,
                                           PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If ret <> 0 Then
                            If ret = 15 Then
                                PO_newRow("TAN_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                    End If
                    PO_newRow("TanLstIdx") = idx
                    idx = -1


                Case "KENMEI"
                    PO_newRow("KENMEI") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("KENMEI")), 40, "L", False) <> CStr(PO_newRow("KENMEI")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "件名が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "CHOKUSO_CD"
                    PO_newRow("CHOKUSO_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("CHOKUSO_CD")) <> "" Then
                        ret = CheckCode(CStr(PO_newRow("CHOKUSO_CD")), PO_ImpErrLst, PI_Row, "直送先", PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(CStr(PO_newRow("CHOKUSO_CD")), 14, "L", False) <> CStr(PO_newRow("CHOKUSO_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' The delivery-destination index stored here lets SetImportDataDefault
                        ' fill names, postcode, address and phone number when those items are not
                        ' imported.
                        ret = AddToChokusoLst(CStr(PO_newRow("CHOKUSO_CD")), g_ChokusoLst, idx,
                                           PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If ret <> 0 Then
                            If ret = 15 Then
                                PO_newRow("CHOKUSO_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                    End If
                    PO_newRow("ChokusoLstIdx") = idx
                    idx = -1

                Case "CHOKUSO_NM1"
                    PO_newRow("CHOKUSO_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("CHOKUSO_NM1")), 100, "L", False) <> CStr(PO_newRow("CHOKUSO_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "CHOKUSO_NM2"
                    PO_newRow("CHOKUSO_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("CHOKUSO_NM2")), 100, "L", False) <> CStr(PO_newRow("CHOKUSO_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "POST_NO"
                    PO_newRow("POST_NO") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("POST_NO")), 8, "L", False) <> CStr(PO_newRow("POST_NO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "郵便番号が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "ADR1"
                    PO_newRow("ADR1") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("ADR1")), 100, "L", False) <> CStr(PO_newRow("ADR1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先住所１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "ADR2"
                    PO_newRow("ADR2") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("ADR2")), 100, "L", False) <> CStr(PO_newRow("ADR2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先住所２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TELNO"
                    PO_newRow("TELNO") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("TELNO")), 15, "L", False) <> CStr(PO_newRow("TELNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "電話番号が" & 15 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TEKI_CD"
                    PO_newRow("TEKI_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("TEKI_CD")) <> "" Then
                        ret = CheckCode(CStr(PO_newRow("TEKI_CD")), PO_ImpErrLst, PI_Row, "摘要", PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(CStr(PO_newRow("TEKI_CD")), 7, "L", False) <> CStr(PO_newRow("TEKI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & 7 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' The index of the summary text entry lets SetImportDataDefault fill
                        ' TEKI_NM1 and TEKI_NM2 when they are not imported.
                        ret = AddToTekiyouLst(CStr(PO_newRow("TEKI_CD")), g_TekiyouLst, idx,
                                           PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If ret <> 0 Then
                            If ret = 15 Then
                                PO_newRow("TEKI_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                    End If
                    PO_newRow("TekiyouLstIdx") = idx
                    idx = -1

                Case "TEKI_NM1"
                    PO_newRow("TEKI_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("TEKI_NM1")), 20, "L", False) <> CStr(PO_newRow("TEKI_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名１が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TEKI_NM2"
                    PO_newRow("TEKI_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("TEKI_NM2")), 20, "L", False) <> CStr(PO_newRow("TEKI_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名２が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "MEMO"
                    PO_newRow("MEMO") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("MEMO")), 200, "L", False) <> CStr(PO_newRow("MEMO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "メモが" & 200 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "TORIHIKI_HOU"
                    PO_newRow("TORIHIKI_HOU") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("TORIHIKI_HOU")), 40, "L", False) <> CStr(PO_newRow("TORIHIKI_HOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "取引方法が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "DENKU_CD"    ''①
                    PO_newRow("DENKU_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("DENKU_CD")).Trim = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが指定されていません。")
                        PO_blnErrFlg = True
                        ' Exit Select on a blank code skips the master check but still reaches the
                        ' end of the method, which returns 0.
                        Exit Select
                    End If

                    ' FK07_GetDenkuIdx searches g_DenkuAll, which DataImport_Htu loaded before
                    ' reading. A result of -1 means the code is not there.
                    ret = FK07_GetDenkuIdx(g_DenkuAll, PO_newRow("DENKU_CD").ToString)
                    If ret = -1 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが不正です。")
                        PO_newRow("DENKU_CD") = ""
                        PO_blnErrFlg = True

                    End If

                Case "SOUKO_CD"    ''③

                    PO_newRow("SOUKO_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("SOUKO_CD")) <> "" Then
                        ret = CheckCode(CStr(PO_newRow("SOUKO_CD")), PO_ImpErrLst, PI_Row, "倉庫", PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(CStr(PO_newRow("SOUKO_CD")), 4, "L", False) <> CStr(PO_newRow("SOUKO_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ret = AddToSoukoLst(CStr(PO_newRow("SOUKO_CD")), g_SoukoLst, idx,
                                           PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If ret <> 0 Then
                            If ret = 15 Then
                                PO_newRow("SOUKO_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                    End If
                    PO_newRow("SoukoLstIdx") = idx
                    idx = -1

                Case "HIN_CD"    ''<<入力NG＋警告>>_M20.商品の存在チェックを行い、チェックに引っかからない場合
                    ''④_商品マスタに該当する商品の伝区CDなし＝入力NG
                    PO_newRow("HIN_CD") = PI_sImpCol.Trim
                    If PO_newRow("HIN_CD").ToString <> "" Then
                        ret = CheckCode(CStr(PO_newRow("HIN_CD")), PO_ImpErrLst, PI_Row, "商品", PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(CStr(PO_newRow("HIN_CD")), 14, "L", False) <> CStr(PO_newRow("HIN_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ret = AddToHinLst(CStr(PO_newRow("HIN_CD")), g_HinLst, idx,
                                    PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If ret <> 0 Then
                            If ret = 15 Then
                                PO_newRow("HIN_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                    End If
                    PO_newRow("HinLstIdx") = idx
                    idx = -1
                    ' A product that was found must also be marked in use. An empty product code
                    ' leaves HinLstIdx at -1 and skips this check.
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                        If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If


                Case "HIN_NM1"    ''⑤
                    PO_newRow("HIN_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("HIN_NM1")), 40, "L", False) <> CStr(PO_newRow("HIN_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "品名１が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "KIKAKU"    ''⑥
                    PO_newRow("KIKAKU") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("KIKAKU")), 40, "L", False) <> CStr(PO_newRow("KIKAKU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, gstrKIKAKU_TITLE & "が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "HIN_SYU_CD"    ''⑦
                    PO_newRow("HIN_SYU_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("HIN_SYU_CD")) <> "" Then
                        ret = CheckCode(CStr(PO_newRow("HIN_SYU_CD")), PO_ImpErrLst, PI_Row, "商品種別", PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(CStr(PO_newRow("HIN_SYU_CD")), 3, "L", False) <> CStr(PO_newRow("HIN_SYU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ret = AddToHinSyuLst(CStr(PO_newRow("HIN_SYU_CD")), g_HinSyuLst, idx,
                                           PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If ret <> 0 Then
                            If ret = 15 Then
                                PO_newRow("HIN_SYU_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                    End If
                    PO_newRow("HinSyuLstIdx") = idx
                    idx = -1


                Case "KAZEI_CD"    ''⑨
                    PO_newRow("KAZEI_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("KAZEI_CD")) <> "" Then
                        ret = CheckCode(CStr(PO_newRow("KAZEI_CD")), PO_ImpErrLst, PI_Row, "課税区分", PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(CStr(PO_newRow("KAZEI_CD")), 3, "L", False) <> CStr(PO_newRow("KAZEI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ret = AddToKazeiLst(CStr(PO_newRow("KAZEI_CD")), g_KazeiLst, idx,
                                           PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If ret <> 0 Then
                            If ret = 15 Then
                                PO_newRow("KAZEI_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                    End If
                    PO_newRow("KazeiLstIdx") = idx
                    idx = -1

                Case "SUR"    ''⑩
                    ' IsNumeric tests the raw field while CDec converts the trimmed one. The value
                    ' is stored before the range test, so a rejected row still holds it. Example:
                    ' 12345678 exceeds 9999999 and is rejected, while 5 goes on to the
                    ' decimal-digit check.
                    If IsNumeric(PI_sImpCol) = True Then
                        PO_newRow("SUR") = CDec(PI_sImpCol.Trim)

                        If CDec(PO_newRow("SUR")) > 9999999D Then
                            ''指定桁数を超える場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("SUR")) < -9999999D Then
                            ''指定桁数以下の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        ''小数部桁数チェック
                        ret = CheckDecimalPointValue(PO_newRow("SUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True

                            ' CheckDecimalPointValue returning -255 means an internal failure and
                            ' stops reading. Other nonzero results are data errors that only flag
                            ' the row.
                            If ret <> -255 Then
                                Exit Select
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                    Else
                        ' A blank quantity becomes 0. The blank-quantity test in
                        ' ImportDataErrChk_Htu therefore never fires for it, since 0 reads back as
                        ' "0".
                        If PI_sImpCol.Trim = "" Then
                            ''設定無しの場合は0のセット
                            PO_newRow("SUR") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True

                        End If
                    End If

                Case "TANI_NM"    ''⑪
                    PO_newRow("TANI_NM") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("TANI_NM")), 4, "L", False) <> CStr(PO_newRow("TANI_NM")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単位名称が" & 4 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TANKA"    ''⑫
                    ' Same steps as SUR, with the limit ±999999999 and a blank price stored as 0.
                    If IsNumeric(PI_sImpCol) = True Then
                        PO_newRow("TANKA") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("TANKA")) > 999999999D Then
                            ''指定桁数を超える場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("TANKA")) < -999999999D Then
                            ''指定桁数以下の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        ret = CheckDecimalPointValue(PO_newRow("TANKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True

                            If ret <> -255 Then
                                Exit Select
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            ''設定無しの場合は0のセット
                            PO_newRow("TANKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True

                        End If
                    End If

                Case "KIN"    ''⑬
                    ' Same steps as SUR, with the limit ±99999999999 and a blank amount stored as
                    ' 0.
                    If IsNumeric(PI_sImpCol) = True Then
                        PO_newRow("KIN") = CDec(PI_sImpCol.Trim)

                        If CDec(PO_newRow("KIN")) > 99999999999D Then
                            ''指定桁数を超える場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("KIN")) < -99999999999D Then
                            ''指定桁数以下の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        ret = CheckDecimalPointValue(PO_newRow("KIN").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If ret <> 0 Then
                            PO_blnErrFlg = True

                            If ret <> -255 Then
                                Exit Select
                            Else
                                GoTo Err_Exit
                            End If
                        End If

                    Else
                        If PI_sImpCol.Trim = "" Then
                            ''設定無しの場合は0のセット
                            PO_newRow("KIN") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True

                        End If
                    End If

                Case "BIKOU"     ''⑯
                    PO_newRow("BIKOU") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("BIKOU")), 40, "L", False) <> CStr(PO_newRow("BIKOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "BIKOU2"     ''17
                    PO_newRow("BIKOU2") = PI_sImpCol.Trim
                    If Com06_StrCut(CStr(PO_newRow("BIKOU2")), 40, "L", False) <> CStr(PO_newRow("BIKOU2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考２が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "CHECK_MK"     ''⑲
                    ' Blank becomes 0, and 0 or 1 are kept as given. Any other text is an error
                    ' and stores 0, so the later CInt in the body builders succeeds.
                    Select Case PI_sImpCol.Trim
                        Case ""
                            PO_newRow("CHECK_MK") = 0
                        Case "0", "1"
                            PO_newRow("CHECK_MK") = PI_sImpCol.Trim
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "チェックマークが不正です。")
                            PO_newRow("CHECK_MK") = 0
                            PO_blnErrFlg = True

                    End Select

            End Select

            ' The key uses the value as finally stored, so a code cleared after a failed lookup
            ' contributes an empty string. Values are joined with no separator. Only header items
            ' contribute, and this runs for every one of them, including items with no Case above.
            If PI_OneKmk.isHdCol = True Then PO_strImpKey &= PO_newRow(PI_OneKmk.ID).ToString

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

Err_Exit:
        Return rtn


    End Function
    ''' <summary>
    ''' Fills values the file did not provide, mostly from master entries located by index while
    ''' reading. Order matters: GENKAKE_FL comes from the supplier before DENKU_CD defaults from it,
    ''' DENKU_CD is settled before the product category default reads it, and KAZEI_CD is filled
    ''' before ZEIRIT is computed from it. Lookup results of 15 clear the field and flag the row;
    ''' other nonzero results return -255.
    ''' </summary>
    Private Function SetImportDataDefault(ByRef PO_newRow As DataRow,
                                        ByRef PO_ImpErrLst As List(Of typImpErr),
                                        ByVal PI_Row As Integer, ByRef PO_blnErrFlg As Boolean,
                                        ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim ret As Integer = 0
        Dim idx As Integer = -1


        Try

            ''商品マスタ変換項目のインポート結果に応じたデフォルト値格納
            If IsKoumokuSelected("HAIT_KBN") = False Then PO_newRow("HAIT_KBN") = "2000"
            If IsKoumokuSelected("HAIT_KBN") = False Then PO_newRow("HAIT_KBN") = "2000"

            ' The district comes from the supplier only when it is not imported and the supplier
            ' has a non-blank district. The code is then looked up like an imported one, with
            ' messages labelled as coming from the supplier master.
            If IsKoumokuSelected("TIKU_CD") = False Then
                If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                    '地区がCSVに設定されていない場合、仕入先マスタで設定された値をセットする
                    If g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.TIKU_CD.Trim <> "" Then

                        PO_newRow("TIKU_CD") = g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.TIKU_CD.Trim

                        ret = AddToTikuLst(CStr(PO_newRow("TIKU_CD")), g_TikuLst, idx,
                                    PO_ImpErrLst, PI_Row, "仕入先マスタの", PO_ErrMsg)
                        If ret <> 0 Then
                            If ret = 15 Then
                                PO_newRow("TIKU_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                        PO_newRow("TikuLstIdx") = idx
                        idx = -1
                    End If
                End If
            End If

            ''現掛区分デフォルト値格納
            If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                PO_newRow("GENKAKE_FL") = g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.GENKAKE_FL
            End If

            ''税処理区分デフォルト値格納
            If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                PO_newRow("TAX_PROC_FL") = g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.TAX_PROC_FL
            End If

            If IsKoumokuSelected("TAN_CD") = False Then
                ' In Master mode the supplier's sales staff code is used and looked up in the
                ' staff list. In the other mode TAN_CD, BUKA_CD and JIGYOU_CD are forced from the
                ' globals gstrInpMan, gstrInpBuka and gstrInpJigyou.
                If gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Master Then
                    ''使用者を利用する場合
                    If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                        PO_newRow("TAN_CD") = g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.EIG_TNT_CD

                        ret = AddToTanLst(PO_newRow("TAN_CD").ToString, g_TanLst, idx,
                                            PO_ImpErrLst, PI_Row, "仕入先マスタの", PO_ErrMsg)
                        If ret <> 0 Then
                            If ret = 15 Then
                                PO_newRow("TAN_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                    End If
                    ' TanLstIdx is written even when no supplier was found. It then holds -1, so
                    ' the department and office fill below is skipped.
                    PO_newRow("TanLstIdx") = idx
                    idx = -1

                    If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                        PO_newRow("BUKA_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.BUKA_CD.Trim
                        PO_newRow("JIGYOU_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.JIGYOU_CD.Trim
                    End If

                Else
                    '使用者が運用No.8006で強制設定にされていた場合
                    PO_newRow("TAN_CD") = gstrInpMan
                    PO_newRow("BUKA_CD") = gstrInpBuka
                    PO_newRow("JIGYOU_CD") = gstrInpJigyou

                End If
            Else
                ' When TAN_CD came from the file, the department and office still come from that
                ' staff member's master entry.
                If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                    PO_newRow("BUKA_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.BUKA_CD.Trim
                    PO_newRow("JIGYOU_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.JIGYOU_CD.Trim
                End If
            End If

            ' Each delivery-destination field not imported is copied from the destination master
            ' when CHOKUSO_CD resolved. Imported fields keep the file's value, even if empty.
            If IsKoumokuSelected("CHOKUSO_NM1") = False Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("CHOKUSO_NM1") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.CHOKUSO_NM1.Trim
                End If
            End If

            If IsKoumokuSelected("CHOKUSO_NM2") = False Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("CHOKUSO_NM2") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.CHOKUSO_NM2.Trim
                End If
            End If

            If IsKoumokuSelected("POST_NO") = False Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("POST_NO") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.POST_NO.Trim
                End If
            End If

            If IsKoumokuSelected("ADR1") = False Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("ADR1") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.ADR1.Trim
                End If
            End If

            If IsKoumokuSelected("ADR2") = False Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("ADR2") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.ADR2.Trim
                End If
            End If

            If IsKoumokuSelected("TELNO") = False Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("TELNO") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.TELNO.Trim
                End If

            End If

            ' A state that is not imported defaults to Hatyu, one of the two values the reader
            ' accepts.
            If IsKoumokuSelected("HTU_STATE") = False Then
                PO_newRow("HTU_STATE") = genmHtuState.Hatyu
            End If

            If IsKoumokuSelected("TEKI_NM1") = False Then
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM1") = g_TekiyouLst(CInt(PO_newRow("TekiyouLstIdx"))).TekiyouMst.TEKI_NM1.Trim
                End If

            End If
            If IsKoumokuSelected("TEKI_NM2") = False Then
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM2") = g_TekiyouLst(CInt(PO_newRow("TekiyouLstIdx"))).TekiyouMst.TEKI_NM2.Trim
                End If
            End If

            ' The default slip type follows GENKAKE_FL: 020 for cash and 010 otherwise.
            ' ImportDataErrChk_Htu accepts each of these for the matching GENKAKE_FL.
            If IsKoumokuSelected("DENKU_CD") = False Then    '発注入力データの伝区コード
                ''仕入現掛区分が現金の場合
                If CInt(PO_newRow("GENKAKE_FL")) = CInt(genmGenKakeFl.Cash) Then
                    PO_newRow("DENKU_CD") = "020"
                Else
                    PO_newRow("DENKU_CD") = "010"
                End If
            End If

            If IsKoumokuSelected("HIN_NM1") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("HIN_NM1") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.NM1.Trim
                End If
            End If

            If IsKoumokuSelected("KIKAKU") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("KIKAKU") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.NM2.Trim
                End If
            End If

            ' Summary lines (DENKU_CD 090) get no product category. ImportDataErrChk_Htu rejects a
            ' category on such lines.
            If IsKoumokuSelected("HIN_SYU_CD") = False Then
                ''伝区が摘要以外の場合
                If CStr(PO_newRow("DENKU_CD")) <> "090" Then
                    ''商品種別コードが設定されている場合
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                        If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.HIN_SYU_CD.Trim <> "" Then
                            PO_newRow("HIN_SYU_CD") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.HIN_SYU_CD.Trim

                            ret = AddToHinSyuLst(CStr(PO_newRow("HIN_SYU_CD")), g_HinSyuLst, idx,
                                        PO_ImpErrLst, PI_Row, "商品マスタのの", PO_ErrMsg)
                            If ret <> 0 Then
                                If ret = 15 Then
                                    PO_newRow("HIN_SYU_CD") = ""
                                    PO_blnErrFlg = True
                                Else
                                    GoTo Err_Exit
                                End If
                            End If
                            PO_newRow("HinSyuLstIdx") = idx
                            idx = -1
                        End If
                    End If
                End If
            End If
            ' The default tax code is the product's KAZEI_SIRCD, looked up in the tax list so
            ' KazeiLstIdx is set for the ZEIBUN check.
            If IsKoumokuSelected("KAZEI_CD") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.KAZEI_SIRCD.Trim <> "" Then

                        PO_newRow("KAZEI_CD") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.KAZEI_SIRCD.Trim

                        ret = AddToKazeiLst(CStr(PO_newRow("KAZEI_CD")), g_KazeiLst, idx,
                                    PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                        If ret <> 0 Then
                            If ret = 15 Then
                                PO_newRow("KAZEI_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo Err_Exit
                            End If
                        End If
                        PO_newRow("KazeiLstIdx") = idx
                        idx = -1

                    End If
                End If
            End If

            ' ZEIRIT is recomputed on every row from the tax code and START_YMD, not the slip
            ' date. The body builders look up line rates the same way, from the header's
            ' START_YMD.
            PO_newRow("ZEIRIT") = FK14_GetZeirit(g_KazeiAll, CStr(PO_newRow("KAZEI_CD")).Trim, CStr(PO_newRow("START_YMD")).Trim)

            If IsKoumokuSelected("TANI_NM") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("TANI_NM") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.TANI_NM.Trim
                End If
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

Err_Exit:
        Return rtn

    End Function

    '発注データのエラーチェックを行う
    Private Function ImportDataErrChk_Htu(ByRef PO_newRow As DataRow,
                                        ByRef PO_ImpErrLst As List(Of typImpErr),
                                        ByVal PI_Row As Integer, ByRef PO_blnErrFlg As Boolean,
                                        ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255

        ' Cross-field checks on the completed row, run after defaults so derived values are
        ' checked too. Every failure is logged and flags the row. The only value changed is
        ' SOUKO_CD, which is cleared for slip types that are not product lines. Returns 0 unless
        ' an exception occurs.
        Try
            If g_Saiban.SaibanHou_Htu = genmSaibanHou.Nyuryoku Then
                ''採番方法が手入力の場合は発注Noが必須
                If IsKoumokuSelected("HTU_NO") = False Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、インポート項目に発注Noを指定してください。")
                    PO_blnErrFlg = True
                Else
                    If PO_newRow("HTU_NO").ToString.Trim = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、発注Noを指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            If PO_newRow("START_YMD").ToString = "" Then
                ''開始日の妥当性チェック
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                PO_blnErrFlg = True

            Else
                If PO_newRow("END_YMD").ToString <> "" Then
                    ' The dates are compared as strings. END_YMD is optional but must not sort
                    ' before START_YMD.
                    If PO_newRow("END_YMD").ToString < PO_newRow("START_YMD").ToString Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却日時には開始日以降の日付を入力して下さい。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            If PO_newRow("START_YMD").ToString = "" Then
                ''納品日時の妥当性チェック
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納品日時が指定されていません。")
                PO_blnErrFlg = True
            End If

            ''現掛区分による伝区CDの指定可能チェック
            Select Case CType(CInt(PO_newRow("GENKAKE_FL")), genmGenKakeFl)
                Case genmGenKakeFl.Kake
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "010", "012", "013", "090", "014"

                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【掛】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
                Case genmGenKakeFl.Cash
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "020", "022", "023", "090"

                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【現金】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
            End Select

            ''伝区による商品コードの必須チェック
            If PO_newRow("HIN_CD").ToString = "" Then
                ' Only summary lines (090) may leave the product code empty.
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "090"

                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            ''伝区と諸経費商品の組み合わせチェック
            Select Case PO_newRow("DENKU_CD").ToString
                Case "014"
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                        If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SYOKEIHI_FL <> 1 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区＝諸経費の場合は諸経費の商品を指定してください。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case Else
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                        If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SYOKEIHI_FL = 1 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区＝諸経費ではない場合、諸経費の商品は指定できません。")
                            PO_blnErrFlg = True
                        End If
                    End If
            End Select

            ''伝区が「摘要」ではない　and　数量に値が設定されていない場合
            If PO_newRow("SUR").ToString.Trim = "" Then
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "090"

                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が指定されていません。")
                        PO_blnErrFlg = True

                End Select
            End If

            ''伝区が「摘要」ではない　and　課税区分コードに値が設定されていない場合

            If PO_newRow("KAZEI_CD").ToString.Trim = "" Then
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "090"

                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが指定されていません。")
                        PO_blnErrFlg = True

                End Select
            Else
                If CInt(PO_newRow("KazeiLstIdx")) >= 0 Then
                    If g_KazeiLst(CInt(PO_newRow("KazeiLstIdx"))).KazeiMst.ZEIBUN <> 2 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが不正です。課税区分分類が「仕入」の課税区分を指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            ' For these product slip types, a product whose ZAIKO_YOUHI is Need must name a
            ' warehouse. For every other type the warehouse is blanked.
            Select Case PO_newRow("DENKU_CD").ToString
                Case "010", "012", "020", "022", "030", "032"

                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                        ''商品マスタの在庫管理要否区分が「要」であれば、インポートデータの倉庫コードが必須
                        If (g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.ZAIKO_YOUHI = genmZaikoYouhi.Need) AndAlso
                                (PO_newRow("SOUKO_CD").ToString = "") Then

                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "在庫管理要の商品は倉庫の指定が必須です。")
                            PO_blnErrFlg = True

                        End If
                    End If
                Case Else
                    ''商品伝票以外
                    PO_newRow("SOUKO_CD") = ""
            End Select

            If PO_newRow("HIN_SYU_CD").ToString <> "" Then
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "090"
                        ' A product category on a summary line is an error. The summary-line
                        ' builder would drop the category anyway.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要伝区は種別は設定できません")
                        PO_blnErrFlg = True
                End Select
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try


        Return rtn
    End Function

    ''' <summary>
    ''' Stage 1 turns the HtuImp rows into slips in m_HtuHdLst. Rows are sorted by IMP_KEY, and each
    ''' run of equal keys becomes one header with body lines, followed by tax lines from
    ''' UpdateHtuStruct. A slip is rejected, and all its original lines are copied to
    ''' m_ImpDataErrLst, when any of its rows failed reading or any body builder returned -50.
    ''' Returns 0, 100 on cancel, or -255 otherwise.
    ''' </summary>
    Private Function MakeHtuLst(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_sLineArray() As String,
                                        ByVal PI_IsIncludeHeader As Boolean,
                                        ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim intRtn As Integer
        Dim HtuHdStruct As CLS_D21_Htu.gtypHtuHd = Nothing
        Dim HtuBdStruct As CLS_D21_Htu.gtypHtuBd = Nothing
        ' Key of the last slip built. A rejected slip never sets it.
        Dim OldTranKey As String = ""
        Dim intBodySeq As Integer = 1
        Dim dt As DataTable = New DataTable      ''インポートデータをSelectで並び変えた内容を格納するデータテーブル変数
        ' Set when any body line of the current slip returns -50; the slip is then rejected after
        ' its tax lines are made.
        Dim blnSetErrRowFlg As Boolean = False


        Try
            m_HtuHdLst.Clear()

            PO_ErrMsg = ""
            ''インポートデータ内の関連項目が同じ物を一つの伝票とする。

            ''データテーブルm_ds_ImpHtuに格納されたデータをIMP_KEY順にSelect
            Dim drDt() As DataRow = m_ds_ImpHtu.Tables("HtuImp").Select(Nothing, "IMP_KEY ASC ")
            Dim strTranKey As String = ""

            dt = m_ds_ImpHtu.Tables("HtuImp").Clone

            For Each drRow As DataRow In drDt
                ''''データテーブルにSelectで対象のレコードを追加
                dt.ImportRow(drRow)

                ''取り込んだ伝票数のカウント
                If strTranKey <> drRow("IMP_KEY").ToString Then
                    ' ReadCnt counts distinct keys, which means slips, not lines: keys A, A, B
                    ' count 2.
                    m_SyoriCnt.ReadCnt += 1
                    strTranKey = drRow("IMP_KEY").ToString
                End If
            Next

            PI_frmSyori.ShowProgress(1, 0, dt.Rows.Count)

            For intTranSeq As Integer = 0 To dt.Rows.Count - 1

                ''伝票キーが前伝票と異なればDataを確定
                If dt.Rows(intTranSeq)("IMP_KEY").ToString <> OldTranKey Then

                    ''エラーデータを含む伝票
                    For intImpSeq As Integer = 0 To m_ImpDataErrLst_Den.Count - 1
                        If dt.Rows(intTranSeq)("IMP_KEY").ToString = m_ImpDataErrLst_Den(intImpSeq).Imp_Key Then

                            ''ログがある場合はヘッダーを登録
                            If PI_IsIncludeHeader = True AndAlso m_ImpDataErrLst.Count = 0 Then
                                AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                            End If

                            AddToImpErrLst(m_ImpDataErrLst, CInt(dt.Rows(intTranSeq)("RowIdxInTxtFile")), PO_sLineArray(CInt(dt.Rows(intTranSeq)("RowIdxInTxtFile")) - 1).ToString)

                            GoTo konxt
                        End If
                    Next

                    ' In AllErr mode, once any slip has been rejected, every later slip is
                    ' skipped.
                    If m_ImpDataErrLst.Count > 0 AndAlso m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                        GoTo konxt
                    End If

                    ' The header comes from the slip's first row. Any nonzero result, including
                    ' -50 for a failed settlement date, ends the whole build with -255.
                    intRtn = SetHtuStructForAdd(dt.Rows(intTranSeq), HtuHdStruct, PO_ErrMsg)
                    If intRtn <> 0 Then
                        GoTo Err_Exit
                    End If

                    OldTranKey = dt.Rows(intTranSeq)("IMP_KEY").ToString
                    intBodySeq = 1
                    blnSetErrRowFlg = False

                    ' Single quotes in the key are doubled because the key is embedded in a
                    ' DataTable filter literal.
                    Dim drDetail() As DataRow = dt.Select("IMP_KEY = '" & OldTranKey.Replace("'", "''") & "'", "")
                    For intDetailSeq As Integer = 0 To drDetail.Length - 1

                        ''伝区コードが摘要ならば商品名のみを移行
                        Select Case drDetail(intDetailSeq)("DENKU_CD").ToString.Trim
                            Case "090"
                                intRtn = SetHtuBdStructForAdd_Tekiyou(drDetail(intDetailSeq), HtuHdStruct, HtuBdStruct, intBodySeq, PO_ErrMsg)

                            Case "012", "022", "032"
                                intRtn = SetHtuBdStructForAdd_Nebiki(drDetail(intDetailSeq), HtuHdStruct, HtuBdStruct, intBodySeq, PO_ErrMsg)

                            Case "013", "033", "014"
                                intRtn = SetHtuBdStructForAdd_Keihi(drDetail(intDetailSeq), HtuHdStruct, HtuBdStruct, intBodySeq, PO_ErrMsg)

                            Case Else
                                intRtn = SetHtuBdStructForAdd(drDetail(intDetailSeq), HtuHdStruct, HtuBdStruct, intBodySeq, PO_ErrMsg)
                        End Select

                        ' -50 marks a line-level calculation error. The line is still added and
                        ' building goes on, and the slip is rejected after its tax lines are made.
                        Select Case intRtn
                            Case -50
                                blnSetErrRowFlg = True
                            Case 0
                            Case Else
                                GoTo Err_Exit
                        End Select
                        HtuHdStruct.Bd.Add(HtuBdStruct)

                        ' intBodySeq ends one past the last body line, so tax lines are numbered
                        ' from there: three body lines give tax lines starting at HMEI_SEQ 4.
                        intBodySeq += 1

                    Next

                    ''消費税行を作成
                    intRtn = UpdateHtuStruct(HtuHdStruct, g_SirskLst(CInt(dt.Rows(intTranSeq)("SirskLstIdx"))).SirskMst,
                                                 intBodySeq, PO_ErrMsg)

                    If intRtn <> 0 Then
                        GoTo Err_Exit
                    End If

                    ' A rejected slip copies every row with its key from the table, so all its
                    ' lines go to the unprocessed list. The slip is not added to m_HtuHdLst.
                    If blnSetErrRowFlg = True Then
                        For intErrRow As Integer = 0 To dt.Rows.Count - 1
                            If dt.Rows(intErrRow)("IMP_KEY").ToString = OldTranKey Then
                                ''ログがある場合はヘッダーを登録
                                If PI_IsIncludeHeader = True AndAlso m_ImpDataErrLst.Count = 0 Then
                                    AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                End If
                                AddToImpErrLst(m_ImpDataErrLst, CInt(dt.Rows(intErrRow)("RowIdxInTxtFile")), PO_sLineArray(CInt(dt.Rows(intErrRow)("RowIdxInTxtFile")) - 1).ToString)
                            End If
                        Next

                        GoTo konxt


                    End If

                    m_HtuHdLst.Add(HtuHdStruct)

                End If

konxt:
                ' Progress advances per row, not per slip. The cancel check runs after each row.
                PI_frmSyori.ShowProgress(1, intTranSeq + 1, dt.Rows.Count)
                Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    rtn = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Err_Exit
                End If
            Next

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

Err_Exit:
        Return rtn

    End Function

    Private Function SetHtuStructForAdd(ByVal PI_ImpData As DataRow,
                                             ByRef PO_HdStruct As CLS_D21_Htu.gtypHtuHd, ByRef PO_ErrMsg As String) As Integer
        ' Fills a slip header from the slip's first row and the supplier's master entry. Returns
        ' 0, or -50 when the settlement date cannot be computed; in that case the error is logged
        ' and the remaining fields are left unset.
        Dim rtn As Integer = -255
        Dim intRtn As Integer
        Dim blnAddErrList As Boolean = False

        Try

            PO_ErrMsg = ""
            PO_HdStruct.Initialize()

            '入力された発注データのセット()
            PO_HdStruct.KAISYA_CD = gstrKaiCd
            If g_Saiban.SaibanHou_Htu = genmSaibanHou.Nyuryoku Then     ''採番方法＝手入力の場合
                PO_HdStruct.HTU_NO = PI_ImpData("HTU_NO").ToString
            Else
                PO_HdStruct.HTU_NO = ""      ''採番方法がシステム採番の場合は後から採番
            End If

            PO_HdStruct.JDATA_NO = 0      ''発注データ作成時は0をセット
            PO_HdStruct.JYU_NO = ""       ''発注データ作成時は空白をセット
            PO_HdStruct.DEN_YMD = PI_ImpData("DEN_YMD").ToString
            ' SETL_YMD is computed from DEN_YMD. A result of -100 gets the message about the
            ' oldest fiscal period, and any other failure a generic one.
            intRtn = FK01_CalcKessanYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.SETL_YMD)

            If intRtn <> 0 Then
                If intRtn = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf &
                                "発注日に指定することはできません。"
                Else
                    PO_ErrMsg = "決算年月日の算出に失敗しました。　(伝票日付=" & PO_HdStruct.DEN_YMD & ")"
                End If
                AddToImpErrLst(m_ImpErrLst, CInt(PI_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                blnAddErrList = True
                GoTo KonTinue
            End If
            PO_HdStruct.SIYO_NITTEI = PI_ImpData("SIYO_NITTEI").ToString
            PO_HdStruct.START_YMD = PI_ImpData("START_YMD").ToString
            PO_HdStruct.HAIT_YMD = PI_ImpData("HAIT_YMD").ToString

            If Trim(PI_ImpData("HAIT_TIME").ToString) <> "" Then
                ' The time is split after its second character, so 0930 becomes 09:30. Substring
                ' needs at least four characters.
                PO_HdStruct.HAIT_TIME = PI_ImpData("HAIT_TIME").ToString.Substring(0, 2) & ":" &
                                        PI_ImpData("HAIT_TIME").ToString.Substring(2, 2)
            Else
                PO_HdStruct.HAIT_TIME = ""
            End If

            If Trim(PI_ImpData("HAIT_KBN").ToString) = "" Then
                ' A blank delivery or return type becomes 2000, the same default
                ' SetImportDataDefault gives an unimported HAIT_KBN.
                PO_HdStruct.HAIT_KBN = "2000"

            Else
                PO_HdStruct.HAIT_KBN = PI_ImpData("HAIT_KBN").ToString
            End If
            PO_HdStruct.HAIT_JOKEN = PI_ImpData("HAIT_JOKEN").ToString
            PO_HdStruct.END_YMD = PI_ImpData("END_YMD").ToString

            If Trim(PI_ImpData("HENK_TIME").ToString) <> "" Then
                PO_HdStruct.HENK_TIME = PI_ImpData("HENK_TIME").ToString.Substring(0, 2) & ":" &
                                        PI_ImpData("HENK_TIME").ToString.Substring(2, 2)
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

            PO_HdStruct.TORIHIKI_HOU = PI_ImpData("TORIHIKI_HOU").ToString.Trim
            PO_HdStruct.TIKU_CD = PI_ImpData("TIKU_CD").ToString

            PO_HdStruct.SIRSK_CD = PI_ImpData("SIRSK_CD").ToString

            If CInt(PI_ImpData("SirskLstIdx")) >= 0 Then
                PO_HdStruct.SIHSK_CD = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.SIHSK_CD.Trim
            End If
            PO_HdStruct.SIRSK_NM1 = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.NM1.Trim
            PO_HdStruct.SIRSK_NM2 = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.NM2.Trim
            PO_HdStruct.GOTANTOU = PI_ImpData("GOTANTOU").ToString
            PO_HdStruct.GENKAKE_FL = CType(CInt(PI_ImpData("GENKAKE_FL")), genmGenKakeFl)
            PO_HdStruct.TAX_PROC_FL = CType(CInt(PI_ImpData("TAX_PROC_FL")), genmTaxProcFl)

            PO_HdStruct.TAN_CD = PI_ImpData("TAN_CD").ToString
            PO_HdStruct.BUKA_CD = PI_ImpData("BUKA_CD").ToString
            PO_HdStruct.JIGYOU_CD = PI_ImpData("JIGYOU_CD").ToString

            PO_HdStruct.KENMEI = PI_ImpData("KENMEI").ToString.Trim
            PO_HdStruct.CHOKUSO_CD = PI_ImpData("CHOKUSO_CD").ToString.Trim
            PO_HdStruct.CHOKUSO_NM1 = PI_ImpData("CHOKUSO_NM1").ToString.Trim
            PO_HdStruct.CHOKUSO_NM2 = PI_ImpData("CHOKUSO_NM2").ToString.Trim
            PO_HdStruct.POST_NO = PI_ImpData("POST_NO").ToString.Trim
            PO_HdStruct.ADR1 = PI_ImpData("ADR1").ToString.Trim
            PO_HdStruct.ADR2 = PI_ImpData("ADR2").ToString.Trim
            PO_HdStruct.TELNO = PI_ImpData("TELNO").ToString.Trim
            PO_HdStruct.HTU_STATE = CType(CInt(PI_ImpData("HTU_STATE")), genmHtuState)
            PO_HdStruct.TEKI_CD = PI_ImpData("TEKI_CD").ToString.Trim
            PO_HdStruct.TEKI_NM1 = PI_ImpData("TEKI_NM1").ToString.Trim
            PO_HdStruct.TEKI_NM2 = PI_ImpData("TEKI_NM2").ToString.Trim
            PO_HdStruct.MEMO = PI_ImpData("MEMO").ToString.Trim

            PO_HdStruct.CHECK_FL = 0
            PO_HdStruct.DENHA_FL = 0
            ' IMPORT_FL Tran marks the slip as created by import. The bulk-delete check query in
            ' this module filters on this same flag.
            PO_HdStruct.IMPORT_FL = FKDef.genmImportFl.Tran
            PO_HdStruct.INPMAN = gstrInpMan

            If CInt(PI_ImpData("SirskLstIdx")) >= 0 Then
                ' The rounding flags come from the supplier. AutoCalc_Kin and AutoCalc_LineZei in
                ' the body builders read them from this header.
                PO_HdStruct.KNG_HSU_FL = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.KNG_HSU_FL
            End If
            If CInt(PI_ImpData("SirskLstIdx")) >= 0 Then
                PO_HdStruct.TAX_HSU_FL = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.TAX_HSU_FL
            End If
            PO_HdStruct.CNTER_Sir = -1
            PO_HdStruct.KousinSiji = CLS_D21_Htu.enmKouSiji.Add

KonTinue:
            If blnAddErrList = True Then
                rtn = -50
            Else
                rtn = 0
            End If


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try
        Return rtn

    End Function

    Private Function SetHtuBdStructForAdd(ByRef PO_ImpData As DataRow,
                                             ByRef PO_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                             ByRef PO_BdStruct As CLS_D21_Htu.gtypHtuBd,
                                             ByVal PI_BodySeq As Integer,
                                             ByRef PO_ErrMsg As String) As Integer
        ' Builds a standard body line from one row, numbered by PI_BodySeq. Price and amount
        ' complete each other: an imported TANKA is used as given, otherwise it is derived from
        ' KIN. An imported KIN is used as given, otherwise AutoCalc_Kin computes it from SUR,
        ' TANKA and the header's KNG_HSU_FL. Calculation errors are logged and return -50, but the
        ' line is still fully built.
        Dim rtn As Integer = -255
        Dim sTAN_YMD As String = ""
        Dim blnAddErrList As Boolean = False

        Try


            PO_ErrMsg = ""
            PO_BdStruct.Initialize()
            PO_BdStruct.DelChk = False

            PO_BdStruct.HMEI_SEQ = PI_BodySeq

            PO_BdStruct.LINE_NO = PI_BodySeq

            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.NYUUKA_FL = genmNyuukaFl.Mi

            ' The warehouse is copied only when the product was found in the master list.
            ' Otherwise it keeps the value Initialize set.
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim
            End If
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If

            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))

            If IsKoumokuSelected("TANKA") Then
                PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))
            Else
                ' KIN divided by SUR, rounded to gKetaTANKA_SYOSU_DISP decimals; for example, 1000
                ' over 4 gives 250. A SUR of 0 with a nonzero KIN is logged as a line error, and
                ' the method returns -50.
                If CDec(PO_ImpData("KIN")) <> 0 Then
                    If PO_BdStruct.SUR = 0 Then
                        AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), "数量が0のため、単価を算出できません。")
                        blnAddErrList = True
                    Else
                        PO_BdStruct.TANKA = CDec(COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.SUR,
                                        gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown, False))
                    End If
                Else
                    PO_BdStruct.TANKA = 0
                End If

            End If

            If IsKoumokuSelected("KIN") Then
                PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))
            Else
                ''金額に数値が設定されていない場合、単価と数量から金額を算出する
                If AutoCalc_Kin(PO_BdStruct.SUR, PO_BdStruct.TANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                    blnAddErrList = True
                End If
            End If

            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim

            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString

            sTAN_YMD = PO_HdStruct.START_YMD
            ' The rate uses the header's START_YMD, matching the rate SetImportDataDefault stored
            ' on the row.
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, sTAN_YMD)

            ' AutoCalc_LineZei fills ZEIOFF and ZEI from KIN, the rate and the header's tax method
            ' and rounding flag. UpdateHtuStruct may later add a slip-level rounding difference to
            ' one line.
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL,
                                PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                blnAddErrList = True
            End If

            PO_BdStruct.IKKATUZEI = 0
            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D21_Htu.enmKouSiji.Add
            If blnAddErrList = True Then
                rtn = -50
            Else
                rtn = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try
        Return rtn


    End Function
    '値引き用インポート
    Private Function SetHtuBdStructForAdd_Nebiki(ByRef PO_ImpData As DataRow,
                                             ByRef PO_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                             ByRef PO_BdStruct As CLS_D21_Htu.gtypHtuBd,
                                             ByVal PI_BodySeq As Integer,
                                             ByRef PO_ErrMsg As String) As Integer
        ' Discount lines differ from the standard builder in two ways: TANKA always comes from the
        ' row and is never derived from KIN, and SOUKO_CD is not copied. The amount and tax steps
        ' are the same. Errors still return -50 with the line built.
        Dim rtn As Integer = -255
        Dim sTAN_YMD As String = ""
        Dim blnAddErrList As Boolean = False

        Try


            PO_ErrMsg = ""
            PO_BdStruct.Initialize()
            PO_BdStruct.DelChk = False

            PO_BdStruct.HMEI_SEQ = PI_BodySeq

            PO_BdStruct.LINE_NO = PI_BodySeq

            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.NYUUKA_FL = genmNyuukaFl.Mi

            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If

            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
            PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))

            If IsKoumokuSelected("KIN") Then
                PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))
            Else
                ''金額に数値が設定されていない場合、単価と数量から金額を算出する
                If AutoCalc_Kin(PO_BdStruct.SUR, PO_BdStruct.TANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                    blnAddErrList = True
                End If

            End If
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString

            sTAN_YMD = PO_HdStruct.START_YMD
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, sTAN_YMD)

            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL,
                                PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                blnAddErrList = True
            End If

            PO_BdStruct.IKKATUZEI = 0
            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D21_Htu.enmKouSiji.Add
            If blnAddErrList = True Then
                rtn = -50
            Else
                rtn = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try
        Return rtn


    End Function
    '諸経費用インポート
    Private Function SetHtuBdStructForAdd_Keihi(ByRef PO_ImpData As DataRow,
                                             ByRef PO_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                             ByRef PO_BdStruct As CLS_D21_Htu.gtypHtuBd,
                                             ByVal PI_BodySeq As Integer,
                                             ByRef PO_ErrMsg As String) As Integer
        ' Expense lines follow exactly the steps of the discount builder: TANKA from the row, KIN
        ' imported or computed, line tax from the header's START_YMD rate, and -50 on a logged
        ' calculation error.
        Dim rtn As Integer = -255
        Dim sTAN_YMD As String = ""
        Dim blnAddErrList As Boolean = False

        Try


            PO_ErrMsg = ""
            PO_BdStruct.Initialize()
            PO_BdStruct.DelChk = False

            PO_BdStruct.HMEI_SEQ = PI_BodySeq

            PO_BdStruct.LINE_NO = PI_BodySeq

            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.NYUUKA_FL = genmNyuukaFl.Mi

            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If

            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
            PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))

            If IsKoumokuSelected("KIN") Then
                PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))
            Else
                ''金額に数値が設定されていない場合、単価と数量から金額を算出する
                If AutoCalc_Kin(PO_BdStruct.SUR, PO_BdStruct.TANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                    blnAddErrList = True
                End If

            End If
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString

            sTAN_YMD = PO_HdStruct.START_YMD
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, sTAN_YMD)

            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL,
                                PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                blnAddErrList = True
            End If

            PO_BdStruct.IKKATUZEI = 0
            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D21_Htu.enmKouSiji.Add
            If blnAddErrList = True Then
                rtn = -50
            Else
                rtn = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try
        Return rtn

    End Function

    Private Function SetHtuBdStructForAdd_Tekiyou(ByRef PO_ImpData As DataRow,
                                             ByRef PO_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                             ByRef PO_BdStruct As CLS_D21_Htu.gtypHtuBd,
                                             ByVal PI_BodySeq As Integer,
                                             ByRef PO_ErrMsg As String) As Integer
        ' Summary lines carry only text. Product name, KIKAKU, remarks and check mark come from
        ' the row, while quantities, prices, codes and tax are forced to zero or blank, so they
        ' add only zero amounts to the totals in UpdateHtuStruct. It returns 0 unless an exception
        ' occurs.
        Dim rtn As Integer = -255

        Try


            PO_ErrMsg = ""
            PO_BdStruct.Initialize()
            PO_BdStruct.DelChk = False

            PO_BdStruct.HMEI_SEQ = PI_BodySeq

            PO_BdStruct.LINE_NO = PI_BodySeq


            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.NYUUKA_FL = genmNyuukaFl.Mi

            PO_BdStruct.SOUKO_CD = ""
            PO_BdStruct.HIN_CD = ""
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            PO_BdStruct.HIN_SYU_CD = ""

            '摘要とした場合、0と空白に
            PO_BdStruct.SUR = 0
            PO_BdStruct.TANI_NM = ""
            PO_BdStruct.TANKA = 0
            PO_BdStruct.KIN = 0
            PO_BdStruct.KAZEI_CD = ""

            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))
            PO_BdStruct.ZEIRIT = 0
            PO_BdStruct.ZEIOFF = 0
            PO_BdStruct.ZEI = 0
            PO_BdStruct.IKKATUZEI = 0
            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D21_Htu.enmKouSiji.Add


            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try
        Return rtn

    End Function

    Private Function UpdateHtuStruct(ByRef PO_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                     ByVal PI_Sirsk As CLS_M42_Sirsk.gtypSirsk,
                                     ByVal PI_MaxBodySeq As Integer,
                                     ByRef PO_ErrMsg As String) As Integer

        ' Finishes a slip after its body lines: totals lines by tax code and rate, applies
        ' slip-level tax rounding to one line per group, and appends tax lines for DenSoto and
        ' DenMeisaiSoto slips. Returns 0, or -255 when a tax helper fails.
        Dim rtn As Integer = -255
        Dim OneBd As CLS_D21_Htu.gtypHtuBd = Nothing
        Dim blnKazeiKbnFlg As Boolean = False
        Dim strTekiCD As String = ""
        ' Tax lines take LINE_NO values from gunyTAX_LAST_LINE_NO upward. Body lines use their
        ' sequence number as LINE_NO.
        Dim intLineNo As Integer = gunyTAX_LAST_LINE_NO     ''消費税行は常に最終行とする

        Try
            PO_ErrMsg = ""

            ' g_TotalByZeirit is a global list used by AddToTotalByZeirit and AutoCalcDenpyoZei.
            ' It is replaced for each slip, so totals never mix slips.
            g_TotalByZeirit = New System.Collections.Generic.List(Of typTotalByZeirit)

            For intDetail As Integer = 0 To PO_HdStruct.Bd.Count - 1
                OneBd = PO_HdStruct.Bd(intDetail)

                ''課税区分、税率毎の集計をする
                If AddToTotalByZeirit(OneBd.KAZEI_CD, "", OneBd.ZEIRIT, OneBd.KIN, OneBd.ZEIOFF,
                                          OneBd.ZEI, False, "", PO_ErrMsg) <> 0 Then
                    GoTo Err_Exit

                End If

            Next

            ' Only the slip-level methods DenUti, DenSoto and DenMeisaiSoto run the slip tax
            ' calculation and the rounding adjustment. Other methods keep the line taxes as
            ' computed.
            Select Case PO_HdStruct.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.DenUti
                    If AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_ErrMsg, False) <> 0 Then
                        GoTo Err_Exit

                    End If
                    blnKazeiKbnFlg = True

                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    If AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_ErrMsg, False) <> 0 Then
                        GoTo Err_Exit

                    End If
                    blnKazeiKbnFlg = True

            End Select

            If blnKazeiKbnFlg = True Then
                ''伝票単位の税計算ならば端数を明細に加算する
                For intZeirit As Integer = 0 To g_TotalByZeirit.Count - 1
                    ' For each nonzero-rate group, the rounding difference HasuuZei is added to
                    ' the first body line with the same tax code and rate; Exit For stops after
                    ' one line. For DenUti, ZEIOFF drops by the amount ZEI rises, so their sum is
                    ' unchanged: HasuuZei 1 turns ZEIOFF 1000 and ZEI 100 into 999 and 101.
                    If g_TotalByZeirit(intZeirit).ZEIRIT <> 0 Then

                        For intDetail As Integer = 0 To PO_HdStruct.Bd.Count - 1
                            OneBd = PO_HdStruct.Bd(intDetail)

                            If OneBd.KAZEI_CD = g_TotalByZeirit(intZeirit).KAZEI_CD AndAlso
                            CDec(OneBd.ZEIRIT) = g_TotalByZeirit(intZeirit).ZEIRIT Then
                                If PO_HdStruct.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                                    OneBd.ZEIOFF -= g_TotalByZeirit(intZeirit).HasuuZei
                                    OneBd.ZEI += g_TotalByZeirit(intZeirit).HasuuZei

                                    OneBd.IKKATUZEI = g_TotalByZeirit(intZeirit).IKKATUZEI
                                Else
                                    OneBd.ZEI += g_TotalByZeirit(intZeirit).HasuuZei

                                End If
                                PO_HdStruct.Bd(intDetail) = OneBd

                                Exit For
                            End If

                        Next
                    End If
                Next
            End If

            Select Case PO_HdStruct.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    ''現金伝区を指定
                    strTekiCD = "975"
                Case Else
                    strTekiCD = "965"
            End Select

            If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse
                                PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then

                If g_TotalByZeirit.Count > 0 Then

                    ''課税区分、税率の順に消費税行を作成
                    Dim ZeiritLst() As typTotalByZeirit = g_TotalByZeirit.OrderBy(Function(z) z.KAZEI_CD).ThenBy(Function(z) z.ZEIRIT).ToArray

                    For intZeiSeq As Integer = 0 To ZeiritLst.Count - 1
                        If ZeiritLst(intZeiSeq).ZEIRIT <> 0 Then
                            ' OneBd is reused, so Initialize clears the values left by the
                            ' adjustment loop before each tax line is filled.
                            OneBd.Initialize()
                            OneBd.HMEI_SEQ = PI_MaxBodySeq
                            OneBd.LINE_NO = intLineNo
                            OneBd.DENKU_CD = strTekiCD
                            OneBd.HIN_CD = gunyZEI_CD        ''消費税対象商品コード
                            OneBd.HIN_NM1 = "消費税"            ''商品名１
                            OneBd.HIN_SYU_CD = g_sHinSyuCd_Zei       ''商品種別コード
                            OneBd.KAZEI_CD = ZeiritLst(intZeiSeq).KAZEI_CD
                            OneBd.ZEIRIT = CInt(ZeiritLst(intZeiSeq).ZEIRIT)
                            OneBd.IKKATUZEI = ZeiritLst(intZeiSeq).IKKATUZEI

                            OneBd.INPMAN = gstrInpMan
                            OneBd.KousinSiji = CLS_D21_Htu.enmKouSiji.Add
                            PO_HdStruct.Bd.Add(OneBd)
                            PI_MaxBodySeq += 1
                            intLineNo += 1
                        End If
                    Next

                End If
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

Err_Exit:
        Return rtn

    End Function

    Private Function InsertHtuDataFromList(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String,
                                           ByRef PO_SaiWrnMsg As String) As Integer

        ' Stage 2 inserts each slip in m_HtuHdLst through g_clsHtu.InsertOneDenpyo. Every slip is
        ' stamped with one server time taken before the loop. It runs inside the caller's
        ' transaction and stops at the first failure: -100 and -150 pass through, and other
        ' failures give -255. WriteCnt counts the slips inserted.
        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            Dim intRtn As Integer
            Dim strTimeData As String = gcnnMain.GetSvrTime(False)

            PI_frmSyori.ShowProgress(2, 0, m_HtuHdLst.Count)                    '進捗度表示処理

            ''発注データを1件ずつ登録
            For intTran As Integer = 0 To m_HtuHdLst.Count - 1

                ''発注入力データの登録
                intRtn = g_clsHtu.InsertOneDenpyo(m_HtuHdLst(intTran), strTimeData, False,
                                                  PO_ErrMsg, PO_SaiWrnMsg)

                Select Case intRtn
                    Case 0
                    Case -100, -150
                        ''登録時にシステムエラーまたは入力されたデータに不備が見つかった場合
                        rtn = intRtn
                        GoTo Err_Exit
                    Case Else
                        GoTo Err_Exit
                End Select

                PI_frmSyori.ShowProgress(2, intTran + 1, m_HtuHdLst.Count)
                Application.DoEvents()
                ' Cancel is checked after each insert, before WriteCnt is raised. The caller's
                ' rollback undoes the inserts already made.
                If PI_frmSyori.CancelClicked = True Then
                    rtn = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Err_Exit
                End If

                m_SyoriCnt.WriteCnt += 1

            Next

            rtn = 0     ''success


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try
Err_Exit:
        Return rtn


    End Function
    Public Function DataDeleteHtu(PI_OwnerForm As Form, ByVal PI_ErrLogFullPath As String, ByRef PO_ErrMsg As String) As Integer

        ' Deletes every imported slip that matches g_clsHtu.m_Joken in one transaction. Stage 0
        ' first runs the receiving-record check and loads the slip list, then stage 1 deletes slip
        ' by slip. Returns 0, -50 with a log of blocked slip numbers, 15 when nothing matches, 100
        ' on cancel, or -255 on failure.
        Dim rtn As Integer = -255
        Dim IntRtn As Integer
        Dim compFlg As Com01Def.Com01Err
        Dim strTimeData As String

        Dim blnTransactionStart As Boolean = False
        Dim frmCom09 As FRM_COM09_001 = Nothing

        Dim sm_dataSet As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            m_ImpErrLst.Clear()

            '進捗表示フォームの表示
            frmCom09 = New FRM_COM09_001(PI_OwnerForm, True, {"削除データの読み込み", "発注データの削除"})
            ' Stage 0 has two steps, each marked with CountUp: the receiving-record check and the
            ' loading of the slip list.
            frmCom09.ShowProgress(0, 0, 2)
            strTimeData = gcnnMain.GetSvrTime(False)

            Dim sHtuNyuuka_Check As String = MakeSqlHtuNyuuka_Check(PO_ErrMsg)

            sm_dataSet = New DataSet
            compFlg = gcnnMain.ExecuteAdapter(sHtuNyuuka_Check, sm_dataSet, "")

            ' Every Ok result ends with -50 and an error log, even one with zero rows. Only an Inv
            ' result lets deletion go on, so no slip is deleted while the query reports any row.
            Select Case compFlg
                Case Com01Def.Com01Err.Ok
                    For cntU1 As Integer = 0 To sm_dataSet.Tables(0).Rows.Count - 1
                        Call AddToImpDataErrLst_Delete(m_ImpErrLst, "発注番号:" & sm_dataSet.Tables(0).Rows(cntU1)("HTU_NO").ToString.Trim, "仕入が発生しているため、このデータを削除できません。")
                    Next
                    If MakeErrLogFile_Delete(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                        m_OneErrMsg.strErrMsg = "一括削除データにエラーがありましたが、" & vbCrLf &
                                                "エラーログを作成できませんでした。"
                    Else
                        m_OneErrMsg.strErrMsg = "一括削除データにエラーがありました。" & vbCrLf &
                                                "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                    End If
                    g_Errmsg.Add(m_OneErrMsg)
                    rtn = -50
                    GoTo Err_Exit
                Case Com01Def.Com01Err.Inv
                    'Pass

                Case Else
                    PO_ErrMsg = "一括削除対象の発注入荷履歴の検索に失敗しました。"
                    GoTo Err_Exit

            End Select

            frmCom09.CountUp(0)
            Application.DoEvents()
            If frmCom09.CancelClicked = True Then
                rtn = 100
                PO_ErrMsg = "処理を中止しました。"
                GoTo Err_Exit
            End If

            '削除する件数を取得するためにリストに一旦データを作る
            Dim dtlstDelDenku As New List(Of CLS_D21_Htu.gtypHtuHd)

            'リストにデータ作成
            IntRtn = g_clsHtu.GetDenpyoLst(dtlstDelDenku, PO_ErrMsg, True)
            Select Case IntRtn
                Case 0
                    'Pass
                Case 15
                    rtn = 15
                    PO_ErrMsg = "指定した条件に一致する一括削除対象の発注伝票が存在しません。"
                    GoTo Err_Exit
                Case Else
                    PO_ErrMsg = "一括削除対象の発注伝票の検索に失敗しました。"
                    GoTo Err_Exit
            End Select

            frmCom09.CountUp(0)
            Application.DoEvents()
            If frmCom09.CancelClicked = True Then
                rtn = 100
                PO_ErrMsg = "処理を中止しました。"
                GoTo Err_Exit
            End If

            compFlg = gcnnMain.BeginTrans()

            If compFlg <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo Err_Exit
            End If

            '現在のトランザクション中にセット
            blnTransactionStart = True

            '進捗表示フォームの表示
            frmCom09.ShowProgress(1, 0, dtlstDelDenku.Count)

            ''発注データの削除処理
            For intTran As Integer = 0 To dtlstDelDenku.Count - 1

                '削除処理
                IntRtn = g_clsHtu.DeleteOneDenpyo(dtlstDelDenku(intTran), strTimeData, False, PO_ErrMsg)

                ' Any delete failure ends the loop, and the Finally block rolls back. Either every
                ' slip in the list is deleted or none is.
                If IntRtn <> 0 Then
                    'delete処理にてエラーがある場合
                    GoTo Err_Exit
                End If

                frmCom09.ShowProgress(1, intTran + 1, dtlstDelDenku.Count)
                Application.DoEvents()
                If frmCom09.CancelClicked = True Then
                    rtn = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Err_Exit
                End If
            Next

            dtlstDelDenku.Clear()

            gcnnMain.Commit()
            ' Cleared right after Commit so the Finally block does not roll back a committed
            ' delete.
            blnTransactionStart = False

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            GoTo Err_Exit

        Finally
            If blnTransactionStart = True Then
                gcnnMain.RollBack()
                blnTransactionStart = False
            End If


            ''後始末
            Try
                If Not frmCom09 Is Nothing Then
                    frmCom09.Close()
                    frmCom09 = Nothing
                End If
            Catch ex As Exception

            End Try

            Try
                If Not sm_dataSet Is Nothing Then
                    sm_dataSet.Dispose()
                    sm_dataSet = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

Err_Exit:
        Return rtn

    End Function
    Private Function MakeSqlHtuNyuuka_Check(ByRef PO_ErrMsg As String) As String
        ' Builds the query that finds slips with receiving records. It joins header to body on
        ' company and data number, and body to D23_HTU_NYUUKA on company, data number and line
        ' sequence. DISTINCT makes a slip appear once if any line has a record. PO_ErrMsg is not
        ' touched.
        Dim sb As System.Text.StringBuilder
        sb = New System.Text.StringBuilder

        sb.Length = 0

        sb.AppendLine("SELECT DISTINCT ")

        sb.AppendLine(" JH.KAISYA_CD, ")
        sb.AppendLine(" JH.HDATA_NO, ")
        sb.AppendLine(" JH.HTU_NO ")
        sb.AppendLine("FROM ")
        sb.AppendLine(" D21_HTU_HD AS JH ")
        ''発注データボディー行DB
        sb.AppendLine("INNER JOIN D22_HTU_BD AS JB ON ")
        sb.AppendLine(" (JH.KAISYA_CD = JB.KAISYA_CD AND ")
        sb.AppendLine("  JH.HDATA_NO = JB.HDATA_NO) ")

        ''発注入荷履歴データ
        sb.AppendLine("INNER JOIN D23_HTU_NYUUKA AS JS ON ")
        sb.AppendLine(" (JB.KAISYA_CD = JS.KAISYA_CD AND ")
        sb.AppendLine("  JB.HMEI_SEQ = JS.HMEI_SEQ AND ")
        sb.AppendLine("  JB.HDATA_NO = JS.HDATA_NO) ")

        sb.AppendLine("WHERE ")

        With g_clsHtu.m_Joken
            ' Each optional filter ends with AND, and the IMPORT_FL and company conditions that
            ' are always added close the WHERE clause. HtuNo_Fr is trimmed and left-padded to 9
            ' characters before the exact match, and each value passes through Com06_ForSql before
            ' being placed in quotes.
            If .HtuNo_Fr <> "" Then
                sb.AppendLine(" JH.HTU_NO = '" & Com06_ForSql(.HtuNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If

            If .Trk_Ymd_Fr <> "" Then
                sb.AppendLine(" JH.TRK_YMD >= '" & Com06_ForSql(.Trk_Ymd_Fr, False) & "' AND ")
            End If
            If .Trk_Ymd_To <> "" Then
                sb.AppendLine(" JH.TRK_YMD <= '" & Com06_ForSql(.Trk_Ymd_To, False) & "' AND ")
            End If

        End With

        ''一括削除はインポートで作成された発注データのみが該当
        sb.AppendLine(" JH.IMPORT_FL = " & FKDef.genmImportFl.Tran & " AND ")


        ' The company condition comes last and has no trailing AND, which closes the chain of
        ' conditions before ORDER BY.
        sb.AppendLine(" JH.KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")
        sb.AppendLine("ORDER BY ")
        sb.AppendLine(" JH.HDATA_NO ASC ")

        Return sb.ToString()


    End Function
End Module
