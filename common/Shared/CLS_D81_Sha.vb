Option Strict Off
Option Explicit On

Imports System.Text
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

''' <summary>
''' <para>クラス名        : CLS_D81_Sha</para>
''' <para>クラス概要      : 支払データ(D81,D82)へのアクセスを担います。</para>
''' <para>作成日          : 2020/04/16</para>
''' <para>更新履歴        : </para>
''' </summary>
''' <remarks></remarks>
Public Class CLS_D81_Sha

    ''' <summary>クラス名(privateメンバ変数)</summary>
    Private Const C_CLASS_NAME As String = "CLS_D81_Sha"

    ''' <summary>自クラス内で使うCom01クラスインスタンス</summary>
    Private m_Com01 As Com01

    ''' <summary>読み込み着目条件</summary>
    Public m_Joken As gtypSearch

    ''' <summary>処理モードを表す列挙体</summary>
    Public Enum enmKouSiji As Integer
        ''' <summary>
        ''' Del, Skip, Add and Upd are read at two levels. WriteFromList switches on a header's
        ''' KousinSiji to insert, update or delete a whole slip. InsertOneDenpyo and UpdateOneDenpyo
        ''' switch on each body line's KousinSiji. Skip is the value both Initialize methods set,
        ''' and it matches no branch in either switch. Records loaded by GetOneDenpyo or
        ''' GetDenpyoLst are therefore written back only after the caller changes this marker.
        ''' </summary>
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum

    ''' <summary>支払データ、現場データの読み込み条件</summary>
    Structure gtypSearch
        ''' <summary>
        ''' MakeSqlRead turns each field of this filter into one WHERE condition. A zero DataNo
        ''' bound or an empty string leaves that condition out, so an Initialize-d filter selects
        ''' every slip of the current company. From/To pairs are inclusive, and either side may be
        ''' set alone. For example, DataNo_Fr = 100 with DataNo_To = 0 reads every slip whose
        ''' DATA_NO is 100 or more.
        ''' </summary>
        Dim DataNo_Fr        As Integer       '支払データNo(From)
        Dim DataNo_To        As Integer       '支払データNo(To)
        Dim DenNo_Fr         As String        '伝票No(From)
        Dim DenNo_To         As String        '伝票No(To)
        Dim SihskCd          As String        '支払先コード
        Dim SirskCd          As String        '仕入先コード
        Dim TanCd            As String        '担当者コード
        Dim DenYmd_Fr        As String        '伝票日付(From)
        Dim DenYmd_To        As String        '伝票日付(To)
        Dim MstSihskCd       As String        '仕入先マスタ.支払先コード
        ''' <summary>
        ''' Only a lower bound exists for this field. MakeSqlRead passes the value through
        ''' Com06.Com06_DDto99 and then compares the result with SH.SIME_YMD using &gt;=.
        ''' </summary>
        Dim SimeYmd_Fr       As String        '処理月・締日
        Dim Inpman           As String        '入力ＭＡＮ

        ''' <summary>
        ''' When this is non-empty, its text replaces the whole default ORDER BY list as given,
        ''' including the LINE_NO ordering of body rows. GetDenpyoLst starts a new list entry
        ''' whenever DATA_NO changes between consecutive rows. A custom order must therefore keep
        ''' the rows of one slip adjacent, or that slip is split into several list entries.
        ''' </summary>
        Dim OrderBy          As String        '２次ソートキー

        ''' <summary>変数初期化</summary>
        Sub Initialize()
            Me.DataNo_Fr = 0
            Me.DataNo_To = 0
            Me.DenNo_Fr = ""
            Me.DenNo_To = ""
            Me.SihskCd = ""
            Me.SirskCd = ""
            Me.TanCd = ""
            Me.DenYmd_Fr = ""
            Me.DenYmd_To = ""
            Me.MstSihskCd = ""
            Me.SimeYmd_Fr = ""
            Me.Inpman = ""

            Me.OrderBy = ""
        End Sub
    End Structure

    ''' <summary>支払データの内の１つの明細行分のデータ</summary>
    ''' <remarks>表示用に預る名称データも併せて保持</remarks>
    Structure gtypShaBd
        ''' <summary>
        ''' In this class DelChk is read only when Insert_D81_SHA_HD and Update_D81_SHA_HD compute
        ''' TOTAL_KIN and LINE_CNT. A True line is left out of both. Removing the stored row is
        ''' driven by KousinSiji = Del, not by this flag.
        ''' </summary>
        Dim DelChk            As Boolean                'True時はDBから削除

        ''' <summary>
        ''' Update_D82_SHA_BD and Delete_D82_SHA_BD find the stored line by DATA_NO plus this value.
        ''' It must keep the value that was read for those calls to hit the right row. It is also
        ''' the value SetToStructBd uses to raise the header's Max_MEI_SEQ.
        ''' </summary>
        Dim MEI_SEQ           As Integer            '明細内Seq
        ''' <summary>
        ''' This is the display order of the line. The default read query sorts body rows by it, so
        ''' Bd comes back in LINE_NO order. Updates still locate the row by MEI_SEQ, so LINE_NO may
        ''' be changed freely.
        ''' </summary>
        Dim LINE_NO           As Integer            '指定した順番
        Dim DENKU_CD          As String             '伝票区分
        Dim KIN               As Decimal            '金額
        Dim ZEIOFF            As Decimal            '非課税
        Dim ZEI               As Decimal            '消費税額
        Dim KAIK_KIN          As Decimal            '消込金額
        Dim KAIK_ZEIOFF       As Decimal            '消込非課税
        Dim KAIK_ZEI          As Decimal            '消込消費税額
        Dim MIHA_KIN          As Decimal            '未払残高（明細）
        Dim MIHA_ZEIOFF       As Decimal            '未払残非課税（明細）
        Dim MIHA_ZEI          As Decimal            '未払残消費税額（明細）
        Dim KAZEI_CD          As String             '課税区分コード
        Dim ZEIRIT            As Integer            '取得した税率
        Dim TEG_NO            As String             '手形番号
        Dim FUR_YMD           As String             '手形の満期日
        Dim TEG_YMD           As String             '手形の振出日
        Dim KOZA_CD           As String             '口座コード
        Dim BIKOU             As String             '備考
        Dim TOKSK_CD          As String             '特殊仕訳コード
        Dim CHECK_MK          As Integer            'チェックマーク
    
        Dim TRK_YMD           As String         '登録年月日
        Dim MNT_YMD           As String         '変更年月日
        Dim CHG_YMD           As String         '訂正年月日
        Dim INPMAN            As String         '入力ＭＡＮ
        ''' <summary>
        ''' Initialize sets this to -1. SetToStructBd fills it from the Bd_CNTER column.
        ''' Update_D82_SHA_BD raises the stored value by one on each update. No write method in this
        ''' class compares it before writing a line.
        ''' </summary>
        Dim CNTER             As Integer            '変更回数

        ''' <summary>
        ''' Add makes Insert/UpdateOneDenpyo insert the line, Upd updates it by MEI_SEQ, and Del
        ''' deletes that one MEI_SEQ. Skip leaves the stored row untouched. Del-marked lines are
        ''' also excluded from header totals.
        ''' </summary>
        Dim KousinSiji        As enmKouSiji     '行毎の更新指示

        '表示用のマスタ.名称
        Dim DENKU_RM          As String             '伝票区分名称
        Dim KAZEI_RM          As String             '課税区分名称
        Dim KOZA_NM           As String             '口座名称
        ''' <summary>
        ''' This is filled from ISNULL(KZ.KOZA_SYU, 0), so a line whose KOZA_CD has no account
        ''' master row reads back as 0.
        ''' </summary>
        Dim KOZA_SYU          As genmKozaSyu        '口座種類
        Dim TOKSK_RM          As String             '特殊仕訳名称

        ''' <summary>初期化メソッド</summary>
        Sub Initialize()
            ' Initialize returns a line to the state of a new, unsaved line. KousinSiji becomes
            ' Skip, so nothing is written for it until the caller marks it. CNTER becomes -1 and
            ' the amounts become 0.
            Me.DelChk = False
            Me.MEI_SEQ = 0
            Me.LINE_NO = 0
            Me.DENKU_CD = ""
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.ZEI = 0
            Me.KAIK_KIN = 0
            Me.KAIK_ZEIOFF = 0
            Me.KAIK_ZEI = 0
            Me.MIHA_KIN = 0
            Me.MIHA_ZEIOFF = 0
            Me.MIHA_ZEI = 0
            Me.KAZEI_CD = ""
            Me.ZEIRIT = 0
            Me.TEG_NO = ""
            Me.FUR_YMD = ""
            Me.TEG_YMD = ""
            Me.KOZA_CD = ""
            Me.BIKOU = ""
            Me.TOKSK_CD = ""
            Me.CHECK_MK = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            Me.CNTER = -1
            Me.KousinSiji = enmKouSiji.Skip
            Me.DENKU_RM = ""
            Me.KAZEI_RM = ""
            Me.KOZA_NM = ""
            Me.KOZA_SYU = 0
            Me.TOKSK_RM = ""
        End Sub

        ''' <summary>Deep Copy メソッド</summary>
        Function Clone() As gtypShaBd
            ' Every field of gtypShaBd is a value type or a String. The shallow MemberwiseClone
            ' therefore already yields a line whose later changes do not reach the source.
            ' gtypShaHd.Clone relies on this for each body line.
            Return MemberwiseClone()
        End Function
    End Structure

    ''' <summary>支払データの内の１つのヘッダーデータ</summary>
    ''' <remarks>表示用に預る名称データ(仕入先、担当者、業種、入力ＭＡＮ)も併せて保持</remarks>
    Structure gtypShaHd
        ''' <summary>
        ''' One slip holds the D81_SHA_HD columns, its body lines in Bd, display names taken from
        ''' master joins, and two version counters for the optimistic checks. Because this is a
        ''' Structure, assigning it or adding it to a list copies the fields. The Bd field of the
        ''' copy still refers to the same List object until Initialize or Clone gives one side a new
        ''' list.
        ''' </summary>
        Dim KAISYA_CD         As String         '会社コード
        ''' <summary>
        ''' Initialize sets this to 0. InsertOneDenpyo always overwrites it with the number returned
        ''' by FK01.FK01_GetSaiban, so a value set by the caller before an insert is not stored.
        ''' Lock, update, delete, history and aggregate methods locate rows by this value together
        ''' with KAISYA_CD.
        ''' </summary>
        Dim DATA_NO           As Integer        'データNo
        Dim SETL_YMD          As String         '決済日付
        Dim MON_SIMYMD        As String         '月締年月日
        ''' <summary>
        ''' Before every insert, update and delete, this value is compared as a String against
        ''' FK01.gunyINP_MIN_YMD and FK01.gunyINP_MAX_YMD. It must use the same fixed-width format
        ''' as those bounds for string order to match date order.
        ''' </summary>
        Dim DEN_YMD           As String         '伝票年月日
        ''' <summary>
        ''' InsertOneDenpyo replaces this with the numbered value unless the numbering method is
        ''' genmSaibanHou.Nyuryoku. In that mode the value entered by the caller is stored as it is.
        ''' </summary>
        Dim DEN_NO            As Integer        '伝票番号
        Dim SIHSK_CD          As String         '支払先コード
        Dim SIRSK_CD          As String         '仕入先コード
        Dim TAN_CD            As String         '担当者コード
        Dim BUKA_CD           As String         '部課コード
        Dim JIGYOU_CD         As String         '事業所コード
        Dim SIME_YMD          As String         '処理月・締日
        Dim SHADEN_SYU_FL     As genmNyuShaDenSyuFl '伝票種類フラグ
        Dim TEKI_CD           As String         '摘要コード
        Dim TEKI_NM1          As String         '摘要名
        Dim TEKI_NM2          As String         '摘要名
        Dim CHECK_FL          As Integer        'チェックフラグ
        Dim DENH_FL           As Integer        '伝表発行フラグ
        Dim TENSO_FL          As genmTensoFl    '転送フラグ
        Dim SIH_FL            As genmShaFl      '支払フラグ
        Dim FB_FL             As Integer        'ＦＢ作成フラグ
        Dim FILE_PATH         As String         'ファイルパス
        Dim TRK_YMD           As String         '登録年月日
        Dim MNT_YMD           As String         '変更年月日
        Dim CHG_YMD           As String         '訂正年月日
        Dim INPMAN            As String         '入力ＭＡＮ
        ''' <summary>
        ''' This is the slip's version as read. Lock_D81_SHA_HD compares it with the stored value,
        ''' and Update_D81_SHA_HD adds one to the stored row. After a successful update this field
        ''' is one behind the stored row. A second save of the same structure therefore returns -100
        ''' unless the slip is read again. The Initialize value -1 skips the comparison.
        ''' </summary>
        Dim CNTER             As Integer        '変更回数
        ''' <summary>
        ''' This holds the version of the vendor master row joined at read time. ISNULL makes it -1
        ''' when no master row matched. With -1, Lock_M42_SIRSK skips the version comparison but
        ''' still requires the master row to exist.
        ''' </summary>
        Dim CNTER_Sir         As Integer        '仕入先マスタ.変更回数

        ''' <summary>
        ''' Lines are held in the order the query returned them, which is LINE_NO under the default
        ''' sort. On insert and update, the header's TOTAL_KIN and LINE_CNT are computed from this
        ''' list in memory, not from D82_SHA_BD.
        ''' </summary>
        Dim Bd                As List(Of gtypShaBd)  '支払データ・明細部

        ''' <summary>
        ''' WriteFromList reads this to decide the operation for the whole slip. Add leads to
        ''' InsertOneDenpyo, Upd to UpdateOneDenpyo and Del to DeleteOneDenpyo. Skip makes it pass
        ''' the slip over.
        ''' </summary>
        Dim KousinSiji        As enmKouSiji     '明細行の削除を含めた更新指示
        Dim SIRSK_NM1         As String         '仕入先名
        Dim SIRSK_NM2         As String         '仕入先名
        Dim SIRSK_RM          As String         '仕入先略称
        Dim TAN_RM            As String         '担当者名称
        Dim JIGYOU_RM         As String         '業種名称
        Dim INPMAN_RM         As String         '入力ＭＡＮ名称

        '明細Seq採番のためのワーク変数
        Dim Max_MEI_SEQ       As Integer

        ''' <summary>初期化メソッド</summary>
        Sub Initialize()
            Me.KAISYA_CD = ""
            Me.DATA_NO = 0
            Me.SETL_YMD = ""
            Me.MON_SIMYMD = ""
            Me.DEN_YMD = ""
            Me.DEN_NO = 0
            Me.SIHSK_CD = ""
            Me.SIRSK_CD = ""
            Me.TAN_CD = ""
            Me.BUKA_CD = ""
            Me.JIGYOU_CD = ""
            Me.SIME_YMD = ""
            Me.SHADEN_SYU_FL = genmNyuShaDenSyuFl.Normal
            Me.TEKI_CD = ""
            Me.TEKI_NM1 = ""
            Me.TEKI_NM2 = ""
            Me.CHECK_FL = 0
            Me.DENH_FL = 0
            Me.TENSO_FL = genmTensoFl.Mi
            Me.SIH_FL = genmShaFl.Mi
            Me.FB_FL = 0
            Me.FILE_PATH = ""
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            ' -1 is the value Lock_D81_SHA_HD and Lock_M42_SIRSK treat as "no version supplied". A
            ' freshly initialised header therefore passes both version checks, provided the rows
            ' exist.
            Me.CNTER = -1
            Me.CNTER_Sir = -1

            ' A new List is created rather than the old one being reused. When GetDenpyoLst has
            ' already added a copy of this structure to its result, the re-initialised working
            ' structure starts with its own empty body list. The stored copy keeps the lines it
            ' already collected.
            Me.Bd = New List(Of gtypShaBd)
            Me.Bd.Clear()

            Me.KousinSiji = enmKouSiji.Skip
            Me.SIRSK_NM1 = ""
            Me.SIRSK_NM2 = ""
            Me.SIRSK_RM = ""
            Me.TAN_RM = ""
            Me.JIGYOU_RM = ""
            Me.INPMAN_RM = ""

            Me.Max_MEI_SEQ = 0
        End Sub

        ''' <summary>Deep Copy メソッド</summary>
        Function Clone() As gtypShaHd
            ' MemberwiseClone copies the fields, so rtn.Bd would still point to the source list.
            ' The loop builds two new lists of cloned lines, giving one to the clone and one back
            ' to this instance. Afterwards neither shares a list with the other or with any
            ' earlier plain-assignment copy. Example: a slip with 3 lines ends with the source and
            ' the clone each holding a separate 3-line list.
            Dim rtn As gtypShaHd = MemberwiseClone()
            Dim NewBdList As List(Of gtypShaBd) = New List(Of gtypShaBd)()
            Dim CloneBdList As List(Of gtypShaBd) = New List(Of gtypShaBd)()
            Dim i As Integer

            For i = 0 To Me.Bd.Count - 1
                NewBdList.Add(Me.Bd(i).Clone())
                CloneBdList.Add(Me.Bd(i).Clone())
            Next i
            Me.Bd = NewBdList
            rtn.Bd = CloneBdList

            Return rtn
        End Function
    End Structure

    ''' <summary>仕入消込情報格納回収データ構造定義</summary>
    Structure gtypSirKesi
        ''' <summary>
        ''' This is one row of D36_SIR_KESI, linking a purchase slip line (DATA_NO, MEI_SEQ) to a
        ''' payment slip (SHA_DATA_NO). These three values plus KAISYA_CD form the WHERE clause of
        ''' Update_D36_SIR_KESI and of the four-argument Delete_D36_SIR_KESI.
        ''' </summary>
        Dim KAISYA_CD       As String                 '会社コード
        Dim DATA_NO         As Integer                '仕入データ.データNo
        Dim MEI_SEQ         As Integer                '仕入データ.明細内Seq
        Dim SHA_DATA_NO     As Integer                '支払データNo
        Dim KESI_KIN        As Decimal                '消込金額
        Dim KAIK_KESI_KIN   As Decimal                '回収消込額
        Dim MIHA_KESI_KIN   As Decimal                '未払消込額
        '---------------------------------------------------------------------------------------------
        ' 初期化
        '---------------------------------------------------------------------------------------------
        Sub Initialize()
            Me.KAISYA_CD = ""
            Me.DATA_NO = 0
            Me.MEI_SEQ = 0
            Me.SHA_DATA_NO = 0
            Me.KESI_KIN = 0
            Me.KAIK_KESI_KIN = 0
            Me.MIHA_KESI_KIN = 0
        End Sub
    End Structure

    '-------------------------------------------------------------------------------
    ' 初期処理
    '-------------------------------------------------------------------------------
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Every database call in the class goes through m_Com01, so construction fails at once
        ' with an exception when it is Nothing. m_Joken is then reset, so a GetDenpyoLst call made
        ' without setting conditions reads all slips of the company.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_D81_Sha初期化エラー  PI_Com01がNothingです")
        Else
            Me.m_Com01 = PI_Com01
        End If
        Me.m_Joken.Initialize()
    End Sub

    ''' <summary>
    ''' <para>メソッド名      : GetOneDenpyo</para>
    ''' <para>機能            : 支払データ1件分をS07_DENH_HD変数に読み込む</para>
    ''' <para>引数            : ARG1 - (In)  S07_DENH_HD.DATA_NO</para>
    ''' <para>　　          : ARG2 - (Out) 支払データ1件格納構造体</para>
    ''' <para>　　          : ARG3 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>　　          : ARG4 - (In)  True時、ヘッダだけを処理対象とする。 省略可</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　15 - 指定したデータは既に存在しない
    '''                       　その他マイナス - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetOneDenpyo(PI_DataNo As Integer, ByRef PO_Struct As gtypShaHd, ByRef PO_ErrMsg As String, Optional PI_GetHdOnly As Boolean = False) As Integer
        ' rtn starts at -255 and becomes Ok only after the rows are copied. Any early Exit Try or
        ' caught exception returns -255 with PO_ErrMsg set. The exception is a query result of
        ' Com01Err.Inv, which is returned as the Inv code with PO_ErrMsg left empty.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim strSql As String
        Dim wReader As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '着目条件セット
            With Me.m_Joken
                ' The shared filter m_Joken is overwritten here. Conditions a caller stored for
                ' GetDenpyoLst are lost after this call and must be set again before the next list
                ' read.
                .Initialize()
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
            End With

            ' With PI_GetHdOnly True the query has no body join, so a slip without body lines can
            ' still be read. Otherwise the INNER JOIN to D82_SHA_BD returns no row for such a
            ' slip.
            strSql = MakeSqlRead(PI_GetHdOnly)
            wReader = New DataSet()
            ComRtn = m_Com01.ExecuteAdapter(strSql, wReader, "")

            If ComRtn <> Com01Def.Com01Err.Ok Then
                If ComRtn = Com01Def.Com01Err.Inv Then
                    rtn = Com01Def.Com01Err.Inv
                Else
                    PO_ErrMsg = "支払データの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            With wReader.Tables(0)
                ' Every row repeats the header columns, so the first row fills the header.
                ' SetToStructHd also Initializes PO_Struct, discarding whatever the caller passed
                ' in, including its Bd list. That must happen before the body loop appends lines.
                SetToStructHd(.Rows(0), PO_Struct)

                If PI_GetHdOnly = False Then
                    ' Each joined row is one body line. Example: a slip with three lines returns
                    ' three rows, giving three SetToStructBd calls that append to PO_Struct.Bd and
                    ' leave Max_MEI_SEQ at the largest MEI_SEQ seen.
                    For i As Integer = 0 To .Rows.Count - 1
                        SetToStructBd(.Rows(i), PO_Struct)
                    Next i
                End If
            End With

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            ' The message joins the exception text with the declaring type and name of frame 0 of
            ' a new stack trace. Frame 0 is the method running this Catch block. The same pattern
            ' is repeated in every method of the class.
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        Finally
            Try
                ' Errors during disposal are swallowed so they cannot replace the return code
                ' already decided in the Try block.
                If wReader IsNot Nothing Then
                    wReader.Dispose()
                    wReader = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return rtn
    End Function


    ''' <summary>
    ''' <para>メソッド名      : GetDenpyoLst</para>
    ''' <para>機能            : SQLにより支払データ複数件をListに読み込む</para>
    ''' <para>引数            : ARG1 - (Out) List(Of gtypShaHd)へのポインタ</para>
    ''' <para>　　          : ARG2 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>　　          : ARG3 - (In)  True時、ヘッダだけを処理対象とする。 省略可</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　15 - 対象データが存在しない
    '''                       　その他マイナス - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypShaHd), ByRef PO_ErrMsg As String,
                                  Optional PI_GetHdOnly As Boolean = False) As Integer
        ' Reads every slip matching m_Joken into PO_DataList, one gtypShaHd per DATA_NO. The
        ' filter must be set by the caller beforehand, and GetOneDenpyo overwrites it. Return
        ' codes follow GetOneDenpyo: Ok, the Inv code when nothing matched, or -255 with a
        ' message.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim strSql As String
        Dim wReader As DataSet = Nothing
        Dim wHdStruct As gtypShaHd = Nothing

        Try
            PO_ErrMsg = ""

            ' The list is passed ByRef but is never created here. A Nothing argument returns -255
            ' with a message instead of raising.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "支払データを設定するリストがNothingです"
                Exit Try
            End If
            ' Emptying the list before the query means that a failed query leaves the caller with
            ' an empty list, not entries from an earlier call.
            PO_DataList.Clear()

            strSql = MakeSqlRead(PI_GetHdOnly)
            wReader = New DataSet()
            ComRtn = m_Com01.ExecuteAdapter(strSql, wReader, "")

            If ComRtn <> Com01Def.Com01Err.Ok Then
                If ComRtn = Com01Def.Com01Err.Inv Then
                    rtn = Com01Def.Com01Err.Inv
                Else
                    PO_ErrMsg = "支払データの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            With wReader.Tables(0)

                ' wHdStruct is primed from the first row. The first loop pass therefore sees an
                ' equal DATA_NO and does not push an empty header into the list.
                SetToStructHd(.Rows(0), wHdStruct)

                For i As Integer = 0 To .Rows.Count - 1

                    ' Worked example: rows with DATA_NO 5, 5, 7. Row 0 and row 1 match 5 and add
                    ' lines to slip 5. Row 2 differs, so slip 5 is added and wHdStruct is refilled
                    ' for 7, then gets row 2's line. After the loop, slip 7 is added, giving two
                    ' entries.
                    If CInt(.Rows(i)("DATA_NO")) <> wHdStruct.DATA_NO Then
                        ' Add stores a copy of the structure. The next SetToStructHd runs
                        ' Initialize, which gives wHdStruct a new Bd list. The stored entry
                        ' therefore keeps the lines already collected for its slip.
                        PO_DataList.Add(wHdStruct)
                        SetToStructHd(.Rows(i), wHdStruct)
                    End If
                    If PI_GetHdOnly = False Then
                        SetToStructBd(.Rows(i), wHdStruct)
                    End If
                Next i

                ' The last slip is never closed by a change in DATA_NO, so it is added after the
                ' loop.
                PO_DataList.Add(wHdStruct)
            End With

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        Finally
            Try
                If wReader IsNot Nothing Then
                    wReader.Dispose()
                    wReader = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : MakeSqlRead</para>
    ''' <para>機能            : 支払データ読み込みSQL文字列を作成する</para>
    ''' <para>引数            : ARG1 - (In)  True時、ヘッダだけを処理対象とする。 省略可</para>
    ''' <para>戻り値          : 作成したＳＱＬ文字列</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(Optional PI_GetHdOnly As Boolean = False) As String
        ' Builds one SELECT whose rows pair a header with one body line, repeating the header
        ' columns on each line. With PI_GetHdOnly True, only header columns and header-level joins
        ' are emitted, giving one row per slip. The WHERE clause is built from m_Joken and always
        ' ends with the company test on FK01.gstrKaiCd.
        Dim sb As New StringBuilder()

        sb.Length = 0
        sb.AppendLine("SELECT ")
        sb.AppendLine(" SH.KAISYA_CD, ")
        sb.AppendLine(" SH.DATA_NO, ")
        sb.AppendLine(" SH.SETL_YMD, ")
        sb.AppendLine(" SH.MON_SIMYMD, ")
        sb.AppendLine(" SH.DEN_YMD, ")
        sb.AppendLine(" SH.DEN_NO, ")
        sb.AppendLine(" SH.SIHSK_CD, ")
        sb.AppendLine(" SH.SIRSK_CD, ")
        sb.AppendLine(" SH.TAN_CD, ")
        sb.AppendLine(" SH.BUKA_CD, ")
        sb.AppendLine(" SH.JIGYOU_CD, ")
        sb.AppendLine(" SH.SIME_YMD, ")
        sb.AppendLine(" SH.SHADEN_SYU_FL, ")
        sb.AppendLine(" SH.TEKI_CD, ")
        sb.AppendLine(" SH.TEKI_NM1, ")
        sb.AppendLine(" SH.TEKI_NM2, ")
        sb.AppendLine(" SH.CHECK_FL, ")
        sb.AppendLine(" SH.DENH_FL, ")
        sb.AppendLine(" SH.TENSO_FL, ")
        sb.AppendLine(" SH.SIH_FL, ")
        sb.AppendLine(" SH.FB_FL, ")
        sb.AppendLine(" SH.FILE_PATH, ")
        sb.AppendLine(" SH.TRK_YMD, ")
        sb.AppendLine(" SH.MNT_YMD, ")
        sb.AppendLine(" SH.CHG_YMD, ")
        sb.AppendLine(" SH.INPMAN, ")
        sb.AppendLine(" SH.CNTER, ")

        ' These columns exist only when body lines are requested. SetToStructBd reads them by
        ' name, so it must not be called on rows from a header-only query.
        If PI_GetHdOnly = False Then
            sb.AppendLine(" SB.MEI_SEQ, ")
            sb.AppendLine(" SB.LINE_NO, ")
            sb.AppendLine(" SB.DENKU_CD, ")
            sb.AppendLine(" SB.KIN, ")
            sb.AppendLine(" SB.ZEIOFF, ")
            sb.AppendLine(" SB.ZEI, ")
            sb.AppendLine(" SB.KAIK_KIN, ")
            sb.AppendLine(" SB.KAIK_ZEIOFF, ")
            sb.AppendLine(" SB.KAIK_ZEI, ")
            sb.AppendLine(" SB.MIHA_KIN, ")
            sb.AppendLine(" SB.MIHA_ZEIOFF, ")
            sb.AppendLine(" SB.MIHA_ZEI, ")
            sb.AppendLine(" SB.KAZEI_CD, ")
            sb.AppendLine(" SB.ZEIRIT, ")
            sb.AppendLine(" SB.TEG_NO, ")
            sb.AppendLine(" SB.FUR_YMD, ")
            sb.AppendLine(" SB.TEG_YMD, ")
            sb.AppendLine(" SB.KOZA_CD, ")
            sb.AppendLine(" SB.BIKOU, ")
            sb.AppendLine(" SB.TOKSK_CD, ")
            sb.AppendLine(" SB.CHECK_MK, ")
            ' Body audit columns are aliased with a Bd_ prefix because the header already selects
            ' columns with the same names. SetToStructBd reads these aliases, so renaming either
            ' side breaks the mapping.
            sb.AppendLine(" SB.TRK_YMD AS Bd_TRK_YMD, ")
            sb.AppendLine(" SB.MNT_YMD AS Bd_MNT_YMD, ")
            sb.AppendLine(" SB.CHG_YMD AS Bd_CHG_YMD, ")
            sb.AppendLine(" SB.INPMAN AS Bd_INPMAN, ")
            sb.AppendLine(" SB.CNTER AS Bd_CNTER, ")

            ' ISNULL turns a LEFT JOIN miss into an empty name, so a line whose code has no master
            ' row still loads with a blank display name instead of DBNull.
            sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            sb.AppendLine(" ISNULL(KZH.KAZEI_RM, '') AS KAZEI_RM, ")

            sb.AppendLine(" ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ")
            sb.AppendLine(" ISNULL(KZ.KOZA_SYU, 0) AS KOZA_SYU, ")

            sb.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")

        End If

        sb.AppendLine(" ISNULL(SR.SIRSK_NM1, '') AS SIRSK_NM1, ")
        sb.AppendLine(" ISNULL(SR.SIRSK_NM2, '') AS SIRSK_NM2, ")
        sb.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
        ' A value of -1 here means no vendor master row matched. Lock_M42_SIRSK treats -1 as "skip
        ' the version check".
        sb.AppendLine(" ISNULL(SR.CNTER, -1) AS CNTER_Sir, ")

        sb.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")

        sb.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")

        ' This is the last select item and has no trailing comma. Any column added after it must
        ' add one to this line.
        sb.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")

        sb.AppendLine("FROM ")
        sb.AppendLine(" D81_SHA_HD AS SH ")

        If PI_GetHdOnly = False Then
            '支払データBD
            sb.AppendLine(" INNER JOIN D82_SHA_BD AS SB ON ")
            ' The body join ties lines to the slip by DATA_NO and fixes the line's company to
            ' FK01.gstrKaiCd. The header side is fixed to the same company by the final WHERE
            ' condition.
            sb.AppendLine("   SB.DATA_NO = SH.DATA_NO AND ")
            sb.AppendLine("   SB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            '伝票区分マスタ
            sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            sb.AppendLine("   DK.DENKU_CD = SB.DENKU_CD AND ")
            sb.AppendLine("   DK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            '口座マスタ
            sb.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
            sb.AppendLine("   KZ.KOZA_CD = SB.KOZA_CD AND ")
            sb.AppendLine("   KZ.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            '特殊仕訳マスタ
            sb.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            sb.AppendLine("   TK.TOKSK_CD = SB.TOKSK_CD AND ")
            sb.AppendLine("   TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            '課税区分マスタ
            sb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZH ON ")
            ' The tax category master is matched on its KAZEI column against the line's KAZEI_CD.
            sb.AppendLine("   SB.KAZEI_CD = KZH.KAZEI AND ")
            sb.AppendLine("   SB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        End If

        '仕入先マスタ
        sb.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
        ' The vendor master join is present in both modes because header names, CNTER_Sir and the
        ' MstSihskCd filter all come from it.
        sb.AppendLine("   SR.SIRSK_CD = SH.SIRSK_CD AND ")
        sb.AppendLine("   SR.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        '担当者マスタ
        sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        sb.AppendLine("   TN.TAN_CD = SH.TAN_CD AND ")
        sb.AppendLine("   TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        '事業所マスタ
        sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        sb.AppendLine("   JG.JIGYOU_CD = SH.JIGYOU_CD AND ")
        sb.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        '入力MAN担当者マスタとの突合
        sb.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        ' M29_TANTO is joined twice under different aliases. TN resolves the slip's TAN_CD, and
        ' M29_INP resolves INPMAN into INPMAN_RM, so the two names can differ.
        sb.AppendLine("   M29_INP.TAN_CD = SH.INPMAN AND ")
        sb.AppendLine("   M29_INP.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        '-----WHERE文
        sb.AppendLine("WHERE ")
        With Me.m_Joken
            '支払データNo(From-To)
            If .DataNo_Fr <> 0 Then
                sb.AppendLine(" SH.DATA_NO >= " & .DataNo_Fr & " AND ")
            End If
            If .DataNo_To <> 0 Then
                sb.AppendLine(" SH.DATA_NO <= " & .DataNo_To & " AND ")
            End If

            '伝票No(From-To)
            If .DenNo_Fr <> "" Then
                ' A numeric DenNo is emitted unquoted after CInt. For example, DenNo_Fr = "120"
                ' gives SH.DEN_NO >= 120. Any other text is quoted and left to SQL Server to
                ' convert against the DEN_NO column.
                If IsNumeric(.DenNo_Fr) Then
                    sb.AppendLine(" SH.DEN_NO >= " & CInt(.DenNo_Fr) & " AND ")
                Else
                    sb.AppendLine(" SH.DEN_NO >= '" & SqlEsc(.DenNo_Fr) & "' AND ")
                End If
            End If
            If .DenNo_To <> "" Then
                If IsNumeric(.DenNo_To) Then
                    sb.AppendLine(" SH.DEN_NO <= " & CInt(.DenNo_To) & " AND ")
                Else
                    sb.AppendLine(" SH.DEN_NO <= '" & SqlEsc(.DenNo_To) & "' AND ")
                End If
            End If

            '支払先コード
            If .SihskCd <> "" Then
                sb.AppendLine(" SH.SIHSK_CD = '" & SqlEsc(.SihskCd) & "' AND ")
            End If

            '仕入先コード
            If .SirskCd <> "" Then
                sb.AppendLine(" SH.SIRSK_CD = '" & SqlEsc(.SirskCd) & "' AND ")
            End If

            '担当者コード
            If .TanCd <> "" Then
                sb.AppendLine(" SH.TAN_CD = '" & SqlEsc(.TanCd) & "' AND ")
            End If

            '伝票日付(From-To)
            If .DenYmd_Fr <> "" Then
                sb.AppendLine(" SH.DEN_YMD >= '" & SqlEsc(.DenYmd_Fr) & "' AND ")
            End If
            If .DenYmd_To <> "" Then
                sb.AppendLine(" SH.DEN_YMD <= '" & SqlEsc(.DenYmd_To) & "' AND ")

            End If

            '仕入先マスタ.支払先コード
            If .MstSihskCd <> "" Then
                ' This tests the vendor master's payee code, not the slip's SIHSK_CD. A slip whose
                ' vendor has no master row has NULL here and is excluded whenever this condition
                ' is set.
                sb.AppendLine(" SR.SIHSK_CD = '" & SqlEsc(.MstSihskCd) & "' AND ")
            End If

            '処理月・締日
            If .SimeYmd_Fr <> "" Then
                ' The value is passed through Com06.Com06_DDto99 before escaping and is used only
                ' as a lower bound.
                sb.AppendLine(" SH.SIME_YMD >= '" & SqlEsc(Com06.Com06_DDto99(.SimeYmd_Fr)) & "' AND ")
            End If

            '入力ＭＡＮ
            If .Inpman <> "" Then
                sb.AppendLine(" SH.INPMAN = '" & SqlEsc(.Inpman) & "' AND ")
            End If

        End With
        ' The company test is the only condition that is always present. It ends the AND chain
        ' started by the optional conditions above.
        sb.AppendLine(" SH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        '-----ORDER BY
        sb.AppendLine("ORDER BY ")
        With Me.m_Joken
            ' The default order puts DATA_NO first and, when lines are included, LINE_NO second.
            ' GetDenpyoLst depends on the DATA_NO grouping, and Bd order follows LINE_NO.
            If .OrderBy = "" Then
                sb.AppendLine(" SH.DATA_NO ASC ")
                If PI_GetHdOnly = False Then
                    sb.AppendLine(" , SB.LINE_NO ASC ")
                End If
            Else
                sb.AppendLine(" " & .OrderBy & " ")
            End If
        End With
        Return sb.ToString
    End Function

    ''' <summary>
    ''' <para>メソッド名      : SetToStructHd</para>
    ''' <para>機能            : 支払データ１件分の読み込んだDELREADの内容を出力構造体にセットする</para>
    ''' <para>引数            : ARG1 - (In)  読み込みデータ</para>
    ''' <para>　　          : ARG2 - (Out) 出力データ</para>
    ''' <para>戻り値          : </para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypShaHd)
        ' Initialize runs first, so fields not read from the row (KousinSiji, Bd, Max_MEI_SEQ)
        ' return to their defaults. The header must therefore be set before lines are added, as
        ' both read methods do.
        PO_Struct.Initialize()
        PO_Struct.KAISYA_CD = PI_dr("KAISYA_CD").ToString.Trim
        ' CInt, CDate and CDec throw when a column is DBNull. The exception is caught by the
        ' calling read method and returned as -255 with the message.
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_Struct.SETL_YMD = PI_dr("SETL_YMD").ToString.Trim
        PO_Struct.MON_SIMYMD = PI_dr("MON_SIMYMD").ToString.Trim
        PO_Struct.DEN_YMD = PI_dr("DEN_YMD").ToString.Trim
        PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_Struct.SIHSK_CD = PI_dr("SIHSK_CD").ToString.Trim
        PO_Struct.SIRSK_CD = PI_dr("SIRSK_CD").ToString.Trim
        PO_Struct.TAN_CD = PI_dr("TAN_CD").ToString.Trim
        PO_Struct.BUKA_CD = PI_dr("BUKA_CD").ToString.Trim
        PO_Struct.JIGYOU_CD = PI_dr("JIGYOU_CD").ToString.Trim
        PO_Struct.SIME_YMD = PI_dr("SIME_YMD").ToString.Trim
        PO_Struct.SHADEN_SYU_FL = CType(PI_dr("SHADEN_SYU_FL"), genmNyuShaDenSyuFl)
        PO_Struct.TEKI_CD = PI_dr("TEKI_CD").ToString.Trim
        PO_Struct.TEKI_NM1 = PI_dr("TEKI_NM1").ToString.Trim
        PO_Struct.TEKI_NM2 = PI_dr("TEKI_NM2").ToString.Trim
        PO_Struct.CHECK_FL = CInt(PI_dr("CHECK_FL"))
        PO_Struct.DENH_FL = CInt(PI_dr("DENH_FL"))
        ' TENSO_FL, SIH_FL and FB_FL are assigned straight from the row's Object value. This
        ' compiles because Option Strict is Off, and the conversion to the enum or Integer happens
        ' at run time.
        PO_Struct.TENSO_FL = PI_dr("TENSO_FL")
        PO_Struct.SIH_FL = PI_dr("SIH_FL")
        PO_Struct.FB_FL = PI_dr("FB_FL")
        PO_Struct.FILE_PATH = PI_dr("FILE_PATH").ToString.Trim
        ' Audit timestamps are formatted with the invariant culture in a fixed yyyy/MM/dd HH:mm:ss
        ' pattern, so the text does not depend on the machine's regional settings.
        PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = PI_dr("INPMAN").ToString.Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))
        ' This is read from the ISNULL alias, so it is -1 when no vendor master matched. That
        ' value later disables the version comparison in Lock_M42_SIRSK.
        PO_Struct.CNTER_Sir = CInt(PI_dr("CNTER_Sir"))
        PO_Struct.SIRSK_NM1 = PI_dr("SIRSK_NM1").ToString.Trim
        PO_Struct.SIRSK_NM2 = PI_dr("SIRSK_NM2").ToString.Trim
        PO_Struct.SIRSK_RM = PI_dr("SIRSK_RM").ToString.Trim
        PO_Struct.TAN_RM = PI_dr("TAN_RM").ToString.Trim
        PO_Struct.JIGYOU_RM = PI_dr("JIGYOU_RM").ToString.Trim
        PO_Struct.INPMAN_RM = PI_dr("INPMAN_RM").ToString.Trim
    End Sub
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypShaHd)
        ' Builds one line from the body and Bd_-aliased columns of the row and appends it to
        ' PO_Struct.Bd. It must follow SetToStructHd for the same slip, because that call creates
        ' the Bd list the line is added to.
        Dim BdStruct As gtypShaBd = Nothing

        ' A fresh line starts with KousinSiji = Skip and DelChk = False. Loaded lines are
        ' therefore not written back unless the caller marks them.
        BdStruct.Initialize()
        BdStruct.MEI_SEQ = CInt(PI_dr("MEI_SEQ"))
        BdStruct.LINE_NO = CInt(PI_dr("LINE_NO"))
        BdStruct.DENKU_CD = PI_dr("DENKU_CD").ToString.Trim
        BdStruct.KIN = CDec(PI_dr("KIN"))
        BdStruct.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        BdStruct.ZEI = CDec(PI_dr("ZEI"))
        BdStruct.KAIK_KIN = CDec(PI_dr("KAIK_KIN"))
        BdStruct.KAIK_ZEIOFF = CDec(PI_dr("KAIK_ZEIOFF"))
        BdStruct.KAIK_ZEI = CDec(PI_dr("KAIK_ZEI"))
        BdStruct.MIHA_KIN = CDec(PI_dr("MIHA_KIN"))
        BdStruct.MIHA_ZEIOFF = CDec(PI_dr("MIHA_ZEIOFF"))
        BdStruct.MIHA_ZEI = CDec(PI_dr("MIHA_ZEI"))
        BdStruct.KAZEI_CD = PI_dr("KAZEI_CD").ToString.Trim
        BdStruct.ZEIRIT = CInt(PI_dr("ZEIRIT"))
        BdStruct.TEG_NO = PI_dr("TEG_NO").ToString.Trim
        BdStruct.FUR_YMD = PI_dr("FUR_YMD").ToString.Trim
        BdStruct.TEG_YMD = PI_dr("TEG_YMD").ToString.Trim
        BdStruct.KOZA_CD = PI_dr("KOZA_CD").ToString.Trim
        BdStruct.BIKOU = PI_dr("BIKOU").ToString.Trim
        BdStruct.TOKSK_CD = PI_dr("TOKSK_CD").ToString.Trim
        BdStruct.CHECK_MK = CInt(PI_dr("CHECK_MK"))
        BdStruct.TRK_YMD = CDate(PI_dr("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        BdStruct.MNT_YMD = CDate(PI_dr("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        BdStruct.CHG_YMD = CDate(PI_dr("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        BdStruct.INPMAN = PI_dr("Bd_INPMAN").ToString.Trim
        BdStruct.CNTER = CInt(PI_dr("Bd_CNTER"))

        BdStruct.DENKU_RM = PI_dr("DENKU_RM").ToString.Trim
        BdStruct.KAZEI_RM = PI_dr("KAZEI_RM").ToString.Trim
        BdStruct.KOZA_NM = PI_dr("KOZA_NM").ToString.Trim
        BdStruct.KOZA_SYU = CType(PI_dr("KOZA_SYU"), genmKozaSyu)
        BdStruct.TOKSK_RM = PI_dr("TOKSK_RM").ToString.Trim

        ' Example: lines with MEI_SEQ 1, 4, 2 leave Max_MEI_SEQ at 4. A slip read header-only
        ' never calls this method and keeps the Initialize value 0.
        If PO_Struct.Max_MEI_SEQ < BdStruct.MEI_SEQ Then
            PO_Struct.Max_MEI_SEQ = BdStruct.MEI_SEQ
        End If

        ' Add stores a copy of the structure. Because the List indexer also returns a copy, later
        ' edits to a line must write the modified structure back to PO_Struct.Bd(i).
        PO_Struct.Bd.Add(BdStruct)
    End Sub


    ''' <summary>
    ''' <para>メソッド名      : WriteFromList</para>
    ''' <para>機能            : ArrayListに準備した支払データを追加、更新、削除する</para>
    ''' <para>引数            : ARG1 - (In)  支払データリストへのポインタ</para>
    ''' <para>　　          : ARG2 - (In)  更新日時</para>
    ''' <para>　　          : ARG3 - (In)  True時、トランザクション開始～終了を行なう</para>
    ''' <para>　　          : ARG4 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>　　          : ARG5 - (Out) 警告時のメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-150 - 更新指示されたデータが既に削除されている
    '''                       　-100 - 更新指示されたデータが既に別処理によって変更されている
    '''                       　その他マイナス - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypShaHd), PI_MntYmd As String, PI_CanCommit As Boolean,
                                  ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        ' Applies each header's KousinSiji in list order. The inner calls always receive False for
        ' their own transaction flag. With PI_CanCommit True, the whole list commits or rolls back
        ' together. With False, the caller owns the transaction and nothing is rolled back here.
        Dim rtn As Integer = -255
        Dim wRtn As Integer
        Dim BeginTiming As Boolean = False

        Try
            PO_ErrMsg = ""

            ' A Nothing or empty list is treated as "nothing to save". It returns Ok without
            ' opening a transaction.
            If PI_HdList Is Nothing Then
                '追加更新データがない場合。
                rtn = Com01Def.Com01Err.Ok
                Exit Try
            End If
            If PI_HdList.Count = 0 Then
                '追加更新データがない場合。
                rtn = Com01Def.Com01Err.Ok
                Exit Try
            End If

            ' BeginTiming records that this method opened a transaction that is not yet committed.
            ' The Finally block uses it to decide on a rollback.
            If PI_CanCommit Then
                '<--- トランザクション開始
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                BeginTiming = True
            End If

            For i As Integer = 0 To PI_HdList.Count - 1
                ' Headers marked Skip match no Case and are passed over. Processing stops at the
                ' first failure. Changes from earlier headers stay in the open transaction until
                ' the Finally rollback, or until the caller's when PI_CanCommit is False.
                Select Case PI_HdList.Item(i).KousinSiji
                    Case enmKouSiji.Add
                        ' InsertOneDenpyo clears PO_SaiWrnMsg on entry, so after several inserts
                        ' only the last insert's numbering warning is returned. Its -150/-100
                        ' results are not copied to rtn, so a conflict during an insert comes back
                        ' as -255 with the message set.
                        wRtn = Me.InsertOneDenpyo(PI_HdList.Item(i), PI_MntYmd, False,
                                                  PO_ErrMsg, PO_SaiWrnMsg)
                        If wRtn <> 0 Then
                            Exit Try
                        End If
                    Case enmKouSiji.Upd
                        wRtn = Me.UpdateOneDenpyo(PI_HdList.Item(i), PI_MntYmd, False, PO_ErrMsg)
                        ' Only the two concurrency codes are forwarded, so the caller can tell
                        ' "already deleted" (-150) from "changed elsewhere" (-100). Every other
                        ' failure returns -255 with PO_ErrMsg from the inner call.
                        If wRtn = -150 OrElse wRtn = -100 Then
                            rtn = wRtn
                            Exit Try
                        ElseIf wRtn <> 0 Then
                            Exit Try
                        End If
                    Case enmKouSiji.Del
                        wRtn = Me.DeleteOneDenpyo(PI_HdList.Item(i), PI_MntYmd, False, PO_ErrMsg)
                        If wRtn = -150 OrElse wRtn = -100 Then
                            rtn = wRtn
                            Exit Try
                        ElseIf wRtn <> 0 Then
                            Exit Try
                        End If

                End Select
            Next i

            If PI_CanCommit Then
                '<--- トランザクション終了
                m_Com01.Commit()
                ' BeginTiming is cleared after Commit so the Finally block does not roll back a
                ' committed transaction.
                BeginTiming = False
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        Finally
            ' This runs on every exit path, including Exit Try on an error code and caught
            ' exceptions. A transaction this method opened and did not commit is rolled back.
            If PI_CanCommit AndAlso BeginTiming Then
                '<--- 例外発生等でトランザクションがコミットされずに抜けてきた場合
                m_Com01.RollBack()
                BeginTiming = False
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : InsertOneDenpyo</para>
    ''' <para>機能            : 支払データを追加する</para>
    ''' <para>引数            : ARG1 - (In)  支払データへのポインタ</para>
    ''' <para>　　          : ARG2 - (In)  更新日時</para>
    ''' <para>　　          : ARG3 - (In)  True時、トランザクション開始～終了を行なう</para>
    ''' <para>　　          : ARG4 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>　　          : ARG5 - (Out) 警告時のメッセージ</para>
    ''' <para>戻り値          :  0 - 正常
    '''                       　-150 - 仕入先マスタが既に削除されている
    '''                       　-100 - 仕入先マスタが既に別処理によって変更されている
    '''                       　その他マイナス - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypShaHd, PI_MntYmd As String,
                                    PI_CanCommit As Boolean, ByRef PO_ErrMsg As String,
                                    ByRef PO_SaiWrnMsg As String) As Integer
        ' Creates one slip in this order: date range check, optional transaction, numbering,
        ' vendor lock, header, Add-marked lines, then the three aggregate tables and optional
        ' history. All later steps are derived from the rows just inserted. PI_HdStruct is ByRef
        ' and keeps the assigned DATA_NO and DEN_NO even if a later step fails.
        Dim rtn As Integer = -255
        Dim SaibanRec As FK01.typSaiban
        Dim wRtn As Integer
        Dim BeginTiming As Boolean = False

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            '<--- 入力可能年月日自・至のチェック
            If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                Exit Try
            End If
            If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                Exit Try
            End If

            If PI_CanCommit Then
                '<--- トランザクション開始
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                BeginTiming = True
            End If

            '採番
            wRtn = FK01.FK01_GetSaiban(True, "3", PI_HdStruct.DEN_YMD, SaibanRec.SAIBANHOU, SaibanRec.DATA_NO,
                                       SaibanRec.DEN_NO, PO_ErrMsg, SaibanRec.MIN_NO, SaibanRec.MAX_NO)
            ' Numbering runs inside the transaction, after the date check. A non-zero result ends
            ' the method with -255 and the message from FK01_GetSaiban. MAX_NO is kept for the
            ' range warning issued after commit.
            If wRtn <> 0 Then
                Exit Try
            End If
            ' DATA_NO is always taken from numbering. DEN_NO is replaced only when the numbering
            ' method is not genmSaibanHou.Nyuryoku, so in that mode the DEN_NO entered by the
            ' caller is stored.
            PI_HdStruct.DATA_NO = SaibanRec.DATA_NO
            If SaibanRec.SAIBANHOU <> genmSaibanHou.Nyuryoku Then
                PI_HdStruct.DEN_NO = SaibanRec.DEN_NO
            End If
            '-----

            wRtn = Me.Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            ' Locking the vendor master with the CNTER_Sir read earlier makes the insert fail with
            ' -100 if the master changed since it was read, or -150 if it was deleted. These two
            ' codes are returned as they are; other failures leave -255.
            If wRtn = -150 OrElse wRtn = -100 Then
                rtn = wRtn
                Exit Try
            ElseIf wRtn <> 0 Then
                Exit Try
            End If

            ' The header insert computes TOTAL_KIN and LINE_CNT from PI_HdStruct.Bd in memory,
            ' before any line row exists.
            wRtn = Me.Insert_D81_SHA_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                Dim wBdKousinSiji As enmKouSiji = PI_HdStruct.Bd(i).KousinSiji
                ' Only lines marked Add are written here. Header totals count lines regardless of
                ' the mark, so every line meant to be stored with a new slip must be marked Add.
                If wBdKousinSiji = enmKouSiji.Add Then
                    wRtn = Me.Insert_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(i), PI_MntYmd, PO_ErrMsg)
                    If wRtn <> 0 Then
                        Exit Try
                    End If
                End If
            Next i

            '支払 仕入累計(R21_SIRSHA)の追加
            wRtn = Me.Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' The aggregate inserts read D81_SHA_HD and D82_SHA_BD through INSERT ... SELECT. They
            ' must therefore follow the header and line inserts in the same transaction to see
            ' them.
            If wRtn <> 0 Then
                Exit Try
            End If

            '仕入 仕入未払 累計(R22_SIHA)の追加
            wRtn = Me.Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            '支払 仕入支払累計(R24_SIRSHAMAE)の追加
            wRtn = Me.Insert_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            ' History is written last, so the log rows copy the final stored header and lines with
            ' the Insert log marker.
            If FK01.gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                wRtn = Me.Insert_DR81_SHA_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If wRtn <> 0 Then
                    Exit Try
                End If
                wRtn = Me.Insert_DR82_SHA_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If wRtn <> 0 Then
                    Exit Try
                End If
            End If

            If PI_CanCommit Then
                '<--- トランザクション終了
                m_Com01.Commit()
                BeginTiming = False
            End If

            ' Example: MAX_NO = 999999 and DATA_NO = 960000 leave 39999 numbers. That is below
            ' 50000, so the warning reports "あと 39,999 件". MAX_NO = 0 disables the warning. It is
            ' built after commit and does not change the return code.
            If SaibanRec.MAX_NO <> 0 AndAlso (SaibanRec.MAX_NO - SaibanRec.DATA_NO) < 50000 Then
                PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & vbCrLf &
                               "伝票分類＝支払のデータNoが、" & vbCrLf &
                               "あと " & Format(SaibanRec.MAX_NO - SaibanRec.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf &
                               vbCrLf &
                               "システム担当者に連絡して下さい。"
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        Finally
            If PI_CanCommit AndAlso BeginTiming Then
                '<--- 例外発生等でトランザクションがコミットされずに抜けてきた場合
                m_Com01.RollBack()
                BeginTiming = False
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : UpdateOneDenpyo</para>
    ''' <para>機能            : 一件の支払データを更新する</para>
    ''' <para>引数            : ARG1 - (In)  支払データへのポインタ</para>
    ''' <para>　　          : ARG2 - (In)  更新日時</para>
    ''' <para>　　          : ARG3 - (In)  True時、トランザクション開始～終了を行なう</para>
    ''' <para>　　          : ARG4 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          :  0 - 正常
    '''                       　-150 - 更新指示されたデータが既に削除されている
    '''                       　-100 - 更新指示されたデータが既に別処理によって変更されている
    '''                       　その他マイナス - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypShaHd, PI_MntYmd As String,
                                    PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Rewrites one existing slip in this order: date check, vendor and header version locks,
        ' header update, clearing of the aggregates, line changes, rebuilding of the aggregates
        ' and optional history. Any failure after the transaction opens leaves everything to the
        ' rollback.
        Dim rtn As Integer = -255
        Dim wRtn As Integer
        Dim BeginTiming As Boolean = False

        Try
            PO_ErrMsg = ""
            '<--- 入力可能年月日自・至のチェック
            If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                Exit Try
            End If
            If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                Exit Try
            End If

            If PI_CanCommit Then
                '<--- トランザクション開始
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                BeginTiming = True
            End If

            ' Locks are taken vendor first, then header, the same order DeleteOneDenpyo uses. -150
            ' or -100 from either lock is returned as it is.
            wRtn = Me.Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            If wRtn = -150 OrElse wRtn = -100 Then
                rtn = wRtn
                Exit Try
            ElseIf wRtn <> 0 Then
                Exit Try
            End If

            ' The header lock compares PI_HdStruct.CNTER with the stored version. A slip saved by
            ' another process since it was read therefore stops here with -100 before anything is
            ' written.
            wRtn = Me.Lock_D81_SHA_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            If wRtn = -150 OrElse wRtn = -100 Then
                rtn = wRtn
                Exit Try
            ElseIf wRtn <> 0 Then
                Exit Try
            End If

            ' The header is rewritten before the lines change. Its TOTAL_KIN and LINE_CNT come
            ' from PI_HdStruct.Bd in memory, so they already reflect the pending line changes.
            wRtn = Me.Update_D81_SHA_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            '支払 仕入累計(R21_SIRSHA)の削除
            wRtn = Me.Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' The three aggregate tables are cleared for this DATA_NO before the lines change and
            ' rebuilt after, so their sums come from the final D82 rows. Rebuilding before the
            ' line loop would keep the old amounts.
            If wRtn <> 0 Then
                Exit Try
            End If

            '仕入 仕入未払 累計(R22_SIHA) の削除
            wRtn = Me.Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            '支払 仕入支払累計(R24_SIRSHAMAE)の削除
            wRtn = Me.Delete_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            '-----ボディのUpdate/追加処理
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                Dim wBdKousinSiji As enmKouSiji = PI_HdStruct.Bd(i).KousinSiji
                ' Example: Bd marked Add, Upd, Skip, Del gives one insert, one update keyed by
                ' MEI_SEQ, no statement, and one single-line delete. The loop stops at the first
                ' failure, leaving the rest to the rollback.
                If wBdKousinSiji = enmKouSiji.Add Then
                    wRtn = Me.Insert_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(i), PI_MntYmd, PO_ErrMsg)
                    If wRtn <> 0 Then
                        Exit Try
                    End If
                ElseIf wBdKousinSiji = enmKouSiji.Upd Then
                    wRtn = Me.Update_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(i), PI_MntYmd, PO_ErrMsg)
                    If wRtn <> 0 Then
                        Exit Try
                    End If
                ElseIf wBdKousinSiji = enmKouSiji.Del Then
                    ' MEI_SEQ is passed so that only this line is deleted. Without it,
                    ' Delete_D82_SHA_BD would remove every line of the slip.
                    wRtn = Me.Delete_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd(i).MEI_SEQ)
                    If wRtn <> 0 Then
                        Exit Try
                    End If
                End If
            Next i

            wRtn = Me.Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            wRtn = Me.Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            '支払 仕入支払累計(R24_SIRSHAMAE)の追加
            wRtn = Me.Insert_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            ' The log is written after all changes, so it records the slip as it now stands, with
            ' the Update log marker.
            If FK01.gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                wRtn = Me.Insert_DR81_SHA_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If wRtn <> 0 Then
                    Exit Try
                End If
                wRtn = Me.Insert_DR82_SHA_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If wRtn <> 0 Then
                    Exit Try
                End If
            End If

            If PI_CanCommit Then
                '<--- トランザクション終了
                m_Com01.Commit()
                BeginTiming = False
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        Finally
            If PI_CanCommit AndAlso BeginTiming Then
                '<--- 例外発生等でトランザクションがコミットされずに抜けてきた場合
                m_Com01.RollBack()
                BeginTiming = False
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : DeleteOneDenpyo</para>
    ''' <para>機能            : 一件の支払データを削除する</para>
    ''' <para>引数            : ARG1 - (In)  支払データへのポインタ</para>
    ''' <para>　　          : ARG2 - (In)  更新日時</para>
    ''' <para>　　          : ARG3 - (In)  True時、トランザクション開始～終了を行なう</para>
    ''' <para>　　          : ARG4 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-150 - 削除指示されたデータが既に削除されている
    '''                       　-100 - 削除指示されたデータが既に別処理によって変更されている	
    '''                       　その他マイナス - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypShaHd, PI_MntYmd As String, PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Removes one slip and everything derived from it: the header, all lines, the three
        ' aggregate tables and the D36_SIR_KESI link rows. When history is enabled, a final
        ' snapshot is logged first. The same date check and version locks as UpdateOneDenpyo
        ' apply.
        Dim rtn As Integer = -255
        Dim wRtn As Integer

        Dim BeginTiming As Boolean = False

        Try
            PO_ErrMsg = ""

            '<--- 入力可能年月日自・至のチェック
            If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                PO_ErrMsg = "伝票日付には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                Exit Try
            End If
            If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                PO_ErrMsg = "伝票日付には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                Exit Try
            End If

            If PI_CanCommit Then
                '<--- トランザクション開始
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                BeginTiming = True
            End If

            wRtn = Me.Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            If wRtn = -150 OrElse wRtn = -100 Then
                rtn = wRtn
                Exit Try
            ElseIf wRtn <> 0 Then
                Exit Try
            End If

            wRtn = Me.Lock_D81_SHA_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            If wRtn = -150 OrElse wRtn = -100 Then
                rtn = wRtn
                Exit Try
            ElseIf wRtn <> 0 Then
                Exit Try
            End If

            ' History must be written before the deletes, because the log methods copy the current
            ' D81/D82 rows with INSERT ... SELECT. After deletion there would be nothing to copy.
            If FK01.gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                wRtn = Me.Insert_DR81_SHA_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If wRtn <> 0 Then
                    Exit Try
                End If

                wRtn = Me.Insert_DR82_SHA_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If wRtn <> 0 Then
                    Exit Try
                End If
            End If

            ' The header is deleted first, then every line, because Delete_D82_SHA_BD receives no
            ' MEI_SEQ. Neither call checks how many rows went, so an already empty line set is not
            ' an error.
            wRtn = Me.Delete_D81_SHA_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            wRtn = Me.Delete_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            '支払 仕入累計(R21_SIRSHA)の削除
            wRtn = Me.Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            '仕入 仕入未払累計(R22_SIHA)の削除
            wRtn = Me.Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            '支払 仕入支払前払累計(R24_SIRSHAMAE)の削除
            wRtn = Me.Delete_R24_SIRSHAMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            '仕入消込情報の削除
            wRtn = Me.Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' This two-argument overload removes every link row whose SHA_DATA_NO is this slip,
            ' whatever purchase line it points to.
            If wRtn <> 0 Then
                Exit Try
            End If

            If PI_CanCommit Then
                '<--- トランザクション終了
                m_Com01.Commit()
                BeginTiming = False
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        Finally
            If PI_CanCommit AndAlso BeginTiming Then
                '<--- 例外発生等でトランザクションがコミットされずに抜けてきた場合
                m_Com01.RollBack()
                BeginTiming = False
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Lock_M42_SIRSK</para>
    ''' <para>機能            : M42_SIRSKをロックする</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) 仕入先コード</para>
    ''' <para>　　          : ARG3 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>　　          : ARG4 - (In)  チェック必要時のCNTER 省略可</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-150 - ロック対象のマスタが見つからない
    '''                       　-100 - CNTERが一致しない場合
    '''                       　その他マイナス - エラー</para>
    ''' <para>作成日          : 2020/06/30</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Lock_M42_SIRSK(PI_KaisyaCd As String, PI_SirskCd As String, ByRef PO_ErrMsg As String, Optional PI_OldCnter As Integer = -1) As Integer
        ' Reads the vendor master row WITH (UPDLOCK). Inside a transaction, SQL Server holds that
        ' lock until commit or rollback, so two saves for the same vendor run one after the other.
        ' Outside a transaction, the lock ends with the statement and only the existence and
        ' version checks take effect.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()
        Dim w_Dset As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '------------------------------------------
            ' 排他目的の存在チェック
            '------------------------------------------
            sb.Length = 0
            ' Only CNTER is selected. Existence and version are all this method checks.
            sb.AppendLine("SELECT CNTER FROM M42_SIRSK WITH (UPDLOCK) ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" SIRSK_CD = '" & SqlEsc(PI_SirskCd) & "' AND ")
            sb.AppendLine(" KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")

            w_Dset = New DataSet()
            ComRtn = m_Com01.ExecuteAdapter(sb.ToString(), w_Dset, "")

            ' ロック失敗の場合
            If ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新できません。" & vbCrLf &
                            "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                Exit Try

                ' 読み込みに成功した場合、中身をチェック
            ElseIf ComRtn = Com01Def.Com01Err.Ok Then

                '変更回数の確認
                If PI_OldCnter <> -1 AndAlso
                            CInt(w_Dset.Tables(0).Rows(0)("CNTER")) <> CInt(PI_OldCnter) Then
                    ' Example: the struct was loaded when the master's CNTER was 4, and another
                    ' process has since saved it as 5. The comparison fails and the method returns
                    ' -100. With PI_OldCnter = -1 this test is skipped.
                    rtn = -100
                    PO_ErrMsg = "対象の仕入先マスタに対して、他処理から更新処理が行われています。" & vbCrLf &
                                "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                    Exit Try
                End If

                '読み込めたので、成功といえる
            ElseIf ComRtn = Com01Def.Com01Err.Inv Then
                ' ExecuteAdapter's Inv result means no master row matched, which is reported as
                ' -150. LockErr and other failures leave rtn at -255.
                rtn = -150
                PO_ErrMsg = "対象の仕入先マスタは既に削除されています。" & vbCrLf &
                            "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                Exit Try
            Else
                'エラー
                PO_ErrMsg = "対象の仕入先マスタのロックに失敗しました。" & vbCrLf &
                            "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                Exit Try
            End If

            ' Reaching this point means the row exists and, when a version was supplied, matched.
            ' Inside a transaction the update lock stays held until it ends.
            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        Finally
            Try
                If w_Dset IsNot Nothing Then
                    w_Dset.Dispose()
                    w_Dset = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return rtn
    End Function


    ''' <summary>
    ''' <para>メソッド名      : Lock_D81_SHA_HD</para>
    ''' <para>機能            : D81_SHA_HDをロックする</para>
    ''' <para>引数            : ARG1 - (In)  会社コード</para>
    ''' <para>　　          : ARG2 - (In)  支払データNo</para>
    ''' <para>　　          : ARG3 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>　　          : ARG4 - (In)  チェック必要時のCNTER 省略可</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-150 - ロック対象のデータが見つからない
    '''                       　-100 - CNTERが一致しない場合
    '''                       　その他マイナス - エラー</para>
    ''' <para>作成日          : 2020/06/30</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Lock_D81_SHA_HD(PI_KaisyaCd As String, PI_DataNo As Integer,
                                    ByRef PO_ErrMsg As String,
                                    Optional PI_OldCnter As Integer = -1) As Integer
        ' Works like Lock_M42_SIRSK, but on the slip header row keyed by DATA_NO and company.
        ' Update and delete call it after the vendor lock, passing the header CNTER read with the
        ' slip.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()
        Dim w_Dset As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '------------------------------------------
            ' 排他目的の存在チェック
            '------------------------------------------
            sb.Length = 0
            sb.AppendLine("SELECT CNTER FROM D81_SHA_HD WITH (UPDLOCK) ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            w_Dset = New DataSet()
            ComRtn = m_Com01.ExecuteAdapter(sb.ToString(), w_Dset, "")

            ' ロック失敗の場合
            If ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新できません。" & vbCrLf &
                            "(支払データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Try

                ' 読み込みに成功した場合、中身をチェック
            ElseIf ComRtn = Com01Def.Com01Err.Ok Then

                '変更回数の確認
                If PI_OldCnter <> -1 AndAlso
                            CInt(w_Dset.Tables(0).Rows(0)("CNTER")) <> CInt(PI_OldCnter) Then

                    ' Example: PI_HdStruct.CNTER is 2, but the stored header shows 3 because
                    ' another save ran Update_D81_SHA_HD. The method returns -100 and the caller
                    ' writes nothing.
                    rtn = -100
                    PO_ErrMsg = "対象の支払データに対して、他処理から更新処理が行われています。" & vbCrLf &
                                "(支払データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
                End If

                '読み込めたので、成功といえる
            ElseIf ComRtn = Com01Def.Com01Err.Inv Then
                rtn = -150
                PO_ErrMsg = "対象の支払データは既に削除されています。" & vbCrLf &
                            "(支払データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Try
            Else
                'エラー
                PO_ErrMsg = "対象の支払データのロックに失敗しました。" & vbCrLf &
                            "(支払データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        Finally
            Try
                If w_Dset IsNot Nothing Then
                    w_Dset.Dispose()
                    w_Dset = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Insert_D81_SHA_HD</para>
    ''' <para>機能            : D81_SHA_HDテーブルに１レコード挿入する</para>
    ''' <para>引数            : ARG1 - (In) 追加内容 D81_SHA_HDの全項目</para>
    ''' <para>　　          : ARG2 - (In) 更新日時</para>
    ''' <para>　　          : ARG3 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Insert_D81_SHA_HD(ByRef PI_HdStruct As gtypShaHd, PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Writes one D81_SHA_HD row from PI_HdStruct. DATA_NO must already be assigned, because
        ' InsertOneDenpyo numbers it before calling. Timestamps and the program/terminal columns
        ' are set here rather than taken from the structure.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("INSERT INTO D81_SHA_HD (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" SETL_YMD, ")
            sb.AppendLine(" MON_SIMYMD, ")
            sb.AppendLine(" DEN_YMD, ")
            sb.AppendLine(" DEN_NO, ")
            sb.AppendLine(" SIHSK_CD, ")
            sb.AppendLine(" SIRSK_CD, ")
            sb.AppendLine(" TAN_CD, ")
            sb.AppendLine(" BUKA_CD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" SIME_YMD, ")
            sb.AppendLine(" SHADEN_SYU_FL, ")
            sb.AppendLine(" TEKI_CD, ")
            sb.AppendLine(" TEKI_NM1, ")
            sb.AppendLine(" TEKI_NM2, ")
            sb.AppendLine(" CHECK_FL, ")
            sb.AppendLine(" DENH_FL, ")
            sb.AppendLine(" TENSO_FL, ")
            sb.AppendLine(" SIH_FL, ")
            sb.AppendLine(" FB_FL, ")
            sb.AppendLine(" FILE_PATH, ")
            sb.AppendLine(" TOTAL_KIN, ")
            sb.AppendLine(" LINE_CNT, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") VALUES (")
            sb.AppendLine(" '" & SqlEsc(PI_HdStruct.KAISYA_CD) & "', ")
            sb.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")
            sb.AppendLine(" '" & SqlEsc(PI_HdStruct.SETL_YMD) & "', ")
            sb.AppendLine(" '" & SqlEsc(PI_HdStruct.MON_SIMYMD) & "', ")
            sb.AppendLine(" '" & SqlEsc(PI_HdStruct.DEN_YMD) & "', ")
            sb.AppendLine(" " & PI_HdStruct.DEN_NO & ", ")
            sb.AppendLine(" '" & SqlEsc(PI_HdStruct.SIHSK_CD) & "', ")
            sb.AppendLine(" '" & SqlEsc(PI_HdStruct.SIRSK_CD) & "', ")
            sb.AppendLine(" '" & SqlEsc(PI_HdStruct.TAN_CD) & "', ")
            sb.AppendLine(" '" & SqlEsc(PI_HdStruct.BUKA_CD) & "', ")
            sb.AppendLine(" '" & SqlEsc(PI_HdStruct.JIGYOU_CD) & "', ")
            sb.AppendLine(" '" & SqlEsc(PI_HdStruct.SIME_YMD) & "', ")
            sb.AppendLine(" " & CInt(PI_HdStruct.SHADEN_SYU_FL) & ", ")
            sb.AppendLine(" '" & SqlEsc(PI_HdStruct.TEKI_CD) & "', ")
            sb.AppendLine(" N'" & SqlEsc(PI_HdStruct.TEKI_NM1) & "', ")
            sb.AppendLine(" N'" & SqlEsc(PI_HdStruct.TEKI_NM2) & "', ")
            sb.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")
            sb.AppendLine(" " & PI_HdStruct.DENH_FL & ", ")
            sb.AppendLine(" " & CInt(PI_HdStruct.TENSO_FL) & ", ")
            sb.AppendLine(" " & CInt(PI_HdStruct.SIH_FL) & ", ")
            sb.AppendLine(" " & PI_HdStruct.FB_FL & ", ")
            sb.AppendLine(" N'" & SqlEsc(PI_HdStruct.FILE_PATH) & "', ")

            ' TOTAL_KIN and LINE_CNT are derived from Bd. Example: lines with KIN 1000 (other
            ' code), 500 (DENKU_CD "311") and 200 with DelChk True give TOTAL_KIN 1000 and
            ' LINE_CNT 2.
            Dim wLineCnt As Integer = 0
            Dim wTotalKin As Decimal = 0

            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                With PI_HdStruct.Bd(i)
                    ' Lines marked Del are skipped for both values, since they will not exist
                    ' after the save.
                    If PI_HdStruct.Bd(i).KousinSiji <> enmKouSiji.Del Then
                        If .DelChk = False Then
                            Select Case .DENKU_CD
                                ' Lines with DENKU_CD "311" or "381" are left out of TOTAL_KIN but
                                ' still counted in LINE_CNT, because the count test below is
                                ' separate.
                                Case "311", "381"
                                    '処理不要
                                Case Else
                                    wTotalKin += .KIN
                            End Select
                        End If
                        If .DelChk = False Then
                            wLineCnt += 1
                        End If
                    End If
                End With
            Next i
            sb.AppendLine(" " & wTotalKin & ", ")
            sb.AppendLine(" " & wLineCnt & ", ")

            ' MNT_PG_ID is always the literal 'D36', and MNT_PC_NM is the terminal name from
            ' FK01.gstrTanmatuName.
            sb.AppendLine(" 'D36', ")
            sb.AppendLine(" N'" & FK01.gstrTanmatuName & "', ")
            ' TRK_YMD, MNT_YMD and CHG_YMD all receive PI_MntYmd as given. The caller must pass
            ' text SQL Server accepts for these columns.
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & SqlEsc(PI_HdStruct.INPMAN) & "', ")
            ' A new header starts at CNTER 0. Each Update_D81_SHA_HD raises it by one, and
            ' Lock_D81_SHA_HD compares against it.
            sb.AppendLine(" " & 0 & " ")
            sb.AppendLine(") ")

            '--- Insert処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            ' PrKeyErr, LockErr and any other failure all return -255 and differ only in the
            ' message. The caller cannot tell them apart by the code.
            If ComRtn = Com01Def.Com01Err.PrKeyErr Then
                ' 既に同じキーのデータが存在している場合
                PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                            "(支払データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                Exit Try

            ElseIf ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf &
                            "(支払データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払データヘッダの追加に失敗しました。" & vbCrLf &
                            "(支払データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Update_D81_SHA_HD</para>
    ''' <para>機能            : D81_SHA_HDテーブルを更新する</para>
    ''' <para>引数            : ARG1 - (In) 更新内容 D81_SHA_HDの全項目</para>
    ''' <para>　　          : ARG2 - (In) 更新日時</para>
    ''' <para>　　          : ARG3 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Update_D81_SHA_HD(ByRef PI_HdStruct As gtypShaHd, PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Rewrites the header columns of one slip, keyed by DATA_NO and company. The WHERE clause
        ' does not test CNTER, so the optimistic check depends on Lock_D81_SHA_HD having run
        ' earlier in the same transaction.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()
        Dim Rec As Integer

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE D81_SHA_HD SET ")
            sb.AppendLine(" SETL_YMD = '" & SqlEsc(PI_HdStruct.SETL_YMD) & "', ")
            sb.AppendLine(" MON_SIMYMD = '" & SqlEsc(PI_HdStruct.MON_SIMYMD) & "', ")
            sb.AppendLine(" DEN_YMD = '" & SqlEsc(PI_HdStruct.DEN_YMD) & "', ")
            sb.AppendLine(" DEN_NO = " & PI_HdStruct.DEN_NO & ", ")
            sb.AppendLine(" SIHSK_CD = '" & SqlEsc(PI_HdStruct.SIHSK_CD) & "', ")
            sb.AppendLine(" SIRSK_CD = '" & SqlEsc(PI_HdStruct.SIRSK_CD) & "', ")
            sb.AppendLine(" TAN_CD = '" & SqlEsc(PI_HdStruct.TAN_CD) & "', ")
            sb.AppendLine(" BUKA_CD = '" & SqlEsc(PI_HdStruct.BUKA_CD) & "', ")
            sb.AppendLine(" JIGYOU_CD = '" & SqlEsc(PI_HdStruct.JIGYOU_CD) & "', ")
            sb.AppendLine(" SIME_YMD = '" & SqlEsc(PI_HdStruct.SIME_YMD) & "', ")
            sb.AppendLine(" SHADEN_SYU_FL = " & CInt(PI_HdStruct.SHADEN_SYU_FL) & ", ")
            sb.AppendLine(" TEKI_CD = '" & SqlEsc(PI_HdStruct.TEKI_CD) & "', ")
            sb.AppendLine(" TEKI_NM1 = N'" & SqlEsc(PI_HdStruct.TEKI_NM1) & "', ")
            sb.AppendLine(" TEKI_NM2 = N'" & SqlEsc(PI_HdStruct.TEKI_NM2) & "', ")
            sb.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")
            sb.AppendLine(" DENH_FL = " & PI_HdStruct.DENH_FL & ", ")
            sb.AppendLine(" TENSO_FL = " & CInt(PI_HdStruct.TENSO_FL) & ", ")
            sb.AppendLine(" SIH_FL = " & CInt(PI_HdStruct.SIH_FL) & ", ")
            sb.AppendLine(" FB_FL = " & PI_HdStruct.FB_FL & ", ")
            sb.AppendLine(" FILE_PATH = N'" & SqlEsc(PI_HdStruct.FILE_PATH) & "', ")

            ' The totals are computed exactly as in Insert_D81_SHA_HD, with Del lines, DelChk
            ' lines and the "311"/"381" amounts handled the same way.
            Dim wLineCnt As Integer = 0
            Dim wTotalKin As Decimal = 0
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(i).KousinSiji <> enmKouSiji.Del Then
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        Select Case PI_HdStruct.Bd(i).DENKU_CD
                            Case "311", "381"
                                '処理不要
                            Case Else
                                wTotalKin += PI_HdStruct.Bd(i).KIN
                        End Select
                    End If
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        wLineCnt += 1
                    End If
                End If
            Next i
            sb.AppendLine(" TOTAL_KIN = " & wTotalKin & ", ")
            sb.AppendLine(" LINE_CNT = " & wLineCnt & ", ")
            sb.AppendLine(" MNT_PG_ID = 'D36', ")
            sb.AppendLine(" MNT_PC_NM = N'" & FK01.gstrTanmatuName & "', ")
            sb.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            sb.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")
            sb.AppendLine(" INPMAN = '" & SqlEsc(PI_HdStruct.INPMAN) & "', ")
            ' Adding one to the stored version makes any structure read before this update fail
            ' its next Lock_D81_SHA_HD check with -100.
            sb.AppendLine(" CNTER = (CNTER + 1) ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & SqlEsc(PI_HdStruct.KAISYA_CD) & "' ")

            '--- Update処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, Rec)

            If ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。" & vbCrLf &
                                "(支払データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払データヘッダの更新に失敗しました。" & vbCrLf &
                                "(支払データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                Exit Try

            ElseIf Rec = 0 Then
                ' Zero affected rows returns -255 rather than -150. Lock_D81_SHA_HD, called first
                ' by UpdateOneDenpyo, normally reports a deleted header as -150 before this point.
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf &
                                "(支払データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Delete_D81_SHA_HD</para>
    ''' <para>機能            : D81_SHA_HDテーブルを削除する</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) 削除する主キーの値 支払データNo</para>
    ''' <para>　　          : ARG3 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Delete_D81_SHA_HD(PI_KaisyaCd As String, PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Removes the header row for DATA_NO and company. The affected row count is not checked,
        ' so deleting an absent header still returns Ok.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM D81_SHA_HD ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            '--- Delete処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            If ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。" & vbCrLf &
                                "(支払データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払データヘッダの更新に失敗しました。" & vbCrLf &
                                "(支払データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Try

            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Insert_D82_SHA_BD</para>
    ''' <para>機能            : D82_SHA_BDテーブルに１レコード挿入する</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) 支払データNo</para>
    ''' <para>　　          : ARG3 - (In) 追加内容 D82_SHA_BDの全項目</para>
    ''' <para>　　          : ARG4 - (In) 更新日時</para>
    ''' <para>　　          : ARG5 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Insert_D82_SHA_BD(PI_KaisyaCd As String, PI_DataNo As Integer, ByRef PI_BdStruct As gtypShaBd, PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Writes one D82_SHA_BD row for PI_DataNo. MEI_SEQ, LINE_NO and the amounts come from the
        ' line structure, while timestamps, program ID and terminal name are set here. A new line
        ' starts at CNTER 0.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("INSERT INTO D82_SHA_BD (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" MEI_SEQ, ")
            sb.AppendLine(" LINE_NO, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" KIN, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" ZEI, ")
            sb.AppendLine(" KAIK_KIN, ")
            sb.AppendLine(" KAIK_ZEIOFF, ")
            sb.AppendLine(" KAIK_ZEI, ")
            sb.AppendLine(" MIHA_KIN, ")
            sb.AppendLine(" MIHA_ZEIOFF, ")
            sb.AppendLine(" MIHA_ZEI, ")
            sb.AppendLine(" KAZEI_CD, ")
            sb.AppendLine(" ZEIRIT, ")
            sb.AppendLine(" TEG_NO, ")
            sb.AppendLine(" FUR_YMD, ")
            sb.AppendLine(" TEG_YMD, ")
            sb.AppendLine(" KOZA_CD, ")
            sb.AppendLine(" BIKOU, ")
            sb.AppendLine(" TOKSK_CD, ")
            sb.AppendLine(" CHECK_MK, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") VALUES (")
            sb.AppendLine(" '" & SqlEsc(PI_KaisyaCd) & "', ")
            sb.AppendLine(" " & PI_DataNo & ", ")
            sb.AppendLine(" " & PI_BdStruct.MEI_SEQ & ", ")
            sb.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")
            sb.AppendLine(" '" & SqlEsc(PI_BdStruct.DENKU_CD) & "', ")
            sb.AppendLine(" " & PI_BdStruct.KIN & ", ")
            sb.AppendLine(" " & PI_BdStruct.ZEIOFF & ", ")
            sb.AppendLine(" " & PI_BdStruct.ZEI & ", ")
            sb.AppendLine(" " & PI_BdStruct.KAIK_KIN & ", ")
            sb.AppendLine(" " & PI_BdStruct.KAIK_ZEIOFF & ", ")
            sb.AppendLine(" " & PI_BdStruct.KAIK_ZEI & ", ")
            sb.AppendLine(" " & PI_BdStruct.MIHA_KIN & ", ")
            sb.AppendLine(" " & PI_BdStruct.MIHA_ZEIOFF & ", ")
            sb.AppendLine(" " & PI_BdStruct.MIHA_ZEI & ", ")
            sb.AppendLine(" '" & SqlEsc(PI_BdStruct.KAZEI_CD) & "', ")
            sb.AppendLine(" " & PI_BdStruct.ZEIRIT & ", ")
            sb.AppendLine(" '" & SqlEsc(PI_BdStruct.TEG_NO) & "', ")
            sb.AppendLine(" '" & SqlEsc(PI_BdStruct.FUR_YMD) & "', ")
            sb.AppendLine(" '" & SqlEsc(PI_BdStruct.TEG_YMD) & "', ")
            sb.AppendLine(" '" & SqlEsc(PI_BdStruct.KOZA_CD) & "', ")
            sb.AppendLine(" N'" & SqlEsc(PI_BdStruct.BIKOU) & "', ")
            sb.AppendLine(" '" & SqlEsc(PI_BdStruct.TOKSK_CD) & "', ")
            sb.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")
            sb.AppendLine(" 'D36', ")
            sb.AppendLine(" N'" & FK01.gstrTanmatuName & "', ")
            ' All three audit dates receive PI_MntYmd, the same value the header and history rows
            ' of this save use.
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & SqlEsc(PI_BdStruct.INPMAN) & "', ")
            sb.AppendLine(" " & 0 & " ")
            sb.AppendLine(") ")

            '--- Insert処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            If ComRtn = Com01Def.Com01Err.PrKeyErr Then
                ' 既に同じキーのデータが存在している場合
                PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                            "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                Exit Try

            ElseIf ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf &
                            "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払データボディの追加に失敗しました。" & vbCrLf &
                            "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Update_D82_SHA_BD</para>
    ''' <para>機能            : D82_SHA_BDテーブルを更新する</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) 支払データNo</para>
    ''' <para>　　          : ARG3 - (In) 更新内容 D82_SHA_BDの全項目</para>
    ''' <para>　　          : ARG4 - (In) 更新日時</para>
    ''' <para>　　          : ARG5 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Update_D82_SHA_BD(PI_KaisyaCd As String, PI_DataNo As Integer, ByRef PI_BdStruct As gtypShaBd, PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Rewrites every column of one line, keyed by DATA_NO, MEI_SEQ and company, and raises its
        ' CNTER by one. The line's own CNTER is not compared. Zero affected rows returns -255 with
        ' a message.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim Rec As Integer
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE D82_SHA_BD SET ")
            sb.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")
            sb.AppendLine(" DENKU_CD = '" & SqlEsc(PI_BdStruct.DENKU_CD) & "', ")
            sb.AppendLine(" KIN = " & PI_BdStruct.KIN & ", ")
            sb.AppendLine(" ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")
            sb.AppendLine(" ZEI = " & PI_BdStruct.ZEI & ", ")
            sb.AppendLine(" KAIK_KIN = " & PI_BdStruct.KAIK_KIN & ", ")
            sb.AppendLine(" KAIK_ZEIOFF = " & PI_BdStruct.KAIK_ZEIOFF & ", ")
            sb.AppendLine(" KAIK_ZEI = " & PI_BdStruct.KAIK_ZEI & ", ")
            sb.AppendLine(" MIHA_KIN = " & PI_BdStruct.MIHA_KIN & ", ")
            sb.AppendLine(" MIHA_ZEIOFF = " & PI_BdStruct.MIHA_ZEIOFF & ", ")
            sb.AppendLine(" MIHA_ZEI = " & PI_BdStruct.MIHA_ZEI & ", ")
            sb.AppendLine(" KAZEI_CD = '" & SqlEsc(PI_BdStruct.KAZEI_CD) & "', ")
            sb.AppendLine(" ZEIRIT = " & PI_BdStruct.ZEIRIT & ", ")
            sb.AppendLine(" TEG_NO = '" & SqlEsc(PI_BdStruct.TEG_NO) & "', ")
            sb.AppendLine(" FUR_YMD = '" & SqlEsc(PI_BdStruct.FUR_YMD) & "', ")
            sb.AppendLine(" TEG_YMD = '" & SqlEsc(PI_BdStruct.TEG_YMD) & "', ")
            sb.AppendLine(" KOZA_CD = '" & SqlEsc(PI_BdStruct.KOZA_CD) & "', ")
            sb.AppendLine(" BIKOU = N'" & SqlEsc(PI_BdStruct.BIKOU) & "', ")
            sb.AppendLine(" TOKSK_CD = '" & SqlEsc(PI_BdStruct.TOKSK_CD) & "', ")
            sb.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")
            sb.AppendLine(" MNT_PG_ID = 'D36', ")
            sb.AppendLine(" MNT_PC_NM = N'" & FK01.gstrTanmatuName & "', ")
            sb.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            sb.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")
            sb.AppendLine(" INPMAN = '" & SqlEsc(PI_BdStruct.INPMAN) & "', ")
            sb.AppendLine(" CNTER = (CNTER + 1) ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")

            '--- Update処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, Rec)

            If ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。" & vbCrLf &
                            "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                Exit Try
            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払データボディの更新に失敗しました。" & vbCrLf &
                            "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                Exit Try

            ElseIf Rec = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf &
                            "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Delete_D82_SHA_BD</para>
    ''' <para>機能            : D82_SHA_BDテーブルを削除する</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) 支払データNo</para>
    ''' <para>　　          : ARG3 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>　　          : ARG4 - (In)  -1の時、支払データNoに属する全てを削除</para>
    ''' <para>　　          :               -1以外の時、PI_MeiSeqの明細のみ削除</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Delete_D82_SHA_BD(PI_KaisyaCd As String, PI_DataNo As Integer, ByRef PO_ErrMsg As String, Optional PI_MeiSeq As Integer = -1) As Integer
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM D82_SHA_BD ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            ' The optional condition keeps the trailing AND pattern, and the company test always
            ' closes the clause.
            If PI_MeiSeq <> -1 Then
                sb.AppendLine(" MEI_SEQ = " & PI_MeiSeq & " AND ")
            End If
            sb.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            '--- Delete処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            If ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。"
                If PI_MeiSeq <> -1 Then
                    PO_ErrMsg &= vbCrLf & "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                Else
                    PO_ErrMsg &= vbCrLf & "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                End If
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払データボディの更新に失敗しました。"
                If PI_MeiSeq <> -1 Then
                    PO_ErrMsg &= vbCrLf & "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                Else
                    PO_ErrMsg &= vbCrLf & "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                End If
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Insert_DR81_SHA_HD_LOG</para>
    ''' <para>機能            : D81_SHA_HDテーブルの内容をDR81_SHA_HD_LOGテーブルに１レコード挿入する</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) データNo</para>
    ''' <para>　　          : ARG3 - (In) ログ区分 0-未処理 1-挿入 2-更新 3-削除 9-システム</para>
    ''' <para>　　          : ARG4 - (In) 更新日時</para>
    ''' <para>　　          : ARG5 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Insert_DR81_SHA_HD_LOG(PI_KaisyaCd As String, PI_DataNo As Integer,
                                           PI_LogKbn As genmLogKbn, PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Copies the current D81_SHA_HD row into DR81_SHA_HD_LOG with one INSERT ... SELECT,
        ' adding the log marker and this save's timestamp. It must run while the header row
        ' exists. For deletes, DeleteOneDenpyo therefore calls it before deleting.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("INSERT INTO DR81_SHA_HD_LOG (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" SETL_YMD, ")
            sb.AppendLine(" MON_SIMYMD, ")
            sb.AppendLine(" DEN_YMD, ")
            sb.AppendLine(" DEN_NO, ")
            sb.AppendLine(" SIHSK_CD, ")
            sb.AppendLine(" SIRSK_CD, ")
            sb.AppendLine(" TAN_CD, ")
            sb.AppendLine(" BUKA_CD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" SIME_YMD, ")
            sb.AppendLine(" SHADEN_SYU_FL, ")
            sb.AppendLine(" TEKI_CD, ")
            sb.AppendLine(" TEKI_NM1, ")
            sb.AppendLine(" TEKI_NM2, ")
            sb.AppendLine(" CHECK_FL, ")
            sb.AppendLine(" DENH_FL, ")
            sb.AppendLine(" TENSO_FL, ")
            sb.AppendLine(" SIH_FL, ")
            sb.AppendLine(" FB_FL, ")
            sb.AppendLine(" FILE_PATH, ")
            sb.AppendLine(" LOG_FL, ")
            sb.AppendLine(" TOTAL_KIN, ")
            sb.AppendLine(" LINE_CNT, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") ")
            sb.AppendLine("SELECT ")
            sb.AppendLine(" SH.KAISYA_CD, ")
            sb.AppendLine(" SH.DATA_NO, ")
            sb.AppendLine(" SH.SETL_YMD, ")
            sb.AppendLine(" SH.MON_SIMYMD, ")
            sb.AppendLine(" SH.DEN_YMD, ")
            sb.AppendLine(" SH.DEN_NO, ")
            sb.AppendLine(" SH.SIHSK_CD, ")
            sb.AppendLine(" SH.SIRSK_CD, ")
            sb.AppendLine(" SH.TAN_CD, ")
            sb.AppendLine(" SH.BUKA_CD, ")
            sb.AppendLine(" SH.JIGYOU_CD, ")
            sb.AppendLine(" SH.SIME_YMD, ")
            sb.AppendLine(" SH.SHADEN_SYU_FL, ")
            sb.AppendLine(" SH.TEKI_CD, ")
            sb.AppendLine(" SH.TEKI_NM1, ")
            sb.AppendLine(" SH.TEKI_NM2, ")
            sb.AppendLine(" SH.CHECK_FL, ")
            sb.AppendLine(" SH.DENH_FL, ")
            ' For a Delete log when FK01.gunyAKAKUROTENKI_KBN is Ari, a stored TENSO_FL of Sumi is
            ' logged as Henko. Other values, and other log kinds, copy TENSO_FL unchanged.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    sb.AppendLine(" (CASE SH.TENSO_FL ")
                    sb.AppendLine("   WHEN " & FKDef.genmTensoFl.Sumi & " THEN " & FKDef.genmTensoFl.Henko & " ")
                    sb.AppendLine("   ELSE SH.TENSO_FL ")
                    sb.AppendLine("  END) AS TENSO_FL, ")
                Else
                    sb.AppendLine(" SH.TENSO_FL, ")
                End If
            Else
                sb.AppendLine(" SH.TENSO_FL, ")
            End If
            sb.AppendLine(" SH.SIH_FL, ")
            sb.AppendLine(" SH.FB_FL, ")
            sb.AppendLine(" SH.FILE_PATH, ")
            ' The log marker is written as the quoted text of the enum's integer value.
            sb.AppendLine(" '" & CInt(PI_LogKbn) & "', ")
            sb.AppendLine(" SH.TOTAL_KIN, ")
            sb.AppendLine(" SH.LINE_CNT, ")
            sb.AppendLine(" 'D36', ")
            sb.AppendLine(" N'" & FK01.gstrTanmatuName & "', ")
            sb.AppendLine(" SH.TRK_YMD, ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            ' A Delete log records the current user from FK01.gstrInpMan as INPMAN. Other log
            ' kinds keep the INPMAN stored on the header.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                sb.AppendLine(" '" & FK01.gstrInpMan & "', ")
            Else
                sb.AppendLine(" SH.INPMAN, ")
            End If
            ' CNTER is copied as stored. Because Update_D81_SHA_HD already ran, an Update log
            ' holds the new version.
            sb.AppendLine(" SH.CNTER ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" D81_SHA_HD AS SH ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" SH.DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" SH.KAISYA_CD = '" & PI_KaisyaCd & "' ")

            '--- Insert処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            If ComRtn = Com01Def.Com01Err.PrKeyErr Then
                ' 既に同じキーのデータが存在している場合
                PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                            "(支払履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                Exit Try

            ElseIf ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf &
                            "(支払履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払履歴データヘッダの追加に失敗しました。" & vbCrLf &
                            "(支払履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' <para>メソッド名      : Insert_DR82_SHA_BD_LOG_All</para>
    ''' <para>機能            : D82_SHA_BDテーブルの内容をDR82_SHA_BD_LOGテーブルに挿入する</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) 支払データNo</para>
    ''' <para>　　          : ARG3 - (In) ログ区分 0-未処理 1-挿入 2-更新 3-削除 9-システム</para>
    ''' <para>　　          : ARG4 - (In) 更新日時</para>
    ''' <para>　　          : ARG5 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Insert_DR82_SHA_BD_LOG_All(PI_KaisyaCd As String, PI_DataNo As Integer,
                                                PI_LogKbn As genmLogKbn, PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Copies every line of the slip into DR82_SHA_BD_LOG with a single INSERT ... SELECT,
        ' which is why the messages name all MEI_SEQ values. MNT_PG_ID and MNT_PC_NM are taken
        ' from the stored line, not from this program.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("INSERT INTO DR82_SHA_BD_LOG (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" MEI_SEQ, ")
            sb.AppendLine(" LINE_NO, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" KIN, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" ZEI, ")
            sb.AppendLine(" KAIK_KIN, ")
            sb.AppendLine(" KAIK_ZEIOFF, ")
            sb.AppendLine(" KAIK_ZEI, ")
            sb.AppendLine(" MIHA_KIN, ")
            sb.AppendLine(" MIHA_ZEIOFF, ")
            sb.AppendLine(" MIHA_ZEI, ")
            sb.AppendLine(" KAZEI_CD, ")
            sb.AppendLine(" ZEIRIT, ")
            sb.AppendLine(" TEG_NO, ")
            sb.AppendLine(" FUR_YMD, ")
            sb.AppendLine(" TEG_YMD, ")
            sb.AppendLine(" KOZA_CD, ")
            sb.AppendLine(" BIKOU, ")
            sb.AppendLine(" TOKSK_CD, ")
            sb.AppendLine(" CHECK_MK, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") ")
            sb.AppendLine("SELECT ")
            sb.AppendLine(" SB.KAISYA_CD, ")
            sb.AppendLine(" SB.DATA_NO, ")
            sb.AppendLine(" SB.MEI_SEQ, ")
            sb.AppendLine(" SB.LINE_NO, ")
            sb.AppendLine(" SB.DENKU_CD, ")
            sb.AppendLine(" SB.KIN, ")
            sb.AppendLine(" SB.ZEIOFF, ")
            sb.AppendLine(" SB.ZEI, ")
            sb.AppendLine(" SB.KAIK_KIN, ")
            sb.AppendLine(" SB.KAIK_ZEIOFF, ")
            sb.AppendLine(" SB.KAIK_ZEI, ")
            sb.AppendLine(" SB.MIHA_KIN, ")
            sb.AppendLine(" SB.MIHA_ZEIOFF, ")
            sb.AppendLine(" SB.MIHA_ZEI, ")
            sb.AppendLine(" SB.KAZEI_CD, ")
            sb.AppendLine(" SB.ZEIRIT, ")
            sb.AppendLine(" SB.TEG_NO, ")
            sb.AppendLine(" SB.FUR_YMD, ")
            sb.AppendLine(" SB.TEG_YMD, ")
            sb.AppendLine(" SB.KOZA_CD, ")
            sb.AppendLine(" SB.BIKOU, ")
            sb.AppendLine(" SB.TOKSK_CD, ")
            sb.AppendLine(" SB.CHECK_MK, ")
            sb.AppendLine(" SB.MNT_PG_ID, ")
            sb.AppendLine(" SB.MNT_PC_NM, ")
            sb.AppendLine(" SB.TRK_YMD, ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            ' As in the header log, a Delete log takes INPMAN from FK01.gstrInpMan, and other
            ' kinds keep the line's own INPMAN.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                sb.AppendLine(" '" & FK01.gstrInpMan & "', ")
            Else
                sb.AppendLine(" SB.INPMAN, ")
            End If
            sb.AppendLine(" SB.CNTER ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" D82_SHA_BD AS SB ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" SB.DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" SB.KAISYA_CD = '" & PI_KaisyaCd & "' ")

            '--- Insert処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            If ComRtn = Com01Def.Com01Err.PrKeyErr Then
                ' 既に同じキーのデータが存在している場合
                PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                            "(支払履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                Exit Try

            ElseIf ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf &
                            "(支払履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払履歴データボディの追加に失敗しました。" & vbCrLf &
                            "(支払履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' <para>メソッド名      : Insert_R21_SIRSHA</para>
    ''' <para>機能            : R21_SIRSHAテーブルにレコードを挿入する</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) 支払データNo</para>
    ''' <para>　　          : ARG3 - (In) 更新日時</para>
    ''' <para>　　          : ARG4 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Insert_R21_SIRSHA(PI_KaisyaCd As String, PI_DataNo As Integer, PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Builds R21_SIRSHA rows from the stored slip: one row per DENKU_CD, with each amount
        ' summed over the lines and multiplied by C06_DENKU.KAIK_FUGO. IKKATUZEI columns are 0,
        ' and KEIJO_FL is 1.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("INSERT INTO R21_SIRSHA (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" SIHSK_CD, ")
            sb.AppendLine(" SIRSK_CD, ")
            sb.AppendLine(" SETL_YMD, ")
            sb.AppendLine(" MON_SIMYMD, ")
            sb.AppendLine(" DEN_YMD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" DEN_BNR_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" ZEI, ")
            sb.AppendLine(" IKKATUZEI, ")
            sb.AppendLine(" KAIK_ZEIOFF, ")
            sb.AppendLine(" KAIK_ZEI, ")
            sb.AppendLine(" KAIK_IKKATUZEI, ")
            sb.AppendLine(" MIHA_ZEIOFF, ")
            sb.AppendLine(" MIHA_ZEI, ")
            sb.AppendLine(" MIHA_IKKATUZEI, ")
            sb.AppendLine(" KEIJO_FL, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" INPMAN ")
            sb.AppendLine(") ")
            sb.AppendLine("SELECT ")
            sb.AppendLine(" SH.KAISYA_CD, ")
            sb.AppendLine(" SH.SIHSK_CD, ")
            sb.AppendLine(" SH.SIRSK_CD, ")
            sb.AppendLine(" SH.SETL_YMD, ")
            sb.AppendLine(" SH.MON_SIMYMD, ")
            sb.AppendLine(" SH.DEN_YMD, ")
            sb.AppendLine(" SH.JIGYOU_CD, ")
            ' DEN_BNR_CD is the first character of DENKU_CD. Delete_R21_SIRSHA removes only rows
            ' whose DEN_BNR_CD is '3'. The delete clears what this insert wrote only while this
            ' slip's DENKU_CD values start with '3'.
            sb.AppendLine(" LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, ")
            sb.AppendLine(" SH.DATA_NO, ")
            sb.AppendLine(" SB.DENKU_CD, ")
            ' Example: two lines with the same DENKU_CD, ZEIOFF 1000 and 500, and KAIK_FUGO -1
            ' produce one row with ZEIOFF -1500. A KAIK_FUGO of 1 would give +1500.
            sb.AppendLine(" (SUM(SB.ZEIOFF) * DK.KAIK_FUGO) AS ZEIOFF, ")
            sb.AppendLine(" (SUM(SB.ZEI) * DK.KAIK_FUGO) AS ZEI, ")
            sb.AppendLine(" 0 AS IKKATUZEI, ")
            sb.AppendLine(" (SUM(SB.KAIK_ZEIOFF) * DK.KAIK_FUGO) AS KAIK_ZEIOFF, ")
            sb.AppendLine(" (SUM(SB.KAIK_ZEI) * DK.KAIK_FUGO) AS KAIK_ZEI, ")
            sb.AppendLine(" 0 AS IKKATUZEI, ")
            sb.AppendLine(" (SUM(SB.MIHA_ZEIOFF) * DK.KAIK_FUGO) AS MIHA_ZEIOFF, ")
            sb.AppendLine(" (SUM(SB.MIHA_ZEI) * DK.KAIK_FUGO) AS MIHA_ZEI, ")
            sb.AppendLine(" 0 AS IKKATUZEI, ")
            ' KEIJO_FL is fixed at 1. INPMAN is the current user from FK01.gstrInpMan, not the
            ' slip's INPMAN.
            sb.AppendLine(" " & 1 & " AS KEIJO_FL, ")
            sb.AppendLine(" 'D36', ")
            sb.AppendLine(" N'" & FK01.gstrTanmatuName & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "' AS TRK_YMD, ")
            sb.AppendLine(" '" & PI_MntYmd & "' AS MNT_YMD, ")
            sb.AppendLine(" '" & FK01.gstrInpMan & "' AS INPMAN ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" D81_SHA_HD AS SH ")
            sb.AppendLine(" INNER JOIN D82_SHA_BD AS SB ON ")
            sb.AppendLine("  (SH.KAISYA_CD = SB.KAISYA_CD AND ")
            sb.AppendLine("   SH.DATA_NO = SB.DATA_NO) ")
            sb.AppendLine(" INNER JOIN C06_DENKU AS DK ON ")
            sb.AppendLine("  (SB.KAISYA_CD = DK.KAISYA_CD AND ")
            sb.AppendLine("   SB.DENKU_CD = DK.DENKU_CD) ")
            sb.AppendLine("WHERE ")
            ' Codes whose KAIK_FUGO is 0 are excluded, and the INNER JOIN to C06_DENKU drops lines
            ' whose code has no master row. A slip with no qualifying lines inserts nothing.
            sb.AppendLine(" DK.KAIK_FUGO <> 0 AND ")
            sb.AppendLine(" SH.DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" SH.KAISYA_CD = '" & PI_KaisyaCd & "' ")
            sb.AppendLine("GROUP BY ")
            ' All header columns in the GROUP BY hold one value per DATA_NO. The grouping
            ' therefore yields exactly one row per DENKU_CD and KAIK_FUGO.
            sb.AppendLine(" SH.KAISYA_CD, ")
            sb.AppendLine(" SH.SIHSK_CD, ")
            sb.AppendLine(" SH.SIRSK_CD, ")
            sb.AppendLine(" SH.SETL_YMD, ")
            sb.AppendLine(" SH.MON_SIMYMD, ")
            sb.AppendLine(" SH.DEN_YMD, ")
            sb.AppendLine(" SH.JIGYOU_CD, ")
            sb.AppendLine(" SH.DATA_NO, ")
            sb.AppendLine(" SB.DENKU_CD, ")
            sb.AppendLine(" DK.KAIK_FUGO ")

            '--- Insert処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            If ComRtn = Com01Def.Com01Err.PrKeyErr Then
                ' 既に同じキーのデータが存在している場合
                PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                            "(仕入先仕入支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try

            ElseIf ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf &
                            "(仕入先仕入支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先仕入支払累計の追加に失敗しました。" & vbCrLf &
                            "(仕入先仕入支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Delete_R21_SIRSHA</para>
    ''' <para>機能            : R21_SIRSHAテーブルを削除する</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) 支払データNo</para>
    ''' <para>　　          : ARG3 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Delete_R21_SIRSHA(PI_KaisyaCd As String, PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Removes the R21_SIRSHA rows of one slip, limited to DEN_BNR_CD '3'. UpdateOneDenpyo
        ' calls it before rebuilding the rows, and DeleteOneDenpyo calls it during removal. The
        ' row count is not checked.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM R21_SIRSHA ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DEN_BNR_CD = '" & "3" & "' AND ")
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            '--- Delete処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            If ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。"
                PO_ErrMsg &= vbCrLf & "(仕入先仕入支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先仕入支払累計の更新に失敗しました。"
                PO_ErrMsg &= vbCrLf & "(仕入先仕入支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Insert_R22_SIHA</para>
    ''' <para>機能            : R22_SIHAテーブルにレコードを挿入する</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) 支払データNo</para>
    ''' <para>　　          : ARG3 - (In) 更新日時</para>
    ''' <para>　　          : ARG4 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Insert_R22_SIHA(PI_KaisyaCd As String, PI_DataNo As Integer, PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Builds R22_SIHA rows the same way as Insert_R21_SIRSHA, using the same KAIK_FUGO sign
        ' and exclusions. It keeps only the summed ZEIOFF and ZEI, keyed by the slip's SIME_YMD.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("INSERT INTO R22_SIHA (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" SIHSK_CD, ")
            sb.AppendLine(" SIRSK_CD, ")
            sb.AppendLine(" SIH_SIMYMD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" DEN_BNR_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" ZEI, ")
            sb.AppendLine(" IKKATUZEI, ")
            sb.AppendLine(" KEIJO_FL, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" INPMAN ")
            sb.AppendLine(") ")
            sb.AppendLine("SELECT ")
            sb.AppendLine(" SH.KAISYA_CD, ")
            sb.AppendLine(" SH.SIHSK_CD, ")
            sb.AppendLine(" SH.SIRSK_CD, ")
            ' The slip's SIME_YMD is stored as SIH_SIMYMD. This table carries no SETL_YMD,
            ' MON_SIMYMD or DEN_YMD.
            sb.AppendLine(" SH.SIME_YMD AS SIH_SIMYMD, ")
            sb.AppendLine(" SH.JIGYOU_CD, ")
            sb.AppendLine(" LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, ")
            sb.AppendLine(" SH.DATA_NO, ")
            sb.AppendLine(" SB.DENKU_CD, ")
            sb.AppendLine(" (SUM(SB.ZEIOFF) * DK.KAIK_FUGO) AS ZEIOFF, ")
            sb.AppendLine(" (SUM(SB.ZEI) * DK.KAIK_FUGO) AS ZEI, ")
            sb.AppendLine(" 0 AS IKKATUZEI, ")
            sb.AppendLine(" " & 1 & " AS KEIJO_FL, ")
            sb.AppendLine(" 'D36', ")
            sb.AppendLine(" N'" & FK01.gstrTanmatuName & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "' AS TRK_YMD, ")
            sb.AppendLine(" '" & PI_MntYmd & "' AS MNT_YMD, ")
            sb.AppendLine(" '" & FK01.gstrInpMan & "' AS INPMAN ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" D81_SHA_HD AS SH ")
            sb.AppendLine(" INNER JOIN D82_SHA_BD AS SB ON ")
            sb.AppendLine("  (SH.KAISYA_CD = SB.KAISYA_CD AND ")
            sb.AppendLine("   SH.DATA_NO = SB.DATA_NO) ")
            sb.AppendLine(" INNER JOIN C06_DENKU AS DK ON ")
            sb.AppendLine("  (SB.KAISYA_CD = DK.KAISYA_CD AND ")
            sb.AppendLine("   SB.DENKU_CD = DK.DENKU_CD) ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DK.KAIK_FUGO <> 0 AND ")
            sb.AppendLine(" SH.DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" SH.KAISYA_CD = '" & PI_KaisyaCd & "' ")
            sb.AppendLine("GROUP BY ")
            sb.AppendLine(" SH.KAISYA_CD, ")
            sb.AppendLine(" SH.SIHSK_CD, ")
            sb.AppendLine(" SH.SIRSK_CD, ")
            sb.AppendLine(" SH.SIME_YMD, ")
            sb.AppendLine(" SH.JIGYOU_CD, ")
            sb.AppendLine(" SH.DATA_NO, ")
            sb.AppendLine(" SB.DENKU_CD, ")
            sb.AppendLine(" DK.KAIK_FUGO ")

            '--- Insert処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            If ComRtn = Com01Def.Com01Err.PrKeyErr Then
                ' 既に同じキーのデータが存在している場合
                PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                                "(仕入先支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try

            ElseIf ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf &
                                "(仕入先支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先支払累計の追加に失敗しました。" & vbCrLf &
                                "(仕入先支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Delete_R22_SIHA</para>
    ''' <para>機能            : R22_SIHAテーブルを削除する</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) 支払データNo</para>
    ''' <para>　　          : ARG3 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Delete_R22_SIHA(PI_KaisyaCd As String, PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Removes the R22_SIHA rows of one slip with DEN_BNR_CD '3', the counterpart of
        ' Insert_R22_SIHA. The row count is not checked.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM R22_SIHA ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DEN_BNR_CD = '" & "3" & "' AND ")
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            '--- Delete処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            If ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。"
                PO_ErrMsg &= vbCrLf & "(仕入先支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先支払累計の更新に失敗しました。"
                PO_ErrMsg &= vbCrLf & "(仕入先支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Insert_R24_SIRSHAMAE</para>
    ''' <para>機能            : R24_SIRSHAMAEテーブルにレコードを挿入する</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) 支払データNo</para>
    ''' <para>　　          : ARG3 - (In) 更新日時</para>
    ''' <para>　　          : ARG4 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Insert_R24_SIRSHAMAE(PI_KaisyaCd As String, PI_DataNo As Integer, PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Builds R24_SIRSHAMAE rows like Insert_R21_SIRSHA, but signs and filters by
        ' C06_DENKU.MHAR_FUGO instead of KAIK_FUGO. A code can therefore appear in one aggregate
        ' table and not the other. No program or terminal columns are written.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("INSERT INTO R24_SIRSHAMAE (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" SIHSK_CD, ")
            sb.AppendLine(" SIRSK_CD, ")
            sb.AppendLine(" SETL_YMD, ")
            sb.AppendLine(" MON_SIMYMD, ")
            sb.AppendLine(" DEN_YMD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" DEN_BNR_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" ZEI, ")
            sb.AppendLine(" IKKATUZEI, ")
            sb.AppendLine(" KEIJO_FL, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" INPMAN ")
            sb.AppendLine(") ")
            sb.AppendLine("SELECT ")
            sb.AppendLine(" SH.KAISYA_CD, ")
            sb.AppendLine(" SH.SIHSK_CD, ")
            sb.AppendLine(" SH.SIRSK_CD, ")
            sb.AppendLine(" SH.SETL_YMD, ")
            sb.AppendLine(" SH.MON_SIMYMD, ")
            sb.AppendLine(" SH.DEN_YMD, ")
            sb.AppendLine(" SH.JIGYOU_CD, ")
            sb.AppendLine(" LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, ")
            sb.AppendLine(" SH.DATA_NO, ")
            sb.AppendLine(" SB.DENKU_CD, ")
            ' Example: lines with ZEIOFF 300 and 200 under one DENKU_CD whose MHAR_FUGO is 1 give
            ' ZEIOFF 500. Codes whose MHAR_FUGO is 0 are left out by the WHERE clause.
            sb.AppendLine(" (SUM(SB.ZEIOFF) * DK.MHAR_FUGO) AS ZEIOFF, ")
            sb.AppendLine(" (SUM(SB.ZEI) * DK.MHAR_FUGO) AS ZEI, ")
            sb.AppendLine(" 0 AS IKKATUZEI, ")
            sb.AppendLine(" " & 1 & " AS KEIJO_FL, ")
            sb.AppendLine(" '" & PI_MntYmd & "' AS TRK_YMD, ")
            sb.AppendLine(" '" & PI_MntYmd & "' AS MNT_YMD, ")
            sb.AppendLine(" '" & FK01.gstrInpMan & "' AS INPMAN ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" D81_SHA_HD AS SH ")
            sb.AppendLine(" INNER JOIN D82_SHA_BD AS SB ON ")
            sb.AppendLine("  (SH.KAISYA_CD = SB.KAISYA_CD AND ")
            sb.AppendLine("   SH.DATA_NO = SB.DATA_NO) ")
            sb.AppendLine(" INNER JOIN C06_DENKU AS DK ON ")
            sb.AppendLine("  (SB.KAISYA_CD = DK.KAISYA_CD AND ")
            sb.AppendLine("   SB.DENKU_CD = DK.DENKU_CD) ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DK.MHAR_FUGO <> 0 AND ")
            sb.AppendLine(" SH.DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" SH.KAISYA_CD = '" & PI_KaisyaCd & "' ")
            sb.AppendLine("GROUP BY ")
            sb.AppendLine(" SH.KAISYA_CD, ")
            sb.AppendLine(" SH.SIHSK_CD, ")
            sb.AppendLine(" SH.SIRSK_CD, ")
            sb.AppendLine(" SH.SETL_YMD, ")
            sb.AppendLine(" SH.MON_SIMYMD, ")
            sb.AppendLine(" SH.DEN_YMD, ")
            sb.AppendLine(" SH.JIGYOU_CD, ")
            sb.AppendLine(" SH.DATA_NO, ")
            sb.AppendLine(" SB.DENKU_CD, ")
            sb.AppendLine(" DK.MHAR_FUGO ")

            '--- Insert処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            If ComRtn = Com01Def.Com01Err.PrKeyErr Then
                ' 既に同じキーのデータが存在している場合
                PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                            "(仕入先仕入支払前払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try

            ElseIf ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf &
                            "(仕入先仕入支払前払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先仕入支払前払累計の追加に失敗しました。" & vbCrLf &
                            "(仕入先仕入支払前払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Delete_R24_SIRSHAMAE</para>
    ''' <para>機能            : R24_SIRSHAMAEテーブルを削除する</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) 支払データNo</para>
    ''' <para>　　          : ARG3 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Delete_R24_SIRSHAMAE(PI_KaisyaCd As String, PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Removes the R24_SIRSHAMAE rows of one slip with DEN_BNR_CD '3', the counterpart of
        ' Insert_R24_SIRSHAMAE. The row count is not checked.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM R24_SIRSHAMAE ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DEN_BNR_CD = '" & "3" & "' AND ")
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            '--- Delete処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            If ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。"
                PO_ErrMsg &= vbCrLf & "(仕入先仕入支払前払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先仕入支払前払累計の更新に失敗しました。"
                PO_ErrMsg &= vbCrLf & "(仕入先仕入支払前払累計　支払データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Insert_D36_SIR_KESI</para>
    ''' <para>機能            : D36_SIR_KESIテーブルに１レコード挿入する</para>
    ''' <para>引数            : ARG1 - (In) 追加内容 D36_SIR_KESIの全項目</para>
    ''' <para>　　          : ARG2 - (In) 更新日時</para>
    ''' <para>　　          : ARG3 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Insert_D36_SIR_KESI(PI_SirKesiRec As gtypSirKesi, PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Writes one D36_SIR_KESI link row from PI_SirKesiRec. The slip methods of this class
        ' never call it, so callers manage these rows and their transaction themselves. INPMAN is
        ' the current user from FK01.gstrInpMan.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("INSERT INTO D36_SIR_KESI (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" MEI_SEQ, ")
            sb.AppendLine(" SHA_DATA_NO, ")
            sb.AppendLine(" KESI_KIN, ")
            sb.AppendLine(" KAIK_KESI_KIN, ")
            sb.AppendLine(" MIHA_KESI_KIN, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN ")
            sb.AppendLine(") VALUES (")
            sb.AppendLine(" '" & SqlEsc(PI_SirKesiRec.KAISYA_CD) & "', ")
            sb.AppendLine(" " & PI_SirKesiRec.DATA_NO & ", ")
            sb.AppendLine(" " & PI_SirKesiRec.MEI_SEQ & ", ")
            sb.AppendLine(" " & PI_SirKesiRec.SHA_DATA_NO & ", ")
            sb.AppendLine(" " & PI_SirKesiRec.KESI_KIN & ", ")
            sb.AppendLine(" " & PI_SirKesiRec.KAIK_KESI_KIN & ", ")
            sb.AppendLine(" " & PI_SirKesiRec.MIHA_KESI_KIN & ", ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & FK01.gstrInpMan & "' ")
            sb.AppendLine(")")

            '--- Insert処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            If ComRtn = Com01Def.Com01Err.PrKeyErr Then
                ' 既に同じキーのデータが存在している場合
                PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                            "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                Exit Try

            ElseIf ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf &
                            "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入消込データの追加に失敗しました。" & vbCrLf &
                            "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Update_D36_SIR_KESI</para>
    ''' <para>機能            : D36_SIR_KESIテーブルを更新する</para>
    ''' <para>引数            : ARG1 - (In) 更新内容 D36_SIR_KESIの全項目</para>
    ''' <para>　　          : ARG2 - (In) 更新日時</para>
    ''' <para>　　          : ARG3 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-150 - 指定したデータはすでにない
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Update_D36_SIR_KESI(PI_SirKesiRec As gtypSirKesi, PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Rewrites the three amounts of one link row, keyed by purchase DATA_NO, MEI_SEQ,
        ' SHA_DATA_NO and company, and raises its CNTER. Unlike the D81/D82 update methods, zero
        ' affected rows returns -150 here.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()
        Dim Rec As Integer

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE D36_SIR_KESI ")
            sb.AppendLine("SET ")
            sb.AppendLine(" KESI_KIN = " & PI_SirKesiRec.KESI_KIN & ", ")
            sb.AppendLine(" KAIK_KESI_KIN = " & PI_SirKesiRec.KAIK_KESI_KIN & ", ")
            sb.AppendLine(" MIHA_KESI_KIN = " & PI_SirKesiRec.MIHA_KESI_KIN & ", ")
            sb.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            sb.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")
            sb.AppendLine(" INPMAN = '" & FK01.gstrInpMan & "', ")
            sb.AppendLine(" CNTER = CNTER + 1 ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DATA_NO = " & PI_SirKesiRec.DATA_NO & " AND ")
            sb.AppendLine(" MEI_SEQ = " & PI_SirKesiRec.MEI_SEQ & " AND ")
            sb.AppendLine(" SHA_DATA_NO = " & PI_SirKesiRec.SHA_DATA_NO & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & SqlEsc(PI_SirKesiRec.KAISYA_CD) & "' ")

            '--- Update処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, Rec)

            If ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。" & vbCrLf &
                            "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入消込データの更新に失敗しました。" & vbCrLf &
                            "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                Exit Try

            ElseIf Rec = 0 Then
                rtn = -150
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf &
                            "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Delete_D36_SIR_KESI</para>
    ''' <para>機能            : D36_SIR_KESIテーブルを削除する</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) 仕入データNo</para>
    ''' <para>　　          : ARG3 - (In) 仕入明細SEQ</para>
    ''' <para>　　          : ARG4 - (In) 削除する主キーの値 支払データNo</para>
    ''' <para>　　          : ARG5 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Delete_D36_SIR_KESI(PI_KaisyaCd As String, PI_SirDataNo As Integer, PI_SirMeiSeq As Integer, PI_ShaDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' This overload removes a single link row identified by all three keys. The row count is
        ' not checked, so a missing row still returns Ok.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM D36_SIR_KESI ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DATA_NO = " & PI_SirDataNo & " AND ")
            sb.AppendLine(" MEI_SEQ = " & PI_SirMeiSeq & " AND ")
            sb.AppendLine(" SHA_DATA_NO = " & PI_ShaDataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            '--- Delete処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            If ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。"
                PO_ErrMsg &= vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "]　支払データNo[" & PI_ShaDataNo & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入消込データの更新に失敗しました。"
                PO_ErrMsg &= vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "]　支払データNo[" & PI_ShaDataNo & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' <para>メソッド名      : Delete_D36_SIR_KESI</para>
    ''' <para>機能            : D36_SIR_KESIテーブルを削除する</para>
    ''' <para>引数            : ARG1 - (In) 会社コード</para>
    ''' <para>　　          : ARG2 - (In) 削除する主キーの値 支払データNo</para>
    ''' <para>　　          : ARG3 - (Out) エラー時のエラーメッセージ</para>
    ''' <para>戻り値          : 0 - 正常
    '''                       　-255 - エラー</para>
    ''' <para>作成日          : 2020/04/16</para>
    ''' <para>更新履歴        :</para>
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Delete_D36_SIR_KESI(PI_KaisyaCd As String, PI_ShaDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' This overload removes every link row that points at one payment slip. DeleteOneDenpyo
        ' uses it when a slip is removed.
        Dim rtn As Integer = -255
        Dim ComRtn As Com01Def.Com01Err
        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM D36_SIR_KESI ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" SHA_DATA_NO = " & PI_ShaDataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            '--- Delete処理 実行
            ComRtn = m_Com01.RunSql(sb.ToString, 0)

            If ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。"
                PO_ErrMsg &= vbCrLf & "(仕入消込データ　支払データNo[" & PI_ShaDataNo & "])"
                Exit Try

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入消込データの更新に失敗しました。"
                PO_ErrMsg &= vbCrLf & "(仕入消込データ　支払データNo[" & PI_ShaDataNo & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>SQL文字列リテラル用に単一引用符をエスケープする</summary>
    Private Shared Function SqlEsc(PI_Value As String) As String
        ' Doubling each single quote lets a value sit inside a quoted SQL literal. Example: a'b
        ' becomes a''b. A Nothing value becomes an empty string, so callers never concatenate
        ' Nothing into the SQL text.
        If PI_Value Is Nothing Then
            Return ""
        End If
        Return PI_Value.Replace("'", "''")
    End Function
End Class
