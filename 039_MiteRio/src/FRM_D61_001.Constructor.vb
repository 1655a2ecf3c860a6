' Constructor for the form: it sets title and description text, applies the designer's general
' control settings, loads the permission flags, creates two data classes on the shared main
' connection, names the Excel template and shows the title menu, turning any failure into a
' warning and a DialogResult of Abort.
Partial Public Class FRM_D61_001
    Inherits FRM_COM01_001

    Private m_bAutoDenpyoBox As Boolean = False
    Private m_Yobidasimoto_Handle As Integer = 0        '呼出元の端末ID

    Private m_sKnskInitJigyouCd As String = ""

    Private m_prtJoken As New System.Text.StringBuilder

    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    Public Sub New()

        InitializeComponent()

        Dim sErrMsg As String = ""

        Try

            'タイトル表示
            Me.Text = lblFrmTitle.Text

            '説明欄初期化
            lblSetumei.Text = ""

            'デザイナの「汎用コントロール設定」に指定したコントロールのプロパティを設定する
            Call SetNrmCtlProperty()

            '========================================================================
            '権限関係データを取得
            With m_Kengen
                ' Each of the five permission flags is queried with the same argument, -1.
                .Syokai = FK01_Kengen_CanSyokai(-1)
                .Add = FK01_Kengen_CanAdd(-1)
                .Edit = FK01_Kengen_CanEdit(-1)
                .Delete = FK01_Kengen_CanDelete(-1)
                .Print = FK01_Kengen_CanPrint(-1)
            End With

            ' Both data classes receive FK01.gcnnMain, so they work through one shared connection.
            m_clsUri = New CLS_D11_Uri(FK01.gcnnMain)
            m_clsSyu = New CLS_D61_Syu(FK01.gcnnMain)

            ' With gstrPgID "A1" and gstrPgNm "B", this gives "SeldaFen_ListFmtA1_B.xlsx".
            m_ExcelTemplateNm = "SeldaFen_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            titleMenu.Visible = True
            SetMyTitleMenu()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            ' Frame 0 is this constructor, so the message names this form's type and the
            ' constructor's method name.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' The message is empty only when the Try block finished without an exception.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

End Class
