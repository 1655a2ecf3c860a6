' Writes the text result file for batch shipment processing and declares the structures that the
' batch uses while creating slips. WriteResultFile only reads module-level lists (m_UriHdLst,
' _pendingHeaders, m_UnRelayHtuNoLst), which are filled elsewhere in PurchaseConversionModule, so
' it must run after those lists are built. Sales slips are always reported. The purchase slips and
' the reserved, skipped order slips are reported only when simultaneous purchase processing is
' requested. Each structure has an Initialize method that sets every string to "" and every enum
' to a fixed default, because a new structure leaves strings as Nothing, and calls like PadLeft
' would then throw.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.Layout

Partial Module PurchaseConversionModule

  '----------------------------------------------
  ' [F32]一括出荷入力処理の結果ファイルを作成する。
  '
  ' PI_swResultFile : 結果ファイルストリームライター
  ' PI_LetDoujiSir  : 仕入処理と同時処理を行う場合、True
  '----------------------------------------------
  Private Sub WriteResultFile(ByRef PI_swResultFile As System.IO.StreamWriter,
                              ByVal PI_LetDoujiSir As Boolean)

    '****************************************
    'ヘッダーの表示
    '****************************************
    PI_swResultFile.WriteLine("")
    PI_swResultFile.WriteLine("********************************************************************")
    ' The execution timestamp comes from the server clock via gcnnMain, not the local machine
    ' time.
    PI_swResultFile.WriteLine("* 一括出荷処理（実行日時：" & FK01.gcnnMain.GetSvrTime(False) & "）")
    PI_swResultFile.WriteLine("********************************************************************")
    PI_swResultFile.WriteLine("")
    PI_swResultFile.WriteLine("")

    '****************************************
    '売上データ
    '****************************************
    PI_swResultFile.WriteLine("【自動登録された売上伝票（計 " & m_UriHdLst.Count & "件）】")
    PI_swResultFile.WriteLine("")
    ' The Space(28) and Space(29) pads widen the name headings toward the 40-character name
    ' columns that Com06_StrCut produces in each row.
    PI_swResultFile.WriteLine(
        "  <受注No>  <売上伝票No>  <得意先コード>  <得意先名１>" & Space(28) &
        "  <納入先名１>" & Space(29))

    '****************************************
    ' 売上伝票出力
    '****************************************
    For i As Integer = 0 To m_UriHdLst.Count - 1
      ' Each row right-aligns JYU_NO in 9 characters and DEN_NO in 12, and left-aligns TOKSK_CD in
      ' 14 (12 + 2). For example, JYU_NO "123" becomes six spaces followed by "123". PadLeft and
      ' PadRight never truncate, so longer values push the later columns to the right.
      With m_UriHdLst.Item(i)
        PI_swResultFile.WriteLine(
          " " & .JYU_NO.PadLeft(9) &
          "  " & CStr(.DEN_NO).PadLeft(12) &
          "  " & .TOKSK_CD.PadRight(12 + 2) &
          "  " & Com06_StrCut(.TOKSK_NM1, 40, "L", True) &
          "  " & Com06_StrCut(.NOUNYU_NM1, 40, "L", True) & " "
          )
      End With
    Next

    '****************************************
    '仕入データ
    '****************************************
    If PI_LetDoujiSir = True Then

      '****************************************
      '仕入伝票
      '****************************************
      PI_swResultFile.WriteLine("")
      ' This heading reports _pendingHeaders.Count, the purchase slips that simultaneous
      ' processing registered.
      PI_swResultFile.WriteLine("【自動登録された仕入伝票（計 " & _pendingHeaders.Count & "件）】")
      PI_swResultFile.WriteLine("")
      PI_swResultFile.WriteLine(
          "  <受注No>   <発注No>  <仕入伝票No>  <仕入先コード>  <仕入先名１>" & Space(28) &
          "  <直送先名１>" & Space(29))

      '****************************************
      ' 仕入伝票出力
      '****************************************
      For i As Integer = 0 To _pendingHeaders.Count - 1
        ' Same layout as the sales rows, with HTU_NO added as a second 9-character right-aligned
        ' column after JYU_NO.
        With _pendingHeaders.Item(i)
          PI_swResultFile.WriteLine(
            " " & .JYU_NO.PadLeft(9) &
            "  " & .HTU_NO.PadLeft(9) &
            "  " & CStr(.DEN_NO).PadLeft(12) &
            "  " & .SIRSK_CD.PadRight(12 + 2) &
            "  " & Com06_StrCut(.SIRSK_NM1, 40, "L", True) &
            "  " & Com06_StrCut(.CHOKUSO_NM1, 40, "L", True) & " "
            )
        End With
      Next


      '****************************************
      ' 発注状況が予約のため、仕入伝票の作成をしなかった仕入伝票を出力
      '****************************************
      If m_UnRelayHtuNoLst.Count > 0 Then
        PI_swResultFile.WriteLine("")
        PI_swResultFile.WriteLine("【発注状況が予約のため、仕入伝票の作成をしなかった発注伝票（計 " & m_UnRelayHtuNoLst.Count & "件）】")
        PI_swResultFile.WriteLine("")
        PI_swResultFile.WriteLine(
          "  <受注No>   <発注No>  <仕入先コード>  <仕入先名１>" & Space(28) &
          "  <直送先名１>" & Space(29))
        For i As Integer = 0 To m_UnRelayHtuNoLst.Count - 1
          ' These rows omit a slip number column because no purchase slip was created for these
          ' orders.
          With m_UnRelayHtuNoLst.Item(i)
            PI_swResultFile.WriteLine(
              " " & .JYU_NO.PadLeft(9) &
              "  " & .HTU_NO.PadLeft(9) &
              "  " & .SIRSK_CD.PadRight(12 + 2) &
              "  " & Com06_StrCut(.SIRSK_NM1, 40, "L", True) &
              "  " & Com06_StrCut(.CHOKUSO_NM1, 40, "L", True) & " "
              )
          End With
        Next
      End If

    End If

  End Sub

  '----------------------------------------------
  ' 一括出荷の実行指示事項を示す
  '
  ' HAIT_YMD_Fr       : 配達日From
  ' HAIT_YMD_To       : 配達日To
  ' DEN_YMD           : 伝票日付
  ' DOUJI_SIR         : 仕入同時処理を行う場合、True
  ' SOKUDEN_FL        : 速伝を含める場合、True
  ' TOKSK_CD_Fr       : 得意先コードFrom
  ' TOKSK_CD_To       : 得意先コードTo
  ' JIGYOU_CD         : 事業場コード
  ' TAN_CD            : 担当者コード
  '----------------------------------------------
  Public Structure gtypSijiJoken

    Dim HAIT_YMD_Fr As String               ' 配達日From
    Dim HAIT_YMD_To As String               ' 配達日To
    Dim DEN_YMD As String                   ' 伝票日付
    Dim DOUJI_SIR As Boolean                ' 仕入同時処理を行う場合、True
    Dim SOKUDEN_FL As Boolean               ' 速伝を含める場合、True
    Dim TOKSK_CD_Fr As String               ' 得意先コードFrom
    Dim TOKSK_CD_To As String               ' 得意先コードTo
    Dim JIGYOU_CD As String                 ' 事業場コード
    Dim TAN_CD As String                    ' 担当者コード

    ''' <summary>
    ''' Resets every condition so that no string field stays Nothing and both flags start as False.
    ''' </summary>
    Public Sub Initialize()
      Me.HAIT_YMD_Fr = ""
      Me.HAIT_YMD_To = ""
      Me.DEN_YMD = ""
      Me.DOUJI_SIR = False
      Me.SOKUDEN_FL = False
      Me.TOKSK_CD_Fr = ""
      Me.TOKSK_CD_To = ""
      Me.JIGYOU_CD = ""
      Me.TAN_CD = ""
    End Sub

  End Structure

  '----------------------------------------------
  ' 一括出荷処理（伝票作成）で使用する構造体
  '----------------------------------------------
  ' DoujiSirType  　: 順動処理のタイプ
  '                   None        : 順動なし
  '                   UriSir      : 売上伝票・仕入伝票で順動
  '                   HtuSir      : 発注伝票・仕入伝票で順動
  ' typToksk        : 得意先マスタの格納構造
  ' BillingCustomerInfo : 請求先マスタの格納構造
  ' typTaxLine      : 税込金額計算で使用する消費税計算情報
  ' typBdTotal      : 明細データのTotal項目
  ' typTotalByZeirit: 税率別の計算結果を格納する構造
  ' SupplierOrderGroup : 同時仕入処理を行うデータ
  ' typUnRelayHtuNo : 発注残がありながら、発注状況「2：予約」によって仕入作成処理が
  '                   発動しない発注伝票・仕入伝票
  '----------------------------------------------
  Private Enum DoujiSirType
    ''' <summary>
    ''' The values are fixed integers (0 to 2), so code that stores or compares them as numbers
    ''' depends on this mapping.
    ''' </summary>
    None = 0
    UriSir = 1
    HtuSir = 2
  End Enum

  Private Enum enmStepNo
    ''' <summary>
    ''' The step values run from 0 to 3 in declaration order: build sales data from order data,
    ''' insert sales, build simultaneous purchase data, insert purchases.
    ''' </summary>
    MakeUriDataFromJyuData = 0
    InsertUriData = 1
    MakeDoujiSirData = 2
    InsertSirData = 3
  End Enum

  Private Structure typToksk
    Dim TOKSK_CD As String          ' 得意先コード
    Dim TOKSK_NM1 As String         ' 得意先名１
    Dim TOKSK_NM2 As String         ' 得意先名２
    Dim TOKSK_RM As String          ' 得意先略名
    Dim NHN_PRN_FL As FKDef.genmNhnPrnFl  ' 納品書発行有無

    Public Sub Initialize()
      Me.TOKSK_CD = ""
      Me.TOKSK_NM1 = ""
      Me.TOKSK_NM2 = ""
      Me.TOKSK_RM = ""
      ' The default is Nasi, the enum member the code uses when no value is read.
      Me.NHN_PRN_FL = FKDef.genmNhnPrnFl.Nasi
    End Sub

  End Structure

  Private Structure BillingCustomerInfo
    Dim SEQSK_CD As String          ' 請求先コード
    Dim SEQSK_NM1 As String         ' 請求先名１
    Dim SEQSK_NM2 As String         ' 請求先名２
    Dim SEQSK_RM As String          ' 請求先略名
    Dim SIME_TYPE As FKDef.genmSimeType   ' 締めTYPE
    Dim SEK_PRN_FL As FKDef.genmSekPrnFl  ' 請求書種類
    Dim SEIQ_SIM_YMD As String      ' 請求日(今回締日)
    Dim SEIQ_FL As FKDef.genmSeiqFl       ' 請求状況

    Public Sub Initialize()
      Me.SEQSK_CD = ""
      Me.SEQSK_NM1 = ""
      Me.SEQSK_NM2 = ""
      Me.SEQSK_RM = ""
      ' Defaults are Tuki for the closing type, Nasi for the invoice type and Mi for the billing
      ' status.
      Me.SIME_TYPE = FKDef.genmSimeType.Tuki
      Me.SEK_PRN_FL = FKDef.genmSekPrnFl.Nasi
      Me.SEIQ_SIM_YMD = ""
      Me.SEIQ_FL = FKDef.genmSeiqFl.Mi
    End Sub
  End Structure

  Private Structure typTaxLine
    ''' <summary>
    ''' MeiSeq keys the line, and LineZei and IkkatuZei hold that line's own tax and its tax from
    ''' the batch calculation side by side.
    ''' </summary>
    Dim MeiSeq As Integer
    Dim LineZei As Decimal
    Dim IkkatuZei As Decimal

    Public Sub Initialize()
      Me.MeiSeq = 0
      Me.LineZei = 0
      Me.IkkatuZei = 0
    End Sub
  End Structure

  Private Structure typBdTotal
    ''' <summary>
    ''' LineCnt counts the lines summed into KIN, ZEIOFF and ZEI.
    ''' </summary>
    Dim LineCnt As Integer
    Dim KIN As Decimal
    Dim ZEIOFF As Decimal
    Dim ZEI As Decimal

    Public Sub Initialize()
      Me.LineCnt = 0
      Me.KIN = 0
      Me.ZEIOFF = 0
      Me.ZEI = 0
    End Sub
  End Structure

  Private Structure typTotalByZeirit
    Dim ZEIRIT As Decimal       ' 消費税率
    Dim KIN As Decimal          ' 売上金額計
    Dim ZEIOFF As Decimal       ' 課税対象額計
    Dim ZEI As Decimal          ' 消費税額計
    Dim KAZEI_CD As String      ' 課税区分
    Dim KAZEI_RM As String      ' 課税区分毎摘要
    Dim IKKATUZEI As Decimal    ' 一括計算消費税額
    ''' <summary>
    ''' Per the field comment, HasuuZei equals IKKATUZEI minus the sum of per-line ZEI. For example,
    ''' batch tax 31 with line taxes 10 + 10 + 10 gives 1.
    ''' </summary>
    Dim HasuuZei As Decimal     ' 端数処理消費税額（一括計算税額 - 行毎計算消費税額計）

    Public Sub Initialize()
      Me.ZEIRIT = 0
      Me.KIN = 0
      Me.ZEIOFF = 0
      Me.ZEI = 0
      Me.KAZEI_CD = ""
      Me.KAZEI_RM = ""
      Me.IKKATUZEI = 0
      Me.HasuuZei = 0
    End Sub

  End Structure

  Private Structure GroupedOrderLine
    Dim HDATA_NO As Integer                 ' 発注伝票データ№
    Dim HTU_NO As String                    ' 発注№
    ''' <summary>
    ''' MinyuuCnt holds how many purchase lines are marked as not yet entered for this order slip.
    ''' </summary>
    Dim MinyuuCnt As Integer                ' 仕入（未入力区分）の件数

    Public Sub Initialize()
      Me.HDATA_NO = 0
      Me.HTU_NO = ""
      Me.MinyuuCnt = 0
    End Sub

  End Structure

  Private Structure SupplierOrderGroup
    Dim SIRSK_CD As String                          ' 仕入先コード
    ''' <summary>
    ''' The list of order slips grouped under one supplier code.
    ''' </summary>
    Dim HtuLst As List(Of GroupedOrderLine)         ' 発注Noリスト

    Public Sub Initialize()
      Me.SIRSK_CD = ""
      ' A new list is needed because a default structure leaves HtuLst as Nothing. The Clear right
      ' after creation has no effect on an empty list.
      Me.HtuLst = New List(Of GroupedOrderLine)
      Me.HtuLst.Clear()
    End Sub

  End Structure

  Private Structure typUnRelayHtuNo
    ''' <summary>
    ''' Each entry is one row of the reserved, skipped section of WriteResultFile. JYU_NO, HTU_NO,
    ''' SIRSK_CD and the two names are the fields that section prints.
    ''' </summary>
    Dim JDATA_NO As Integer
    Dim JYU_NO As String
    Dim HDATA_NO As Integer
    Dim HTU_NO As String
    Dim SIRSK_CD As String
    Dim SIRSK_NM1 As String
    Dim CHOKUSO_NM1 As String

    Public Sub Initialize()
      JDATA_NO = 0
      JYU_NO = ""
      HDATA_NO = 0
      HTU_NO = ""
      SIRSK_CD = ""
      SIRSK_NM1 = ""
      CHOKUSO_NM1 = ""
    End Sub
  End Structure


  '----------------------------------------------
  ' 発注明細データから作成される仕入明細データ
  ' (同時仕入を行う場合に仮変数として保持）
  '----------------------------------------------
  Private Structure PendingOrderLine

    ''' <summary>
    ''' The Hd_ fields identify the order slip header that this pending purchase line came from.
    ''' </summary>
    Dim Hd_HDATA_NO As Integer
    Dim Hd_HTU_NO As String
    Dim Hd_CNTER As Integer

    Dim HMEI_SEQ As Integer     ' 発注明細ＳＥＱ
    Dim LINE_NO As Integer      ' ラインNo
    Dim DENKU_CD As String      ' 伝区

    Dim JDATA_NO As Integer       ' データＮo
    Dim JYU_NO As String          ' 受注№
    Dim JMEI_SEQ As Integer       ' 受注明細ＳＥＱ
    Dim JLINE_NO As Integer       ' 受注行番号
    Dim NYUUKA_FL As FKDef.genmNyuukaFl ' 入荷フラグ

    Dim SOUKO_CD As String          ' 倉庫コード
    Dim HIN_CD As String            ' 品名コード
    Dim HIN_NM1 As String           ' 品名１
    Dim KIKAKU As String            ' 規格
    Dim HIN_SYU_CD As String        ' 品種コード
    Dim KOUSEIHIN_FL As FKDef.genmKouseiHinFl   ' 構成品FLG
    Dim KAZEI_CD As String          ' 課税区分
    ''' <summary>
    ''' ZEIRIT is Integer here but Decimal in typTotalByZeirit. Under Option Strict On, copying the
    ''' Decimal into this field needs an explicit conversion.
    ''' </summary>
    Dim ZEIRIT As Integer           ' 消費税率

    Dim SUR As Decimal              ' 数量
    Dim TANI_NM As String           ' 単位

    Dim TANKA As Decimal            ' 単価
    Dim KIN As Decimal              ' 金額
    Dim ZEIOFF As Decimal           ' 課税対象額
    Dim ZEI As Decimal              ' 消費税額
    Dim IKKATUZEI As Decimal        ' 一括計算消費税額
    Dim MEI_START_YMD As String     ' 期間開始日
    Dim MEI_END_YMD As String       ' 期間終了日
    Dim KIKAN As String             ' 期間

    Dim BIKOU As String             '備考
    Dim CHECK_MK As Integer         ' チェックマーク
    Dim DENKU_RM As String          ' 適用
    Dim SOUKO_RM As String          ' 倉庫略名
    Dim HIN_SYU_RM As String        ' 品種略名
    Dim HIN_SYU_BNR As FKDef.genmHinSyuBnr  ' 品種分類

    ''' <summary>
    ''' The Nyuuka fields hold the actual received count, quantity and amount, kept apart from the
    ''' ordered SUR and KIN.
    ''' </summary>
    Dim NyuukaCnt As Integer        ' 実入荷数
    Dim NyuukaSur As Decimal        ' 実入荷数量
    Dim NyuukaKin As Decimal        ' 実入荷金額

    ''' <summary>
    ''' The Hin_ fields carry values from the item that the purchase line refers to, such as its
    ''' business site, taxable supplier, display prices, unit weight and stock flag.
    ''' </summary>
    Dim Hin_JIGYOU_CD As String ' 事業場コード
    Dim Hin_KAZEI_SIRCD As String   ' 課税仕入先コード
    Dim Hin_MESSON_TNK_NUKI As Decimal   '外税単価（表示用）
    Dim Hin_MESSON_TNK_KOMI As Decimal   '内税単価（表示用）
    Dim Hin_TANI_JUR As Decimal        '単位重量（単位当り重量）
    Dim Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi ' 在庫用品フラグ

    Public Sub Initialize()

      Me.Hd_HDATA_NO = 0
      Me.Hd_HTU_NO = ""
      Me.Hd_CNTER = -1

      HMEI_SEQ = 0
      LINE_NO = 0
      DENKU_CD = ""

      JDATA_NO = 0
      JYU_NO = ""
      JMEI_SEQ = 0
      JLINE_NO = 0
      NYUUKA_FL = FKDef.genmNyuukaFl.Mi

      SOUKO_CD = ""
      HIN_CD = ""
      HIN_NM1 = ""
      KIKAKU = ""
      HIN_SYU_CD = ""
      KOUSEIHIN_FL = FKDef.genmKouseiHinFl.Ippan
      KAZEI_CD = ""
      ZEIRIT = 0

      SUR = 0
      TANI_NM = ""
      TANKA = 0
      KIN = 0
      ZEIOFF = 0
      ZEI = 0
      IKKATUZEI = 0
      MEI_START_YMD = ""
      MEI_END_YMD = ""
      KIKAN = ""

      BIKOU = ""
      CHECK_MK = 0

      DENKU_RM = ""
      SOUKO_RM = ""
      HIN_SYU_RM = ""
      HIN_SYU_BNR = FKDef.genmHinSyuBnr.Hanbai
      NyuukaCnt = 0
      NyuukaSur = 0
      NyuukaKin = 0

      Hin_JIGYOU_CD = ""
      Hin_KAZEI_SIRCD = ""
      Hin_MESSON_TNK_NUKI = 0
      Hin_MESSON_TNK_KOMI = 0
      Hin_TANI_JUR = 0
      ' NotNeed is the default stock flag, matching the other enum defaults set in this method.
      Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed

    End Sub

  End Structure


End Module
