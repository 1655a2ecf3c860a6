Option Strict On
Option Explicit On

Partial Module MDL_C22_003_Jyu

    Private Structure typKikanTnkOneHin
        Dim HIN_CD As String
        Dim KikanTnkLst As List(Of CLS_M61_KikanTnk.gtypKikanTnk)

        Public Sub Initialize()
            HIN_CD = ""
            KikanTnkLst = New List(Of CLS_M61_KikanTnk.gtypKikanTnk)
            KikanTnkLst.Clear()
        End Sub
    End Structure

    Private Function AddToKikanTnkLst_OneHin(ByVal PI_HinCd As String, ByRef PO_Idx As Integer, ByRef PO_ErrMsg As String _
                                             , Optional PI_ReadFromDB As Boolean = False) As Integer
        ' Stays -255 on an exception or a failed read.
        AddToKikanTnkLst_OneHin = -255

        Dim stcHin As New typKikanTnkOneHin

        Try
            PO_Idx = -1
            PO_ErrMsg = ""

            'Listから指定された品目コード情報を検索
            For i_Ken = 0 To m_KikanTnk.Count - 1
                If m_KikanTnk(i_Ken).HIN_CD.Trim = PI_HinCd.Trim Then
                    If PI_ReadFromDB Then
                        ' Exit right after removing, since the indices shift; the item is then
                        ' read again and appended at the end.
                        m_KikanTnk.RemoveAt(i_Ken)
                        Exit For
                    Else
                        If m_KikanTnk(i_Ken).KikanTnkLst.Count = 0 Then
                            'データ無し
                            PO_Idx = 0
                        Else
                            PO_Idx = i_Ken
                        End If
                        AddToKikanTnkLst_OneHin = 0
                        Exit Function
                    End If
                End If
            Next

            '貸出期間単価情報の取得
            stcHin.Initialize()
            stcHin.HIN_CD = PI_HinCd.Trim
            Dim iRtn As Integer
            iRtn = g_clsKikanTnk.GetKikanTnk(stcHin.HIN_CD, stcHin.KikanTnkLst, PO_ErrMsg)
            Select Case iRtn
                Case 0
                    m_KikanTnk.Add(stcHin)
                    PO_Idx = m_KikanTnk.Count - 1
                    GoTo End_sub
                Case 15
                    stcHin.KikanTnkLst.Clear()
                    m_KikanTnk.Add(stcHin)
                    ' Index 0 serves as the fallback entry for an item without its own tiers, as
                    ' it does for an item cached with an empty list.
                    PO_Idx = 0
                    If PI_ReadFromDB = True Then
                        '品目コード無しの全件情報読込み（先頭に読込み）
                        If g_clsKikanTnk.GetKikanTnk_HinCdNasi(m_KikanTnk(0).KikanTnkLst, PO_ErrMsg) < 0 Then
                            Exit Function
                        End If
                    End If
                Case Else
                    Exit Function
            End Select

End_sub:
            AddToKikanTnkLst_OneHin = 0
            Exit Function

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                              & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                              & sf.GetMethod.Name
        End Try

    End Function

    Private Function GetMatchIdxFromKikanTnkLst(ByVal PI_HinCd As String, ByVal PI_StartYmd As String, ByVal PI_EndYmd As String _
                                                , ByRef PO_HinIdx As Integer _
                                                , ByRef PO_KikanIdx As Integer, ByRef PO_KikanNm As String _
                                                , ByRef PO_ErrMsg As String, Optional PI_ReadFromDB As Boolean = False) As Integer

        GetMatchIdxFromKikanTnkLst = -255

        Try

            PO_HinIdx = -1
            PO_KikanIdx = -1
            PO_ErrMsg = ""

            'Listから指定された品目コード分貸出期間単価登録内容を読込み
            If AddToKikanTnkLst_OneHin(PI_HinCd.Trim, PO_HinIdx, PO_ErrMsg, PI_ReadFromDB) <> 0 Then Exit Function

            Dim dtStart As Date
            Dim dtWk As Date
            If Com06.Com06_CheckYmd(PI_StartYmd) = 0 AndAlso Com06.Com06_CheckYmd(PI_EndYmd) = 0 Then
                dtStart = Com06.Com06_ToDate(PI_StartYmd, False)
                dtWk = Com06.Com06_ToDate(PI_EndYmd, False)
            Else
                ' Unreadable dates are not an error: 0 is returned with PO_KikanIdx still -1.
                GetMatchIdxFromKikanTnkLst = 0
                Exit Function
            End If

            ' If no tier covers the end date, PO_KikanIdx stays -1 and PO_KikanNm keeps its value.
            With m_KikanTnk(PO_HinIdx)
                For i_Kikan = 0 To .KikanTnkLst.Count - 1
                    ' Reset for every tier so each limit counts from the start date, not from the
                    ' previous tier.
                    dtWk = dtStart
                    With .KikanTnkLst(i_Kikan)
                        If .TO_MON > 0 Then dtWk = dtWk.AddMonths(.TO_MON)
                        If .TO_DAY > 0 Then dtWk = dtWk.AddDays(.TO_DAY)
                    End With

                    ' Compared as text against an eight-digit yyyyMMdd string, so the order holds
                    ' only when PI_EndYmd has that same form. Example: start 20240131 with TO_MON
                    ' 1 gives 20240229, so an end of 20240229 matches.
                    If PI_EndYmd <= dtWk.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo) Then
                        PO_KikanIdx = i_Kikan
                        PO_KikanNm = m_KikanTnk(PO_HinIdx).KikanTnkLst(i_Kikan).KIKAN_NM
                        Exit For
                    End If
                Next
            End With

            GetMatchIdxFromKikanTnkLst = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                              & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                              & sf.GetMethod.Name
        End Try

    End Function

End Module
