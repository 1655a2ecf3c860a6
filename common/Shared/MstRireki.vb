Option Strict On
Option Explicit On

''' <summary>
''' マスタ履歴照会（得意先 MR32・仕入先 MR42・商品 MR52）の共通：起動と履歴の読み込み
''' </summary>
''' <remarks>
''' A history table (MR32_TOKSK_LOG, MR42_SIRSK_LOG, MR52_HIN_LOG) holds a copy of the master row
''' per entry: LOG_FL 0 新規, 1 変更前, 2 変更後, 3 削除 (MstDef.defLogFl), NEW_CNTER the counter
''' that the change gave the row. The screens read the entries (新規, 変更前, 削除) from the table
''' "Main", oldest first, and a change's after-image from "Sub" by CNTER = NEW_CNTER.
''' </remarks>
Public Module MstRireki

    ''' <summary>
    ''' 照会プログラムの起動（二重起動の確認、共通初期処理、画面の表示、終了処理）
    ''' </summary>
    ''' <param name="PI_PgID">プログラムID</param>
    ''' <param name="PI_Title">メッセージのタイトル</param>
    ''' <param name="PI_NewForm">画面を作る関数</param>
    Public Sub RunMain(ByVal PI_PgID As String, ByVal PI_Title As String, ByVal PI_NewForm As Func(Of Form))
        Dim strMsg As String = ""
        ' The key is the exe's full path without backslashes (a backslash in a mutex name is read
        ' as a namespace prefix).
        Dim strKeyName As String = Replace(Application.ExecutablePath, "\", "")
        Using objMutex As New System.Threading.Mutex(False, strKeyName)
            If Not objMutex.WaitOne(0, False) Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            Try
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)
                FK01.gstrPgID = PI_PgID
                If FK01.FK01_Initialize(True, strMsg) <> 0 Then Exit Try
                FK01.FK01_WriteOpeLog("起動", "")
                Using objFrm As Form = PI_NewForm()
                    If objFrm.DialogResult <> DialogResult.Abort Then
                        Application.Run(objFrm)
                    End If
                End Using
                FK01.FK01_Finalize()
            Catch ex As Exception
                strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ToString
            Finally
                objMutex.ReleaseMutex()
            End Try
        End Using
        If strMsg <> "" Then
            MessageBox.Show(strMsg, PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' 1件のコードの履歴を "Main"（新規・変更前・削除、古い順）と "Sub"（変更後）に読む
    ''' </summary>
    ''' <param name="PI_Select">SELECT 文（履歴テーブルの別名 L、条件は WHERE L.KAISYA_CD = @p0 AND コード = @p1 まで）</param>
    ''' <param name="PI_Cd">コード</param>
    ''' <param name="PO_Ds">読み込み先（前の内容は消す。Tables(0) が "Main"）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常（履歴なしは Main が0件） -255:エラー</returns>
    Public Function GetRireki(ByVal PI_Select As String, ByVal PI_Cd As String, ByRef PO_Ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        PO_Ds = New DataSet
        ' An entry's registration time, then its counter and kind keep the order of the entries
        ' (a code deleted and registered again starts a new registration time).
        For Each typSql As String() In New String()() {
                New String() {"Main", " AND L.LOG_FL <> " & CInt(MstDef.defLogFl.UpdAfter) & " ORDER BY L.TRK_YMD, L.NEW_CNTER, L.LOG_FL"},
                New String() {"Sub", " AND L.LOG_FL = " & CInt(MstDef.defLogFl.UpdAfter) & " ORDER BY L.TRK_YMD, L.CNTER"}}
            Dim ret As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(PI_Select & typSql(1), PO_Ds, typSql(0), FK01.gstrKaiCd, Trim(PI_Cd))
            If ret <> Com01Def.Com01Err.Ok AndAlso ret <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "履歴の読み込みに失敗しました。"
                Return -255
            End If
        Next
        Return 0
    End Function

End Module
