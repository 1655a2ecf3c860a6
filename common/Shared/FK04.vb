' Fills one or more Ctl_GcColorCombo controls with code and name pairs read from database tables,
' finds and selects a combo item by value, and lists the installed printers. Every SetCombo
' function follows the same path. It clears each passed combo and can add a blank first entry,
' then builds a SELECT (most are filtered by the shared company code FK01.gstrKaiCd). It runs the
' query through the shared connection FK01.gcnnMain.ExecuteAdapter into a new DataSet, copies
' every row into every combo, and selects index 0. These loaders report through an Integer result
' and a ByRef message, while FK04_GetComboSelectIndex and FK04_GetPrinter show a message box
' themselves. Because the combos are cleared before the query runs, a failed load leaves them
' empty apart from the optional blank entry.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors

''' <summary>
''' The functions keep no state of their own; the loaders read only the shared FK01.gstrKaiCd and
''' FK01.gcnnMain, so those must be set before any loader is called.
''' </summary>
Public Module FK04

    ''' <summary>
    ''' Caption for the message boxes shown by FK04_GetComboSelectIndex and FK04_GetPrinter; the
    ''' SetCombo functions never show dialogs and hand their message back through PO_ErrMsg instead.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "MDL_FK04"

    'Ctl_GcColorCombo用

    Public Function FK04_SetCombo_Tani(ByVal PI_FirstBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer

        ' Loads the M21_TANI rows of the current company into every combo in PO_CboBox, ordered by
        ' TANI_CD, passing TANI_NM as the first AddList argument and TANI_CD as the second.
        ' Returns 0 on success, 15 with a message when ExecuteAdapter reports Inv, and -255 with a
        ' message on a negative result or an exception.
        Dim L_ErrCd As Com01Def.Com01Err
        Dim L_Sql As String
        Dim L_DsTani As DataSet = Nothing
        Dim L_Cnt2 As Integer, L_Cnt As Integer
        Dim L_Cbo As Ctl_GcColorCombo
        Dim L_Total As Integer
        ' Only the success path and the Inv branch overwrite this value, so a negative
        ' ExecuteAdapter result or any exception returns -255.
        Dim L_Ret As Integer = -255

        Try

            ' Cleared first so that a caller reusing one message variable across several SetCombo
            ' calls never sees a stale message after a success.
            PO_ErrMsg = ""

            'コンボボックスの内容を消去
            L_Total = UBound(PO_CboBox)
            ' Every element must be a Ctl_GcColorCombo; CType throws for anything else, and the
            ' Catch turns that into a -255 result. An empty ParamArray gives UBound -1, so both
            ' loops are skipped but the query still runs.
            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                L_Cbo.Items.Clear()
                If PI_FirstBlank = True Then
                    ' The blank entry is added before any rows, so it sits at index 0 and is what
                    ' the later SelectedIndex = 0 selects.
                    L_Cbo.AddList("", "")
                End If
            Next L_Cnt

            ' The SQL is built by concatenation, and each fragment carries its own spaces; the
            ' result reads SELECT A.TANI_CD, A.TANI_NM FROM M21_TANI AS A WHERE A.KAISYA_CD =
            ' '...' ORDER BY A.TANI_CD.
            L_Sql = ""
            L_Sql += "SELECT"
            L_Sql += " A.TANI_CD, A.TANI_NM "
            L_Sql += "FROM"
            L_Sql += " M21_TANI AS A "
            L_Sql += "WHERE"
            ' Single quotes in the company code are doubled so the value stays inside its SQL
            ' string literal; a code of A'B becomes 'A''B'.
            L_Sql += " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            L_Sql += "ORDER BY"
            L_Sql += " A.TANI_CD"
            ' A new DataSet is created for each call. The Finally block disposes it on every exit,
            ' including the GoTo P_EXIT jumps, because leaving a Try through GoTo still runs
            ' Finally.
            L_DsTani = New DataSet
            L_ErrCd = FK01.gcnnMain.ExecuteAdapter(L_Sql, L_DsTani, "")
            ' Negative codes are failures. Inv is handled separately with the message that the
            ' table holds no data, and it returns 15 so callers can tell it apart from a failure.
            If L_ErrCd < 0 Then
                PO_ErrMsg = "単位マスタの読み込みに失敗しました。"
                GoTo P_EXIT
            ElseIf L_ErrCd = Com01Def.Com01Err.Inv Then
                ' Nothing has been added to the combos on this path, so they hold only what the
                ' clearing loop left.
                L_Ret = 15
                PO_ErrMsg = "単位マスタにデータが登録されていません。"
                GoTo P_EXIT
            End If

            ' The same DataTable is copied into each combo in turn, so all passed combos end up
            ' with identical lists in query order.
            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                ' Rows.Count - 1 is -1 for an empty table, so the inner loop then adds nothing.
                For L_Cnt2 = 0 To L_DsTani.Tables(0).Rows.Count - 1
                    ' Both columns go through ToString and Trim, so a NULL column becomes an empty
                    ' string and padding spaces are dropped before the values reach the combo.
                    L_Cbo.AddList(L_DsTani.Tables(0).Rows(L_Cnt2)("TANI_NM").ToString.Trim, L_DsTani.Tables(0).Rows(L_Cnt2)("TANI_CD").ToString.Trim)
                Next L_Cnt2
                ' Index 0 is the blank entry when PI_FirstBlank is True, otherwise the first row.
                L_Cbo.SelectedIndex = 0
            Next L_Cnt

            L_Ret = 0

        Catch L_ex As Exception

            ' Frame 0 of a new StackTrace is this method itself, so the message names this module
            ' type and function rather than the place the exception was thrown. The exception text
            ' comes first, followed by a blank line.
            Dim L_CallMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = L_ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.Name

        Finally

            Try
                ' Dispose has its own empty Try so that a cleanup failure cannot replace the
                ' result or message already set.
                If L_DsTani Is Nothing = False Then
                    L_DsTani.Dispose()
                End If
            Catch L_ex As Exception
            End Try

        End Try

' Reached both by the GoTo jumps and by falling out of the Try; either way L_Ret carries the
' outcome.
P_EXIT:

        Return L_Ret

    End Function

    ''' <summary>
    ''' Same flow and result codes as FK04_SetCombo_Tani, but it reads DENKU_CD and DENKU_RM from
    ''' C06_DENKU and can add a SIYO_KBN filter chosen by PI_SiyoKbnCond.
    ''' </summary>
    Public Function FK04_SetCombo_Denku(ByVal PI_FirstBlank As Boolean, ByVal PI_SiyoKbnCond As String, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim L_ErrCd As Com01Def.Com01Err
        Dim L_Sql As String
        Dim L_DsDenku As DataSet = Nothing
        Dim L_Cnt2 As Integer, L_Cnt As Integer
        Dim L_Cbo As Ctl_GcColorCombo
        Dim L_Total As Integer
        Dim L_Ret As Integer = -255

        Try

            PO_ErrMsg = ""

            'コンボボックスの内容を消去
            L_Total = UBound(PO_CboBox)
            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                L_Cbo.Items.Clear()
                If PI_FirstBlank = True Then
                    L_Cbo.AddList("", "")
                End If
            Next L_Cnt

            L_Sql = ""
            L_Sql += "SELECT"
            L_Sql += " A.DENKU_CD, A.DENKU_RM "
            L_Sql += "FROM"
            L_Sql += " C06_DENKU AS A "
            L_Sql += "WHERE"
            ' ON adds SIYO_KBN = 1 and OFF adds SIYO_KBN = 0. Any other string, including an empty
            ' one or Nothing, adds no condition, so every SIYO_KBN value is loaded. The optional
            ' condition ends in AND and relies on the company-code condition that always follows;
            ' with ON the clause reads WHERE A.SIYO_KBN = 1 AND A.KAISYA_CD = '...'.
            If PI_SiyoKbnCond = "ON" Then
                L_Sql += " A.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = "OFF" Then
                L_Sql += " A.SIYO_KBN = 0 AND"
            End If
            L_Sql += " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            L_Sql += "ORDER BY"
            L_Sql += " A.DENKU_CD"
            L_DsDenku = New DataSet
            L_ErrCd = FK01.gcnnMain.ExecuteAdapter(L_Sql, L_DsDenku, "")
            ' A negative code returns -255 with the read-failure message; the Inv branch below
            ' returns 15 with the no-data message.
            If L_ErrCd < 0 Then
                PO_ErrMsg = "伝区マスタの読み込みに失敗しました。"
                GoTo P_EXIT
            ElseIf L_ErrCd = Com01Def.Com01Err.Inv Then
                L_Ret = 15
                PO_ErrMsg = "伝区マスタにデータが登録されていません。"
                GoTo P_EXIT
            End If

            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                For L_Cnt2 = 0 To L_DsDenku.Tables(0).Rows.Count - 1
                    ' DENKU_RM is passed as the first AddList argument and DENKU_CD as the second,
                    ' matching the column order used by the other loaders.
                    L_Cbo.AddList(L_DsDenku.Tables(0).Rows(L_Cnt2)("DENKU_RM").ToString.Trim, L_DsDenku.Tables(0).Rows(L_Cnt2)("DENKU_CD").ToString.Trim)
                Next L_Cnt2
                ' With no blank entry and rows present, the first DENKU_CD in sort order becomes
                ' the selection.
                L_Cbo.SelectedIndex = 0
            Next L_Cnt

            L_Ret = 0

        Catch L_ex As Exception

            Dim L_CallMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = L_ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.Name

        Finally

            Try
                If L_DsDenku Is Nothing = False Then
                    L_DsDenku.Dispose()
                End If
            Catch L_ex As Exception
            End Try

        End Try

P_EXIT:

        Return L_Ret

    End Function

    ''' <summary>
    ''' Like FK04_SetCombo_Denku, with an extra DEN_BNR_CD filter from PI_DenBnrCd placed ahead of
    ''' the SIYO_KBN filter. It shares that function's messages and result codes.
    ''' </summary>
    Public Function FK04_SetCombo_Denku_2(ByVal PI_FirstBlank As Boolean, ByVal PI_DenBnrCd As String, ByVal PI_SiyoKbnCond As String, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim L_ErrCd As Com01Def.Com01Err
        Dim L_Sql As String
        Dim L_DsDenku As DataSet = Nothing
        Dim L_Cnt2 As Integer, L_Cnt As Integer
        Dim L_Cbo As Ctl_GcColorCombo
        Dim L_Total As Integer
        Dim L_Ret As Integer = -255

        Try

            PO_ErrMsg = ""

            'コンボボックスの内容を消去
            L_Total = UBound(PO_CboBox)
            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                L_Cbo.Items.Clear()
                If PI_FirstBlank = True Then
                    L_Cbo.AddList("", "")
                End If
            Next L_Cnt

            L_Sql = ""
            L_Sql += "SELECT"
            L_Sql += " A.DENKU_CD, A.DENKU_RM "
            L_Sql += "FROM"
            L_Sql += " C06_DENKU AS A "
            L_Sql += "WHERE"
            ' The blank test uses a trimmed copy, and Trim returns an empty string for Nothing, so
            ' Nothing also skips the filter. A non-blank value is inserted as given, with its
            ' quotes doubled. With PI_DenBnrCd = 01 and OFF, the clause becomes WHERE A.DEN_BNR_CD
            ' = '01' AND A.SIYO_KBN = 0 AND A.KAISYA_CD = '...'.
            If Trim(PI_DenBnrCd) <> "" Then
                L_Sql += " A.DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND"
            End If
            If PI_SiyoKbnCond = "ON" Then
                L_Sql += " A.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = "OFF" Then
                L_Sql += " A.SIYO_KBN = 0 AND"
            End If
            ' This condition is always last, so it closes whichever AND fragments were added
            ' above.
            L_Sql += " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            L_Sql += "ORDER BY"
            L_Sql += " A.DENKU_CD"
            L_DsDenku = New DataSet
            L_ErrCd = FK01.gcnnMain.ExecuteAdapter(L_Sql, L_DsDenku, "")
            If L_ErrCd < 0 Then
                PO_ErrMsg = "伝区マスタの読み込みに失敗しました。"
                GoTo P_EXIT
            ElseIf L_ErrCd = Com01Def.Com01Err.Inv Then
                L_Ret = 15
                PO_ErrMsg = "伝区マスタにデータが登録されていません。"
                GoTo P_EXIT
            End If

            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                For L_Cnt2 = 0 To L_DsDenku.Tables(0).Rows.Count - 1
                    L_Cbo.AddList(L_DsDenku.Tables(0).Rows(L_Cnt2)("DENKU_RM").ToString.Trim, L_DsDenku.Tables(0).Rows(L_Cnt2)("DENKU_CD").ToString.Trim)
                Next L_Cnt2
                L_Cbo.SelectedIndex = 0
            Next L_Cnt

            L_Ret = 0

        Catch L_ex As Exception

            Dim L_CallMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = L_ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.Name

        Finally

            Try
                If L_DsDenku Is Nothing = False Then
                    L_DsDenku.Dispose()
                End If
            Catch L_ex As Exception
            End Try

        End Try

P_EXIT:

        Return L_Ret

    End Function

    ''' <summary>
    ''' Loads JIGYOU_RM and JIGYOU_CD from M20_JIGYOUSYO for the current company, ordered by
    ''' JIGYOU_CD, with the same result codes as FK04_SetCombo_Tani.
    ''' </summary>
    Public Function FK04_SetCombo_Jigyou(ByVal PI_FirstBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim L_ErrCd As Com01Def.Com01Err
        Dim L_Sql As String
        Dim L_DsJigyou As DataSet = Nothing
        Dim L_Cnt2 As Integer, L_Cnt As Integer
        Dim L_IndexJigyou() As SubItem
        Dim L_Cbo As Ctl_GcColorCombo
        Dim L_Total As Integer
        Dim L_Ret As Integer = -255

        Try

            PO_ErrMsg = ""

            'コンボボックスの内容を消去
            L_Total = UBound(PO_CboBox)
            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                L_Cbo.Items.Clear()
                If PI_FirstBlank = True Then
                    L_Cbo.AddList("", "")
                End If
            Next L_Cnt

            L_Sql = ""
            L_Sql += "SELECT"
            L_Sql += " A.JIGYOU_CD, A.JIGYOU_RM "
            L_Sql += "FROM"
            L_Sql += " M20_JIGYOUSYO AS A "
            L_Sql += "WHERE"
            L_Sql += " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            L_Sql += "ORDER BY"
            L_Sql += " A.JIGYOU_CD"
            L_DsJigyou = New DataSet
            L_ErrCd = FK01.gcnnMain.ExecuteAdapter(L_Sql, L_DsJigyou, "")
            If L_ErrCd < 0 Then
                PO_ErrMsg = "事業所マスタの読み込みに失敗しました。"
                GoTo P_EXIT
            ElseIf L_ErrCd = Com01Def.Com01Err.Inv Then
                L_Ret = 15
                PO_ErrMsg = "事業所マスタにデータが登録されていません。"
                GoTo P_EXIT
            End If

            ReDim L_IndexJigyou(L_DsJigyou.Tables(0).Rows.Count - 1)

            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                For L_Cnt2 = 0 To L_DsJigyou.Tables(0).Rows.Count - 1
                    ' JIGYOU_RM is the first AddList argument and JIGYOU_CD the second.
                    L_Cbo.AddList(L_DsJigyou.Tables(0).Rows(L_Cnt2)("JIGYOU_RM").ToString.Trim, L_DsJigyou.Tables(0).Rows(L_Cnt2)("JIGYOU_CD").ToString.Trim)
                Next L_Cnt2
                L_Cbo.SelectedIndex = 0
            Next L_Cnt

            L_Ret = 0

        Catch L_ex As Exception

            Dim L_CallMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = L_ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.Name

        Finally

            Try
                If L_DsJigyou Is Nothing = False Then
                    L_DsJigyou.Dispose()
                End If
            Catch L_ex As Exception
            End Try

        End Try

P_EXIT:

        Return L_Ret

    End Function

    ''' <summary>
    ''' Loads only rows whose SIYO_KBN equals FKDef.genmHinSyuSiyo.SiyoOn, ordered by JUNJO rather
    ''' than by code, so the combo follows that column's sequence.
    ''' </summary>
    Public Function FK04_SetCombo_HinSyu(ByVal PI_FirstBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim L_ErrCd As Com01Def.Com01Err
        Dim L_Sql As String
        Dim L_DsHinSyu As DataSet = Nothing
        Dim L_Cnt2 As Integer, L_Cnt As Integer
        Dim L_Cbo As Ctl_GcColorCombo
        Dim L_Total As Integer
        Dim L_Ret As Integer = -255

        Try

            PO_ErrMsg = ""

            'コンボボックスの内容を消去
            L_Total = UBound(PO_CboBox)
            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                L_Cbo.Items.Clear()
                If PI_FirstBlank = True Then
                    L_Cbo.AddList("", "")
                End If
            Next L_Cnt

            L_Sql = ""
            L_Sql += "SELECT"
            L_Sql += " A.HIN_SYU_CD, A.HIN_SYU_RM "
            L_Sql += "FROM"
            L_Sql += " M62_HIN_SYU AS A "
            L_Sql += "WHERE"
            ' The enum member is written into the SQL text as a literal. The trailing AND is
            ' completed by the company-code condition on the next line.
            L_Sql += " A.SIYO_KBN = " & CStr(FKDef.genmHinSyuSiyo.SiyoOn) & " AND "
            L_Sql += " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            ' Sorting by JUNJO means rows sharing a JUNJO value come back in whatever order the
            ' database returns them.
            L_Sql += "ORDER BY A.JUNJO"
            L_DsHinSyu = New DataSet
            L_ErrCd = FK01.gcnnMain.ExecuteAdapter(L_Sql, L_DsHinSyu, "")
            If L_ErrCd < 0 Then
                PO_ErrMsg = "商品種別マスタの読み込みに失敗しました。"
                GoTo P_EXIT
            ElseIf L_ErrCd = Com01Def.Com01Err.Inv Then
                L_Ret = 15
                PO_ErrMsg = "商品種別マスタにデータが登録されていません。"
                GoTo P_EXIT
            End If

            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                For L_Cnt2 = 0 To L_DsHinSyu.Tables(0).Rows.Count - 1
                    L_Cbo.AddList(L_DsHinSyu.Tables(0).Rows(L_Cnt2)("HIN_SYU_RM").ToString.Trim, L_DsHinSyu.Tables(0).Rows(L_Cnt2)("HIN_SYU_CD").ToString.Trim)
                Next L_Cnt2
                L_Cbo.SelectedIndex = 0
            Next L_Cnt

            L_Ret = 0

        Catch L_ex As Exception

            Dim L_CallMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = L_ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.Name

        Finally

            Try
                If L_DsHinSyu Is Nothing = False Then
                    L_DsHinSyu.Dispose()
                End If
            Catch L_ex As Exception
            End Try

        End Try

P_EXIT:

        Return L_Ret

    End Function

    ''' <summary>
    ''' Reads KAZEI and KAZEI_RM from M01_KAZEI_HD, limited to ZEIBUN = 1. Unlike most loaders here
    ''' it has no KAISYA_CD condition, so the same rows load whatever FK01.gstrKaiCd holds.
    ''' </summary>
    Public Function FK04_SetCombo_KazeiUri(ByVal PI_FirstBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim L_ErrCd As Com01Def.Com01Err
        Dim L_Sql As String
        Dim L_DsKazei As DataSet = Nothing
        Dim L_Cnt2 As Integer, L_Cnt As Integer
        Dim L_Cbo As Ctl_GcColorCombo
        Dim L_Total As Integer
        Dim L_Ret As Integer = -255

        Try

            PO_ErrMsg = ""

            'コンボボックスの内容を消去
            L_Total = UBound(PO_CboBox)
            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                L_Cbo.Items.Clear()
                If PI_FirstBlank = True Then
                    L_Cbo.AddList("", "")
                End If
            Next L_Cnt

            L_Sql = ""
            L_Sql += "SELECT"
            L_Sql += " A.KAZEI, A.KAZEI_RM "
            L_Sql += "FROM"
            L_Sql += " M01_KAZEI_HD AS A "
            L_Sql += "WHERE"
            L_Sql += " A.ZEIBUN = 1 "
            L_Sql += "ORDER BY"
            L_Sql += " A.KAZEI "
            L_DsKazei = New DataSet
            L_ErrCd = FK01.gcnnMain.ExecuteAdapter(L_Sql, L_DsKazei, "")
            If L_ErrCd < 0 Then
                PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"
                GoTo P_EXIT
            ElseIf L_ErrCd = Com01Def.Com01Err.Inv Then
                L_Ret = 15
                PO_ErrMsg = "課税区分マスタにデータが登録されていません。"
                GoTo P_EXIT
            End If

            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                For L_Cnt2 = 0 To L_DsKazei.Tables(0).Rows.Count - 1
                    ' KAZEI_RM is the first AddList argument and KAZEI the second.
                    L_Cbo.AddList(L_DsKazei.Tables(0).Rows(L_Cnt2)("KAZEI_RM").ToString.Trim, L_DsKazei.Tables(0).Rows(L_Cnt2)("KAZEI").ToString.Trim)
                Next L_Cnt2
                L_Cbo.SelectedIndex = 0
            Next L_Cnt

            L_Ret = 0

        Catch L_ex As Exception

            Dim L_CallMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = L_ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.Name

        Finally

            Try
                If L_DsKazei Is Nothing = False Then
                    L_DsKazei.Dispose()
                End If
            Catch L_ex As Exception
            End Try

        End Try

P_EXIT:

        Return L_Ret

    End Function

    ''' <summary>
    ''' Same as FK04_SetCombo_KazeiUri except that it selects the ZEIBUN = 2 rows; both report
    ''' failures with the same messages and result codes.
    ''' </summary>
    Public Function FK04_SetCombo_KazeiSir(ByVal PI_FirstBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim L_ErrCd As Com01Def.Com01Err
        Dim L_Sql As String
        Dim L_DsKazei As DataSet = Nothing
        Dim L_Cnt2 As Integer, L_Cnt As Integer
        Dim L_Cbo As Ctl_GcColorCombo
        Dim L_Total As Integer
        Dim L_Ret As Integer = -255

        Try

            PO_ErrMsg = ""

            'コンボボックスの内容を消去
            L_Total = UBound(PO_CboBox)
            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                L_Cbo.Items.Clear()
                If PI_FirstBlank = True Then
                    L_Cbo.AddList("", "")
                End If
            Next L_Cnt

            L_Sql = ""
            L_Sql += "SELECT"
            L_Sql += " A.KAZEI, A.KAZEI_RM "
            L_Sql += "FROM"
            L_Sql += " M01_KAZEI_HD AS A "
            L_Sql += "WHERE"
            ' The only difference from FK04_SetCombo_KazeiUri; like it, this query has no company
            ' filter.
            L_Sql += " A.ZEIBUN = 2 "
            L_Sql += "ORDER BY"
            L_Sql += " A.KAZEI "
            L_DsKazei = New DataSet
            L_ErrCd = FK01.gcnnMain.ExecuteAdapter(L_Sql, L_DsKazei, "")
            If L_ErrCd < 0 Then
                PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"
                GoTo P_EXIT
            ElseIf L_ErrCd = Com01Def.Com01Err.Inv Then
                L_Ret = 15
                PO_ErrMsg = "課税区分マスタにデータが登録されていません。"
                GoTo P_EXIT
            End If

            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                For L_Cnt2 = 0 To L_DsKazei.Tables(0).Rows.Count - 1
                    L_Cbo.AddList(L_DsKazei.Tables(0).Rows(L_Cnt2)("KAZEI_RM").ToString.Trim, L_DsKazei.Tables(0).Rows(L_Cnt2)("KAZEI").ToString.Trim)
                Next L_Cnt2
                L_Cbo.SelectedIndex = 0
            Next L_Cnt

            L_Ret = 0

        Catch L_ex As Exception

            Dim L_CallMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = L_ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.Name

        Finally

            Try
                If L_DsKazei Is Nothing = False Then
                    L_DsKazei.Dispose()
                End If
            Catch L_ex As Exception
            End Try

        End Try

P_EXIT:

        Return L_Ret

    End Function

    ''' <summary>
    ''' Filters M37_HAIHEN by the numeric value of PI_HaihenFl as well as by the company code,
    ''' passing HAIHEN_NM as the first AddList argument and HAIHEN_CD as the second.
    ''' </summary>
    Public Function FK04_SetCombo_Haihen(ByVal PI_FirstBlank As Boolean, ByVal PI_HaihenFl As FKDef.genmHaihenFl, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim L_ErrCd As Com01Def.Com01Err
        Dim L_Sql As String
        Dim L_DsKazei As DataSet = Nothing
        Dim L_Cnt2 As Integer, L_Cnt As Integer
        Dim L_Cbo As Ctl_GcColorCombo
        Dim L_Total As Integer
        Dim L_Ret As Integer = -255

        Try

            PO_ErrMsg = ""

            'コンボボックスの内容を消去
            L_Total = UBound(PO_CboBox)
            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                L_Cbo.Items.Clear()
                If PI_FirstBlank = True Then
                    L_Cbo.AddList("", "")
                End If
            Next L_Cnt

            L_Sql = ""
            L_Sql += "SELECT "
            L_Sql += " A.HAIHEN_CD, A.HAIHEN_NM "
            L_Sql += "FROM "
            L_Sql += " M37_HAIHEN AS A "
            L_Sql += "WHERE "
            ' CInt turns the enum into its underlying number before CStr, so the SQL holds a
            ' number, for example HAIHEN_FL = 1 for a member whose value is 1, never the member
            ' name.
            L_Sql += " A.HAIHEN_FL = " & CStr(CInt(PI_HaihenFl)) & " AND "
            L_Sql += " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            L_Sql += "ORDER BY A.HAIHEN_CD "
            L_DsKazei = New DataSet
            L_ErrCd = FK01.gcnnMain.ExecuteAdapter(L_Sql, L_DsKazei, "")
            If L_ErrCd < 0 Then
                PO_ErrMsg = "配達返却区分マスタの読み込みに失敗しました。"
                GoTo P_EXIT
            ElseIf L_ErrCd = Com01Def.Com01Err.Inv Then
                L_Ret = 15
                PO_ErrMsg = "配達返却区分マスタにデータが登録されていません。"
                GoTo P_EXIT
            End If

            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                For L_Cnt2 = 0 To L_DsKazei.Tables(0).Rows.Count - 1
                    L_Cbo.AddList(L_DsKazei.Tables(0).Rows(L_Cnt2)("HAIHEN_NM").ToString.Trim, L_DsKazei.Tables(0).Rows(L_Cnt2)("HAIHEN_CD").ToString.Trim)
                Next L_Cnt2
                L_Cbo.SelectedIndex = 0
            Next L_Cnt

            L_Ret = 0

        Catch L_ex As Exception

            Dim L_CallMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = L_ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.Name

        Finally

            Try
                If L_DsKazei Is Nothing = False Then
                    L_DsKazei.Dispose()
                End If
            Catch L_ex As Exception
            End Try

        End Try

P_EXIT:

        Return L_Ret

    End Function

    ''' <summary>
    ''' Loads SIHARAI_NM and SIHARAI_CD from M70_SIHARAI for the current company, ordered by
    ''' SIHARAI_CD. It differs from the other loaders in how it treats Inv.
    ''' </summary>
    Public Function FK04_SetCombo_Siharai(ByVal PI_FirstBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim L_ErrCd As Com01Def.Com01Err
        Dim L_Sql As String
        Dim L_DsKazei As DataSet = Nothing
        Dim L_Cnt2 As Integer, L_Cnt As Integer
        Dim L_Cbo As Ctl_GcColorCombo
        Dim L_Total As Integer
        Dim L_Ret As Integer = -255

        Try

            PO_ErrMsg = ""

            'コンボボックスの内容を消去
            L_Total = UBound(PO_CboBox)
            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                L_Cbo.Items.Clear()
                If PI_FirstBlank = True Then
                    L_Cbo.AddList("", "")
                End If
            Next L_Cnt

            L_Sql = ""
            L_Sql += "SELECT "
            L_Sql += " A.SIHARAI_CD, A.SIHARAI_NM "
            L_Sql += "FROM "
            L_Sql += " M70_SIHARAI AS A "
            L_Sql += "WHERE "
            L_Sql += " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            L_Sql += "ORDER BY A.SIHARAI_CD "
            L_DsKazei = New DataSet
            L_ErrCd = FK01.gcnnMain.ExecuteAdapter(L_Sql, L_DsKazei, "")
            If L_ErrCd < 0 Then
                PO_ErrMsg = "支払方法マスタの読み込みに失敗しました。"
                GoTo P_EXIT
            ElseIf L_ErrCd = Com01Def.Com01Err.Inv Then
                ' Here Inv counts as success: 0 is returned with no message, and the combos keep
                ' only what the clearing loop left (the blank entry or nothing). Callers therefore
                ' cannot tell an empty table from a filled one by the return value.
                L_Ret = 0
                GoTo P_EXIT
            End If

            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                For L_Cnt2 = 0 To L_DsKazei.Tables(0).Rows.Count - 1
                    L_Cbo.AddList(L_DsKazei.Tables(0).Rows(L_Cnt2)("SIHARAI_NM").ToString.Trim, L_DsKazei.Tables(0).Rows(L_Cnt2)("SIHARAI_CD").ToString.Trim)
                Next L_Cnt2
                ' Reached only when ExecuteAdapter returned neither a negative code nor Inv.
                L_Cbo.SelectedIndex = 0
            Next L_Cnt

            L_Ret = 0

        Catch L_ex As Exception

            Dim L_CallMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = L_ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.Name

        Finally

            Try
                If L_DsKazei Is Nothing = False Then
                    L_DsKazei.Dispose()
                End If
            Catch L_ex As Exception
            End Try

        End Try

P_EXIT:

        Return L_Ret

    End Function

    ''' <summary>
    ''' Same shape as FK04_SetCombo_Siharai, reading MOKUTEKI_NM and MOKUTEKI_CD from M71_MOKUTEKI
    ''' for the current company, ordered by MOKUTEKI_CD.
    ''' </summary>
    Public Function FK04_SetCombo_Mokuteki(ByVal PI_FirstBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim L_ErrCd As Com01Def.Com01Err
        Dim L_Sql As String
        Dim L_DsKazei As DataSet = Nothing
        Dim L_Cnt2 As Integer, L_Cnt As Integer
        Dim L_Cbo As Ctl_GcColorCombo
        Dim L_Total As Integer
        Dim L_Ret As Integer = -255

        Try

            PO_ErrMsg = ""

            'コンボボックスの内容を消去
            L_Total = UBound(PO_CboBox)
            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                L_Cbo.Items.Clear()
                If PI_FirstBlank = True Then
                    L_Cbo.AddList("", "")
                End If
            Next L_Cnt

            L_Sql = ""
            L_Sql += "SELECT "
            L_Sql += " A.MOKUTEKI_CD, A.MOKUTEKI_NM "
            L_Sql += "FROM "
            L_Sql += " M71_MOKUTEKI AS A "
            L_Sql += "WHERE "
            L_Sql += " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            L_Sql += "ORDER BY A.MOKUTEKI_CD "
            L_DsKazei = New DataSet
            L_ErrCd = FK01.gcnnMain.ExecuteAdapter(L_Sql, L_DsKazei, "")
            If L_ErrCd < 0 Then
                PO_ErrMsg = "使用目的マスタの読み込みに失敗しました。"
                GoTo P_EXIT
            ElseIf L_ErrCd = Com01Def.Com01Err.Inv Then
                ' As in FK04_SetCombo_Siharai, Inv returns 0 without a message and no
                ' SelectedIndex is set on this path.
                L_Ret = 0
                GoTo P_EXIT
            End If

            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                For L_Cnt2 = 0 To L_DsKazei.Tables(0).Rows.Count - 1
                    L_Cbo.AddList(L_DsKazei.Tables(0).Rows(L_Cnt2)("MOKUTEKI_NM").ToString.Trim, L_DsKazei.Tables(0).Rows(L_Cnt2)("MOKUTEKI_CD").ToString.Trim)
                Next L_Cnt2
                L_Cbo.SelectedIndex = 0
            Next L_Cnt

            L_Ret = 0

        Catch L_ex As Exception

            Dim L_CallMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = L_ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.Name

        Finally

            Try
                If L_DsKazei Is Nothing = False Then
                    L_DsKazei.Dispose()
                End If
            Catch L_ex As Exception
            End Try

        End Try

P_EXIT:

        Return L_Ret

    End Function

    ''' <summary>
    ''' コンボボックスの値を選定します。
    ''' </summary>
    ''' <param name="PO_CboBox">対象となるcomboboxのクラスです。</param>
    ''' <param name="PI_Value">指定する値です。</param>
    ''' <param name="PI_SelectOn">選定するする場合はTrueを指定します。</param>
    ''' <param name="PI_DefaultIndex">デフォルトのインデックスを指定します。</param>
    ''' <returns>値がない場合は-1、エラーの場合も-1を返します。</returns>
    Public Function FK04_GetComboSelectIndex(ByRef PO_CboBox As Object, ByVal PI_Value As String, Optional ByVal PI_SelectOn As Boolean = True, Optional ByVal PI_DefaultIndex As Integer = -1, Optional ByVal PI_TagOrText As Integer = 0) As Integer

        ' Scans the items for the first whose Tag (when PI_TagOrText is 0) or Text (any other
        ' value) equals PI_Value, with both sides trimmed, and selects it when PI_SelectOn is
        ' True. The result is the match, otherwise PI_DefaultIndex, adjusted by the selection
        ' step. With tags "", "01", "02" and PI_Value " 02", index 2 is found, selected and
        ' returned.
        Dim L_Idx As Integer
        Dim L_CboBox As Ctl_GcColorCombo
        Dim L_Msg As String = ""
        ' Starts at the default, so a miss, a Nothing combo, or an exception before any match all
        ' return PI_DefaultIndex.
        Dim L_Index As Integer = PI_DefaultIndex

        Try

            ' Leaving the Try by GoTo still runs Finally, so this path shows the message box and
            ' then returns PI_DefaultIndex.
            If PO_CboBox Is Nothing Then
                L_Msg = "対象のコンボボックスがNothingです"
                GoTo P_Exit
            End If

            L_CboBox = CType(PO_CboBox, Ctl_GcColorCombo)
            ' Items are scanned in order and Exit For keeps the first match, so duplicate tags or
            ' texts always resolve to the lowest index.
            For L_Idx = 0 To L_CboBox.Items.Count - 1
                If PI_TagOrText = 0 Then
                    ' Items with no Tag are skipped instead of failing on ToString.
                    If L_CboBox.Items(L_Idx).Tag Is Nothing Then
                        Continue For
                    End If
                    ' If PI_Value is Nothing, PI_Value.Trim throws at the first compared item; the
                    ' Catch shows the message and the default index is returned.
                    If L_CboBox.Items(L_Idx).Tag.ToString.Trim = PI_Value.Trim Then
                        L_Index = L_Idx
                        Exit For
                    End If
                Else
                    ' Text mode is chosen by any PI_TagOrText other than 0, and it compares the
                    ' shown text instead of the Tag.
                    If L_CboBox.Items(L_Idx).Text Is Nothing Then
                        Continue For
                    End If
                    If L_CboBox.Items(L_Idx).Text.Trim = PI_Value.Trim Then
                        L_Index = L_Idx
                        Exit For
                    End If
                End If
            Next L_Idx
            ' With PI_SelectOn False the combo is left untouched and only the index is returned.
            If PI_SelectOn = True Then
                If L_CboBox.Items.Count > 0 Then
                    ' Count > L_Index also holds for a miss with the default -1, so the selection
                    ' is cleared and -1 is returned. A default past the end, such as 5 with 3
                    ' items, selects item 0 and returns 0.
                    If L_CboBox.Items.Count > L_Index Then
                        L_CboBox.SelectedIndex = L_Index
                    Else
                        L_CboBox.SelectedIndex = 0
                        L_Index = 0
                    End If
                Else
                    ' An empty combo always ends with no selection and a result of -1, whatever
                    ' the default.
                    L_CboBox.SelectedIndex = -1
                    L_Index = -1
                End If
            End If

        Catch ex As Exception
            Dim objStackTrace As StackFrame = (New StackTrace).GetFrame(0)
            L_Msg = ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                    & objStackTrace.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                    & objStackTrace.GetMethod.Name
        Finally
            ' Errors go to the user here rather than to the caller, who sees only the returned
            ' index.
            If L_Msg <> "" Then
                MessageBox.Show(L_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

P_Exit:

        Return L_Index

    End Function

    ''' <summary>
    ''' Loads KOZA_NM and KOZA_CD from M24_KOZA for the current company, ordered by KOZA_CD. Result
    ''' codes are as in FK04_SetCombo_Tani: 0, 15 for Inv, -255 otherwise.
    ''' </summary>
    Public Function FK04_SetCombo_Koza(ByVal PI_FirstBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim L_ErrCd As Com01Def.Com01Err
        Dim L_Sql As String
        Dim L_DsKoza As DataSet = Nothing
        Dim L_Cnt2 As Integer, L_Cnt As Integer
        Dim L_Cbo As Ctl_GcColorCombo
        Dim L_Total As Integer
        Dim L_Ret As Integer = -255

        Try

            PO_ErrMsg = ""

            'コンボボックスの内容を消去
            L_Total = UBound(PO_CboBox)
            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                L_Cbo.Items.Clear()
                If PI_FirstBlank = True Then
                    L_Cbo.AddList("", "")
                End If
            Next L_Cnt

            L_Sql = ""
            L_Sql += "SELECT"
            L_Sql += " A.KOZA_CD, A.KOZA_NM "
            L_Sql += "FROM"
            L_Sql += " M24_KOZA AS A "
            L_Sql += "WHERE"
            L_Sql += " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            L_Sql += "ORDER BY"
            L_Sql += " A.KOZA_CD"
            L_DsKoza = New DataSet
            ' The query runs after the combos were cleared, so a failure here leaves them without
            ' data rows.
            L_ErrCd = FK01.gcnnMain.ExecuteAdapter(L_Sql, L_DsKoza, "")
            If L_ErrCd < 0 Then
                PO_ErrMsg = "口座マスタの読み込みに失敗しました。"
                GoTo P_EXIT
            ElseIf L_ErrCd = Com01Def.Com01Err.Inv Then
                L_Ret = 15
                PO_ErrMsg = "口座マスタにデータが登録されていません。"
                GoTo P_EXIT
            End If

            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                For L_Cnt2 = 0 To L_DsKoza.Tables(0).Rows.Count - 1
                    ' KOZA_NM is the first AddList argument and KOZA_CD the second.
                    L_Cbo.AddList(L_DsKoza.Tables(0).Rows(L_Cnt2)("KOZA_NM").ToString.Trim, L_DsKoza.Tables(0).Rows(L_Cnt2)("KOZA_CD").ToString.Trim)
                Next L_Cnt2
                L_Cbo.SelectedIndex = 0
            Next L_Cnt

            L_Ret = 0

        Catch L_ex As Exception

            Dim L_CallMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = L_ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.Name

        Finally

            Try
                If L_DsKoza Is Nothing = False Then
                    L_DsKoza.Dispose()
                End If
            Catch L_ex As Exception
            End Try

        End Try

P_EXIT:

        Return L_Ret

    End Function

    ''' <summary>
    ''' Loads KEISYO_NM and KEISYO_CD from M22_KEISYO for the current company, ordered by KEISYO_CD,
    ''' with the standard 0, 15 and -255 results.
    ''' </summary>
    Public Function FK04_SetCombo_Keisyo(ByVal PI_FirstBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim L_ErrCd As Com01Def.Com01Err
        Dim L_Sql As String
        Dim L_DsKeisyo As DataSet = Nothing
        Dim L_Cnt2 As Integer, L_Cnt As Integer
        Dim L_Cbo As Ctl_GcColorCombo
        Dim L_Total As Integer
        Dim L_Ret As Integer = -255

        Try

            PO_ErrMsg = ""

            'コンボボックスの内容を消去
            L_Total = UBound(PO_CboBox)
            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                L_Cbo.Items.Clear()
                If PI_FirstBlank = True Then
                    L_Cbo.AddList("", "")
                End If
            Next L_Cnt

            L_Sql = ""
            L_Sql += "SELECT"
            L_Sql += " A.KEISYO_CD, A.KEISYO_NM "
            L_Sql += "FROM"
            L_Sql += " M22_KEISYO AS A "
            L_Sql += "WHERE"
            L_Sql += " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            L_Sql += "ORDER BY"
            L_Sql += " A.KEISYO_CD"
            L_DsKeisyo = New DataSet
            L_ErrCd = FK01.gcnnMain.ExecuteAdapter(L_Sql, L_DsKeisyo, "")
            If L_ErrCd < 0 Then
                PO_ErrMsg = "敬称マスタの読み込みに失敗しました。"
                GoTo P_EXIT
            ElseIf L_ErrCd = Com01Def.Com01Err.Inv Then
                L_Ret = 15
                PO_ErrMsg = "敬称マスタにデータが登録されていません。"
                GoTo P_EXIT
            End If

            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                For L_Cnt2 = 0 To L_DsKeisyo.Tables(0).Rows.Count - 1
                    ' KEISYO_NM is the first AddList argument and KEISYO_CD the second, both
                    ' trimmed.
                    L_Cbo.AddList(L_DsKeisyo.Tables(0).Rows(L_Cnt2)("KEISYO_NM").ToString.Trim, L_DsKeisyo.Tables(0).Rows(L_Cnt2)("KEISYO_CD").ToString.Trim)
                Next L_Cnt2
                L_Cbo.SelectedIndex = 0
            Next L_Cnt

            L_Ret = 0

        Catch L_ex As Exception

            Dim L_CallMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = L_ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.Name

        Finally

            Try
                If L_DsKeisyo Is Nothing = False Then
                    L_DsKeisyo.Dispose()
                End If
            Catch L_ex As Exception
            End Try

        End Try

P_EXIT:

        Return L_Ret

    End Function

    ''' <summary>
    ''' Builds the list from the distinct NYUKIN_GRP_KBN values of M32_TOKSK for the current
    ''' company, using each value as both AddList arguments. The values come from that table's rows
    ''' rather than from a dedicated code table.
    ''' </summary>
    Public Function FK04_SetCombo_NyukinGrp(ByVal PI_FirstBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim L_ErrCd As Com01Def.Com01Err
        Dim L_Sql As String
        Dim L_DsKeisyo As DataSet = Nothing
        Dim L_Cnt2 As Integer, L_Cnt As Integer
        Dim L_Cbo As Ctl_GcColorCombo
        Dim L_Total As Integer
        Dim L_Ret As Integer = -255

        Try

            PO_ErrMsg = ""

            'コンボボックスの内容を消去
            L_Total = UBound(PO_CboBox)
            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                L_Cbo.Items.Clear()
                If PI_FirstBlank = True Then
                    L_Cbo.AddList("", "")
                End If
            Next L_Cnt

            L_Sql = ""
            L_Sql += "SELECT"
            ' DISTINCT makes each group value appear once, however many M32_TOKSK rows share it.
            L_Sql += " DISTINCT NYUKIN_GRP_KBN "
            L_Sql += "FROM"
            L_Sql += " M32_TOKSK "
            L_Sql += "WHERE"
            L_Sql += " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            L_Sql += "ORDER BY"
            L_Sql += " NYUKIN_GRP_KBN"
            L_DsKeisyo = New DataSet
            L_ErrCd = FK01.gcnnMain.ExecuteAdapter(L_Sql, L_DsKeisyo, "")
            If L_ErrCd < 0 Then
                PO_ErrMsg = "入金ｸﾞﾙｰﾌﾟの取得に失敗しました。"
                GoTo P_EXIT
            ElseIf L_ErrCd = Com01Def.Com01Err.Inv Then
                ' Inv returns 15 but, unlike the other loaders that return 15, leaves PO_ErrMsg
                ' empty.
                L_Ret = 15
                GoTo P_EXIT
            End If

            For L_Cnt = 0 To L_Total
                L_Cbo = CType(PO_CboBox(L_Cnt), Ctl_GcColorCombo)
                For L_Cnt2 = 0 To L_DsKeisyo.Tables(0).Rows.Count - 1
                    ' Values that are blank after trimming are skipped, including NULL, which
                    ' ToString turns into an empty string.
                    If L_DsKeisyo.Tables(0).Rows(L_Cnt2)("NYUKIN_GRP_KBN").ToString.Trim <> "" Then
                        L_Cbo.AddList(L_DsKeisyo.Tables(0).Rows(L_Cnt2)("NYUKIN_GRP_KBN").ToString.Trim, L_DsKeisyo.Tables(0).Rows(L_Cnt2)("NYUKIN_GRP_KBN").ToString.Trim)
                    End If
                Next L_Cnt2
                ' Because blank values are skipped, a combo can end up with no items when
                ' PI_FirstBlank is False, so index 0 is only set when an item exists.
                If L_Cbo.Items.Count > 0 Then
                    L_Cbo.SelectedIndex = 0
                End If
            Next L_Cnt

            L_Ret = 0

        Catch L_ex As Exception

            Dim L_CallMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = L_ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                                & L_CallMethod.GetMethod.Name

        Finally

            Try
                If L_DsKeisyo Is Nothing = False Then
                    L_DsKeisyo.Dispose()
                End If
            Catch L_ex As Exception
            End Try

        End Try

P_EXIT:

        Return L_Ret

    End Function

    ''' <summary>
    ''' Returns the names of the installed printers in the order the system lists them, never
    ''' Nothing; an empty array means none were found or the listing failed at once.
    ''' </summary>
    Public Function FK04_GetPrinter(Optional ByRef PO_DefaultPrinter As String = Nothing) As String()

        Dim L_Msg As String = ""
        Dim L_PrinterNames() As String = {}

        Try

            ' The array grows one slot per printer: ReDim Preserve to the current Length adds a
            ' slot at index Length, which the next line fills. With two printers it goes from 0 to
            ' 1 to 2 elements.
            For Each L_PrinterName As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters

                ReDim Preserve L_PrinterNames(L_PrinterNames.Length)
                L_PrinterNames(L_PrinterNames.Length - 1) = L_PrinterName

            Next

            ' The default printer is looked up only when the caller passes a non-Nothing string.
            ' The parameter defaults to Nothing, so a caller must pass a variable such as an empty
            ' string to receive the name.
            If PO_DefaultPrinter Is Nothing = False Then

                ' A new PrintDocument's PrinterSettings refer to the system default printer, which
                ' is where the name comes from.
                Dim L_Pd As New System.Drawing.Printing.PrintDocument

                ' Any failure reading the name is swallowed and the caller's string is left as
                ' passed; the document is disposed either way.
                Try
                    PO_DefaultPrinter = L_Pd.PrinterSettings.PrinterName
                Catch ex As Exception
                Finally
                    L_Pd.Dispose()
                End Try

            End If

            ' Having no printers is reported to the user, but the empty array is still returned.
            If L_PrinterNames.Length = 0 Then
                L_Msg = "プリンタードライバがインストールされていません"
            End If

        Catch L_ex As Exception

            ' An exception while listing shows the message and returns the names gathered so far.
            Dim L_CallMethod As StackFrame = (New StackTrace).GetFrame(0)
            L_Msg = L_ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                & L_CallMethod.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                & L_CallMethod.GetMethod.Name

        Finally

            If L_Msg <> "" Then
                MessageBox.Show(L_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

P_EXIT:

        Return L_PrinterNames

    End Function

End Module
