' Builds the value/name choice lists behind the product master screen's combo boxes, sets the
' numeric limits and formats of its entry fields, and handles several of its events: unit-name
' entry, the product image preview and file picker, the turnover-rate dialog, the collapsible
' search-condition area and the expense-flag account fields. The list-view column choice is kept
' in a settings file. ReadSetteiFile fills m_itiranColSelect from it, SetColumnHyoji_Itiran
' applies that list to the sheet's column visibility, and WriteSetteiFile saves it back. Edits
' made in the handlers are reported through SubChangeMode(MyMode.KobetuEditChanged), and
' InitKobetuModified clears the Modified flags of the detail panel's inputs.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType

Partial Public Class ProductMasterForm

    Inherits FRM_COM01_001

    ''' <summary>
    ''' Each member choice list is cleared and rebuilt, so calling this again replaces the lists
    ''' rather than appending to them. Every entry pairs a stored value, as a string, with a display
    ''' name. The fixed lists are written out in code, while the tax and product-type lists are read
    ''' from master data. One PL_ValList variable is refilled and added for each entry.
    ''' </summary>
    Private Sub MakeSentakuList()

        '選択肢を作る----------------------------------------------------------------------------------------

        Dim PL_ValList As MstDef.gtypValList
        Dim PL_Idx As Integer

        Dim PL_listKazei As New List(Of CLS_M01_Kazei.gtypKazeiHd)
        Dim PL_strWhere As String = ""
        Dim PL_GrapeCityObj As New Ctl_GcColorCombo


        ' Rounding choices: 0 truncate, 1 round up, 2 round half up.
        With m_listKngHsuFl
            .Clear()
            PL_ValList.value = CStr(0)
            PL_ValList.nm = "切り捨て"
            m_listKngHsuFl.Add(PL_ValList)
            PL_ValList.value = CStr(1)
            PL_ValList.nm = "切り上げ"
            m_listKngHsuFl.Add(PL_ValList)
            PL_ValList.value = CStr(2)
            PL_ValList.nm = "四捨五入"
            m_listKngHsuFl.Add(PL_ValList)
        End With

        With m_listKakerituYouhi
            .Clear()
            PL_ValList.value = CStr(0)
            PL_ValList.nm = "不要"
            m_listKakerituYouhi.Add(PL_ValList)
            PL_ValList.value = CStr(1)
            PL_ValList.nm = "必要"
            m_listKakerituYouhi.Add(PL_ValList)
        End With


        ' Sales category list, with values 0 to 4 in display order.
        With m_listHanBnrFl
            .Clear()
            PL_ValList.value = CStr(0)
            PL_ValList.nm = "販売"
            m_listHanBnrFl.Add(PL_ValList)
            PL_ValList.value = CStr(1)
            PL_ValList.nm = "修理代金"
            m_listHanBnrFl.Add(PL_ValList)
            PL_ValList.value = CStr(2)
            PL_ValList.nm = "設営・撤去料"
            m_listHanBnrFl.Add(PL_ValList)
            PL_ValList.value = CStr(3)
            PL_ValList.nm = "運賃"
            m_listHanBnrFl.Add(PL_ValList)
            PL_ValList.value = CStr(4)
            PL_ValList.nm = "レンタル"
            m_listHanBnrFl.Add(PL_ValList)
        End With

        With m_listZaikoYouhi
            .Clear()
            PL_ValList.value = CStr(0)
            PL_ValList.nm = "不要"
            m_listZaikoYouhi.Add(PL_ValList)
            PL_ValList.value = CStr(1)
            PL_ValList.nm = "必要"
            m_listZaikoYouhi.Add(PL_ValList)
        End With

        With m_listTuisekiFl
            .Clear()
            PL_ValList.value = CStr(0)
            PL_ValList.nm = "しない"
            m_listTuisekiFl.Add(PL_ValList)
            PL_ValList.value = CStr(1)
            PL_ValList.nm = "する"
            m_listTuisekiFl.Add(PL_ValList)
        End With

        With m_listGenkaHou
            .Clear()

            PL_ValList.value = CStr(0)
            PL_ValList.nm = "標準原価"
            m_listGenkaHou.Add(PL_ValList)
            PL_ValList.value = CStr(1)
            PL_ValList.nm = "最終仕入"
            m_listGenkaHou.Add(PL_ValList)
        End With

        ' Values here are 1 and 3, not 0 and 1, so this list must be matched by value and not by
        ' position. For example, 在庫単価 sits at index 1 but its value is "3".
        With m_listTanaHou
            .Clear()
            PL_ValList.value = CStr(1)
            PL_ValList.nm = "最終仕入"
            m_listTanaHou.Add(PL_ValList)
            PL_ValList.value = CStr(3)
            PL_ValList.nm = "在庫単価"
            m_listTanaHou.Add(PL_ValList)
        End With

        m_listKazeiUri.Clear()
        m_listKazeiSir.Clear()
        ' Tax master rows are split by ZEIBUN: 1 goes to the sales-tax list, 2 to the purchase-tax
        ' list, and any other value is left out of both. Each entry keeps KAZEI as its value and
        ' KAZEI_RM as its name.
        _taxData.GetMstLst(PL_listKazei, True, PL_strWhere, True)
        For PL_Idx = 0 To PL_listKazei.Count - 1


            If PL_listKazei(PL_Idx).ZEIBUN = 1 Then
                With m_listKazeiUri
                    PL_ValList.value = PL_listKazei(PL_Idx).KAZEI
                    PL_ValList.nm = PL_listKazei(PL_Idx).KAZEI_RM
                    m_listKazeiUri.Add(PL_ValList)
                End With
            Else
                If PL_listKazei(PL_Idx).ZEIBUN = 2 Then
                    With m_listKazeiSir
                        PL_ValList.value = PL_listKazei(PL_Idx).KAZEI
                        PL_ValList.nm = PL_listKazei(PL_Idx).KAZEI_RM
                        m_listKazeiSir.Add(PL_ValList)
                    End With
                End If
            End If

        Next

        With m_listHinSyu

            ' The product-type choices are first loaded into a scratch combo, then copied out item
            ' by item, taking each item's Tag as the value and its Text as the name.
            FK04_SetCombo_HinSyu(False, PL_strWhere, PL_GrapeCityObj)
            .Clear()
            ' A blank entry goes first so that no product type can be chosen. For example, three
            ' types in the master give four list entries, with index 0 blank.
            PL_ValList.value = ""
            PL_ValList.nm = ""
            m_listHinSyu.Add(PL_ValList)
            For PL_Idx = 0 To PL_GrapeCityObj.Items.Count - 1
                PL_ValList.value = PL_GrapeCityObj.Items.Item(PL_Idx).Tag
                PL_ValList.nm = PL_GrapeCityObj.Items.Item(PL_Idx).Text
                m_listHinSyu.Add(PL_ValList)
            Next
        End With

        With m_listSiyoKbn
            .Clear()
            ' Value 1 is listed first, so index 0 means 使用する; index 0 does not mean value "0".
            PL_ValList.value = CStr(1)
            PL_ValList.nm = "使用する"
            m_listSiyoKbn.Add(PL_ValList)
            PL_ValList.value = CStr(0)
            PL_ValList.nm = "使用しない"
            m_listSiyoKbn.Add(PL_ValList)
        End With

    End Sub


    ''' <summary>
    ''' Clears the combo, then adds the list's entries in list order, passing each name and then its
    ''' value to AddList.
    ''' </summary>
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)
        Dim PL_Idx As Integer

        PO_Cbo.Items.Clear()
        For PL_Idx = 0 To PI_List.Count - 1
            PO_Cbo.AddList(PI_List(PL_Idx).nm, PI_List(PL_Idx).value)
        Next

    End Sub


    ''' <summary>
    '''  個別の変更箇所を初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitKobetuModified()

        ' Only flags beneath pnlKobetuBody are cleared; controls elsewhere keep theirs.
        InitModifiedOnContainer(Me.pnlKobetuBody)
    End Sub

    ''' <summary>
    ''' Walks the container's child controls and sets Modified to False on each GcTextBox, GcNumber,
    ''' GcDateTime and GcComboBox. Panels and group boxes are searched recursively, so nested inputs
    ''' are reset too. Any other container type is not entered, and the inputs inside it keep their
    ''' flags.
    ''' </summary>
    Private Sub InitModifiedOnContainer(ByRef PI_Container As Control)

        Dim PL_Ctl As Control

        For Each PL_Ctl In PI_Container.Controls

            If TypeOf PL_Ctl Is GcTextBox Then
                CType(PL_Ctl, GcTextBox).Modified = False
            ElseIf TypeOf PL_Ctl Is GcNumber Then
                CType(PL_Ctl, GcNumber).Modified = False
            ElseIf TypeOf PL_Ctl Is GcDateTime Then
                CType(PL_Ctl, GcDateTime).Modified = False
            ElseIf TypeOf PL_Ctl Is GcComboBox Then
                CType(PL_Ctl, GcComboBox).Modified = False
            ElseIf TypeOf PL_Ctl Is Panel OrElse TypeOf PL_Ctl Is GroupBox Then
                InitModifiedOnContainer(PL_Ctl)

            End If
        Next

    End Sub



    ''' <summary>
    ''' Sets the range, display format and input digits of the numeric fields. In each block, the
    ''' first argument of SetInputFields equals the count of nines in orgMaxValue: txtLeadTime, for
    ''' example, has a maximum of 9999 and four digits. The limit and the digit count therefore have
    ''' to be changed together.
    ''' </summary>
    Private Sub SetMaxMinValueKeta()

        Dim PL_KEY_Num As Integer
        Dim PL_Con As New List(Of Ctl_GcColorNum)

        With Me.txtHiriSur
            .orgMaxValue = 999999
            .orgMinValue = 0
            .SetDisplayFields(0, ",")
            .SetInputFields(6, 0, "")
        End With


        With Me.txtTaniJur
            .orgMaxValue = 9999999
            .orgMinValue = 0
            ' The decimal places come from gKetaJUR_SYOSU_DISP and are used for both display and
            ' input.
            .SetDisplayFields(gKetaJUR_SYOSU_DISP, ",")
            .SetInputFields(7, gKetaJUR_SYOSU_DISP, "")

        End With


        With Me.txtLeadTime
            .orgMaxValue = 9999
            .orgMinValue = 0
            .SetDisplayFields(0, ",")
            .SetInputFields(4, 0, "")
        End With


        With Me.txtSyutokuKin
            .orgMaxValue = 999999999
            .orgMinValue = 0
            .SetDisplayFields(0, ",")
            .SetInputFields(9, 0, "")
        End With


        With Me.txtTaiyoNensu
            .orgMaxValue = 999
            .orgMinValue = 0
            .SetDisplayFields(0, ",")
            .SetInputFields(3, 0, "")
        End With


        ' Every unit price field is collected here, tax-exclusive and tax-inclusive, for sale and
        ' for rental. The loop below then gives each one the same nine-digit limit and the decimal
        ' places from gKetaTANKA_SYOSU_DISP. A new price field gets these settings only if it is
        ' added to this list.
        PL_Con.Add(Me.txtHgenTnkNuki)
        PL_Con.Add(Me.txtHuriTnkNuki)
        PL_Con.Add(Me.txtHuriTnkKomi)
        PL_Con.Add(Me.txtUriTnk1_Nuki)
        PL_Con.Add(Me.txtUriTnk1_Komi)
        PL_Con.Add(Me.txtUriTnk2_Nuki)
        PL_Con.Add(Me.txtUriTnk2_Komi)
        PL_Con.Add(Me.txtUriTnk3_Nuki)
        PL_Con.Add(Me.txtUriTnk3_Komi)
        PL_Con.Add(Me.txtUriTnk4_Nuki)
        PL_Con.Add(Me.txtUriTnk4_Komi)
        PL_Con.Add(Me.ReturnTankExcludedBox)
        PL_Con.Add(Me.txtHsirTnkKomi)
        PL_Con.Add(Me.txtHgenTnkNukiRent)
        PL_Con.Add(Me.txtHuriTnkNukiRent)
        PL_Con.Add(Me.txtHuriTnkKomiRent)
        PL_Con.Add(Me.txtUriTnk1_NukiRent)
        PL_Con.Add(Me.txtUriTnk1_KomiRent)
        PL_Con.Add(Me.txtUriTnk2_NukiRent)
        PL_Con.Add(Me.txtUriTnk2_KomiRent)
        PL_Con.Add(Me.txtUriTnk3_NukiRent)
        PL_Con.Add(Me.txtUriTnk3_KomiRent)
        PL_Con.Add(Me.txtUriTnk4_NukiRent)
        PL_Con.Add(Me.txtUriTnk4_KomiRent)
        PL_Con.Add(Me.txtHsirTnkNukiRent)
        PL_Con.Add(Me.txtHsirTnkKomiRent)
        PL_Con.Add(Me.txtMessonTnkNuki)
        PL_Con.Add(Me.txtMessonTnkKomi)
        PL_Con.Add(Me.txtZaikoTnkNuki)


        For PL_KEY_Num = 0 To PL_Con.Count - 1

            With PL_Con(PL_KEY_Num)
                .orgMaxValue = 999999999
                .orgMinValue = 0
                .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
                .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
            End With
        Next


    End Sub
    ''' <summary>
    ''' 商品コード,名を表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCurrentName(ByVal PI_Row As Integer)
        ' Joins the text of sheet columns 3, 4 and 5 of the given row with single spaces. Blank
        ' cells still leave their spaces: "A01", "" and "Pen" give "A01  Pen".
        Me.lblCurrentName.Text = spdMaster.ActiveSheet.Cells(PI_Row, 3).Text + " " + spdMaster.ActiveSheet.Cells(PI_Row, 4).Text + " " + spdMaster.ActiveSheet.Cells(PI_Row, 5).Text

    End Sub

    ''' <summary>
    ''' Both unit-name combos write their trimmed text into txtTaniNm and then read it back. The
    ''' combo therefore shows the trimmed value, and txtTaniNm holds the unit name from whichever
    ''' combo was validated last.
    ''' </summary>
    Private Sub cboTaniNm_Validated(sender As Object, e As EventArgs) Handles cboTaniNm.Validated, cboItiranTaniNm.Validated


        Dim PL_cbo As GcComboBox = sender

        txtTaniNm.Text = Trim(PL_cbo.Text)
        PL_cbo.Text = txtTaniNm.Text

    End Sub

    Private Sub cboTaniNm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboTaniNm.KeyPress, cboItiranTaniNm.KeyPress

        Dim PL_cbo As GcComboBox = sender


        ' A full-width space opens or closes the drop-down instead of being typed, and e.Handled
        ' keeps the character out of the text. The cast below requires the sender to be a
        ' Ctl_GcColorCombo.
        If e.KeyChar = "　" Then
            e.Handled = True

            Dim PL_CTL As Ctl_GcColorCombo = sender
            PL_CTL.DroppedDown = Not PL_CTL.DroppedDown

        End If

    End Sub


    Private Sub txtDateNum_KeyDown(sender As Object, e As KeyEventArgs) Handles _
    txtHgenTnkNuki.KeyDown,
    txtHsirTnkKomi.KeyDown,
    txtUriTnk4_Komi.KeyDown,
    txtUriTnk3_Komi.KeyDown,
    txtUriTnk2_Komi.KeyDown,
    txtUriTnk1_Komi.KeyDown,
    txtHuriTnkKomi.KeyDown,
    ReturnTankExcludedBox.KeyDown,
    txtUriTnk4_Nuki.KeyDown,
    txtUriTnk3_Nuki.KeyDown,
    txtUriTnk2_Nuki.KeyDown,
    txtUriTnk1_Nuki.KeyDown,
    txtHuriTnkNuki.KeyDown,
    txtHgenTnkKomi.KeyDown,
    txtMessonTnkKomi.KeyDown,
    txtZaikoTnkNuki.KeyDown,
    txtMessonTnkNuki.KeyDown

        ' While a drop-down is open, key handling is left to the control.
        If GetCustomControlIsDroppedDown(sender) = True Then
            Exit Sub
        End If

        Select Case e.KeyCode

            Case Keys.Down, Keys.Up
        End Select

    End Sub

    Private Sub picHinGazo_Click(sender As Object, e As EventArgs) Handles picHinGazo.Click

        Dim PL_Msg As String = ""
        Try
            ' Nothing happens when no image file name is set. The path is the converted image
            ' folder followed by the trimmed file name, and Process.Start opens it with the
            ' program the system associates with that file type.
            If Trim(txtGazoPath.Text) <> "" Then
                Process.Start(ConvertFilePath(gstrHIN_GAZO_DIR) & Trim(txtGazoPath.Text))
            End If

        Catch PL_Ex As Exception
            ' Frame 0 is this handler, so the message gives the exception text followed by the
            ' class and method name. Finally shows the message once, and only when one was set.
            Dim PL_sTrace As New StackTrace
            Dim PL_sFrame As StackFrame = PL_sTrace.GetFrame(0)
            PL_Msg = PL_Ex.Message + vbCrLf + vbCrLf + PL_sFrame.GetMethod().ReflectedType.ToString() + vbCrLf + PL_sFrame.GetMethod().Name

        Finally
            If PL_Msg <> "" Then
                MessageBox.Show(PL_Msg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    Private Sub txtGazoSansyo_Click(sender As Object, e As EventArgs) Handles txtGazoSansyo.Click

        Dim PL_Msg As String = ""
        Try
            Dim PL_openFileDialog As New OpenFileDialog()
            Dim PL_dirPath As String = ""
            Dim PL_filePath As String = ""

            '「すべてのファイル」というファイルの種類の項目が作成される
            PL_openFileDialog.Filter = "すべてのファイル(*.*)|*.*"

            'ダイアログボックスのタイトル
            PL_openFileDialog.Title = "商品の画像ファイルを指定してください"

            ' The dialog opens in the image folder with the current file name already filled in.
            PL_openFileDialog.FileName = txtGazoPath.Text
            PL_openFileDialog.InitialDirectory = gstrHIN_GAZO_DIR

            If PL_openFileDialog.ShowDialog() = DialogResult.OK Then
                Com05_PathSeparate(PL_openFileDialog.FileName, PL_dirPath, PL_filePath)
                ' Only files inside the configured image folder are accepted. Both paths go
                ' through ConvertFilePath and are compared case-insensitively. Exit Sub still runs
                ' Finally, which shows the message, and it skips the focus move below.
                If ConvertFilePath(PL_dirPath).ToLower() <> ConvertFilePath(gstrHIN_GAZO_DIR).ToLower() Then
                    PL_Msg = "商品の画像フォルダは変更できません。フォルダの変更は運用設定で行ってください"
                    Exit Sub
                End If

                Me.txtGazoPath.Text = PL_filePath
                Me.picHinGazo.ImageLocation = "file:///" + PL_openFileDialog.FileName.Replace("\", "/")

                ' Marks the detail entry as changed, but only when a file was picked.
                SubChangeMode(MyMode.KobetuEditChanged)


            End If
            ' Focus moves here after a cancelled dialog as well.
            Me.ActiveControl = txtComment
        Catch PL_Ex As Exception
            Dim PL_sTrace As New StackTrace
            Dim PL_sFrame As StackFrame = PL_sTrace.GetFrame(0)
            PL_Msg = PL_Ex.Message + vbCrLf + vbCrLf + PL_sFrame.GetMethod().ReflectedType.ToString() + vbCrLf + PL_sFrame.GetMethod().Name

        Finally
            If PL_Msg <> "" Then
                MessageBox.Show(PL_Msg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub btnKaitenritu_Click(sender As Object, e As EventArgs) Handles btnKaitenritu.Click
        Dim PL_msg As String = ""
        Try
            ' The product code is passed to the dialog and checked there before the dialog is
            ' shown modally. Using disposes the dialog once it closes.
            Using PL_Form05 As New TurnoverRateForm
                PL_Form05.txtHinCd.Text = txtCd.Text
                PL_Form05.txtHinCd.CdCheck()
                PL_Form05.ShowDialog()
            End Using
        Catch PL_Ex As Exception
            Dim PL_sTrace As New StackTrace
            Dim PL_sFrame As StackFrame = PL_sTrace.GetFrame(0)
            PL_msg = PL_Ex.Message + vbCrLf + vbCrLf + PL_sFrame.GetMethod().ReflectedType.ToString() + vbCrLf + PL_sFrame.GetMethod().Name

        Finally
            If PL_msg <> "" Then
                MessageBox.Show(PL_msg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    Private Sub btnJokenSyosai_Click(sender As Object, e As EventArgs) Handles btnJokenSyosai.Click

        ' A height of exactly 20 counts as collapsed, and any other height counts as expanded.
        ' Each toggle changes both enclosing panels by m_grpSyosaiHeight - 20; with
        ' m_grpSyosaiHeight at 120, for example, they grow or shrink by 100. The group height is
        ' changed only here, which keeps the panels in step with it.
        If grpJokenSyosai.Height = 20 Then
            grpJokenSyosai.Height = m_grpSyosaiHeight
            Me.pnlItiranHead.Height = Me.pnlItiranHead.Height + (m_grpSyosaiHeight - 20)
            Me.pnlItiranJoken.Height = Me.pnlItiranJoken.Height + (m_grpSyosaiHeight - 20)
        Else
            grpJokenSyosai.Height = 20
            Me.pnlItiranHead.Height = Me.pnlItiranHead.Height - (m_grpSyosaiHeight - 20)
            Me.pnlItiranJoken.Height = Me.pnlItiranJoken.Height - (m_grpSyosaiHeight - 20)
        End If
    End Sub
    Private Sub chkSyokeihiFl_CheckedChanged(sender As Object, e As EventArgs) Handles ExpenseFlagCheck.CheckedChanged

        ' With the expense flag on, the debit account fields become editable, and the stock-need
        ' combo is forced to value "0" and locked.
        If ExpenseFlagCheck.Checked = True Then
            Me.YayoiDebitAccount.ReadOnly = False
            Me.YayoiDebitAccount.TabStop = True
            Me.DeptDebitAccount.ReadOnly = False
            Me.DeptDebitAccount.TabStop = True
            Me.txtDaijinKariKmk.ReadOnly = False
            Me.txtDaijinKariKmk.TabStop = True
            Me.chkKariHjoFl.Enabled = True
            Me.chkKariHjoFl.BackColor = Color.Transparent
            Me.cboZaikoYouhi.SelectedIndex = GetValListIdx(m_listZaikoYouhi, CStr(0))
            Me.cboZaikoYouhi.ReadOnly = True
            Me.cboZaikoYouhi.TabStop = False


        Else
            ' Turning the flag off clears and locks the account fields and unchecks the subsidiary
            ' flag. It then unlocks the stock-need combo without changing its value.
            Me.YayoiDebitAccount.Text = ""
            Me.YayoiDebitAccount.ReadOnly = True
            Me.YayoiDebitAccount.TabStop = False
            Me.DeptDebitAccount.Text = ""
            Me.DeptDebitAccount.ReadOnly = True
            Me.DeptDebitAccount.TabStop = False
            Me.txtDaijinKariKmk.Text = ""
            Me.txtDaijinKariKmk.ReadOnly = True
            Me.txtDaijinKariKmk.TabStop = False
            Me.chkKariHjoFl.Enabled = False
            Me.chkKariHjoFl.Checked = False
            Me.chkKariHjoFl.BackColor = lockedBackColor
            Me.cboZaikoYouhi.ReadOnly = False
            Me.cboZaikoYouhi.TabStop = True
        End If

        ' This is called directly because setting Checked to the value it already has raises no
        ' CheckedChanged, and the subsidiary fields must still match the flag.
        chkKariHjoFl_CheckedChanged(chkKariHjoFl, Nothing)
        SubChangeMode(MyMode.KobetuEditChanged)

    End Sub
    Private Sub chkKariHjoFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkKariHjoFl.CheckedChanged

        ' The subsidiary account fields are editable only while this flag is on. Turning the flag
        ' off clears them, so their values do not outlive it.
        If chkKariHjoFl.Checked = True Then
            Me.YayoiDebitSubsidiary.ReadOnly = False
            Me.YayoiDebitSubsidiary.TabStop = True
            Me.DeptDebitSubsidiary.ReadOnly = False
            Me.DeptDebitSubsidiary.TabStop = True
            Me.ExecDebitSubsidiary.ReadOnly = False
            Me.ExecDebitSubsidiary.TabStop = True

        Else
            Me.YayoiDebitSubsidiary.Text = ""
            Me.YayoiDebitSubsidiary.ReadOnly = True
            Me.YayoiDebitSubsidiary.TabStop = False
            Me.DeptDebitSubsidiary.Text = ""
            Me.DeptDebitSubsidiary.ReadOnly = True
            Me.DeptDebitSubsidiary.TabStop = False
            Me.ExecDebitSubsidiary.Text = ""
            Me.ExecDebitSubsidiary.ReadOnly = True
            Me.ExecDebitSubsidiary.TabStop = False

        End If

        SubChangeMode(MyMode.KobetuEditChanged)


    End Sub

    ''' <summary>
    ''' Sets each sheet column's visibility from m_itiranColSelect. Columns 2 to 4, and any column
    ''' listed in m_itiranColHyojiOff, are skipped and keep their current visibility.
    ''' </summary>
    Private Sub SetColumnHyoji_Itiran()
        Dim PL_Sheet As SheetView
        Dim PL_Idx As Integer
        Dim PL_Flag As Boolean
        Dim PL_ColIdx As Integer
        PL_Sheet = Me.spdMaster.ActiveSheet

        PL_ColIdx = 0
        For PL_Idx = 0 To PL_Sheet.ColumnCount - 1
            Select Case PL_Idx
                Case 2, 3, 4
                    '隠しの項目
                Case Else

                    PL_Flag = False 'オフリストに載っているか
                    For PL_IdxOff As Integer = 0 To m_itiranColHyojiOff.Count - 1
                        If PL_Idx = m_itiranColHyojiOff(PL_IdxOff).itemId Then
                            PL_Flag = True
                            Exit For
                        End If
                    Next

                    If PL_Flag = False Then
                        '選択されているか
                        Dim PL_Select As Boolean = False

                        ' PL_ColIdx stays 0, so this test only checks that the selection list is
                        ' not empty. With an empty list, every column handled here is hidden.
                        If PL_ColIdx < m_itiranColSelect.Count Then
                            For PL_IdxSelect As Integer = 0 To m_itiranColSelect.Count - 1
                                If PL_Idx = m_itiranColSelect(PL_IdxSelect).itemId Then
                                    PL_Select = True
                                    Exit For
                                End If
                            Next
                        End If

                        ' Columns 21 to 24 follow item 20: when item 20 is selected, they are
                        ' shown even if they are not selected themselves. A selection of {5, 20},
                        ' for example, shows columns 5, 20 and 21 to 24.
                        If 21 <= PL_Idx And PL_Idx <= 24 Then
                            '商品区分1が選択されている場合は区分2～5も表示する
                            For PL_IdxSelect As Integer = 0 To m_itiranColSelect.Count - 1
                                If MDL_M52_Main.m_itiranColSelect(PL_IdxSelect).itemId = 20 Then
                                    PL_Select = True
                                    Exit For
                                End If
                            Next
                        End If

                        PL_Sheet.Columns(PL_Idx).Visible = PL_Select

                    End If

            End Select

        Next PL_Idx

    End Sub

    ''' <summary>
    ''' Writes each selected column id on its own line, in selection order, overwriting the file.
    ''' Returns 0 on success or when there is no selection. After an error it shows a message and
    ''' returns -255.
    ''' </summary>
    Private Function WriteSetteiFile() As Integer

        Dim PL_Msg As String = ""
        Dim PL_Ret As Integer = -255
        Dim PL_WriteStream As StreamWriter = Nothing
        Dim PL_Fnm As String = ""

        Try
            If m_itiranColSelect Is Nothing Then
                Return 0
            End If

            Com05_PathBuild(gstrMyRegDirNm, "M52_Config_ItiranCol", PL_Fnm)
            PL_WriteStream = New StreamWriter(PL_Fnm, False)

            For PL_cnt As Integer = 0 To m_itiranColSelect.Count - 1
                PL_WriteStream.WriteLine(m_itiranColSelect(PL_cnt).itemId)
            Next

            PL_WriteStream.Close()
            PL_WriteStream.Dispose()
            ' Setting the stream to Nothing keeps Finally from closing it a second time.
            PL_WriteStream = Nothing

            Return 0

        Catch PL_Ex As Exception
            Dim PL_sTrace As New StackTrace
            Dim PL_sFrame As StackFrame = PL_sTrace.GetFrame(0)
            PL_Msg = PL_Ex.Message + vbCrLf + vbCrLf + PL_sFrame.GetMethod().ReflectedType.ToString() + vbCrLf + PL_sFrame.GetMethod().Name

        Finally
            If PL_WriteStream IsNot Nothing Then
                PL_WriteStream.Close()
                PL_WriteStream.Dispose()
            End If

            If PL_Msg <> "" Then
                MessageBox.Show(PL_Msg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return PL_Ret
    End Function

    ''' <summary>
    ''' Rebuilds m_itiranColSelect from the settings file. If the file cannot be opened, every
    ''' column in m_itiranColList is selected. Otherwise each line is parsed as a column id and,
    ''' when that id is found in m_itiranColList, added in file order with that entry's name. Lines
    ''' that fail to parse or match are skipped. Returns 0 on both paths and -255 after any other
    ''' error.
    ''' </summary>
    Private Function ReadSetteiFile() As Integer

        Dim PL_Msg As String = ""
        Dim PL_Ret As Integer = -255
        Dim PL_ReadStream As StreamReader = Nothing
        Dim PL_Line As String
        Dim PL_Fnm As String = ""
        Dim PL_Int As Integer
        Dim PL_Sel As typItiranItem

        Try
            m_itiranColSelect = New List(Of typItiranItem)
            Com05_PathBuild(gstrMyRegDirNm, "M52_Config_ItiranCol", PL_Fnm)

            Try
                PL_ReadStream = New StreamReader(PL_Fnm)

            Catch PL_Ex As Exception
                '設定ファイルが無い場合
                For PL_cnt As Integer = 0 To m_itiranColList.Count - 1
                    PL_Sel = New typItiranItem
                    PL_Sel.Initialize(m_itiranColList(PL_cnt).itemId, m_itiranColList(PL_cnt).itemNm)
                    m_itiranColSelect.Add(PL_Sel)
                Next

                Return 0
            End Try

            PL_Line = PL_ReadStream.ReadLine()
            ' Reading stops at end of file or at the first blank line, because a Nothing line
            ' compares equal to an empty string. Any ids after a blank line are ignored.
            While PL_Line <> ""
                Try
                    PL_Int = Integer.Parse(PL_Line)

                    For cnt = 0 To m_itiranColList.Count - 1
                        If m_itiranColList(cnt).itemId = PL_Int Then
                            PL_Sel = New typItiranItem
                            PL_Sel.Initialize(m_itiranColList(cnt).itemId, m_itiranColList(cnt).itemNm)
                            m_itiranColSelect.Add(PL_Sel)
                            Exit For
                        End If
                    Next

                Catch PL_Ex As Exception
                    'ファイルが異常　→　処理続行
                End Try
                PL_Line = PL_ReadStream.ReadLine()

            End While

            PL_ReadStream.Close()
            PL_ReadStream.Dispose()
            PL_ReadStream = Nothing

            Return 0

        Catch PL_Ex As Exception
            Dim PL_sTrace As New StackTrace
            Dim PL_sFrame As StackFrame = PL_sTrace.GetFrame(0)
            PL_Msg = PL_Ex.Message + vbCrLf + vbCrLf + PL_sFrame.GetMethod().ReflectedType.ToString() + vbCrLf + PL_sFrame.GetMethod().Name

        Finally
            If PL_ReadStream IsNot Nothing Then
                PL_ReadStream.Close()
                PL_ReadStream.Dispose()
            End If

            If PL_Msg <> "" Then
                MessageBox.Show(PL_Msg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return PL_Ret
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposes the designer components before the base form's own cleanup.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
