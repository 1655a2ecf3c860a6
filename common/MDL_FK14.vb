''' <summary>
''' 消費税率: the tax kinds (M01_KAZEI_HD) with their rates by enforcement period
''' (M01_KAZEI_BD: SEKOU from, END_YMD to, ZEIRIT percent), read once into an array, and the
''' rate of a tax kind on a date.
''' </summary>
Public Module MDL_FK14

    ''' <summary>課税区分と、その税率の履歴（施行日の古い順）</summary>
    Public Structure gtypFK14Kazei
        ''' <summary>課税区分コード</summary>
        Public KAZEI As String
        ''' <summary>施行日（yyyyMMdd）</summary>
        Public SEKOU() As String
        ''' <summary>終了日（yyyyMMdd、"" は終了なし）</summary>
        Public END_YMD() As String
        ''' <summary>税率（%）</summary>
        Public ZEIRIT() As Integer
    End Structure

    ''' <summary>
    ''' Reads every tax kind with its rates into PO_KazeiAll. Returns 0, 15 when the tax master
    ''' has no rows, -255 on error; both with PO_ErrMsg.
    ''' </summary>
    Public Function FK14_SetKazeiInfo(ByRef PO_KazeiAll() As gtypFK14Kazei, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        PO_KazeiAll = New gtypFK14Kazei() {}
        Try
            Dim ds As New DataSet
            Select Case gcnnMain.ExecuteAdapter("SELECT H.KAZEI, B.SEKOU, B.END_YMD, B.ZEIRIT FROM M01_KAZEI_HD AS H" &
                                                " LEFT JOIN M01_KAZEI_BD AS B ON B.KAZEI = H.KAZEI ORDER BY H.KAZEI, B.SEKOU", ds, "")
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "課税区分マスタにデータが登録されていません。"
                    Return 15
                Case Else
                    PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
            End Select

            Dim lst As New List(Of gtypFK14Kazei)
            Dim lstSekou As New List(Of String), lstEnd As New List(Of String), lstRit As New List(Of Integer)
            Dim strKazei As String = Nothing
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim strCd As String = CStr(dr("KAZEI")).Trim
                If strKazei IsNot Nothing AndAlso strCd <> strKazei Then
                    lst.Add(NewKazei(strKazei, lstSekou, lstEnd, lstRit))
                    lstSekou.Clear() : lstEnd.Clear() : lstRit.Clear()
                End If
                strKazei = strCd
                If Not IsDBNull(dr("SEKOU")) Then
                    lstSekou.Add(Ymd8(dr("SEKOU")))
                    lstEnd.Add(Ymd8(dr("END_YMD")))
                    lstRit.Add(If(IsDBNull(dr("ZEIRIT")), 0, CInt(dr("ZEIRIT"))))
                End If
            Next
            If strKazei IsNot Nothing Then lst.Add(NewKazei(strKazei, lstSekou, lstEnd, lstRit))
            PO_KazeiAll = lst.ToArray()
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "MDL_FK14" & vbCrLf & "FK14_SetKazeiInfo"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' The rate (percent) of tax kind PI_KazeiCd on the date PI_Ymd (yyyyMMdd or yyyy/MM/dd):
    ''' the rate whose period holds the date. 0 when the kind or a rate for the date is missing
    ''' (a tax kind without rate, such as 非課税).
    ''' </summary>
    Public Function FK14_GetZeirit(ByRef PI_KazeiAll() As gtypFK14Kazei, ByVal PI_KazeiCd As String, ByVal PI_Ymd As String) As Integer
        If PI_KazeiAll Is Nothing Then Return 0
        PI_KazeiCd = Trim(PI_KazeiCd)
        Dim strYmd As String = Ymd8(PI_Ymd)
        For Each udtKazei As gtypFK14Kazei In PI_KazeiAll
            If udtKazei.KAZEI <> PI_KazeiCd OrElse udtKazei.SEKOU Is Nothing Then Continue For
            For i As Integer = udtKazei.SEKOU.Length - 1 To 0 Step -1
                If udtKazei.SEKOU(i) <= strYmd AndAlso (udtKazei.END_YMD(i) = "" OrElse strYmd <= udtKazei.END_YMD(i)) Then
                    Return udtKazei.ZEIRIT(i)
                End If
            Next
            Return 0
        Next
        Return 0
    End Function

    Private Function NewKazei(ByVal PI_Kazei As String, ByVal PI_Sekou As List(Of String), ByVal PI_End As List(Of String), ByVal PI_Rit As List(Of Integer)) As gtypFK14Kazei
        Return New gtypFK14Kazei With {.KAZEI = PI_Kazei, .SEKOU = PI_Sekou.ToArray(), .END_YMD = PI_End.ToArray(), .ZEIRIT = PI_Rit.ToArray()}
    End Function

    ''' <summary>A date as yyyyMMdd (separators removed); "" for none.</summary>
    Private Function Ymd8(ByVal PI_Val As Object) As String
        If PI_Val Is Nothing OrElse IsDBNull(PI_Val) Then Return ""
        Return CStr(PI_Val).Trim.Replace("/", "").Replace("-", "")
    End Function

End Module
