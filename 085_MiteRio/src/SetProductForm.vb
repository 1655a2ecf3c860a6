''' <summary>
''' Lets the user maintain the list of component products that make up one set product. Entering a
''' code in txtKanseiHinCd and leaving the box fires Validated, which runs SubModeKakutei; that
''' checks the key and starts bgWorkerHyoji to load the components into the spdMeisai grid. Cells
''' are never edited in place: ShowEditor floats txtItiranHinCd or txtItiranKouseiSur over the
''' active cell, and HideEditor writes the value back through CellUpdateFromEditor. m_curRow,
''' m_curCol and m_curEditor are shared by all of these. The last grid row is always a blank entry
''' row added by SpdAddRow, and every check, count and save loop stops before it. F5 validates the
''' grid and saves it in one transaction on bgWorkerKousin; F9 deletes the set and F11 copies it
''' under a new code.
''' </summary>
Public Class SetProductForm
    Inherits FRM_COM01_001
    ''' <summary>
    ''' Names of the cell styles that SetSpdDefine registers on the grid and that SpdAddRow and the
    ''' load handler apply to cells. Registration and use must use the same names, or cells lose
    ''' their checkbox, text or quantity formatting.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_SUR As String = "stySur"
    ''' <summary>
    ''' Filled by bgWorkerHyoji_DoWork. Only element 0 and its bd detail list are read when the grid
    ''' is filled. An empty list means the code has no components yet, and the screen then opens in
    ''' the 新規 mode.
    ''' </summary>
    Private m_kouseiHin As New List(Of CLS_M59_KouseiHin.gtypKouseiHin)

    ''' <summary>
    ''' Row and column of the cell the current editor belongs to. ShowEditor sets them; HideEditor,
    ''' CellUpdateFromEditor, ResizeEditor and the key navigation read them. They must always
    ''' describe the cell m_curEditor covers.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' The overlay control floating over the active cell, or Nothing when that cell has no editor.
    ''' SetEditor chooses it, ShowEditor positions it, and HideEditor clears it after copying its
    ''' text into the cell.
    ''' </summary>
    Private m_curEditor As Control
    ''' <summary>
    ''' Set by a mouse press on the grid and cleared by the Enter, EnterCell and LeaveCell handlers.
    ''' spdMeisai_Enter uses it to tell a click apart from keyboard entry: keyboard entry moves
    ''' focus straight into the editor, while a click leaves focus where the user clicked.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False
    ''' <summary>
    ''' Recorded at the end of SubChangeMode with whatever mode was requested.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Column indexes of spdMeisai. SetSpdDefine sets ColumnCount to 7, so each member names
    ''' exactly one column. Loops that run up to ColumnCount - 1 end on the hidden Cnter column,
    ''' which holds -1 on rows added by SpdAddRow and 1 on rows loaded from the database.
    ''' </summary>
    Public Enum enmCol As Integer
        DelBtn = 0
        HinCd = 1
        HinNm = 2
        HinNm2 = 3
        KouseiSur = 4
        TaniNm = 5
        Cnter = 6
    End Enum
    ''' <summary>
    ''' The set product code the grid belongs to. It is captured when the key is confirmed in
    ''' SubModeKakutei or replaced by a copy in SubF11Syori. Saves write this value, and
    ''' FncErrCheck_Kousin compares every component code against it.
    ''' </summary>
    Private m_kanseiHinCd As String
    ''' <summary>
    ''' CNTER of the loaded set product. It is -1 when the code had no components or when the grid
    ''' came from a copy.
    ''' </summary>
    Private m_kanseihinCnter As Integer

    ''' <summary>
    ''' States handled by SubChangeMode. InitErr disables every function key after a failed load.
    ''' Init shows only the key area. Kakutei locks the key and opens the grid. Changed has no
    ''' branch, so passing it produces the invalid-parameter message.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Kakutei = 2
        Changed = 3
    End Enum

    ''' <summary>
    ''' Builds the screen. If SetSpdDefine fails, the rest is skipped after that method has already
    ''' shown its own message. Any exception is reported and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Dim ErrMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            m_curEditor = Nothing

            ' The view, add, edit and delete permission flags are read once here. SubChangeMode
            ' and the load and F-key handlers later use them to decide which function keys to
            ' enable.
            m_kengenHyj = FK01_Kengen_CanSyokai(-1)
            m_kengenAdd = FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01_Kengen_CanDelete(-1)

            ' Changing the z-order changes the order in which WinForms lays out docked controls,
            ' so the filled grid takes only the space the three panels leave.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            spdMeisai.Dock = DockStyle.Fill

            If SetSpdDefine() <> C_NORMAL Then
                Exit Sub
            End If

            m_clsKouseiHin = New CLS_M59_KouseiHin(gcnnMain)
            m_clsHin = New CLS_M52_Hin(gcnnMain)

            ' Both overlay editors stay hidden until ShowEditor places one over an editable cell.
            txtItiranHinCd.Visible = False
            txtItiranKouseiSur.Visible = False

            ' The quantity editor accepts 1 to 9999999, with gKetaSUR_SYOSU_DISP as the decimal
            ' setting, so zero cannot be typed through it. The grid cell style registered in
            ' SetSpdDefine allows 0.
            With txtItiranKouseiSur
                .orgMaxValue = 9999999
                .orgMinValue = 1
                .SetInputFields(7, gKetaSUR_SYOSU_DISP, "")
            End With

            txtKanseiHinCd.Text = ""
            txtKanseiHinCd.CdCheck()
            txtKanseiHinCd.ReadOnly = False

            ' The list values 1 and 2 come back later as SelectedItem.Tag and are cast to
            ' FKDef.genmKouseiHinFl when saving and copying. SelectedIndex 1 makes the second
            ' entry the default.
            With cboKouseiHinFl
                .Items.Clear()
                .AddList("構成品", 1)
                .AddList("セット品", 2)
                .SelectedIndex = 1
            End With

            lblBuzaiSu.Text = ""

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers the program as active and stops if that fails. It then installs shortcuts,
    ''' restores the saved window placement and enters Init mode.
    ''' </summary>
    Private Sub FRM_M59_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ErrMsg As String = ""
        Dim tmp As String = ""

        Try
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, ErrMsg) < 0 Then
                Exit Sub
            End If

            ' Shortcuts are bound to these three controls by name, so renaming any of them means
            ' updating this array.
            Call CtlDef.SetShortcuts(Me, GcShortcut1, {"txtKanseiHinCd", "txtItiranHinCd", "txtItiranKouseiSur"}, True)

            ' FormClosing stores WindowState as its integer, and CStr of the enum gives that same
            ' integer text, so the comparisons match. A saved Maximized state is restored directly
            ' and a saved Minimized state restores nothing. Otherwise each size or position key is
            ' applied only if it exists; for example, GamenWidth "800" sets Width to 800.
            Dim Err02 As Integer = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", tmp)
            If Err02 = 0 And tmp <> "" Then
                If tmp = CStr(FormWindowState.Maximized) Then
                    WindowState = FormWindowState.Maximized
                ElseIf tmp <> CStr(FormWindowState.Minimized) Then
                    Err02 = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", tmp)
                    If Err02 = 0 And tmp <> "" Then
                        Me.Width = CInt(tmp)
                    End If
                    Err02 = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", tmp)
                    If Err02 = 0 And tmp <> "" Then
                        Me.Height = CInt(tmp)
                    End If
                    Err02 = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", tmp)
                    If Err02 = 0 And tmp <> "" Then
                        Me.Top = CInt(tmp)
                    End If
                    Err02 = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", tmp)
                    If Err02 = 0 And tmp <> "" Then
                        Me.Left = CInt(tmp)
                    End If
                End If
            End If

            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every close, including the F12 path. If F5 is enabled, the user must confirm.
    ''' Answering No cancels the close and reopens the editor. Otherwise the operation is logged and
    ''' the size and position are written for the Load handler to read.
    ''' </summary>
    Private Sub FRM_M59_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        ' btnF5 is enabled only in Kakutei mode and only with add or edit permission, so the
        ' prompt appears only when grid content could be lost.
        If btnF5.Enabled() Then
            If MessageBox.Show("終了してよろしいですか？", "セット品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                e.Cancel = True
                ' m_curRow is never negative in this form, so this branch reopens the editor on
                ' the last active cell.
                If m_curRow < 0 Then
                    Call ShowEditor(0, 1)
                Else
                    Call ShowEditor(m_curRow, m_curCol)
                End If
            Else
                Call FK01_WriteOpeLog("終了", "")
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            End If
        Else
            Call FK01_WriteOpeLog("終了", "")
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        End If

    End Sub

    ''' <summary>
    ''' Pressing Enter on the kind combo moves into the grid at row 0, column HinCd. The key is
    ''' ignored while a dropdown is open or while the form is disabled during background work.
    ''' </summary>
    Private Sub FRM_M59_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If Not CtlDef.GetCustomControlIsDroppedDown(sender) AndAlso Me.Enabled Then
            Select Case e.KeyCode
                Case Keys.Enter
                    Select Case Me.ActiveControl.Name
                        Case "cboKouseiHinFl"
                            e.Handled = True
                            Me.ActiveControl = spdMeisai
                            Call ShowEditor(0, 1)
                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' スプレッドの基本動作/書式を定義する
    ''' </summary>
    ''' <returns></returns>
    Private Function SetSpdDefine() As Integer
        ' Returns C_NORMAL only after all three named styles are registered and the columns are
        ' set. If any registration fails, the method leaves through Exit Try with C_ERROR, and the
        ' Finally block shows the message.
        Dim ErrMsg As String = ""
        Dim rtn As Integer = C_ERROR
        Dim ret As Integer
        Try
            'スプレッドの基本設定

            '0-1.タブ表示設定
            spdMeisai.TabStripPolicy = CType(1, FarPoint.Win.Spread.TabStripPolicy)

            '0-2.フォーカスがある場合セルの色を変える
            Call SpdComm.SetFocusIndicator(spdMeisai)

            '0-3.IMEモード制御
            Call SpdComm.ChangeInputmap(spdMeisai)

            spdMeisai.SelectionBlockOptions = CType(0, FarPoint.Win.Spread.SelectionBlockOptions)

            '0-5.参照形式の切り替え(XLS:A1形式,123:R1C1形式)
            spdMeisai.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            'スプレッドのセル色選択設定
            With spdMeisai.ActiveSheet.Models.Selection
                .SelectionPolicy = CType(0, FarPoint.Win.Spread.Model.SelectionPolicy)
                .SelectionUnit = CType(0, FarPoint.Win.Spread.Model.SelectionUnit)
            End With

            'スプレッドの動作設定
            spdMeisai.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            'チェックボックス用
            ret = SpdComm.AddNamedStyle_CheckBox(spdMeisai, C_STYLENAME_DELCHK, ErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            ' Exit Try goes straight to Finally with rtn still C_ERROR, which makes the
            ' constructor stop before it creates the data access objects.
            If ret <> C_NORMAL Then
                Exit Try
            End If

            'テキスト入力用スタイルを追加
            ret = SpdComm.AddNamedStyle_Text(spdMeisai, C_STYLENAME_TEXT, ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If ret <> C_NORMAL Then
                Exit Try
            End If

            '数量入力用スタイル(小数点項目)を追加
            ret = SpdComm.AddNamedStyle_Currency(spdMeisai, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, 0, 9999999, True, ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero))
            ' The grid's quantity style allows 0 to 9999999 with the same decimal setting as
            ' txtItiranKouseiSur.
            If ret <> C_NORMAL Then
                Exit Try
            End If


            With spdMeisai.ActiveSheet
                ' The header of HinNm2 uses the same global title that ShowSetumei shows for this
                ' column.
                .ColumnHeader.Cells(0, enmCol.HinNm2).Text = gstrKIKAKU_TITLE
                ' Seven columns, matching enmCol.
                ' Column 6 (Cnter) is hidden.
                .ColumnCount = 7
                ' With no rows, ShowEditor rejects every position until the load handler or
                ' SpdAddRow creates rows.
                .RowCount = 0

                .Columns(enmCol.Cnter).Visible = False

            End With

            rtn = C_NORMAL
        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' 行ロック状態にあるスプレッドのセルを操作可能な状態にする
    ''' </summary>
    ''' <param name="PI_FirstRow">対象FromRow</param>
    ''' <param name="PI_LastRow">対象ToRow</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Applies the standard cell states to rows PI_FirstRow through PI_LastRow. The delete
        ' checkbox becomes editable and unlocked, HinCd through the last column become editable,
        ' and then HinNm, HinNm2 and TaniNm are set back to uneditable. The broad call must run
        ' before the name and unit overrides, or those columns stay editable. For example,
        ' SetSpdCellLock(3, 3) leaves columns 1, 4 and 6 of row 3 as Editable_NoSkip and columns
        ' 2, 3 and 5 as UnEditable_Skip.
        Dim CellStart As Integer
        Dim CellEnd As Integer
        Dim rtn As Integer = C_ERROR
        Try
            PO_ErrMsg = ""

            '削除ボタン
            SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, SpdComm.genmCellState.Editable_Skip)

            '入力可能に
            spdMeisai.ActiveSheet.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = False

            '削除列以外
            SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, enmCol.HinCd, PI_LastRow, spdMeisai.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

            '商品名
            CellStart = enmCol.HinNm
            CellEnd = enmCol.HinNm2
            SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, CellStart, PI_LastRow, CellEnd, SpdComm.genmCellState.UnEditable_Skip)

            '単位
            CellStart = enmCol.TaniNm
            CellEnd = enmCol.TaniNm
            SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, CellStart, PI_LastRow, CellEnd, SpdComm.genmCellState.UnEditable_Skip)

            rtn = C_NORMAL
        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Switches the key area, the grid group and the F5 to F11 button states for the requested
    ''' mode. m_mode is assigned after the Select for every value passed, including one that
    ''' produced the invalid-parameter message.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim ErrMsg As String = ""

        Try

            Select Case PI_Mode

                Case MyMode.InitErr

                    ' After a failed load everything is hidden and every function key disabled,
                    ' leaving F12 as the only way out.
                    Me.pnl1.Visible = False
                    Me.lblMode.Visible = False

                    'ファンクションボタンの項目名を設定/使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Key entry mode: the grid group is hidden and the key box is editable again. F10
                ' depends on view permission and all other keys are off. Focus goes to the key
                ' box, so the next Validated event can start a new load.
                Case MyMode.Init

                    Me.grpKey.Visible = True
                    Me.grpMeisai.Visible = False
                    Me.lblMode.Visible = False

                    txtKanseiHinCd.ReadOnly = False

                    'ファンクションボタンの項目名を設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)

                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = txtKanseiHinCd

                Case MyMode.Kakutei

                    ' Making the key read-only lets txtKanseiHinCd_Validated return early, so
                    ' leaving the box does not reload the grid while it is open.
                    txtKanseiHinCd.ReadOnly = True

                    ' Callers must set lblMode.Text before they request this mode. For example, if
                    ' the label is 修正 and m_kengenEdt is False, F5 stays unavailable while F9 can
                    ' still be enabled by delete permission.
                    If (lblMode.Text = "新規" And m_kengenAdd) Or (lblMode.Text = "修正" And m_kengenEdt) Then
                        'ファンクションボタンの項目名を設定
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        'ファンクションボタンの項目名を設定
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)

                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    If m_kengenDel Then
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If

                    ' Opens the editor on row 0, HinCd, right away. On a new set that row is the
                    ' blank entry row appended by SpdAddRow.
                    Me.ActiveControl = spdMeisai
                    Call ShowEditor(0, 1)


                Case Else

                    ErrMsg = "入力パラメータが不正です。" & vbCrLf & _
                             "PI_Mode = " & CStr(CInt(PI_Mode)) & "  " & _
                             "SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fires when a delete checkbox is toggled. It greys or restores that row, then recounts the
    ''' rows that are not marked.
    ''' </summary>
    Private Sub spdMeisai_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMeisai.ButtonClicked
        Call SetLineBackColor(e.Row)
        Call SetBuhinSur()

    End Sub

    ''' <summary>
    ''' Keeps the floating editor aligned after the user drags a column border.
    ''' </summary>
    Private Sub spdMeisai_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMeisai.ColumnWidthChanged
        Me.ResizeEditor()
    End Sub

    Private Sub spdMeisai_RowHeightChanged(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMeisai.RowHeightChanged
        Me.ResizeEditor()
    End Sub

    ''' <summary>
    ''' Entering the grid by keyboard forwards focus to the visible editor. A mouse click skips this
    ''' and clears the flag, and the help text is refreshed either way.
    ''' </summary>
    Private Sub spdMeisai_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMeisai.Enter
        If m_SpdMouseDownFlg = False Then
            If m_curEditor IsNot Nothing Then
                If m_curEditor.Visible And m_curEditor.Enabled Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If
        m_SpdMouseDownFlg = False
        Call ShowSetumei(m_curRow, m_curCol)
    End Sub

    ''' <summary>
    ''' Moving to another cell, by mouse or by the grid's own navigation, reopens the editor there.
    ''' LeaveCell has already written the old value back.
    ''' </summary>
    Private Sub spdMeisai_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMeisai.EnterCell
        m_SpdMouseDownFlg = False
        Call ShowEditor(e.Row, e.Column)
    End Sub
    Private Sub spdMeisai_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles spdMeisai.KeyDown
        Call FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Copies the editor's value into the cell it is leaving and hides the editor.
    ''' </summary>
    Private Sub spdMeisai_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMeisai.LeaveCell
        m_SpdMouseDownFlg = False
        Call HideEditor()
    End Sub

    ''' <summary>
    ''' Horizontal scrolling moves only columns at or beyond the frozen count, so only then does the
    ''' editor need repositioning.
    ''' </summary>
    Private Sub spdMeisai_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMeisai.LeftChange
        If m_curEditor IsNot Nothing Then
            If m_curCol >= spdMeisai.ActiveSheet.FrozenColumnCount Then
                Call ResizeEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records that focus is arriving from a mouse press, for spdMeisai_Enter.
    ''' </summary>
    Private Sub spdMeisai_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMeisai.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' The vertical counterpart of spdMeisai_LeftChange: frozen rows do not scroll, so their editor
    ''' stays in place.
    ''' </summary>
    Private Sub spdMeisai_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMeisai.TopChange
        If m_curEditor IsNot Nothing Then
            If m_curRow >= spdMeisai.ActiveSheet.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' グリッド上の編集を開始する
    ''' </summary>
    ''' <param name="PI_Row">表示するセルの行位置</param>
    ''' <param name="PI_Col">表示するセルの列位置</param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Makes a cell active and shows its editor, if it has one. An out-of-range position
        ' returns with m_curRow and m_curCol unchanged, but the Finally block still runs and
        ' focuses whatever editor is held, or the grid.
        Dim ErrMsg As String = ""
        Try

            If PI_Row < 0 Or spdMeisai.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or spdMeisai.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            ' The help text is rewritten only when the position actually changes.
            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                Call Me.ShowSetumei(PI_Row, PI_Col)
            End If

            ' Cleared before SetEditor runs, so a cell without an editor leaves this Nothing, and
            ' Finally then gives focus to the grid.
            m_curEditor = Nothing

            spdMeisai.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            Call SetEditor()

            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                ' The numeric editor takes the cell value converted with CDec; every other editor
                ' copies the cell's display text.
                CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            Else
                m_curEditor.Text = spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            'エディターのセル追従サイズ制御

            Dim rectCell As Rectangle
            ' The editor is inset 2 pixels on each side so the cell border stays visible. For
            ' example, a cell at Left 100, Top 40, 80 by 20 puts the editor at 102, 42 with a size
            ' of 76 by 16.
            rectCell = SpdComm.GetCellRectangle(spdMeisai, spdMeisai.ActiveSheet, PI_Row, PI_Col)

            m_curEditor.Top = rectCell.Top + 2
            m_curEditor.Left = rectCell.Left + 2
            m_curEditor.Width = rectCell.Width - 4
            m_curEditor.Height = rectCell.Height - 4
            m_curEditor.BringToFront()
            m_curEditor.Show()

            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMeisai
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 表示中のエディタのサイズをセルの状態に追従させます
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()

        ' Called after a scroll or a resize. If the current cell now lies at or past the top-left
        ' edge of the grid, Left or Top is 0 or less; the editor is then hidden, which also writes
        ' its value back. If no editor exists but the cell is visible, ShowEditor rebuilds it.
        ' Otherwise only the bounds are updated.
        Dim rectCell As Rectangle
        rectCell = SpdComm.GetCellRectangle(spdMeisai, spdMeisai.ActiveSheet, m_curRow, m_curCol)

        If rectCell.Left <= 0 Or rectCell.Top <= 0 Then
            Call HideEditor()
            Exit Sub
        End If

        If m_curEditor Is Nothing Then
            Call ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If


        'エディターのセル追従サイズ制御
        m_curEditor.Top = rectCell.Top + 2
        m_curEditor.Left = rectCell.Left + 2
        m_curEditor.Width = rectCell.Width - 4
        m_curEditor.Height = rectCell.Height - 4

    End Sub

    ''' <summary>
    ''' 現在のセルの条件にあったエディタをセットします
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()

        ' Only HinCd and KouseiSur have editors, and only while SpdComm reports the cell as
        ' editable. Rows greyed by their delete checkbox therefore get none. The checkbox column
        ' has no overlay and is toggled directly in the grid.
        If SpdComm.GetCellState_Editable(spdMeisai.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
        Else
            Select Case m_curCol
                Case enmCol.HinCd
                    m_curEditor = txtItiranHinCd
                Case enmCol.KouseiSur
                    m_curEditor = txtItiranKouseiSur
                Case Else
                    m_curEditor = Nothing
            End Select
        End If

    End Sub

    ''' <summary>
    ''' エディタを使用不能にします
    ''' </summary>
    ''' <param name="PI_SpdFocus">spdFocusを設定する場合はtrue(default)</param>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        ' Does nothing when no editor is shown. Otherwise the value is written back before the
        ' control is hidden. Focus moves to the grid first, so hiding the focused editor does not
        ' pass focus to some other control.
        Dim ErrMsg As String = ""

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            Call CellUpdateFromEditor()

            Me.ActiveControl = Me.spdMeisai
            m_curEditor.Hide()


            If PI_SpdFocus = True Then
                Me.ActiveControl = spdMeisai
            End If

            'エディターを削除 (Nothingに)
            m_curEditor = Nothing

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the editor's trimmed text into the current cell when it differs from the trimmed cell
    ''' text. For example, cell "A001" and editor " A001 " count as unchanged, so no lookup runs.
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        Dim ErrMsg As String = ""
        Dim ValChangeFlg As Boolean = False 'スプレッド再計算判断用フラグ
        Try

            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' Moving focus to txtDummy and back makes the editor go through leave and enter before
            ' its Text is read.
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor

            With spdMeisai.ActiveSheet

                'データの更新
                If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                    ValChangeFlg = True
                    .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                End If

                '値更新されている場合
                If ValChangeFlg = True Then
                    ' Only a changed product code causes follow-up work. Names and unit are looked
                    ' up, the quantity is reset to 1, a new entry row is appended if the edited
                    ' row was the last one, and the count label is refreshed. A quantity change
                    ' only writes the cell text. SetHinInfo's result is not checked, so an unknown
                    ' code stays in the cell after its message.
                    Select Case m_curCol
                        Case 1
                            Call Me.SetHinInfo(Me.txtItiranHinCd.Text, m_curRow)
                            .Cells(m_curRow, enmCol.KouseiSur).Value = 1
                            If m_curRow = .RowCount - 1 Then
                                Call Me.SpdAddRow()
                            End If
                            Call SetBuhinSur()
                    End Select
                End If
            End With

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A checked row has HinCd through the last column made uneditable and painted with
    ''' spdDeathRowBackColor. Unchecking runs SetSpdCellLock on that row to restore the standard
    ''' states.
    ''' </summary>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Dim ErrMsg As String = ""

        Try
            With spdMeisai.ActiveSheet
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) Then
                    '行全体
                    SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_Row, enmCol.HinCd, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, enmCol.HinCd, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    'GrayOut解除
                    If SetSpdCellLock(PI_Row, PI_Row, ErrMsg) < 0 Then
                        Exit Sub
                    End If
                End If
            End With

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Appends one blank entry row with the checkbox, text and quantity styles, a quantity of 1, a
    ''' Cnter of -1 and the standard lock states. It returns C_ERROR if applying the lock states
    ''' fails.
    ''' </summary>
    Private Function SpdAddRow() As Integer
        Dim ErrMsg As String = ""
        Dim rtn As Integer = C_ERROR


        Try

            With spdMeisai.ActiveSheet

                .AddRows(.RowCount, 1)

                .Cells(.RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                ' The text style covers columns 1 through the hidden Cnter column. The next
                ' statement then replaces it with the quantity style on KouseiSur alone, so that
                ' order must be kept.
                .Cells(.RowCount - 1, 1, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                '構成数
                .Cells(.RowCount - 1, enmCol.KouseiSur).StyleName = C_STYLENAME_SUR
                .Cells(.RowCount - 1, enmCol.KouseiSur).Value = 1
                .Cells(.RowCount - 1, enmCol.Cnter).Value = -1

                If SetSpdCellLock(.RowCount - 1, .RowCount - 1, ErrMsg) < 0 Then
                    Exit Try
                End If

            End With


            rtn = C_NORMAL
        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' スプレッド上の対象セルの説明文を表示します
    ''' </summary>
    ''' <param name="PI_Row">表示するセルの行位置</param>
    ''' <param name="PI_Col">表示するセルの列位置</param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Shows help text for the grid column that has focus. The HinNm2 text is built from
        ' gstrKIKAKU_TITLE, so it matches the column header.
        Select Case PI_Col
            Case enmCol.DelBtn
                Me.lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case enmCol.HinCd
                Me.lblSetumei.Text = "【商品コード】セット品に含まれる商品を指定してください"
            Case enmCol.HinNm
                Me.lblSetumei.Text = "【品名】この商品の品名です"
            Case enmCol.HinNm2
                Me.lblSetumei.Text = "【" & gstrKIKAKU_TITLE & "】この商品の" & gstrKIKAKU_TITLE & "です"
            Case enmCol.KouseiSur
                Me.lblSetumei.Text = "【構成数量】セット品の１つあたりの構成数量を指定してください。構成数量＝０は指定できません"
            Case enmCol.TaniNm
                Me.lblSetumei.Text = "【単位】この商品の単位です"
            Case Else
                Me.lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Help text for the two controls of the key area.
    ''' </summary>
    Private Sub txtCd_Enter(sender As Object, e As EventArgs) Handles txtKanseiHinCd.Enter, cboKouseiHinFl.Enter
        Select Case CType(sender, Control).Name
            Case "txtKanseiHinCd"
                Me.lblSetumei.Text = "【セット品】セット品を指定してください。必須入力です"
            Case "cboKouseiHinFl"
                Me.lblSetumei.Text = "【構成品/ｾｯﾄ品区分】リストから選択してください"
            Case Else
                Me.lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Help text for the function buttons. F7, F8, F9 and F11 show no text.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As System.EventArgs) _
    Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        Select Case CType(sender, Control).Name
            Case "btnF5"
                Me.lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                Me.lblSetumei.Text = "【取消】入力内容を破棄してセット品指定に戻ります"
            Case "btnF7"
                Me.lblSetumei.Text = ""
            Case "btnF8"
                Me.lblSetumei.Text = ""
            Case "btnF9"
                Me.lblSetumei.Text = ""
            Case "btnF10"
                Me.lblSetumei.Text = "【出力】エクセル出力、テキスト出力をします"
            Case "btnF11"
                Me.lblSetumei.Text = ""
            Case "btnF12"
                Me.lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                Me.lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Pressing Enter in the code editor while it is empty after CdCheck opens the lookup with an
    ''' F4 key event instead of moving on. Every other key, and Enter with a code, goes to the
    ''' shared grid navigation.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranHinCd.KeyDown, txtItiranKouseiSur.KeyDown, txtItiranKouseiSur.KeyDownArrow
        Dim ErrMsg As String = ""
        Try
            If Me.ActiveControl.Name = "txtItiranHinCd" And e.KeyCode = Keys.Enter Then
                txtItiranHinCd.CdCheck()
                If txtItiranHinCd.Text = "" Then
                    e.Handled = True
                    Call txtItiranHinCd.ShowSansyo(New KeyEventArgs(Keys.F4))
                    Exit Sub
                End If
            End If
            Call FncItiranKeyDown(sender, e)

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Tab inside an overlay editor would otherwise move through the form's tab order starting at
    ''' the floating control. Instead, focus goes to the control after spdMeisai. The first 9
    ''' characters of the name are compared, so "txtItiranHinCd" matches "txtItiran".
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(spdMeisai, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Shared arrow, Enter, Home and End handling for the grid and its editors. Each case leaves
    ''' the key alone if a modifier is held or the move is blocked by an edge. Otherwise it marks
    ''' the key handled, calls HideEditor to write the value back, picks the target cell and calls
    ''' ShowEditor. Returns whether the key was consumed.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        Dim ErrMsg As String = ""
        Dim nextRow As Integer
        Dim nextCol As Integer

        Try

            'ドロップダウンリスト表示中は全て無視
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                Exit Try
            End If

            'イベントの発生元プロシージャ内で、イベント自体をキャンセルできるように・・・
            Select Case e.KeyCode
                Case Keys.Enter

                    'Ctlキーを含む場合は純粋なEnterキーのみ
                    If e.Control Or e.Alt Or e.Shift Then
                        Exit Try
                    End If

                    e.Handled = True

                    'エディタを使用不能(フォーカスは自動移動される)
                    Call HideEditor()

                    ' HideEditor runs first and may already have appended a row, so the next-cell
                    ' search sees the grown row count. SpdComm.SubSearchNextCell fills nextRow and
                    ' nextCol from the current position.
                    Call SpdComm.SubSearchNextCell(spdMeisai.ActiveSheet, m_curRow, m_curCol, nextRow, nextCol)
                    Call ShowEditor(nextRow, nextCol)

                Case Keys.Up 'カーソル上

                    'Ctl,Alt,Shift等、複数キー押下中は
                    If e.Control Or e.Alt Or e.Shift Then
                        Exit Try
                    End If
                    ' On row 0 the key is left unhandled, so the grid's default behaviour applies.
                    If m_curRow = 0 Then
                        Exit Try
                    End If
                    e.Handled = True
                    Call HideEditor()

                    nextRow = m_curRow - 1
                    nextCol = m_curCol
                    Call ShowEditor(nextRow, nextCol)

                Case Keys.Down

                    If e.Control Or e.Alt Or e.Shift Then
                        Exit Try
                    End If
                    ' On the last row the key is refused before HideEditor runs, so pressing Down
                    ' there does not write the value back.
                    If m_curRow = spdMeisai.ActiveSheet.RowCount - 1 Then
                        Exit Try
                    End If
                    e.Handled = True
                    Call HideEditor()

                    nextRow = m_curRow + 1
                    nextCol = m_curCol
                    Call ShowEditor(nextRow, nextCol)

                Case Keys.Left

                    If e.Control Or e.Alt Or e.Shift Then
                        Exit Try
                    End If
                    ' DelBtn is column 0, so there is nothing further left to move to.
                    If m_curCol = enmCol.DelBtn Then
                        Exit Try
                    End If

                    'エディタの左端にカーソルがある場合のみ移動 (編集中のデータを考慮する)
                    If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If .SelectionStart = 0 And .SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End With
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        With CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If .SelectionStart = 0 And .SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End With
                    End If

                    e.Handled = True

                    Call HideEditor()

                    nextRow = m_curRow
                    nextCol = m_curCol

                    ' Scans left for the nearest visible column. For example, from KouseiSur (4)
                    ' it stops at HinNm2 (3), a cell with no editor, so ShowEditor leaves focus on
                    ' the grid.
                    For colCnt As Integer = m_curCol - 1 To 0 Step -1
                        If spdMeisai.ActiveSheet.Columns(colCnt).Visible Then
                            nextCol = colCnt
                            Exit For
                        End If
                    Next

                    Call ShowEditor(nextRow, nextCol)

                Case Keys.Right
                    If e.Control Or e.Alt Or e.Shift Then
                        Exit Try
                    End If
                    ' The last column is the hidden Cnter column.
                    If m_curCol = spdMeisai.ActiveSheet.ColumnCount - 1 Then
                        Exit Try
                    End If

                    'エディタの末端にカーソルがある場合のみ移動
                    If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End With
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        With CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End With
                    End If

                    e.Handled = True
                    Call HideEditor()

                    nextRow = m_curRow
                    nextCol = m_curCol
                    ' Scans right for the nearest visible column. From TaniNm (5) the only column
                    ' to the right, Cnter (6), is hidden, so nextCol stays 5 and the same cell is
                    ' shown again.
                    For colCnt As Integer = m_curCol + 1 To spdMeisai.ActiveSheet.Columns.Count - 1
                        If spdMeisai.ActiveSheet.Columns(colCnt).Visible Then
                            nextCol = colCnt
                            Exit For
                        End If
                    Next

                    Call ShowEditor(nextRow, nextCol)

                Case Keys.Home
                    If e.Control Or e.Alt Or e.Shift Then
                        Exit Try
                    End If
                    If m_curCol = enmCol.DelBtn Then
                        Exit Try
                    End If

                    'エディタの先頭にカーソルがある場合のみ移動
                    If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If .SelectionStart = 0 And .SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End With
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        With CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If .SelectionStart = 0 And .SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End With
                    End If

                    e.Handled = True
                    Call HideEditor()

                    nextRow = m_curRow
                    ' Home jumps straight to the delete checkbox column of the same row.
                    nextCol = enmCol.DelBtn
                    Call ShowEditor(nextRow, nextCol)

                Case Keys.End
                    If e.Control Or e.Alt Or e.Shift Then
                        Exit Try
                    End If
                    If m_curCol = spdMeisai.ActiveSheet.ColumnCount - 1 Then
                        Exit Try
                    End If

                    'エディタの末端にカーソルがある場合のみ移動
                    If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End With
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        With CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End With
                    End If

                    e.Handled = True
                    Call HideEditor()

                    nextRow = m_curRow
                    nextCol = m_curCol
                    ' Searches from the right edge back toward the current column. From HinCd (1),
                    ' Cnter (6) is hidden, so the target is TaniNm (5).
                    For colCnt As Integer = spdMeisai.ActiveSheet.ColumnCount - 1 To m_curCol + 1 Step -1
                        If spdMeisai.ActiveSheet.Columns(colCnt).Visible Then
                            nextCol = colCnt
                            Exit For
                        End If
                    Next
                    Call ShowEditor(nextRow, nextCol)
            End Select


        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return e.Handled
    End Function

    ''' <summary>
    ''' Clears the component count after a successful save; reports any exception through PO_ErrMsg.
    ''' </summary>
    Private Sub InitControl(ByRef PO_ErrMsg As String)
        Try
            PO_ErrMsg = ""

            Me.lblBuzaiSu.Text = ""


        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        End Try
    End Sub

    'F5　更新
    Protected Overrides Sub SubF5Syori()
        ' Writes back any pending editor value, disables the form and validates the grid.
        ' BgwRunFlg decides who re-enables the form. If validation fails, this Finally does it. If
        ' the worker has started, bgWorkerKousin_RunWorkerCompleted does it.
        Dim ErrMsg As String = ""
        Dim BgwRunFlg As Boolean = False

        Try

            Call HideEditor()

            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            'エラーチェック
            If FncErrCheck_Kousin() < 0 Then
                Exit Sub
            End If

            BgwRunFlg = True
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If BgwRunFlg = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub

    'F6　取消
    Protected Overrides Sub SubF6Syori()
        Dim ErrMsg As String = ""
        Try
            ' Writes back the editor value first. Answering No returns to the same cell.
            Call HideEditor()
            '編集中データを破棄してよいかの確認
            If MessageBox.Show("表示内容を破棄してよろしいですか？", "セット品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                '編集中に戻る
                If m_curRow < 0 Then
                    Call ShowEditor(0, 1)
                Else
                    Call ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If

            ' Init mode clears ReadOnly. The Validated handler is then called directly: with an
            ' empty code and view permission, it only blanks lblBuzaiSu.
            Call SubChangeMode(MyMode.Init) ' MODE:Init(セット切り替え)
            txtKanseiHinCd.Text = ""
            txtKanseiHinCd_Validated(Nothing, Nothing)

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    'F7　未使用
    Protected Overrides Sub SubF7Syori()

    End Sub

    'F8　未使用
    Protected Overrides Sub SubF8Syori()

    End Sub

    'F9　削除
    Protected Overrides Sub SubF9Syori()
        ' Deletes the whole set after a confirmation that defaults to No. The key box is read-only
        ' in Kakutei mode, so its text is the loaded code. If FncDelete fails, the screen stays in
        ' Kakutei and its message is shown by Finally.
        Dim ErrMsg As String = ""
        Try

            If MessageBox.Show("表示中のセット品を削除してもよろしいですか？", "セット品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                If m_curEditor IsNot Nothing Then
                    Me.ActiveControl = m_curEditor
                Else
                    Me.ActiveControl = spdMeisai
                End If
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("削除", "セット商品コード: " & Me.txtKanseiHinCd.Text)

            If m_clsKouseiHin.FncDelete(Me.txtKanseiHinCd.Text, True, ErrMsg) < 0 Then
                Exit Sub
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '出力
    Protected Overrides Sub SubF10Syori()
        Dim ErrMsg As String = ""
        Try

            ' Opens the output dialog with the current set code prefilled. F10 is shown as in use
            ' while the dialog is open and is set back to usable in Finally.
            Dim FrmOutPut As New FRM_M59_002
            FrmOutPut.txtKanseiHinCd.Text = Me.txtKanseiHinCd.Text
            FrmOutPut.txtKanseiHinCd.CdCheck()

            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)

            Call FrmOutPut.ShowDialog(Me)

            Call FrmOutPut.Dispose()


        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
        End Try
    End Sub

    '複写
    Protected Overrides Sub SubF11Syori()
        ' Copies the grid to a new set code chosen in FRM_M59_004. After OK the form switches to
        ' 新規 under the new code but keeps the loaded rows, so F5 saves them as components of the
        ' new set.
        Dim ErrMsg As String = ""
        Dim FrmToku As FRM_M59_004 = Nothing
        Try
            FrmToku = New FRM_M59_004
            FrmToku.txtNewHinCd.Text = Me.txtKanseiHinCd.Text
            FrmToku.m_KouseihinFl = CType(Me.cboKouseiHinFl.SelectedItem.Tag, FKDef.genmKouseiHinFl)

            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.InUse)
            If FrmToku.ShowDialog(Me) <> DialogResult.OK Then
                ' Setting FrmToku to Nothing after every Dispose stops the Finally block from
                ' disposing it a second time.
                FrmToku.Dispose()
                FrmToku = Nothing
                SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                Exit Sub
            End If

            Me.lblMode.Text = "新規"
            Me.lblMode.BackColor = gcolorModeNew
            Me.lblMode.Visible = True
            m_kanseihinCnter = -1

            ' F11 is enabled only in Kakutei mode, where the key box is read-only.
            ' txtKanseiHinCd_Validated therefore returns early, and this new text does not cause a
            ' reload from the database.
            Me.txtKanseiHinCd.Text = FrmToku.txtNewHinCd.Text
            Me.txtKanseiHinCd.CdCheck()
            ' Saves and the self-reference check use this variable, not the text box, so it must
            ' follow the new code.
            m_kanseiHinCd = Me.txtKanseiHinCd.Text


            FrmToku.Dispose()
            FrmToku = Nothing

            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMeisai
            End If

            SubChangeMode(MyMode.Kakutei)

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If FrmToku IsNot Nothing Then
                FrmToku.Dispose()
                FrmToku = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Accepts the key only if the code is not empty, the code is not a component of another set,
    ''' and the product master does not flag it for stock management or as an expense. Finally
    ''' always re-enables the form and stops the progress animation, including on success, so the
    ''' form is already enabled when bgWorkerHyoji starts.
    ''' </summary>
    Private Function FncErrCheck_Key() As Integer
        Dim rtn As Integer = C_ERROR
        Dim ErrMsg As String = ""
        Dim Msg As String = ""
        Dim ZaikoYouhi As String = ""
        Dim SyokeihiFl As String = ""
        Try

            If Me.txtKanseiHinCd.Text = "" Then
                MessageBox.Show("セット品を入力して下さい", "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = Me.txtKanseiHinCd
                Exit Try
            End If

            ' KouseiHinChk returns 0 only when some set already lists this code as a component,
            ' and puts the first such set code into Msg. For example, if the code appears in sets
            ' S1 and S2, the message names S1. A lookup failure returns C_ERROR with ErrMsg set,
            ' and the next test then leaves.
            If KouseiHinChk(txtKanseiHinCd.Text.Trim, Msg, ErrMsg) = 0 Then
                '構成品に未登録であればセット品として使用可
                Msg = "当商品は[" & Msg & "]　の構成商品として使用されています。" & vbCrLf & _
                      "構成商品として使用されている商品はセット品に指定できません。"
                MessageBox.Show(Msg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtKanseiHinCd.Text = ""
                txtKanseiHinCd.CdCheck()
                Me.ActiveControl = Me.txtKanseiHinCd
                Exit Try
            End If

            If ErrMsg <> "" Then
                Exit Try
            End If

            ' If the product is missing from the master, this call returns 15; both flag tests are
            ' then skipped and the key is accepted. A value of "1" in either field rejects the
            ' code.
            If ZaikoyouhiSyokeihiChk(txtKanseiHinCd.Text.Trim, ZaikoYouhi, SyokeihiFl, ErrMsg) = 0 Then
                If ZaikoYouhi = "1" Then
                    Msg = "当商品は在庫管理「必要」と設定されているためセット品に指定できません。" & vbCrLf & _
                           "先に商品登録にて「不要」に変更してください。"
                    MessageBox.Show(Msg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtKanseiHinCd.Text = ""
                    txtKanseiHinCd.CdCheck()
                    Me.ActiveControl = Me.txtKanseiHinCd
                    Exit Try
                ElseIf SyokeihiFl = "1" Then
                    Msg = "当商品は諸経費として設定されているためセット品に指定できません。。"
                    MessageBox.Show(Msg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtKanseiHinCd.Text = ""
                    txtKanseiHinCd.CdCheck()
                    Me.ActiveControl = Me.txtKanseiHinCd
                    Exit Try
                End If
            End If

            rtn = C_NORMAL
        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Checks the data rows, all rows except the trailing entry row. Rows marked for deletion are
    ''' skipped. Each remaining row needs a code that differs from the set's own code, is not itself
    ''' flagged as a set, and is not repeated. At least one such row is required. On failure the
    ''' faulty cell is focused and the message shown.
    ''' </summary>
    Private Function FncErrCheck_Kousin() As Integer
        Dim rtn As Integer = C_ERROR
        Dim ErrMsg As String = ""
        Dim ErrRow As Integer = -1
        Dim ErrCol As Integer = -1
        Dim shohinCount As Integer = 0
        Dim gtypKouseiHin As New CLS_M59_KouseiHin.gtypKouseiHin    '構成品データ

        Try
            With spdMeisai.ActiveSheet

                '行エラーチェック
                If .RowCount = 1 Then
                    ErrMsg = "構成商品を１つ以上指定してください"
                    ErrRow = 0
                    ErrCol = enmCol.HinCd
                    Exit Try
                End If

                Dim RowCnt As Integer
                Dim RowCnt2 As Integer
                Dim ret As Integer
                For RowCnt = 0 To .RowCount - 2
                    If CBool(.Cells(RowCnt, enmCol.DelBtn).Value) = False Then

                        If .Cells(RowCnt, enmCol.HinCd).Text = "" Then
                            ErrMsg = "構成商品を入力して下さい"
                            ErrRow = RowCnt
                            ErrCol = enmCol.HinCd
                            Exit Try
                        End If

                        If .Cells(RowCnt, enmCol.HinCd).Text = m_kanseiHinCd Then
                            ErrMsg = "セット品と同じ商品を構成商品に指定できません"
                            ErrRow = RowCnt
                            ErrCol = enmCol.HinCd
                            Exit Try
                        End If

                        ' The component code is looked up in the component master. A negative
                        ' return is a failure. C_ERROR_NOTFOUND means the product has no entry of
                        ' its own and is acceptable.
                        ret = m_clsKouseiHin.GetOneKouseiHin(.Cells(RowCnt, enmCol.HinCd).Text, gtypKouseiHin, ErrMsg)
                        If ret < 0 Then
                            ErrMsg = "構成商品のチェックに失敗しました"
                            ErrRow = RowCnt
                            ErrCol = enmCol.HinCd
                            Exit Try
                        End If

                        If ret <> C_ERROR_NOTFOUND Then '該当なしは正常終了扱いになってしまう
                            If gtypKouseiHin.KOUSEIHIN_FL = FKDef.genmKouseiHinFl.SetHin Then
                                ErrMsg = "構成商品にセット品は指定できません"
                                ErrRow = RowCnt
                                ErrCol = enmCol.HinCd
                                Exit Try
                            End If
                        End If

                        '重複チェック
                        For RowCnt2 = 0 To RowCnt - 1
                            If .Cells(RowCnt2, enmCol.HinCd).Text = .Cells(RowCnt, enmCol.HinCd).Text Then
                                ErrMsg = "構成商品が重複しています"
                                ErrRow = RowCnt
                                ErrCol = enmCol.HinCd
                                Exit Try
                            End If
                        Next

                        shohinCount += 1
                    End If
                Next


                If shohinCount = 0 Then
                    ErrMsg = "構成商品を１つ以上指定してください"
                    ErrRow = 0
                    ErrCol = enmCol.HinCd
                    Exit Try
                End If

            End With

            rtn = C_NORMAL
        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' For a positioned error the form is re-enabled and the cell opened before the
            ' message. ErrMsg is then cleared so the general block below does not show it again.
            If ErrRow <> -1 And ErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMeisai
                Call ShowEditor(ErrRow, ErrCol)
                If ErrMsg <> "" Then
                    MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ErrMsg = ""
                End If
            End If

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Runs on the bgWorkerKousin thread. The header takes m_kanseiHinCd, the kind from the combo
    ''' and INPMAN, with Add or Upd chosen from lblMode. Each data row goes to dell_bd if checked,
    ''' otherwise to bd.
    ''' </summary>
    Private Function KousinKouseiHin() As Integer
        Dim ErrMsg As String = ""
        Dim RowCnt As Integer
        Dim tmpU002 As New CLS_M59_KouseiHin.gtypKouseiHin
        Dim tmpBd As New CLS_M59_KouseiHin.gtypKouseiHinBd
        Dim tmpDellBd As New CLS_M59_KouseiHin.gtypKouseiHinBd
        Dim rtn As Integer = C_ERROR

        Try
            With spdMeisai.ActiveSheet
                tmpU002.Initialize()
                tmpU002.KANSEIHIN_CD = m_kanseiHinCd
                tmpU002.KOUSEIHIN_FL = CType(Me.cboKouseiHinFl.SelectedItem.Tag, FKDef.genmKouseiHinFl)

                tmpU002.INPMAN = gstrInpMan
                If lblMode.Text = "新規" Then
                    tmpU002.KousinSiji = MstDef.defKousin.Add
                Else
                    tmpU002.KousinSiji = MstDef.defKousin.Upd
                End If


                For RowCnt = 0 To .RowCount - 2

                    If CBool(.Cells(RowCnt, enmCol.DelBtn).Value) = True Then
                        tmpDellBd.Initialize()

                        tmpDellBd.KANSEIHIN_CD = tmpU002.KANSEIHIN_CD
                        tmpDellBd.KOUSEIHIN_FL = tmpU002.KOUSEIHIN_FL
                        ' LINE_NO is the grid position plus one, counting deleted rows. For
                        ' example, if row 1 of three is checked, bd gets line numbers 1 and 3 and
                        ' dell_bd gets 2.
                        tmpDellBd.LINE_NO = RowCnt + 1
                        tmpDellBd.HIN_CD = .Cells(RowCnt, enmCol.HinCd).Text
                        tmpDellBd.KOUSEI_SUR = CDec(.Cells(RowCnt, enmCol.KouseiSur).Value)

                        tmpU002.dell_bd.Add(tmpDellBd)
                    Else
                        tmpBd.Initialize()

                        tmpBd.KANSEIHIN_CD = tmpU002.KANSEIHIN_CD
                        tmpBd.KOUSEIHIN_FL = tmpU002.KOUSEIHIN_FL
                        tmpBd.LINE_NO = RowCnt + 1
                        tmpBd.HIN_CD = .Cells(RowCnt, enmCol.HinCd).Text
                        tmpBd.KOUSEI_SUR = CDec(.Cells(RowCnt, enmCol.KouseiSur).Value)

                        tmpU002.bd.Add(tmpBd)
                    End If
                Next
            End With

            If KouseiHinWriteList(tmpU002, ErrMsg) < 0 Then
                Exit Try
            End If

            rtn = C_NORMAL
        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        KousinKouseiHin = rtn
    End Function

    ''' <summary>
    ''' Writes the set in one transaction. Depending on KousinSiji it deletes, inserts or updates,
    ''' and it logs inserts and updates. If a step or the commit fails after BeginTrans, Finally
    ''' rolls back. An empty bd list returns C_NORMAL with nothing written.
    ''' </summary>
    Private Function KouseiHinWriteList(ByRef PI_WriteData As CLS_M59_KouseiHin.gtypKouseiHin, ByRef PO_ErrMsg As String) As Integer
        Dim BeginTrans As Boolean
        Dim rtn As Integer = C_ERROR

        Try
            PO_ErrMsg = ""

            If PI_WriteData.bd.Count = 0 Then
                rtn = C_NORMAL
                Exit Try
            End If

            If m_clsKouseiHin.m_Com01.BeginTrans <> C_NORMAL Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            BeginTrans = True

            If PI_WriteData.KousinSiji = MstDef.defKousin.Del Then
                rtn = m_clsKouseiHin.FncDelete(PI_WriteData.KANSEIHIN_CD, False, PO_ErrMsg)
                If rtn <> C_NORMAL Then
                    Exit Try
                End If
            End If

            If PI_WriteData.KousinSiji = MstDef.defKousin.Add Then
                FK01_WriteOpeLog("追加", "セット商品コード: " & Me.txtKanseiHinCd.Text)
                rtn = m_clsKouseiHin.FncInsert(PI_WriteData, False, PO_ErrMsg)
                If rtn <> C_NORMAL Then
                    Exit Try
                End If
            End If

            If PI_WriteData.KousinSiji = MstDef.defKousin.Upd Then
                FK01_WriteOpeLog("更新", "セット商品コード: " & Me.txtKanseiHinCd.Text)
                rtn = m_clsKouseiHin.FncUpdate(PI_WriteData, False, PO_ErrMsg)
                If rtn <> C_NORMAL Then
                    Exit Try
                End If
            End If

            ' If the commit fails, BeginTrans is still True, so Finally rolls back.
            rtn = m_clsKouseiHin.m_Com01.Commit()
            If rtn <> C_NORMAL Then
                PO_ErrMsg = "トランザクションの確定に失敗しました。"
                Exit Try
            End If
            BeginTrans = False

            rtn = C_NORMAL
        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If rtn <> C_NORMAL And BeginTrans = True Then
                m_clsKouseiHin.m_Com01.RollBack()
                BeginTrans = False
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' e.Result is set to C_ERROR first, so an exception before KousinKouseiHin returns still
    ''' reports failure.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Try
            e.Result = C_ERROR
            Dim rtn As Integer = C_ERROR

            rtn = KousinKouseiHin()
            e.Result = rtn

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub

    ''' <summary>
    ''' KousinKouseiHin returns only C_ERROR or C_NORMAL, so this equality test catches its
    ''' failures. On success the count is cleared and the screen returns to key entry. Finally
    ''' re-enables the form in every case.
    ''' </summary>
    Private Sub bgWorkerKousin_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim ErrMsg As String = ""
        Try
            If CInt(e.Result) = C_ERROR Then
                FK01_FncToTopGamenEx(Me.Handle, ErrMsg)
                Exit Try
            End If

            Call InitControl(ErrMsg)

            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Requires view permission. It validates the key, fixes m_kanseiHinCd, logs the display and
    ''' starts bgWorkerHyoji. BgwRunFlg hands re-enabling to the completion handler once the worker
    ''' has started.
    ''' </summary>
    Private Sub SubModeKakutei()
        Dim ErrMsg As String = ""
        Dim BgwRunFlg As Boolean = False

        Try

            If m_kengenHyj = False Then
                MessageBox.Show("権限が無いので表示できません", "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = txtItiranHinCd
                Exit Sub
            End If

            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            'エラーチェック
            If FncErrCheck_Key() <> C_NORMAL Then
                Exit Sub
            End If
            m_kanseiHinCd = Me.txtKanseiHinCd.Text
            FK01_WriteOpeLog("表示", "セット商品コード: " & Me.txtKanseiHinCd.Text)

            BgwRunFlg = True
            bgWorkerHyoji.RunWorkerAsync()

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If BgwRunFlg = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the set product for the code in the text box into m_kouseiHin. Both C_NORMAL and
    ''' C_ERROR_NOTFOUND give a result of 0, so a code with no components opens as a new set. Any
    ''' other return leaves C_ERROR.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim ErrMsg As String = "" 'エラーメッセージ


        Try
            e.Result = C_ERROR
            Dim rtn As Integer = C_ERROR

            'セット品マスタを読む
            rtn = m_clsKouseiHin.GetKouseiHin(Me.txtKanseiHinCd.Text, m_kouseiHin, ErrMsg)

            Select Case rtn
                Case C_NORMAL, C_ERROR_NOTFOUND
                    e.Result = 0
            End Select

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
    End Sub

    ''' <summary>
    ''' A failed load switches to InitErr. With no stored set the mode becomes 新規 and the grid
    ''' empty. Otherwise the mode becomes 修正, the combo is selected from KOUSEIHIN_FL, and one row
    ''' is filled per bd entry. In both cases an entry row is then appended and Kakutei mode
    ''' entered.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim ErrMsg As String = ""

        Try
            If CInt(e.Result) < C_NORMAL Then
                Call SubChangeMode(MyMode.InitErr)
                FK01_FncToTopGamenEx(Me.Handle, ErrMsg)
                Exit Try
            End If

            If m_kouseiHin.Count = 0 Then
                Me.lblMode.Text = "新規"
                Me.lblMode.BackColor = gcolorModeNew
                Me.lblMode.Visible = True
                m_kanseihinCnter = -1

                Me.lblBuzaiSu.Text = "0"
                Me.spdMeisai.ActiveSheet.RowCount = 0
            Else
                Me.lblMode.Text = "修正"
                Me.lblMode.BackColor = gcolorModeEdt
                Me.lblMode.Visible = True
                m_kanseihinCnter = m_kouseiHin(0).CNTER

                Me.lblBuzaiSu.Text = CStr(m_kouseiHin(0).bd.Count)

                ' Selects cboKouseiHinFl using the stored KOUSEIHIN_FL, passed as its numeric
                ' text.
                FK04_GetComboSelectIndex(Me.cboKouseiHinFl, CStr(CInt(m_kouseiHin(0).KOUSEIHIN_FL)), True, -1, 0)
                With Me.spdMeisai.ActiveSheet

                    m_kanseihinCnter = m_kouseiHin(0).CNTER

                    .RowCount = 0
                    .RowCount = m_kouseiHin(0).bd.Count

                    If .RowCount <> 0 Then
                        ' Styles are applied in the same order as in SpdAddRow: text across the
                        ' row, then the quantity style on KouseiSur.
                        .Cells(0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                        .Cells(0, enmCol.HinCd, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        .Cells(0, enmCol.KouseiSur, .RowCount - 1, enmCol.KouseiSur).StyleName = C_STYLENAME_SUR
                        Dim tmpMeisai As CLS_M59_KouseiHin.gtypKouseiHinBd
                        For RowCnt As Integer = 0 To m_kouseiHin(0).bd.Count - 1
                            tmpMeisai = m_kouseiHin(0).bd(RowCnt)
                            .Cells(RowCnt, enmCol.HinCd).Value = Trim(tmpMeisai.HIN_CD)
                            .Cells(RowCnt, enmCol.HinNm).Value = Trim(tmpMeisai.HIN_NM)
                            .Cells(RowCnt, enmCol.HinNm2).Value = Trim(tmpMeisai.HIN_NM2)
                            .Cells(RowCnt, enmCol.KouseiSur).Value = tmpMeisai.KOUSEI_SUR
                            .Cells(RowCnt, enmCol.TaniNm).Text = Trim(tmpMeisai.TANI_NM)

                            'KEY項目に設定
                            .Cells(RowCnt, enmCol.Cnter).Value = 1
                        Next

                        ' Exit Sub inside Try runs Finally, which re-enables the form and shows
                        ' the message. grpMeisai stays hidden.
                        If SetSpdCellLock(0, .RowCount - 1, ErrMsg) < 0 Then
                            Exit Sub
                        End If
                    End If
                End With
            End If

            If Me.SpdAddRow() < 0 Then
                Exit Sub
            End If


            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            ' The grid is positioned at the top-left here. The Kakutei switch below then opens the
            ' editor on row 0, HinCd.
            spdMeisai.ActiveSheet.SetActiveCell(0, 0)
            spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            grpMeisai.Visible = True

            ' Hides any editor left over from a previous set, so it does not float over the new
            ' grid before ShowEditor runs.
            Me.txtItiranHinCd.Visible = False
            Me.txtItiranKouseiSur.Visible = False

            Call SubChangeMode(MyMode.Kakutei)

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtKanseiHinCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKanseiHinCd.KeyDown
        ' This local casts sender and hides the field with the same name inside this handler.
        Dim txtKanseiHinCd As Ctl_GcCdBox = CType(sender, Ctl_GcCdBox)

        ' Enter with a code moves focus on, which raises Validated and starts the load. An empty
        ' code opens the lookup instead.
        If e.KeyCode = Keys.Enter Then
            txtKanseiHinCd.CdCheck()
            If txtKanseiHinCd.Text <> "" Then
                '商品コードがある場合には手動Enterでテキスト外に遷移させる
                Call SelectNextControl(txtKanseiHinCd, True, True, True, True)
                Exit Sub
            Else
                'NOTE:CdBoxに処理を移譲
                Call txtKanseiHinCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    Private Sub txtKanseiHinCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtKanseiHinCd.SansyoSelected
        ' Moving focus after a lookup pick makes Validated run, so choosing from the lookup also
        ' loads the set.
        Call SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    ''' <summary>
    ''' This event starts a load whenever the key box loses focus with a code. A read-only box, as
    ''' in Kakutei mode, is ignored. An empty code only clears the count.
    ''' </summary>
    Private Sub txtKanseiHinCd_Validated(sender As Object, e As System.EventArgs) Handles txtKanseiHinCd.Validated
        Dim ErrMsg As String = ""

        Try

            If m_kengenHyj = False Then
                MessageBox.Show("権限が無いので表示できません", "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = txtKanseiHinCd
                Exit Sub
            End If

            If txtKanseiHinCd.ReadOnly = True Then
                Exit Sub
            End If

            txtKanseiHinCd.CdCheck()
            If txtKanseiHinCd.Text = "" Then
                Me.lblBuzaiSu.Text = ""
                Exit Sub
            Else
                Call SubModeKakutei()
            End If

        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the product from the product master with defFindSiyoKbn.All and writes its name,
    ''' second name and unit into the row. A missing product shows a message and leaves those cells
    ''' unchanged. Returns C_NORMAL or C_ERROR.
    ''' </summary>
    Private Function SetHinInfo(ByVal PI_HinCd As String, ByVal PI_Row As Integer) As Integer
        Dim ErrMsg As String = ""
        Dim ret As Integer
        Dim tmp9S001 As New CLS_M52_Hin.gtypHin
        Dim rtn As Integer = C_ERROR

        Try

            ret = m_clsHin.GetOneHin(PI_HinCd, tmp9S001, ErrMsg, MstDef.defFindSiyoKbn.All)
            If ret <> C_NORMAL Then
                If ret = C_ERROR_NOTFOUND Then
                    ErrMsg = "商品情報が取得できませんでした"
                End If
                Exit Try
            End If

            With spdMeisai.ActiveSheet
                .Cells(PI_Row, enmCol.HinNm).Text = tmp9S001.NM1
                .Cells(PI_Row, enmCol.HinNm2).Text = tmp9S001.NM2
                .Cells(PI_Row, enmCol.TaniNm).Text = tmp9S001.TANI_NM
            End With
            rtn = C_NORMAL
        Catch ex As Exception
            ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "セット品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Counts the data rows whose delete box is unchecked, excluding the trailing entry row, and
    ''' shows the count with thousands separators. For example, three data rows plus the entry row
    ''' with one checked shows "2", and 1234 would show "1,234".
    ''' </summary>
    Private Sub SetBuhinSur()
        Dim RowCnt As Integer
        Dim rowcount As Integer = 0
        For RowCnt = 0 To spdMeisai.ActiveSheet.RowCount - 2
            If CBool(spdMeisai.ActiveSheet.Cells(RowCnt, enmCol.DelBtn).Value) = False Then
                rowcount += 1
            End If
        Next
        Me.lblBuzaiSu.Text = Format(rowcount, "#,##0")
    End Sub

    ''' <summary>
    ''' 商品セレクト後の処理
    ''' </summary>
    ''' <param name="sender">セレクトされたコントロール</param>
    ''' <param name="Cd">商品コード</param>
    ''' <remarks></remarks>
    Private Sub txtItiranHinCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtItiranHinCd.SansyoSelected
        '現在アクティブになっているセルの行で処理する

        With spdMeisai.ActiveSheet
            ' Fills only the two name cells from the lookup control. The code, the unit and the
            ' quantity reset follow when the editor's value is written back through
            ' CellUpdateFromEditor, which calls SetHinInfo and overwrites the names from the
            ' master.
            Select Case m_curCol
                Case enmCol.HinCd
                    .Cells(m_curRow, enmCol.HinNm).Text = txtItiranHinCd.m_Nm1
                    .Cells(m_curRow, enmCol.HinNm2).Text = txtItiranHinCd.m_Nm2
            End Select
        End With
    End Sub

    ''' <summary>
    ''' 構成品リストに指定商品が含まれているかチェック
    ''' </summary>
    ''' <param name="PI_HinCd">対象商品コード</param>
    ''' <param name="PO_KaseiHinCd">取得したセット商品コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:構成品に登録済み　0以外:構成品に未登録またはエラー</returns>
    ''' <remarks></remarks>
    Private Function KouseiHinChk(ByVal PI_HinCd As String, ByRef PO_KaseiHinCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 with the first set code in ascending order when some set in this company lists
        ' PI_HinCd as a component. Returns 15 when none does. Returns C_ERROR with PO_ErrMsg on
        ' failure.
        Dim Ret As Com01Def.Com01Err
        Dim strSQL As String
        Dim rtn As Integer = C_ERROR
        Dim Ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            PO_KaseiHinCd = ""
            strSQL = ""

            strSQL = "SELECT "
            strSQL = strSQL & " B.KANSEIHIN_CD  "

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " M60_KOUSEI_HIN_B AS B "

            strSQL = strSQL & "WHERE "
            ' Single quotes are doubled so the value stays inside the SQL literal; for example,
            ' AB'C becomes 'AB''C'.
            strSQL = strSQL & " B.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            strSQL = strSQL & " B.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            strSQL = strSQL & "ORDER BY B.KANSEIHIN_CD ASC "

            Ds = New DataSet()

            ' A negative result is a read failure, and Com01Err.Inv is handled here as the case
            ' with no matching rows.
            Ret = gcnnMain.ExecuteAdapter(strSQL, Ds, "")
            If Ret < C_NORMAL Then
                PO_ErrMsg = "セット品マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf Ret = Com01Def.Com01Err.Inv Then
                rtn = 15
                Ds.Dispose()
                Ds = Nothing
                Exit Try
            End If

            PO_KaseiHinCd = Ds.Tables(0).Rows(0).Item("KANSEIHIN_CD").ToString

            ' Ds is set to Nothing after each Dispose, so the Finally block disposes it only on
            ' paths that did not.
            Ds.Dispose()
            Ds = Nothing
            rtn = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' 在庫管理、諸経費チェック
    ''' </summary>
    ''' <param name="PI_HinCd">検索商品コード</param>
    ''' <param name="PO_ZaikoYouhi">在庫管理</param>
    ''' <param name="PO_SyokeihiFl">諸経費チェック</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ZaikoyouhiSyokeihiChk(ByVal PI_HinCd As String, ByRef PO_ZaikoYouhi As String, ByRef PO_SyokeihiFl As String, ByRef PO_ErrMsg As String) As Integer
        ' Reads ZAIKO_YOUHI and SYOKEIHI_FL for the product in this company as text, taken from
        ' the first row. Returns 0 on a hit, 15 when the product is missing and C_ERROR with
        ' PO_ErrMsg on failure. FncErrCheck_Key rejects the code when either field is "1".
        Dim Ret As Com01Def.Com01Err
        Dim strSQL As String
        Dim rtn As Integer = C_ERROR
        Dim Ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            PO_ZaikoYouhi = ""
            PO_SyokeihiFl = ""
            strSQL = ""

            strSQL = "SELECT "
            strSQL = strSQL & " M52.HIN_CD, M52.ZAIKO_YOUHI, M52.SYOKEIHI_FL  "

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " M52_HIN AS M52 "

            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " M52.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            strSQL = strSQL & " M52.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            strSQL = strSQL & "ORDER BY M52.HIN_CD ASC "

            Ds = New DataSet()

            Ret = gcnnMain.ExecuteAdapter(strSQL, Ds, "")
            If Ret < C_NORMAL Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf Ret = Com01Def.Com01Err.Inv Then
                rtn = 15
                Ds.Dispose()
                Ds = Nothing
                Exit Try
            End If

            ' The fields are converted with ToString, so the caller compares them as text, as in
            ' the "1" tests in FncErrCheck_Key.
            PO_ZaikoYouhi = Ds.Tables(0).Rows(0).Item("ZAIKO_YOUHI").ToString
            PO_SyokeihiFl = Ds.Tables(0).Rows(0).Item("SYOKEIHI_FL").ToString

            Ds.Dispose()
            Ds = Nothing
            rtn = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Return rtn
    End Function
End Class
