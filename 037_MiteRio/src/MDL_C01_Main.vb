' Starts the company-data creation program: it refuses to run a second copy by using a named
' mutex, initializes the shared FK01 layer, logs the start, and runs FRM_C01_001 as the main form.
' The public fields hold state shared with the rest of the program. Error text collected in strMsg
' is shown once in Finally. Finally also releases the mutex, but only when this instance acquired
' it.
Option Explicit On
Option Strict On

Imports MiteRio.FK01
Imports C01_CalcLogic

Module MDL_C01_Main

    Public Const C_MSGBOX_TITLE As String = "会社データ新規追加"

    ' プログラムID
    Public Const C_PG_ID As String = "C01"

    ' 操作ログ用マスタ名称定数
    Public Const C_MSTNM_TOKSK As String = "得意先マスタ"
    ''' <summary>
    ''' These master-table names are labels used for the operation log.
    ''' </summary>
    Public Const C_MSTNM_NOUNYU As String = "納入先マスタ"
    Public Const C_MSTNM_SIRSK As String = "仕入先マスタ"
    Public Const C_MSTNM_CHOKUSO As String = "直送先マスタ"
    Public Const C_MSTNM_HIN As String = "商品マスタ"
    Public Const C_MSTNM_SOUKO As String = "倉庫マスタ"
    Public Const C_MSTNM_JIGYO As String = "事業所マスタ"
    Public Const C_MSTNM_BUKA As String = "部課マスタ"
    Public Const C_MSTNM_TAN As String = "担当者マスタ"
    Public Const C_MSTNM_KOUSEIHIN As String = "構成品マスタ"
    Public Const C_MSTNM_TOKSK_BNR As String = "得意先分類マスタ"
    Public Const C_MSTNM_SIRSK_BNR As String = "仕入先分類マスタ"
    Public Const C_MSTNM_HIN_BNR As String = "商品分類マスタ"
    Public Const C_MSTNM_TANI As String = "単位マスタ"
    Public Const C_MSTNM_KEISYO As String = "敬称マスタ"
    Public Const C_MSTNM_TIKU As String = "地区マスタ"
    Public Const C_MSTNM_SOUKO_BNR As String = "倉庫分類マスタ"
    Public Const C_MSTNM_SIHARAI As String = "支払方法マスタ"
    Public Const C_MSTNM_MOKUTEKI As String = "使用目的マスタ"
    Public Const C_MSTNM_HINSYU As String = "商品種別マスタ"
    Public Const C_MSTNM_TEKIYO As String = "摘要マスタ"
    Public Const C_MSTNM_KOZA As String = "口座マスタ"
    Public Const C_MSTNM_TOKSK_TNK As String = "得意先単価マスタ"
    Public Const C_MSTNM_SIRSK_TNK As String = "仕入先単価マスタ"
    Public Const C_MSTNM_HIN_TNK As String = "数量別売上単価マスタ"
    Public Const C_MSTNM_KIKAN_TNK As String = "期間単価マスタ"
    Public Const C_MSTNM_KAISYU As String = "回収支払方法マスタ"
    Public Const C_MSTNM_INSATU_TNK As String = "印刷用商品コードマスタ"
    Public Const C_MSTNM_KIJITU As String = "期日変換マスタ"
    Public Const C_MSTNM_KENGEN As String = "担当者機能制限"
    Public Const C_MSTNM_SKIP As String = "項目スキップ設定"
    Public Const C_MSTNM_SIWAKE As String = "仕訳科目設定マスタ"


    ' 二重起動チェック用
    Dim m_mutex As System.Threading.Mutex

    ' 会社クラス
    Public m_clsKaisya As CLS_M02_Kaisya
    Public m_clsHanbNdo As CLS_C02_HanbNdo
    Public m_NewKaisyaCd As String
    Public m_NewKessanMd99 As String
    ''' <summary>
    ''' Each entry pairs a table name with the table used for its error check.
    ''' </summary>
    Public m_ListCopyMst As List(Of typeCopyMst)
    Public m_frmSyori As FRM_COM09_001 = Nothing


    ''' <summary>
    ''' These display settings start as the string "0" until other code sets them.
    ''' </summary>
    Public m_TankaSyosuDisp As String = "0"
    Public m_SurSyosuDisp As String = "0"
    Public m_JurSyosuDisp As String = "0"

    Public Structure typeCopyMst
        Dim sTableNm As String
        Dim sErrCheckTbl As String

        ''' <summary>
        ''' This resets both names so a reused structure value carries nothing over.
        ''' </summary>
        Public Sub Initialize()
            Me.sTableNm = ""
            Me.sErrCheckTbl = ""
        End Sub
    End Structure


    '**********************************************************************
    ' 機能      : メインメソッド
    ' 
    ' 返り値    : なし
    ' 
    ' 機能説明  : 初期処理を実行する
    ' 
    ' 備考      : 
    '**********************************************************************
    <STAThread()> Public Sub Main()

        Dim intRtn As Integer
        Dim strMsg As String = ""
        Dim appPath As String
        ' This stays False until WaitOne succeeds, so Finally never releases a mutex this instance
        ' does not own. Releasing an unowned mutex throws.
        Dim bCheckMutex As Boolean = False

        Try
            '二重起動チェック
            bCheckMutex = False
            ' The mutex name is built from the executable's full path with backslashes removed,
            ' because a backslash in a mutex name acts as a namespace separator.
            appPath = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, appPath)

            ' A timeout of 0 returns at once, so a second launch gets False and stops immediately
            ' instead of waiting.
            If m_mutex.WaitOne(0, False) = False Then
                bCheckMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", MDL_C01_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
                Exit Sub
            Else
                bCheckMutex = True
            End If

            ' These calls must run before any form is constructed, which happens at FRM_C01_001
            ' below.
            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

            'プログラムID設定
            gstrPgID = C_PG_ID

            '初期処理
            intRtn = FK01.FK01_Initialize(True, strMsg)

            'エラーの場合は戻す
            If Not (intRtn.Equals(0)) Then
                System.Windows.Forms.MessageBox.Show(strMsg, MDL_C01_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Clearing strMsg keeps Finally from showing the same message a second time after
                ' Exit Sub.
                strMsg = ""
                Exit Sub
            End If

            'ログ出力
            FK01.FK01_WriteOpeLog("起動", "")


            Dim frmForm As FRM_C01_001 = New FRM_C01_001

            ' 停止フラグ
            If frmForm.DialogResult <> DialogResult.Abort Then
                '初期処理実行
                Application.Run(frmForm)
            Else
                frmForm.Dispose()
            End If

            '終了処理
            FK01.FK01_Finalize()

        Catch ex As Exception

            ' Frame 0 of the exception's StackTrace is the method that threw, so the message names
            ' that method.
            Dim trace As StackTrace = New StackTrace(ex, False)
            Dim stackFrame As StackFrame = trace.GetFrame(0)

            ' The message is shown in Finally rather than here, so every failure path uses a
            ' single display point.
            strMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod.ToString

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If bCheckMutex Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
