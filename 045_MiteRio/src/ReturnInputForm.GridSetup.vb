' Sets up the look and column layout of the form's two spreadsheet grids, and switches which
' screen groups and function keys can be used. SpdMakeNamedStyle registers named cell styles.
' SetSpdInfo fills m_SpdInfo with one entry per field, giving its column, style and new-row value.
' SpdInitialize then sizes spd1_Main from that table and applies the styles by name, so these
' three must run in that order; DispSetting_By_DenpyoKinou also reads m_SpdInfo. Each setup
' function returns 0 on success and -255 otherwise, with exception text placed in the ByRef
' PO_ErrMsg, while SubChangeMode shows its own errors in a message box.
Option Explicit On

Partial Public Class ReturnInputForm
    Inherits FRM_COM01_001

#Region "定数（宣言）"

#End Region

#Region "型定義"

#End Region

    ''' <summary>
    ''' Registers every named style that the grid columns refer to later by name. The steps form a
    ''' chain: the first helper that returns nonzero ends the Try, so the styles after it are never
    ''' added and the function returns -255. PO_ErrMsg is passed to each helper so the helper can
    ''' report its message.
    ''' </summary>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        ' Starts at the failure value; it becomes 0 only if every step before the end of the Try
        ' completes.
        Dim WK_RtnCod As Integer = -255

        Try
            PO_ErrMsg = ""

            'チェックボックス用セルスタイル
            If SpdComm.AddNamedStyle_CheckBox(ResultSpread, C_STYLENAME_CHK, PO_ErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            'テキストセルスタイル
            If SpdComm.AddNamedStyle_Text(ResultSpread, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            'テキストセルスタイル中央寄せ
            If SpdComm.AddNamedStyle_Text(ResultSpread, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            'テキストセルスタイル右寄せ
            If SpdComm.AddNamedStyle_Text(ResultSpread, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            '日付用セルスタイル
            If SpdComm.AddNamedStyle_DateTime(ResultSpread, C_STYLENAME_YMD, PO_ErrMsg, CType(1, FarPoint.Win.Spread.CellType.DateTimeFormat), True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            '金額用セルスタイル
            If SpdComm.AddNamedStyle_Currency(ResultSpread, C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then Exit Try

            '整数用セルスタイル
            If SpdComm.AddNamedStyle_Currency(ResultSpread, C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then Exit Try

            '数量用セルスタイル
            If SpdComm.AddNamedStyle_Currency(ResultSpread, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then Exit Try

            '重量用セルスタイル
            If SpdComm.AddNamedStyle_Currency(ResultSpread, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then Exit Try

            '単価用セルスタイル
            If SpdComm.AddNamedStyle_Currency(ResultSpread, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then Exit Try

            ' DetailSpread gets only the left-aligned text style and the button style below; all
            ' other styles are registered on ResultSpread alone.
            If SpdComm.AddNamedStyle_Text(DetailSpread, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            '構成品表示ボタンセルタイプ
            Dim C_BtnCellType_Kos As New FarPoint.Win.Spread.CellType.ButtonCellType
            ' Button face colour given as RGB components, paired with a system gradient colour and
            ' white caption text.
            C_BtnCellType_Kos.ButtonColor = Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
            C_BtnCellType_Kos.ButtonColor2 = System.Drawing.SystemColors.ButtonFace
            C_BtnCellType_Kos.Text = "構成品"
            C_BtnCellType_Kos.TextColor = Color.White

            '構成品ボタン用セルスタイル
            Dim wNs1 As New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_BTN_KOSEI)
            ' The button cell type is stored through its ICellType interface and then wrapped in a
            ' NamedStyle, so cells or columns can pick it up by the name C_STYLENAME_BTN_KOSEI.
            Dim WK_ButtonCellType As FarPoint.Win.Spread.CellType.ICellType
            WK_ButtonCellType = C_BtnCellType_Kos
            wNs1.CellType = WK_ButtonCellType
            wNs1.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            wNs1.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            DetailSpread.NamedStyles.Add(wNs1)


            ' Reached only when every style was added without a nonzero return or an exception.
            WK_RtnCod = 0
        Catch ex As Exception
            ' A StackTrace created here has the current method as frame 0, so the message ends
            ' with this class and method name after the exception text.
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                        frame.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                        frame.GetMethod.Name
        End Try
        Return (WK_RtnCod)
    End Function

    ''' <summary>
    ''' Builds m_SpdInfo, the field-to-column table that SpdInitialize and
    ''' DispSetting_By_DenpyoKinou read. Visible fields take the column equal to their FieldId
    ''' value. Hidden fields are packed into the columns that follow the last visible one.
    ''' </summary>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        Dim WK_RtnCod As Integer = -255

        Try
            Dim WK_CurFldIdx As Integer = -1
            Dim WK_iloop As Integer

            PO_ErrMsg = ""

            '========================= *
            '   スプレッド項目情報     *
            '========================= *
            With m_SpdInfo
                ' One layout row per record; every field below is placed on row 0 (Dan = 0).
                .DanSuu = 1
                .ColCnt_Dsp = 0
                .ColCnt_All = 0
                ' Field counts come straight from enum positions: visible fields run from 0 to
                ' KON_TUISEKI_CD, and the whole table ends at Henk_TUISEKI_CD.
                .FldCnt_Dsp = CInt(FieldId.KON_TUISEKI_CD) + 1
                .FldCnt_All = CInt(FieldId.Henk_TUISEKI_CD) + 1
                ' The array holds one slot per FieldId up to Henk_TUISEKI_CD, so indexing Fld by a
                ' FieldId value reaches that field's entry.
                ReDim .Fld(.FldCnt_All - 1)
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""

                'スプレッド項目情報初期化（表示列）
                For WK_iloop = 0 To CInt(FieldId.KON_TUISEKI_CD)
                    ' Initialize resets the entry before its defaults are set, so no values from
                    ' an earlier run remain.
                    With .Fld(WK_iloop)
                        .Initialize()
                        ' The field name is the enum member name, for example "DEN_NO".
                        .Nm = CType(WK_iloop, FieldId).ToString
                        .Dan = 0
                        .IsDisp = True
                        ' Every visible field starts out skipped and not editable on a new row.
                        ' Only the cases below that clear IsSkip make a column a stop for focus
                        ' movement.
                        .IsSkip = True
                        .CanEditAsNewRow = False

                        ' Every FieldId value from 0 through KON_TUISEKI_CD needs its own Case
                        ' here. Adding a visible field to the enum without a Case sends it to Case
                        ' Else, which stops setup with -255 and leaves m_SpdInfo partly filled.
                        Select Case CType(WK_iloop, FieldId)
                            Case FieldId.MEI_END_YMD
                                .Retu = CInt(FieldId.MEI_END_YMD)
                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""
                            Case FieldId.DEN_NO
                                .Retu = CInt(FieldId.DEN_NO)
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case FieldId.TOKSK_RM
                                .Retu = CInt(FieldId.TOKSK_RM)
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case FieldId.HIN_CD
                                .Retu = CInt(FieldId.HIN_CD)
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case FieldId.HIN_NM1
                                .Retu = CInt(FieldId.HIN_NM1)
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case FieldId.KIKAKU
                                .Retu = CInt(FieldId.KIKAKU)
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case FieldId.SUR
                                .Retu = CInt(FieldId.SUR)
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D
                            Case FieldId.HENK_ZAN_SUR
                                .Retu = CInt(FieldId.HENK_ZAN_SUR)
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D
                            Case FieldId.KON_HENK_YMD
                                .Retu = CInt(FieldId.KON_HENK_YMD)
                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""
                                ' The return date and return quantity are the only visible fields
                                ' that are both unskipped and editable on a new row.
                                .IsSkip = False
                                .CanEditAsNewRow = True
                            Case FieldId.KON_HENK_SUR
                                .Retu = CInt(FieldId.KON_HENK_SUR)
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D
                                .IsSkip = False
                                .CanEditAsNewRow = True
                            Case FieldId.KON_TUISEKI_CD
                                .Retu = CInt(FieldId.KON_TUISEKI_CD)
                                .CellStyleNm = C_STYLENAME_TEXT
                                .IsSkip = False
                                .ValueAsNewRow = ""
                            Case Else
                                ' The Else path is reached when the enum has a value in this range
                                ' with no matching Case.
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & ControlChars.NewLine &
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                WK_RtnCod = -255
                                Exit Try
                        End Select

                        'COLCNT_DSP,COLCNT_ALLプロパティの再設定
                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            ' ColCnt_Dsp and ColCnt_All track the right edge of the widest visible
                            ' field. For example, a last field at column 10 with a span of 1 gives
                            ' 11.
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                        End If
                    End With
                Next WK_iloop


                ' The counter starts one before the first hidden column, because it is incremented
                ' at the top of each pass.
                WK_CurFldIdx = m_SpdInfo.ColCnt_Dsp - 1
                ' Hidden fields get consecutive columns after the visible block. For example, with
                ' ColCnt_Dsp = 11 and six hidden fields, they land in columns 11 to 16.
                For WK_iloop = CInt(FieldId.BdLstIdx) To CInt(FieldId.Henk_TUISEKI_CD)

                    WK_CurFldIdx += 1

                    With .Fld(WK_iloop)
                        .Initialize()
                        .Nm = CType(WK_iloop, FieldId).ToString
                        .Retu = WK_CurFldIdx
                        .Dan = 0
                        ' Hidden fields are never shown or skipped into. They give each row extra
                        ' values, such as list index, data number, sequence and tracking codes,
                        ' that the grid carries without displaying.
                        .IsDisp = False
                        .IsSkip = True
                        .CanEditAsNewRow = False
                    End With

                    ' As in the first loop, each FieldId in this range needs a Case, or setup
                    ' stops with -255.
                    Select Case CType(WK_iloop, FieldId)
                        Case FieldId.BdLstIdx
                            With .Fld(WK_iloop)
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            End With

                        Case FieldId.DATA_NO
                            With .Fld(WK_iloop)
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            End With

                        Case FieldId.MEI_SEQ
                            With .Fld(WK_iloop)
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            End With

                        Case FieldId.Hin_TUISEKI_FL
                            With .Fld(WK_iloop)
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            End With

                        Case FieldId.Syukka_TUISEKI_CD
                            With .Fld(WK_iloop)
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            End With


                        Case FieldId.Henk_TUISEKI_CD
                            With .Fld(WK_iloop)
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            End With


                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & ControlChars.NewLine &
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            WK_RtnCod = -255
                            Exit Try

                    End Select

                    'COLCNT_ALLプロパティの再設定
                    With .Fld(WK_iloop)
                        ' ColCnt_All ends one past the last hidden column; in the example above it
                        ' becomes 17, while ColCnt_Dsp stays 11.
                        If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                            m_SpdInfo.ColCnt_All = .Retu + 1
                        End If
                    End With

                Next WK_iloop

            End With

            ' Success is reported only after both loops have filled every entry.
            WK_RtnCod = 0
        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                        frame.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                        frame.GetMethod.Name
        End Try

        Return (WK_RtnCod)
    End Function




    ''' <summary>
    ''' Registers keyboard shortcuts on GcShortcut1 for the three editor text boxes: first shared
    ''' ones for all three by control name, then ones specific to date, number and text editing.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        Dim WK_RtnCod As Integer = -255
        Dim WK_CtlNm As List(Of String) = New List(Of String)

        Try
            PO_ErrMsg = ""

            'テキストボックスのショートカット設定
            WK_CtlNm.Clear()
            WK_CtlNm.Add(txtEditorYmd.Name)
            WK_CtlNm.Add(txtEditorNum.Name)
            WK_CtlNm.Add(txtEditorStr_Nm.Name)

            ' The name list is turned into an array, so each control is passed by its Name string,
            ' not by reference.
            CtlDef.SetShortcuts(Me, GcShortcut1, WK_CtlNm.ToArray, True)

            '共通ショートカットの定義
            WK_CtlNm.Clear()

            ' The list is cleared first, so each type-specific helper receives an empty name
            ' array.
            CtlDef.SetShortcuts_Date(txtEditorYmd, GcShortcut1, WK_CtlNm.ToArray, False)
            CtlDef.SetShortcuts_Number(txtEditorNum, GcShortcut1, WK_CtlNm.ToArray, False)
            CtlDef.SetShortcuts_Control(txtEditorStr_Nm, GcShortcut1, WK_CtlNm.ToArray, False)

            WK_RtnCod = 0
        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                        frame.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                        frame.GetMethod.Name
        End Try

        Return (WK_RtnCod)
    End Function

    ''' <summary>
    ''' Adjusts the main grid to system settings. Run it after SetSpdInfo and SpdInitialize, because
    ''' it reads m_SpdInfo and changes existing columns and rows.
    ''' </summary>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        Dim WK_RtnCod As Integer = -255

        Try
            PO_ErrMsg = ""

            'Handyオプション無し
            If FK01.gunyHANDY_OPTION <> FKDef.genmHandyOption.Ari Then
                ' Indexing the column by FieldId.KON_TUISEKI_CD works because visible fields sit at the column
                ' equal to their enum value.
                spd1_Main.Columns(FieldId.KON_TUISEKI_CD).Visible = False

                '【ハンディ追加】
                spd2_Main.Rows(4).Visible = False
                '↑ここまで。
            End If

            ' The spec-field header text comes from a system setting, written at that field's
            ' layout row (Dan) and column (Retu) in the column header.
            With m_SpdInfo.Fld(FieldId.KIKAKU)

                '各フィールドのタイトル設定
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = FK01.gstrKIKAKU_TITLE

            End With

            WK_RtnCod = 0
        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                        frame.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                        frame.GetMethod.Name
        End Try
        Return (WK_RtnCod)

    End Function

    ''' <summary>
    ''' Sets up ResultSpread and its sheet spd1_Main from m_SpdInfo, so SetSpdInfo must already have
    ''' run. The column styles name entries that SpdMakeNamedStyle registers.
    ''' </summary>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        Dim WK_RtnCod As Integer = -255

        Try
            PO_ErrMsg = ""

            With ResultSpread
                '------------------------------------------------------------------------------------------------
                '表示フォームの基本設定
                '------------------------------------------------------------------------------------------------
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
                ' The grid fills its container, and the sheet tab strip is hidden.
                .Dock = DockStyle.Fill

                'フォーカス行の強調表示(矢印)
                SpdComm.SetFocusIndicator(ResultSpread)

                'Spreadの結合キーの設定処理(Shift+Enter)
                SpdComm.ChangeInputmap(ResultSpread)

                ' Block selection is turned off; together with Single policy and Cell unit on the
                ' sheet, this allows only one cell to be selected at a time.
                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            End With

            With spd1_Main
                '------------------------------------------------------------------------------------------------
                '表示シートの基本設定
                '------------------------------------------------------------------------------------------------
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                ' Every row is 20 pixels high. An index of -1 addresses all rows, so neither data
                ' rows nor header rows can be resized.
                .Rows.Default.Height = CInt(20)
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                '------------------------------------------------------------------------------------------------
                '定数の設定
                '------------------------------------------------------------------------------------------------
                '画面内項目数で表示列数を確定する
                .ColumnCount = m_SpdInfo.ColCnt_All

                '画面表示外の列を非表示にする
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                '------------------------------------------------------------------------------------------------
                'スタイル設定
                '------------------------------------------------------------------------------------------------

                For WK_Fld As Integer = 0 To m_SpdInfo.FldCnt_All - 1
                    ' Each field's column takes its named style and its lock state. A column stays
                    ' unlocked only when its style is the checkbox style; none of the fields set
                    ' in SetSpdInfo use it, so every column here ends up locked.
                    With m_SpdInfo.Fld(WK_Fld)
                        spd1_Main.Columns(.Retu).StyleName = .CellStyleNm
                        spd1_Main.Columns(.Retu).Locked = (.CellStyleNm <> C_STYLENAME_CHK)
                    End With
                Next WK_Fld
            End With

            WK_RtnCod = 0
        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                        frame.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                        frame.GetMethod.Name
        End Try
        Return (WK_RtnCod)
    End Function


    ''' <summary>
    ''' Sets up DetailSpread and its sheet spd2_Main the same way as SpdInitialize does for the main
    ''' grid. It sets no column count or column styles; this method sets only the selection and
    ''' resizing behaviour.
    ''' </summary>
    Private Function SpdInitialize2(ByRef PO_ErrMsg As String) As Integer
        Dim WK_RtnCod As Integer = -255

        Try
            PO_ErrMsg = ""

            With DetailSpread
                '------------------------------------------------------------------------------------------------
                '表示フォームの基本設定
                '------------------------------------------------------------------------------------------------
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never

                'フォーカス行の強調表示(矢印)
                SpdComm.SetFocusIndicator(DetailSpread)

                'Spreadの結合キーの設定処理(Shift+Enter)
                SpdComm.ChangeInputmap(DetailSpread)

                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            End With

            With spd2_Main
                '------------------------------------------------------------------------------------------------
                '表示シートの基本設定
                '------------------------------------------------------------------------------------------------
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                ' An index of -1 addresses all columns or rows, so no column, row-header column,
                ' row or header row can be resized.
                .Columns(-1).Resizable = False
                .RowHeader.Columns(-1).Resizable = False

                .Rows.Default.Height = CInt(20)
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

            End With

            WK_RtnCod = 0
        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                        frame.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                        frame.GetMethod.Name
        End Try
        Return (WK_RtnCod)
    End Function

    ''' <summary>
    ''' Switches the screen between three states by showing or enabling the condition and slip
    ''' groups and setting function keys F5 to F11. The new mode is stored in m_Mode after the
    ''' switch, and any message is shown in Finally.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim WK_Msg As String = ""

        Try

            'PI_Modeにより処理を分岐
            Select Case PI_Mode

                ' Initialisation failed: both groups are hidden and disabled, and every function
                ' key handled here is out of use.
                Case MyMode.InitErr
                    With grpJoken
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpDenpyo
                        .Enabled = False
                        .Visible = False
                    End With

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Condition entry: the condition group and every input inside pnlJoken are
                ' enabled, and the slip group stays hidden.
                Case MyMode.Joken
                    With grpJoken
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlJoken, True)
                    With grpDenpyo
                        .Enabled = False
                        .Visible = False
                    End With

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Result display: the condition group stays visible, but its inputs are disabled
                ' so the search conditions can't be changed. The slip group is shown, and only F6
                ' and F8 are usable.
                Case MyMode.Result2
                    With grpJoken
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlJoken, False)
                    With grpDenpyo
                        .Enabled = True
                        .Visible = True
                    End With

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' An unknown mode changes no controls; it only builds a message that Finally
                ' displays.
                Case Else
                    WK_Msg = "入力パラメータが不正です。" & ControlChars.NewLine _
                           & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            '「表示モード」を設定
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            WK_Msg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                     frame.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                     frame.GetMethod.Name
        Finally
            ' An empty message means the switch succeeded, so nothing is shown.
            If WK_Msg <> "" Then
                MessageBox.Show(WK_Msg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Recursively sets Enabled on the input controls inside a container. Matching uses the exact
    ''' runtime class name from TypeName, so a derived class with a different name is not affected.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        For Each WK_Child As Control In PI_Container.Controls
            Select Case TypeName(WK_Child)
                ' Only these listed input and button types are switched. Labels and other controls
                ' keep their current state.
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    WK_Child.Enabled = PI_ChildEnabled
                ' Panels and group boxes are not disabled themselves; the method descends into
                ' them so that nested inputs are switched one by one.
                Case "Panel", "GroupBox"
                    Dim WK_Name As String = WK_Child.Name
                    If WK_Child.HasChildren Then SetChildCtrlEnabled(WK_Child, PI_ChildEnabled)
            End Select
        Next
    End Sub

End Class
