''' <summary>
''' 出力項目の選択: the columns (SQL expressions) and up to three sort keys that a list export
''' uses, chosen by the user and held for the running program.
''' </summary>
Public Module FK12

    ''' <summary>出力する列</summary>
    Public Structure gtypFK12ColSelect
        ''' <summary>SELECT 句に書く列（例 "H.DEN_YMD AS 売上日"）</summary>
        Public SqlColNm As String
    End Structure

    ''' <summary>出力する列（選択順）</summary>
    Public gusrFK12_ColSelect() As gtypFK12ColSelect = New gtypFK12ColSelect() {}
    ''' <summary>並び順の列（第1～第3キー、"" は使わない）</summary>
    Public gintFK12_SortCol() As String = New String() {"", "", ""}
    ''' <summary>並び順（"ASC" / "DESC"）</summary>
    Public gstrFK12_SortType() As String = New String() {"ASC", "ASC", "ASC"}

End Module

''' <summary>
''' 保存条件: named search conditions of the running program, kept company-wide in the operating
''' settings C15_UNYO (PG_ID = the program, TAN_CD empty) as keys "Joken&lt;n&gt;_&lt;item&gt;";
''' "Joken&lt;n&gt;_JokenNm" holds the name of condition n.
''' </summary>
Public Module FK12_Joken

    Private Const C_JOKEN_PRE As String = "Joken"
    Private Const C_JOKEN_NM As String = "_JokenNm"

    ''' <summary>
    ''' The number of the saved condition named PI_JokenNm. Returns 0 with PO_JokenNo, 15 when
    ''' no condition has that name, -255 on error (PO_ErrMsg).
    ''' </summary>
    Public Function GetJokenNo(ByVal PI_JokenNm As String, ByRef PO_JokenNo As Integer, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        PO_JokenNo = 0
        Try
            Dim dt As DataTable = Nothing
            Dim intRtn As Integer = ReadJokenRows(dt, PO_ErrMsg)
            If intRtn < 0 Then Return intRtn
            If dt Is Nothing Then Return 15
            For Each dr As DataRow In dt.Rows
                Dim intNo As Integer = JokenNoOfNameKey(CStr(dr("UNYO_KEY")))
                If intNo > 0 AndAlso NzVal(dr("UNYO_VAL")) = Trim(PI_JokenNm) Then
                    PO_JokenNo = intNo
                    Return 0
                End If
            Next
            Return 15
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK12_Joken" & vbCrLf & "GetJokenNo"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' A number for a new saved condition (one more than the highest in use). Returns 0 with
    ''' PO_JokenNo, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function GetNewJokenNo(ByRef PO_JokenNo As Integer, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        PO_JokenNo = 0
        Try
            Dim dt As DataTable = Nothing
            Dim intRtn As Integer = ReadJokenRows(dt, PO_ErrMsg)
            If intRtn < 0 Then Return intRtn
            Dim intMax As Integer = 0
            If dt IsNot Nothing Then
                For Each dr As DataRow In dt.Rows
                    intMax = Math.Max(intMax, JokenNoOfNameKey(CStr(dr("UNYO_KEY"))))
                Next
            End If
            PO_JokenNo = intMax + 1
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK12_Joken" & vbCrLf & "GetNewJokenNo"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' The settings of one saved condition (keys starting with PI_KeyPre, e.g. "Joken3_") as
    ''' table 0 of PO_Ds with the columns UNYO_KEY and UNYO_VAL. Returns 0, 15 when there are
    ''' none, -255 on error (PO_ErrMsg).
    ''' </summary>
    Public Function ReadUserJoken(ByVal PI_KeyPre As String, ByRef PO_Ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            Dim dt As DataTable = Nothing
            Dim intRtn As Integer = ReadJokenRows(dt, PO_ErrMsg)
            If intRtn < 0 Then Return intRtn
            If PO_Ds Is Nothing Then PO_Ds = New DataSet
            Dim dtOut As New DataTable("C15_UNYO")
            dtOut.Columns.Add("UNYO_KEY", GetType(String))
            dtOut.Columns.Add("UNYO_VAL", GetType(String))
            If dt IsNot Nothing Then
                For Each dr As DataRow In dt.Rows
                    Dim strKey As String = CStr(dr("UNYO_KEY")).Trim
                    If strKey.StartsWith(PI_KeyPre, StringComparison.Ordinal) Then dtOut.Rows.Add(strKey, NzVal(dr("UNYO_VAL")))
                Next
            End If
            PO_Ds.Tables.Add(dtOut)
            Return If(dtOut.Rows.Count = 0, 15, 0)
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK12_Joken" & vbCrLf & "ReadUserJoken"
            Return -255
        End Try
    End Function

    ''' <summary>The program's company-wide settings whose key starts with "Joken" (PO_Dt Nothing when none).</summary>
    Private Function ReadJokenRows(ByRef PO_Dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        Select Case gcnnMain.ExecuteAdapter("SELECT UNYO_KEY, UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = @p1 AND TAN_CD = '' AND UNYO_KEY LIKE @p2",
                                            ds, "", gstrKaiCd, gstrPgID, C_JOKEN_PRE & "%")
            Case Com01Def.Com01Err.Ok
                PO_Dt = ds.Tables(0)
                Return 0
            Case Com01Def.Com01Err.Inv
                PO_Dt = Nothing
                Return 0
            Case Else
                PO_ErrMsg = "運用設定マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                Return -255
        End Select
    End Function

    ''' <summary>n of a key "Joken&lt;n&gt;_JokenNm", 0 for any other key.</summary>
    Private Function JokenNoOfNameKey(ByVal PI_Key As String) As Integer
        PI_Key = PI_Key.Trim
        If Not PI_Key.StartsWith(C_JOKEN_PRE, StringComparison.Ordinal) OrElse Not PI_Key.EndsWith(C_JOKEN_NM, StringComparison.Ordinal) Then Return 0
        Dim intNo As Integer
        Dim strNo As String = PI_Key.Substring(C_JOKEN_PRE.Length, PI_Key.Length - C_JOKEN_PRE.Length - C_JOKEN_NM.Length)
        If Integer.TryParse(strNo, intNo) AndAlso intNo > 0 Then Return intNo
        Return 0
    End Function

    Private Function NzVal(ByVal PI_Val As Object) As String
        If PI_Val Is Nothing OrElse IsDBNull(PI_Val) Then Return ""
        Return CStr(PI_Val).Trim
    End Function

End Module
