' Configures the form's two spread grids, sets up the main grid's columns for each lookup mode,
' handles the form's keys and starts searches. It also saves the form's settings when it closes.
' m_iniFK02Mode is shared by nearly every method. Its ToString names the settings section used for
' column widths and window geometry, while CStr of it is appended to the keys the close handler
' writes under the form's own section. Each SetCol* method restores widths through RestoreColWidth
' and falls back to fixed defaults, which it saves at once through SaveColWidth. A search
' publishes mode, SQL and row limit on FK02, clears the grid, then hands work to bgWorker.
Option Strict On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    '==========================================================================================
    '   定数定義
    '==========================================================================================

    ' 文字列型スプレッドスタイル

    '==========================================================================================
    '   メンバー定義
    '==========================================================================================


    ''' <summary>
    ''' 列幅保存処理
    ''' </summary>
    ''' <param name="PI_sectionNm"></param>
    ''' <remarks></remarks>
    Private Sub SaveColWidth(ByVal PI_sectionNm As String)
        ' Removing "_Multi" makes a multi-select mode share its width section with the
        ' single-select mode. For example, "Hin_Multi" on this form writes to section
        ' "FRM_FK02_001_Hin". The argument must not be Nothing, because Replace is called on it
        ' directly.
        PI_sectionNm = PI_sectionNm.Replace("_Multi", "")
        ' Every column of the active sheet is written, hidden ones included, as keys ColWidth_0 up
        ' to ColWidth_(ColumnCount-1). The widths are stored as text through CStr.
        For i As Integer = 0 To spdMain.ActiveSheet.ColumnCount - 1
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name & "_" & PI_sectionNm, "ColWidth_" & i.ToString, CStr(spdMain.ActiveSheet.Columns(i).Width))
        Next
    End Sub

    ''' <summary>
    ''' Runs every time the form closes and writes the current search options, sort choice, column
    ''' widths and window geometry to the settings file. Each key carries the current mode, so every
    ''' mode keeps its own values.
    ''' </summary>
    Private Sub FRM_FK02_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim strSectionNm As String

        ' Disposal errors are swallowed so that a failed Dispose cannot stop the settings below
        ' from being saved.
        Try
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
            End If
        Catch ex As Exception
            'エラー無視
        End Try

        ' The checked search-method radio is stored as 0 for radBassuiCd, 1 for radBassuiKm, and 2
        ' for anything else, which covers radBassuiNm.
        If radBassuiCd.Checked Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Bassui_" & CStr(m_iniFK02Mode), CStr(0))
        ElseIf radBassuiKm.Checked Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Bassui_" & CStr(m_iniFK02Mode), CStr(1))
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Bassui_" & CStr(m_iniFK02Mode), CStr(2))
        End If

        ' SelectedIndex is saved as is, so an empty selection is written as "-1".
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Sort_" & CStr(m_iniFK02Mode), CStr(cboSortKey.SelectedIndex))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortType_" & CStr(m_iniFK02Mode), CStr(cboSortType.SelectedIndex))

        ' Both boxes checked is stored as "0". Otherwise the value is a sum of flags: Off adds 1
        ' and On adds 2, so Off alone gives "1" and On alone gives "2". Neither box checked also
        ' sums to 0, so "0" is written for both the both-checked and none-checked cases.
        If (chkSyokeihiOff.Checked And chkSyokeihiOn.Checked) Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokeihiParam_" & CStr(m_iniFK02Mode), CStr("0"))

        Else
            Dim int_Param As Integer = 0
            If chkSyokeihiOff.Checked Then int_Param += 1
            If chkSyokeihiOn.Checked Then int_Param += 2
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokeihiParam_" & CStr(m_iniFK02Mode), CStr(int_Param))
        End If

        ' The detail checkbox state is saved only for the plain Hin mode, not for Hin_Multi.
        If m_iniFK02Mode = FK02.FK02Mode.Hin Then
            If chkShowSyosai.Checked Then
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ShowSyosai_" & CStr(m_iniFK02Mode), CStr("1"))
            Else
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ShowSyosai_" & CStr(m_iniFK02Mode), CStr("0"))
            End If
        End If


        ' The section name uses the mode's ToString, unlike the CStr suffixes on the keys above,
        ' and it is the same text the SetCol* methods pass to RestoreColWidth.
        strSectionNm = m_iniFK02Mode.ToString()

        'カラム幅を保存
        SaveColWidth(strSectionNm)

        '位置・大きさ・表示状態
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name & "_" & strSectionNm, "WindowState", CStr(Me.WindowState))
        ' Left, Top, Width and Height are saved as they stand at closing, together with
        ' WindowState in the line above, under the per-mode section.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name & "_" & strSectionNm, "GamenLeft", CStr(Me.Left))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name & "_" & strSectionNm, "GamenTop", CStr(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name & "_" & strSectionNm, "GamenWidth", CStr(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name & "_" & strSectionNm, "GamenHeight", CStr(Me.Height))
    End Sub

    ''' <summary>
    ''' スプレッドシート初期設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        ' strErrMsgs collects any message, and the Finally block shows it whether the failure came
        ' from the style call or from an exception.
        Dim strErrMsgs As String = ""
        ' Starts at -255 so that every early exit reports failure. The function returns 0 only
        ' after all the setup steps have run.
        SetSpdDefine = -255
        Try
            With spdMain
                'シートの設定をする
                .TabStripPolicy = TabStripPolicy.Never 'シートタブを表示しない
                'フォーカスインディケータを設定するスプレッドを基にしている
                SpdComm.SetFocusIndicator(spdMain)

                'Enterキー＝Tabキー同様としているspreadの設定
                SpdComm.ChangeInputmap(spdMain)

                '列全選択不可設定
                .SelectionBlockOptions = SelectionBlockOptions.Cells 'セルのみ選択可

                'セルアドレスをA1形式に設定
                .ActiveSheet.ReferenceStyle = Model.ReferenceStyle.A1

                '文字列型スプレッドスタイル(行の余白を調整したもの)
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsgs, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                    ' Exit Function inside Try still runs Finally, so any text left in strErrMsgs
                    ' is shown and the return value stays -255.
                    Exit Function
                End If

                '行数をセット
                .ActiveSheet.RowCount = 0

            End With

            '終了コードをセット
            SetSpdDefine = 0

        Catch ex As Exception
            ' A new StackTrace taken here has this method as frame 0, so the message names this
            ' method and its reflected type after the exception text.
            Dim stcTrace As New System.Diagnostics.StackTrace()
            Dim stcFrame As System.Diagnostics.StackFrame = stcTrace.GetFrame(0)
            strErrMsgs = ex.Message & vbCrLf & vbCrLf & stcFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stcFrame.GetMethod().Name
        Finally
            ' Shown for both failure paths: a non-zero result from the style call and a caught
            ' exception.
            If Not strErrMsgs = "" Then
                MessageBox.Show(strErrMsgs, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    ''' <summary>
    ''' スプレッドシート初期設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetSpdDefine_Sub() As Integer
        ' Follows the same setup and error pattern as SetSpdDefine, but applies it to spdSub.
        Dim strErrMsgs As String = ""
        SetSpdDefine_Sub = -255
        Try
            With spdSub
                'シートの設定をする
                .TabStripPolicy = TabStripPolicy.Never 'シートタブを表示しない
                'フォーカスインディケータを設定するスプレッドを基にしている
                SpdComm.SetFocusIndicator(spdSub)

                'Enterキー＝Tabキー同様としているspreadの設定
                SpdComm.ChangeInputmap(spdSub)

                '列全選択不可設定
                .SelectionBlockOptions = SelectionBlockOptions.Cells 'セルのみ選択可

                'セルアドレスをA1形式に設定
                .ActiveSheet.ReferenceStyle = Model.ReferenceStyle.A1

                ' The sub grid is read-only, while the main grid's operation mode is left
                ' unchanged by SetSpdDefine.
                .ActiveSheet.OperationMode = OperationMode.ReadOnly

                '文字列型スプレッドスタイル(行の余白を調整したもの)
                If SpdComm.AddNamedStyle_Text(spdSub, C_STYLENAME_TEXT, strErrMsgs, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                    Exit Function
                End If


                ' Column 2 takes the same global title that SetColHin puts on column 3 of the main
                ' grid, so both grids label that field the same way.
                .ActiveSheet.Columns(2).Label = FK01.gstrKIKAKU_TITLE

                '行数をセット
                .ActiveSheet.RowCount = 0

            End With

            '終了コードをセット
            SetSpdDefine_Sub = 0

        Catch ex As Exception
            Dim stcTrace As New System.Diagnostics.StackTrace()
            Dim stcFrame As System.Diagnostics.StackFrame = stcTrace.GetFrame(0)
            strErrMsgs = ex.Message & vbCrLf & vbCrLf & stcFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stcFrame.GetMethod().Name
        Finally
            If Not strErrMsgs = "" Then
                MessageBox.Show(strErrMsgs, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 列設定（得意先）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetColToksk()
        ' Every SetCol* method follows the same order. It sets the column count, sets column
        ' visibility, restores widths, sets labels, applies defaults only when no saved widths
        ' were found, and finally styles any existing rows.
        Dim sheet As SheetView = spdMain.ActiveSheet
        ' Four columns: code, kana, and two name columns.
        sheet.ColumnCount = 4
        ' 2016/05/31 表示項目追加
        sheet.Columns(0, 3).Visible = True
        If sheet.ColumnCount > 4 Then
            sheet.Columns(4, sheet.ColumnCount - 1).Visible = False
        End If

        ' 2013/02/23 追加 -----------------------------------------------------------
        ' 列幅情報の復元
        '---------------------------------------------------------------------------
        RestoreColWidth(m_iniFK02Mode.ToString())

        ' Labels are set after RestoreColWidth, so restoring widths cannot overwrite the header
        ' text.
        sheet.Columns(0).Label = "得意先ｺｰﾄﾞ"
        sheet.Columns(1).Label = "カナ"
        sheet.Columns(2).Label = "名称１"
        sheet.Columns(3).Label = "名称２"

        ' 2013/02/23 変更 ↓

        If Not m_exixtIni_ColWidth Then
            ' m_exixtIni_ColWidth is checked right after RestoreColWidth. When it is False, these
            ' defaults (110+110+290+290 = 800) are applied.
            sheet.Columns(0).Width = 110
            sheet.Columns(1).Width = 110
            sheet.Columns(2).Width = 290
            sheet.Columns(3).Width = 290

            ' Saving the defaults right away writes ColWidth_0 to ColWidth_3 to the mode's
            ' section, so saved widths exist on the next load.
            SaveColWidth(m_iniFK02Mode.ToString())
        End If
        ' 2013/02/23 変更 -----------------------------------------------------------

        '列長を設定する
        If sheet.RowCount > 0 Then
            ' The guard is needed because with RowCount 0 the range would end at row -1. When rows
            ' already exist, all visible cells get the named text style created in SetSpdDefine.
            sheet.Cells(0, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        ' This clears only the local reference; the sheet stays owned by spdMain.
        sheet = Nothing

    End Sub

    ''' <summary>
    ''' 列設定（請求先）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetColSeqsk()
        ' Uses the same layout as the customer mode: four columns with default widths of 110, 110,
        ' 290 and 290.
        Dim sheet As SheetView = spdMain.ActiveSheet
        sheet.ColumnCount = 4
        ' 2016/05/31 表示項目追加
        sheet.Columns(0, 3).Visible = True
        If sheet.ColumnCount > 4 Then
            sheet.Columns(4, sheet.ColumnCount - 1).Visible = False
        End If

        ' 2013/02/23 追加 -----------------------------------------------------------
        ' 列幅情報の復元
        '---------------------------------------------------------------------------
        RestoreColWidth(m_iniFK02Mode.ToString())

        sheet.Columns(0).Label = "請求先ｺｰﾄﾞ"
        sheet.Columns(1).Label = "カナ"
        sheet.Columns(2).Label = "名称１"
        sheet.Columns(3).Label = "名称２"

        ' 2013/02/23 変更 ↓

        If Not m_exixtIni_ColWidth Then
            sheet.Columns(0).Width = 110
            sheet.Columns(1).Width = 110
            sheet.Columns(2).Width = 290
            sheet.Columns(3).Width = 290

            ' Writes the default widths to the section named after this mode, so this mode keeps
            ' them apart from the other modes.
            SaveColWidth(m_iniFK02Mode.ToString())
        End If
        ' 2013/02/23 変更 -----------------------------------------------------------

        '列長を設定する
        If sheet.RowCount > 0 Then
            sheet.Cells(0, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        sheet = Nothing

    End Sub

    ''' <summary>
    ''' 列設定（仕入先）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetColSirsk()
        ' Uses the same four-column layout and default widths of 800 in total, with its own code
        ' label.
        Dim sheet As SheetView = spdMain.ActiveSheet
        sheet.ColumnCount = 4
        ' 2016/05/31 表示項目追加
        sheet.Columns(0, 3).Visible = True
        If sheet.ColumnCount > 4 Then
            sheet.Columns(4, sheet.ColumnCount - 1).Visible = False
        End If

        ' 2013/02/23 追加 -----------------------------------------------------------
        ' 列幅情報の復元
        '---------------------------------------------------------------------------
        RestoreColWidth(m_iniFK02Mode.ToString())

        sheet.Columns(0).Label = "仕入先ｺｰﾄﾞ"
        sheet.Columns(1).Label = "カナ"
        sheet.Columns(2).Label = "名称１"
        sheet.Columns(3).Label = "名称２"

        ' 2013/02/23 変更 ↓

        If Not m_exixtIni_ColWidth Then
            sheet.Columns(0).Width = 110
            sheet.Columns(1).Width = 110
            sheet.Columns(2).Width = 290
            sheet.Columns(3).Width = 290

            ' The saved keys use this mode's section, so widths changed in this mode do not affect
            ' the other modes.
            SaveColWidth(m_iniFK02Mode.ToString())
        End If
        ' 2013/02/23 変更 -----------------------------------------------------------

        '列長を設定する
        If sheet.RowCount > 0 Then
            sheet.Cells(0, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        sheet = Nothing

    End Sub

    ''' <summary>
    ''' 列設定（支払先）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetColSihsk()
        ' Uses another four-column layout: code, kana and two names, with the same defaults as the
        ' other four-column modes.
        Dim sheet As SheetView = spdMain.ActiveSheet
        sheet.ColumnCount = 4
        ' 2016/05/31 表示項目追加
        sheet.Columns(0, 3).Visible = True
        If sheet.ColumnCount > 4 Then
            sheet.Columns(4, sheet.ColumnCount - 1).Visible = False
        End If

        ' 2013/02/23 追加 -----------------------------------------------------------
        ' 列幅情報の復元
        '---------------------------------------------------------------------------
        RestoreColWidth(m_iniFK02Mode.ToString())

        sheet.Columns(0).Label = "支払先ｺｰﾄﾞ"
        sheet.Columns(1).Label = "カナ"
        sheet.Columns(2).Label = "名称１"
        sheet.Columns(3).Label = "名称２"

        ' 2013/02/23 変更 ↓

        If Not m_exixtIni_ColWidth Then
            sheet.Columns(0).Width = 110
            sheet.Columns(1).Width = 110
            sheet.Columns(2).Width = 290
            sheet.Columns(3).Width = 290

            SaveColWidth(m_iniFK02Mode.ToString())
        End If
        ' 2013/02/23 変更 -----------------------------------------------------------

        '列長を設定する
        If sheet.RowCount > 0 Then
            sheet.Cells(0, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        sheet = Nothing

    End Sub

    ''' <summary>
    ''' 列設定（納入先）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetColNounyu()
        ' Five columns: code, two names, then a related code and short name.
        Dim sheet As SheetView = spdMain.ActiveSheet
        sheet.ColumnCount = 5
        ' 2016/05/31 表示項目追加
        sheet.Columns(0, 2).Visible = True
        If sheet.ColumnCount > 5 Then
            sheet.Columns(5, sheet.ColumnCount - 1).Visible = False
        End If

        ' 2013/02/23 追加 -----------------------------------------------------------
        ' 列幅情報の復元
        '---------------------------------------------------------------------------
        RestoreColWidth(m_iniFK02Mode.ToString())

        sheet.Columns(0).Label = "納入先ｺｰﾄﾞ"
        sheet.Columns(1).Label = "名称１"
        sheet.Columns(2).Label = "名称２"
        sheet.Columns(3).Label = "得意先ｺｰﾄﾞ"
        sheet.Columns(4).Label = "得意先略名"

        ' 2013/02/23 変更 ↓

        If Not m_exixtIni_ColWidth Then
            ' Defaults of 110, 290, 290, 110 and 150 give a total width of 950.
            sheet.Columns(0).Width = 110
            sheet.Columns(1).Width = 290
            sheet.Columns(2).Width = 290
            sheet.Columns(3).Width = 110
            sheet.Columns(4).Width = 150

            SaveColWidth(m_iniFK02Mode.ToString())
        End If
        ' 2013/02/23 変更 -----------------------------------------------------------

        '列長を設定する
        If sheet.RowCount > 0 Then
            sheet.Cells(0, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        sheet = Nothing

    End Sub

    ''' <summary>
    ''' 列設定（直送先）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetColChokuso()
        ' Mirrors SetColNounyu, but the last two columns hold the related code and short name
        ' labelled by columns 3 and 4.
        Dim sheet As SheetView = spdMain.ActiveSheet
        sheet.ColumnCount = 5

        ' 2016/05/31 表示項目追加
        sheet.Columns(0, 2).Visible = True
        If sheet.ColumnCount > 5 Then
            sheet.Columns(5, sheet.ColumnCount - 1).Visible = False
        End If

        ' 2013/02/23 追加 -----------------------------------------------------------
        ' 列幅情報の復元
        '---------------------------------------------------------------------------
        RestoreColWidth(m_iniFK02Mode.ToString())

        sheet.Columns(0).Label = "直送先ｺｰﾄﾞ"
        sheet.Columns(1).Label = "名称１"
        sheet.Columns(2).Label = "名称２"
        sheet.Columns(3).Label = "仕入先ｺｰﾄﾞ"
        sheet.Columns(4).Label = "仕入先略名"

        ' 2013/02/23 変更 ↓

        If Not m_exixtIni_ColWidth Then
            ' Uses the same five defaults as SetColNounyu, 950 in total, and saves them at once.
            sheet.Columns(0).Width = 110
            sheet.Columns(1).Width = 290
            sheet.Columns(2).Width = 290
            sheet.Columns(3).Width = 110
            sheet.Columns(4).Width = 150
            SaveColWidth(m_iniFK02Mode.ToString())
        End If
        ' 2013/02/23 変更 -----------------------------------------------------------

        '列長を設定する
        If sheet.RowCount > 0 Then
            sheet.Cells(0, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        sheet = Nothing

    End Sub

    ''' <summary>
    ''' 列設定（運送会社）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetColUnsou()
        ' Only two columns, a code and a name, with defaults of 110 and 290.
        Dim sheet As SheetView = spdMain.ActiveSheet
        sheet.ColumnCount = 2
        ' 2016/05/31 表示項目追加
        sheet.Columns(0, 1).Visible = True
        If sheet.ColumnCount > 2 Then
            sheet.Columns(2, sheet.ColumnCount - 1).Visible = False
        End If

        ' 2013/02/23 追加 -----------------------------------------------------------
        ' 列幅情報の復元
        '---------------------------------------------------------------------------
        RestoreColWidth(m_iniFK02Mode.ToString())

        sheet.Columns(0).Label = "運送会社ｺｰﾄﾞ"
        sheet.Columns(1).Label = "名称"

        ' 2013/02/23 変更 ↓

        If Not m_exixtIni_ColWidth Then
            sheet.Columns(0).Width = 110
            sheet.Columns(1).Width = 290
            SaveColWidth(m_iniFK02Mode.ToString())
        End If
        ' 2013/02/23 変更 -----------------------------------------------------------

        '列長を設定する
        If sheet.RowCount > 0 Then
            sheet.Cells(0, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        sheet = Nothing

    End Sub

    ''' <summary>
    ''' 列設定（送付元）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetColSoufu()
        ' Three columns: code and two names, with defaults of 110, 290 and 290.
        Dim sheet As SheetView = spdMain.ActiveSheet
        sheet.ColumnCount = 3
        ' 2016/05/31 表示項目追加
        sheet.Columns(0, 2).Visible = True
        If sheet.ColumnCount > 3 Then
            sheet.Columns(3, sheet.ColumnCount - 1).Visible = False
        End If

        ' 2013/02/23 追加 -----------------------------------------------------------
        ' 列幅情報の復元
        '---------------------------------------------------------------------------
        RestoreColWidth(m_iniFK02Mode.ToString())

        sheet.Columns(0).Label = "送付元ｺｰﾄﾞ"
        sheet.Columns(1).Label = "名称１"
        sheet.Columns(2).Label = "名称２"

        ' 2013/02/23 変更 ↓

        If Not m_exixtIni_ColWidth Then
            sheet.Columns(0).Width = 110
            sheet.Columns(1).Width = 290
            sheet.Columns(2).Width = 290
            SaveColWidth(m_iniFK02Mode.ToString())
        End If
        ' 2013/02/23 変更 -----------------------------------------------------------

        '列長を設定する
        If sheet.RowCount > 0 Then
            sheet.Cells(0, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        sheet = Nothing

    End Sub

    ''' <summary>
    ''' 列設定（品番）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetColHin()
        ' The item mode uses four columns. Column 3's header comes from FK01.gstrKIKAKU_TITLE
        ' rather than a fixed string.
        Dim sheet As SheetView = spdMain.ActiveSheet
        sheet.ColumnCount = 4
        ' 2016/05/31 表示項目追加
        sheet.Columns(0, 3).Visible = True
        If sheet.ColumnCount > 4 Then
            sheet.Columns(4, sheet.ColumnCount - 1).Visible = False
        End If

        ' 2013/02/23 追加 -----------------------------------------------------------
        ' 列幅情報の復元
        '---------------------------------------------------------------------------
        RestoreColWidth(m_iniFK02Mode.ToString())

        sheet.Columns(0).Label = "商品ｺｰﾄﾞ"
        sheet.Columns(1).Label = "カナ"
        sheet.Columns(2).Label = "品名"
        sheet.Columns(3).Label = FK01.gstrKIKAKU_TITLE

        ' 2013/02/23 変更 ↓

        If Not m_exixtIni_ColWidth Then
            ' Uses the same defaults as the other four-column modes: 110, 110, 290, 290.
            sheet.Columns(0).Width = 110
            sheet.Columns(1).Width = 110
            sheet.Columns(2).Width = 290
            sheet.Columns(3).Width = 290
            SaveColWidth(m_iniFK02Mode.ToString())
        End If
        ' 2013/02/23 変更 -----------------------------------------------------------

        '列長を設定する
        If sheet.RowCount > 0 Then
            sheet.Cells(0, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        sheet = Nothing

    End Sub

    ''' <summary>
    ''' 列設定（摘要）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetColTekiyou()
        ' Three columns: code and two description names, with defaults of 110, 290 and 290.
        Dim sheet As SheetView = spdMain.ActiveSheet
        sheet.ColumnCount = 3
        ' 2016/05/31 表示項目追加
        sheet.Columns(0, 2).Visible = True
        If sheet.ColumnCount > 3 Then
            sheet.Columns(3, sheet.ColumnCount - 1).Visible = False
        End If

        ' 2013/02/23 追加 -----------------------------------------------------------
        ' 列幅情報の復元
        '---------------------------------------------------------------------------
        RestoreColWidth(m_iniFK02Mode.ToString())

        sheet.Columns(0).Label = "摘要ｺｰﾄﾞ"
        sheet.Columns(1).Label = "摘要名１"
        sheet.Columns(2).Label = "摘要名２"

        ' 2013/02/23 変更 ↓

        If Not m_exixtIni_ColWidth Then
            sheet.Columns(0).Width = 110
            sheet.Columns(1).Width = 290
            sheet.Columns(2).Width = 290
            SaveColWidth(m_iniFK02Mode.ToString())
        End If
        ' 2013/02/23 変更 -----------------------------------------------------------

        '列長を設定する
        If sheet.RowCount > 0 Then
            sheet.Cells(0, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        sheet = Nothing

    End Sub

    ''' <summary>
    ''' 列設定（口座）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetColKoza()
        ' Four columns. The narrow 70 default for column 2 gives 110+290+70+290 = 760 in total.
        Dim sheet As SheetView = spdMain.ActiveSheet
        sheet.ColumnCount = 4
        ' 2016/05/31 表示項目追加
        sheet.Columns(0, 3).Visible = True
        If sheet.ColumnCount > 4 Then
            sheet.Columns(4, sheet.ColumnCount - 1).Visible = False
        End If

        ' 2013/02/23 追加 -----------------------------------------------------------
        ' 列幅情報の復元
        '---------------------------------------------------------------------------
        RestoreColWidth(m_iniFK02Mode.ToString())

        sheet.Columns(0).Label = "口座ｺｰﾄﾞ"
        sheet.Columns(1).Label = "取引口座"
        sheet.Columns(2).Label = "口座種別"
        sheet.Columns(3).Label = "カナ名義"

        ' 2013/02/23 変更 ↓

        If Not m_exixtIni_ColWidth Then
            sheet.Columns(0).Width = 110
            sheet.Columns(1).Width = 290
            sheet.Columns(2).Width = 70
            sheet.Columns(3).Width = 290
            SaveColWidth(m_iniFK02Mode.ToString())
        End If
        ' 2013/02/23 変更 -----------------------------------------------------------

        '列長を設定する
        If sheet.RowCount > 0 Then
            sheet.Cells(0, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        sheet = Nothing

    End Sub

    ''' <summary>
    ''' Maps the form's function keys to the button handlers and moves focus on Return. Setting
    ''' e.Handled marks each key as consumed.
    ''' </summary>
    Private Sub FRM_FK02_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        '------------------------------------------------------------------------------
        '   キー処理
        '------------------------------------------------------------------------------
        Select Case e.KeyCode
            Case Keys.F1
                ' F1 searches with the configured row limit, the same as clicking the button.
                Call btnSearch_Click(Nothing, Nothing, True)
                e.Handled = True

            Case Keys.F4
                ' F4 clears the filters and then searches without a row limit.
                Call btnSearchF4_Click(Nothing, Nothing)
                e.Handled = True

            Case Keys.F5
                ' F5 confirms only in Hin_Multi mode. In any other mode it leaves the Select and
                ' the key is not marked handled.
                If Not m_iniFK02Mode = FK02.FK02Mode.Hin_Multi Then
                    Exit Select
                End If
                Call btnKettei_Click(Nothing, Nothing)
                e.Handled = True

            Case Keys.Escape
                Call btnCancel_Click(Nothing, Nothing)
                e.Handled = True

            Case Keys.Return

                ' Return moves through the form in a fixed path: code box, then the item-target
                ' radio group when it is usable, then the search-method radio group.
                Select Case Me.ActiveControl.Name
                    Case Is = "txtBassui1_Cd"
                        e.Handled = True
                        ' Focus goes to whichever item-target radio is checked, with
                        ' radHinTaisyoSet as the fallback, so pressing Return does not change the
                        ' selection.
                        If (radHinTaisyoAll.Visible And radHinTaisyoAll.Enabled) Then
                            If radHinTaisyoAll.Checked Then
                                Me.ActiveControl = radHinTaisyoAll
                            ElseIf radHinTaisyoIppan.Checked Then
                                Me.ActiveControl = radHinTaisyoIppan
                            ElseIf radHinTaisyoKousei.Checked Then
                                Me.ActiveControl = radHinTaisyoKousei
                            Else
                                Me.ActiveControl = radHinTaisyoSet
                            End If
                        Else
                            If radBassuiCd.Checked Then
                                Me.ActiveControl = radBassuiCd
                            ElseIf radBassuiKm.Checked Then
                                Me.ActiveControl = radBassuiKm
                            Else
                                Me.ActiveControl = radBassuiNm
                            End If
                        End If
                    Case Is = "radHinTaisyoAll", "radHinTaisyoIppan", "radHinTaisyoKousei", "radHinTaisyoSet"
                        e.Handled = True
                        If radBassuiCd.Checked Then
                            Me.ActiveControl = radBassuiCd
                        ElseIf radBassuiKm.Checked Then
                            Me.ActiveControl = radBassuiKm
                        Else
                            Me.ActiveControl = radBassuiNm
                        End If
                    ' Return on the main grid picks the active row through btnOk_Click. With no
                    ' active row (index -1) nothing happens and the key is left unhandled.
                    Case Is = "spdMain"

                        If spdMain.ActiveSheet.ActiveRowIndex < 0 Then
                            Exit Select
                        End If

                        Call btnOk_Click(Nothing, Nothing)
                        e.Handled = True

                    Case Else
                        ' For any other control, Return acts like Tab and moves focus forward,
                        ' wrapping past the last control.
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                        e.Handled = True
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' F2 is caught here, before normal dialog-key handling, to jump to the fuzzy-search box.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean

        ' keyData includes modifier bits, so only plain F2 matches; Shift+F2 falls through to the
        ' base handler.
        If keyData = Keys.F2 Then
            Me.ActiveControl = txtAimai
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Resets the business unit, code, item-target and item-class filters, then searches without a
    ''' row limit.
    ''' </summary>
    Private Sub btnSearchF4_Click(sender As Object, e As EventArgs) Handles btnSearchF4.Click

        ' Index 0 assumes cboJigyou always has at least one item.
        cboJigyou.SelectedIndex = 0
        txtBassui1_Cd.Text = ""
        lblBassui1_Rm.Text = ""
        radHinTaisyoAll.Checked = True
        txtHinBnrCd1.Text = ""
        txtHinBnrCd2.Text = ""
        txtHinBnrCd3.Text = ""
        lblHinBnrNm1.Text = ""
        lblHinBnrNm2.Text = ""
        lblHinBnrNm3.Text = ""

        ' Passing False clears FK02.gstrFK02_Top, so all matches are fetched.
        Call btnSearch_Click(Nothing, Nothing, False)
    End Sub

    ''' <summary>
    ''' 検索ボタン（選択ボタン）押下イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs, Optional PI_SesrchTop As Boolean = True) Handles btnSearch.Click

        '変数宣言
        Dim strErrMsgs As String

        strErrMsgs = ""

        Try
            ' Returns without a message while a search is still running, so repeated clicks cannot
            ' start a second run.
            If bgWorker.IsBusy Then Exit Sub 'ボタン連打でエラー(CALLOUT、WITH_THREADが処理中)になるのを回避

            '諸経費が一つもチェックされていない場合はエラーメッセージを
            If FK02.genmFK02_Mode = FK02.FK02Mode.Hin AndAlso (chkSyokeihiOff.Checked = False And chkSyokeihiOn.Checked = False) Then
                strErrMsgs = "諸経費には１つ以上チェックをつけてください"
                Exit Sub
            End If

            ' Disabling the form and showing the wait cursor and animation before RunWorkerAsync
            ' stops further input while the search runs.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
            ' Mode, SQL and row limit are set on FK02 before the worker starts.
            FK02.genmFK02_Mode = m_iniFK02Mode
            FK02.gstrFK02_Sql = m_iniSql
            ' A button click or F1 keeps the default True and applies FK01.gunyMST_SEARCH_TOP. F4
            ' passes False and gets 0, which also clears the label.
            If PI_SesrchTop = True Then
                FK02.gstrFK02_Top = FK01.gunyMST_SEARCH_TOP
                If FK02.gstrFK02_Top = 0 Then
                    lblSrsrchTop.Text = ""
                Else
                    ' For example, a limit of 1500 is formatted as "1,500" by "#,##0", giving the
                    ' label "上位1,500件まで表示". A limit of 0 leaves the label empty.
                    lblSrsrchTop.Text = "上位" & FK01.gunyMST_SEARCH_TOP.ToString("#,##0") & "件まで表示"
                End If
            Else
                FK02.gstrFK02_Top = 0
                lblSrsrchTop.Text = ""
            End If
            ' Tables in m_ds and the grid rows are cleared so that no results from the last search
            ' remain.
            m_ds.Tables.Clear()
            spdMain.ActiveSheet.RowCount = 0

            txtAimai.Text = Trim(Replace(txtAimai.Text, "　", " "))

            Call bgWorker.RunWorkerAsync()

        Catch ex As Exception
            ' Uses the same message-building pattern as SetSpdDefine, naming this handler through
            ' stack frame 0.
            Dim stcTrace As New System.Diagnostics.StackTrace()
            Dim stcFrame As System.Diagnostics.StackFrame = stcTrace.GetFrame(0)
            strErrMsgs = ex.Message & vbCrLf & vbCrLf & stcFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stcFrame.GetMethod().Name
            ' On failure the worker never started, so the form, cursor and animation are restored
            ' here.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            ' Shows both the validation message and any exception text, using C_MODULE_NAME as the
            ' caption.
            If Not strErrMsgs = "" Then
                MessageBox.Show(strErrMsgs, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

End Class
