Option Strict Off
Option Explicit On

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
        ' Every early exit leaves -255 unless it sets a code of its own. Only cancel sets 100, and
        ' only a full pass sets 0.
        Dim wSw As Integer = -255
        Dim wCol() As String
        Dim wStartRow As Integer = 0
        Dim wErrFlg As Boolean = False
        Dim wImpErrTclass As New typImpErr_Den
        Dim wImp_Key As String = ""
        Dim declare_Koumoku As KoumokuDef = Nothing
        Dim declare_ImpKey As String = ""

        Try

            '初期化
            m_ImpDataErrLst.Clear()
            m_ImpDataErrLst_Den.Clear()    'インポートデータエラークラスの内容も初期化する。

            PO_ErrMsg = ""

            'ヘッダ有の場合、開始行は2
            If PI_IsIncludeHeader = True Then
                ' wStartRow is the 0-based index of the first data line, so a header line is
                ' skipped.
                wStartRow = 1
            Else
                wStartRow = 0
            End If

            PI_frmSyori.ShowProgress(0, 0, PO_sLineArray.Length)

            '取込データテーブル作成
            m_dtImp = New DataTable("UriImp")

            If SetData_DataTable(g_labelList_Uri, m_dtImp, PO_ErrMsg) <> 0 Then
                GoTo Exit_ReadImportData
            End If

            'インポートファイルに1行もない場合
            If PO_sLineArray.Length < wStartRow Then
                PO_ErrMsg = "テキストファイル内に取込可能なデータがありません。"
                GoTo Exit_ReadImportData
            End If

            '取込データの項目の一部で改行コードが使用されている場合、エラーメッセージを表示
            If KaigyoChk(PO_sLineArray, PI_Separator, wStartRow, PO_ErrMsg) <> 0 Then
                ' This replaces any message KaigyoChk wrote to PO_ErrMsg.
                PO_ErrMsg = "取込データの項目の一部で改行コードが使用されている、" & vbCrLf & _
                            "または「""」が前後どちらか一方にしかついていないため、インポートできません。" & vbCrLf & _
                            "エラー原因を取り除いて再度取込して下さい。"
                GoTo Exit_ReadImportData
            End If

            '取込み行がセル数と合っているか確認
            If KoumokuChk(PO_sLineArray, PI_Separator, m_ImpErrLst, wStartRow, PO_ErrMsg) <> 0 Then
                GoTo Exit_ReadImportData
            End If

            For ii As Integer = wStartRow To PO_sLineArray.Length - 1

                '取込みデータNULL確認
                If PO_sLineArray(ii).Trim <> "" Then

                    Dim ImpRow As DataRow = m_dtImp.NewRow

                    wErrFlg = False
                    ' The key is reset for each line so that a line cannot keep the previous
                    ' line's key.
                    declare_ImpKey = ""    'エラーチェックのインポートキー

                    wCol = Split(PO_sLineArray(ii), PI_Separator)

                    If DeleteKakomi(wCol, m_ImpErrLst, ii, PO_ErrMsg) <> 0 Then
                        wErrFlg = True
                    End If

                    ImpRow.Item("RowIdxInTxtFile") = ii + 1

                    For xx As Integer = 0 To m_Koumoku.Koumoku_Uri.Count - 1
                        declare_Koumoku.Initialize()
                        declare_Koumoku = m_Koumoku.Koumoku_Uri.Item(xx)

                        ' wCol must hold at least Koumoku_Uri.Count fields. A shorter line throws
                        ' here and the import ends with -255.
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

                        GoTo Exit_ReadImportData

                    End If

                    '桁数、必須チェック
                    If ImportDataErrChk_Uri(ImpRow, m_ImpErrLst, ii, wErrFlg, PO_ErrMsg) <> 0 Then

                        GoTo Exit_ReadImportData
                    End If

                    '行番号、インポートキー
                    ImpRow.Item("ROW_NO") = ii
                    ImpRow.Item("IMP_KEY") = declare_ImpKey

                    If wImp_Key <> ImpRow.Item("IMP_KEY").ToString Then
                        wImp_Key = ImpRow.Item("IMP_KEY").ToString

                    End If

                    ' Lines with errors are still added to the table. Their key is also recorded
                    ' in the error list.
                    If wErrFlg = True Then
                        wImpErrTclass.Imp_Key = ImpRow.Item("IMP_KEY").ToString
                        m_ImpDataErrLst_Den.Add(wImpErrTclass)
                    End If

                    m_dtImp.Rows.Add(ImpRow)

                End If

                ' Progress counts blank lines too, so it reaches the array length.
                PI_frmSyori.ShowProgress(0, ii + 1, PO_sLineArray.Length)

                ' DoEvents lets the cancel click be handled during the loop.
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    wSw = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_ReadImportData
                End If

            Next

            ' The table joins the dataset only after every line is read. A cancelled or failed
            ' read leaves it out. If the dataset already holds a table named UriImp, Add throws
            ' and the result is -255.
            m_ds_ImpUri.Tables.Add(m_dtImp)

            wSw = 0

Exit_ReadImportData:

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this method and not
            ' the one that threw.
            Dim st As System.Diagnostics.StackFrame _
                = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
        End Try

        ReadImportDataToList = wSw
    End Function


End Module
