' Looks up one classification record for the current company (gstrKaiCd): district, customer
' category, supplier category, product category at level 1, 2 or 3, or warehouse category. It
' finds the record either by exact code or through the modal picker form FRM_FK02_002. Each search
' trims its input codes, resets its module-level record and builds one SELECT whose WHERE always
' ends with the company filter. With PI_ShowDisp False it adds an exact-code condition, runs the
' query through gcnnMain.ExecuteAdapter and copies the first row into the record. With PI_ShowDisp
' True it passes the query, a mode value and the start code to the form through module globals,
' then reads gblnFK02_Select once the dialog closes. Results are 0 (found or selected), 15 (not
' found), 100 (picker closed without a selection) or -255 (read failure or exception, shown in a
' message box); the level-2 and level-3 product searches first call the level above to get a
' picker title.
Partial Public Module FK02

#Region "定数定義"

#End Region

#Region "グローバル変数定義"

    ''' <summary>
    ''' Filled only by FK02_Search_Tiku in code mode: district code and name plus the assigned staff
    ''' code, name and TAN_RM column. It is reset through Initialize at the start of every call,
    ''' before the query runs.
    ''' </summary>
    Public gusrFK02_Tiku As gtypBnr_Rec
    ''' <summary>
    ''' Customer category code and name, filled by FK02_Search_TokskBnr in code mode and reset at
    ''' the start of each call.
    ''' </summary>
    Public gusrFK02_TokskBnr As gtypBnr_Rec
    ''' <summary>
    ''' Supplier category code and name, filled by FK02_Search_SirskBnr in code mode and reset at
    ''' the start of each call.
    ''' </summary>
    Public gusrFK02_SirskBnr As gtypBnr_Rec
    ''' <summary>
    ''' Shared by all three product category levels. BNR_KBN holds "1", "2" or "3" for the level
    ''' that last wrote it, and HIN_BNR_CD1 to HIN_BNR_CD3 hold the chain of codes down to that
    ''' level. In picker mode the level-2 and level-3 searches briefly fill it through the level
    ''' above before resetting it.
    ''' </summary>
    Public gusrFK02_HinBnr As gtypBnr_Rec
    ''' <summary>
    ''' Warehouse category code and name, filled by FK02_Search_SoukoBnr in code mode and reset at
    ''' the start of each call.
    ''' </summary>
    Public gusrFK02_SoukoBnr As gtypBnr_Rec

#End Region

#Region "Publicメソッド"

    ''' <summary>
    ''' 分類マスタキー情報取得（地区コード分類）
    ''' </summary>
    ''' <param name="PI_TikuCd">(I )地区コード</param>
    ''' <param name="PI_ShowDisp">(I )検索画面表示</param>
    ''' <returns>エラーコード</returns>
    ''' <remarks>内容：分類マスタを参照し、一意になる地区コードを返す
    ''' 戻り：gtypBnr_Rec.BNR_CD
    ''' </remarks>
    Public Function FK02_Search_Tiku(
                  ByVal PI_TikuCd As String,
                  ByVal PI_ShowDisp As Boolean) As Integer

        ' Status from ExecuteAdapter: only Ok lets the row be read, Inv becomes result 15, and any
        ' other value leaves -255 with an error message.
        Dim ValCom01Err As Com01Def.Com01Err

        Dim strSQL As String

        ' Declared outside the Try so the Finally block can still dispose the form if ShowDialog
        ' throws.
        Dim UsrFrmFK02_002 As FRM_FK02_002 = Nothing
        ' Also declared outside the Try so Finally can dispose the DataSet when an Exit Try or an
        ' exception skips the normal Dispose.
        Dim DsBnr_Tiku As DataSet = Nothing

        ' Every successful path overwrites this default, so -255 remains only for a non-Inv read
        ' error or a caught exception.
        FK02_Search_Tiku = -255
        ' A non-empty strMsg is the only trigger for the warning in Finally; the not-found path
        ' leaves it empty, so result 15 is silent.
        Dim strMsg As String = ""

        ' Trimming inside the Try means " A01 " is searched as "A01" and is also handed to the
        ' picker as "A01".
        Try
            'パラメータの編集
            PI_TikuCd = Trim(PI_TikuCd)

            ' The record is reset before the query runs, including in picker mode, where this
            ' function does not fill it afterwards.
            gusrFK02_Tiku.Initialize()

            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " M.TIKU_CD AS BNR_CD, "
            strSQL = strSQL & " M.TIKU_NM AS BNR_NM, "
            strSQL = strSQL & " M.TAN_CD AS TAN_CD, "
            ' The LEFT JOIN keeps districts that have no matching staff row. IsNull turns the
            ' missing staff name and TAN_RM into empty strings, so CStr below gets a string rather
            ' than DBNull.
            strSQL = strSQL & " IsNull(TN.TAN_NM, '') AS TAN_NM, "
            strSQL = strSQL & " IsNull(TN.TAN_RM, '') AS TAN_RM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M27_TIKU AS M "

            strSQL = strSQL & " LEFT JOIN M29_TANTO AS TN ON "
            ' The join matches on staff code and on company, so staff rows that belong to another
            ' company cannot attach to a district.
            strSQL = strSQL & " TN.TAN_CD = M.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "

            ' The optional code condition ends in " AND", and the company condition always closes
            ' the WHERE, so the clause is valid with or without it.
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                ' Single quotes are doubled for the SQL literal; for example, code O'K becomes
                ' M.TIKU_CD = 'O''K' AND.
                strSQL = strSQL & " M.TIKU_CD = '" & Replace(PI_TikuCd, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " M.KAISYA_CD = '" & gstrKaiCd & "' "

            ' Picker mode sends the SQL, which filters only by company, and the trimmed start code
            ' to FRM_FK02_002 through module globals. These must be set before ShowDialog.
            If PI_ShowDisp = True Then
                genmFK02_Mode = FK02Mode.Tiku
                ' Cleared before the dialog, so 0 can only follow a True written while the dialog
                ' is open; closing without one returns 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gstrFK02_InitCd = PI_TikuCd
                UsrFrmFK02_002 = New FRM_FK02_002()
                UsrFrmFK02_002.ShowDialog()
                UsrFrmFK02_002.Dispose()
                ' Clearing the reference after the explicit Dispose stops the Finally block from
                ' disposing the form a second time.
                UsrFrmFK02_002 = Nothing
                If gblnFK02_Select = True Then
                    FK02_Search_Tiku = 0
                Else
                    FK02_Search_Tiku = 100
                End If
            Else
                DsBnr_Tiku = New DataSet
                ' Code mode runs the query immediately into the local DataSet; the two Exit Try
                ' paths below leave it for Finally to dispose.
                ValCom01Err = gcnnMain.ExecuteAdapter(strSQL, DsBnr_Tiku, "")
                If ValCom01Err <> Com01Def.Com01Err.Ok Then
                    If ValCom01Err = Com01Def.Com01Err.Inv Then
                        'レコードが存在しない
                        FK02_Search_Tiku = 15
                        ' Exit Try skips the row copy but still runs Finally; strMsg is empty, so
                        ' 15 is returned without a message.
                        Exit Try
                    Else
                        'データベース参照エラー
                        strMsg = "地区マスタの読み込みに失敗しました。"
                        ' The result stays -255 and Finally shows this text.
                        Exit Try
                    End If
                End If
                ' Only Rows(0) is read, so if several rows matched, the first one returned wins;
                ' each value is trimmed before it is stored.
                With gusrFK02_Tiku
                    .BNR_CD = CStr(DsBnr_Tiku.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                    .BNR_NM = CStr(DsBnr_Tiku.Tables(0).Rows(0).Item("BNR_NM")).Trim()
                    .TAN_CD = CStr(DsBnr_Tiku.Tables(0).Rows(0).Item("TAN_CD")).Trim()
                    .TAN_NM = CStr(DsBnr_Tiku.Tables(0).Rows(0).Item("TAN_NM")).Trim()
                    .TAN_RM = CStr(DsBnr_Tiku.Tables(0).Rows(0).Item("TAN_RM")).Trim()
                End With
                ' Disposed and cleared here, so the IsNot Nothing check in Finally skips it.
                DsBnr_Tiku.Dispose()
                DsBnr_Tiku = Nothing
                FK02_Search_Tiku = 0
            End If
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds the declaring type
            ' and method name after the exception text.
            Dim CurrStFr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message() + vbNewLine + vbNewLine +
                CurrStFr.GetMethod().ReflectedType.ToString() + vbNewLine +
                CurrStFr.GetMethod().Name
        Finally
            ' Each cleanup step has its own Try, so a failure disposing the form cannot stop the
            ' DataSet cleanup or the message.
            Try
                If UsrFrmFK02_002 IsNot Nothing Then
                    UsrFrmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try
            Try
                If DsBnr_Tiku IsNot Nothing Then
                    DsBnr_Tiku.Dispose()
                End If
            Catch ex As Exception
            End Try
            ' The message appears after cleanup and before the return, for both the read-failure
            ' and exception paths.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return FK02_Search_Tiku
    End Function

    ''' <summary>
    ''' 区分別補助データ取得（得意先分類）
    ''' </summary>
    ''' <param name="PI_TokskBnrCd">(I )得意先分類コード</param>
    ''' <param name="PI_ShowDisp">(I )検索画面表示</param>
    ''' <returns>エラーコード</returns>
    ''' <remarks>内容：分類マスタを参照し、一意になる得意先分類コードを返す
    ''' 戻り：gtypBnr_Rec.BNR_CD
    ''' </remarks>
    Public Function FK02_Search_TokskBnr(
                  ByVal PI_TokskBnrCd As String,
                  ByVal PI_ShowDisp As Boolean) As Integer

        ' Follows the district search but with no staff join: only code and name come from
        ' M31_TOKSK_BNR.
        Dim ValCom01Err As Com01Def.Com01Err

        Dim strSQL As String

        Dim UsrFrmFK02_002 As FRM_FK02_002 = Nothing
        Dim DsBnr_TokskBnr As DataSet = Nothing

        FK02_Search_TokskBnr = -255
        Dim strMsg As String = ""

        Try
            'パラメータの編集
            PI_TokskBnrCd = Trim(PI_TokskBnrCd)

            gusrFK02_TokskBnr.Initialize()

            strSQL = ""
            strSQL = strSQL & "SELECT"
            ' The BNR_CD and BNR_NM aliases match the other searches, so gstrFK02_Sql and the row
            ' copy below use the same column names in every mode.
            strSQL = strSQL & " TOKSK_BNR_CD AS BNR_CD, "
            strSQL = strSQL & " TOKSK_BNR_NM AS BNR_NM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M31_TOKSK_BNR "
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                ' Added only in code mode; the picker query lists every customer category of the
                ' company.
                strSQL = strSQL & " TOKSK_BNR_CD = '" & Replace(PI_TokskBnrCd, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp = True Then
                ' The mode value passed to the form for this search; it is set together with the
                ' SQL and start code before the dialog opens.
                genmFK02_Mode = FK02Mode.TokskBnr
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gstrFK02_InitCd = PI_TokskBnrCd
                UsrFrmFK02_002 = New FRM_FK02_002()
                UsrFrmFK02_002.ShowDialog()
                UsrFrmFK02_002.Dispose()
                UsrFrmFK02_002 = Nothing
                If gblnFK02_Select = True Then
                    FK02_Search_TokskBnr = 0
                Else
                    FK02_Search_TokskBnr = 100
                End If
            Else
                DsBnr_TokskBnr = New DataSet
                ' Inv is read as "no such category" and returns 15; any other non-Ok status shows
                ' the customer category message and returns -255.
                ValCom01Err = gcnnMain.ExecuteAdapter(strSQL, DsBnr_TokskBnr, "")
                If ValCom01Err <> Com01Def.Com01Err.Ok Then
                    If ValCom01Err = Com01Def.Com01Err.Inv Then
                        'レコードが存在しない
                        FK02_Search_TokskBnr = 15
                        Exit Try
                    Else
                        'データベース参照エラー
                        strMsg = "得意先分類マスタの読み込みに失敗しました。"
                        Exit Try
                    End If
                End If
                ' The first returned row fills the record; both fields are trimmed.
                With gusrFK02_TokskBnr
                    .BNR_CD = CStr(DsBnr_TokskBnr.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                    .BNR_NM = CStr(DsBnr_TokskBnr.Tables(0).Rows(0).Item("BNR_NM")).Trim()
                End With
                DsBnr_TokskBnr.Dispose()
                DsBnr_TokskBnr = Nothing
                FK02_Search_TokskBnr = 0
            End If
        Catch ex As Exception
            ' Builds the message from the exception text and this method's own type and name, so
            ' the shared dialog shows which search failed.
            Dim CurrStFr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message() + vbNewLine + vbNewLine +
                CurrStFr.GetMethod().ReflectedType.ToString() + vbNewLine +
                CurrStFr.GetMethod().Name
        Finally
            Try
                If UsrFrmFK02_002 IsNot Nothing Then
                    UsrFrmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try
            Try
                If DsBnr_TokskBnr IsNot Nothing Then
                    DsBnr_TokskBnr.Dispose()
                End If
            Catch ex As Exception
            End Try
            ' Shown once, after both disposals.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return FK02_Search_TokskBnr
    End Function

    ''' <summary>
    ''' 分類マスタキー情報取得（仕入先分類）
    ''' </summary>
    ''' <param name="PI_SirskBnrCd">(I )Ｍ仕入先分類コード</param>
    ''' <param name="PI_ShowDisp">(I )検索画面表示</param>
    ''' <returns>エラーコード</returns>
    ''' <remarks>内容：分類マスタを参照し、一意になる仕入先分類コードを返す
    ''' 戻り：gtypBnr_Rec.BNR_CD
    ''' </remarks>
    Public Function FK02_Search_SirskBnr(
                  ByVal PI_SirskBnrCd As String,
                  ByVal PI_ShowDisp As Boolean) As Integer

        ' Same flow as the customer category search, against M41_SIRSK_BNR.
        Dim ValCom01Err As Com01Def.Com01Err

        Dim strSQL As String

        Dim UsrFrmFK02_002 As FRM_FK02_002 = Nothing

        Dim DsBnr_SirskBnr As DataSet = Nothing

        FK02_Search_SirskBnr = -255
        Dim strMsg As String = ""

        Try
            'パラメータの編集
            PI_SirskBnrCd = Trim(PI_SirskBnrCd)

            gusrFK02_SirskBnr.Initialize()

            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " SIRSK_BNR_CD AS BNR_CD, "
            strSQL = strSQL & " SIRSK_BNR_NM AS BNR_NM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M41_SIRSK_BNR "
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                ' Quotes are doubled as in the other searches; without PI_ShowDisp False the
                ' clause is left out, leaving only the company filter.
                strSQL = strSQL & " SIRSK_BNR_CD = '" & Replace(PI_SirskBnrCd, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp = True Then
                ' Mode SirskBnr; gblnFK02_Select is reset next so an earlier selection cannot
                ' carry into this dialog.
                genmFK02_Mode = FK02Mode.SirskBnr
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gstrFK02_InitCd = PI_SirskBnrCd
                UsrFrmFK02_002 = New FRM_FK02_002()
                UsrFrmFK02_002.ShowDialog()
                UsrFrmFK02_002.Dispose()
                UsrFrmFK02_002 = Nothing
                If gblnFK02_Select = True Then
                    FK02_Search_SirskBnr = 0
                Else
                    FK02_Search_SirskBnr = 100
                End If
            Else
                DsBnr_SirskBnr = New DataSet
                ' A status other than Ok or Inv leaves -255 and shows the supplier category
                ' message.
                ValCom01Err = gcnnMain.ExecuteAdapter(strSQL, DsBnr_SirskBnr, "")
                If ValCom01Err <> Com01Def.Com01Err.Ok Then
                    If ValCom01Err = Com01Def.Com01Err.Inv Then
                        'レコードが存在しない
                        FK02_Search_SirskBnr = 15
                        Exit Try
                    Else
                        'データベース参照エラー
                        strMsg = "仕入先分類マスタの読み込みに失敗しました。"
                        Exit Try
                    End If
                End If
                ' Filled only after an Ok status; both fields are trimmed.
                With gusrFK02_SirskBnr
                    .BNR_CD = CStr(DsBnr_SirskBnr.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                    .BNR_NM = CStr(DsBnr_SirskBnr.Tables(0).Rows(0).Item("BNR_NM")).Trim()
                End With
                DsBnr_SirskBnr.Dispose()
                DsBnr_SirskBnr = Nothing
                FK02_Search_SirskBnr = 0
            End If
        Catch ex As Exception
            ' Any exception in building, querying or copying ends here with result -255.
            Dim CurrStFr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message() + vbNewLine + vbNewLine +
                CurrStFr.GetMethod().ReflectedType.ToString() + vbNewLine +
                CurrStFr.GetMethod().Name
        Finally
            Try
                If UsrFrmFK02_002 IsNot Nothing Then
                    UsrFrmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try
            Try
                If DsBnr_SirskBnr IsNot Nothing Then
                    DsBnr_SirskBnr.Dispose()
                End If
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return FK02_Search_SirskBnr
    End Function

    ''' <summary>
    ''' 分類マスタキー情報取得（商品分類：１階層）
    ''' </summary>
    ''' <param name="PI_HinBnrCd1">(I )Ｍ商品分類コード１</param>
    ''' <param name="PI_ShowDisp">(I )検索画面表示</param>
    ''' <returns>エラーコード</returns>
    ''' <remarks>内容：分類マスタを参照し、一意になる商品分類コードを返す
    ''' 戻り：gtypBnr_Rec.BNR_CD
    ''' </remarks>
    Public Function FK02_Search_HinBnr1(
                  ByVal PI_HinBnrCd1 As String,
                  ByVal PI_ShowDisp As Boolean) As Integer

        ' Top level of the product category hierarchy: rows with HIN_BNR_KBN '1' in M51_HIN_BNR.
        Dim ValCom01Err As Com01Def.Com01Err

        Dim strSQL As String

        Dim UsrFrmFK02_002 As FRM_FK02_002 = Nothing

        Dim DsBnr_HinBnr As DataSet = Nothing

        FK02_Search_HinBnr1 = -255
        Dim strMsg As String = ""

        Try
            'パラメータの編集
            PI_HinBnrCd1 = Trim(PI_HinBnrCd1)

            gusrFK02_HinBnr.Initialize()

            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " HIN_BNR_CD AS BNR_CD, "
            strSQL = strSQL & " HIN_BNR_NM AS BNR_NM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M51_HIN_BNR "
            strSQL = strSQL & "WHERE"
            ' The level filter is always present, so even the picker lists only level-1 rows.
            strSQL = strSQL & " HIN_BNR_KBN = '1' AND"
            If PI_ShowDisp = False Then
                strSQL = strSQL & " HIN_BNR_CD = '" & Replace(PI_HinBnrCd1, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp = True Then
                ' Mode HinBnr1, with the trimmed level-1 code as the start value.
                genmFK02_Mode = FK02Mode.HinBnr1
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gstrFK02_InitCd = PI_HinBnrCd1
                UsrFrmFK02_002 = New FRM_FK02_002()
                UsrFrmFK02_002.ShowDialog()
                UsrFrmFK02_002.Dispose()
                UsrFrmFK02_002 = Nothing
                If gblnFK02_Select = True Then
                    FK02_Search_HinBnr1 = 0
                Else
                    FK02_Search_HinBnr1 = 100
                End If
            Else
                DsBnr_HinBnr = New DataSet
                ValCom01Err = gcnnMain.ExecuteAdapter(strSQL, DsBnr_HinBnr, "")
                If ValCom01Err <> Com01Def.Com01Err.Ok Then
                    If ValCom01Err = Com01Def.Com01Err.Inv Then
                        'レコードが存在しない
                        FK02_Search_HinBnr1 = 15
                        Exit Try
                    Else
                        'データベース参照エラー
                        strMsg = "商品分類マスタ１の読み込みに失敗しました。"
                        Exit Try
                    End If
                End If
                With gusrFK02_HinBnr
                    ' The level number is written as a literal that matches the level filter in
                    ' the SQL.
                    .BNR_KBN = "1"
                    .BNR_CD = CStr(DsBnr_HinBnr.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                    .BNR_NM = CStr(DsBnr_HinBnr.Tables(0).Rows(0).Item("BNR_NM")).Trim()
                    ' At level 1 the first code in the chain is the row's own code, so HIN_BNR_CD1
                    ' repeats BNR_CD.
                    .HIN_BNR_CD1 = CStr(DsBnr_HinBnr.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                End With
                DsBnr_HinBnr.Dispose()
                DsBnr_HinBnr = Nothing
                ' The level-2 search reads BNR_NM from this record after this result, as the
                ' picker title.
                FK02_Search_HinBnr1 = 0
            End If
        Catch ex As Exception
            Dim CurrStFr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message() + vbNewLine + vbNewLine +
                CurrStFr.GetMethod().ReflectedType.ToString() + vbNewLine +
                CurrStFr.GetMethod().Name
        Finally
            Try
                If UsrFrmFK02_002 IsNot Nothing Then
                    UsrFrmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try
            Try
                If DsBnr_HinBnr IsNot Nothing Then
                    DsBnr_HinBnr.Dispose()
                End If
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return FK02_Search_HinBnr1
    End Function

    ''' <summary>
    ''' 分類マスタキー情報取得（商品分類：２階層）
    ''' </summary>
    ''' <param name="PI_HinBnrCd1">(I )Ｍ商品分類コード１</param>
    ''' <param name="PI_HinBnrCd2">(I )Ｍ商品分類コード２</param>
    ''' <param name="PI_ShowDisp">(I )検索画面表示</param>
    ''' <returns>エラーコード</returns>
    ''' <remarks>内容：分類マスタを参照し、一意になる商品分類コードを返す
    ''' 戻り：gtypBnr_Rec.BNR_CD
    ''' </remarks>
    Public Function FK02_Search_HinBnr2(
                  ByVal PI_HinBnrCd1 As String,
                  ByVal PI_HinBnrCd2 As String,
                  ByVal PI_ShowDisp As Boolean) As Integer

        ' Needs the parent level-1 code in both modes; the level-2 code is used only as the exact
        ' key or as the picker start value.
        Dim ValCom01Err As Com01Def.Com01Err

        Dim strSQL As String

        Dim UsrFrmFK02_002 As FRM_FK02_002 = Nothing
        Dim DsBnr_HinBnr As DataSet = Nothing

        FK02_Search_HinBnr2 = -255
        Dim strMsg As String = ""

        Try
            'パラメータの編集
            PI_HinBnrCd1 = Trim(PI_HinBnrCd1)
            ' Both codes are trimmed before either the title lookup or the SQL uses them.
            PI_HinBnrCd2 = Trim(PI_HinBnrCd2)

            ' In picker mode the level-1 name becomes the picker title. The lookup runs in code
            ' mode, so no nested dialog opens, and its result code is ignored.
            If PI_ShowDisp = True Then
                '第一階層コード名称の設定
                Call FK02.FK02_Search_HinBnr1(PI_HinBnrCd1, False)
                ' Must be read here, because Initialize on the next step resets this same shared
                ' record.
                genmFK02_002_TitleAdd = gusrFK02_HinBnr.BNR_NM
            End If

            ' Reset after the title lookup, so the level-1 values borrowed for the title do not
            ' stay in the record.
            gusrFK02_HinBnr.Initialize()

            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " HIN_BNR_CD AS BNR_CD, "
            strSQL = strSQL & " HIN_BNR_NM AS BNR_NM, "
            strSQL = strSQL & " HIN_BNR_CD1 "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M51_HIN_BNR "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " HIN_BNR_KBN = '2' AND"
            ' The parent condition is added in both modes. For parent 10 in picker mode the WHERE
            ' becomes HIN_BNR_KBN = '2' AND HIN_BNR_CD1 = '10' AND KAISYA_CD = company, so only
            ' children of 10 are listed.
            strSQL = strSQL & " HIN_BNR_CD1 = '" & Replace(PI_HinBnrCd1, "'", "''") & "' AND"
            If PI_ShowDisp = False Then
                strSQL = strSQL & " HIN_BNR_CD = '" & Replace(PI_HinBnrCd2, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp = True Then
                genmFK02_Mode = FK02Mode.HinBnr2
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                ' The start value is the level-2 code; the parent code reaches the form only
                ' through the SQL.
                gstrFK02_InitCd = PI_HinBnrCd2
                UsrFrmFK02_002 = New FRM_FK02_002()
                UsrFrmFK02_002.ShowDialog()
                UsrFrmFK02_002.Dispose()
                UsrFrmFK02_002 = Nothing
                If gblnFK02_Select = True Then
                    FK02_Search_HinBnr2 = 0
                Else
                    FK02_Search_HinBnr2 = 100
                End If
            Else
                DsBnr_HinBnr = New DataSet
                ValCom01Err = gcnnMain.ExecuteAdapter(strSQL, DsBnr_HinBnr, "")
                If ValCom01Err <> Com01Def.Com01Err.Ok Then
                    If ValCom01Err = Com01Def.Com01Err.Inv Then
                        'レコードが存在しない
                        FK02_Search_HinBnr2 = 15
                        Exit Try
                    Else
                        'データベース参照エラー
                        strMsg = "商品分類マスタ２の読み込みに失敗しました。"
                        Exit Try
                    End If
                End If
                With gusrFK02_HinBnr
                    ' Marks the shared record as a level-2 result.
                    .BNR_KBN = "2"
                    .BNR_CD = CStr(DsBnr_HinBnr.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                    .BNR_NM = CStr(DsBnr_HinBnr.Tables(0).Rows(0).Item("BNR_NM")).Trim()
                    ' The parent code comes from the trimmed argument, not from the HIN_BNR_CD1
                    ' column the query also returns.
                    .HIN_BNR_CD1 = PI_HinBnrCd1
                    ' The row's own code is stored twice: as BNR_CD and as the level-2 element of
                    ' the chain.
                    .HIN_BNR_CD2 = CStr(DsBnr_HinBnr.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                End With
                DsBnr_HinBnr.Dispose()
                DsBnr_HinBnr = Nothing
                FK02_Search_HinBnr2 = 0
            End If
        Catch ex As Exception
            Dim CurrStFr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message() + vbNewLine + vbNewLine +
                CurrStFr.GetMethod().ReflectedType.ToString() + vbNewLine +
                CurrStFr.GetMethod().Name
        Finally
            Try
                If UsrFrmFK02_002 IsNot Nothing Then
                    UsrFrmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try
            Try
                If DsBnr_HinBnr IsNot Nothing Then
                    DsBnr_HinBnr.Dispose()
                End If
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return FK02_Search_HinBnr2
    End Function

    ''' <summary>
    ''' 分類マスタキー情報取得（商品分類：３階層）
    ''' </summary>
    ''' <param name="PI_HinBnrCd1">(I )Ｍ商品分類コード１</param>
    ''' <param name="PI_HinBnrCd2">(I )Ｍ商品分類コード２</param>
    ''' <param name="PI_HinBnrCd3">(I )Ｍ商品分類コード３</param>
    ''' <param name="PI_ShowDisp">(I )検索画面表示</param>
    ''' <returns>エラーコード</returns>
    ''' <remarks>内容：分類マスタを参照し、一意になる商品分類コードを返す
    ''' 戻り：gtypBnr_Rec.BNR_CD
    ''' </remarks>
    Public Function FK02_Search_HinBnr3(
                  ByVal PI_HinBnrCd1 As String,
                  ByVal PI_HinBnrCd2 As String,
                  ByVal PI_HinBnrCd3 As String,
                  ByVal PI_ShowDisp As Boolean) As Integer

        ' Works like level 2 with one more parent: both HIN_BNR_CD1 and HIN_BNR_CD2 always filter
        ' the query.
        Dim ValCom01Err As Com01Def.Com01Err

        Dim strSQL As String

        Dim UsrFrmFK02_002 As FRM_FK02_002 = Nothing

        Dim DsBnr_HinBnr As DataSet = Nothing

        FK02_Search_HinBnr3 = -255
        Dim strMsg As String = ""

        Try
            'パラメータの編集
            PI_HinBnrCd1 = Trim(PI_HinBnrCd1)
            PI_HinBnrCd2 = Trim(PI_HinBnrCd2)
            PI_HinBnrCd3 = Trim(PI_HinBnrCd3)

            ' The title lookup calls level 2 in code mode. That call skips its own level-1 title
            ' step, so the title is the level-2 name only.
            If PI_ShowDisp = True Then
                '第一、第二、階層コード名称の設定
                Call FK02.FK02_Search_HinBnr2(PI_HinBnrCd1, PI_HinBnrCd2, False)
                ' Read before Initialize below resets the shared record.
                genmFK02_002_TitleAdd = gusrFK02_HinBnr.BNR_NM
            End If

            ' Clears the level-2 values borrowed for the title before the level-3 query runs.
            gusrFK02_HinBnr.Initialize()

            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " HIN_BNR_CD AS BNR_CD, "
            strSQL = strSQL & " HIN_BNR_NM AS BNR_NM, "
            strSQL = strSQL & " HIN_BNR_CD1, "
            strSQL = strSQL & " HIN_BNR_CD2 "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M51_HIN_BNR "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " HIN_BNR_KBN = '3' AND"
            strSQL = strSQL & " HIN_BNR_CD1 = '" & Replace(PI_HinBnrCd1, "'", "''") & "' AND"
            ' Both parent conditions apply in picker mode too, so the picker lists only children
            ' of the given level-1 and level-2 pair.
            strSQL = strSQL & " HIN_BNR_CD2 = '" & Replace(PI_HinBnrCd2, "'", "''") & "' AND"
            If PI_ShowDisp = False Then
                ' The level-3 code is matched only in code mode.
                strSQL = strSQL & " HIN_BNR_CD = '" & Replace(PI_HinBnrCd3, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp = True Then
                genmFK02_Mode = FK02Mode.HinBnr3
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                ' The start value is the level-3 code.
                gstrFK02_InitCd = PI_HinBnrCd3
                UsrFrmFK02_002 = New FRM_FK02_002()
                UsrFrmFK02_002.ShowDialog()
                UsrFrmFK02_002.Dispose()
                UsrFrmFK02_002 = Nothing
                If gblnFK02_Select = True Then
                    FK02_Search_HinBnr3 = 0
                Else
                    FK02_Search_HinBnr3 = 100
                End If
            Else
                DsBnr_HinBnr = New DataSet
                ValCom01Err = gcnnMain.ExecuteAdapter(strSQL, DsBnr_HinBnr, "")
                If ValCom01Err <> Com01Def.Com01Err.Ok Then
                    If ValCom01Err = Com01Def.Com01Err.Inv Then
                        'レコードが存在しない
                        FK02_Search_HinBnr3 = 15
                        Exit Try
                    Else
                        'データベース参照エラー
                        strMsg = "商品分類マスタ３の読み込みに失敗しました。"
                        Exit Try
                    End If
                End If
                With gusrFK02_HinBnr
                    ' Marks the shared record as a level-3 result.
                    .BNR_KBN = "3"
                    .BNR_CD = CStr(DsBnr_HinBnr.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                    .BNR_NM = CStr(DsBnr_HinBnr.Tables(0).Rows(0).Item("BNR_NM")).Trim()
                    ' Parent codes come from the trimmed arguments; only HIN_BNR_CD3 comes from
                    ' the row.
                    .HIN_BNR_CD1 = PI_HinBnrCd1
                    .HIN_BNR_CD2 = PI_HinBnrCd2
                    .HIN_BNR_CD3 = CStr(DsBnr_HinBnr.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                End With
                DsBnr_HinBnr.Dispose()
                DsBnr_HinBnr = Nothing
                FK02_Search_HinBnr3 = 0
            End If
        Catch ex As Exception
            Dim CurrStFr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message() + vbNewLine + vbNewLine +
                CurrStFr.GetMethod().ReflectedType.ToString() + vbNewLine +
                CurrStFr.GetMethod().Name
        Finally
            Try
                If UsrFrmFK02_002 IsNot Nothing Then
                    UsrFrmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try
            Try
                If DsBnr_HinBnr IsNot Nothing Then
                    DsBnr_HinBnr.Dispose()
                End If
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return FK02_Search_HinBnr3
    End Function

    ''' <summary>
    ''' 区分別補助データ取得（倉庫分類関連情報）
    ''' </summary>
    ''' <param name="PI_SoukoBnrCd">(I )倉庫分類コード</param>
    ''' <param name="PI_ShowDisp">(I )検索画面表示</param>
    ''' <returns>エラーコード</returns>
    ''' <remarks>内容：分類マスタを参照し、一意になる倉庫分類コードを返す
    ''' 戻り：gtypBnr_Rec.BNR_CD
    ''' </remarks>
    Public Function FK02_Search_SoukoBnr(ByVal PI_SoukoBnrCd As String, ByVal PI_ShowDisp As Boolean) As Integer
        ' Same flow as the customer and supplier category searches, against M49_SOUKO_BNR; the
        ' DataSet here is named dsSoukoBnrCd.
        Dim ValCom01Err As Com01Def.Com01Err

        Dim strSQL As String

        Dim UsrFrmFK02_002 As FRM_FK02_002 = Nothing
        Dim dsSoukoBnrCd As DataSet = Nothing

        FK02_Search_SoukoBnr = -255
        Dim strMsg As String = ""

        Try
            'パラメータの編集
            PI_SoukoBnrCd = Trim(PI_SoukoBnrCd)

            ' Reset before the query, as in the other searches.
            gusrFK02_SoukoBnr.Initialize()

            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " SOUKO_BNR_CD AS BNR_CD, "
            strSQL = strSQL & " SOUKO_BNR_NM AS BNR_NM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M49_SOUKO_BNR "
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                ' Exact-code clause, only in code mode, with single quotes doubled.
                strSQL = strSQL & " SOUKO_BNR_CD = '" & Replace(PI_SoukoBnrCd, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp = True Then
                ' Mode SoukoBnr; the form reads the SQL and start code set next to it.
                genmFK02_Mode = FK02Mode.SoukoBnr
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gstrFK02_InitCd = PI_SoukoBnrCd
                UsrFrmFK02_002 = New FRM_FK02_002()
                UsrFrmFK02_002.ShowDialog()
                UsrFrmFK02_002.Dispose()
                UsrFrmFK02_002 = Nothing
                If gblnFK02_Select = True Then
                    FK02_Search_SoukoBnr = 0
                Else
                    FK02_Search_SoukoBnr = 100
                End If
            Else
                dsSoukoBnrCd = New DataSet
                ' Inv returns 15 silently; another failure shows the warehouse category message
                ' and returns -255.
                ValCom01Err = gcnnMain.ExecuteAdapter(strSQL, dsSoukoBnrCd, "")
                If ValCom01Err <> Com01Def.Com01Err.Ok Then
                    If ValCom01Err = Com01Def.Com01Err.Inv Then
                        'レコードが存在しない
                        FK02_Search_SoukoBnr = 15
                        Exit Try
                    Else
                        'データベース参照エラー
                        strMsg = "倉庫分類マスタの読み込みに失敗しました。"
                        Exit Try
                    End If
                End If
                ' The first row's code and name are copied and trimmed.
                With gusrFK02_SoukoBnr
                    .BNR_CD = CStr(dsSoukoBnrCd.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                    .BNR_NM = CStr(dsSoukoBnrCd.Tables(0).Rows(0).Item("BNR_NM")).Trim()
                End With
                dsSoukoBnrCd.Dispose()
                dsSoukoBnrCd = Nothing
                FK02_Search_SoukoBnr = 0
            End If
        Catch ex As Exception
            ' Exceptions, including a failing row read, are reported with this method's type and
            ' name.
            Dim CurrStFr As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message() + vbNewLine + vbNewLine +
                CurrStFr.GetMethod().ReflectedType.ToString() + vbNewLine +
                CurrStFr.GetMethod().Name
        Finally
            Try
                If UsrFrmFK02_002 IsNot Nothing Then
                    UsrFrmFK02_002.Dispose()
                End If
            Catch ex As Exception
            End Try
            Try
                If dsSoukoBnrCd IsNot Nothing Then
                    dsSoukoBnrCd.Dispose()
                End If
            Catch ex As Exception
            End Try
            ' Shown once, after both disposals.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' The result is returned after Finally has disposed the form and DataSet and shown any
        ' message.
        Return FK02_Search_SoukoBnr
    End Function

#End Region

End Module
