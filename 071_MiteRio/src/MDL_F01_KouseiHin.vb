''' <summary>
''' Imports a set-product composition file, where each line pairs a set code with one component code
''' and a quantity, into the composition master inside a single database transaction.
''' Import_KouseiHin reads the file, groups consecutive lines that share a set code and sends each
''' group through CheckDataLine_Hd (set code), CheckDataLine_Bd (component and quantity) and then
''' Kousin (insert or update). GetMasterList_NeedAlways must run first because it creates
''' m_clsKousei and fills m_lstHin, which the checks rely on. CheckDataLine_Hd sets m_existMyRec for
''' the current group and Kousin reads it, so a group is written before the next group's header
''' check. Any failure rolls the whole import back.
''' </summary>
Module MDL_F01_KouseiHin
    ''' <summary>
    ''' Created by GetMasterList_NeedAlways on the shared connection; the header check uses it for
    ''' the lock and read, the body check for the component read, and Kousin for the insert and
    ''' update.
    ''' </summary>
    Private m_clsKousei As CLS_M59_KouseiHin
    Private m_clsHin As CLS_M52_Hin

    ''' <summary>
    ''' Product list loaded once per import by GetHin. Both set codes and component codes must match
    ''' a trimmed CD in it.
    ''' </summary>
    Private m_lstHin As New List(Of CLS_M52_Hin.gtypHin)

    ''' <summary>
    ''' True when the lock in CheckDataLine_Hd succeeded for the current set code. Kousin reads it
    ''' to choose between update and insert, so it must describe the same group that is being
    ''' written.
    ''' </summary>
    Private m_existMyRec As Boolean

    ''' <summary>
    ''' Values compared with CInt(m_arrID(k)), so the ID line uses 0 for set code, 1 for component
    ''' code and 2 for quantity. ListEnd matches no Case and is rejected as an unknown ID.
    ''' </summary>
    Private Enum ColumnId
        KANSEIHIN_CD
        ProductCode
        KOUSEI_SUR
        ListEnd
    End Enum

    ''' <summary>
    ''' Returns 0 when every group is written and committed, otherwise -255 with PO_ErrMsg set,
    ''' prefixed with the 1-based file line number where one is known. Lines before index
    ''' PI_IdLineNo of the file are not processed.
    ''' </summary>
    Public Function Import_KouseiHin(ByVal PI_FilePath As String,
                                ByVal PI_IdLineNo As Integer,
                                ByRef PO_ErrMsg As String) As Integer

        Dim strLine As String

        Dim usrKousei As CLS_M59_KouseiHin.gtypKouseiHin
        Dim lstCdList As New List(Of String)
        Dim bTrn As Boolean

        Dim strCdKouseiHin As String

        Dim arrLine() As String

        Dim i As Integer
        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' These counters are incremented by Kousin once per written set, so they hold the
            ' totals for this run only.
            m_insCnt = 0
            m_updCnt = 0

            If Not PI_FilePath = "" Then

            Else
                'ファイルパス が 指定されていない
                PO_ErrMsg = "構成品マスタインポートのファイルパスが指定されていません"
                GoTo PROC_EXIT
            End If

            m_frmSyori.SetBarValue(1, 0, 0)   'データ読み込み１行

            ' m_txtCharactorCode 0 reads the file with code page 932; any other value reads it
            ' with 65001.
            If m_txtCharactorCode = 0 Then
                arrLine = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
            Else
                arrLine = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))
            End If


            m_frmSyori.CountUp(0)
            ' Lets the progress form handle a Cancel click before CancelClicked is checked. The
            ' same pattern follows each CountUp.
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                'キャンセル指示あり
                PO_ErrMsg = "処理を中止しました。"
                GoTo PROC_EXIT
            End If

            ' Must run before the loop: it creates m_clsKousei and fills m_lstHin, which both line
            ' checks use.
            If Not GetMasterList_NeedAlways(PO_ErrMsg) = 0 Then
                GoTo PROC_EXIT
            End If

            '■■カウンターセット
            m_frmSyori.SetBarValue(arrLine.Length, 0, 0)

            'トランザクション開始
            If Not FK01.gcnnMain.BeginTrans = 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo PROC_EXIT
            End If

            ' Marks an open transaction so that the Finally block rolls it back whenever rtn has
            ' not reached 0.
            bTrn = True

            ' Example with set codes A, A, B on three data lines: A is started on the first, its
            ' second component is added on the second, A is written when the B line is read, and B
            ' is written after the loop.
            For i = PI_IdLineNo To arrLine.Length - 1

                ' An empty lstCdList marks the first data line. That line both starts the first
                ' set and supplies its first component.
                If lstCdList.Count = 0 Then                         '１行目は構成品コードチェックのため無条件に実施

                    usrKousei = New CLS_M59_KouseiHin.gtypKouseiHin
                    usrKousei.Initialize()

                    '■■■ヘッダー部分の項目チェック■■■
                    If Not CheckDataLine_Hd(arrLine(i), usrKousei, PO_ErrMsg) = 0 Then
                        PO_ErrMsg = CStr(i + 1) & "行目" & vbNewLine & PO_ErrMsg
                        GoTo PROC_EXIT
                    End If

                    If Not CheckDataLine_Bd(arrLine(i), usrKousei, PO_ErrMsg) = 0 Then
                        PO_ErrMsg = CStr(i + 1) & "行目" & vbNewLine & PO_ErrMsg
                        GoTo PROC_EXIT
                    End If

                    ' Only the last entry is ever compared, so this list records the order in
                    ' which groups started, not a lookup of every code seen.
                    lstCdList.Add(usrKousei.KANSEIHIN_CD)

                Else

                    '２行目以降まずは構成品ヘッダーが変わったか判定

                    strLine = arrLine(i)

                    If m_txtSeparator = 0 Then
                        ' The set code is taken from the column given by the ID line, with the
                        ' same quote removal as the header check. Only consecutive lines with the
                        ' same code form one set.
                        strCdKouseiHin = GetKanseiHinCd(strLine.Split(Chr(9)))
                    Else        '1 は ,
                        strCdKouseiHin = GetKanseiHinCd(strLine.Split(","c))
                    End If

                    ' On a change of code, the finished group is written first, while m_existMyRec
                    ' still describes it. Only then does CheckDataLine_Hd overwrite m_existMyRec
                    ' for the new code.
                    If Not lstCdList(lstCdList.Count - 1).Trim = strCdKouseiHin.Trim Then
                        '現在集計している構成品コードと同じである場合は更新処理は行わず。

                        If Not Kousin(usrKousei, PO_ErrMsg) = 0 Then
                            PO_ErrMsg = CStr(i + 1) & "行目" & vbNewLine & PO_ErrMsg
                            GoTo PROC_EXIT
                        End If

                        '新しく集計を開始
                        usrKousei = New CLS_M59_KouseiHin.gtypKouseiHin
                        usrKousei.Initialize()


                        '■■■ヘッダー部分の項目チェック■■■
                        If Not CheckDataLine_Hd(arrLine(i), usrKousei, PO_ErrMsg) = 0 Then
                            PO_ErrMsg = CStr(i + 1) & "行目" & vbNewLine & PO_ErrMsg
                            GoTo PROC_EXIT
                        End If

                        lstCdList.Add(usrKousei.KANSEIHIN_CD)

                    End If

                    ' Runs on every line, whether it started a new group or continued the current
                    ' one, so each line adds exactly one component row.
                    If Not CheckDataLine_Bd(arrLine(i), usrKousei, PO_ErrMsg) = 0 Then
                        PO_ErrMsg = CStr(i + 1) & "行目" & vbNewLine & PO_ErrMsg
                        GoTo PROC_EXIT
                    End If

                End If

                m_frmSyori.CountUp(3)
                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori.CancelClicked = True Then
                    'キャンセル指示あり
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If

            Next

            ' Writes the last group, which the loop never flushes. If no data lines were
            ' processed, lstCdList is empty, nothing is written and the empty import still commits
            ' with 0.
            If lstCdList.Count > 0 AndAlso Not Kousin(usrKousei, PO_ErrMsg) = 0 Then
                PO_ErrMsg = CStr(arrLine.Length - 1 + 1) & "行目" & vbNewLine & PO_ErrMsg
                GoTo PROC_EXIT
            End If

            m_frmSyori.CountUp(3)
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                'キャンセル指示あり
                PO_ErrMsg = "処理を中止しました。"
                GoTo PROC_EXIT
            End If

            ' Reached only when no GoTo skipped ahead, so the commit covers every set written in
            ' this run together.
            FK01.gcnnMain.Commit()

            bTrn = False
            rtn = 0

PROC_EXIT:
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is the current method, so the message carries the
            ' exception text, the declaring type and the method name.
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod().ReflectedType.ToString + vbNewLine + sf.GetMethod.Name

        Finally

            ' Covers both GoTo exits and exceptions. A failure after BeginTrans undoes every set
            ' already written by Kousin.
            If (Not rtn = 0) And bTrn Then 'ロールバック
                FK01.gcnnMain.RollBack()
                bTrn = False
            End If

        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Returns the set code field of one split line, trimmed and without enclosing quotes.
    ''' </summary>
    Private Function GetKanseiHinCd(ByVal PI_Items() As String) As String
        Dim strItem As String = ""
        ' Scans only positions present in both m_arrID and the line. If several columns carry the
        ' set-code ID, the last wins. If none is in range, "" is returned. Example: m_arrID 0,1,2
        ' and the line "A01",B02,3 return A01.
        For k As Integer = 0 To Math.Min(m_arrID.Count, PI_Items.Length) - 1
            If CInt(m_arrID(k)) = ColumnId.KANSEIHIN_CD Then
                strItem = PI_Items(k).Trim
                If strItem.StartsWith("""") Then strItem = strItem.Substring(1)
                If strItem.EndsWith("""") Then strItem = strItem.Substring(0, strItem.Length - 1)
            End If
        Next
        Return strItem
    End Function

    ''' <summary>
    ''' Returns 0 after both objects are ready, or -255 on a cancel or a load failure. The progress
    ''' bar is given 4 steps, of which this method counts two.
    ''' </summary>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""
            m_frmSyori.SetBarValue(4, 0, 0)

            m_clsKousei = New CLS_M59_KouseiHin(FK01.gcnnMain)
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                'キャンセル指示あり
                PO_ErrMsg = "処理を中止しました。"
                GoTo PROC_EXIT
            End If

            m_clsHin = New CLS_M52_Hin(FK01.gcnnMain)
            ' A negative result is a load failure, and PO_ErrMsg comes from GetHin.
            If m_clsHin.GetHin(m_lstHin, PO_ErrMsg) < 0 Then
                'データ取得　エラー
                GoTo PROC_EXIT
            End If

            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                'キャンセル指示あり
                PO_ErrMsg = "処理を中止しました。"
                GoTo PROC_EXIT
            End If

            'すべてのデータを取得
            rtn = 0

PROC_EXIT:
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod().ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Validates the set code of a group's first line and prepares PO_Struct for writing. It checks
    ''' the master list, locks the existing record, refuses codes already used as components
    ''' elsewhere and refuses stock-managed or expense products. Returns 0 or -255 with PO_ErrMsg
    ''' set.
    ''' </summary>
    Private Function CheckDataLine_Hd(ByVal PI_Line As String,
                                      ByRef PO_Struct As CLS_M59_KouseiHin.gtypKouseiHin,
                                      ByRef PO_ErrMsg As String) As Integer

        Dim sjis As System.Text.Encoding
        sjis = System.Text.Encoding.GetEncoding("Shift_JIS")

        Dim arrLine() As String

        Dim i As Integer
        Dim strCheckItem As String
        Dim strAns As String
        Dim bFound As Boolean
        Dim rtn As Integer
        Dim strKouseiHinCd As String

        Dim myId As Integer

        CheckDataLine_Hd = -255

        Try

            PO_ErrMsg = ""

            ' Clears the structure so that nothing from a previous group carries into this one
            ' before the existing record is read.
            PO_Struct.Initialize()

            arrLine = Nothing

            If m_txtSeparator = 0 Then
                arrLine = PI_Line.Split(Chr(9))
            Else        '1 は ,
                arrLine = PI_Line.Split(","c)
            End If

            ' Extra columns beyond m_arrID.Count are ignored; fewer columns would make arrLine(i)
            ' below go out of range.
            If arrLine.Length < m_arrID.Count Then
                'ファイルの項目数が足りません
                PO_ErrMsg = "項目ID行で指定している項目数よりデータ行の項目数が少ないです"
                GoTo PROC_EXIT
            End If

            For i = 0 To m_arrID.Count - 1
                '前後のスペースを除去
                arrLine(i) = arrLine(i).Trim

                strCheckItem = arrLine(i).Trim

                ' Strips one quote at each end. Example: "X1" becomes X1, and a lone " becomes "",
                ' which the <> "" guard keeps from reaching Substring.
                If Not strCheckItem = "" Then

                    '先頭にテキスト囲み文字（"）がある場合、取り除く
                    If strCheckItem.Substring(0, 1) = Chr(34) Then
                        strCheckItem = strCheckItem.Substring(1)
                    End If

                    '後尾テキスト囲み文字（"）がある場合、取り除く
                    If strCheckItem <> "" AndAlso strCheckItem.Substring(strCheckItem.Length - 1, 1) = Chr(34) Then
                        strCheckItem = strCheckItem.Substring(0, strCheckItem.Length - 1)
                    End If
                End If

                myId = CInt(m_arrID(i))
                Select Case myId

                    ' Component columns are read by CheckDataLine_Bd on the same line, so they are
                    ' skipped here.
                    Case ColumnId.ProductCode

                    Case ColumnId.KOUSEI_SUR

                    Case ColumnId.KANSEIHIN_CD

                        strAns = "完成品コード " & " (" & CStr(i + 1) & "列目)  "

                        If strCheckItem = "" Then
                            PO_ErrMsg = strAns & "が指定されていません"
                            GoTo PROC_EXIT
                        End If

                        '■■存在チェック
                        bFound = False

                        If m_lstHin.Count > 0 Then
                            For j As Integer = 0 To m_lstHin.Count - 1
                                ' Master codes are trimmed, but the comparison is exact and
                                ' case-sensitive.
                                If m_lstHin(j).CD.Trim = strCheckItem Then
                                    bFound = True
                                    Exit For
                                End If
                            Next j
                        End If

                        If Not bFound Then
                            PO_ErrMsg = strAns & "に未登録のコードが指定されています     値 = " & strCheckItem
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.KANSEIHIN_CD = strCheckItem
                        PO_Struct.KOUSEIHIN_FL = FKDef.genmKouseiHinFl.SetHin

                        ' Reset before the lock so that a failed lock never leaves the previous
                        ' group's value in place.
                        m_existMyRec = False

                        ' Success means the record exists and is locked within the open
                        ' transaction; its current data is then read into PO_Struct.
                        rtn = m_clsKousei.FncLockMyRec(PO_Struct.KANSEIHIN_CD, PO_ErrMsg, -1)

                        If rtn = 0 Then
                            m_existMyRec = True
                            rtn = m_clsKousei.GetOneKouseiHin(PO_Struct.KANSEIHIN_CD, PO_Struct, PO_ErrMsg)
                            If Not rtn >= 0 Then
                                GoTo PROC_EXIT
                            End If

                        ElseIf rtn = -150 Then
                            ' This return is treated as "no record yet", so Kousin will insert.
                            ' Any other non-zero result aborts.
                            m_existMyRec = False

                        Else
                            GoTo PROC_EXIT
                        End If

                    ' Any ID other than the three column IDs, including ListEnd, stops the import.
                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません ID=" & CStr(m_arrID(i))
                        GoTo PROC_EXIT
                End Select
            Next i

            strKouseiHinCd = ""
            ' 0 means the code already appears as a component of another set, which is refused. 15
            ' means it does not, and negative means the query failed.
            rtn = KouseiHinChk(PO_Struct.KANSEIHIN_CD.Trim, strKouseiHinCd, PO_ErrMsg)
            If rtn < 0 Then
                PO_ErrMsg = "商品コード [ " & PO_Struct.KANSEIHIN_CD.Trim & " ] のチェックに失敗しました。　" & PO_ErrMsg
                GoTo PROC_EXIT
            ElseIf rtn = 0 Then
                PO_ErrMsg = "商品コード [ " & PO_Struct.KANSEIHIN_CD.Trim & " ] は別のセット品 [" & strKouseiHinCd.Trim & "] の構成商品として使用されているためセット品に指定できません"
                GoTo PROC_EXIT
            End If

            ' The stock-management and expense checks run only when this search returns 0. Any
            ' other result lets the code pass unchecked.
            rtn = FK02.FK02_Search_Hin(PO_Struct.KANSEIHIN_CD.Trim, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            If rtn = 0 Then
                If FK02.gusrFK02_Hin.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                    PO_ErrMsg = "商品コード [ " & PO_Struct.KANSEIHIN_CD.Trim & " ] は在庫管理「必要」のためセット品に指定できません"
                    GoTo PROC_EXIT
                ElseIf FK02.gusrFK02_Hin.SYOKEIHI_FL = 1 Then
                    PO_ErrMsg = "商品コード [ " & PO_Struct.KANSEIHIN_CD.Trim & " ] は諸経費の商品のためセット品に指定できません"
                    GoTo PROC_EXIT
                End If
            End If

            ' An update sets only MNT_YMD; a new set also gets TRK_YMD. Each GetSvrTime
            ' call is separate, so the two times can differ slightly.
            If m_existMyRec Then
                '更新時
                PO_Struct.MNT_YMD = FK01.gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = FK01.gstrInpMan
            Else
                '新規時
                PO_Struct.MNT_YMD = FK01.gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = FK01.gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = FK01.gstrInpMan
            End If


            ' Reached only after every column passed and the timestamps and input user are set.
            CheckDataLine_Hd = 0

PROC_EXIT:
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod().ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Validates one component line and appends it to PO_Struct.bd. Returns 0, or -255 with
    ''' PO_ErrMsg set.
    ''' </summary>
    Private Function CheckDataLine_Bd(ByVal PI_Line As String,
                                      ByRef PO_Struct As CLS_M59_KouseiHin.gtypKouseiHin,
                                      ByRef PO_ErrMsg As String) As Integer

        Dim sjis As System.Text.Encoding
        sjis = System.Text.Encoding.GetEncoding("Shift_JIS")

        Dim arrLine() As String

        Dim i As Integer
        Dim strCheckItem As String
        Dim strAns As String
        Dim bFound As Boolean
        Dim rtn As Integer

        Dim usrKouseiBd As CLS_M59_KouseiHin.gtypKouseiHinBd

        Dim myId As Integer

        Dim usrCalKousei As CLS_M59_KouseiHin.gtypKouseiHin

        Dim j As Integer

        CheckDataLine_Bd = -255

        Try

            PO_ErrMsg = ""

            ' A fresh component row per line. It is added to PO_Struct.bd only after every check
            ' passes.
            usrKouseiBd = New CLS_M59_KouseiHin.gtypKouseiHinBd
            usrKouseiBd.Initialize()

            arrLine = Nothing

            If m_txtSeparator = 0 Then
                arrLine = PI_Line.Split(Chr(9))
            Else        '1 は ,
                arrLine = PI_Line.Split(","c)
            End If

            ' Same column-count rule as the header check, since both split the same line.
            If arrLine.Length < m_arrID.Count Then
                'ファイルの項目数が足りません
                PO_ErrMsg = "ファイルの項目数が足りません"
                GoTo PROC_EXIT
            End If

            For i = 0 To m_arrID.Count - 1
                '前後のスペースを除去
                arrLine(i) = arrLine(i).Trim

                strCheckItem = arrLine(i).Trim

                If Not strCheckItem = "" Then

                    '先頭にテキスト囲み文字（"）がある場合、取り除く
                    If strCheckItem.Substring(0, 1) = Chr(34) Then
                        strCheckItem = strCheckItem.Substring(1)
                    End If

                    '後尾テキスト囲み文字（"）がある場合、取り除く
                    If strCheckItem <> "" AndAlso strCheckItem.Substring(strCheckItem.Length - 1, 1) = Chr(34) Then
                        strCheckItem = strCheckItem.Substring(0, strCheckItem.Length - 1)
                    End If
                End If

                myId = CInt(m_arrID(i))
                Select Case myId

                    ' The set code was handled by CheckDataLine_Hd when this group started, so it
                    ' is skipped here.
                    Case ColumnId.KANSEIHIN_CD

                    Case ColumnId.ProductCode
                        strAns = "部品コード " & " (" & CStr(i + 1) & "列目)  "

                        If strCheckItem = "" Then
                            PO_ErrMsg = strAns & "が指定されていません"
                            GoTo PROC_EXIT
                        End If

                        '■■存在チェック
                        bFound = False
                        If m_lstHin.Count > 0 Then
                            For j = 0 To m_lstHin.Count - 1
                                If m_lstHin(j).CD.Trim = strCheckItem Then
                                    bFound = True
                                    Exit For
                                End If
                            Next j
                        End If

                        If Not bFound Then
                            PO_ErrMsg = strAns & "に未登録のコードが指定されています     値 = " & strCheckItem
                            GoTo PROC_EXIT
                        End If

                        usrKouseiBd.HIN_CD = strCheckItem

                    Case ColumnId.KOUSEI_SUR
                        strAns = "構成数量 (" & CStr(i + 1) & "列目) "

                        ' Checks IsNumeric before CDec so that text gives a message rather than a
                        ' conversion exception.
                        If IsNumeric(strCheckItem) = False Then
                            PO_ErrMsg = strAns & "が数値ではありません     値 = " & strCheckItem
                            GoTo PROC_EXIT
                        End If

                        ' Inclusive range 0 to 9999999. For example, 0 and 12.5 pass, while -1 and
                        ' 10000000 fail.
                        If CDec(strCheckItem) < 0 Or CDec(strCheckItem) > CDec(9999999) Then
                            PO_ErrMsg = strAns & "が範囲外です(指定可能範囲　0～" & CDec(9999999) & ")     値 = " & strCheckItem
                            GoTo PROC_EXIT
                        End If

                        usrKouseiBd.KOUSEI_SUR = CDec(strCheckItem)

                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません ID=" & CStr(m_arrID(i))
                        GoTo PROC_EXIT
                End Select
            Next i

            ' Self-reference check. For example, set A01 listing A01 as its own component is
            ' refused.
            If usrKouseiBd.HIN_CD.Trim = PO_Struct.KANSEIHIN_CD.Trim Then
                PO_ErrMsg = "セット品と同じ商品を構成商品に指定できません"
                GoTo PROC_EXIT
            End If

            usrCalKousei = New CLS_M59_KouseiHin.gtypKouseiHin
            ' Reads the component as a possible set. A result of 15 is treated as not found, so
            ' the flag test runs only when the read found something.
            rtn = m_clsKousei.GetOneKouseiHin(usrKouseiBd.HIN_CD, usrCalKousei, PO_ErrMsg)

            If rtn < 0 Then
                PO_ErrMsg = "構成商品のチェックに失敗しました"
                GoTo PROC_EXIT
            End If

            If Not rtn = 15 Then
                If usrCalKousei.KOUSEIHIN_FL = FKDef.genmKouseiHinFl.SetHin Then
                    PO_ErrMsg = "既にセット品として登録しているため構成商品に指定できません。" & "商品コード [ " & usrKouseiBd.HIN_CD & " ] "
                    GoTo PROC_EXIT
                End If
            End If

            ' Compares against components already gathered for this group, so the same component
            ' on two lines of one set is refused.
            For j = 0 To PO_Struct.bd.Count - 1
                If usrKouseiBd.HIN_CD.Trim = PO_Struct.bd(j).HIN_CD.Trim Then
                    PO_ErrMsg = "構成商品が重複しています。" & "商品コード [ " & usrKouseiBd.HIN_CD & " ] "
                    GoTo PROC_EXIT
                End If
            Next

            usrKouseiBd.KANSEIHIN_CD = PO_Struct.KANSEIHIN_CD
            ' Numbering follows file order within the group: the first accepted component gets 1,
            ' the next 2.
            usrKouseiBd.LINE_NO = PO_Struct.bd.Count + 1
            usrKouseiBd.KOUSEIHIN_FL = PO_Struct.KOUSEIHIN_FL

            PO_Struct.bd.Add(usrKouseiBd)

            CheckDataLine_Bd = 0

PROC_EXIT:
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod().ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Returns 0 with PO_KaseiHinCd set when PI_HinCd is a component of some set for the current
    ''' KAISYA_CD, 15 when it is not, and -255 with PO_ErrMsg on failure.
    ''' </summary>
    Private Function KouseiHinChk(ByVal PI_HinCd As String,
                                  ByRef PO_KaseiHinCd As String,
                                  ByRef PO_ErrMsg As String
                                  ) As Integer

        Dim ds As DataSet = Nothing
        Dim strSql As String
        Dim rtn As Com01Def.Com01Err

        KouseiHinChk = -255

        Try

            PO_ErrMsg = ""
            PO_KaseiHinCd = ""

            strSql = ""

            strSql = "SELECT "
            strSql &= " B.KANSEIHIN_CD  "
            strSql &= "FROM "
            strSql &= " M60_KOUSEI_HIN_B AS B "
            strSql &= "WHERE "
            ' Single quotes are doubled so that a code containing ' stays inside the SQL string
            ' literal.
            strSql &= " B.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            strSql &= " B.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ' With several sets using the code, the ordering makes the reported set the lowest
            ' code.
            strSql &= "ORDER BY B.KANSEIHIN_CD ASC "

            ds = New DataSet
            rtn = FK01.gcnnMain.ExecuteAdapter(strSql, ds, "")

            If rtn < 0 Then
                'データの取得に失敗しました。　
                PO_ErrMsg = "セット品マスタの読み込みに失敗しました。"
                GoTo PROC_EXIT
            End If

            ' No rows is reported as 15, which callers treat as "not used as a component".
            If rtn = Com01Def.Com01Err.Inv Then
                '対象データなし
                KouseiHinChk = 15

                ds.Dispose()
                ds = Nothing
                GoTo PROC_EXIT
            End If

            ' Only the first row is read, so one set code appears in the message even if several
            ' match.
            PO_KaseiHinCd = ds.Tables(0).Rows(0)("KANSEIHIN_CD").ToString

            ds.Dispose()
            ds = Nothing

            KouseiHinChk = 0

PROC_EXIT:

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod().ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        Finally
            Try
                ' ds is set to Nothing after each normal Dispose, so this only disposes it when an
                ' exception left it assigned.
                If Not ds Is Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Writes one finished group through m_clsKousei and counts it as an insert or an update.
    ''' Returns 0, or -255 with PO_ErrMsg from the failed call.
    ''' </summary>
    Private Function Kousin(ByRef PI_Struct As CLS_M59_KouseiHin.gtypKouseiHin,
                            ByRef PO_ErrMsg As String) As Integer

        Kousin = -255

        Try

            PO_ErrMsg = ""

            ' m_existMyRec was set by CheckDataLine_Hd for this same group, so the call order in
            ' Import_KouseiHin decides which branch runs.
            If Not m_existMyRec Then
                'Insert
                If Not m_clsKousei.FncInsert(PI_Struct, False, PO_ErrMsg) >= 0 Then
                    GoTo PROC_EXIT
                Else
                    m_insCnt += 1
                End If
            Else
                'Update

                If Not m_clsKousei.FncUpdate(PI_Struct, False, PO_ErrMsg) >= 0 Then
                    GoTo PROC_EXIT
                Else
                    m_updCnt += 1
                End If
            End If

            Kousin = 0

PROC_EXIT:
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod().ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        End Try

    End Function

End Module
