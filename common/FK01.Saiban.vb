''' <summary>
''' 採番: data and slip numbers from the numbering master C03_SAIBAN. Each slip class (伝票分類:
''' "0" 発注, "1" 仕入, "5" 売上, "7" 入出庫, "A" 修理, "T" 追跡 ...) has a parent row (KIKAN '')
''' with the numbering method, the data-number range of this site and the last data number (and
''' the last slip number when numbered for ever); monthly and yearly slip numbers are counted in
''' one row per period (KIKAN yyyyMM or yyyy).
''' A data number runs from MIN_NO up to MAX_NO (0: up to GC_DATA_NO_MAX). A slip number is
''' typed in (Nyuryoku), or yyMM + 5 digits (Tuki), yy + 7 digits (Nen), or a plain running
''' number (EikyuRenban).
''' </summary>
Partial Public Module FK01

    ''' <summary>採番結果</summary>
    Public Structure typSaiban
        ''' <summary>伝票番号の採番方法</summary>
        Public SAIBANHOU As FKDef.genmSaibanHou
        ''' <summary>データNo</summary>
        Public DATA_NO As Integer
        ''' <summary>伝票No（採番方法が入力のときは 0）</summary>
        Public DEN_NO As Integer
        ''' <summary>データNoの採番範囲（最小）</summary>
        Public MIN_NO As Integer
        ''' <summary>データNoの採番範囲（最大、0:上限なし）</summary>
        Public MAX_NO As Integer
    End Structure

    Private Const C_SAIBAN_TUKI_SEQ_MAX As Integer = 99999
    Private Const C_SAIBAN_NEN_SEQ_MAX As Integer = 9999999

    ''' <summary>
    ''' Numbers a new slip of class PI_DenBnr dated PI_DenYmd. With PI_UpdFl the numbers are
    ''' taken (counters in C03_SAIBAN advanced, inside the caller's transaction if any); without
    ''' it the numbers the next slip would get are only read (for display). Returns 0, or -255
    ''' with PO_ErrMsg (class not in the numbering master, range used up, database error).
    ''' </summary>
    ''' <param name="PI_UpdFl">True:採番する False:次の番号を参照する</param>
    ''' <param name="PI_DenBnr">伝票分類</param>
    ''' <param name="PI_DenYmd">伝票日付（yyyyMMdd または yyyy/MM/dd）</param>
    Public Function FK01_GetSaiban(ByVal PI_UpdFl As Boolean, ByVal PI_DenBnr As String, ByVal PI_DenYmd As String,
                                   ByRef PO_SaibanHou As FKDef.genmSaibanHou, ByRef PO_DataNo As Integer, ByRef PO_DenNo As Integer,
                                   ByRef PO_ErrMsg As String, ByRef PO_MinNo As Integer, ByRef PO_MaxNo As Integer) As Integer
        PO_ErrMsg = ""
        PO_DenNo = 0
        Try
            Dim dtDen As Date
            If Not TryYmd(PI_DenYmd, dtDen) Then
                PO_ErrMsg = "採番する伝票の日付が正しくありません。（" & PI_DenYmd & "）"
                Return -255
            End If
            If GetSaibanOya(PI_UpdFl, PI_DenBnr, PO_SaibanHou, PO_DataNo, PO_ErrMsg, PO_MinNo, PO_MaxNo) <> 0 Then Return -255

            Select Case PO_SaibanHou
                Case FKDef.genmSaibanHou.Nyuryoku
                    PO_DenNo = 0
                Case FKDef.genmSaibanHou.EikyuRenban
                    Dim lngDenNo As Long = 0
                    If NextSaibanDenNo(PI_UpdFl, PI_DenBnr, "", lngDenNo, PO_ErrMsg) <> 0 Then Return -255
                    If lngDenNo > FKDef.GC_DATA_NO_MAX Then
                        PO_ErrMsg = "伝票Noが上限に達したため採番できません。（伝票分類[" & PI_DenBnr & "]）"
                        Return -255
                    End If
                    PO_DenNo = CInt(lngDenNo)
                Case FKDef.genmSaibanHou.Tuki, FKDef.genmSaibanHou.Nen
                    Dim blnTuki As Boolean = (PO_SaibanHou = FKDef.genmSaibanHou.Tuki)
                    Dim strKikan As String = dtDen.ToString(If(blnTuki, "yyyyMM", "yyyy"), Globalization.CultureInfo.InvariantCulture)
                    Dim lngSeq As Long = 0
                    If NextSaibanDenNo(PI_UpdFl, PI_DenBnr, strKikan, lngSeq, PO_ErrMsg) <> 0 Then Return -255
                    If lngSeq > If(blnTuki, C_SAIBAN_TUKI_SEQ_MAX, C_SAIBAN_NEN_SEQ_MAX) Then
                        PO_ErrMsg = If(blnTuki, "月", "年") & "の伝票Noが上限に達したため採番できません。（伝票分類[" & PI_DenBnr & "]　期間[" & strKikan & "]）"
                        Return -255
                    End If
                    If blnTuki Then
                        PO_DenNo = (dtDen.Year Mod 100) * 10000000 + dtDen.Month * 100000 + CInt(lngSeq)
                    Else
                        PO_DenNo = (dtDen.Year Mod 100) * 10000000 + CInt(lngSeq)
                    End If
                Case Else
                    PO_ErrMsg = "採番管理マスタの採番方法が正しくありません。（伝票分類[" & PI_DenBnr & "]）"
                    Return -255
            End Select
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK01" & vbCrLf & "FK01_GetSaiban"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' Numbering from the parent row of slip class PI_DenBnr only: its numbering method, the
    ''' data-number range and the next data number (taken with PI_UpdFl, only read without).
    ''' Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function FK01_GetSaiban_Oya(ByVal PI_UpdFl As Boolean, ByVal PI_DenBnr As String, ByRef PO_SaibanHou As FKDef.genmSaibanHou,
                                       ByRef PO_DataNo As Integer, ByRef PO_ErrMsg As String, ByRef PO_MinNo As Integer, ByRef PO_MaxNo As Integer) As Integer
        PO_ErrMsg = ""
        Try
            Return GetSaibanOya(PI_UpdFl, PI_DenBnr, PO_SaibanHou, PO_DataNo, PO_ErrMsg, PO_MinNo, PO_MaxNo)
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK01" & vbCrLf & "FK01_GetSaiban_Oya"
            Return -255
        End Try
    End Function

    Private Function GetSaibanOya(ByVal PI_UpdFl As Boolean, ByVal PI_DenBnr As String, ByRef PO_SaibanHou As FKDef.genmSaibanHou,
                                  ByRef PO_DataNo As Integer, ByRef PO_ErrMsg As String, ByRef PO_MinNo As Integer, ByRef PO_MaxNo As Integer) As Integer
        PI_DenBnr = Trim(PI_DenBnr)
        If PI_UpdFl Then
            ' The update takes the row lock first, so two slips never get the same number.
            Dim intRows As Integer = 0
            Select Case gcnnMain.RunSql("UPDATE C03_SAIBAN SET DATA_NO = CASE WHEN DATA_NO < MIN_NO THEN MIN_NO ELSE DATA_NO + 1 END," &
                                        " MNT_YMD = GETDATE(), INPMAN = @p2, CNTER = CNTER + 1" &
                                        " WHERE KAISYA_CD = @p0 AND DEN_BNR = @p1 AND KIKAN = ''", intRows, gstrKaiCd, PI_DenBnr, gstrInpMan)
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で採番中のため、採番できませんでした。しばらくしてから再度実行して下さい。（伝票分類[" & PI_DenBnr & "]）"
                    Return -255
                Case Else
                    PO_ErrMsg = "採番管理マスタの更新に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
            End Select
            If intRows = 0 Then
                PO_ErrMsg = "採番管理マスタに伝票分類[" & PI_DenBnr & "]が登録されていません。"
                Return -255
            End If
        End If

        Dim ds As New DataSet
        Select Case gcnnMain.ExecuteAdapter("SELECT SAIBANHOU, MIN_NO, MAX_NO, DATA_NO FROM C03_SAIBAN WHERE KAISYA_CD = @p0 AND DEN_BNR = @p1 AND KIKAN = ''",
                                            ds, "", gstrKaiCd, PI_DenBnr)
            Case Com01Def.Com01Err.Ok
            Case Com01Def.Com01Err.Inv
                PO_ErrMsg = "採番管理マスタに伝票分類[" & PI_DenBnr & "]が登録されていません。"
                Return -255
            Case Else
                PO_ErrMsg = "採番管理マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                Return -255
        End Select
        Dim dr As DataRow = ds.Tables(0).Rows(0)
        PO_SaibanHou = CType(CInt(dr("SAIBANHOU")), FKDef.genmSaibanHou)
        PO_MinNo = CInt(dr("MIN_NO"))
        PO_MaxNo = CInt(dr("MAX_NO"))
        Dim lngDataNo As Long = CLng(dr("DATA_NO"))
        If Not PI_UpdFl Then lngDataNo = If(lngDataNo < PO_MinNo, PO_MinNo, lngDataNo + 1)
        If lngDataNo < FKDef.GC_DATA_NO_MIN Then lngDataNo = FKDef.GC_DATA_NO_MIN
        Dim lngMax As Long = If(PO_MaxNo <> 0, PO_MaxNo, FKDef.GC_DATA_NO_MAX)
        If lngDataNo > lngMax Then
            If PI_UpdFl Then
                gcnnMain.RunSql("UPDATE C03_SAIBAN SET DATA_NO = @p2 WHERE KAISYA_CD = @p0 AND DEN_BNR = @p1 AND KIKAN = ''", 0, gstrKaiCd, PI_DenBnr, lngMax)
            End If
            PO_ErrMsg = "データNoが採番範囲の上限（" & Format(lngMax, "#,##0") & "）に達したため採番できません。（伝票分類[" & PI_DenBnr & "]）" & vbCrLf &
                        "システム担当者に連絡して下さい。"
            Return -255
        End If
        PO_DataNo = CInt(lngDataNo)
        Return 0
    End Function

    ''' <summary>
    ''' The next slip-number counter of PI_DenBnr for period PI_Kikan ("" for the parent row):
    ''' taken with PI_UpdFl (the period row is added when it is the period's first slip), only
    ''' read without.
    ''' </summary>
    Private Function NextSaibanDenNo(ByVal PI_UpdFl As Boolean, ByVal PI_DenBnr As String, ByVal PI_Kikan As String,
                                     ByRef PO_Seq As Long, ByRef PO_ErrMsg As String) As Integer
        PI_DenBnr = Trim(PI_DenBnr)
        If PI_UpdFl Then
            For intTry As Integer = 1 To 2
                Dim intRows As Integer = 0
                If gcnnMain.RunSql("UPDATE C03_SAIBAN SET DEN_NO = DEN_NO + 1, MNT_YMD = GETDATE(), INPMAN = @p3, CNTER = CNTER + 1" &
                                   " WHERE KAISYA_CD = @p0 AND DEN_BNR = @p1 AND KIKAN = @p2", intRows, gstrKaiCd, PI_DenBnr, PI_Kikan, gstrInpMan) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "採番管理マスタの更新に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
                End If
                If intRows > 0 Then Exit For
                Select Case gcnnMain.RunSql("INSERT INTO C03_SAIBAN (KAISYA_CD, DEN_BNR, KIKAN, SAIBANHOU, MIN_NO, MAX_NO, DATA_NO, DEN_NO, TRK_YMD, MNT_YMD, INPMAN, CNTER)" &
                                            " SELECT KAISYA_CD, DEN_BNR, @p2, SAIBANHOU, 0, 0, 0, 1, GETDATE(), GETDATE(), @p3, 0" &
                                            " FROM C03_SAIBAN WHERE KAISYA_CD = @p0 AND DEN_BNR = @p1 AND KIKAN = ''", intRows, gstrKaiCd, PI_DenBnr, PI_Kikan, gstrInpMan)
                    Case Com01Def.Com01Err.Ok
                        If intRows > 0 Then Exit For
                        PO_ErrMsg = "採番管理マスタに伝票分類[" & PI_DenBnr & "]が登録されていません。"
                        Return -255
                    Case Com01Def.Com01Err.PrKeyErr
                        ' Added by another terminal at the same moment: count up that row.
                    Case Else
                        PO_ErrMsg = "採番管理マスタの更新に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                        Return -255
                End Select
            Next
        End If

        Dim ds As New DataSet
        Select Case gcnnMain.ExecuteAdapter("SELECT DEN_NO FROM C03_SAIBAN WHERE KAISYA_CD = @p0 AND DEN_BNR = @p1 AND KIKAN = @p2",
                                            ds, "", gstrKaiCd, PI_DenBnr, PI_Kikan)
            Case Com01Def.Com01Err.Ok
                PO_Seq = CLng(ds.Tables(0).Rows(0)("DEN_NO"))
                If Not PI_UpdFl Then PO_Seq += 1
            Case Com01Def.Com01Err.Inv
                If PI_UpdFl Then
                    PO_ErrMsg = "採番管理マスタに伝票分類[" & PI_DenBnr & "]が登録されていません。"
                    Return -255
                End If
                PO_Seq = 1
            Case Else
                PO_ErrMsg = "採番管理マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                Return -255
        End Select
        Return 0
    End Function

End Module
