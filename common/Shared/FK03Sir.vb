''' <summary>
''' Lets a caller pick purchase slips through a shared lookup form and reads purchase slip headers,
''' together with their deleted history rows, from the database into gtypFK03Sir structures.
''' ShowSansyo creates the FRM_FK03_SIR instance once and keeps it in m_SansyoForm, resets the
''' shared m_SansyoInfo, shows the form modally, and then reads IsSelected and SelLst from
''' m_SansyoInfo. EndSansyo closes and releases that form, so the next ShowSansyo builds a new one
''' with fresh initial conditions. GetOneDenpyoWithLog and GetDenpyoLstWithLog both build their
''' query with MakeSqlRead, run it through gcnnMain.ExecuteAdapter and map rows with SetToStruct.
''' Any column added to the query must therefore also be added to both SELECT branches and to
''' SetToStruct.
''' </summary>
Public Module FK03Sir
    Const C_MODULE_NAME As String = "FK03Sir"


    ''' <summary>
    ''' 仕入照会Formのインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    Public m_SansyoForm As FRM_FK03_SIR


    ''' <summary>
    ''' 仕入照会Formインスタンスの設定値
    ''' </summary>
    ''' <remarks></remarks>
    Structure gtypFK03SirInitialCond
        ''' <summary>計上フラグの初期表示</summary>
        Public Default_KeijoFl As genmFK03InitialCond_KeijoFl
        ''' <summary>複数選択</summary>
        Public CanMultiSelect As Boolean
        ''' <summary>伝票表示が可能か</summary>
        Public CanUseDenpyoHyouji As Boolean
        ''' <summary>log(履歴)データを含むか？（readonly）</summary>
        Public Default_LogData As genmFK03SirInitialCond_LogData
    End Structure

    ''' <summary>
    ''' Initial display setting for the 計上フラグ filter. Each _Lock member is offset from its base by
    ''' 10 in the direction of its sign: Mi 0 to 10, Sumi 1 to 11, Any -1 to -11. ShowSansyo
    ''' defaults to Any.
    ''' </summary>
    Enum genmFK03InitialCond_KeijoFl
        Mi = 0
        Mi_Lock = 10
        Sumi = 1
        Sumi_Lock = 11
        Any = -1
        Any_Lock = -11
    End Enum

    ''' <summary>
    ''' How log (history) rows are to be handled. It is passed to the form through
    ''' gtypFK03SirInitialCond.Default_LogData, and ShowSansyo defaults to OutOfUse.
    ''' </summary>
    Enum genmFK03SirInitialCond_LogData
        OutOfUse = 0
        Include = 1
        Declude = 2
    End Enum

    ''' <summary>
    ''' 仕入データ
    ''' </summary>
    ''' <remarks></remarks>
    Structure gtypFK03Sir
        ''' <summary>会社コード</summary>
        Dim KAISYA_CD As String
        ''' <summary>データ番号</summary>
        Dim DATA_NO As Integer
        ''' <summary>決済日</summary>
        Dim SETL_YMD As String
        ''' <summary>締日</summary>
        Dim MON_SIMYMD As String
        ''' <summary>伝票日付</summary>
        Dim DEN_YMD As String
        ''' <summary>仕入日付</summary>
        Dim SIYO_NITTEI As String
        ''' <summary>配達開始日付</summary>
        Dim START_YMD As String
        ''' <summary>配達指定日付</summary>
        Dim HAIT_YMD As String
        ''' <summary>配達指定時間</summary>
        Dim HAIT_TIME As String
        ''' <summary>配達指定区分</summary>
        Dim HAIT_KBN As String
        ''' <summary>配達指定条件</summary>
        Dim HAIT_JOKEN As String
        ''' <summary>配達終了日付</summary>
        Dim END_YMD As String
        ''' <summary>返品時間</summary>
        Dim HENK_TIME As String
        ''' <summary>返品期間区分</summary>
        Dim HENK_KBN As String
        ''' <summary>返品不可条件</summary>
        Dim HENK_JOKEN As String
        ''' <summary>返品期間</summary>
        Dim KIKAN As String
        ''' <summary>地区コード</summary>
        Dim TIKU_CD As String
        ''' <summary>伝票番号</summary>
        Dim DEN_NO As Integer
        ''' <summary>仕出先コード</summary>
        Dim SIHSK_CD As String
        ''' <summary>仕入先コード</summary>
        Dim SIRSK_CD As String
        ''' <summary>御担当者</summary>
        Dim GOTANTOU As String
        ''' <summary>現掛区分</summary>
        Dim GENKAKE_FL As genmGenKakeFl
        ''' <summary>税処理区分</summary>
        Dim TAX_PROC_FL As genmTaxProcFl
        ''' <summary>受注データ番号</summary>
        Dim JDATA_NO As Integer
        ''' <summary>受注伝票番号</summary>
        Dim JYU_NO As String
        ''' <summary>発注データ番号</summary>
        Dim HDATA_NO As Integer
        ''' <summary>発注伝票番号</summary>
        Dim HTU_NO As String
        ''' <summary>担当コード</summary>
        Dim TAN_CD As String
        ''' <summary>部課コード</summary>
        Dim BUKA_CD As String
        ''' <summary>事業所コード</summary>
        Dim JIGYOU_CD As String
        ''' <summary>件名</summary>
        Dim KENMEI As String
        ''' <summary>直送先コード</summary>
        Dim CHOKUSO_CD As String
        ''' <summary>直送先名１</summary>
        Dim CHOKUSO_NM1 As String
        ''' <summary>直送先名２</summary>
        Dim CHOKUSO_NM2 As String
        ''' <summary>郵便番号</summary>
        Dim POST_NO As String
        ''' <summary>住所１</summary>
        Dim ADR1 As String
        ''' <summary>住所２</summary>
        Dim ADR2 As String
        ''' <summary>ＴＥＬ番号</summary>
        Dim TELNO As String
        ''' <summary>仕入計上日付</summary>
        Dim SIME_YMD As String
        ''' <summary>計上フラグ</summary>
        Dim KEIJO_FL As genmKeijoFl
        ''' <summary>摘要コード</summary>
        Dim TEKI_CD As String
        ''' <summary>摘要名１</summary>
        Dim TEKI_NM1 As String
        ''' <summary>摘要名２</summary>
        Dim TEKI_NM2 As String
        ''' <summary>メモ</summary>
        Dim MEMO As String
        ''' <summary>取引方法</summary>
        Dim TORIHIKI_HOU As String
        ''' <summary>チェック</summary>
        Dim CHECK_FL As Integer
        ''' <summary>伝票出力フラグ</summary>
        Dim DEN_FL As Integer
        ''' <summary>転送区分フラグ</summary>
        Dim TENSO_FL As genmTensoFl
        ''' <summary>仕入区分フラグ</summary>
        Dim SIH_FL As Integer
        ''' <summary>登録年月日</summary>
        Dim TRK_YMD As String
        ''' <summary>更新年月日</summary>
        Dim MNT_YMD As String
        ''' <summary>更新年月日</summary>
        Dim CHG_YMD As String
        ''' <summary>入力者</summary>
        Dim INPMAN As String
        ''' <summary>カウンター</summary>
        Dim CNTER As Integer

        ' Log/履歴区分（0:実データ、1:履歴削、2:履歴変、3:履歴項、4:履歴追）
        Dim LOG_FL As genmLogKbn

        ' マスター参照項目（以下）
        ''' <summary>地区名</summary>
        Dim TIKU_NM As String
        ''' <summary>仕入先名１</summary>
        Dim SIRSK_NM1 As String
        ''' <summary>仕入先名２</summary>
        Dim SIRSK_NM2 As String
        ''' <summary>仕入先名略称</summary>
        Dim SIRSK_RM As String
        ''' <summary>担当名略称</summary>
        Dim TAN_RM As String
        ''' <summary>事業所名略称</summary>
        Dim JIGYOU_RM As String


        ''' <summary>
        ''' Resets every field to its default. Strings become "", numbers become 0 and enum fields
        ''' take the named members. SetToStruct calls this first, so a reused structure keeps
        ''' nothing from the row mapped before.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = ""
            DATA_NO = 0
            SETL_YMD = ""
            MON_SIMYMD = ""
            DEN_YMD = ""
            SIYO_NITTEI = ""
            START_YMD = ""
            HAIT_YMD = ""
            HAIT_TIME = ""
            HAIT_KBN = ""
            HAIT_JOKEN = ""
            END_YMD = ""
            HENK_TIME = ""
            HENK_KBN = ""
            HENK_JOKEN = ""
            KIKAN = ""
            TIKU_CD = ""
            DEN_NO = 0
            SIHSK_CD = ""
            SIRSK_CD = ""
            GOTANTOU = ""
            ' The defaults for the enum fields are Kake, SeiqSoto, Mi, Mi and None, not simply
            ' their zero values.
            GENKAKE_FL = genmGenKakeFl.Kake
            TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            JDATA_NO = 0
            JYU_NO = ""
            HDATA_NO = 0
            HTU_NO = ""
            TAN_CD = ""
            BUKA_CD = ""
            JIGYOU_CD = ""
            KENMEI = ""
            CHOKUSO_CD = ""
            CHOKUSO_NM1 = ""
            CHOKUSO_NM2 = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            SIME_YMD = ""
            KEIJO_FL = genmKeijoFl.Mi
            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
            MEMO = ""
            TORIHIKI_HOU = ""
            CHECK_FL = 0
            DEN_FL = 0
            TENSO_FL = genmTensoFl.Mi
            SIH_FL = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' CNTER starts at -1, unlike the other numeric fields, which start at 0.
            CNTER = -1
            LOG_FL = genmLogKbn.None
            TIKU_NM = ""
            SIRSK_NM1 = ""
            SIRSK_NM2 = ""
            SIRSK_RM = ""
            TAN_RM = ""
            JIGYOU_RM = ""
        End Sub

    End Structure

    ''' <summary>
    ''' FK03SirのInfo
    ''' </summary>
    ''' <remarks></remarks>
    Structure gtypFK03SirInfo
        '-----入力データ-----

        '-----出力データ-----
        ''' <summary>
        ''' 選択結果のリスト（デフォルトは要素数０を返す）
        ''' </summary>
        ''' <remarks></remarks>
        Dim SelLst As List(Of gtypFK03Sir)

        '-----内部処理-----
        ''' <summary>選択されたか</summary>
        Dim IsSelected As Boolean
        ''' <summary>フォームを閉じてよいか（キャンセル禁止用）</summary>
        Dim LetFormClose As Boolean

        ''' <summary>
        ''' Gives SelLst a new list on each call instead of clearing the old one. ShowSansyo hands
        ''' that list object itself to its caller, so a list a caller received earlier is not
        ''' emptied by the next lookup.
        ''' </summary>
        Public Sub Initialize()
            SelLst = New List(Of FK03Sir.gtypFK03Sir)
            SelLst.Clear()

            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure
    ''' <summary>
    ''' Module-level state shared between ShowSansyo and EndSansyo. ShowSansyo resets it before
    ''' showing the form and reads IsSelected and SelLst after ShowDialog returns. Nothing in this
    ''' module sets IsSelected to True.
    ''' </summary>
    Public m_SansyoInfo As FK03Sir.gtypFK03SirInfo


    ''' <summary>
    ''' 仕入データを仕入照会フォームを経由して選択する
    ''' </summary>
    ''' <param name="PI_OwnerForm">フォーム</param>
    ''' <param name="PO_SelLst">選択されたデータの連番（複数選択可）</param>
    ''' <param name="PI_InitialCond_KeijoFl">照会時の初期表示（On.照会中に変更可）</param>
    ''' <param name="PI_CanMultiSelect">複数選択</param>
    ''' <param name="PI_CanUseDenpyoHyouji">伝票表示が可能になる（ON:可能 OFF:不可）</param>
    ''' <param name="PI_InitialCond_LogData">Log(履歴)データの扱い（0シュツリョクナシ　1シュツリョクアリ　2シュツリョクナシ</param>
    ''' <returns>0=正常にデータを取得　1=正常にデータを取得するも選択がキャンセルされた　負=正常に取得できなかった</returns>
    ''' <remarks></remarks>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, ByRef PO_SelLst As List(Of gtypFK03Sir), _
                                   Optional ByVal PI_InitialCond_KeijoFl As genmFK03InitialCond_KeijoFl = genmFK03InitialCond_KeijoFl.Any, _
                                   Optional ByVal PI_CanMultiSelect As Boolean = False, _
                                   Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False, _
                                   Optional ByVal PI_InitialCond_LogData As genmFK03SirInitialCond_LogData = genmFK03SirInitialCond_LogData.OutOfUse) As Integer

        ' Stays empty unless the Catch block fills it, and the Finally block shows a message box
        ' only when it is non-empty.
        Dim strErrMsg As String = ""
        ' -255 is the failure result. It changes only to 0 (selected) or 100 (cancelled) once
        ' ShowDialog returns, so an exception or an aborted construction leaves it negative and
        ' makes the Finally block dispose the form.
        Dim rtn As Integer = -255

        Try
            strErrMsg = ""

            ' パラメータ確認
            PO_SelLst.Clear() '選択結果
            '選択中データ初期化

            m_SansyoInfo.Initialize()

            ' The form is built only on the first call, or after EndSansyo or a failure has
            ' cleared m_SansyoForm. When an instance already exists, the four initial-condition
            ' parameters of this call are not used.
            If m_SansyoForm Is Nothing Then
                'シーケンス：インスタンス生成
                ' フォームの初期表示条件を変数に格納
                Dim typInitialCond As gtypFK03SirInitialCond
                typInitialCond.Default_KeijoFl = PI_InitialCond_KeijoFl
                typInitialCond.CanMultiSelect = PI_CanMultiSelect
                typInitialCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                typInitialCond.Default_LogData = PI_InitialCond_LogData
                m_SansyoForm = New FRM_FK03_SIR(typInitialCond)
                ' If the constructor left DialogResult as Abort, the function returns -255 without
                ' showing the form. The Finally block then disposes the instance and sets
                ' m_SansyoForm to Nothing.
                If m_SansyoForm.DialogResult = Windows.Forms.DialogResult.Abort Then Return rtn
            End If

            'シーケンス：フォームを表示
            m_SansyoForm.ShowDialog(PI_OwnerForm)

            ' The result depends only on IsSelected after the modal dialog returns. The actual
            ' DialogResult of ShowDialog is not checked.
            If m_SansyoInfo.IsSelected Then
                'シーケンス：正常に選択
                PO_SelLst = m_SansyoInfo.SelLst

                ' The return codes the code actually produces are 0 for a selection, 100 for a
                ' cancel and -255 for a failure.
                rtn = 0
            Else
                'シーケンス：キャンセル
                rtn = 100
            End If

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method itself, so the message ends with
            ' the module type name and ShowSansyo.
            Dim exSt As StackFrame = New StackTrace().GetFrame(0)

            ' エラーが発生した場合はメッセージに格納
            strErrMsg = ex.Message _
                    & vbNewLine & vbNewLine _
                    & exSt.GetMethod().ReflectedType.ToString & vbNewLine _
                    & exSt.GetMethod().Name
        Finally
            ' Only a failure discards the form. After a normal selection or a cancel, the hidden
            ' instance stays in m_SansyoForm for reuse by the next call. The inner Try covers the
            ' case where m_SansyoForm is already Nothing.
            If rtn < 0 Then
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception

                End Try
            End If

            ' strErrMsg is set only in the Catch, so the message box appears only after an exception,
            ' including a Nothing PO_SelLst, whose Clear call throws.
            If Not strErrMsg = "" Then
                ' The module name appears as the caption of the message box.
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function


    ''' <summary>
    ''' 仕入照会処理を終了する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub EndSansyo()
        Try
            If m_SansyoForm IsNot Nothing Then
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 仕入データを取得する（履歴対応）
    ''' </summary>
    ''' <param name="PI_DataNo">データ番号</param>
    ''' <param name="PO_Struct">戻り値：仕入データ</param>
    ''' <param name="PO_ErrMsg">戻り値：システムエラーメッセージ</param>
    ''' <returns>0=正常にデータを取得　15=データなし -2=条件指定不足　負=正常に取得できなかった</returns>
    ''' <remarks></remarks>
    Public Function GetOneDenpyoWithLog(ByVal PI_DataNo As Integer, _
                                        ByRef PO_Struct As gtypFK03Sir, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255, so any path that returns before reaching rtn = 0 reports failure unless
        ' it sets 15.
        Dim rtn As Integer = -255
        Dim ExecErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim DsData As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' SQL作成
            strSQL = MakeSqlRead(PI_DataNo, 0)

            ' データセット生成
            DsData = New DataSet()

            ' The Com01Err result is tested as a Boolean, so any non-zero value is an error. Inv
            ' maps to 15 (no data) with an empty PO_ErrMsg; any other error keeps -255 and sets
            ' the read-failure message.
            ExecErr = gcnnMain.ExecuteAdapter(strSQL, DsData, "")
            If ExecErr Then
                If ExecErr = Com01Def.Com01Err.Inv Then
                    rtn = 15 'データなし（"０件"画面ダイアログ表示要の場合に使用ください）
                Else
                    PO_ErrMsg = "仕入データ、仕入履歴データの読み込みに失敗しました。"
                End If
                Return rtn
            End If

            ' 画面に初期表示させるデータを格納する構造体に代入
            Dim KjDr As DataRow
            ' Only the first row is used. The query sorts by DEN_YMD, then DATA_NO, then MNT_YMD,
            ' all descending, so with one data number fixed this is the row with the latest slip
            ' date, then the latest update time. This can be a deleted history row, with LOG_FL
            ' set to Delete.
            KjDr = DsData.Tables(0).Rows(0)

            ' PO_Struct is ByRef and is fully overwritten, because SetToStruct initializes it
            ' before copying the columns.
            SetToStruct(KjDr, PO_Struct)

            rtn = 0

        Catch ex As Exception
            ' On an exception rtn stays -255 and PO_ErrMsg carries the exception text plus the
            ' module type name and method name, in the same form that ShowSansyo uses.
            Dim exSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbNewLine & vbNewLine _
                    & exSt.GetMethod().ReflectedType.ToString & vbNewLine _
                    & exSt.GetMethod().Name
        Finally
            Try
                ' The DataSet is disposed on every path, including the early returns after an
                ' ExecuteAdapter error, because those returns also pass through Finally.
                If DsData IsNot Nothing Then
                    DsData.Dispose()
                    DsData = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return rtn
    End Function


    ''' <summary>
    ''' 仕入データを取得する(対象伝票番号：全て、履歴対応)
    ''' </summary>
    ''' <param name="PI_DenNo">伝票番号</param>
    ''' <param name="PO_DataList">戻り値：仕入データ</param>
    ''' <param name="PO_ErrMsg">戻り値：システムエラーメッセージ</param>
    ''' <returns>0=正常にデータを取得　15=データなし -2=条件指定不足　負=正常に取得できなかった</returns>
    ''' <remarks></remarks>
    Public Function GetDenpyoLstWithLog(ByVal PI_DenNo As Integer, _
                                        ByRef PO_DataList As List(Of gtypFK03Sir), _
                                        ByRef PO_ErrMsg As String) As Integer

        ' As in GetOneDenpyoWithLog, -255 is kept for a Nothing list, a read error other than Inv,
        ' or an exception.
        Dim rtn As Integer = -255
        Dim ExecErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim DsData As DataSet = Nothing
        Dim wrkTbl As DataTable
        Dim wrkKjStruct As gtypFK03Sir
        ' A single working structure is reused for every row. Because gtypFK03Sir is a value type,
        ' each Add stores a copy, so later rows do not overwrite earlier list entries.
        wrkKjStruct = Nothing

        Try
            PO_ErrMsg = ""

            'パラメータ確認
            If PO_DataList Is Nothing Then
                ' A Nothing list is rejected with a message instead of being created here, because
                ' the caller owns the list that is filled.
                PO_ErrMsg = "仕入データを設定するリストがNothingです"
                Return rtn
            End If
            ' The list is cleared before the query runs, so on any failure the caller gets an
            ' empty list, not stale entries.
            PO_DataList.Clear()

            ' SQL作成
            strSQL = MakeSqlRead(0, PI_DenNo)

            ' データセット生成
            DsData = New DataSet()

            ' The same error mapping as GetOneDenpyoWithLog applies: Inv gives 15 and any other
            ' error keeps -255 with the read-failure message.
            ExecErr = gcnnMain.ExecuteAdapter(strSQL, DsData, "")
            If ExecErr Then
                If ExecErr = Com01Def.Com01Err.Inv Then
                    rtn = 15 'データなし（"０件"画面ダイアログ表示要の場合に使用ください）
                Else
                    PO_ErrMsg = "仕入データ、仕入履歴データの読み込みに失敗しました。"
                End If
                Return rtn
            End If

            wrkTbl = DsData.Tables(0)
            ' Rows are added in the query's order, newest slip date first, then data number, then
            ' update time, all descending. The current row and deleted history rows with the same
            ' data number can appear side by side.
            For i = 0 To wrkTbl.Rows.Count - 1
                Dim wrkKjDr As DataRow = wrkTbl.Rows(i)

                ' SetToStruct resets the reused structure before filling it, so no field from the
                ' previous row carries over.
                SetToStruct(wrkKjDr, wrkKjStruct)

                PO_DataList.Add(wrkKjStruct)
            Next
            wrkTbl = Nothing


            rtn = 0

        Catch ex As Exception
            Dim exSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbNewLine & vbNewLine _
                    & exSt.GetMethod().ReflectedType.ToString & vbNewLine _
                    & exSt.GetMethod().Name
        Finally
            Try
                If DsData IsNot Nothing Then
                    DsData.Dispose()
                    DsData = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 選択データのSQLを作成する
    ''' </summary>
    ''' <param name="PI_DataNo">データ番号</param>
    ''' <param name="PI_DenNo">伝票番号</param>
    ''' <returns>SQL文</returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(ByVal PI_DataNo As Integer, _
                                ByVal PI_DenNo As Integer) As String

        Dim strSQL As String = ""

        strSQL = ""
        '仕入データ
        strSQL &= "SELECT "
        ' The outer query takes every column of the UNION ALL result and adds only the sort. The
        ' column names come from the first branch, so both branches must list the same columns in
        ' the same order.
        strSQL &= " SHA.* "
        strSQL &= "FROM "

        strSQL &= " ("

        strSQL &= "("

        '仕入ヘッダ読み込み
        strSQL &= "SELECT "
        strSQL &= " SH.KAISYA_CD, "
        strSQL &= " SH.DATA_NO, "
        strSQL &= " SH.SETL_YMD, "
        strSQL &= " SH.MON_SIMYMD, "
        strSQL &= " SH.DEN_YMD, "
        strSQL &= " SH.SIYO_NITTEI, "
        strSQL &= " SH.START_YMD, "
        strSQL &= " SH.HAIT_YMD, "
        strSQL &= " SH.HAIT_TIME, "
        strSQL &= " SH.HAIT_KBN, "
        strSQL &= " SH.HAIT_JOKEN, "
        strSQL &= " SH.END_YMD, "
        strSQL &= " SH.HENK_TIME, "
        strSQL &= " SH.HENK_KBN, "
        strSQL &= " SH.HENK_JOKEN, "
        strSQL &= " SH.KIKAN, "
        strSQL &= " SH.TIKU_CD, "
        strSQL &= " SH.DEN_NO, "
        strSQL &= " SH.SIHSK_CD, "
        strSQL &= " SH.SIRSK_CD, "
        strSQL &= " SH.GOTANTOU, "
        strSQL &= " SH.GENKAKE_FL, "
        strSQL &= " SH.TAX_PROC_FL, "
        strSQL &= " SH.JDATA_NO, "
        strSQL &= " SH.JYU_NO, "
        strSQL &= " SH.HDATA_NO, "
        strSQL &= " SH.HTU_NO, "
        strSQL &= " SH.TAN_CD, "
        strSQL &= " SH.BUKA_CD, "
        strSQL &= " SH.JIGYOU_CD, "
        strSQL &= " SH.KENMEI, "
        strSQL &= " SH.CHOKUSO_CD, "
        strSQL &= " SH.CHOKUSO_NM1, "
        strSQL &= " SH.CHOKUSO_NM2, "
        strSQL &= " SH.POST_NO, "
        strSQL &= " SH.ADR1, "
        strSQL &= " SH.ADR2, "
        strSQL &= " SH.TELNO, "
        strSQL &= " SH.SIME_YMD, "
        strSQL &= " SH.KEIJO_FL, "
        strSQL &= " SH.TEKI_CD, "
        strSQL &= " SH.TEKI_NM1, "
        strSQL &= " SH.TEKI_NM2, "
        strSQL &= " SH.MEMO, "
        strSQL &= " SH.TORIHIKI_HOU, "
        strSQL &= " SH.CHECK_FL, "
        strSQL &= " SH.DEN_FL, "
        strSQL &= " SH.TENSO_FL, "
        strSQL &= " SH.SIH_FL, "
        strSQL &= " SH.TRK_YMD, "
        strSQL &= " SH.MNT_YMD, "
        strSQL &= " SH.CHG_YMD, "
        strSQL &= " SH.INPMAN, "
        strSQL &= " SH.CNTER, "
        ' Current rows have no LOG_FL column of their own, so the literal 0 fills that position in
        ' the union. SetToStruct then reads 0 into LOG_FL for these rows.
        strSQL &= " 0 AS LOG_FL, "

        ' マスター参照項目（以下）
        strSQL &= " ISNULL(TI.TIKU_NM, '') AS TIKU_NM, "
        strSQL &= " ISNULL(SR.SIRSK_NM1, '') AS SIRSK_NM1, "
        strSQL &= " ISNULL(SR.SIRSK_NM2, '') AS SIRSK_NM2, "
        strSQL &= " ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, "

        strSQL &= " ISNULL(TN.TAN_RM, '') AS TAN_RM, "
        strSQL &= " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM "

        strSQL &= "FROM "
        ' First branch: the current purchase slip headers.
        strSQL &= " D31_SIR_HD AS SH "

        ' マスター参照処理（以下）
        '地区マスタ
        strSQL &= " LEFT JOIN M27_TIKU AS TI ON "
        strSQL &= "  (SH.KAISYA_CD = TI.KAISYA_CD AND "
        strSQL &= "   SH.TIKU_CD = TI.TIKU_CD) "
        '仕入先
        strSQL &= " LEFT JOIN M42_SIRSK AS SR ON "
        strSQL &= "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
        strSQL &= "   SH.SIRSK_CD = SR.SIRSK_CD) "
        '担当者マスタ
        strSQL &= " LEFT JOIN M29_TANTO AS TN ON "
        strSQL &= "  (SH.KAISYA_CD = TN.KAISYA_CD AND "
        strSQL &= "   SH.TAN_CD = TN.TAN_CD) "
        '事業所マスタ
        strSQL &= " LEFT JOIN M20_JIGYOUSYO AS JG ON "
        strSQL &= "  (SH.KAISYA_CD = JG.KAISYA_CD AND "
        strSQL &= "   SH.JIGYOU_CD = JG.JIGYOU_CD) "

        strSQL &= "WHERE "
        'データ番号指定
        If PI_DataNo <> 0 Then
            strSQL &= " SH.DATA_NO = " & PI_DataNo & " AND "
        End If
        '伝票番号指定
        If PI_DenNo <> 0 Then
            strSQL &= " SH.DEN_NO = " & PI_DenNo & " AND "
        End If
        ' The company code is always applied, with any single quote doubled so that the value
        ' stays inside the SQL string literal. The integer filters above are concatenated
        ' directly.
        strSQL &= " SH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

        strSQL &= ")"

        ' UNION ALL keeps duplicates, so a current row and a history row with identical values
        ' both appear.
        strSQL &= " UNION ALL "

        strSQL &= "("

        '仕入履歴ヘッダ読み込み
        strSQL &= "SELECT "
        strSQL &= " SHL.KAISYA_CD, "
        strSQL &= " SHL.DATA_NO, "
        strSQL &= " SHL.SETL_YMD, "
        strSQL &= " SHL.MON_SIMYMD, "
        strSQL &= " SHL.DEN_YMD, "
        strSQL &= " SHL.SIYO_NITTEI, "
        strSQL &= " SHL.START_YMD, "
        strSQL &= " SHL.HAIT_YMD, "
        strSQL &= " SHL.HAIT_TIME, "
        strSQL &= " SHL.HAIT_KBN, "
        strSQL &= " SHL.HAIT_JOKEN, "
        strSQL &= " SHL.END_YMD, "
        strSQL &= " SHL.HENK_TIME, "
        strSQL &= " SHL.HENK_KBN, "
        strSQL &= " SHL.HENK_JOKEN, "
        strSQL &= " SHL.KIKAN, "
        strSQL &= " SHL.TIKU_CD, "
        strSQL &= " SHL.DEN_NO, "
        strSQL &= " SHL.SIHSK_CD, "
        strSQL &= " SHL.SIRSK_CD, "
        strSQL &= " SHL.GOTANTOU, "
        strSQL &= " SHL.GENKAKE_FL, "
        strSQL &= " SHL.TAX_PROC_FL, "
        strSQL &= " SHL.JDATA_NO, "
        strSQL &= " SHL.JYU_NO, "
        strSQL &= " SHL.HDATA_NO, "
        strSQL &= " SHL.HTU_NO, "
        strSQL &= " SHL.TAN_CD, "
        strSQL &= " SHL.BUKA_CD, "
        strSQL &= " SHL.JIGYOU_CD, "
        strSQL &= " SHL.KENMEI, "
        strSQL &= " SHL.CHOKUSO_CD, "
        strSQL &= " SHL.CHOKUSO_NM1, "
        strSQL &= " SHL.CHOKUSO_NM2, "
        strSQL &= " SHL.POST_NO, "
        strSQL &= " SHL.ADR1, "
        strSQL &= " SHL.ADR2, "
        strSQL &= " SHL.TELNO, "
        strSQL &= " SHL.SIME_YMD, "
        strSQL &= " SHL.KEIJO_FL, "
        strSQL &= " SHL.TEKI_CD, "
        strSQL &= " SHL.TEKI_NM1, "
        strSQL &= " SHL.TEKI_NM2, "
        strSQL &= " SHL.MEMO, "
        strSQL &= " SHL.TORIHIKI_HOU, "
        strSQL &= " SHL.CHECK_FL, "
        strSQL &= " SHL.DEN_FL, "
        strSQL &= " SHL.TENSO_FL, "
        strSQL &= " SHL.SIH_FL, "
        strSQL &= " SHL.TRK_YMD, "
        strSQL &= " SHL.MNT_YMD, "
        strSQL &= " SHL.CHG_YMD, "
        strSQL &= " SHL.INPMAN, "
        strSQL &= " SHL.CNTER, "
        ' History rows supply their own LOG_FL, which SetToStruct copies, letting callers tell
        ' them apart from current rows, which carry 0.
        strSQL &= " SHL.LOG_FL, "

        ' マスター参照項目（以下）
        strSQL &= " ISNULL(TI.TIKU_NM, '') AS TIKU_NM, "
        strSQL &= " ISNULL(SR.SIRSK_NM1, '') AS SIRSK_NM1, "
        strSQL &= " ISNULL(SR.SIRSK_NM2, '') AS SIRSK_NM2, "
        strSQL &= " ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, "

        strSQL &= " ISNULL(TN.TAN_RM, '') AS TAN_RM, "
        strSQL &= " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM "

        ' FROM作成（以下）
        strSQL &= "FROM "
        ' Second branch: the history copy of the headers, with the same master joins and the same
        ' optional filters as the first branch.
        strSQL &= " DR31_SIR_HD_LOG AS SHL "

        ' マスター参照処理（以下）
        '地区マスタ
        strSQL &= " LEFT JOIN M27_TIKU AS TI ON "
        strSQL &= "  (SHL.KAISYA_CD = TI.KAISYA_CD AND "
        strSQL &= "   SHL.TIKU_CD = TI.TIKU_CD) "
        '仕入先
        strSQL &= " LEFT JOIN M42_SIRSK AS SR ON "
        strSQL &= "  (SHL.KAISYA_CD = SR.KAISYA_CD AND "
        strSQL &= "   SHL.SIRSK_CD = SR.SIRSK_CD) "
        '担当者マスタ
        strSQL &= " LEFT JOIN M29_TANTO AS TN ON "
        strSQL &= "  (SHL.KAISYA_CD = TN.KAISYA_CD AND "
        strSQL &= "   SHL.TAN_CD = TN.TAN_CD) "
        '事業所マスタ
        strSQL &= " LEFT JOIN M20_JIGYOUSYO AS JG ON "
        strSQL &= "  (SHL.KAISYA_CD = JG.KAISYA_CD AND "
        strSQL &= "   SHL.JIGYOU_CD = JG.JIGYOU_CD) "


        strSQL &= "WHERE "
        'データ番号指定
        If PI_DataNo <> 0 Then
            strSQL &= " SHL.DATA_NO = " & PI_DataNo & " AND "
        End If

        '伝票番号指定
        If PI_DenNo <> 0 Then
            strSQL &= " SHL.DEN_NO = " & PI_DenNo & " AND "
        End If

        '仕入履歴は当日のみを取り出す
        strSQL &= " SHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND "
        ' Just before this condition, only history rows whose LOG_FL equals genmLogKbn.Delete are
        ' kept. The company condition again closes the chain of AND conditions.
        strSQL &= " SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

        strSQL &= ")"

        ' The union is wrapped as the derived table SHA so that one ORDER BY can sort the combined
        ' rows of both tables.
        strSQL &= " ) AS SHA "

        'ソート順
        '（対象データが確認できる状態にする為、データのソート順は以下としてください）
        '①伝票日付
        '②データ番号
        '③更新日時

        strSQL &= "ORDER BY "
        ' The sort order decides which row GetOneDenpyoWithLog returns and the order of the list
        ' from GetDenpyoLstWithLog, so changing it changes both results.
        strSQL &= " SHA.DEN_YMD DESC, SHA.DATA_NO DESC, SHA.MNT_YMD DESC "

        Return strSQL
    End Function

    ''' <summary>
    ''' データベースのデータを構造体にセットする
    ''' </summary>
    ''' <param name="PI_dr">データベースのデータ</param>
    ''' <param name="PO_Struct">データをセットする構造体</param>
    ''' <remarks></remarks>
    Public Sub SetToStruct(ByRef PI_dr As DataRow, _
                           ByRef PO_Struct As gtypFK03Sir)

        ' Initializing first means any field this method does not assign still holds its default
        ' rather than a value from a previous row.
        PO_Struct.Initialize()

        ' CStr raises an exception when a column is DBNull. Only the master-name columns are
        ' protected by ISNULL, so a null in any other header column fails the whole read, and the
        ' caller then reports the exception message.
        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim()
        ' Integer columns are assigned from Object by implicit conversion, so a null or
        ' non-numeric value also raises an exception here.
        PO_Struct.DATA_NO = PI_dr("DATA_NO")
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim()
        PO_Struct.MON_SIMYMD = CStr(PI_dr("MON_SIMYMD")).Trim()
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim()
        PO_Struct.SIYO_NITTEI = CStr(PI_dr("SIYO_NITTEI")).Trim()
        PO_Struct.START_YMD = CStr(PI_dr("START_YMD")).Trim()
        PO_Struct.HAIT_YMD = CStr(PI_dr("HAIT_YMD")).Trim()
        PO_Struct.HAIT_TIME = CStr(PI_dr("HAIT_TIME")).Trim()
        PO_Struct.HAIT_KBN = CStr(PI_dr("HAIT_KBN")).Trim()
        PO_Struct.HAIT_JOKEN = CStr(PI_dr("HAIT_JOKEN")).Trim()
        PO_Struct.END_YMD = CStr(PI_dr("END_YMD")).Trim()
        PO_Struct.HENK_TIME = CStr(PI_dr("HENK_TIME")).Trim()
        PO_Struct.HENK_KBN = CStr(PI_dr("HENK_KBN")).Trim()
        PO_Struct.HENK_JOKEN = CStr(PI_dr("HENK_JOKEN")).Trim()
        PO_Struct.KIKAN = CStr(PI_dr("KIKAN")).Trim()
        PO_Struct.TIKU_CD = CStr(PI_dr("TIKU_CD")).Trim()
        PO_Struct.DEN_NO = PI_dr("DEN_NO")
        PO_Struct.SIHSK_CD = CStr(PI_dr("SIHSK_CD")).Trim()
        PO_Struct.SIRSK_CD = CStr(PI_dr("SIRSK_CD")).Trim()
        PO_Struct.GOTANTOU = CStr(PI_dr("GOTANTOU")).Trim()
        ' Flag columns are converted to their enum types by value. A database value with no named
        ' member is still stored as that number.
        PO_Struct.GENKAKE_FL = PI_dr("GENKAKE_FL")
        PO_Struct.TAX_PROC_FL = PI_dr("TAX_PROC_FL")
        PO_Struct.JDATA_NO = PI_dr("JDATA_NO")
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim()
        PO_Struct.HDATA_NO = PI_dr("HDATA_NO")
        PO_Struct.HTU_NO = CStr(PI_dr("HTU_NO")).Trim()
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim()
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim()
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim()
        PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim()
        PO_Struct.CHOKUSO_CD = CStr(PI_dr("CHOKUSO_CD")).Trim()
        PO_Struct.CHOKUSO_NM1 = CStr(PI_dr("CHOKUSO_NM1")).Trim()
        PO_Struct.CHOKUSO_NM2 = CStr(PI_dr("CHOKUSO_NM2")).Trim()
        PO_Struct.POST_NO = CStr(PI_dr("POST_NO")).Trim()
        PO_Struct.ADR1 = CStr(PI_dr("ADR1")).Trim()
        PO_Struct.ADR2 = CStr(PI_dr("ADR2")).Trim()
        PO_Struct.TELNO = CStr(PI_dr("TELNO")).Trim()
        PO_Struct.SIME_YMD = CStr(PI_dr("SIME_YMD")).Trim()
        PO_Struct.KEIJO_FL = PI_dr("KEIJO_FL")
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim()
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim()
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim()
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim()
        PO_Struct.TORIHIKI_HOU = CStr(PI_dr("TORIHIKI_HOU")).Trim()
        PO_Struct.CHECK_FL = PI_dr("CHECK_FL")
        PO_Struct.DEN_FL = PI_dr("DEN_FL")
        PO_Struct.TENSO_FL = PI_dr("TENSO_FL")
        PO_Struct.SIH_FL = PI_dr("SIH_FL")
        ' The three timestamp columns are formatted with the invariant culture as yyyy/MM/dd
        ' HH:mm:ss, a 19-character string that does not depend on the machine's regional settings
        ' and sorts as text in time order.
        PO_Struct.TRK_YMD = CType(PI_dr("TRK_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", _
                                        System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CType(PI_dr("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", _
                                        System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CType(PI_dr("CHG_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", _
                                        System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim()
        PO_Struct.CNTER = PI_dr("CNTER")
        ' LOG_FL is 0 for current rows, from the literal in the first branch, and the stored
        ' history value for rows from the log table.
        PO_Struct.LOG_FL = PI_dr("LOG_FL")

        '(同時取得項目)
        PO_Struct.TIKU_NM = CStr(PI_dr("TIKU_NM")).Trim
        ' These columns are joined master names, already turned into "" by ISNULL when no master
        ' row matched, so they are only trimmed here.
        PO_Struct.SIRSK_NM1 = CStr(PI_dr("SIRSK_NM1")).Trim
        PO_Struct.SIRSK_NM2 = CStr(PI_dr("SIRSK_NM2")).Trim
        PO_Struct.SIRSK_RM = CStr(PI_dr("SIRSK_RM")).Trim

        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim
    End Sub


End Module
