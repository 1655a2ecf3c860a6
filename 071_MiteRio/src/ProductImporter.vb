' Imports product master rows from a tab- or comma-separated text file into the product table,
' inside one database transaction. Import_Hin checks rights, reads the file and loads the lookup
' lists through GetMasterList_NeedAlways and GetOtherMaster. For each data line it then calls
' CheckDataLine to build a CLS_M52_Hin.gtypHin and Kousin to insert or update that row. The column
' layout comes from m_arrID, a list of ImportItemId values in file-column order, and
' SetListHinItem fills a ListView with the selectable items and their input hints. CheckDataLine
' and Kousin share m_existMyRec, so they must run as a pair for the same line, and any failure or
' cancel rolls back every line already written.
Option Explicit On

Module ProductImporter

#Region "定数・列挙体"

    ''' <summary>
    ''' Program ID passed to FK01.FK01_GetKengen at the start of Import_Hin, so the permission level
    ''' checked there is the one stored under this ID.
    ''' </summary>
    Private Const C_PG_ID As String = "M52"

    ''' <summary>
    ''' インポート項目に指定できる項目一覧
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum ImportItemId
        ''' <summary>
        ''' The numeric order of these members matters. CheckDataLine and SetListHinItem both use
        ''' Case ranges such as HGEN_TNK_NUKI To URI_TNK4_KOMI, so a member numbered inside such a
        ''' range is handled as a price. Keep the values contiguous and below ListEnd.
        ''' </summary>
        HIN_CD = 0
        HIN_KM = 1
        HIN_NM = 2
        HIN_NM2 = 3
        HIN_RM = 4
        JIGYOU_CD = 5
        HIN_BNR_CD1 = 6
        HIN_BNR_CD2 = 7
        HIN_BNR_CD3 = 8
        SYOKEIHI_FL = 9
        BUGYO_KARI_KMK = 10
        BUGYO_KARI_HJO_FL = 11
        BUGYO_KARI_HJO = 12
        YAYOI_KARI_KMK = 13
        YAYOI_KARI_HJO_FL = 14
        YAYOI_KARI_HJO = 15
        ZAIKO_YOUHI = 16
        TUISEKI_FL = 17
        KAKERITU_YOUHI = 18
        SYUTOKU_YMD = 19
        SYUTOKU_KIN = 20
        TAIYO_NENSU = 21
        HIN_SYU_CD = 22
        HIN_KBN1 = 23
        HIN_KBN2 = 24
        HIN_KBN3 = 25
        HIN_KBN4 = 26
        HIN_KBN5 = 27
        KAZEI_URICD = 28
        KAZEI_SIRCD = 29
        TANA_HOU = 30
        GENKA_HOU = 31
        HGEN_TNK_NUKI = 32
        HSIR_TNK_NUKI = 33
        HSIR_TNK_KOMI = 34
        HURI_TNK_NUKI = 35
        HURI_TNK_KOMI = 36
        URI_TNK1_NUKI = 37
        URI_TNK1_KOMI = 38
        URI_TNK2_NUKI = 39
        URI_TNK2_KOMI = 40
        URI_TNK3_NUKI = 41
        URI_TNK3_KOMI = 42
        URI_TNK4_NUKI = 43
        URI_TNK4_KOMI = 44
        HGEN_TNK_NUKI_RENT = 45
        HSIR_TNK_NUKI_RENT = 46
        HSIR_TNK_KOMI_RENT = 47
        HURI_TNK_NUKI_RENT = 48
        HURI_TNK_KOMI_RENT = 49
        URI_TNK1_NUKI_RENT = 50
        URI_TNK1_KOMI_RENT = 51
        URI_TNK2_NUKI_RENT = 52
        URI_TNK2_KOMI_RENT = 53
        URI_TNK3_NUKI_RENT = 54
        URI_TNK3_KOMI_RENT = 55
        URI_TNK4_NUKI_RENT = 56
        URI_TNK4_KOMI_RENT = 57
        MESSON_TNK_NUKI = 58
        MESSON_TNK_KOMI = 59
        ZAIKO_TNK_NUKI = 60
        TANI_NM = 61
        TOKSK_CD = 62
        SIRSK_CD = 63
        LEAD_TIME = 64
        HIRI_SUR = 65
        TANI_JUR = 66
        KNG_HSU_FL = 67
        GAZO_PATH = 68
        HAN_BNR_FL = 69
        COMMENT = 70
        BIKOU = 71
        BIKOU2 = 72
        BIKOU3 = 73
        SIYO_KBN = 74

        ''' <summary>
        ''' Sentinel, not an importable item. SetListHinItem loops from 0 to ListEnd - 1, so this
        ''' must stay exactly one above the last real member (74 + 1 = 75). CheckDataLine has no
        ''' branch for it, so a mapped ListEnd would reach Case Else and fail the line.
        ''' </summary>
        ListEnd = 75
    End Enum

#End Region

    ''' <summary>
    ''' Created in GetMasterList_NeedAlways. CheckDataLine uses it to lock and read an existing
    ''' code, and Kousin uses it to insert or update, so GetMasterList_NeedAlways must succeed
    ''' before any line is processed.
    ''' </summary>
    Private m_clsHin As CLS_M52_Hin = Nothing
    ''' <summary>
    ''' The business-unit, kind, customer and supplier objects are created only in GetOtherMaster
    ''' when their column is mapped; otherwise they stay Nothing. The classification and tax objects
    ''' are created in GetMasterList_NeedAlways.
    ''' </summary>
    Private m_clsJigyou As CLS_M20_Jigyou = Nothing
    Private m_clsHinBnr As CLS_M51_HinBnr = Nothing
    Private m_clsHinSyu As CLS_M62_HinSyu = Nothing
    Private m_clsKazei As CLS_M01_Kazei = Nothing
    Private m_clsToksk As CLS_M32_Toksk = Nothing
    Private m_clsSirsk As CLS_M42_Sirsk = Nothing

#Region "マスタ取得用"

    '事業所レコードセット
    Private m_lstJigyou As New List(Of CLS_M20_Jigyou.gtypJigyou)
    '品分１レコードセット
    Private m_lstHinBnr1 As New List(Of MstDef.gtypBnr)
    '商品種別レコードセット
    Private m_lstHinSyu As New List(Of CLS_M62_HinSyu.gtypHinSyu)
    '課税区分レコードセット
    Private m_lstKazei As New List(Of CLS_M01_Kazei.gtypKazeiHd)
    '得意先情報
    Private m_lstToksk As New List(Of CLS_M32_Toksk.gtypToksk)
    '仕入先情報
    Private m_lstSirsk As New List(Of CLS_M42_Sirsk.gtypSirsk)


#End Region

    '他項目必須に合わせた設定のため期待値の設定クラス等とは若干定義を変えたデフォルト設定
    Private m_defaultHinBnrCd1 As String
    ''' <summary>
    ''' Default tax codes copied into every line before its columns are read.
    ''' GetMasterList_NeedAlways resets them to these same values on each run and stops the import
    ''' unless A2 exists as a ZEIBUN 1 row and Q2 as a ZEIBUN 2 row of the tax list.
    ''' </summary>
    Private m_defaultKazeiUriCd As String = "A2"
    Private m_defaultKazeiSirCd As String = "Q2"
    ''' <summary>
    ''' Default kind code for lines whose layout has no HIN_SYU_CD column. Unlike the tax defaults,
    ''' it is not looked up in any master list here.
    ''' </summary>
    Private m_defaultHinSyuCd As String = "001"

    ''' <summary>
    ''' Set by the HIN_CD branch of CheckDataLine and read by Kousin and by the timestamp step at
    ''' the end of CheckDataLine: True means update, False means insert. The value carries over from
    ''' line to line, so it is only meaningful between a CheckDataLine call and the Kousin call that
    ''' follows it for the same line.
    ''' </summary>
    Private m_existMyRec As Boolean
    ''' <summary>
    ''' True when HIN_RM is one of the mapped columns; set by GetOtherMaster before the line loop.
    ''' While it is False, the HIN_NM branch fills the short name from the name, so the record does
    ''' not keep the placeholder.
    ''' </summary>
    Private m_existIdRm As Boolean

    '************************************************************************************************
    '処理名　：取り込み～マスタの更新
    '         　を実行する
    '************************************************************************************************
    Public Function Import_Hin(ByVal PI_FilePath As String, ByVal PI_IdLineNo As Integer,
                                   ByRef PO_ErrMsg As String) As Integer

        ' Starts as failure. Only the final step after Commit sets it to 0, so every Exit Try
        ' returns a nonzero code, and once the transaction is open, Finally rolls it back.
        Dim RtnCode As Integer = -255

        Dim KengenInpManLevel As Integer

        ' True only between a successful BeginTrans and Commit. Finally rolls back only when this
        ' is True, so an early exit before the transaction starts issues no rollback.
        Dim InTrnMode As Boolean = False

        Try
            ' Clears the message and resets the insert and update counters that Kousin increments,
            ' so counts from an earlier run do not carry into this one.
            PO_ErrMsg = ""
            m_insCnt = 0
            m_updCnt = 0

            'メニュー画面の権限設定をセット
            '   KengenInpManLevel → 該当プログラムの権限レベルが設定される
            If FK01.FK01_GetKengen(C_PG_ID, FK01.gstrInpMan, KengenInpManLevel, PO_ErrMsg) _
                < 0 Then
                ' A negative return from the permission lookup ends the import with whatever
                ' message that call wrote into PO_ErrMsg.
                Exit Try
            End If

            '追加可、変更可の権限が無い場合は処理を抜ける
            If Not (FK01.FK01_Kengen_CanAdd(KengenInpManLevel) _
                    And FK01.FK01_Kengen_CanEdit(KengenInpManLevel)) Then
                ' Both rights are required because one file can insert new codes and update
                ' existing ones. Missing either right stops the import before the file is opened.
                PO_ErrMsg = "商品登録の追加、変更権限がありません"
                Exit Try
            End If

            'ファイルパスが空だった場合
            If PI_FilePath = "" Then
                PO_ErrMsg = "商品マスタインポートのファイルパスが指定されていません"
                Exit Try
            End If

            m_frmSyori.SetBarValue(1, Nothing, Nothing)

            'パスで指定されたファイルを読む
            Dim FileContents() As String

            ' A m_txtCharactorCode of 0 reads the file as code page 932 (Shift_JIS); any other
            ' value reads it as code page 65001 (UTF-8). ReadAllLines loads the whole file at
            ' once, and a missing or locked file throws, which the Catch turns into the message.
            If m_txtCharactorCode = 0 Then
                FileContents = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
            Else
                FileContents = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))
            End If


            m_frmSyori.CountUp(0)
            ' DoEvents lets the window handle pending messages, so a click on the cancel button
            ' can set CancelClicked. Without it the flag could not change until this method
            ' returned.
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '必ず必要なマスタレコードセットの取得処理
            '（商品・品分1・課税）
            If GetMasterList_NeedAlways(PO_ErrMsg) <> 0 Then
                ' GetMasterList_NeedAlways must run before GetOtherMaster and before the line
                ' loop: it creates m_clsHin and sets the defaults that CheckDataLine copies into
                ' every row. A failure in either load ends the import before the transaction is
                ' opened.
                Exit Try
            End If


            'マスタレコードセットの取得
            If GetOtherMaster(PO_ErrMsg) <> 0 Then
                '失敗
                Exit Try
            End If

            ' The bar range is set from the full line count, including any header lines before
            ' PI_IdLineNo that the loop skips.
            m_frmSyori.SetBarValue(FileContents.Length, Nothing, Nothing)

            '------トランザクション開始------
            If FK01.gcnnMain.BeginTrans <> 0 Then
                ' BeginTrans returns 0 on success. Every Kousin call below writes inside this
                ' single transaction, so the file is applied all or nothing.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            '成功
            InTrnMode = True

            '1行1行処理をしていく

            For LineCnt As Integer = PI_IdLineNo To FileContents.Length - 1

                Dim TyoDatas As CLS_M52_Hin.gtypHin = Nothing

                'データ行をチェックする
                If CheckDataLine(FileContents(LineCnt), TyoDatas, PO_ErrMsg) <> 0 Then
                    'エラー内容切り替え
                    PO_ErrMsg = (LineCnt + 1).ToString & "行目" & vbCrLf & PO_ErrMsg
                    ' One bad line ends the whole import. The one-based line number is prefixed to
                    ' the message so the user can find the line, and Finally rolls back the lines
                    ' already written.
                    Exit Try
                End If


                'マスタを更新する
                If Kousin(TyoDatas, PO_ErrMsg) <> 0 Then
                    'エラー内容切り替え
                    PO_ErrMsg = (LineCnt + 1).ToString & "行目" & vbCrLf & PO_ErrMsg
                    ' Kousin runs right after CheckDataLine for the same line because it depends
                    ' on the m_existMyRec value that CheckDataLine just set.
                    Exit Try
                End If

                m_frmSyori.CountUp(3)

                System.Windows.Forms.Application.DoEvents()

                ' Cancel is checked after every line, and a cancel in the middle of the file rolls
                ' back all rows written so far, not only the current one.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            '-----トランザクション終了処理------
            FK01.gcnnMain.Commit()
            ' If Commit throws, this line is skipped and InTrnMode stays True, so Finally still
            ' rolls back. After a successful Commit the flag is cleared, so no rollback is
            ' attempted.
            InTrnMode = False

            RtnCode = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method currently running, so the message ends
            ' with this module's type name and the method name after the exception text. The other
            ' methods build their messages the same way.
            Dim st As New StackTrace()
            Dim frmTrace As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & frmTrace.GetMethod.ReflectedType.ToString & vbCrLf _
                & frmTrace.GetMethod.Name
        Finally
            ' Runs on every exit path, including Exit Try and exceptions. It rolls back only when
            ' the method has not succeeded and a transaction is still open.
            If (RtnCode <> 0) And (InTrnMode = True) Then
                FK01.gcnnMain.RollBack()
                InTrnMode = False
            End If
        End Try
        Return RtnCode
    End Function

    ''' <summary>
    ''' Loads what every import needs, whichever columns are mapped: the product access object, the
    ''' first-level classification list and the tax list. It then sets m_defaultHinBnrCd1 and
    ''' confirms that the A2/Q2 defaults exist. It returns 0 on success and -255 otherwise, with the
    ''' reason in PO_ErrMsg, and it stops early if cancel is clicked between steps.
    ''' </summary>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer
        Dim FuncRtn As Integer
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            m_frmSyori.SetBarValue(6, Nothing, Nothing)

            '商品マスタインスタンス取得
            m_clsHin = New CLS_M52_Hin(FK01.gcnnMain)

            '商品マスタは一覧にしない（1項目ずつ使いたい為）

            m_frmSyori.CountUp(1)   '１件処理した＝１進める

            ' Each load advances the bar by one and then checks cancel. A cancel at this stage
            ' stops before any transaction exists, so nothing needs to be undone.
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '品分マスタ
            m_clsHinBnr = New CLS_M51_HinBnr(FK01.gcnnMain)

            '商品分類１のレコードセット（系列）
            FuncRtn = m_clsHinBnr.GetHinBnr("1", m_lstHinBnr1, PO_ErrMsg, "", "")

            '取得中にエラーが発生した場合
            If FuncRtn < 0 Then
                ' A negative return means the lookup failed; the message it wrote is already in
                ' PO_ErrMsg.
                Exit Try
            End If

            ' A return of 15 is handled apart from errors: it stops the import with the message
            ' that no first-level classification is registered. The default code set below is read
            ' from row 0 of this list.
            If FuncRtn = 15 Then
                PO_ErrMsg = FK01.gstrHIN_BNR1 & "が１つも登録されていないので商品登録はできません"
                Exit Try
            End If

            m_frmSyori.CountUp(1)   '１件処理した＝１進める

            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '課税区分マスタ
            m_clsKazei = New CLS_M01_Kazei(FK01.gcnnMain)

            '課税区分レコードセット
            FuncRtn = m_clsKazei.GetMstLst(m_lstKazei, False, PO_ErrMsg, True)

            If FuncRtn < 0 Then
                Exit Try
            End If

            ' The tax list gets the same treatment: a return of 15 stops the import with a message
            ' that no usable tax code is registered.
            If FuncRtn = 15 Then
                PO_ErrMsg = "使用できる課税区分が１つも登録されていないので商品登録はできません"
                Exit Try
            End If

            m_frmSyori.CountUp(1)   '１件処理した＝１進める

            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' The first row's trimmed code becomes the HIN_BNR_CD1 default for every line. If a
            ' HIN_BNR_CD1 column is mapped, its value replaces this default line by line.
            m_defaultHinBnrCd1 = m_lstHinBnr1(0).CD.Trim

            '忘れられないようにデフォルトの課税ｺｰﾄﾞA2,Q2の存在チェックを行っておく

            Dim ExistA2 As Boolean = False
            Dim ExistQ2 As Boolean = False
            ' Reset on each run so that the codes checked here are exactly the ones CheckDataLine
            ' writes as defaults.
            m_defaultKazeiUriCd = "A2"
            m_defaultKazeiSirCd = "Q2"

            ' The sales default is matched only against ZEIBUN 1 rows and the purchase default
            ' only against ZEIBUN 2 rows, the same pairing the KAZEI_URICD and KAZEI_SIRCD checks
            ' use. A Q2 row with ZEIBUN 1 would not count. The loop ends early once both codes are
            ' found.
            For intRow As Integer = 0 To m_lstKazei.Count - 1
                If m_lstKazei(intRow).ZEIBUN = 1 And
                   m_lstKazei(intRow).KAZEI.Trim = m_defaultKazeiUriCd Then
                    ExistA2 = True

                End If
                If m_lstKazei(intRow).ZEIBUN = 2 And
                   m_lstKazei(intRow).KAZEI.Trim = m_defaultKazeiSirCd Then
                    ExistQ2 = True
                End If
                '課税仕入・売上共に存在チェックが付いた
                If ExistA2 = True And ExistQ2 = True Then
                    Exit For
                End If
            Next
            ' The defaults are verified once here, before the transaction, because lines without
            ' tax columns receive them unchecked in CheckDataLine.
            If ExistA2 = False Then
                PO_ErrMsg = "課税マスタにA2が登録されていません"
                Exit Try
            End If
            If ExistQ2 = False Then
                PO_ErrMsg = "課税マスタにQ2が登録されていません"
                Exit Try
            End If


            RtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim frmTrace As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & frmTrace.GetMethod.ReflectedType.ToString & vbCrLf _
                & frmTrace.GetMethod.Name
        End Try

        Return RtnCode
    End Function

    ''' <summary>
    ''' 他項目へのリレーションマスタのレコードセットを取得するメソッド
    ''' </summary>
    ''' <param name="PO_ErrMsg">処理内でエラーが発生した際に全容を返すメッセージ</param>
    ''' <returns>0で処理成功</returns>
    Private Function GetOtherMaster(ByRef PO_ErrMsg As String) As Integer
        ' Scans the mapped item IDs once, before any line is read, so a lookup list is loaded only
        ' if its column is present. CheckDataLine consults a list only from the branch of that
        ' same column.
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Reset on each run; it becomes True if any mapped column is HIN_RM, whatever its
            ' position in the file.
            m_existIdRm = False

            For intRow As Integer = 0 To m_arrID.Count - 1

                If m_arrID(intRow) = ImportItemId.HIN_RM Then
                    m_existIdRm = True
                End If

                'マスタレコードセットの取得
                Select Case m_arrID(intRow)
                    ' A failed load leaves its message in PO_ErrMsg and returns -255. An empty
                    ' result is not rejected here, unlike the always-needed lists, so every
                    ' nonblank code in that column would then fail its lookup.
                    Case ImportItemId.JIGYOU_CD

                        '事業所マスタ用クラスインスタンス取得
                        m_clsJigyou = New CLS_M20_Jigyou(FK01.gcnnMain)

                        '事業所レコードセット
                        If m_clsJigyou.GetJigyou(m_lstJigyou, PO_ErrMsg) < 0 Then
                            '失敗
                            Exit Try
                        End If
                    Case ImportItemId.HIN_SYU_CD

                        '商品種別マスタ用クラスインスタンス取得
                        m_clsHinSyu = New CLS_M62_HinSyu(FK01.gcnnMain)

                        '商品種別レコードセット
                        If m_clsHinSyu.GetHinSyu(m_lstHinSyu, PO_ErrMsg) < 0 Then
                            '失敗
                            Exit Try
                        End If
                    Case ImportItemId.TOKSK_CD

                        '得意先マスタ用クラスインスタンス取得
                        m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)

                        '得意先レコードセット
                        If m_clsToksk.GetToksk(m_lstToksk, PO_ErrMsg) < 0 Then
                            '失敗
                            Exit Try
                        End If
                    Case ImportItemId.SIRSK_CD

                        '仕入先マスタ用クラスインスタンス取得
                        m_clsSirsk = New CLS_M42_Sirsk(FK01.gcnnMain)

                        '仕入先レコードセット
                        If m_clsSirsk.GetSirsk(m_lstSirsk, PO_ErrMsg) < 0 Then
                            '失敗
                            Exit Try
                        End If

                End Select


            Next

            ' Reached only when every mapped lookup list loaded without a negative return.
            RtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim frmTrace As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & frmTrace.GetMethod.ReflectedType.ToString & vbCrLf _
                & frmTrace.GetMethod.Name
        End Try

        Return RtnCode
    End Function

    ''' <summary>
    ''' 1行分データのチェックを行う
    ''' </summary>
    ''' <param name="PI_Line"   >１行のデータ</param>
    ''' <param name="PO_Struct" >１行の期待値分の設定を行う構造体</param>
    ''' <param name="PO_ErrMsg" >処理内でエラーが発生した際に全容を返すメッセージ</param>
    ''' <returns>0で処理成功</returns>
    Private Function CheckDataLine(ByVal PI_Line As String,
                                   ByRef PO_Struct As CLS_M52_Hin.gtypHin,
                                   ByRef PO_ErrMsg As String) As Integer
        Dim RtnCode As Integer = -255
        Dim rtn As Integer
        ' Shift_JIS uses one byte for a half-width character and two for a full-width one, so
        ' GetByteCount(s) <> s.Length below detects full-width text. For example, 'AB1' is 3 bytes
        ' for 3 characters and passes, while 'Aあ' is 3 bytes for 2 characters and fails.
        ' Half-width katakana are single bytes and pass.
        Dim EnMode As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

        Try
            PO_ErrMsg = ""

            ' Initialize resets the structure before the placeholders and defaults are written.
            ' For a new code these remain unless a mapped column replaces them. For an existing
            ' code, GetOneHin in the HIN_CD branch overwrites the whole structure.
            PO_Struct.Initialize(True)

            ' Placeholder text so that a new record is not stored with an empty name when neither
            ' HIN_NM nor HIN_RM is mapped. The HIN_NM branch treats this exact text as 'short name
            ' not set'.
            PO_Struct.NM1 = "(名称なし)"
            PO_Struct.RM = "(名称なし)"

            '基本情報として設定を行っておく
            PO_Struct.HIN_BNR_CD1 = m_defaultHinBnrCd1

            '課税区分の初期値を入れておく

            PO_Struct.KAZEI_URICD = m_defaultKazeiUriCd
            PO_Struct.KAZEI_SIRCD = m_defaultKazeiSirCd

            PO_Struct.HIN_SYU_CD = m_defaultHinSyuCd

            'ここに商品マスタ1行分のデータがある
            Dim ArrayLine() As String = Nothing


            '各々取り込みデータを区切り文字で分割する

            If m_txtSeparator = 0 Then
                ' m_txtSeparator 0 splits on tabs and any other value splits on commas. Quote
                ' characters are dealt with per field after the split.
                ArrayLine = PI_Line.Split(vbTab)
            Else
                ArrayLine = PI_Line.Split(",")
            End If

            ' Only too few fields is an error; extra trailing fields are ignored because the loop
            ' runs only over m_arrID.Count. For example, with three mapped items, 'A,B' gives 2 <
            ' 3 and fails, while 'A,B,C,D' uses A, B and C.
            If ArrayLine.Length < m_arrID.Count Then
                PO_ErrMsg = "ファイルの項目数が足りません"
                Exit Try
            End If

            Dim strErrLead As String = ""

            '項目の数だけ繰り返し
            For arrCnt As Integer = 0 To m_arrID.Count - 1

                ' Field i is read as item m_arrID(i), so the file's column order must match the
                ' mapped item order exactly.
                ArrayLine(arrCnt) = ArrayLine(arrCnt).Trim


                'ダブルコーテーションを削除する
                Dim StrVal As String = ArrayLine(arrCnt).Trim
                ' Removes at most one leading and one trailing double quote. For example, '"ABC"'
                ' becomes 'ABC', and a lone '"' becomes empty, in which case the second test is
                ' skipped. Quotes inside the value are kept.
                If StrVal = "" Then
                Else
                    If StrVal.Substring(0, 1) = """" Then
                        StrVal = StrVal.Substring(1)
                    End If
                    If StrVal <> "" AndAlso StrVal.Substring(StrVal.Length - 1, 1) = """" Then
                        StrVal = StrVal.Substring(0, StrVal.Length - 1)
                    End If
                End If

                '項目IDごとに期待値設定を行う
                Select Case m_arrID(arrCnt)
                    Case ImportItemId.HIN_CD
                        ' The key column. Its checks run in a fixed order, so the message names
                        ' the first rule broken: empty, full-width, single quote, forbidden
                        ' symbol, Com06_IsCdVal, then length.
                        strErrLead = "商品コード  (" & (arrCnt + 1).ToString & "列目)  "

                        'PK-必ずインポート項目になる
                        If StrVal = "" Then
                            PO_ErrMsg = strErrLead & "が指定されていません"
                            Exit Try
                        End If

                        If EnMode.GetByteCount(StrVal) <> StrVal.Length Then
                            PO_ErrMsg = strErrLead & "に全角文字が入っています"
                            Exit Try
                        End If

                        If StrVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strErrLead & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        ' Each listed character rejects the code on its own. The message repeats
                        ' the same set, so a change here should also be made in that text.
                        If StrVal.IndexOf("*") >= 0 Or
                           StrVal.IndexOf("/") >= 0 Or
                           StrVal.IndexOf("!") >= 0 Or
                           StrVal.IndexOf("#") >= 0 Or
                           StrVal.IndexOf("&") >= 0 Or
                           StrVal.IndexOf("?") >= 0 Or
                           StrVal.IndexOf("@") >= 0 Or
                           StrVal.IndexOf("(") >= 0 Or
                           StrVal.IndexOf(")") >= 0 Or
                           StrVal.IndexOf("<") >= 0 Or
                           StrVal.IndexOf(">") >= 0 Or
                           StrVal.IndexOf("[") >= 0 Or
                           StrVal.IndexOf("]") >= 0 Or
                           StrVal.IndexOf("「") >= 0 Or
                           StrVal.IndexOf("」") >= 0 Or
                           StrVal.IndexOf("{") >= 0 Or
                           StrVal.IndexOf("}") >= 0 Or
                           StrVal.IndexOf("【") >= 0 Or
                           StrVal.IndexOf("】") >= 0 Or
                           StrVal.IndexOf("|") >= 0 Or
                           StrVal.IndexOf("~") >= 0 Or
                           StrVal.IndexOf("`") >= 0 Or
                           StrVal.IndexOf("^") >= 0 Or
                           StrVal.IndexOf("_") >= 0 Or
                           StrVal.IndexOf("=") >= 0 Or
                           StrVal.IndexOf(":") >= 0 Or
                           StrVal.IndexOf(";") >= 0 Then
                            PO_ErrMsg = strErrLead & "に下記いずれかの使用禁止記号が入っています" & vbCrLf &
                                        "* / ! # & ? @  () <> [] 「」{} 【】| ~ ` ^ _ = : ; " & vbCrLf &
                                        "値 = " & StrVal
                            Exit Try
                        End If

                        If Com06.Com06_IsCdVal(StrVal) = False Then
                            PO_ErrMsg = strErrLead & "に a～z、A～Z、0～9および、半角記号（+ - $ % \ , .）以外の文字が入っています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        ' The limit of 14 counts characters, which equals bytes here because
                        ' full-width text was already rejected above.
                        If StrVal.Length > 14 Then
                            PO_ErrMsg = strErrLead & "が" & 14 & "ﾊﾞｲﾄを超えています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If
                        PO_Struct.CD = StrVal

                        '存在チェック
                        m_existMyRec = False

                        ' FncLockMyRec decides between insert and update. A return of 0 means the
                        ' record exists and is then read; -150 is the only return taken as 'not
                        ' found'; any other return stops the line with the message the call left.
                        rtn = m_clsHin.FncLockMyRec(PO_Struct.CD, PO_ErrMsg, -1)

                        If rtn = 0 Then
                            '存在する場合の処理
                            m_existMyRec = True
                            '登録済みの値を取得する
                            rtn = m_clsHin.GetOneHin(
                                        PO_Struct.CD,
                                        PO_Struct,
                                        PO_ErrMsg,
                                        MstDef.defFindSiyoKbn.All)
                            ' GetOneHin loads the stored record into PO_Struct, replacing the
                            ' placeholders and defaults set at the top. Columns handled after this
                            ' one overlay the stored values, but a column placed before HIN_CD in
                            ' the file would be overwritten. HIN_CD therefore has to come before
                            ' any column whose value is meant to be kept.
                            If rtn < 0 Then
                                Exit Try
                            End If

                        ElseIf rtn = -150 Then
                            '存在しない場合(新規追加可能なデータ)
                            m_existMyRec = False
                        Else
                            '取得に問題が発生した場合
                            Exit Try
                        End If

                    ' Half-width single quotes become ’, and the text is passed to Com06_StrCut
                    ' with a limit of 40, the figure the item list shows. Unlike HIN_CD, a long
                    ' value is cut to fit rather than rejected, and a blank value is allowed.
                    Case ImportItemId.HIN_KM

                        StrVal = StrVal.Replace("'", "’")

                        StrVal = Com06.Com06_StrCut(StrVal,
                                              40,
                                              "L",
                                              False)
                        PO_Struct.KM = StrVal
                    Case ImportItemId.HIN_NM
                        strErrLead = "品名  (" & (arrCnt + 1).ToString & "列目) "

                        '必須
                        If StrVal = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strErrLead & "は必ず値を指定してください"
                            Exit Try
                        End If

                        StrVal = StrVal.Replace("'", "’")

                        StrVal = Com06.Com06_StrCut(StrVal,
                                              40,
                                              "L",
                                              False)
                        '品名は必須
                        PO_Struct.NM1 = StrVal

                        ' When HIN_RM is not mapped, the short name is taken from the name, cut
                        ' with a limit of 20, but only while it still holds the placeholder or is
                        ' blank. On an update, a short name already stored and loaded by GetOneHin
                        ' is therefore kept.
                        If (m_existIdRm = False) Then
                            If PO_Struct.RM.Trim = "(名称なし)" Or PO_Struct.RM.Trim = "" Then
                                PO_Struct.RM = Com06.Com06_StrCut(StrVal,
                                                              20,
                                                              "L",
                                                              False)
                            End If

                        End If

                    Case ImportItemId.HIN_NM2
                        StrVal = StrVal.Replace("'", "’")

                        StrVal = Com06.Com06_StrCut(StrVal,
                                              40,
                                              "L",
                                              False)
                        PO_Struct.NM2 = StrVal

                    Case ImportItemId.HIN_RM
                        '必須
                        strErrLead = "商品略名  (" & (arrCnt + 1).ToString & "列目) "
                        If StrVal = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strErrLead & "は必ず値を指定してください"
                            Exit Try
                        End If

                        StrVal = StrVal.Replace("'", "’")

                        StrVal = Com06.Com06_StrCut(StrVal,
                                              20,
                                              "L",
                                              False)
                        PO_Struct.RM = StrVal

                    ' A blank value is allowed and stored as blank, which clears a stored code on
                    ' update. A nonblank code must equal a trimmed CD in m_lstJigyou, which
                    ' GetOtherMaster loaded because this column is mapped.
                    Case ImportItemId.JIGYOU_CD
                        '任意 未入力許可
                        If StrVal <> "" Then
                            Dim CheckOK As Boolean = False
                            For dataCnt As Integer = 0 To m_lstJigyou.Count - 1
                                If m_lstJigyou(dataCnt).CD.Trim = StrVal Then
                                    CheckOK = True
                                    Exit For
                                End If
                            Next
                            If CheckOK = False Then
                                PO_ErrMsg = "事業所コード  (" & (arrCnt + 1).ToString & "列目)  に未登録のコードが指定されています" & "     値 = " & StrVal
                                Exit Try
                            End If

                        End If

                        PO_Struct.JIGYOU_CD = StrVal

                    Case ImportItemId.HIN_BNR_CD1
                        '必須
                        strErrLead = "商品分類コード１ (" & (arrCnt + 1).ToString & "列目)  "
                        If StrVal = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strErrLead & "は必ず値を指定してください"
                            Exit Try
                        End If


                        Dim CheckOK As Boolean = False
                        For dataCnt As Integer = 0 To m_lstHinBnr1.Count - 1
                            If m_lstHinBnr1(dataCnt).CD.Trim = StrVal Then
                                CheckOK = True
                                Exit For
                            End If
                        Next
                        If CheckOK = False Then
                            PO_ErrMsg = strErrLead & "に未登録のコードが指定されています" & "     値 = " & StrVal
                            Exit Try
                        End If

                        PO_Struct.HIN_BNR_CD1 = StrVal

                    ' CD2 and CD3 are stored here without checks. The hierarchy checks after the
                    ' loop validate them against the final CD1, whatever order the columns come
                    ' in.
                    Case ImportItemId.HIN_BNR_CD2
                        PO_Struct.HIN_BNR_CD2 = StrVal

                    Case ImportItemId.HIN_BNR_CD3
                        PO_Struct.HIN_BNR_CD3 = StrVal

                    Case ImportItemId.SYOKEIHI_FL

                        ' denCount is read from the structure before the value is checked, so for
                        ' an existing code it is the count GetOneHin loaded. A nonzero count
                        ' rejects this column even if the file repeats the stored value. Only '1'
                        ' or '0' is then accepted.
                        If PO_Struct.denCount <> 0 Then
                            PO_ErrMsg = "伝票で１件以上使用している場合は、諸経費区分  (" & (arrCnt + 1).ToString & "列目)  を変更できません "
                            Exit Try
                        End If
                        If StrVal <> "1" And StrVal <> "0" Then
                            PO_ErrMsg = "諸経費区分  (" & (arrCnt + 1).ToString & "列目)  に「1」「0」以外の値が指定されています" & "     値 = " & StrVal
                            Exit Try
                        End If

                        PO_Struct.SYOKEIHI_FL = CInt(StrVal)

                    Case ImportItemId.BUGYO_KARI_KMK
                        '諸経費選択時必須 未入力許可(基本真の時入れる)
                        strErrLead = "奉行_借方科目 (" & (arrCnt + 1).ToString & "列目)  "

                        '半角4文字(固定長)
                        If EnMode.GetByteCount(StrVal) <> StrVal.Length Then
                            PO_ErrMsg = strErrLead & "に全角文字が入っています"
                            Exit Try
                        End If

                        If StrVal.Length > 4 Then
                            PO_ErrMsg = strErrLead & "が" & 4 & "ﾊﾞｲﾄを超えています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        PO_Struct.BUGYO_KARI_KMK = StrVal
                    Case ImportItemId.BUGYO_KARI_HJO_FL
                        '諸経費選択時必須 未入力許可(基本真の時入れる)

                        If StrVal <> "1" And StrVal <> "0" Then
                            PO_ErrMsg = "奉行_借方補助使用ﾌﾗｸﾞ  (" & (arrCnt + 1).ToString & "列目)  に「1」「0」以外の値が指定されています" & "     値 = " & StrVal
                            Exit Try
                        End If

                        PO_Struct.BUGYO_KARI_HJO_FL = CInt(StrVal)
                    Case ImportItemId.BUGYO_KARI_HJO
                        '任意 未入力許可
                        strErrLead = "奉行_補助科目 (" & (arrCnt + 1).ToString & "列目)  "
                        '半角4(任意)
                        If EnMode.GetByteCount(StrVal) <> StrVal.Length Then
                            PO_ErrMsg = strErrLead & "に全角文字が入っています"
                            Exit Try
                        End If

                        If StrVal.Length > 4 Then
                            PO_ErrMsg = strErrLead & "が" & 4 & "ﾊﾞｲﾄを超えています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        PO_Struct.BUGYO_KARI_HJO = StrVal
                    Case ImportItemId.YAYOI_KARI_KMK
                        '諸経費選択時必須 未入力許可(基本真の時入れる)
                        strErrLead = "弥生_借方科目 (" & (arrCnt + 1).ToString & "列目)  "

                        If StrVal.Length > 24 Then
                            PO_ErrMsg = strErrLead & "が" & 24 & "ﾊﾞｲﾄを超えています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        PO_Struct.YAYOI_KARI_KMK = StrVal
                    Case ImportItemId.YAYOI_KARI_HJO_FL
                        '諸経費選択時必須 未入力許可(基本真の時入れる)

                        If StrVal <> "1" And StrVal <> "0" Then
                            PO_ErrMsg = "弥生_借方補助使用ﾌﾗｸﾞ  (" & (arrCnt + 1).ToString & "列目)  に「1」「0」以外の値が指定されています" & "     値 = " & StrVal
                            Exit Try
                        End If

                        PO_Struct.YAYOI_KARI_HJO_FL = CInt(StrVal)
                    Case ImportItemId.YAYOI_KARI_HJO
                        '任意 未入力許可
                        strErrLead = "弥生_補助科目 (" & (arrCnt + 1).ToString & "列目)  "

                        '半角24文字 全角添加不要(任意)
                        If StrVal.Length > 24 Then
                            PO_ErrMsg = strErrLead & "が" & 24 & "ﾊﾞｲﾄを超えています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        PO_Struct.YAYOI_KARI_HJO = StrVal
                    Case ImportItemId.ZAIKO_YOUHI
                        '必須
                        If StrVal <> "不要" And StrVal <> "必要" Then
                            PO_ErrMsg = "在庫管理要否  (" & (arrCnt + 1).ToString & "列目)  に「不要」「必要」以外の値が指定されています" & "     値 = " & StrVal
                            Exit Try
                        End If
                        If StrVal = "必要" Then
                            PO_Struct.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need
                        Else
                            PO_Struct.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
                        End If
                    Case ImportItemId.TUISEKI_FL
                        '必須 1or0
                        If StrVal <> "1" And StrVal <> "0" Then
                            PO_ErrMsg = "追跡番号使用ﾌﾗｸﾞ  (" & (arrCnt + 1).ToString & "列目)  に「" & 1 & "」「" & 0 & "」以外の値が指定されています" & "     値 = " & StrVal
                            Exit Try
                        End If
                        PO_Struct.TUISEKI_FL = CInt(StrVal)

                    Case ImportItemId.KAKERITU_YOUHI
                        '必須
                        If StrVal <> "不要" And StrVal <> "必要" Then
                            PO_ErrMsg = "掛率使用要否  (" & (arrCnt + 1).ToString & "列目)  に「不要」「必要」以外の値が指定されています" & "     値 = " & StrVal
                            Exit Try
                        End If
                        If StrVal = "必要" Then
                            PO_Struct.KAKERITU_YOUHI = FKDef.genmKakerituYouhi.Need
                        Else
                            PO_Struct.KAKERITU_YOUHI = FKDef.genmKakerituYouhi.NotNeed
                        End If
                    Case ImportItemId.SYUTOKU_YMD
                        '任意 未入力許可
                        If StrVal <> "" Then
                            If Com06.Com06_CheckYmd(StrVal) <> 0 Then
                                PO_ErrMsg = "取得日 (" & (arrCnt + 1).ToString & "列目)  が正しい日付ではありません" & "     値 = " & StrVal
                                Exit Try
                            End If
                        End If

                        PO_Struct.SYUTOKU_YMD = StrVal
                    Case ImportItemId.SYUTOKU_KIN

                        ' IsNumeric rejects a blank cell, so once this column is mapped every line
                        ' needs a value. The decimal bounds are 0 to 99999999999, so '-1' and
                        ' '100000000000' both fail. The field receives the text, not the converted
                        ' decimal.
                        strErrLead = "取得価格 (" & (arrCnt + 1).ToString & "列目)  "

                        If IsNumeric(StrVal) = False Then
                            PO_ErrMsg = strErrLead & "が数値ではありません" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        If CDec(StrVal) < 0 Or CDec(StrVal) > 99999999999D Then
                            PO_ErrMsg = strErrLead & "が範囲外(0～" & 99999999999D & ")です" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If
                        PO_Struct.SYUTOKU_KIN = StrVal

                    Case ImportItemId.TAIYO_NENSU
                        ' The check is on the decimal value, so '12.5' passes the 0 to 999 range
                        ' and is assigned as text; a blank cell fails IsNumeric.
                        strErrLead = "耐用年数 (" & (arrCnt + 1).ToString & "列目)  "

                        If IsNumeric(StrVal) = False Then
                            PO_ErrMsg = strErrLead & "が数値ではありません" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        If CDec(StrVal) < 0 Or CDec(StrVal) > 999 Then
                            PO_ErrMsg = strErrLead & "が範囲外(0～999)です" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If
                        PO_Struct.TAIYO_NENSU = StrVal
                    Case ImportItemId.HIN_SYU_CD
                        '必須
                        strErrLead = "商品種別  (" & (arrCnt + 1).ToString & "列目) "
                        If StrVal = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strErrLead & "は必ず値を指定してください"
                            Exit Try
                        End If


                        Dim CheckOK As Boolean = False
                        For dataCnt As Integer = 0 To m_lstHinSyu.Count - 1
                            If m_lstHinSyu(dataCnt).CD.Trim = StrVal Then
                                CheckOK = True
                                Exit For
                            End If
                        Next
                        If CheckOK = False Then
                            PO_ErrMsg = "商品種別 (" & (arrCnt + 1).ToString & "列目)  に未登録のコードが指定されています" & "     値 = " & StrVal
                            Exit Try
                        End If

                        PO_Struct.HIN_SYU_CD = StrVal
                    Case ImportItemId.HIN_KBN1
                        '任意 未入力許可
                        strErrLead = "商品区分１ " & " (" & (arrCnt + 1).ToString & "列目)  "


                        If EnMode.GetByteCount(StrVal) <> StrVal.Length Then
                            PO_ErrMsg = strErrLead & "に全角文字が入っています"
                            Exit Try
                        End If

                        If StrVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strErrLead & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        StrVal = Com06.Com06_StrCut(StrVal, 1, "L", False)

                        PO_Struct.HIN_KBN1 = StrVal
                    Case ImportItemId.HIN_KBN2
                        '任意 未入力許可
                        strErrLead = "商品区分２  (" & (arrCnt + 1).ToString & "列目)  "


                        If EnMode.GetByteCount(StrVal) <> StrVal.Length Then
                            PO_ErrMsg = strErrLead & "に全角文字が入っています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        If StrVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strErrLead & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        StrVal = Com06.Com06_StrCut(StrVal, 1, "L", False)
                        PO_Struct.HIN_KBN2 = StrVal
                    Case ImportItemId.HIN_KBN3
                        '任意 未入力許可
                        strErrLead = "商品区分３  (" & (arrCnt + 1).ToString & "列目)  "

                        If EnMode.GetByteCount(StrVal) <> StrVal.Length Then
                            PO_ErrMsg = strErrLead & "に全角文字が入っています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        If StrVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strErrLead & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        StrVal = Com06.Com06_StrCut(StrVal, 1, "L", False)
                        PO_Struct.HIN_KBN3 = StrVal
                    Case ImportItemId.HIN_KBN4
                        '任意 未入力許可
                        strErrLead = "商品区分４  (" & (arrCnt + 1).ToString & "列目)  "

                        If EnMode.GetByteCount(StrVal) <> StrVal.Length Then
                            PO_ErrMsg = strErrLead & "に全角文字が入っています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        If StrVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strErrLead & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        StrVal = Com06.Com06_StrCut(StrVal, 1, "L", False)
                        PO_Struct.HIN_KBN4 = StrVal
                    Case ImportItemId.HIN_KBN5
                        '任意 未入力許可
                        strErrLead = "商品区分５  (" & (arrCnt + 1).ToString & "列目)  "

                        If EnMode.GetByteCount(StrVal) <> StrVal.Length Then
                            PO_ErrMsg = strErrLead & "に全角文字が入っています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        If StrVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strErrLead & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        StrVal = Com06.Com06_StrCut(StrVal, 1, "L", False)
                        PO_Struct.HIN_KBN5 = StrVal

                    Case ImportItemId.KAZEI_URICD
                        '必須
                        strErrLead = "課税区分売上ｺｰﾄﾞ  (" & (arrCnt + 1).ToString & "列目)  "
                        If StrVal = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strErrLead & "は必ず値を指定してください"
                            Exit Try
                        End If


                        Dim CheckOK As Boolean = False
                        For dataCnt As Integer = 0 To m_lstKazei.Count - 1
                            If m_lstKazei(dataCnt).ZEIBUN = 1 And
                               m_lstKazei(dataCnt).KAZEI.Trim = StrVal Then
                                CheckOK = True
                                Exit For
                            End If
                        Next
                        If CheckOK = False Then
                            PO_ErrMsg = strErrLead & "に未登録のコードが指定されています" & "     値 = " & StrVal
                            Exit Try
                        End If

                        PO_Struct.KAZEI_URICD = StrVal
                    Case ImportItemId.KAZEI_SIRCD
                        '必須
                        strErrLead = "課税区分仕入ｺｰﾄﾞ  (" & (arrCnt + 1).ToString & "列目)  "
                        If StrVal = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strErrLead & "は必ず値を指定してください"
                            Exit Try
                        End If


                        Dim CheckOK As Boolean = False
                        For dataCnt As Integer = 0 To m_lstKazei.Count - 1
                            If m_lstKazei(dataCnt).ZEIBUN = 2 And
                               m_lstKazei(dataCnt).KAZEI.Trim = StrVal Then
                                CheckOK = True
                                Exit For
                            End If
                        Next
                        If CheckOK = False Then
                            PO_ErrMsg = strErrLead & "に未登録のコードが指定されています" & "     値 = " & StrVal
                            Exit Try
                        End If

                        PO_Struct.KAZEI_SIRCD = StrVal
                    Case ImportItemId.TANA_HOU
                        '必須

                        If StrVal <> CStr(FKDef.genmTanaHou.LastSir) Then
                            ' Accepted only when the text equals CStr of one of the two enum
                            ' members. The comparison is on text, so a zero-padded form of a valid
                            ' number fails, and a blank cell fails as well.
                            If StrVal <> CStr(FKDef.genmTanaHou.ZaikoTnk) Then
                                PO_ErrMsg = "棚卸評価法  (" & (arrCnt + 1).ToString & "列目)  に " & FKDef.genmTanaHou.LastSir & ", " & FKDef.genmTanaHou.ZaikoTnk & " 以外の値が指定されています" _
                                                        & "     値 = " & StrVal
                                Exit Try
                            End If
                        End If

                        PO_Struct.TANA_HOU = StrVal

                    Case ImportItemId.GENKA_HOU
                        '必須
                        If StrVal <> CStr(FKDef.genmGenkaHou.StandardCost) Then
                            If StrVal <> CStr(FKDef.genmGenkaHou.LastSir) Then

                                PO_ErrMsg = "販売原価計算法  (" & (arrCnt + 1).ToString & "列目)  に " & FKDef.genmGenkaHou.StandardCost & ", " & FKDef.genmGenkaHou.LastSir & ",  以外の値が指定されています" _
                                                        & "     値 = " & StrVal
                                Exit Try
                            End If
                        End If

                        PO_Struct.GENKA_HOU = StrVal

                    ' Every ID from HGEN_TNK_NUKI through URI_TNK4_KOMI shares this branch. The
                    ' first inner Select only picks the label for the message, and the checks
                    ' after it apply the same rule of 0 to 999999999. The last Select routes the
                    ' text to the matching field. A blank cell fails IsNumeric.
                    Case ImportItemId.HGEN_TNK_NUKI To ImportItemId.URI_TNK4_KOMI
                        '必須or任意 未入力許可(項目によって使い分け)

                        strErrLead = ""

                        Select Case m_arrID(arrCnt)
                            Case ImportItemId.HGEN_TNK_NUKI
                                strErrLead = "[販売]標準原価単価(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.HSIR_TNK_NUKI
                                strErrLead = "[販売]標準仕入単価(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.HSIR_TNK_KOMI
                                strErrLead = "[販売]標準仕入単価(税込)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.HURI_TNK_NUKI
                                strErrLead = "[販売]標準売上単価(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.HURI_TNK_KOMI
                                strErrLead = "[販売]標準売上単価(税込)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK1_NUKI
                                strErrLead = "[販売]売上単価１(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK1_KOMI
                                strErrLead = "[販売]売上単価１(税込)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK2_NUKI
                                strErrLead = "[販売]売上単価２(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK2_KOMI
                                strErrLead = "[販売]売上単価２(税込)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK3_NUKI
                                strErrLead = "[販売]売上単価３(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK3_KOMI
                                strErrLead = "[販売]売上単価３(税込)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK4_NUKI
                                strErrLead = "[販売]売上単価４(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK4_KOMI
                                strErrLead = "[販売]売上単価４(税込)  (" & (arrCnt + 1).ToString & "列目)  "
                        End Select

                        If IsNumeric(StrVal) = False Then
                            PO_ErrMsg = strErrLead & "が数値ではありません" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        ' For example, '1200.5' passes and is stored as the text '1200.5', while
                        ' '1000000000' is above the upper bound and stops the line.
                        If CDec(StrVal) < 0 Or CDec(StrVal) > 999999999 Then
                            PO_ErrMsg = strErrLead & "が範囲外(0～" & 999999999 & ")です" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        Select Case m_arrID(arrCnt)

                            Case ImportItemId.HGEN_TNK_NUKI
                                PO_Struct.HGEN_TNK_NUKI = StrVal
                            Case ImportItemId.HSIR_TNK_NUKI
                                PO_Struct.HSIR_TNK_NUKI = StrVal
                            Case ImportItemId.HSIR_TNK_KOMI
                                PO_Struct.HSIR_TNK_KOMI = StrVal
                            Case ImportItemId.HURI_TNK_NUKI
                                PO_Struct.HURI_TNK_NUKI = StrVal
                            Case ImportItemId.HURI_TNK_KOMI
                                PO_Struct.HURI_TNK_KOMI = StrVal
                            Case ImportItemId.URI_TNK1_NUKI
                                PO_Struct.URI_TNK1_NUKI = StrVal
                            Case ImportItemId.URI_TNK1_KOMI
                                PO_Struct.URI_TNK1_KOMI = StrVal
                            Case ImportItemId.URI_TNK2_NUKI
                                PO_Struct.URI_TNK2_NUKI = StrVal
                            Case ImportItemId.URI_TNK2_KOMI
                                PO_Struct.URI_TNK2_KOMI = StrVal
                            Case ImportItemId.URI_TNK3_NUKI
                                PO_Struct.URI_TNK3_NUKI = StrVal
                            Case ImportItemId.URI_TNK3_KOMI
                                PO_Struct.URI_TNK3_KOMI = StrVal
                            Case ImportItemId.URI_TNK4_NUKI
                                PO_Struct.URI_TNK4_NUKI = StrVal
                            Case ImportItemId.URI_TNK4_KOMI
                                PO_Struct.URI_TNK4_KOMI = StrVal
                        End Select

                    ' The same rule for the rental price block. Both range branches depend on the
                    ' enum numbers, so reordering the members changes which IDs fall into each
                    ' block.
                    Case ImportItemId.HGEN_TNK_NUKI_RENT To ImportItemId.URI_TNK4_KOMI_RENT
                        '必須or任意 未入力許可(項目によって使い分け)

                        strErrLead = ""

                        Select Case m_arrID(arrCnt)
                            Case ImportItemId.HGEN_TNK_NUKI_RENT
                                strErrLead = "[ﾚﾝﾀﾙ]標準原価単価(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.HSIR_TNK_NUKI_RENT
                                strErrLead = "[ﾚﾝﾀﾙ]標準仕入単価(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.HSIR_TNK_KOMI_RENT
                                strErrLead = "[ﾚﾝﾀﾙ]標準仕入単価(税込)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.HURI_TNK_NUKI_RENT
                                strErrLead = "[ﾚﾝﾀﾙ]標準売上単価(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.HURI_TNK_KOMI_RENT
                                strErrLead = "[ﾚﾝﾀﾙ]標準売上単価(税込)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK1_NUKI_RENT
                                strErrLead = "[ﾚﾝﾀﾙ]売上単価１(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK1_KOMI_RENT
                                strErrLead = "[ﾚﾝﾀﾙ]売上単価１(税込)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK2_NUKI_RENT
                                strErrLead = "[ﾚﾝﾀﾙ]売上単価２(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK2_KOMI_RENT
                                strErrLead = "[ﾚﾝﾀﾙ]売上単価２(税込)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK3_NUKI_RENT
                                strErrLead = "[ﾚﾝﾀﾙ]売上単価３(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK3_KOMI_RENT
                                strErrLead = "[ﾚﾝﾀﾙ]売上単価３(税込)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK4_NUKI_RENT
                                strErrLead = "[ﾚﾝﾀﾙ]売上単価４(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.URI_TNK4_KOMI_RENT
                                strErrLead = "[ﾚﾝﾀﾙ]売上単価４(税込)  (" & (arrCnt + 1).ToString & "列目)  "
                        End Select

                        If IsNumeric(StrVal) = False Then
                            PO_ErrMsg = strErrLead & "が数値ではありません" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        If CDec(StrVal) < 0 Or CDec(StrVal) > 999999999 Then
                            PO_ErrMsg = strErrLead & "が範囲外(0～" & 999999999 & ")です" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        Select Case m_arrID(arrCnt)

                            Case ImportItemId.HGEN_TNK_NUKI_RENT
                                PO_Struct.HGEN_TNK_NUKI_RENT = StrVal
                            Case ImportItemId.HSIR_TNK_NUKI_RENT
                                PO_Struct.HSIR_TNK_NUKI_RENT = StrVal
                            Case ImportItemId.HSIR_TNK_KOMI_RENT
                                PO_Struct.HSIR_TNK_KOMI_RENT = StrVal
                            Case ImportItemId.HURI_TNK_NUKI_RENT
                                PO_Struct.HURI_TNK_NUKI_RENT = StrVal
                            Case ImportItemId.HURI_TNK_KOMI_RENT
                                PO_Struct.HURI_TNK_KOMI_RENT = StrVal
                            Case ImportItemId.URI_TNK1_NUKI_RENT
                                PO_Struct.URI_TNK1_NUKI_RENT = StrVal
                            Case ImportItemId.URI_TNK1_KOMI_RENT
                                PO_Struct.URI_TNK1_KOMI_RENT = StrVal
                            Case ImportItemId.URI_TNK2_NUKI_RENT
                                PO_Struct.URI_TNK2_NUKI_RENT = StrVal
                            Case ImportItemId.URI_TNK2_KOMI_RENT
                                PO_Struct.URI_TNK2_KOMI_RENT = StrVal
                            Case ImportItemId.URI_TNK3_NUKI_RENT
                                PO_Struct.URI_TNK3_NUKI_RENT = StrVal
                            Case ImportItemId.URI_TNK3_KOMI_RENT
                                PO_Struct.URI_TNK3_KOMI_RENT = StrVal
                            Case ImportItemId.URI_TNK4_NUKI_RENT
                                PO_Struct.URI_TNK4_NUKI_RENT = StrVal
                            Case ImportItemId.URI_TNK4_KOMI_RENT
                                PO_Struct.URI_TNK4_KOMI_RENT = StrVal
                        End Select

                    ' Covers three IDs; the Case Else label in the inner Select is reached only by
                    ' ZAIKO_TNK_NUKI.
                    Case ImportItemId.MESSON_TNK_NUKI To ImportItemId.ZAIKO_TNK_NUKI
                        strErrLead = ""

                        Select Case m_arrID(arrCnt)
                            Case ImportItemId.MESSON_TNK_NUKI
                                strErrLead = "滅損単価(税抜)  (" & (arrCnt + 1).ToString & "列目)  "

                            Case ImportItemId.MESSON_TNK_KOMI
                                strErrLead = "滅損単価(税込)  (" & (arrCnt + 1).ToString & "列目)  "
                            Case Else
                                strErrLead = "在庫単価(税抜)  (" & (arrCnt + 1).ToString & "列目)  "
                        End Select

                        If IsNumeric(StrVal) = False Then
                            PO_ErrMsg = strErrLead & "が数値ではありません" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        If CDec(StrVal) < 0 Or CDec(StrVal) > 999999999 Then
                            PO_ErrMsg = strErrLead & "が範囲外(0～" & 999999999 & ")です" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        Select Case m_arrID(arrCnt)

                            Case ImportItemId.MESSON_TNK_NUKI
                                PO_Struct.MESSON_TNK_NUKI = StrVal
                            Case ImportItemId.MESSON_TNK_KOMI
                                PO_Struct.MESSON_TNK_KOMI = StrVal
                            Case ImportItemId.ZAIKO_TNK_NUKI
                                PO_Struct.ZAIKO_TNK_NUKI = StrVal
                        End Select

                    Case ImportItemId.TANI_NM
                        '任意 未入力許可

                        '基本は半角4(固定長)
                        StrVal = StrVal.Replace("'", "’")

                        StrVal = Com06.Com06_StrCut(StrVal, 4, "L", False)
                        PO_Struct.TANI_NM = StrVal
                    Case ImportItemId.TOKSK_CD
                        '任意 未入力許可
                        If StrVal <> "" Then
                            Dim CheckOK As Boolean = False
                            For dataCnt As Integer = 0 To m_lstToksk.Count - 1
                                If m_lstToksk(dataCnt).CD.Trim = StrVal Then
                                    CheckOK = True
                                    Exit For
                                End If
                            Next
                            If CheckOK = False Then
                                PO_ErrMsg = "得意先ｺｰﾄﾞ  (" & (arrCnt + 1).ToString & "列目)  に未登録のコードが指定されています" & "     値 = " & StrVal
                                Exit Try
                            End If
                        End If
                        PO_Struct.TOKSK_CD = StrVal
                    Case ImportItemId.SIRSK_CD
                        '任意 未入力許可
                        If StrVal <> "" Then
                            Dim CheckOK As Boolean = False
                            For dataCnt As Integer = 0 To m_lstSirsk.Count - 1
                                If m_lstSirsk(dataCnt).CD.Trim = StrVal Then
                                    CheckOK = True
                                    Exit For
                                End If
                            Next
                            If CheckOK = False Then
                                PO_ErrMsg = "仕入先ｺｰﾄﾞ  (" & (arrCnt + 1).ToString & "列目)  に未登録のコードが指定されています" & "     値 = " & StrVal
                                Exit Try
                            End If
                        End If

                        PO_Struct.SIRSK_CD = StrVal
                    Case ImportItemId.LEAD_TIME

                        ' IsNumeric accepts decimals, and CInt rounds halves to the nearest even
                        ' number, so '2.5' is checked and stored as 2 and '3.5' as 4. A number
                        ' beyond the Integer range makes CInt throw, and the Catch reports the
                        ' exception text.
                        strErrLead = "リードタイム  (" & (arrCnt + 1).ToString & "列目)  "
                        If IsNumeric(StrVal) = False Then
                            PO_ErrMsg = strErrLead & "が数値ではありません" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        If CInt(StrVal) < 0 Or CInt(StrVal) > 9999 Then
                            PO_ErrMsg = strErrLead & "が範囲外です(指定可能範囲　0～" & 9999 & ")" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        PO_Struct.LEAD_TIME = CInt(StrVal)
                    Case ImportItemId.HIRI_SUR
                        ' The range check uses CInt but the stored value uses CDec. For example,
                        ' '12.6' is checked as 13 and stored as 12.6, and '999999.4' passes
                        ' because it rounds to 999999.
                        strErrLead = "標準入数  (" & (arrCnt + 1).ToString & "列目)  "
                        If IsNumeric(StrVal) = False Then
                            PO_ErrMsg = strErrLead & "が数値ではありません" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        If CInt(StrVal) < 0 Or CInt(StrVal) > 999999 Then
                            PO_ErrMsg = strErrLead & "が範囲外です(指定可能範囲　0～" & 999999 & ")" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        PO_Struct.HIRI_SUR = CDec(StrVal)
                    Case ImportItemId.TANI_JUR
                        ' The same pattern as the previous column: the bound of 0 to 9999999 is
                        ' tested on the rounded Integer, while the decimal value is what gets
                        ' stored.
                        strErrLead = "単位重量  (" & (arrCnt + 1).ToString & "列目)  "

                        If IsNumeric(StrVal) = False Then
                            PO_ErrMsg = strErrLead & "が数値ではありません" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        If CInt(StrVal) < 0 Or CInt(StrVal) > 9999999D Then
                            PO_ErrMsg = strErrLead & "が範囲外です(指定可能範囲　0～" & 9999999D & ")" &
                                        "     値 = " & StrVal
                            Exit Try
                        End If

                        PO_Struct.TANI_JUR = CDec(StrVal)
                    Case ImportItemId.KNG_HSU_FL
                        '必須
                        If StrVal <> CStr(FKDef.genmKngHsuFl.Down) Then
                            If StrVal <> CStr(FKDef.genmKngHsuFl.Up) Then
                                If StrVal <> CStr(FKDef.genmKngHsuFl.UpDown) Then
                                    PO_ErrMsg = "金額端数区分  (" & (arrCnt + 1).ToString & "列目)  に " & FKDef.genmKngHsuFl.Down & ", " & FKDef.genmKngHsuFl.Up & ", " & FKDef.genmKngHsuFl.UpDown & " 以外の値が指定されています" & "     値 = " & StrVal
                                    Exit Try

                                End If
                            End If
                        End If

                        PO_Struct.KNG_HSU_FL = StrVal

                    Case ImportItemId.GAZO_PATH
                        '任意 未入力許可

                        StrVal = StrVal.Replace("'", "’")

                        StrVal = Com06.Com06_StrCut(StrVal, 500, "L", False)

                        PO_Struct.GAZO_PATH = StrVal

                    Case ImportItemId.HAN_BNR_FL
                        '必須
                        If StrVal <> CStr(FKDef.genmHanBnrFl.Hanbai) And
                           StrVal <> CStr(FKDef.genmHanBnrFl.Syuri) And
                           StrVal <> CStr(FKDef.genmHanBnrFl.Setuei) And
                           StrVal <> CStr(FKDef.genmHanBnrFl.Untin) And
                           StrVal <> CStr(FKDef.genmHanBnrFl.Rental) Then

                            PO_ErrMsg = "販売分類  (" & (arrCnt + 1).ToString & "列目)  に 0～4 以外の値が指定されています" &
                                        "     値 = " & StrVal

                            Exit Try

                        End If

                        PO_Struct.HAN_BNR_FL = StrVal

                    Case ImportItemId.COMMENT
                        '任意 未入力許可
                        StrVal = StrVal.Replace("'", "’")


                        StrVal = Com06.Com06_StrCut(StrVal, 500, "L", False)

                        PO_Struct.COMMENT = StrVal

                    Case ImportItemId.SIYO_KBN
                        ' Only the text forms of SiyoOff and SiyoOn are accepted; a blank cell
                        ' stops the line.
                        If StrVal <> CStr(FKDef.genmSiyoKbn.SiyoOff) And
                           StrVal <> CStr(FKDef.genmSiyoKbn.SiyoOn) Then

                            PO_ErrMsg = "使用区分  (" & (arrCnt + 1).ToString & "列目)  に " & FKDef.genmSiyoKbn.SiyoOff & ", " & FKDef.genmSiyoKbn.SiyoOn & " 以外の値が指定されています" &
                                        "     値 = " & StrVal
                            Exit Try

                        End If

                        PO_Struct.SIYO_KBN = StrVal


                    Case ImportItemId.BIKOU
                        '任意 未入力許可
                        StrVal = Com06.Com06_StrCut(StrVal, 40, "L", False)

                        PO_Struct.BIKOU = StrVal


                    Case ImportItemId.BIKOU2
                        '任意 未入力許可
                        StrVal = Com06.Com06_StrCut(StrVal, 40, "L", False)

                        PO_Struct.BIKOU2 = StrVal


                    Case ImportItemId.BIKOU3
                        '任意 未入力許可
                        StrVal = Com06.Com06_StrCut(StrVal, 40, "L", False)

                        PO_Struct.BIKOU3 = StrVal


                    Case Else
                        ' Reached for an ID with no branch above, such as ListEnd or a new enum
                        ' member not yet handled here. The line fails instead of silently dropping
                        ' the column.
                        PO_ErrMsg = "指定された項目IDが定義されていません"
                        Exit Try
                End Select
            Next

            ' The hierarchy checks run after all columns, so they see the final CD1 (mapped or
            ' default) and CD2. A blank CD2 skips this check, and a nonzero return from
            ' FK02_Search_HinBnr2 is treated as CD2 not belonging to CD1.
            If PO_Struct.HIN_BNR_CD2.Trim <> "" Then

                rtn = FK02.FK02_Search_HinBnr2(PO_Struct.HIN_BNR_CD1, PO_Struct.HIN_BNR_CD2, False)

                If rtn <> 0 Then

                    ' The search call leaves its result in FK02.gusrFK02_HinBnr,
                    ' so BNR_NM must be read right after the matching call.
                    FK02.FK02_Search_HinBnr1(PO_Struct.HIN_BNR_CD1, False)

                    Dim BnrNm As String = FK02.gusrFK02_HinBnr.BNR_NM

                    PO_ErrMsg = FK01.gstrHIN_BNR2 & " [" & PO_Struct.HIN_BNR_CD2 & "] は " _
                                    & FK01.gstrHIN_BNR1 & " [" & PO_Struct.HIN_BNR_CD1 & " " & BnrNm & "] に属していません"

                    Exit Try

                End If

            End If

            If PO_Struct.HIN_BNR_CD3.Trim <> "" Then

                ' CD3 is checked against both CD1 and CD2, even when CD2 is blank. On failure, the
                ' names of both parents are fetched only to build the message.
                rtn = FK02.FK02_Search_HinBnr3(PO_Struct.HIN_BNR_CD1, PO_Struct.HIN_BNR_CD2, PO_Struct.HIN_BNR_CD3, False)

                If rtn <> 0 Then
                    FK02.FK02_Search_HinBnr1(PO_Struct.HIN_BNR_CD1, False)
                    Dim BnrNm1 As String = FK02.gusrFK02_HinBnr.BNR_NM
                    FK02.FK02_Search_HinBnr2(PO_Struct.HIN_BNR_CD1, PO_Struct.HIN_BNR_CD2, False)
                    Dim BnrNm2 As String = FK02.gusrFK02_HinBnr.BNR_NM
                    PO_ErrMsg = FK01.gstrHIN_BNR3 & " [" & PO_Struct.HIN_BNR_CD3 & "] は " & vbCrLf _
                                    & FK01.gstrHIN_BNR1 & " [" & PO_Struct.HIN_BNR_CD1 & " " & BnrNm1 & "]" _
                                    & " " & FK01.gstrHIN_BNR2 & " [" & PO_Struct.HIN_BNR_CD2 & " " & BnrNm2 & "] に属していません"

                    Exit Try

                End If

            End If


            ' The debit account fields are cleared unless gunyMIHARAI_OPTION is Ari and
            ' SYOKEIHI_FL is nonzero, so values supplied for other products are discarded rather
            ' than rejected. This runs after the loop because SYOKEIHI_FL and the account columns
            ' may arrive in any order.
            If FK01.gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari OrElse PO_Struct.SYOKEIHI_FL = 0 Then
                '諸経費使用なしの場合または諸経費商品ではない場合には、借方科目・補助を全て初期化する
                'Fk05_ONdatabase.奉行に対応している場合
                PO_Struct.BUGYO_KARI_KMK = ""
                PO_Struct.BUGYO_KARI_HJO_FL = 0
                PO_Struct.BUGYO_KARI_HJO = ""
                '以下Fk05_ONdatabase.弥生に対応している場合
                PO_Struct.YAYOI_KARI_KMK = ""
                PO_Struct.YAYOI_KARI_HJO_FL = 0
                PO_Struct.YAYOI_KARI_HJO = ""
            ElseIf FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then

                ' With SYOKEIHI_FL = 1, the debit account of the selected accounting software
                ' (Bugyo_i or Yayoi) is mandatory; the account of the other software is left as
                ' read.
                If PO_Struct.SYOKEIHI_FL = 1 Then

                    '諸経費使用が指定されている上で諸経費商品として規定する場合
                    '借方科目の指定が必須
                    'Fk05_ONdatabase.奉行に対応している場合
                    If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i AndAlso PO_Struct.BUGYO_KARI_KMK.Trim = "" Then
                        PO_ErrMsg = "諸経費商品（諸経費区分＝１）の場合、借方科目を必ず指定してください"
                        Exit Try
                    End If
                    '以下Fk05_ONdatabase.弥生に対応している場合
                    If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi AndAlso PO_Struct.YAYOI_KARI_KMK.Trim = "" Then
                        PO_ErrMsg = "諸経費商品（諸経費区分＝１）の場合、借方科目を必ず指定してください"
                        Exit Try
                    End If
                Else
                    '諸経費商品でない場合借方科目は設定させない
                    PO_Struct.BUGYO_KARI_KMK = ""
                    PO_Struct.YAYOI_KARI_KMK = ""
                End If
                '借方補助使用ﾌﾗｸﾞは、選択されている会計ソフトの補助使用フラグで
                'もう一方の会計ソフトの補助使用フラグを上書きする。

                If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                    '『Fk05_ONdatabase.弥生』の補助使用フラグに、『Fk05_ONdatabase.奉行』の補助使用フラグを上書き
                    PO_Struct.YAYOI_KARI_HJO_FL = PO_Struct.BUGYO_KARI_HJO_FL
                ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                    '『Fk05_ONdatabase.奉行』の補助使用フラグに、『Fk05_ONdatabase.弥生』の補助使用フラグを上書き
                    PO_Struct.BUGYO_KARI_HJO_FL = PO_Struct.YAYOI_KARI_HJO_FL
                End If

                '補助使用ﾌﾗｸﾞが1の場合は補助科目の設定を必須にする
                If ((FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i) AndAlso (PO_Struct.BUGYO_KARI_HJO_FL = 1 AndAlso PO_Struct.BUGYO_KARI_HJO.Trim = "")) OrElse
                    ((FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi) AndAlso (PO_Struct.YAYOI_KARI_HJO_FL = 1 AndAlso PO_Struct.YAYOI_KARI_HJO.Trim = "")) Then
                    ' The flag copy above must come first, so that both flags agree before these
                    ' checks. For example, with Yayoi selected, YAYOI_KARI_HJO_FL 1 and a blank
                    ' YAYOI_KARI_HJO stop the line here; with the flag at 0, both sub-accounts are
                    ' blanked below.
                    PO_ErrMsg = "補助使用ﾌﾗｸﾞ=1の場合、補助科目を必ず指定してください"
                    Exit Try
                End If

                '補助使用ﾌﾗｸﾞが0の場合は補助科目を未設定に変更
                If ((FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i) AndAlso (PO_Struct.BUGYO_KARI_HJO_FL = 0)) OrElse
                    ((FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi) AndAlso (PO_Struct.YAYOI_KARI_HJO_FL = 0)) Then
                    ' When the selected software's flag is 0, both sub-accounts are cleared, not
                    ' only that software's.
                    PO_Struct.BUGYO_KARI_HJO = ""
                    PO_Struct.YAYOI_KARI_HJO = ""
                End If

            End If
            ' Calls made earlier in this method, such as FncLockMyRec returning -150, may leave
            ' text in PO_ErrMsg. It is cleared so that a line that passes returns an empty
            ' message.
            PO_ErrMsg = ""

            If m_existMyRec = True Then
                ' An update refreshes only MNT_YMD and INPMAN, so the TRK_YMD loaded by GetOneHin
                ' is kept. A new record also gets TRK_YMD, and each timestamp comes from its own
                ' server-time call.
                PO_Struct.MNT_YMD = FK01.gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = FK01.gstrInpMan
            Else
                PO_Struct.MNT_YMD = FK01.gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = FK01.gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = FK01.gstrInpMan
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim frmTrace As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & frmTrace.GetMethod.ReflectedType.ToString & vbCrLf _
                & frmTrace.GetMethod.Name
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' マスタ更新を行う
    ''' </summary>
    ''' <param name="PI_Struct">商品マスタ(1行）</param>
    ''' <param name="PO_ErrMsg">処理内でエラーが発生した際に全容を返すメッセージ</param>
    ''' <returns>0で処理成功</returns>
    Private Function Kousin(ByRef PI_Struct As CLS_M52_Hin.gtypHin,
                                   ByRef PO_ErrMsg As String) As Integer
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            '１行単位で商品マスタに更新する

            If m_existMyRec = False Then
                ' The choice relies on m_existMyRec from the CheckDataLine call for this same
                ' line: False inserts and True updates. A counter is raised only after its call
                ' returns without a negative code.
                If m_clsHin.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                m_insCnt += 1
            Else
                If m_clsHin.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                m_updCnt += 1
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim frmTrace As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & frmTrace.GetMethod.ReflectedType.ToString & vbCrLf _
                & frmTrace.GetMethod.Name
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' インポート項目に指定できる項目の一覧をリストに設定するメソッド
    ''' </summary>
    ''' <param name="PO_ListView">ListViewコントロール参照</param>
    ''' <returns>0で処理成功</returns>
    Public Function SetListHinItem(ByRef PO_ListView As ListView,
                                ByRef PO_ErrMsg As String) As Integer
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            ' A Nothing ListView is reported as a system error rather than letting Items.Clear
            ' throw.
            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                Exit Try
            End If

            ' Cleared first, so repeated calls rebuild the list instead of appending duplicate
            ' items.
            PO_ListView.Items.Clear()

            ' Walks every ID from 0 to ListEnd - 1, so the list order follows the enum numbering.
            ' Continue For skips HIN_CD, which is the key and is not offered as a choice, and any
            ' item whose option is off; a skipped item never reaches Items.Add. An ID with no Case
            ' here would still be added, with empty text.
            For intRow As Integer = 0 To ImportItemId.ListEnd - 1

                Dim lvwItem As New ListViewItem

                Select Case intRow
                    Case ImportItemId.HIN_CD
                        'キー存在
                        Continue For

                    Case ImportItemId.HIN_KM
                        'キーではない
                        lvwItem.Text = "商品カナ名"
                        lvwItem.ToolTipText = vbCrLf &
                                               40 & " ﾊﾞｲﾄまで"

                    Case ImportItemId.HIN_NM
                        'キーではない
                        lvwItem.Text = "品名"
                        lvwItem.ToolTipText = vbCrLf &
                                               40 & " ﾊﾞｲﾄまで"

                    Case ImportItemId.HIN_NM2
                        'キーではない
                        lvwItem.Text = FK01.gstrKIKAKU_TITLE
                        lvwItem.ToolTipText = vbCrLf &
                                               40 & " ﾊﾞｲﾄまで"

                    Case ImportItemId.HIN_RM
                        'キーではない
                        lvwItem.Text = "商品略名"
                        lvwItem.ToolTipText = vbCrLf &
                                               20 & " ﾊﾞｲﾄまで"

                    Case ImportItemId.JIGYOU_CD
                        'キーではない
                        lvwItem.Text = "事業所コード"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "事業所マスタに登録済みのコードを指定"

                    Case ImportItemId.HIN_BNR_CD1,
                    ImportItemId.HIN_BNR_CD2,
                    ImportItemId.HIN_BNR_CD3
                        'キーではない 
                        lvwItem.Text = "商品分類コード" & (intRow - ImportItemId.HIN_BNR_CD1 + 1).ToString
                        lvwItem.ToolTipText &= vbCrLf &
                                               "商品分類マスタ" & (intRow - ImportItemId.HIN_BNR_CD1 + 1).ToString & "に登録済みのコードを指定"

                    Case ImportItemId.SYOKEIHI_FL
                        ' The SYOKEIHI_FL item is listed only when gunyMIHARAI_OPTION is Ari. In
                        ' every other case, CheckDataLine clears the account fields anyway.
                        If FK01.gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            Continue For
                        End If

                        'キーではない
                        lvwItem.Text = "諸経費区分"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "数字を指定"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "　0:通常商品　1:諸経費商品"
                    Case ImportItemId.BUGYO_KARI_KMK,
                         ImportItemId.BUGYO_KARI_HJO_FL,
                         ImportItemId.BUGYO_KARI_HJO

                        ' The BUGYO items need both gunyMIHARAI_OPTION Ari and Bugyo_i as the
                        ' selected software; the YAYOI block below mirrors this with Yayoi.
                        If FK01.gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari _
                            OrElse FK01.gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Bugyo_i Then
                            Continue For
                        End If

                        Select Case intRow
                            Case ImportItemId.BUGYO_KARI_KMK
                                lvwItem.Text = "奉行_借方科目"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       "半角文字のみ。" & 4 & "ﾊﾞｲﾄまで"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       "諸経費商品（諸経費区分＝１）のみ指定有効"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       "諸経費商品（諸経費区分＝１）の場合指定必須"
                            Case ImportItemId.BUGYO_KARI_HJO_FL
                                lvwItem.Text = "奉行_借方補助使用ﾌﾗｸﾞ"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       "数字を指定"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       "　0:使用しない　1:使用する"
                            Case ImportItemId.BUGYO_KARI_HJO
                                lvwItem.Text = "奉行_借方補助"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       "半角文字のみ。" & 4 & "ﾊﾞｲﾄまで"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       "奉行_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合のみ有効"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       "奉行_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合は指定必須"
                        End Select

                    Case ImportItemId.YAYOI_KARI_KMK,
                         ImportItemId.YAYOI_KARI_HJO_FL,
                         ImportItemId.YAYOI_KARI_HJO

                        If FK01.gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari _
                            OrElse FK01.gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Yayoi Then
                            Continue For
                        End If

                        Select Case intRow
                            Case ImportItemId.YAYOI_KARI_KMK
                                lvwItem.Text = "弥生_借方科目"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       4 & "ﾊﾞｲﾄまで"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       "諸経費商品（諸経費区分＝１）のみ指定有効"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       "諸経費商品（諸経費区分＝１）の場合指定必須"

                            Case ImportItemId.YAYOI_KARI_HJO_FL
                                lvwItem.Text = "弥生_借方補助使用ﾌﾗｸﾞ"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       "数字を指定"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       "　0:使用しない　1:使用する"
                            Case ImportItemId.YAYOI_KARI_HJO
                                lvwItem.Text = "弥生_借方補助"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       24 & "ﾊﾞｲﾄまで"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       "弥生_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合のみ有効"
                                lvwItem.ToolTipText &= vbCrLf &
                                                       "弥生_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合は指定必須"

                        End Select
                    Case ImportItemId.ZAIKO_YOUHI
                        'キーではない
                        lvwItem.Text = "在庫管理要否"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "「不要」か「必要」のいずれかを指定"

                    Case ImportItemId.TUISEKI_FL
                        'キーではない

                        If (FK01.gunyHANDY_OPTION <> FKDef.genmHandyOption.Ari) Then
                            'ハンディオプションが未選択の場合
                            Continue For
                        End If

                        'ハンディオプションが選択されている場合
                        lvwItem.Text = "追跡番号使用ﾌﾗｸﾞ"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "数字を指定"
                        lvwItem.ToolTipText &= vbCrLf &
                        "0:しない 1:する"

                    Case ImportItemId.KAKERITU_YOUHI
                        'キーではない
                        lvwItem.Text = "掛率使用要否"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "「不要」か「必要」のいずれかを指定"

                    Case ImportItemId.SYUTOKU_YMD
                        'キーではない
                        lvwItem.Text = "取得日"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "日付を指定　yyyymmdd形式"

                    Case ImportItemId.SYUTOKU_KIN
                        'キーではない
                        lvwItem.Text = "取得価格"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "数値を指定"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "0～" & 99999999999D

                    Case ImportItemId.TAIYO_NENSU
                        'キーではない
                        lvwItem.Text = "耐用年数"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "数値を指定"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "0～999"

                    Case ImportItemId.HIN_SYU_CD
                        'キーではない
                        lvwItem.Text = "商品種別"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "商品種別マスタに登録済みのコードを指定"

                    Case ImportItemId.HIN_KBN1,
                    ImportItemId.HIN_KBN2,
                    ImportItemId.HIN_KBN3,
                    ImportItemId.HIN_KBN4,
                    ImportItemId.HIN_KBN5
                        'キーではない
                        lvwItem.Text = "商品区分" & (intRow - ImportItemId.HIN_KBN1 + 1).ToString
                        lvwItem.ToolTipText &= vbCrLf &
                                               "半角1文字のみ"

                    Case ImportItemId.KAZEI_URICD
                        'キーではない
                        lvwItem.Text = "課税区分売上コード"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "登録済みの課税区分コードを指定"
                        lvwItem.ToolTipText &= vbCrLf &
                        "A2:課税売上　A9:非課税売上"

                    Case ImportItemId.KAZEI_SIRCD
                        'キーではない
                        lvwItem.Text = "課税区分仕入コード"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "登録済みの課税区分コードを指定"
                        lvwItem.ToolTipText &= vbCrLf &
                        "Q2:課税仕入　Q9:非課税仕入"

                    Case ImportItemId.TANA_HOU
                        'キーではない
                        lvwItem.Text = "棚卸評価法"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "数字を指定"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "1:最終仕入　3:在庫単価"

                    Case ImportItemId.GENKA_HOU
                        'キーではない
                        lvwItem.Text = "販売原価計算法"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "数字を指定"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "0:標準原価　1:最終仕入"

                    ' Uses the same enum range as CheckDataLine. Case Else here labels
                    ' URI_TNK4_KOMI, the last ID in the range, so a member added inside the range
                    ' would receive that label.
                    Case ImportItemId.HGEN_TNK_NUKI To ImportItemId.URI_TNK4_KOMI

                        Select Case intRow
                            Case ImportItemId.HGEN_TNK_NUKI
                                lvwItem.Text = "[販売]標準原価単価(税抜)"

                            Case ImportItemId.HSIR_TNK_NUKI
                                lvwItem.Text = "[販売]標準仕入単価(税抜)"

                            Case ImportItemId.HSIR_TNK_KOMI
                                lvwItem.Text = "[販売]標準仕入単価(税込)"

                            Case ImportItemId.HURI_TNK_NUKI
                                lvwItem.Text = "[販売]標準売上単価(税抜)"

                            Case ImportItemId.HURI_TNK_KOMI
                                lvwItem.Text = "[販売]標準売上単価(税込)"

                            Case ImportItemId.URI_TNK1_NUKI
                                lvwItem.Text = "[販売]売上単価１(税抜)"

                            Case ImportItemId.URI_TNK1_KOMI
                                lvwItem.Text = "[販売]売上単価１(税込)"

                            Case ImportItemId.URI_TNK2_NUKI
                                lvwItem.Text = "[販売]売上単価２(税抜)"

                            Case ImportItemId.URI_TNK2_KOMI
                                lvwItem.Text = "[販売]売上単価２(税込)"

                            Case ImportItemId.URI_TNK3_NUKI
                                lvwItem.Text = "[販売]売上単価３(税抜)"

                            Case ImportItemId.URI_TNK3_KOMI
                                lvwItem.Text = "[販売]売上単価３(税込)"

                            Case ImportItemId.URI_TNK4_NUKI
                                lvwItem.Text = "[販売]売上単価４(税抜)"

                            Case Else
                                lvwItem.Text = "[販売]売上単価４(税込)"
                        End Select

                        lvwItem.ToolTipText &= vbCrLf &
                                               "数値を指定"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "0～" & 999999999

                    ' The rental block follows the same layout; its Case Else covers only
                    ' URI_TNK4_KOMI_RENT.
                    Case ImportItemId.HGEN_TNK_NUKI_RENT To ImportItemId.URI_TNK4_KOMI_RENT

                        Select Case intRow
                            Case ImportItemId.HGEN_TNK_NUKI_RENT
                                lvwItem.Text = "[ﾚﾝﾀﾙ]標準原価単価(税抜)"

                            Case ImportItemId.HSIR_TNK_NUKI_RENT
                                lvwItem.Text = "[ﾚﾝﾀﾙ]標準仕入単価(税抜)"

                            Case ImportItemId.HSIR_TNK_KOMI_RENT
                                lvwItem.Text = "[ﾚﾝﾀﾙ]標準仕入単価(税込)"

                            Case ImportItemId.HURI_TNK_NUKI_RENT
                                lvwItem.Text = "[ﾚﾝﾀﾙ]標準売上単価(税抜)"

                            Case ImportItemId.HURI_TNK_KOMI_RENT
                                lvwItem.Text = "[ﾚﾝﾀﾙ]標準売上単価(税込)"

                            Case ImportItemId.URI_TNK1_NUKI_RENT
                                lvwItem.Text = "[ﾚﾝﾀﾙ]売上単価１(税抜)"

                            Case ImportItemId.URI_TNK1_KOMI_RENT
                                lvwItem.Text = "[ﾚﾝﾀﾙ]売上単価１(税込)"

                            Case ImportItemId.URI_TNK2_NUKI_RENT
                                lvwItem.Text = "[ﾚﾝﾀﾙ]売上単価２(税抜)"

                            Case ImportItemId.URI_TNK2_KOMI_RENT
                                lvwItem.Text = "[ﾚﾝﾀﾙ]売上単価２(税込)"

                            Case ImportItemId.URI_TNK3_NUKI_RENT
                                lvwItem.Text = "[ﾚﾝﾀﾙ]売上単価３(税抜)"

                            Case ImportItemId.URI_TNK3_KOMI_RENT
                                lvwItem.Text = "[ﾚﾝﾀﾙ]売上単価３(税込)"

                            Case ImportItemId.URI_TNK4_NUKI_RENT
                                lvwItem.Text = "[ﾚﾝﾀﾙ]売上単価４(税抜)"

                            Case Else
                                lvwItem.Text = "[ﾚﾝﾀﾙ]売上単価４(税込)"
                        End Select

                        lvwItem.ToolTipText &= vbCrLf &
                                               "数値を指定"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "0～" & 999999999


                    Case ImportItemId.MESSON_TNK_NUKI To ImportItemId.ZAIKO_TNK_NUKI

                        Select Case intRow
                            Case ImportItemId.MESSON_TNK_NUKI
                                lvwItem.Text = "滅損単価(税抜)"

                            Case ImportItemId.MESSON_TNK_KOMI
                                lvwItem.Text = "滅損単価(税込)"

                            Case Else
                                lvwItem.Text = "在庫単価(税抜)"
                        End Select

                        lvwItem.ToolTipText &= vbCrLf &
                                               "数値を指定"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "0～" & 999999999

                    Case ImportItemId.TANI_NM
                        'キーではない
                        lvwItem.Text = "単位"
                        lvwItem.ToolTipText = vbCrLf &
                                               4 & " ﾊﾞｲﾄまで"

                    Case ImportItemId.TOKSK_CD
                        'キーではない
                        lvwItem.Text = "得意先コード"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "得意先マスタに登録済みのコードを指定"

                    Case ImportItemId.SIRSK_CD
                        'キーではない
                        lvwItem.Text = "仕入先コード"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "仕入先マスタに登録済みのコードを指定"

                    Case ImportItemId.LEAD_TIME
                        'キーではない
                        lvwItem.Text = "リードタイム"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "数値を指定"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "0～" & 9999

                    Case ImportItemId.HIRI_SUR
                        'キーではない
                        lvwItem.Text = "標準入数"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "数値を指定"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "0～" & 999999

                    Case ImportItemId.TANI_JUR
                        'キーではない
                        lvwItem.Text = "単位重量"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "数値を指定"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "0～" & 9999999

                    Case ImportItemId.KNG_HSU_FL
                        'キーではない
                        lvwItem.Text = "金額端数区分"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "数字を指定"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "0:切捨 1:切上 2:四捨五入"

                    Case ImportItemId.GAZO_PATH
                        'キーではない
                        lvwItem.Text = "画像パス"
                        lvwItem.ToolTipText = vbCrLf &
                                               500 & " ﾊﾞｲﾄまで"

                    Case ImportItemId.HAN_BNR_FL
                        'キーではない
                        lvwItem.Text = "販売分類"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "数字を指定"

                        lvwItem.ToolTipText &= vbCrLf &
                                                   "0:販売　1:修理代金　2:設営・撤去料　3:運賃　4:レンタル"

                    Case ImportItemId.COMMENT
                        'キーではない
                        lvwItem.Text = "コメント"
                        ' 500 / 2 is Double division in Visual Basic, and the result 250 is shown
                        ' as the character count.
                        lvwItem.ToolTipText &= vbCrLf &
                                               500 & " ﾊﾞｲﾄまで（全角" & (500 / 2) & "文字まで)"

                    Case ImportItemId.BIKOU
                        lvwItem.Text = "備考"
                        lvwItem.ToolTipText &= vbCrLf &
                                               40 & " ﾊﾞｲﾄまで"

                    Case ImportItemId.BIKOU2
                        lvwItem.Text = "備考2"
                        lvwItem.ToolTipText &= vbCrLf &
                                               40 & " ﾊﾞｲﾄまで"

                    Case ImportItemId.BIKOU3
                        lvwItem.Text = "備考3"
                        lvwItem.ToolTipText &= vbCrLf &
                                               40 & " ﾊﾞｲﾄまで"

                    Case ImportItemId.SIYO_KBN
                        'キーではない
                        lvwItem.Text = "使用区分"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "数字を指定"
                        lvwItem.ToolTipText &= vbCrLf &
                                               "0:使用しない　1:使用する"

                End Select

                ' Tag stores intRow, which is the ImportItemId value, the same numbers
                ' CheckDataLine switches on through m_arrID.
                lvwItem.Tag = intRow
                PO_ListView.Items.Add(lvwItem)
            Next

            RtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim frmTrace As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & frmTrace.GetMethod.ReflectedType.ToString & vbCrLf _
                & frmTrace.GetMethod.Name
        End Try

        Return RtnCode

    End Function

End Module
