' Imports a tab-separated Shift_JIS text file of balances keyed by billing-destination code, where
' each line holds the code followed by the values of whichever of four fields (receivable date and
' amount, billing date and amount) are checked on the form. OK validates the path and the field
' selection, then ZanImport builds a column map, reads and unquotes each line, has ErrCheck turn
' it into m_usrOneData, collects the rows in m_updZanList and passes them to FncKousinZan. The
' checkbox array, the column map and m_maxIdx are shared state that ZanImport must fill before any
' ErrCheck call. The file path and the header-skip choice are read from the INI file on load and
' written back on close.
Imports System.IO

Public Class FRM_M63_003
    Private m_ExcelType As Type = Nothing

    ''' <summary>
    ''' Maps each field (0 = code, 1 = receivable date, 2 = receivable amount, 3 = billing date, 4 =
    ''' billing amount) to its column in a line, or -1 when unchecked. With only both amounts
    ''' checked it becomes {0, -1, 1, -1, 2}.
    ''' </summary>
    Private m_impIdx(4) As Integer
    ''' <summary>
    ''' Slots 1 to 4 hold the four field checkboxes, in the same order as m_impIdx. Slot 0 stays
    ''' Nothing because the code column is always imported, so loops over it start at 1.
    ''' </summary>
    Private m_chkArr(4) As CheckBox
    ''' <summary>
    ''' Number of checked fields, which is also the highest column index a line must reach.
    ''' </summary>
    Private m_maxIdx As Integer

    ''' <summary>
    ''' 画面ロード
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_M63_003_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strMsg As String = ""
        Dim strtmp As String = ""

        Try
            SetShortcuts(Me, GcShortcut1, New String() {"txtFilePath"}, True)

            ' A stored path is used only when the INI read returns 0 and the value is non-empty.
            ' Otherwise the box is cleared.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "FilePath", strtmp) = 0 And strtmp <> "" Then
                txtFilePath.Text = strtmp
            Else
                txtFilePath.Text = ""
            End If

            ' Only the stored value "1" turns on skipping the first line. Any other value or a
            ' failed read leaves it off.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "From2", strtmp) = 0 And strtmp = "1" Then
                chkFrom2.Checked = True
            Else
                chkFrom2.Checked = False
            End If

            ' The help text builds its amount limits from the same ±99999999999 literals that
            ' ErrCheck enforces, so changing one means changing the other.
            lblKoumokuSetumei.Text = "【売掛残高日】yyyymmdd形式で指定してください" & vbCrLf
            lblKoumokuSetumei.Text &= "【売掛残高】　" & -99999999999D & "～" & 99999999999D & " の範囲で指定してください" & vbCrLf
            lblKoumokuSetumei.Text &= "【請求残高日】yyyymmdd形式で指定してください" & vbCrLf
            lblKoumokuSetumei.Text &= "【請求残高】　" & -99999999999D & "～" & 99999999999D & " の範囲で指定してください"

            ' These four slots must be filled before OK can be used, because btnOK_Click and
            ' ZanImport index m_chkArr without a Nothing check.
            m_chkArr(1) = chkUrznYmd
            m_chkArr(2) = chkUrznKin
            m_chkArr(3) = chkSeznYmd
            m_chkArr(4) = chkSeznKin

        Catch ex As Exception
            ' Frame 0 is this handler, so the message names this class and method next to the
            ' exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod.Name
        Finally
            ' Shown from Finally so that any message set before an early exit is displayed too.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' 画面クロース時
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_M63_003_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs on every close, including the one after a successful import, so the last path and
        ' header choice are kept for the next session.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "FilePath", txtFilePath.Text)
        If chkFrom2.Checked Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "From2", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "From2", "0")
        End If
    End Sub
    ''' <summary>
    ''' キー押下時
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_M63_003_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Esc and F5 call the button handlers directly with Nothing arguments, which neither
        ' handler uses.
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                btnOK_Click(Nothing, Nothing)
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case "txtFilePath"
                        e.Handled = True
                        ' Enter in an empty path box opens the browse dialog. With a path already
                        ' typed, Enter moves focus on to the header-skip checkbox.
                        If Trim(txtFilePath.Text) = "" Then
                            btnSansyo_Click(Nothing, Nothing)
                        Else
                            Me.ActiveControl = chkFrom2
                        End If
                End Select
            Case Else
        End Select
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 実行
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Dim strMsg As String = ""

        Try
            ' The trimmed path is written back to the box because ZanImport opens the file from
            ' txtFilePath.Text rather than from its parameter.
            txtFilePath.Text = Trim(txtFilePath.Text)

            ' Exit Sub inside Try still runs Finally, which is what shows the message set here.
            If Com05_CheckFileExist(txtFilePath.Text, False) <> 0 Then
                strMsg = "指定されたファイルがありません"
                Me.ActiveControl = txtFilePath
                Exit Sub
            End If

            Dim iwk_ImportKmk As Integer = 0
            ' Counts only slots 1 to 4. An import with just the code column is rejected.
            For idxKmk As Integer = 1 To m_chkArr.Length - 1
                If m_chkArr(idxKmk).Checked Then
                    iwk_ImportKmk += 1
                End If
            Next
            If iwk_ImportKmk = 0 Then
                strMsg = "１つ以上のインポートする項目をチェックONにしてください"
                Me.ActiveControl = m_chkArr(1)
                Exit Sub
            End If

            FK01_WriteOpeLog("インポート", "")

            ' On failure ZanImport has already put the reason in strMsg through its ByRef
            ' parameter, and Finally displays it. The form stays open so the file can be
            ' corrected.
            If ZanImport(txtFilePath.Text, strMsg) < 0 Then
                Exit Sub
            End If

            Me.Close()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' インポートファイルから残高にインポート
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ZanImport(ByVal PI_FilePath As String, ByRef PO_ErrMsg As String) As Integer

        Dim objReader As StreamReader = Nothing
        Dim lngRdCnt As Integer
        Dim strOneLine As String
        Dim strOneData() As String
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Progress form kept in a shared field so that Finally can close it on every exit
            ' path.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"インポート処理中"})
            m_frmSyori.SetBarValue(10000, 0, 0)

            ' Records which of the four fields were chosen, for the later balance update.
            With m_clsToksk.m_zanTrkSiji
                .Initialize()
                .importST_URZN_YMD = chkUrznYmd.Checked
                .importST_URZN_KIN = chkUrznKin.Checked
                .importST_SEZN_YMD = chkSeznYmd.Checked
                .importST_SEZN_KIN = chkSeznKin.Checked
            End With

            ' Checked fields get consecutive column numbers after the code column in slot 0.
            ' Example: with receivable date and billing amount checked, slot 1 maps to column 1,
            ' slot 4 to column 2, and m_maxIdx is 2.
            Dim iwk_ImportKmk As Integer = 0
            m_impIdx(0) = iwk_ImportKmk
            For idxKmk As Integer = 1 To 4
                If m_chkArr(idxKmk).Checked Then
                    iwk_ImportKmk += 1
                    m_impIdx(idxKmk) = iwk_ImportKmk
                Else
                    m_impIdx(idxKmk) = -1
                End If
            Next
            m_maxIdx = iwk_ImportKmk

            objReader = New StreamReader(txtFilePath.Text, System.Text.Encoding.GetEncoding("Shift_JIS"))

            ' The row list is emptied or created here, so it never carries rows over from an
            ' earlier run.
            If m_updZanList IsNot Nothing Then
                m_updZanList.Clear()
            Else
                m_updZanList = New List(Of CLS_M32_Toksk.gtypSeqskZan)
            End If

            lngRdCnt = 0
            Do Until objReader.EndOfStream
                strOneLine = objReader.ReadLine()
                lngRdCnt += 1

                ' The header line is still counted, so the line numbers in error messages stay
                ' equal to the file's physical line numbers.
                If lngRdCnt = 1 And chkFrom2.Checked Then
                    Continue Do
                End If

                ' At most one double quote is stripped from each end of each field. Example: "ABC"
                ' becomes ABC, while quotes inside the value are kept.
                strOneData = Split(strOneLine, vbTab)
                For idx As Integer = 0 To strOneData.Length - 1
                    If strOneData(idx).StartsWith(Chr(34)) Then
                        strOneData(idx) = strOneData(idx).Substring(1)
                    End If
                    If strOneData(idx).EndsWith(Chr(34)) Then
                        strOneData(idx) = strOneData(idx).Substring(0, strOneData(idx).Length - 1)
                    End If
                Next

                ' The first bad line ends the whole import. Nothing is passed to FncKousinZan, and
                ' the result stays -255 with the message prefixed by the line number, such as "3行目
                ' …".
                If ErrCheck(strOneData, PO_ErrMsg) < 0 Then
                    PO_ErrMsg = lngRdCnt & "行目 " & PO_ErrMsg
                    Exit Try
                Else
                    m_updZanList.Add(m_usrOneData)
                End If

            Loop

            ' The reader is closed before the update runs. Setting it to Nothing stops Finally
            ' from closing it a second time.
            objReader.Close()
            objReader = Nothing

            '残高更新
            FncKousinZan(PO_ErrMsg)

            ' The count shown is the number of rows collected, and the text does not depend on
            ' what FncKousinZan reported through PO_ErrMsg.
            MessageBox.Show(m_updZanList.Count & "行　インポートしました", "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Information)

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod.Name
        Finally

            ' The cleanup steps are wrapped separately so a failure while closing the reader
            ' cannot stop the progress form from closing.
            Try
                If objReader IsNot Nothing Then
                    objReader.Close()
                    objReader = Nothing
                End If
            Catch ex As Exception
            End Try

            Try
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' １行分のエラーチェック
    ''' </summary>
    ''' <param name="PI_OneLine"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0=OK, else=エラー</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck(ByRef PI_OneLine() As String, ByRef PO_ErrMsg As String) As Integer

        Dim lstZan As New List(Of CLS_M32_Toksk.gtypSeqskZan)
        Dim iwk_RtnSts As Integer
        Dim iwk_AddValue As String
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The line must reach column m_maxIdx, so extra trailing columns are allowed but
            ' ignored. Example: with two fields checked, a line split into only 2 parts fails
            ' here.
            If PI_OneLine.Length - 1 < m_maxIdx Then
                PO_ErrMsg = "項目数が足りません" & vbCrLf & "請求先コードとチェックONにした項目の値をタブ区切りで指定してください"
                Exit Try
            End If

            ' Reset for every line so no value from the previous row leaks into an unchecked
            ' field.
            m_usrOneData.Initialize()

            ' Slot 0 is always 0, so the code is checked first and an unknown code stops the line
            ' before its values are read.
            For idx As Integer = 0 To m_impIdx.Length - 1

                If m_impIdx(idx) = -1 Then
                    Continue For
                End If

                iwk_AddValue = Trim(PI_OneLine(m_impIdx(idx)))

                Select Case idx
                    Case 0  '請求先コード
                        ' The code is passed as both the start and the end of the range, so
                        ' exactly one billing destination is looked up. A status of 15 produces
                        ' the not-registered message.
                        iwk_RtnSts = m_clsToksk.GetSeqskZan(iwk_AddValue.Trim(), iwk_AddValue.Trim(), CLS_M32_Toksk.enmTokskType.All, PO_ErrMsg)
                        If iwk_RtnSts < 0 Then
                            Exit Try
                        ElseIf iwk_RtnSts = 15 Then
                            PO_ErrMsg = "請求先コード[" & iwk_AddValue.Trim() & "]が未登録です"
                            Exit Try
                        Else
                            '   １レコード取得
                            m_usrOneData.CD = iwk_AddValue.Trim()
                        End If

                    Case 1, 3   '売掛残高日・請求残高日
                        ' An empty date passes validation and is still converted and stored. A
                        ' non-empty value must form a valid date after Com06_DayFmt.
                        If iwk_AddValue <> "" Then
                            If IsDate(Com06_DayFmt(iwk_AddValue)) = False Then
                                Select Case idx
                                    Case 1
                                        PO_ErrMsg = "売掛残高日が日付として正しくありません[" & iwk_AddValue & "]"
                                    Case 3
                                        PO_ErrMsg = "請求残高日が日付として正しくありません[" & iwk_AddValue & "]"
                                End Select
                                Exit Try
                            End If
                        End If

                        Select Case idx
                            Case 1
                                m_usrOneData.ST_URZN_YMD = Com06_DDto99(iwk_AddValue.Trim())
                            Case 3
                                m_usrOneData.ST_SEZN_YMD = Com06_DDto99(iwk_AddValue.Trim())
                        End Select

                    Case 2, 4   '売掛残高・請求残高
                        ' A blank amount is stored as 0 instead of being rejected.
                        If iwk_AddValue.Trim() = "" Then
                            iwk_AddValue = "0"
                        End If
                        If IsNumeric(iwk_AddValue) = False Then
                            Select Case idx
                                Case 2
                                    PO_ErrMsg = "売掛残高が数値ではありません"
                                Case 4
                                    PO_ErrMsg = "請求残高が数値ではありません"
                            End Select
                            Exit Try
                        End If
                        ' The limits are inclusive. For example, 99999999999 is accepted, while
                        ' 100000000000 is rejected with the range shown in comma-grouped form.
                        If CDec(iwk_AddValue) > 99999999999D OrElse CDec(iwk_AddValue) < -99999999999D Then
                            Select Case idx
                                Case 2
                                    PO_ErrMsg = "売掛残高が " & (-99999999999D).ToString("#,##0") & "～ " & (99999999999D).ToString("#,##0") & " の範囲外です"
                                Case 4
                                    PO_ErrMsg = "請求残高が " & (-99999999999D).ToString("#,##0") & "～ " & (99999999999D).ToString("#,##0") & " の範囲外です"
                            End Select
                            Exit Try
                        End If
                        Select Case idx
                            Case 2
                                m_usrOneData.ST_URZN_KIN = CDec(iwk_AddValue.Trim())
                            Case 4
                                m_usrOneData.ST_SEZN_KIN = CDec(iwk_AddValue.Trim())
                        End Select

                End Select

            Next

            ' Zero is reached only when every mapped field passed. Every failure path leaves -255.
            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod.Name
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 参照ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSansyo_Click(sender As Object, e As EventArgs) Handles btnSansyo.Click

        Dim strDir As String = ""
        Dim strFileNm As String = ""

        ' Splits the current path so the dialog opens on the previous folder and file. With no
        ' folder it falls back to gstrMyTmpDirNm.
        Com05_PathSeparate(Trim(txtFilePath.Text), strDir, strFileNm)

        ofd.FileName = strFileNm
        If strDir <> "" Then
            ofd.InitialDirectory = strDir
        Else
            ofd.InitialDirectory = gstrMyTmpDirNm
        End If

        ofd.Filter = "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
        ofd.FilterIndex = 1
        ofd.Title = "インポートファイルを選択してください"
        ' Restores the process's current directory after the dialog closes.
        ofd.RestoreDirectory = True

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtFilePath.Text = ofd.FileName
        End If

    End Sub

    ''' <summary>
    ''' 売掛残高のみONボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnUrikake_Click(sender As Object, e As EventArgs) Handles btnUrikake.Click

        ' Preset that selects only the two receivable-balance fields.
        chkUrznYmd.Checked = True
        chkUrznKin.Checked = True
        chkSeznYmd.Checked = False
        chkSeznKin.Checked = False

    End Sub

    ''' <summary>
    ''' 請求残高のみONボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSeiq_Click(sender As Object, e As EventArgs) Handles btnSeiq.Click

        ' Preset that selects only the two billing-balance fields.
        chkUrznYmd.Checked = False
        chkUrznKin.Checked = False
        chkSeznYmd.Checked = True
        chkSeznKin.Checked = True

    End Sub

End Class
