Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Buttons
Imports GrapeCity.Win.Calendar
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports System.IO.File

Partial Public Class OrderReferenceForm
    Inherits CommonBaseForm

    Private m_SpdRowBakcColor_Upper As Color = AppColors.gcolorLightBlue
    Private m_SpdRowBakcColor_Lower As Color = Color.White

    Private m_bAutoDenpyoBox As Boolean = False
    Private m_nDataNo As Integer = 0
    ''' <summary>
    ''' Stays 0 until the caller's handle is assigned.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0      '呼び出し元ハンドル
    ''' <summary>
    ''' Starts as an empty list rather than Nothing.
    ''' </summary>
    Private m_Rireki As New List(Of OrderHeader)

    'BackgroundWorker用 Event,Sub（フォーマット Event,Sub）

    ''' <summary>
    ''' Tells subscribed screens that background loading has finished, passing this form as the
    ''' sender.
    ''' </summary>
    Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    Sub New()

        InitializeComponent()

        ' Stays empty unless a setup step reports an error or an exception is caught. The Finally
        ' block treats any non-empty text as a failed setup.
        Dim Msg As String = ""

        Try
            ' The window caption is copied from the header label so the two always match.
            lblFrmTitle.Text = "発注参照"
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            'NrmCtlプロパティセット
            SetNrmCtlProperty()

            '汎用スタイル作成
            If SpdMakeNamedStyle(Msg) <> 0 Then Exit Sub
            '汎用スプレッド設定セット
            If SetSpdInfo(Msg) <> 0 Then Exit Sub

            ' This is created last. If either spreadsheet step fails first, Exit Sub still runs
            ' the Finally block, and this field stays Nothing.
            m_clsSirsk = New CLS_M42_Sirsk(AppColors.gcnnMain)

        Catch ex As Exception

            ' Frame 0 is this constructor, not the method that threw. The message therefore names
            ' this form type and its constructor.
            Dim st As New StackTrace()

            With ex
                Msg = .Message & vbCrLf & vbCrLf & _
                              st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                              st.GetFrame(0).GetMethod.Name
            End With

        Finally

            ' DialogResult is set to Abort only on failure, so the caller can tell that setup did
            ' not finish.
            If Msg <> "" Then
                MessageBox.Show(Msg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

End Class
