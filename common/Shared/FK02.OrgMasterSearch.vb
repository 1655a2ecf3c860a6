' Looks up one row of the account, staff, department, business-site or warehouse master for the
' current company (FK01.gstrKaiCd) and publishes it through module-level records. Each lookup runs
' in one of two modes chosen by PI_ShowDisp. With False it adds an exact code condition, runs the
' SQL through FK01.gcnnMain.ExecuteAdapter and copies the first row into its gusrFK02_ record.
' With True it leaves that condition out and hands the statement to a modal search form
' (FRM_FK02_001 for accounts, FRM_FK02_002 for the rest) through genmFK02_Mode, gstrFK02_Sql and
' gblnFK02_Select. All five share the return codes 0 (row read or selection made), 100 (dialog
' closed without selection), 15 (Inv from ExecuteAdapter) and -255 (any other failure, which also
' shows a message box); since the records and flags are module-wide, a caller must read a result
' before the next lookup of the same kind resets it.
Option Strict Off
Option Explicit On

Imports tClassLibrary

Partial Public Module FK02

    '------------------------------------------------------------------------------------------
    '   定数定義
    '------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------
    '   モジュール内変数定義
    '------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Every dialog lookup except the account one sets this from the trimmed code. The account
    ''' lookup leaves the previous value in place.
    ''' </summary>
    Public gstrFK02_InitCd As String            ' 選択項目のINDEX(担当者と部課の初期表示コード)

    '------------------------------------------------------------------------------------------
    '   外部参照用マスタ格納用ユーザー定義型変数
    '------------------------------------------------------------------------------------------
    Public gusrFK02_Tanto As gtypTanto_Rec      ' 担当者マスタ検索結果格納用
    ''' <summary>
    ''' Each record is reset by Initialize at the start of its own lookup and, in direct mode,
    ''' filled from the first result row; the staff, department and warehouse lookups also place
    ''' filter codes in their record before their dialog opens.
    ''' </summary>
    Public gusrFK02_Buka As gtypBuka_Rec        ' 部課マスタ検索結果格納用
    Public gusrFK02_Jigyou As gtypJigyou_Rec    ' 事業所マスタ検索結果格納用
    Public gusrFK02_Souko As gtypSouko_Rec      ' 倉庫マスタ検索結果格納用
    Public gusrFK02_Koza As gtypKoza_Rec        ' 口座マスタ検索結果格納用


    '============================================================================================
    '   口座検索
    '============================================================================================
    Public Function FK02_Search_Koza(ByVal PI_KozaCd As String, ByVal PI_ShowDisp As Boolean, Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As Integer

        ' Account lookup: selects every column of M24_KOZA plus a computed KOZA_SYU_NM, optionally
        ' limited by SIYO_KBN.
        Dim strSQL As String                    '// SQL分
        Dim usrDsFK As DataSet
        Dim strMSG As String                    '// MSG文字列
        Dim intRtn As Integer                   '// 関数戻り値
        Dim objForm As FRM_FK02_001
        Dim enmRet As Com01Def.Com01Err

        usrDsFK = Nothing
        objForm = Nothing
        ' -255 stays the result unless a later step overrides it, so a failed read other than Inv,
        ' or any exception, returns -255.
        intRtn = -255
        strMSG = ""

        Try
            PI_KozaCd = Trim(PI_KozaCd)

            '// 初期化
            gusrFK02_Koza.Initialize()

            '// SQL生成
            strSQL = ""
            ' In dialog mode the text starts at the column list, so FRM_FK02_001 receives the
            ' statement without a leading SELECT keyword; only direct mode prefixes it here.
            If PI_ShowDisp = False Then
                strSQL = strSQL & "SELECT"
            End If
            strSQL = strSQL & " *, "
            ' The enum value is concatenated as its number, so the CASE compares KOZA_SYU with
            ' that number; every other value, NULL included, falls to ELSE and is labelled '普通'.
            strSQL = strSQL & " CASE KO.KOZA_SYU WHEN " & FKDef.genmKozaSyu.Toza & " THEN '当座' ELSE '普通' END AS KOZA_SYU_NM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M24_KOZA AS KO "
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                ' Direct mode matches the code exactly; doubling single quotes keeps a code such
                ' as O'B inside the literal as 'O''B'.
                strSQL = strSQL & " KOZA_CD = '" & Replace(PI_KozaCd, "'", "''") & "' AND"
            End If
            ' SiyoAll, the default, adds no condition, so used and unused rows both qualify.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strSQL = strSQL & " SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strSQL = strSQL & " SIYO_KBN = 0 AND"
            End If
            ' The company condition is always appended last with no trailing AND, which closes any
            ' optional condition that ended in AND. Example, direct mode with code " A1 " and
            ' SiyoOn: WHERE KOZA_CD = 'A1' AND SIYO_KBN = 1 AND KAISYA_CD = the quoted
            ' FK01.gstrKaiCd.
            strSQL = strSQL & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then

                '// フォームの表示
                genmFK02_Mode = FK02Mode.Koza
                ' The selection flag is cleared before the form opens so that a True left by an
                ' earlier lookup cannot be read as this dialog's selection.
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                objForm = New FRM_FK02_001
                ' ShowDialog blocks until the form closes, so the flag tested below reflects only
                ' what happened in this dialog.
                objForm.ShowDialog()
                objForm.Dispose()
                objForm = Nothing

                If gblnFK02_Select = True Then '//（PI_ShowDisp=TrueかつTrue）
                    intRtn = 0
                Else
                    ' 100 means the dialog closed while gblnFK02_Select was still False, that is,
                    ' with no selection.
                    intRtn = 100
                End If

            Else

                '// データセットの初期化
                usrDsFK = New DataSet

                '// データセットにデータをセットする
                enmRet = FK01.gcnnMain.ExecuteAdapter(strSQL, usrDsFK, "")
                ' A non-Ok result skips the copy: Inv returns 15 without any message, any other
                ' code sets a message and leaves -255.
                If enmRet <> Com01Def.Com01Err.Ok Then
                    If enmRet = Com01Def.Com01Err.Inv Then
                        intRtn = 15
                    Else
                        strMSG = "口座マスタの読み込みに失敗しました。"
                    End If
                    ' Err_EXIT sits at the end of the Try block, so the jump falls straight into
                    ' Finally, which disposes the DataSet and shows strMSG if set; the record
                    ' keeps its initialized values.
                    GoTo Err_EXIT
                End If

                '// データを外部参照変数に振り分ける
                With gusrFK02_Koza
                    ' Only the first row is read and the query has no ORDER BY, so with duplicate
                    ' codes the database decides which row wins. An Ok result with no rows makes
                    ' Rows(0) throw, and a NULL in a String column fails the cast; both end in
                    ' Catch and return -255 with a message.
                    .KOZA_CD = CType(usrDsFK.Tables(0).Rows(0).Item("KOZA_CD"), String).Trim
                    .BANK_CD = CType(usrDsFK.Tables(0).Rows(0).Item("BANK_CD"), String).Trim
                    .SITEN_CD = CType(usrDsFK.Tables(0).Rows(0).Item("SITEN_CD"), String).Trim
                    ' KOZA_SYU is cast to the enum without trimming; KOZA_SYU_NM comes from the
                    ' CASE expression, not from a table column.
                    .KOZA_SYU = CType(usrDsFK.Tables(0).Rows(0).Item("KOZA_SYU"), FKDef.genmKozaSyu)
                    .KOZA_SYU_NM = CType(usrDsFK.Tables(0).Rows(0).Item("KOZA_SYU_NM"), String).Trim
                    .KOZA_NO = CType(usrDsFK.Tables(0).Rows(0).Item("KOZA_NO"), String).Trim
                    .KOZA_NM = CType(usrDsFK.Tables(0).Rows(0).Item("KOZA_NM"), String).Trim
                    .BANK_KM = CType(usrDsFK.Tables(0).Rows(0).Item("BANK_KM"), String).Trim
                    .SITEN_KM = CType(usrDsFK.Tables(0).Rows(0).Item("SITEN_KM"), String).Trim
                    .KANAMEIGI = CType(usrDsFK.Tables(0).Rows(0).Item("KANAMEIGI"), String).Trim
                    .YAYOI_HJO = CType(usrDsFK.Tables(0).Rows(0).Item("YAYOI_HJO"), String).Trim
                    .BUGYO_HJO = CType(usrDsFK.Tables(0).Rows(0).Item("BUGYO_HJO"), String).Trim
                End With

                '// データセットの解放
                usrDsFK.Dispose()
                ' Clearing the variable after Dispose makes the Finally check skip it on the
                ' success path.
                usrDsFK = Nothing

                intRtn = 0

            End If

            ' Exit Try leaves the block before the label, so Err_EXIT is reached only through
            ' GoTo.
            Exit Try

Err_EXIT:
        Catch ex As Exception
            ' Frame 0 of a trace taken here is this function itself, so the message names its type
            ' and method rather than the point where the exception was raised.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

            ' Each disposal has its own Try with an empty Catch so a failure there cannot stop the
            ' other disposal, the message or the return.
            Try
                If objForm IsNot Nothing Then objForm.Dispose()
            Catch ex As Exception
            End Try

            Try
                If usrDsFK IsNot Nothing Then usrDsFK.Dispose()
            Catch ex As Exception
            End Try

            ' Only a non-Inv read failure or an exception leaves strMSG set; results 0, 15 and 100
            ' return silently.
            If strMSG <> "" Then MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        ' The return sits after End Try, so every path, including Catch, returns whatever code was
        ' last assigned.
        Return intRtn

    End Function

    '============================================================================================
    '   担当者検索
    '============================================================================================
    Public Function FK02_Search_Tanto(ByVal PI_TanCd As String, ByVal PI_ShowDisp As Boolean, Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, Optional ByVal PI_BukaCd As String = "", Optional ByVal PI_JigyouCd As String = "") As Integer

        ' Staff lookup: the staff row is joined to its department, that department's business site
        ' and the site's warehouse, so one call also yields the related codes and names. PI_BukaCd
        ' and PI_JigyouCd are used only in dialog mode.
        Dim strSQL As String                    '// SQL分
        Dim usrDsFK As DataSet
        Dim strMSG As String                    '// MSG文字列
        Dim intRtn As Integer                   '// 関数戻り値
        Dim enmRet As Com01Def.Com01Err

        Dim objForm As FRM_FK02_002
        usrDsFK = Nothing
        objForm = Nothing
        intRtn = -255
        strMSG = ""

        Try
            PI_TanCd = Trim(PI_TanCd)
            PI_BukaCd = Trim(PI_BukaCd)
            PI_JigyouCd = Trim(PI_JigyouCd)

            '// 初期化
            gusrFK02_Tanto.Initialize()

            '// SQL生成
            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " TN.TAN_CD, "
            strSQL = strSQL & " TN.TAN_NM, "
            strSQL = strSQL & " TN.TAN_RM, "
            strSQL = strSQL & " TN.BUKA_CD, "
            strSQL = strSQL & " TN.PASS, "
            ' These columns come from LEFT JOINs and are NULL when a link is missing; IsNull turns
            ' them into '' so the String casts below do not fail.
            strSQL = strSQL & " IsNull(BK.BUKA_RM, '') AS BUKA_RM, "
            strSQL = strSQL & " IsNull(BK.JIGYOU_CD, '') AS JIGYOU_CD, "
            strSQL = strSQL & " IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, "
            strSQL = strSQL & " IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM "
            strSQL = strSQL & ", IsNull(SO.SOUKO_CD, '') AS SOUKO_CD "
            strSQL = strSQL & ", IsNull(SO.SOUKO_RM, '') AS SOUKO_RM "
            ' When no warehouse row joins, SOUKO_KBN gets the number of genmSoukoKbn.Jisya instead
            ' of NULL, so the enum cast below always has a value.
            strSQL = strSQL & ", IsNull(SO.SOUKO_KBN, " & FKDef.genmSoukoKbn.Jisya & ") AS SOUKO_KBN "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M29_TANTO AS TN "
            ' Each join also matches KAISYA_CD, keeping the chain inside the staff row's company;
            ' LEFT JOIN keeps the staff row even when a department, site or warehouse is absent.
            strSQL = strSQL & " LEFT JOIN M28_BUKA AS BK ON "
            strSQL = strSQL & " BK.BUKA_CD = TN.BUKA_CD AND "
            strSQL = strSQL & " BK.KAISYA_CD = TN.KAISYA_CD "
            strSQL = strSQL & " LEFT JOIN M20_JIGYOUSYO AS JG ON "
            strSQL = strSQL & " JG.JIGYOU_CD = BK.JIGYOU_CD AND "
            strSQL = strSQL & " JG.KAISYA_CD = BK.KAISYA_CD "
            strSQL = strSQL & " LEFT JOIN M50_SOUKO AS SO ON "
            strSQL = strSQL & " SO.SOUKO_CD = JG.SOUKO_CD AND "
            strSQL = strSQL & " SO.KAISYA_CD = JG.KAISYA_CD "
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                strSQL = strSQL & " TN.TAN_CD = '" & Replace(PI_TanCd, "'", "''") & "' AND"
            End If
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strSQL = strSQL & " TN.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strSQL = strSQL & " TN.SIYO_KBN = 0 AND"
            End If
            ' KAISYA_CD exists in every joined table, so this and the other conditions are
            ' qualified with TN to stay unambiguous and filter on the staff row itself.
            strSQL = strSQL & " TN.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then

                '// フォームの表示
                genmFK02_Mode = FK02Mode.Tanto
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                ' The initial code and the caller's department and site codes are set after
                ' Initialize, so they are still in place while the dialog runs.
                gstrFK02_InitCd = PI_TanCd
                gusrFK02_Tanto.BUKA_CD = PI_BukaCd
                gusrFK02_Tanto.JIGYOU_CD = PI_JigyouCd
                objForm = New FRM_FK02_002
                objForm.ShowDialog()
                objForm.Dispose()
                objForm = Nothing

                If gblnFK02_Select = True Then '//（PI_ShowDisp=TrueかつTrue）
                    intRtn = 0
                Else
                    intRtn = 100
                End If

            Else

                '// データセットの初期化
                usrDsFK = New DataSet

                '// データセットにデータをセットする
                enmRet = FK01.gcnnMain.ExecuteAdapter(strSQL, usrDsFK, "")
                ' Same outcome rules as the account lookup: Inv gives 15 without a message, other
                ' failures give -255 with one.
                If enmRet <> Com01Def.Com01Err.Ok Then
                    If enmRet = Com01Def.Com01Err.Inv Then
                        intRtn = 15
                    Else
                        strMSG = "担当者マスタの読み込みに失敗しました。"
                    End If
                    GoTo Err_EXIT
                End If

                '// データを外部参照変数に振り分ける
                With gusrFK02_Tanto
                    ' The TN columns are not wrapped in IsNull, so a NULL in any of them ends in
                    ' Catch with -255; an Ok result with no rows does the same through Rows(0).
                    .TAN_CD = CType(usrDsFK.Tables(0).Rows(0).Item("TAN_CD"), String).Trim
                    .TAN_NM = CType(usrDsFK.Tables(0).Rows(0).Item("TAN_NM"), String).Trim
                    .TAN_RM = CType(usrDsFK.Tables(0).Rows(0).Item("TAN_RM"), String).Trim
                    .BUKA_CD = CType(usrDsFK.Tables(0).Rows(0).Item("BUKA_CD"), String).Trim
                    .BUKA_RM = CType(usrDsFK.Tables(0).Rows(0).Item("BUKA_RM"), String).Trim
                    .JIGYOU_CD = CType(usrDsFK.Tables(0).Rows(0).Item("JIGYOU_CD"), String).Trim
                    .JIGYOU_NM = CType(usrDsFK.Tables(0).Rows(0).Item("JIGYOU_NM"), String).Trim
                    .JIGYOU_RM = CType(usrDsFK.Tables(0).Rows(0).Item("JIGYOU_RM"), String).Trim
                    .SOUKO_CD = CType(usrDsFK.Tables(0).Rows(0).Item("SOUKO_CD"), String).Trim
                    .SOUKO_RM = CType(usrDsFK.Tables(0).Rows(0).Item("SOUKO_RM"), String).Trim
                    .SOUKO_KBN = CType(usrDsFK.Tables(0).Rows(0).Item("SOUKO_KBN"), FKDef.genmSoukoKbn)
                    .PASS = CType(usrDsFK.Tables(0).Rows(0).Item("PASS"), String).Trim
                End With

                '// データセットの解放
                usrDsFK.Dispose()
                usrDsFK = Nothing

                intRtn = 0

            End If

            Exit Try

Err_EXIT:
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

            Try
                If objForm IsNot Nothing Then objForm.Dispose()
            Catch ex As Exception
            End Try

            Try
                If usrDsFK IsNot Nothing Then usrDsFK.Dispose()
            Catch ex As Exception
            End Try

            If strMSG <> "" Then MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return intRtn

    End Function

    '============================================================================================
    '   部課検索
    '============================================================================================
    Public Function FK02_Search_Buka(ByVal PI_BukaCd As String, ByVal PI_ShowDisp As Boolean, Optional ByVal PI_JigyouCd As String = "") As Integer

        ' Department lookup: there is no SIYO_KBN filter, so used and unused departments both
        ' match; PI_JigyouCd matters only in dialog mode.
        Dim strSQL As String                    '// SQL分
        Dim usrDsFK As DataSet
        Dim strMSG As String                    '// MSG文字列
        Dim intRtn As Integer                   '// 関数戻り値
        Dim enmRet As Com01Def.Com01Err

        Dim objForm As FRM_FK02_002

        usrDsFK = Nothing
        objForm = Nothing
        intRtn = -255
        strMSG = ""

        Try

            PI_BukaCd = Trim(PI_BukaCd)
            PI_JigyouCd = Trim(PI_JigyouCd)

            '// 初期化
            gusrFK02_Buka.Initialize()

            '// SQL生成
            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " BUKA_CD, "
            strSQL = strSQL & " BUKA_RM, "
            strSQL = strSQL & " BUKA_NM, "
            strSQL = strSQL & " JIGYOU_CD "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M28_BUKA "
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                strSQL = strSQL & " BUKA_CD = '" & Replace(PI_BukaCd, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then

                '// フォームの表示
                genmFK02_Mode = FK02Mode.Buka
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gstrFK02_InitCd = PI_BukaCd

                ' The site code goes into the department record after Initialize, so it is present
                ' there while the dialog runs.
                gusrFK02_Buka.JIGYOU_CD = PI_JigyouCd

                objForm = New FRM_FK02_002
                objForm.ShowDialog()
                objForm.Dispose()
                objForm = Nothing

                If gblnFK02_Select = True Then '//（PI_ShowDisp=TrueかつTrue）
                    intRtn = 0
                Else
                    intRtn = 100
                End If

            Else

                '// データセットの初期化
                usrDsFK = New DataSet

                '// データセットにデータをセットする
                enmRet = FK01.gcnnMain.ExecuteAdapter(strSQL, usrDsFK, "")
                If enmRet <> Com01Def.Com01Err.Ok Then
                    If enmRet = Com01Def.Com01Err.Inv Then
                        intRtn = 15
                    Else
                        strMSG = "部課マスタの読み込みに失敗しました。"
                    End If
                    GoTo Err_EXIT
                End If

                '// データを外部参照変数に振り分ける
                With gusrFK02_Buka
                    .BUKA_CD = CType(usrDsFK.Tables(0).Rows(0).Item("BUKA_CD"), String).Trim
                    .BUKA_RM = CType(usrDsFK.Tables(0).Rows(0).Item("BUKA_RM"), String).Trim
                    .BUKA_NM = CType(usrDsFK.Tables(0).Rows(0).Item("BUKA_NM"), String).Trim
                    .JIGYOU_CD = CType(usrDsFK.Tables(0).Rows(0).Item("JIGYOU_CD"), String).Trim
                End With

                '// データセットの解放
                usrDsFK.Dispose()
                usrDsFK = Nothing

                intRtn = 0

            End If

            Exit Try

Err_EXIT:
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

            Try
                If objForm IsNot Nothing Then objForm.Dispose()
            Catch ex As Exception
            End Try

            Try
                If usrDsFK IsNot Nothing Then usrDsFK.Dispose()
            Catch ex As Exception
            End Try

            If strMSG <> "" Then MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return intRtn

    End Function

    '============================================================================================
    '   事業所検索
    '============================================================================================
    Public Function FK02_Search_Jigyou(ByVal PI_JigyouCd As String, ByVal PI_ShowDisp As Boolean) As Integer

        ' Business-site lookup: takes only the code and the mode, with no usage filter and no
        ' extra filter code for the dialog.
        Dim strSQL As String                    '// SQL分
        Dim usrDsFK As DataSet
        Dim strMSG As String                    '// MSG文字列
        Dim intRtn As Integer                   '// 関数戻り値
        Dim enmRet As Com01Def.Com01Err

        Dim objForm As FRM_FK02_002

        usrDsFK = Nothing
        objForm = Nothing
        intRtn = -255
        strMSG = ""

        Try

            PI_JigyouCd = Trim(PI_JigyouCd)

            '// 初期化
            gusrFK02_Jigyou.Initialize()

            '// SQL生成
            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " JIGYOU_CD, "
            strSQL = strSQL & " JIGYOU_NM, "
            strSQL = strSQL & " JIGYOU_RM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M20_JIGYOUSYO "
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                strSQL = strSQL & " JIGYOU_CD = '" & Replace(PI_JigyouCd, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ' The dialog path mirrors the other lookups: mode, cleared flag, SQL and initial code
            ' are set before the modal form opens, and 0 or 100 follows from the flag.
            If PI_ShowDisp = True Then

                '// フォームの表示
                genmFK02_Mode = FK02Mode.Jigyou
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gstrFK02_InitCd = PI_JigyouCd
                objForm = New FRM_FK02_002
                objForm.ShowDialog()
                objForm.Dispose()
                objForm = Nothing

                If gblnFK02_Select = True Then '//（PI_ShowDisp=TrueかつTrue）
                    intRtn = 0
                Else
                    intRtn = 100
                End If

            Else

                '// データセットの初期化
                usrDsFK = New DataSet

                '// データセットにデータをセットする
                enmRet = FK01.gcnnMain.ExecuteAdapter(strSQL, usrDsFK, "")
                If enmRet <> Com01Def.Com01Err.Ok Then
                    If enmRet = Com01Def.Com01Err.Inv Then
                        intRtn = 15
                    Else
                        strMSG = "事業所マスタの読み込みに失敗しました。"
                    End If
                    GoTo Err_EXIT
                End If

                '// データを外部参照変数に振り分ける
                With gusrFK02_Jigyou
                    .JIGYOU_CD = CType(usrDsFK.Tables(0).Rows(0).Item("JIGYOU_CD"), String).Trim
                    .JIGYOU_NM = CType(usrDsFK.Tables(0).Rows(0).Item("JIGYOU_NM"), String).Trim
                    .JIGYOU_RM = CType(usrDsFK.Tables(0).Rows(0).Item("JIGYOU_RM"), String).Trim
                End With

                '// データセットの解放
                usrDsFK.Dispose()
                usrDsFK = Nothing

                intRtn = 0

            End If

            Exit Try

Err_EXIT:
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

            Try
                If objForm IsNot Nothing Then objForm.Dispose()
            Catch ex As Exception
            End Try

            Try
                If usrDsFK IsNot Nothing Then usrDsFK.Dispose()
            Catch ex As Exception
            End Try

            If strMSG <> "" Then MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return intRtn

    End Function

    '============================================================================================
    '   倉庫検索
    '============================================================================================
    Public Function FK02_Search_Souko(ByVal PI_SoukoCd As String, ByVal PI_ShowDisp As Boolean, Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, Optional ByVal PI_JigyouCd As String = "") As Integer

        ' Warehouse lookup: reads M50_SOUKO alone, with the same optional SIYO_KBN filter as the
        ' account and staff lookups; PI_JigyouCd is used only in dialog mode.
        Dim strSQL As String                    '// SQL分
        Dim usrDsFK As DataSet
        Dim strMSG As String                    '// MSG文字列
        Dim intRtn As Integer                   '// 関数戻り値
        Dim enmRet As Com01Def.Com01Err

        Dim objForm As FRM_FK02_002

        usrDsFK = Nothing
        objForm = Nothing
        intRtn = -255
        strMSG = ""

        Try
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_JigyouCd = Trim(PI_JigyouCd)

            '// 初期化
            gusrFK02_Souko.Initialize()

            '// SQL生成
            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " SO.SOUKO_CD, "
            strSQL = strSQL & " SO.SOUKO_NM, "
            strSQL = strSQL & " SO.SOUKO_RM, "
            strSQL = strSQL & " SO.JIGYOU_CD, "
            strSQL = strSQL & " SO.SOUKO_BNR_CD, "
            strSQL = strSQL & " SO.EIG_TNT_CD, "
            strSQL = strSQL & " SO.SOUKO_KBN "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M50_SOUKO AS SO "
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                strSQL = strSQL & " SO.SOUKO_CD = '" & Replace(PI_SoukoCd, "'", "''") & "' AND"
            End If
            ' The SO qualifier is not needed for ambiguity here, since only one table is read; the
            ' conditions still chain with AND and close on the company condition.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strSQL = strSQL & " SO.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strSQL = strSQL & " SO.SIYO_KBN = 0 AND"
            End If
            strSQL = strSQL & " SO.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp = True Then

                '// フォームの表示
                genmFK02_Mode = FK02Mode.Souko
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gstrFK02_InitCd = PI_SoukoCd
                ' The site code is put into gusrFK02_Souko after Initialize, so it is present in
                ' the record while the dialog runs.
                gusrFK02_Souko.JIGYOU_CD = PI_JigyouCd
                objForm = New FRM_FK02_002
                objForm.ShowDialog()
                objForm.Dispose()
                objForm = Nothing

                If gblnFK02_Select = True Then '//（PI_ShowDisp=TrueかつTrue）
                    intRtn = 0
                Else
                    intRtn = 100
                End If

            Else

                '// データセットの初期化
                usrDsFK = New DataSet

                '// データセットにデータをセットする
                enmRet = FK01.gcnnMain.ExecuteAdapter(strSQL, usrDsFK, "")
                If enmRet <> Com01Def.Com01Err.Ok Then
                    If enmRet = Com01Def.Com01Err.Inv Then
                        intRtn = 15
                    Else
                        strMSG = "倉庫マスタの読み込みに失敗しました。"
                    End If
                    GoTo Err_EXIT
                End If

                '// データを外部参照変数に振り分ける
                With gusrFK02_Souko
                    .SOUKO_CD = CType(usrDsFK.Tables(0).Rows(0).Item("SOUKO_CD"), String).Trim
                    .SOUKO_NM = CType(usrDsFK.Tables(0).Rows(0).Item("SOUKO_NM"), String).Trim
                    .SOUKO_RM = CType(usrDsFK.Tables(0).Rows(0).Item("SOUKO_RM"), String).Trim
                    .JIGYOU_CD = CType(usrDsFK.Tables(0).Rows(0).Item("JIGYOU_CD"), String).Trim
                    .SOUKO_BNR_CD = CType(usrDsFK.Tables(0).Rows(0).Item("SOUKO_BNR_CD"), String).Trim
                    .EIG_TNT_CD = CType(usrDsFK.Tables(0).Rows(0).Item("EIG_TNT_CD"), String).Trim
                    ' SOUKO_KBN is cast to the enum directly; unlike the staff query there is no
                    ' IsNull default, so a NULL here ends in Catch with -255.
                    .SOUKO_KBN = CType(usrDsFK.Tables(0).Rows(0).Item("SOUKO_KBN"), FKDef.genmSoukoKbn)
                End With

                '// データセットの解放
                usrDsFK.Dispose()
                usrDsFK = Nothing

                intRtn = 0

            End If

            Exit Try

Err_EXIT:
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

            Try
                If objForm IsNot Nothing Then objForm.Dispose()
            Catch ex As Exception
            End Try

            Try
                If usrDsFK IsNot Nothing Then usrDsFK.Dispose()
            Catch ex As Exception
            End Try

            If strMSG <> "" Then MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        ' Example: a direct call with code " W1 " that reads one row matches SOUKO_CD = 'W1',
        ' fills gusrFK02_Souko and returns 0.
        Return intRtn

    End Function

End Module
