' Sets up a shared lookup dialog that lists one kind of master record (customers, billing and
' supplier parties, payees, delivery and direct-ship destinations, carriers, senders, products,
' descriptions or accounts), picked by the caller through shared globals. The constructor captures
' the mode and SQL globals, loads that mode's saved search, sort and flag choices from the program
' INI file, blanks every filter control, then runs one mode branch that sets the caption, preset
' filters from the mode's global record, and the spread columns. The Load handler then restores
' the window state and bounds saved under a section named after the form and mode. RestoreColWidth
' reads per-column widths from that same section. Any message text left at the end of construction
' is shown, and the dialog result becomes Abort.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports System.Drawing

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

#Region " コンストラクタ "

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        '' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim msgText As String = ""
        ' RtrIniSet is reused as the output buffer for every INI read below, so each branch checks
        ' the read's return value or the text before trusting it.
        Dim RtrIniSet As String = ""
        Try
            '
            '================================================================================
            '   引数格納
            '================================================================================
            m_iniFK02Mode = genmFK02_Mode
            ' Copies of the caller's mode and SQL are taken first, because the globals are written
            ' back from these copies further down, after the grid and detail setup calls have run.
            m_iniSql = gstrFK02_Sql

            ' Both heights are read before any mode-specific layout runs, so they keep the form
            ' and detail-group heights as designed.
            m_formHight = Me.Height
            m_syosaiHight = grpHinSyosai.Height
            '
            '================================================================================
            '   スプレッドシート初期化
            '================================================================================
            Me.spdMain.ActiveSheet.RowCount = 0

            '
            '================================================================================
            '   デフォルトコンボ設定
            '================================================================================
            With cboSortKey
                ' Items are added in enum order, so the list index saved in the INI file matches
                ' the position here: 0 selects コード順 and 1 selects カナ順.
                .Items.Clear()
                .AddList("コード順", enmSort.Cd)
                .AddList("カナ順", enmSort.Km)
                .SelectedIndex = 0
            End With

            ' Same index rule as the sort key: 0 is 昇順 and 1 is 降順, and a saved SortType_ value is
            ' applied as one of these indexes.
            With cboSortType
                .Items.Clear()
                .AddList("昇順", enmSortType.Asc)
                .AddList("降順", enmSortType.Desc)
                .SelectedIndex = 0
            End With

            ' Index 0 (含む) is a contains-match and index 1 (始まる) a prefix match; the mode branches
            ' below switch to 1 when a leading code is preset.
            With cboBasyo
                .Items.Clear()
                .AddList("含む", enmBasyo.Fukumu)
                .AddList("始まる", enmBasyo.Hajimaru)
                .SelectedIndex = 0
            End With

            '   スプレッドの初期表示位置(ini)

            radBassuiNm.Checked = True

            '名称で検索しているように見せているが、実際はカナ名称での検索を行う
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name _
                                , "Bassui_" & CInt(m_iniFK02Mode), RtrIniSet) = 0 And RtrIniSet <> "" Then

                ' With Option Strict Off, the INI text is compared to the integer cases
                ' numerically, so "0" selects code search and "1" kana search. Any other number
                ' falls back to the name radio that is already checked. Text that is not a number
                ' raises an error here, which the Catch turns into a message and an Abort.
                Select Case RtrIniSet
                    Case 0
                        radBassuiCd.Checked = True
                    Case 1
                        radBassuiKm.Checked = True
                    Case Else
                        radBassuiNm.Checked = True
                End Select
            End If

            ' The key is built from the mode's numeric value, so each mode keeps its own choice
            ' (for example Sort_3 for the mode whose value is 3). A non-blank value is used
            ' directly as the list index.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name _
                                , "Sort_" & CInt(m_iniFK02Mode), RtrIniSet) = 0 And RtrIniSet <> "" Then
                cboSortKey.SelectedIndex = CInt(RtrIniSet)
            End If

            ' Applied like Sort_: the saved integer is the index into the 昇順/降順 list built above.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name _
                                , "SortType_" & CInt(m_iniFK02Mode), RtrIniSet) = 0 And RtrIniSet <> "" Then
                cboSortType.SelectedIndex = CInt(RtrIniSet)
            End If

            ' The match position is always reset to 含む here, whatever an earlier setting left, and
            ' only a preset leading code in the mode branches changes it to 始まる.
            cboBasyo.SelectedIndex = 0 '当初は勝手に前方一致で検索かけたけど、初期表示は含む(2014/3/26)

            '
            ' 消化費チェック用のINIの読込み(2013/06/05)
            '
            lblSyokeihiTitle.Visible = False
            ' Hidden by default for every mode; InitSyokeihiChk later in the product branches
            ' receives the caller's flags.
            pnlSyokeihi.Visible = False

            ' Stays 0 unless the INI value for this mode is non-blank and not "0". For example,
            ' "2" stores 2, while "0" or "" leave it at 0. A non-numeric value makes CInt fail
            ' into the Catch.
            m_init_SYOKEIHI_FL_CheckOn = 0

            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name _
                               , "SyokeihiParam_" & CInt(m_iniFK02Mode), RtrIniSet)
            If RtrIniSet.Trim <> "" AndAlso RtrIniSet <> "0" Then
                m_init_SYOKEIHI_FL_CheckOn = CInt(RtrIniSet)
            End If

            '
            '================================================================================
            '   画面初期化
            '================================================================================
            lblSrsrchTop.Text = ""
            ' The detail checkbox is offered only in the single-product mode, and starts ticked
            ' only when that mode's ShowSyosai_ INI value is exactly "1".
            chkShowSyosai.Visible = False
            chkShowSyosai.Checked = False

            If genmFK02_Mode = FK02Mode.Hin Then
                chkShowSyosai.Visible = True
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name _
                                      , "ShowSyosai_" & CInt(m_iniFK02Mode), RtrIniSet) = 0 And RtrIniSet = "1" Then
                    chkShowSyosai.Checked = True
                End If


            ElseIf genmFK02_Mode = FK02Mode.Hin_Multi Then
                ' The multi-select product mode always shows the detail group and clears it
                ' through SetSyosai_Hin. A negative return stops construction, and any text in
                ' msgText is then shown by the Finally block, which also sets Abort.
                grpHinSyosai.Visible = True
                '商品詳細クリア
                If SetSyosai_Hin(msgText) < 0 Then
                    Exit Sub
                End If
            End If

            ' Grid definition must succeed before the mode branches call their column setters. A
            ' non-zero return ends the constructor early, and the Finally still runs.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            ' Same early exit for the secondary grid definition.
            If SetSpdDefine_Sub() <> 0 Then
                Exit Sub
            End If


            ' The business combo starts with a single blank entry. Modes that use it refill it
            ' through FK04_SetCombo_Jigyou, and the others keep or hide this blank list.
            cboJigyou.Items.Clear()   '業務コンボは既定でブランク
            cboJigyou.Items.Add("")   '業務コンボは既定でブランク

            lblBassui1.Text = ""
            ' The extra code box is reset to empty with its side buttons removed. Only the
            ' delivery, direct-ship and product modes make it visible again and point it at a
            ' master.
            txtBassui1_Cd.orgNeedKeyDownSansyo = False
            txtBassui1_Cd.Text = ""
            lblBassui1_Rm.Text = ""
            txtBassui1_Cd.SideButtons.Clear()   'いったんクリア

            ' All product-category inputs start hidden and empty; only the two product modes show
            ' them again.
            lblHinBnr.Visible = False
            txtHinBnrCd1.Visible = False
            lblHinBnrNm1.Visible = False
            txtHinBnrCd1.Text = ""
            lblHinBnrNm1.Text = ""
            txtHinBnrCd2.Visible = False
            lblHinBnrNm2.Visible = False
            txtHinBnrCd2.Text = ""
            lblHinBnrNm2.Text = ""
            txtHinBnrCd3.Visible = False
            lblHinBnrNm3.Visible = False
            txtHinBnrCd3.Text = ""
            lblHinBnrNm3.Text = ""

            ' Product target, stock label and phone filter also start hidden. The phone filter
            ' returns only for the customer and billing modes.
            lblHinTaisyo.Visible = False
            pnlHinTaisyo.Visible = False
            lblZaikoYou.Visible = False
            lblTel.Visible = False
            txtTel.Visible = False
            txtTel.Text = ""

            '   Aa,abc,12ボタン
            ChangeVisible_btnAa(False)
            ' All three input-mode buttons start hidden, and most branches then re-show only the
            ' Aa button.
            ChangeVisible_btnAlpha(False)
            ChangeVisible_btnNum(False)

            ' The globals are set back to the copies taken on entry, so the mode Select below and
            ' later code see the caller's values whatever the setup calls in between did to these
            ' shared globals.
            genmFK02_Mode = m_iniFK02Mode
            gstrFK02_Sql = m_iniSql

            ' Exactly one branch runs for the captured mode. Each ends by calling its own column
            ' setter, so the spread layout matches the chosen master.
            Select Case genmFK02_Mode

                Case FK02Mode.Toksk  '得意先
                    Me.Text = "得意先参照"
                    FK04.FK04_SetCombo_Jigyou(True, msgText, cboJigyou)   '業務コボ設定
                    ' A preset business code selects the matching combo entry. Otherwise index 0
                    ' is chosen, which after the fill is whatever entry FK04_SetCombo_Jigyou put
                    ' first.
                    If gusrFK02_Toksk.JIGYOU_CD <> "" Then
                        FK04.FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Toksk.JIGYOU_CD, True, -1, 0)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    ' A preset leading code switches to code search with a prefix match. For
                    ' example, a preset of "12" puts "12" in the search box, which lists codes
                    ' starting with 12.
                    If gusrFK02_TokskCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = gusrFK02_TokskCdTop
                    End If
                    lblTel.Visible = True
                    txtTel.Visible = True
                    ChangeVisible_btnAa(True)
                    SetColToksk()

                Case FK02Mode.Seqsk  '請求先
                    Me.Text = "請求先参照"
                    FK04.FK04_SetCombo_Jigyou(True, msgText, cboJigyou)   '業務コボ設定
                    ' The billing mode reads its business code from the same customer record as
                    ' the customer mode.
                    If gusrFK02_Toksk.JIGYOU_CD <> "" Then
                        FK04.FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Toksk.JIGYOU_CD, True, -1, 0)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    If gusrFK02_TokskCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = gusrFK02_TokskCdTop
                    End If
                    lblTel.Visible = True
                    txtTel.Visible = True
                    ChangeVisible_btnAa(True)
                    SetColSeqsk()

                Case FK02Mode.Sirsk  '仕入先
                    Me.Text = "仕入先参照"
                    FK04.FK04_SetCombo_Jigyou(True, msgText, cboJigyou)   '業務コボ設定
                    ' Unlike the customer modes, no else branch sets index 0 here, so without a
                    ' preset code the combo keeps whatever selection the fill left.
                    If gusrFK02_Sirsk.JIGYOU_CD <> "" Then
                        FK04.FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Sirsk.JIGYOU_CD, True, -1, 0)
                    End If
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    If gusrFK02_SirskCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = gusrFK02_SirskCdTop
                    End If

                    ChangeVisible_btnAa(True)
                    SetColSirsk()

                Case FK02Mode.Sihsk  '支払先
                    Me.Text = "支払先参照"
                    FK04.FK04_SetCombo_Jigyou(True, msgText, cboJigyou)   '業務コボ設定
                    ' The payee mode shares the supplier record's business code and leading-code
                    ' presets.
                    If gusrFK02_Sirsk.JIGYOU_CD <> "" Then
                        FK04.FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Sirsk.JIGYOU_CD, True, -1, 0)
                    End If
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    If gusrFK02_SirskCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = gusrFK02_SirskCdTop
                    End If

                    ChangeVisible_btnAa(True)
                    SetColSihsk()

                Case FK02Mode.Nounyu  '納入先
                    Me.Text = "納入先参照"
                    FK04.FK04_SetCombo_Jigyou(True, msgText, cboJigyou)   '業務コボ設定
                    If gusrFK02_Nounyu.JIGYOU_CD <> "" Then
                        FK04.FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Nounyu.JIGYOU_CD, True, -1, 0)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If
                    lblBassui1.Visible = True
                    txtBassui1_Cd.Visible = True
                    lblBassui1_Rm.Visible = True
                    lblBassui1.Text = "得意先"
                    ' The target master is set before the preset code is assigned. CdCheck then
                    ' checks that code against the customer master.
                    txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                    If gusrFK02_Nounyu.TOKSK_CD <> "" Then
                        txtBassui1_Cd.Text = gusrFK02_Nounyu.TOKSK_CD
                        txtBassui1_Cd.CdCheck()
                    End If
                    If gusrFK02_NounyuCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = gusrFK02_NounyuCdTop
                    End If

                    ChangeVisible_btnAa(True)
                    SetColNounyu()

                Case FK02Mode.Chokuso  '直送先
                    Me.Text = "直送先参照"
                    FK04.FK04_SetCombo_Jigyou(True, msgText, cboJigyou)   '業務コボ設定
                    If gusrFK02_Chokuso.JIGYOU_CD <> "" Then
                        FK04.FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Chokuso.JIGYOU_CD, True, -1, 0)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If
                    lblBassui1.Visible = True
                    txtBassui1_Cd.Visible = True
                    lblBassui1_Rm.Visible = True
                    lblBassui1.Text = "仕入先"
                    ' Same pattern as the delivery mode, but the extra filter is a supplier code
                    ' checked against the supplier master.
                    txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                    If gusrFK02_Chokuso.SIRSK_CD <> "" Then
                        txtBassui1_Cd.Text = gusrFK02_Chokuso.SIRSK_CD
                        txtBassui1_Cd.CdCheck()
                    End If
                    If gusrFK02_ChokusoCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = gusrFK02_ChokusoCdTop
                    End If
                    ChangeVisible_btnAa(True)
                    SetColChokuso()

                Case FK02Mode.Unsou  '運送会社
                    Me.Text = "運送会社参照"
                    ' The carrier mode keeps the business combo visible with its single blank
                    ' entry, since no fill is done here.
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    ChangeVisible_btnAa(True)
                    SetColUnsou()

                Case FK02Mode.Soufu    '送付元
                    Me.Text = "送付元参照"
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    ChangeVisible_btnAa(True)
                    SetColSoufu()

                Case FK02Mode.Hin    '商品
                    Me.Text = "商品参照"
                    '選択ボターシート非表示
                    btnKettei.Visible = False
                    ' The single-product mode hides the decide button and the secondary grid, and
                    ' keeps the OK button. The multi-select mode below does the reverse by hiding
                    ' OK.
                    spdSub.Visible = False

                    FK04.FK04_SetCombo_Jigyou(True, msgText, cboJigyou)   '業務コボ設定
                    If gusrFK02_Hin.JIGYOU_CD <> "" Then
                        FK04.FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Hin.JIGYOU_CD, True, -1, 0)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If

                    ' A customer code takes priority. If both a customer and a supplier code are
                    ' preset, only the customer one becomes the extra filter, and with neither the
                    ' box stays hidden.
                    If gusrFK02_Hin.TOKSK_CD <> "" Then
                        txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                        lblBassui1.Visible = True
                        txtBassui1_Cd.Visible = True
                        lblBassui1_Rm.Visible = True
                        lblBassui1.Text = "得意先"
                        txtBassui1_Cd.Text = gusrFK02_Hin.TOKSK_CD
                        txtBassui1_Cd.CdCheck()
                    ElseIf gusrFK02_Hin.SIRSK_CD <> "" Then
                        txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                        lblBassui1.Visible = True
                        txtBassui1_Cd.Visible = True
                        lblBassui1_Rm.Visible = True
                        lblBassui1.Text = "仕入先"
                        txtBassui1_Cd.Text = gusrFK02_Hin.SIRSK_CD
                        txtBassui1_Cd.CdCheck()
                    Else
                        lblBassui1.Visible = False
                        txtBassui1_Cd.Visible = False
                        lblBassui1_Rm.Visible = False
                    End If

                    lblHinTaisyo.Visible = True
                    pnlHinTaisyo.Visible = True

                    lblHinBnr.Visible = True
                    txtHinBnrCd1.Visible = True
                    lblHinBnrNm1.Visible = True
                    txtHinBnrCd2.Visible = True
                    lblHinBnrNm2.Visible = True
                    txtHinBnrCd3.Visible = True
                    lblHinBnrNm3.Visible = True

                    ' The stock label appears only when ZAIKO_YOUHI is exactly 1; any other value
                    ' leaves it hidden from the reset above.
                    If gusrFK02_Hin.ZAIKO_YOUHI = 1 Then lblZaikoYou.Visible = True

                    lblHinTaisyo.Visible = True
                    pnlHinTaisyo.Visible = True

                    ' The product-type flag limits which targets can be chosen. 0 shows and checks
                    ' only 一般, 2 shows and checks only セット, and any other value (for example 1)
                    ' shows all three with 全て checked.
                    Select Case gusrFK02_Hin.M59_KOUSEIHIN_FL
                        Case 0
                            radHinTaisyoIppan.Checked = True
                            radHinTaisyoSet.Visible = False
                            radHinTaisyoAll.Visible = False
                            radHinTaisyoIppan.Visible = True
                            radHinTaisyoSet.Visible = False
                            radHinTaisyoAll.Visible = False
                        Case 2
                            radHinTaisyoSet.Checked = True
                            radHinTaisyoIppan.Visible = False
                            radHinTaisyoSet.Visible = True
                            radHinTaisyoAll.Visible = False
                        Case Else
                            radHinTaisyoAll.Checked = True
                            radHinTaisyoIppan.Visible = True
                            radHinTaisyoSet.Visible = True
                            radHinTaisyoAll.Visible = True
                    End Select

                    lblSyokeihiTitle.Visible = False
                    pnlSyokeihi.Visible = False

                    ' The panel is hidden first and then handed the caller's check and lock flags,
                    ' so any visibility InitSyokeihiChk sets is not overwritten afterwards in this
                    ' branch.
                    InitSyokeihiChk(gusrFK02_Hin.SYOKEIHI_FL_CheckOn, gusrFK02_Hin.SYOKEIHI_FL_LockOn)


                    ' The leading-code preset is applied last in the branch, so it overrides the
                    ' search-kind radio read from the INI file earlier.
                    If gusrFK02_HinCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = gusrFK02_HinCdTop
                    End If

                    ChangeVisible_btnAa(True)
                    SetColHin()

                Case FK02Mode.Tekiyou  '摘要
                    Me.Text = "摘要参照"
                    ' The description and account modes hide the business filter entirely, and the
                    ' Aa button stays hidden for them.
                    lblJigyou.Visible = False
                    cboJigyou.Visible = False
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    SetColTekiyou()

                Case FK02Mode.Koza  '口座
                    Me.Text = "口座参照"
                    lblJigyou.Visible = False
                    cboJigyou.Visible = False
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    SetColKoza()

                Case FK02Mode.Hin_Multi  '商品(複数選択)
                    Me.Text = "商品参照(複数選択)"
                    ' The multi-select mode keeps the decide button and secondary grid visible.
                    ' Otherwise its setup matches the single-product branch, including the same
                    ' column setter.
                    btnOk.Visible = False

                    FK04.FK04_SetCombo_Jigyou(True, msgText, cboJigyou)   '業務コボ設定
                    If gusrFK02_Hin.JIGYOU_CD <> "" Then
                        FK04.FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Hin.JIGYOU_CD, True, -1, 0)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If

                    ' The same customer-over-supplier priority as the single-product branch
                    ' applies to the extra filter.
                    If gusrFK02_Hin.TOKSK_CD <> "" Then
                        txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                        lblBassui1.Visible = True
                        txtBassui1_Cd.Visible = True
                        lblBassui1_Rm.Visible = True
                        lblBassui1.Text = "得意先"
                        txtBassui1_Cd.Text = gusrFK02_Hin.TOKSK_CD
                        txtBassui1_Cd.CdCheck()
                    ElseIf gusrFK02_Hin.SIRSK_CD <> "" Then
                        txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                        lblBassui1.Visible = True
                        txtBassui1_Cd.Visible = True
                        lblBassui1_Rm.Visible = True
                        lblBassui1.Text = "仕入先"
                        txtBassui1_Cd.Text = gusrFK02_Hin.SIRSK_CD
                        txtBassui1_Cd.CdCheck()
                    Else
                        lblBassui1.Visible = False
                        txtBassui1_Cd.Visible = False
                        lblBassui1_Rm.Visible = False
                    End If

                    lblHinTaisyo.Visible = True
                    pnlHinTaisyo.Visible = True

                    lblHinBnr.Visible = True
                    txtHinBnrCd1.Visible = True
                    lblHinBnrNm1.Visible = True
                    txtHinBnrCd2.Visible = True
                    lblHinBnrNm2.Visible = True
                    txtHinBnrCd3.Visible = True
                    lblHinBnrNm3.Visible = True

                    If gusrFK02_Hin.ZAIKO_YOUHI = 1 Then lblZaikoYou.Visible = True

                    lblHinTaisyo.Visible = True
                    pnlHinTaisyo.Visible = True

                    ' Same product-type rule as the single-product branch: 0 gives 一般 only, 2
                    ' gives セット only, and anything else gives all three with 全て checked.
                    Select Case gusrFK02_Hin.M59_KOUSEIHIN_FL
                        Case 0
                            radHinTaisyoIppan.Checked = True
                            radHinTaisyoSet.Visible = False
                            radHinTaisyoAll.Visible = False
                            radHinTaisyoIppan.Visible = True
                            radHinTaisyoSet.Visible = False
                            radHinTaisyoAll.Visible = False
                        Case 2
                            radHinTaisyoSet.Checked = True
                            radHinTaisyoIppan.Visible = False
                            radHinTaisyoSet.Visible = True
                            radHinTaisyoAll.Visible = False
                        Case Else
                            radHinTaisyoAll.Checked = True
                            radHinTaisyoIppan.Visible = True
                            radHinTaisyoSet.Visible = True
                            radHinTaisyoAll.Visible = True
                    End Select

                    lblSyokeihiTitle.Visible = False
                    pnlSyokeihi.Visible = False

                    ' The caller's flags are applied after the panel was hidden, as in the
                    ' single-product branch.
                    InitSyokeihiChk(gusrFK02_Hin.SYOKEIHI_FL_CheckOn, gusrFK02_Hin.SYOKEIHI_FL_LockOn)

                    If gusrFK02_HinCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = gusrFK02_HinCdTop
                    End If

                    ChangeVisible_btnAa(True)
                    SetColHin()

            End Select

            '   位置の設定
            Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)  ' かならず最後にする事

            '   カーソル位置の設定
            Me.ActiveControl = txtAimai

            ' Both confirm buttons start disabled for every mode; elsewhere in the form they
            ' become usable.
            btnOk.Enabled = False
            btnKettei.Enabled = False

        Catch ex As Exception
            ' Frame 0 of a stack trace created here is this constructor itself, so the message
            ' names the form class and the constructor method.
            Dim objStack As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)

            ' Setting msgText is the only error signal. The Finally block checks it instead of
            ' rethrowing, so construction completes and the caller sees the Abort result.
            msgText = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            ' Any text msgText holds when the constructor leaves, whether from the Catch or from a
            ' helper it was passed to, shows a warning box and marks the dialog as aborted.
            If msgText <> "" Then
                MessageBox.Show(msgText, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Runs after the constructor has already placed the form at the top right. Saved INI values
    ''' for this mode may then override that placement.
    ''' </summary>
    Private Sub FRM_FK02_001_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim PI_rtrIni As String = ""
        ' The section is the form name plus the mode's ToString text, so each mode keeps separate
        ' window settings from the preference keys read in the constructor.
        Dim PI_sectionNm As String = m_iniFK02Mode.ToString

        ' Without a numeric WindowState entry, the else branch places the form at the default
        ' top-right position and no saved bounds are read.
        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name & "_" & PI_sectionNm, "WindowState", PI_rtrIni) = 0 AndAlso IsNumeric(PI_rtrIni) Then
            ' A saved Minimized state is not restored; the form goes back to the default position.
            ' A saved Maximized state maximizes the form and skips the bounds.
            Select Case CInt(PI_rtrIni)
                Case Windows.Forms.FormWindowState.Minimized
                    Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
                    Exit Sub

                Case Windows.Forms.FormWindowState.Maximized
                    Me.WindowState = FormWindowState.Maximized
                    Exit Sub
            End Select

            ' For Normal or any other number, each bound is applied only when its own key reads
            ' back numeric. A missing GamenWidth, for example, keeps the designer width while the
            ' others still apply.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name & "_" & PI_sectionNm, "GamenLeft", PI_rtrIni) = 0 AndAlso IsNumeric(PI_rtrIni) Then
                Me.Left = CInt(PI_rtrIni)
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name & "_" & PI_sectionNm, "GamenTop", PI_rtrIni) = 0 AndAlso IsNumeric(PI_rtrIni) Then
                Me.Top = CInt(PI_rtrIni)
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name & "_" & PI_sectionNm, "GamenWidth", PI_rtrIni) = 0 AndAlso IsNumeric(PI_rtrIni) Then
                Me.Width = CInt(PI_rtrIni)
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name & "_" & PI_sectionNm, "GamenHeight", PI_rtrIni) = 0 AndAlso IsNumeric(PI_rtrIni) Then
                Me.Height = CInt(PI_rtrIni)
            End If

            ' Saved bounds are applied once and the handler ends. The default placement in the
            ' else branch is used only when the window state was not found.
            Exit Sub
        Else
            Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Set by RestoreColWidth to record whether any saved column width was applied from the INI
    ''' file.
    ''' </summary>
    Private m_exixtIni_ColWidth As Boolean = False


    ''' <summary>
    ''' Reads one ColWidth_n key per spread column from the section for this form and mode and
    ''' applies the widths that pass the checks below. It needs the columns to exist already, so the
    ''' grid must be defined before it is called.
    ''' </summary>
    Private Sub RestoreColWidth(ByVal PI_sectionNm As String)

        Dim recExist As Integer

        Dim rtrMSGBOX As String = ""
        Dim rtrIni As String = ""

        Try

            ' The section is shared between the single and multi-select variants. A name such as
            ' Hin_Multi becomes Hin, so both read the same stored widths.
            PI_sectionNm = PI_sectionNm.Replace("_Multi", "")

            ' Keys are numbered by column index from 0, so ColWidth_0 sets the first column.
            ' Columns without a key keep their defined width.
            For i As Integer = 0 To Me.spdMain.ActiveSheet.ColumnCount - 1
                recExist = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name & "_" & PI_sectionNm _
                                               , "ColWidth_" & i.ToString, rtrIni)
                ' A -50 return clears the flag, while an accepted width sets it. The flag's final
                ' value therefore comes from the last column that hit either case.
                If recExist = -50 Then
                    m_exixtIni_ColWidth = False
                Else
                    If recExist = 0 AndAlso IsNumeric(rtrIni) Then
                        ' Widths below 5 are ignored. For example, a stored "3" leaves the column
                        ' as defined, while "80" sets it to 80.
                        If CInt(rtrIni) >= 5 Then
                            m_exixtIni_ColWidth = True
                            Me.spdMain.ActiveSheet.Columns(i).Width = CInt(rtrIni)
                        End If
                    End If
                End If
            Next


        Catch ex As Exception
            ' As in the constructor, frame 0 names this method in the message, which is shown in
            ' the Finally block. No result is returned, so the caller cannot tell that restoring
            ' stopped partway.
            Dim objStack As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)

            rtrMSGBOX = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name

        Finally
            If rtrMSGBOX <> "" Then
                MessageBox.Show(rtrMSGBOX, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

End Class
