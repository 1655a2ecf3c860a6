Imports System.Threading
''' <summary>
''' The start of M63 (請求先残高登録), as the menu starts it: FkHb_M63.exe "KaiCd InpMan Tanmatu TanmatuName";
''' with what the import dialog FRM_M63_003 reads and writes: the customer class, the balances read
''' from the file (m_updZanList, one m_usrOneData a line), its progress dialog, and FncKousinZan,
''' which writes them.
''' </summary>
Module MDL_M63_Main

    Public Const C_MSGBOX_TITLE As String = "請求先残高登録"
    Public Const C_PG_ID As String = "M63"

    Public m_clsToksk As CLS_M32_Toksk                          '得意先（請求先残高）
    Public m_usrOneData As CLS_M32_Toksk.gtypSeqskZan           'インポートの１行
    Public m_updZanList As List(Of CLS_M32_Toksk.gtypSeqskZan)  'インポートする残高
    Public m_frmSyori As FRM_COM09_001                          '処理中の表示

    Private m_mutex As Mutex

    Public Sub Main()
        Dim strMsg As String = ""
        Dim blnMutex As Boolean = False
        Try
            '二重起動チェック
            m_mutex = New Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            blnMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            If FK01_Initialize(True, strMsg) <> 0 Then Exit Sub
            FK01_WriteOpeLog("起動", "")

            Using objForm As New FRM_M63_001
                Application.Run(objForm)
            End Using

            FK01_Finalize()
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace(ex, False).GetFrame(0).GetMethod.ToString
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If blnMutex Then m_mutex.ReleaseMutex()
        End Try
    End Sub

    ''' <summary>
    ''' 残高更新: writes every balance of m_updZanList into M63_SEQSK_ZAN in one transaction, only the
    ''' items that m_clsToksk.m_zanTrkSiji names (a billing customer without a row gets one).
    ''' </summary>
    ''' <returns>0:正常 -255:エラー（PO_ErrMsg）</returns>
    Public Function FncKousinZan(ByRef PO_ErrMsg As String) As Integer
        Dim blnTran As Boolean = False
        Dim intRtn As Integer = -255
        Try
            PO_ErrMsg = ""
            Dim sets As New List(Of String)
            With m_clsToksk.m_zanTrkSiji
                If .importST_URZN_YMD Then sets.Add("ST_URZN_YMD = @p2")
                If .importST_URZN_KIN Then sets.Add("ST_URZN_KIN = @p3")
                If .importST_SEZN_YMD Then sets.Add("ST_SEZN_YMD = @p4")
                If .importST_SEZN_KIN Then sets.Add("ST_SEZN_KIN = @p5")
            End With
            If gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTran = True
            For Each zan As CLS_M32_Toksk.gtypSeqskZan In m_updZanList
                Dim vals() As Object = {gstrKaiCd, zan.CD, zan.ST_URZN_YMD, zan.ST_URZN_KIN, zan.ST_SEZN_YMD, zan.ST_SEZN_KIN}
                Dim strUpd As String = "UPDATE M63_SEQSK_ZAN SET " & String.Join(", ", sets) & ", CNTER = CNTER + 1 WHERE KAISYA_CD = @p0 AND SEQSK_CD = @p1"
                Dim rows As Integer = 0
                Dim err As Com01Def.Com01Err = gcnnMain.RunSql(strUpd, rows, vals)
                If err >= 0 AndAlso rows = 0 Then
                    err = gcnnMain.RunSql("INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD) VALUES (@p0, @p1)", rows, vals)
                    If err >= 0 Then err = gcnnMain.RunSql(strUpd, rows, vals)
                End If
                If err < 0 Then
                    PO_ErrMsg = "請求先残高の更新に失敗しました。（請求先コード: " & zan.CD & "）"
                    Exit Try
                End If
            Next
            gcnnMain.Commit()
            blnTran = False
            intRtn = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ToString
        Finally
            If blnTran Then gcnnMain.RollBack()
        End Try
        Return intRtn
    End Function

End Module
