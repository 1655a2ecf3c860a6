' Opens a sales-record reference dialog and reads sales header rows. ShowSansyo creates the
' FRM_FK03_URI popup once and keeps it in m_SansyoForm for reuse. It resets the shared
' m_SansyoInfo, shows the dialog modally, then reads IsSelected and SelLst from m_SansyoInfo.
' Those two fields have to be written while the dialog is open, because ShowSansyo reads them only
' after ShowDialog returns. EndSansyo closes the popup and drops it, so the next ShowSansyo builds
' a fresh one. GetOneDenpyoWithLog and GetDenpyoLstWithLog both run the query text built by
' MakeSqlRead and map each returned row into a gtypFK03Uri through SetToStruct.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

''' <summary>
''' 売上ファイル：モジュールクラス
''' </summary>
''' <remarks>売上参照のコントロール・ロジック部分を含んでいる。</remarks>
Public Module FK03Uri

    ''' <summary>
    ''' One sales header row. Its fields follow the column list that MakeSqlRead selects, and
    ''' SetToStruct fills them from a DataRow by column name. The last four fields are short names
    ''' joined from master tables rather than stored columns. LOG_FL is 0 for rows from the current
    ''' table and the delete kind for rows from the log table.
    ''' </summary>
    Public Structure gtypFK03Uri
        Dim KAISYA_CD As String             '会社コード
        Dim DATA_NO As Integer              'データNO
        Dim SETL_YMD As String              '決算年月
        Dim MON_SIMYMD As String            '処理対象年月
        Dim DEN_YMD As String               '伝票日付
        Dim SIYO_NITTEI As String           '使用日程
        Dim START_YMD As String             '開始日
        Dim HAIT_YMD As String              '配達日
        Dim HAIT_TIME As String             '配達時間
        Dim HAIT_KBN As String              '配達休配区分
        Dim HAIT_JOKEN As String            '配達休配条件
        Dim END_YMD As String               '終了日
        Dim HENK_TIME As String             '返却時間
        Dim HENK_KBN As String              '返却休配区分
        Dim HENK_JOKEN As String            '返却休配条件
        Dim KIKAN As String                 '期間
        Dim TIKU_CD As String               '地区コード
        Dim DEN_NO As Integer               '伝票番号
        Dim SEQSK_CD As String              '請求先コード
        Dim TOKSK_CD As String              '得意先コード
        Dim TOKSK_NM1 As String             '得意先名1
        Dim TOKSK_NM2 As String             '得意先名2
        Dim UNSOU_CD As String              '運送コード
        Dim SOUFU_CD As String              '送付コード
        Dim KOSUU As Integer                '個数
        Dim MAISUU As Integer               '枚数
        Dim GOTANTOU As String              'ご担当
        Dim SIME_TYPE As FKDef.genmSimeType             '締め区分 1:月  2:日
        Dim GENKAKE_FL As FKDef.genmGenKakeFl           '源掛区分 1:掛  2:現金
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl          '消費税処理区分  1:請求外税 2:請求内税 3:伝票内外税 4:伝票内税 　　　5:非課税 6:対象外
        Dim JDATA_NO As Integer             '受注データNO
        Dim JYU_NO As String                '受注番号
        Dim TOKSK_TNO As String             '得意先担当者コード
        Dim TAN_CD As String                '担当者コード
        Dim BUKA_CD As String               '部課コード
        Dim JIGYOU_CD As String             '事業所コード
        Dim KENMEI As String                '件名
        Dim NOUNYU_CD As String             '納入先コード
        Dim NOUNYU_NM1 As String            '納入先名1
        Dim NOUNYU_NM2 As String            '納入先名２
        Dim POST_NO As String               '郵便番号
        Dim ADR1 As String                  '住所1
        Dim ADR2 As String                  '住所2
        Dim TELNO As String                 '電話番号
        Dim SIME_YMD As String              '締め
        Dim KEIJO_FL As FKDef.genmKeijoFl               '計上区分  1:未計上 2:計上済み
        Dim TEKI_CD As String               '摘要コード
        Dim TEKI_NM1 As String              '摘要
        Dim TEKI_NM2 As String              '摘要
        Dim MEMO As String                  'メモ
        Dim CHECK_FL As Integer             'チェック区分  0:未処理 1:処理済み
        Dim DEN_FL As Integer               '伝票発行区分  0:未発行 1:発行済み
        Dim OKURI_FL As Integer             '送付状発行区分 0:未発行 1:発行済み
        Dim RABEL_FL As Integer             'ラベル発行区分 0:未発行 1:発行済み
        Dim BATCH_JYU_RELAY_FL As Integer   'フローリレー区分 0:リレーなし 1:バッチリレー済
        Dim TENSO_FL As FKDef.genmTensoFl               '転送区分　0:未転送 1:転送済み
        Dim SEIQ_FL As Integer              '請求区分  0:未処理 1:請求済み
        Dim TRK_YMD As String               '登録日
        Dim MNT_YMD As String               '更新日
        Dim CHG_YMD As String               '変更日
        Dim INPMAN As String                '入力者           2011/02/04
        Dim CNTER As Integer               'カウンタ
        Dim LOG_FL As FKDef.genmLogKbn '種別区分 1:履歴、2:伝票  4  5:参照　6:削除
        Dim TIKU_NM As String               '地区名
        Dim TOKSK_RM As String              '得意先略名
        Dim TAN_RM As String                '担当略名
        Dim JIGYOU_RM As String             '事業所略名
        '初期化メソッド
        Public Sub Initialize()
            ' Resets every field so that no value from an earlier record survives. SetToStruct
            ' calls this before it overwrites each field from the row.
            Me.KAISYA_CD = ""
            Me.DATA_NO = 0
            Me.SETL_YMD = ""
            Me.MON_SIMYMD = ""
            Me.DEN_YMD = ""
            Me.SIYO_NITTEI = ""
            Me.START_YMD = ""
            Me.HAIT_YMD = ""
            Me.HAIT_TIME = ""
            Me.HAIT_KBN = ""
            Me.HAIT_JOKEN = ""
            Me.END_YMD = ""
            Me.HENK_TIME = ""
            Me.HENK_KBN = ""
            Me.HENK_JOKEN = ""
            Me.KIKAN = ""
            Me.TIKU_CD = ""
            Me.DEN_NO = 0
            Me.SEQSK_CD = ""
            Me.TOKSK_CD = ""
            Me.TOKSK_NM1 = ""
            Me.TOKSK_NM2 = ""
            Me.UNSOU_CD = ""
            Me.SOUFU_CD = ""
            Me.KOSUU = 0
            Me.MAISUU = 0
            Me.GOTANTOU = ""
            ' The enum defaults are the members matching the first documented code of each field:
            ' monthly closing, credit, and billing-level external tax.
            Me.SIME_TYPE = FKDef.genmSimeType.Tuki
            Me.GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            Me.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            Me.JDATA_NO = 0
            Me.JYU_NO = ""
            Me.TOKSK_TNO = ""
            Me.TAN_CD = ""
            Me.BUKA_CD = ""
            Me.JIGYOU_CD = ""
            Me.KENMEI = ""
            Me.NOUNYU_CD = ""
            Me.NOUNYU_NM1 = ""
            Me.NOUNYU_NM2 = ""
            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.TELNO = ""
            Me.SIME_YMD = ""
            Me.KEIJO_FL = FKDef.genmKeijoFl.Mi
            Me.TEKI_CD = ""
            Me.TEKI_NM1 = ""
            Me.TEKI_NM2 = ""
            Me.MEMO = ""
            Me.CHECK_FL = 0
            Me.DEN_FL = 0
            Me.OKURI_FL = 0
            Me.RABEL_FL = 0
            Me.BATCH_JYU_RELAY_FL = 0
            Me.TENSO_FL = FKDef.genmTensoFl.Mi
            Me.SEIQ_FL = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            ' CNTER starts at -1, unlike the other integer fields, which start at 0. A struct that
            ' still holds -1 has therefore not been filled by SetToStruct, which always overwrites
            ' it with the stored counter.
            Me.CNTER = -1
            Me.LOG_FL = FKDef.genmLogKbn.None
            Me.TIKU_NM = ""
            Me.TOKSK_RM = ""
            Me.TAN_RM = ""
            Me.JIGYOU_RM = ""
        End Sub
    End Structure

    '##############################################################
    '処理：売上参照用
    '##############################################################
#Region "売上参照用"
    ''' <summary>
    ''' Used as the caption of the error message box in ShowSansyo.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK03Uri"
    ''' <summary>
    ''' Kept alive between calls. ShowSansyo constructs the form only when this is Nothing, so a
    ''' second call reuses the existing form. The optional initial conditions passed on that later
    ''' call are then ignored until EndSansyo or an error clears this field.
    ''' </summary>
    Public m_SansyoForm As FRM_FK03_URI ''ポップアップしているフォームへの参照
    '売上参照情報
    Public m_SansyoInfo As gtypFK03UriInfo

    '■サブ： OwnerFormのCenter表示部にポップアップで開く
    '  OwnerForm = オーナーフォーム     or サブV画面の場合、Me.parentformを渡す事(nothingの場合NG)
    '  PO_SelLst = 選択された売上情報
    '  PI_InitialCond_KeijoFl  [Opt]初期条件 計上済、未計上
    '  PI_CanMultiSelect       [Opt]複数選択可能なら True
    '  PI_CanUseDenpyoHyouji   [Opt]伝票表示可能なら True
    '  PI_InitialCond_LogData [Opt]初期条件 ログデータの取扱い
    '■戻り値： =0, OK
    '         =<0, Error or Warning
    '         =100 Cancel
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form,
                           ByRef PO_SelLst As List(Of gtypFK03Uri),
                           Optional PI_InitialCond_KeijoFl As genmFK03InitialCond_KeijoFl = genmFK03InitialCond_KeijoFl.Any,
                           Optional PI_CanMultiSelect As Boolean = False,
                           Optional PI_CanUseDenpyoHyouji As Boolean = False,
                           Optional PI_InitialCond_LogData As genmFK03UriInitialCond_LogData = genmFK03UriInitialCond_LogData.OutOfUse) _
    As Integer
        Const CW_FUNCTION_NAME As String = "ShowSansyo"
        Dim lw_ErrMsg As String = ""
        ' Stays at -255 when an exception occurs or the constructor aborts. Any negative value
        ' makes the Finally block dispose the form.
        Dim lw_rtn As Integer = -255

        Try
            lw_ErrMsg = ""
            ' PO_SelLst must not be Nothing. Otherwise Clear throws, the Catch turns it into a
            ' message box, and -255 is returned.
            PO_SelLst.Clear()
            ' Gives the shared info a brand-new empty list and clears IsSelected. A selection from
            ' an earlier dialog therefore can't be returned as the result of this one.
            m_SansyoInfo.Initialize()
            If m_SansyoForm Is Nothing Then
                Dim typInitialCond As gtypFK03UriInitialCond
                typInitialCond.Default_KeijoFl = PI_InitialCond_KeijoFl
                typInitialCond.CanMultiSelect = PI_CanMultiSelect
                typInitialCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                typInitialCond.Default_LogData = PI_InitialCond_LogData
                ' The initial conditions reach the form only through its constructor, which is why
                ' they take effect only when a new form is built.
                m_SansyoForm = New FRM_FK03_URI(typInitialCond)
                ' If the constructor sets DialogResult to Abort, the GoTo leaves the Try. Finally
                ' still runs and sees lw_rtn = -255, so it disposes the form and sets it to
                ' Nothing before -255 is returned.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then GoTo PROC_RTN
            End If
            '参照画面を表示する
            Call m_SansyoForm.ShowDialog(PI_OwnerForm)
            '参照情報をパラメータに設定
            If m_SansyoInfo.IsSelected = True Then '選択された場合
                ' PO_SelLst is ByRef, so the caller's variable is pointed at the shared SelLst;
                ' the caller's original list is not filled. The next ShowSansyo call gives
                ' m_SansyoInfo a new list instead of clearing this one, so the list handed back
                ' here stays intact.
                PO_SelLst = m_SansyoInfo.SelLst
                lw_rtn = 0
            Else
                ' 100 means the dialog closed without IsSelected being set to True.
                lw_rtn = 100
            End If
        Catch ex As Exception
            ' Frame 0 is ShowSansyo itself, so the message names this module and method under the
            ' exception text.
            Dim st1 As StackFrame = New StackTrace().GetFrame(0)
            lw_ErrMsg = ex.Message & vbNewLine & vbNewLine &
            st1.GetMethod().ReflectedType.ToString & vbNewLine &
            st1.GetMethod.Name
        Finally
            ' The form is disposed only on a negative result. After 0 or 100, the modally shown
            ' form is only hidden on close, which is standard WinForms behaviour, and it stays in
            ' m_SansyoForm for the next call.
            If lw_rtn < 0 Then
                Try
                    ' If the constructor itself threw, m_SansyoForm is still Nothing. The
                    ' resulting NullReferenceException is swallowed by the empty Catch.
                    Call m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception

                End Try
            End If
            ' The message is set only in the Catch, so the box appears only after an exception,
            ' not after a cancel or an abort.
            If lw_ErrMsg <> "" Then
                MessageBox.Show(lw_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
' Reached both by the GoTo from the abort check and by normal flow after End Try.
PROC_RTN:
        Return lw_rtn
    End Function
    ''' <summary>
    ''' 売上参照を閉じる
    ''' </summary>
    Public Sub EndSansyo()
        Try
            ' When no popup exists this does nothing, so calling it twice is harmless. Any
            ' exception from Close is swallowed.
            If Not m_SansyoForm Is Nothing Then
                ' The flag is set before Close so that it is already true while the form runs its
                ' closing code.
                m_SansyoInfo.LetFormClose = True
                Call m_SansyoForm.Close()
                ' Clearing the reference makes the next ShowSansyo construct a new form with the
                ' initial conditions it is given.
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' 一売上データを取得する
    ''' </summary>
    Public Function GetOneDenpyoWithLog(
        ByVal PI_DataNo As Integer,
        ByRef PO_Struct As FK03Uri.gtypFK03Uri,
        ByRef PO_ErrMsg As String) As Integer
        '   戻り値  -1     背反エラー
        '   　　：　0      正常
        '   　　：　15     該当なし

        Const CW_FUNCTION_NAME As String = "GetOneDenpyoWithLog"
        ' Return codes: 0 when a row was read, and 15 when the adapter reports Inv. It stays -255
        ' when the read fails any other way or an exception occurs, and PO_ErrMsg then holds the
        ' reason.
        Dim lw_rtn As Integer = -255
        Dim l_retsts As Com01Def.Com01Err
        Dim lw_SQL As String
        Dim lw_rs As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            'SQL文の作成
            lw_SQL = FK03Uri.MakeSqlRead(PI_DataNo, 0)
            '対象の売上データ取得
            lw_rs = New DataSet
            ' The query combines current rows and delete-log rows, so one DATA_NO can return
            ' several rows.
            l_retsts = gcnnMain.ExecuteAdapter(lw_SQL, lw_rs, "")

            If Not l_retsts = Com01Def.Com01Err.Ok Then
                ' Inv is treated as no matching data and mapped to 15 without an error message.
                If l_retsts = Com01Def.Com01Err.Inv Then
                    lw_rtn = 15
                Else
                    PO_ErrMsg = "売上データ、売上履歴データの読み込みに失敗しました。"
                End If
                GoTo PROC_RTN
            End If
            ' Only the first row is used, in the query's ORDER BY order. Example: a current row
            ' and a delete-log row share DATA_NO 5 and the same DEN_YMD, so the tie falls to
            ' MNT_YMD DESC and the one updated later wins. If the status is Ok but the table is
            ' empty, Rows(0) throws and the Catch reports it.
            Call SetToStruct(lw_rs.Tables(0).Rows(0), PO_Struct)
            lw_rtn = 0
            GoTo PROC_RTN
        Catch ex As Exception
            Dim st1 As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
            st1.GetMethod().ReflectedType.ToString & vbNewLine &
            st1.GetMethod.Name
        Finally
            Try
                ' The DataSet is disposed on every path, including the early GoTo exits, because
                ' Finally runs when control leaves the Try.
                If lw_rs IsNot Nothing Then
                    lw_rs.Dispose() : lw_rs = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
PROC_RTN:
        Return lw_rtn
    End Function
    '   *** データセット値の取得　***
    ''' <summary>
    ''' 伝票番号の売上データを取得する
    ''' </summary>
    Public Function GetDenpyoLstWithLog(
        ByVal PI_DenNo As Integer,
        ByRef PO_DataList As List(Of gtypFK03Uri),
        ByRef PO_ErrMsg As String) As Integer
        '   戻り値  -1     背反エラー
        '   　　：　0      正常
        '   　　：　15     該当なし

        Const CW_FUNCTION_NAME As String = "GetDenpyoLstWithLog"
        ' Same codes as GetOneDenpyoWithLog. A Nothing list, a failed read or an exception leaves
        ' -255 with PO_ErrMsg set.
        Dim lw_rtn As Integer = -255
        Dim l_retsts As Com01Def.Com01Err
        Dim lw_SQL As String
        Dim lw_rs As DataSet = Nothing
        ' Reused for every row. gtypFK03Uri is a structure, so Add stores a copy, and the next
        ' SetToStruct call does not alter entries already in the list.
        Dim tmpValue As New gtypFK03Uri

        Try
            PO_ErrMsg = ""
            ' The caller must supply a list. A Nothing list returns -255 with a message and no
            ' query is run.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "売上データを設定するリストがNothingです"
                GoTo PROC_RTN
            Else
                PO_DataList.Clear()
            End If
            'SQL文の作成
            lw_SQL = FK03Uri.MakeSqlRead(0, PI_DenNo)
            '対象の売上データ取得
            lw_rs = New DataSet
            l_retsts = gcnnMain.ExecuteAdapter(lw_SQL, lw_rs, "")

            If Not l_retsts = Com01Def.Com01Err.Ok Then
                If l_retsts = Com01Def.Com01Err.Inv Then
                    lw_rtn = 15
                Else
                    PO_ErrMsg = "売上データ、売上履歴データの読み込みに失敗しました。"
                End If
                GoTo PROC_RTN
            End If
            With lw_rs.Tables(0)
                ' Rows are added in query order: newest DEN_YMD first, then DATA_NO and MNT_YMD
                ' descending. The same DATA_NO can appear more than once. An Ok result with no
                ' rows returns 0 and an empty list.
                For idx As Integer = 0 To .Rows.Count - 1
                    Call SetToStruct(.Rows(idx), tmpValue)
                    PO_DataList.Add(tmpValue)
                Next
            End With

            lw_rtn = 0
            GoTo PROC_RTN
        Catch ex As Exception
            Dim st1 As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
            st1.GetMethod().ReflectedType.ToString & vbNewLine &
            st1.GetMethod.Name
        Finally
            Try
                If lw_rs IsNot Nothing Then
                    lw_rs.Dispose() : lw_rs = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
PROC_RTN:
        Return lw_rtn
    End Function
    ''' <summary>
    ''' Builds one SELECT over a derived table UHA. UHA is the UNION ALL of current headers
    ''' (D11_URI_HD) and delete-kind log headers (DR11_URI_HD_LOG). Each side is left-joined to four
    ''' master tables, keyed on company code, to pick up short names. A zero argument adds no filter
    ''' for that number. Example: (5, 0) gives "WHERE UH.DATA_NO = 5 AND UH.KAISYA_CD = '…'" on the
    ''' first side. Every optional filter ends in " AND ", which works only because the company-code
    ''' condition always comes last.
    ''' </summary>
    Private Function MakeSqlRead(
    ByVal PI_DataNo As Integer,
    ByVal PI_DenNo As Integer) As String
        Dim sql As String = ""
        sql = ""
        sql &= "SELECT "
        sql &= " UHA.* "
        sql &= "FROM "
        sql &= " ("
        sql &= "(" '通常テーブル
        sql &= "SELECT "
        sql &= " UH.KAISYA_CD, "
        sql &= " UH.DATA_NO, "
        sql &= " UH.SETL_YMD, "
        sql &= " UH.MON_SIMYMD, "
        sql &= " UH.DEN_YMD, "
        sql &= " UH.SIYO_NITTEI, "
        sql &= " UH.START_YMD, "
        sql &= " UH.HAIT_YMD, "
        sql &= " UH.HAIT_TIME, "
        sql &= " UH.HAIT_KBN, "
        sql &= " UH.HAIT_JOKEN, "
        sql &= " UH.END_YMD, "
        sql &= " UH.HENK_TIME, "
        sql &= " UH.HENK_KBN, "
        sql &= " UH.HENK_JOKEN, "
        sql &= " UH.KIKAN, "
        sql &= " UH.TIKU_CD, "
        sql &= " UH.DEN_NO, "
        sql &= " UH.SEQSK_CD, "
        sql &= " UH.TOKSK_CD, "
        sql &= " UH.TOKSK_NM1, "
        sql &= " UH.TOKSK_NM2, "
        sql &= " UH.UNSOU_CD, "
        sql &= " UH.SOUFU_CD, "
        sql &= " UH.KOSUU, "
        sql &= " UH.MAISUU, "
        sql &= " UH.GOTANTOU, "
        sql &= " UH.SIME_TYPE, "
        sql &= " UH.GENKAKE_FL, "
        sql &= " UH.TAX_PROC_FL, "
        sql &= " UH.JDATA_NO, "
        sql &= " UH.JYU_NO, "
        sql &= " UH.TOKSK_TNO, "
        sql &= " UH.TAN_CD, "
        sql &= " UH.BUKA_CD, "
        sql &= " UH.JIGYOU_CD, "
        sql &= " UH.KENMEI, "
        sql &= " UH.NOUNYU_CD, "
        sql &= " UH.NOUNYU_NM1, "
        sql &= " UH.NOUNYU_NM2, "
        sql &= " UH.POST_NO, "
        sql &= " UH.ADR1, "
        sql &= " UH.ADR2, "
        sql &= " UH.TELNO, "
        sql &= " UH.SIME_YMD, "
        sql &= " UH.KEIJO_FL, "
        sql &= " UH.TEKI_CD, "
        sql &= " UH.TEKI_NM1, "
        sql &= " UH.TEKI_NM2, "
        sql &= " UH.MEMO, "
        sql &= " UH.CHECK_FL, "
        sql &= " UH.DEN_FL, "
        sql &= " UH.OKURI_FL, "
        sql &= " UH.RABEL_FL, "
        sql &= " UH.BATCH_JYU_RELAY_FL, "
        sql &= " UH.TENSO_FL, "
        sql &= " UH.SEIQ_FL, "
        sql &= " UH.TRK_YMD, "
        sql &= " UH.MNT_YMD, "
        sql &= " UH.CHG_YMD, "
        sql &= " UH.INPMAN, "
        sql &= " UH.CNTER, "
        ' Current rows have no LOG_FL column, so a constant 0 fills the slot. That keeps both
        ' sides of the union the same width and lets readers tell current rows from log rows.
        sql &= " 0 AS LOG_FL, " '通常は ０
        ' Left joins return NULL when no master row matches. ISNULL turns that into '', because
        ' CStr in SetToStruct throws on DBNull.
        sql &= " ISNULL(TI.TIKU_NM, '') AS TIKU_NM, "
        sql &= " ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, "
        sql &= " ISNULL(TN.TAN_RM, '') AS TAN_RM, "
        sql &= " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM "
        sql &= "FROM "
        sql &= " D11_URI_HD AS UH "
        sql &= " LEFT JOIN M27_TIKU AS TI ON "
        sql &= "  (UH.KAISYA_CD = TI.KAISYA_CD AND "
        sql &= "   UH.TIKU_CD = TI.TIKU_CD) "
        sql &= " LEFT JOIN M32_TOKSK AS TK ON "
        sql &= "  (UH.KAISYA_CD = TK.KAISYA_CD AND "
        sql &= "   UH.TOKSK_CD = TK.TOKSK_CD) "
        sql &= " LEFT JOIN M29_TANTO AS TN ON "
        sql &= "  (UH.KAISYA_CD = TN.KAISYA_CD AND "
        sql &= "   UH.TAN_CD = TN.TAN_CD) "
        sql &= " LEFT JOIN M20_JIGYOUSYO AS JG ON "
        sql &= "  (UH.KAISYA_CD = JG.KAISYA_CD AND "
        sql &= "   UH.JIGYOU_CD = JG.JIGYOU_CD) "
        sql &= "WHERE "
        ' The numbers are Integers concatenated as text, so they form numeric literals.
        If PI_DataNo <> 0 Then
            sql &= " UH.DATA_NO = " & PI_DataNo & " AND "
        End If
        If PI_DenNo <> 0 Then
            sql &= " UH.DEN_NO = " & PI_DenNo & " AND "
        End If
        ' Doubling each apostrophe keeps a quote inside the company code within the string
        ' literal. The value comes from FK01.gstrKaiCd, so only the current company's rows are
        ' read.
        sql &= " UH.KAISYA_CD = " & "'" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

        sql &= ")"
        ' UNION ALL keeps duplicates, so a DATA_NO found in both tables appears on both sides.
        ' Both column lists must stay identical in count, order and type for the union to work.
        sql &= " UNION ALL "

        sql &= "("
        sql &= "SELECT "
        sql &= " UHL.KAISYA_CD, "
        sql &= " UHL.DATA_NO, "
        sql &= " UHL.SETL_YMD, "
        sql &= " UHL.MON_SIMYMD, "
        sql &= " UHL.DEN_YMD, "
        sql &= " UHL.SIYO_NITTEI, "
        sql &= " UHL.START_YMD, "
        sql &= " UHL.HAIT_YMD, "
        sql &= " UHL.HAIT_TIME, "
        sql &= " UHL.HAIT_KBN, "
        sql &= " UHL.HAIT_JOKEN, "
        sql &= " UHL.END_YMD, "
        sql &= " UHL.HENK_TIME, "
        sql &= " UHL.HENK_KBN, "
        sql &= " UHL.HENK_JOKEN, "
        sql &= " UHL.KIKAN, "
        sql &= " UHL.TIKU_CD, "
        sql &= " UHL.DEN_NO, "
        sql &= " UHL.SEQSK_CD, "
        sql &= " UHL.TOKSK_CD, "
        sql &= " UHL.TOKSK_NM1, "
        sql &= " UHL.TOKSK_NM2, "
        sql &= " UHL.UNSOU_CD, "
        sql &= " UHL.SOUFU_CD, "
        sql &= " UHL.KOSUU, "
        sql &= " UHL.MAISUU, "
        sql &= " UHL.GOTANTOU, "
        sql &= " UHL.SIME_TYPE, "
        sql &= " UHL.GENKAKE_FL, "
        sql &= " UHL.TAX_PROC_FL, "
        sql &= " UHL.JDATA_NO, "
        sql &= " UHL.JYU_NO, "
        sql &= " UHL.TOKSK_TNO, "
        sql &= " UHL.TAN_CD, "
        sql &= " UHL.BUKA_CD, "
        sql &= " UHL.JIGYOU_CD, "
        sql &= " UHL.KENMEI, "
        sql &= " UHL.NOUNYU_CD, "
        sql &= " UHL.NOUNYU_NM1, "
        sql &= " UHL.NOUNYU_NM2, "
        sql &= " UHL.POST_NO, "
        sql &= " UHL.ADR1, "
        sql &= " UHL.ADR2, "
        sql &= " UHL.TELNO, "
        sql &= " UHL.SIME_YMD, "
        sql &= " UHL.KEIJO_FL, "
        sql &= " UHL.TEKI_CD, "
        sql &= " UHL.TEKI_NM1, "
        sql &= " UHL.TEKI_NM2, "
        sql &= " UHL.MEMO, "
        sql &= " UHL.CHECK_FL, "
        sql &= " UHL.DEN_FL, "
        sql &= " UHL.OKURI_FL, "
        sql &= " UHL.RABEL_FL, "
        sql &= " UHL.BATCH_JYU_RELAY_FL, "
        sql &= " UHL.TENSO_FL, "
        sql &= " UHL.SEIQ_FL, "
        sql &= " UHL.TRK_YMD, "
        sql &= " UHL.MNT_YMD, "
        sql &= " UHL.CHG_YMD, "
        sql &= " UHL.INPMAN, "
        sql &= " UHL.CNTER, "
        sql &= " UHL.LOG_FL, "
        sql &= " ISNULL(TI.TIKU_NM, '') AS TIKU_NM, "
        sql &= " ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, "
        sql &= " ISNULL(TN.TAN_RM, '') AS TAN_RM, "
        sql &= " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM "
        sql &= "FROM "
        sql &= " DR11_URI_HD_LOG AS UHL "
        sql &= " LEFT JOIN M27_TIKU AS TI ON "
        sql &= "  (UHL.KAISYA_CD = TI.KAISYA_CD AND "
        sql &= "   UHL.TIKU_CD = TI.TIKU_CD) "
        sql &= " LEFT JOIN M32_TOKSK AS TK ON "
        sql &= "  (UHL.KAISYA_CD = TK.KAISYA_CD AND "
        sql &= "   UHL.TOKSK_CD = TK.TOKSK_CD) "
        sql &= " LEFT JOIN M29_TANTO AS TN ON "
        sql &= "  (UHL.KAISYA_CD = TN.KAISYA_CD AND "
        sql &= "   UHL.TAN_CD = TN.TAN_CD) "
        sql &= " LEFT JOIN M20_JIGYOUSYO AS JG ON "
        sql &= "  (UHL.KAISYA_CD = JG.KAISYA_CD AND "
        sql &= "   UHL.JIGYOU_CD = JG.JIGYOU_CD) "
        sql &= "WHERE "
        If PI_DataNo <> 0 Then
            sql &= " UHL.DATA_NO = " & PI_DataNo & " AND "
        End If
        If PI_DenNo <> 0 Then
            sql &= " UHL.DEN_NO = " & PI_DenNo & " AND "
        End If
        ' Only log rows of the Delete kind are included. Log rows of every other kind are excluded
        ' from both read methods.
        sql &= " UHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND "
        sql &= " UHL.KAISYA_CD = " & "'" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

        sql &= ")"
        ' The union has to be wrapped and aliased so that the ORDER BY below can sort the combined
        ' rows.
        sql &= " ) AS UHA " '二つのテーブルをユニオンテーブルし、マスタから、略名を持ってくる

        '##※ソート必要！(DESCに注意)
        sql &= "ORDER BY "
        ' GetOneDenpyoWithLog takes the first row of this order, so changing it changes which row
        ' that method returns.
        sql &= " UHA.DEN_YMD DESC, UHA.DATA_NO DESC, UHA.MNT_YMD DESC "
        Return sql
    End Function
    ''' <summary>
    ''' Dataset.dataRowから、Structへ代入
    ''' </summary>
    ''' <param name="PI_dr">元データ</param>
    ''' <param name="PO_Struct">設定する構造体</param>
    Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As FK03Uri.gtypFK03Uri)
        ' The row must carry every column MakeSqlRead selects, or Item throws. Columns that are
        ' not wrapped in ISNULL must not be NULL, because CStr, CDate and the enum conversions
        ' fail on DBNull. Initialize runs first, but every field is overwritten afterwards.
        PO_Struct.Initialize()
        PO_Struct.KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim() '会社コード
        ' The integer fields are assigned straight from Object and rely on implicit conversion
        ' from the column's value.
        PO_Struct.DATA_NO = PI_dr.Item("DATA_NO") 'データNO
        PO_Struct.SETL_YMD = CStr(PI_dr.Item("SETL_YMD")).Trim() '決算年月
        PO_Struct.MON_SIMYMD = CStr(PI_dr.Item("MON_SIMYMD")).Trim() '処理対象年月
        PO_Struct.DEN_YMD = CStr(PI_dr.Item("DEN_YMD")).Trim() '伝票日付
        PO_Struct.SIYO_NITTEI = CStr(PI_dr.Item("SIYO_NITTEI")).Trim() '使用日程
        PO_Struct.START_YMD = CStr(PI_dr.Item("START_YMD")).Trim() '開始日
        PO_Struct.HAIT_YMD = CStr(PI_dr.Item("HAIT_YMD")).Trim() '配達日
        PO_Struct.HAIT_TIME = CStr(PI_dr.Item("HAIT_TIME")).Trim() '配達時間
        PO_Struct.HAIT_KBN = CStr(PI_dr.Item("HAIT_KBN")).Trim() '配達休配区分
        PO_Struct.HAIT_JOKEN = CStr(PI_dr.Item("HAIT_JOKEN")).Trim() '配達休配条件
        PO_Struct.END_YMD = CStr(PI_dr.Item("END_YMD")).Trim() '終了日
        PO_Struct.HENK_TIME = CStr(PI_dr.Item("HENK_TIME")).Trim() '返却時間
        PO_Struct.HENK_KBN = CStr(PI_dr.Item("HENK_KBN")).Trim() '返却休配区分
        PO_Struct.HENK_JOKEN = CStr(PI_dr.Item("HENK_JOKEN")).Trim() '返却休配条件
        PO_Struct.KIKAN = CStr(PI_dr.Item("KIKAN")).Trim() '期間
        PO_Struct.TIKU_CD = CStr(PI_dr.Item("TIKU_CD")).Trim() '地区コード
        PO_Struct.DEN_NO = PI_dr.Item("DEN_NO") '伝票番号
        PO_Struct.SEQSK_CD = CStr(PI_dr.Item("SEQSK_CD")).Trim() '請求先コード
        PO_Struct.TOKSK_CD = CStr(PI_dr.Item("TOKSK_CD")).Trim() '得意先コード
        PO_Struct.TOKSK_NM1 = CStr(PI_dr.Item("TOKSK_NM1")).Trim() '得意先名1
        PO_Struct.TOKSK_NM2 = CStr(PI_dr.Item("TOKSK_NM2")).Trim() '得意先名2
        PO_Struct.UNSOU_CD = CStr(PI_dr.Item("UNSOU_CD")).Trim() '運送コード
        PO_Struct.SOUFU_CD = CStr(PI_dr.Item("SOUFU_CD")).Trim() '送付コード
        PO_Struct.KOSUU = PI_dr.Item("KOSUU") '個数
        PO_Struct.MAISUU = PI_dr.Item("MAISUU") '枚数
        PO_Struct.GOTANTOU = CStr(PI_dr.Item("GOTANTOU")).Trim() 'ご担当
        PO_Struct.SIME_TYPE = CType(PI_dr.Item("SIME_TYPE"), FKDef.genmSimeType) '締め区分 1:月  2:日
        PO_Struct.GENKAKE_FL = CType(PI_dr.Item("GENKAKE_FL"), FKDef.genmGenKakeFl) '源掛区分 1:掛  2:現金
        PO_Struct.TAX_PROC_FL = CType(PI_dr.Item("TAX_PROC_FL"), FKDef.genmTaxProcFl) '消費税処理区分  1:請求外税 2:請求内税 3:伝票内外税 4:伝票内税 　　　5:非課税 6:対象外
        PO_Struct.JDATA_NO = PI_dr.Item("JDATA_NO") '受注データNO
        PO_Struct.JYU_NO = CStr(PI_dr.Item("JYU_NO")).Trim() '受注番号
        PO_Struct.TOKSK_TNO = CStr(PI_dr.Item("TOKSK_TNO")).Trim() '得意先担当者コード
        PO_Struct.TAN_CD = CStr(PI_dr.Item("TAN_CD")).Trim() '担当者コード
        PO_Struct.BUKA_CD = CStr(PI_dr.Item("BUKA_CD")).Trim() '部課コード
        PO_Struct.JIGYOU_CD = CStr(PI_dr.Item("JIGYOU_CD")).Trim() '事業所コード
        PO_Struct.KENMEI = CStr(PI_dr.Item("KENMEI")).Trim() '件名
        PO_Struct.NOUNYU_CD = CStr(PI_dr.Item("NOUNYU_CD")).Trim() '納入先コード
        PO_Struct.NOUNYU_NM1 = CStr(PI_dr.Item("NOUNYU_NM1")).Trim() '納入先名1
        PO_Struct.NOUNYU_NM2 = CStr(PI_dr.Item("NOUNYU_NM2")).Trim() '納入先名２
        PO_Struct.POST_NO = CStr(PI_dr.Item("POST_NO")).Trim() '郵便番号
        PO_Struct.ADR1 = CStr(PI_dr.Item("ADR1")).Trim() '住所1
        PO_Struct.ADR2 = CStr(PI_dr.Item("ADR2")).Trim() '住所2
        PO_Struct.TELNO = CStr(PI_dr.Item("TELNO")).Trim() '電話番号
        PO_Struct.SIME_YMD = CStr(PI_dr.Item("SIME_YMD")).Trim() '締め
        PO_Struct.KEIJO_FL = CType(PI_dr.Item("KEIJO_FL"), FKDef.genmKeijoFl) '計上区分  1:未計上 2:計上済み
        PO_Struct.TEKI_CD = CStr(PI_dr.Item("TEKI_CD")).Trim() '摘要コード
        PO_Struct.TEKI_NM1 = CStr(PI_dr.Item("TEKI_NM1")).Trim() '摘要
        PO_Struct.TEKI_NM2 = CStr(PI_dr.Item("TEKI_NM2")).Trim() '摘要
        PO_Struct.MEMO = CStr(PI_dr.Item("MEMO")).Trim() 'メモ
        PO_Struct.CHECK_FL = PI_dr.Item("CHECK_FL") 'チェック区分  0:未処理 1:処理済み
        PO_Struct.DEN_FL = PI_dr.Item("DEN_FL") '伝票発行区分  0:未発行 1:発行済み
        PO_Struct.OKURI_FL = PI_dr.Item("OKURI_FL") '送付状発行区分 0:未発行 1:発行済み
        PO_Struct.RABEL_FL = PI_dr.Item("RABEL_FL") 'ラベル発行区分 0:未発行 1:発行済み
        PO_Struct.BATCH_JYU_RELAY_FL = PI_dr.Item("BATCH_JYU_RELAY_FL") 'フローリレー区分 0:リレーなし 1:バッチリレー済
        PO_Struct.TENSO_FL = CType(PI_dr.Item("TENSO_FL"), FKDef.genmTensoFl) '転送区分　0:未転送 1:転送済み
        PO_Struct.SEIQ_FL = PI_dr.Item("SEIQ_FL") '請求区分  0:未処理 1:請求済み
        ' Each timestamp is formatted with the invariant culture, so '/' and ':' stay literal and
        ' HH gives a 24-hour clock. Example: 2 p.m. becomes "14:00:00" on any machine, whatever
        ' its regional settings.
        PO_Struct.TRK_YMD = CDate(PI_dr.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo) '登録日
        PO_Struct.MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo) '更新日
        PO_Struct.CHG_YMD = CDate(PI_dr.Item("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo) '変更日
        PO_Struct.INPMAN = CStr(PI_dr.Item("INPMAN")).Trim() '入力者          2011/02/04
        PO_Struct.CNTER = PI_dr.Item("CNTER") 'カウンタ
        ' For rows from the current table this is the constant 0 added in MakeSqlRead. For log
        ' rows it is always the Delete value, because of the filter on the log side.
        PO_Struct.LOG_FL = CType(PI_dr.Item("LOG_FL"), FKDef.genmLogKbn) '種別区分 1:履歴、2:伝票  4  5:参照　6:削除
        PO_Struct.TIKU_NM = CStr(PI_dr.Item("TIKU_NM")).Trim() '地区名
        PO_Struct.TOKSK_RM = CStr(PI_dr.Item("TOKSK_RM")).Trim() '得意先略名
        PO_Struct.TAN_RM = CStr(PI_dr.Item("TAN_RM")).Trim() '担当略名
        PO_Struct.JIGYOU_RM = CStr(PI_dr.Item("JIGYOU_RM")).Trim() '事業所略名
    End Sub

#End Region

#Region "構造体"
    ''' <summary>
    ''' State shared between ShowSansyo, EndSansyo and the popup form. As a structure, its SelLst is
    ''' Nothing until Initialize runs, so Initialize must be called before the list is used.
    ''' </summary>
    Public Structure gtypFK03UriInfo
        Dim SelLst As List(Of gtypFK03Uri) '選択リスト
        Dim IsSelected As Boolean '選択処理実行
        Dim LetFormClose As Boolean '本フォームを閉じる
        '初期化メソッド
        Public Sub Initialize()
            ' A new list is created rather than the old one being cleared, so a list already
            ' handed back by ShowSansyo keeps its contents.
            Me.SelLst = New List(Of gtypFK03Uri)
            Me.SelLst.Clear()
            Me.IsSelected = False
            Me.LetFormClose = False
        End Sub
    End Structure
#End Region

#Region "FK03_URI関連列挙体"
    ''' <summary>
    '''FK03_URI初期絞込条件
    ''' </summary>
    Public Enum genmFK03InitialCond_KeijoFl As Integer
        ''' <summary>
        '''未計上
        ''' </summary>
        Mi = 0
        ''' <summary>
        ''' Each _Lock member is its base value moved 10 further from zero: Mi 0 to 10, Sumi 1 to
        ''' 11, Any -1 to -11. Code comparing against these values must include the _Lock forms.
        ''' </summary>
        Mi_Lock = 10

        ''' <summary>
        '''計上済
        ''' </summary>
        Sumi = 1
        Sumi_Lock = 11

        ''' <summary>
        '''全てを対象とする
        ''' </summary>
        Any = -1
        ''' <summary>
        ''' Any_Lock is the negative counterpart, -1 minus 10.
        ''' </summary>
        Any_Lock = -11
    End Enum

    ''' <summary>
    ''' ShowSansyo defaults this condition to OutOfUse (0) when the caller omits it.
    ''' </summary>
    Public Enum genmFK03UriInitialCond_LogData As Integer

        ''' <summary>
        '''FK03_URI売上データのみ
        ''' </summary>
        OutOfUse = 0
        ''' <summary>
        '''インクルード　'売上ログデータは除外しない(初期値)
        ''' </summary>
        Include = 1
        ''' <summary>
        '''デクルード　　'売上ログデータは除外する
        ''' </summary>
        Declude = 2
    End Enum
#End Region

#Region "構造体"
    ''' <summary>
    ''' 売上参照から呼ばれたときの初期設定用
    ''' </summary>
    Public Structure gtypFK03UriInitialCond

        ''' <summary>
        ''' ShowSansyo fills these fields one by one from its optional arguments and passes the
        ''' structure to the FRM_FK03_URI constructor. Only that constructor call uses them.
        ''' </summary>
        Public Default_KeijoFl As genmFK03InitialCond_KeijoFl
        '初期絞込条件
        Public CanMultiSelect As Boolean '[Opt]複数選択 default=False

        ''' <summary>
        ''' Set from ShowSansyo's PI_CanUseDenpyoHyouji, which defaults to False.
        ''' </summary>
        Public CanUseDenpyoHyouji As Boolean '[Opt]伝票表示 default=False
        ''' <summary>
        ''' Set from PI_InitialCond_LogData, which defaults to OutOfUse.
        ''' </summary>
        Public Default_LogData As genmFK03UriInitialCond_LogData

    End Structure
#End Region

End Module
