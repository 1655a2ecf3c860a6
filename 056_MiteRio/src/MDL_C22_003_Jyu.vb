Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Module MDL_C22_003_Jyu

    Private m_ImpDataErrLst As New List(Of MDL_C22_001.typImpErr) '処理対象外伝票番号（無処理） Delegateより先に初期化

    Private m_JyuHdLst As New List(Of CLS_D06_Jyu.gtypJyuHd)

    Private m_ImpErrLst As New List(Of MDL_C22_001.typImpErr)
    Private m_ImpWrnLst As New List(Of MDL_C22_001.typImpErr)

    Private m_ImpDataErrLst_Den As New List(Of MDL_C22_001.typImpErr_Den)

    Private m_KikanTnk As New List(Of typKikanTnkOneHin)

    Private m_ds_ImpJyu As DataSet = Nothing
    Private m_dtImp As DataTable = Nothing

    Public Function MakeKoumokuList_Jyu(ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = -255
        Dim uOneData As New KoumokuLabel

        Try

            PO_ErrMsg = ""

            ' The list is rebuilt from scratch, so calling this again does not add duplicate
            ' entries.
            g_labelList_Jyu.Clear()

            '*****************************************************
            ' 共通項目

            '共通項目(ID=0)→親IDなし
            For kMei As Integer = 0 To 8
                uOneData = New KoumokuLabel
                uOneData.Initialize()
                ' Common columns are hidden and always selected, so they are imported without
                ' being shown as choices.
                uOneData.isKoumokuType = 3
                uOneData.labelPoint = New System.Drawing.Point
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
                        ' The loop stops at the first index without a Case. Indexes 5 to 8 are
                        ' never visited, so this group holds exactly five columns.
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
                uOneData = New KoumokuLabel
                uOneData.Initialize()
                uOneData.isKoumokuType = 0
                Select Case kMei
                    Case 0
                        '採番方法が「採番確定時」の時は表示しない
                        If g_Saiban.SaibanHou_Jyu = FKDef.genmSaibanHou.Nyuryoku Then
                            uOneData.labelTag = "JYU_NO"
                            uOneData.labelText = "受注No"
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
                        ' Every index from 0 to 8 has a Case here, so this Exit For is never
                        ' reached unless the range grows.
                        Exit For
                End Select
                If uOneData.labelText <> "" Then
                    g_labelList_Jyu.Add(uOneData)
                End If
            Next

            '*****************************************************
            ' 受注ヘッダー（付随項目）

            'ラベル表示項目
            For kMei As Integer = 0 To 42
                uOneData = New KoumokuLabel
                uOneData.Initialize()
                uOneData.isKoumokuType = 1
                ' The grid position comes from the loop index, seven rows per column. For example,
                ' kMei 15 gives (2, 1) and kMei 34 gives (4, 6). Indexes with no Case keep an
                ' empty labelText and are not added, so their cells stay free.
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
                If uOneData.labelText <> "" Then
                    g_labelList_Jyu.Add(uOneData)
                End If
            Next

            '*****************************************************
            ' 受注ヘッダー　品名１から

            For kMei As Integer = 0 To 35
                uOneData = New KoumokuLabel
                uOneData.Initialize()
                uOneData.isKoumokuType = 2
                ' This uses six rows per column instead of seven. For example, kMei 15 gives (2,
                ' 3). Indexes without a Case (5, 10, 11, 16 to 35) are skipped by the
                ' empty-labelText check.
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
                        ' The label text for this column comes from gstrKIKAKU_TITLE, not a fixed
                        ' string.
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

            ' Success is reported only after all four groups have been built. An exception leaves
            ' -255.
            RtnCode = 0

        Catch ex As Exception
            ' The message carries the exception text plus the declaring type and method name, so
            ' the failing routine can be identified.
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

        ' The default is -255, so every Exit Try that does not set a code reports a general
        ' failure. The other codes are 0 (success), 10 (saved with warnings), 100 (user cancel),
        ' -50 (data errors), and -100 or -150 from the insert.
        Dim RtnCode As Integer = -255                                    '関数戻り値

        Dim ret As Integer
        Dim bIsTrans As Boolean = False                  'TRUE:トランザクション中

        Dim ofrmC22_001 As FRM_COM09_001 = Nothing

        Dim swImpJi As System.IO.StreamWriter = Nothing        '実行ログ書き込みストリーム

        Dim frmType As FK02.FK02Siyokbn = FK02.FK02Siyokbn.SiyoAll

        Try

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            PO_SyoriCnt.Initialize()

            ' The module-level counter is reset so counts from a previous import are not carried
            ' over.
            m_SyoriCnt.Initialize()

            '2019/08/20
            If m_ds_ImpJyu IsNot Nothing Then
                m_ds_ImpJyu.Dispose()
                m_ds_ImpJyu = Nothing
            End If

            m_ds_ImpJyu = New DataSet

            ' Module-level lists persist between imports and must be emptied, or earlier results
            ' would be logged or inserted again.
            m_JyuHdLst.Clear()
            m_ImpErrLst.Clear()
            m_ImpWrnLst.Clear()
            m_ImpDataErrLst_Den.Clear()

            g_Errmsg.Clear()

            m_KikanTnk.Clear()

            '税抜商品種別取得
            g_sHinSyuCd_Zei = ""
            ' 0 means the tax item was found. A positive result leaves g_sHinSyuCd_Zei empty and
            ' continues. A negative result aborts with -255.
            ret = FK02.FK02_Search_Hin(FK01.gunyZEI_CD, False, frmType, "", "", "", 0, -1, 0, 0)
            If ret = 0 Then
                g_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD
            ElseIf ret < 0 Then
                Exit Try
            End If

            '伝票区分（受注）
            ret = FK07.FK07_SetDenkuLst("4", g_DenkuAll, Nothing, PO_ErrMsg, 1, "", False)
            If ret <> 0 Then
                ' Result 15 is replaced with a master-data shortage message. Other nonzero results
                ' keep whatever PO_ErrMsg the call set.
                If ret = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & "（受注伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If

            ' Selection is cleared and then set for every defined order column, so every column is
            ' importable regardless of earlier selections.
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
            ' Any setting other than utf8 reads the file as code page 932 (Shift_JIS). The whole
            ' file is loaded into memory. A missing or locked file throws and ends up in Catch,
            ' which returns -255.
            If PI_CaractorCode = enmCharactorCode.utf8 Then
                aryImportData = IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(65001)) '2017/05/22
            Else
                aryImportData = IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(932))   '2017/05/22
            End If

            'データのチェック・データセットに読み込み
            ret = ReadImportDataToList(ofrmC22_001, aryImportData, PI_Separator, PI_FullPath, PI_IsIncludeHeader, PO_ErrMsg)
            Select Case ret

                Case 0

                    '有効なデータがなくなった
                    If m_ds_ImpJyu.Tables("JyuImp").Rows.Count = 0 Then
                        If m_ImpErrLst.Count > 0 Then
                            RtnCode = -50

                            ' The shared message holder is reset before each new message so
                            ' earlier text is not carried into it.
                            m_OneErrMsg.Initialize()

                            If MDL_C22_001.MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If

                            g_Errmsg.Add(m_OneErrMsg)
                        End If

                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"

                        Exit Try

                    ElseIf m_joken.TorikomiErrType = enmTorikomiErrType.AllErr AndAlso m_ImpErrLst.Count > 0 Then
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

                ' 100 means the user cancelled during reading. It is returned as is, and no data
                ' is saved.
                Case 100
                    RtnCode = 100
                    Exit Try

                Case Else
                    ' Any other read result fails the run. An error log is written only if errors
                    ' were collected, and PO_ErrMsg keeps what the read step set.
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

            ' MakeJyuLst receives the same line array and header flag as the read step, so row
            ' positions in both steps refer to the same file lines.
            ret = MakeJyuLst(ofrmC22_001, aryImportData, PI_IsIncludeHeader, PO_ErrMsg)
            Select Case ret
                Case 0
                    If m_ImpErrLst.Count > 0 Then
                        ' In partial-error mode this -50 is not final. Processing continues to the
                        ' insert, and RtnCode is reassigned after Commit.
                        RtnCode = -50

                        m_OneErrMsg.Initialize()

                        If MDL_C22_001.MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If

                        ' In all-or-nothing mode, nothing is saved. In the other mode, the run
                        ' goes on with the valid orders, and the rejected rows are written to a
                        ' separate file.
                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                            '取込処理中断
                            m_OneErrMsg.strErrMsg = m_OneErrMsg.strErrMsg & vbCrLf & "取込処理を中断します。"

                            g_Errmsg.Add(m_OneErrMsg)

                            Exit Try
                        Else
                            g_Errmsg.Add(m_OneErrMsg)

                            'テキストファイル作成
                            m_OneErrMsg.Initialize()

                            ' The rejected-rows file is written only in partial-error mode, so the
                            ' rejected rows can be corrected and imported again.
                            If MDL_C22_001.MakeErrImportFile(m_ImpDataErrLst, PI_ErrImportFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを" & PI_ErrImportFullPath & " に作成しました。"
                            End If

                            g_Errmsg.Add(m_OneErrMsg)

                            '2016/09/29 一括取込が残っていないとき
                            If m_JyuHdLst.Count = 0 Then
                                PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                                Exit Try
                            End If
                        End If
                    Else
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
            If ret <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Set only after BeginTrans succeeds, so Finally rolls back only a transaction that
            ' was actually opened. Any Exit Try or exception from here until Commit undoes every
            ' insert made by InsertJyuDataFromList.
            bIsTrans = True

            ' PO_SaiWrnMsg is filled by the insert step and returned even when RtnCode is 0.
            ret = InsertJyuDataFromList(ofrmC22_001, PO_ErrMsg, PO_SaiWrnMsg)
            Select Case ret

                Case 0
                    '処理成功
                    Exit Select

                ' These codes are passed through unchanged so the caller can tell a table-state or
                ' schema problem apart from other failures. The rollback happens in Finally.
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
            bIsTrans = False

            ' Counts are returned only after a successful commit. On any failure, PO_SyoriCnt
            ' stays as initialized.
            PO_SyoriCnt = m_SyoriCnt

            ' This overwrites RtnCode. In partial-error mode, the -50 set after MakeJyuLst
            ' therefore becomes 0 or 10 once the valid orders commit. The data errors are still
            ' reported through g_Errmsg.
            If m_ImpWrnLst.Count > 0 Then
                RtnCode = 10

                ' Warnings are logged only after the orders are committed, so the warning log
                ' never describes data that was rolled back.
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

            If bIsTrans Then
                FK01.gcnnMain.RollBack()
                bIsTrans = False
            End If

            ' Closing failures are ignored so they cannot replace the return code or message
            ' already set.
            Try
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
