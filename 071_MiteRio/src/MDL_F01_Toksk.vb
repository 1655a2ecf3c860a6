Option Strict On
Option Explicit On

Imports MiteRio.FK01
Imports MiteRio.FK02
Imports MiteRio.Com06
Imports MiteRio.FKDef

''' <summary>
''' Imports one delimited text file into the customer master. Import_Toksk checks rights, reads the
''' file, and has GetMasterList_NeedAlways and GetOtherMaster fill the module-level table objects
''' and lookup lists. It then opens one transaction and runs CheckDataLine, FncErrCheck and Kousin
''' on each line in turn. The fields below are shared by those methods, so the loaders must run
''' before the line loop. CheckDataLine and Kousin also pass per-line state through m_existMyRec.
''' SetListTokskItem works separately: it fills the column picker whose Tag values are the IDs that
''' CheckDataLine later finds in m_arrID.
''' </summary>
Module MDL_F01_Toksk

    '*********************************************************************************
    '　処理概要：得意先データインポート　特有処理モジュール
    '*********************************************************************************

    'テーブルアクセスクラス定義
    Private m_clsToksk As CLS_M32_Toksk = Nothing
    ''' <summary>
    ''' Created in GetOtherMaster only when the office column is chosen; otherwise it stays Nothing
    ''' for the whole import.
    ''' </summary>
    Private m_clsJigyou As CLS_M20_Jigyou = Nothing
    ''' <summary>
    ''' Created in GetMasterList_NeedAlways and kept for the run. CheckDataLine calls GetKaisyu on
    ''' it again to fetch single codes for the auto-debit rules, so it must exist before any line is
    ''' checked.
    ''' </summary>
    Private m_clsKaisyu As CLS_M23_Kaisyu = Nothing
    ''' <summary>
    ''' Created in GetOtherMaster only when the account-code column is chosen.
    ''' </summary>
    Private m_clsKoza As CLS_M24_Koza = Nothing
    ''' <summary>
    ''' Created in GetOtherMaster only when the region-code column is chosen.
    ''' </summary>
    Private m_clsTiku As CLS_M27_Tiku = Nothing
    ''' <summary>
    ''' Created unconditionally in GetMasterList_NeedAlways, and an empty staff master stops the
    ''' import there.
    ''' </summary>
    Private m_clsTanto As CLS_M29_Tanto = Nothing
    ''' <summary>
    ''' Created unconditionally in GetMasterList_NeedAlways. Unlike the staff and collection
    ''' masters, an empty result does not stop the import.
    ''' </summary>
    Private m_clsTokskBnr As CLS_M31_TokskBnr = Nothing
    ''' <summary>
    ''' Created in GetOtherMaster only when the offset-supplier column is chosen.
    ''' </summary>
    Private m_clsSirsk As CLS_M42_Sirsk = Nothing

    'マスタデータ受け皿
    Private m_lstJigyou As New List(Of CLS_M20_Jigyou.gtypJigyou)
    ''' <summary>
    ''' Holds the collection methods loaded with an empty code filter. CheckDataLine searches it by
    ''' trimmed KAISYU_CD for the four collection-code columns, and GetMasterList_NeedAlways takes
    ''' the default code from it.
    ''' </summary>
    Private m_lstKaisyu As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
    ''' <summary>
    ''' Filled only when the account-code column is chosen, which is also the only case in which
    ''' CheckDataLine searches it.
    ''' </summary>
    Private m_lstKoza As New List(Of CLS_M24_Koza.gtypKoza)
    ''' <summary>
    ''' Region codes in the shared gtypBnr shape. CheckDataLine matches the field against CD after
    ''' trimming the master side.
    ''' </summary>
    Private m_lstTiku As New List(Of MstDef.gtypBnr)
    ''' <summary>
    ''' Sales staff list, searched by trimmed CD when the staff column is chosen.
    ''' </summary>
    Private m_lstTanto As New List(Of CLS_M29_Tanto.gtypTanto)
    ''' <summary>
    ''' Customer classification list, also in the gtypBnr shape, searched by trimmed CD for the
    ''' classification column.
    ''' </summary>
    Private m_lstTokskBnr As New List(Of MstDef.gtypBnr)
    ''' <summary>
    ''' Supplier list, filled only for the offset-supplier column and searched by trimmed CD.
    ''' </summary>
    Private m_lstSirsk As New List(Of CLS_M42_Sirsk.gtypSirsk)

    ''' <summary>
    ''' Set by GetMasterList_NeedAlways. When no trimmed code equals the current value, it takes the
    ''' first collection method's code.
    ''' </summary>
    Private m_defaultKaisyuCd As String = ""        'インポート項目に指定されていない場合に使用する回収方法ｺｰﾄﾞ

    ''' <summary>
    ''' Set per line by CheckDataLine and read by Kousin; True means update, False means insert.
    ''' </summary>
    Private m_existMyRec As Boolean         '既に存在するレコードの場合true

    ''' <summary>
    ''' Program ID passed to FK01_GetKengen, so the rights checked are those of this master.
    ''' </summary>
    Private Const C_PG_ID As String = "M32"

    '本体プログラムの動作指定
    Private m_existIdRm As Boolean      '略名の指定有無   指定ある場合はTrue
    ''' <summary>
    ''' Both flags are set by GetOtherMaster from m_arrID. They stop the name column from filling RM
    ''' and YAYOI_HJO.
    ''' </summary>
    Private m_existIdYayoiHjo As Boolean    '弥生補助科目の指定有無   指定ある場合はTrue

    '項目ID定義
    Private Enum ImportColumnId
        '得意先マスタ
        TOKSK_CD        '得意先コード           ID= 0
        ''' <summary>
        ''' Members are numbered by position from TOKSK_CD = 0. Inserting one in the middle shifts
        ''' every later ID, and those integers are what m_arrID holds and what the list items carry
        ''' in Tag.
        ''' </summary>
        TOKSK_KM        '得意先カナ名           ID= 1
        TOKSK_NM1       '得意先名１             ID= 2
        TOKSK_NM2       '得意先名２             ID= 3
        KEISYO_NM       '敬称                   ID= 4
        TOKSK_RM        '得意先略名             ID= 5
        YayoiSubAccount '弥生補助               ID= 6
        BUGYO_TORISK    '奉行取引先             ID= 7
        DAIJIN_HJO      '大臣補助               ID= 8
        RegionCode      '地区コード             ID= 9
        POST_NO         '郵便番号               ID=10
        Address1        '住所１                 ID=11
        Address2        '住所２                 ID=12
        TELNO           '電話番号               ID=13
        Fax             'ＦＡＸ番号             ID=14
        MAIL            'メールアドレス         ID=15
        URL             'URL                    ID=16
        SIME_TYPE       '締切形式               ID=17
        KAISYU_CD_TUDO  '回収方法都度請求用     ID=18
        SIME_YMD1       '締日1                  ID=19
        CollectionCode1 '回収方法コード1        ID=20
        CHUKET_MD       '中間決算月日           ID=21
        CHUKET_KAISYU_CD '中間決算　回収方法コード  ID=22
        HONKET_MD       '本決算月日               ID=23
        HONKET_KAISYU_CD '本決算　回収方法コード  ID=24
        GENKAKE_FL      '現掛区分               ID=25
        TESUURYO_FL     '手数料負担区分         ID=26
        TEGATA_SITE     '手形サイト             ID=27
        DeliveryNotePrintFlag '納品書種類       ID=28
        InvoicePrintFlag '請求書種類            ID=29
        TOKSK_SYUBETU   '得意先種別             ID=30
        ''' <summary>
        ''' TOKSK_KBN1 to TOKSK_KBN5 must stay consecutive. SetListTokskItem lists them with one
        ''' range Case and computes the label digit from the offset to TOKSK_KBN1.
        ''' </summary>
        TOKSK_KBN1      '得意先区分１           ID=31
        TOKSK_KBN2      '得意先区分２           ID=32
        TOKSK_KBN3      '得意先区分３           ID=33
        TOKSK_KBN4      '得意先区分４           ID=34
        TOKSK_KBN5      '得意先区分５           ID=35
        AmountRoundingFlag '金額端数区分        ID=36
        OfficeCode      '事業所コード           ID=37
        SalesStaffCode  '営業担当コード         ID=38
        TOKSK_BNR_CD    '得意先分類コード       ID=39
        BillingCustomerCode '請求先コード       ID=40
        NYUKIN_GRP_KBN  '入金グループ           ID=41
        TKA_SYURUI      '販売単価種類           ID=42
        TKA_KAKE_RATE   '販売単価掛率           ID=43
        TKA_SYURUI_RENT  'ﾚﾝﾀﾙ単価種類          ID=44
        TKA_KAKE_RATE_RENT 'ﾚﾝﾀﾙ単価掛率         ID=45
        TAX_PROC_FL     '税処理区分             ID=46
        TaxRoundingFlag '税端数区分             ID=47
        AccountCode     '口座コード             ID=48
        SOUSAI_SIRSK_CD '相殺仕入先コード       ID=49
        ''' <summary>
        ''' IRAININ_NM through JIDO_MEIGI, IDs 50 to 59, are the ten auto-debit columns.
        ''' SetListTokskItem handles them in one Case and hides them together when
        ''' gunyFB_HIKI_NYUKIN_OPTION is 0.
        ''' </summary>
        IRAININ_NM      '振込依頼人名           ID=50
        JIDO_HIKI_YOUHI 'FB振替依頼             ID=51
        JIDO_HIKI_KOZA_FL '引落口座指定         ID=52
        JIDO_BANK_CD    '引落銀行コード         ID=53
        JIDO_BANK_NM    '引落銀行名             ID=54
        JIDO_SITEN_CD   '引落支店コード           ID=55
        JIDO_SITEN_NM   '引落支店名             ID=56
        JIDO_KOZA_SYU   '引落口座種別           ID=57
        JIDO_KOZA_NO    '引落口座番号           ID=58
        JIDO_MEIGI      '引落口座名義           ID=59
        YSN_T_DAY       '与信常備終了日         ID=60
        CreditRegularLimit '予信常備限度額      ID=61
        YSN_R_DAY       '与信臨時終了日         ID=62
        CreditTempLimit '予信臨時限度額         ID=63
        Note1           '備考                   ID=64
        Note2           '備考2                  ID=65
        Note3           '備考3                  ID=66
        UsageFlag       '使用区分               ID=67
        GOTANTOU1       'ご担当者１             ID=68
        GOTANTOU2       'ご担当者２             ID=69
        GOTANTOU3       'ご担当者３             ID=70
        GOTANTOU4       'ご担当者４             ID=71
        GOTANTOU5       'ご担当者５             ID=72

        ''' <summary>
        ''' With 73 real IDs numbered 0 to 72, ListEnd takes the value 73, and SetListTokskItem
        ''' loops from 0 to ListEnd minus 1.
        ''' </summary>
        ListEnd         'リストの終端 IDの追加後は必ずここを１つずらす必要あり
    End Enum

    '処理概要：得意先マスタのインポート
    '引数    ：PI_FilePath   =インポートファイルパス
    '        ：PI_IdLineNo   =インポート開始行番号
    '　　　　：PO_ErrMsg     =エラーの場合のエラーメッセージを返す
    '戻り値  ：0=正常終了 , 0以外=エラー
    Public Function Import_Toksk(PI_FilePath As String, PI_IdLineNo As Integer, _
                        ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 only when every line from PI_IdLineNo on was checked and written and the
        ' transaction committed. Otherwise it returns -255 with PO_ErrMsg set; the message is
        ' empty when the user declined a duplicate dialog.
        Dim rtn As Integer
        ' Stays -255 through every GoTo to the exit label and becomes 0 only after Commit.
        Dim iRet As Integer = -255

        ' Rights value filled by FK01_GetKengen and then tested by FK01_Kengen_CanAdd and
        ' FK01_Kengen_CanEdit.
        Dim lngKengen As Integer
        ' True only between a successful BeginTrans and Commit. The Finally tests it, so exits
        ' before the transaction, such as a rights failure or an empty path, issue no rollback.
        Dim bolTrans As Boolean = False
        Dim ii As Integer
        ' Replaced by a new structure at the top of each loop pass and filled by CheckDataLine,
        ' which takes it ByRef.
        Dim udtRecord As CLS_M32_Toksk.gtypToksk
        ' Holds the whole file in memory; the loop reads it by 0-based position.
        Dim strLines As String()

        Try
            PO_ErrMsg = ""

            ' The counters are module fields and are reset here, so each import reports only its
            ' own rows.
            m_insCnt = 0
            m_updCnt = 0

            ' Rights are checked before the file is read. Both add and edit rights are required
            ' because any line can become an insert or an update.
            rtn = FK01_GetKengen(C_PG_ID, gstrInpMan, lngKengen, PO_ErrMsg)
            ' A negative result returns with the message FK01_GetKengen left in PO_ErrMsg. A zero
            ' or positive result goes on to the rights test.
            If rtn < 0 Then
                GoTo Import_Toksk_Exit
            End If
            ' Uses And, so both rights helpers are evaluated; lacking either right ends the import
            ' before the file is opened.
            If Not (FK01_Kengen_CanAdd(lngKengen) And FK01_Kengen_CanEdit(lngKengen)) Then
                'マスタの追加、変更権限がない場合はインポート不能
                PO_ErrMsg = "得意先登録の追加、変更権限がありません"
                GoTo Import_Toksk_Exit
            End If

            ' Only an empty path is caught here. A path that cannot be read makes ReadAllLines
            ' throw, and the Catch below turns that into the message while no transaction is open
            ' yet.
            If PI_FilePath = "" Then
                PO_ErrMsg = "得意先マスタインポートのファイルパスが指定されていません"
                GoTo Import_Toksk_Exit
            End If

            ' Each phase resizes the progress bar with SetBarValue: here for the read, in
            ' GetMasterList_NeedAlways for the master loads, and before the loop for the lines.
            m_frmSyori.SetBarValue(1, 0, 0)

            'ファイル読込み
            If m_txtCharactorCode = 0 Then
                ' m_txtCharactorCode 0 reads the file as code page 932, Shift_JIS; any other value
                ' reads it as 65001, UTF-8. ReadAllLines loads the whole file at once.
                strLines = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
            Else
                strLines = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))
            End If

            ' Advances the bar once the whole file is in memory.
            m_frmSyori.CountUp(0)
            ' DoEvents lets the form process the cancel button before CancelClicked is read.
            Application.DoEvents()

            ' A cancel here comes before any master is loaded or the transaction is opened, so
            ' nothing needs undoing.
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Import_Toksk_Exit
            End If

            ' Must run before GetOtherMaster and the loop. It creates m_clsToksk and sets
            ' m_defaultKaisyuCd, and CheckDataLine uses both.
            rtn = GetMasterList_NeedAlways(PO_ErrMsg)
            ' Any non-zero result, including the empty-master cases, stops the import with the
            ' loader's message unchanged.
            If rtn <> 0 Then
                GoTo Import_Toksk_Exit
            End If

            ' Sets m_existIdRm and m_existIdYayoiHjo and loads the optional masters for the chosen
            ' columns. CheckDataLine reads all of these.
            rtn = GetOtherMaster(PO_ErrMsg)
            ' A failed optional load stops the import before the transaction starts, so no
            ' rollback is needed.
            If rtn <> 0 Then
                GoTo Import_Toksk_Exit
            End If

            ' Resized to the number of lines read; each processed line then advances it through
            ' CountUp.
            m_frmSyori.SetBarValue(strLines.Length, 0, 0)

            'トランザクション開始
            If gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo Import_Toksk_Exit
            Else
                ' From here until Commit, every insert or update made by Kousin belongs to this
                ' one transaction. The transaction stays open while CheckDataLine waits on its
                ' duplicate dialogs.
                bolTrans = True
            End If

            ' PI_IdLineNo is a 0-based index, so a value of 1 skips the first line, for example a
            ' heading row, and messages add 1 to give file line numbers. If it is at or beyond
            ' strLines.Length, the loop body does not run, the empty transaction is committed and
            ' 0 is returned. A blank line splits into one empty field, so it fails the field-count
            ' check whenever two or more columns are chosen.
            For ii = PI_IdLineNo To strLines.Length - 1

                '初期化
                udtRecord = New CLS_M32_Toksk.gtypToksk

                ' The 1-based line number goes in so the duplicate dialogs can name the line.
                rtn = CheckDataLine(ii + 1, strLines(ii), _
                                    udtRecord, PO_ErrMsg)
                If rtn < 0 Then
                    ' -100 comes from CheckDataLine when the user answers No to a duplicate-code
                    ' dialog. PO_ErrMsg is empty then, so no line prefix is added and the import
                    ' just stops and rolls back.
                    If rtn <> -100 Then
                        ' Example: a failure on index 4 gives a message that starts with 5行目 and a
                        ' line break, followed by the column text from CheckDataLine.
                        PO_ErrMsg = (ii + 1).ToString & "行目" & vbCrLf & PO_ErrMsg
                    End If
                    GoTo Import_Toksk_Exit
                End If

                ' FncErrCheck runs on the assembled record after the column checks. Any listed
                ' error stops the import, and all messages are shown as bullets.
                Dim errstruct As List(Of MstDef.gtypMstErrCheck) = m_clsToksk.FncErrCheck(udtRecord, PO_ErrMsg)
                If errstruct.Count <> 0 Then
                    PO_ErrMsg = (ii + 1).ToString & "行目" & vbCrLf & _
                        "登録前チェックでエラー"
                    ' Example: two errors give the heading followed by two lines, each starting
                    ' with ・ and holding one ErrMsg.
                    For iErr As Integer = 0 To errstruct.Count - 1
                        PO_ErrMsg &= vbCrLf & "・" & errstruct(iErr).ErrMsg
                    Next
                    GoTo Import_Toksk_Exit
                End If

                ' Runs only after both checks have passed, so nothing is written for a line that
                ' fails validation. Earlier lines stay pending in the transaction.
                rtn = Kousin(udtRecord, PO_ErrMsg)

                If rtn <> 0 Then
                    ' Kousin's message gets the same line prefix as the check failures.
                    PO_ErrMsg = (ii + 1).ToString & "行目" & vbCrLf & PO_ErrMsg
                    GoTo Import_Toksk_Exit
                End If

                ' Advances the bar once per written line.
                m_frmSyori.CountUp(3)
                Application.DoEvents()

                ' Cancel is checked only between lines, after the current line has been written;
                ' the Finally then rolls everything back.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Import_Toksk_Exit
                End If

            Next

            ' Reached only after every line passed, so all lines are committed together.
            gcnnMain.Commit()
            ' Cleared right after Commit so the Finally does not roll back a committed
            ' transaction.
            bolTrans = False

            ' Reached only when the loop finished without a GoTo, so 0 means every line from
            ' PI_IdLineNo on was written.
            iRet = 0

        Catch oExcept As Exception
            ' Frame 0 is this method, so the message names Import_Toksk rather than the place the
            ' exception was thrown.
            Dim stcFrame As StackFrame = (New StackTrace).GetFrame(0)

            ' The message holds the exception text, a blank line, the type name and the method
            ' name, with no stack trace or line position. iRet stays -255, so the Finally rolls
            ' back.
            PO_ErrMsg = oExcept.Message & ControlChars.CrLf &
                        ControlChars.CrLf &
                        stcFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                        stcFrame.GetMethod.Name

        Finally
            ' A GoTo out of the Try still runs this Finally. Every exit after BeginTrans that did
            ' not reach iRet = 0 rolls back here, including cancel, a failed line and an
            ' exception. Lines already inserted or updated are undone too, so the import is all or
            ' nothing.
            If iRet <> 0 And bolTrans Then
                gcnnMain.RollBack()
                bolTrans = False
            End If
        End Try

' Every GoTo to this label leaves the Try block, so the Finally runs before control arrives here.
' By then any open transaction has been committed or rolled back.
Import_Toksk_Exit:

        ' Returns 0 or -255. The -100 from a declined dialog is not passed on; only its empty
        ' message reaches the caller.
        Return iRet

    End Function

    '共通マスタ情報の取得　インポートするデータに限らず無条件にマスタは必要
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer

        ' Loads the masters every line may need, whatever the chosen columns, and picks the
        ' default collection code. A 15 from GetKaisyu or GetTanto is reported as an empty master
        ' and stops the import.
        Dim rtn As Integer
        ' Set to 0 only after all loads and the default code have succeeded.
        Dim iRet As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Resizes the progress bar for the master-load phase.
            m_frmSyori.SetBarValue(3, 0, 0)

            ' Built on gcnnMain, the same connection on which Import_Toksk later begins the
            ' transaction.
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)

            m_frmSyori.CountUp(1)
            Application.DoEvents()

            ' Every cancel point in this method returns -255 with the cancel message, which
            ' Import_Toksk passes on unchanged.
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo SetJigyou_Exit
            End If

            ' Created here rather than in GetOtherMaster because every line starts with default
            ' collection codes taken from this master.
            m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)
            ' The empty code argument loads every collection method. The auto-debit check passes a
            ' code instead.
            rtn = m_clsKaisyu.GetKaisyu(m_lstKaisyu, PO_ErrMsg, "", 0D)
            If rtn < 0 Then
                GoTo SetJigyou_Exit
            ElseIf rtn = 15 Then
                PO_ErrMsg = "回収方法が１つも登録されていないので得意先登録はできません"
                GoTo SetJigyou_Exit
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()

            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo SetJigyou_Exit
            End If

            m_clsTanto = New CLS_M29_Tanto(gcnnMain)
            ' The staff list is loaded whatever columns are chosen.
            rtn = m_clsTanto.GetTanto(m_lstTanto, PO_ErrMsg)
            If rtn < 0 Then
                GoTo SetJigyou_Exit
            ElseIf rtn = 15 Then
                PO_ErrMsg = "担当者が１つも登録されていないので得意先登録はできません"
                GoTo SetJigyou_Exit
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()

            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo SetJigyou_Exit
            End If

            m_clsTokskBnr = New CLS_M31_TokskBnr(gcnnMain)
            rtn = m_clsTokskBnr.GetTokskBnr(m_lstTokskBnr, PO_ErrMsg)
            ' Only a negative result stops here. There is no test for 15, so an empty
            ' classification master lets the import go on.
            If rtn < 0 Then
                GoTo SetJigyou_Exit
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()

            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo SetJigyou_Exit
            End If

            ' Set when a loaded code already matches the current default.
            Dim existDefaultKaisyuCd As Boolean = False
            ' Reset to empty before the search, so the search looks for a code that is empty after
            ' trimming.
            m_defaultKaisyuCd = ""
            ' Searches for a trimmed code equal to the current default. When none matches, the
            ' first record's code becomes the default.
            For ii = 0 To m_lstKaisyu.Count - 1
                ' Example: with codes " A01" and "B02", neither trims to an empty string, so the
                ' flag stays False and A01, the first code trimmed, becomes the default.
                If m_lstKaisyu(ii).KAISYU_CD.Trim = m_defaultKaisyuCd Then
                    existDefaultKaisyuCd = True
                    Exit For
                End If
            Next
            If Not existDefaultKaisyuCd Then
                ' The default is stored trimmed, which matches how CheckDataLine compares
                ' collection codes.
                m_defaultKaisyuCd = m_lstKaisyu(0).KAISYU_CD.Trim
            End If

            iRet = 0

        Catch oExcept As Exception
            Dim stcFrame As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = oExcept.Message & ControlChars.CrLf &
                        ControlChars.CrLf &
                        stcFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                        stcFrame.GetMethod.Name

        End Try

SetJigyou_Exit:

        Return iRet

    End Function

    'その他マスタ情報の取得　インポートするデータを見てそのデータに必要なら取得
    'スペース節約のための。必要なのに見落とすと仕入れデータが追加されないということ
    'をふせぐため現状管理関数にからめない仕組みとなっています。
    Private Function GetOtherMaster(ByRef PO_ErrMsg As String) As Integer

        ' Loads the region, office, account and offset-supplier masters only when their column is
        ' in m_arrID. The lookups for those columns in CheckDataLine use the lists filled here.
        Dim rtn As Integer
        ' Becomes 0 once every chosen column's master has loaded.
        Dim iRet As Integer = -255


        Try
            PO_ErrMsg = ""

            ' Reset on every run because these are module fields and the column selection can
            ' change between imports.
            m_existIdRm = False
            m_existIdYayoiHjo = False

            '得意先の場合、営業担当と事業所は必ずセットになるので検索はどちらか片方だけ
            For ii = 0 To m_arrID.Count - 1

                If m_arrID(ii) = ImportColumnId.TOKSK_RM Then
                    m_existIdRm = True
                End If

                If m_arrID(ii) = ImportColumnId.YayoiSubAccount Then
                    m_existIdYayoiHjo = True
                End If

                ' Each occurrence of one of these four IDs creates a fresh table object and calls
                ' its Get method with the same module list. IDs without a branch here need no
                ' extra master here. The collection, staff and classification lists were loaded
                ' already, and billing codes are looked up per line through FK02_Search_Seqsk.
                Select Case m_arrID(ii)

                    Case ImportColumnId.RegionCode
                        '地区コード
                        m_clsTiku = New CLS_M27_Tiku(gcnnMain)

                        ' Only a negative result stops here; any other result lets the import
                        ' continue with whatever the list holds.
                        rtn = m_clsTiku.GetTiku(m_lstTiku, PO_ErrMsg)
                        If rtn < 0 Then
                            GoTo SetJigyou_Exit
                        End If

                    Case ImportColumnId.OfficeCode
                        '事業所コード
                        m_clsJigyou = New CLS_M20_Jigyou(gcnnMain)

                        ' As for regions, only a negative result stops. The office list then feeds
                        ' the office-code lookup in CheckDataLine.
                        rtn = m_clsJigyou.GetJigyou(m_lstJigyou, PO_ErrMsg)
                        If rtn < 0 Then
                            GoTo SetJigyou_Exit
                        End If

                    Case ImportColumnId.AccountCode
                        '口座コード
                        m_clsKoza = New CLS_M24_Koza(gcnnMain)
                        ' Only a negative result stops. The account list feeds the account-code
                        ' lookup in CheckDataLine.
                        rtn = m_clsKoza.GetKoza(m_lstKoza, PO_ErrMsg)
                        If rtn < 0 Then
                            GoTo SetJigyou_Exit
                        End If

                    Case ImportColumnId.SOUSAI_SIRSK_CD
                        '相殺仕入先コード
                        m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)
                        ' Only a negative result stops. The supplier list feeds the
                        ' offset-supplier lookup in CheckDataLine.
                        rtn = m_clsSirsk.GetSirsk(m_lstSirsk, PO_ErrMsg)
                        If rtn < 0 Then
                            GoTo SetJigyou_Exit
                        End If
                End Select

            Next

            iRet = 0

        Catch oExcept As Exception
            Dim stcFrame As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = oExcept.Message & ControlChars.CrLf &
                        ControlChars.CrLf &
                        stcFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                        stcFrame.GetMethod.Name

        End Try

' Shared exit for the failure GoTo statements and the normal path; returns iRet as it stands.
SetJigyou_Exit:
        Return iRet

    End Function

    'ファイルから読み込んだ１行の文字列を構造体にセットして項目チェックをかけ続行可能にする
    '処理概要：入力されたデータのフォーマットチェックと整形
    '引数    ：PI_LineNo     :エラーメッセージの行数指定用
    '        ：PI_Line       :ファイルから読込んだデータ
    '        ：PO_Struct     :チェックを通過した後の読込み結果を取得する構造体
    '　　　　：PO_ErrMsg     :エラーの場合に内容を返す
    '戻り値  ：0=正常終了 , 0以外=エラー
    Private Function CheckDataLine(PI_LineNo As Integer, PI_Line As String, _
                                   ByRef PO_Struct As CLS_M32_Toksk.gtypToksk, _
                                   ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 when the line is valid and PO_Struct is ready for FncErrCheck and Kousin.
        ' Returns -100 when the user declined a duplicate dialog, and -255 with PO_ErrMsg
        ' otherwise.
        Dim rtn As Integer
        ' Stays -255 unless all columns and the final rules pass. The duplicate-dialog branches
        ' set it to -100 before leaving.
        Dim iRet As Integer = -255

        ' Fields of the current line after splitting; the loop trims them in place.
        Dim strColmns As String()
        ' Label with the 1-based column position used in messages. For example, column index 2
        ' gives (3列目).
        Dim strColmnName As String
        ' Shared by every master lookup in the loop and reset before each search.
        Dim existData As Boolean
        ' Used only for byte counts that detect double-byte characters in code-like columns.
        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

        Try
            PO_ErrMsg = ""

            ' Runs before the defaults below, which then overwrite the fields they name.
            PO_Struct.Initialize(True)

            '構造体を初期化子で初期化できないので初期値を代入していく
            PO_Struct.NM1 = "(名称なし)"
            ' The placeholder in RM lets the TOKSK_NM1 branch tell a short name that was never set
            ' from a real one and replace it with the name.
            PO_Struct.RM = "(名称なし)"
            ' All four collection codes start as m_defaultKaisyuCd, so a new record has one even
            ' without collection columns.
            PO_Struct.KAISYU_CD_TUDO = m_defaultKaisyuCd
            PO_Struct.KAISYU_CD1 = m_defaultKaisyuCd
            PO_Struct.CHUKET_KAISYU_CD = m_defaultKaisyuCd
            PO_Struct.HONKET_KAISYU_CD = m_defaultKaisyuCd
            ' The sales staff defaults to gstrInpMan, the same value stored as INPMAN.
            PO_Struct.EIG_TNT_CD = gstrInpMan

            ' Cleared before one of the two Split calls assigns it. Splitting happens before
            ' quotes are looked at, so a separator inside quotes still starts a new field.
            strColmns = Nothing
            ' m_txtSeparator 0 splits on tabs; any other value splits on commas.
            If m_txtSeparator = 0 Then
                'タブ区切り
                strColmns = PI_Line.Split(CChar(ControlChars.Tab))
            Else
                'カンマ区切り
                strColmns = PI_Line.Split(CChar(","))
            End If

            ' Each position in m_arrID gives the column ID of the same field position in the line.
            ' Fewer fields than IDs is an error. Extra trailing fields are ignored.
            If strColmns.Length < m_arrID.Count Then
                ' Example: with three columns chosen, a line holding two separated values ends
                ' here.
                PO_ErrMsg = "ファイルの項目数が足りません"
                GoTo CheckDataLine_Exit
            End If

            ' Columns are handled in m_arrID order, left to right. Each branch therefore sees
            ' whatever earlier columns put in PO_Struct, including the stored record loaded by
            ' TOKSK_CD.
            For ii = 0 To m_arrID.Count - 1

                '各項目の指定されている内容を取り出してトリミングしておく
                strColmns(ii) = strColmns(ii).Trim

                '旧社販とMyoutorisという無駄な機能のせいで項目を"で囲ってあるファイルは
                'タブ区切り　と メモ帳形式のケース＝項目数に関してはタブ区切りと同じとして
                '扱わなければ実用に支障がある。(")を削除してやれば問題は内容なので
                '取り込みをサポートすることとする。メモ帳形式は項目数においてはCSV形式
                '（コンマ区切り）と同様に考えられるので複雑な処理が必要となる
                'が今からそれを行うとなるとかなりのチェックがいる・・
                Dim wrkColumn As String = strColmns(ii).Trim
                ' One leading and one trailing double quote are removed, so "ABC" becomes ABC. The
                ' value is not trimmed again, so spaces inside the quotes are kept.
                If wrkColumn <> "" Then
                    If wrkColumn.Substring(0, 1) = """" Then
                        wrkColumn = wrkColumn.Substring(1)
                    End If
                    ' The emptiness test is repeated because a field holding a single quote mark
                    ' is empty after the first removal. Example: a field of just one double quote
                    ' becomes empty and is not cut again.
                    If wrkColumn <> "" AndAlso wrkColumn.Substring(wrkColumn.Length - 1, 1) = """" Then
                        wrkColumn = wrkColumn.Substring(0, wrkColumn.Length - 1)
                    End If
                End If

                ' Select on the Integer from m_arrID. The Case labels are ImportColumnId members,
                ' so each ID maps to one branch.
                Select Case m_arrID(ii)

                    ' The checks run in a fixed order, so a value that fails several gets the
                    ' first message: empty, double-byte, single quote, listed symbols,
                    ' Com06_IsCdVal, then length.
                    Case ImportColumnId.TOKSK_CD
                        '得意先コード
                        strColmnName = "得意先コード (" & CStr(ii + 1) & "列目) "
                        If wrkColumn = "" Then
                            PO_ErrMsg = strColmnName & "が指定されていません"
                            GoTo CheckDataLine_Exit
                        End If

                        ' Shift_JIS stores single-byte characters, ASCII and half-width katakana,
                        ' in one byte and everything else in two. Any byte count above the
                        ' character count therefore means a double-byte character. Example: "AB1"
                        ' is 3 bytes for 3 characters and passes; "Ａ1" is 3 bytes for 2 characters
                        ' and fails.
                        If sjis.GetByteCount(wrkColumn) <> wrkColumn.Length Then
                            PO_ErrMsg = strColmnName & "に全角文字が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        If wrkColumn.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strColmnName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        ' Or evaluates every IndexOf. Any single hit ends the line, and the
                        ' message shows the whole symbol list.
                        If wrkColumn.IndexOf("*") >= 0 _
                            Or wrkColumn.IndexOf("/") >= 0 _
                            Or wrkColumn.IndexOf("!") >= 0 _
                            Or wrkColumn.IndexOf("#") >= 0 _
                            Or wrkColumn.IndexOf("&") >= 0 _
                            Or wrkColumn.IndexOf("?") >= 0 _
                            Or wrkColumn.IndexOf("@") >= 0 _
                            Or wrkColumn.IndexOf("(") >= 0 _
                            Or wrkColumn.IndexOf(")") >= 0 _
                            Or wrkColumn.IndexOf("<") >= 0 _
                            Or wrkColumn.IndexOf(">") >= 0 _
                            Or wrkColumn.IndexOf("[") >= 0 _
                            Or wrkColumn.IndexOf("]") >= 0 _
                            Or wrkColumn.IndexOf("「") >= 0 _
                            Or wrkColumn.IndexOf("」") >= 0 _
                            Or wrkColumn.IndexOf("{") >= 0 _
                            Or wrkColumn.IndexOf("}") >= 0 _
                            Or wrkColumn.IndexOf("【") >= 0 _
                            Or wrkColumn.IndexOf("】") >= 0 _
                            Or wrkColumn.IndexOf("|") >= 0 _
                            Or wrkColumn.IndexOf("~") >= 0 _
                            Or wrkColumn.IndexOf("`") >= 0 _
                            Or wrkColumn.IndexOf("^") >= 0 _
                            Or wrkColumn.IndexOf("_") >= 0 _
                            Or wrkColumn.IndexOf("=") >= 0 _
                            Or wrkColumn.IndexOf(":") >= 0 _
                            Or wrkColumn.IndexOf(";") >= 0 _
                            Then
                            PO_ErrMsg = strColmnName & "に下記いずれかの使用禁止記号が入っています" & vbCrLf &
                                        "* / ! # & ? @  () <> [] 「」{} 【】| ~ ` ^ _ = : ; " & vbCrLf &
                                        "値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        ' Runs after the symbol list, so a value that has both a listed symbol and
                        ' another rejected character gets the symbol message.
                        If Com06_IsCdVal(wrkColumn) = False Then
                            PO_ErrMsg = strColmnName & "に a～z、A～Z、0～9および、半角記号（+ - $ % \ , .）以外の文字が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        ' After the single-byte check, characters and bytes are equal, so 14
                        ' characters is the 14-byte limit named in the message.
                        If wrkColumn.Length > 14 Then
                            PO_ErrMsg = strColmnName & "が" & CStr(14) & "ﾊﾞｲﾄを超えています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        ' Stored trimmed and unquoted. This value is the key used for the lock and
                        ' the read below, and for the duplicate checks in later columns.
                        PO_Struct.CD = wrkColumn

                        '得意先のキー自身を請求先コードに
                        PO_Struct.SEQSK_CD = PO_Struct.CD

                        ' m_existMyRec is module state. Kousin and the timestamp block at the end
                        ' read the value set here for the current line, so CheckDataLine and
                        ' Kousin must run in pairs, one line at a time.
                        m_existMyRec = False
                        ' 0 means the record exists. -150 means it does not, and the line becomes
                        ' an insert. Any other value ends the line with the message FncLockMyRec
                        ' set.
                        rtn = m_clsToksk.FncLockMyRec(PO_Struct.CD, PO_ErrMsg, -1)
                        If rtn = 0 Then
                            m_existMyRec = True
                            ' Reads the customer with the MstDef.defFindSiyoKbn.All filter; the
                            ' result is taken from m_clsToksk.myData just below.
                            rtn = m_clsToksk.GetOneToksk(PO_Struct.CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                            If rtn < 0 Then
                                GoTo CheckDataLine_Exit
                            End If
                            ' For an existing customer the whole structure is replaced by the
                            ' stored record. This discards the defaults set at the start of the
                            ' line and the SEQSK_CD set just above. It also discards any column
                            ' handled before the code column, so only columns that come after
                            ' TOKSK_CD in m_arrID change the stored values.
                            PO_Struct = m_clsToksk.myData
                        ElseIf rtn = -150 Then
                            ' Set False explicitly for the insert path. The defaults and SEQSK_CD
                            ' set above stay in PO_Struct.
                            m_existMyRec = False
                        Else
                            ' Any other result ends the line with FncLockMyRec's message left in
                            ' PO_ErrMsg, which Import_Toksk prefixes with the line number.
                            GoTo CheckDataLine_Exit
                        End If

                    ' Free-text columns replace the half-width single quote with the full-width ’
                    ' instead of rejecting it, while the code-like columns reject it.
                    Case ImportColumnId.TOKSK_KM
                        '得意先カナ名
                        wrkColumn = wrkColumn.Replace("'", "’")
                        ' The limit here must match the tooltip for this column in
                        ' SetListTokskItem. This holds for every cut below, so change both
                        ' together.
                        wrkColumn = Com06_StrCut(wrkColumn, 100, "L", False)
                        PO_Struct.KM = wrkColumn

                    ' Optional to choose, but once chosen, an empty name ends the line rather than
                    ' clearing the stored name.
                    Case ImportColumnId.TOKSK_NM1
                        '得意先名１
                        strColmnName = "得意先名１ (" & CStr(ii + 1) & "列目) "
                        If wrkColumn = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strColmnName & "は必ず値を指定してください"
                            GoTo CheckDataLine_Exit
                        End If
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 100, "L", False)
                        PO_Struct.NM1 = wrkColumn

                        ' RM is filled from the name only when the file has no TOKSK_RM column and
                        ' the current RM is the placeholder or blank. An existing customer's
                        ' stored short name is kept. Example: a 30-character name with no
                        ' short-name column gives the name cut to 20.
                        If m_existIdRm = False _
                            And (PO_Struct.RM.Trim = "(名称なし)" _
                                          Or PO_Struct.RM.Trim = "") Then
                            '得意先略名の指定がある場合は無視されます
                            'ただし旧社販と異なるのは旧社販の場合得意先略名をインポート
                            'しないと無名のままでしたが、略名が未設定の場合は
                            '名前そのものが入るように変更しています
                            PO_Struct.RM = Com06_StrCut(wrkColumn, 20, "L", False)
                        End If

                        ' Unlike RM, the placeholder is not considered. YAYOI_HJO is filled only
                        ' when it is blank, no Yayoi column is chosen, and gunyKAIKEI_SOFT is
                        ' Yayoi.
                        If m_existIdYayoiHjo = False And PO_Struct.YAYOI_HJO.Trim = "" _
                            And gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi Then
                            '得意先略名とは違い強制的に名前を使用
                            PO_Struct.YAYOI_HJO = Com06_StrCut(wrkColumn, 24, "L", False)
                        End If

                    ' An empty value is accepted and clears NM2, unlike NM1.
                    Case ImportColumnId.TOKSK_NM2
                        '得意先名２
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 100, "L", False)
                        PO_Struct.NM2 = wrkColumn

                    Case ImportColumnId.KEISYO_NM
                        '敬称
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 4, "L", False)
                        PO_Struct.KEISYO_NM = wrkColumn

                    ' Like NM1, an empty short name ends the line once the column is chosen, so
                    ' this branch never leaves RM blank.
                    Case ImportColumnId.TOKSK_RM
                        '得意先略名
                        strColmnName = "得意先略名 (" & CStr(ii + 1) & "列目) "
                        If wrkColumn = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strColmnName & "は必ず値を指定してください"
                            GoTo CheckDataLine_Exit
                        End If
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 20, "L", False)
                        PO_Struct.RM = wrkColumn

                    ' The value is cut to 24 before the duplicate check, so the check and the
                    ' dialog see the stored length. The Bugyo and Daijin branches check first and
                    ' cut afterwards.
                    Case ImportColumnId.YayoiSubAccount
                        '弥生補助
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 24, "L", False)

                        'チェック　弥生処理はおそらく2回めとなるこのタイミングよりかなりの確立で
                        '先行してチェックがはいる
                        Dim existToksk As String = ""
                        ' The duplicate check runs only for Yayoi and a non-empty value. With
                        ' other accounting software the value is stored without it.
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi _
                            And wrkColumn <> "" Then

                            ' PO_Struct.CD is the code as set when this column is reached; it is
                            ' the file's code only if TOKSK_CD comes earlier in m_arrID.
                            rtn = m_clsToksk.FncCheckYayoiHjo(PO_Struct.CD, wrkColumn, existToksk, PO_ErrMsg)

                            ' -100 means the value is already used by the other customer returned
                            ' in existToksk. It is a warning, not an error: Yes keeps the value
                            ' and goes on. No returns -100 with an empty message, which stops the
                            ' whole import. The dialog waits while the import transaction is still
                            ' open.
                            If rtn = -100 Then
                                'エラーではない
                                If MessageBox.Show(CStr(PI_LineNo) & "行目" & vbCrLf &
                                            "弥生補助「" & wrkColumn & "」は他の得意先「" & existToksk & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf &
                                            "続行する場合は「はい」をクリックしてください",
                                            "マスタインポート",
                                            MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.No Then

                                    PO_ErrMsg = ""
                                    iRet = -100
                                    GoTo CheckDataLine_Exit
                                End If


                            ElseIf rtn < 0 Then
                                ' Other negative results end the line with the message from
                                ' FncCheckYayoiHjo. A non-negative result other than -100 stores
                                ' the value without a dialog.
                                GoTo CheckDataLine_Exit
                            End If
                        End If

                        '変更
                        PO_Struct.YAYOI_HJO = wrkColumn

                    ' There is no empty check here. An empty value passes the byte and quote
                    ' tests, skips the duplicate check and clears BUGYO_TORISK.
                    Case ImportColumnId.BUGYO_TORISK
                        '奉行取引先
                        strColmnName = "奉行取引先 (" & CStr(ii + 1) & "列目) "

                        If sjis.GetByteCount(wrkColumn) <> wrkColumn.Length Then
                            PO_ErrMsg = strColmnName & "に全角文字が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        If wrkColumn.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strColmnName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        'チェック 上記と同様の理由でこのタイミングより先行してチェック有り
                        Dim existToksk As String = ""
                        ' The duplicate check runs only for Bugyo_i and a non-empty value. It uses
                        ' the full value; the cut to 13 comes after.
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo_i _
                            And wrkColumn <> "" Then

                            rtn = m_clsToksk.FncCheckBugyoTorisk(PO_Struct.CD, wrkColumn, existToksk, PO_ErrMsg)

                            If rtn = -100 Then
                                'エラーではない
                                If MessageBox.Show(CStr(PI_LineNo) & "行目" & vbCrLf &
                                            "奉行取引先「" & wrkColumn & "」は他の得意先「" & existToksk & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf &
                                            "続行する場合は「はい」をクリックしてください",
                                            "マスタインポート",
                                            MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.No Then

                                    PO_ErrMsg = ""
                                    iRet = -100
                                    GoTo CheckDataLine_Exit
                                End If

                            ElseIf rtn < 0 Then
                                GoTo CheckDataLine_Exit
                            End If
                        End If

                        wrkColumn = Com06_StrCut(wrkColumn, 13, "L", False)
                        PO_Struct.BUGYO_TORISK = wrkColumn

                    ' Follows the Bugyo pattern, with Daijin as the software, FncCheckDaijinHjo as
                    ' the check and 4 as the cut.
                    Case ImportColumnId.DAIJIN_HJO
                        '大臣補助
                        strColmnName = "大臣取引先 (" & CStr(ii + 1) & "列目) "

                        If sjis.GetByteCount(wrkColumn) <> wrkColumn.Length Then
                            PO_ErrMsg = strColmnName & "に全角文字が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        If wrkColumn.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strColmnName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        'チェック 上記と同様の理由でこのタイミングより先行してチェック有り
                        Dim existToksk As String = ""
                        ' The duplicate check runs only for Daijin and a non-empty value. The cut
                        ' to 4 comes after.
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Daijin _
                            And wrkColumn <> "" Then

                            rtn = m_clsToksk.FncCheckDaijinHjo(PO_Struct.CD, wrkColumn, existToksk, PO_ErrMsg)

                            If rtn = -100 Then
                                'エラーではない
                                If MessageBox.Show(CStr(PI_LineNo) & "行目" & vbCrLf &
                                            "大臣補助「" & wrkColumn & "」は他の得意先「" & existToksk & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf &
                                            "続行する場合は「はい」をクリックしてください",
                                            "マスタインポート",
                                            MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.No Then

                                    PO_ErrMsg = ""
                                    iRet = -100
                                    GoTo CheckDataLine_Exit
                                End If

                            ElseIf rtn < 0 Then
                                GoTo CheckDataLine_Exit
                            End If
                        End If

                        wrkColumn = Com06_StrCut(wrkColumn, 4, "L", False)
                        PO_Struct.DAIJIN_HJO = wrkColumn

                    ' Both sides are trimmed: the field at the top of the loop and the master code
                    ' here. A master code stored as "01 " therefore matches a field of 01.
                    Case ImportColumnId.RegionCode
                        '地区コード
                        If wrkColumn <> "" Then
                            existData = False
                            For jj = 0 To m_lstTiku.Count - 1
                                If m_lstTiku(jj).CD.Trim = wrkColumn Then
                                    existData = True
                                    Exit For
                                End If
                            Next
                            If existData = False Then
                                PO_ErrMsg = "地区コード (" & CStr(ii + 1) & "列目) に未登録のコードが指定されています" &
                                    "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                        End If
                        ' An empty region code passes without a lookup and clears TIKU_CD.
                        PO_Struct.TIKU_CD = wrkColumn

                    ' Cut to 8 with the quote replaced. The postal code is not checked for digits
                    ' or format.
                    Case ImportColumnId.POST_NO
                        '郵便番号
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 8, "L", False)
                        PO_Struct.POST_NO = wrkColumn

                    Case ImportColumnId.Address1
                        '住所１
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 100, "L", False)
                        PO_Struct.ADR1 = wrkColumn

                    Case ImportColumnId.Address2
                        '住所２
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 100, "L", False)
                        PO_Struct.ADR2 = wrkColumn

                    Case ImportColumnId.TELNO
                        '電話番号
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 27, "L", False)
                        PO_Struct.TELNO = wrkColumn

                    Case ImportColumnId.Fax
                        'ＦＡＸ番号
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 27, "L", False)
                        PO_Struct.FAXNO = wrkColumn

                    Case ImportColumnId.MAIL
                        'メールアドレス
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 50, "L", False)
                        PO_Struct.MAIL = wrkColumn

                    Case ImportColumnId.URL
                        'URL
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 50, "L", False)
                        PO_Struct.URL = wrkColumn

                    ' Comparison is by exact string against CStr of the enum values. A value with
                    ' a leading zero or a decimal point fails even when its number matches, and an
                    ' empty field fails too.
                    Case ImportColumnId.SIME_TYPE
                        '締切形式
                        If wrkColumn <> CStr(genmSimeType.tuki) _
                            And wrkColumn <> CStr(genmSimeType.tudo) Then

                            PO_ErrMsg = "締切形式 (" & CStr(ii + 1) & "列目) に " & CStr(genmSimeType.tuki) & "," & CStr(genmSimeType.tudo) & " 以外の値が指定されています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit

                        End If

                        ' CType from the digit string converts through its numeric value to the
                        ' enum.
                        PO_Struct.SIME_TYPE = CType(wrkColumn, genmSimeType)

                    ' An empty field is accepted without a lookup. It replaces m_defaultKaisyuCd,
                    ' set at the start of the line, with an empty code.
                    Case ImportColumnId.KAISYU_CD_TUDO
                        '回収方法 都度請求分

                        If wrkColumn <> "" Then

                            existData = False
                            For jj = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(jj).KAISYU_CD.Trim = wrkColumn Then
                                    existData = True
                                    Exit For
                                End If
                            Next
                            If existData = False Then
                                PO_ErrMsg = "回収方法コード都度請求用 (" & CStr(ii + 1) & "列目) に未登録のコードが指定されています" & _
                                    "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                        End If

                        PO_Struct.KAISYU_CD_TUDO = wrkColumn

                    ' Required once chosen. There is no range test here, and CInt rounds a decimal
                    ' string, so 1.5 is stored as 2.
                    Case ImportColumnId.SIME_YMD1
                        '締日1
                        strColmnName = "締日1 (" & CStr(ii + 1) & "列目) "

                        ' IsNumeric("") is False, so an empty closing day is rejected when the
                        ' column is chosen.
                        If IsNumeric(wrkColumn) = False Then

                            PO_ErrMsg = strColmnName & "が数値ではありません" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit

                        End If

                        ' Stored as an Integer. The auto-debit rules after the loop treat 0 as no
                        ' monthly close.
                        PO_Struct.SIME_YMD1 = CInt(wrkColumn)

                    Case ImportColumnId.CollectionCode1
                        '回収方法1

                        If wrkColumn <> "" Then

                            existData = False
                            For jj = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(jj).KAISYU_CD.Trim = wrkColumn Then
                                    existData = True
                                    Exit For
                                End If
                            Next
                            If existData = False Then
                                PO_ErrMsg = "回収方法コード１ (" & CStr(ii + 1) & "列目) に未登録のコードが指定されています" & _
                                    "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                        End If

                        PO_Struct.KAISYU_CD1 = wrkColumn

                    ' Optional: an empty field skips every check and clears CHUKET_MD.
                    Case ImportColumnId.CHUKET_MD
                        ' 中間決算月日
                        If wrkColumn <> "" Then
                            strColmnName = "中間決算月日 (" & CStr(ii + 1) & "列目) "
                            If IsNumeric(wrkColumn) = False Then

                                PO_ErrMsg = strColmnName & "が数値ではありません" &
                                        "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit

                            End If

                            ' Example: "0915" gives month 9, day 15 and passes. "0999" passes with
                            ' day 99. "0930" fails because days 28 to 98 are rejected. "915" fails
                            ' this length check.
                            If wrkColumn.Length <> 4 Then
                                PO_ErrMsg = strColmnName & "が4桁(mmdd)ありません" &
                                        "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                            Dim mm As Integer = CInt(wrkColumn.Substring(0, 2))
                            Dim dd As Integer = CInt(wrkColumn.Substring(2, 2))
                            If mm < 1 _
                                Or mm > 12 Then
                                PO_ErrMsg = strColmnName & "の月部分が1～12ではありません" &
                                        "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                            ' The day test accepts 1 to 27 and 99; 99 is the value the SIME_YMD1
                            ' tooltip calls the month end.
                            If dd < 1 _
                                Or (dd > 27 And dd <> 99) Then
                                PO_ErrMsg = strColmnName & "の日部分が1～27または99ではありません" &
                                        "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If

                        End If

                        ' An empty value stored here makes the auto-debit rules skip the interim
                        ' collection code.
                        PO_Struct.CHUKET_MD = wrkColumn

                    ' Looked up like the other collection codes. The auto-debit rules check it
                    ' again only when CHUKET_MD is set.
                    Case ImportColumnId.CHUKET_KAISYU_CD
                        '中間決算　回収方法コード

                        If wrkColumn <> "" Then

                            existData = False
                            For jj = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(jj).KAISYU_CD.Trim = wrkColumn Then
                                    existData = True
                                    Exit For
                                End If
                            Next
                            If existData = False Then
                                PO_ErrMsg = "中間決算　回収方法コード (" & CStr(ii + 1) & "列目) に未登録のコードが指定されています" & _
                                    "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                        End If

                        PO_Struct.CHUKET_KAISYU_CD = wrkColumn

                    ' Same rules as CHUKET_MD: empty clears the value; otherwise it must be four
                    ' digits in mmdd form, with month 1 to 12 and day 1 to 27 or 99.
                    Case ImportColumnId.HONKET_MD
                        '本決算月日
                        If wrkColumn <> "" Then
                            strColmnName = "本決算月日 (" & CStr(ii + 1) & "列目) "
                            If IsNumeric(wrkColumn) = False Then
                                PO_ErrMsg = strColmnName & "が数値ではありません" &
                                        "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                            If wrkColumn.Length <> 4 Then
                                PO_ErrMsg = strColmnName & "が4桁(mmdd)ありません" &
                                        "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                            Dim mm As Integer = CInt(wrkColumn.Substring(0, 2))
                            Dim dd As Integer = CInt(wrkColumn.Substring(2, 2))
                            If mm < 1 _
                                Or mm > 12 Then
                                PO_ErrMsg = strColmnName & "の月部分が1～12ではありません" &
                                        "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                            If dd < 1 _
                                Or (dd > 27 And dd <> 99) Then
                                PO_ErrMsg = strColmnName & "の日部分が1～27または99ではありません" &
                                        "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                        End If
                        PO_Struct.HONKET_MD = wrkColumn

                    ' Empty clears the code. The auto-debit rules check it only when HONKET_MD is
                    ' set.
                    Case ImportColumnId.HONKET_KAISYU_CD
                        '本決算　回収方法コード

                        If wrkColumn <> "" Then

                            existData = False
                            For jj = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(jj).KAISYU_CD.Trim = wrkColumn Then
                                    existData = True
                                    Exit For
                                End If
                            Next
                            If existData = False Then
                                PO_ErrMsg = "本決算　回収方法コード (" & CStr(ii + 1) & "列目) に未登録のコードが指定されています" &
                                    "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                        End If

                        PO_Struct.HONKET_KAISYU_CD = wrkColumn

                    ' As in the other flag columns, the field must equal the string form of one
                    ' listed enum value before CType converts it.
                    Case ImportColumnId.GENKAKE_FL
                        '現掛区分
                        strColmnName = "現掛区分 (" & CStr(ii + 1) & "列目) "
                        If wrkColumn <> CStr(genmGenKakeFl.Kake) _
                            And wrkColumn <> CStr(genmGenKakeFl.Cash) Then

                            PO_ErrMsg = strColmnName & "に " & CStr(genmGenKakeFl.Kake) & "," & CStr(genmGenKakeFl.Cash) & " 以外の値が指定されています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit

                        End If

                        ' CType goes from the digit string through its number to the enum, as in
                        ' the other flag columns.
                        PO_Struct.GENKAKE_FL = CType(wrkColumn, genmGenKakeFl)

                    Case ImportColumnId.TESUURYO_FL
                        '手数料負担区分
                        If wrkColumn <> CStr(genmTesuuryoFl.Touhou) _
                            And wrkColumn <> CStr(genmTesuuryoFl.Senpou) Then

                            PO_ErrMsg = "手数料負担区分 (" & CStr(ii + 1) & "列目) に " & CStr(genmTesuuryoFl.Touhou) & "," & CStr(genmTesuuryoFl.Senpou) & " 以外の値が指定されています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit

                        End If

                        PO_Struct.TESUURYO_FL = CType(wrkColumn, genmTesuuryoFl)

                    ' Example: 12.6 passes IsNumeric and is stored as 13 by CInt, while 999.6
                    ' rounds to 1000 and fails the range test.
                    Case ImportColumnId.TEGATA_SITE
                        '手形サイト
                        strColmnName = "手形サイト (" & CStr(ii + 1) & "列目) "

                        If IsNumeric(wrkColumn) = False Then
                            PO_ErrMsg = strColmnName & "が数値ではありません" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        ' The accepted range 0 to 999 must match the tooltip for 手形サイト.
                        If CInt(wrkColumn) < 0 _
                            Or CInt(wrkColumn) > 999 Then

                            PO_ErrMsg = strColmnName & "が範囲外です(指定可能範囲　0～999)" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        PO_Struct.TEGATA_SITE = CInt(wrkColumn)

                    Case ImportColumnId.DeliveryNotePrintFlag
                        '納品書種類
                        If wrkColumn <> CStr(genmNhnPrnFl.Nasi) _
                            And wrkColumn <> CStr(genmNhnPrnFl.Common) Then

                            PO_ErrMsg = "納品書種類 (" & CStr(ii + 1) & "列目) に " & CStr(genmNhnPrnFl.Nasi) & "," & CStr(genmNhnPrnFl.Common) & " 以外の値が指定されています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit

                        End If

                        PO_Struct.NHN_PRN_FL = CType(wrkColumn, genmNhnPrnFl)

                    Case ImportColumnId.InvoicePrintFlag
                        '請求書種類
                        If wrkColumn <> CStr(genmSekPrnFl.Nasi) _
                            And wrkColumn <> CStr(genmSekPrnFl.Common) Then

                            PO_ErrMsg = "請求書種類 (" & CStr(ii + 1) & "列目) に " & CStr(genmSekPrnFl.Nasi) & "," & CStr(genmSekPrnFl.Common) & " 以外の値が指定されています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit

                        End If

                        PO_Struct.SEK_PRN_FL = CType(wrkColumn, genmSekPrnFl)

                    Case ImportColumnId.TOKSK_SYUBETU
                        '得意先種別
                        If wrkColumn <> CStr(genmTokskSyubetu.Common) _
                            And wrkColumn <> CStr(genmTokskSyubetu.Jisya) Then

                            PO_ErrMsg = "得意先種別 (" & CStr(ii + 1) & "列目) に " & CStr(genmTokskSyubetu.Common) & "," & CStr(genmTokskSyubetu.Jisya) & " 以外の値が指定されています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        PO_Struct.TOKSK_SYUBETU = CType(wrkColumn, genmTokskSyubetu)

                    ' The five 区分 branches differ only in label and target field: single-byte
                    ' only, no single quote, then cut to one character. An empty field passes both
                    ' tests and clears the value.
                    Case ImportColumnId.TOKSK_KBN1
                        '得意先区分１
                        strColmnName = "得意先区分１  (" & CStr(ii + 1) & "列目)  "

                        If sjis.GetByteCount(wrkColumn) <> wrkColumn.Length Then
                            PO_ErrMsg = strColmnName & "に全角文字が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        If wrkColumn.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strColmnName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        ' Cut to one character after the checks; the tooltip promises a single
                        ' half-width character.
                        wrkColumn = Com06_StrCut(wrkColumn, 1, "L", False)
                        PO_Struct.TOKSK_KBN1 = wrkColumn

                    Case ImportColumnId.TOKSK_KBN2
                        '得意先区分２
                        strColmnName = "得意先区分２  (" & CStr(ii + 1) & "列目)  "

                        If sjis.GetByteCount(wrkColumn) <> wrkColumn.Length Then
                            PO_ErrMsg = strColmnName & "に全角文字が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        If wrkColumn.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strColmnName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        wrkColumn = Com06_StrCut(wrkColumn, 1, "L", False)
                        PO_Struct.TOKSK_KBN2 = wrkColumn

                    Case ImportColumnId.TOKSK_KBN3
                        '得意先区分３
                        strColmnName = "得意先区分３  (" & CStr(ii + 1) & "列目)  "

                        If sjis.GetByteCount(wrkColumn) <> wrkColumn.Length Then
                            PO_ErrMsg = strColmnName & "に全角文字が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        If wrkColumn.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strColmnName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        wrkColumn = Com06_StrCut(wrkColumn, 1, "L", False)
                        PO_Struct.TOKSK_KBN3 = wrkColumn

                    Case ImportColumnId.TOKSK_KBN4
                        '得意先区分４
                        strColmnName = "得意先区分４  (" & CStr(ii + 1) & "列目)  "

                        If sjis.GetByteCount(wrkColumn) <> wrkColumn.Length Then
                            PO_ErrMsg = strColmnName & "に全角文字が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        If wrkColumn.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strColmnName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        wrkColumn = Com06_StrCut(wrkColumn, 1, "L", False)
                        PO_Struct.TOKSK_KBN4 = wrkColumn

                    Case ImportColumnId.TOKSK_KBN5
                        '得意先区分５
                        strColmnName = "得意先区分５  (" & CStr(ii + 1) & "列目)  "

                        If sjis.GetByteCount(wrkColumn) <> wrkColumn.Length Then
                            PO_ErrMsg = strColmnName & "に全角文字が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        If wrkColumn.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strColmnName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        wrkColumn = Com06_StrCut(wrkColumn, 1, "L", False)
                        PO_Struct.TOKSK_KBN5 = wrkColumn

                    ' Accepts the string form of any of the five genmKngHsuFl values. The message
                    ' builds the list from the enum, not from fixed text.
                    Case ImportColumnId.AmountRoundingFlag
                        '金額端数処理区分
                        If wrkColumn <> CStr(genmKngHsuFl.Down) _
                            And wrkColumn <> CStr(genmKngHsuFl.Up) _
                            And wrkColumn <> CStr(genmKngHsuFl.UpDown) _
                            And wrkColumn <> CStr(genmKngHsuFl.Up_2dan) _
                            And wrkColumn <> CStr(genmKngHsuFl.UpDown_2dan) Then

                            PO_ErrMsg = "金額端数区分 (" & CStr(ii + 1) & "列目) に " & CStr(genmKngHsuFl.Down) & "," & CStr(genmKngHsuFl.Up) & "," & CStr(genmKngHsuFl.UpDown) & "," & CStr(genmKngHsuFl.Up_2dan) & "," & CStr(genmKngHsuFl.UpDown_2dan) & " 以外の値が指定されています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit

                        End If

                        PO_Struct.KNG_HSU_FL = CType(wrkColumn, genmKngHsuFl)

                    ' Optional, like the region code: empty skips the lookup; otherwise the code
                    ' must be in m_lstJigyou, loaded by GetOtherMaster.
                    Case ImportColumnId.OfficeCode
                        '事業所コード
                        strColmnName = "事業所コード (" & CStr(ii + 1) & "列目)" & "  "

                        If wrkColumn <> "" Then
                            existData = False
                            For jj = 0 To m_lstJigyou.Count - 1
                                If m_lstJigyou(jj).CD.Trim = wrkColumn Then
                                    existData = True
                                    Exit For
                                End If
                            Next
                            If existData = False Then
                                PO_ErrMsg = strColmnName & " に未登録のコードが指定されています" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                        End If

                        PO_Struct.JIGYOU_CD = wrkColumn

                    Case ImportColumnId.SalesStaffCode
                        '営業担当コード
                        strColmnName = "営業担当コード (" & CStr(ii + 1) & "列目)" & "  "
                        ' Unlike the optional code lookups, an empty sales staff code is rejected
                        ' once the column is chosen. Without the column, EIG_TNT_CD keeps
                        ' gstrInpMan from the line defaults, or the stored value for an existing
                        ' customer.
                        If wrkColumn = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strColmnName & "は必ず値を指定してください"
                            GoTo CheckDataLine_Exit
                        End If

                        existData = False
                        For jj = 0 To m_lstTanto.Count - 1
                            If m_lstTanto(jj).CD.Trim = wrkColumn Then
                                existData = True
                                Exit For
                            End If
                        Next
                        If existData = False Then
                            PO_ErrMsg = strColmnName & "に未登録のコードが指定されています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        PO_Struct.EIG_TNT_CD = wrkColumn

                    Case ImportColumnId.TOKSK_BNR_CD
                        '得意先分類コード
                        strColmnName = "得意先分類コード (" & CStr(ii + 1) & "列目)" & "  "
                        ' m_lstTokskBnr may be empty, since GetMasterList_NeedAlways does not stop
                        ' on an empty classification master. In that case every value for this
                        ' column fails.
                        If wrkColumn = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strColmnName & "は必ず値を指定してください"
                            GoTo CheckDataLine_Exit
                        End If

                        existData = False
                        For jj = 0 To m_lstTokskBnr.Count - 1
                            If m_lstTokskBnr(jj).CD.Trim = wrkColumn Then
                                existData = True
                                Exit For
                            End If
                        Next
                        If existData = False Then
                            PO_ErrMsg = strColmnName & "に未登録のコードが指定されています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        PO_Struct.TOKSK_BNR_CD = wrkColumn

                    ' Required once chosen. The value replaces the SEQSK_CD that TOKSK_CD set for
                    ' a new customer, and it decides OYA_FL after the loop.
                    Case ImportColumnId.BillingCustomerCode
                        '請求先コード
                        strColmnName = "請求先コード (" & CStr(ii + 1) & "列目)" & "  "
                        If wrkColumn = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strColmnName & "は必ず値を指定してください"
                            GoTo CheckDataLine_Exit
                        End If

                        'チェックが加速されているので請求先マスタのキー自身と請求先
                        '以外の場合のみ有効チェックを行う
                        If wrkColumn <> PO_Struct.CD.Trim Then
                            ' A value equal to this line's own trimmed code is accepted without a
                            ' search, so a customer not yet in the master can name itself.
                            ' Example: CD A01 with billing A01 skips the search, while billing B01
                            ' must be found.
                            rtn = FK02_Search_Seqsk(wrkColumn, False, FK02.FK02Siyokbn.SiyoAll, "")

                            ' Any non-zero result from FK02_Search_Seqsk is treated as an unknown
                            ' billing code.
                            If rtn <> 0 Then
                                PO_ErrMsg = strColmnName & "に未登録のコードが指定されています" &
                                        "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If

                        End If

                        PO_Struct.SEQSK_CD = wrkColumn

                    ' The value is cut to 10 and stored with no further check.
                    Case ImportColumnId.NYUKIN_GRP_KBN
                        '入金グループ
                        strColmnName = "入金グループ(" & CStr(ii + 1) & "列目)" & "  "

                        '一旦グループを作らないことに。

                        wrkColumn = Com06_StrCut(wrkColumn, 10, "L", False)

                        PO_Struct.NYUKIN_GRP_KBN = wrkColumn

                    ' Five accepted values, listed from genmTokskTkaSyurui in the message. The
                    ' rental column below accepts the same set.
                    Case ImportColumnId.TKA_SYURUI
                        '販売単価種類
                        If wrkColumn <> CStr(genmTokskTkaSyurui.HyojunUri) _
                            And wrkColumn <> CStr(genmTokskTkaSyurui.UriTka1) _
                            And wrkColumn <> CStr(genmTokskTkaSyurui.UriTka2) _
                            And wrkColumn <> CStr(genmTokskTkaSyurui.UriTka3) _
                            And wrkColumn <> CStr(genmTokskTkaSyurui.UriTka4) Then

                            PO_ErrMsg = "販売単価種類 (" & CStr(ii + 1) & "列目) に " &
                                CStr(genmTokskTkaSyurui.HyojunUri) & "," &
                                CStr(genmTokskTkaSyurui.UriTka1) & "," &
                                CStr(genmTokskTkaSyurui.UriTka2) & "," &
                                CStr(genmTokskTkaSyurui.UriTka3) & "," &
                                CStr(genmTokskTkaSyurui.UriTka4) & " 以外の値が指定されています" &
                                "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit

                        End If

                        PO_Struct.TKA_SYURUI = CType(wrkColumn, genmTokskTkaSyurui)

                    ' CInt rounds first, so 255.4 passes as 255, while 255.5 becomes 256 and
                    ' fails.
                    Case ImportColumnId.TKA_KAKE_RATE
                        '販売単価掛率
                        strColmnName = "販売単価掛率 (" & CStr(ii + 1) & "列目)" & " "

                        If IsNumeric(wrkColumn) = False Then
                            PO_ErrMsg = strColmnName & "が数値ではありません" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        ' 0 to 255 must match the tooltip range for 販売単価掛率.
                        If CInt(wrkColumn) < 0 _
                            Or CInt(wrkColumn) > 255 Then

                            PO_ErrMsg = strColmnName & "が範囲外です(指定可能範囲 0～255)" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        PO_Struct.TKA_KAKE_RATE = CInt(wrkColumn)

                    Case ImportColumnId.TKA_SYURUI_RENT
                        'ﾚﾝﾀﾙ単価種類
                        If wrkColumn <> CStr(genmTokskTkaSyurui.HyojunUri) _
                            And wrkColumn <> CStr(genmTokskTkaSyurui.UriTka1) _
                            And wrkColumn <> CStr(genmTokskTkaSyurui.UriTka2) _
                            And wrkColumn <> CStr(genmTokskTkaSyurui.UriTka3) _
                            And wrkColumn <> CStr(genmTokskTkaSyurui.UriTka4) Then

                            PO_ErrMsg = "ﾚﾝﾀﾙ単価種類 (" & CStr(ii + 1) & "列目) に " &
                                CStr(genmTokskTkaSyurui.HyojunUri) & "," &
                                CStr(genmTokskTkaSyurui.UriTka1) & "," &
                                CStr(genmTokskTkaSyurui.UriTka2) & "," &
                                CStr(genmTokskTkaSyurui.UriTka3) & "," &
                                CStr(genmTokskTkaSyurui.UriTka4) & " 以外の値が指定されています" &
                                "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit

                        End If

                        PO_Struct.TKA_SYURUI_RENT = CType(wrkColumn, genmTokskTkaSyurui)

                    Case ImportColumnId.TKA_KAKE_RATE_RENT
                        'ﾚﾝﾀﾙ単価掛率
                        strColmnName = "ﾚﾝﾀﾙ単価掛率 (" & CStr(ii + 1) & "列目)" & " "

                        If IsNumeric(wrkColumn) = False Then
                            PO_ErrMsg = strColmnName & "が数値ではありません" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        If CInt(wrkColumn) < 0 _
                            Or CInt(wrkColumn) > 255 Then

                            PO_ErrMsg = strColmnName & "が範囲外です(指定可能範囲 0～255)" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        PO_Struct.TKA_KAKE_RATE_RENT = CInt(wrkColumn)

                    ' Four accepted values; the tooltip shows them as 0, 1, 2 and 9.
                    Case ImportColumnId.TAX_PROC_FL
                        '税処理区分
                        If wrkColumn <> CStr(genmTaxProcFl.SeiqSoto) _
                            And wrkColumn <> CStr(genmTaxProcFl.DenSoto) _
                            And wrkColumn <> CStr(genmTaxProcFl.DenUti) _
                            And wrkColumn <> CStr(genmTaxProcFl.Nasi) Then

                            PO_ErrMsg = "税処理区分 (" & CStr(ii + 1) & "列目) に " &
                                CStr(genmTaxProcFl.SeiqSoto) & "," &
                                CStr(genmTaxProcFl.DenSoto) & "," &
                                CStr(genmTaxProcFl.DenUti) & "," &
                                CStr(genmTaxProcFl.Nasi) & " 以外の値が指定されています" &
                                "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit

                        End If

                        PO_Struct.TAX_PROC_FL = CType(wrkColumn, genmTaxProcFl)

                    Case ImportColumnId.TaxRoundingFlag
                        '税端数区分
                        If wrkColumn <> CStr(genmTaxHsuFl.Down) _
                            And wrkColumn <> CStr(genmTaxHsuFl.Up) _
                            And wrkColumn <> CStr(genmTaxHsuFl.UpDown) Then

                            PO_ErrMsg = "税端数区分 (" & CStr(ii + 1) & "列目) に " &
                                CStr(genmTaxHsuFl.Down) & "," &
                                CStr(genmTaxHsuFl.Up) & "," &
                                CStr(genmTaxHsuFl.UpDown) & " 以外の値が指定されています" &
                                "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit

                        End If

                        PO_Struct.TAX_HSU_FL = CType(wrkColumn, genmTaxHsuFl)

                    ' Empty is accepted here. When auto-debit uses the trading account, the rules
                    ' after the loop require a non-empty KOZA_CD.
                    Case ImportColumnId.AccountCode
                        '口座コード
                        If wrkColumn <> "" Then
                            existData = False
                            For jj = 0 To m_lstKoza.Count - 1
                                If m_lstKoza(jj).CD.Trim = wrkColumn Then
                                    existData = True
                                    Exit For
                                End If
                            Next
                            If existData = False Then
                                PO_ErrMsg = "口座コード (" & CStr(ii + 1) & "列目) に未登録のコードが指定されています" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                        End If

                        PO_Struct.KOZA_CD = wrkColumn

                    ' Optional; a non-empty code must be in m_lstSirsk, loaded by GetOtherMaster.
                    Case ImportColumnId.SOUSAI_SIRSK_CD
                        '相殺仕入先コード
                        If wrkColumn <> "" Then
                            existData = False
                            For jj = 0 To m_lstSirsk.Count - 1
                                If m_lstSirsk(jj).CD.Trim = wrkColumn Then
                                    existData = True
                                    Exit For
                                End If
                            Next
                            If existData = False Then
                                PO_ErrMsg = "相殺仕入先コード (" & CStr(ii + 1) & "列目) に未登録のコードが指定されています" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                        End If

                        PO_Struct.SOUSAI_SIRSK_CD = wrkColumn

                    ' An empty name skips the check, and AndAlso keeps Com06_IsZenginString from
                    ' being called with it.
                    Case ImportColumnId.IRAININ_NM
                        '振込依頼名
                        '全銀データフォーマットのチェック

                        If wrkColumn <> "" _
                            AndAlso Com06_IsZenginString(wrkColumn) = False Then
                            PO_ErrMsg = "振込依頼人名 (" & CStr(ii + 1) & "列目) に全銀フォーマットで使用できない値が指定されています" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        PO_Struct.IRAININ_NM = wrkColumn

                    Case ImportColumnId.JIDO_HIKI_YOUHI
                        '自動引落指定 0なし 1あり
                        If wrkColumn <> "0" _
                            And wrkColumn <> "1" Then
                            ' Exactly "0" or "1"; an empty field is rejected.
                            PO_ErrMsg = "FB振替依頼 (" & CStr(ii + 1) & "列目) に 0,1  以外の値が指定されています"
                            GoTo CheckDataLine_Exit
                        End If

                        ' CInt turns 0 or 1 into the flag that the auto-debit block after the loop
                        ' compares with 1.
                        PO_Struct.JIDO_HIKI_YOUHI = CInt(wrkColumn)

                    ' 0 selects the trading account in KOZA_CD and 1 selects the own-account
                    ' fields, as the tooltip shows. The auto-debit block applies the matching
                    ' rule.
                    Case ImportColumnId.JIDO_HIKI_KOZA_FL
                        '自動引落口座 0取引 1得意先
                        If wrkColumn <> "0" _
                            And wrkColumn <> "1" Then
                            PO_ErrMsg = "引落口座指定 (" & CStr(ii + 1) & "列目) に 0,1  以外の値が指定されています"
                            GoTo CheckDataLine_Exit
                        End If

                        PO_Struct.JIDO_HIKI_KOZA_FL = CInt(wrkColumn)

                    Case ImportColumnId.JIDO_BANK_CD
                        '引落銀行コード
                        strColmnName = "引落銀行コード (" & CStr(ii + 1) & "列目)" & " "

                        ' Empty skips every check and clears the code; the auto-debit block later
                        ' decides whether a code is required.
                        If wrkColumn.Trim <> "" Then
                            ' The single-byte check makes bytes equal characters, so the
                            ' byte-count check below requires exactly 4 characters.
                            If sjis.GetByteCount(wrkColumn) <> wrkColumn.Length Then
                                PO_ErrMsg = strColmnName & "に全角文字が入っています" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If

                            If IsNumeric(wrkColumn) = False Then
                                PO_ErrMsg = strColmnName & "に数字以外が含まれています" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If

                            If sjis.GetByteCount(wrkColumn) <> 4 Then
                                PO_ErrMsg = "指定された" & strColmnName & "が" & CStr(4) & "桁ではありません" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                        End If

                        PO_Struct.JIDO_BANK_CD = wrkColumn

                    ' Only non-empty names are checked and cut to 15; an empty name clears the
                    ' field.
                    Case ImportColumnId.JIDO_BANK_NM
                        '引落銀行名
                        If wrkColumn <> "" Then
                            If Com06_IsZenginString(wrkColumn) = False Then
                                PO_ErrMsg = "引落銀行名 (" & CStr(ii + 1) & "列目) に全銀フォーマットで使用できない値が指定されています" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If

                            wrkColumn = Com06_StrCut(wrkColumn, 15, "L", False)
                        End If

                        PO_Struct.JIDO_BANK_NM = wrkColumn

                    Case ImportColumnId.JIDO_SITEN_CD
                        '引落支店コード
                        strColmnName = "引落支店コード (" & CStr(ii + 1) & "列目)" & " "

                        ' An empty branch code is stored empty. The auto-debit block at the end
                        ' decides whether it is required.
                        If wrkColumn.Trim <> "" Then
                            If sjis.GetByteCount(wrkColumn) <> wrkColumn.Length Then
                                PO_ErrMsg = strColmnName & "に全角文字が入っています" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If

                            If IsNumeric(wrkColumn) = False Then
                                PO_ErrMsg = strColmnName & "に数字以外が含まれています" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If

                            ' Example: 012 passes, while 12 fails here because it is two bytes.
                            If sjis.GetByteCount(wrkColumn) <> 3 Then
                                PO_ErrMsg = "指定された" & strColmnName & "が" & CStr(3) & "桁ではありません" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                        End If

                        PO_Struct.JIDO_SITEN_CD = wrkColumn

                    Case ImportColumnId.JIDO_SITEN_NM
                        '引落支店名
                        If wrkColumn <> "" Then
                            If Com06_IsZenginString(wrkColumn) = False Then
                                PO_ErrMsg = "引落支店名 (" & CStr(ii + 1) & "列目) に全銀フォーマットで使用できない値が指定されています" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If

                            wrkColumn = Com06_StrCut(wrkColumn, 15, "L", False)
                        End If

                        PO_Struct.JIDO_SITEN_NM = wrkColumn

                    Case ImportColumnId.JIDO_KOZA_SYU
                        '引落口座種別
                        If wrkColumn.Trim <> "" AndAlso _
                            wrkColumn <> CStr(genmKozaSyu.Toza) _
                            And wrkColumn <> CStr(genmKozaSyu.Futu) Then

                            PO_ErrMsg = "引落口座種別 (" & CStr(ii + 1) & "列目) に " & CStr(genmKozaSyu.Toza) & "," & CStr(genmKozaSyu.Futu) & " 以外の値が指定されています"
                            GoTo CheckDataLine_Exit
                        End If

                        ' An empty field leaves JIDO_KOZA_SYU as it was, either the line default
                        ' or the stored value. The code, name and number columns store an empty
                        ' value instead.
                        If wrkColumn.Trim <> "" Then
                            PO_Struct.JIDO_KOZA_SYU = CType(wrkColumn, genmKozaSyu)
                        End If

                    Case ImportColumnId.JIDO_KOZA_NO
                        '引落口座番号
                        If wrkColumn.Trim <> "" Then
                            strColmnName = "引落口座番号 (" & CStr(ii + 1) & "列目)" & " "
                            If sjis.GetByteCount(wrkColumn) <> wrkColumn.Length Then
                                PO_ErrMsg = strColmnName & "に全角文字が入っています" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                            If IsNumeric(wrkColumn) = False Then
                                PO_ErrMsg = strColmnName & "に数字以外が含まれています" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                            ' Seven single-byte characters are required, matching the 7-digit
                            ' recheck at the end of the line.
                            If sjis.GetByteCount(wrkColumn) <> 7 Then
                                PO_ErrMsg = "指定された" & strColmnName & "が" & CStr(7) & "桁ではありません" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If
                        End If

                        PO_Struct.JIDO_KOZA_NO = wrkColumn

                    ' Checked and cut to 30 only when non-empty; an empty holder name clears the
                    ' field.
                    Case ImportColumnId.JIDO_MEIGI
                        '引落口座名義
                        If wrkColumn <> "" Then
                            If Com06_IsZenginString(wrkColumn) = False Then
                                PO_ErrMsg = "引落口座名義 (" & CStr(ii + 1) & "列目) に全銀フォーマットで使用できない値が指定されています" &
                                            "     値 = " & wrkColumn
                                GoTo CheckDataLine_Exit
                            End If

                            wrkColumn = Com06_StrCut(wrkColumn, 30, "L", False)
                        End If

                        PO_Struct.JIDO_MEIGI = wrkColumn

                    ' Stored as the given text once Com06_CheckYmd returns 0. Empty skips the
                    ' check and clears the date.
                    Case ImportColumnId.YSN_T_DAY
                        '与信常備終了日
                        If wrkColumn <> "" AndAlso _
                            Com06_CheckYmd(wrkColumn) <> 0 Then

                            PO_ErrMsg = "与信常備終了日 (" & CStr(ii + 1) & "列目) が正しい日付ではありません" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        PO_Struct.YSN_T_DAY = wrkColumn

                    ' Required once chosen. Decimal is used because the upper limit is above the
                    ' Integer range.
                    Case ImportColumnId.CreditRegularLimit
                        '与信常備限度額
                        strColmnName = "予信常備限度額 (" & CStr(ii + 1) & "列目)" & " "

                        If IsNumeric(wrkColumn) = False Then
                            PO_ErrMsg = strColmnName & "が数値ではありません" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        ' 999999999999D is twelve nines. Decimal holds it exactly, and the message
                        ' shows the same limit.
                        If CDec(wrkColumn) < 0 _
                            Or CDec(wrkColumn) > 999999999999D Then

                            PO_ErrMsg = strColmnName & "が範囲外です(指定可能範囲 0～" & CStr(999999999999D) & ")" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        PO_Struct.YSN_T_GAK = CDec(wrkColumn)

                    Case ImportColumnId.YSN_R_DAY
                        '与信臨時終了日
                        If wrkColumn <> "" AndAlso _
                            Com06_CheckYmd(wrkColumn) <> 0 Then

                            PO_ErrMsg = "与信臨時終了日 (" & CStr(ii + 1) & "列目) が正しい日付ではありません" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        PO_Struct.YSN_R_DAY = wrkColumn

                    ' Same checks as the regular limit; the value is stored in YSN_R_GAK.
                    Case ImportColumnId.CreditTempLimit
                        '与信臨時限度額
                        strColmnName = "予信臨時限度額 (" & CStr(ii + 1) & "列目)" & " "

                        If IsNumeric(wrkColumn) = False Then
                            PO_ErrMsg = strColmnName & "が数値ではありません" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        If CDec(wrkColumn) < 0 _
                            Or CDec(wrkColumn) > 999999999999D Then

                            PO_ErrMsg = strColmnName & "が範囲外です(指定可能範囲 0～" & CStr(999999999999D) & ")" &
                                        "     値 = " & wrkColumn
                            GoTo CheckDataLine_Exit
                        End If

                        PO_Struct.YSN_R_GAK = CDec(wrkColumn)

                    ' Cut to 40, matching the tooltip. The three note columns differ only in
                    ' target field.
                    Case ImportColumnId.Note1
                        '備考
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 40, "L", False)
                        PO_Struct.BIKOU = wrkColumn

                    Case ImportColumnId.Note2
                        '備考2
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 40, "L", False)
                        PO_Struct.BIKOU2 = wrkColumn

                    Case ImportColumnId.Note3
                        '備考3
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 40, "L", False)
                        PO_Struct.BIKOU3 = wrkColumn

                    ' Three accepted values, listed from genmSiyoKbn; the tooltip describes them
                    ' as 0, 1 and 2.
                    Case ImportColumnId.UsageFlag
                        '使用区分
                        If wrkColumn <> CStr(genmSiyoKbn.SiyoOff) _
                            And wrkColumn <> CStr(genmSiyoKbn.SiyoOn) _
                            And wrkColumn <> CStr(genmSiyoKbn.SiyoTeisi) Then

                            PO_ErrMsg = "使用区分 (" & CStr(ii + 1) & "列目) に " & CStr(genmSiyoKbn.SiyoOff) & "," & CStr(genmSiyoKbn.SiyoOn) & "," & CStr(genmSiyoKbn.SiyoTeisi) & " 以外の値が指定されています"
                            GoTo CheckDataLine_Exit

                        End If

                        PO_Struct.SIYO_KBN = CType(wrkColumn, genmSiyoKbn)

                    ' The five contact columns share one rule: the quote is replaced, then the
                    ' value is cut to 20.
                    Case ImportColumnId.GOTANTOU1
                        '御 担 当 者１
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 20, "L", False)
                        PO_Struct.GOTANTOU1 = wrkColumn

                    Case ImportColumnId.GOTANTOU2
                        '御 担 当 者２
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 20, "L", False)
                        PO_Struct.GOTANTOU2 = wrkColumn

                    Case ImportColumnId.GOTANTOU3
                        '御 担 当 者３
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 20, "L", False)
                        PO_Struct.GOTANTOU3 = wrkColumn

                    Case ImportColumnId.GOTANTOU4
                        '御 担 当 者４
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 20, "L", False)
                        PO_Struct.GOTANTOU4 = wrkColumn

                    Case ImportColumnId.GOTANTOU5
                        '御 担 当 者５
                        wrkColumn = wrkColumn.Replace("'", "’")
                        wrkColumn = Com06_StrCut(wrkColumn, 20, "L", False)
                        PO_Struct.GOTANTOU5 = wrkColumn

                    ' Any ID without a branch here ends the line, including ListEnd and values
                    ' outside the enum.
                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません"
                        GoTo CheckDataLine_Exit

                End Select

            Next

            '構造体の値を確定させる
            If PO_Struct.CD.Trim = PO_Struct.SEQSK_CD.Trim Then
                ' OYA_FL is derived, not imported. A customer whose billing code equals its own
                ' code is Oya; otherwise it is Ko. Example: CD A01 with SEQSK_CD A01 gives Oya,
                ' and SEQSK_CD B01 gives Ko. For a new customer with no billing column, TOKSK_CD
                ' copied the code into SEQSK_CD, so the result is Oya.
                PO_Struct.OYA_FL = genmOyaFl.Oya
            Else
                PO_Struct.OYA_FL = genmOyaFl.Ko
            End If

            ' The auto-debit rules run after all columns, so they see the final mix of file
            ' values, line defaults and, for an existing customer, stored values.
            If PO_Struct.JIDO_HIKI_YOUHI = 1 Then

                '自動引落です。となると

                If PO_Struct.JIDO_HIKI_KOZA_FL = 0 Then
                    '取引口座であることが前提のはず。
                    If PO_Struct.KOZA_CD.Trim = "" Then
                        ' With KOZA_FL 0 the trading account is used, so KOZA_CD must be non-blank
                        ' and the own-account fields are not checked.
                        PO_ErrMsg = "振替依頼をする、かつ、引落口座に取引口座を使用する場合は取引口座の設定が必要です"
                        GoTo CheckDataLine_Exit
                    End If
                ElseIf PO_Struct.JIDO_BANK_CD.Trim = "" _
                    OrElse PO_Struct.JIDO_BANK_NM.Trim = "" _
                    OrElse PO_Struct.JIDO_SITEN_CD.Trim = "" _
                    OrElse PO_Struct.JIDO_SITEN_NM.Trim = "" _
                    OrElse PO_Struct.JIDO_KOZA_NO.Trim = "" _
                    OrElse PO_Struct.JIDO_MEIGI.Trim = "" Then

                    ' Any other KOZA_FL needs all six own-account fields non-blank after trimming;
                    ' JIDO_KOZA_SYU is not among them.
                    PO_ErrMsg = "振替依頼をする、かつ、得意先で口座情報を指定する場合は引落銀行コードから引落口座名義まで指定が必要です"
                    GoTo CheckDataLine_Exit

                Else

                    ' Lengths are checked again here because for an existing customer these fields
                    ' may come from the stored record rather than from the checked columns.
                    ' Trimmed values are measured. Example: bank code "0001" passes, "001" fails.
                    If PO_Struct.JIDO_BANK_CD.Trim.Length <> 4 Then
                        PO_ErrMsg = "引落口座の銀行ｺｰﾄﾞは" & CStr(4) & "桁を指定してください"
                        GoTo CheckDataLine_Exit
                    End If

                    If PO_Struct.JIDO_SITEN_CD.Trim.Length <> 3 Then
                        PO_ErrMsg = "引落口座の支店ｺｰﾄﾞは" & CStr(3) & "桁を指定してください"
                        GoTo CheckDataLine_Exit
                    End If

                    If PO_Struct.JIDO_KOZA_NO.Trim.Length <> 7 Then
                        PO_ErrMsg = "引落口座の口座番号は" & CStr(7) & "桁を指定してください"
                        GoTo CheckDataLine_Exit
                    End If

                End If

                ' Only indexes 0, 3, 4 and 5 check anything. 0 checks KAISYU_CD1 when SIME_YMD1 is
                ' not 0. 3 checks the interim collection code when CHUKET_MD is set. 4 checks the
                ' year-end code when HONKET_MD is set. 5 checks the per-slip code only when
                ' SIME_TYPE is Tudo. 1 and 2 always continue. Each checked code must give exactly
                ' one collection-method row whose KAISYU_SYU_FL_1 is Koufuri.
                For i As Integer = 0 To 5
                    ' The code to check for this index; it stays empty only for skipped indexes.
                    Dim checkKaisyu As String = ""

                    Select Case i

                        Case 0
                            ' A SIME_YMD1 of 0, which the tooltip gives for per-slip billing,
                            ' skips the monthly collection code.
                            If PO_Struct.SIME_YMD1 = 0 Then
                                Continue For
                            End If
                            strColmnName = "KAISYU_CD1"
                            checkKaisyu = PO_Struct.KAISYU_CD1.Trim

                        Case 3
                            If PO_Struct.CHUKET_MD.Trim = "" Then
                                Continue For
                            End If
                            strColmnName = "CHUKET_KAISYU_CD"
                            checkKaisyu = PO_Struct.CHUKET_KAISYU_CD.Trim

                        Case 4
                            If PO_Struct.HONKET_MD.Trim = "" Then
                                Continue For
                            End If
                            strColmnName = "HONKET_KAISYU_CD"
                            checkKaisyu = PO_Struct.HONKET_KAISYU_CD.Trim

                        Case 5
                            If PO_Struct.SIME_TYPE <> genmSimeType.Tudo Then
                                Continue For
                            End If
                            strColmnName = "KAISYU_CD_TUDO"
                            checkKaisyu = PO_Struct.KAISYU_CD_TUDO.Trim

                        Case 1, 2
                            Continue For

                    End Select
                    ' A fresh list for each index, so rows fetched for an earlier index are not
                    ' counted again.
                    Dim lstWrkKaisyu As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
                    ' The code is fetched into a local list, not searched in m_lstKaisyu. Any
                    ' non-zero return ends the line, not only a negative one.
                    rtn = m_clsKaisyu.GetKaisyu(lstWrkKaisyu, "", checkKaisyu, 0D)
                    If rtn <> 0 Then
                        PO_ErrMsg = "回収方法マスタのチェックに失敗しました。（回収方法ｺｰﾄﾞ＝" & checkKaisyu & ")"
                        GoTo CheckDataLine_Exit
                    End If
                    'リストはココでの仮リスト
                    If lstWrkKaisyu.Count > 1 Then
                        ' Each checked code must give a single row; two or more rows end the line.
                        PO_ErrMsg = "自動引落をする得意先の場合、回収方法コードには回収方法が１行のみのコードを指定してください"
                        GoTo CheckDataLine_Exit
                    End If
                    ' Compares the first row, which after the count test is the only one, with
                    ' Koufuri.
                    If lstWrkKaisyu(0).KAISYU_SYU_FL_1 <> genmKaisyuSyuFl.Koufuri Then
                        PO_ErrMsg = "自動引落をする得意先の場合、回収種別が「口振」の回収方法コードを指定してください"
                        GoTo CheckDataLine_Exit
                    End If
                Next
            End If

            ' TRK_YMD is set only for new records, so an update keeps the stored registration
            ' date. MNT_YMD and INPMAN are always refreshed from the server time and gstrInpMan.
            If m_existMyRec = True Then
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                ' INPMAN is set from gstrInpMan in both branches; only the timestamps differ.
                PO_Struct.INPMAN = gstrInpMan
            Else
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                ' A new record gets TRK_YMD from its own server-time call, made after the one for
                ' MNT_YMD.
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            End If

            ' Reached only when every column and every final rule passed.
            iRet = 0

        Catch oExcept As Exception
            ' An exception returns -255, so Import_Toksk adds the line prefix to the exception
            ' text.
            Dim stcFrame As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = oExcept.Message & ControlChars.CrLf &
                        ControlChars.CrLf &
                        stcFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                        stcFrame.GetMethod.Name

        End Try

CheckDataLine_Exit:
        Return iRet

    End Function

    'ファイルから読み込み、データチェック後、非空白項目を対象にDBの値を更新する
    '処理概要：ファイルから読み込んだ結果を編集したのち（変える場合）更新処理を行う
    '引数    ：PI_Struct     :ファイルから読込んだデータセット
    '　　　　：PO_ErrMsg     :エラーの場合に内容を返す
    '戻り値  ：0=正常終了 , 0以外=エラー
    Private Function Kousin(ByRef PI_Struct As CLS_M32_Toksk.gtypToksk, _
                            ByRef PO_ErrMsg As String) As Integer

        ' Inserts or updates according to m_existMyRec from the CheckDataLine call for the same
        ' line. m_insCnt and m_updCnt count successful calls.
        Dim rtn As Integer
        ' Becomes 0 only after the insert or update succeeds and the counter is raised.
        Dim iRet As Integer = -255

        Try
            PO_ErrMsg = ""

            '***DB操作***

            If m_existMyRec = False Then
                ' A code that was not found is inserted. Only a negative result is a failure; any
                ' other result counts the row.
                rtn = m_clsToksk.FncInsert(PI_Struct, False, PO_ErrMsg)
                If rtn < 0 Then
                    GoTo Kousin_Exit
                End If
                ' Counted before Commit, so after a rollback the counter still includes rows that
                ' were undone.
                m_insCnt = m_insCnt + 1
            Else
                ' A code that was found is updated, with the whole structure passed to FncUpdate.
                rtn = m_clsToksk.FncUpdate(PI_Struct, False, PO_ErrMsg)
                If rtn < 0 Then
                    GoTo Kousin_Exit
                End If
                m_updCnt = m_updCnt + 1
            End If

            iRet = 0

        Catch oExcept As Exception
            Dim stcFrame As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = oExcept.Message & ControlChars.CrLf &
                        ControlChars.CrLf &
                        stcFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                        stcFrame.GetMethod.Name

        End Try

Kousin_Exit:

        Return iRet

    End Function

    '処理概要：取り込み可能項目リストビューの設定
    '引数    ：PO_ListView        ：取り込み可能項目リストビュー
    '　　　　：PO_ErrMsg          ：エラーの場合に内容を返す
    '戻り値  ：0=正常終了 , 0以外=エラー
    Public Function SetListTokskItem(ByRef PO_ListView As ListView, _
                                     ByRef PO_ErrMsg As String) As Integer

        ' Fills the list of columns the user can choose. The ID goes in Tag as an Integer, the
        ' same value CheckDataLine switches on.
        Dim iRet As Integer = -255
        ' A new item is built for each ID and added only if one of the Case branches gave it Text.
        Dim obj As ListViewItem

        Try
            PO_ErrMsg = ""

            ' With no list view, it returns -255 with a message and changes nothing.
            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                GoTo SetListTokskItem_Exit
            End If

            ' Cleared first, so a repeated call rebuilds the list instead of appending to it.
            PO_ListView.Items.Clear()

            ' ListEnd must stay the last member. The loop stops before it, so an ID added after
            ' ListEnd would never be listed.
            For i As Integer = 0 To CInt(ImportColumnId.ListEnd) - 1

                ' A new item starts with empty Text and ToolTipText, so an ID that no branch names
                ' is not added.
                obj = New ListViewItem

                Select Case CType(i, ImportColumnId)

                    ' TOKSK_CD is never offered in the list.
                    Case ImportColumnId.TOKSK_CD

                        ' The label sits just before Next inside the loop, so this GoTo skips the
                        ' Tag and Add steps and moves on to the next ID.
                        GoTo SetListTokskItem_Next

                    Case ImportColumnId.TOKSK_KM

                        obj.Text = "得意先カナ名"
                        ' Tooltips begin with a line break. Some branches assign with = and others
                        ' append with &=, which gives the same text on a new item.
                        obj.ToolTipText = vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.TOKSK_NM1

                        obj.Text = "得意先名１"
                        obj.ToolTipText = vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.TOKSK_NM2

                        obj.Text = "得意先名２"
                        obj.ToolTipText = vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.KEISYO_NM

                        obj.Text = "敬称"
                        obj.ToolTipText = vbCrLf & CStr(4) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.TOKSK_RM

                        obj.Text = "得意先略名"
                        obj.ToolTipText = vbCrLf & CStr(20) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.YayoiSubAccount
                        ' Each accounting-software column is offered only when that software is
                        ' set in gunyKAIKEI_SOFT.
                        If gunyKAIKEI_SOFT <> genmKaikeiSoft.Yayoi Then

                            GoTo SetListTokskItem_Next
                        End If

                        obj.Text = "弥生補助"
                        obj.ToolTipText = vbCrLf & CStr(24) & " ﾊﾞｲﾄまで"
                        obj.ToolTipText &= vbCrLf & "弥生補助はシフトJISで入力可能な文字しか設定できません。" _
                            & "シフトJIS以外の文字が指定された場合は文字化けする可能性があります"

                    Case ImportColumnId.BUGYO_TORISK
                        If gunyKAIKEI_SOFT <> genmKaikeiSoft.Bugyo_i Then

                            GoTo SetListTokskItem_Next
                        End If

                        obj.Text = "奉行取引先"
                        obj.ToolTipText = vbCrLf & "半角文字のみ"
                        obj.ToolTipText &= vbCrLf & CStr(13) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.DAIJIN_HJO
                        If gunyKAIKEI_SOFT <> genmKaikeiSoft.Daijin Then

                            GoTo SetListTokskItem_Next
                        End If

                        obj.Text = "大臣補助"
                        obj.ToolTipText = vbCrLf & "半角文字のみ"
                        obj.ToolTipText &= vbCrLf & CStr(4) & " ﾊﾞｲﾄまで"

                    ' Text-limit tooltips give the same numbers that CheckDataLine cuts to; code
                    ' columns name their master instead.
                    Case ImportColumnId.RegionCode

                        obj.Text = "地区コード"
                        obj.ToolTipText &= vbCrLf & "地区マスタに登録済みのコードを指定"

                    Case ImportColumnId.POST_NO
                        obj.Text = "郵便番号"
                        obj.ToolTipText &= vbCrLf & CStr(8) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.Address1
                        obj.Text = "住所１"
                        obj.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.Address2
                        obj.Text = "住所２"
                        obj.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.TELNO
                        obj.Text = "電話番号"
                        obj.ToolTipText &= vbCrLf & CStr(27) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.Fax
                        obj.Text = "ＦＡＸ番号"
                        obj.ToolTipText &= vbCrLf & CStr(27) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.MAIL
                        obj.Text = "メールアドレス"
                        obj.ToolTipText &= vbCrLf & CStr(50) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.URL
                        obj.Text = "URL"
                        obj.ToolTipText &= vbCrLf & CStr(50) & " ﾊﾞｲﾄまで"

                    ' The digits in this tooltip are fixed text, while CheckDataLine compares
                    ' against CStr of genmSimeType, so both must change together.
                    Case ImportColumnId.SIME_TYPE
                        obj.Text = "締切形式"
                        obj.ToolTipText &= vbCrLf & "数字を指定"
                        obj.ToolTipText &= vbCrLf & "0:月締め　" _
                                         & "2:都度請求"

                    Case ImportColumnId.KAISYU_CD_TUDO

                        obj.Text = "回収方法都度請求用"
                        obj.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"

                    Case ImportColumnId.SIME_YMD1
                        obj.Text = "締日1"
                        obj.ToolTipText &= vbCrLf & "数字を指定"
                        obj.ToolTipText &= vbCrLf & "月締めの場合1～27または99（末日）、" _
                                         & "都度の場合は0"
                    Case ImportColumnId.CollectionCode1
                        obj.Text = "回収方法コード1"
                        obj.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"

                    Case ImportColumnId.CHUKET_MD
                        obj.Text = "中間決算月日"
                        obj.ToolTipText &= vbCrLf & "数字4桁　mmdd形式　で指定"

                    Case ImportColumnId.CHUKET_KAISYU_CD
                        obj.Text = "中間決算　回収方法コード"
                        obj.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"

                    Case ImportColumnId.HONKET_MD
                        obj.Text = "本決算月日"
                        obj.ToolTipText &= vbCrLf & "数字4桁　mmdd形式　で指定"

                    Case ImportColumnId.HONKET_KAISYU_CD
                        obj.Text = "本決算　回収方法コード"
                        obj.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"

                    ' These digits are fixed text too, and CheckDataLine compares with CStr of
                    ' genmGenKakeFl.
                    Case ImportColumnId.GENKAKE_FL
                        obj.Text = "現掛区分"
                        obj.ToolTipText &= vbCrLf & "数字を指定"
                        obj.ToolTipText &= vbCrLf & "1:掛売上　" _
                                         & "2:現金売上"

                    Case ImportColumnId.TESUURYO_FL
                        obj.Text = "手数料負担区分"
                        obj.ToolTipText &= vbCrLf & "数字を指定"
                        obj.ToolTipText &= vbCrLf & "0:当方　" _
                                         & "1:先方"

                    Case ImportColumnId.TEGATA_SITE
                        obj.Text = "手形サイト"
                        obj.ToolTipText &= vbCrLf & "数値を指定"
                        obj.ToolTipText &= vbCrLf & "0～999"

                    Case ImportColumnId.DeliveryNotePrintFlag
                        obj.Text = "納品書種類"
                        obj.ToolTipText &= vbCrLf & "数字を指定"
                        obj.ToolTipText &= vbCrLf & "0:不要　" _
                                         & "1:標準"

                    Case ImportColumnId.InvoicePrintFlag
                        obj.Text = "請求書種類"
                        obj.ToolTipText &= vbCrLf & "数字を指定"
                        obj.ToolTipText &= vbCrLf & "0=不要　" _
                                         & "1:標準"

                    Case ImportColumnId.TOKSK_SYUBETU
                        obj.Text = "得意先種別"
                        obj.ToolTipText &= vbCrLf & "数字を指定"
                        obj.ToolTipText &= vbCrLf & "0:通常得意先　" _
                                         & "1:自社"

                    ' The number shown is the offset from TOKSK_KBN1 plus one. Example: i = 33
                    ' gives 得意先区分3.
                    Case ImportColumnId.TOKSK_KBN1 To ImportColumnId.TOKSK_KBN5

                        obj.Text = "得意先区分" & CStr(i - ImportColumnId.TOKSK_KBN1 + 1)
                        obj.ToolTipText &= vbCrLf & "半角1文字のみ"

                    Case ImportColumnId.AmountRoundingFlag
                        obj.Text = "金額端数区分"
                        obj.ToolTipText &= vbCrLf & "数字を指定"
                        obj.ToolTipText &= vbCrLf & "0:切捨 " _
                                         & "1:切上 " _
                                         & "2:四捨五入"

                    Case ImportColumnId.OfficeCode
                        obj.Text = "事業所コード"
                        obj.ToolTipText &= vbCrLf & "事業所マスタに登録済みのコードを指定"

                    Case ImportColumnId.SalesStaffCode
                        obj.Text = "営業担当コード"
                        obj.ToolTipText &= vbCrLf & "担当者マスタに登録済みのコードを指定"

                    Case ImportColumnId.TOKSK_BNR_CD
                        obj.Text = "得意先分類コード"
                        obj.ToolTipText &= vbCrLf & "得意先分類マスタに登録済みのコードを指定"

                    Case ImportColumnId.BillingCustomerCode
                        obj.Text = "請求先コード"
                        obj.ToolTipText &= vbCrLf & "自得意先コードまたは登録済みの請求先コードを指定"

                    Case ImportColumnId.NYUKIN_GRP_KBN
                        obj.Text = "入金グループ"
                        obj.ToolTipText = vbCrLf & CStr(10) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.TKA_SYURUI
                        obj.Text = "販売単価種類"
                        obj.ToolTipText &= vbCrLf & "数字を指定"
                        obj.ToolTipText &= vbCrLf & "0:標準売上単価　" _
                                         & "1～" _
                                         & "4:売上単価1～4"

                    Case ImportColumnId.TKA_KAKE_RATE
                        obj.Text = "販売単価掛率"
                        obj.ToolTipText &= vbCrLf & "数値を指定"
                        obj.ToolTipText &= vbCrLf & "0～255"

                    Case ImportColumnId.TKA_SYURUI_RENT
                        obj.Text = "ﾚﾝﾀﾙ単価種類"
                        obj.ToolTipText &= vbCrLf & "数字を指定"
                        obj.ToolTipText &= vbCrLf & "0:標準売上単価　" _
                                         & "1～" _
                                         & "4:売上単価1～4"

                    Case ImportColumnId.TKA_KAKE_RATE_RENT
                        obj.Text = "ﾚﾝﾀﾙ単価掛率"
                        obj.ToolTipText &= vbCrLf & "数値を指定"
                        obj.ToolTipText &= vbCrLf & "0～255"

                    Case ImportColumnId.TAX_PROC_FL
                        obj.Text = "税処理区分"
                        obj.ToolTipText &= vbCrLf & "数値を指定"
                        obj.ToolTipText &= vbCrLf & "0:請求時外税　" _
                                         & "1:伝票毎外税　" _
                                         & "2:伝票毎内税　" _
                                         & "9:税計算なし"

                    Case ImportColumnId.TaxRoundingFlag
                        obj.Text = "税端数区分"
                        obj.ToolTipText &= vbCrLf & "数字を指定"
                        obj.ToolTipText &= vbCrLf & "0:切捨 " _
                                         & "1:切上 " _
                                         & "2:四捨五入"

                    Case ImportColumnId.AccountCode
                        obj.Text = "口座コード"
                        obj.ToolTipText &= vbCrLf & "口座マスタに登録済みのコードを指定"

                    Case ImportColumnId.SOUSAI_SIRSK_CD
                        obj.Text = "相殺仕入先コード"
                        obj.ToolTipText &= vbCrLf & "仕入先マスタに登録済みのコードを指定"

                    ' Ten IDs share one Case, so a single option test governs them; the inner
                    ' Select then gives each its own text.
                    Case ImportColumnId.IRAININ_NM, ImportColumnId.JIDO_HIKI_YOUHI, ImportColumnId.JIDO_HIKI_KOZA_FL, _
                         ImportColumnId.JIDO_BANK_CD, ImportColumnId.JIDO_BANK_NM, ImportColumnId.JIDO_SITEN_CD, _
                         ImportColumnId.JIDO_SITEN_NM, ImportColumnId.JIDO_KOZA_SYU, ImportColumnId.JIDO_KOZA_NO, _
                         ImportColumnId.JIDO_MEIGI

                        ' The option only hides the ten auto-debit columns here; CheckDataLine
                        ' still processes them if they are chosen.
                        If gunyFB_HIKI_NYUKIN_OPTION = 0 Then

                            GoTo SetListTokskItem_Next

                        Else

                            ' Compares i with each member cast to Integer, since i is the loop
                            ' counter rather than the enum.
                            Select Case i
                                Case CInt(ImportColumnId.IRAININ_NM)
                                    obj.Text = "振込依頼人名"
                                    obj.ToolTipText &= vbCrLf & "振込依頼人名のカナを指定"
                                    obj.ToolTipText &= vbCrLf & CStr(48) & " ﾊﾞｲﾄまで"

                                Case CInt(ImportColumnId.JIDO_HIKI_YOUHI)
                                    obj.Text = "FB振替依頼"
                                    obj.ToolTipText &= vbCrLf & "数字を指定"
                                    obj.ToolTipText &= vbCrLf & "0:しない 1:する"

                                Case CInt(ImportColumnId.JIDO_HIKI_KOZA_FL)
                                    obj.Text = "引落口座指定"
                                    obj.ToolTipText &= vbCrLf & "数字を指定"
                                    obj.ToolTipText &= vbCrLf & "0:取引口座を使用 1:得意先で設定"

                                Case CInt(ImportColumnId.JIDO_BANK_CD)
                                    obj.Text = "引落銀行コード"
                                    obj.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                    obj.ToolTipText &= vbCrLf
                                    obj.ToolTipText &= vbCrLf & "銀行コード（半角数字 " & CStr(4) & " 桁）を指定"

                                Case CInt(ImportColumnId.JIDO_BANK_NM)
                                    obj.Text = "引落銀行名"
                                    obj.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                    obj.ToolTipText &= vbCrLf
                                    obj.ToolTipText &= vbCrLf & "銀行名（半角カナ " & CStr(15) & " 桁まで）を指定"

                                Case CInt(ImportColumnId.JIDO_SITEN_CD)
                                    obj.Text = "引落支店コード"
                                    obj.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                    obj.ToolTipText &= vbCrLf
                                    obj.ToolTipText &= vbCrLf & "支店コード（半角数字 " & CStr(3) & " 桁）を指定"

                                Case CInt(ImportColumnId.JIDO_SITEN_NM)
                                    obj.Text = "引落支店名"
                                    obj.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                    obj.ToolTipText &= vbCrLf
                                    obj.ToolTipText &= vbCrLf & "支店名（半角カナ " & CStr(15) & " 桁まで）を指定"

                                Case CInt(ImportColumnId.JIDO_KOZA_SYU)
                                    obj.Text = "引落口座種別"
                                    obj.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                    obj.ToolTipText &= vbCrLf
                                    ' Unlike the other flag tooltips, this one builds its digits
                                    ' from genmKozaSyu, so it follows the enum values.
                                    obj.ToolTipText &= vbCrLf & CStr(genmKozaSyu.Futu) & ":普通、" & CStr(genmKozaSyu.Toza) & ":当座"

                                Case CInt(ImportColumnId.JIDO_KOZA_NO)
                                    obj.Text = "引落口座番号"
                                    obj.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                    obj.ToolTipText &= vbCrLf
                                    obj.ToolTipText &= vbCrLf & "口座番号（半角数字 " & CStr(7) & " 桁）を指定"

                                Case CInt(ImportColumnId.JIDO_MEIGI)
                                    obj.Text = "引落口座名義"
                                    obj.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                    obj.ToolTipText &= vbCrLf
                                    obj.ToolTipText &= vbCrLf & "口座名義（半角カナ " & CStr(30) & " 桁まで）を指定"
                                ' The outer Case lists exactly the ten IDs handled above, so this
                                ' branch is not reached.
                                Case Else
                                    'Ok そんな項目はないはず
                            End Select

                        End If

                    Case ImportColumnId.YSN_T_DAY
                        obj.Text = "与信常備終了日"
                        obj.ToolTipText &= vbCrLf & "日付を指定　yyyymmdd形式"

                    Case ImportColumnId.CreditRegularLimit
                        obj.Text = "与信常備限度額"
                        obj.ToolTipText &= vbCrLf & "数値を指定"
                        obj.ToolTipText &= vbCrLf & "0～ 999999999999"

                    Case ImportColumnId.YSN_R_DAY
                        obj.Text = "与信臨時終了日"
                        obj.ToolTipText &= vbCrLf & "日付を指定　yyyymmdd形式"

                    Case ImportColumnId.CreditTempLimit
                        obj.Text = "与信臨時限度額"
                        obj.ToolTipText &= vbCrLf & "数値を指定"
                        obj.ToolTipText &= vbCrLf & "0～ 999999999999"

                    Case ImportColumnId.Note1
                        obj.Text = "備考"
                        obj.ToolTipText &= vbCrLf & CStr(40) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.Note2
                        obj.Text = "備考2"
                        obj.ToolTipText &= vbCrLf & CStr(40) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.Note3
                        obj.Text = "備考3"
                        obj.ToolTipText &= vbCrLf & CStr(40) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.UsageFlag
                        obj.Text = "使用区分"
                        obj.ToolTipText &= vbCrLf & "数字を指定"
                        obj.ToolTipText &= vbCrLf & "0:使用しない　" _
                                         & "1:使用する　" _
                                         & "2:売上停止"

                    Case ImportColumnId.GOTANTOU1
                        obj.Text = "ご担当者１"
                        obj.ToolTipText &= vbCrLf & CStr(20) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.GOTANTOU2
                        obj.Text = "ご担当者２"
                        obj.ToolTipText &= vbCrLf & CStr(20) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.GOTANTOU3
                        obj.Text = "ご担当者３"
                        obj.ToolTipText &= vbCrLf & CStr(20) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.GOTANTOU4
                        obj.Text = "ご担当者４"
                        obj.ToolTipText &= vbCrLf & CStr(20) & " ﾊﾞｲﾄまで"

                    Case ImportColumnId.GOTANTOU5
                        obj.Text = "ご担当者５"
                        obj.ToolTipText &= vbCrLf & CStr(20) & " ﾊﾞｲﾄまで"

                End Select

                ' Set before the Text test, so the Tag matters only for items that are added. It
                ' holds the Integer i, not the enum member.
                obj.Tag = i

                ' Only items given a Text are added, so an ID without a branch here is not
                ' offered.
                If obj.Text.Trim <> "" Then
                    PO_ListView.Items.Add(obj)
                End If

SetListTokskItem_Next:

            Next

            ' Reached when the loop ends; the list then holds one item per offered column, in ID
            ' order.
            iRet = 0

        Catch oExcept As Exception
            Dim stcFrame As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = oExcept.Message & ControlChars.CrLf &
                        ControlChars.CrLf &
                        stcFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                        stcFrame.GetMethod.Name

        End Try

SetListTokskItem_Exit:


        Return iRet

    End Function
End Module
