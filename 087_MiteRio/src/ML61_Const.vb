''' <summary>
''' ラベル発行 (ML61): the constants of the screen (messages, INI sections and keys, template sheets
''' and the label layouts of the two label sheets), the state that the screen shares (settings
''' read at the start, the chosen label printer, the caller's window) and the message of an
''' unexpected error.
''' </summary>
Public Module ML61_Const

    Public Const CSTR_MSGBOX_TITLE As String = "ラベル発行"
    Public Const CSTR_COM09_001_TITLE As String = "ラベル作成中"

    Public Const CMSG_W_RANGE_DEN_T As String = "得意先コードの範囲を正しく指定してください"
    Public Const CMSG_W_RANGE_DEN_S As String = "仕入先コードの範囲を正しく指定してください"
    Public Const CMSG_W_RANGE_DEN_N As String = "納入先コードの範囲を正しく指定してください"
    Public Const CMSG_W_RANGE_MAISU As String = "枚数を指定してください"
    Public Const CMSG_I_NO_DATA As String = "該当するデータがありません"
    Public Const CMSG_W_STOP_OUTPUT As String = "処理を中止しました。"

    ''' <summary>Com05_IniGet / FK01_UpdateActivePG / FK02_Search_* の正常（あり）</summary>
    Public Const CINT_RET_EXIST As Integer = 0
    ''' <summary>PgParam（メニューの4引数の後の引数）の呼び出し元ウィンドウハンドルの位置</summary>
    Public Const CINT_PARAM_WIN_HANDLE As Integer = 2

    Public Const CSTR_INI_KEY_SECTION_FRM As String = "FRM_ML61_001"
    Public Const CSTR_INI_KEY_SECTION_FIXED As String = "FIXED"
    Public Const CSTR_INI_KEY_FORM_STATE As String = "GamenState"
    Public Const CSTR_INI_KEY_FORM_WIDTH As String = "GamenWidth"
    Public Const CSTR_INI_KEY_FORM_HIGHT As String = "GamenHeight"
    Public Const CSTR_INI_KEY_LOCATION_TOP As String = "GamenTop"
    Public Const CSTR_INI_KEY_LOCATION_LEFT As String = "GamenLeft"
    Public Const CSTR_INI_KEY_PREVIEW As String = "Preview"
    Public Const CSTR_INI_PRINTER_LABEL As String = "PrinterLabel"

    ''' <summary>テンプレートのシート: 用紙 0 (6行×2列) / 用紙 1 (7行×3列)</summary>
    Public Const CSTR_TEMP_SHEET_NM_LABEL As String = "ラベル12"
    Public Const CSTR_TEMP_SHEET_NM_LABEL_2 As String = "ラベル21"

    ''' <summary>
    ''' 用紙 0: labels per line (CINT_ROW_DATA), sheet columns per label (CINT_DATA_ROW), sheet rows
    ''' per line of labels (CINT_DATA_COL), labels per page and sheet rows per page.
    ''' </summary>
    Public Const CINT_ROW_DATA As Integer = 2
    Public Const CINT_DATA_ROW As Integer = 4
    Public Const CINT_DATA_COL As Integer = 8
    Public Const CINT_PAGE_MAX_ROW As Integer = 12
    Public Const CINT_PRINT_ROW As Integer = 48
    ''' <summary>用紙 1: the same for 7 lines of 3 labels.</summary>
    Public Const CINT_ROW_DATA_2 As Integer = 3
    Public Const CINT_DATA_ROW_2 As Integer = 4
    Public Const CINT_DATA_COL_2 As Integer = 7
    Public Const CINT_PAGE_MAX_ROW_2 As Integer = 21
    Public Const CINT_PRINT_ROW_2 As Integer = 49

    ''' <summary>起動時に読んだ設定（CSTR_INI_KEY_SECTION_FIXED のキーと値）</summary>
    Public MyIniData As Hashtable
    Public MyOutputJyoken As Hashtable
    ''' <summary>ラベルを印刷するプリンタ</summary>
    Public MyPrinterLabel As String
    ''' <summary>呼び出し元のウィンドウハンドル</summary>
    Public MyWinHandle As Integer

    ''' <summary>予期しないエラー: the message, the method where it was caught and its class.</summary>
    Public Sub SetExceptionMsg(ByVal PI_Ex As Exception, ByVal PI_Buttons As MessageBoxButtons, ByVal PI_Icon As MessageBoxIcon, ByVal PI_Frame As StackFrame)
        Dim strMsg As String = PI_Ex.Message
        If PI_Frame IsNot Nothing AndAlso PI_Frame.GetMethod() IsNot Nothing Then
            strMsg &= Environment.NewLine & Environment.NewLine & PI_Frame.GetMethod().ReflectedType.ToString() & Environment.NewLine & PI_Frame.GetMethod().Name
        End If
        MessageBox.Show(strMsg, CSTR_MSGBOX_TITLE, PI_Buttons, PI_Icon)
    End Sub

End Module
