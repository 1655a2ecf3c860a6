Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class InboundHistoryForm
    Inherits BaseForm

#Region "定数・変数定義"

    'スプレッドシート関連
    Private m_SpdRowBakcColor_Upper As Color = gcolorLightBlue           '行背景色（上行）
    Private m_SpdRowBakcColor_Lower As Color = Color.White               '行背景色（下行）

    ''' <summary>連続でエンターキー処理を行っているか示します。</summary>
    Private m_bAutoDenpyoBox As Boolean = False

    Private m_nDataNo As Integer = 0
    Private m_Yobidasimoto_Handle As Integer = 0
    Private m_Rireki As New List(Of HeaderRecord)


    ''' <summary>
    ''' イベントの発生
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        ' This is public so that code outside the form can raise the event; handlers receive this
        ' form as the sender.
        RaiseEvent AfterBgwKick(Me)
    End Sub
#End Region

#Region "画面起動"

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim ErMsg As String = ""

        ' Any exception raised during setup is turned into text in ErMsg instead of leaving New,
        ' so the form object is still created and the failure is reported below.
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            '項目名並びに桁数値等の属性を設定
            SetNrmCtlProperty()

            ' Exit Sub still runs the Finally block, so whatever ErMsg holds at this point is
            ' shown there, and SetSpdInfo is skipped.
            If SpdMakeNamedStyle(ErMsg) <> RtCd.Success Then Exit Sub

            'スプレッドな項目の定義
            SetSpdInfo(ErMsg)

        Catch ex As Exception

            ' Frame 0 of a trace built here is this constructor, so the message names this class
            ' and the constructor rather than the method that threw.
            Dim StFrame As StackFrame = New StackTrace().GetFrame(0)
            ErMsg = ex.Message & vbCrLf & vbCrLf &
                    StFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                    StFrame.GetMethod().Name

        Finally
            ' Finally runs on normal completion, on Exit Sub and after a caught exception. A
            ' non-empty ErMsg is the only sign of failure, and it is checked only here.
            If ErMsg <> "" Then                                             'エラー有り時
                MessageBox.Show(ErMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' A constructor cannot return a result, so Abort is left on the form to record
                ' that setup did not finish.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

#End Region

End Class
