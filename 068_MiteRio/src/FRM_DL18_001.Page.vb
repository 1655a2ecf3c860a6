''' <summary>
''' 請求書の改ページと消費税行 (not in the first commit, written from their callers):
''' MakeNewPage ends the page in progress, starts the next page of the sheet that ReturnSheetNm
''' names for the document and layout (its rows 1 to the returned row repeated on every page),
''' writes the heading of the billing customer m_drSeqsk (name and address from SeqInfo, the
''' closing and issue dates, the totals of the list) and puts the line counter at the first line.
''' Print_MeisaiUriTax prints a tax line of a sales slip (line No from gunyTAX_LAST_LINE_NO on).
''' Both return 0, or -255 after showing the error.
''' </summary>
Partial Public Class FRM_DL18_001

    Private Function MakeNewPage() As Integer
        Dim strMsg As String = ""
        MakeNewPage = -255
        Try
            With XlsxReport1
                If m_SeiqNow.pageNo > 0 Then .Page.End()
                m_SeiqNow.pageNo += 1

                Dim intRepeat As Integer = 0
                .Page.Start(ReturnSheetNm(intRepeat), CStr(m_SeiqNow.pageNo))
                .Page.Repeat(1, intRepeat)

                Dim drInfo() As DataRow = MDL_DL18_001.m_dsSeq.Tables("SeqInfo").Select("SEQSK_CD = '" & CStr(m_drSeqsk("SEQSK_CD")).Replace("'", "''") & "'")
                If drInfo.Length > 0 Then
                    Dim dr As DataRow = drInfo(0)
                    .Cell("**請求先_郵便番号").Value = CStr(dr("SEQSK_POST_NO")).Trim
                    .Cell("**請求先_住所１").Value = CStr(dr("SEQSK_ADR1")).Trim
                    .Cell("**請求先_住所２").Value = CStr(dr("SEQSK_ADR2")).Trim
                    .Cell("**請求先_名称１").Value = CStr(dr("SEQSK_NM1")).Trim
                    .Cell("**請求先_名称２").Value = (CStr(dr("SEQSK_NM2")).Trim & " " & CStr(dr("SEQSK_KEISYO_NM")).Trim).Trim
                    .Cell("**会社_名称").Value = CStr(dr("KAISYA_NM")).Trim
                    .Cell("**会社_住所").Value = (CStr(dr("KAISYA_ADR1")).Trim & " " & CStr(dr("KAISYA_ADR2")).Trim).Trim
                    .Cell("**会社_TEL").Value = CStr(dr("KAISYA_TELNO")).Trim
                    .Cell("**振込先").Value = (CStr(dr("KOZA_NM")).Trim & " " & CStr(dr("KOZA_NO")).Trim).Trim
                End If
                .Cell("**請求先コード").Value = CStr(m_drSeqsk("SEQSK_CD")).Trim
                .Cell("**締切日").Value = Com06.ToYMDFormat(MDL_DL18_Main.m_Joken.SimeYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                If MDL_DL18_Main.m_Joken.injiHakkoYmd Then
                    .Cell("**発行日").Value = Com06.ToYMDFormat(MDL_DL18_Main.m_Joken.HakkoYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If
                .Cell("**ページ番号").Value = "Page. " & m_SeiqNow.pageNo
                .Cell("**前回請求額").Value = Com06.ToCurrency(CStr(m_drSeqsk("ZENZAN")))
                .Cell("**入金額").Value = Com06.ToCurrency(CStr(m_drSeqsk("NYU_KIN")))
                .Cell("**繰越額").Value = Com06.ToCurrency(CStr(m_drSeqsk("KURIKOSI")))
                .Cell("**売上額").Value = Com06.ToCurrency(CStr(CDec(m_drSeqsk("URI_KIN")) - CDec(m_drSeqsk("IKKATUZEI"))))
                .Cell("**消費税額").Value = Com06.ToCurrency(CStr(m_drSeqsk("IKKATUZEI")))
                .Cell("**今回請求額").Value = Com06.ToCurrency(CStr(m_drSeqsk("KONZAN")))
            End With
            m_SeiqNow.cy = 0
            m_SeiqNow.meisaiCnt = 1
            m_SeiqNow.nowDenYmd = ""
            MakeNewPage = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    Private Function Print_MeisaiUriTax(ByRef PI_dr As DataRow) As Integer
        Dim strMsg As String = ""
        Print_MeisaiUriTax = -255
        Try
            With XlsxReport1
                .Cell("**明細_伝区", 0, m_SeiqNow.cy).Value = PI_dr("DENKU_RM").ToString
                .Cell("**明細_品名１", 0, m_SeiqNow.cy).Value = PI_dr("HIN_NM1").ToString
                .Cell("**明細_金額", 0, m_SeiqNow.cy).Value = Com06.ToCurrency(PI_dr("KIN").ToString)
            End With
            Print_MeisaiUriTax = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

End Class
