''' <summary>
''' 権限: what a login may do in a program. A permission value (許可区分, KYOKA_KBN) holds one
''' bit per right: 1 起動, 2 照会, 4 追加, 8 修正, 16 削除, 32 印刷, 64 実行 (127 = all, 0 = none).
''' C12_PROGRAM.KYOKA_KBN is the program's value for every login; a row of the login permission
''' master M30_KENGEN (company, login, program) overrides it. Login 9999 may do everything.
''' The FK01_Kengen_Can* functions take such a value, or -1 for this program and login.
''' </summary>
Partial Public Module FK01

    Private Const C_KENGEN_USE As Integer = 1
    Private Const C_KENGEN_SYOKAI As Integer = 2
    Private Const C_KENGEN_ADD As Integer = 4
    Private Const C_KENGEN_EDIT As Integer = 8
    Private Const C_KENGEN_DELETE As Integer = 16
    Private Const C_KENGEN_PRINT As Integer = 32
    Private Const C_KENGEN_EXECUTE As Integer = 64
    Private Const C_KENGEN_ALL As Integer = 127

    ''' <summary>全権限を持つログイン（システム管理者）</summary>
    Private Const C_KENGEN_ADMIN_TAN As String = "9999"

    ''' <summary>この処理（gstrPgID と gstrInpMan）の許可区分。未読込は Nothing。</summary>
    Private m_intMyKyokaKbn As Integer?
    Private m_strMyKengenKey As String = ""

    ''' <summary>
    ''' Reads the permission value of login PI_TanCd for program PI_PgID into PO_KyokaKbn: the
    ''' M30_KENGEN row of the company if there is one, else the program's C12_PROGRAM.KYOKA_KBN,
    ''' else 0 (a program not in the program table may not be used). Login 9999 gets every right.
    ''' Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    ''' <param name="PI_PgID">プログラムID</param>
    ''' <param name="PI_TanCd">担当者コード（ログイン）</param>
    ''' <param name="PO_KyokaKbn">(OUT)許可区分</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    Public Function FK01_GetKengen(ByVal PI_PgID As String, ByVal PI_TanCd As String, ByRef PO_KyokaKbn As Integer, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        PO_KyokaKbn = 0
        Try
            PI_PgID = Trim(PI_PgID)
            PI_TanCd = Trim(PI_TanCd)
            If PI_TanCd = C_KENGEN_ADMIN_TAN Then
                PO_KyokaKbn = C_KENGEN_ALL
                Return 0
            End If

            Dim ds As New DataSet
            Select Case gcnnMain.ExecuteAdapter("SELECT KYOKA_KBN FROM M30_KENGEN WHERE KAISYA_CD = @p0 AND TAN_CD = @p1 AND PG_ID = @p2",
                                                ds, "", gstrKaiCd, PI_TanCd, PI_PgID)
                Case Com01Def.Com01Err.Ok
                    PO_KyokaKbn = CInt(ds.Tables(0).Rows(0)("KYOKA_KBN"))
                    Return 0
                Case Com01Def.Com01Err.Inv
                Case Else
                    PO_ErrMsg = "担当者権限マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
            End Select

            ds = New DataSet
            Select Case gcnnMain.ExecuteAdapter("SELECT KYOKA_KBN FROM C12_PROGRAM WHERE PG_ID = @p0", ds, "", PI_PgID)
                Case Com01Def.Com01Err.Ok
                    PO_KyokaKbn = CInt(ds.Tables(0).Rows(0)("KYOKA_KBN"))
                Case Com01Def.Com01Err.Inv
                    PO_KyokaKbn = 0
                Case Else
                    PO_ErrMsg = "プログラムマスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
            End Select
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK01" & vbCrLf & "FK01_GetKengen"
            Return -255
        End Try
    End Function

    ''' <summary>起動できるか（メニューに表示するか）</summary>
    Public Function FK01_Kengen_CanUse(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasKengen(PI_KyokaKbn, C_KENGEN_USE)
    End Function

    ''' <summary>照会（既存データの表示）ができるか</summary>
    Public Function FK01_Kengen_CanSyokai(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasKengen(PI_KyokaKbn, C_KENGEN_SYOKAI)
    End Function

    ''' <summary>追加（新規登録）ができるか</summary>
    Public Function FK01_Kengen_CanAdd(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasKengen(PI_KyokaKbn, C_KENGEN_ADD)
    End Function

    ''' <summary>修正ができるか</summary>
    Public Function FK01_Kengen_CanEdit(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasKengen(PI_KyokaKbn, C_KENGEN_EDIT)
    End Function

    ''' <summary>削除ができるか</summary>
    Public Function FK01_Kengen_CanDelete(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasKengen(PI_KyokaKbn, C_KENGEN_DELETE)
    End Function

    ''' <summary>印刷・出力ができるか</summary>
    Public Function FK01_Kengen_CanPrint(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasKengen(PI_KyokaKbn, C_KENGEN_PRINT)
    End Function

    ''' <summary>実行（一括処理・更新処理）ができるか</summary>
    Public Function FK01_Kengen_CanExecute(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasKengen(PI_KyokaKbn, C_KENGEN_EXECUTE)
    End Function

    ''' <summary>
    ''' Whether the permission value PI_KyokaKbn (-1: this program and login, read once) holds
    ''' the right PI_Bit. A value that cannot be read grants nothing.
    ''' </summary>
    Private Function HasKengen(ByVal PI_KyokaKbn As Integer, ByVal PI_Bit As Integer) As Boolean
        If PI_KyokaKbn = -1 Then PI_KyokaKbn = MyKyokaKbn()
        If PI_KyokaKbn < 0 Then Return False
        Return (PI_KyokaKbn And PI_Bit) <> 0
    End Function

    Private Function MyKyokaKbn() As Integer
        Dim strKey As String = gstrKaiCd & vbTab & gstrPgID & vbTab & gstrInpMan
        If m_intMyKyokaKbn.HasValue AndAlso m_strMyKengenKey = strKey Then Return m_intMyKyokaKbn.Value
        Dim intKbn As Integer = 0
        Dim strErrMsg As String = ""
        If FK01_GetKengen(gstrPgID, gstrInpMan, intKbn, strErrMsg) <> 0 Then
            FK01_WriteJikkoLog(strErrMsg)
            Return 0
        End If
        m_intMyKyokaKbn = intKbn
        m_strMyKengenKey = strKey
        Return intKbn
    End Function

End Module
