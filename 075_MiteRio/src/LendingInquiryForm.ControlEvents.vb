' Handles user events on the lending inquiry screen. A date-range radio button unlocks the
' end-date box, and the grid's tooltips are set to wrap. Three availability radio buttons preset
' which status check boxes are usable and ticked. Clicking any of eight colour labels opens a
' colour picker, then copies every label's background colour into form-level fields. The enums fix
' the display modes and the grid's column order.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class LendingInquiryForm
    Inherits MiteRio.FRM_COM01_001

#Region "ENUM"
    ''' <summary>表示モード</summary>
    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum
    ''' <summary>一覧列属性</summary>
    Private Enum enmCol
        ''' <summary>
        ''' Members number from zero in declaration order, so DataNo is column 0, ZanSur is 11 and
        ''' ListEnd is 12, one past the last data column. Inserting or reordering members shifts
        ''' every later index.
        ''' </summary>
        DataNo
        DataSyu
        DenNo
        Cd
        Nm
        HaitYmd
        EndYmd
        HenkYmd
        SoukoRm
        Sur
        SumiSur
        ZanSur
        ListEnd
    End Enum
#End Region

#Region "ユーザーイベント"

    ''' <summary>
    ''' 完了予定日の指定ラジオボタン変更時イベント
    ''' </summary>
    Private Sub radKikanSitei_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radKikanSitei.CheckedChanged

        ' ReadOnly and TabStop change together, so an unchecked range leaves the end-date box both
        ' uneditable and skipped by the Tab key.
        If radKikanSitei.Checked = True Then
            'ラジオボタンにチェックが入っていた場合
            txtKikanTo.ReadOnly = False
            txtKikanTo.TabStop = True
        Else
            'ラジオボタンにチェックが入っていない場合
            txtKikanTo.ReadOnly = True
            txtKikanTo.TabStop = False
        End If
    End Sub

    ''' <summary>
    ''' TextTipFetch
    ''' </summary>
    Private Sub spdMain_TextTipFetch(sender As Object, e As TextTipFetchEventArgs) Handles spdMain.TextTipFetch

        '****************************
        'TextTip設定
        '****************************
        e.WrapText = True
        ' Wrapping plus a fixed width of 400 makes long cell text break onto several lines rather
        ' than produce one very wide tip.
        e.TipWidth = 400
    End Sub

    ''' <summary>
    ''' [空き状況]の「実績」「予定」「共通」変更時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rdoKasiAll_CheckedChanged(sender As Object, e As EventArgs) Handles rdoKasiAll.CheckedChanged, rdoKasiJisk.CheckedChanged, rdoKasiYotei.CheckedChanged

        ' Each of the three radio buttons raises this event, both when it becomes checked and when
        ' it becomes unchecked. A single switch can therefore run the handler twice. Each run
        ' derives the whole state from whichever radio button is checked now, so repeated runs
        ' leave the same result.
        Dim flg As Boolean

        '-------------------------------------------------
        '画面の操作
        '-------------------------------------------------
        If rdoKasiYotei.Checked = True Then
            '予定が選ばれた時

            '空き状況の使用可否を設定
            chkSyuMit.Enabled = True        '未発
            ' In this branch and the next, the check boxes that are enabled are exactly the ones
            ' that get ticked, and the disabled ones are cleared. A greyed-out status therefore
            ' never stays selected.
            chkSyuYoyaku.Enabled = True     '発済（予）
            chkSyuZan.Enabled = True        '残
            chkSyuKasi.Enabled = False      '貸し（予定）
            chkSyuSumi.Enabled = False      '済（実績）
            chkSyuSyuYoyaku.Enabled = True  '修正（予約）
            chkSyuSyu.Enabled = False       '修正（貸し）
            chkSyuSyuSumi.Enabled = False   '修正（済）

            '空き状況のチェックを設定
            chkSyuMit.Checked = True        '未発
            chkSyuYoyaku.Checked = True     '発済（予）
            chkSyuZan.Checked = True        '残
            chkSyuKasi.Checked = False      '貸し（予定）
            chkSyuSumi.Checked = False      '済（実績）
            chkSyuSyuYoyaku.Checked = True  '修正（予約）
            chkSyuSyu.Checked = False       '修正（貸し）
            chkSyuSyuSumi.Checked = False   '修正（済）

        ElseIf rdoKasiJisk.Checked = True Then
            '実績が選ばれた時
            '空き状況の使用可否を設定
            chkSyuMit.Enabled = False       '未発
            chkSyuYoyaku.Enabled = False    '発済（予）
            chkSyuZan.Enabled = False       '残
            ' This branch is the mirror of the one above: the four boxes disabled there are
            ' enabled and ticked here, and the other four are disabled and cleared.
            chkSyuKasi.Enabled = True      '貸し（予定）
            chkSyuSumi.Enabled = True      '済（実績）
            chkSyuSyuYoyaku.Enabled = False '修正（予約）
            chkSyuSyu.Enabled = True       '修正（貸し）
            chkSyuSyuSumi.Enabled = True   '修正（済）

            '空き状況のチェックを設定
            chkSyuMit.Checked = False        '未発
            chkSyuYoyaku.Checked = False     '発済（予）
            chkSyuZan.Checked = False        '残
            chkSyuKasi.Checked = True        '貸し（予定）
            chkSyuSumi.Checked = True        '済（実績）
            chkSyuSyuYoyaku.Checked = False  '修正（予約）
            chkSyuSyu.Checked = True         '修正（貸し）
            chkSyuSyuSumi.Checked = True     '修正（済）
        Else
            '共通が選ばれた時
            '空き状況の情報を全てON
            chkSyuMit.Enabled = True     '未発
            ' This branch runs whenever neither of the first two radio buttons is checked, and it
            ' enables and ticks all eight boxes.
            chkSyuYoyaku.Enabled = True  '発済（予）
            chkSyuZan.Enabled = True     '残
            chkSyuKasi.Enabled = True   '貸し（予定）
            chkSyuSumi.Enabled = True   '済（実績）
            chkSyuSyuYoyaku.Enabled = True  '修正（予約）
            chkSyuSyu.Enabled = True    '修正（貸し）
            chkSyuSyuSumi.Enabled = True   '修正（済）

            '空き状況の情報を全てON
            chkSyuMit.Checked = True         '未発
            chkSyuYoyaku.Checked = True      '発済（予）
            chkSyuZan.Checked = True         '残
            chkSyuKasi.Checked = True        '貸し（予定）
            chkSyuSumi.Checked = True        '済（実績）
            chkSyuSyuYoyaku.Checked = True   '修正（予約）
            chkSyuSyu.Checked = True         '修正(貸し)
            chkSyuSyuSumi.Checked = True   '修正（済）
        End If
    End Sub
    Private Sub lblColorMitumori_Click(sender As Object, e As EventArgs) Handles lblColorMitumori.Click, _
                                                                                 lblColorSyuSumi.Click, _
                                                                                 lblColorSyu.Click, _
                                                                                 lblColorSyuYoyaku.Click, _
                                                                                 lblColorJyuSumi.Click, _
                                                                                 lblColorJyuZan.Click, _
                                                                                 lblColorJyuYoyaku.Click, _
                                                                                 lblColorHenSumi.Click

        ' DirectCast is safe here because only Label controls are wired to this handler. A
        ' non-Label sender would throw.
        Dim myLabel As Label = DirectCast(sender, Label)            '呼び出し元のラベル
        Dim myColorDialog As New ColorDialog                        '色を選択するためのコントロール
        Dim myColor As Color                                        '選択された色を保持するための変数

        'ラベルの背景色をダイアログの初期色に設定
        myColorDialog.Color = myLabel.BackColor                     '現在の色を表示

        '色選択用ダイアログが選択され時
        If myColorDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            '戻り値を取得
            myColor = myColorDialog.Color
            '背景色に適用
            myLabel.BackColor = myColor
        End If

        '背景色を保存
        m_colorMitumori = lblColorMitumori.BackColor
        ' All eight fields are re-read from their labels whatever label was clicked, even after
        ' Cancel, so the fields always match what is on screen. Note the pairings: lblColorJyuSumi
        ' feeds m_colorKasi and lblColorHenSumi feeds m_colorSumi, so keep these pairs if you
        ' rename anything.
        m_colorYoyaku = lblColorJyuYoyaku.BackColor
        m_colorJyuZan = lblColorJyuZan.BackColor
        m_colorKasi = lblColorJyuSumi.BackColor
        m_colorSumi = lblColorHenSumi.BackColor
        m_colorSyuYoyaku = lblColorSyuYoyaku.BackColor
        m_colorSyu = lblColorSyu.BackColor
        m_colorSyuSumi = lblColorSyuSumi.BackColor

    End Sub

#End Region

End Class
