Imports System.ComponentModel

''' <summary>
''' マスタコード入力: a code box for one master (orgTargetMaster). CdCheck reads the code from the
''' master (FK02_Search_*) and shows its names in orgLabelNm1 / orgLabelNm2 / orgLabelRm (also kept
''' in m_Nm1 / m_Nm2 / m_Rm); an unknown code empties the names and, with orgInvalidCdClear, the
''' box. F4 (orgNeedKeyDownSansyo) or ShowSansyo opens the master's search screen; a chosen code
''' is put in and raises SansyoSelected. With orgNeedValidCheck a changed code is checked when the
''' box is left. Product classes 2 and 3 read their upper classes from orgHinBnrCd1Text /
''' orgHinBnrCd2Text, and a changed class empties the lower class boxes given there.
''' </summary>
Public Class Ctl_GcCdBox
    Inherits Ctl_GcColorText

    ''' <summary>対象マスタ</summary>
    Public Enum CdBoxMstType As Integer
        ''' <summary>商品</summary>
        Hin = 0
        ''' <summary>得意先</summary>
        Toksk = 1
        ''' <summary>請求先</summary>
        Seqsk = 2
        ''' <summary>仕入先</summary>
        Sirsk = 3
        ''' <summary>支払先</summary>
        Sihsk = 4
        ''' <summary>納入先</summary>
        Nounyu = 5
        ''' <summary>直送先</summary>
        Chokuso = 6
        ''' <summary>運送会社</summary>
        Unsou = 7
        ''' <summary>送付元</summary>
        Soufu = 8
        ''' <summary>担当者</summary>
        Tanto = 9
        ''' <summary>部課</summary>
        Buka = 10
        ''' <summary>事業所</summary>
        Jigyou = 11
        ''' <summary>倉庫</summary>
        Souko = 12
        ''' <summary>地区</summary>
        Tiku = 13
        ''' <summary>得意先分類</summary>
        TokskBnr = 14
        ''' <summary>仕入先分類</summary>
        SirskBnr = 15
        ''' <summary>商品分類１</summary>
        HinBnr1 = 16
        ''' <summary>商品分類２</summary>
        HinBnr2 = 17
        ''' <summary>商品分類３</summary>
        HinBnr3 = 18
        ''' <summary>回収方法</summary>
        Kaisyu = 19
        ''' <summary>口座</summary>
        Koza = 20
    End Enum

    ''' <summary>参照画面でコードが選ばれた</summary>
    Public Event SansyoSelected(ByRef sender As Object, ByVal Cd As String)

    ''' <summary>名称１・名称２・略称（CdCheck / 参照の結果）</summary>
    Public m_Nm1 As String = ""
    Public m_Nm2 As String = ""
    Public m_Rm As String = ""
    ''' <summary>True: 得意先は請求先として読む（請求先の参照画面を出す）</summary>
    Public m_SeqSansyoGamen As Boolean = False

    ''' <summary>
    ''' Changed only through orgTargetMaster. Together with m_SeqSansyoGamen it picks both the FK02
    ''' search that SearchMaster calls and the FK02 record that ReadRecord reads, so the two must
    ''' not change between those calls.
    ''' </summary>
    Private m_targetMaster As CdBoxMstType = CdBoxMstType.Hin
    ''' <summary>
    ''' Any control whose Text shows the name; when a label is Nothing, that name is only kept in
    ''' its m_ field.
    ''' </summary>
    Private m_lblNm1 As Control
    Private m_lblNm2 As Control
    Private m_lblRm As Control
    ''' <summary>
    ''' The class 1 and class 2 boxes are read by UpperCd as the parent codes for the HinBnr2 and
    ''' HinBnr3 searches; the class 2 and class 3 boxes are emptied by ClearLowerBnr.
    ''' </summary>
    Private m_hinBnrCd1Text As Control
    Private m_hinBnrCd2Text As Control
    Private m_hinBnrCd3Text As Control
    Private m_invalidCdClear As Boolean = True
    ''' <summary>
    ''' Passed unchanged as the last argument of FK02_Search_Hin and used for no other master.
    ''' </summary>
    Private m_needHinKouseihinFl As Integer = CtlDef.enmNeedHinKouseihinFlag.no_Need
    Private m_needKeyDownSansyo As Boolean = True
    Private m_needValidCheck As Boolean = True
    ''' <summary>
    ''' Given to FK02_Search_Hin as 1 or 0 and used for no other master.
    ''' </summary>
    Private m_needZaikoYou As Boolean = False
    ''' <summary>
    ''' Passed to every search that takes a 使用区分; Buka, Jigyou, Tiku, the 分類 masters and Kaisyu are
    ''' called without it.
    ''' </summary>
    Private m_siyoFlg As FK02.FK02Siyokbn = FK02.FK02Siyokbn.SiyoAll
    ''' <summary>最後に確かめたコード（同じコードは離れるときに読み直さない）</summary>
    Private m_checkedCd As String = Nothing

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)
    End Sub

#Region "プロパティ"
    ''' <summary>対象マスタ</summary>
    Public Property orgTargetMaster() As CdBoxMstType
        Get
            Return m_targetMaster
        End Get
        Set(ByVal value As CdBoxMstType)
            ' Clearing the last checked code means the next Validating calls CdCheck even for
            ' unchanged text, because String.Equals(Nothing, s) is False for any string s. It also
            ' means ClearLowerBnr skips once.
            If m_targetMaster <> value Then m_checkedCd = Nothing
            m_targetMaster = value
        End Set
    End Property

    ''' <summary>名称１を出すラベル</summary>
    Public Property orgLabelNm1() As Control
        Get
            Return m_lblNm1
        End Get
        Set(ByVal value As Control)
            m_lblNm1 = value
        End Set
    End Property

    ''' <summary>名称２を出すラベル</summary>
    Public Property orgLabelNm2() As Control
        Get
            Return m_lblNm2
        End Get
        Set(ByVal value As Control)
            m_lblNm2 = value
        End Set
    End Property

    ''' <summary>略称を出すラベル</summary>
    Public Property orgLabelRm() As Control
        Get
            Return m_lblRm
        End Get
        Set(ByVal value As Control)
            m_lblRm = value
        End Set
    End Property

    ''' <summary>商品分類１のコード入力（分類２・３の上位）</summary>
    Public Property orgHinBnrCd1Text() As Control
        Get
            Return m_hinBnrCd1Text
        End Get
        Set(ByVal value As Control)
            m_hinBnrCd1Text = value
        End Set
    End Property

    ''' <summary>商品分類２のコード入力（分類３の上位、分類１の下位）</summary>
    Public Property orgHinBnrCd2Text() As Control
        Get
            Return m_hinBnrCd2Text
        End Get
        Set(ByVal value As Control)
            m_hinBnrCd2Text = value
        End Set
    End Property

    ''' <summary>商品分類３のコード入力（分類１・２の下位）</summary>
    Public Property orgHinBnrCd3Text() As Control
        Get
            Return m_hinBnrCd3Text
        End Get
        Set(ByVal value As Control)
            m_hinBnrCd3Text = value
        End Set
    End Property

    ''' <summary>True: マスタにないコードは消す</summary>
    <DefaultValue(True)>
    Public Property orgInvalidCdClear() As Boolean
        Get
            Return m_invalidCdClear
        End Get
        Set(ByVal value As Boolean)
            m_invalidCdClear = value
        End Set
    End Property

    ''' <summary>商品の構成品フラグ条件（CtlDef.enmNeedHinKouseihinFlag、-1: 条件なし）</summary>
    <DefaultValue(-1)>
    Public Property orgNeedHinKouseihinFl() As Integer
        Get
            Return m_needHinKouseihinFl
        End Get
        Set(ByVal value As Integer)
            m_needHinKouseihinFl = value
        End Set
    End Property

    ''' <summary>True: F4 で参照画面を出す</summary>
    <DefaultValue(True)>
    Public Property orgNeedKeyDownSansyo() As Boolean
        Get
            Return m_needKeyDownSansyo
        End Get
        Set(ByVal value As Boolean)
            m_needKeyDownSansyo = value
        End Set
    End Property

    ''' <summary>True: 離れるときに変わったコードを確かめる</summary>
    <DefaultValue(True)>
    Public Property orgNeedValidCheck() As Boolean
        Get
            Return m_needValidCheck
        End Get
        Set(ByVal value As Boolean)
            m_needValidCheck = value
        End Set
    End Property

    ''' <summary>True: 在庫を持つ商品だけ</summary>
    <DefaultValue(False)>
    Public Property orgNeedZaikoYou() As Boolean
        Get
            Return m_needZaikoYou
        End Get
        Set(ByVal value As Boolean)
            m_needZaikoYou = value
        End Set
    End Property

    ''' <summary>使用区分の条件</summary>
    Public Property orgSiyoFlg() As FK02.FK02Siyokbn
        Get
            Return m_siyoFlg
        End Get
        Set(ByVal value As FK02.FK02Siyokbn)
            m_siyoFlg = value
        End Set
    End Property
#End Region

#Region "コードチェック・参照"
    ''' <summary>
    ''' コードをマスタから読み、名称を出す。空のコードは名称を消すだけ。
    ''' </summary>
    ''' <returns>0: あり, 15: なし（orgInvalidCdClear ならコードも消す）, -255: 読めない</returns>
    Public Function CdCheck() As Integer
        ' The text is trimmed, so a box holding only spaces counts as empty: no search is made and
        ' the names are just cleared.
        Dim strCd As String = Me.Text.Trim()
        Dim rtn As Integer = 0
        Dim nm1 As String = "", nm2 As String = "", rm As String = "", cd As String = ""
        Try
            If strCd <> "" Then
                ' False means no search screen, only a lookup of the typed code.
                rtn = SearchMaster(strCd, False)
                If rtn = 0 Then
                    ' Only on a hit; otherwise nm1, nm2 and rm stay "", so the SetNames below
                    ' clears the labels.
                    ReadRecord(cd, nm1, nm2, rm)
                End If
            End If
        Catch ex As Exception
            ' Any exception, including one from ReadRecord, becomes -255 after the message, and
            ' the names are cleared like an unknown code.
            rtn = -255
            MessageBox.Show(ex.Message, "コードチェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        ' Any non-zero result clears the text, including -255 from an exception or from an
        ' unhandled master.
        If rtn <> 0 AndAlso strCd <> "" AndAlso m_invalidCdClear Then
            Me.Text = ""
        End If
        ' This runs on every path, so the labels and m_Nm1/m_Nm2/m_Rm always match the last check.
        SetNames(nm1, nm2, rm)
        ' This must run before m_checkedCd is updated, because it compares the new code with the
        ' previous one. Example: a HinBnr1 box last checked as "01" is changed to "02"; "01" <>
        ' "02", so its class 2 and 3 boxes are emptied.
        ClearLowerBnr(Me.Text.Trim())
        ' This stores the text after any clearing, so leaving the box with this same text does not
        ' check it again.
        m_checkedCd = Me.Text.Trim()
        Return rtn
    End Function

    ''' <summary>
    ''' 参照画面を出す（F4 と同じ）。選ばれたコードを入れて名称を出し、SansyoSelected を起こす。
    ''' </summary>
    ''' <param name="e">キー（処理したら Handled にする）</param>
    ''' <returns>0: 選ばれた, 100: 取り消された, -255: 出せない</returns>
    Public Function ShowSansyo(ByVal e As KeyEventArgs) As Integer
        ' e is Nothing when called from code. When e is given, F4 is consumed before the read-only
        ' test, so even a refused search screen swallows the key.
        If e IsNot Nothing Then
            e.Handled = True
            e.SuppressKeyPress = True
        End If
        ' A read-only or disabled box answers 100, like a cancelled screen, and nothing changes.
        If Me.ReadOnly OrElse Not Me.Enabled Then Return 100
        Dim rtn As Integer
        Try
            ' The current text is the starting code; for Hin, Toksk (when not read as 請求先), Sirsk,
            ' Nounyu and Chokuso, SearchMaster also stores it in the matching gusrFK02_*CdTop.
            rtn = SearchMaster(Me.Text.Trim(), True)
            ' Any non-zero FK02 result is returned unchanged, and the text, names and m_checkedCd
            ' are untouched.
            If rtn <> 0 Then Return rtn
            Dim cd As String = "", nm1 As String = "", nm2 As String = "", rm As String = ""
            ReadRecord(cd, nm1, nm2, rm)
            ' ReadRecord falls back to the current text when the record's code is empty.
            Me.Text = cd
            Me.Modified = True
            SetNames(nm1, nm2, rm)
            ' As in CdCheck, this comes before m_checkedCd is set, so a different chosen class
            ' empties the lower class boxes.
            ClearLowerBnr(cd)
            ' Recording the code here stops OnValidating from reading it again when the box is
            ' left.
            m_checkedCd = cd
            If Me.CanFocus Then Me.Focus()
            Me.SelectAll()
            ' This is raised last, so handlers see the final text, names and lower boxes. The
            ' handler call is inside the Try, so an exception from a handler also ends in the
            ' message and -255 after the text has already changed.
            RaiseEvent SansyoSelected(Me, cd)
            Return 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, "参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 対象マスタの FK02_Search_* を呼ぶ（PI_ShowDisp: 参照画面を出す）。結果は FK02 の gusrFK02_*。
    ''' </summary>
    Private Function SearchMaster(ByVal PI_Cd As String, ByVal PI_ShowDisp As Boolean) As Integer
        ' Each FK02 search leaves the record it found in an FK02 gusrFK02_* variable, and
        ' ReadRecord reads that variable next. Callers therefore call ReadRecord only after a 0
        ' result from this function.
        Select Case m_targetMaster
            Case CdBoxMstType.Hin
                ' Only when the screen is shown is the code handed over in gusrFK02_HinCdTop; a
                ' plain lookup does not touch it.
                If PI_ShowDisp Then FK02.gusrFK02_HinCdTop = PI_Cd
                ' The three empty strings are fixed arguments; the 在庫 condition becomes 1 or 0,
                ' and the 構成品 flag is passed as set.
                Return FK02.FK02_Search_Hin(PI_Cd, PI_ShowDisp, m_siyoFlg, "", "", "", If(m_needZaikoYou, 1, 0), m_needHinKouseihinFl)
            Case CdBoxMstType.Toksk
                ' With m_SeqSansyoGamen, a 得意先 box searches the 請求先 master and returns before
                ' TokskCdTop is set; ReadRecord makes the same switch.
                If m_SeqSansyoGamen Then
                    Return FK02.FK02_Search_Seqsk(PI_Cd, PI_ShowDisp, m_siyoFlg)
                End If
                If PI_ShowDisp Then FK02.gusrFK02_TokskCdTop = PI_Cd
                Return FK02.FK02_Search_Toksk(PI_Cd, PI_ShowDisp, m_siyoFlg)
            Case CdBoxMstType.Seqsk
                Return FK02.FK02_Search_Seqsk(PI_Cd, PI_ShowDisp, m_siyoFlg)
            Case CdBoxMstType.Sirsk
                If PI_ShowDisp Then FK02.gusrFK02_SirskCdTop = PI_Cd
                Return FK02.FK02_Search_Sirsk(PI_Cd, PI_ShowDisp, m_siyoFlg)
            Case CdBoxMstType.Sihsk
                Return FK02.FK02_Search_Sihsk(PI_Cd, PI_ShowDisp, m_siyoFlg)
            Case CdBoxMstType.Nounyu
                If PI_ShowDisp Then FK02.gusrFK02_NounyuCdTop = PI_Cd
                ' Nounyu and Chokuso get an empty first argument ahead of the code.
                Return FK02.FK02_Search_Nounyusaki("", PI_Cd, PI_ShowDisp, m_siyoFlg)
            Case CdBoxMstType.Chokuso
                If PI_ShowDisp Then FK02.gusrFK02_ChokusoCdTop = PI_Cd
                Return FK02.FK02_Search_Chokuso("", PI_Cd, PI_ShowDisp, m_siyoFlg)
            Case CdBoxMstType.Unsou
                Return FK02.FK02_Search_Unsou(PI_Cd, PI_ShowDisp, m_siyoFlg)
            Case CdBoxMstType.Soufu
                Return FK02.FK02_Search_Soufu(PI_Cd, PI_ShowDisp, m_siyoFlg)
            Case CdBoxMstType.Tanto
                Return FK02.FK02_Search_Tanto(PI_Cd, PI_ShowDisp, m_siyoFlg)
            Case CdBoxMstType.Buka
                Return FK02.FK02_Search_Buka(PI_Cd, PI_ShowDisp)
            Case CdBoxMstType.Jigyou
                Return FK02.FK02_Search_Jigyou(PI_Cd, PI_ShowDisp)
            Case CdBoxMstType.Souko
                Return FK02.FK02_Search_Souko(PI_Cd, PI_ShowDisp, m_siyoFlg)
            Case CdBoxMstType.Tiku
                Return FK02.FK02_Search_Tiku(PI_Cd, PI_ShowDisp)
            Case CdBoxMstType.TokskBnr
                Return FK02.FK02_Search_TokskBnr(PI_Cd, PI_ShowDisp)
            Case CdBoxMstType.SirskBnr
                Return FK02.FK02_Search_SirskBnr(PI_Cd, PI_ShowDisp)
            Case CdBoxMstType.HinBnr1
                Return FK02.FK02_Search_HinBnr1(PI_Cd, PI_ShowDisp)
            Case CdBoxMstType.HinBnr2
                ' The class 1 code comes from orgHinBnrCd1Text; with no box set, it is "" (for
                ' example, "" and "05").
                Return FK02.FK02_Search_HinBnr2(UpperCd(m_hinBnrCd1Text), PI_Cd, PI_ShowDisp)
            Case CdBoxMstType.HinBnr3
                ' Both parent codes are read the same way, each "" when its box is not set.
                Return FK02.FK02_Search_HinBnr3(UpperCd(m_hinBnrCd1Text), UpperCd(m_hinBnrCd2Text), PI_Cd, PI_ShowDisp)
            Case CdBoxMstType.Kaisyu
                Return FK02.FK02_Search_Kaisyu(PI_Cd, PI_ShowDisp)
            Case CdBoxMstType.Koza
                Return FK02.FK02_Search_Koza(PI_Cd, PI_ShowDisp, m_siyoFlg)
        End Select
        ' This is reached only for a value outside the enum; CdCheck then treats it like an
        ' unreadable code.
        Return -255
    End Function

    ''' <summary>FK02 が読んだ対象マスタの 1 件からコード・名称１・名称２・略称を取る</summary>
    Private Sub ReadRecord(ByRef PO_Cd As String, ByRef PO_Nm1 As String, ByRef PO_Nm2 As String, ByRef PO_Rm As String)
        Select Case m_targetMaster
            Case CdBoxMstType.Hin
                With FK02.gusrFK02_Hin
                    PO_Cd = .HIN_CD : PO_Nm1 = .HIN_NM : PO_Nm2 = .HIN_NM2 : PO_Rm = .HIN_RM
                End With
            Case CdBoxMstType.Toksk
                If m_SeqSansyoGamen Then
                    ' The 請求先 record uses the same TOKSK_* field names as 得意先.
                    With FK02.gusrFK02_Seqsk
                        PO_Cd = .TOKSK_CD : PO_Nm1 = .TOKSK_NM1 : PO_Nm2 = .TOKSK_NM2 : PO_Rm = .TOKSK_RM
                    End With
                Else
                    With FK02.gusrFK02_Toksk
                        PO_Cd = .TOKSK_CD : PO_Nm1 = .TOKSK_NM1 : PO_Nm2 = .TOKSK_NM2 : PO_Rm = .TOKSK_RM
                    End With
                End If
            Case CdBoxMstType.Seqsk
                With FK02.gusrFK02_Seqsk
                    PO_Cd = .TOKSK_CD : PO_Nm1 = .TOKSK_NM1 : PO_Nm2 = .TOKSK_NM2 : PO_Rm = .TOKSK_RM
                End With
            Case CdBoxMstType.Sirsk
                With FK02.gusrFK02_Sirsk
                    PO_Cd = .SIRSK_CD : PO_Nm1 = .SIRSK_NM1 : PO_Nm2 = .SIRSK_NM2 : PO_Rm = .SIRSK_RM
                End With
            Case CdBoxMstType.Sihsk
                ' The 支払先 record uses the SIRSK_* field names.
                With FK02.gusrFK02_Sihsk
                    PO_Cd = .SIRSK_CD : PO_Nm1 = .SIRSK_NM1 : PO_Nm2 = .SIRSK_NM2 : PO_Rm = .SIRSK_RM
                End With
            Case CdBoxMstType.Nounyu
                With FK02.gusrFK02_Nounyu
                    PO_Cd = .NOUNYU_CD : PO_Nm1 = .NOUNYU_NM1 : PO_Nm2 = .NOUNYU_NM2 : PO_Rm = .NOUNYU_RM
                End With
            Case CdBoxMstType.Chokuso
                With FK02.gusrFK02_Chokuso
                    PO_Cd = .CHOKUSO_CD : PO_Nm1 = .CHOKUSO_NM1 : PO_Nm2 = .CHOKUSO_NM2 : PO_Rm = .CHOKUSO_RM
                End With
            Case CdBoxMstType.Unsou
                With FK02.gusrFK02_Unsou
                    ' 運送会社 has one name, given as both 名称１ and 略称; Koza is read the same way.
                    PO_Cd = .UNSOU_CD : PO_Nm1 = .UNSOU_NM : PO_Nm2 = "" : PO_Rm = .UNSOU_NM
                End With
            Case CdBoxMstType.Soufu
                With FK02.gusrFK02_Soufu
                    PO_Cd = .SOUFU_CD : PO_Nm1 = .SOUFU_NM1 : PO_Nm2 = .SOUFU_NM2 : PO_Rm = .SOUFU_RM
                End With
            Case CdBoxMstType.Tanto
                With FK02.gusrFK02_Tanto
                    ' Tanto, Buka, Jigyou and Souko have no 名称２, so it is "".
                    PO_Cd = .TAN_CD : PO_Nm1 = .TAN_NM : PO_Nm2 = "" : PO_Rm = .TAN_RM
                End With
            Case CdBoxMstType.Buka
                With FK02.gusrFK02_Buka
                    PO_Cd = .BUKA_CD : PO_Nm1 = .BUKA_NM : PO_Nm2 = "" : PO_Rm = .BUKA_RM
                End With
            Case CdBoxMstType.Jigyou
                With FK02.gusrFK02_Jigyou
                    PO_Cd = .JIGYOU_CD : PO_Nm1 = .JIGYOU_NM : PO_Nm2 = "" : PO_Rm = .JIGYOU_RM
                End With
            Case CdBoxMstType.Souko
                With FK02.gusrFK02_Souko
                    PO_Cd = .SOUKO_CD : PO_Nm1 = .SOUKO_NM : PO_Nm2 = "" : PO_Rm = .SOUKO_RM
                End With
            Case CdBoxMstType.Tiku
                ReadBnr(FK02.gusrFK02_Tiku, PO_Cd, PO_Nm1, PO_Nm2, PO_Rm)
            Case CdBoxMstType.TokskBnr
                ReadBnr(FK02.gusrFK02_TokskBnr, PO_Cd, PO_Nm1, PO_Nm2, PO_Rm)
            Case CdBoxMstType.SirskBnr
                ReadBnr(FK02.gusrFK02_SirskBnr, PO_Cd, PO_Nm1, PO_Nm2, PO_Rm)
            Case CdBoxMstType.HinBnr1, CdBoxMstType.HinBnr2, CdBoxMstType.HinBnr3
                ' All three product class levels are read from the one gusrFK02_HinBnr record.
                ReadBnr(FK02.gusrFK02_HinBnr, PO_Cd, PO_Nm1, PO_Nm2, PO_Rm)
            Case CdBoxMstType.Kaisyu
                ReadBnr(FK02.gusrFK02_Kaisyu, PO_Cd, PO_Nm1, PO_Nm2, PO_Rm)
            Case CdBoxMstType.Koza
                With FK02.gusrFK02_Koza
                    PO_Cd = .KOZA_CD : PO_Nm1 = .KOZA_NM : PO_Nm2 = "" : PO_Rm = .KOZA_NM
                End With
        End Select
        ' Nothing becomes "", so SetNames and later comparisons always get strings; only the code
        ' is trimmed, and the names keep their spaces.
        PO_Cd = If(PO_Cd, "").Trim() : PO_Nm1 = If(PO_Nm1, "") : PO_Nm2 = If(PO_Nm2, "") : PO_Rm = If(PO_Rm, "")
        ' When the record's code is empty, or no case matched, the box's own trimmed text is used.
        ' Example: text " 12 " with an empty code gives "12".
        If PO_Cd = "" Then PO_Cd = Me.Text.Trim()
    End Sub

    ''' <summary>
    ''' Every record of this shape has one name, used for both 名称１ and 略称; 名称２ is "".
    ''' </summary>
    Private Shared Sub ReadBnr(ByVal PI_Rec As FK02.gtypBnr_Rec, ByRef PO_Cd As String, ByRef PO_Nm1 As String, ByRef PO_Nm2 As String, ByRef PO_Rm As String)
        PO_Cd = PI_Rec.BNR_CD : PO_Nm1 = PI_Rec.BNR_NM : PO_Nm2 = "" : PO_Rm = PI_Rec.BNR_NM
    End Sub

    ''' <summary>上位分類の入力のコード（入力がなければ空）</summary>
    Private Shared Function UpperCd(ByVal PI_Ctl As Control) As String
        ' An unset parent box gives "", so the search is called with an empty parent code instead
        ' of failing.
        If PI_Ctl Is Nothing Then Return ""
        Return PI_Ctl.Text.Trim()
    End Function

    ''' <summary>名称を覚えてラベルに出す</summary>
    Private Sub SetNames(ByVal PI_Nm1 As String, ByVal PI_Nm2 As String, ByVal PI_Rm As String)
        m_Nm1 = PI_Nm1
        m_Nm2 = PI_Nm2
        m_Rm = PI_Rm
        ' Labels left as Nothing are skipped, but the three fields are set anyway.
        If m_lblNm1 IsNot Nothing Then m_lblNm1.Text = PI_Nm1
        If m_lblNm2 IsNot Nothing Then m_lblNm2.Text = PI_Nm2
        If m_lblRm IsNot Nothing Then m_lblRm.Text = PI_Rm
    End Sub

    ''' <summary>商品分類が変わったら下位の分類の入力（と名称）を消す</summary>
    Private Sub ClearLowerBnr(ByVal PI_NewCd As String)
        ' A Nothing m_checkedCd means no code has been checked since the box was created or its
        ' master changed, so the first check never empties lower boxes; an equal code means no
        ' change.
        If m_checkedCd Is Nothing OrElse m_checkedCd = PI_NewCd Then Exit Sub
        Dim lowers As New List(Of Control)
        Select Case m_targetMaster
            Case CdBoxMstType.HinBnr1
                lowers.Add(m_hinBnrCd2Text) : lowers.Add(m_hinBnrCd3Text)
            Case CdBoxMstType.HinBnr2
                lowers.Add(m_hinBnrCd3Text)
            ' Only the product class 1 and 2 masters have lower classes.
            Case Else
                Exit Sub
        End Select
        For Each ctl As Control In lowers
            ' Unset boxes, this box itself and boxes that are already empty are skipped, so no box
            ' is cleared or checked twice.
            If ctl Is Nothing OrElse ctl Is Me OrElse ctl.Text = "" Then Continue For
            ctl.Text = ""
            ' The lower box checks its now empty text, which clears its names and sets its
            ' m_checkedCd to "". Example: class 1 changes, the class 2 box is emptied and checked,
            ' and its own ClearLowerBnr empties class 3 if its class 3 box is set; the loop then
            ' finds class 3 already empty and skips it.
            If TypeOf ctl Is Ctl_GcCdBox Then DirectCast(ctl, Ctl_GcCdBox).CdCheck()
        Next
    End Sub
#End Region

#Region "キー・確認"
    ''' <summary>F4 で参照画面（orgNeedKeyDownSansyo）。KeyDown のハンドラが先に動く。</summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The base runs first, so KeyDown handlers can set Handled and stop the search screen.
        MyBase.OnKeyDown(e)
        If e.Handled Then Exit Sub
        ' Only F4 with no modifier key opens the screen; ShowSansyo also refuses a disabled box.
        If e.KeyCode = Keys.F4 AndAlso e.Modifiers = Keys.None AndAlso m_needKeyDownSansyo AndAlso Not Me.ReadOnly Then
            ShowSansyo(e)
        End If
    End Sub

    ''' <summary>離れるとき、変わったコードを確かめる（orgNeedValidCheck）</summary>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        ' With no check yet (m_checkedCd Nothing), the first leave always checks. An unknown code
        ' does not cancel e, so the focus still leaves.
        If m_needValidCheck AndAlso Not Me.ReadOnly AndAlso Not String.Equals(m_checkedCd, Me.Text.Trim()) Then
            CdCheck()
        End If
        ' The base runs after the check, so Validating handlers see the corrected text and
        ' m_Nm1/m_Nm2/m_Rm.
        MyBase.OnValidating(e)
    End Sub
#End Region

End Class
