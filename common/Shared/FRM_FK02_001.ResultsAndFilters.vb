' Handles the result side of a lookup form: once the background search finishes, the first table
' of m_ds is bound to the main grid using column names that depend on FK02.genmFK02_Mode. Column
' widths are then put back, and focus and the OK button follow whether any rows came back. Letter
' buttons for kana rows, Latin letters and digits fill m_kensakuKana and start a search through
' btnSearch_Click, and btnKanaHenko cycles which of the three button rows is visible in the same
' spot. In the item modes a detail panel shows the picture for the active row. The multi-select
' item mode keeps picked rows in m_dtHinMulti, mirrored by the spdSub grid, where Delete or a
' double-click removes them.
Imports FarPoint.Win.Spread

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

#Region "定数定義"

    ''' <summary>
    ''' Sort key choice, with Cd as 0 and Km as 1.
    ''' </summary>
    Private Enum enmSort
        Cd
        Km
    End Enum

    Private Enum enmSortType
        Asc
        Desc
    End Enum

    '部署用
    Private Enum enmBasyo
        ''' <summary>
        ''' These values match cboBasyo item indices: index 0 is the contains match and index 1 the
        ''' starts-with match, as cboBasyo_SelectedIndexChanged compares SelectedIndex against
        ''' Fukumu.
        ''' </summary>
        Fukumu      '含む
        Hajimaru    '始まる
    End Enum

    '直送先区分
    Private Enum enmChokuso
        ''' <summary>
        ''' This is the grid column order for the Chokuso mode; the values are the column indices
        ''' passed to BindDataColumn, so Cd is column 0 and SirskRm is column 4.
        ''' </summary>
        Cd
        Nm1
        Nm2
        SirskCd
        SirskRm
        ''' <summary>
        ''' ColEnd comes after the last real column, so its value, 5 here, equals the column count.
        ''' </summary>
        ColEnd
    End Enum

    '品区分
    Private Enum enmHin
        ''' <summary>
        ''' Km is column 1, but the item modes bind only Cd, Nm and Nm2, so column 1 gets no data
        ''' column from the binding.
        ''' </summary>
        Cd
        Km
        Nm
        Nm2
        ColEnd
    End Enum

    Private Enum enmHinSub
        ''' <summary>
        ''' These are the columns of the spdSub grid that lists picked items in the multi-select
        ''' mode; AddRow_spdSub writes HIN_CD, HIN_NM and HIN_NM2 into columns 0, 1 and 2.
        ''' </summary>
        HinCd
        HinNm
        HinNm2
        ColEnd
    End Enum

    '科目区分
    Private Enum enmKoza
        Cd
        Nm
        KozaSyuNm
        Kanameigi
        ColEnd
    End Enum

    '納入先区分
    Private Enum enmNounyu
        ''' <summary>
        ''' Nounyu has no Km column, so TokskCd and TokskRm land on columns 3 and 4.
        ''' </summary>
        Cd
        Nm1
        Nm2
        TokskCd
        TokskRm
        ColEnd
    End Enum

    'あいまい名称検索
    Private Enum enmAimai
        Cd
        Km
        Nm
    End Enum

    '請求先区分
    Private Enum enmSeqsk
        ''' <summary>
        ''' This column order matches the literal indices 0 to 3 used for the Toksk mode, which
        ''' binds the same four TOKSK columns.
        ''' </summary>
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum

    '支払先区分
    Private Enum enmSihsk
        ''' <summary>
        ''' Same layout as enmSirsk; the Sihsk mode binds the SIRSK columns through these indices.
        ''' </summary>
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum

    '仕入先区分
    Private Enum enmSirsk
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum


#End Region


#Region "イベントプロシージャ"
    Private Sub bgWorker_RunWorkerCompleted(
                                ByVal sender As Object,
                                ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted

        ' This stays empty unless the Catch fills it; the Finally shows a message only when it is
        ' non-empty.
        Dim strSubName As String = ""

        ' The letter filter is cleared first, so a later search does not reuse it unless a letter
        ' button sets it again.
        Try

            'カナリスト初期化
            m_kensakuKana = {}

            ' An early Return still runs the Finally, so the form is re-enabled and the progress
            ' display stopped even when the search produced no table, or a table with no columns.
            If m_ds.Tables.Count = 0 Then : Return
            End If
            If m_ds.Tables(0).Columns.Count = 0 Then : Return
            End If

            '変数退避
            FK02.genmFK02_Mode = m_iniFK02Mode
            ' The shared FK02 mode and SQL are restored from the values kept in this form, and the
            ' Select below branches on that restored mode. The loop then saves each current column
            ' width by index before the binding.
            FK02.gstrFK02_Sql = m_iniSql

            'List(Of Single)型の変数を用意する
            Dim al As New System.Collections.Generic.List(Of Single)

            '現在の幅を退避
            For i As Integer = 0 To spdMain.ActiveSheet.ColumnCount - 1 Step 1
                '現在の幅を取得してal変数に格納
                al.Add(spdMain.ActiveSheet.Columns(i).Width)
            Next

            'シートビューデータバインド
            Select Case FK02.genmFK02_Mode
                ' Each branch points the sheet at the same table and maps grid column indices to
                ' result column names, then calls its SetCol routine to format the columns. Toksk
                ' uses literal indices in the same order as enmSeqsk.
                Case FK02.FK02Mode.Toksk
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(0, "TOKSK_CD")
                        .BindDataColumn(1, "TOKSK_KM")
                        .BindDataColumn(2, "TOKSK_NM1")
                        .BindDataColumn(3, "TOKSK_NM2")
                    End With
                    SetColToksk()

                Case FK02.FK02Mode.Seqsk
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(enmSeqsk.Cd, "TOKSK_CD")
                        .BindDataColumn(enmSeqsk.Km, "TOKSK_KM")
                        .BindDataColumn(enmSeqsk.Nm1, "TOKSK_NM1")
                        .BindDataColumn(enmSeqsk.Nm2, "TOKSK_NM2")
                    End With
                    SetColSeqsk()

                Case FK02.FK02Mode.Sirsk
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(enmSirsk.Cd, "SIRSK_CD")
                        .BindDataColumn(enmSirsk.Km, "SIRSK_KM")
                        .BindDataColumn(enmSirsk.Nm1, "SIRSK_NM1")
                        .BindDataColumn(enmSirsk.Nm2, "SIRSK_NM2")
                    End With
                    SetColSirsk()

                Case FK02.FK02Mode.Sihsk
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(enmSihsk.Cd, "SIRSK_CD")
                        .BindDataColumn(enmSihsk.Km, "SIRSK_KM")
                        .BindDataColumn(enmSihsk.Nm1, "SIRSK_NM1")
                        .BindDataColumn(enmSihsk.Nm2, "SIRSK_NM2")
                    End With
                    SetColSirsk()

                Case FK02.FK02Mode.Nounyu
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(enmNounyu.Cd, "NOUNYU_CD")
                        .BindDataColumn(enmNounyu.Nm1, "NOUNYU_NM1")
                        .BindDataColumn(enmNounyu.Nm2, "NOUNYU_NM2")
                        .BindDataColumn(enmNounyu.TokskCd, "TOKSK_CD")
                        .BindDataColumn(enmNounyu.TokskRm, "TOKSK_RM")
                    End With
                    SetColNounyu()

                Case FK02.FK02Mode.Chokuso
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(enmChokuso.Cd, "CHOKUSO_CD")
                        .BindDataColumn(enmChokuso.Nm1, "CHOKUSO_NM1")
                        .BindDataColumn(enmChokuso.Nm2, "CHOKUSO_NM2")
                        .BindDataColumn(enmChokuso.SirskCd, "SIRSK_CD")
                        .BindDataColumn(enmChokuso.SirskRm, "SIRSK_RM")
                    End With
                    SetColChokuso()

                ' Unsou, Soufu and Tekiyou bind two or three columns by literal index rather than
                ' through an enum.
                Case FK02.FK02Mode.Unsou
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(0, "UNSOU_CD")
                        .BindDataColumn(1, "UNSOU_NM")
                    End With
                    SetColUnsou()

                Case FK02.FK02Mode.Soufu
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(0, "SOUFU_CD")
                        .BindDataColumn(1, "SOUFU_NM1")
                        .BindDataColumn(2, "SOUFU_NM2")
                    End With
                    SetColSoufu()

                Case FK02.FK02Mode.Hin
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        ' Through enmHin, HIN_CD goes to column 0, HIN_NM to column 2 and HIN_NM2
                        ' to column 3.
                        .BindDataColumn(enmHin.Cd, "HIN_CD")
                        .BindDataColumn(enmHin.Nm, "HIN_NM")
                        .BindDataColumn(enmHin.Nm2, "HIN_NM2")
                    End With
                    SetColHin()
                    ' The handler is called directly with Nothing arguments, so the detail panel
                    ' and picture are refreshed for the active row of the newly bound data.
                    chkShowSyosai_CheckedChanged(Nothing, Nothing)

                Case FK02.FK02Mode.Hin_Multi
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(enmHin.Cd, "HIN_CD")
                        .BindDataColumn(enmHin.Nm, "HIN_NM")
                        .BindDataColumn(enmHin.Nm2, "HIN_NM2")
                    End With
                    SetColHin()

                Case FK02.FK02Mode.Tekiyou
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(0, "TEKI_CD")
                        .BindDataColumn(1, "TEKI_NM1")
                        .BindDataColumn(2, "TEKI_NM2")
                    End With
                    SetColTekiyou()

                Case FK02.FK02Mode.Koza
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(enmKoza.Cd, "KOZA_CD")
                        .BindDataColumn(enmKoza.Nm, "KOZA_NM")
                        .BindDataColumn(enmKoza.KozaSyuNm, "KOZA_SYU_NM")
                        .BindDataColumn(enmKoza.Kanameigi, "KANAMEIGI")
                    End With
                    SetColKoza()

            End Select

            Dim intResult As Integer = CInt(e.Result)

            '列幅を元に戻す
            For i As Integer = 0 To spdMain.ActiveSheet.ColumnCount - 1 Step 1
                ' This writes back the widths saved before binding, by index, so whatever widths
                ' the binding and the SetCol routines left are replaced by the ones the user had.
                spdMain.ActiveSheet.Columns(i).Width = al(i)
            Next

            ' With rows, focus goes to the grid and OK is enabled. With none, focus returns to
            ' whichever search-target radio button is checked, falling back to radBassuiNm, and OK
            ' is disabled.
            If 0 < spdMain.ActiveSheet.Rows.Count Then

                Me.ActiveControl = spdMain
                btnOk.Enabled = True

            Else
                If Me.radBassuiCd.Checked = True Then
                    Me.ActiveControl = Me.radBassuiCd
                ElseIf Me.radBassuiKm.Checked = True Then
                    Me.ActiveControl = Me.radBassuiKm
                Else
                    Me.ActiveControl = Me.radBassuiNm
                End If
                btnOk.Enabled = False
            End If

            Return


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this handler, so the message holds the exception text
            ' plus this type and method name, not the place where the exception was thrown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strSubName = ex.Message + controlChars.CrLf + controlChars.CrLf + _
                            sf.GetMethod.ReflectedType.ToString + controlChars.CrLf + _
                            sf.GetMethod.Name

        Finally
            ' This runs on every path, including the early Returns, restoring the form to enabled
            ' with the default cursor and stopping the progress display before any error message
            ' is shown.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strSubName <> "" Then
                MessageBox.Show(strSubName, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    Private Sub cboBasyo_SelectedIndexChanged(ByVal sender As System.Object, _
                                                       ByVal e As System.EventArgs) Handles cboBasyo.SelectedIndexChanged
        'label表示
        If cboBasyo.SelectedIndex = enmBasyo.Fukumu Then
            ' Any index other than Fukumu (0), including -1 when nothing is selected, shows the
            ' starts-with label.
            lblFukumu.Text = "含む"
        Else
            lblFukumu.Text = "始まる"
        End If
    End Sub

    Private Sub chkShowSyosai_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowSyosai.CheckedChanged
        Dim strSubName As String = ""
        Dim Return_sts As Integer 'ｺｰﾄﾞ戻り値

        Try

            '品の時は詳細表示あり

            If m_iniFK02Mode <> FK02.FK02Mode.Hin And m_iniFK02Mode <> FK02.FK02Mode.Hin_Multi Then
                ' Modes other than the two item modes always hide the detail group and shrink the
                ' form by its height. For example, if m_formHight is 600 and m_syosaiHight is 150,
                ' the form becomes 450.
                grpHinSyosai.Height = 0
                Me.Height = m_formHight - m_syosaiHight

                Return
            End If

            ' The multi-select item mode always shows details; the single item mode shows them
            ' only when the checkbox is ticked.
            If chkShowSyosai.Checked = True OrElse m_iniFK02Mode = FK02.FK02Mode.Hin_Multi Then
                grpHinSyosai.Height = m_syosaiHight
                Me.Height = m_formHight
                '一旦クリア
                picGazo.ImageLocation = ""

                'データなしの場合スルー
                If spdMain.ActiveSheet.RowCount = 0 Then
                    ' Without rows there is no active row to read, so the picture stays cleared.
                    Return
                End If
                ' Errors come back through strSubName by reference, so the Finally below reports
                ' them; a negative status only ends this handler early.
                Return_sts = SetSyosai_Hin(strSubName)
                If Return_sts < 0 Then : Return
                End If
            Else
                ' When the box is unticked in the single item mode, the group collapses the same
                ' way as in the other modes.
                grpHinSyosai.Height = 0
                Me.Height = m_formHight - m_syosaiHight

            End If

            Return

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strSubName = ex.Message + controlChars.CrLf + controlChars.CrLf + _
                                       sf.GetMethod.ReflectedType.ToString + controlChars.CrLf + _
                                       sf.GetMethod.Name

        Finally
            If strSubName <> "" Then
                MessageBox.Show(strSubName, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Loads the picture for the grid's active row into picGazo and returns C_OK, or returns
    ''' C_MAKE_ERROR with the exception text in PO_ErrMsg. The row is read from m_ds.Tables(0) at
    ''' ActiveRowIndex, so the grid's row order must match the table's row order.
    ''' </summary>
    Private Function SetSyosai_Hin(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String 'SQL文
        Dim dr As DataRow = Nothing
        Dim dsData As DataSet = Nothing 'データセット
        Dim Return_sts As Integer = C_MAKE_ERROR 'ｺｰﾄﾞ戻り値
        Dim Result As DialogResult


        Try
            PO_ErrMsg = ""
            'データがあった場合
            If m_ds IsNot Nothing AndAlso m_ds.Tables.Count > 0 Then

                dr = m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex)

                '画像
                If CStr(dr("GAZO_PATH")) = "" Then
                    ' An empty path clears the picture instead of loading the folder itself.
                    picGazo.ImageLocation = ""
                Else
                    ' This builds a file URL from the item picture folder and the row's relative
                    ' path, turning backslashes into slashes; for example, a GAZO_PATH of
                    ' sub\a.jpg is appended as sub/a.jpg.
                    picGazo.ImageLocation = "file:///" + Com05.ConvertFilePath(FK01.gstrHIN_GAZO_DIR) + CStr(dr("GAZO_PATH")).Replace("\", "/")
                End If
            Else
                picGazo.ImageLocation = ""
            End If
            ' Focus goes back to the grid so keyboard movement through the rows continues after
            ' the detail refresh.
            Me.ActiveControl = spdMain

            Return_sts = C_OK

            Return Return_sts

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + controlChars.CrLf + controlChars.CrLf + _
                                    sf.GetMethod.ReflectedType.ToString + controlChars.CrLf + _
                                    sf.GetMethod.Name

            Return C_MAKE_ERROR


        Finally
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch exdisp As Exception

            End Try
        End Try

    End Function

    '50音メニュー
    Private Sub btnA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnYa.Click, btnMa.Click, btnWa.Click, btnTa.Click, btnSa.Click, btnRa.Click, btnNa.Click _
        , btnKa.Click, btnHa.Click, btnAa.Click


        ' The kana row is chosen by the clicked button's name. Each list holds the half-width
        ' katakana, hiragana and full-width katakana forms, with voiced forms added for the Ka,
        ' Sa, Ta and Ha rows and semi-voiced forms added for Ha.
        Dim ctrlName As String = CType(sender, Control).Name
        Select Case ctrlName
            Case "btnAa"
                m_kensakuKana = {"ｱ", "ｲ", "ｳ", "ｴ", "ｵ", "あ", "い", "う", "え", "お", "ア", "イ", "ウ", "エ", "オ"}

            Case "btnKa"
                m_kensakuKana = {"ｶ", "ｷ", "ｸ", "ｹ", "ｺ", "か", "き", "く", "け", "こ", "カ", "キ", "ク", "ケ", "コ" _
                                , "ｶﾞ", "ｷﾞ", "ｸﾞ", "ｹﾞ", "ｺﾞ", "が", "ぎ", "ぐ", "げ", "ご", "ガ", "ギ", "グ", "ゲ", "ゴ"}

            Case "btnSa"
                m_kensakuKana = {"ｻ", "ｼ", "ｽ", "ｾ", "ｿ", "さ", "し", "す", "せ", "そ", "サ", "シ", "ス", "セ", "ソ" _
                                , "ｻﾞ", "ｼﾞ", "ｽﾞ", "ｾﾞ", "ｿﾞ", "ざ", "じ", "ず", "ぜ", "ぞ", "ザ", "ジ", "ズ", "ゼ", "ゾ"}

            Case "btnTa"
                m_kensakuKana = {"ﾀ", "ﾁ", "ﾂ", "ﾃ", "ﾄ", "た", "ち", "つ", "て", "と", "タ", "チ", "ツ", "テ", "ト" _
                                 , "ﾀﾞ", "ﾁﾞ", "ﾂﾞ", "ﾃﾞ", "ﾄﾞ", "だ", "ぢ", "づ", "で", "ど", "ダ", "ヂ", "ヅ", "デ", "ド"}

            Case "btnNa"
                m_kensakuKana = {"ﾅ", "ﾆ", "ﾇ", "ﾈ", "ﾉ", "な", "に", "ぬ", "ね", "の", "ナ", "ニ", "ヌ", "ネ", "ノ"}

            Case "btnHa"
                m_kensakuKana = {"ﾊ", "ﾋ", "ﾌ", "ﾍ", "ﾎ", "は", "ひ", "ふ", "へ", "ほ", "ハ", "ヒ", "フ", "ヘ", "ホ" _
                                 , "ﾊﾞ", "ﾋﾞ", "ﾌﾞ", "ﾍﾞ", "ﾎﾞ", "ば", "び", "ぶ", "べ", "ぼ", "バ", "ビ", "ブ", "ベ", "ボ" _
                                 , "ﾊﾟ", "ﾋﾟ", "ﾌﾟ", "ﾍﾟ", "ﾎﾟ", "ぱ", "ぴ", "ぷ", "ぺ", "ぽ", "パ", "ピ", "プ", "ペ", "ポ"}

            Case "btnMa"
                m_kensakuKana = {"ﾏ", "ﾐ", "ﾑ", "ﾒ", "ﾓ", "ま", "み", "む", "め", "も", "マ", "ミ", "ム", "メ", "モ"}

            Case "btnYa"
                ' The Ya and Wa rows carry three sounds in each script, nine strings in all.
                m_kensakuKana = {"ﾔ", "ﾕ", "ﾖ", "や", "ゆ", "よ", "ヤ", "ユ", "ヨ"}

            Case "btnRa"
                m_kensakuKana = {"ﾗ", "ﾘ", "ﾙ", "ﾚ", "ﾛ", "ら", "り", "る", "れ", "ろ", "ラ", "リ", "ル", "レ", "ロ"}

            Case "btnWa"
                m_kensakuKana = {"ﾜ", "ｦ", "ﾝ", "わ", "を", "ん", "ワ", "ヲ", "ン"}
        End Select

        ' The search runs with the list just set, passing True as the third argument, as the
        ' letter and digit handlers also do.
        btnSearch_Click(Nothing, Nothing, True)

    End Sub

    Private Sub btnAlphaA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles btnAlphaA.Click, btnAlphaB.Click, btnAlphaC.Click, btnAlphaD.Click, btnAlphaE.Click, btnAlphaF.Click, btnAlphaG.Click, btnAlphaH.Click, btnAlphaI.Click, btnAlphaJ.Click, btnAlphaK.Click, btnAlphaL.Click, btnAlphaM.Click _
                                , btnAlphaN.Click, btnAlphaO.Click, btnAlphaP.Click, btnAlphaQ.Click, btnAlphaR.Click, btnAlphaS.Click, btnAlphaT.Click, btnAlphaU.Click, btnAlphaV.Click, btnAlphaW.Click, btnAlphaX.Click, btnAlphaY.Click, btnAlphaZ.Click

        Dim buttonName As String
        Dim alphaUpper As String
        Dim alphaLow As String


        buttonName = CType(sender, Control).Name
        'ボタン名の一番後ろの１文字を取り出したい
        alphaUpper = buttonName.Substring(buttonName.Length - 1, 1)
        ' The last character of the button name is the letter; for example, btnAlphaQ gives Q, and
        ' its lower-case form is added so the list holds both Q and q.
        alphaLow = alphaUpper.ToLower()

        m_kensakuKana = {alphaUpper, alphaLow}


        btnSearch_Click(Nothing, Nothing, True)


    End Sub

    '#################################################################################################'
    '   機能 : 0-9のボタンクリック時イベント
    '   引数 : ByVal sender As System.Object
    '          ByVal e As System.EventArgs
    '   戻値 : なし
    '   備考 : 
    '#################################################################################################'
    Private Sub btnNum0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                               Handles btnNum0.Click, btnNum1.Click, btnNum2.Click, btnNum3.Click, btnNum4.Click, btnNum5.Click, btnNum6.Click, btnNum7.Click, btnNum8.Click, btnNum9.Click


        Dim buttonName As String
        Dim Num As String

        buttonName = CType(sender, Control).Name
        ''ボタン名の一番後ろの1文字を取り出したい
        Num = buttonName.Substring(buttonName.Length - 1, 1)
        ' The digit is the last character of the button name; for example, btnNum7 gives a
        ' one-element list holding 7.
        m_kensakuKana = {Num}

        btnSearch_Click(Nothing, Nothing, True)

    End Sub

    ''' <summary>
    ''' Shows or hides all ten kana row buttons together.
    ''' </summary>
    Private Sub ChangeVisible_btnAa(ByVal PI_visible As Boolean)
        btnAa.Visible = PI_visible
        btnKa.Visible = PI_visible
        btnSa.Visible = PI_visible
        btnTa.Visible = PI_visible
        btnNa.Visible = PI_visible
        btnHa.Visible = PI_visible
        btnMa.Visible = PI_visible
        btnYa.Visible = PI_visible
        btnRa.Visible = PI_visible
        btnWa.Visible = PI_visible

    End Sub

    ''' <summary>
    ''' Before the letter buttons are shown, each is moved to the top of btnAa so the alphabet row
    ''' appears where the kana row was. Hiding them leaves their positions unchanged.
    ''' </summary>
    Private Sub ChangeVisible_btnAlpha(ByVal PI_visible As Boolean)
        '２つの位置を入れ替えなければならない
        'これはデザイナーでの表示値
        If PI_visible = True Then
            btnAlphaA.Top = btnAa.Top
            btnAlphaB.Top = btnAa.Top
            btnAlphaC.Top = btnAa.Top
            btnAlphaD.Top = btnAa.Top
            btnAlphaE.Top = btnAa.Top
            btnAlphaF.Top = btnAa.Top
            btnAlphaG.Top = btnAa.Top
            btnAlphaH.Top = btnAa.Top
            btnAlphaI.Top = btnAa.Top
            btnAlphaJ.Top = btnAa.Top
            btnAlphaK.Top = btnAa.Top
            btnAlphaL.Top = btnAa.Top
            btnAlphaM.Top = btnAa.Top
            btnAlphaM.Top = btnAa.Top
            btnAlphaN.Top = btnAa.Top
            btnAlphaO.Top = btnAa.Top
            btnAlphaP.Top = btnAa.Top
            btnAlphaQ.Top = btnAa.Top
            btnAlphaR.Top = btnAa.Top
            btnAlphaS.Top = btnAa.Top
            btnAlphaT.Top = btnAa.Top
            btnAlphaU.Top = btnAa.Top
            btnAlphaV.Top = btnAa.Top
            btnAlphaW.Top = btnAa.Top
            btnAlphaX.Top = btnAa.Top
            btnAlphaY.Top = btnAa.Top
            btnAlphaZ.Top = btnAa.Top

        End If

        btnAlphaA.Visible = PI_visible
        btnAlphaB.Visible = PI_visible
        btnAlphaC.Visible = PI_visible
        btnAlphaD.Visible = PI_visible
        btnAlphaE.Visible = PI_visible
        btnAlphaF.Visible = PI_visible
        btnAlphaG.Visible = PI_visible
        btnAlphaH.Visible = PI_visible
        btnAlphaI.Visible = PI_visible
        btnAlphaJ.Visible = PI_visible
        btnAlphaK.Visible = PI_visible
        btnAlphaL.Visible = PI_visible
        btnAlphaM.Visible = PI_visible
        btnAlphaM.Visible = PI_visible
        btnAlphaN.Visible = PI_visible
        btnAlphaO.Visible = PI_visible
        btnAlphaP.Visible = PI_visible
        btnAlphaQ.Visible = PI_visible
        btnAlphaR.Visible = PI_visible
        btnAlphaS.Visible = PI_visible
        btnAlphaT.Visible = PI_visible
        btnAlphaU.Visible = PI_visible
        btnAlphaV.Visible = PI_visible
        btnAlphaW.Visible = PI_visible
        btnAlphaX.Visible = PI_visible
        btnAlphaY.Visible = PI_visible
        btnAlphaZ.Visible = PI_visible

    End Sub

    ''' <summary>
    ''' The digit buttons also take btnAa's top before being shown, so all three button rows share
    ''' one spot.
    ''' </summary>
    Private Sub ChangeVisible_btnNum(ByVal PI_visible As Boolean)
        If PI_visible = True Then
            btnNum0.Top = btnAa.Top
            btnNum1.Top = btnAa.Top
            btnNum2.Top = btnAa.Top
            btnNum3.Top = btnAa.Top
            btnNum4.Top = btnAa.Top
            btnNum5.Top = btnAa.Top
            btnNum6.Top = btnAa.Top
            btnNum7.Top = btnAa.Top
            btnNum8.Top = btnAa.Top
            btnNum9.Top = btnAa.Top
        End If
        btnNum0.Visible = PI_visible
        btnNum1.Visible = PI_visible
        btnNum2.Visible = PI_visible
        btnNum3.Visible = PI_visible
        btnNum4.Visible = PI_visible
        btnNum5.Visible = PI_visible
        btnNum6.Visible = PI_visible
        btnNum7.Visible = PI_visible
        btnNum8.Visible = PI_visible
        btnNum9.Visible = PI_visible
    End Sub

    ''' <summary>
    ''' This cycles from kana to letters to digits and back to kana, working out the current row
    ''' from whether btnAa or btnAlphaA is visible. If neither is visible, the digit row is assumed
    ''' and kana is restored.
    ''' </summary>
    Private Sub btnKanaHenko_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                            Handles btnKanaHenko.Click
        If btnAa.Visible = True Then
            ChangeVisible_btnAa(False)
            ChangeVisible_btnAlpha(True)
        ElseIf btnAlphaA.Visible = True Then
            ChangeVisible_btnAlpha(False)
            ChangeVisible_btnNum(True)
        Else
            ChangeVisible_btnNum(False)
            ChangeVisible_btnAa(True)

        End If
    End Sub

    'PI_CheckOn:初期CheckOn値(＊＊引数がある場合はlock設定はないものとする)
    'PI_LockOn:locked checkbox
    ' Value Bit0:消費税
    '       Bit1:内消費税
    Private Sub InitSyokeihiChk(ByVal PI_CheckOn As Integer, _
                                ByVal PI_LockOn As Integer)

        '消費税設定あり
        If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
            ' Both arguments are bit flags: bit 0 (value 1) stands for chkSyokeihiOff and bit 1
            ' (value 2) for chkSyokeihiOn.
            Me.lblSyokeihiTitle.Visible = True
            Me.pnlSyokeihi.Visible = True

            '初期チェック設定
            'Call_parent でのコールの場合
            If PI_CheckOn = 0 Then
                ' When PI_CheckOn is 0, the stored m_init_SYOKEIHI_FL_CheckOn is used instead, and
                ' a stored 0 means both boxes are checked rather than none.
                If m_init_SYOKEIHI_FL_CheckOn = 0 Then
                    chkSyokeihiOff.Checked = True
                    chkSyokeihiOn.Checked = True
                Else
                    chkSyokeihiOff.Checked = False
                    chkSyokeihiOn.Checked = False
                    '(Bit0:消費税)
                    If (m_init_SYOKEIHI_FL_CheckOn And 1) > 0 Then : chkSyokeihiOff.Checked = True
                    End If
                    '(Bit1:内消費税)
                    If (m_init_SYOKEIHI_FL_CheckOn And 2) > 0 Then : chkSyokeihiOn.Checked = True
                    End If
                End If
            Else
                '他のForm(FK01_001-1等）からのコールの場合
                chkSyokeihiOff.Checked = False
                ' For example, a PI_CheckOn of 2 leaves chkSyokeihiOff unchecked and checks
                ' chkSyokeihiOn, while 3 checks both.
                chkSyokeihiOn.Checked = False
                '(Bit0:消費税)
                If (PI_CheckOn And 1) > 0 Then : chkSyokeihiOff.Checked = True
                End If
                '(Bit1:内消費税)
                If (PI_CheckOn And 2) > 0 Then : chkSyokeihiOn.Checked = True
                End If
            End If

            ' Both boxes are unlocked first so that a lock from an earlier call does not carry
            ' over when PI_LockOn has fewer bits set.
            chkSyokeihiOff.Enabled = True
            chkSyokeihiOff.BackColor = Color.Transparent
            chkSyokeihiOn.Enabled = True
            chkSyokeihiOn.BackColor = Color.Transparent
            If PI_LockOn = 0 Then
                Exit Sub
            End If
            'lock設定ありの場合
            '(Bit0:消費税)
            If (PI_LockOn And 1) > 0 Then
                ' For example, a PI_LockOn of 3 disables both boxes and paints them with the
                ' locked colour, while 1 locks only chkSyokeihiOff.
                chkSyokeihiOff.Enabled = False
                chkSyokeihiOff.BackColor = CtlDef.lockedBackColor
            End If
            '(Bit1:内消費税)
            If (PI_LockOn And 2) > 0 Then
                chkSyokeihiOn.Enabled = False
                chkSyokeihiOn.BackColor = CtlDef.lockedBackColor
                Exit Sub
            End If

            '消費税設定なし
        Else
            ' Without the option, the panel is hidden and both boxes are left checked.
            Me.lblSyokeihiTitle.Visible = False
            Me.pnlSyokeihi.Visible = False
            chkSyokeihiOff.Checked = True
            chkSyokeihiOn.Checked = True
            Exit Sub

        End If

    End Sub

#End Region

#Region "【FK02_004】関連"
    '****************************************************************************************
    '機能     : 【FK02_004】関連
    '機能説明 : 
    '****************************************************************************************
    Private Sub AddRow_spdSub(ByRef PI_hinDr As DataRow)

        Dim strSubName As String = "" 'サブルーチン名(エラーメッセージ出力用)
        Try
            ' Adding an item makes the decide button usable; spdSub_KeyDown disables it again once
            ' the list is empty.
            btnKettei.Enabled = True
            ' The row count before the import marks the first new row. For example, 3 rows before
            ' gives indexS 3, indexE 3 and a grid RowCount of 4, so only the new row is written.
            Dim indexS As Integer = m_dtHinMulti.Rows.Count

            ' ImportRow copies the row into m_dtHinMulti, which must already have the HIN_CD,
            ' HIN_NM and HIN_NM2 columns read below.
            m_dtHinMulti.ImportRow(PI_hinDr)

            Dim indexE As Integer = m_dtHinMulti.Rows.Count - 1

            spdSub_Sheet1.RowCount = m_dtHinMulti.Rows.Count

            With spdSub_Sheet1
                For i As Integer = indexS To indexE
                    ' Values are trimmed only in the grid; the table keeps them as imported.
                    .Cells(i, enmHinSub.HinCd).Text = CStr(m_dtHinMulti.Rows(i).Item("HIN_CD")).Trim
                    .Cells(i, enmHinSub.HinNm).Text = CStr(m_dtHinMulti.Rows(i).Item("HIN_NM")).Trim
                    .Cells(i, enmHinSub.HinNm2).Text = CStr(m_dtHinMulti.Rows(i).Item("HIN_NM2")).Trim
                Next

            End With

            Return

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strSubName = ex.Message + controlChars.CrLf + controlChars.CrLf + _
                        sf.GetMethod.ReflectedType.ToString + controlChars.CrLf + _
                        sf.GetMethod.Name

        Finally
            If strSubName <> "" Then
                MessageBox.Show(strSubName, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' On error the dialog result is set to Abort, which closes the form when it is
                ' shown modally.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

#Region "イベントプロシージャ"
    '****************************************************************************************
    '   機能       : 明細ダブルクリック時処理
    '   引数       : NO  型       名称             内容
    '              : --------------------------------------------------------
    '                  ｲﾍﾞﾝﾄ元や添付ﾃﾞｰﾀ(ある場合は存在する)
    '   戻り値     :
    '   機能説明   : 選択行を削除する
    '****************************************************************************************
    Private Sub spdSub_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdSub.CellDoubleClick
        ' A negative ActiveRowIndex means there is no active row, so nothing is deleted.
        If 0 > spdSub_Sheet1.ActiveRowIndex Then
            Exit Sub
        End If
        ' A double-click reuses the Delete path through a new KeyEventArgs, so its Handled flag
        ' does not reach the grid.
        spdSub_KeyDown(sender, New KeyEventArgs(Keys.Delete))
    End Sub

    '****************************************************************************************
    '
    '   機能       : スプレッドキー操作時処理
    '   引数       : NO  型       名称             内容
    '              : ------------------------------------------------------
    '                  ｲﾍﾞﾝﾄ元や添付ﾃﾞｰﾀ(ある場合は存在する)
    '   戻り値     :
    '   機能説明   : スプレッドキー操作時処理
    '****************************************************************************************
    Private Sub spdSub_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spdSub.KeyDown
        Dim strSubName As String = "" 'サブルーチン名(エラーメッセージ出力用)
        Try
            Select Case e.KeyCode
                Case Keys.Delete
                    Dim delRow As Integer

                    '削除対象行
                    delRow = spdSub_Sheet1.ActiveRowIndex

                    ' Removing at the same index from both the table and the grid keeps
                    ' m_dtHinMulti rows aligned with spdSub rows, which AddRow_spdSub relies on
                    ' when it writes by table index. An out-of-range index removes nothing.
                    If 0 <= delRow AndAlso delRow < m_dtHinMulti.Rows.Count Then
                        m_dtHinMulti.Rows.RemoveAt(delRow)
                        spdSub_Sheet1.Rows.Remove(delRow, 1)
                    End If

                    'データがなかったら決定ボタン押下不能
                    If m_dtHinMulti.Rows.Count = 0 Then
                        btnKettei.Enabled = False
                    End If

                    ' The Delete key is marked as handled even when no row was removed, which
                    ' stops further handling of the key.
                    e.Handled = True

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strSubName = ex.Message + controlChars.CrLf + controlChars.CrLf + _
                        sf.GetMethod.ReflectedType.ToString + controlChars.CrLf + _
                        sf.GetMethod.Name

        Finally
            If strSubName <> "" Then
                MessageBox.Show(strSubName, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If

        End Try
    End Sub

#End Region

#End Region
End Class
