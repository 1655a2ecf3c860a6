' Reads, writes and deletes repair slips in D61_SYURI, and keeps the matching stock rows in
' R31_SOUKO_HIN in step with them, all through the Com01 connection given to the constructor.
' Reads go through MakeSqlRead, which turns the public m_Joken conditions into one SELECT, and
' SetToStructHd, which maps each returned row into a gtypSyuri. GetOneDenpyo overwrites m_Joken
' itself, while GetDenpyoLst uses whatever the caller set there. Writes enter through
' WriteFromList or through InsertOneDenpyo, UpdateOneDenpyo and DeleteOneDenpyo. These validate,
' optionally open a transaction, lock by DATA_NO and CNTER, change the slip row and then delete
' and rebuild its stock rows. The sign values applied to stock quantities are loaded once in the
' constructor, and the public functions report through an integer return code and a ByRef message.
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Return codes follow one pattern across the class. rtn starts at -255 and is set to 0 only after
''' the last step succeeds, so any Exit Try that does not set it first reports a general error. 15
''' means no matching row, -100 a lock or counter conflict, and -150 a row that no longer exists.
''' WriteFromList passes -100 and -150 through unchanged.
''' </summary>
Public Class CLS_D61_Syu

  Private Const C_CLASS_NAME As String = "CLS_D61_Syu"
  ''' <summary>
  ''' Shared by every query and by BeginTrans, Commit and RollBack. Because of this, the Insert,
  ''' Update and Delete helpers run inside whatever transaction the outer method opened on it.
  ''' Seek_M53_SOUKO_HIN queries through FK01.gcnnMain instead.
  ''' </summary>
  Private m_Com01 As Com01

  ''' <summary>
  ''' Search conditions read by MakeSqlRead. The field is public and kept between calls, so a caller
  ''' fills it before calling GetDenpyoLst. GetOneDenpyo resets it and replaces the DATA_NO range,
  ''' so conditions set earlier do not survive a GetOneDenpyo call.
  ''' </summary>
  Public m_Joken As gtypSearch

  ''' <summary>
  ''' Values stored in gtypSyuri.SYURI_STATE, which is declared Integer. InsertOneDenpyo and
  ''' UpdateOneDenpyo create stock rows only for Rep, maint and RepMaint. Res, and any number
  ''' outside the enum, produces none.
  ''' </summary>
  Public Enum enmSyuri_State As Integer
    Res = 0
    Rep = 1
    maint = 2
    RepMaint = 10
  End Enum

  ''' <summary>
  ''' Per-record instruction read by WriteFromList. Add, Upd and Del each dispatch to one method.
  ''' Skip, which every Initialize sets, and any other value leave the record untouched.
  ''' </summary>
  Public Enum enmKouSiji As Integer
    Del = -1
    Skip = 0
    Add = 1
    Upd = 2
  End Enum

  ''' <summary>
  ''' Header record whose fields mirror the D41_NYUSYU_HD columns that Insert_DR41_NYUSYU_HD_LOG
  ''' copies, with its lines held in Bd. Copying this structure copies only the Bd reference, so two
  ''' copies share one list until Initialize gives one of them a new list.
  ''' </summary>
  Public Structure gtypNskHd

    Public KAISYA_CD As String

    Public DATA_NO As Integer

    Public SETL_YMD As String

    Public MON_SIMYMD As String

    Public JDATA_NO As Integer

    Public JYU_NO As String

    Public DEN_YMD As String

    Public DEN_NO As Integer

    Public DENKU_CD As String

    Public NYUSOUKO_CD As String

    Public SYUSOUKO_CD As String

    Public TAN_CD As String

    Public BUKA_CD As String

    Public JIGYOU_CD As String

    Public TEKI_CD As String

    Public TEKI_NM1 As String

    Public TEKI_NM2 As String

    Public SYOUNIN As Integer

    Public CHECK_FL As Integer

    Public DENH_FL As Integer

    Public TRK_YMD As String

    Public MNT_YMD As String

    Public CHG_YMD As String

    Public INPMAN As String

    Public CNTER As Integer

    Public Bd As List(Of gtypNskBd)

    Public KousinSiji As enmKouSiji
    Public DENKU_RM As String
    Public NYUSOUKO_RM As String
    Public NYUSOUKO_JIGYOU_CD As String
    Public SYUSOUKO_RM As String
    Public SYUSOUKO_JIGYOU_CD As String
    Public TAN_RM As String
    Public JIGYOU_RM As String
    Public Max_MEI_SEQ As Integer

    '初期化
    Public Sub Initialize()

      Me.KAISYA_CD = ""
      Me.DATA_NO = 0
      Me.SETL_YMD = ""
      Me.MON_SIMYMD = ""
      Me.JDATA_NO = 0
      Me.JYU_NO = ""
      Me.DEN_YMD = ""
      Me.DEN_NO = 0
      Me.DENKU_CD = ""
      Me.NYUSOUKO_CD = ""
      Me.SYUSOUKO_CD = ""
      Me.TAN_CD = ""
      Me.BUKA_CD = ""
      Me.JIGYOU_CD = ""
      Me.TEKI_CD = ""
      Me.TEKI_NM1 = ""
      Me.TEKI_NM2 = ""
      Me.SYOUNIN = 0
      Me.CHECK_FL = 0
      Me.DENH_FL = 0
      Me.TRK_YMD = ""
      Me.MNT_YMD = ""
      Me.CHG_YMD = ""
      Me.INPMAN = ""
      Me.CNTER = -1

      ' Each Initialize allocates a fresh list rather than clearing the old one, so a copy of the
      ' structure taken earlier keeps its own lines.
      Me.Bd = New List(Of gtypNskBd)
      Me.Bd.Clear()

      Me.KousinSiji = enmKouSiji.Skip

      Me.DENKU_RM = ""
      Me.NYUSOUKO_RM = ""
      Me.NYUSOUKO_JIGYOU_CD = ""
      Me.SYUSOUKO_RM = ""
      Me.SYUSOUKO_JIGYOU_CD = ""
      Me.TAN_RM = ""
      Me.JIGYOU_RM = ""
      Me.Max_MEI_SEQ = 0
    End Sub

  End Structure

  ''' <summary>
  ''' One body line, with fields matching the D42_NYUSYU_BD columns that
  ''' Insert_DR42_NYUSYU_BD_LOG_All copies, plus lookup, item-setting and cost fields that are not
  ''' among those columns.
  ''' </summary>
  Public Structure gtypNskBd

    Public DelChk As Boolean 'Del文字用
    Public MEI_SEQ As Integer
    Public LINE_NO As Integer
    Public DENKU_CD As String
    Public JDATA_NO As Integer
    Public JYU_NO As String
    Public HIN_CD As String
    Public HIN_NM1 As String
    Public KIKAKU As String
    Public HIN_SYU_CD As String
    Public BIKOU As String
    Public KAZEI_CD As String
    Public SUR As Decimal
    Public TANI_NM As String
    Public TANKA As Decimal
    Public KIN As Decimal
    Public ZEIOFF As Decimal
    Public ZEI As Decimal
    Public CHECK_MK As Integer
    Public TRK_YMD As String
    Public MNT_YMD As String
    Public CHG_YMD As String
    Public INPMAN As String
    Public CNTER As Integer
    Public KousinSiji As enmKouSiji
    Public DENKU_RM As String
    Public HIN_SYU_RM As String
    Public Hin_JIGYOU_CD As String
    Public Hin_HGEN_TNK_NUKI As Decimal
    Public Hin_HGEN_TNK_KOMI As Decimal
    Public Hin_TANI_JUR As Decimal
    Public Hin_ZAIKO_YOUHI As genmZaikoYouhi
    Public Hin_GENKA_HOU As genmGenkaHou
    Public Hin_KNG_HSU_FL As genmKngHsuFl
    Public GenTnk_Standard As Decimal
    Public GenTnk_LastSir As Decimal
    Public GenTnk_SoukoAvg As Decimal

    Public Sub Initialize()
      Me.DelChk = False  'Del文字用
      Me.MEI_SEQ = 0
      Me.LINE_NO = 0
      Me.DENKU_CD = ""
      Me.JDATA_NO = 0
      Me.JYU_NO = ""
      Me.HIN_CD = ""
      Me.HIN_NM1 = ""
      Me.KIKAKU = ""
      Me.HIN_SYU_CD = ""
      Me.BIKOU = ""
      Me.KAZEI_CD = ""
      Me.SUR = 0
      Me.TANI_NM = ""
      Me.TANKA = 0
      Me.KIN = 0
      Me.ZEIOFF = 0
      Me.ZEI = 0
      Me.CHECK_MK = 0
      Me.TRK_YMD = ""
      Me.MNT_YMD = ""
      Me.CHG_YMD = ""
      Me.INPMAN = ""
      Me.CNTER = -1
      Me.KousinSiji = enmKouSiji.Skip
      Me.DENKU_RM = ""
      Me.HIN_SYU_RM = ""
      Me.Hin_JIGYOU_CD = ""
      Me.Hin_HGEN_TNK_NUKI = 0
      Me.Hin_HGEN_TNK_KOMI = 0
      Me.Hin_TANI_JUR = 0
      Me.Hin_ZAIKO_YOUHI = genmZaikoYouhi.NotNeed
      Me.Hin_GENKA_HOU = genmGenkaHou.StandardCost
      Me.Hin_KNG_HSU_FL = genmKngHsuFl.Down
      Me.GenTnk_Standard = 0
      Me.GenTnk_LastSir = 0
      Me.GenTnk_SoukoAvg = 0
    End Sub

  End Structure

  ''' <summary>
  ''' Pair of sign multipliers read from C06_DENKU.SUR_FUGO and ZAIK_FUGO. Insert_R31_SOUKO_HIN
  ''' multiplies the slip quantity by values derived from them to get the signed quantity it writes.
  ''' </summary>
  Private Structure typDenkuFugo
    Public Sur As Integer
    Public Zaik As Integer
  End Structure
  ''' <summary>
  ''' Filled by the constructor from denku codes 711, 712 and 713 in that order and not changed
  ''' afterwards. The first two supply the sign arguments of every Insert_R31_SOUKO_HIN call.
  ''' </summary>
  Private m_NyuukoFugo As typDenkuFugo
  Private m_SyukkoFugo As typDenkuFugo
  Private m_TanaFugo As typDenkuFugo

  ''' <summary>
  ''' One repair slip as read from D61_SYURI, plus display names from the joined masters (TOKSK_RM,
  ''' TAN_RM, JIGYOU_RM, SOUKO_RM, INPMAN_RM) and item settings. SetToStructHd fills the lookup
  ''' fields, but Insert_D61_Syuri and Update_D61_Syuri do not write them.
  ''' </summary>
  Public Structure gtypSyuri

    Public KAISYA_CD As String

    Public DATA_NO As Integer

    Public SETL_YMD As String

    Public MON_SIMYMD As String

    Public DEN_YMD As String

    Public DEN_NO As Integer

    Public URI_DATA_NO As Integer

    Public URI_DEN_NO As Integer

    Public TOKSK_CD As String

    Public TOKSK_NM1 As String

    Public TOKSK_NM2 As String

    Public TOKSK_RM As String

    Public NOUNYU_CD As String

    Public NOUNYU_NM1 As String

    Public NOUNYU_NM2 As String

    Public POST_NO As String

    Public ADR1 As String

    Public ADR2 As String

    Public TELNO As String

    Public FAXNO As String

    Public GOTANTOU As String

    Public DENKU_CD As String
    Public DENKU_RM As String

    ''' <summary>
    ''' Holds an enmSyuri_State value. It decides how many stock rows the write methods create and
    ''' which of START_YMD and END_YMD they carry.
    ''' </summary>
    Public SYURI_STATE As Integer

    Public HIN_CD As String

    Public HIN_NM1 As String

    Public KIKAKU As String

    Public TAN_CD As String

    Public TAN_RM As String

    Public BUKA_CD As String

    Public JIGYOU_CD As String

    Public JIGYOU_RM As String

    ''' <summary>
    ''' Insert_R31_SOUKO_HIN reads the quantity back from the saved D61 row, not from this field, so
    ''' the slip row must be written before the stock rows.
    ''' </summary>
    Public SUR As Decimal

    Public KIN As Decimal

    Public SOUKO_CD As String

    Public SOUKO_RM As String

    Public START_YMD As String

    Public END_YMD As String

    Public SYRSK_NM1 As String

    Public SYRSK_NM2 As String

    Public SYRSK_POST_NO As String

    Public SYRSK_ADR1 As String

    Public SYRSK_ADR2 As String

    Public SYRSK_TELNO As String

    Public SYRSK_FAXNO As String

    Public SYRSK_GOTANTOU As String

    Public NAIYOU As String

    Public KEKKA As String

    Public DEN_FL As Integer

    Public TRK_YMD As String

    Public MNT_YMD As String

    Public CHG_YMD As String

    Public INPMAN As String
    ''' <summary>
    ''' Row version read from D61_SYURI.CNTER. Update and delete pass it to Lock_D61_SYURI, which
    ''' rejects the write if the stored value has moved on. Initialize sets -1, the value that makes
    ''' Lock_D61_SYURI skip that comparison.
    ''' </summary>
    Public CNTER As Integer

    Public HIN_JIGYOU_CD As String
    Public HIN_ZAIKO_YOUHI As genmZaikoYouhi

    ''' <summary>
    ''' Not a column: this tells WriteFromList what to do with the record.
    ''' </summary>
    Public KousinSiji As enmKouSiji

    Public INPMAN_RM As String

    Public Sub Initialize()

      Me.KAISYA_CD = ""
      Me.DATA_NO = 0
      Me.SETL_YMD = ""
      Me.MON_SIMYMD = ""
      Me.DEN_YMD = ""
      Me.DEN_NO = 0
      Me.URI_DATA_NO = 0
      Me.URI_DEN_NO = 0
      Me.TOKSK_CD = ""
      Me.TOKSK_NM1 = ""
      Me.TOKSK_NM2 = ""
      Me.TOKSK_RM = ""
      Me.NOUNYU_CD = ""
      Me.NOUNYU_NM1 = ""
      Me.NOUNYU_NM2 = ""
      Me.POST_NO = ""
      Me.ADR1 = ""
      Me.ADR2 = ""
      Me.TELNO = ""
      Me.FAXNO = ""
      Me.GOTANTOU = ""
      Me.DENKU_CD = ""
      Me.DENKU_RM = ""
      Me.SYURI_STATE = 0
      Me.HIN_CD = ""
      Me.HIN_NM1 = ""
      Me.KIKAKU = ""
      Me.TAN_CD = ""
      Me.TAN_RM = ""
      Me.BUKA_CD = ""
      Me.JIGYOU_CD = ""
      Me.JIGYOU_RM = ""
      Me.SUR = 0
      Me.KIN = 0
      Me.SOUKO_CD = ""
      Me.SOUKO_RM = ""
      Me.START_YMD = ""
      Me.END_YMD = ""
      Me.SYRSK_NM1 = ""
      Me.SYRSK_NM2 = ""
      Me.SYRSK_POST_NO = ""
      Me.SYRSK_ADR1 = ""
      Me.SYRSK_ADR2 = ""
      Me.SYRSK_TELNO = ""
      Me.SYRSK_FAXNO = ""
      Me.SYRSK_GOTANTOU = ""
      Me.NAIYOU = ""
      Me.KEKKA = ""
      Me.DEN_FL = 0
      Me.TRK_YMD = ""
      Me.MNT_YMD = ""
      Me.CHG_YMD = ""
      Me.INPMAN = ""
      Me.CNTER = -1
      Me.HIN_JIGYOU_CD = ""
      Me.HIN_ZAIKO_YOUHI = genmZaikoYouhi.NotNeed
      Me.KousinSiji = enmKouSiji.Skip
      Me.INPMAN_RM = ""
    End Sub

  End Structure

  ''' <summary>
  ''' Filter set consumed by MakeSqlRead. Zero DATA_NO bounds and empty strings mean no condition.
  ''' Initialize produces exactly that state, so an initialised search returns every slip of the
  ''' current company.
  ''' </summary>
  Public Structure gtypSearch

    Public DataNo_Fr As Integer

    Public DataNo_To As Integer

    Public DenNo_Fr As String

    Public DenNo_To As String
    Public DenkuCd As String
    Public HinCd As String
    Public TanCd As String
    Public DenYmd_Fr As String
    Public DenYmd_To As String
    Public StartYmd_Fr As String
    Public StartYmd_To As String
    Public EndYmd_Fr As String
    Public EndYmd_To As String
    Public Syuri_State As Integer
    Public Inpman As String

    ''' <summary>
    ''' Raw ORDER BY text. An empty value sorts by SR.DATA_NO ascending; anything else must pass
    ''' IsColumnOrderList or MakeSqlRead throws.
    ''' </summary>
    Public OrderBy As String

    Public Sub Initialize()

      Me.DataNo_Fr = 0
      Me.DataNo_To = 0
      Me.DenNo_Fr = ""
      Me.DenNo_To = ""
      Me.DenkuCd = ""
      Me.HinCd = ""
      Me.TanCd = ""
      Me.DenYmd_Fr = ""
      Me.DenYmd_To = ""
      Me.StartYmd_Fr = ""
      Me.StartYmd_To = ""
      Me.EndYmd_Fr = ""
      Me.EndYmd_To = ""
      Me.Syuri_State = 0
      Me.Inpman = ""
      Me.OrderBy = ""

    End Sub
  End Structure

  ''' <summary>
  ''' 修理クラスのコンストラクタ
  ''' </summary>
  ''' <param name="PI_Com01"></param>
  ''' <remarks></remarks>
  Public Sub New(ByRef PI_Com01 As Com01)

    ' ErrMsg receives GetDenkuFugo's message, so the exception thrown below says which lookup
    ' failed. Unlike the other public members, the constructor reports failure by throwing.
    Dim ErrMsg As String = ""

    If PI_Com01 Is Nothing Then
      Throw New Exception("CLS_D61_Syu初期化エラー  PI_Com01がNothingです")
    Else
      m_Com01 = PI_Com01
    End If

    ' Puts the search conditions into their empty state, so a GetDenpyoLst call made without
    ' setting them lists every slip of the company.
    Me.m_Joken.Initialize()

    ' All three sign pairs must load before the object is usable. A missing code makes
    ' GetDenkuFugo return 15 and construction fails, so no instance exists with unloaded sign
    ' values.
    If Me.GetDenkuFugo("711", m_NyuukoFugo, ErrMsg) <> 0 Then
      ErrMsg = "CLS_D61_Syu初期化エラー" & vbCrLf & ErrMsg
      Throw New Exception(ErrMsg)
    End If
    If Me.GetDenkuFugo("712", m_SyukkoFugo, ErrMsg) <> 0 Then
      ErrMsg = "CLS_D61_Syu初期化エラー" & vbCrLf & ErrMsg
      Throw New Exception(ErrMsg)
    End If
    If Me.GetDenkuFugo("713", m_TanaFugo, ErrMsg) <> 0 Then
      ErrMsg = "CLS_D61_Syu初期化エラー" & vbCrLf & ErrMsg
      Throw New Exception(ErrMsg)
    End If

  End Sub

  ''' <summary>
  ''' SQL文字列リテラル用に単一引用符をエスケープします
  ''' </summary>
  ''' <param name="PI_Value">(I) :値</param>
  ''' <returns>エスケープ後の文字列</returns>
  ''' <remarks></remarks>
  Private Shared Function SqlEsc(ByVal PI_Value As String) As String
    ' Doubles each single quote so the value stays inside the '...' literal it is concatenated
    ' into; for example, A'B becomes A''B. Nothing becomes an empty string, so an unset structure
    ' field is written as ''.
    If PI_Value Is Nothing Then Return ""
    Return PI_Value.Replace("'", "''")
  End Function

  ''' <summary>
  ''' 並び順指定が列名(ASC/DESC付き可)のカンマ区切りであるかを判定します
  ''' </summary>
  ''' <param name="PI_Value">(I) :並び順指定</param>
  ''' <returns>列名の並びであればTrue</returns>
  ''' <remarks></remarks>
  Private Shared Function IsColumnOrderList(ByVal PI_Value As String) As Boolean
    ' Guards the ORDER BY text that MakeSqlRead appends unquoted. Nothing returns False, and an
    ' empty string also fails because the pattern needs at least one item.
    If PI_Value Is Nothing Then Return False
    ' Each comma-separated item is either a column position made of digits or a name starting with
    ' a letter or underscore. The name may be dotted, and an item may end with ASC or DESC in any
    ' case. 'SR.DEN_NO desc, 2' matches. 'DEN_NO + 1' and 'DEN_NO;' do not, because no operator or
    ' semicolon is allowed anywhere.
    Return Regex.IsMatch(PI_Value, _
                         "^\s*(\d+|[^\W\d]\w*(\.[^\W\d]\w*)*)(\s+(ASC|DESC))?(\s*,\s*(\d+|[^\W\d]\w*(\.[^\W\d]\w*)*)(\s+(ASC|DESC))?)*\s*$", _
                         RegexOptions.IgnoreCase)
  End Function

  ''' <summary>
  ''' 伝区マスタを検索して符号を取得します
  ''' </summary>
  ''' <param name="PI_DenkuCd">(I) :伝区コード</param>
  ''' <param name="PO_DenkuFugo">(O) :伝区符号</param>
  ''' <param name="PO_ErrMsg">(O) :エラーメッセージ</param>
  ''' <returns>正常終了:0 , 該当データ無し:15 , エラー:-255</returns>
  ''' <remarks></remarks>
  Private Function GetDenkuFugo(ByVal PI_DenkuCd As String, ByRef PO_DenkuFugo As typDenkuFugo, ByRef PO_ErrMsg As String) As Integer

    ' Reads SUR_FUGO and ZAIK_FUGO for one denku code of the current company, gstrKaiCd. The
    ' output structure is written only on success; on 15 or -255 it keeps whatever the caller
    ' passed in.
    Dim rtn As Integer = -255
    Dim Com01Err As Com01Def.Com01Err
    Dim sql As String
    Dim g_ds As DataSet = Nothing

    Try

      PO_ErrMsg = ""
      sql = ""

      sql = sql & "SELECT "
      sql = sql & " DK.SUR_FUGO, DK.ZAIK_FUGO "
      sql = sql & "FROM "
      sql = sql & " C06_DENKU AS DK "
      sql = sql & "WHERE "
      sql = sql & " DK.DENKU_CD = '" & SqlEsc(PI_DenkuCd) & "' AND "
      sql = sql & " DK.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' "

      g_ds = New DataSet
      Com01Err = m_Com01.ExecuteAdapter(sql, g_ds, "")

      ' An Inv result from ExecuteAdapter is treated as no row and gets its own return code, 15,
      ' with a message naming the code. Any other non-Ok result stays at -255.
      If Com01Err <> Com01Def.Com01Err.Ok Then
        If Com01Err = Com01Def.Com01Err.Inv Then
          rtn = 15
          PO_ErrMsg = "伝区マスタに伝区コード＝'" & PI_DenkuCd & "'のレコードがありません。"
          Exit Try
        Else
          PO_ErrMsg = "伝区マスタの読み込みに失敗しました。"
          Exit Try
        End If
      End If

      ' Only the first row is read. Both columns are cast directly, so a NULL in either raises an
      ' exception, which the Catch turns into a -255 result.
      PO_DenkuFugo.Sur = CType(g_ds.Tables(0).Rows(0).Item("SUR_FUGO"), Integer)
      PO_DenkuFugo.Zaik = CType(g_ds.Tables(0).Rows(0).Item("ZAIK_FUGO"), Integer)

      rtn = 0

    Catch ex As Exception
      ' Frame 0 of a trace created here is this method itself, so the message ends with the
      ' declaring class and method name. The same block appears in every Catch below.
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name

    Finally

      ' Disposal failures are swallowed so they cannot replace the return code or message already
      ' set.
      Try
        If Not g_ds Is Nothing Then
          g_ds.Dispose()
          g_ds = Nothing
        End If
      Catch ex As Exception
      End Try
    End Try

    Return rtn

  End Function

  ''' <summary>
  ''' 指定データNo の修理データを読み込み、構造体に設定して呼び出し元に返します
  ''' </summary>
  ''' <param name="PI_DataNo">(INPUT) :修理データが格納されているデータNo</param>
  ''' <param name="PO_Struct">(OUTPUT) :データの取得に成功した時は、データがセットされます</param>
  ''' <param name="PO_ErrMsg">(OUTPUT) :リターン値が0以外の時は、エラーメッセージがセットされます</param>
  ''' <param name="PI_GetHdOnly">(INPUT) :省略可。Optional Defalt=False, True=ヘッダのみ取得</param>
  ''' <returns>0=正常終了、15=該当データなし、-255=エラー</returns>
  ''' <remarks></remarks>
  Public Function GetOneDenpyo(ByVal PI_DataNo As Integer, _
                                   ByRef PO_Struct As gtypSyuri, _
                                   ByRef PO_ErrMsg As String, _
                                   Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

    ' Loads one slip by DATA_NO. PO_Struct is filled only when the return is 0. On 15 the message
    ' stays empty, so callers tell "not found" from failure by the return code alone.
    Dim rtn As Integer = -255

    Dim Com01Err As Com01Def.Com01Err
    Dim sql As String
    Dim g_ds As DataSet = Nothing

    Try

      PO_ErrMsg = ""

      ' Overwrites the shared m_Joken, including any OrderBy, so MakeSqlRead builds a query with
      ' DATA_NO both >= and <= the given number. Passing 0 turns both bounds off, because zero
      ' bounds are skipped. In that case the company's slip with the lowest DATA_NO is returned
      ' instead.
      With m_Joken
        .Initialize()                                       '条件構造体初期化
        .DataNo_Fr = PI_DataNo
        .DataNo_To = PI_DataNo
      End With

      sql = MakeSqlRead(PI_GetHdOnly)

      g_ds = New DataSet
      Com01Err = m_Com01.ExecuteAdapter(sql, g_ds, "")

      '該当データ無しの場合
      If Com01Err <> Com01Def.Com01Err.Ok Then
        If Com01Err = Com01Def.Com01Err.Inv Then
          rtn = 15
          Exit Try
        Else
          PO_ErrMsg = "修理データの読み込みに失敗しました。"
          Exit Try
        End If
      End If

      With g_ds.Tables(0)

        ' Only the first row is mapped; any further rows the query returned are ignored.
        Call SetToStructHd(.Rows(0), PO_Struct)
      End With

      rtn = 0

    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name

    Finally

      Try
        If Not g_ds Is Nothing Then
          g_ds.Dispose()
          g_ds = Nothing
        End If
      Catch ex As Exception
      End Try
    End Try

    Return rtn

  End Function

  ''' <summary>
  ''' 条件を満たす修理データを読み込み、構造体のリストに設定して呼び出し元に返します
  ''' </summary>
  ''' <param name="PO_DataList">(INPUT/OUTPUT) :どんな値が入っていてもClearメソッドでクリアします。取得に成功した場合は、取得したデータが設定されて返ります</param>
  ''' <param name="PO_ErrMsg">(OUTPUT) :リターン値が0以外の時は、エラーメッセージがセットされます</param>
  ''' <param name="PI_GetHdOnly">(INPUT) :Optional Defalt=False, True=ヘッダのみ取得</param>
  ''' <returns>0=正常終了、15=該当データなし、-255=エラー</returns>
  ''' <remarks></remarks>
  Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypSyuri), _
                                   ByRef PO_ErrMsg As String, _
                                   Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

    ' Lists every slip matching the conditions the caller put in m_Joken, in the order MakeSqlRead
    ' sets. The list is cleared before the query, so on 15 it comes back empty.
    Dim rtn As Integer = -255
    Dim Com01Err As Com01Def.Com01Err
    Dim sql As String
    Dim g_ds As DataSet = Nothing
    Dim NowStrc As New gtypSyuri
    Dim i As Integer

    Try

      PO_ErrMsg = ""

      ' A Nothing list cannot be filled, so the call returns -255 with a message before any query
      ' runs.
      If PO_DataList Is Nothing Then
        PO_ErrMsg = "修理データを設定するリストがNothingです"
        Exit Try
      Else
        PO_DataList.Clear()
      End If

      sql = MakeSqlRead(PI_GetHdOnly)

      g_ds = New DataSet
      Com01Err = m_Com01.ExecuteAdapter(sql, g_ds, "")

      '該当データ無しの場合
      If Com01Err <> Com01Def.Com01Err.Ok Then
        If Com01Err = Com01Def.Com01Err.Inv Then
          rtn = 15
          Exit Try
        Else
          PO_ErrMsg = "修理データの読み込みに失敗しました。"
          Exit Try
        End If
      End If

      With g_ds.Tables(0)

        ' Seeds NowStrc from the first row so that the loop's first comparison matches and nothing
        ' is pushed for row 0.
        Call Me.SetToStructHd(.Rows(0), NowStrc)

        For i = 0 To .Rows.Count - 1 Step 1

          ' Rows are grouped by DATA_NO: an entry is pushed only when the number changes. Adding a
          ' structure to the list stores a copy, so refilling NowStrc afterwards does not alter
          ' it. Rows with DATA_NO 5, 5, 7 give a list of 5 then 7. Only adjacent rows merge, so
          ' with an OrderBy producing 5, 7, 5 the list would hold three entries.
          If CType(.Rows(i).Item("DATA_NO"), Integer) <> NowStrc.DATA_NO Then
            PO_DataList.Add(NowStrc)
            Call Me.SetToStructHd(.Rows(i), NowStrc)
          End If
        Next

        ' Adds the last group, which the loop never pushes because no later row changes the
        ' number.
        PO_DataList.Add(NowStrc)
      End With

      rtn = 0

    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name

    Finally

      Try
        If Not g_ds Is Nothing Then
          g_ds.Dispose()
          g_ds = Nothing
        End If
      Catch ex As Exception
      End Try
    End Try

    Return rtn

  End Function

  ''' <summary>
  ''' SQL文(SELECT)を作成して返します
  ''' </summary>
  ''' <param name="PI_GetHdOnly">(INPUT) :Optional Defalt=False, True=ヘッダのみ取得</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String

    ' Builds the slip SELECT from the current m_Joken. For a rejected OrderBy it throws
    ' ArgumentException instead of returning an error. Both callers run it inside their Try, so
    ' that becomes a -255 result carrying the exception text.
    Dim sql As New StringBuilder

    sql.Length = 0

    sql.AppendLine("SELECT ")
    '修理データテーブル
    sql.AppendLine(" SR.KAISYA_CD, ")
    sql.AppendLine(" SR.DATA_NO, ")
    sql.AppendLine(" SR.SETL_YMD, ")
    sql.AppendLine(" SR.MON_SIMYMD, ")
    sql.AppendLine(" SR.DEN_YMD, ")
    sql.AppendLine(" SR.DEN_NO, ")
    sql.AppendLine(" SR.URI_DATA_NO, ")
    sql.AppendLine(" SR.URI_DEN_NO, ")
    sql.AppendLine(" SR.TOKSK_CD, ")
    sql.AppendLine(" SR.NOUNYU_CD, ")
    sql.AppendLine(" SR.NOUNYU_NM1, ")
    sql.AppendLine(" SR.NOUNYU_NM2, ")
    sql.AppendLine(" SR.POST_NO, ")
    sql.AppendLine(" SR.ADR1, ")
    sql.AppendLine(" SR.ADR2, ")
    sql.AppendLine(" SR.TELNO, ")
    sql.AppendLine(" SR.FAXNO, ")
    sql.AppendLine(" SR.GOTANTOU, ")
    sql.AppendLine(" SR.DENKU_CD, ")
    sql.AppendLine(" SR.SYURI_STATE, ")
    sql.AppendLine(" SR.HIN_CD, ")
    sql.AppendLine(" SR.HIN_NM1, ")
    sql.AppendLine(" SR.KIKAKU, ")
    sql.AppendLine(" SR.TAN_CD, ")
    sql.AppendLine(" SR.BUKA_CD, ")
    sql.AppendLine(" SR.JIGYOU_CD, ")
    sql.AppendLine(" SR.SUR, ")
    sql.AppendLine(" SR.KIN, ")
    sql.AppendLine(" SR.SOUKO_CD, ")
    sql.AppendLine(" SR.START_YMD, ")
    sql.AppendLine(" SR.END_YMD, ")
    sql.AppendLine(" SR.SYRSK_NM1, ")
    sql.AppendLine(" SR.SYRSK_NM2, ")
    sql.AppendLine(" SR.SYRSK_POST_NO, ")
    sql.AppendLine(" SR.SYRSK_ADR1, ")
    sql.AppendLine(" SR.SYRSK_ADR2, ")
    sql.AppendLine(" SR.SYRSK_TELNO, ")
    sql.AppendLine(" SR.SYRSK_FAXNO, ")
    sql.AppendLine(" SR.SYRSK_GOTANTOU, ")
    sql.AppendLine(" SR.NAIYOU, ")
    sql.AppendLine(" SR.KEKKA, ")
    sql.AppendLine(" SR.DEN_FL, ")
    '共通項目
    sql.AppendLine(" SR.TRK_YMD, ")
    sql.AppendLine(" SR.MNT_YMD, ")
    sql.AppendLine(" SR.CHG_YMD, ")
    sql.AppendLine(" SR.INPMAN, ")
    sql.AppendLine(" SR.CNTER, ")
    '他テーブル参照項目
    sql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
    sql.AppendLine(" ISNULL(SK1.SOUKO_RM, '') AS SOUKO_RM, ")
    sql.AppendLine(" ISNULL(SK1.JIGYOU_CD, '') AS SOUKO_JIGYOU_CD, ")
    sql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
    sql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
    ' A missing item row reads as NotNeed, the same default gtypSyuri.Initialize uses; the enum's
    ' numeric value is inlined into the SQL.
    sql.AppendLine(" ISNULL(HN.ZAIKO_YOUHI, " & CInt(genmZaikoYouhi.NotNeed) & ") AS ZAIKO_YOUHI, ")
    sql.AppendLine(" ISNULL(HN.JIGYOU_CD, '') AS HIN_JIGYOU_CD, ")
    sql.AppendLine(" ISNULL(TK.TOKSK_NM1, '') AS TOKSK_NM1, ")
    sql.AppendLine(" ISNULL(TK.TOKSK_NM2, '') AS TOKSK_NM2, ")
    sql.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
    sql.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")

    sql.AppendLine("FROM ")
    sql.AppendLine(" D61_SYURI AS SR ")
    ' The company filter of each join sits in its ON clause rather than in WHERE. Moving it to
    ' WHERE would drop slips whose codes have no master row.
    sql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
    sql.AppendLine("   DK.DENKU_CD = SR.DENKU_CD AND ")
    sql.AppendLine("   DK.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
    sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
    sql.AppendLine("   TK.TOKSK_CD = SR.TOKSK_CD AND ")
    sql.AppendLine("   TK.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
    sql.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
    sql.AppendLine("   HN.HIN_CD = SR.HIN_CD AND ")
    sql.AppendLine("   HN.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
    sql.AppendLine(" LEFT JOIN M50_SOUKO AS SK1 ON ")
    sql.AppendLine("   SK1.SOUKO_CD = SR.SOUKO_CD AND ")
    sql.AppendLine("   SK1.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
    sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
    sql.AppendLine("   TN.TAN_CD = SR.TAN_CD AND ")
    sql.AppendLine("   TN.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
    sql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
    sql.AppendLine("   JG.JIGYOU_CD = SR.JIGYOU_CD AND ")
    sql.AppendLine("   JG.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
    ' M29_TANTO is joined twice under different aliases: TN resolves the slip's TAN_CD, and
    ' M29_INP resolves INPMAN to give INPMAN_RM.
    sql.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
    sql.AppendLine("   M29_INP.TAN_CD = SR.INPMAN AND ")
    sql.AppendLine("   M29_INP.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

    'WHERE
    sql.AppendLine("WHERE ")
    ' Each condition ends in AND, and the KAISYA_CD test after this block closes the chain, so the
    ' WHERE clause is valid whichever optional filters are present. The filters applied are the
    ' DATA_NO and DEN_NO ranges, DENKU_CD, TAN_CD, the DEN_YMD range and INPMAN, each skipped when
    ' zero or empty.
    With Me.m_Joken
      If .DataNo_Fr <> 0 Then
        sql.AppendLine(" SR.DATA_NO >= " & .DataNo_Fr & " AND ")
      End If
      If .DataNo_To <> 0 Then
        sql.AppendLine(" SR.DATA_NO <= " & .DataNo_To & " AND ")
      End If

      '伝票Noはvar型なので、数値型と文字型で比較条件が変わる
      If .DenNo_Fr <> "" Then
        If IsNumeric(.DenNo_Fr) Then
          sql.AppendLine(" SR.DEN_NO >= " & CInt(.DenNo_Fr) & " AND ")
        Else
          sql.AppendLine(" SR.DEN_NO >= '" & SqlEsc(.DenNo_Fr) & "' AND ")
        End If
      End If
      If .DenNo_To <> "" Then
        If IsNumeric(.DenNo_To) Then
          sql.AppendLine(" SR.DEN_NO <= " & CInt(.DenNo_To) & " AND ")
        Else
          sql.AppendLine(" SR.DEN_NO <= '" & SqlEsc(.DenNo_To) & "' AND ")
        End If
      End If

      If .DenkuCd <> "" Then
        sql.AppendLine(" SR.DENKU_CD = '" & SqlEsc(.DenkuCd) & "' AND ")
      End If
      If .TanCd <> "" Then
        sql.AppendLine(" SR.TAN_CD = '" & SqlEsc(.TanCd) & "' AND ")
      End If
      If .DenYmd_Fr <> "" Then
        sql.AppendLine(" SR.DEN_YMD >= '" & SqlEsc(.DenYmd_Fr) & "' AND ")
      End If
      If .DenYmd_To <> "" Then
        sql.AppendLine(" SR.DEN_YMD <= '" & SqlEsc(.DenYmd_To) & "' AND ")
      End If
      If .Inpman <> "" Then
        sql.AppendLine(" SR.INPMAN = '" & SqlEsc(.Inpman) & "' AND ")
      End If
    End With
    sql.AppendLine(" SR.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

    '順序指定記述
    sql.AppendLine("ORDER BY ")

    With Me.m_Joken

      ' An empty value keeps the DATA_NO order, which keeps each slip's rows adjacent for
      ' GetDenpyoLst's grouping.
      If .OrderBy = "" Then
        sql.AppendLine(" SR.DATA_NO ASC ")
      Else
        ' Checked here because the text is appended without quoting. The pattern admits only
        ' column names or positions, each with an optional ASC or DESC.
        If Not IsColumnOrderList(.OrderBy) Then
          Throw New ArgumentException("並び順の指定が不正です。")
        End If
        sql.AppendLine(" " & .OrderBy & " ")
      End If
    End With

    Return sql.ToString

  End Function

  ''' <summary>
  ''' 修理データ(ヘッダ)の読み込みデータをgtypSyuri構造体に設定します
  ''' </summary>
  ''' <param name="PI_dr">(INPUT) :読み込んだデータ</param>
  ''' <param name="PO_Struct">(OUTPUT) :設定する構造体</param>
  ''' <remarks></remarks>
  Private Sub SetToStructHd(ByRef PI_dr As DataRow, _
                            ByRef PO_Struct As gtypSyuri)

    ' Clears the target with Initialize, then copies every mapped column. D61 columns are cast
    ' without a DBNull check, so a NULL in any of them throws and the calling read returns -255.
    ' The joined lookup columns never arrive as DBNull because MakeSqlRead wraps them in ISNULL.
    ' KousinSiji stays Skip.
    With PO_Struct
      .Initialize()

      '修理データテーブル
      .KAISYA_CD = CType(PI_dr.Item("KAISYA_CD"), String).Trim
      .DATA_NO = CType(PI_dr.Item("DATA_NO"), Integer)
      .SETL_YMD = CType(PI_dr.Item("SETL_YMD"), String).Trim
      .MON_SIMYMD = CType(PI_dr.Item("MON_SIMYMD"), String).Trim
      .DEN_YMD = CType(PI_dr.Item("DEN_YMD"), String).Trim
      .DEN_NO = CType(PI_dr.Item("DEN_NO"), Integer)
      .URI_DATA_NO = CType(PI_dr.Item("URI_DATA_NO"), Integer)
      .URI_DEN_NO = CType(PI_dr.Item("URI_DEN_NO"), Integer)
      .TOKSK_CD = CType(PI_dr.Item("TOKSK_CD"), String)
      .TOKSK_NM1 = CType(PI_dr.Item("TOKSK_NM1"), String).Trim
      .TOKSK_NM2 = CType(PI_dr.Item("TOKSK_NM2"), String).Trim
      .TOKSK_RM = CType(PI_dr.Item("TOKSK_RM"), String).Trim
      .NOUNYU_CD = CType(PI_dr.Item("NOUNYU_CD"), String).Trim
      .POST_NO = CType(PI_dr.Item("POST_NO"), String).Trim
      .NOUNYU_NM1 = CType(PI_dr.Item("NOUNYU_NM1"), String).Trim
      .NOUNYU_NM2 = CType(PI_dr.Item("NOUNYU_NM2"), String).Trim
      .ADR1 = CType(PI_dr.Item("ADR1"), String).Trim
      .ADR2 = CType(PI_dr.Item("ADR2"), String).Trim
      .TELNO = CType(PI_dr.Item("TELNO"), String).Trim
      .FAXNO = CType(PI_dr.Item("FAXNO"), String).Trim
      .GOTANTOU = CType(PI_dr.Item("GOTANTOU"), String).Trim
      .DENKU_CD = CType(PI_dr.Item("DENKU_CD"), String).Trim
      .SYURI_STATE = CType(PI_dr.Item("SYURI_STATE"), Integer)
      .HIN_CD = CType(PI_dr.Item("HIN_CD"), String).Trim
      .HIN_NM1 = CType(PI_dr.Item("HIN_NM1"), String).Trim
      .KIKAKU = CType(PI_dr.Item("KIKAKU"), String).Trim
      .TAN_CD = CType(PI_dr.Item("TAN_CD"), String).Trim
      .TAN_RM = CType(PI_dr.Item("TAN_RM"), String).Trim
      .BUKA_CD = CType(PI_dr.Item("BUKA_CD"), String).Trim
      .JIGYOU_CD = CType(PI_dr.Item("JIGYOU_CD"), String).Trim
      .JIGYOU_RM = CType(PI_dr.Item("JIGYOU_RM"), String).Trim
      .SUR = CType(PI_dr.Item("SUR"), Decimal)
      .KIN = CType(PI_dr.Item("KIN"), Decimal)
      .SOUKO_CD = CType(PI_dr.Item("SOUKO_CD"), String).Trim
      .SOUKO_RM = CType(PI_dr.Item("SOUKO_RM"), String).Trim
      .START_YMD = CType(PI_dr.Item("START_YMD"), String).Trim
      .END_YMD = CType(PI_dr.Item("END_YMD"), String).Trim
      .SYRSK_NM1 = CType(PI_dr.Item("SYRSK_NM1"), String).Trim
      .SYRSK_NM2 = CType(PI_dr.Item("SYRSK_NM2"), String).Trim
      .SYRSK_POST_NO = CType(PI_dr.Item("SYRSK_POST_NO"), String).Trim
      .SYRSK_ADR1 = CType(PI_dr.Item("SYRSK_ADR1"), String).Trim
      .SYRSK_ADR2 = CType(PI_dr.Item("SYRSK_ADR2"), String).Trim
      .SYRSK_TELNO = CType(PI_dr.Item("SYRSK_TELNO"), String).Trim
      .SYRSK_FAXNO = CType(PI_dr.Item("SYRSK_FAXNO"), String).Trim
      .SYRSK_GOTANTOU = CType(PI_dr.Item("SYRSK_GOTANTOU"), String).Trim
      .NAIYOU = CType(PI_dr.Item("NAIYOU"), String).Trim
      .KEKKA = CType(PI_dr.Item("KEKKA"), String).Trim
      .DEN_FL = CType(PI_dr.Item("DEN_FL"), Integer)

      '共通項目
      .TRK_YMD = CDate(PI_dr.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
      .MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
      .CHG_YMD = CDate(PI_dr.Item("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
      .INPMAN = CType(PI_dr.Item("INPMAN"), String).Trim
      .CNTER = CType(PI_dr.Item("CNTER"), Integer)

      .HIN_JIGYOU_CD = CType(PI_dr.Item("HIN_JIGYOU_CD"), String).Trim
      ' The numeric ZAIKO_YOUHI value is cast straight to the enum, and a number with no matching
      ' member is kept as it is.
      .HIN_ZAIKO_YOUHI = CType(PI_dr.Item("ZAIKO_YOUHI"), genmZaikoYouhi)

      .INPMAN_RM = CType(PI_dr.Item("INPMAN_RM"), String).Trim

    End With

  End Sub

  ''' <summary>
  ''' 第１引数に渡した構造体データを第２引数に渡した構造体にコピーします
  ''' </summary>
  ''' <param name="PI_SrStruct1">コピー元構造体</param>
  ''' <param name="PO_SrStruct2">コピー先構造体</param>
  ''' <param name="PO_ErrMsg">(OUTPUT) :リターン値が0以外の時はエラーメッセージがセットされています</param>
  ''' <returns>0=正常終了、-255=エラー</returns>
  ''' <remarks></remarks>
  Public Function CopyHdStruct(ByRef PI_SrStruct1 As gtypSyuri, _
                                   ByRef PO_SrStruct2 As gtypSyuri, _
                                   ByRef PO_ErrMsg As String) As Integer

    ' Field-by-field copy of one slip. INPMAN_RM is not among the copied fields, so the target
    ' keeps the empty value Initialize gives it.
    Dim rtn As Integer = -255

    Try

      PO_ErrMsg = ""
      ' Both parameters are ByRef. Passing the same variable twice therefore makes this Initialize
      ' clear the source too, and the copy then reproduces the cleared values.
      PO_SrStruct2.Initialize()

      With PO_SrStruct2
        .KAISYA_CD = PI_SrStruct1.KAISYA_CD
        .DATA_NO = PI_SrStruct1.DATA_NO
        .SETL_YMD = PI_SrStruct1.SETL_YMD
        .MON_SIMYMD = PI_SrStruct1.MON_SIMYMD
        .DEN_YMD = PI_SrStruct1.DEN_YMD
        .DEN_NO = PI_SrStruct1.DEN_NO
        .URI_DATA_NO = PI_SrStruct1.URI_DATA_NO
        .URI_DEN_NO = PI_SrStruct1.URI_DEN_NO
        .TOKSK_CD = PI_SrStruct1.TOKSK_CD
        .TOKSK_NM1 = PI_SrStruct1.TOKSK_NM1
        .TOKSK_NM2 = PI_SrStruct1.TOKSK_NM2
        .TOKSK_RM = PI_SrStruct1.TOKSK_RM
        .NOUNYU_CD = PI_SrStruct1.NOUNYU_CD
        .POST_NO = PI_SrStruct1.POST_NO
        .NOUNYU_NM1 = PI_SrStruct1.NOUNYU_NM1
        .NOUNYU_NM2 = PI_SrStruct1.NOUNYU_NM2
        .ADR1 = PI_SrStruct1.ADR1
        .ADR2 = PI_SrStruct1.ADR2
        .TELNO = PI_SrStruct1.TELNO
        .FAXNO = PI_SrStruct1.FAXNO
        .GOTANTOU = PI_SrStruct1.GOTANTOU
        .DENKU_CD = PI_SrStruct1.DENKU_CD
        .SYURI_STATE = PI_SrStruct1.SYURI_STATE
        .HIN_CD = PI_SrStruct1.HIN_CD
        .HIN_NM1 = PI_SrStruct1.HIN_NM1
        .KIKAKU = PI_SrStruct1.KIKAKU
        .TAN_CD = PI_SrStruct1.TAN_CD
        .TAN_RM = PI_SrStruct1.TAN_RM
        .BUKA_CD = PI_SrStruct1.BUKA_CD
        .JIGYOU_CD = PI_SrStruct1.JIGYOU_CD
        .JIGYOU_RM = PI_SrStruct1.JIGYOU_RM
        .SUR = PI_SrStruct1.SUR
        .KIN = PI_SrStruct1.KIN
        .SOUKO_CD = PI_SrStruct1.SOUKO_CD
        .SOUKO_RM = PI_SrStruct1.SOUKO_RM
        .START_YMD = PI_SrStruct1.START_YMD
        .END_YMD = PI_SrStruct1.END_YMD
        .SYRSK_NM1 = PI_SrStruct1.SYRSK_NM1
        .SYRSK_NM2 = PI_SrStruct1.SYRSK_NM2
        .SYRSK_POST_NO = PI_SrStruct1.SYRSK_POST_NO
        .SYRSK_ADR1 = PI_SrStruct1.SYRSK_ADR1
        .SYRSK_ADR2 = PI_SrStruct1.SYRSK_ADR2
        .SYRSK_TELNO = PI_SrStruct1.SYRSK_TELNO
        .SYRSK_FAXNO = PI_SrStruct1.SYRSK_FAXNO
        .SYRSK_GOTANTOU = PI_SrStruct1.SYRSK_GOTANTOU
        .NAIYOU = PI_SrStruct1.NAIYOU
        .KEKKA = PI_SrStruct1.KEKKA
        .DEN_FL = PI_SrStruct1.DEN_FL
        .TRK_YMD = PI_SrStruct1.TRK_YMD
        .MNT_YMD = PI_SrStruct1.MNT_YMD
        .CHG_YMD = PI_SrStruct1.CHG_YMD
        .INPMAN = PI_SrStruct1.INPMAN
        .CNTER = PI_SrStruct1.CNTER

        ' KousinSiji is copied as well, so a copy placed in a list for WriteFromList carries the
        ' same instruction as its source.
        .KousinSiji = PI_SrStruct1.KousinSiji
        .HIN_JIGYOU_CD = PI_SrStruct1.HIN_JIGYOU_CD
        .HIN_ZAIKO_YOUHI = PI_SrStruct1.HIN_ZAIKO_YOUHI

      End With

      rtn = 0

    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name
    End Try

    Return rtn

  End Function

  ''' <summary>
  ''' 修理データを１伝票追加または更新または削除します
  ''' </summary>
  ''' <param name="PI_SrList">(I/O) :更新する伝票の情報をセットした構造体のリスト</param>
  ''' <param name="PI_MntYmd">(I  ) :更新する年月日文字列("YYYY/MM/DD hh:mm:ss")</param>
  ''' <param name="PI_CanCommit">(I  ) :関数内でコミットするかどうか。呼び出し元でｺﾐｯﾄするときはFalse</param>
  ''' <param name="PO_ErrMsg">(O  ) :リターン値が0以外の時はエラーメッセージがセットされています</param>
  ''' <param name="PO_SaiWrnMsg">(O  ) :採番範囲上限が近い場合にセットされるメッセージ</param>
  ''' <returns>正常終了:0 ,ロックエラー:-100 ,既に削除済み:-150 ,エラー:-255 </returns>
  ''' <remarks></remarks>
  Public Function WriteFromList(ByRef PI_SrList As List(Of gtypSyuri), _
                                  ByVal PI_MntYmd As String, _
                                  ByVal PI_CanCommit As Boolean, _
                                  ByRef PO_ErrMsg As String, _
                                  ByRef PO_SaiWrnMsg As String) As Integer

    ' Applies each record's KousinSiji in list order and stops at the first failure. With
    ' PI_CanCommit True the whole list is one transaction: it is committed only after every record
    ' succeeds and rolled back in Finally otherwise. With False it runs inside the caller's
    ' transaction, and commit or rollback is left to the caller.
    Dim rtn As Integer = -255
    Dim FncRtn As Integer
    Dim blnBegin As Boolean = False
    Dim i As Integer

    Try

      PO_ErrMsg = ""

      ' A missing or empty list is a successful no-op, and no transaction is opened.
      If PI_SrList Is Nothing Then
        rtn = 0
        Exit Try
      End If

      If PI_SrList.Count = 0 Then
        rtn = 0
        Exit Try
      End If

      ' If BeginTrans fails, nothing has been written and the call returns -255.
      If PI_CanCommit = True Then
        If m_Com01.BeginTrans = Com01Def.Com01Err.Ok Then
          blnBegin = True
        Else
          PO_ErrMsg = "トランザクションの開始に失敗しました。"
          Exit Try
        End If
      End If

      ' Each helper is called with PI_CanCommit False so it joins this transaction instead of
      ' committing per record. Records marked Skip fall through the Select Case untouched.
      For i = 0 To PI_SrList.Count - 1

        Select Case PI_SrList(i).KousinSiji

          Case enmKouSiji.Add

            ' The list item is a property, and VB copies a ByRef property argument back after the
            ' call. The DATA_NO and DEN_NO assigned by InsertOneDenpyo are therefore stored into
            ' the list element. PO_SaiWrnMsg is reset by each insert, so only the last Add's
            ' warning is returned.
            FncRtn = Me.InsertOneDenpyo(PI_SrList(i), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg)

            ' An insert failure leaves rtn at -255; InsertOneDenpyo has no -100 or -150 result to
            ' pass on.
            If FncRtn <> 0 Then
              Exit Try
            End If

          Case enmKouSiji.Upd
            FncRtn = Me.UpdateOneDenpyo(PI_SrList(i), PI_MntYmd, False, PO_ErrMsg)

            ' Lock conflicts and vanished rows keep their own codes so the caller can tell them
            ' apart from other errors.
            If FncRtn = -100 OrElse _
               FncRtn = -150 Then
              rtn = FncRtn
              Exit Try
            ElseIf FncRtn <> 0 Then
              Exit Try
            End If

          Case enmKouSiji.Del

            FncRtn = Me.DeleteOneDenpyo(PI_SrList(i), PI_MntYmd, False, PO_ErrMsg)

            If FncRtn = -100 OrElse _
               FncRtn = -150 Then
              rtn = FncRtn
              Exit Try
            ElseIf FncRtn <> 0 Then
              Exit Try
            End If
        End Select
      Next

      ' blnBegin is cleared after commit so the Finally block does not roll back a committed
      ' transaction.
      If PI_CanCommit = True Then
        m_Com01.Commit()
        blnBegin = False
      End If

      rtn = 0

    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name
    Finally
      ' Reached on every exit path. If blnBegin is still True, a transaction was opened here but
      ' not committed, so any early Exit Try or exception undoes every record written so far.
      If PI_CanCommit = True Then
        If blnBegin Then
          m_Com01.RollBack()
          blnBegin = False
        End If
      End If
    End Try

    Return rtn

  End Function


  ''' <summary>
  ''' 修理データを１伝票追加します
  ''' </summary>
  ''' <param name="PI_SrStruct">(I  ) :追加する伝票の情報をセットした構造体</param>
  ''' <param name="PI_MntYmd">(I  ) :更新する年月日文字列("YYYY/MM/DD hh:mm:ss")</param>
  ''' <param name="PI_CanCommit">(I  ) :関数内でコミットするかどうか。呼び出し元でｺﾐｯﾄするときはFalse</param>
  ''' <param name="PO_ErrMsg">(O  ) :リターン値が0以外の時はエラーメッセージがセットされています</param>
  ''' <param name="PO_SaiWrnMsg">(O  ) :採番範囲上限が近い場合にセットされるメッセージ</param>
  ''' <returns>正常終了:0 ,エラー:-255 </returns>
  ''' <remarks></remarks>
  Public Function InsertOneDenpyo(ByRef PI_SrStruct As gtypSyuri, _
                                  ByVal PI_MntYmd As String, _
                                  ByVal PI_CanCommit As Boolean, _
                                  ByRef PO_ErrMsg As String, _
                                  ByRef PO_SaiWrnMsg As String) As Integer

    ' Adds one slip in this order: validate, optionally begin a transaction, take numbers, insert
    ' the D61 row, then add stock rows. On success PI_SrStruct holds the new DATA_NO and, unless
    ' numbering is manual, the new DEN_NO. PO_SaiWrnMsg carries a capacity warning that does not
    ' change the result.
    Dim rtn As Integer = -255
    Dim Saiban As FK01.typSaiban
    Dim blnBegin As Boolean = False

    Try

      PO_ErrMsg = ""
      PO_SaiWrnMsg = ""

      '修理データの更新に際しての入力チェック

      '入力の整合性チェック
      If PI_SrStruct.URI_DATA_NO <> 0 And PI_SrStruct.URI_DEN_NO <> 0 OrElse _
         PI_SrStruct.URI_DATA_NO = 0 And PI_SrStruct.URI_DEN_NO = 0 Then
      Else
        ' Reached when exactly one of URI_DATA_NO and URI_DEN_NO is non-zero; they must be both
        ' zero or both set. And binds tighter than OrElse, so the test reads (both non-zero)
        ' OrElse (both zero). For example, 12 and 0 lands here.
        PO_ErrMsg = "修理ﾃﾞｰﾀ更新用構造体の設定に矛盾があります。" & vbCrLf & _
                     "（PI_SrStruct.URI_DATA_NO = " & PI_SrStruct.URI_DATA_NO & _
                     "、PI_SrStruct.URI_DEN_NO) = " & PI_SrStruct.URI_DEN_NO & "）" + vbCrLf
        PO_ErrMsg = PO_ErrMsg + vbCrLf + "<CLS_D61_Syu.InsertOneDenpyo関数>"
        Exit Try
      End If

      '受発注日付が入力可能範囲内の場合
      If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" Then '入力可能下限年月日設定有の場合

        '年月日自以降入力可
        If gunyINP_MIN_YMD_JYUHTU > PI_SrStruct.DEN_YMD Then
          ' Reached when DEN_YMD sorts before the lower bound. The dates are compared as strings,
          ' which matches date order only while both use the same fixed-width digit layout. A
          ' blank bound disables its check.
          PO_ErrMsg = "伝票日付には、受発注入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
          Exit Try
        End If

      End If

      If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" Then '入力可能上限年月日設定有の場合

        '年月日至以下入力可
        If PI_SrStruct.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
          PO_ErrMsg = "伝票日付には、受発注入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
          Exit Try
        End If

      End If


      ' The transaction starts only after every validation has passed, so a rejected slip opens
      ' nothing and writes nothing.
      If PI_CanCommit = True Then
        If m_Com01.BeginTrans = Com01Def.Com01Err.Ok Then
          blnBegin = True
        Else
          PO_ErrMsg = "トランザクションの開始に失敗しました。"
          Exit Try
        End If
      End If

      '採番処理(入力による入力でなく、区分Noを採用する場合。商品入力も同様)
      If FK01.FK01_GetSaiban(True, "A", PI_SrStruct.DEN_YMD, _
                              Saiban.SAIBANHOU, Saiban.DATA_NO, Saiban.DEN_NO, _
                              PO_ErrMsg, Saiban.MIN_NO, Saiban.MAX_NO) <> 0 Then
        Exit Try
      End If

      ' FK01_GetSaiban, called with category "A" and the slip date, supplies the new DATA_NO.
      ' DATA_NO always comes from it and overwrites anything the caller set.
      PI_SrStruct.DATA_NO = Saiban.DATA_NO
      ' Under the Nyuryoku numbering method the DEN_NO entered by the caller is kept; under any
      ' other method it is replaced by the issued number.
      If Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
        PI_SrStruct.DEN_NO = Saiban.DEN_NO
      End If

      '伝票追加処理
      If Me.Insert_D61_Syuri(PI_SrStruct, PI_MntYmd, PO_ErrMsg) <> 0 Then
        Exit Try
      End If

      ' A slip linked to a sales slip, with both URI numbers set, gets no stock rows.
      If Not (PI_SrStruct.URI_DATA_NO <> 0 And PI_SrStruct.URI_DEN_NO <> 0) Then


        '--------------------------------------------------
        '倉庫別商品在庫マスタの追加

        Select Case PI_SrStruct.SYURI_STATE
          ' Rep and maint add one "A12" row dated START_YMD. Its sign argument is the product of
          ' three loaded values, and SQL then multiplies again by the 712 ZAIK sign. If Sur were 1
          ' for 711 and -1 for 712, the product would be 1 × -1 × -1 = 1. A ZAIK sign of -1 would
          ' then turn a quantity of 2 into -2.
          Case CLS_D61_Syu.enmSyuri_State.Rep, _
          CLS_D61_Syu.enmSyuri_State.maint

            'リペア品と修理
            If Me.Insert_R31_SOUKO_HIN(PI_SrStruct.KAISYA_CD, PI_SrStruct.DATA_NO, PI_SrStruct.START_YMD, PI_SrStruct.SOUKO_CD, _
                                     "A12", m_NyuukoFugo.Sur * m_SyukkoFugo.Sur * m_SyukkoFugo.Sur, m_SyukkoFugo.Zaik, PI_MntYmd, PO_ErrMsg) <> 0 Then
              Exit Try
            End If


          ' RepMaint adds the same "A12" row dated START_YMD plus an "A11" row dated END_YMD that
          ' is signed by the 711 pair, so one slip can leave two stock rows.
          Case CLS_D61_Syu.enmSyuri_State.RepMaint

            If Me.Insert_R31_SOUKO_HIN(PI_SrStruct.KAISYA_CD, PI_SrStruct.DATA_NO, PI_SrStruct.START_YMD, PI_SrStruct.SOUKO_CD, _
                                     "A12", m_NyuukoFugo.Sur * m_SyukkoFugo.Sur * m_SyukkoFugo.Sur, m_SyukkoFugo.Zaik, PI_MntYmd, PO_ErrMsg) <> 0 Then
              Exit Try
            End If

            If Me.Insert_R31_SOUKO_HIN(PI_SrStruct.KAISYA_CD, PI_SrStruct.DATA_NO, PI_SrStruct.END_YMD, PI_SrStruct.SOUKO_CD, _
                                     "A11", m_NyuukoFugo.Sur, m_NyuukoFugo.Zaik, PI_MntYmd, PO_ErrMsg) <> 0 Then
              Exit Try
            End If

        End Select


      End If

      ' Committed before the capacity check below, so the warning never affects what is saved.
      If PI_CanCommit = True Then
        m_Com01.Commit()
        blnBegin = False
      End If

      ' A MAX_NO of 0 means no upper bound was returned, so nothing is checked. Otherwise fewer
      ' than 50,000 remaining numbers triggers the warning. For example, MAX_NO 999,999 and
      ' DATA_NO 960,000 leave 39,999, which sets the message.
      If Saiban.MAX_NO <> 0 Then
        '採番時最大値が取得できている場合

        If Saiban.MAX_NO - Saiban.DATA_NO < 50000 Then '採番時最大値までの残り件数が5万件未満
          PO_SaiWrnMsg = "*** 警告 ***" + vbCrLf + vbCrLf + _
                          "伝票分類＝修理のデータNoが、" + vbCrLf + _
                          "あと " & Format(Saiban.MAX_NO - Saiban.DATA_NO, "#,##0") & _
                          " 件で採番範囲の上限に達します。" & vbCrLf + vbCrLf + _
                          "システム担当者に連絡して下さい。"
        End If

      End If

      rtn = 0

    Catch ex As Exception

      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name

    Finally

      If PI_CanCommit = True Then
        If blnBegin Then
          m_Com01.RollBack()
          blnBegin = False
        End If
      End If

    End Try

    Return rtn

  End Function

  ''' <summary>
  ''' 修理データを１伝票更新します
  ''' </summary>
  ''' <param name="PI_SrStruct">(I  ) :更新する伝票の情報をセットした構造体</param>
  ''' <param name="PI_MntYmd">(I  ) :更新する年月日文字列("YYYY/MM/DD hh:mm:ss")</param>
  ''' <param name="PI_CanCommit">(I  ) :関数内でコミットするかどうか。呼び出し元でｺﾐｯﾄするときはFalse</param>
  ''' <param name="PO_ErrMsg">(O  ) :リターン値が0以外の時はエラーメッセージがセットされています</param>
  ''' <returns>正常終了:0 ,ロックエラー:-100 ,既に削除済み:-150 ,エラー:-255 </returns>
  ''' <remarks></remarks>
  Public Function UpdateOneDenpyo(ByRef PI_SrStruct As gtypSyuri, _
                                            ByVal PI_MntYmd As String, _
                                            ByVal PI_CanCommit As Boolean, _
                                            ByRef PO_ErrMsg As String) As Integer

    ' Rewrites one slip and rebuilds its stock rows as one unit. The order is: validate,
    ' optionally begin a transaction, lock with the counter the caller read, update the D61 row,
    ' delete all of the slip's stock rows, then re-add them for the current state. Changing
    ' SYURI_STATE therefore replaces the old stock rows; moving from RepMaint to Res removes both
    ' rows and adds none.
    Dim rtn As Integer = -255
    Dim FncRtn As Integer
    Dim blnBegin As Boolean = False

    Try

      PO_ErrMsg = ""

      '更新する伝票のデータNoをWHERE句に指定してロックをかける（ここで既に削除済みor他端末で更新済みのエラーとなる）

      'もしリペア・修理（未出荷）の場合
      '倉庫別商品在庫データの出庫データを削除後に出庫データを追加

      '修理データの更新に際しての入力チェック

      '入力の整合性チェック
      If (PI_SrStruct.URI_DATA_NO <> 0 And PI_SrStruct.URI_DEN_NO <> 0) OrElse _
         (PI_SrStruct.URI_DATA_NO = 0 And PI_SrStruct.URI_DEN_NO = 0) Then
      Else
        ' The same pairing rule as InsertOneDenpyo applies: the two URI numbers must be both zero
        ' or both non-zero.
        PO_ErrMsg = "修理伝票更新用構造体の設定に矛盾があります。" & vbCrLf & _
                     "（PI_SrStruct.URI_DATA_NO = " & PI_SrStruct.URI_DATA_NO & _
                     "、PI_SrStruct.URI_DEN_NO) = '" & PI_SrStruct.URI_DEN_NO & "'）" + vbCrLf
        PO_ErrMsg = PO_ErrMsg + vbCrLf + "<CLS_D61_Syu.UpdateOneDenpyo関数>"
        Exit Try
      End If

      '受発注日付が入力可能範囲内の場合
      If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" Then '入力可能下限年月日設定有の場合

        '年月日自以降入力可
        If gunyINP_MIN_YMD_JYUHTU > PI_SrStruct.DEN_YMD Then
          PO_ErrMsg = "伝票日付には、受発注入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
          Exit Try
        End If

      End If

      If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" Then '入力可能上限年月日設定有の場合

        '年月日至以下入力可
        If PI_SrStruct.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
          PO_ErrMsg = "伝票日付には、受発注入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
          Exit Try
        End If

      End If


      If PI_CanCommit = True Then
        If m_Com01.BeginTrans = Com01Def.Com01Err.Ok Then
          blnBegin = True
        Else
          PO_ErrMsg = "トランザクションの開始に失敗しました。"
          Exit Try
        End If
      End If

      ' Takes an update lock on the row and compares CNTER with the value carried in the
      ' structure. A structure whose CNTER is still -1 from Initialize skips that comparison.
      FncRtn = Me.Lock_D61_SYURI(PI_SrStruct.KAISYA_CD, PI_SrStruct.DATA_NO, PO_ErrMsg, PI_SrStruct.CNTER)

      Select Case FncRtn
        Case 0

          'ロックOK

        Case -100, -150  '他端末更新, 削除

          rtn = FncRtn
          Exit Try


        Case Else        'エラー

          Exit Try

      End Select

      '修理データを更新
      FncRtn = Me.Update_D61_Syuri(PI_SrStruct, PI_MntYmd, PO_ErrMsg)
      ' Update_D61_Syuri raises CNTER by one, so a second write still carrying the old counter is
      ' rejected at its lock step.
      If FncRtn <> 0 Then
        Exit Try
      End If

      '----------------------------------------------
      '倉庫別商品在庫マスタの出庫データを削除

      FncRtn = Me.Delete_R31_SOUKO_HIN(PI_SrStruct.KAISYA_CD, PI_SrStruct.DATA_NO, PO_ErrMsg)
      ' This deletion runs regardless of SYURI_STATE and of the URI link. A slip that becomes
      ' linked, or changes to Res, therefore ends with no stock rows.
      If FncRtn <> 0 Then
        Exit Try
      End If


      ' Re-adds stock rows by the same rules as InsertOneDenpyo. They are selected from the
      ' just-updated D61 row, so the new item code and quantity are used.
      If Not (PI_SrStruct.URI_DATA_NO <> 0 And PI_SrStruct.URI_DEN_NO <> 0) Then
        Select Case PI_SrStruct.SYURI_STATE


          Case CLS_D61_Syu.enmSyuri_State.Rep, _
          CLS_D61_Syu.enmSyuri_State.maint


            'リペア品と修理
            '-------------------------------------------
            '倉庫別商品在庫マスタの出庫データを追加
            FncRtn = Me.Insert_R31_SOUKO_HIN(PI_SrStruct.KAISYA_CD, PI_SrStruct.DATA_NO, PI_SrStruct.START_YMD, PI_SrStruct.SOUKO_CD, _
                                     "A12", m_NyuukoFugo.Sur * m_SyukkoFugo.Sur * m_SyukkoFugo.Sur, m_SyukkoFugo.Zaik, PI_MntYmd, PO_ErrMsg)
            If FncRtn <> 0 Then
              Exit Try
            End If


          Case CLS_D61_Syu.enmSyuri_State.RepMaint

            FncRtn = Me.Insert_R31_SOUKO_HIN(PI_SrStruct.KAISYA_CD, PI_SrStruct.DATA_NO, PI_SrStruct.START_YMD, PI_SrStruct.SOUKO_CD, _
                                     "A12", m_NyuukoFugo.Sur * m_SyukkoFugo.Sur * m_SyukkoFugo.Sur, m_SyukkoFugo.Zaik, PI_MntYmd, PO_ErrMsg)
            If FncRtn <> 0 Then
              Exit Try
            End If

            FncRtn = Me.Insert_R31_SOUKO_HIN(PI_SrStruct.KAISYA_CD, PI_SrStruct.DATA_NO, PI_SrStruct.END_YMD, PI_SrStruct.SOUKO_CD, _
                                     "A11", m_NyuukoFugo.Sur, m_NyuukoFugo.Zaik, PI_MntYmd, PO_ErrMsg)
            If FncRtn <> 0 Then
              Exit Try
            End If

        End Select

      End If

      If PI_CanCommit = True Then
        m_Com01.Commit()
        blnBegin = False
      End If

      rtn = 0

    Catch ex As Exception

      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name

    Finally

      If PI_CanCommit = True Then
        If blnBegin Then
          m_Com01.RollBack()
          blnBegin = False
        End If
      End If

    End Try

    Return rtn

  End Function

  ''' <summary>
  ''' 修理データを１伝票削除します
  ''' </summary>
  ''' <param name="PI_SrStruct">(I  ) :削除する伝票の情報をセットした構造体</param>
  ''' <param name="PI_MntYmd">(I  ) :更新する年月日文字列("YYYY/MM/DD hh:mm:ss")</param>
  ''' <param name="PI_CanCommit">(I  ) :関数内でコミットするかどうか。呼び出し元でｺﾐｯﾄするときはFalse</param>
  ''' <param name="PO_ErrMsg">(O  ) :リターン値が0以外の時はエラーメッセージがセットされています</param>
  ''' <returns>正常終了:0 ,ロックエラー:-100 ,既に削除済み:-150 ,エラー:-255 </returns>
  ''' <remarks></remarks>
  Public Function DeleteOneDenpyo(ByRef PI_SrStruct As gtypSyuri, _
                                            ByVal PI_MntYmd As String, _
                                            ByVal PI_CanCommit As Boolean, _
                                            ByRef PO_ErrMsg As String) As Integer

    ' Removes one slip and all its stock rows after the same date check and counter lock as
    ' UpdateOneDenpyo. The URI pairing check is not part of this path. The date check uses the
    ' DEN_YMD in the structure, not the stored one.
    Dim rtn As Integer = -255
    Dim FncRtn As Integer
    Dim blnBegin As Boolean = False

    Try

      PO_ErrMsg = ""

      '更新する伝票のデータNoをWHERE句に指定してロックをかける（ここで既に削除済みor他端末で更新済みのエラーとなる）

      '修理データを削除

      '修理データの更新に際しての入力チェック

      '受発注日付が入力可能範囲内の場合
      If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" Then  '入力可能下限年月日設定有の場合

        '年月日自以降入力可
        If gunyINP_MIN_YMD_JYUHTU > PI_SrStruct.DEN_YMD Then
          PO_ErrMsg = "伝票日付には、受発注入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
          Exit Try
        End If

      End If

      If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" Then  '入力可能上限年月日設定有の場合

        '年月日至以下入力可
        If PI_SrStruct.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
          PO_ErrMsg = "伝票日付には、受発注入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
          Exit Try
        End If

      End If


      If PI_CanCommit = True Then
        If m_Com01.BeginTrans = Com01Def.Com01Err.Ok Then
          blnBegin = True
        Else
          PO_ErrMsg = "トランザクションの開始に失敗しました。"
          Exit Try
        End If
      End If

      ' A -150 here means the row is already gone, so nothing further is deleted.
      FncRtn = Me.Lock_D61_SYURI(PI_SrStruct.KAISYA_CD, PI_SrStruct.DATA_NO, PO_ErrMsg, PI_SrStruct.CNTER)

      Select Case FncRtn
        Case 0

          'ロックOK

        Case -100, -150  '他端末更新, 削除

          rtn = FncRtn
          Exit Try

        Case Else        'エラー

          Exit Try

      End Select

      '伝票削除
      FncRtn = Me.Delete_D61_Syuri(PI_SrStruct.KAISYA_CD, PI_SrStruct.DATA_NO, PO_ErrMsg)
      ' The slip row goes first, then its stock rows. When PI_CanCommit is True both steps share
      ' one transaction, so a failure in the second also restores the slip row.
      If FncRtn <> 0 Then
        Exit Try
      End If

      ''倉庫別商品在庫データ削除
      FncRtn = Me.Delete_R31_SOUKO_HIN(PI_SrStruct.KAISYA_CD, PI_SrStruct.DATA_NO, PO_ErrMsg)
      If FncRtn <> 0 Then
        Exit Try
      End If

      If PI_CanCommit = True Then
        m_Com01.Commit()
        blnBegin = False
      End If

      rtn = 0

    Catch ex As Exception

      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name

    Finally

      If PI_CanCommit = True Then
        If blnBegin Then
          m_Com01.RollBack()
          blnBegin = False
        End If
      End If

    End Try

    Return rtn

  End Function

  ''' <summary>
  ''' 修理データのロックを掛ける処理
  ''' </summary>
  ''' <param name="PI_KaisyaCd">(INPUT) :伝票の会社コード</param>
  ''' <param name="PI_DataNo">(INPUT) :伝票のデータNo</param>
  ''' <param name="PO_ErrMsg">(OUTPUT) :リターン値が0以外の時はエラーメッセージがセットされます</param>
  ''' <param name="PI_OldCnter">(INPUT) :省略可 Default=-1</param>
  ''' <returns>0は正常終了。-100 はロックエラー。-150 はデータが見つからない場合のエラー。-255は例外エラー</returns>
  ''' <remarks>PI_OldCnterが指定された場合、ロックOKの後にCnterの比較を行い更新されていればエラーとする</remarks>
  Public Function Lock_D61_SYURI(ByVal PI_KaisyaCd As String, _
                               ByVal PI_DataNo As Integer, _
                               ByRef PO_ErrMsg As String, _
                               Optional ByVal PI_OldCnter As Integer = -1) As Integer

    ' Reads CNTER for one slip under an update lock and checks it against PI_OldCnter. The lock
    ' lasts only as long as the transaction open on m_Com01. It therefore guards the following
    ' write only when called inside one, as the update and delete paths do.
    Dim rtn As Integer = -255
    Dim Com01Err As Com01Def.Com01Err
    Dim sql As String
    Dim g_ds As DataSet = Nothing

    Try

      PO_ErrMsg = ""

      sql = ""
      sql = sql & "SELECT CNTER FROM D61_SYURI WITH (UPDLOCK) "
      sql = sql & "WHERE "
      sql = sql & " DATA_NO = " & PI_DataNo & " AND "
      sql = sql & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

      g_ds = New DataSet
      Com01Err = m_Com01.ExecuteAdapter(sql, g_ds, "")

      Select Case Com01Err
        Case Com01Def.Com01Err.Ok

          ' For example, a slip read with CNTER 3 and since updated elsewhere now holds 4, so this
          ' returns -100. Leaving PI_OldCnter at -1 only confirms that the row exists and locks
          ' it.
          If PI_OldCnter <> -1 Then
            If CType(g_ds.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter Then
              rtn = -100
              PO_ErrMsg = "対象の修理データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                           "(修理データ　データNo[" & PI_DataNo & "])"
              Exit Try
            End If
          End If

        Case Com01Def.Com01Err.Inv

          ' Inv, the no-row result, means the slip was deleted after it was read.
          rtn = -150
          PO_ErrMsg = "対象の修理データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                       "(修理データ　データNo[" & PI_DataNo & "])"
          Exit Try

        ' A lock failure is reported as -100, the same as a CNTER mismatch.
        Case Com01Def.Com01Err.LockErr

          rtn = -100
          PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                       "(修理データ　データNo[" & PI_DataNo & "])"
          Exit Try

        Case Else

          PO_ErrMsg = "対象の修理データのロックに失敗しました。" & vbCrLf & _
                       "(修理データ　データNo[" & PI_DataNo & "])"
          Exit Try
      End Select


      rtn = 0

    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name
    Finally

      Try
        If Not g_ds Is Nothing Then
          g_ds.Dispose()
          g_ds = Nothing
        End If
      Catch ex As Exception
      End Try
    End Try

    Return rtn

  End Function

  ''' <summary>
  ''' 修理データヘッダテーブルに指定された１件のデータを追加します
  ''' </summary>
  ''' <param name="PI_SrStruct">(INPUT) :追加するデータが設定された構造体</param>
  ''' <param name="PI_MntYmd">(INPUT) :追加するデータの更新日時("YYYY/MM/DD hh:mm:ss")</param>
  ''' <param name="PO_ErrMsg">(OUTPUT) :リターン値が0以外の時はエラーメッセージがセットされます</param>
  ''' <returns>0は正常終了、-255はエラー</returns>
  ''' <remarks></remarks>
  Public Function Insert_D61_Syuri(ByRef PI_SrStruct As gtypSyuri, _
                                 ByVal PI_MntYmd As String, _
                                 ByRef PO_ErrMsg As String) As Integer

    ' Inserts the slip as given, with no validation or numbering, so callers outside
    ' InsertOneDenpyo must set DATA_NO themselves. A duplicate key, a lock error and any other
    ' failure each return -255 with their own message.
    Dim rtn As Integer = -255

    Try

      PO_ErrMsg = ""
      Dim Com01Err As Com01Def.Com01Err
      Dim sql As String

      sql = ""

      'INSERTする項目

      sql = sql & "INSERT INTO D61_SYURI (" & vbCrLf
      sql = sql & " KAISYA_CD, " & vbCrLf
      sql = sql & " DATA_NO, " & vbCrLf
      sql = sql & " SETL_YMD, " & vbCrLf
      sql = sql & " MON_SIMYMD, " & vbCrLf
      sql = sql & " DEN_YMD, " & vbCrLf
      sql = sql & " DEN_NO, " & vbCrLf
      sql = sql & " URI_DATA_NO, " & vbCrLf
      sql = sql & " URI_DEN_NO, " & vbCrLf
      sql = sql & " TOKSK_CD, " & vbCrLf
      sql = sql & " NOUNYU_CD, " & vbCrLf
      sql = sql & " NOUNYU_NM1, " & vbCrLf
      sql = sql & " NOUNYU_NM2, " & vbCrLf
      sql = sql & " POST_NO, " & vbCrLf
      sql = sql & " ADR1, " & vbCrLf
      sql = sql & " ADR2, " & vbCrLf
      sql = sql & " TELNO, " & vbCrLf
      sql = sql & " FAXNO, " & vbCrLf
      sql = sql & " GOTANTOU, " & vbCrLf
      sql = sql & " DENKU_CD, " & vbCrLf
      sql = sql & " SYURI_STATE, " & vbCrLf
      sql = sql & " HIN_CD, " & vbCrLf
      sql = sql & " HIN_NM1, " & vbCrLf
      sql = sql & " KIKAKU, " & vbCrLf
      sql = sql & " TAN_CD, " & vbCrLf
      sql = sql & " BUKA_CD, " & vbCrLf
      sql = sql & " JIGYOU_CD, " & vbCrLf
      sql = sql & " SUR, " & vbCrLf
      sql = sql & " KIN, " & vbCrLf
      sql = sql & " SOUKO_CD, " & vbCrLf
      sql = sql & " START_YMD, " & vbCrLf
      sql = sql & " END_YMD, " & vbCrLf
      sql = sql & " SYRSK_NM1, " & vbCrLf
      sql = sql & " SYRSK_NM2, " & vbCrLf
      sql = sql & " SYRSK_POST_NO, " & vbCrLf
      sql = sql & " SYRSK_ADR1, " & vbCrLf
      sql = sql & " SYRSK_ADR2, " & vbCrLf
      sql = sql & " SYRSK_TELNO, " & vbCrLf
      sql = sql & " SYRSK_FAXNO, " & vbCrLf
      sql = sql & " SYRSK_GOTANTOU, " & vbCrLf
      sql = sql & " NAIYOU, " & vbCrLf
      sql = sql & " KEKKA, " & vbCrLf
      sql = sql & " DEN_FL, " & vbCrLf
      sql = sql & " MNT_PG_ID, " & vbCrLf
      sql = sql & " MNT_PC_NM, " & vbCrLf
      sql = sql & " TRK_YMD, " & vbCrLf
      sql = sql & " MNT_YMD, " & vbCrLf
      sql = sql & " CHG_YMD, " & vbCrLf
      sql = sql & " INPMAN, " & vbCrLf
      sql = sql & " CNTER " & vbCrLf
      sql = sql & " ) VALUES ( " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_SrStruct.KAISYA_CD) & "', " & vbCrLf
      sql = sql & " " & PI_SrStruct.DATA_NO & ", " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_SrStruct.SETL_YMD) & "', " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_SrStruct.MON_SIMYMD) & "', " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_SrStruct.DEN_YMD) & "', " & vbCrLf
      sql = sql & " " & PI_SrStruct.DEN_NO & ", " & vbCrLf
      sql = sql & " " & PI_SrStruct.URI_DATA_NO & ", " & vbCrLf
      sql = sql & " " & PI_SrStruct.URI_DEN_NO & ", " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_SrStruct.TOKSK_CD) & "', " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_SrStruct.NOUNYU_CD) & "', " & vbCrLf
      ' N'...' literals carry the free-text name, address and description fields as Unicode, while
      ' code fields use plain literals.
      sql = sql & " N'" & SqlEsc(PI_SrStruct.NOUNYU_NM1) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.NOUNYU_NM2) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.POST_NO) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.ADR1) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.ADR2) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.TELNO) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.FAXNO) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.GOTANTOU) & "', " & vbCrLf
      ' DENKU_CD is written as the literal 'A10' whatever the structure holds; Update_D61_Syuri
      ' later writes the structure's DENKU_CD.
      sql = sql & " 'A10', " & vbCrLf
      sql = sql & " " & PI_SrStruct.SYURI_STATE & ", " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_SrStruct.HIN_CD) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.HIN_NM1) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.KIKAKU) & "', " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_SrStruct.TAN_CD) & "', " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_SrStruct.BUKA_CD) & "', " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_SrStruct.JIGYOU_CD) & "', " & vbCrLf
      sql = sql & " " & PI_SrStruct.SUR & ", " & vbCrLf
      sql = sql & " " & PI_SrStruct.KIN & ", " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_SrStruct.SOUKO_CD) & "', " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_SrStruct.START_YMD) & "', " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_SrStruct.END_YMD) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.SYRSK_NM1) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.SYRSK_NM2) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.SYRSK_POST_NO) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.SYRSK_ADR1) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.SYRSK_ADR2) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.SYRSK_TELNO) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.SYRSK_FAXNO) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.SYRSK_GOTANTOU) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.NAIYOU) & "', " & vbCrLf
      sql = sql & " N'" & SqlEsc(PI_SrStruct.KEKKA) & "', " & vbCrLf
      sql = sql & " " & PI_SrStruct.DEN_FL & ", " & vbCrLf
      ' MNT_PG_ID and MNT_PC_NM record the program id and the terminal name taken from
      ' gstrTanmatuName.
      sql = sql & " 'D61', " & vbCrLf
      sql = sql & " N'" & SqlEsc(gstrTanmatuName) & "', " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_MntYmd) & "', " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_MntYmd) & "', " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_MntYmd) & "', " & vbCrLf
      sql = sql & " '" & SqlEsc(PI_SrStruct.INPMAN) & "', " & vbCrLf
      ' New rows start with CNTER 0, and TRK_YMD, MNT_YMD and CHG_YMD all take PI_MntYmd.
      sql = sql & " " & 0 & " " & vbCrLf
      sql = sql & ") " & vbCrLf

      Com01Err = m_Com01.RunSql(sql, 0)

      Select Case Com01Err
        Case Com01Def.Com01Err.PrKeyErr
          PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                     "(修理データ　データNo[" & PI_SrStruct.DATA_NO & "])"
          Exit Try

        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                       "(修理データ　データNo[" & PI_SrStruct.DATA_NO & "])"
          Exit Try

        Case Com01Def.Com01Err.Ok
        Case Else
          PO_ErrMsg = "修理データの追加に失敗しました。" & vbCrLf & _
                       "(修理データ　データNo[" & PI_SrStruct.DATA_NO & "])"
          Exit Try
      End Select
      rtn = 0

    Catch ex As Exception

      Dim st As New System.Diagnostics.StackTrace()

      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)


      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name
    End Try

    Return rtn

  End Function

  ''' <summary>
  ''' 修理データヘッダテーブルに指定された１件のデータを更新します
  ''' </summary>
  ''' <param name="PI_SrStruct">(INPUT) :更新するデータが設定された構造体</param>
  ''' <param name="PI_MntYmd">(INPUT) :更新するデータの更新日時("YYYY/MM/DD hh:mm:ss")</param>
  ''' <param name="PO_ErrMsg">(OUTPUT) :リターン値が0以外の時にはエラーメッセージがセットされます</param>
  ''' <returns>0は正常終了、-255はエラー</returns>
  ''' <remarks></remarks>
  Public Function Update_D61_Syuri(ByRef PI_SrStruct As gtypSyuri, _
                                         ByVal PI_MntYmd As String, _
                                         ByRef PO_ErrMsg As String) As Integer

    ' Rewrites every column except the key (KAISYA_CD, DATA_NO) and TRK_YMD, so the creation stamp
    ' survives updates. It does not compare CNTER itself; Lock_D61_SYURI does that before it is
    ' called.
    Dim rtn As Integer = -255

    Try

      PO_ErrMsg = ""

      Dim Com01Err As Com01Def.Com01Err
      Dim sql As String
      Dim intUpdCnt As Integer

      sql = ""

      'UPDATEする項目(更新対象外は削除)
      sql = sql & "UPDATE D61_SYURI SET " & vbCrLf

      sql = sql & " SETL_YMD = '" & SqlEsc(PI_SrStruct.SETL_YMD) & "', " & vbCrLf
      sql = sql & " MON_SIMYMD = '" & SqlEsc(PI_SrStruct.MON_SIMYMD) & "', " & vbCrLf
      sql = sql & " DEN_YMD = '" & SqlEsc(PI_SrStruct.DEN_YMD) & "', " & vbCrLf
      sql = sql & " DEN_NO = " & PI_SrStruct.DEN_NO & ", " & vbCrLf
      sql = sql & " URI_DATA_NO = " & PI_SrStruct.URI_DATA_NO & ", " & vbCrLf
      sql = sql & " URI_DEN_NO = " & PI_SrStruct.URI_DEN_NO & ", " & vbCrLf
      sql = sql & " TOKSK_CD = '" & SqlEsc(PI_SrStruct.TOKSK_CD) & "', " & vbCrLf
      sql = sql & " NOUNYU_CD = '" & SqlEsc(PI_SrStruct.NOUNYU_CD) & "', " & vbCrLf
      sql = sql & " NOUNYU_NM1 = N'" & SqlEsc(PI_SrStruct.NOUNYU_NM1) & "', " & vbCrLf
      sql = sql & " NOUNYU_NM2 = N'" & SqlEsc(PI_SrStruct.NOUNYU_NM2) & "', " & vbCrLf
      sql = sql & " POST_NO = N'" & SqlEsc(PI_SrStruct.POST_NO) & "', " & vbCrLf
      sql = sql & " ADR1 = N'" & SqlEsc(PI_SrStruct.ADR1) & "', " & vbCrLf
      sql = sql & " ADR2 = N'" & SqlEsc(PI_SrStruct.ADR2) & "', " & vbCrLf
      sql = sql & " TELNO = N'" & SqlEsc(PI_SrStruct.TELNO) & "', " & vbCrLf
      sql = sql & " FAXNO = N'" & SqlEsc(PI_SrStruct.FAXNO) & "', " & vbCrLf
      sql = sql & " GOTANTOU = N'" & SqlEsc(PI_SrStruct.GOTANTOU) & "', " & vbCrLf
      sql = sql & " DENKU_CD = '" & SqlEsc(PI_SrStruct.DENKU_CD) & "', " & vbCrLf
      sql = sql & " SYURI_STATE = " & PI_SrStruct.SYURI_STATE & ", " & vbCrLf
      sql = sql & " HIN_CD = '" & SqlEsc(PI_SrStruct.HIN_CD) & "', " & vbCrLf
      sql = sql & " HIN_NM1 = N'" & SqlEsc(PI_SrStruct.HIN_NM1) & "', " & vbCrLf
      sql = sql & " KIKAKU = N'" & SqlEsc(PI_SrStruct.KIKAKU) & "', " & vbCrLf
      sql = sql & " TAN_CD = '" & SqlEsc(PI_SrStruct.TAN_CD) & "', " & vbCrLf
      sql = sql & " BUKA_CD = '" & SqlEsc(PI_SrStruct.BUKA_CD) & "', " & vbCrLf
      sql = sql & " JIGYOU_CD = '" & SqlEsc(PI_SrStruct.JIGYOU_CD) & "', " & vbCrLf
      sql = sql & " SUR = " & PI_SrStruct.SUR & ", " & vbCrLf
      sql = sql & " KIN = " & PI_SrStruct.KIN & ", " & vbCrLf
      sql = sql & " SOUKO_CD = '" & SqlEsc(PI_SrStruct.SOUKO_CD) & "', " & vbCrLf
      sql = sql & " START_YMD = '" & SqlEsc(PI_SrStruct.START_YMD) & "', " & vbCrLf
      sql = sql & " END_YMD = '" & SqlEsc(PI_SrStruct.END_YMD) & "', " & vbCrLf
      sql = sql & " SYRSK_NM1 = N'" & SqlEsc(PI_SrStruct.SYRSK_NM1) & "', " & vbCrLf
      sql = sql & " SYRSK_NM2 = N'" & SqlEsc(PI_SrStruct.SYRSK_NM2) & "', " & vbCrLf
      sql = sql & " SYRSK_POST_NO = N'" & SqlEsc(PI_SrStruct.SYRSK_POST_NO) & "', " & vbCrLf
      sql = sql & " SYRSK_ADR1 = N'" & SqlEsc(PI_SrStruct.SYRSK_ADR1) & "', " & vbCrLf
      sql = sql & " SYRSK_ADR2 = N'" & SqlEsc(PI_SrStruct.SYRSK_ADR2) & "', " & vbCrLf
      sql = sql & " SYRSK_TELNO = N'" & SqlEsc(PI_SrStruct.SYRSK_TELNO) & "', " & vbCrLf
      sql = sql & " SYRSK_FAXNO = N'" & SqlEsc(PI_SrStruct.SYRSK_FAXNO) & "', " & vbCrLf
      sql = sql & " SYRSK_GOTANTOU = N'" & SqlEsc(PI_SrStruct.SYRSK_GOTANTOU) & "', " & vbCrLf
      sql = sql & " NAIYOU = N'" & SqlEsc(PI_SrStruct.NAIYOU) & "', " & vbCrLf
      sql = sql & " KEKKA = N'" & SqlEsc(PI_SrStruct.KEKKA) & "', " & vbCrLf
      sql = sql & " DEN_FL = " & PI_SrStruct.DEN_FL & ", " & vbCrLf
      sql = sql & " MNT_PG_ID = 'D61', " & vbCrLf
      sql = sql & " MNT_PC_NM = N'" & SqlEsc(gstrTanmatuName) & "', " & vbCrLf
      sql = sql & " MNT_YMD = '" & SqlEsc(PI_MntYmd) & "', " & vbCrLf
      sql = sql & " CHG_YMD = '" & SqlEsc(PI_MntYmd) & "', " & vbCrLf
      sql = sql & " INPMAN = '" & SqlEsc(PI_SrStruct.INPMAN) & "', " & vbCrLf
      ' The counter is incremented in SQL rather than taken from the structure, so it always
      ' advances from the stored value.
      sql = sql & " CNTER = (CNTER + 1) " & vbCrLf

      'WHERE

      sql = sql & "WHERE " & vbCrLf
      sql = sql & " DATA_NO = " & PI_SrStruct.DATA_NO & " AND " & vbCrLf
      sql = sql & " KAISYA_CD = '" & SqlEsc(PI_SrStruct.KAISYA_CD) & "' " & vbCrLf

      '実行
      Com01Err = m_Com01.RunSql(sql, intUpdCnt)
      Select Case Com01Err
        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                       "(修理データ　データNo[" & PI_SrStruct.DATA_NO & "])"
          Exit Try
        Case Com01Def.Com01Err.Ok
          ' Zero affected rows is reported as -255 with its own message, separate from the -150
          ' the lock step gives for a missing row.
          If intUpdCnt = 0 Then

            PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                       "(修理データ　データNo[" & PI_SrStruct.DATA_NO & "])"
            Exit Try
          End If
        Case Else
          PO_ErrMsg = "修理データの更新に失敗しました。" & vbCrLf & _
                       "(修理データ　データNo[" & PI_SrStruct.DATA_NO & "])"
          Exit Try
      End Select

      rtn = 0

    Catch ex As Exception

      Dim st As New System.Diagnostics.StackTrace()

      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)


      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name

    End Try

    Return rtn

  End Function

  ''' <summary>
  ''' 修理データヘッダテーブルに指定されたデータを削除します
  ''' </summary>
  ''' <param name="PI_KaisyaCd">(INPUT) :削除するデータの会社コード</param>
  ''' <param name="PI_DataNo">(INPUT) :削除するデータのデータNo</param>
  ''' <param name="PO_ErrMsg">(OUTPUT) :リターン値が0以外の時はエラーメッセージがセットされます</param>
  ''' <returns>0は正常終了、-255はエラー</returns>
  ''' <remarks></remarks>
  Public Function Delete_D61_Syuri(ByVal PI_KaisyaCd As String, _
                                   ByVal PI_DataNo As Integer, _
                                   ByRef PO_ErrMsg As String) As Integer

    ' Deletes one slip by key without counting the rows removed. A missing row is therefore not
    ' reported here; the update and delete paths rely on Lock_D61_SYURI for -150.
    Dim rtn As Integer = -255

    Try

      PO_ErrMsg = ""
      Dim Com01Err As Com01Def.Com01Err
      Dim sql As String

      sql = ""

      'DELETE文

      sql = sql & "DELETE FROM D61_SYURI "
      sql = sql & "WHERE "
      sql = sql & " DATA_NO = " & PI_DataNo & " AND "
      sql = sql & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

      Com01Err = m_Com01.RunSql(sql, 0)

      Select Case Com01Err
        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                       "(修理データ　データNo[" & PI_DataNo & "])"
          Exit Try
        Case Com01Def.Com01Err.Ok

        Case Else
          PO_ErrMsg = "修理データの更新に失敗しました。" & vbCrLf & _
                       "(修理データ　データNo[" & PI_DataNo & "])"
          Exit Try
      End Select

      rtn = 0

    Catch ex As Exception

      Dim st As New System.Diagnostics.StackTrace()

      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)


      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name

    End Try

    Return rtn

  End Function

  ''' <summary>
  ''' 入出庫履歴データヘッダの該当データをログへ追加/変更/削除します
  ''' </summary>
  ''' <param name="PI_KaisyaCd">(INPUT) :会社コード</param>
  ''' <param name="PI_DataNo">(INPUT) :データNo</param>
  ''' <param name="PI_LogKbn">(INPUT) :Log区分</param>
  ''' <param name="PI_MntYmd">(INPUT) :操作日時</param>
  ''' <param name="PO_ErrMsg">(OUTPUT) :リターン値が0以外の時はエラーメッセージがセットされています</param>
  ''' <returns>正常終了:=0 , 排他エラー:=-100 , エラー:=-255 </returns>
  ''' <remarks></remarks>
  Public Function Insert_DR41_NYUSYU_HD_LOG(ByVal PI_KaisyaCd As String, _
                                            ByVal PI_DataNo As Integer, _
                                            ByVal PI_LogKbn As genmLogKbn, _
                                            ByVal PI_MntYmd As String, _
                                            ByRef PO_ErrMsg As String) As Integer

    ' Copies the D41_NYUSYU_HD row for this DATA_NO into DR41_NYUSYU_HD_LOG through INSERT ...
    ' SELECT. The copy is tagged with PI_LogKbn and stamped with PI_MntYmd in MNT_YMD and CHG_YMD.
    ' It copies the row as currently stored, so it must run before that row is changed or deleted
    ' for the log to hold the earlier state. The number of rows copied is not checked.
    Dim rtn As Integer = -255

    Try

      PO_ErrMsg = ""
      Dim Com01Err As Com01Def.Com01Err
      Dim sql As String

      sql = ""
      'INSERT INTO
      sql = sql & "INSERT INTO DR41_NYUSYU_HD_LOG ("
      sql = sql & " KAISYA_CD, "
      sql = sql & " DATA_NO, "
      sql = sql & " SETL_YMD, "
      sql = sql & " MON_SIMYMD, "
      sql = sql & " JDATA_NO, "
      sql = sql & " JYU_NO, "
      sql = sql & " DEN_YMD, "
      sql = sql & " DEN_NO, "
      sql = sql & " DENKU_CD, "
      sql = sql & " NYUSOUKO_CD, "
      sql = sql & " SYUSOUKO_CD, "
      sql = sql & " TAN_CD, "
      sql = sql & " BUKA_CD, "
      sql = sql & " JIGYOU_CD, "
      sql = sql & " TEKI_CD, "
      sql = sql & " TEKI_NM1, "
      sql = sql & " TEKI_NM2, "
      sql = sql & " SYOUNIN, "
      sql = sql & " CHECK_FL, "
      sql = sql & " DENH_FL, "
      sql = sql & " LOG_FL, "
      sql = sql & " TRK_YMD, "
      sql = sql & " MNT_YMD, "
      sql = sql & " CHG_YMD, "
      sql = sql & " INPMAN, "
      sql = sql & " CNTER "
      sql = sql & ") "

      'SELECT
      sql = sql & "SELECT "
      sql = sql & " NSH.KAISYA_CD, "
      sql = sql & " NSH.DATA_NO, "
      sql = sql & " NSH.SETL_YMD, "
      sql = sql & " NSH.MON_SIMYMD, "
      sql = sql & " NSH.JDATA_NO, "
      sql = sql & " NSH.JYU_NO, "
      sql = sql & " NSH.DEN_YMD, "
      sql = sql & " NSH.DEN_NO, "
      sql = sql & " NSH.DENKU_CD, "
      sql = sql & " NSH.NYUSOUKO_CD, "
      sql = sql & " NSH.SYUSOUKO_CD, "
      sql = sql & " NSH.TAN_CD, "
      sql = sql & " NSH.BUKA_CD, "
      sql = sql & " NSH.JIGYOU_CD, "
      sql = sql & " NSH.TEKI_CD, "
      sql = sql & " NSH.TEKI_NM1, "
      sql = sql & " NSH.TEKI_NM2, "
      sql = sql & " NSH.SYOUNIN, "
      sql = sql & " NSH.CHECK_FL, "
      sql = sql & " NSH.DENH_FL, "
      ' Concatenating the enum yields its numeric value, which is quoted into LOG_FL.
      sql = sql & " '" & PI_LogKbn & "', "
      sql = sql & " NSH.TRK_YMD, "
      sql = sql & " '" & SqlEsc(PI_MntYmd) & "', "
      sql = sql & " '" & SqlEsc(PI_MntYmd) & "', "
      ' For a Delete log the operator becomes the current user, gstrInpMan; other kinds keep the
      ' INPMAN stored on the source row.
      If PI_LogKbn = genmLogKbn.Delete Then
        sql = sql & " '" & SqlEsc(gstrInpMan) & "', "
      Else
        sql = sql & " NSH.INPMAN, "
      End If
      sql = sql & " NSH.CNTER "
      sql = sql & "FROM "
      sql = sql & " D41_NYUSYU_HD AS NSH "
      'WHERE
      sql = sql & "WHERE "
      sql = sql & " NSH.DATA_NO = " & PI_DataNo & " AND "
      sql = sql & " NSH.KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

      '実行
      Com01Err = m_Com01.RunSql(sql, 0)

      ' Only the result code is examined, so a DATA_NO with no source row copies nothing and still
      ' reaches the Ok branch if RunSql reports Ok.
      Select Case Com01Err
        Case Com01Def.Com01Err.PrKeyErr
          PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                       "(入出庫履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
          Exit Try

        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                       "(入出庫履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
          Exit Try
        Case Com01Def.Com01Err.Ok
        Case Else
          PO_ErrMsg = "入出庫履歴データヘッダの追加に失敗しました。" & vbCrLf & _
                       "(入出庫履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
          Exit Try
      End Select

      rtn = 0

    Catch ex As Exception

      Dim st As New System.Diagnostics.StackTrace()

      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name
    End Try

    Return rtn

  End Function

  ''' <summary>
  ''' 入出庫履歴データボディの該当データを全てログへ追加/変更/削除します
  ''' </summary>
  ''' <param name="PI_DataNo">(INPUT) :データNo</param>
  ''' <param name="PI_KaisyaCd">(INPUT) :会社コード</param>
  ''' <param name="PI_LogKbn">(INPUT) :Log区分</param>
  ''' <param name="PI_MntYmd">(INPUT) :操作日時</param>
  ''' <param name="PO_ErrMsg">(OUTPUT) :リターン値が0以外の時はエラーメッセージがセットされています</param>
  ''' <returns>正常終了:=0 , 排他エラー:=-100 , エラー:=-255 </returns>
  ''' <remarks></remarks>
  Public Function Insert_DR42_NYUSYU_BD_LOG_All(ByVal PI_KaisyaCd As String, _
                                                ByVal PI_DataNo As Integer, _
                                                ByVal PI_LogKbn As genmLogKbn, _
                                                ByVal PI_MntYmd As String, _
                                                ByRef PO_ErrMsg As String) As Integer

    ' Body counterpart of Insert_DR41_NYUSYU_HD_LOG: it copies every D42_NYUSYU_BD line of the
    ' DATA_NO in one statement. The body log has no LOG_FL column, so PI_LogKbn only decides which
    ' INPMAN is written.
    Dim rtn As Integer = -255

    Try

      PO_ErrMsg = ""
      Dim Com01Err As Com01Def.Com01Err
      Dim sql As String

      sql = ""
      'INSERT INTO
      sql = sql & "INSERT INTO DR42_NYUSYU_BD_LOG ("
      sql = sql & " KAISYA_CD, "
      sql = sql & " DATA_NO, "
      sql = sql & " MEI_SEQ, "
      sql = sql & " LINE_NO, "
      sql = sql & " DENKU_CD, "
      sql = sql & " JDATA_NO, "
      sql = sql & " JYU_NO, "
      sql = sql & " HIN_CD, "
      sql = sql & " HIN_NM1, "
      sql = sql & " KIKAKU, "
      sql = sql & " HIN_SYU_CD, "
      sql = sql & " BIKOU, "
      sql = sql & " KAZEI_CD, "
      sql = sql & " SUR, "
      sql = sql & " TANI_NM, "
      sql = sql & " TANKA, "
      sql = sql & " KIN, "
      sql = sql & " ZEIOFF, "
      sql = sql & " ZEI, "
      sql = sql & " CHECK_MK, "
      sql = sql & " TRK_YMD, "
      sql = sql & " MNT_YMD, "
      sql = sql & " CHG_YMD, "
      sql = sql & " INPMAN, "
      sql = sql & " CNTER "
      sql = sql & ") "

      'SELECT
      sql = sql & "SELECT "
      sql = sql & " NSB.KAISYA_CD, "
      sql = sql & " NSB.DATA_NO, "
      sql = sql & " NSB.MEI_SEQ, "
      sql = sql & " NSB.LINE_NO, "
      sql = sql & " NSB.DENKU_CD, "
      sql = sql & " NSB.JDATA_NO, "
      sql = sql & " NSB.JYU_NO, "
      sql = sql & " NSB.HIN_CD, "
      sql = sql & " NSB.HIN_NM1, "
      sql = sql & " NSB.KIKAKU, "
      sql = sql & " NSB.HIN_SYU_CD, "
      sql = sql & " NSB.BIKOU, "
      sql = sql & " NSB.KAZEI_CD, "
      sql = sql & " NSB.SUR, "
      sql = sql & " NSB.TANI_NM, "
      sql = sql & " NSB.TANKA, "
      sql = sql & " NSB.KIN, "
      sql = sql & " NSB.ZEIOFF, "
      sql = sql & " NSB.ZEI, "
      sql = sql & " NSB.CHECK_MK, "
      sql = sql & " NSB.TRK_YMD, "
      sql = sql & " '" & SqlEsc(PI_MntYmd) & "', "
      sql = sql & " '" & SqlEsc(PI_MntYmd) & "', "
      ' The operator rule is the same as in the header log: gstrInpMan for Delete, the stored
      ' INPMAN otherwise.
      If PI_LogKbn = genmLogKbn.Delete Then
        sql = sql & " '" & SqlEsc(gstrInpMan) & "', "
      Else
        sql = sql & " NSB.INPMAN, "
      End If
      sql = sql & " NSB.CNTER "
      sql = sql & "FROM "
      sql = sql & " D42_NYUSYU_BD AS NSB "
      'WHERE
      sql = sql & "WHERE "
      sql = sql & " NSB.DATA_NO = " & PI_DataNo & " AND "
      sql = sql & " NSB.KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

      '実行
      Com01Err = m_Com01.RunSql(sql, 0)

      Select Case Com01Err
        Case Com01Def.Com01Err.PrKeyErr
          PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                       "(入出庫履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
          Exit Try

        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                       "(入出庫履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
          Exit Try
        Case Com01Def.Com01Err.Ok
        Case Else
          PO_ErrMsg = "入出庫履歴データボディの追加に失敗しました。" & vbCrLf & _
                       "(入出庫履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
          Exit Try

      End Select

      rtn = 0

    Catch ex As Exception

      Dim st As New System.Diagnostics.StackTrace()

      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name
    End Try

    Return rtn

  End Function


  '----------------------------------------------------------------------------------
  '倉庫商品累計の追加

  Private Function Insert_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_DataNo As Integer, _
                                        ByVal PI_InOut As String, _
                                        ByVal PI_SoukoCd As String, _
                                        ByVal PI_DenkuCd As String, _
                                        ByVal PI_SurFugo As Integer, _
                                        ByVal PI_ZaikFugo As Integer, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

    ' Adds at most one stock row for a slip, by INSERT ... SELECT from the saved D61 row, so the
    ' slip must already be written. Warehouse, movement date and denku come from the arguments;
    ' item, slip date and quantity come from D61. When the SELECT finds no row, nothing is written
    ' and this code does not treat that as an error.
    Dim rtn As Integer = -255
    Dim Com01Err As Com01Def.Com01Err
    Dim sysSql As New System.Text.StringBuilder

    Try

      PO_ErrMsg = ""
      sysSql.Length = 0

      sysSql.AppendLine("INSERT INTO R31_SOUKO_HIN (")
      sysSql.AppendLine(" KAISYA_CD, ")
      sysSql.AppendLine(" SOUKO_CD, ")
      sysSql.AppendLine(" HIN_CD, ")
      sysSql.AppendLine(" DEN_YMD, ")
      sysSql.AppendLine(" INOUT_YMD, ")
      sysSql.AppendLine(" DEN_BNR_CD, ")
      sysSql.AppendLine(" DATA_NO, ")
      sysSql.AppendLine(" DENKU_CD, ")
      sysSql.AppendLine(" HIN_SYU_CD, ")
      sysSql.AppendLine(" SUR, ")
      sysSql.AppendLine(" ZEIOFF, ")
      sysSql.AppendLine(" TRK_YMD, ")
      sysSql.AppendLine(" MNT_YMD, ")
      sysSql.AppendLine(" INPMAN ")
      sysSql.AppendLine(") ")

      sysSql.AppendLine("SELECT ")

      sysSql.AppendLine(" D61.KAISYA_CD, ")
      sysSql.AppendLine(" '" & SqlEsc(PI_SoukoCd) & "' AS SOUKO_CD, ")
      sysSql.AppendLine(" D61.HIN_CD, ")
      sysSql.AppendLine(" D61.DEN_YMD, ")
      sysSql.AppendLine(" '" & SqlEsc(PI_InOut) & "' AS INOUT_YMD, ")
      ' DEN_BNR_CD is the first character of the denku code, so it is "A" for both "A11" and
      ' "A12". Delete_R31_SOUKO_HIN removes rows by that same "A", which is how the update and
      ' delete paths find them again.
      sysSql.AppendLine(" '" & SqlEsc(Left(PI_DenkuCd, 1)) & "' AS DEN_BNR_CD, ")
      sysSql.AppendLine(" D61.DATA_NO, ")
      sysSql.AppendLine(" '" & SqlEsc(PI_DenkuCd) & "' AS DENKU_CD, ")
      sysSql.AppendLine(" '' AS HIN_SYU_CD, ")
      ' Signed quantity: with D61.SUR 3, PI_SurFugo 1 and PI_ZaikFugo -1, the row gets -3.
      sysSql.AppendLine(" (D61.SUR * " & PI_SurFugo & " * " & PI_ZaikFugo & ") AS SUR, ")
      sysSql.AppendLine(" 0 AS ZEIOFF, ")
      sysSql.AppendLine(" '" & SqlEsc(PI_MntYmd) & "' AS TRK_YMD, ")
      sysSql.AppendLine(" '" & SqlEsc(PI_MntYmd) & "' AS MNT_YMD, ")
      sysSql.AppendLine(" '" & SqlEsc(gstrInpMan) & "' AS INPMAN ")

      sysSql.AppendLine("FROM ")
      sysSql.AppendLine(" D61_SYURI AS D61 ")
      ' Because these are INNER JOINs, a slip whose DENKU_CD or HIN_CD has no master row produces
      ' no stock row. The join uses the slip's own DENKU_CD, so its sign columns, not those of
      ' PI_DenkuCd, drive the zero-sign filter below.
      sysSql.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
      sysSql.AppendLine("  (D61.KAISYA_CD = C06.KAISYA_CD AND ")
      sysSql.AppendLine("   D61.DENKU_CD = C06.DENKU_CD) ")
      sysSql.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
      sysSql.AppendLine("  (D61.KAISYA_CD = M52.KAISYA_CD AND ")
      sysSql.AppendLine("   D61.HIN_CD = M52.HIN_CD) ")

      sysSql.AppendLine("WHERE ")
      sysSql.AppendLine(" D61.DATA_NO = " & PI_DataNo & " AND ")
      ' No row is written for a blank item code, for a slip denku with a zero sign, or for an item
      ' whose ZAIKO_YOUHI is not Need.
      sysSql.AppendLine(" RTRIM(D61.HIN_CD) <> '' AND ")
      sysSql.AppendLine(" C06.SUR_FUGO <> 0 AND ")
      sysSql.AppendLine(" C06.ZAIK_FUGO <> 0 AND ")

      sysSql.AppendLine(" M52.ZAIKO_YOUHI = " & CInt(genmZaikoYouhi.Need) & " AND ")
      sysSql.AppendLine(" D61.KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")

      Com01Err = m_Com01.RunSql(sysSql.ToString, 0)

      Select Case Com01Err
        Case Com01Def.Com01Err.PrKeyErr
          PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                       "(倉庫商品累計　修理データNo[" & PI_DataNo & "])"

          Exit Try

        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                       "(倉庫商品累計　修理データNo[" & PI_DataNo & "])"
          Exit Try
        Case Com01Def.Com01Err.Ok
        Case Else
          PO_ErrMsg = "倉庫商品累計の追加に失敗しました。" & vbCrLf & _
                       "(倉庫商品累計　修理データNo[" & PI_DataNo & "])"
          Exit Try
      End Select

      rtn = 0

    Catch ex As Exception

      Dim st As New System.Diagnostics.StackTrace()

      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name
    End Try

    Return rtn

  End Function
  '倉庫商品累計の更新 （削除）
  Private Function Delete_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String, _
                                       ByVal PI_DataNo As Integer, _
                                       ByRef PO_ErrMsg As String) As Integer

    ' Removes every stock row of the slip with DEN_BNR_CD "A", whichever "A" code or date wrote
    ' it. This clears all rows that Insert_R31_SOUKO_HIN added for that DATA_NO. Deleted rows are
    ' not counted, so a slip with no stock rows also succeeds.
    Dim rtn As Integer = -255
    Dim Com01Err As Com01Def.Com01Err
    Dim sysSql As New System.Text.StringBuilder

    Try

      PO_ErrMsg = ""

      sysSql.Length = 0

      sysSql.AppendLine("DELETE FROM R31_SOUKO_HIN ")
      sysSql.AppendLine("WHERE ")
      sysSql.AppendLine(" DEN_BNR_CD = 'A' AND ")
      sysSql.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
      sysSql.AppendLine(" KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")


      Com01Err = m_Com01.RunSql(sysSql.ToString, 0)

      Select Case Com01Err
        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
          PO_ErrMsg = PO_ErrMsg & vbCrLf & "(倉庫商品累計　修理データNo[" & PI_DataNo & "])"
          Exit Try

        Case Com01Def.Com01Err.Ok

        Case Else
          PO_ErrMsg = "倉庫商品累計の更新に失敗しました。"
          PO_ErrMsg = PO_ErrMsg & vbCrLf & "(倉庫商品累計　修理データNo[" & PI_DataNo & "])"
          Exit Try
      End Select

      rtn = 0


    Catch ex As Exception

      Dim st As New System.Diagnostics.StackTrace()

      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name
    End Try

    Return rtn

  End Function

  Private Function Seek_M53_SOUKO_HIN(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_SoukoCd As String, _
                                     ByVal PI_HinCd As String, _
                                     ByRef PO_ErrMsg As String) As Integer


    ' Existence check for one warehouse-and-item pair in M53_SOUKO_HIN: 0 when found, 15 when not,
    ' -255 on error. The company filter comes from FK01.gstrKaiCd, and the query runs on
    ' FK01.gcnnMain rather than on m_Com01.
    Dim rtn As Integer = -255
    Dim Com01Err As Com01Def.Com01Err
    Dim sysSql As New System.Text.StringBuilder
    Dim _ds As DataSet = Nothing

    Try

      PO_ErrMsg = ""

      sysSql.Length = 0

      sysSql.AppendLine("SELECT ")
      sysSql.AppendLine(" M53.HIN_CD ")
      sysSql.AppendLine("FROM ")
      sysSql.AppendLine(" M53_SOUKO_HIN AS M53 ")
      sysSql.AppendLine("WHERE ")
      sysSql.AppendLine(" M53.SOUKO_CD = '" & SqlEsc(PI_SoukoCd) & "' AND ")
      sysSql.AppendLine(" M53.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")
      sysSql.AppendLine(" M53.KAISYA_CD = '" & SqlEsc(FK01.gstrKaiCd) & "' ")


      _ds = New DataSet
      Com01Err = FK01.gcnnMain.ExecuteAdapter(sysSql.ToString, _ds, "")

      '該当データ無しの場合
      If Com01Err <> Com01Def.Com01Err.Ok Then
        If Com01Err = Com01Def.Com01Err.Inv Then
          rtn = 15
          Exit Try
        Else
          PO_ErrMsg = "倉庫別商品在庫マスタの読み込みに失敗しました。"
          Exit Try

        End If
      End If

      rtn = 0


    Catch ex As Exception

      Dim st As New System.Diagnostics.StackTrace()

      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name
    Finally
      Try
        If Not _ds Is Nothing Then
          _ds.Dispose()
          _ds = Nothing
        End If
      Catch ex As Exception

      End Try

    End Try

    Return rtn

  End Function

  Private Function Insert_M53_SOUKO_HIN(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_SoukoCd As String, _
                                        ByVal PI_HinCd As String, _
                                        ByVal PI_MntYmd As String, _
                                        ByVal PI_InpMan As String, _
                                        ByRef PO_ErrMsg As String) As Integer

    ' Adds a warehouse-item row in which every stock limit and carry-over quantity and amount is
    ' 0, ST_KAZN_YMD is empty and CNTER is 0. Both TRK_YMD and MNT_YMD are stamped with PI_MntYmd.
    ' A row already present for the key returns -255 with the duplicate-key message.
    Dim rtn As Integer = -255
    Dim Com01Err As Com01Def.Com01Err
    Dim sysSql As New System.Text.StringBuilder

    Try

      PO_ErrMsg = ""

      sysSql.Length = 0

      sysSql.AppendLine("INSERT INTO M53_SOUKO_HIN ( ")
      sysSql.AppendLine(" KAISYA_CD, ")
      sysSql.AppendLine(" SOUKO_CD, ")
      sysSql.AppendLine(" HIN_CD, ")
      sysSql.AppendLine(" SAITEI_ZAI, ")
      sysSql.AppendLine(" TEKISEI_ZAI, ")
      sysSql.AppendLine(" SAIDAI_ZAI, ")
      sysSql.AppendLine(" ST_KAZN_YMD, ")
      sysSql.AppendLine(" ST_KAZN_SUR, ")
      sysSql.AppendLine(" ST_KAZN_KIN_NUKI, ")
      sysSql.AppendLine(" ST_KAZN_KIN_KOMI, ")
      sysSql.AppendLine(" TRK_YMD, ")
      sysSql.AppendLine(" MNT_YMD, ")
      sysSql.AppendLine(" INPMAN, ")
      sysSql.AppendLine(" CNTER ")
      sysSql.AppendLine(") VALUES ( ")
      sysSql.AppendLine(" '" & SqlEsc(PI_KaisyaCd) & "', ")
      sysSql.AppendLine(" '" & SqlEsc(PI_SoukoCd) & "', ")
      sysSql.AppendLine(" '" & SqlEsc(PI_HinCd) & "', ")
      sysSql.AppendLine(" " & 0 & ", ")
      sysSql.AppendLine(" " & 0 & ", ")
      sysSql.AppendLine(" " & 0 & ", ")
      sysSql.AppendLine(" '', ")
      sysSql.AppendLine(" " & 0 & ", ")
      sysSql.AppendLine(" " & 0 & ", ")
      sysSql.AppendLine(" " & 0 & ", ")
      sysSql.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
      sysSql.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
      sysSql.AppendLine(" '" & SqlEsc(PI_InpMan) & "', ")
      sysSql.AppendLine(" " & 0 & " ")
      sysSql.AppendLine(") ")


      Com01Err = m_Com01.RunSql(sysSql.ToString, 0)

      Select Case Com01Err
        Case Com01Def.Com01Err.PrKeyErr
          PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                       "(倉庫別商品在庫マスタ　倉庫コード[" & PI_SoukoCd & "]　商品コード[" & PI_HinCd & "])"
          Exit Try

        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                       "(倉庫別商品在庫マスタ　倉庫コード[" & PI_SoukoCd & "]　商品コード[" & PI_HinCd & "])"
          Exit Try
        Case Com01Def.Com01Err.Ok
        Case Else
          PO_ErrMsg = "倉庫別商品在庫マスタの追加に失敗しました。" & vbCrLf & _
                       "(倉庫別商品在庫マスタ　倉庫コード[" & PI_SoukoCd & "]　商品コード[" & PI_HinCd & "])"
          Exit Try
      End Select

      rtn = 0

    Catch ex As Exception

      Dim st As New System.Diagnostics.StackTrace()

      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name
    End Try

    Return rtn

  End Function

End Class
