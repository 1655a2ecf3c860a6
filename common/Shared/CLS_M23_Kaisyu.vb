Option Explicit On

Imports System.Diagnostics

''' <summary>
''' 回収方法マスタ（M23_KAISYU）操作クラス
''' </summary>
''' <remarks>
''' One collection method (KAISYU_CD) has one or more lines (LINE_NO). Each line applies from the
''' amount KIN_FR upwards: line 1 starts at 0, and a later line with a higher KIN_FR replaces it
''' for larger totals (for example cash up to 100,000 and a bill above). Within a line the amount
''' may be split into two collections by HAIBUN_HOU_FL: over KIJUN_KIN (Over) or by the rate
''' HAIBUN_RITU in percent (Ritu). The collection date of each part is the closing date plus
''' KAISYU_MON_n months on day KAISYU_DAY_n (99 = month end).
''' </remarks>
Public Class CLS_M23_Kaisyu
    Inherits CLS_MstBase

#Region "構造体"
    ''' <summary>
    ''' 回収方法マスタ 1行分
    ''' </summary>
    Public Structure gtypKaisyu
        Public KAISYU_CD As String                      '回収方法コード
        Public LINE_NO As Integer                       '行番号
        Public KAISYU_NM As String                      '回収方法名
        Public KIN_FR As Decimal                        '適用下限金額
        Public HAIBUN_HOU_FL As FKDef.genmHaibunHouFl   '配分方法 0:なし 1:基準額超過分 2:率
        Public KIJUN_KIN As Decimal                     '基準金額（配分方法=基準額超過分）
        Public HAIBUN_RITU As Decimal                   '配分率%（配分方法=率）
        Public KAISYU_SYU_FL_1 As FKDef.genmKaisyuSyuFl '回収種類１
        Public KAISYU_MON_1 As Integer                  '回収加算月１
        Public KAISYU_DAY_1 As Integer                  '回収日１（99=末日）
        Public KAISYU_SYU_FL_2 As FKDef.genmKaisyuSyuFl '回収種類２
        Public KAISYU_MON_2 As Integer                  '回収加算月２
        Public KAISYU_DAY_2 As Integer                  '回収日２（99=末日）
        Public TRK_YMD As String                        '登録日
        Public MNT_YMD As String                        '更新日
        Public INPMAN As String                         '入力者
        Public CNTER As Integer                         'カウンタ

        Public Sub Initialize()
            KAISYU_CD = ""
            LINE_NO = 0
            KAISYU_NM = ""
            KIN_FR = 0
            HAIBUN_HOU_FL = FKDef.genmHaibunHouFl.Nasi
            KIJUN_KIN = 0
            HAIBUN_RITU = 0
            KAISYU_SYU_FL_1 = FKDef.genmKaisyuSyuFl.Nasi
            KAISYU_MON_1 = 0
            KAISYU_DAY_1 = 0
            KAISYU_SYU_FL_2 = FKDef.genmKaisyuSyuFl.Nasi
            KAISYU_MON_2 = 0
            KAISYU_DAY_2 = 0
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            CNTER = -1
        End Sub
    End Structure
#End Region

#Region "初期設定"
    ''' <summary>
    ''' 回収方法マスタ操作クラスの初期設定
    ''' </summary>
    ''' <param name="PI_Com01">FKCom01クラス</param>
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New(PI_Com01)
    End Sub
#End Region

#Region "読み込み"
    ''' <summary>
    ''' 回収方法ごとに、金額に当てはまる行を読み込む
    ''' </summary>
    ''' <param name="PO_DataList">回収方法データを設定するリスト（1コード1件）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_KaisyuCd">回収方法コード（""=全コード）</param>
    ''' <param name="PI_Kin">金額（この金額に当てはまる行を返す。0=1行目）</param>
    ''' <returns>0:正常 15:該当データなし -255:エラー</returns>
    Public Function GetKaisyu(ByRef PO_DataList As List(Of gtypKaisyu),
                              ByRef PO_ErrMsg As String,
                              Optional ByVal PI_KaisyuCd As String = "",
                              Optional ByVal PI_Kin As Decimal = 0) As Integer

        Dim L_Com_Err As Com01Def.Com01Err
        Dim L_Ds As DataSet = Nothing
        Dim L_Struct As New gtypKaisyu
        Dim L_Rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "回収方法データを設定するリストがNothingです"
                Exit Try
            End If
            ' Cleared first, so on no data or failure the caller gets an empty list.
            PO_DataList.Clear()

            L_Ds = New DataSet
            If Trim(PI_KaisyuCd) = "" Then
                L_Com_Err = m_Com01.ExecuteAdapter(FncMakeSqlRead(False), L_Ds, "", FK01.gstrKaiCd)
            Else
                L_Com_Err = m_Com01.ExecuteAdapter(FncMakeSqlRead(True), L_Ds, "", FK01.gstrKaiCd, Trim(PI_KaisyuCd))
            End If
            If L_Com_Err = Com01Def.Com01Err.Inv Then
                L_Rtn = 15
                Exit Try
            ElseIf L_Com_Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "回収方法マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Rows come ordered by code and KIN_FR. For each code the last line whose KIN_FR is not
            ' above the amount wins; when none is (a negative amount), the first line is used.
            Dim L_Tbl As DataTable = L_Ds.Tables(0)
            Dim L_Idx As Integer = 0
            Do While L_Idx < L_Tbl.Rows.Count
                Dim L_Cd As String = CStr(L_Tbl.Rows(L_Idx).Item("KAISYU_CD"))
                Dim L_Pick As Integer = L_Idx
                Dim L_Next As Integer = L_Idx + 1
                Do While L_Next < L_Tbl.Rows.Count AndAlso CStr(L_Tbl.Rows(L_Next).Item("KAISYU_CD")) = L_Cd
                    If CDec(L_Tbl.Rows(L_Next).Item("KIN_FR")) <= PI_Kin Then L_Pick = L_Next
                    L_Next += 1
                Loop
                Call SetToStruct(L_Tbl.Rows(L_Pick), L_Struct)
                PO_DataList.Add(L_Struct)
                L_Idx = L_Next
            Loop

            L_Rtn = 0

        Catch ex As Exception
            Dim scPrm As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & scPrm.GetMethod.ReflectedType.ToString & vbCrLf _
                      & scPrm.GetMethod.Name
        Finally
            If L_Ds IsNot Nothing Then L_Ds.Dispose()
        End Try

        Return L_Rtn
    End Function

    ''' <summary>
    ''' 回収方法コードの、金額に当てはまる1行を読み込む
    ''' </summary>
    ''' <param name="PI_KaisyuCd">回収方法コード</param>
    ''' <param name="PI_Kin">金額（回収予定を作る合計金額）</param>
    ''' <param name="PO_Data">回収方法データ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 15:該当データなし -255:エラー</returns>
    Public Function GetOneKaisyu(ByVal PI_KaisyuCd As String,
                                 ByVal PI_Kin As Decimal,
                                 ByRef PO_Data As gtypKaisyu,
                                 ByRef PO_ErrMsg As String) As Integer

        Dim L_List As New List(Of gtypKaisyu)
        Dim L_Rtn As Integer

        PO_ErrMsg = ""
        ' An empty code would read every method, so it is answered as "no data" at once.
        If Trim(PI_KaisyuCd) = "" Then
            PO_Data.Initialize()
            Return 15
        End If

        L_Rtn = GetKaisyu(L_List, PO_ErrMsg, PI_KaisyuCd, PI_Kin)
        If L_Rtn = 0 Then
            PO_Data = L_List(0)
        Else
            PO_Data.Initialize()
        End If
        Return L_Rtn
    End Function

    ''' <summary>
    ''' SELECT文作成（@p0=会社コード、@p1=回収方法コード）
    ''' </summary>
    Private Function FncMakeSqlRead(ByVal PI_ByCd As Boolean) As String
        Dim L_Sql As String = ""
        L_Sql &= "SELECT "
        L_Sql &= " M23.KAISYU_CD, M23.LINE_NO, M23.KAISYU_NM, M23.KIN_FR, "
        L_Sql &= " M23.HAIBUN_HOU_FL, M23.KIJUN_KIN, M23.HAIBUN_RITU, "
        L_Sql &= " M23.KAISYU_SYU_FL_1, M23.KAISYU_MON_1, M23.KAISYU_DAY_1, "
        L_Sql &= " M23.KAISYU_SYU_FL_2, M23.KAISYU_MON_2, M23.KAISYU_DAY_2, "
        L_Sql &= " M23.TRK_YMD, M23.MNT_YMD, M23.INPMAN, M23.CNTER "
        L_Sql &= "FROM M23_KAISYU AS M23 "
        L_Sql &= "WHERE M23.KAISYA_CD = @p0 "
        If PI_ByCd Then
            L_Sql &= " AND M23.KAISYU_CD = @p1 "
        End If
        L_Sql &= "ORDER BY M23.KAISYU_CD, M23.KIN_FR, M23.LINE_NO"
        Return L_Sql
    End Function

    ''' <summary>
    ''' レコード＞構造体に格納
    ''' </summary>
    Private Sub SetToStruct(ByVal PI_DataRow As DataRow, ByRef PO_Struct As gtypKaisyu)
        PO_Struct.Initialize()
        With PI_DataRow
            PO_Struct.KAISYU_CD = CStr(.Item("KAISYU_CD")).Trim
            PO_Struct.LINE_NO = CInt(.Item("LINE_NO"))
            PO_Struct.KAISYU_NM = CStr(.Item("KAISYU_NM")).Trim
            PO_Struct.KIN_FR = CDec(.Item("KIN_FR"))
            PO_Struct.HAIBUN_HOU_FL = CType(CInt(.Item("HAIBUN_HOU_FL")), FKDef.genmHaibunHouFl)
            PO_Struct.KIJUN_KIN = CDec(.Item("KIJUN_KIN"))
            PO_Struct.HAIBUN_RITU = CDec(.Item("HAIBUN_RITU"))
            PO_Struct.KAISYU_SYU_FL_1 = CType(CInt(.Item("KAISYU_SYU_FL_1")), FKDef.genmKaisyuSyuFl)
            PO_Struct.KAISYU_MON_1 = CInt(.Item("KAISYU_MON_1"))
            PO_Struct.KAISYU_DAY_1 = CInt(.Item("KAISYU_DAY_1"))
            PO_Struct.KAISYU_SYU_FL_2 = CType(CInt(.Item("KAISYU_SYU_FL_2")), FKDef.genmKaisyuSyuFl)
            PO_Struct.KAISYU_MON_2 = CInt(.Item("KAISYU_MON_2"))
            PO_Struct.KAISYU_DAY_2 = CInt(.Item("KAISYU_DAY_2"))
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CStr(.Item("INPMAN")).Trim
            PO_Struct.CNTER = CInt(.Item("CNTER"))
        End With
    End Sub
#End Region

End Class
