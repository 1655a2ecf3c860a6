Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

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
        Dim LOOP_STARTCODE As Integer = Nothing         'LOOP開始コード
        Dim sBuf() As String                            '読み込んだCSV行データをCSV項目に分割 
        Dim IsError As Boolean = False                  '取込データの内容に異常が見つかった場合True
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
                ' Index 0 holds the header row, so reading starts at 1.
                LOOP_STARTCODE = 1
            Else
                LOOP_STARTCODE = 0
            End If
            '進捗率ゼロをセット
            Call PI_frmSyori.ShowProgress(0, 0, PO_sLineArray.Length)

            'データテーブル作成
            m_dtImp = New DataTable("JyuImp")
            ' The columns must exist before NewRow is called in the loop.
            If MDL_C22_001.SetData_DataTable(MDL_C22_001.g_labelList_Jyu, m_dtImp, PO_ErrMsg) <> 0 Then Exit Function

            '取込データの入った行数チェック
            If PO_sLineArray.Length < LOOP_STARTCODE Then
                PO_ErrMsg = "テキストファイル内に取込可能なデータがありません。"
                Exit Function
            End If

            '取込データの1行内にある各項目に改行コード、及び"の存在チェック
            If MDL_C22_001.KaigyoChk(PO_sLineArray, PI_Separator, LOOP_STARTCODE, PO_ErrMsg) <> 0 Then
                ' This replaces any message KaigyoChk set.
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
                ' Blank lines get no row, but progress and cancel are still handled for them.
                If PO_sLineArray(i).Trim <> "" Then
                    Dim dr As DataRow = m_dtImp.NewRow          '取込データ用行変数

                    '取込データの項目見出し以外の行で空行以外の行の場合、取込データをリストに格納
                    IsError = False     '取込データの内容に異常が見つかった場合True
                    Imp_Key = ""
                    sBuf = Nothing
                    sBuf = Split(PO_sLineArray(i), PI_Separator)
                    '各項目が仮囲み記号（"）で囲まれていれば仮囲み記号を除去
                    If MDL_C22_001.DeleteKakomi(sBuf, m_ImpErrLst, i, PO_ErrMsg) <> 0 Then
                        ' An error only flags the line; later checks still run and the row is
                        ' still stored, so one pass collects every error in the file.
                        IsError = True              'エラーあり
                    End If

                    ' データテーブルの必須項目にデータを格納する
                    dr("RowIdxInTxtFile") = i + 1

                    'LOOP（項目）
                    For j As Integer = 0 To MDL_C22_001.m_Koumoku.Koumoku_Jyu.Count - 1

                        '変数の初期化
                        koumoku.Initialize()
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
                    ' ROW_NO is the zero-based array index while RowIdxInTxtFile is one-based;
                    ' with a header, the first data line gets 1 and 2.
                    dr("IMP_KEY") = Imp_Key     '取込キー（同一取込キーの取込データが連続した場合１伝票と考える）

                    '前行の取込キーを更新
                    If Imp_Key_Pri <> dr("IMP_KEY").ToString Then
                        Imp_Key_Pri = dr("IMP_KEY").ToString
                    End If

                    ' 取込エラー伝票リストに追加
                    If IsError = True Then
                        ErrDen.Imp_Key = dr("IMP_KEY").ToString
                        ' A key is added once per erroneous line with no duplicate check, so a
                        ' slip with several bad lines appears several times.
                        m_ImpDataErrLst_Den.Add(ErrDen)
                    End If

                    ' データテーブルに行インサート
                    m_dtImp.Rows.Add(dr)
                End If

                '処理続行
                Call PI_frmSyori.ShowProgress(0, i + 1, PO_sLineArray.Length)
                ' DoEvents lets the form repaint and handle the cancel button click; without it
                ' CancelClicked could not change while this loop runs.
                Call Application.DoEvents()

                'キャンセルボタンが押された場合の処理
                If PI_frmSyori.CancelClicked = True Then
                    ' On cancel the table is never added to m_ds_ImpJyu, so the rows read so far
                    ' are dropped.
                    ReadImportDataToList = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            ' TABLE追加
            m_ds_ImpJyu.Tables.Add(m_dtImp)

            ReadImportDataToList = 0

        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            ' Frame 0 is this method, so the message names it rather than the method that threw.
            Dim MyStackFrame As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        MyStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        MyStackFrame.GetMethod.Name
        End Try
        ' -255 is returned for an exception and for every early exit except cancel.
        Return ReadImportDataToList
    End Function

End Module
