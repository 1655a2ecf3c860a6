Imports System.IO

''' <summary>
''' 伝票インポート: the slip kind (受注・売上・発注・仕入), the text file and how it is written
''' (header line, character code, separator), the columns of the file (checked in the list, in
''' its order), what an error does (no slip imported, or only the slips with errors left out);
''' F5 取込 imports the file, F9 一括削除 deletes the imported slips registered in the date range.
''' Errors are written to the log folder and named in the message.
''' </summary>
Public Class FRM_C22_001

    ''' <summary>
    ''' Builds the data classes and reads tax and numbering settings. Any failure, whether a nonzero
    ''' return or an exception, ends in Finally, which shows the message and sets DialogResult to
    ''' Abort so the creating code can tell that the form failed.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Dim wstrMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            pnl1.Dock = DockStyle.Fill
            pnl1.BringToFront()

            '伝票・マスタのクラス
            g_clsJyu = New CLS_D06_Jyu(FK01.gcnnMain)
            g_clsUri = New CLS_D11_Uri(FK01.gcnnMain)
            g_clsHtu = New CLS_D21_Htu(FK01.gcnnMain)
            g_clsSir = New CLS_D31_Sir(FK01.gcnnMain)
            g_clsKaisyu = New CLS_M23_Kaisyu(FK01.gcnnMain)
            g_clsKikanTnk = New CLS_M61_KikanTnk(FK01.gcnnMain)

            '課税区分（税率）
            If FK14_SetKazeiInfo(g_KazeiAll, wstrMsg) <> 0 Then Exit Try

            '採番方法（受注 4、売上 5、発注 0、仕入 1）
            If GetSaibanHou("4", g_Saiban.SaibanHou_Jyu, wstrMsg) <> 0 Then Exit Try
            If GetSaibanHou("5", g_Saiban.SaibanHou_Uri, wstrMsg) <> 0 Then Exit Try
            If GetSaibanHou("0", g_Saiban.SaibanHou_Htu, wstrMsg) <> 0 Then Exit Try
            If GetSaibanHou("1", g_Saiban.SaibanHou_Sir, wstrMsg) <> 0 Then Exit Try

            ' The enum is used as an index, so the items of cmbCharCode must be in
            ' enmCharactorCode order (and likewise cmbErrType at the next lines).
            cmbCharCode.SelectedIndex = enmCharactorCode.shift_JIS
            cmbSeparator.SelectedIndex = 0
            cmbErrType.SelectedIndex = enmTorikomiErrType.AllErr
            ' The invariant format keeps "/" as the separator whatever the user's culture. Both
            ' ends of the delete range start as today.
            txtTrkYmdFr.Text = Today.ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo)
            txtTrkYmdTo.Text = txtTrkYmdFr.Text
            ' Checking radUri raises CheckedChanged, which sets m_taisyo and fills the column
            ' list, so the screen opens ready for 売上.
            radUri.Checked = True
        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this constructor, so the message names the form
            ' class and the method.
            wstrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only the numbering method is kept. The data number, minimum and maximum returned by
    ''' FK01_GetSaiban_Oya are discarded.
    ''' </summary>
    Private Shared Function GetSaibanHou(ByVal PI_DenBnr As String, ByRef PO_Hou As FKDef.genmSaibanHou, ByRef PO_ErrMsg As String) As Integer
        Dim dataNo As Integer, minNo As Integer, maxNo As Integer
        Return FK01.FK01_GetSaiban_Oya(False, PI_DenBnr, PO_Hou, dataNo, PO_ErrMsg, minNo, maxNo)
    End Function

    Private Sub FRM_C22_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim wstrMsg As String = ""
        ' A negative return only shows the message; the form still opens.
        If 0 > FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, wstrMsg) Then
            MessageBox.Show(wstrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub FRM_C22_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        FK01.FK01_WriteOpeLog("終了", "")
    End Sub

    ''' <summary>伝票の種類を選ぶと、その項目を並べる（共通の隠れた項目は除く）</summary>
    Private Sub radTaisyo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radJyu.CheckedChanged, radUri.CheckedChanged, radHtu.CheckedChanged, radSir.CheckedChanged
        ' CheckedChanged fires for the button losing its check and for the one gaining it. Only
        ' the newly checked one goes on, so the lists are built once per change.
        If Not DirectCast(sender, RadioButton).Checked Then Exit Sub
        Dim wstrMsg As String = ""
        Dim wintRtn As Integer
        Select Case True
            Case sender Is radJyu
                ' m_taisyo is set before the list is built, because LabelList, FileKoumoku and
                ' KoumokuCount all read it. It stays changed even when building fails.
                m_taisyo = enmTaisyo.Jyu : wintRtn = MakeKoumokuList_Jyu(wstrMsg)
            Case sender Is radUri
                m_taisyo = enmTaisyo.Uri : wintRtn = MakeKoumokuList_Uri(wstrMsg)
            Case sender Is radHtu
                m_taisyo = enmTaisyo.Htu : wintRtn = MakeKoumokuList_Htu(wstrMsg)
            Case Else
                m_taisyo = enmTaisyo.Sir : wintRtn = MakeKoumokuList_Sir(wstrMsg)
        End Select
        If wintRtn <> 0 Then
            MessageBox.Show(wstrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The list is rebuilt from scratch, so switching slip kind drops the previous checks.
        clbKoumoku.Items.Clear()
        For Each kmk As KoumokuDef In LabelList()
            ' Items with labelVisible False are never offered, so they cannot become file columns
            ' through this screen.
            If kmk.labelVisible Then clbKoumoku.Items.Add(New KoumokuItem(kmk))
        Next
    End Sub

    ''' <summary>選んだ伝票の種類の項目の一覧</summary>
    Private Shared Function LabelList() As List(Of KoumokuDef)
        ' Any value other than the first three falls to the 仕入 list.
        Select Case m_taisyo
            Case enmTaisyo.Jyu : Return g_labelList_Jyu
            Case enmTaisyo.Uri : Return g_labelList_Uri
            Case enmTaisyo.Htu : Return g_labelList_Htu
            Case Else : Return g_labelList_Sir
        End Select
    End Function

    ''' <summary>選んだ伝票の種類のファイルの列（m_Koumoku）</summary>
    Private Shared Function FileKoumoku() As List(Of KoumokuDef)
        ' The list object inside m_Koumoku is returned, not a copy, so the Clear and Add in
        ' SubF5Syori change m_Koumoku itself.
        Select Case m_taisyo
            Case enmTaisyo.Jyu : Return m_Koumoku.Koumoku_Jyu
            Case enmTaisyo.Uri : Return m_Koumoku.Koumoku_Uri
            Case enmTaisyo.Htu : Return m_Koumoku.Koumoku_Htu
            Case Else : Return m_Koumoku.Koumoku_Sir
        End Select
    End Function

    ''' <summary>一覧の1項目（項目名を表示する）</summary>
    Private NotInheritable Class KoumokuItem
        ''' <summary>
        ''' KoumokuDef is a structure, so each item holds its own copy of the definition taken when
        ''' the list was filled.
        ''' </summary>
        Public ReadOnly Kmk As KoumokuDef
        Public Sub New(ByVal PI_Kmk As KoumokuDef)
            Kmk = PI_Kmk
        End Sub
        ''' <summary>
        ''' CheckedListBox shows an item by its ToString, so the caption appears in the list.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Kmk.labelText
        End Function
    End Class

    Private Sub btnFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFile.Click
        Using dlg As New OpenFileDialog
            dlg.Filter = "テキストファイル (*.csv;*.txt)|*.csv;*.txt|すべてのファイル (*.*)|*.*"
            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then txtFilePath.Text = dlg.FileName
        End Using
    End Sub

    ''' <summary>ログフォルダのファイル名（種類と日時つき）</summary>
    Private Shared Function LogPath(ByVal PI_Nm As String) As String
        ' The name ends in a 14-digit year-to-second stamp. Files of different kinds made in the
        ' same second still differ by PI_Nm.
        Return Path.Combine(FK01.gstrMyLogDirNm, "C22_" & PI_Nm & "_" & Now.ToString("yyyyMMddHHmmss", Globalization.DateTimeFormatInfo.InvariantInfo) & ".txt")
    End Function

    ''' <summary>g_Errmsg の内容（取込・削除の結果の説明）</summary>
    Private Shared Function ErrMsgText() As String
        ' Each entry's strErrMsg becomes one line; an empty g_Errmsg gives "".
        Return String.Join(vbCrLf, g_Errmsg.Select(Function(x) x.strErrMsg))
    End Function

    ''' <summary>F5 取込: the file into slips of the chosen kind</summary>
    Protected Overrides Sub SubF5Syori()
        ' The checks run in this order: path, existence, at least one column, then confirmation.
        ' Leaving at any of them changes no state.
        Dim wstrFile As String = txtFilePath.Text.Trim
        If wstrFile = "" Then
            MessageBox.Show("取り込むファイルを指定して下さい。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFilePath.Focus()
            Exit Sub
        End If
        If Not File.Exists(wstrFile) Then
            MessageBox.Show("指定されたファイルが存在しません。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFilePath.Focus()
            Exit Sub
        End If
        If clbKoumoku.CheckedItems.Count = 0 Then
            MessageBox.Show("ファイルの項目を選択して下さい。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If MessageBox.Show("取込を開始してよろしいですか？", C_MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        'ファイルの列（チェックした項目、一覧の順）
        FileKoumoku().Clear()
        For Each item As KoumokuItem In clbKoumoku.CheckedItems
            Dim kmk As KoumokuDef = item.Kmk
            ' kmk is a copy, so setting ID and isSelected here leaves the entry in g_labelList_*
            ' unchanged.
            kmk.ID = kmk.labelTag
            kmk.isSelected = True
            FileKoumoku().Add(kmk)
        Next
        m_joken.TorikomiErrType = CType(cmbErrType.SelectedIndex, enmTorikomiErrType)
        ' The master caches are emptied so that every import reads codes from the database again
        ' instead of reusing an earlier run's results.
        ClearMstLst()

        Dim wstrErrLog As String = LogPath("ErrLog")
        Dim wstrErrImp As String = LogPath("未処理")
        Dim wstrJikko As String = LogPath("JikkoLog")
        Dim wenmChar As enmCharactorCode = CType(cmbCharCode.SelectedIndex, enmCharactorCode)
        ' Index 1 selects tab; every other index uses comma.
        Dim wchrSep As Char = If(cmbSeparator.SelectedIndex = 1, ControlChars.Tab, ","c)
        Dim wtypCnt As New gtypSyoriCnt
        Dim wstrMsg As String = ""
        Dim wstrWrn As String = ""
        Dim wintRtn As Integer

        ' The F5 button shows as busy during the import. Finally restores it even if the import
        ' throws, though the exception still leaves this method.
        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.InUse)
        Try
            Select Case m_taisyo
                Case enmTaisyo.Jyu
                    wintRtn = DataImport_Jyu(Me, wstrFile, chkHeader.Checked, wstrErrLog, wstrErrImp, wstrJikko, wenmChar, wchrSep, wtypCnt, wstrMsg, wstrWrn)
                Case enmTaisyo.Uri
                    wintRtn = DataImport_Uri(Me, wstrFile, chkHeader.Checked, wstrErrLog, wstrErrImp, wstrJikko, wenmChar, wchrSep, wtypCnt, wstrMsg, wstrWrn)
                Case enmTaisyo.Htu
                    wintRtn = DataImport_Htu(Me, wstrFile, chkHeader.Checked, wstrErrLog, wstrErrImp, wstrJikko, wenmChar, wchrSep, wtypCnt, wstrMsg, wstrWrn)
                Case Else
                    wintRtn = DataImport_Sir(Me, wstrFile, chkHeader.Checked, wstrErrLog, wstrErrImp, wstrJikko, wenmChar, wchrSep, wtypCnt, wstrMsg, wstrWrn)
            End Select
        Finally
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
        End Try

        FK01.FK01_WriteOpeLog("取込", m_SyoriNm(m_taisyo) & ": " & wstrFile & "（" & wintRtn & "）")
        ' The outer Trim drops spaces and the Trim(Cr, Lf) drops line breaks left at either end by
        ' empty parts. With no message, no errors and no warning the result is "", and the success
        ' box shows only the counts.
        Dim wstrKekka As String = Trim(wstrMsg & vbCrLf & ErrMsgText() & vbCrLf & wstrWrn).Trim(ControlChars.Cr, ControlChars.Lf)
        Select Case wintRtn
            ' Both 0 and 10 count as completed and show the read and registered counts.
            Case 0, 10
                MessageBox.Show(Trim(m_SyoriNm(m_taisyo) & "データを取り込みました。（読込 " & wtypCnt.ReadCnt & " 件、登録 " & wtypCnt.WriteCnt & " 件）" & vbCrLf & wstrKekka),
                                C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case 100
                MessageBox.Show("処理を中止しました。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
                ' Any other return, including -255, is a failure; the generic text appears only
                ' when nothing more specific was gathered.
                MessageBox.Show(If(wstrKekka = "", "取込に失敗しました。", wstrKekka), C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub

    ''' <summary>F9 一括削除: the imported slips of the chosen kind registered in the date range</summary>
    Protected Overrides Sub SubF9Syori()
        Dim dtFr As Date, dtTo As Date
        If Not Date.TryParse(txtTrkYmdFr.Text, dtFr) OrElse Not Date.TryParse(txtTrkYmdTo.Text, dtTo) Then
            MessageBox.Show("登録日を正しく入力して下さい。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtTrkYmdFr.Focus()
            Exit Sub
        End If
        If MessageBox.Show("取り込んだ" & m_SyoriNm(m_taisyo) & "伝票を一括削除してよろしいですか？", C_MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        ' The dates are widened to whole days, from 00:00:00 of the first day to 23:59:59 of the
        ' last, written in the invariant format that the data classes' conditions take.
        Dim wstrFr As String = dtFr.ToString("yyyy/MM/dd 00:00:00", Globalization.DateTimeFormatInfo.InvariantInfo)
        Dim wstrTo As String = dtTo.ToString("yyyy/MM/dd 23:59:59", Globalization.DateTimeFormatInfo.InvariantInfo)
        Dim wstrErrLog As String = LogPath("DelErrLog")
        Dim wstrMsg As String = ""
        Dim wintRtn As Integer
        ' g_Errmsg is emptied first so the result message lists only this run's problems.
        g_Errmsg.Clear()
        Select Case m_taisyo
            Case enmTaisyo.Jyu
                ' Initialize clears conditions left from an earlier call before the import flag
                ' and date range are set. The other three kinds below follow the same order.
                g_clsJyu.m_Joken.Initialize()
                g_clsJyu.m_Joken.ImportFl = FKDef.genmImportFl.Tran : g_clsJyu.m_Joken.Trk_Ymd_Fr = wstrFr : g_clsJyu.m_Joken.Trk_Ymd_To = wstrTo
                wintRtn = DataDeleteJyu(Me, wstrErrLog, wstrMsg)
            Case enmTaisyo.Uri
                g_clsUri.m_Joken.Initialize()
                g_clsUri.m_Joken.ImportFl = FKDef.genmImportFl.Tran : g_clsUri.m_Joken.Trk_Ymd_Fr = wstrFr : g_clsUri.m_Joken.Trk_Ymd_To = wstrTo
                wintRtn = DataDeleteUri(Me, wstrErrLog, wstrMsg)
            Case enmTaisyo.Htu
                g_clsHtu.m_Joken.Initialize()
                g_clsHtu.m_Joken.ImportFl = FKDef.genmImportFl.Tran : g_clsHtu.m_Joken.Trk_Ymd_Fr = wstrFr : g_clsHtu.m_Joken.Trk_Ymd_To = wstrTo
                wintRtn = DataDeleteHtu(Me, wstrErrLog, wstrMsg)
            Case Else
                g_clsSir.m_Joken.Initialize()
                g_clsSir.m_Joken.ImportFl = FKDef.genmImportFl.Tran : g_clsSir.m_Joken.Trk_Ymd_Fr = wstrFr : g_clsSir.m_Joken.Trk_Ymd_To = wstrTo
                wintRtn = DataDeleteSir(Me, wstrErrLog, wstrMsg)
        End Select
        FK01.FK01_WriteOpeLog("一括削除", m_SyoriNm(m_taisyo) & ": " & wstrFr & "～" & wstrTo & "（" & wintRtn & "）")
        Dim wstrKekka As String = Trim(wstrMsg & vbCrLf & ErrMsgText()).Trim(ControlChars.Cr, ControlChars.Lf)
        ' Unlike import, only 0 counts as success here.
        If wintRtn = 0 Then
            MessageBox.Show(Trim(m_SyoriNm(m_taisyo) & "伝票を一括削除しました。" & vbCrLf & wstrKekka), C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(If(wstrKekka = "", "一括削除に失敗しました。", wstrKekka), C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

End Class
