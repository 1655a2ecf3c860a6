Option Strict Off
Option Explicit On

Imports System.Text
Imports System.IO
Imports System.Windows.Forms
Imports GrapeCity.Win.Editors

Partial Module MDL_C22_004_Uri
    ''' <summary>
    ''' Rebuilds g_labelList_Uri from scratch in four groups, always in the order head supplement,
    ''' detail, supplement, detail supplement. Within each group the list order follows the case
    ''' numbers. Returns 0 when all groups are built, and -255 with PO_ErrMsg filled if anything
    ''' throws.
    ''' </summary>
    Public Function MakeKoumokuList_Uri(ByRef PO_ErrMsg As String) As Integer
        Dim COUTN As Integer = -255
        Dim koumoku As KoumokuLabel = New KoumokuLabel()

        Try
            PO_ErrMsg = ""

            g_labelList_Uri.Clear()

            ' Each group loop ends only through the GoTo in Case Else, at the first number that no
            ' case matches. A case numbered past a gap is never reached, so new numbers must
            ' follow on from the last listed one.
            Dim mCount As Integer = -1
            Do
                mCount = mCount + 1
                koumoku = New KoumokuLabel()
                koumoku.Initialize()
                ' Head supplement items stay at the origin and hidden, but are always marked
                ' selected.
                koumoku.isKoumokuType = enmKoumokuType.HeadHosoku
                koumoku.labelPoint = New System.Drawing.Point()
                koumoku.labelVisible = False
                koumoku.isSelected = True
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

                    ' The first unmatched number, here 5, ends the head supplement group.
                    Case Else
                        '使用していない項目
                        GoTo NextExit
                End Select

                If koumoku.labelText <> "" Then
                    MDL_C22_001.g_labelList_Uri.Add(koumoku)
                End If
            Loop
NextExit:

            mCount = -1
            Do
                mCount = mCount + 1
                koumoku = New KoumokuLabel()
                koumoku.Initialize()
                koumoku.isKoumokuType = enmKoumokuType.Detail
                Select Case mCount
                    Case 0
                        'INS 2018/02/08 BEGIN
                        If MDL_C22_001.g_Saiban.SaibanHou_Uri = FKDef.genmSaibanHou.Nyuryoku Then
                            koumoku.labelTag = "DEN_NO"
                            koumoku.labelText = "伝票No"
                            'ADD 2018/07/10 BEGIN
                            koumoku.isHdCol = True
                            'ADD 2018/07/10 END
                        End If
                        'INS 2018/02/08 END
                    Case 1
                        koumoku.labelTag = "DEN_YMD"
                        koumoku.labelText = "売上日"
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

            mCount = -1
            Do
                mCount = mCount + 1
                koumoku = New KoumokuLabel()
                koumoku.Initialize()
                koumoku.isKoumokuType = enmKoumokuType.Hosoku
                ' The grid position comes from the case number, not from how many items were
                ' added, so seven rows fill each column. For example, 15 gives column 2, row 1,
                ' and the unused 20 leaves position (2, 6) empty. Renumbering a case moves its
                ' label.
                koumoku.labelPoint = New System.Drawing.Point(Math.Floor(mCount / 7), mCount Mod 7)
                koumoku.labelVisible = True
                'ADD 2018/07/10 BEGIN
                koumoku.isHdCol = True
                'ADD 2018/07/10 END

                Select Case mCount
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
                    ' These numbers set no label but still match a case, so the loop keeps going
                    ' until 43 reaches Case Else.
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
                koumoku = New KoumokuLabel()
                koumoku.Initialize()
                koumoku.isKoumokuType = enmKoumokuType.DetailHosoku
                ' Same layout as above with six rows per column. For example, 15 gives column 2,
                ' row 3, and numbers 5, 10 and 11 leave holes.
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
                        koumoku.labelText = FK01.gstrKIKAKU_TITLE
                        koumoku.colType = enmColType.str

                    Case 3
                        'INS 2018/06/08 BEGIN <商品マスタの商品種別コードに変更
                        koumoku.labelTag = "HIN_SYU_CD"
                        koumoku.labelText = "商品種別ｺｰﾄﾞ"
                        koumoku.colType = enmColType.str
                        'INS 2018/06/08 END
                    Case 4
                        koumoku.labelTag = "TANI_NM"
                        koumoku.labelText = "単位"
                        koumoku.colType = enmColType.str

                    Case 6  ' "売単価"
                        koumoku.labelTag = "TANKA"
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
                        koumoku.labelText = "構成数"
                        koumoku.colType = enmColType.dec

                    ' Unused numbers that keep the loop running up to 36.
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

            COUTN = 0

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message names this module and
            ' method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString & vbCrLf _
                        & st.GetMethod().Name

        End Try

        Return COUTN

    End Function
    Private m_OneErrMsg As gtypErrMsg
    Private m_SyoriCnt As gtypSyoriCnt
    Private m_ImpDataErrLst As New List(Of typImpErr)
    Private m_ImpDataErrLst_Den As New List(Of typImpErr_Den)
    Private m_UriHdLst As New List(Of CLS_D11_Uri.gtypUriHd)
    Private m_ImpErrLst As New List(Of typImpErr)
    Private m_ImpWrnLst As New List(Of typImpErr) 'INS 2019/01/11
    Private m_SeiqSimChk As typSeiqSimChk = New typSeiqSimChk

    'INS 2019/06/23 BEGIN 軽減税率対応
    ''' <summary>
    ''' 期間単価情報
    ''' </summary>
    ''' <remarks></remarks>
    Dim m_KikanTnk As New List(Of typKikanTnkOneHin)
    Private m_ds_ImpUri As System.Data.DataSet = Nothing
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
        ' Return codes: 0 = committed. 10 = committed with warnings logged. -50 = errors were
        ' logged and nothing was committed. 100 = passed on from a step. -100 and -150 = passed on
        ' from the insert step. -255 = any other failure or an exception.
        Dim COUTN As Integer = -255
        Dim ret As Integer
        ' Stays True only between a successful BeginTrans and Commit, so Finally rolls back any
        ' run that leaves in between.
        Dim TransBegin As Boolean = False
        Dim frmProg As FRM_COM09_001 = Nothing
        Dim swImportOK As StreamWriter = Nothing

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' PO_SyoriCnt is copied from m_SyoriCnt only after a commit. Every other exit leaves
            ' it initialized.
            PO_SyoriCnt.Initialize()
            m_SyoriCnt.Initialize()

            'INS 2016/11/22 取込ファイルのDateSet Disposeさせる前のデータを都度クリア
            If Not m_ds_ImpUri Is Nothing Then
                m_ds_ImpUri.Dispose()
                m_ds_ImpUri = Nothing
            End If
            m_ds_ImpUri = New System.Data.DataSet
            m_UriHdLst.Clear()
            m_ImpErrLst.Clear()             'INS 2016/09/20
            m_ImpWrnLst.Clear()             'INS 2019/01/11
            m_ImpDataErrLst_Den.Clear()     'INS 2016/12/19
            m_SeiqSimChk.Initialize()       'INS 2017/01/18
            g_Errmsg.Clear()

            'INS 2019/06/23 BEGIN 軽減税率対応
            m_KikanTnk.Clear()
            'INS 2019/06/23 END

            'INS 2019/08/08 BEGIN
            g_sHinSyuCd_Zei = ""
            ' 0 stores the product type code of the tax item. A positive result leaves it empty
            ' and carries on. A negative result ends with -255 and no message set here.
            ret = FK02.FK02_Search_Hin(FK01.gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            If ret = 0 Then
                g_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD
            ElseIf ret < 0 Then
                GoTo EndProc
            End If
            'INS 2019/08/08 END

            '伝区マスタ情報の読込み
            ret = FK07.FK07_SetDenkuLst("5", g_DenkuAll, Nothing, PO_ErrMsg, 1, "", False) 'INS 2019/05/21
            If ret <> 0 Then
                ' Only code 15 gets this wording. Any other nonzero code ends with whatever
                ' message the call left in PO_ErrMsg.
                If ret = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                              & "（売上伝区マスタのデータが不足しています。）"
                End If
                GoTo EndProc
            End If

            'ADD 2019/08/19 BEGIN
            ClearKoumokuSelected()
            ' Selection is cleared first, so only the IDs listed in m_Koumoku.Koumoku_Uri end up
            ' selected for this run.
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
            ' Code page 65001 is UTF-8. Every other setting reads the file as code page 932
            ' (Shift-JIS). The whole file is read into memory once and these lines are given to
            ' both checking steps. A missing or locked file throws into the Catch.
            If PI_CaractorCode = enmCharactorCode.utf8 Then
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


            ' Errors found while reading stay in m_ImpErrLst and are logged later together with
            ' the slip check errors, unless this step already stops the run.
            Select Case ret
                Case 0
                    '取込件数なし
                    If m_ds_ImpUri.Tables("UriImp").Rows.Count = 0 Then
                        ' When no row is usable, errors are logged whatever TorikomiErrType is set
                        ' to.
                        If m_ImpErrLst.Count > 0 Then
                            '取込ファイルにエラーがあった場合、エラーログ書込み
                            COUTN = -50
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

                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                        GoTo EndProc
                    End If

                    'INS 2019/06/18 BEGIN
                    'INS 2017/06/30 BEGIN
                    If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                        ' In AllErr mode any read error stops the run before slips are built.
                        If m_ImpErrLst.Count > 0 Then
                            '取込ファイルにエラーがあった場合、エラーログ書込み
                            COUTN = -50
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
                    ' 100 from a step is passed to the caller and stops the import.
                    COUTN = 100
                    GoTo EndProc

                ' Any other result stops the run. It returns -50 if errors were logged, otherwise
                ' -255.
                Case Else
                    'ADD 2019/05/20 BEGIN エラーログ出力しないといけないため以下へ
                    If m_ImpErrLst.Count > 0 Then
                        '取込ファイルにエラーがあった場合、エラーログ書込み
                        COUTN = -50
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

            ' On 0, m_ImpErrLst holds both read and slip check errors.
            Select Case ret
                Case 0
                    ' COUTN is set to -50 here, but once the transaction commits it is replaced
                    ' with 10 or 0. In that case the logged errors reach the caller only through
                    ' g_Errmsg.
                    If m_ImpErrLst.Count > 0 Then
                        '取込ファイルにエラーがあった場合、エラーログ書込み
                        COUTN = -50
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
                            ' Rows that failed are written to PI_ErrImportFullPath so they can be
                            ' corrected and imported again. The valid slips go on to be saved.
                            If MakeErrImportFile(m_ImpDataErrLst, PI_ErrImportFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを" _
                                                       & PI_ErrImportFullPath & " に作成しました。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)

                            ' If every slip failed there is nothing to save, so the run stops with
                            ' -50 before a transaction is opened.
                            If m_UriHdLst.Count = 0 Then
                                PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                                GoTo EndProc
                            End If

                        End If
                    End If
                Case 100
                    COUTN = 100
                    GoTo EndProc

                Case Else
                    GoTo EndProc

            End Select


            'トランザクション開始
            If FK01.gcnnMain.BeginTrans() <> enmConnect.cnSuccess Then
                ' No transaction was opened, so COUTN stays -50 or -255 and nothing needs rolling
                ' back.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"


                GoTo EndProc
            End If
            TransBegin = True

            'モジュール内変数及び取込データの値を、売上データへ登録
            ret = InsertUriDataFromList(frmProg, PO_ErrMsg, PO_SaiWrnMsg)

            Select Case ret
                ' -150 and -100 are passed to the caller. Every other negative result leaves COUTN
                ' as it was, and Finally rolls back everything saved so far.
                Case Is <= -100
                    Select Case ret
                        Case -150, -100
                            COUTN = ret
                            GoTo EndProc
                        Case Else
                            '致命的なエラーで処理中断
                            GoTo EndProc
                    End Select
                Case 0 '正常終了
                    GoTo NormalEnd
                Case 100 '処理対象ファイル無し
                    COUTN = ret
                    GoTo EndProc
                Case Else
                    GoTo EndProc

            End Select
NormalEnd:
            'コミット
            FK01.gcnnMain.Commit()
            ' Cleared right after Commit so Finally does not roll back. If Commit throws, the flag
            ' is still True and a rollback is attempted.
            TransBegin = False

            '処理件数にモジュール変数の値をセット
            PO_SyoriCnt = m_SyoriCnt

            ' Warnings are written to the same PI_ErrLogFullPath used for errors earlier in this
            ' call, and PO_ErrMsg then holds the warning notice.
            If m_ImpWrnLst.Count > 0 Then
                COUTN = 10
                If MakeErrLogFile(m_ImpWrnLst, PI_ErrLogFullPath) <> 0 Then
                    PO_ErrMsg = "取込データに警告がありましたが、" & vbCrLf _
                               & "エラーログを作成できませんでした。"
                Else
                    PO_ErrMsg = "取込データに警告がありました。" & vbCrLf _
                               & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                End If
            Else
                COUTN = 0
            End If


EndProc:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            'エラーが発生した場合の処理
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                    & st.GetMethod().ReflectedType.ToString & vbCrLf _
                                    & st.GetMethod().Name

        Finally
            ' Covers every early exit and exception after BeginTrans, so no partial set of slips
            ' is left saved.
            If TransBegin = True Then
                FK01.gcnnMain.RollBack()
                TransBegin = False
            End If

            ' Cleanup errors are swallowed so they cannot replace the result or the message
            ' already set.
            Try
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

        Return COUTN
    End Function

End Module
