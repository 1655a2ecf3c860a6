Imports System.IO


Module MDL_F34_001

    Private Const MC_SYORI_TITLE As String = "出荷検品"

    ''' <summary>
    ''' pログ出力
    ''' </summary>
    ''' <param name="PI_Message"></param>
    ''' <remarks></remarks>
    Public Sub WriteErrorLog(ByVal PI_Message As String)

        ' Receives the log path built by Com05_PathBuild; the write steps run only when that call
        ' returns zero.
        Dim strPath As String = ""
        Dim wSw As StreamWriter = Nothing
        ' Exceptions from path building, opening or writing are swallowed here, so a logging
        ' failure never reaches the caller.
        Try
            '空ならリターン
            If PI_Message.Trim = "" Then
                ' A Nothing message throws on Trim, and the catch silently ignores it.
                Exit Sub
            End If

            '出力先パスチェック
            If Com05_PathBuild(FK01.gstrMyLogDirNm, "HandyRenkei_ErrLog_" & Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".log", strPath) <> 0 Then
                ' A nonzero result from the path builder ends the sub before any file is opened.
                ' The yyyyMM part of the name gives one error log file per month.
                Exit Sub
            End If

            'ファイルオープン
            wSw = New StreamWriter(strPath, True)

            ' 該当データをログに書き込み
            wSw.WriteLine(vbCrLf & "<" & Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "> " & vbCrLf & PI_Message)

            'ファイルクローズ
            wSw.Close()
            wSw.Dispose()
            ' Clearing the reference stops Finally from closing the writer a second time.
            wSw = Nothing

        Catch ex As Exception
        Finally
            '閉じれてなかったら閉じます。
            If Not wSw Is Nothing Then
                ' Reached only when an exception was thrown after the writer was opened.
                wSw.Close()
                wSw.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' pログ出力
    ''' </summary>
    ''' <param name="PI_dt"></param>
    ''' <param name="PI_Message"></param>
    ''' <remarks></remarks>
    Public Sub WriteJikkoLog(ByRef PI_dt As DataTable, ByVal PI_Message As String)

        Dim strPath As String = ""
        Dim wSw As StreamWriter = Nothing
        Dim strColstring As String
        Try
            '存在しない、空ならリターン
            If PI_dt Is Nothing AndAlso PI_Message.Trim = "" Then
                Exit Sub
            End If

            '出力先パスチェック
            If Com05_PathBuild(FK01.gstrMyLogDirNm, "HandyRenkei_JikkoLog_" & Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".log", strPath) <> 0 Then
                Exit Sub
            End If

            'ファイルオープン
            wSw = New StreamWriter(strPath, True)

            ' データがある場合書き込み
            If Not PI_dt Is Nothing Then
                ' An empty table writes nothing, not even its timestamp line.
                If PI_dt.Rows.Count > 0 Then
                    wSw.WriteLine(vbCrLf & "<" & Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "> ")
                    ' カラムをログに書き込み
                    strColstring = ""
                    For Each dc As DataColumn In PI_dt.Columns
                        ' With columns A and B, the header line is "A / B / ", including the
                        ' trailing separator.
                        strColstring = strColstring & dc.ColumnName & " / "
                    Next
                    wSw.WriteLine(strColstring)
                    ' 該当データをログに書き込み
                    For Each dr As DataRow In PI_dt.Rows
                        strColstring = ""
                        For Each dc As DataColumn In PI_dt.Columns
                            ' A DBNull cell is written as an empty string.
                            strColstring = strColstring & CStr(If(IsDBNull(dr(dc)), "", dr(dc))).Trim & " / "
                        Next
                        ' Each row becomes one line, with its trimmed values in the same column
                        ' order as the header.
                        wSw.WriteLine(strColstring)
                    Next
                End If
            End If

            ' メッセージがある場合書き込み
            If PI_Message <> "" Then
                ' The message gets its own timestamp, separate from the one written before the
                ' table.
                wSw.WriteLine(vbCrLf & "<" & Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "> " & vbCrLf & PI_Message)
            End If


            'ファイルクローズ
            wSw.Close()
            wSw.Dispose()
            wSw = Nothing

        Catch ex As Exception
        Finally
            '閉じれてなかったら閉じます。
            If Not wSw Is Nothing Then
                ' Closes the writer here if an exception occurred between opening the file and the
                ' normal close.
                wSw.Close()
                wSw.Dispose()
            End If
        End Try

    End Sub

End Module
