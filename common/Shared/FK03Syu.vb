' Looks up repair records for the current company and lets the user pick them through a reference
' dialog. ShowSansyo creates the FRM_FK03_SYU form once and keeps it in m_SansyoForm, shows it
' modally, then reads the outcome from m_SansyoInfo. EndSansyo closes that form and drops it.
' GetOneDenpyoWithLog and GetDenpyoLstWithLog build a query with MakeSqlRead, run it through
' gcnnMain and map each row with SetToStruct into gtypFK03Syu. Return codes are 0 on success, 15
' when the adapter reports Inv, 100 when the dialog ends without a selection, and -255 for any
' other failure.
Imports System.Globalization

Public Module FK03Syu

    Private Const C_MODULE_NAME As String = "FK03Syu"
    ''' <summary>
    ''' Module-level form kept alive between ShowSansyo calls, so later calls reuse it instead of
    ''' constructing a new one; EndSansyo, or a negative result in ShowSansyo, sets it back to
    ''' Nothing.
    ''' </summary>
    Public m_SansyoForm As FRM_FK03_SYU
    ''' <summary>
    ''' Result record for the dialog: ShowSansyo resets it before showing the form and reads
    ''' IsSelected and SelLst from it after ShowDialog returns.
    ''' </summary>
    Public m_SansyoInfo As gtypFK03SyuInfo

    ''' <summary>
    ''' One repair row as returned by MakeSqlRead, plus the names joined from the customer, staff
    ''' and office masters and two item-master values.
    ''' </summary>
    Public Structure gtypFK03Syu
        '修理データ.（KEY 項目)
        Dim KAISYA_CD As String             '会社コード
        Dim DATA_NO As Integer              'データＮＯ
        Dim SETL_YMD As String              '出荷作成年月日
        Dim MON_SIMYMD As String            '月締日
        Dim DEN_YMD As String               '伝票日付
        Dim DEN_NO As Integer               '伝票ＮＯ
        Dim URI_DATA_NO As Integer          '売上データ番号
        Dim URI_DEN_NO As Integer           '売上伝票NO
        Dim TOKSK_CD As String              '得意先コード
        Dim NOUNYU_CD As String             '納入先コード
        Dim NOUNYU_NM1 As String            '納入先名称１
        Dim NOUNYU_NM2 As String            '納入先名称２
        Dim POST_NO As String               '納品先郵便番号
        Dim ADR1 As String                  '納品先住所１
        Dim ADR2 As String                  '納品先住所２
        Dim TELNO As String                 '納品先電話番号
        Dim FAXNO As String                 '納品先FAX番号
        Dim GOTANTOU As String              '納品先担当者名
        Dim DENKU_CD As String              '伝区コード
        Dim DENKU_RM As String              '伝区略名
        Dim SYURI_STATE As Integer          '修理状態
        Dim HIN_CD As String                '品名コード
        Dim HIN_NM1 As String               '品名名称１
        Dim KIKAKU As String                '規格
        Dim TAN_CD As String                '担当者コード
        Dim BUKA_CD As String               '部課コード
        Dim JIGYOU_CD As String             '事業所コード
        Dim SUR As Decimal                  '数量
        Dim KIN As Decimal                  '金額
        Dim SOUKO_CD As String              '倉庫コード
        Dim START_YMD As String             '修理開始予定年月日
        Dim END_YMD As String               '修理終了予定年月日
        Dim SYRSK_NM1 As String             '修理先名称１
        Dim SYRSK_NM2 As String             '修理先名称２
        Dim SYRSK_POST_NO As String         '修理先郵便番号
        Dim SYRSK_ADR1 As String            '修理先住所１
        Dim SYRSK_ADR2 As String            '修理先住所２
        Dim SYRSK_TELNO As String           '修理先電話番号
        Dim SYRSK_FAXNO As String           '修理先FAX番号
        Dim SYRSK_GOTANTOU As String        '修理先担当者名
        Dim NAIYOU As String                '対象内容
        Dim KEKKA As String                 '結果
        Dim DEN_FL As Integer               '状態フラグ
        Dim TRK_YMD As String               '登録年月日時分秒
        Dim MNT_YMD As String               '保守年月日時分秒
        Dim CHG_YMD As String               '変更年月日時分秒
        Dim INPMAN As String                '作成担当者コード
        Dim CNTER As Integer                'カウンター

        'ログデータ
        Dim LOG_FL As FKDef.genmLogKbn      'ログフラグ

        '名称等（JOIN時に取得）
        Dim TOKSK_NM1 As String             '得意先名称１
        Dim TOKSK_NM2 As String             '得意先名称２
        Dim TOKSK_RM As String                        '得意先略名
        Dim TAN_RM As String                          '担当者略名
        Dim JIGYOU_RM As String                       '事業所略名
        Dim HIN_JIGYOU_CD As String                   '品名の自動事業所コード
        Dim HIN_ZAIKO_YOUHI As FKDef.genmZaikoYouhi   '品名の在庫要否


        ''' <summary>
        ''' Resets every field so a reused variable keeps nothing from an earlier row; SetToStruct
        ''' calls this first, so DENKU_RM, which the query does not select, always ends up empty.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = ""
            DATA_NO = 0
            SETL_YMD = ""
            MON_SIMYMD = ""
            DEN_YMD = ""
            DEN_NO = 0
            URI_DATA_NO = 0
            URI_DEN_NO = 0
            TOKSK_CD = ""
            NOUNYU_CD = ""
            NOUNYU_NM1 = ""
            NOUNYU_NM2 = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            FAXNO = ""
            GOTANTOU = ""
            DENKU_CD = ""
            DENKU_RM = ""
            SYURI_STATE = 0
            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            TAN_CD = ""
            TAN_RM = ""
            BUKA_CD = ""
            JIGYOU_CD = ""
            JIGYOU_RM = ""
            SUR = 0
            KIN = 0
            SOUKO_CD = ""
            START_YMD = ""
            END_YMD = ""
            SYRSK_NM1 = ""
            SYRSK_NM2 = ""
            SYRSK_POST_NO = ""
            SYRSK_ADR1 = ""
            SYRSK_ADR2 = ""
            SYRSK_TELNO = ""
            SYRSK_FAXNO = ""
            SYRSK_GOTANTOU = ""
            NAIYOU = ""
            KEKKA = ""
            DEN_FL = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' CNTER starts at -1 rather than 0, unlike the other numbers here; SetToStruct
            ' overwrites it from the row.
            CNTER = -1

            HIN_JIGYOU_CD = ""
            ' These defaults survive SetToStruct only where the row does not supply a value, as
            ' happens for HIN_ZAIKO_YOUHI when the item master has no match.
            HIN_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
            LOG_FL = FKDef.genmLogKbn.None
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            TOKSK_RM = ""
            TAN_RM = ""
            JIGYOU_RM = ""
        End Sub

    End Structure

    ''' <summary>
    ''' Start-up settings handed to the FRM_FK03_SYU constructor; ShowSansyo fills them only when it
    ''' creates the form.
    ''' </summary>
    Public Structure gtypFK03SyuInitialCond
        Dim CanMultiSelect As Boolean                  '複数選択可否
        Dim CanUseDenpyoHyouji As Boolean          '伝票表示が使えるかどうかのフラグ
        Dim Default_SyuState As Integer                '初期値：修理状態コンボの初期値
        Dim Default_LogData As genmFK03SyuInitialCond_LogData       '初期値：ログデータを含むかどうか

    End Structure


    ''' <summary>
    ''' No explicit values are given, so OutOfUse, Include and Declude are 0, 1 and 2 in declaration
    ''' order; OutOfUse is the ShowSansyo default.
    ''' </summary>
    Public Enum genmFK03SyuInitialCond_LogData As Integer
        OutOfUse                'なし　コントロールは使用不可
        Include                 '含む
        Declude                 '含まない
    End Enum

    Public Structure gtypFK03SyuInfo                          '呼び出し元への戻り値
        Public SelLst As List(Of gtypFK03Syu)

        Public IsSelected As Boolean                   '選択されたかどうかフラグ 
        Public LetFormClose As Boolean              'フォーム終了フラグ

        ''' <summary>
        ''' A new list is created on each call, so a list handed to an earlier caller is not changed
        ''' by later selections.
        ''' </summary>
        Public Sub Initialize()

            SelLst = New List(Of gtypFK03Syu)
            SelLst.Clear()

            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure


    ''' <summary>
    ''' Values are used as bit masks; ShowSansyo passes Any as the initial state selection for the
    ''' form.
    ''' </summary>
    Public Enum genmFK03SyuStateBit As Integer
        Res = 0                    '0000 0000 0000:予約
        Rep = 1                    '0000 0000 0001:修理中
        Maint = 2                  '0000 0000 0010:修理完了
        RepMaint = &HA             '0000 0000 1010:完 + 中
        Any = &HB                  '0000 0000 1011:全ビット OR の値
        Lock = &H80                '0000 1000 0000:ロックビット
    End Enum

#Region "修理票参照"

    ''' <summary>
    ''' Returns 0 when a selection was made, 100 when the dialog closed without one, and -255 when
    ''' the form could not be set up or an exception occurred; the exception text is shown in a
    ''' message box, not returned.
    ''' </summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, _
                    ByRef PO_SelLst As List(Of gtypFK03Syu), _
                    Optional PI_CanMultiSelect As Boolean = False, _
                    Optional PI_CanUseDenpyoHyouji As Boolean = False, _
                    Optional PI_InitialCond_LogData As genmFK03SyuInitialCond_LogData = genmFK03SyuInitialCond_LogData.OutOfUse _
                ) As Integer

        Dim strRtnMsg As String = ""
        Dim RtnInt As Integer = -255
        Try
            strRtnMsg = ""

            '戻り値のリストを初期化
            PO_SelLst.Clear()

            m_SansyoInfo.Initialize()

            '画面の初期処理
            If m_SansyoForm Is Nothing Then
                Dim typInitialCond As gtypFK03SyuInitialCond
                With typInitialCond
                    .CanMultiSelect = PI_CanMultiSelect
                    .Default_SyuState = genmFK03SyuStateBit.Any
                    .CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                    .Default_LogData = PI_InitialCond_LogData
                End With
                m_SansyoForm = New FRM_FK03_SYU(typInitialCond)

                ' An Abort result before the dialog has even been shown is treated as a failed
                ' setup; returning -255 makes the Finally block dispose the form so the next call
                ' builds a new one.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then
                    Return RtnInt
                End If
            End If
            m_SansyoForm.ShowDialog(PI_OwnerForm)
            If m_SansyoInfo.IsSelected Then
                ' The caller's variable is replaced by the list held in m_SansyoInfo, so both
                ' refer to the same object until the next Initialize creates a new one.
                PO_SelLst = m_SansyoInfo.SelLst
                RtnInt = 0
            Else
                RtnInt = 100
            End If

        Catch ex As Exception

            ' Frame 0 is this method, so the message ends with the module type and the method
            ' name.
            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)

            strRtnMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                                        stFrm.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                                            stFrm.GetMethod.Name

        Finally
            ' Only failures discard the form; after 0 or 100 it stays in m_SansyoForm for reuse.
            If RtnInt < 0 Then
                Try
                    ' Any exception here, including one from a form that was never created, is
                    ' swallowed so the Finally block still reaches the message box.
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception
                End Try
            End If

            If strRtnMsg <> "" Then
                MessageBox.Show(strRtnMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
        Return RtnInt
    End Function

    Public Sub EndSansyo()
        Try
            If m_SansyoForm IsNot Nothing Then
                ' The flag is set before Close, so it already reads True while the form is
                ' closing; clearing the reference afterwards makes the next ShowSansyo construct a
                ' new form.
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Reads the repair row with data number PI_DataNo into PO_Struct. Returns 0 on success, 15
    ''' when the adapter reports Inv (PO_ErrMsg stays empty), and -255 with a message on any other
    ''' failure.
    ''' </summary>
    Public Function GetOneDenpyoWithLog(PI_DataNo As Integer, _
                        ByRef PO_Struct As gtypFK03Syu, _
                        ByRef PO_ErrMsg As String) As Integer

        Dim RtnInt As Integer = -255
        Dim rtn As Com01Def.Com01Err
        Dim strsql As String
        Dim objDS As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            'ログデータを含むレコードを抽出
            strsql = MakeSqlRead(PI_DataNo, 0)

            objDS = New DataSet
            '全件読み込み
            rtn = gcnnMain.ExecuteAdapter(strsql, objDS, "")
            If rtn <> Com01Def.Com01Err.Ok Then
                If rtn = Com01Def.Com01Err.Inv Then
                    RtnInt = 15
                    Return RtnInt
                End If
                PO_ErrMsg = "修理データの読み込みに失敗しました。"
                Return RtnInt
            End If

            Dim drSyuri As DataRow
            With objDS.Tables(0)

                ' The first row in the DEN_YMD, DATA_NO, MNT_YMD descending order is used; an
                ' empty result throws here and comes back as -255 with the exception text in
                ' PO_ErrMsg.
                drSyuri = .Rows(0)

                SetToStruct(drSyuri, PO_Struct)

                RtnInt = 0

            End With


        Catch ex As Exception

            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                                    stFrm.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                                        stFrm.GetMethod.Name

        Finally
            Try
                If objDS IsNot Nothing Then
                    ' The DataSet is disposed on every path, including the early returns inside
                    ' the Try.
                    objDS.Dispose()
                    objDS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return RtnInt
    End Function


    ''' <summary>
    ''' Fills PO_DataList with every repair row whose slip number is PI_DenNo, in the query's sort
    ''' order. Codes match GetOneDenpyoWithLog, except that no rows gives an empty list and 0.
    ''' </summary>
    Public Function GetDenpyoLstWithLog(PI_DenNo As Integer, _
                        ByRef PO_DataList As List(Of gtypFK03Syu), _
                        ByRef PO_ErrMsg As String) As Integer

        Dim RtnInt As Integer = -255
        Dim rtn As Com01Def.Com01Err
        Dim strsql As String
        Dim objDS As DataSet = Nothing
        Dim buf As New gtypFK03Syu

        Try

            PO_ErrMsg = ""

            ' The list must be supplied by the caller; it is not created here.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "修理データを設定するリストがNothingです"
                Return RtnInt
            End If
            PO_DataList.Clear()

            'ログデータを含むレコードを抽出
            strsql = MakeSqlRead(0, PI_DenNo)

            objDS = New DataSet

            '全件読み込み
            rtn = gcnnMain.ExecuteAdapter(strsql, objDS, "")
            If rtn <> Com01Def.Com01Err.Ok Then
                If rtn = Com01Def.Com01Err.Inv Then
                    RtnInt = 15
                    Return RtnInt
                End If
                PO_ErrMsg = "修理データの読み込みに失敗しました。"
                Return RtnInt
            End If

            Dim dt As DataTable
            Dim drSyuri As DataRow

            dt = objDS.Tables(0)
            With dt

                For i As Integer = 0 To .Rows.Count - 1

                    drSyuri = .Rows(i)

                    ' buf is reused for every row; SetToStruct begins by calling Initialize, so no
                    ' value carries over from the previous row.
                    SetToStruct(drSyuri, buf)

                    '上位リストに格納
                    PO_DataList.Add(buf)

                Next

                dt = Nothing
                RtnInt = 0

            End With


        Catch ex As Exception

            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                                    stFrm.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                                        stFrm.GetMethod.Name

        Finally
            Try
                If objDS IsNot Nothing Then
                    objDS.Dispose()
                    objDS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return RtnInt
    End Function


    ''' <summary>
    ''' Builds the SELECT for repair rows of the company in gstrKaiCd. LEFT JOINs keep rows that
    ''' have no matching customer, item, staff or office master, and ISNULL turns the missing names
    ''' into '' so SetToStruct can read them with CStr.
    ''' </summary>
    Private Function MakeSqlRead(PI_DataNo As Integer, PI_DenNo As Integer) As String
        Dim strSql As String = ""
        strSql = ""
        strSql += "SELECT "
        strSql += " SR.KAISYA_CD, " & vbCrLf
        strSql += " SR.DATA_NO, " & vbCrLf
        strSql += " SR.SETL_YMD, " & vbCrLf
        strSql += " SR.MON_SIMYMD, " & vbCrLf
        strSql += " SR.DEN_YMD, " & vbCrLf
        strSql += " SR.DEN_NO, " & vbCrLf
        strSql += " SR.URI_DATA_NO, " & vbCrLf
        strSql += " SR.URI_DEN_NO, " & vbCrLf
        strSql += " SR.TOKSK_CD, " & vbCrLf
        strSql += " SR.NOUNYU_CD, " & vbCrLf
        strSql += " SR.NOUNYU_NM1, " & vbCrLf
        strSql += " SR.NOUNYU_NM2, " & vbCrLf
        strSql += " SR.POST_NO, " & vbCrLf
        strSql += " SR.ADR1, " & vbCrLf
        strSql += " SR.ADR2, " & vbCrLf
        strSql += " SR.TELNO, " & vbCrLf
        strSql += " SR.FAXNO, " & vbCrLf
        strSql += " SR.GOTANTOU, " & vbCrLf
        strSql += " SR.DENKU_CD, " & vbCrLf
        strSql += " SR.SYURI_STATE, " & vbCrLf
        strSql += " SR.HIN_CD, " & vbCrLf
        strSql += " SR.HIN_NM1, " & vbCrLf
        strSql += " SR.KIKAKU, " & vbCrLf
        strSql += " SR.TAN_CD, " & vbCrLf
        strSql += " SR.BUKA_CD, " & vbCrLf
        strSql += " SR.JIGYOU_CD, " & vbCrLf
        strSql += " SR.SUR, " & vbCrLf
        strSql += " SR.KIN, " & vbCrLf
        strSql += " SR.SOUKO_CD, " & vbCrLf
        strSql += " SR.START_YMD, " & vbCrLf
        strSql += " SR.END_YMD, " & vbCrLf
        strSql += " SR.SYRSK_NM1, " & vbCrLf
        strSql += " SR.SYRSK_NM2, " & vbCrLf
        strSql += " SR.SYRSK_POST_NO, " & vbCrLf
        strSql += " SR.SYRSK_ADR1, " & vbCrLf
        strSql += " SR.SYRSK_ADR2, " & vbCrLf
        strSql += " SR.SYRSK_TELNO, " & vbCrLf
        strSql += " SR.SYRSK_FAXNO, " & vbCrLf
        strSql += " SR.SYRSK_GOTANTOU, " & vbCrLf
        strSql += " SR.NAIYOU, " & vbCrLf
        strSql += " SR.KEKKA, " & vbCrLf
        strSql += " SR.DEN_FL, " & vbCrLf
        strSql += " SR.TRK_YMD, " & vbCrLf
        strSql += " SR.MNT_YMD, " & vbCrLf
        strSql += " SR.CHG_YMD, " & vbCrLf
        strSql += " SR.INPMAN, " & vbCrLf
        strSql += " SR.CNTER, " & vbCrLf
        ' LOG_FL is always the constant 0 in this query.
        strSql += " 0 AS LOG_FL, " & vbCrLf
        strSql += " ISNULL(TK.TOKSK_NM1, '') AS TOKSK_NM1, " & vbCrLf
        strSql += " ISNULL(TK.TOKSK_NM2, '') AS TOKSK_NM2, " & vbCrLf
        strSql += " ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, " & vbCrLf
        strSql += " ISNULL(TN.TAN_RM, '') AS TAN_RM, " & vbCrLf
        ' ZAIKO_YOUHI is the only joined column not wrapped in ISNULL; it is NULL when no item
        ' matches, and SetToStruct checks for that.
        strSql += " HN.ZAIKO_YOUHI, " & vbCrLf
        strSql += " ISNULL(HN.JIGYOU_CD, '') AS HIN_JIGYOU_CD, " & vbCrLf
        strSql += " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM " & vbCrLf

        strSql += "FROM " & vbCrLf
        strSql += " D61_SYURI AS SR " & vbCrLf

        strSql += " LEFT JOIN M32_TOKSK AS TK ON " & vbCrLf
        strSql += "  (SR.KAISYA_CD = TK.KAISYA_CD AND " & vbCrLf
        strSql += "   SR.TOKSK_CD = TK.TOKSK_CD) " & vbCrLf

        strSql += " LEFT JOIN M52_HIN AS HN ON " & vbCrLf
        strSql += "  (SR.KAISYA_CD = HN.KAISYA_CD AND " & vbCrLf
        strSql += "   SR.HIN_CD = HN.HIN_CD) " & vbCrLf

        strSql += " LEFT JOIN M29_TANTO AS TN ON " & vbCrLf
        strSql += "  (SR.KAISYA_CD = TN.KAISYA_CD AND " & vbCrLf
        strSql += "   SR.TAN_CD = TN.TAN_CD) " & vbCrLf

        strSql += " LEFT JOIN M20_JIGYOUSYO AS JG ON " & vbCrLf
        strSql += "  (SR.KAISYA_CD = JG.KAISYA_CD AND " & vbCrLf
        strSql += "   SR.JIGYOU_CD = JG.JIGYOU_CD) " & vbCrLf
        strSql += "WHERE " & vbCrLf
        ' Each optional filter ends in AND so the company condition always closes the WHERE
        ' clause; for example DataNo 5 and DenNo 0 give "SR.DATA_NO = 5 AND SR.KAISYA_CD = '...'".
        ' The numbers are Integers and are written as digits.
        If PI_DataNo <> 0 Then
            strSql += " SR.DATA_NO = " & PI_DataNo & " AND " & vbCrLf
        End If
        If PI_DenNo <> 0 Then
            strSql += " SR.DEN_NO = " & PI_DenNo & " AND " & vbCrLf
        End If
        ' Single quotes in the company code are doubled so the code stays inside the SQL string
        ' literal.
        strSql += " SR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' " & vbCrLf
        strSql += "ORDER BY " & vbCrLf
        ' Newest slip date first, then highest data number, then latest maintenance time;
        ' GetOneDenpyoWithLog relies on this order when it takes row 0.
        strSql += " SR.DEN_YMD DESC, SR.DATA_NO DESC, SR.MNT_YMD DESC " & vbCrLf

        Return strSql

    End Function


    ''' <summary>
    ''' Copies one joined row into the structure. Every column read here except ZAIKO_YOUHI must be non-null,
    ''' because CStr and CDate throw on DBNull and the exception goes to the caller.
    ''' </summary>
    Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypFK03Syu)

        PO_Struct.Initialize()

        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
        ' Integer and Decimal fields are assigned straight from the Object column value, so the
        ' conversion happens implicitly at run time.
        PO_Struct.DATA_NO = PI_dr("DATA_NO")
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim
        PO_Struct.MON_SIMYMD = CStr(PI_dr("MON_SIMYMD")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.DEN_NO = PI_dr("DEN_NO")
        PO_Struct.URI_DATA_NO = PI_dr("URI_DATA_NO")
        PO_Struct.URI_DEN_NO = PI_dr("URI_DEN_NO")
        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim
        PO_Struct.NOUNYU_CD = CStr(PI_dr("NOUNYU_CD")).Trim
        PO_Struct.POST_NO = CStr(PI_dr("POST_NO")).Trim
        PO_Struct.ADR1 = CStr(PI_dr("ADR1")).Trim
        PO_Struct.ADR2 = CStr(PI_dr("ADR2")).Trim
        PO_Struct.NOUNYU_NM1 = CStr(PI_dr("NOUNYU_NM1")).Trim
        PO_Struct.NOUNYU_NM2 = CStr(PI_dr("NOUNYU_NM2")).Trim
        PO_Struct.TELNO = CStr(PI_dr("TELNO")).Trim
        PO_Struct.FAXNO = CStr(PI_dr("FAXNO")).Trim
        PO_Struct.GOTANTOU = CStr(PI_dr("GOTANTOU")).Trim
        PO_Struct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        PO_Struct.SYURI_STATE = PI_dr("SYURI_STATE")
        PO_Struct.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        PO_Struct.HIN_NM1 = CStr(PI_dr("HIN_NM1")).Trim
        PO_Struct.KIKAKU = CStr(PI_dr("KIKAKU")).Trim
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim
        PO_Struct.SUR = PI_dr("SUR")
        PO_Struct.KIN = PI_dr("KIN")
        PO_Struct.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim
        PO_Struct.START_YMD = CStr(PI_dr("START_YMD")).Trim
        PO_Struct.END_YMD = CStr(PI_dr("END_YMD")).Trim
        PO_Struct.SYRSK_NM1 = CStr(PI_dr("SYRSK_NM1")).Trim
        PO_Struct.SYRSK_NM2 = CStr(PI_dr("SYRSK_NM2")).Trim
        PO_Struct.SYRSK_POST_NO = CStr(PI_dr("SYRSK_POST_NO")).Trim
        PO_Struct.SYRSK_ADR1 = CStr(PI_dr("SYRSK_ADR1")).Trim
        PO_Struct.SYRSK_ADR2 = CStr(PI_dr("SYRSK_ADR2")).Trim
        PO_Struct.SYRSK_TELNO = CStr(PI_dr("SYRSK_TELNO")).Trim
        PO_Struct.SYRSK_FAXNO = CStr(PI_dr("SYRSK_FAXNO")).Trim
        PO_Struct.SYRSK_GOTANTOU = CStr(PI_dr("SYRSK_GOTANTOU")).Trim
        PO_Struct.NAIYOU = CStr(PI_dr("NAIYOU")).Trim
        PO_Struct.KEKKA = CStr(PI_dr("KEKKA")).Trim
        PO_Struct.DEN_FL = PI_dr("DEN_FL")
        ' InvariantInfo makes "/" and ":" in the pattern come out literally, whatever the current
        ' culture, so the string is always 19 characters in year/month/day hour:minute:second
        ' form.
        PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
        PO_Struct.CNTER = PI_dr("CNTER")
        ' The query always supplies 0 here, which is converted to the genmLogKbn value 0.
        PO_Struct.LOG_FL = PI_dr("LOG_FL")
        PO_Struct.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim
        PO_Struct.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim
        PO_Struct.TOKSK_RM = CStr(PI_dr("TOKSK_RM")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim
        ' The joined names come from ISNULL, so a missing master row yields an empty string
        ' instead of an exception.
        PO_Struct.HIN_JIGYOU_CD = CStr(PI_dr("HIN_JIGYOU_CD")).Trim
        ' With no matching item master row the value is NULL, and the default from
        ' Initialize is kept.
        If Not IsDBNull(PI_dr("ZAIKO_YOUHI")) Then
            PO_Struct.HIN_ZAIKO_YOUHI = PI_dr("ZAIKO_YOUHI")
        End If

    End Sub

#End Region

End Module
