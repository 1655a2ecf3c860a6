Option Explicit On

Imports System.Diagnostics

''' <summary>
''' 課税区分マスタ（M01_KAZEI_HD・M01_KAZEI_BD）操作クラス
''' </summary>
''' <remarks>
''' The tax kinds are shared by every company (no KAISYA_CD). A kind (KAZEI) is for sales
''' (ZEIBUN 1) or purchases (ZEIBUN 2); its rate lines (M01_KAZEI_BD) give the rate ZEIRIT in
''' percent from SEKOU to END_YMD (both yyyyMMdd). Results: 0 正常, 15 該当なし, -255 エラー.
''' </remarks>
Public Class CLS_M01_Kazei
    Inherits CLS_MstBase

#Region "構造体"
    ''' <summary>税率（施行期間ごと）</summary>
    Public Structure gtypKazeiBd
        Public KAZEI As String          '課税区分コード
        Public SEKOU As String          '施行日（yyyyMMdd）
        Public END_YMD As String        '終了日（yyyyMMdd）
        Public ZEIRIT As Integer        '税率（%）
        ''' <summary>
        ''' A fresh structure holds Nothing in its string fields; Initialize sets them to "" and
        ''' ZEIRIT to 0.
        ''' </summary>
        Public Sub Initialize()
            KAZEI = "" : SEKOU = "" : END_YMD = "" : ZEIRIT = 0
        End Sub
    End Structure

    ''' <summary>課税区分</summary>
    Public Structure gtypKazeiHd
        Public KAZEI As String          '課税区分コード
        Public KAZEI_NM As String       '課税区分名
        Public KAZEI_RM As String       '課税区分略称
        Public ZEIBUN As Integer        '税区分 1:売上 2:仕入
        Public SIYO_KBN As FKDef.genmSiyoKbn '使用区分
        Public Bd As List(Of gtypKazeiBd) '税率（施行日の古い順）
        ''' <summary>
        ''' Besides clearing fields, Initialize sets SIYO_KBN to SiyoOn and creates a new Bd list.
        ''' Rates cannot be added until it runs, since Bd starts as Nothing.
        ''' </summary>
        Public Sub Initialize()
            KAZEI = "" : KAZEI_NM = "" : KAZEI_RM = "" : ZEIBUN = 0
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            Bd = New List(Of gtypKazeiBd)
        End Sub
    End Structure
#End Region

#Region "初期設定"
    ''' <summary>
    ''' PI_Com01 goes to the CLS_MstBase constructor; the reads below go through
    ''' m_Com01.ExecuteAdapter.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New(PI_Com01)
    End Sub
#End Region

#Region "読み込み"
    ''' <summary>
    ''' 課税区分の一覧（コード順）
    ''' </summary>
    ''' <param name="PO_List">課税区分のリスト</param>
    ''' <param name="PI_WithBd">税率も読む</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_IncludeSiyoOff">使用しない課税区分も含める</param>
    ''' <returns>0:正常 15:該当なし -255:エラー</returns>
    Public Function GetMstLst(ByRef PO_List As List(Of gtypKazeiHd), ByVal PI_WithBd As Boolean, ByRef PO_ErrMsg As String,
                              Optional ByVal PI_IncludeSiyoOff As Boolean = True) As Integer
        ' An empty code adds no KAZEI condition, so every kind is returned, ordered by KAZEI.
        Return FncRead("", PO_List, PI_WithBd, PO_ErrMsg, PI_IncludeSiyoOff)
    End Function

    ''' <summary>
    ''' 課税区分 1件
    ''' </summary>
    ''' <returns>0:正常 15:該当なし -255:エラー</returns>
    Public Function GetOneMst(ByVal PI_Kazei As String, ByRef PO_Data As gtypKazeiHd, ByVal PI_WithBd As Boolean,
                              ByRef PO_ErrMsg As String, Optional ByVal PI_IncludeSiyoOff As Boolean = True) As Integer
        ' PO_Data is reset before any check, so a 15 or -255 result never leaves the caller's
        ' earlier data in place.
        Dim lst As New List(Of gtypKazeiHd)
        PO_Data.Initialize()
        ' A blank code returns 15 at once with an empty message and no query.
        If Trim(PI_Kazei) = "" Then
            PO_ErrMsg = ""
            Return 15
        End If
        Dim intRtn As Integer = FncRead(Trim(PI_Kazei), lst, PI_WithBd, PO_ErrMsg, PI_IncludeSiyoOff)
        ' The list is only indexed when FncRead returns 0, and the first row is taken.
        If intRtn = 0 Then PO_Data = lst(0)
        Return intRtn
    End Function

    ''' <summary>
    ''' 課税区分の税率（PI_Ymd に施行中のもの）
    ''' </summary>
    ''' <param name="PI_Kazei">課税区分コード</param>
    ''' <param name="PI_Ymd">日付（yyyyMMdd または yyyy/MM/dd）</param>
    ''' <param name="PO_Zeirit">税率（%）</param>
    ''' <returns>0:正常 15:その日の税率なし -255:エラー</returns>
    Public Function GetZeirit(ByVal PI_Kazei As String, ByVal PI_Ymd As String, ByRef PO_Zeirit As Integer, ByRef PO_ErrMsg As String) As Integer
        ' The result starts at -255, so an exception leaves the error result.
        Dim intRtn As Integer = -255
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            PO_Zeirit = 0
            ' Slashes are removed, so yyyy/MM/dd and yyyyMMdd inputs both compare as yyyyMMdd
            ' against SEKOU and END_YMD.
            Dim strYmd As String = Replace(Trim(PI_Ymd), "/", "")
            ds = New DataSet
            ' A rate qualifies when SEKOU is on or before the day and END_YMD is on or after it or
            ' empty; the single value strYmd fills both @p1 uses. Sorting by SEKOU descending puts
            ' the latest-starting qualifying rate first.
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(
                "SELECT ZEIRIT FROM M01_KAZEI_BD WHERE KAZEI = @p0 AND SEKOU <= @p1 AND (END_YMD >= @p1 OR END_YMD = '') ORDER BY SEKOU DESC",
                ds, "", Trim(PI_Kazei), strYmd)
            ' Inv is mapped to 15 with a message naming the code and the day; other non-Ok results
            ' get a read-failure message and keep -255.
            If ret = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "課税区分[" & PI_Kazei & "]の、" & strYmd & "の税率が登録されていません。"
                intRtn = 15
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"
            Else
                PO_Zeirit = CInt(ds.Tables(0).Rows(0).Item("ZEIRIT"))
                intRtn = 0
            End If
        Catch ex As Exception
            PO_ErrMsg = MstDataUtil.ExMessage(ex, New StackTrace().GetFrame(0))
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try
        Return intRtn
    End Function

    Private Function FncRead(ByVal PI_Kazei As String, ByRef PO_List As List(Of gtypKazeiHd), ByVal PI_WithBd As Boolean,
                             ByRef PO_ErrMsg As String, ByVal PI_IncludeSiyoOff As Boolean) As Integer
        Dim intRtn As Integer = -255
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            ' A Nothing list is reported as an error without querying.
            If PO_List Is Nothing Then
                PO_ErrMsg = "課税区分データを設定するリストがNothingです"
                Exit Try
            End If
            PO_List.Clear()

            ' Placeholder numbers follow lstValues.Count, so @p0 pairs with the first value added.
            Dim lstValues As New List(Of Object)
            Dim strSql As String = "SELECT KAZEI, KAZEI_NM, KAZEI_RM, ZEIBUN, SIYO_KBN FROM M01_KAZEI_HD WHERE 1 = 1 "
            If PI_Kazei <> "" Then
                strSql &= " AND KAZEI = @p" & lstValues.Count & " " : lstValues.Add(PI_Kazei)
            End If
            If Not PI_IncludeSiyoOff Then
                ' With PI_IncludeSiyoOff False, only kinds marked SiyoOn are read.
                strSql &= " AND SIYO_KBN = " & CInt(FKDef.genmSiyoKbn.SiyoOn) & " "
            End If
            strSql &= "ORDER BY KAZEI"

            ds = New DataSet
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(strSql, ds, "HD", lstValues.ToArray())
            ' Inv becomes 15 with an empty message and an empty list.
            If ret = Com01Def.Com01Err.Inv Then
                intRtn = 15
                Exit Try
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"
                Exit Try
            End If

            Dim dtBd As DataTable = Nothing
            If PI_WithBd Then
                ' The rate query reuses lstValues: with a code, @p0 gets the same code; without
                ' one, every rate is read. Inv is allowed here, so kinds with no rates simply keep
                ' an empty Bd.
                Dim strBd As String = "SELECT KAZEI, SEKOU, END_YMD, ZEIRIT FROM M01_KAZEI_BD "
                If PI_Kazei <> "" Then strBd &= "WHERE KAZEI = @p0 "
                strBd &= "ORDER BY KAZEI, SEKOU"
                ret = m_Com01.ExecuteAdapter(strBd, ds, "BD", lstValues.ToArray())
                If ret <> Com01Def.Com01Err.Ok AndAlso ret <> Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = "課税区分マスタ（税率）の読み込みに失敗しました。"
                    Exit Try
                End If
                ' If the dataset holds no BD table, dtBd stays Nothing and no rates are attached.
                If ds.Tables.Contains("BD") Then dtBd = ds.Tables("BD")
            End If

            Dim hd As New gtypKazeiHd
            ' For each kind, every rate row is scanned and those whose trimmed KAZEI matches are
            ' kept. The ORDER BY on KAZEI, SEKOU leaves each Bd list in ascending SEKOU order.
            For Each dr As DataRow In ds.Tables("HD").Rows
                ' hd is a structure reused across rows, so Add copies its fields but not its list.
                ' Initialize gives each kind its own new Bd list; without it, every entry would
                ' share one list.
                hd.Initialize()
                hd.KAZEI = CStr(dr("KAZEI")).Trim
                hd.KAZEI_NM = CStr(MstDataUtil.ToFieldValue(dr("KAZEI_NM"), GetType(String)))
                hd.KAZEI_RM = CStr(MstDataUtil.ToFieldValue(dr("KAZEI_RM"), GetType(String)))
                hd.ZEIBUN = CInt(dr("ZEIBUN"))
                hd.SIYO_KBN = CType(CInt(dr("SIYO_KBN")), FKDef.genmSiyoKbn)
                If dtBd IsNot Nothing Then
                    For Each drBd As DataRow In dtBd.Rows
                        If CStr(drBd("KAZEI")).Trim <> hd.KAZEI Then Continue For
                        Dim bd As New gtypKazeiBd
                        bd.KAZEI = hd.KAZEI
                        bd.SEKOU = CStr(MstDataUtil.ToFieldValue(drBd("SEKOU"), GetType(String)))
                        bd.END_YMD = CStr(MstDataUtil.ToFieldValue(drBd("END_YMD"), GetType(String)))
                        bd.ZEIRIT = CInt(drBd("ZEIRIT"))
                        hd.Bd.Add(bd)
                    Next
                End If
                PO_List.Add(hd)
            Next
            ' Reached only after HD was read with a result of Ok, so 0 means at least one kind is
            ' in the list.
            intRtn = 0
        Catch ex As Exception
            PO_ErrMsg = MstDataUtil.ExMessage(ex, New StackTrace().GetFrame(0))
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try
        Return intRtn
    End Function
#End Region

End Class
