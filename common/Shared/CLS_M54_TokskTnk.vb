' Reads, adds, updates and deletes customer item price rows in M54_TOKSK_HIN_TNK for the current
' company code FK01.gstrKaiCd, sending all database work through the Com01 given to the
' constructor. For reads, FncMakeSqlRead turns the conditions in m_Joken into one SELECT.
' GetTokskTnk either hands that result back raw in a DataSet or maps each row through SetToStruct,
' which applies the m_tok* rate and price-kind fields and rounds the item prices, so those fields
' and m_Joken must be set before a read. FncUpdate and FncDelete call FncLockMyRec first to lock
' the row, and FncUpdate also checks the CNTER counter. The Integer functions return 0 on success,
' 15 for an Inv read result and negative codes otherwise.
Option Strict On
Option Explicit On

Public Class CLS_M54_TokskTnk
    'デバッグ用メソッド名記載場所
    Private Const C_CLASS_NAME As String = "CLS_M54_001"

    ''' <summary>
    ''' Set once by the constructor; every query, statement and transaction call in the class goes
    ''' through this object.
    ''' </summary>
    Public m_Com01 As Com01

    ''' <summary>
    ''' Search conditions read by FncMakeSqlRead. An empty code string puts no limit on that column,
    ''' and Initialize resets the fields to that unrestricted state with ordering 0.
    ''' </summary>
    Public Structure gtypSearch
        Public TokskCd As String             '得意先コード
        Public HinCd1 As String              '品名開始コード
        Public HinCd2 As String              '品名終了コード
        ''' <summary>
        ''' True switches FncMakeSqlRead to the UNION query, which also returns items that have no
        ''' price row for TokskCd and gives them zero customer prices.
        ''' </summary>
        Public AllHin As Boolean             '得意先別単価未設定の品名も含めて抽出する場合True
        ''' <summary>
        ''' When False, SetToStruct uses a rate of 100, so item prices pass through unchanged apart
        ''' from rounding.
        ''' </summary>
        Public UseKakeRate As Boolean        '消費税掛率を単価に反映して取り出す場合True
        Public HinSiyoKbn As MstDef.defFindSiyoKbn  '品名使用区分検索条件
        ''' <summary>
        ''' Order 0 sorts by item code, 1 by HIN_KM, 2 by registration date, and 3 by HIN_BNR_CD1
        ''' and then item code. Every order sorts by customer code first.
        ''' </summary>
        Public Junjo As Integer              '出力順
        Public Sub Initialize()
            TokskCd = ""
            HinCd1 = ""
            HinCd2 = ""
            AllHin = False
            UseKakeRate = True      'ダミー
            HinSiyoKbn = MstDef.defFindSiyoKbn.All
            Junjo = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Kept between calls. The caller fills it before GetTokskTnk, and GetOneTokskTnk replaces it
    ''' with its own single-item conditions, which stay in place afterwards.
    ''' </summary>
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' One result row. It holds the customer's own prices (URI_TNK_*) as stored, and the item
    ''' prices (HURI_*, HANB_*) after SetToStruct has applied the rate and rounding. As a Structure
    ''' it is copied on assignment and when added to a List.
    ''' </summary>
    Public Structure gtypTokskTnk
        Dim TOKSK_CD As String            '得意先コード
        Dim HIN_CD As String              '品名コード
        Dim URI_TNK_NUKI As Decimal       '売上単価・税抜
        Dim URI_TNK_KOMI As Decimal       '売上単価・税込
        Dim URI_TNK_NUKI_RENT As Decimal  'レンタル売上単価・税抜
        Dim URI_TNK_KOMI_RENT As Decimal  'レンタル売上単価・税込
        Dim TOKSK_RM As String            '得意先略名
        Dim HIN_RM As String              '品名略名
        Dim HIN_NM2 As String             '品名漢字名2（英語等）
        Dim TANI_NM As String              '単位
        Dim HURI_TNK_NUKI As Decimal      '標準売上単価・税抜（得意先掛率設定がONの場合に掛率計算後の価格で設定）
        Dim HURI_TNK_KOMI As Decimal      '標準売上単価・税込（得意先掛率設定がONの場合に掛率計算後の価格で設定）
        ''' <summary>
        ''' The price-kind field m_tokTKA_SYURUI chooses which item column fills HANB_*, and
        ''' m_tokTKA_SYURUI_RENT does the same for the rental fields. A kind not handled in
        ''' SetToStruct leaves 0.
        ''' </summary>
        Dim HANB_TNK_NUKI As Decimal      '品名単価（売上or在庫）・税抜（得意先掛率設定がONの場合に掛率計算後の価格で設定）
        Dim HANB_TNK_KOMI As Decimal      '品名単価（売上or在庫）・税込（得意先掛率設定がONの場合に掛率計算後の価格で設定）
        Dim HURI_TNK_NUKI_RENT As Decimal '標準売上単価・レンタル・税抜（得意先掛率設定がONの場合に掛率計算後の価格で設定）
        Dim HURI_TNK_KOMI_RENT As Decimal '標準売上単価・レンタル・税込（得意先掛率設定がONの場合に掛率計算後の価格で設定）
        Dim HANB_TNK_NUKI_RENT As Decimal '品名単価（売上or在庫）・レンタル・税抜（得意先掛率設定がONの場合に掛率計算後の価格で設定）
        Dim HANB_TNK_KOMI_RENT As Decimal '品名単価（売上or在庫）・レンタル・税込（得意先掛率設定がONの場合に掛率計算後の価格で設定）
        Dim KAZEI_URICD As String         '課税区分（売上）
        Dim KAZEI_SIRCD As String          '課税区分（仕入）
        Dim HIN_BNR_NM1 As String          'バナー名
        Dim KAZEI_URIRM As String          '課税略名（売上）
        Dim KAZEI_SIRRM As String          '課税略名（仕入）
        '220901↓
        Dim TRK_YMD As String             '登録日
        Dim MNT_YMD As String              '保守日
        Dim INPMAN As String               '入力者
        ''' <summary>
        ''' Row counter read from the table. FncUpdate passes it to FncLockMyRec, and -1 turns off
        ''' the comparison; -1 is both the Initialize value and the value the UNION query gives
        ''' items with no price row.
        ''' </summary>
        Dim CNTER As Integer               'カウンタ
        '220901↑
        Dim KousinSiji As MstDef.defKousin '更新指示

        ''' <summary>
        ''' SetToStruct calls this before filling, so any field not taken from the row keeps these
        ''' defaults.
        ''' </summary>
        Public Sub Initialize()
            '220901↓
            TOKSK_CD = ""
            HIN_CD = ""
            URI_TNK_NUKI = 0
            URI_TNK_KOMI = 0
            URI_TNK_NUKI_RENT = 0
            URI_TNK_KOMI_RENT = 0

            TOKSK_RM = ""
            HIN_RM = ""
            HIN_NM2 = ""
            TANI_NM = ""
            HURI_TNK_NUKI = 0
            HURI_TNK_KOMI = 0
            HANB_TNK_NUKI = 0
            HANB_TNK_KOMI = 0
            HURI_TNK_NUKI_RENT = 0
            HURI_TNK_KOMI_RENT = 0
            HANB_TNK_NUKI_RENT = 0
            HANB_TNK_KOMI_RENT = 0
            KAZEI_URICD = ""
            KAZEI_SIRCD = ""

            HIN_BNR_NM1 = ""
            KAZEI_URIRM = ""
            KAZEI_SIRRM = ""

            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure
#Region "掛率"
    ''' <summary>
    ''' Percentage applied to item prices when m_Joken.UseKakeRate is True, as price * rate / 100:
    ''' 100 leaves a price as it is, and 80 turns 1500 into 1200. The field is 0 until assigned,
    ''' which makes those prices 0, so it must be set before a read.
    ''' </summary>
    Public m_tokTKA_KAKE_RATE As Integer                     'かけ率
    ''' <summary>
    ''' Chooses which item price pair SetToStruct copies into HANB_TNK_NUKI/KOMI. Any value other
    ''' than the five kinds handled there gives 0.
    ''' </summary>
    Public m_tokTKA_SYURUI As FKDef.genmTokskTkaSyurui      '得意先単価種類
    ''' <summary>
    ''' Rounding mode passed to FK01.FK01_RoundDecimal for all eight derived prices.
    ''' </summary>
    Public m_tokKNG_HSU_FL As FKDef.genmKngHsuFl '金額端数フラグ
    ''' <summary>
    ''' Rental counterpart of m_tokTKA_KAKE_RATE, applied only to the *_RENT item prices.
    ''' </summary>
    Public m_tokTKA_KAKE_RATE_RENT As Integer                     'かけ率
    ''' <summary>
    ''' Rental counterpart of m_tokTKA_SYURUI, choosing the source column of HANB_*_RENT.
    ''' </summary>
    Public m_tokTKA_SYURUI_RENT As FKDef.genmTokskTkaSyurui      '得意先単価種類
#End Region

    ''' <summary>
    ''' Throws at once when no Com01 is given, because every method below calls into m_Com01 without
    ''' checking it.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M54_001初期化エラー  PI_Com01がNothingです")
        End If

        'Com01をメンバーに確保
        m_Com01 = PI_Com01
    End Sub

    '************************************************************************************************
    '*  関数名  ：Function GetTokskTnk
    '*  機能    ：得意先商品単価マスタの読込処理(データはリストに格納される）
    '*  解説    ：
    '*  引数    ：01.PO_DataList As List(Of gtypTokskTnk)    = データを設定するリスト
    '*          ：02.PO_ErrMsg   As String        = エラーメッセージ出力エリア
    '*  戻り値  ：
    '************************************************************************************************
    Public Function GetTokskTnk(ByRef PO_DataList As List(Of gtypTokskTnk), ByRef PO_ErrMsg As String) As Integer
        ' Builds the SELECT from m_Joken, fills a private DataSet and converts each row with
        ' SetToStruct. The list therefore ends up holding rate-adjusted, rounded prices in the
        ' order the query returns them.
        Const C_FUNC_NAME As String = "Function GetTokskTnk(ByRef PO_DataList As List(Of gtypTokskTnk), ByRef PO_ErrMsg As String) As Integer"
        Const C_ERR_RETURN As Integer = -255
        Dim ComErr As Com01Def.Com01Err
        Dim SqlStr As String
        Dim PW_Ds As DataSet = Nothing
        Dim PW_Struct As New gtypTokskTnk
        Dim PW_Row As DataRow

        ' Starts at -255 so that every early exit and caught exception reports failure; only the
        ' paths that set 15 or 0 report anything else.
        GetTokskTnk = C_ERR_RETURN

        Try
            'ワーク初期化
            PO_ErrMsg = ""

            '未設定ならエラー
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "得意先別商品単価データを設定するリストがNothingです"
                Exit Function
            End If
            ' Cleared before the query runs, so earlier contents are lost even when the read then
            ' fails.
            PO_DataList.Clear()

            '出力用SQL作成
            SqlStr = ""
            ' FncMakeSqlRead reads m_Joken, so the conditions must already be set by the caller.
            SqlStr = FncMakeSqlRead()

            '参照SQL実行
            PW_Ds = New DataSet
            ' A negative ExecuteAdapter result means the read failed. Inv returns 15 with the list
            ' left empty and PO_ErrMsg left blank.
            ComErr = m_Com01.ExecuteAdapter(SqlStr, PW_Ds, "")
            If ComErr < 0 Then
                PO_ErrMsg = "得意先別商品単価マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf ComErr = Com01Def.Com01Err.Inv Then
                GetTokskTnk = 15
                PW_Ds.Dispose()
                PW_Ds = Nothing
                Exit Function
            End If

            'データセットの件数分リストに追加
            For PW_Cnt As Integer = 0 To PW_Ds.Tables(0).Rows.Count - 1
                ' PW_Struct is reused for every row. SetToStruct reinitialises it, and Add stores
                ' a copy of the Structure, so later rows never change items already in the list.
                PW_Row = PW_Ds.Tables(0).Rows(PW_Cnt)
                SetToStruct(PW_Row, PW_Struct)
                PO_DataList.Add(PW_Struct)
            Next

            ' Disposed and set to Nothing here so the Finally block does not dispose it a second
            ' time.
            PW_Ds.Dispose()
            PW_Ds = Nothing

            GetTokskTnk = 0
        Catch Exp As System.Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and method after the exception text.
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & ST.GetMethod.ReflectedType.ToString & vbCrLf & ST.GetMethod.Name
        Finally
            Try
                ' Handles the exits that leave the DataSet alive, such as a failed read or an
                ' exception. Errors while disposing are swallowed so they cannot replace the
                ' result already set.
                If Not PW_Ds Is Nothing Then
                    PW_Ds.Dispose()
                End If
            Catch Exp As System.Exception
            End Try
        End Try

    End Function
    'テーブル⇒PKGW_STRUCT
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypTokskTnk)
        ' Copies the text columns and the four customer prices from the row unchanged, then
        ' derives the eight item prices: each chosen price is multiplied by the rate percent,
        ' divided by 100 and finally rounded. The row must contain every alias read here, and both
        ' query shapes in FncMakeSqlRead provide them.
        Dim PW_KAKE_RATE_TOKSK As Integer
        Dim PW_KAKE_RATE_TOKSK_RENT As Integer   'レンタル用
        Dim PW_KETA As Integer

        ' Reset first because GetTokskTnk passes the same structure for every row.
        PO_Struct.Initialize()

        With PI_DataRow
            ' TOKSK_RM and the class and tax names come from LEFT JOINs, but the SQL wraps them in
            ' IsNull(…, ''), so they arrive as '' rather than NULL when nothing matches.
            PO_Struct.TOKSK_CD = CType(.Item("TOKSK_CD"), String)                         '得意先コード
            PO_Struct.HIN_CD = CType(.Item("HIN_CD"), String)                             '品名コード
            ' The customer-specific prices are stored as read; no rate or rounding touches them.
            PO_Struct.URI_TNK_NUKI = CDec(.Item("URI_TNK_NUKI_Tok"))                        '売上単価・税抜
            PO_Struct.URI_TNK_KOMI = CDec(.Item("URI_TNK_KOMI_Tok"))                        '売上単価・税込
            PO_Struct.URI_TNK_NUKI_RENT = CDec(.Item("URI_TNK_NUKI_RENT_Tok"))                'レンタル売上単価・税抜
            PO_Struct.URI_TNK_KOMI_RENT = CDec(.Item("URI_TNK_KOMI_RENT_Tok"))                'レンタル売上単価・税込
            PO_Struct.TOKSK_RM = CType(.Item("TOKSK_RM"), String)                         '得意先略名
            PO_Struct.HIN_RM = CType(.Item("HIN_RM"), String)                             '品名略名
            PO_Struct.HIN_NM2 = CType(.Item("HIN_NM2"), String)                           '品名漢字名2（英語等）
            PO_Struct.TANI_NM = CType(.Item("TANI_NM"), String)                           '単位
            PO_Struct.KAZEI_URICD = CType(.Item("KAZEI_URICD"), String)                   '課税区分売上
            PO_Struct.KAZEI_SIRCD = CType(.Item("KAZEI_SIRCD"), String)                   '課税区分仕入

            ' Worked example: with UseKakeRate True and a rate of 80, an HURI_TNK_NUKI of 1500
            ' becomes 1500 * 80 / 100 = 1200 before rounding. With UseKakeRate False the rate is
            ' 100, so 1500 stays 1500.
            If m_Joken.UseKakeRate Then
                PW_KAKE_RATE_TOKSK = m_tokTKA_KAKE_RATE
                PW_KAKE_RATE_TOKSK_RENT = Me.m_tokTKA_KAKE_RATE_RENT 'レンタル用
            Else
                PW_KAKE_RATE_TOKSK = 100                                        '得意先掛率計算(log.20090820)
                PW_KAKE_RATE_TOKSK_RENT = 100                                    'レンタル用
            End If

            ' The standard price is always rate-adjusted, whatever price kind is chosen below.
            PO_Struct.HURI_TNK_NUKI = CDec(.Item("HURI_TNK_NUKI")) * PW_KAKE_RATE_TOKSK / 100  '標準売上単価・税抜
            PO_Struct.HURI_TNK_KOMI = CDec(.Item("HURI_TNK_KOMI")) * PW_KAKE_RATE_TOKSK / 100    '標準売上単価・税込

            ' HyojunUri takes the standard price again, and UriTka1 to UriTka4 take URI_TNK1 to
            ' URI_TNK4. In every case the same rate as the standard price is applied.
            Select Case m_tokTKA_SYURUI
                Case FKDef.genmTokskTkaSyurui.HyojunUri
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("HURI_TNK_NUKI")) * PW_KAKE_RATE_TOKSK / 100  '標準売上単価・税抜で設定
                    PO_Struct.HANB_TNK_KOMI = CDec(.Item("HURI_TNK_KOMI")) * PW_KAKE_RATE_TOKSK / 100    '標準売上単価・税込で設定

                Case FKDef.genmTokskTkaSyurui.UriTka1
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("URI_TNK1_NUKI")) * PW_KAKE_RATE_TOKSK / 100  '売上単価１・税抜で設定
                    PO_Struct.HANB_TNK_KOMI = CDec(.Item("URI_TNK1_KOMI")) * PW_KAKE_RATE_TOKSK / 100    '売上単価１・税込で設定

                Case FKDef.genmTokskTkaSyurui.UriTka2
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("URI_TNK2_NUKI")) * PW_KAKE_RATE_TOKSK / 100  '売上単価２・税抜で設定
                    PO_Struct.HANB_TNK_KOMI = CDec(.Item("URI_TNK2_KOMI")) * PW_KAKE_RATE_TOKSK / 100    '売上単価２・税込で設定

                Case FKDef.genmTokskTkaSyurui.UriTka3
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("URI_TNK3_NUKI")) * PW_KAKE_RATE_TOKSK / 100  '売上単価３・税抜で設定
                    PO_Struct.HANB_TNK_KOMI = CDec(.Item("URI_TNK3_KOMI")) * PW_KAKE_RATE_TOKSK / 100    '売上単価３・税込で設定

                Case FKDef.genmTokskTkaSyurui.UriTka4
                    PO_Struct.HANB_TNK_NUKI = CDec(.Item("URI_TNK4_NUKI")) * PW_KAKE_RATE_TOKSK / 100  '売上単価４・税抜で設定
                    PO_Struct.HANB_TNK_KOMI = CDec(.Item("URI_TNK4_KOMI")) * PW_KAKE_RATE_TOKSK / 100    '売上単価４・税込で設定

                ' Any other kind sets the HANB pair to 0 rather than leaving it unset.
                Case Else
                    PO_Struct.HANB_TNK_NUKI = 0
                    PO_Struct.HANB_TNK_KOMI = 0
            End Select

            'レンタル
            PO_Struct.HURI_TNK_NUKI_RENT = CDec(.Item("HURI_TNK_NUKI_RENT")) * PW_KAKE_RATE_TOKSK_RENT / 100  '標準売上単価・税抜
            PO_Struct.HURI_TNK_KOMI_RENT = CDec(.Item("HURI_TNK_KOMI_RENT")) * PW_KAKE_RATE_TOKSK_RENT / 100  '標準売上単価・税込

            ' Rental prices follow the same steps but use the separate rental rate and kind, so
            ' sale and rental prices can be derived differently for the same customer.
            Select Case Me.m_tokTKA_SYURUI_RENT
                Case FKDef.genmTokskTkaSyurui.HyojunUri
                    PO_Struct.HANB_TNK_NUKI_RENT = CDec(.Item("HURI_TNK_NUKI_RENT")) * PW_KAKE_RATE_TOKSK_RENT / 100  '標準売上単価・レンタル・税抜で設定
                    PO_Struct.HANB_TNK_KOMI_RENT = CDec(.Item("HURI_TNK_KOMI_RENT")) * PW_KAKE_RATE_TOKSK_RENT / 100  '標準売上単価・レンタル・税込で設定

                Case FKDef.genmTokskTkaSyurui.UriTka1
                    PO_Struct.HANB_TNK_NUKI_RENT = CDec(.Item("URI_TNK1_NUKI_RENT")) * PW_KAKE_RATE_TOKSK_RENT / 100   '売上単価１・レンタル・税抜で設定
                    PO_Struct.HANB_TNK_KOMI_RENT = CDec(.Item("URI_TNK1_KOMI_RENT")) * PW_KAKE_RATE_TOKSK_RENT / 100   '売上単価１・レンタル・税込で設定

                Case FKDef.genmTokskTkaSyurui.UriTka2
                    PO_Struct.HANB_TNK_NUKI_RENT = CDec(.Item("URI_TNK2_NUKI_RENT")) * PW_KAKE_RATE_TOKSK_RENT / 100   '売上単価２・レンタル・税抜で設定
                    PO_Struct.HANB_TNK_KOMI_RENT = CDec(.Item("URI_TNK2_KOMI_RENT")) * PW_KAKE_RATE_TOKSK_RENT / 100   '売上単価２・レンタル・税込で設定

                Case FKDef.genmTokskTkaSyurui.UriTka3
                    PO_Struct.HANB_TNK_NUKI_RENT = CDec(.Item("URI_TNK3_NUKI_RENT")) * PW_KAKE_RATE_TOKSK_RENT / 100   '売上単価３・レンタル・税抜で設定
                    PO_Struct.HANB_TNK_KOMI_RENT = CDec(.Item("URI_TNK3_KOMI_RENT")) * PW_KAKE_RATE_TOKSK_RENT / 100   '売上単価３・レンタル・税込で設定

                Case FKDef.genmTokskTkaSyurui.UriTka4
                    PO_Struct.HANB_TNK_NUKI_RENT = CDec(.Item("URI_TNK4_NUKI_RENT")) * PW_KAKE_RATE_TOKSK_RENT / 100   '売上単価４・レンタル・税抜で設定
                    PO_Struct.HANB_TNK_KOMI_RENT = CDec(.Item("URI_TNK4_KOMI_RENT")) * PW_KAKE_RATE_TOKSK_RENT / 100   '売上単価４・レンタル・税込で設定

                Case Else
                    PO_Struct.HANB_TNK_NUKI_RENT = 0
                    PO_Struct.HANB_TNK_KOMI_RENT = 0
            End Select

            'バナー名追加
            PO_Struct.HIN_BNR_NM1 = CType(.Item("HIN_BNR_NM1"), String)                   'バナー名
            PO_Struct.KAZEI_URIRM = CType(.Item("KAZEI_URIRM"), String)                  '課税略名売上
            PO_Struct.KAZEI_SIRRM = CType(.Item("KAZEI_SIRRM"), String)                  '課税略名仕入

            '220901↓
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD_Tok")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)                  '登録日
            ' Both dates are formatted with the invariant culture as yyyy/MM/dd HH:mm:ss, so the
            ' text does not depend on the machine's regional settings.
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD_Tok")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)                  '保守日
            PO_Struct.INPMAN = CType(.Item("INPMAN_Tok"), String)                         '入力者
            ' Kept for FncUpdate's concurrency check. Rows for items with no price record carry
            ' -1, set in the SQL.
            PO_Struct.CNTER = CInt(.Item("CNTER_Tok"))                                  'カウンタ
            '220901↑
        End With

        '単価端数処理パラメータ取得
        PW_KETA = FK01.gKetaTANKA_SYOSU_DISP

        '単価の端数処理
        PO_Struct.HURI_TNK_NUKI = FK01.FK01_RoundDecimal(CDbl(PO_Struct.HURI_TNK_NUKI), PW_KETA, Me.m_tokKNG_HSU_FL)
        ' Rounding runs after the rate step and only on the eight derived prices, passing through
        ' Double, with FK01.gKetaTANKA_SYOSU_DISP digits and m_tokKNG_HSU_FL. The customer prices
        ' keep their stored values.
        PO_Struct.HURI_TNK_KOMI = FK01.FK01_RoundDecimal(CDbl(PO_Struct.HURI_TNK_KOMI), PW_KETA, Me.m_tokKNG_HSU_FL)
        PO_Struct.HANB_TNK_NUKI = FK01.FK01_RoundDecimal(CDbl(PO_Struct.HANB_TNK_NUKI), PW_KETA, Me.m_tokKNG_HSU_FL)
        PO_Struct.HANB_TNK_KOMI = FK01.FK01_RoundDecimal(CDbl(PO_Struct.HANB_TNK_KOMI), PW_KETA, Me.m_tokKNG_HSU_FL)
        PO_Struct.HURI_TNK_NUKI_RENT = FK01.FK01_RoundDecimal(CDbl(PO_Struct.HURI_TNK_NUKI_RENT), PW_KETA, Me.m_tokKNG_HSU_FL)
        PO_Struct.HURI_TNK_KOMI_RENT = FK01.FK01_RoundDecimal(CDbl(PO_Struct.HURI_TNK_KOMI_RENT), PW_KETA, Me.m_tokKNG_HSU_FL)
        PO_Struct.HANB_TNK_NUKI_RENT = FK01.FK01_RoundDecimal(CDbl(PO_Struct.HANB_TNK_NUKI_RENT), PW_KETA, Me.m_tokKNG_HSU_FL)
        PO_Struct.HANB_TNK_KOMI_RENT = FK01.FK01_RoundDecimal(CDbl(PO_Struct.HANB_TNK_KOMI_RENT), PW_KETA, Me.m_tokKNG_HSU_FL)

    End Sub

    '************************************************************************************************
    '*  関数名  ：Function GetTokskTnk
    '*  機能    ：得意先商品単価マスタの読込処理（データはDataSetのデフォルトテーブルに格納される)
    '*  解説    ：
    '*  引数    ：01.PO_Ds As DataSet        = データセットを設定するDataSet
    '*          ：02.PO_ErrMsg   As String        = エラーメッセージ出力エリア
    '*  戻り値  ：
    '************************************************************************************************
    Public Function GetTokskTnk(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Runs the same SELECT as the list version, but the rows go straight into table PI_TableNm
        ' of the caller's DataSet without SetToStruct. Prices there are the raw column values,
        ' with no rate, price-kind choice or rounding, and the caller owns and disposes PO_Ds.
        Const C_FUNC_NAME As String = "Function GetTokskTnk(ByRef PO_Ds As DataSet, ByRef PO_ErrMsg As String) As Integer"
        Const C_ERR_RETURN As Integer = -255
        Dim ComErr As Com01Def.Com01Err
        Dim SqlStr As String


        GetTokskTnk = C_ERR_RETURN

        Try
            'ワーク初期化
            PO_ErrMsg = ""

            '未設定ならエラー
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "得意先別商品単価データを設定するDataSetがNothingです"
                Exit Function
            End If

            '出力用SQL作成
            SqlStr = ""
            SqlStr = FncMakeSqlRead()

            '参照SQL実行
            ComErr = m_Com01.ExecuteAdapter(SqlStr, PO_Ds, PI_TableNm)
            ' As in the list version, Inv returns 15 and leaves PO_ErrMsg empty.
            If ComErr < 0 Then
                PO_ErrMsg = "得意先別商品単価マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf ComErr = Com01Def.Com01Err.Inv Then
                GetTokskTnk = 15
                Exit Function
            End If

            GetTokskTnk = 0
        Catch Exp As System.Exception
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & ST.GetMethod.ReflectedType.ToString & vbCrLf & ST.GetMethod.Name
        End Try

    End Function

    '************************************************************************************************
    '*  関数名  ：Function FncMakeSqlRead
    '*  機能    ：得意先商品単価マスタより該当データの読込みSQLを作成する
    '*  解説    ：
    '*  引数    ：
    '*  戻り値  ：SELECT文(String)
    '************************************************************************************************
    Private Function FncMakeSqlRead() As String
        ' Builds one of two SELECTs from m_Joken, both returning the same aliased columns so
        ' SetToStruct can read either one. Values from m_Joken are embedded as literals with
        ' single quotes doubled, so a code such as O'B is written as 'O''B'.
        Dim SqlStr As String
        SqlStr = ""

        '単価設定済みの品名のみを対象とする場合
        If m_Joken.AllHin = False Then
            '選択クエリ
            SqlStr = "SELECT "
            SqlStr = SqlStr & " M.TOKSK_CD,  "
            ' The customer price columns get a _Tok suffix to keep them apart from the item's own
            ' URI_TNK* columns in the same row.
            SqlStr = SqlStr & " M.URI_TNK_NUKI AS URI_TNK_NUKI_Tok,"
            SqlStr = SqlStr & " M.URI_TNK_KOMI AS URI_TNK_KOMI_Tok,"
            SqlStr = SqlStr & " M.URI_TNK_NUKI_RENT AS URI_TNK_NUKI_RENT_Tok,"
            SqlStr = SqlStr & " M.URI_TNK_KOMI_RENT AS URI_TNK_KOMI_RENT_Tok,"
            '220901↓
            SqlStr = SqlStr & " M.TRK_YMD AS TRK_YMD_Tok,"
            SqlStr = SqlStr & " M.MNT_YMD AS MNT_YMD_Tok,"
            SqlStr = SqlStr & " M.INPMAN AS INPMAN_Tok,"
            SqlStr = SqlStr & " M.CNTER AS CNTER_Tok,"
            '220901↑
            SqlStr = SqlStr & " IsNull(TK.TOKSK_RM, '') AS TOKSK_RM,  "
            SqlStr = SqlStr & " HN.HIN_CD, HN.HIN_RM, HN.HIN_NM2, HN.HIN_KM, HN.HIN_BNR_CD1, HN.TANI_NM, "
            SqlStr = SqlStr & " HN.KAZEI_URICD, HN.KAZEI_SIRCD, "
            SqlStr = SqlStr & " HN.HGEN_TNK_NUKI, "
            SqlStr = SqlStr & " HN.HURI_TNK_NUKI, "
            SqlStr = SqlStr & " HN.HURI_TNK_KOMI, "
            SqlStr = SqlStr & " HN.URI_TNK1_NUKI, HN.URI_TNK1_KOMI, "
            SqlStr = SqlStr & " HN.URI_TNK2_NUKI, HN.URI_TNK2_KOMI, "
            SqlStr = SqlStr & " HN.URI_TNK3_NUKI, HN.URI_TNK3_KOMI, "
            SqlStr = SqlStr & " HN.URI_TNK4_NUKI, HN.URI_TNK4_KOMI, "
            SqlStr = SqlStr & " HN.HGEN_TNK_NUKI_RENT, "
            SqlStr = SqlStr & " HN.HURI_TNK_NUKI_RENT, "
            SqlStr = SqlStr & " HN.HURI_TNK_KOMI_RENT, "
            SqlStr = SqlStr & " HN.URI_TNK1_NUKI_RENT, HN.URI_TNK1_KOMI_RENT, "
            SqlStr = SqlStr & " HN.URI_TNK2_NUKI_RENT, HN.URI_TNK2_KOMI_RENT, "
            SqlStr = SqlStr & " HN.URI_TNK3_NUKI_RENT, HN.URI_TNK3_KOMI_RENT, "
            SqlStr = SqlStr & " HN.URI_TNK4_NUKI_RENT, HN.URI_TNK4_KOMI_RENT, "

            SqlStr = SqlStr & " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1, "
            SqlStr = SqlStr & " IsNull(KZ_URI.KAZEI_RM,'') AS KAZEI_URIRM, "
            SqlStr = SqlStr & " IsNull(KZ_SIR.KAZEI_RM,'') AS KAZEI_SIRRM "
            SqlStr = SqlStr & "FROM "
            SqlStr = SqlStr & " M54_TOKSK_HIN_TNK AS M "
            ' Only existing rows of M54_TOKSK_HIN_TNK are returned here. The item table is joined
            ' with INNER JOIN, so a price row whose item is not in M52_HIN is left out. The
            ' customer, class and tax joins are LEFT JOINs that yield '' when nothing matches.
            SqlStr = SqlStr & " INNER JOIN M52_HIN AS HN ON "
            SqlStr = SqlStr & " HN.HIN_CD = M.HIN_CD AND "
            SqlStr = SqlStr & " HN.KAISYA_CD = M.KAISYA_CD "
            SqlStr = SqlStr & " LEFT JOIN M32_TOKSK AS TK ON "
            SqlStr = SqlStr & " TK.TOKSK_CD = M.TOKSK_CD AND "
            SqlStr = SqlStr & " TK.KAISYA_CD = M.KAISYA_CD "
            SqlStr = SqlStr & " LEFT JOIN M51_HIN_BNR AS HNB ON "
            ' Only classification '1' of M51_HIN_BNR is joined, matched on the item's HIN_BNR_CD1.
            SqlStr = SqlStr & " HNB.HIN_BNR_KBN = '1' AND "
            SqlStr = SqlStr & " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
            SqlStr = SqlStr & " HNB.KAISYA_CD = HN.KAISYA_CD "

            SqlStr = SqlStr & " LEFT JOIN M01_KAZEI_HD AS KZ_URI ON "
            SqlStr = SqlStr & " KZ_URI.KAZEI = HN.KAZEI_URICD "
            SqlStr = SqlStr & " LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON "
            SqlStr = SqlStr & " KZ_SIR.KAZEI = HN.KAZEI_SIRCD "
            'WHERE以降
            With Me.m_Joken
                ' Each optional condition ends with AND, and the company code condition always
                ' closes the clause. For example, TokskCd 'A01' and HinCd2 'Z' with HinCd1 empty
                ' give M.TOKSK_CD = 'A01' AND M.HIN_CD <= 'Z' AND M.KAISYA_CD = the company code.
                ' An empty TokskCd returns every customer.
                SqlStr = SqlStr & "WHERE "
                '得意先コード
                If .TokskCd <> "" Then
                    SqlStr = SqlStr & " M.TOKSK_CD = '" & Replace(.TokskCd, "'", "''") & "' AND "
                End If
                '品名開始コード
                If .HinCd1 <> "" Then
                    ' The item bounds are inclusive string comparisons. Setting both to the same
                    ' code, as GetOneTokskTnk does, selects just that item.
                    SqlStr = SqlStr & " M.HIN_CD >= '" & Replace(.HinCd1, "'", "''") & "' AND "
                End If
                '品名終了コード
                If .HinCd2 <> "" Then
                    SqlStr = SqlStr & " M.HIN_CD <= '" & Replace(.HinCd2, "'", "''") & "' AND "
                End If
                '会社コード
                SqlStr = SqlStr & " M.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

                'ORDER BY以降
                SqlStr = SqlStr & "ORDER BY M.TOKSK_CD ASC, "
                ' Rows are always ordered by customer code first. Case 2 sorts on the select-list
                ' alias TRK_YMD_Tok.
                Select Case .Junjo
                    Case 0  '品名コード順
                        SqlStr = SqlStr & "HN.HIN_CD ASC "
                    Case 1  '品名カナ順
                        SqlStr = SqlStr & "HN.HIN_KM ASC "
                    Case 2  '登録日順
                        '220901↓
                        SqlStr = SqlStr & "TRK_YMD_Tok ASC "
                        '220901↑
                    Case 3  'バナー順
                        SqlStr = SqlStr & "HN.HIN_BNR_CD1 ASC, HN.HIN_CD ASC "
                End Select
            End With

        Else    '全品名を対象とする場合

            ' Builds a UNION of two selects for the one customer TokskCd. The first half returns
            ' items with no price row for that customer, with zero customer prices; the second
            ' returns items that have one, with their stored prices. Both halves list the same
            ' columns in the same order, as UNION requires.
            SqlStr = ""
            SqlStr &= "SELECT * "
            SqlStr &= "FROM ("

            '完全に価格未設定の品名を対象に加える
            SqlStr &= "("
            SqlStr &= "SELECT"
            ' The customer code is written as a literal, so unpriced items still carry TokskCd
            ' even though they have no M54 row.
            SqlStr &= " '" & Replace(m_Joken.TokskCd, "'", "''") & "' AS TOKSK_CD,  "
            ' Fixed values fill the columns of unpriced items. The 2999/12/31 registration date
            ' makes them sort after rows registered before that date in order 2, and CNTER -1
            ' makes FncLockMyRec skip the counter comparison.
            SqlStr &= " 0 AS URI_TNK_NUKI_Tok,"
            SqlStr &= " 0 AS URI_TNK_KOMI_Tok,"
            SqlStr &= " 0 AS URI_TNK_NUKI_RENT_Tok,"
            SqlStr &= " 0 AS URI_TNK_KOMI_RENT_Tok,"
            '220901↓
            SqlStr &= " '2999/12/31' AS TRK_YMD_Tok,"
            SqlStr &= " '' AS MNT_YMD_Tok,"
            SqlStr &= " '' AS INPMAN_Tok,"
            SqlStr &= " -1 AS CNTER_Tok,"
            '220901↑
            SqlStr &= " IsNull(TK.TOKSK_RM, '') AS TOKSK_RM,  "
            SqlStr &= " HN.HIN_CD, HN.HIN_RM, HN.HIN_NM2, HN.HIN_KM, HN.HIN_BNR_CD1, HN.TANI_NM, "
            SqlStr &= " HN.KAZEI_URICD, HN.KAZEI_SIRCD, "
            SqlStr &= " HN.HGEN_TNK_NUKI, "
            SqlStr &= " HN.HURI_TNK_NUKI, "
            SqlStr &= " HN.HURI_TNK_KOMI, "
            SqlStr &= " HN.URI_TNK1_NUKI, HN.URI_TNK1_KOMI,"
            SqlStr &= " HN.URI_TNK2_NUKI, HN.URI_TNK2_KOMI,"
            SqlStr &= " HN.URI_TNK3_NUKI, HN.URI_TNK3_KOMI,"
            SqlStr &= " HN.URI_TNK4_NUKI, HN.URI_TNK4_KOMI,"
            SqlStr &= " HN.HGEN_TNK_NUKI_RENT, "
            SqlStr &= " HN.HURI_TNK_NUKI_RENT, "
            SqlStr &= " HN.HURI_TNK_KOMI_RENT, "
            SqlStr &= " HN.URI_TNK1_NUKI_RENT, HN.URI_TNK1_KOMI_RENT, "
            SqlStr &= " HN.URI_TNK2_NUKI_RENT, HN.URI_TNK2_KOMI_RENT, "
            SqlStr &= " HN.URI_TNK3_NUKI_RENT, HN.URI_TNK3_KOMI_RENT, "
            SqlStr &= " HN.URI_TNK4_NUKI_RENT, HN.URI_TNK4_KOMI_RENT, "
            SqlStr &= " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1, "
            SqlStr &= " IsNull(KZ_URI.KAZEI_RM,'') AS KAZEI_URIRM, "
            SqlStr &= " IsNull(KZ_SIR.KAZEI_RM,'') AS KAZEI_SIRRM "

            SqlStr &= "FROM"
            SqlStr &= " M52_HIN AS HN "
            ' The customer is joined on the literal code because this half has no price row to
            ' join from. TOKSK_RM is '' when that customer code does not exist.
            SqlStr &= " LEFT JOIN M32_TOKSK AS TK ON "
            SqlStr &= " TK.TOKSK_CD = '" & Replace(m_Joken.TokskCd, "'", "''") & "' AND "
            SqlStr &= " TK.KAISYA_CD = '" & FK01.gstrKaiCd & "'"

            SqlStr &= " LEFT JOIN M51_HIN_BNR AS HNB ON "
            SqlStr &= " HNB.HIN_BNR_KBN = '1' AND "
            SqlStr &= " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
            SqlStr &= " HNB.KAISYA_CD = HN.KAISYA_CD "

            SqlStr &= " LEFT JOIN M01_KAZEI_HD AS KZ_URI ON "
            SqlStr &= " KZ_URI.KAZEI = HN.KAZEI_URICD "

            SqlStr &= " LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON "
            SqlStr &= " KZ_SIR.KAZEI = HN.KAZEI_SIRCD "

            SqlStr &= "WHERE"
            ' NOT IN against the customer's price rows keeps this half disjoint from the second
            ' one, so no item appears twice.
            SqlStr &= " HN.HIN_CD NOT IN ("
            SqlStr &= "SELECT"
            SqlStr &= " THM.HIN_CD "
            SqlStr &= "FROM"
            SqlStr &= " M54_TOKSK_HIN_TNK AS THM "
            SqlStr &= "WHERE"
            SqlStr &= " THM.TOKSK_CD = '" & Replace(m_Joken.TokskCd, "'", "''") & "' AND "
            SqlStr &= " THM.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            SqlStr &= " ) AND "

            With Me.m_Joken
                If .HinCd1 <> "" Then
                    SqlStr &= " HN.HIN_CD >= '" & Replace(.HinCd1, "'", "''") & "' AND "
                End If
                If .HinCd2 <> "" Then
                    SqlStr &= " HN.HIN_CD <= '" & Replace(.HinCd2, "'", "''") & "' AND "
                End If
                SqlStr &= " HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            End With
            SqlStr &= ")"

            SqlStr &= " UNION "
            '価格がすでに設定されている品名を対象に加える
            SqlStr &= "("
            SqlStr &= "SELECT "
            SqlStr &= " '" & Replace(m_Joken.TokskCd, "'", "''") & "' AS TOKSK_CD,  "
            SqlStr &= " M.URI_TNK_NUKI AS URI_TNK_NUKI_Tok,"
            SqlStr &= " M.URI_TNK_KOMI AS URI_TNK_KOMI_Tok,"
            SqlStr &= " M.URI_TNK_NUKI_RENT AS URI_TNK_NUKI_RENT_Tok,"
            SqlStr &= " M.URI_TNK_KOMI_RENT AS URI_TNK_KOMI_RENT_Tok,"
            '220901↓
            SqlStr &= " M.TRK_YMD AS TRK_YMD_Tok,"
            SqlStr &= " M.MNT_YMD AS MNT_YMD_Tok,"
            SqlStr &= " M.INPMAN AS INPMAN_Tok,"
            SqlStr &= " M.CNTER AS CNTER_Tok,"
            '220901↑
            SqlStr &= " IsNull(TK.TOKSK_RM, '') AS TOKSK_RM,  "
            SqlStr &= " HN.HIN_CD, HN.HIN_RM, HN.HIN_NM2, HN.HIN_KM, HN.HIN_BNR_CD1, HN.TANI_NM, "
            SqlStr &= " HN.KAZEI_URICD, HN.KAZEI_SIRCD, "
            SqlStr &= " HN.HGEN_TNK_NUKI, "
            SqlStr &= " HN.HURI_TNK_NUKI, "
            SqlStr &= " HN.HURI_TNK_KOMI, "
            SqlStr &= " HN.URI_TNK1_NUKI, HN.URI_TNK1_KOMI,"
            SqlStr &= " HN.URI_TNK2_NUKI, HN.URI_TNK2_KOMI,"
            SqlStr &= " HN.URI_TNK3_NUKI, HN.URI_TNK3_KOMI,"
            SqlStr &= " HN.URI_TNK4_NUKI, HN.URI_TNK4_KOMI,"
            SqlStr &= " HN.HGEN_TNK_NUKI_RENT, "
            SqlStr &= " HN.HURI_TNK_NUKI_RENT, "
            SqlStr &= " HN.HURI_TNK_KOMI_RENT, "
            SqlStr &= " HN.URI_TNK1_NUKI_RENT, HN.URI_TNK1_KOMI_RENT, "
            SqlStr &= " HN.URI_TNK2_NUKI_RENT, HN.URI_TNK2_KOMI_RENT, "
            SqlStr &= " HN.URI_TNK3_NUKI_RENT, HN.URI_TNK3_KOMI_RENT, "
            SqlStr &= " HN.URI_TNK4_NUKI_RENT, HN.URI_TNK4_KOMI_RENT, "
            SqlStr &= " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1, "
            SqlStr &= " IsNull(KZ_URI.KAZEI_RM,'') AS KAZEI_URIRM, "
            SqlStr &= " IsNull(KZ_SIR.KAZEI_RM,'') AS KAZEI_SIRRM "
            SqlStr &= "FROM "
            SqlStr &= " M54_TOKSK_HIN_TNK AS M "
            SqlStr &= " INNER JOIN M52_HIN AS HN ON "
            SqlStr &= " HN.HIN_CD = M.HIN_CD AND "
            SqlStr &= " HN.KAISYA_CD = M.KAISYA_CD "
            SqlStr &= " LEFT JOIN M32_TOKSK AS TK ON "
            SqlStr &= " TK.TOKSK_CD = M.TOKSK_CD AND "
            SqlStr &= " TK.KAISYA_CD = M.KAISYA_CD "
            SqlStr &= " LEFT JOIN M51_HIN_BNR AS HNB ON "
            SqlStr &= " HNB.HIN_BNR_KBN = '1' AND "
            SqlStr &= " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
            SqlStr &= " HNB.KAISYA_CD = HN.KAISYA_CD "

            SqlStr &= " LEFT JOIN M01_KAZEI_HD AS KZ_URI ON "
            SqlStr &= " KZ_URI.KAZEI = HN.KAZEI_URICD "
            SqlStr &= " LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON "
            SqlStr &= " KZ_SIR.KAZEI = HN.KAZEI_SIRCD "
            With Me.m_Joken
                SqlStr &= "WHERE "
                ' Unlike the AllHin False branch, the customer code condition is added here
                ' unconditionally, even when TokskCd is empty.
                SqlStr &= " M.TOKSK_CD = '" & Replace(.TokskCd, "'", "''") & "' AND "
                If .HinCd1 <> "" Then
                    SqlStr &= " M.HIN_CD >= '" & Replace(.HinCd1, "'", "''") & "' AND "
                End If
                If .HinCd2 <> "" Then
                    SqlStr &= " M.HIN_CD <= '" & Replace(.HinCd2, "'", "''") & "' AND "
                End If
                SqlStr &= " M.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            End With

            SqlStr &= ")"   '簡易テーブルアライアス"AHN"
            ' The union is wrapped as derived table AHN so that one ORDER BY covers both halves.
            ' For that reason the sort keys below are unqualified column names.
            SqlStr &= ") AS AHN "

            SqlStr &= "ORDER BY TOKSK_CD ASC, "
            Select Case m_Joken.Junjo
                Case 0  '品名コード順
                    SqlStr &= "HIN_CD ASC "
                Case 1  '品名カナ順
                    SqlStr &= "HIN_KM ASC "
                Case 2  '登録日順
                    '220901↓
                    SqlStr &= "TRK_YMD_Tok ASC "
                    '220901↑
                Case 3     'バナー順
                    SqlStr &= "HIN_BNR_CD1 ASC, HIN_CD ASC "
            End Select

        End If

        FncMakeSqlRead = SqlStr

    End Function


    '************************************************************************************************
    '*  関数名  ：GetOneTokskTnk
    '*  機能    ：指定された１件のデータだけを得る
    '*  解説    ：
    '*  引数    ：01.PI_TokskCd   As String        = 得意先コード
    '*          ：02.PI_HinCd     As String        = 品名
    '*          ：03.PO_Data      As gtypTokskTnk   = データ出力先ワーク
    '*          ：04.PO_ErrMsg    As String        = エラーメッセージ出力エリア
    '*  戻り値  ：0=正常   0以外=異常（詳しくはソース）
    '************************************************************************************************
    Public Function GetOneTokskTnk(ByVal PI_TokskCd As String _
                                 , ByVal PI_HinCd As String _
                                 , ByRef PO_Data As gtypTokskTnk _
                                 , ByRef PO_ErrMsg As String _
                                    ) As Integer
        ' Narrows m_Joken to one customer and one item (HinCd1 = HinCd2). AllHin False, Junjo 0
        ' and UseKakeRate True are left from Initialize. The first returned row is then mapped
        ' with SetToStruct. m_Joken keeps these conditions after the call.
        Const C_FUNC_NAME As String = "Function GetOneTokskTnk(PI_TknGCd as STringーー)"
        Const C_ERR_RETURN As Integer = -255
        Dim ComErr As Com01Def.Com01Err
        Dim SqlStr As String
        Dim PW_Ds As DataSet = Nothing

        GetOneTokskTnk = C_ERR_RETURN
        Try
            'ワーク初期化
            PO_ErrMsg = ""
            Me.m_Joken.Initialize()
            Me.m_Joken.TokskCd = PI_TokskCd
            Me.m_Joken.HinCd1 = PI_HinCd
            Me.m_Joken.HinCd2 = PI_HinCd
            ' Reset before the query, so on a 15 return PO_Data holds only the Initialize
            ' defaults.
            PO_Data.Initialize()

            '単価参照用SQL作成
            SqlStr = ""
            SqlStr = FncMakeSqlRead()
            PW_Ds = New DataSet
            '単価参照
            ComErr = m_Com01.ExecuteAdapter(SqlStr, PW_Ds, "")
            ' A negative result is a read failure with a message. Inv returns 15 and leaves
            ' PO_Data as reset above.
            If ComErr < 0 Then
                PO_ErrMsg = "得意先別商品単価マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf ComErr = Com01Def.Com01Err.Inv Then
                GetOneTokskTnk = 15
                PW_Ds.Dispose()
                PW_Ds = Nothing
                Exit Function
            End If
            'テーブル⇒PKGW_STRUCT
            SetToStruct(PW_Ds.Tables(0).Rows(0), PO_Data)
            PW_Ds.Dispose()
            PW_Ds = Nothing

            GetOneTokskTnk = 0
        Catch Exp As System.Exception
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & ST.GetMethod.ReflectedType.ToString & vbCrLf & ST.GetMethod.Name
        Finally
            Try
                If Not PW_Ds Is Nothing Then
                    PW_Ds.Dispose()
                End If
            Catch Exp As System.Exception
            End Try
        End Try

    End Function

    Public Function FncInsert(ByRef PI_AddStruct As gtypTokskTnk, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer
        ' Inserts one price row for the current company. It takes the four customer prices and
        ' INPMAN from PI_AddStruct and uses server time for both TRK_YMD and MNT_YMD. With
        ' PI_CanCommit True it begins and commits its own transaction; otherwise it neither
        ' commits nor rolls back and leaves that to the caller.
        Const C_FUNC_NAME As String = "Function FncInsert(ByRef PI_AddStruct As gtypTokskTnk, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer"
        Const C_ERR_RETURN As Integer = -255
        ' Records that this call opened the transaction, so the Finally block rolls back only a
        ' transaction it began itself.
        Dim TrnBgn As Boolean = False
        Dim SqlStr As String
        Dim ComErr As Com01Def.Com01Err

        FncInsert = C_ERR_RETURN

        Try
            'ワーク初期化
            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                'トランザクション開始
                ComErr = m_Com01.BeginTrans()
                If ComErr <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                TrnBgn = True
            End If

            'SQL文(INSERT)作成
            SqlStr = ""
            SqlStr = "INSERT INTO M54_TOKSK_HIN_TNK ("
            SqlStr = SqlStr & " KAISYA_CD, "
            SqlStr = SqlStr & " TOKSK_CD, "
            SqlStr = SqlStr & " HIN_CD, "
            SqlStr = SqlStr & " URI_TNK_NUKI, "
            SqlStr = SqlStr & " URI_TNK_KOMI, "
            SqlStr = SqlStr & " URI_TNK_NUKI_RENT, "
            SqlStr = SqlStr & " URI_TNK_KOMI_RENT, "
            SqlStr = SqlStr & " TRK_YMD, "
            SqlStr = SqlStr & " MNT_YMD, "
            SqlStr = SqlStr & " INPMAN "
            SqlStr = SqlStr & ") VALUES ("
            SqlStr = SqlStr & "'" & FK01.gstrKaiCd & "', "
            SqlStr = SqlStr & "'" & Replace(PI_AddStruct.TOKSK_CD, "'", "''") & "', "
            SqlStr = SqlStr & "'" & Replace(PI_AddStruct.HIN_CD, "'", "''") & "', "
            SqlStr = SqlStr & PI_AddStruct.URI_TNK_NUKI & ", "
            SqlStr = SqlStr & PI_AddStruct.URI_TNK_KOMI & ", "
            SqlStr = SqlStr & PI_AddStruct.URI_TNK_NUKI_RENT & ", "
            SqlStr = SqlStr & PI_AddStruct.URI_TNK_KOMI_RENT & ", "
            SqlStr = SqlStr & "'" & FK01.gcnnMain.GetSvrTime(False) & "', "
            SqlStr = SqlStr & "'" & FK01.gcnnMain.GetSvrTime(False) & "', "
            SqlStr = SqlStr & "'" & Replace(PI_AddStruct.INPMAN, "'", "''") & "' "
            SqlStr = SqlStr & ") "
            'SQL実行
            ComErr = m_Com01.RunSql(SqlStr, 0)
            ' A duplicate primary key returns -100 and a lock conflict returns -115. Any other
            ' failure keeps -255. Every message names the customer and item codes.
            If ComErr = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "])"
                FncInsert = -100
                Exit Function
            ElseIf ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "])"
                FncInsert = -115
                Exit Function
            ElseIf ComErr <> 0 Then
                PO_ErrMsg = "得意先商品単価マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "])"
                Exit Function
            End If

            If PI_CanCommit = True Then
                'コミット
                m_Com01.Commit()
                TrnBgn = False
            End If

            ' Set only after the commit, so the Finally check FncInsert <> 0 rolls back on every
            ' failure or exception that follows BeginTrans.
            FncInsert = 0
        Catch Exp As System.Exception
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & ST.GetMethod.ReflectedType.ToString & vbCrLf & ST.GetMethod.Name
        Finally
            ' Rollback needs all three conditions: a failed result, commit mode, and a transaction
            ' actually begun by this call.
            If FncInsert <> 0 And PI_CanCommit = True And TrnBgn = True Then
                m_Com01.RollBack()
                TrnBgn = False
            End If
        End Try
    End Function

    '******************************************************************************
    '機能      :得意先別商品単価マスタの１件を更新する関数
    '引数      :PI_UpdStruct As gtypTokskTnk        = 更新する内容を収めた構造体
    '          :PI_CanCommit As Boolean        = [IN ]TRUE : コミットする, false : コミットしない
    '          :PO_ErrMsg     As String        = [OUT]エラーメッセージ
    '戻り値    :0 : 正常
    '          :0以外 : 異常
    '備考      :
    '******************************************************************************
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypTokskTnk, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer
        ' Updates the four customer prices, MNT_YMD and INPMAN, and increments CNTER for one
        ' customer/item row. The steps run in a fixed order: begin the transaction, lock and
        ' compare the counter, update, commit. Worked example: two screens both read CNTER 3. The
        ' first update leaves 4, so the second call's FncLockMyRec reads 4, finds it differs from
        ' 3, and returns -100.
        Const C_FUNC_NAME As String = "Function FncUpdate(ByRef PI_UpdStruct As gtypTokskTnk, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer"
        Const C_ERR_RETURN As Integer = -255
        Dim UpdCnt As Integer
        Dim ComErr As Com01Def.Com01Err
        Dim SqlStr As String
        Dim TrnBgn As Boolean = False
        Dim LockRet As Integer
        FncUpdate = C_ERR_RETURN

        Try
            'ワーク初期化
            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                'トランザクション開始
                ComErr = m_Com01.BeginTrans()
                If ComErr <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                TrnBgn = True
            End If

            'レコードロック
            LockRet = FncLockMyRec(PI_UpdStruct, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' The lock's return code is passed straight back with its message. A structure with
            ' CNTER -1, such as an unpriced item from the AllHin query, skips the comparison, and
            ' because no row exists it gets -150.
            If LockRet <> 0 Then
                FncUpdate = LockRet
                Exit Function
            End If

            'SQL文(UPDATE)作成
            SqlStr = ""
            SqlStr = "UPDATE M54_TOKSK_HIN_TNK SET "
            '得意先単価
            SqlStr = SqlStr & " URI_TNK_NUKI = " & PI_UpdStruct.URI_TNK_NUKI & ", "
            SqlStr = SqlStr & " URI_TNK_KOMI = " & PI_UpdStruct.URI_TNK_KOMI & ", "
            SqlStr = SqlStr & " URI_TNK_NUKI_RENT = " & PI_UpdStruct.URI_TNK_NUKI_RENT & ", "
            SqlStr = SqlStr & " URI_TNK_KOMI_RENT = " & PI_UpdStruct.URI_TNK_KOMI_RENT & ", "
            SqlStr = SqlStr & " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            SqlStr = SqlStr & " INPMAN = '" & Replace(PI_UpdStruct.INPMAN, "'", "''") & "', "
            ' Incremented in SQL from the stored value, not from PI_UpdStruct.CNTER.
            SqlStr = SqlStr & " CNTER = (CNTER + 1) "
            SqlStr = SqlStr & "WHERE "
            SqlStr = SqlStr & " TOKSK_CD = '" & Replace(PI_UpdStruct.TOKSK_CD, "'", "''") & "' AND "
            SqlStr = SqlStr & " HIN_CD = '" & Replace(PI_UpdStruct.HIN_CD, "'", "''") & "' AND "
            SqlStr = SqlStr & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            'SQL実行
            ComErr = m_Com01.RunSql(SqlStr, UpdCnt)
            If ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "])"
                FncUpdate = -115
                Exit Function
            ElseIf ComErr <> 0 Then
                PO_ErrMsg = "得意先商品単価マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "])"
                Exit Function
            Else
                ' If any number of rows other than one changed, the result stays -255, and in
                ' commit mode the Finally block rolls back.
                If UpdCnt <> 1 Then
                    PO_ErrMsg = "更新データがありませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "])"
                    Exit Function
                End If
            End If

            If PI_CanCommit = True Then
                'コミット
                m_Com01.Commit()
                TrnBgn = False
            End If

            FncUpdate = 0
        Catch Exp As System.Exception
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & ST.GetMethod.ReflectedType.ToString & vbCrLf & ST.GetMethod.Name
        Finally
            If FncUpdate <> 0 And PI_CanCommit = True And TrnBgn = True Then
                m_Com01.RollBack()
                TrnBgn = False
            End If
        End Try
    End Function

    Public Function FncDelete(ByRef PI_DelStruct As gtypTokskTnk, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer
        ' Locks and then deletes one customer/item row. The lock is called without a counter, so a
        ' row changed elsewhere since it was read is still deleted, while a row that no longer
        ' exists returns -150.
        Const C_FUNC_NAME As String = "Function FncDelete(ByRef PI_DelStruct As gtypTokskTnk, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer"
        Const C_ERR_RETURN As Integer = -255
        Dim ComErr As Com01Def.Com01Err
        Dim SqlStr As String
        Dim TrnBgn As Boolean = False
        Dim LockRet As Integer
        FncDelete = C_ERR_RETURN

        Try
            'ワーク初期化
            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                'トランザクション開始
                ComErr = m_Com01.BeginTrans()
                If ComErr <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                TrnBgn = True
            End If

            'レコードロック
            LockRet = FncLockMyRec(PI_DelStruct, PO_ErrMsg)
            If LockRet <> 0 Then
                FncDelete = LockRet
                Exit Function
            End If

            'IDでレコードを１つに特定してDELETE
            '事前にロック・被参照チェックしてあるので１件しか削除されないはず（１件削除されなかった場合はデータは触らない）
            SqlStr = ""
            '220901↓
            '簡易マスタの場合、単純にDELETEするだけ
            SqlStr = "DELETE FROM M54_TOKSK_HIN_TNK "
            SqlStr = SqlStr & "WHERE "
            SqlStr = SqlStr & " TOKSK_CD = '" & Replace(PI_DelStruct.TOKSK_CD, "'", "''") & "' AND "
            SqlStr = SqlStr & " HIN_CD = '" & Replace(PI_DelStruct.HIN_CD, "'", "''") & "' AND "
            SqlStr = SqlStr & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            ' The affected-row count is not read, so the delete reports success whenever the
            ' statement runs without error, even if it removed nothing.
            ComErr = m_Com01.RunSql(SqlStr, 0)
            ' A lock conflict returns -115; any other failure keeps -255.
            If ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_DelStruct.TOKSK_CD & "]、商品コード[" & PI_DelStruct.HIN_CD & "])"
                FncDelete = -115
                Exit Function
            ElseIf ComErr <> 0 Then
                PO_ErrMsg = "得意先商品単価マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_DelStruct.TOKSK_CD & "]、商品コード[" & PI_DelStruct.HIN_CD & "])"
                Exit Function
            Else
                '削除件数の検証は行わない
            End If

            If PI_CanCommit = True Then
                'コミット
                m_Com01.Commit()
                TrnBgn = False
            End If

            FncDelete = 0
        Catch Exp As System.Exception
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & ST.GetMethod.ReflectedType.ToString & vbCrLf & ST.GetMethod.Name
        Finally
            If FncDelete <> 0 And PI_CanCommit = True And TrnBgn = True Then
                m_Com01.RollBack()
                TrnBgn = False
            End If
        End Try
    End Function

    Public Function FncLockMyRec(ByVal PI_Tnk As gtypTokskTnk _
                                , ByRef PO_ErrMsg As String _
                                , Optional ByVal PI_OldCnter As Integer = -1 _
                                ) As Integer
        ' Selects the row's CNTER with UPDLOCK. In SQL Server this hint holds an update lock on
        ' the row until the surrounding transaction ends, so the call has to run inside the
        ' transaction that makes the change. Returns 0 when the read succeeds and, if PI_OldCnter
        ' is not -1, the counter matches. A mismatch returns -100, Inv returns -150, and a lock
        ' conflict or any other failure returns -255.
        Const C_FUNC_NAME As String = "Function FncLockMyRec(PI_Tokisaki As gtypTokisaki, ByRef PO_ErrMsg As String)As Integer"
        Const C_ERR_RETURN As Integer = -255
        Dim ComErr As Com01Def.Com01Err
        Dim SqlStr As String = ""
        Dim PW_Ds As DataSet = Nothing

        FncLockMyRec = C_ERR_RETURN

        Try
            PO_ErrMsg = ""
            'ロックのためのＳＱＬを発行
            '   (更新該当レコードをロック)
            SqlStr = ""
            SqlStr = "SELECT CNTER FROM M54_TOKSK_HIN_TNK WITH (UPDLOCK) "
            SqlStr = SqlStr & "WHERE "
            SqlStr = SqlStr & " TOKSK_CD = '" & Replace(PI_Tnk.TOKSK_CD, "'", "''") & "' AND "
            SqlStr = SqlStr & " HIN_CD = '" & Replace(PI_Tnk.HIN_CD, "'", "''") & "' AND "
            SqlStr = SqlStr & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            PW_Ds = New DataSet


            ComErr = m_Com01.ExecuteAdapter(SqlStr, PW_Ds, "")
            ' A lock conflict keeps -255 but gets its own message, separate from the generic lock
            ' failure below.
            If ComErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "])"
                Exit Function
            End If

            Select Case ComErr
                Case Com01Def.Com01Err.Ok
                    '取得したカウンタとREC変数中のカウンタとが異なる場合ロックNG（他の端末で変更されている）
                    If PI_OldCnter <> -1 Then
                        ' Only the first returned row is compared. The WHERE clause matches on
                        ' customer, item and company code.
                        If CInt(PW_Ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "])"
                            FncLockMyRec = -100
                            Exit Function
                        End If
                    End If
                Case Com01Def.Com01Err.Inv
                    '該当レコードがみつからないのは、既に他の端末により削除されている場合のみ
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "])"
                    FncLockMyRec = -150
                    Exit Function
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先商品単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "])"
                    Exit Function
            End Select

            'データセットはもう開放してよい
            PW_Ds.Dispose()
            PW_Ds = Nothing

            FncLockMyRec = 0
        Catch Exp As System.Exception
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & ST.GetMethod.ReflectedType.ToString & vbCrLf & ST.GetMethod.Name
        Finally
            Try
                ' Disposes the DataSet on the early exits; the success path has already set PW_Ds
                ' to Nothing.
                If Not PW_Ds Is Nothing Then
                    PW_Ds.Dispose()
                End If
            Catch Exp As System.Exception
            End Try
        End Try
    End Function

End Class
