Imports System.Threading

''' <summary>
''' F21 弥生会計連携設定：起動処理
''' </summary>
Module MDL_F21_Main

    Public Const C_MSGBOX_TITLE As String = "弥生会計連携設定"
    Public Const C_PG_ID As String = "F21"
    '１重起動制御用のMutex
    Private m_mutex As Mutex

    <STAThread()>
    Public Sub Main()
        ' Whatever text this holds when Main ends is shown in one message box in Finally, whether
        ' it came from FK01_Initialize or from the catch below.
        Dim wstrMsg As String = ""
        ' This becomes True only once the mutex is acquired, so Finally releases only a mutex this
        ' process owns.
        Dim wbolMutex As Boolean = False
        Try
            '二重起動ならエラーメッセージを表示し、起動しない。
            m_mutex = New Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            ' WaitOne(0) tests the lock without waiting. The name is built from the folder and the
            ' exe name, so a second copy from the same place gets False and goes to Finally with
            ' an empty message.
            If Not m_mutex.WaitOne(0, False) Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            wbolMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            ' On a nonzero result, startup stops, and any message the call left in wstrMsg is
            ' shown in Finally.
            If FK01_Initialize(True, wstrMsg) <> 0 Then
                Exit Try
            End If

            '開始のログを書込む
            FK01_WriteOpeLog("起動", "")
            ' Run blocks until the form closes. An exception skips FK01_Finalize below and goes to
            ' the catch.
            Application.Run(New FRM_F21_001)

            '終了処理
            FK01_Finalize()
        Catch ex As System.Exception
            ' Frame 0 of a trace built here is Main itself, so the message names Main.
            wstrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ToString()
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If wbolMutex Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module

Partial Module MDL_F21_001

    ''' <summary>
    ''' 弥生仕訳データを作成する：売上・入金・仕入・支払の仕訳ワーク（黒、赤黒転記ありなら赤も）、
    ''' 売上・仕入の金額設定、売上仕訳の読込（g_UriSiwake、転記方法ごと）。
    ''' </summary>
    ''' <returns>0：正常、15：売上の出力対象なし、-100：中止、それ以外：エラー（PO_ErrMsg）</returns>
    Friend Function MakeSiwake(ByVal PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer
        Dim nRet As Integer
        ' Red rows are built and read only when both the output kind and the red/black posting
        ' setting match.
        Dim blnAkakuro As Boolean = g_nOutKbn = genmOutKbn.Mi AndAlso gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari
        PO_ErrMsg = ""
        ' An empty array makes the later append start at index 0: Length - 1 gives -1, so the
        ' first read row goes to index 0.
        g_UriSiwake = New gtypSiwakeRec() {}
        m_Step_MakeWk = New typStepInfo With {.StepNo = 0, .PbrVal = 0, .PbrMax = 1100}
        m_Step_SetKin = New typStepInfo With {.StepNo = 1, .PbrVal = 0, .PbrMax = 1100}
        ' Sales reading may run twice, black then red, and each call adds 100 in its Finally, so
        ' 200 covers both.
        m_Step_ReadWk = New typStepInfo With {.StepNo = 2, .PbrVal = 0, .PbrMax = 200}

        ' All four work tables are emptied first. The first failed delete stops everything with
        ' -255.
        For Each strTbl As String In New String() {"WF21_SIWAKE_URI", "WF21_SIWAKE_NYK", "WF21_SIWAKE_SIR", "WF21_SIWAKE_SHA"}
            If gcnnMain.RunSql("DELETE FROM " & strTbl) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "弥生仕訳ワークの削除に失敗しました。"
                Return -255
            End If
        Next

        '売上
        nRet = Insert_WF21_SIWAKE_URI_Kuro(PO_ErrMsg)
        ' Each later step runs only while nRet is still 0, so the first nonzero result skips every
        ' step after it.
        If nRet = 0 AndAlso blnAkakuro Then nRet = MakeWkData_Aka(PI_frmSyori, m_Step_MakeWk, "WF21_SIWAKE_URI", "DR11_URI_HD_LOG", AddressOf Seek_DR11_URI_HD_LOG, AddressOf Insert_WF21_SIWAKE_URI_Aka, PO_ErrMsg)
        '入金
        If nRet = 0 Then nRet = Insert_WF21_SIWAKE_NYK_Kuro(PO_ErrMsg)
        If nRet = 0 AndAlso blnAkakuro Then nRet = MakeWkData_Aka(PI_frmSyori, m_Step_MakeWk, "WF21_SIWAKE_NYK", "DR71_NYUKN_HD_LOG", AddressOf Seek_DR71_NYUKN_HD_LOG, AddressOf Insert_WF21_SIWAKE_NYK_Aka, PO_ErrMsg)
        '仕入
        If nRet = 0 Then nRet = Insert_WF21_SIWAKE_SIR_Kuro(PO_ErrMsg)
        If nRet = 0 AndAlso blnAkakuro Then nRet = MakeWkData_Aka(PI_frmSyori, m_Step_MakeWk, "WF21_SIWAKE_SIR", "DR31_SIR_HD_LOG", AddressOf Seek_DR31_SIR_HD_LOG, AddressOf Insert_WF21_SIWAKE_SIR_Aka, PO_ErrMsg)
        '支払
        If nRet = 0 Then nRet = MakeWkData_Sha(PI_frmSyori, PO_ErrMsg)
        '金額設定
        If nRet = 0 Then nRet = UpdateWkData_Uri(PI_frmSyori, PO_ErrMsg)
        If nRet = 0 Then nRet = UpdateWkData_Sir(PI_frmSyori, PO_ErrMsg)
        ' Any nonzero result from the build or amount steps, 15 included, is returned before
        ' anything is read.
        If nRet <> 0 Then Return nRet

        '売上仕訳の読込
        nRet = ReadWkData_Uri(PI_frmSyori, False, PO_ErrMsg)
        ' 15 means there were no rows to output, and it is not treated as an error here.
        If nRet <> 0 AndAlso nRet <> 15 Then Return nRet
        If blnAkakuro Then
            ' Red rows are appended to the same g_UriSiwake after the black ones. The result is 0
            ' if either read found rows, and 15 only if none did.
            Dim nRetAka As Integer = ReadWkData_Uri(PI_frmSyori, True, PO_ErrMsg)
            If nRetAka <> 0 AndAlso nRetAka <> 15 Then Return nRetAka
            If nRetAka = 0 Then nRet = 0
        End If
        Return nRet
    End Function

    ''' <summary>転記方法（g_nUriTenkiKbn）ごとに売上の仕訳ワークを読み込む</summary>
    Private Function ReadWkData_Uri(ByVal PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Denpyo and any value not listed use the per-slip reader.
        Select Case g_nUriTenkiKbn
            Case genmTenkiKbn.DayGrp
                Return ReadWkData_Uri_2_DayGrp(PI_frmSyori, PI_IsAkaTenki, PO_ErrMsg)
            Case genmTenkiKbn.ToriskGrp
                Return ReadWkData_Uri_3_ToriskGrp(PI_frmSyori, PI_IsAkaTenki, PO_ErrMsg)
            Case genmTenkiKbn.Gokei
                Return ReadWkData_Uri_4_Gokei(PI_frmSyori, PI_IsAkaTenki, PO_ErrMsg)
            Case Else
                Return ReadWkData_Uri_1_Denpyo(PI_frmSyori, PI_IsAkaTenki, PO_ErrMsg)
        End Select
    End Function

    ''' <summary>
    ''' 貸方の弥生の税区分：課税売上の内税（伝票単位・取引先単位で内税、または請求外税の税行、他の転記方法は内税）か
    ''' 外税に、軽減税率と税率を付ける（"課税売上内10%"、"課税売上外軽減8%" など）。税率 0 は "対象外"。
    ''' </summary>
    Private Function GetKasiZeiKbn(ByVal PI_TenkiKbn As genmTenkiKbn, ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, ByVal PI_ZeiRitKbn As FKDef.genmZeiRitKbn,
                                   ByVal PI_Zeirit As Integer, ByVal PI_ZeidenFl As FKDef.genmZeidenFl, ByVal PI_IsGyakuSiwake As Boolean) As String
        ' A zero rate returns before the posting method is checked.
        If PI_Zeirit = 0 Then Return "対象外"
        Dim blnUti As Boolean
        Select Case PI_TenkiKbn
            Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                ' For example, Denpyo with DenUti, Keigen and a rate of 8 gives "課税売上内軽減8%".
                ' SeiqSoto on a row that is not a tax line, at a normal rate of 10, gives
                ' "課税売上外10%".
                blnUti = PI_TaxProcFl = FKDef.genmTaxProcFl.DenUti OrElse
                         (PI_TaxProcFl = FKDef.genmTaxProcFl.SeiqSoto AndAlso PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine)
            Case Else
                blnUti = True
        End Select
        Return "課税売上" & If(blnUti, "内", "外") & If(PI_ZeiRitKbn = FKDef.genmZeiRitKbn.Keigen, "軽減", "") & PI_Zeirit & "%"
    End Function

    ''' <summary>
    ''' 逆仕訳：金額・消費税の符号を反転し、借方と貸方の科目・補助・部門・税区分・金額・消費税を入れ替える。
    ''' </summary>
    Private Sub GyakuSiwake(ByRef P_SiwakeRec As gtypSiwakeRec)
        With P_SiwakeRec
            ' The debit values are saved first because the next line overwrites them.
            Dim strKmk As String = .KARI_KMK, strHjo As String = .KARI_HJO, strBmn As String = .KARI_BMN, strZeiKbn As String = .KARI_ZEIKBN
            Dim decGak As Decimal = .KARI_GAK, decZei As Decimal = .KARI_ZEI
            .KARI_KMK = .KASI_KMK : .KARI_HJO = .KASI_HJO : .KARI_BMN = .KASI_BMN : .KARI_ZEIKBN = .KASI_ZEIKBN
            ' Amounts are negated as they cross sides. For example, a debit of 0 and a credit of
            ' 1000 become a debit of -1000 and a credit of 0.
            .KARI_GAK = .KASI_GAK * -1 : .KARI_ZEI = .KASI_ZEI * -1
            .KASI_KMK = strKmk : .KASI_HJO = strHjo : .KASI_BMN = strBmn : .KASI_ZEIKBN = strZeiKbn
            .KASI_GAK = decGak * -1 : .KASI_ZEI = decZei * -1
        End With
    End Sub

End Module
