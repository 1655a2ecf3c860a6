' Reads and writes stock in/out slips, each made of one D41_NYUSYU_HD header row and its
' D42_NYUSYU_BD body rows. Alongside the slips it keeps the per-warehouse item movements in
' R31_SOUKO_HIN and, when history is switched on, copies rows into the DR41/DR42 log tables. The
' constructor loads quantity and stock signs for slip codes 711, 712 and 713 from C06_DENKU. Reads
' go through MakeSqlRead, which is driven by the m_Joken search fields, and
' SetToStructHd/SetToStructBd turn the joined rows into gtypNskHd values holding nested gtypNskBd
' lists. Writes follow the KousinSiji marks on headers and rows: WriteFromList dispatches to
' InsertOneDenpyo, UpdateOneDenpyo or DeleteOneDenpyo, which call the per-table insert, update,
' delete and lock helpers in a fixed order inside one transaction. The CNTER column gives
' optimistic concurrency: it is checked under an update lock before updates and deletes, and each
' header update raises it by one.
Option Strict On
Option Explicit On
Imports System.Text
''' <summary>
''' An instance is bound to one Com01 for its whole life and carries state between calls: the three
''' sign pairs read at construction, and the m_Joken search conditions that the next read uses.
''' </summary>
Public Class CLS_D41_Nsk

#Region "クラス定数・変数定義"
    ''' <summary>
    ''' Class name placed into the consistency-check error messages of InsertOneDenpyo and
    ''' UpdateOneDenpyo, so the caller can tell which routine rejected the structure.
    ''' </summary>
    Private Const C_CLASS_NAME As String = "CLS_D41_Nsk"

    ''' <summary>
    ''' Database access object passed to the constructor. Every query, statement, transaction start,
    ''' commit and rollback in this class goes through it, so the transaction flags of the write
    ''' methods refer to its connection.
    ''' </summary>
    Private m_Com01 As Com01

    ''' <summary>
    ''' Search conditions read by MakeSqlRead. Callers fill it before calling GetDenpyoLst.
    ''' GetOneDenpyo re-initializes it and sets only the data number range, so any conditions set
    ''' earlier are lost after a single-slip read.
    ''' </summary>
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' Filled once by the constructor from code 711. Used when posting movements for slip codes 711
    ''' and 710, and as a factor of the quantity sign in the 712 leg of a 710 posting.
    ''' </summary>
    Private m_NyuukoFugo As typDenkuFugo                    '入庫伝区の数量符号、在庫符号
    ''' <summary>
    ''' Filled from code 712 by the constructor. Supplies the signs for 712 postings, and the stock
    ''' sign plus a squared quantity factor in the second leg of a 710 posting.
    ''' </summary>
    Private m_SyukkoFugo As typDenkuFugo                    '出庫伝区の数量符号、在庫符号
    ''' <summary>
    ''' Filled from code 713 by the constructor and used only for 713 postings.
    ''' </summary>
    Private m_TanaFugo As typDenkuFugo                      '棚卸伝区の数量符号、在庫符号

#End Region

#Region "構造体定義"
    ''' <summary>
    ''' One slip in memory: the header columns of D41_NYUSYU_HD, the display names looked up by the
    ''' read query, and the body rows in Bd. Being a structure, it is copied on assignment, but a
    ''' copy still points at the same Bd list, so use Clone when the rows must be independent.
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

        ''' <summary>
        ''' Header slip code. After trimming, it selects which postings InsertOneDenpyo and
        ''' UpdateOneDenpyo write to R31_SOUKO_HIN.
        ''' </summary>
        Public DENKU_CD As String
        ''' <summary>
        ''' Warehouse used by postings for code 711 and by the 711 leg of code 710; code 714 ignores
        ''' it.
        ''' </summary>
        Public NYUSOUKO_CD As String
        ''' <summary>
        ''' Warehouse used by postings for codes 712 and 713 and by the 712 leg of code 710.
        ''' </summary>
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
        ''' <summary>
        ''' Row version read from the database. Initialize sets it to -1, which makes
        ''' Lock_D41_NYUSYU_HD skip the version comparison. Update and delete pass this value, so a
        ''' change made by another process since the read is reported as -100.
        ''' </summary>
        Public CNTER As Integer

        ''' <summary>
        ''' Body rows of the slip. InsertOneDenpyo, UpdateOneDenpyo and the header total calculation
        ''' all walk this list and act on each row according to that row's own KousinSiji mark.
        ''' </summary>
        Public Bd As List(Of gtypNskBd)

        ''' <summary>
        ''' Header-level action for WriteFromList: Add inserts the slip, Upd updates it, Del deletes
        ''' it, and Skip leaves it untouched.
        ''' </summary>
        Public KousinSiji As enmKouSiji

        ''' <summary>
        ''' Names and codes filled from the lookup joins in MakeSqlRead. None of these fields is
        ''' written back by the insert or update statements.
        ''' </summary>
        Public DENKU_RM As String
        Public NYUSOUKO_RM As String
        Public NYUSOUKO_JIGYOU_CD As String
        Public SYUSOUKO_RM As String
        Public SYUSOUKO_JIGYOU_CD As String
        Public TAN_RM As String
        Public JIGYOU_RM As String
        Public INPMAN_RM As String

        ''' <summary>
        ''' Highest MEI_SEQ among the body rows read from the database, kept by SetToStructBd. It
        ''' stays 0 for a header-only read or a freshly initialized structure.
        ''' </summary>
        Public Max_MEI_SEQ As Integer

        ''' <summary>
        ''' Resets every field to an empty string, zero, or the enum default listed below.
        ''' SetToStructHd calls it before filling, so each read starts from a clean header.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = ""
            DATA_NO = 0
            SETL_YMD = ""
            MON_SIMYMD = ""
            JDATA_NO = 0
            JYU_NO = ""
            DEN_YMD = ""
            DEN_NO = 0

            DENKU_CD = ""
            NYUSOUKO_CD = ""
            SYUSOUKO_CD = ""
            TAN_CD = ""
            BUKA_CD = ""
            JIGYOU_CD = ""

            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""

            SYOUNIN = 0
            CHECK_FL = 0
            DENH_FL = 0

            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' Set to -1 rather than 0 so that a structure never read from the database takes no
            ' part in the CNTER check of Lock_D41_NYUSYU_HD.
            CNTER = -1

            ' A new list object, not just an emptied one, so copies taken before this call keep
            ' their own rows. GetDenpyoLst depends on this when it reuses one variable for several
            ' slips.
            Bd = New List(Of gtypNskBd)
            Bd.Clear()

            ' Skip is the default, so slips loaded from the database are not written by
            ' WriteFromList until the caller marks them.
            KousinSiji = enmKouSiji.Skip

            DENKU_RM = ""

            NYUSOUKO_RM = ""
            NYUSOUKO_JIGYOU_CD = ""

            SYUSOUKO_RM = ""
            SYUSOUKO_JIGYOU_CD = ""

            TAN_RM = ""
            JIGYOU_RM = ""

            INPMAN_RM = ""

            Max_MEI_SEQ = 0
        End Sub

        ''' <summary>
        ''' Makes a copy whose rows are independent: the header fields are copied by MemberwiseClone
        ''' and each body row is cloned into a new list. Both the copy and the original end up with
        ''' fresh lists, so neither shares its rows with the other or with any earlier copy of this
        ''' structure.
        ''' </summary>
        Public Function Clone() As gtypNskHd
            Dim ret As gtypNskHd
            Dim temp As Object

            ' MemberwiseClone on a structure works on a boxed copy. The returned Object holds the
            ' same field values, including the same Bd list reference, which the loop below
            ' replaces.
            temp = Me.MemberwiseClone()
            If temp Is Nothing Then
                ret = New gtypNskHd
            Else
                ret = CType(temp, gtypNskHd)
            End If

            Dim wSelfBd As New List(Of gtypNskBd)
            Dim wCloneBd As New List(Of gtypNskBd)

            ' Each row is cloned twice so the two lists hold separate copies; with two rows, the
            ' original and the clone each receive a new two-element list. Bd must have been
            ' created, for example by Initialize, or Bd.Count throws.
            For i As Integer = 0 To Bd.Count - 1
                wSelfBd.Add(Bd(i).Clone)
                wCloneBd.Add(Bd(i).Clone)
            Next
            ' Replacing the original's own list ends sharing with any other variable that still
            ' holds the old list; that other copy keeps the old rows unchanged.
            Bd = wSelfBd
            ret.Bd = wCloneBd

            Return ret

        End Function

    End Structure

    ''' <summary>
    ''' One body row: the columns of D42_NYUSYU_BD, lookup values from the read query, and item
    ''' master values prefixed Hin_ taken from M52_HIN.
    ''' </summary>
    Public Structure gtypNskBd
        ''' <summary>
        ''' Rows with DelChk set are left out of the header TOTAL_KIN and LINE_CNT calculation even
        ''' when their KousinSiji is not Del.
        ''' </summary>
        Public DelChk As Boolean
        ''' <summary>
        ''' Together with DATA_NO and KAISYA_CD, this identifies the row in Update_D42_NYUSYU_BD and
        ''' Delete_D42_NYUSYU_BD. For new rows the caller must choose a value not yet used under the
        ''' slip, or the insert fails with the duplicate-key message.
        ''' </summary>
        Public MEI_SEQ As Integer
        ''' <summary>
        ''' Display order within the slip. The default read query sorts body rows by it, while
        ''' updates and deletes find rows by MEI_SEQ.
        ''' </summary>
        Public LINE_NO As Integer

        Public DENKU_CD As String

        Public JDATA_NO As Integer
        Public JYU_NO As String

        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public SOUKO_CD As String
        Public SOUKO_RM As String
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

        ''' <summary>
        ''' Row-level action. InsertOneDenpyo acts only on Add; UpdateOneDenpyo acts on Add, Upd and
        ''' Del.
        ''' </summary>
        Public KousinSiji As enmKouSiji
        Public DENKU_RM As String
        Public HIN_SYU_RM As String

        ''' <summary>
        ''' The Hin_ fields come from a left join to M52_HIN. When the item is missing from the
        ''' master they take the ISNULL defaults in MakeSqlRead, which match the values Initialize
        ''' assigns.
        ''' </summary>
        Public Hin_JIGYOU_CD As String
        Public Hin_HGEN_TNK_NUKI As Decimal
        Public Hin_HGEN_TNK_KOMI As Decimal
        Public Hin_TANI_JUR As Decimal
        Public Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi
        Public Hin_GENKA_HOU As FKDef.genmGenkaHou
        Public Hin_KNG_HSU_FL As FKDef.genmKngHsuFl


        Public GenTnk_Standard As Decimal                       '標準原価
        Public GenTnk_LastSir As Decimal                        '前回仕入価格
        Public GenTnk_SoukoAvg As Decimal                       '倉庫平均単価


        Public Sub Initialize()
            DelChk = False
            MEI_SEQ = 0
            LINE_NO = 0

            DENKU_CD = ""

            JDATA_NO = 0
            JYU_NO = ""

            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            SOUKO_CD = ""
            SOUKO_RM = ""
            HIN_SYU_CD = ""
            BIKOU = ""

            KAZEI_CD = ""

            SUR = 0
            TANI_NM = ""
            TANKA = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            CHECK_MK = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' Body rows are updated and deleted without any version comparison, so this value only
            ' travels into the structure from the read.
            CNTER = -1

            KousinSiji = enmKouSiji.Skip
            DENKU_RM = ""
            HIN_SYU_RM = ""

            Hin_JIGYOU_CD = ""
            Hin_HGEN_TNK_NUKI = 0
            Hin_HGEN_TNK_KOMI = 0
            Hin_TANI_JUR = 0
            ' These three enum defaults are the same values MakeSqlRead supplies through ISNULL,
            ' so a row with no item master entry looks like a freshly initialized row.
            Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
            Hin_GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            Hin_KNG_HSU_FL = FKDef.genmKngHsuFl.Down

            GenTnk_Standard = 0
            GenTnk_LastSir = 0
            GenTnk_SoukoAvg = 0

        End Sub

        ''' <summary>
        ''' A shallow copy is enough here because every field is either a value type or a string.
        ''' The Nothing branch is a fallback that returns a default row.
        ''' </summary>
        Public Function Clone() As gtypNskBd
            Dim ret As Object

            ret = Me.MemberwiseClone()
            If ret Is Nothing Then
                Return New gtypNskBd
            Else
                Return CType(ret, gtypNskBd)
            End If

        End Function

    End Structure

    ''' <summary>
    ''' Update instruction shared by headers and body rows. The write methods branch on it with
    ''' Select Case, so a value not listed here is treated like Skip.
    ''' </summary>
    Public Enum enmKouSiji
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum

    ''' <summary>
    ''' Quantity sign and stock sign of one slip code, read from SUR_FUGO and ZAIK_FUGO of
    ''' C06_DENKU. Insert_R31_SOUKO_HIN multiplies the summed quantity and amount by both.
    ''' </summary>
    Private Structure typDenkuFugo
        Dim Sur As Integer
        Dim Zaik As Integer

    End Structure

    ''' <summary>
    ''' Search conditions for MakeSqlRead. A zero number or an empty string means that condition is
    ''' left out of the WHERE clause.
    ''' </summary>
    Public Structure gtypSearch
        ''' <summary>
        ''' Inclusive data number bounds, either of which may be set alone. For example, DataNo_Fr
        ''' 100 with DataNo_To 0 reads data number 100 and upwards.
        ''' </summary>
        Dim DataNo_Fr As Integer
        Dim DataNo_To As Integer

        ''' <summary>
        ''' Slip number bounds kept as text. A numeric value is compared as a number; anything else
        ''' is compared as a quoted string.
        ''' </summary>
        Dim DenNo_Fr As String
        Dim DenNo_To As String

        Dim DenkuCd As String

        Dim NyuSoukoCd As String
        Dim SyuSoukoCd As String

        Dim TanCd As String

        Dim DenYmd_Fr As String
        Dim DenYmd_To As String

        Dim Inpman As String

        ''' <summary>
        ''' Raw ORDER BY fragment copied into the query unchanged. When it is empty, the query
        ''' orders by DATA_NO and, for full reads, by LINE_NO.
        ''' </summary>
        Dim OrderBy As String

        Public Sub Initialize()
            DataNo_Fr = 0
            DataNo_To = 0

            DenNo_Fr = ""
            DenNo_To = ""

            DenkuCd = ""

            NyuSoukoCd = ""
            SyuSoukoCd = ""

            TanCd = ""

            DenYmd_Fr = ""
            DenYmd_To = ""

            Inpman = ""

            OrderBy = ""

        End Sub
    End Structure

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Binds the instance to PI_Com01 and reads the signs of slip codes 711, 712 and 713 through
    ''' it. Any missing code or read failure throws, so a constructed instance always holds all
    ''' three sign pairs.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        Dim WW_ErrMsg As String

        '初期処理
        WW_ErrMsg = ""

        ' Checked before any other work because GetDenkuFugo below needs m_Com01 to run its
        ' queries.
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_D41_Nsk初期化エラー  PI_Com01がNothingです")

        '共通モジュール設定
        m_Com01 = PI_Com01

        '検索条件構造体初期化
        m_Joken.Initialize()

        ' GetDenkuFugo reports failure through its return code and message rather than by
        ' throwing. Each result is therefore checked and turned into an exception that carries
        ' that message.
        If GetDenkuFugo("711", m_NyuukoFugo, WW_ErrMsg) <> 0 Then
            Throw New Exception("CLS_D41_Nsk初期化エラー" & vbCrLf & WW_ErrMsg)
        End If

        If GetDenkuFugo("712", m_SyukkoFugo, WW_ErrMsg) <> 0 Then
            Throw New Exception("CLS_D41_Nsk初期化エラー" & vbCrLf & WW_ErrMsg)
        End If

        If GetDenkuFugo("713", m_TanaFugo, WW_ErrMsg) <> 0 Then
            Throw New Exception("CLS_D41_Nsk初期化エラー" & vbCrLf & WW_ErrMsg)
        End If
    End Sub
#End Region

#Region "伝区符号（数量符号と在庫符号）を取得するメソッド(GetDenkuFugo)"
    ''' <summary>
    ''' Reads SUR_FUGO and ZAIK_FUGO of one slip code for the logged-in company (FK01.gstrKaiCd)
    ''' into PO_DenkuFugo. It returns the Ok status on success, the Inv status when the adapter
    ''' reports it, and -255 with a message for any other failure or exception. PO_DenkuFugo is left
    ''' unchanged when the read fails.
    ''' </summary>
    Private Function GetDenkuFugo(ByVal PI_DenkuCd As String, ByRef PO_DenkuFugo As typDenkuFugo, ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 so every early exit reports a failure unless the code is explicitly
        ' replaced.
        Dim WW_RtnCd As Integer = -255

        Dim WW_RtnSts As Com01Def.Com01Err

        Dim WW_Sql As String
        Dim WW_DS As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            WW_Sql = ""
            '内容の設定
            WW_Sql &= "SELECT "
            WW_Sql &= " DK.SUR_FUGO, DK.ZAIK_FUGO "
            WW_Sql &= "FROM "
            WW_Sql &= " C06_DENKU AS DK "
            WW_Sql &= "WHERE "
            ' The slip code is escaped because it is embedded in a quoted SQL literal; the company
            ' code on the next line is inserted as it stands.
            WW_Sql &= " DK.DENKU_CD = '" & EscapeSqlText(PI_DenkuCd) & "' AND "
            WW_Sql &= " DK.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            WW_DS = New DataSet
            ' ExecuteAdapter fills WW_DS and returns a Com01Err status, which alone decides the
            ' branch taken below.
            WW_RtnSts = m_Com01.ExecuteAdapter(WW_Sql, WW_DS, "")

            '読込失敗か
            If WW_RtnSts <> Com01Def.Com01Err.Ok Then

                '伝票区分マスタに該当のＩＤが存在しない場合
                If WW_RtnSts = Com01Def.Com01Err.Inv Then
                    ' Inv is passed through so callers can tell a missing code from a read error.
                    ' Any other status leaves the return code at -255.
                    WW_RtnCd = Com01Def.Com01Err.Inv
                    PO_ErrMsg = "伝区マスタに伝区コード＝'" & PI_DenkuCd & "'のレコードがありません。"
                Else
                    PO_ErrMsg = "伝区マスタの読み込みに失敗しました。"
                End If

                Exit Try
            End If

            '伝区符号の設定
            PO_DenkuFugo.Sur = CType(WW_DS.Tables(0).Rows(0).Item("SUR_FUGO"), Integer)
            ' The first row is used without checking the row count. If no row is present or a sign
            ' column is NULL, the access or the cast throws, and the Catch below turns the
            ' exception into a message.
            PO_DenkuFugo.Zaik = CType(WW_DS.Tables(0).Rows(0).Item("ZAIK_FUGO"), Integer)


            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is the current method, so the message ends with
            ' this class and method name after the exception text.
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        Finally
            ' Errors during disposal are swallowed so they cannot replace the return code or
            ' message already set.
            Try
                '終了処理
                If WW_DS IsNot Nothing Then
                    WW_DS.Dispose()
                    WW_DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_RtnCd

    End Function

    'SQL文字列リテラル内に埋め込む値の単一引用符を二重化する
    Private Shared Function EscapeSqlText(ByVal PI_Value As String) As String
        ' Nothing becomes an empty literal instead of throwing on Replace.
        If PI_Value Is Nothing Then Return ""
        ' Doubling each quote keeps the value inside its literal; for example, AB'C becomes AB''C.
        Return PI_Value.Replace("'", "''")
    End Function
#End Region

#Region "一伝票を読み込むメソッド(GetOneDenpyo)"
    ''' <summary>
    ''' Reads one slip by data number into PO_Struct, including its body rows unless PI_GetHdOnly is
    ''' True. It returns the Ok status, the Inv status with no message, or -255 with a message. The
    ''' full read uses an inner join to the body table, so a slip without body rows is not found
    ''' that way.
    ''' </summary>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer _
                         , ByRef PO_Struct As gtypNskHd _
                         , ByRef PO_ErrMsg As String _
                         , Optional ByVal PI_GetHdOnly As Boolean = False _
                         ) As Integer

        Dim WW_RtnCd As Integer
        Dim WW_RtnSts As Com01Def.Com01Err
        Dim WW_Sql As String
        Dim WW_DS As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            WW_RtnCd = -255

            '抽出条件の変換 
            With m_Joken
                ' Overwrites the shared search conditions with a single-number range; for example,
                ' PI_DataNo 120 gives DataNo_Fr = DataNo_To = 120. Any other conditions and any
                ' custom OrderBy set by the caller are cleared.
                .Initialize()
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
            End With

            WW_Sql = MakeSqlRead(PI_GetHdOnly)

            WW_DS = New DataSet
            WW_RtnSts = m_Com01.ExecuteAdapter(WW_Sql, WW_DS, "")

            '読込失敗か
            If WW_RtnSts <> Com01Def.Com01Err.Ok Then

                '該当なしの場合
                If WW_RtnSts = Com01Def.Com01Err.Inv Then
                    ' No message is set for Inv, so callers must test the return code rather than
                    ' PO_ErrMsg to detect a missing slip.
                    WW_RtnCd = Com01Def.Com01Err.Inv
                    Exit Try
                End If

                PO_ErrMsg = "入出庫データの読み込みに失敗しました。"

                Exit Try

            End If

            '読み込みデータを構造体に設定
            Dim WW_DT As DataTable
            Dim WW_DR As DataRow
            WW_DT = WW_DS.Tables(0)

            ' Every row of the result repeats the header columns, so the first row is enough for
            ' the header. SetToStructHd also re-initializes PO_Struct and gives it an empty Bd
            ' list.
            WW_DR = WW_DT.Rows(0)
            SetToStructHd(WW_DR, PO_Struct)

            'ヘッダのみ取得の場合、明細データをセットせず終了
            If Not PI_GetHdOnly Then
                ' Each joined row adds one body row, in LINE_NO order, because the Initialize call
                ' above cleared any custom OrderBy.
                For WW_LCnt As Integer = 0 To WW_DT.Rows.Count - 1
                    WW_DR = WW_DT.Rows(WW_LCnt)
                    SetToStructBd(WW_DR, PO_Struct)
                Next
            End If

            WW_DT = Nothing

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        Finally
            Try
                '終了処理
                If WW_DS IsNot Nothing Then
                    WW_DS.Dispose()
                    WW_DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_RtnCd

    End Function
#End Region

#Region "データを読み込みリストに設定して返す関数(GetDenpyoLst)"
    ''' <summary>
    ''' Reads every slip matching m_Joken into PO_DataList, one gtypNskHd per DATA_NO, optionally
    ''' without body rows. The list must already exist and is emptied first, so on Inv or a read
    ''' failure it comes back empty. Return codes are the same as for GetOneDenpyo.
    ''' </summary>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypNskHd) _
                              , ByRef PO_ErrMsg As String _
                              , Optional ByVal PI_GetHdOnly As Boolean = False
                               ) As Integer

        Dim WW_RtnCd As Integer
        Dim WW_RtnSts As Com01Def.Com01Err
        Dim WW_Sql As String
        Dim WW_DS As DataSet = Nothing
        ' One working header is reused for every slip. Each Add copies it into the list, and
        ' SetToStructHd gives it a new Bd list before the next slip, so list entries do not share
        ' rows.
        Dim WW_Struct As New gtypNskHd

        Try

            PO_ErrMsg = ""

            WW_RtnCd = -255

            ' A Nothing list is reported as an error with -255, unlike a Nothing list in
            ' WriteFromList, which counts as nothing to do.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "入出庫データを設定するリストがNothingです"
                Exit Try
            End If

            PO_DataList.Clear()

            ' The conditions come from m_Joken as the caller left them; a preceding GetOneDenpyo
            ' call will have replaced them.
            WW_Sql = MakeSqlRead(PI_GetHdOnly)

            WW_DS = New DataSet
            WW_RtnSts = m_Com01.ExecuteAdapter(WW_Sql, WW_DS, "")

            '読込失敗か
            If WW_RtnSts <> Com01Def.Com01Err.Ok Then

                '該当なしの場合
                If WW_RtnSts = Com01Def.Com01Err.Inv Then
                    WW_RtnCd = Com01Def.Com01Err.Inv
                    Exit Try
                End If

                PO_ErrMsg = "入出庫データの読み込みに失敗しました。"

                Exit Try

            End If

            '伝票番号の変わり目で構造体に設定しリストにセットする
            Dim WW_DT As DataTable
            Dim WW_DR As DataRow

            WW_DT = WW_DS.Tables(0)

            WW_DR = WW_DT.Rows(0)
            ' Seeds the working header from the first row, so the first comparison in the loop
            ' finds the same DATA_NO and does not add an empty slip.
            SetToStructHd(WW_DR, WW_Struct)

            ' Rows are grouped by runs of equal DATA_NO. For example, DATA_NO 5, 5, 7 gives slip 5
            ' with two body rows, added when the third row is reached, then slip 7 with one row,
            ' added after the loop.
            For WW_LCnt As Integer = 0 To WW_DT.Rows.Count - 1
                ' Only a change from the previous row starts a new slip, so the rows of one slip
                ' must be contiguous. A custom m_Joken.OrderBy that interleaves data numbers
                ' yields the same slip several times in the list.
                If CType(WW_DT.Rows(WW_LCnt).Item("DATA_NO"), Integer) <> WW_Struct.DATA_NO Then
                    ' Adding copies the structure into the list. Its Bd reference stays with that
                    ' entry because the next SetToStructHd assigns a new list instead of clearing
                    ' this one.
                    PO_DataList.Add(WW_Struct)
                    WW_DR = WW_DT.Rows(WW_LCnt)
                    SetToStructHd(WW_DR, WW_Struct)
                End If

                'ヘッダのみ取得の場合、明細データをセットしない
                If Not PI_GetHdOnly Then
                    WW_DR = WW_DT.Rows(WW_LCnt)
                    SetToStructBd(WW_DR, WW_Struct)
                End If
            Next
            ' The last slip is never followed by a change of DATA_NO, so it is added after the
            ' loop.
            PO_DataList.Add(WW_Struct)

            WW_DT = Nothing

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        Finally
            Try
                '終了処理
                If WW_DS IsNot Nothing Then
                    WW_DS.Dispose()
                    WW_DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_RtnCd

    End Function
#End Region

#Region "SELECT文生成メソッド(MakeSqlRead)"
    ''' <summary>
    ''' Builds the SELECT for GetOneDenpyo and GetDenpyoLst from m_Joken. With PI_GetHdOnly False it
    ''' returns one row per body row, joined to its header and lookups; with True it returns one row
    ''' per header. All joins and the WHERE clause are limited to FK01.gstrKaiCd.
    ''' </summary>
    Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String

        Dim WW_Sql As String

        WW_Sql = ""

        WW_Sql = ""
        '内容の設定
        WW_Sql &= "SELECT "
        WW_Sql &= " NSH.KAISYA_CD, "
        WW_Sql &= " NSH.DATA_NO, "
        WW_Sql &= " NSH.SETL_YMD, "
        WW_Sql &= " NSH.MON_SIMYMD, "
        WW_Sql &= " NSH.JDATA_NO, "
        WW_Sql &= " NSH.JYU_NO, "
        WW_Sql &= " NSH.DEN_YMD, "
        WW_Sql &= " NSH.DEN_NO, "

        WW_Sql &= " NSH.DENKU_CD, "
        WW_Sql &= " NSH.NYUSOUKO_CD, "
        WW_Sql &= " NSH.SYUSOUKO_CD, "
        WW_Sql &= " NSH.TAN_CD, "
        WW_Sql &= " NSH.BUKA_CD, "
        WW_Sql &= " NSH.JIGYOU_CD, "

        WW_Sql &= " NSH.TEKI_CD, "
        WW_Sql &= " NSH.TEKI_NM1, "
        WW_Sql &= " NSH.TEKI_NM2, "

        WW_Sql &= " NSH.SYOUNIN, "
        WW_Sql &= " NSH.CHECK_FL, "
        WW_Sql &= " NSH.DENH_FL, "

        WW_Sql &= " NSH.TRK_YMD, "
        WW_Sql &= " NSH.MNT_YMD, "
        WW_Sql &= " NSH.CHG_YMD, "
        WW_Sql &= " NSH.INPMAN, "
        WW_Sql &= " NSH.CNTER, "

        ' Body columns are selected only for full reads. SetToStructBd reads them by these names,
        ' so they must stay in step with the branch below that joins NSB.
        If Not PI_GetHdOnly Then
            WW_Sql &= " NSB.MEI_SEQ, "
            WW_Sql &= " NSB.LINE_NO, "

            ' Body columns that share a name with a header column are aliased with a Bd_ prefix,
            ' so both can be read from the same DataRow.
            WW_Sql &= " NSB.DENKU_CD AS Bd_DENKU_CD, "

            WW_Sql &= " NSB.JDATA_NO AS Bd_JDATA_NO, "
            WW_Sql &= " NSB.JYU_NO AS Bd_JYU_NO, "

            WW_Sql &= " NSB.HIN_CD, "
            WW_Sql &= " NSB.HIN_NM1, "
            WW_Sql &= " NSB.KIKAKU, "
            WW_Sql &= " NSB.SOUKO_CD, "
            ' Lookup columns from left joins are wrapped in ISNULL, so the CType calls in
            ' SetToStructHd and SetToStructBd never meet DBNull when a master row is missing.
            WW_Sql &= " ISNULL(SK3.SOUKO_RM, '') AS SOUKO_RM, "
            WW_Sql &= " NSB.HIN_SYU_CD, "
            WW_Sql &= " NSB.BIKOU, "

            WW_Sql &= " NSB.KAZEI_CD, "
            WW_Sql &= " NSB.SUR, "
            WW_Sql &= " NSB.TANI_NM, "
            WW_Sql &= " NSB.TANKA, "
            WW_Sql &= " NSB.KIN, "
            WW_Sql &= " NSB.ZEIOFF, "
            WW_Sql &= " NSB.ZEI, "
            WW_Sql &= " NSB.CHECK_MK, "
            WW_Sql &= " NSB.TRK_YMD AS Bd_TRK_YMD, "
            WW_Sql &= " NSB.MNT_YMD AS Bd_MNT_YMD, "
            WW_Sql &= " NSB.CHG_YMD AS Bd_CHG_YMD, "
            WW_Sql &= " NSB.INPMAN AS Bd_INPMAN, "
            WW_Sql &= " NSB.CNTER AS Bd_CNTER, "

            WW_Sql &= " ISNULL(DK2.DENKU_RM, '') AS Bd_DENKU_RM, "

            WW_Sql &= " ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, "

            WW_Sql &= " ISNULL(HN.JIGYOU_CD, '') AS Hin_JIGYOU_CD, "
            WW_Sql &= " ISNULL(HN.HGEN_TNK_NUKI, 0) AS Hin_HGEN_TNK_NUKI, "
            WW_Sql &= " ISNULL(HN.HGEN_TNK_KOMI, 0) AS Hin_HGEN_TNK_KOMI, "
            WW_Sql &= " ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, "
            ' The enum defaults are written as their integer values, so a missing item master row
            ' reads back as NotNeed, StandardCost and Down.
            WW_Sql &= " ISNULL(HN.ZAIKO_YOUHI, " & CType(FKDef.genmZaikoYouhi.NotNeed, Integer) & ") AS Hin_ZAIKO_YOUHI, "
            WW_Sql &= " ISNULL(HN.GENKA_HOU, " & CType(FKDef.genmGenkaHou.StandardCost, Integer) & ") AS Hin_GENKA_HOU, "
            WW_Sql &= " ISNULL(HN.KNG_HSU_FL, " & CType(FKDef.genmKngHsuFl.Down, Integer) & ") AS Hin_KNG_HSU_FL, "

        End If


        ' Header lookups are selected in both modes. The last item before FROM has no trailing
        ' comma, so new columns must be added above it.
        WW_Sql &= " ISNULL(DK.DENKU_RM, '') AS DENKU_RM, "

        WW_Sql &= " ISNULL(SK1.SOUKO_RM, '') AS NYUSOUKO_RM, "
        WW_Sql &= " ISNULL(SK1.JIGYOU_CD, '') AS NYUSOUKO_JIGYOU_CD, "

        WW_Sql &= " ISNULL(SK2.SOUKO_RM, '') AS SYUSOUKO_RM, "
        WW_Sql &= " ISNULL(SK2.JIGYOU_CD, '') AS SYUSOUKO_JIGYOU_CD, "

        WW_Sql &= " ISNULL(TN.TAN_RM, '') AS TAN_RM, "
        WW_Sql &= " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, "

        ' M29_TANTO is joined twice: TN for the header TAN_CD and M29_INP for the user held in
        ' INPMAN.
        WW_Sql &= " ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM "

        WW_Sql &= "FROM "

        WW_Sql &= " D41_NYUSYU_HD AS NSH "

        If Not PI_GetHdOnly Then
            ' An inner join, so in a full read a header without body rows returns no rows at all.
            WW_Sql &= " INNER JOIN D42_NYUSYU_BD AS NSB ON "
            WW_Sql &= "   NSB.DATA_NO = NSH.DATA_NO AND "
            ' Here the company filters sit in the join conditions, while the header itself is
            ' limited by the last condition of the WHERE clause.
            WW_Sql &= "   NSB.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            ' DK2 looks up the name of the body row's own slip code, separately from DK, which
            ' looks up the header's code.
            WW_Sql &= " LEFT JOIN C06_DENKU AS DK2 ON "
            WW_Sql &= "   DK2.DENKU_CD = NSB.DENKU_CD AND "
            WW_Sql &= "   DK2.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            WW_Sql &= " LEFT JOIN M62_HIN_SYU AS HS ON "
            WW_Sql &= "   HS.HIN_SYU_CD = NSB.HIN_SYU_CD AND "
            WW_Sql &= "   HS.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            WW_Sql &= " LEFT JOIN M52_HIN AS HN ON "
            WW_Sql &= "   HN.HIN_CD = NSB.HIN_CD AND "
            WW_Sql &= "   HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            WW_Sql &= " LEFT JOIN M50_SOUKO AS SK3 ON "
            WW_Sql &= "   SK3.SOUKO_CD = NSB.SOUKO_CD AND "
            WW_Sql &= "   SK3.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

        End If

        WW_Sql &= " LEFT JOIN C06_DENKU AS DK ON "
        WW_Sql &= "   DK.DENKU_CD = NSH.DENKU_CD AND "
        WW_Sql &= "   DK.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

        WW_Sql &= " LEFT JOIN M50_SOUKO AS SK1 ON "
        WW_Sql &= "   SK1.SOUKO_CD = NSH.NYUSOUKO_CD AND "
        WW_Sql &= "   SK1.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
        WW_Sql &= " LEFT JOIN M50_SOUKO AS SK2 ON "
        WW_Sql &= "   SK2.SOUKO_CD = NSH.SYUSOUKO_CD AND "
        WW_Sql &= "   SK2.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
        WW_Sql &= " LEFT JOIN M29_TANTO AS TN ON "
        WW_Sql &= "   TN.TAN_CD = NSH.TAN_CD AND "
        WW_Sql &= "   TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
        WW_Sql &= " LEFT JOIN M20_JIGYOUSYO AS JG ON "
        WW_Sql &= "   JG.JIGYOU_CD = NSH.JIGYOU_CD AND "
        WW_Sql &= "   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
        WW_Sql &= " LEFT JOIN M29_TANTO AS M29_INP ON "
        WW_Sql &= "   M29_INP.TAN_CD = NSH.INPMAN AND "
        WW_Sql &= "   M29_INP.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
        ' Each optional condition ends with AND, and the fixed company condition closes the chain,
        ' so the WHERE clause is valid whatever subset of conditions is set.
        WW_Sql &= "WHERE "

        With m_Joken


            ' A zero bound is left out, so DataNo_Fr = 0 and DataNo_To = 0 read every data number
            ' of the company.
            If .DataNo_Fr <> 0 Then WW_Sql &= " NSH.DATA_NO >= " & .DataNo_Fr & " AND "

            If .DataNo_To <> 0 Then WW_Sql &= " NSH.DATA_NO <= " & .DataNo_To & " AND "

            '数値と認識できれば数値とする
            If .DenNo_Fr <> "" Then
                ' IsNumeric decides the comparison type; for example, "120" becomes NSH.DEN_NO >=
                ' 120. A numeric string too large for Integer makes CInt throw, which the calling
                ' read method turns into -255 and a message.
                If IsNumeric(.DenNo_Fr) Then
                    WW_Sql &= " NSH.DEN_NO >= " & CInt(.DenNo_Fr) & " AND "
                Else
                    ' Non-numeric text is compared as a quoted string against DEN_NO, escaped like
                    ' the other literals.
                    WW_Sql &= " NSH.DEN_NO >= '" & EscapeSqlText(.DenNo_Fr) & "' AND "
                End If
            End If

            '数値と認識できれば数値とする
            If .DenNo_To <> "" Then
                If IsNumeric(.DenNo_To) Then
                    WW_Sql &= " NSH.DEN_NO <= " & CInt(.DenNo_To) & " AND "
                Else
                    WW_Sql &= " NSH.DEN_NO <= '" & EscapeSqlText(.DenNo_To) & "' AND "
                End If
            End If

            If .DenkuCd <> "" Then WW_Sql &= " NSH.DENKU_CD = '" & EscapeSqlText(.DenkuCd) & "' AND "

            If .NyuSoukoCd <> "" Then WW_Sql &= " NSH.NYUSOUKO_CD = '" & EscapeSqlText(.NyuSoukoCd) & "' AND "
            If .SyuSoukoCd <> "" Then WW_Sql &= " NSH.SYUSOUKO_CD = '" & EscapeSqlText(.SyuSoukoCd) & "' AND "

            If .TanCd <> "" Then WW_Sql &= " NSH.TAN_CD = '" & EscapeSqlText(.TanCd) & "' AND "

            ' Date bounds are compared as strings, so they must use the same fixed-width format as
            ' DEN_YMD for string order to follow calendar order.
            If .DenYmd_Fr <> "" Then WW_Sql &= " NSH.DEN_YMD >= '" & EscapeSqlText(.DenYmd_Fr) & "' AND "
            If .DenYmd_To <> "" Then WW_Sql &= " NSH.DEN_YMD <= '" & EscapeSqlText(.DenYmd_To) & "' AND "

            If .Inpman <> "" Then WW_Sql &= " NSH.INPMAN = '" & EscapeSqlText(.Inpman) & "' AND "

        End With

        ' Always appended, so every read is limited to the logged-in company even when m_Joken is
        ' empty.
        WW_Sql &= " NSH.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

        WW_Sql &= "ORDER BY "
        With m_Joken
            ' The default order keeps the rows of one slip together and puts body rows in LINE_NO
            ' order, which the grouping in GetDenpyoLst depends on. LINE_NO is added only when NSB
            ' is joined.
            If .OrderBy = "" Then
                WW_Sql &= " NSH.DATA_NO ASC "
                If Not PI_GetHdOnly Then WW_Sql &= " , NSB.LINE_NO ASC "
            Else
                ' The fragment is inserted without escaping or checks, so it must be valid SQL
                ' that names columns through their NSH or NSB aliases.
                WW_Sql &= " " & .OrderBy & " "
            End If
        End With

        Return WW_Sql

    End Function
#End Region

#Region "DataRowから構造体にセットするメソッド(SetToStructHd)"
    ''' <summary>
    ''' Copies the header columns of one joined row into PO_Struct. It re-initializes the structure
    ''' first, so body rows, Max_MEI_SEQ and KousinSiji from any earlier content are discarded.
    ''' </summary>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow _
                            , ByRef PO_Struct As gtypNskHd _
                              )

        PO_Struct.Initialize()
        With PO_Struct
            ' These columns are cast without ISNULL, so a NULL in any of them throws. Strings are
            ' trimmed of any padding held in the table.
            .KAISYA_CD = CType(PI_dr.Item("KAISYA_CD"), String).Trim()
            .DATA_NO = CType(PI_dr.Item("DATA_NO"), Integer)
            .SETL_YMD = CType(PI_dr.Item("SETL_YMD"), String).Trim()
            .MON_SIMYMD = CType(PI_dr.Item("MON_SIMYMD"), String).Trim()
            .JDATA_NO = CType(PI_dr.Item("JDATA_NO"), Integer)
            .JYU_NO = CType(PI_dr.Item("JYU_NO"), String).Trim()
            .DEN_YMD = CType(PI_dr.Item("DEN_YMD"), String).Trim()
            .DEN_NO = CType(PI_dr.Item("DEN_NO"), Integer)

            .DENKU_CD = CType(PI_dr.Item("DENKU_CD"), String).Trim()
            .NYUSOUKO_CD = CType(PI_dr.Item("NYUSOUKO_CD"), String).Trim()
            .SYUSOUKO_CD = CType(PI_dr.Item("SYUSOUKO_CD"), String).Trim()
            .TAN_CD = CType(PI_dr.Item("TAN_CD"), String).Trim()
            .BUKA_CD = CType(PI_dr.Item("BUKA_CD"), String).Trim()
            .JIGYOU_CD = CType(PI_dr.Item("JIGYOU_CD"), String).Trim()

            .TEKI_CD = CType(PI_dr.Item("TEKI_CD"), String).Trim()
            .TEKI_NM1 = CType(PI_dr.Item("TEKI_NM1"), String).Trim()
            .TEKI_NM2 = CType(PI_dr.Item("TEKI_NM2"), String).Trim()

            .SYOUNIN = CType(PI_dr.Item("SYOUNIN"), Integer)
            .CHECK_FL = CType(PI_dr.Item("CHECK_FL"), Integer)
            .DENH_FL = CType(PI_dr.Item("DENH_FL"), Integer)

            ' Timestamps are turned into text in a fixed yyyy/MM/dd HH:mm:ss form with the
            ' invariant culture, so the result does not depend on the machine's regional settings.
            .TRK_YMD = CDate(PI_dr.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .CHG_YMD = CDate(PI_dr.Item("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .INPMAN = CType(PI_dr.Item("INPMAN"), String).Trim()
            .CNTER = CType(PI_dr.Item("CNTER"), Integer)

            .DENKU_RM = CType(PI_dr.Item("DENKU_RM"), String).Trim()


            .NYUSOUKO_RM = CType(PI_dr.Item("NYUSOUKO_RM"), String).Trim()
            .NYUSOUKO_JIGYOU_CD = CType(PI_dr.Item("NYUSOUKO_JIGYOU_CD"), String).Trim()

            .SYUSOUKO_RM = CType(PI_dr.Item("SYUSOUKO_RM"), String).Trim()
            .SYUSOUKO_JIGYOU_CD = CType(PI_dr.Item("SYUSOUKO_JIGYOU_CD"), String).Trim()

            .TAN_RM = CType(PI_dr.Item("TAN_RM"), String).Trim()
            .JIGYOU_RM = CType(PI_dr.Item("JIGYOU_RM"), String).Trim()

            .INPMAN_RM = CType(PI_dr.Item("INPMAN_RM"), String).Trim()

        End With
    End Sub
#End Region

#Region "DataRowから構造体にセットするメソッド(SetToStructBd)"
    ''' <summary>
    ''' Appends one body row, built from a joined row, to PO_Struct.Bd, and raises Max_MEI_SEQ when
    ''' this row's MEI_SEQ is higher. PO_Struct.Bd must already exist; SetToStructHd creates it
    ''' before any call from the read methods.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow _
                            , ByRef PO_Struct As gtypNskHd _
                              )

        Dim WW_Sto As New gtypNskBd

        WW_Sto.Initialize()
        With WW_Sto
            .MEI_SEQ = CType(PI_dr.Item("MEI_SEQ"), Integer)
            .LINE_NO = CType(PI_dr.Item("LINE_NO"), Integer)

            .DENKU_CD = CType(PI_dr.Item("Bd_DENKU_CD"), String).Trim()

            .JDATA_NO = CType(PI_dr.Item("Bd_JDATA_NO"), Integer)
            .JYU_NO = CType(PI_dr.Item("Bd_JYU_NO"), String).Trim()

            .HIN_CD = CType(PI_dr.Item("HIN_CD"), String).Trim()
            .HIN_NM1 = CType(PI_dr.Item("HIN_NM1"), String).Trim()
            .KIKAKU = CType(PI_dr.Item("KIKAKU"), String).Trim()
            ' SOUKO_CD and SOUKO_RM are taken without Trim, unlike the other text columns, so they
            ' keep any trailing padding from the database.
            .SOUKO_CD = CType(PI_dr.Item("SOUKO_CD"), String)
            .SOUKO_RM = CType(PI_dr.Item("SOUKO_RM"), String)
            .HIN_SYU_CD = CType(PI_dr.Item("HIN_SYU_CD"), String).Trim
            .BIKOU = CType(PI_dr.Item("BIKOU"), String).Trim()

            .KAZEI_CD = CType(PI_dr.Item("KAZEI_CD"), String).Trim()
            .SUR = CType(PI_dr.Item("SUR"), Decimal)
            .TANI_NM = CType(PI_dr.Item("TANI_NM"), String).Trim()
            .TANKA = CType(PI_dr.Item("TANKA"), Decimal)
            .KIN = CType(PI_dr.Item("KIN"), Decimal)
            .ZEIOFF = CType(PI_dr.Item("ZEIOFF"), Decimal)
            .ZEI = CType(PI_dr.Item("ZEI"), Decimal)
            .CHECK_MK = CType(PI_dr.Item("CHECK_MK"), Integer)
            .TRK_YMD = CDate(PI_dr.Item("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .MNT_YMD = CDate(PI_dr.Item("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .CHG_YMD = CDate(PI_dr.Item("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .INPMAN = CType(PI_dr.Item("Bd_INPMAN"), String).Trim()
            .CNTER = CType(PI_dr.Item("Bd_CNTER"), Integer)

            .DENKU_RM = CType(PI_dr.Item("Bd_DENKU_RM"), String).Trim()

            .HIN_SYU_RM = CType(PI_dr.Item("HIN_SYU_RM"), String).Trim()


            .Hin_JIGYOU_CD = CType(PI_dr.Item("Hin_JIGYOU_CD"), String).Trim()
            .Hin_HGEN_TNK_NUKI = CType(PI_dr.Item("Hin_HGEN_TNK_NUKI"), Decimal)
            .Hin_HGEN_TNK_KOMI = CType(PI_dr.Item("Hin_HGEN_TNK_KOMI"), Decimal)
            .Hin_TANI_JUR = CType(PI_dr.Item("Hin_TANI_JUR"), Decimal)
            ' The integer columns are cast straight to the FKDef enums; the ISNULL defaults in the
            ' query keep these casts from meeting DBNull.
            .Hin_ZAIKO_YOUHI = CType(PI_dr.Item("Hin_ZAIKO_YOUHI"), FKDef.genmZaikoYouhi)
            .Hin_GENKA_HOU = CType(PI_dr.Item("Hin_GENKA_HOU"), FKDef.genmGenkaHou)
            .Hin_KNG_HSU_FL = CType(PI_dr.Item("Hin_KNG_HSU_FL"), FKDef.genmKngHsuFl)

        End With

        ' Tracks the largest sequence seen; for example, rows with MEI_SEQ 1, 3, 2 leave
        ' Max_MEI_SEQ at 3.
        If PO_Struct.Max_MEI_SEQ < WW_Sto.MEI_SEQ Then PO_Struct.Max_MEI_SEQ = WW_Sto.MEI_SEQ

        ' WW_Sto is copied into the list. Because PO_Struct is ByRef, the row lands in the list of
        ' the caller's structure.
        PO_Struct.Bd.Add(WW_Sto)

    End Sub
#End Region

#Region "リストからの一括登録処理(WriteFromList)"
    ''' <summary>
    ''' Applies the header-level KousinSiji of each slip in PI_HdList, in list order. Add, Upd and
    ''' Del call the single-slip methods with their own transaction handling turned off; Skip slips
    ''' are passed over. With PI_CanCommit True the whole list runs in one transaction, committed
    ''' only when every slip succeeds. Returns the Ok status, -150 or -100 passed through from
    ''' update or delete, or -255 with the error message of the failing step.
    ''' </summary>
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypNskHd) _
                              , ByVal PI_MntYmd As String _
                              , ByVal PI_CanCommit As Boolean _
                              , ByRef PO_ErrMsg As String _
                              , ByRef PO_SaiWrnMsg As String _
                              ) As Integer

        Dim WW_RtnCd As Integer
        Dim bTrans As Boolean
        Dim WW_Cd As Integer

        WW_RtnCd = -255

        'Exit Tryで抜けるため
        bTrans = False

        Try

            '初期処理
            PO_ErrMsg = ""
            ' Nothing and an empty list both count as success, and no transaction is started.
            If PI_HdList Is Nothing Then
                WW_RtnCd = Com01Def.Com01Err.Ok
                Exit Try
            End If

            If PI_HdList.Count = 0 Then
                WW_RtnCd = Com01Def.Com01Err.Ok
                Exit Try
            End If

            ' With PI_CanCommit False, the caller must already have a transaction open on m_Com01,
            ' because the per-slip calls below also run with commit turned off.
            If PI_CanCommit Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTrans = True
            End If

            For WW_LCnt As Integer = 0 To PI_HdList.Count - 1

                Select Case PI_HdList(WW_LCnt).KousinSiji
                    Case enmKouSiji.Add
                        ' The list element is passed ByRef, so VB copies it back into the list
                        ' after the call, and the DATA_NO and DEN_NO assigned by InsertOneDenpyo
                        ' become visible to the caller. Each insert resets PO_SaiWrnMsg, so only
                        ' the last insert's numbering warning remains.
                        WW_Cd = InsertOneDenpyo(PI_HdList(WW_LCnt) _
                                              , PI_MntYmd _
                                              , False _
                                              , PO_ErrMsg _
                                              , PO_SaiWrnMsg _
                                              )
                        ' Any non-Ok code from an insert leaves WW_RtnCd at -255; the insert's
                        ' message stays in PO_ErrMsg.
                        Select Case WW_Cd
                            Case Com01Def.Com01Err.Ok
                            Case Else
                                Exit Try
                        End Select
                    Case enmKouSiji.Upd
                        WW_Cd = UpdateOneDenpyo(PI_HdList(WW_LCnt) _
                                              , PI_MntYmd _
                                              , False _
                                              , PO_ErrMsg _
                                              )
                        Select Case WW_Cd
                            Case Com01Def.Com01Err.Ok
                            ' -150 (slip already deleted) and -100 (slip changed by another
                            ' process) come from Lock_D41_NYUSYU_HD. They are passed through so
                            ' the caller can tell them apart from other failures.
                            Case -150, -100
                                WW_RtnCd = WW_Cd
                                Exit Try
                            Case Else
                                Exit Try
                        End Select
                    Case enmKouSiji.Del
                        WW_Cd = DeleteOneDenpyo(PI_HdList(WW_LCnt) _
                                              , PI_MntYmd _
                                              , False _
                                              , PO_ErrMsg _
                                              )
                        Select Case WW_Cd
                            Case Com01Def.Com01Err.Ok
                            Case -150, -100
                                WW_RtnCd = WW_Cd
                                Exit Try
                            Case Else
                                Exit Try
                        End Select
                End Select

            Next

            ' The commit is reached only after every slip has succeeded; clearing bTrans keeps the
            ' Finally block from rolling back.
            If PI_CanCommit Then
                m_Com01.Commit()
                bTrans = False
            End If

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        Finally
            ' Any exit before the commit, whether by Exit Try or by an exception, leaves bTrans
            ' set, so the changes for the whole list are rolled back.
            If PI_CanCommit Then
                If bTrans Then
                    m_Com01.RollBack()
                    bTrans = False
                End If
            End If

        End Try

        Return WW_RtnCd

    End Function
#End Region

#Region "一伝票の追加処理(InsertOneDenpyo)"
    ''' <summary>
    ''' Inserts one new slip. It validates the structure and slip date, takes a new DATA_NO (and
    ''' possibly DEN_NO) from FK01_GetSaiban, inserts the header and the body rows marked Add, posts
    ''' warehouse movements by slip code, and writes history when enabled. The assigned numbers are
    ''' written into PI_HdStruct. Returns the Ok status or -255 with a message; PO_SaiWrnMsg carries
    ''' a warning when the number range is near its upper limit.
    ''' </summary>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypNskHd _
                                  , ByVal PI_MntYmd As String _
                                  , ByVal PI_CanCommit As Boolean _
                                  , ByRef PO_ErrMsg As String _
                                  , ByRef PO_SaiWrnMsg As String _
                                  ) As Integer

        Dim WW_RtnCd As Integer
        Dim WW_Saiban As FK01.typSaiban
        Dim bTrans As Boolean
        Dim WW_Cd As Integer

        WW_RtnCd = -255

        'Exit Tryで抜けるため
        bTrans = False

        Try

            '初期処理
            PO_ErrMsg = ""
            ' Reset so that a warning from an earlier call is not reported again.
            PO_SaiWrnMsg = ""

            'ジョブデータの使用区分と受注Noの矛盾チェック
            If (PI_HdStruct.JDATA_NO <> 0 And Trim(PI_HdStruct.JYU_NO) <> "") OrElse
                (PI_HdStruct.JDATA_NO = 0 And Trim(PI_HdStruct.JYU_NO) = "") Then
            Else
                ' The check above accepts a slip only when JDATA_NO and JYU_NO are both set or
                ' both empty, with spaces counting as empty. For example, JDATA_NO 0 with JYU_NO
                ' "A1" is rejected here, before any database work.
                PO_ErrMsg = "入出庫ヘッダ更新用構造体の設定に矛盾があります。" & vbCrLf &
                            "（PI_HdStruct.JDATA_NO = " & PI_HdStruct.JDATA_NO & "、" &
                            "PI_HdStruct.JYU_NO) = '" & PI_HdStruct.JYU_NO & "'）" & vbCrLf &
                            vbCrLf &
                            "<" & C_CLASS_NAME & ".InsertOneDenpyo関数>"
                Exit Try
            End If

            ' An empty limit means no lower bound. The comparison is between strings, so
            ' FK01.gunyINP_MIN_YMD and DEN_YMD must share one fixed-width format for it to follow
            ' date order.
            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    Exit Try
                End If
            End If

            ' Same rule for the upper bound; a DEN_YMD equal to the limit is accepted.
            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                    Exit Try
                End If
            End If

            ' The transaction starts only after the checks pass, so a rejected slip never opens
            ' one. From here on, when this method owns the transaction, every Exit Try is undone
            ' by the rollback in Finally.
            If PI_CanCommit Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTrans = True
            End If

            '採番（採番範囲は伝票分類＝'7'(入出庫)とする）
            If FK01.FK01_GetSaiban(True, "7", PI_HdStruct.DEN_YMD, WW_Saiban.SAIBANHOU, WW_Saiban.DATA_NO, WW_Saiban.DEN_NO, PO_ErrMsg, WW_Saiban.MIN_NO, WW_Saiban.MAX_NO) <> Com01Def.Com01Err.Ok Then Exit Try

            'データNoの設定
            PI_HdStruct.DATA_NO = WW_Saiban.DATA_NO

            '伝票番号の採番方法により処理済区分がセットされている場合
            If WW_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                '伝票番号が採番されているのでセット
                PI_HdStruct.DEN_NO = WW_Saiban.DEN_NO
            End If

            '入出庫ヘッダテーブルへのInsert処理(根本ヘッダ)
            WW_Cd = Insert_D41_NYUSYU_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The header just inserted carries the DATA_NO from FK01_GetSaiban and, unless the
            ' numbering method is Nyuryoku, the DEN_NO it returned; otherwise DEN_NO keeps the
            ' caller's value. The header goes in before the body rows, which reuse its DATA_NO.
            If WW_Cd <> 0 Then Exit Try

            ' Only rows marked Add are inserted, while the header TOTAL_KIN and LINE_CNT count
            ' every row that is neither marked Del nor flagged DelChk.
            For WW_LCnt As Integer = 0 To PI_HdStruct.Bd.Count - 1
                Select Case PI_HdStruct.Bd(WW_LCnt).KousinSiji
                    Case enmKouSiji.Add

                        ' Each new row is stored under the header's freshly assigned DATA_NO and
                        ' the header's KAISYA_CD, whatever values the row structure itself
                        ' carries.
                        WW_Cd = Insert_D42_NYUSYU_BD(PI_HdStruct.KAISYA_CD _
                                                   , PI_HdStruct.DATA_NO _
                                                   , PI_HdStruct.Bd(WW_LCnt) _
                                                   , PI_MntYmd _
                                                   , PO_ErrMsg _
                                                   )
                        If WW_Cd <> 0 Then Exit Try

                End Select
            Next

            ' Posting to R31_SOUKO_HIN runs after the body rows are stored because
            ' Insert_R31_SOUKO_HIN reads them back from D42_NYUSYU_BD. The code is trimmed before
            ' matching, and a code not listed here posts nothing.
            Select Case Trim(PI_HdStruct.DENKU_CD)
                ' 711 posts every qualifying item into NYUSOUKO_CD with the signs loaded for 711.
                Case "711"
                    WW_Cd = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD _
                                                , PI_HdStruct.DATA_NO _
                                                , PI_HdStruct.NYUSOUKO_CD _
                                                , "711" _
                                                , m_NyuukoFugo.Sur _
                                                , m_NyuukoFugo.Zaik _
                                                , PI_MntYmd _
                                                , PO_ErrMsg _
                                                )
                    If WW_Cd <> 0 Then Exit Try

                ' 712 posts into SYUSOUKO_CD with the signs loaded for 712.
                Case "712"
                    WW_Cd = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD _
                                                , PI_HdStruct.DATA_NO _
                                                , PI_HdStruct.SYUSOUKO_CD _
                                                , "712" _
                                                , m_SyukkoFugo.Sur _
                                                , m_SyukkoFugo.Zaik _
                                                , PI_MntYmd _
                                                , PO_ErrMsg _
                                                )
                    If WW_Cd <> 0 Then Exit Try

                ' 710 writes two postings for the same slip: one into NYUSOUKO_CD under code 711,
                ' and one into SYUSOUKO_CD under code 712.
                Case "710"
                    WW_Cd = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD _
                                                , PI_HdStruct.DATA_NO _
                                                , PI_HdStruct.NYUSOUKO_CD _
                                                , "711" _
                                                , m_NyuukoFugo.Sur _
                                                , m_NyuukoFugo.Zaik _
                                                , PI_MntYmd _
                                                , PO_ErrMsg _
                                                )
                    If WW_Cd <> 0 Then Exit Try

                    ' The quantity factor is the 711 quantity sign times the 712 quantity sign
                    ' squared. Squaring removes the 712 sign (for example 1 × -1 × -1 = 1), so
                    ' this factor carries the 711 sign, while the stock sign is the 712 one.
                    WW_Cd = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD _
                                                , PI_HdStruct.DATA_NO _
                                                , PI_HdStruct.SYUSOUKO_CD _
                                                , "712" _
                                                , m_NyuukoFugo.Sur * m_SyukkoFugo.Sur * m_SyukkoFugo.Sur _
                                                , m_SyukkoFugo.Zaik _
                                                , PI_MntYmd _
                                                , PO_ErrMsg _
                                                )
                    If WW_Cd <> 0 Then Exit Try

                ' 713 posts into SYUSOUKO_CD with the signs loaded for 713.
                Case "713"
                    WW_Cd = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD _
                                                , PI_HdStruct.DATA_NO _
                                                , PI_HdStruct.SYUSOUKO_CD _
                                                , "713" _
                                                , m_TanaFugo.Sur _
                                                , m_TanaFugo.Zaik _
                                                , PI_MntYmd _
                                                , PO_ErrMsg _
                                                )
                    If WW_Cd <> 0 Then Exit Try

                ' 714 passes zero signs, which Insert_R31_SOUKO_HIN does not use for this code. It
                ' takes the warehouse, slip code and signs from each body row instead, and ignores
                ' the warehouse argument too.
                Case "714"
                    WW_Cd = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD _
                                                , PI_HdStruct.DATA_NO _
                                                , PI_HdStruct.NYUSOUKO_CD _
                                                , "714" _
                                                , 0 _
                                                , 0 _
                                                , PI_MntYmd _
                                                , PO_ErrMsg _
                                                )
                    If WW_Cd <> 0 Then Exit Try

            End Select

            '履歴区分が有りの場合、履歴データを追加
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                ' History is written after all the inserts, so it copies the rows as stored. It
                ' runs inside the same transaction, so a history failure undoes the whole slip.
                WW_Cd = Insert_DR41_NYUSYU_HD_LOG(PI_HdStruct.KAISYA_CD _
                                                , PI_HdStruct.DATA_NO _
                                                , FKDef.genmLogKbn.Insert _
                                                , PI_MntYmd _
                                                , PO_ErrMsg _
                                                )
                If WW_Cd <> 0 Then Exit Try

                WW_Cd = Insert_DR42_NYUSYU_BD_LOG_All(PI_HdStruct.KAISYA_CD _
                                                    , PI_HdStruct.DATA_NO _
                                                    , FKDef.genmLogKbn.Insert _
                                                    , PI_MntYmd _
                                                    , PO_ErrMsg _
                                                    )
                If WW_Cd <> 0 Then Exit Try
            End If

            ' Committed before the numbering check below, so the warning never affects whether the
            ' slip is saved.
            If PI_CanCommit Then
                m_Com01.Commit()
                bTrans = False
            End If

            'もし採番範囲がなくなりそうな場合、警告をセット。
            If WW_Saiban.MAX_NO <> 0 AndAlso (WW_Saiban.MAX_NO - WW_Saiban.DATA_NO) < 50000 Then
                ' A MAX_NO of 0 skips the check. For example, MAX_NO 1,000,000 with a new DATA_NO
                ' of 960,000 leaves 40,000, which is below 50,000 and sets the warning, shown with
                ' thousands separators.
                PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf &
                               vbCrLf &
                               "伝票分類＝入出庫のデータNoが、" & vbCrLf &
                               "あと " & Format(WW_Saiban.MAX_NO - WW_Saiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf &
                               vbCrLf &
                               "システム担当者に連絡して下さい。"
            End If

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        Finally
            'エラーが発生している場合はRollbackする
            If PI_CanCommit Then
                ' Rolls back only a transaction this call started. When the caller owns the
                ' transaction, failures are left for the caller to roll back.
                If bTrans Then
                    m_Com01.RollBack()
                    bTrans = False
                End If
            End If

        End Try

        Return WW_RtnCd

    End Function
#End Region

#Region "一伝票の更新処理(UpdateOneDenpyo)"
    ''' <summary>
    ''' Rewrites one existing slip. It validates the slip like InsertOneDenpyo, locks the header and
    ''' checks its CNTER, updates the header, and removes the slip's warehouse postings. It then
    ''' applies each body row's Add, Upd or Del mark, reposts the movements from the stored body
    ''' rows, and writes history when enabled. Returns the Ok status, -150 or -100 from the lock, or
    ''' -255 with a message.
    ''' </summary>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypNskHd _
                                  , ByVal PI_MntYmd As String _
                                  , ByVal PI_CanCommit As Boolean _
                                  , ByRef PO_ErrMsg As String _
                                  ) As Integer

        Dim WW_RtnCd As Integer
        Dim bTrans As Boolean
        Dim WW_Cd As Integer

        WW_RtnCd = -255

        'Exit Tryで抜けるため
        bTrans = False

        Try

            '初期処理
            PO_ErrMsg = ""

            'ジョブデータの使用区分と受注Noの矛盾チェック
            If (PI_HdStruct.JDATA_NO <> 0 And Trim(PI_HdStruct.JYU_NO) <> "") OrElse
                (PI_HdStruct.JDATA_NO = 0 And Trim(PI_HdStruct.JYU_NO) = "") Then
            Else
                ' Same both-or-neither rule for JDATA_NO and JYU_NO as in InsertOneDenpyo, applied
                ' before any transaction or lock.
                PO_ErrMsg = "売上ヘッダ更新用構造体の設定に矛盾があります。" & vbCrLf &
                            "（PI_HdStruct.JDATA_NO = " & PI_HdStruct.JDATA_NO & "、" &
                            "PI_HdStruct.JYU_NO) = '" & PI_HdStruct.JYU_NO & "'）" & vbCrLf &
                            vbCrLf &
                            "<" & C_CLASS_NAME & ".UpdateOneDenpyo関数>"
                Exit Try
            End If

            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    Exit Try
                End If
            End If

            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                    Exit Try
                End If
            End If

            If PI_CanCommit Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTrans = True
            End If

            ' The update lock is taken before any write. PI_HdStruct.CNTER makes a slip changed
            ' since it was read fail with -100; a CNTER of -1 skips that comparison.
            WW_Cd = Lock_D41_NYUSYU_HD(PI_HdStruct.KAISYA_CD _
                                     , PI_HdStruct.DATA_NO _
                                     , PO_ErrMsg _
                                     , PI_HdStruct.CNTER _
                                     )
            Select Case WW_Cd
                Case Com01Def.Com01Err.Ok
                ' Lock results -150 and -100 are kept as the return code; any other lock failure
                ' leaves -255.
                Case -150, -100
                    WW_RtnCd = WW_Cd
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '入出庫ヘッダテーブルへのUpdate処理(根本ヘッダ)
            WW_Cd = Update_D41_NYUSYU_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The header is updated before the body rows change, but its TOTAL_KIN and LINE_CNT
            ' are computed from PI_HdStruct.Bd in memory. The totals therefore reflect the rows as
            ' the caller marked them, not a later read of the table.
            If WW_Cd <> 0 Then Exit Try


            '倉庫商品累計の入出庫削除
            WW_Cd = Delete_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD _
                                        , PI_HdStruct.DATA_NO _
                                        , PO_ErrMsg _
                                        )
            ' All earlier postings of this DATA_NO are deleted first, so the repost below replaces
            ' them instead of adding to them. For example, an old quantity of 10 changed to 8
            ' leaves a single posting of 8 rather than both.
            If WW_Cd <> 0 Then Exit Try

            ' Rows marked Skip stay as they are in the table. Rows marked Del are removed by
            ' MEI_SEQ, so the structure must carry the sequence numbers read from the database.
            For WW_LCnt As Integer = 0 To PI_HdStruct.Bd.Count - 1
                Select Case PI_HdStruct.Bd(WW_LCnt).KousinSiji
                    Case enmKouSiji.Add
                        '入出庫明細追加
                        WW_Cd = Insert_D42_NYUSYU_BD(PI_HdStruct.KAISYA_CD _
                                                   , PI_HdStruct.DATA_NO _
                                                   , PI_HdStruct.Bd(WW_LCnt) _
                                                   , PI_MntYmd _
                                                   , PO_ErrMsg _
                                                   )
                        If WW_Cd <> 0 Then Exit Try
                    Case enmKouSiji.Upd
                        '入出庫明細更新
                        WW_Cd = Update_D42_NYUSYU_BD(PI_HdStruct.KAISYA_CD _
                                                   , PI_HdStruct.DATA_NO _
                                                   , PI_HdStruct.Bd(WW_LCnt) _
                                                   , PI_MntYmd _
                                                   , PO_ErrMsg _
                                                   )
                        If WW_Cd <> 0 Then Exit Try
                    Case enmKouSiji.Del
                        '入出庫明細削除
                        WW_Cd = Delete_D42_NYUSYU_BD(PI_HdStruct.KAISYA_CD _
                                                   , PI_HdStruct.DATA_NO _
                                                   , PO_ErrMsg _
                                                   , PI_HdStruct.Bd(WW_LCnt).MEI_SEQ _
                                                   )
                        If WW_Cd <> 0 Then Exit Try
                End Select
            Next

            ' The repost reads D42_NYUSYU_BD as it stands after the body changes above, so it
            ' covers untouched rows as well as added and updated ones. The code mapping is the
            ' same as in InsertOneDenpyo.
            Select Case Trim(PI_HdStruct.DENKU_CD)
                Case "711"
                    WW_Cd = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD _
                                                , PI_HdStruct.DATA_NO _
                                                , PI_HdStruct.NYUSOUKO_CD _
                                                , "711" _
                                                , m_NyuukoFugo.Sur _
                                                , m_NyuukoFugo.Zaik _
                                                , PI_MntYmd _
                                                , PO_ErrMsg _
                                                )
                    If WW_Cd <> 0 Then Exit Try

                Case "712"
                    WW_Cd = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD _
                                                , PI_HdStruct.DATA_NO _
                                                , PI_HdStruct.SYUSOUKO_CD _
                                                , "712" _
                                                , m_SyukkoFugo.Sur _
                                                , m_SyukkoFugo.Zaik _
                                                , PI_MntYmd _
                                                , PO_ErrMsg _
                                                )
                    If WW_Cd <> 0 Then Exit Try

                Case "710"
                    WW_Cd = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD _
                                                , PI_HdStruct.DATA_NO _
                                                , PI_HdStruct.NYUSOUKO_CD _
                                                , "711" _
                                                , m_NyuukoFugo.Sur _
                                                , m_NyuukoFugo.Zaik _
                                                , PI_MntYmd _
                                                , PO_ErrMsg _
                                                )
                    If WW_Cd <> 0 Then Exit Try

                    WW_Cd = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD _
                                                , PI_HdStruct.DATA_NO _
                                                , PI_HdStruct.SYUSOUKO_CD _
                                                , "712" _
                                                , m_NyuukoFugo.Sur * m_SyukkoFugo.Sur * m_SyukkoFugo.Sur _
                                                , m_SyukkoFugo.Zaik _
                                                , PI_MntYmd _
                                                , PO_ErrMsg _
                                                )
                    If WW_Cd <> 0 Then Exit Try

                Case "713"
                    WW_Cd = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD _
                                               , PI_HdStruct.DATA_NO _
                                               , PI_HdStruct.SYUSOUKO_CD _
                                               , "713" _
                                               , m_TanaFugo.Sur _
                                               , m_TanaFugo.Zaik _
                                               , PI_MntYmd _
                                               , PO_ErrMsg _
                                               )
                    If WW_Cd <> 0 Then Exit Try

                Case "714"
                    WW_Cd = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD _
                                               , PI_HdStruct.DATA_NO _
                                               , PI_HdStruct.NYUSOUKO_CD _
                                               , "714" _
                                               , 0 _
                                               , 0 _
                                               , PI_MntYmd _
                                               , PO_ErrMsg _
                                               )
                    If WW_Cd <> 0 Then Exit Try

            End Select

            '履歴区分が有りの場合、履歴データを追加
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                ' History is copied after all writes, so the log holds the slip as updated, tagged
                ' with the Update log kind.
                WW_Cd = Insert_DR41_NYUSYU_HD_LOG(PI_HdStruct.KAISYA_CD _
                                                , PI_HdStruct.DATA_NO _
                                                , FKDef.genmLogKbn.Update _
                                                , PI_MntYmd _
                                                , PO_ErrMsg _
                                                )
                If WW_Cd <> 0 Then Exit Try

                WW_Cd = Insert_DR42_NYUSYU_BD_LOG_All(PI_HdStruct.KAISYA_CD _
                                                    , PI_HdStruct.DATA_NO _
                                                    , FKDef.genmLogKbn.Update _
                                                    , PI_MntYmd _
                                                    , PO_ErrMsg _
                                                    )
                If WW_Cd <> 0 Then Exit Try
            End If

            If PI_CanCommit Then
                m_Com01.Commit()
                bTrans = False
            End If

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        Finally
            'エラーが発生している場合はRollbackする
            If PI_CanCommit Then
                If bTrans Then
                    m_Com01.RollBack()
                    bTrans = False
                End If
            End If

        End Try

        Return WW_RtnCd

    End Function
#End Region

#Region "一伝票の削除処理(DeleteOneDenpyo)"
    ''' <summary>
    ''' Removes one slip. It checks the slip date against the input limits, locks the header with
    ''' the CNTER check, writes history first, and then deletes the header, all body rows and the
    ''' warehouse postings. Returns the Ok status, -150 or -100 from the lock, or -255 with a
    ''' message.
    ''' </summary>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypNskHd _
                                  , ByVal PI_MntYmd As String _
                                  , ByVal PI_CanCommit As Boolean _
                                  , ByRef PO_ErrMsg As String _
                                  ) As Integer

        Dim WW_RtnCd As Integer
        Dim bTrans As Boolean
        Dim WW_Cd As Integer

        WW_RtnCd = -255

        'Exit Tryで抜けるため
        bTrans = False

        Try

            '初期処理
            PO_ErrMsg = ""

            ' The date limits are tested against the DEN_YMD held in PI_HdStruct, not the stored
            ' value, so the check uses whatever date the caller's structure carries.
            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    Exit Try
                End If
            End If

            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                    Exit Try
                End If
            End If

            If PI_CanCommit Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTrans = True
            End If

            ' The same lock and version check as UpdateOneDenpyo, so a slip changed by another
            ' process since it was read is not deleted.
            WW_Cd = Lock_D41_NYUSYU_HD(PI_HdStruct.KAISYA_CD _
                                     , PI_HdStruct.DATA_NO _
                                     , PO_ErrMsg _
                                     , PI_HdStruct.CNTER _
                                     )
            Select Case WW_Cd
                Case Com01Def.Com01Err.Ok
                Case -150, -100
                    WW_RtnCd = WW_Cd
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '履歴区分が有りの場合、履歴データを追加
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                ' History must be written before the deletes below, because the log inserts copy
                ' their rows from D41_NYUSYU_HD and D42_NYUSYU_BD; after the deletes there would
                ' be nothing left to copy.
                WW_Cd = Insert_DR41_NYUSYU_HD_LOG(PI_HdStruct.KAISYA_CD _
                                                , PI_HdStruct.DATA_NO _
                                                , FKDef.genmLogKbn.Delete _
                                                , PI_MntYmd _
                                                , PO_ErrMsg _
                                                )
                If WW_Cd <> 0 Then Exit Try

                WW_Cd = Insert_DR42_NYUSYU_BD_LOG_All(PI_HdStruct.KAISYA_CD _
                                                    , PI_HdStruct.DATA_NO _
                                                    , FKDef.genmLogKbn.Delete _
                                                    , PI_MntYmd _
                                                    , PO_ErrMsg _
                                                    )
                If WW_Cd <> 0 Then Exit Try
            End If

            '入出庫ヘッダテーブルの該当のものを削除する(根本ヘッダ)
            WW_Cd = Delete_D41_NYUSYU_HD(PI_HdStruct.KAISYA_CD _
                                       , PI_HdStruct.DATA_NO _
                                       , PO_ErrMsg _
                                       )
            ' Delete_D41_NYUSYU_HD does not check the affected row count, but the lock above has
            ' already found the header.
            If WW_Cd <> 0 Then Exit Try

            '入出庫ボディテーブルの該当のものを削除する
            WW_Cd = Delete_D42_NYUSYU_BD(PI_HdStruct.KAISYA_CD _
                                       , PI_HdStruct.DATA_NO _
                                       , PO_ErrMsg _
                                       , -1 _
                                       )
            ' Passing -1 as the sequence removes every body row of this DATA_NO.
            If WW_Cd <> 0 Then Exit Try

            '倉庫商品累計の入出庫削除
            WW_Cd = Delete_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD _
                                        , PI_HdStruct.DATA_NO _
                                        , PO_ErrMsg _
                                        )
            ' Removes the movements posted for this slip, so warehouse totals built from
            ' R31_SOUKO_HIN no longer include it.
            If WW_Cd <> 0 Then Exit Try

            If PI_CanCommit Then
                m_Com01.Commit()
                bTrans = False
            End If

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        Finally
            'エラーが発生している場合はRollbackする
            If PI_CanCommit Then
                If bTrans Then
                    m_Com01.RollBack()
                    bTrans = False
                End If
            End If

        End Try

        Return WW_RtnCd

    End Function
#End Region

#Region "Lock_D41_NYUSYU_HD関数"

    ''' <summary>
    ''' Reads the CNTER of one header under an update lock, which SQL Server holds until the
    ''' surrounding transaction ends, so callers must be inside a transaction for the lock to
    ''' outlast this statement. Returns the Ok status, -150 on the Inv status, -100 when CNTER
    ''' differs from PI_OldCnter, or -255 for a lock conflict or any other failure.
    ''' </summary>
    Public Function Lock_D41_NYUSYU_HD(ByVal PI_KaisyaCd As String _
                                     , ByVal PI_DataNo As Integer _
                                     , ByRef PO_ErrMsg As String _
                                     , Optional ByVal PI_OldCnter As Integer = -1 _
                                     ) As Integer

        Dim WW_Sql As String
        Dim WW_RtnSts As Com01Def.Com01Err
        Dim WW_RtnCd As Integer

        Dim WW_DS As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            WW_RtnCd = -255

            WW_Sql = ""
            ' UPDLOCK blocks a second update lock on the row while still allowing plain reads. Two
            ' callers that both go through this method inside transactions therefore cannot hold
            ' the row at the same time.
            WW_Sql &= "SELECT CNTER FROM D41_NYUSYU_HD WITH (UPDLOCK) "
            WW_Sql &= "WHERE "
            WW_Sql &= " DATA_NO = " & PI_DataNo & " AND "
            WW_Sql &= " KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' "

            WW_DS = New DataSet
            WW_RtnSts = m_Com01.ExecuteAdapter(WW_Sql, WW_DS, "")

            '読込失敗か
            If WW_RtnSts = Com01Def.Com01Err.LockErr Then

                ' A lock conflict is reported with -255, so callers see it as a general failure
                ' rather than as -150 or -100.
                PO_ErrMsg = "他で処理中のため、更新できません。" & vbCrLf _
                         & "(入出庫データヘッダ　" & _
                         "データNo[" & PI_DataNo & "])"
                Exit Try
            ElseIf WW_RtnSts <> Com01Def.Com01Err.Ok Then
                If WW_RtnSts = Com01Def.Com01Err.Inv Then

                    ' -150 is chosen when the adapter returns Inv, and the message tells the user
                    ' the slip has already been deleted.
                    WW_RtnCd = -150
                    PO_ErrMsg = "対象の入出庫データは既に削除されています。" & vbCrLf _
                             & "(入出庫データヘッダ　" & _
                             "データNo[" & PI_DataNo & "])"
                    Exit Try
                End If

                PO_ErrMsg = "対象の入出庫データのロックに失敗しました。" & vbCrLf _
                         & "(入出庫データヘッダ　" & _
                         "データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            'CNTER
            If PI_OldCnter <> -1 AndAlso CType(WW_DS.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter Then
                WW_RtnCd = -100
                PO_ErrMsg = "対象の入出庫データに対して、他処理から更新処理が行われています。" & vbCrLf _
                           & "(入出庫データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        Finally
            Try
                '終了処理
                If WW_DS IsNot Nothing Then
                    WW_DS.Dispose()
                    WW_DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_RtnCd

    End Function

#End Region

#Region "入出庫データヘッダの更新処理："

    ''' <summary>
    ''' Inserts the header row built from PI_HdStruct. TOTAL_KIN and LINE_CNT are computed here from
    ''' the body rows in memory, CNTER starts at 0, and all three timestamps take PI_MntYmd. Returns
    ''' the Ok status, or -255 with a message for a lock conflict, a duplicate key or any other
    ''' failure.
    ''' </summary>
    Public Function Insert_D41_NYUSYU_HD(ByRef PI_HdStruct As gtypNskHd _
                                         , ByVal PI_MntYmd As String _
                                         , ByRef PO_ErrMsg As String _
                                         ) As Integer

        Dim WW_RtnCd As Integer
        Dim WW_RtnSts As Com01Def.Com01Err
        Dim WW_sb As New StringBuilder

        WW_RtnCd = -255

        Try

            '初期処理
            PO_ErrMsg = ""

            WW_sb.Length = 0

            WW_sb.AppendLine("INSERT INTO D41_NYUSYU_HD (")
            WW_sb.AppendLine(" KAISYA_CD, ")
            WW_sb.AppendLine(" DATA_NO, ")
            WW_sb.AppendLine(" SETL_YMD, ")
            WW_sb.AppendLine(" MON_SIMYMD, ")
            WW_sb.AppendLine(" JDATA_NO, ")
            WW_sb.AppendLine(" JYU_NO, ")
            WW_sb.AppendLine(" DEN_YMD, ")
            WW_sb.AppendLine(" DEN_NO, ")

            WW_sb.AppendLine(" DENKU_CD, ")

            WW_sb.AppendLine(" NYUSOUKO_CD, ")
            WW_sb.AppendLine(" SYUSOUKO_CD, ")
            WW_sb.AppendLine(" TAN_CD, ")
            WW_sb.AppendLine(" BUKA_CD, ")
            WW_sb.AppendLine(" JIGYOU_CD, ")

            WW_sb.AppendLine(" TEKI_CD, ")
            WW_sb.AppendLine(" TEKI_NM1, ")
            WW_sb.AppendLine(" TEKI_NM2, ")

            WW_sb.AppendLine(" SYOUNIN, ")
            WW_sb.AppendLine(" CHECK_FL, ")
            WW_sb.AppendLine(" DENH_FL, ")

            WW_sb.AppendLine(" TOTAL_KIN, ")
            WW_sb.AppendLine(" LINE_CNT, ")

            WW_sb.AppendLine(" MNT_PG_ID, ")
            WW_sb.AppendLine(" MNT_PC_NM, ")
            WW_sb.AppendLine(" TRK_YMD, ")
            WW_sb.AppendLine(" MNT_YMD, ")
            WW_sb.AppendLine(" CHG_YMD, ")
            WW_sb.AppendLine(" INPMAN, ")
            WW_sb.AppendLine(" CNTER ")
            WW_sb.AppendLine(") VALUES (")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_HdStruct.KAISYA_CD) & "', ")
            WW_sb.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_HdStruct.SETL_YMD) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_HdStruct.MON_SIMYMD) & "', ")
            WW_sb.AppendLine(" " & PI_HdStruct.JDATA_NO & ", ")
            ' JYU_NO is trimmed and right-aligned in 9 characters: "123" is stored as six spaces
            ' followed by 123, and an empty value as nine spaces. A value longer than 9 characters
            ' is kept whole.
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_HdStruct.JYU_NO.Trim().PadLeft(9)) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_HdStruct.DEN_YMD) & "', ")
            WW_sb.AppendLine(" " & PI_HdStruct.DEN_NO & ", ")

            WW_sb.AppendLine(" '" & EscapeSqlText(PI_HdStruct.DENKU_CD) & "', ")

            WW_sb.AppendLine(" '" & EscapeSqlText(PI_HdStruct.NYUSOUKO_CD) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_HdStruct.SYUSOUKO_CD) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_HdStruct.TAN_CD) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_HdStruct.BUKA_CD) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_HdStruct.JIGYOU_CD) & "', ")

            WW_sb.AppendLine(" '" & EscapeSqlText(PI_HdStruct.TEKI_CD) & "', ")
            ' The N prefix makes these literals Unicode, so non-ASCII text in the names is sent
            ' without conversion.
            WW_sb.AppendLine(" N'" & EscapeSqlText(PI_HdStruct.TEKI_NM1) & "', ")
            WW_sb.AppendLine(" N'" & EscapeSqlText(PI_HdStruct.TEKI_NM2) & "', ")

            WW_sb.AppendLine(" " & PI_HdStruct.SYOUNIN & ", ")
            WW_sb.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")
            WW_sb.AppendLine(" " & PI_HdStruct.DENH_FL & ", ")

            ' Header totals cover only rows that are neither marked Del nor flagged DelChk.
            Dim WW_ALLKIN As Decimal = 0
            Dim WW_LINE_CNT As Integer = 0

            For WW_Cnt As Integer = 0 To PI_HdStruct.Bd.Count - 1
                With PI_HdStruct.Bd(WW_Cnt)
                    '削除となっていないものの税抜金額の合計と件数
                    If .KousinSiji <> CLS_D41_Nsk.enmKouSiji.Del Then
                        ' Example: rows with ZEIOFF 100, 200 and 300, where the second is marked
                        ' Del and the third has DelChk set, give TOTAL_KIN 100 and LINE_CNT 1.
                        If .DelChk = False Then WW_ALLKIN += .ZEIOFF
                        If .DelChk = False Then WW_LINE_CNT += 1
                    End If
                End With
            Next

            WW_sb.AppendLine(" " & WW_ALLKIN & ", ")
            WW_sb.AppendLine(" " & WW_LINE_CNT & ", ")

            ' MNT_PG_ID is the same fixed literal in every write made by this class.
            WW_sb.AppendLine(" 'D61', ")

            ' The terminal name comes from FK01.gstrTanmatuName rather than from the structure.
            WW_sb.AppendLine(" N'" & EscapeSqlText(FK01.gstrTanmatuName) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_MntYmd) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_MntYmd) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_MntYmd) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_HdStruct.INPMAN) & "', ")
            ' A new header starts at version 0, and Update_D41_NYUSYU_HD raises it by one per
            ' update.
            WW_sb.AppendLine(" " & 0 & " ")
            WW_sb.AppendLine(") ")

            ' The affected row count is not examined here; only the returned status decides the
            ' outcome.
            WW_RtnSts = m_Com01.RunSql(WW_sb.ToString(), 0)

            Select Case WW_RtnSts
                ' Each failing status keeps the return code at -255 and differs only in its
                ' message; PrKeyErr means a header with this key is already stored.
                Case Com01Def.Com01Err.LockErr

                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf _
                             & "(入出庫データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"

                    Exit Try

                Case Com01Def.Com01Err.PrKeyErr

                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                             & "(入出庫データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"

                    Exit Try

                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "入出庫データヘッダの追加に失敗しました。" & vbCrLf _
                             & "(入出庫データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try

            End Select

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        End Try

        Return WW_RtnCd

    End Function

    ''' <summary>
    ''' Rewrites every editable header column from PI_HdStruct, recomputes TOTAL_KIN and LINE_CNT
    ''' from the body rows in memory, and raises CNTER by one. TRK_YMD is left as stored, while
    ''' MNT_YMD and CHG_YMD take PI_MntYmd. An update that matches no row is treated as a failure.
    ''' </summary>
    Public Function Update_D41_NYUSYU_HD(ByRef PI_HdStruct As gtypNskHd _
                                         , ByVal PI_MntYmd As String _
                                         , ByRef PO_ErrMsg As String _
                                         ) As Integer

        Dim WW_RtnCd As Integer
        Dim WW_RtnSts As Com01Def.Com01Err
        Dim WW_sb As New StringBuilder
        Dim WW_Cnt As Integer

        WW_RtnCd = -255

        Try

            '初期処理
            PO_ErrMsg = ""

            WW_sb.Length = 0

            WW_sb.AppendLine("UPDATE D41_NYUSYU_HD SET ")
            WW_sb.AppendLine(" SETL_YMD = '" & EscapeSqlText(PI_HdStruct.SETL_YMD) & "', ")
            WW_sb.AppendLine(" MON_SIMYMD = '" & EscapeSqlText(PI_HdStruct.MON_SIMYMD) & "', ")
            WW_sb.AppendLine(" JDATA_NO = " & PI_HdStruct.JDATA_NO & ", ")
            WW_sb.AppendLine(" JYU_NO = '" & EscapeSqlText(PI_HdStruct.JYU_NO.Trim().PadLeft(9)) & "', ")
            WW_sb.AppendLine(" DEN_YMD = '" & EscapeSqlText(PI_HdStruct.DEN_YMD) & "', ")
            WW_sb.AppendLine(" DEN_NO = " & PI_HdStruct.DEN_NO & ", ")

            WW_sb.AppendLine(" DENKU_CD = '" & EscapeSqlText(PI_HdStruct.DENKU_CD) & "', ")

            WW_sb.AppendLine(" NYUSOUKO_CD = '" & EscapeSqlText(PI_HdStruct.NYUSOUKO_CD) & "', ")
            WW_sb.AppendLine(" SYUSOUKO_CD = '" & EscapeSqlText(PI_HdStruct.SYUSOUKO_CD) & "', ")
            WW_sb.AppendLine(" TAN_CD = '" & EscapeSqlText(PI_HdStruct.TAN_CD) & "', ")
            WW_sb.AppendLine(" BUKA_CD = '" & EscapeSqlText(PI_HdStruct.BUKA_CD) & "', ")
            WW_sb.AppendLine(" JIGYOU_CD = '" & EscapeSqlText(PI_HdStruct.JIGYOU_CD) & "', ")


            WW_sb.AppendLine(" TEKI_CD = '" & EscapeSqlText(PI_HdStruct.TEKI_CD) & "', ")
            WW_sb.AppendLine(" TEKI_NM1 = N'" & EscapeSqlText(PI_HdStruct.TEKI_NM1) & "', ")
            WW_sb.AppendLine(" TEKI_NM2 = N'" & EscapeSqlText(PI_HdStruct.TEKI_NM2) & "', ")

            WW_sb.AppendLine(" SYOUNIN = " & PI_HdStruct.SYOUNIN & ", ")
            WW_sb.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")
            WW_sb.AppendLine(" DENH_FL = " & PI_HdStruct.DENH_FL & ", ")

            Dim WW_ALLKIN As Decimal = 0
            Dim WW_LINE_CNT As Integer = 0
            For WW_LCnt As Integer = 0 To PI_HdStruct.Bd.Count - 1
                With PI_HdStruct.Bd(WW_LCnt)
                    '削除となっていないものの税抜金額の合計と件数
                    If .KousinSiji <> CLS_D41_Nsk.enmKouSiji.Del Then
                        If PI_HdStruct.Bd(WW_LCnt).DelChk = False Then WW_ALLKIN += .ZEIOFF
                        If PI_HdStruct.Bd(WW_LCnt).DelChk = False Then WW_LINE_CNT += 1
                    End If
                End With
            Next

            WW_sb.AppendLine(" TOTAL_KIN = " & WW_ALLKIN & ", ")
            WW_sb.AppendLine(" LINE_CNT = " & WW_LINE_CNT & ", ")

            WW_sb.AppendLine(" MNT_PG_ID = 'D61', ")

            WW_sb.AppendLine(" MNT_PC_NM = N'" & EscapeSqlText(FK01.gstrTanmatuName) & "', ")

            WW_sb.AppendLine(" MNT_YMD = '" & EscapeSqlText(PI_MntYmd) & "', ")

            WW_sb.AppendLine(" CHG_YMD = '" & EscapeSqlText(PI_MntYmd) & "', ")

            WW_sb.AppendLine(" INPMAN = '" & EscapeSqlText(PI_HdStruct.INPMAN) & "', ")

            ' Incremented in SQL, so the stored value advances even when PI_HdStruct.CNTER is out
            ' of date; a later Lock_D41_NYUSYU_HD call with the old value returns -100.
            WW_sb.AppendLine(" CNTER = (CNTER + 1) ")

            WW_sb.AppendLine("WHERE ")
            WW_sb.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")

            WW_sb.AppendLine(" KAISYA_CD = '" & EscapeSqlText(PI_HdStruct.KAISYA_CD) & "' ")

            ' WW_Cnt is read after the call, and a value of 0 is treated below as no row updated.
            WW_RtnSts = m_Com01.RunSql(WW_sb.ToString(), WW_Cnt)

            Select Case WW_RtnSts
                Case Com01Def.Com01Err.LockErr

                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf _
                             & "(入出庫データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"

                    Exit Try

                Case Com01Def.Com01Err.Ok
                    ' A successful statement that changed nothing, for example because the header
                    ' was deleted meanwhile, still returns -255 with its own message.
                    If WW_Cnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf _
                                 & "(入出庫データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                        Exit Try
                    End If

                Case Else

                    PO_ErrMsg = "入出庫データヘッダの更新に失敗しました。" & vbCrLf _
                             & "(入出庫データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
            End Select

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        End Try

        Return WW_RtnCd

    End Function

    ''' <summary>
    ''' Deletes the header row for one data number and company. It returns the Ok status whether or
    ''' not a row existed, or -255 with a message for a lock conflict or any other failure.
    ''' </summary>
    Public Function Delete_D41_NYUSYU_HD(ByVal PI_KaisyaCd As String _
                                         , ByVal PI_DataNo As Integer _
                                         , ByRef PO_ErrMsg As String _
                                         ) As Integer

        Dim WW_RtnCd As Integer
        Dim WW_RtnSts As Com01Def.Com01Err
        Dim WW_Sql As String

        WW_RtnCd = -255

        Try
            PO_ErrMsg = ""

            WW_Sql = ""
            WW_Sql &= "DELETE FROM D41_NYUSYU_HD "
            WW_Sql &= "WHERE "
            WW_Sql &= " DATA_NO = " & PI_DataNo & " AND "

            WW_Sql &= " KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' "

            WW_RtnSts = m_Com01.RunSql(WW_Sql, 0)

            Select Case WW_RtnSts
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf _
                             & "(入出庫データヘッダ　" & _
                             "データNo[" & PI_DataNo & "])"

                    Exit Try
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "入出庫データヘッダの更新に失敗しました。" & vbCrLf _
                             & "(入出庫データヘッダ　" & _
                             "データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        End Try

        Return WW_RtnCd

    End Function

#End Region

#Region "入出庫データボディの更新処理："

    ''' <summary>
    ''' Inserts one body row under the given company and data number, taking every other value from
    ''' PI_BdStruct. CNTER starts at 0 and all three timestamps take PI_MntYmd. Returns the Ok
    ''' status, or -255 with a message naming the data number and MEI_SEQ.
    ''' </summary>
    Public Function Insert_D42_NYUSYU_BD(ByVal PI_KaisyaCd As String _
                                         , ByVal PI_DataNo As Integer _
                                         , ByRef PI_BdStruct As gtypNskBd _
                                         , ByVal PI_MntYmd As String _
                                         , ByRef PO_ErrMsg As String _
                                         ) As Integer

        Dim WW_RtnCd As Integer
        Dim WW_RtnSts As Com01Def.Com01Err
        Dim WW_sb As New StringBuilder

        WW_RtnCd = -255
        Try

            '初期処理
            PO_ErrMsg = ""

            WW_sb.Length = 0

            WW_sb.AppendLine("INSERT INTO D42_NYUSYU_BD (")
            WW_sb.AppendLine(" KAISYA_CD, ")
            WW_sb.AppendLine(" DATA_NO, ")
            ' MEI_SEQ comes from the structure unchanged and is not assigned here, so a value
            ' already used under the same DATA_NO fails with the duplicate-key message.
            WW_sb.AppendLine(" MEI_SEQ, ")
            WW_sb.AppendLine(" LINE_NO, ")

            WW_sb.AppendLine(" DENKU_CD, ")

            WW_sb.AppendLine(" JDATA_NO, ")
            WW_sb.AppendLine(" JYU_NO, ")

            WW_sb.AppendLine(" HIN_CD, ")
            WW_sb.AppendLine(" HIN_NM1, ")
            WW_sb.AppendLine(" KIKAKU, ")
            WW_sb.AppendLine(" SOUKO_CD, ")
            WW_sb.AppendLine(" HIN_SYU_CD, ")
            WW_sb.AppendLine(" BIKOU, ")

            WW_sb.AppendLine(" KAZEI_CD, ")
            WW_sb.AppendLine(" SUR, ")
            WW_sb.AppendLine(" TANI_NM, ")
            WW_sb.AppendLine(" TANKA, ")
            WW_sb.AppendLine(" KIN, ")
            WW_sb.AppendLine(" ZEIOFF, ")
            WW_sb.AppendLine(" ZEI, ")
            WW_sb.AppendLine(" CHECK_MK, ")

            WW_sb.AppendLine(" MNT_PG_ID, ")
            WW_sb.AppendLine(" MNT_PC_NM, ")
            WW_sb.AppendLine(" TRK_YMD, ")
            WW_sb.AppendLine(" MNT_YMD, ")
            WW_sb.AppendLine(" CHG_YMD, ")
            WW_sb.AppendLine(" INPMAN, ")
            WW_sb.AppendLine(" CNTER ")
            WW_sb.AppendLine(") VALUES (")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_KaisyaCd) & "', ")
            WW_sb.AppendLine(" " & PI_DataNo & ", ")
            WW_sb.AppendLine(" " & PI_BdStruct.MEI_SEQ & ", ")
            WW_sb.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")

            WW_sb.AppendLine(" '" & EscapeSqlText(PI_BdStruct.DENKU_CD) & "', ")

            WW_sb.AppendLine(" " & PI_BdStruct.JDATA_NO & ", ")
            ' Padded to 9 characters, like the header JYU_NO.
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_BdStruct.JYU_NO.Trim().PadLeft(9)) & "', ")

            WW_sb.AppendLine(" '" & EscapeSqlText(PI_BdStruct.HIN_CD) & "', ")
            WW_sb.AppendLine(" N'" & EscapeSqlText(PI_BdStruct.HIN_NM1) & "', ")
            WW_sb.AppendLine(" N'" & EscapeSqlText(PI_BdStruct.KIKAKU) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_BdStruct.SOUKO_CD) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_BdStruct.HIN_SYU_CD) & "', ")
            WW_sb.AppendLine(" N'" & EscapeSqlText(PI_BdStruct.BIKOU) & "', ")

            WW_sb.AppendLine(" '" & EscapeSqlText(PI_BdStruct.KAZEI_CD) & "', ")

            WW_sb.AppendLine(" " & PI_BdStruct.SUR & ", ")
            WW_sb.AppendLine(" N'" & EscapeSqlText(PI_BdStruct.TANI_NM) & "', ")
            WW_sb.AppendLine(" " & PI_BdStruct.TANKA & ", ")
            WW_sb.AppendLine(" " & PI_BdStruct.KIN & ", ")
            WW_sb.AppendLine(" " & PI_BdStruct.ZEIOFF & ", ")
            WW_sb.AppendLine(" " & PI_BdStruct.ZEI & ", ")
            WW_sb.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")
            WW_sb.AppendLine(" 'D61', ")

            WW_sb.AppendLine(" N'" & EscapeSqlText(FK01.gstrTanmatuName) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_MntYmd) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_MntYmd) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_MntYmd) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_BdStruct.INPMAN) & "', ")
            WW_sb.AppendLine(" " & 0 & " ")
            WW_sb.AppendLine(") ")

            WW_RtnSts = m_Com01.RunSql(WW_sb.ToString(), 0)

            Select Case WW_RtnSts
                Case Com01Def.Com01Err.LockErr

                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf _
                             & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"

                    Exit Try

                Case Com01Def.Com01Err.PrKeyErr

                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                             & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"

                    Exit Try

                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "入出庫データボディの追加に失敗しました。" & vbCrLf _
                             & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try

            End Select

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        End Try

        Return WW_RtnCd

    End Function

    ''' <summary>
    ''' Rewrites one body row, found by company, DATA_NO and MEI_SEQ, and raises its CNTER by one.
    ''' Unlike the header, no version check is made for body rows. A row that is not found gives
    ''' -255 with a message.
    ''' </summary>
    Public Function Update_D42_NYUSYU_BD(ByVal PI_KaisyaCd As String _
                                         , ByVal PI_DataNo As Integer _
                                         , ByRef PI_BdStruct As gtypNskBd _
                                         , ByVal PI_MntYmd As String _
                                         , ByRef PO_ErrMsg As String _
                                         ) As Integer

        Dim WW_RtnCd As Integer
        Dim WW_RtnSts As Com01Def.Com01Err
        Dim WW_sb As New StringBuilder
        Dim WW_Cnt As Integer

        WW_RtnCd = -255
        Try

            '初期処理
            PO_ErrMsg = ""

            WW_sb.Length = 0
            WW_sb.AppendLine("UPDATE D42_NYUSYU_BD SET ")
            WW_sb.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")

            WW_sb.AppendLine(" DENKU_CD = '" & EscapeSqlText(PI_BdStruct.DENKU_CD) & "', ")

            WW_sb.AppendLine(" JDATA_NO = " & PI_BdStruct.JDATA_NO & ", ")
            WW_sb.AppendLine(" JYU_NO = '" & EscapeSqlText(PI_BdStruct.JYU_NO.Trim().PadLeft(9)) & "', ")
            WW_sb.AppendLine(" HIN_CD = '" & EscapeSqlText(PI_BdStruct.HIN_CD) & "', ")
            WW_sb.AppendLine(" HIN_NM1 = N'" & EscapeSqlText(PI_BdStruct.HIN_NM1) & "', ")
            WW_sb.AppendLine(" KIKAKU = N'" & EscapeSqlText(PI_BdStruct.KIKAKU) & "', ")
            WW_sb.AppendLine(" SOUKO_CD = '" & EscapeSqlText(PI_BdStruct.SOUKO_CD) & "', ")
            WW_sb.AppendLine(" HIN_SYU_CD = '" & EscapeSqlText(PI_BdStruct.HIN_SYU_CD) & "', ")
            WW_sb.AppendLine(" BIKOU = N'" & EscapeSqlText(PI_BdStruct.BIKOU) & "', ")
            WW_sb.AppendLine(" KAZEI_CD = '" & EscapeSqlText(PI_BdStruct.KAZEI_CD) & "', ")

            WW_sb.AppendLine(" SUR = " & PI_BdStruct.SUR & ", ")
            WW_sb.AppendLine(" TANI_NM = N'" & EscapeSqlText(PI_BdStruct.TANI_NM) & "', ")
            WW_sb.AppendLine(" TANKA = " & PI_BdStruct.TANKA & ", ")
            WW_sb.AppendLine(" KIN = " & PI_BdStruct.KIN & ", ")
            WW_sb.AppendLine(" ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")
            WW_sb.AppendLine(" ZEI = " & PI_BdStruct.ZEI & ", ")
            WW_sb.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")

            WW_sb.AppendLine(" MNT_PG_ID = 'D61', ")

            WW_sb.AppendLine(" MNT_PC_NM = N'" & EscapeSqlText(FK01.gstrTanmatuName) & "', ")

            WW_sb.AppendLine(" MNT_YMD = '" & EscapeSqlText(PI_MntYmd) & "', ")

            WW_sb.AppendLine(" CHG_YMD = '" & EscapeSqlText(PI_MntYmd) & "', ")

            WW_sb.AppendLine(" INPMAN = '" & EscapeSqlText(PI_BdStruct.INPMAN) & "', ")

            ' The body CNTER is raised on each update, although no method in this class compares
            ' it before writing.
            WW_sb.AppendLine(" CNTER = (CNTER + 1) ")

            WW_sb.AppendLine("WHERE ")
            WW_sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")

            ' MEI_SEQ selects the row, so the sequence number itself cannot be changed by this
            ' update.
            WW_sb.AppendLine(" MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND ")

            WW_sb.AppendLine(" KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' ")

            WW_RtnSts = m_Com01.RunSql(WW_sb.ToString(), WW_Cnt)

            Select Case WW_RtnSts
                Case Com01Def.Com01Err.LockErr

                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf _
                             & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"

                    Exit Try

                Case Com01Def.Com01Err.Ok
                    ' As with the header, a successful statement that matched no row ends with
                    ' -255; this happens, for example, when MEI_SEQ names a row deleted by another
                    ' process.
                    If WW_Cnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf _
                                 & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                        Exit Try
                    End If
                Case Else

                    PO_ErrMsg = "入出庫データボディの更新に失敗しました。" & vbCrLf _
                             & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try

            End Select

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        End Try

        Return WW_RtnCd

    End Function

    ''' <summary>
    ''' Deletes one body row when PI_MeiSeq is given, or every body row of the data number when it
    ''' is -1. The affected row count is not checked, so deleting a row that is already gone still
    ''' returns the Ok status.
    ''' </summary>
    Public Function Delete_D42_NYUSYU_BD(ByVal PI_KaisyaCd As String _
                                         , ByVal PI_DataNo As Integer _
                                         , ByRef PO_ErrMsg As String _
                                         , Optional ByVal PI_MeiSeq As Integer = -1 _
                                         ) As Integer

        Dim WW_RtnCd As Integer
        Dim WW_RtnSts As Com01Def.Com01Err
        Dim WW_Sql As String

        WW_RtnCd = -255
        Try
            PO_ErrMsg = ""

            WW_Sql = ""
            WW_Sql &= "DELETE FROM D42_NYUSYU_BD "
            WW_Sql &= "WHERE "
            WW_Sql &= " DATA_NO = " & PI_DataNo & " AND "
            ' A value of -1 drops the MEI_SEQ condition. DeleteOneDenpyo passes -1 to clear the
            ' whole slip, while UpdateOneDenpyo passes one row's sequence.
            If PI_MeiSeq <> -1 Then WW_Sql &= " MEI_SEQ = " & PI_MeiSeq & " AND "

            WW_Sql &= " KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' "

            WW_RtnSts = m_Com01.RunSql(WW_Sql, 0)


            Select Case WW_RtnSts
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    ' The message names either the sequence or, for -1, all rows, so the user can
                    ' see how much the failed delete covered.
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg &= vbCrLf _
                                 & "(入出庫データボディ　" & _
                                 "データNo[" & PI_DataNo & "]　" & _
                                 "明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf _
                                 & "(入出庫データボディ　" & _
                                 "データNo[" & PI_DataNo & "]　" & _
                                 "明細SEQ[全て])"
                    End If

                    Exit Try
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "入出庫データボディの更新に失敗しました。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg &= vbCrLf _
                                 & "(入出庫データボディ　" & _
                                 "データNo[" & PI_DataNo & "]　" & _
                                 "明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf _
                                 & "(入出庫データボディ　" & _
                                 "データNo[" & PI_DataNo & "]　" & _
                                 "明細SEQ[全て])"
                    End If

                    Exit Try
            End Select

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        End Try

        Return WW_RtnCd

    End Function

#End Region

#Region "入出庫履歴データヘッダの更新処理："

    ''' <summary>
    ''' Copies the current header row of one data number into DR41_NYUSYU_HD_LOG with a single
    ''' INSERT…SELECT, adding the log kind and the maintenance time. The header must still exist;
    ''' when it does not, the statement copies nothing. Returns the Ok status or -255 with a
    ''' message.
    ''' </summary>
    Public Function Insert_DR41_NYUSYU_HD_LOG(ByVal PI_KaisyaCd As String _
                                            , ByVal PI_DataNo As Integer _
                                            , ByVal PI_LogKbn As FKDef.genmLogKbn _
                                            , ByVal PI_MntYmd As String _
                                            , ByRef PO_ErrMsg As String _
                                            ) As Integer

        Dim WW_RtnCd As Integer
        Dim WW_RtnSts As Com01Def.Com01Err
        Dim WW_sb As New StringBuilder

        WW_RtnCd = -255

        Try

            '初期処理
            PO_ErrMsg = ""

            WW_sb.Length = 0

            WW_sb.AppendLine("INSERT INTO DR41_NYUSYU_HD_LOG (")
            WW_sb.AppendLine(" KAISYA_CD, ")
            WW_sb.AppendLine(" DATA_NO, ")
            WW_sb.AppendLine(" SETL_YMD, ")
            WW_sb.AppendLine(" MON_SIMYMD, ")
            WW_sb.AppendLine(" JDATA_NO, ")
            WW_sb.AppendLine(" JYU_NO, ")
            WW_sb.AppendLine(" DEN_YMD, ")
            WW_sb.AppendLine(" DEN_NO, ")

            WW_sb.AppendLine(" DENKU_CD, ")

            WW_sb.AppendLine(" NYUSOUKO_CD, ")
            WW_sb.AppendLine(" SYUSOUKO_CD, ")
            WW_sb.AppendLine(" TAN_CD, ")
            WW_sb.AppendLine(" BUKA_CD, ")
            WW_sb.AppendLine(" JIGYOU_CD, ")

            WW_sb.AppendLine(" TEKI_CD, ")
            WW_sb.AppendLine(" TEKI_NM1, ")
            WW_sb.AppendLine(" TEKI_NM2, ")

            WW_sb.AppendLine(" SYOUNIN, ")
            WW_sb.AppendLine(" CHECK_FL, ")
            WW_sb.AppendLine(" DENH_FL, ")

            WW_sb.AppendLine(" LOG_FL, ")

            WW_sb.AppendLine(" TOTAL_KIN, ")
            WW_sb.AppendLine(" LINE_CNT, ")

            WW_sb.AppendLine(" MNT_PG_ID, ")
            WW_sb.AppendLine(" MNT_PC_NM, ")
            WW_sb.AppendLine(" TRK_YMD, ")
            WW_sb.AppendLine(" MNT_YMD, ")
            WW_sb.AppendLine(" CHG_YMD, ")
            WW_sb.AppendLine(" INPMAN, ")
            WW_sb.AppendLine(" CNTER ")
            WW_sb.AppendLine(") ")

            ' The values come from the stored row, not from the caller's structure, so the log
            ' records exactly what the earlier writes left in the table.
            WW_sb.AppendLine("SELECT ")

            WW_sb.AppendLine(" NSH.KAISYA_CD, ")
            WW_sb.AppendLine(" NSH.DATA_NO, ")
            WW_sb.AppendLine(" NSH.SETL_YMD, ")
            WW_sb.AppendLine(" NSH.MON_SIMYMD, ")
            WW_sb.AppendLine(" NSH.JDATA_NO, ")
            WW_sb.AppendLine(" NSH.JYU_NO, ")
            WW_sb.AppendLine(" NSH.DEN_YMD, ")
            WW_sb.AppendLine(" NSH.DEN_NO, ")

            WW_sb.AppendLine(" NSH.DENKU_CD, ")

            WW_sb.AppendLine(" NSH.NYUSOUKO_CD, ")
            WW_sb.AppendLine(" NSH.SYUSOUKO_CD, ")
            WW_sb.AppendLine(" NSH.TAN_CD, ")
            WW_sb.AppendLine(" NSH.BUKA_CD, ")
            WW_sb.AppendLine(" NSH.JIGYOU_CD, ")

            WW_sb.AppendLine(" NSH.TEKI_CD, ")
            WW_sb.AppendLine(" NSH.TEKI_NM1, ")
            WW_sb.AppendLine(" NSH.TEKI_NM2, ")

            WW_sb.AppendLine(" NSH.SYOUNIN, ")
            WW_sb.AppendLine(" NSH.CHECK_FL, ")
            WW_sb.AppendLine(" NSH.DENH_FL, ")

            ' LOG_FL is the log kind converted to text and written as a quoted literal.
            WW_sb.AppendLine(" '" & CType(PI_LogKbn, String) & "', ")


            WW_sb.AppendLine(" NSH.TOTAL_KIN, ")
            WW_sb.AppendLine(" NSH.LINE_CNT, ")

            ' MNT_PG_ID and MNT_PC_NM are set for this write instead of being copied from the row,
            ' unlike the body log, which copies them.
            WW_sb.AppendLine(" 'D61', ")

            WW_sb.AppendLine(" N'" & EscapeSqlText(FK01.gstrTanmatuName) & "', ")
            ' The original registration time is kept, while MNT_YMD and CHG_YMD take the time of
            ' this change.
            WW_sb.AppendLine(" NSH.TRK_YMD, ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_MntYmd) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_MntYmd) & "', ")

            'LOG区分が削除の場合、更新者ID(INPMAN)はログインユーザーIDとする。
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                ' For a delete, the log names the logged-in user as INPMAN; for inserts and
                ' updates it keeps the INPMAN stored in the row.
                WW_sb.AppendLine(" '" & EscapeSqlText(FK01.gstrInpMan) & "', ")
            Else
                WW_sb.AppendLine(" NSH.INPMAN, ")
            End If

            WW_sb.AppendLine(" NSH.CNTER ")

            WW_sb.AppendLine("FROM ")
            WW_sb.AppendLine(" D41_NYUSYU_HD AS NSH ")
            WW_sb.AppendLine("WHERE ")
            WW_sb.AppendLine(" NSH.DATA_NO = " & PI_DataNo & " AND ")
            WW_sb.AppendLine(" NSH.KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' ")

            WW_RtnSts = m_Com01.RunSql(WW_sb.ToString(), 0)

            Select Case WW_RtnSts
                Case Com01Def.Com01Err.LockErr

                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf _
                             & "(入出庫履歴データヘッダ　" & _
                             "データNo[" & PI_DataNo & "]　" & _
                             "更新日時[" & PI_MntYmd & "])"

                    Exit Try

                Case Com01Def.Com01Err.PrKeyErr

                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                             & "(入出庫履歴データヘッダ　" & _
                             "データNo[" & PI_DataNo & "]　" & _
                             "更新日時[" & PI_MntYmd & "])"

                    Exit Try

                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "入出庫履歴データヘッダの追加に失敗しました。" & vbCrLf _
                             & "(入出庫履歴データヘッダ　" & _
                             "データNo[" & PI_DataNo & "]　" & _
                             "更新日時[" & PI_MntYmd & "])"
                    Exit Try

            End Select

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        End Try

        Return WW_RtnCd

    End Function

#End Region

#Region "入出庫履歴データボディの更新処理："

    ''' <summary>
    ''' Copies every body row of one data number into DR42_NYUSYU_BD_LOG with one INSERT…SELECT, so
    ''' a slip with no body rows produces no log rows. Returns the Ok status or -255 with a message.
    ''' </summary>
    Public Function Insert_DR42_NYUSYU_BD_LOG_All(ByVal PI_KaisyaCd As String _
                                                , ByVal PI_DataNo As Integer _
                                                , ByVal PI_LogKbn As FKDef.genmLogKbn _
                                                , ByVal PI_MntYmd As String _
                                                , ByRef PO_ErrMsg As String _
                                                ) As Integer

        Dim WW_RtnCd As Integer
        Dim WW_RtnSts As Com01Def.Com01Err
        Dim WW_sb As New StringBuilder

        WW_RtnCd = -255
        Try

            '初期処理
            PO_ErrMsg = ""

            WW_sb.Length = 0

            WW_sb.AppendLine("INSERT INTO DR42_NYUSYU_BD_LOG (")
            WW_sb.AppendLine(" KAISYA_CD, ")
            WW_sb.AppendLine(" DATA_NO, ")
            WW_sb.AppendLine(" MEI_SEQ, ")
            WW_sb.AppendLine(" LINE_NO, ")

            WW_sb.AppendLine(" DENKU_CD, ")

            WW_sb.AppendLine(" JDATA_NO, ")
            WW_sb.AppendLine(" JYU_NO, ")

            WW_sb.AppendLine(" HIN_CD, ")
            WW_sb.AppendLine(" HIN_NM1, ")
            WW_sb.AppendLine(" KIKAKU, ")
            WW_sb.AppendLine(" SOUKO_CD, ")
            WW_sb.AppendLine(" HIN_SYU_CD, ")
            WW_sb.AppendLine(" BIKOU, ")

            WW_sb.AppendLine(" KAZEI_CD, ")
            WW_sb.AppendLine(" SUR, ")
            WW_sb.AppendLine(" TANI_NM, ")
            WW_sb.AppendLine(" TANKA, ")
            WW_sb.AppendLine(" KIN, ")
            WW_sb.AppendLine(" ZEIOFF, ")
            WW_sb.AppendLine(" ZEI, ")

            WW_sb.AppendLine(" CHECK_MK, ")

            WW_sb.AppendLine(" MNT_PG_ID, ")
            WW_sb.AppendLine(" MNT_PC_NM, ")
            WW_sb.AppendLine(" TRK_YMD, ")
            WW_sb.AppendLine(" MNT_YMD, ")
            WW_sb.AppendLine(" CHG_YMD, ")
            WW_sb.AppendLine(" INPMAN, ")
            WW_sb.AppendLine(" CNTER ")
            WW_sb.AppendLine(") ")

            WW_sb.AppendLine("SELECT ")
            WW_sb.AppendLine(" NSB.KAISYA_CD, ")
            WW_sb.AppendLine(" NSB.DATA_NO, ")
            WW_sb.AppendLine(" NSB.MEI_SEQ, ")
            WW_sb.AppendLine(" NSB.LINE_NO, ")


            WW_sb.AppendLine(" NSB.DENKU_CD, ")

            WW_sb.AppendLine(" NSB.JDATA_NO, ")
            WW_sb.AppendLine(" NSB.JYU_NO, ")

            WW_sb.AppendLine(" NSB.HIN_CD, ")
            WW_sb.AppendLine(" NSB.HIN_NM1, ")
            WW_sb.AppendLine(" NSB.KIKAKU, ")
            WW_sb.AppendLine(" NSB.SOUKO_CD, ")
            WW_sb.AppendLine(" NSB.HIN_SYU_CD, ")
            WW_sb.AppendLine(" NSB.BIKOU, ")

            WW_sb.AppendLine(" NSB.KAZEI_CD, ")
            WW_sb.AppendLine(" NSB.SUR, ")
            WW_sb.AppendLine(" NSB.TANI_NM, ")
            WW_sb.AppendLine(" NSB.TANKA, ")
            WW_sb.AppendLine(" NSB.KIN, ")
            WW_sb.AppendLine(" NSB.ZEIOFF, ")
            WW_sb.AppendLine(" NSB.ZEI, ")
            WW_sb.AppendLine(" NSB.CHECK_MK, ")

            ' Body logs keep the program id and terminal name stored on each row, unlike the
            ' header log, which writes the current ones.
            WW_sb.AppendLine(" NSB.MNT_PG_ID, ")
            WW_sb.AppendLine(" NSB.MNT_PC_NM, ")
            WW_sb.AppendLine(" NSB.TRK_YMD, ")

            WW_sb.AppendLine(" '" & EscapeSqlText(PI_MntYmd) & "', ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_MntYmd) & "', ")

            'LOG区分が削除の場合、更新者ID(INPMAN)はログインユーザーIDとする。
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                ' Same INPMAN rule as the header log: the logged-in user for deletes, and the
                ' row's own INPMAN otherwise.
                WW_sb.AppendLine(" '" & EscapeSqlText(FK01.gstrInpMan) & "', ")
            Else
                WW_sb.AppendLine(" NSB.INPMAN, ")

            End If

            WW_sb.AppendLine(" NSB.CNTER ")
            WW_sb.AppendLine("FROM ")
            WW_sb.AppendLine(" D42_NYUSYU_BD AS NSB ")
            WW_sb.AppendLine("WHERE ")
            ' Every body row of this data number is copied, whatever its mark in the caller's
            ' structure.
            WW_sb.AppendLine(" NSB.DATA_NO = " & PI_DataNo & " AND ")
            WW_sb.AppendLine(" NSB.KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' ")

            WW_RtnSts = m_Com01.RunSql(WW_sb.ToString(), 0)

            Select Case WW_RtnSts
                Case Com01Def.Com01Err.LockErr

                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf _
                             & "(入出庫履歴データボディ　" & _
                             "データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"

                    Exit Try

                Case Com01Def.Com01Err.PrKeyErr

                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                             & "(入出庫履歴データボディ　" & _
                             "データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"

                    Exit Try

                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "入出庫履歴データボディの追加に失敗しました。" & vbCrLf _
                             & "(入出庫履歴データボディ　" & _
                             "データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Try

            End Select

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        End Try

        Return WW_RtnCd

    End Function

#End Region

#Region "倉庫商品累計の更新："

    ''' <summary>
    ''' Posts one slip's item movements into R31_SOUKO_HIN with a single INSERT…SELECT. Body rows of
    ''' PI_DataNo are joined to their header, slip code and item master, filtered to stock-managed
    ''' items, grouped by item and summed; each group becomes one row with signed quantity and
    ''' amount. For code 714 the warehouse, slip code and signs come from each body row; for other
    ''' codes they come from the arguments.
    ''' </summary>
    Private Function Insert_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String _
                                         , ByVal PI_DataNo As Integer _
                                         , ByVal PI_SoukoCd As String _
                                         , ByVal PI_DenkuCd As String _
                                         , ByVal PI_SurFugo As Integer _
                                         , ByVal PI_ZaikFugo As Integer _
                                         , ByVal PI_MntYmd As String _
                                         , ByRef PO_ErrMsg As String _
                                         ) As Integer

        Dim WW_RtnCd As Integer
        Dim WW_RtnSts As Com01Def.Com01Err
        Dim WW_sb As New StringBuilder

        WW_RtnCd = -255
        Try

            '初期処理
            PO_ErrMsg = ""

            WW_sb.Length = 0
            WW_sb.AppendLine("INSERT INTO R31_SOUKO_HIN (")
            WW_sb.AppendLine(" KAISYA_CD, ")
            WW_sb.AppendLine(" SOUKO_CD, ")
            WW_sb.AppendLine(" HIN_CD, ")
            WW_sb.AppendLine(" DEN_YMD, ")
            WW_sb.AppendLine(" INOUT_YMD, ")

            WW_sb.AppendLine(" DEN_BNR_CD, ")

            WW_sb.AppendLine(" DATA_NO, ")

            WW_sb.AppendLine(" DENKU_CD, ")

            WW_sb.AppendLine(" HIN_SYU_CD, ")

            WW_sb.AppendLine(" SUR, ")
            WW_sb.AppendLine(" ZEIOFF, ")
            WW_sb.AppendLine(" MNT_PG_ID, ")
            WW_sb.AppendLine(" MNT_PC_NM, ")
            WW_sb.AppendLine(" TRK_YMD, ")
            WW_sb.AppendLine(" MNT_YMD, ")
            WW_sb.AppendLine(" INPMAN ")
            WW_sb.AppendLine(") ")
            WW_sb.AppendLine("SELECT ")
            WW_sb.AppendLine(" D41.KAISYA_CD, ")

            ' Code 714 keeps each body row's own warehouse, while other codes post every item into
            ' the single warehouse passed in.
            If PI_DenkuCd = "714" Then
                WW_sb.AppendLine(" D42.SOUKO_CD, ")
            Else
                WW_sb.AppendLine(" '" & EscapeSqlText(PI_SoukoCd) & "' AS SOUKO_CD, ")
            End If

            WW_sb.AppendLine(" D42.HIN_CD, ")
            WW_sb.AppendLine(" D41.DEN_YMD, ")
            WW_sb.AppendLine(" D41.DEN_YMD AS INOUT_YMD, ")
            ' The first character of the code becomes the slip class ("711" gives "7"), and
            ' Delete_R31_SOUKO_HIN uses that value to find this slip's postings.
            WW_sb.AppendLine(" '" & EscapeSqlText(Left(PI_DenkuCd, 1)) & "' AS DEN_BNR_CD, ")
            WW_sb.AppendLine(" D41.DATA_NO, ")

            If PI_DenkuCd = "714" Then
                WW_sb.AppendLine(" D42.DENKU_CD AS DENKU_CD, ")
            Else
                WW_sb.AppendLine(" '" & EscapeSqlText(PI_DenkuCd) & "' AS DENKU_CD, ")

            End If

            ' HIN_SYU_CD is written as an empty string for every posting.
            WW_sb.AppendLine(" '' AS HIN_SYU_CD, ")

            If PI_DenkuCd = "714" Then
                ' For 714, the signs are the C06_DENKU values of each body row's own slip code,
                ' taken from the join.
                WW_sb.AppendLine(" (SUM(D42.SUR) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS SUR, ")
                WW_sb.AppendLine(" (SUM(D42.RECALC_ZEIOFF) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS ZEIOFF, ")
            Else
                ' The signs are written into the SQL as numbers. Example: an item with two rows of
                ' quantity 3 and 2, posted with quantity sign 1 and stock sign -1, gives SUR = 5 ×
                ' 1 × -1 = -5.
                WW_sb.AppendLine(" (SUM(D42.SUR) * " & PI_SurFugo & " * " & PI_ZaikFugo & ") AS SUR, ")
                WW_sb.AppendLine(" (SUM(D42.RECALC_ZEIOFF) * " & PI_SurFugo & " * " & PI_ZaikFugo & ") AS ZEIOFF, ")
            End If


            WW_sb.AppendLine(" 'D61', ")
            WW_sb.AppendLine(" N'" & EscapeSqlText(FK01.gstrTanmatuName) & "', ")

            WW_sb.AppendLine(" '" & EscapeSqlText(PI_MntYmd) & "' AS TRK_YMD, ")
            WW_sb.AppendLine(" '" & EscapeSqlText(PI_MntYmd) & "' AS MNT_YMD, ")
            WW_sb.AppendLine(" '" & EscapeSqlText(FK01.gstrInpMan) & "' AS INPMAN ")
            WW_sb.AppendLine("FROM ")
            WW_sb.AppendLine(" D41_NYUSYU_HD AS D41 ")

            ' The inner query limits rows to PI_DataNo and the company before the join. It is
            ' aliased D42, so the outer query and the joins below refer to its columns, including
            ' RECALC_ZEIOFF.
            WW_sb.AppendLine(" INNER JOIN ( ")
            WW_sb.AppendLine("")

            WW_sb.AppendLine("/* ↓ 端数処理前の税抜金額を再計算した入出庫ボディの結果セット ↓ */ ")
            WW_sb.AppendLine("SELECT")
            If PI_DenkuCd = "714" Then
                WW_sb.AppendLine(" D42.KAISYA_CD, D42.DATA_NO, D42.HIN_CD, D42.DENKU_CD,D42.SOUKO_CD, ")
            Else
                WW_sb.AppendLine(" D42.KAISYA_CD, D42.DATA_NO, D42.HIN_CD, D42.DENKU_CD, ")

            End If
            WW_sb.AppendLine(" D42.SUR, ")
            WW_sb.AppendLine(" (CASE ")
            ' The amount is quantity times unit price unless either is zero, in which case the
            ' stored ZEIOFF is used. For example, SUR 3 and TANKA 120.5 give 361.5, while SUR 0
            ' with ZEIOFF 500 gives 500.
            WW_sb.AppendLine("   WHEN ((D42.SUR = 0) OR (D42.TANKA = 0)) THEN D42.ZEIOFF ")
            WW_sb.AppendLine("   ELSE (D42.SUR * D42.TANKA) ")
            WW_sb.AppendLine("  END) AS RECALC_ZEIOFF ")
            WW_sb.AppendLine("FROM ")
            WW_sb.AppendLine(" D42_NYUSYU_BD AS D42 ")
            WW_sb.AppendLine("WHERE ")
            WW_sb.AppendLine(" D42.DATA_NO = " & PI_DataNo & " AND ")
            WW_sb.AppendLine(" D42.KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' ")
            WW_sb.AppendLine("/* ↑ 端数処理前の税抜金額を再計算した入出庫ボディの結果セット ↑ */ ")

            WW_sb.AppendLine("")

            WW_sb.AppendLine(" ) AS D42 ON ")
            WW_sb.AppendLine("  (D41.KAISYA_CD = D42.KAISYA_CD AND ")
            WW_sb.AppendLine("   D41.DATA_NO = D42.DATA_NO) ")

            ' An inner join on the body row's own slip code, so rows whose code is missing from
            ' C06_DENKU are left out; the filter below also drops codes whose signs are zero.
            WW_sb.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            WW_sb.AppendLine("  (D42.KAISYA_CD = C06.KAISYA_CD AND ")
            WW_sb.AppendLine("   D42.DENKU_CD = C06.DENKU_CD) ")
            ' An inner join to the item master, so items absent from M52_HIN are never posted.
            WW_sb.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            WW_sb.AppendLine("  (D42.KAISYA_CD = M52.KAISYA_CD AND ")
            WW_sb.AppendLine("   D42.HIN_CD = M52.HIN_CD) ")

            WW_sb.AppendLine("WHERE ")
            WW_sb.AppendLine(" D41.DATA_NO = " & PI_DataNo & " AND ")
            ' Rows with a blank item code are skipped, and RTRIM makes an all-space code count as
            ' blank.
            WW_sb.AppendLine(" RTRIM(D42.HIN_CD) <> '' AND ")
            WW_sb.AppendLine(" C06.SUR_FUGO <> 0 AND ")
            WW_sb.AppendLine(" C06.ZAIK_FUGO <> 0 AND ")
            ' Only items whose ZAIKO_YOUHI equals the Need value are posted; that value is written
            ' into the SQL as the enum's integer.
            WW_sb.AppendLine(" M52.ZAIKO_YOUHI = " & CType(FKDef.genmZaikoYouhi.Need, Integer) & " AND ")
            WW_sb.AppendLine(" D41.KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' ")

            ' Grouping by item, and for 714 also by slip code and warehouse, turns several rows of
            ' one item into a single posting with summed quantity and amount.
            WW_sb.AppendLine("GROUP BY ")
            WW_sb.AppendLine(" D41.KAISYA_CD, ")
            If PI_DenkuCd = "714" Then
                WW_sb.AppendLine(" D42.DENKU_CD, ")
                WW_sb.AppendLine(" D42.SOUKO_CD, ")
            End If

            WW_sb.AppendLine(" D42.HIN_CD, ")
            WW_sb.AppendLine(" D41.DEN_YMD, ")
            WW_sb.AppendLine(" D41.DATA_NO, ")
            ' The C06 signs are part of the grouping, so rows of one item whose body slip codes
            ' carry different signs form separate groups.
            WW_sb.AppendLine(" C06.SUR_FUGO, C06.ZAIK_FUGO ")

            ' Grouping and sign multiplication both happen inside the database; only the status
            ' comes back to decide the result.
            WW_RtnSts = m_Com01.RunSql(WW_sb.ToString(), 0)

            Select Case WW_RtnSts
                Case Com01Def.Com01Err.LockErr

                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf _
                              & "(倉庫商品累計　" & _
                              "入出庫データNo[" & PI_DataNo & "])"

                    Exit Try

                Case Com01Def.Com01Err.PrKeyErr

                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                             & "(倉庫商品累計　" & _
                             "入出庫データNo[" & PI_DataNo & "])"

                    Exit Try

                Case Com01Def.Com01Err.Ok

                Case Else

                    PO_ErrMsg = "倉庫商品累計の追加に失敗しました。" & vbCrLf _
                             & "(倉庫商品累計　" & _
                             "入出庫データNo[" & PI_DataNo & "])"
                    Exit Try

            End Select

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        End Try

        Return WW_RtnCd

    End Function

    ''' <summary>
    ''' Removes every movement of this data number with slip class '7' for the company, as posted by
    ''' Insert_R31_SOUKO_HIN. A slip with no postings still returns the Ok status, because the row
    ''' count is not checked.
    ''' </summary>
    Private Function Delete_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String _
                                        , ByVal PI_DataNo As Integer _
                                        , ByRef PO_ErrMsg As String _
                                         ) As Integer

        Dim WW_RtnCd As Integer
        Dim WW_RtnSts As Com01Def.Com01Err
        '初期処理
        Dim WW_sb As New StringBuilder

        WW_RtnCd = -255
        Try
            PO_ErrMsg = ""

            WW_sb.Length = 0
            WW_sb.AppendLine("DELETE FROM R31_SOUKO_HIN ")
            WW_sb.AppendLine("WHERE ")
            ' '7' matches the first character of every code this class posts (710 to 714), so one
            ' delete removes all of a slip's postings, including both legs of a 710 posting.
            WW_sb.AppendLine(" DEN_BNR_CD = '7' AND ")
            WW_sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            WW_sb.AppendLine(" KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' ")

            WW_RtnSts = m_Com01.RunSql(WW_sb.ToString(), 0)

            Select Case WW_RtnSts
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"

                    PO_ErrMsg &= vbCrLf _
                              & "(倉庫商品累計　" & _
                              "入出庫データNo[" & PI_DataNo & "])"

                    Exit Try
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "倉庫商品累計の更新に失敗しました。"

                    PO_ErrMsg &= vbCrLf _
                              & "(倉庫商品累計　" & _
                              "入出庫データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            WW_RtnCd = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        End Try

        Return WW_RtnCd

    End Function

#End Region

End Class
