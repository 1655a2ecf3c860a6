' Builds the data for an inventory-book listing in two phases. FncMakeWkTbl_1 clears this
' terminal's rows in the work table WLZ11_ZAIKO_1 and refills them through a fixed chain of
' set-based SQL steps. The GetData_ functions then read that table back into a DataSet, one table
' per group, through queries built by SubMakeSql_ReadWk1. Every statement reads the shared
' conditions in m_Joken and limits the work table by terminal id gstrTanmatu and company code
' gstrKaiCd. The build steps must run in the listed order, because later UPDATEs read columns that
' earlier ones write. Each function returns 0 on success and -255 on failure or cancel, with the
' reason in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports System.Text

Module MDL_LZ11_001

   Public m_JokenSql As New StringBuilder()

   ''' <summary>
   ''' Selection conditions for one run, read by the functions below through m_Joken. Most string
   ''' fields add a SQL condition only when they are not "", because each use is guarded by a
   ''' &lt;&gt; "" test, and most flags add one only when True.
   ''' </summary>
   Structure Joken
      ''' <summary>
      ''' Chooses the grouping: which column becomes GROUP_CD, which GetData_ split applies, and
      ''' whether the category range and the ZAI unit-price join are used.
      ''' </summary>
      Dim Tyohyo As TyohyoSyu
      ''' <summary>
      ''' With Km, HIN_KM is selected under the name HIN_CD, so the later ORDER BY HIN_CD sorts by
      ''' kana and the ZAI join matches on kana.
      ''' </summary>
      Dim HinJun As HinNarabi
      ''' <summary>
      ''' Period bounds, compared as text with DEN_YMD or INOUT_YMD. Movements before KikanFr go
      ''' into the opening quantity; movements from KikanFr to KikanTo inclusive become the period
      ''' quantities.
      ''' </summary>
      Dim KikanFr As String
      Dim KikanTo As String
      ''' <summary>
      ''' Inclusive range on R31.HIN_CD, applied only when rows are inserted into the work table.
      ''' </summary>
      Dim HinCdFr As String
      Dim HinCdTo As String
      ''' <summary>
      ''' Inclusive range on category 1 code. The insert applies it only when Tyohyo is Bnr1Hin, and
      ''' GetData_Bnr1Hin applies it again to its list of groups.
      ''' </summary>
      Dim BnrCdFr As String
      Dim BnrCdTo As String
      ''' <summary>
      ''' Equality filter on the warehouse's JIGYOU_CD at insert time; SoukoCd below likewise limits
      ''' the insert to one warehouse.
      ''' </summary>
      Dim SokJigyouCd As String
      Dim SoukoCd As String
      ''' <summary>
      ''' When True, warehouses whose SOUKO_KBN is 0 are left out of the insert.
      ''' </summary>
      Dim SoukoKbn_NotChokuso As Boolean
      ''' <summary>
      ''' HinKbn1 to HinKbn5 each add an equality test on the matching HN.HIN_KBNn column at insert
      ''' time.
      ''' </summary>
      Dim HinKbn1 As String
      Dim HinKbn2 As String
      Dim HinKbn3 As String
      Dim HinKbn4 As String
      Dim HinKbn5 As String
      Dim Keta As String

      ''' <summary>
      ''' When set, only rows whose LAST_SIR_YMD is not later than this value, by text comparison,
      ''' reach the report.
      ''' </summary>
      Dim LastSirYmd As String        '前回仕入日
      Dim LastUriYmd As String        '前回売上日

      ''' <summary>
      ''' Stock-level filter on the closing quantity against SAITEI_ZAI or SAIDAI_ZAI; NoCheck adds
      ''' no condition.
      ''' </summary>
      Dim Zaiko As ZaikoJotai
      ''' <summary>
      ''' When True, drops rows whose purchase, sales, receipt and issue quantities are all 0.
      ''' </summary>
      Dim Jogai_Hassei0 As Boolean
      ''' <summary>
      ''' When True, keeps only rows whose opening quantity ZEN_ZAN_SUR is not 0.
      ''' </summary>
      Dim Jogai_StartZan0 As Boolean
      ''' <summary>
      ''' When True, drops rows whose closing quantity and closing amount are both 0.
      ''' </summary>
      Dim Jogai_EndZan0 As Boolean
      ''' <summary>
      ''' When True, drops rows where all four movement quantities, the opening quantity, the
      ''' closing quantity and the closing amount are 0.
      ''' </summary>
      Dim Jogai_All0 As Boolean
      ''' <summary>
      ''' When False, only products with ZAIKO_YOUHI = 1 are inserted; True removes that condition.
      ''' </summary>
      Dim Fukumu_ZaikoYouhi_NotNeed As Boolean

      ''' <summary>
      ''' Resets every field to its default. A VB Structure cannot give initial values to instance
      ''' fields, so a caller must run this before filling the conditions.
      ''' </summary>
      Public Sub Initialize()
         Tyohyo = TyohyoSyu.Hin
         HinJun = HinNarabi.Cd
         KikanFr = ""
         KikanTo = ""
         HinCdFr = ""
         HinCdTo = ""
         BnrCdFr = ""
         BnrCdTo = ""
         SokJigyouCd = ""
         SoukoCd = ""
         ' Defaults to True, so SOUKO_KBN 0 warehouses are excluded unless the caller clears the
         ' flag.
         SoukoKbn_NotChokuso = True
         HinKbn1 = ""
         HinKbn2 = ""
         HinKbn3 = ""
         HinKbn4 = ""
         HinKbn5 = ""
         Keta = ""
         LastSirYmd = ""      '前回仕入日
         LastUriYmd = ""      '前回売上日
         ' NoCheck is the default, so no stock-level condition is added unless chosen.
         Zaiko = ZaikoJotai.NoCheck
         Jogai_Hassei0 = False
         Jogai_StartZan0 = False
         Jogai_EndZan0 = False
         Jogai_All0 = False
         Fukumu_ZaikoYouhi_NotNeed = False
      End Sub
   End Structure

   ''' <summary>
   ''' 表示順列挙型
   ''' </summary>
   ''' <remarks></remarks>
   Public Enum TyohyoSyu
      ''' <summary>
      ''' All products in one flat list with blank GROUP_CD. GetData_Hin reads it into a single
      ''' table and no group totals are built.
      ''' </summary>
      Hin	        'Long	0		商品
      ''' <summary>
      ''' One DataSet table per warehouse. SOUKO_CD is output as GROUP_CD and products are the
      ''' detail rows.
      ''' </summary>
      SoukoHin	    'Long	1		倉庫商品
      ''' <summary>
      ''' One DataSet table per product. Each warehouse becomes a detail row, with SOUKO_CD and
      ''' SOUKO_RM output in the HIN_CD and HIN_NM columns.
      ''' </summary>
      HinSouko    	'Long	2		商品倉庫
      ''' <summary>
      ''' One DataSet table per category 1 code. Only this mode makes the insert honour BnrCdFr and
      ''' BnrCdTo.
      ''' </summary>
      Bnr1Hin	   'Long	3		分類１商品
   End Enum

   ''' <summary>
   ''' 商品並び順列挙型
   ''' </summary>
   ''' <remarks></remarks>
   Public Enum HinNarabi
      ''' <summary>
      ''' Sorts and groups by the real HIN_CD.
      ''' </summary>
      Cd			       'Long	0		商品コード順
      ''' <summary>
      ''' Sorts and groups by HIN_KM, which is output in the HIN_CD column of detail rows.
      ''' </summary>
      Km		          'Long	1		商品カナ名順
   End Enum

   ''' <summary>
   ''' 在庫状態列挙型
   ''' </summary>
   ''' <remarks></remarks>
   Public Enum ZaikoJotai
      ''' <summary>
      ''' Keeps rows whose closing quantity is below SAITEI_ZAI.
      ''' </summary>
      WareOnly			'Long	0		ワリ込み在庫
      ''' <summary>
      ''' Keeps rows whose closing quantity is above SAIDAI_ZAI.
      ''' </summary>
      KoeOnly				'Long	1		超過在庫
      ''' <summary>
      ''' Adds no stock-level condition.
      ''' </summary>
      NoCheck				'Long	2		チェックしない
   End Enum

   ''' <summary>
   ''' 日付選択変数
   ''' </summary>
   ''' <remarks></remarks>
   Public Enum HidukeSentaku
      DenYmd
      HaitYme
   End Enum

   ''' <summary>
   ''' Reads the work table split by warehouse. It first lists this terminal's distinct SOUKO_CD
   ''' values. For each one it runs the detail query UNIONed with its group-total query into a
   ''' DataSet table named after the code, and drops the table if it comes back empty. Finally it
   ''' appends the single company-total row to the last remaining table. Progress advances once per
   ''' warehouse, and the user can cancel between warehouses.
   ''' </summary>
   Public Function GetData_SoukoHin(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : WKテーブルの読み込み（倉庫別商品コード順)
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : ByRef PO_ds As DataSet      In  : 商品抽出データセット
      '             ByRef PO_ErrMsg As String   Out : エラー時、エラーメッセージ
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder
      ' Kept outside the Try so the Finally block can dispose it on success, error or cancel.
      Dim dsSouko As DataSet = Nothing

      Try
         PO_ErrMsg = ""

         ' One builder is reused for every query; setting Length to 0 empties it before each new
         ' statement.
         Sql.Length = 0
         Sql.AppendLine("SELECT DISTINCT SOUKO_CD FROM WLZ11_ZAIKO_1 WHERE ")
         Sql.AppendLine(" TANID = '" & gstrTanmatu & "' ")
         Sql.AppendLine("ORDER BY SOUKO_CD ")
         dsSouko = New DataSet
         If gcnnMain.ExecuteAdapter(Sql.ToString, dsSouko, "") < 0 Then
            PO_ErrMsg = "倉庫の読み込みに失敗しました（倉庫別商品コード順）"
            GoTo ERREXIT
         End If
         ' The bar's range is the number of warehouses, matching one CountUp(1) per loop pass.
         m_frmSyori.SetBarValue(dsSouko.Tables(0).Rows.Count, 0, 0)
         For cntSouko As Integer = 0 To dsSouko.Tables(0).Rows.Count - 1
            Dim SoukoCd As String
            SoukoCd = dsSouko.Tables(0).Rows(cntSouko)("SOUKO_CD").ToString.Trim
            ' An empty code becomes a full-width space. That gives the DataSet table a non-empty
            ' name, and the same value is what the group filter compares against.
            If SoukoCd = "" Then
               SoukoCd = "　"
            End If

            'データの読み込み
            Sql.Length = 0
            ' Detail rows carry SORT_KEY1 0 and SORT_KEY2 0, and the group total carries 0 and 1.
            ' ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2 therefore places each warehouse's total
            ' after its products.
            Sql.AppendLine("SELECT * FROM ((")
            Sql.AppendLine(SubMakeSql_ReadWk1("", SoukoCd))
            Sql.AppendLine(") UNION (")
            Sql.AppendLine(SubMakeSql_ReadWk1("グループ計", SoukoCd))
            Sql.AppendLine(")) AS A2 ")
            Sql.AppendLine(" ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2, HIN_CD")
            ' The result is filled into a table named after the warehouse code; a negative return
            ' counts as failure.
            If gcnnMain.ExecuteAdapter(Sql.ToString, PO_ds, SoukoCd) < 0 Then
               PO_ErrMsg = "帳簿在庫一覧データの読み込みに失敗しました（倉庫別商品コード順）"
               GoTo ERREXIT
            End If
            ' Empty groups are removed so the caller sees only warehouses with rows. The
            ' Tables.Count test after the loop relies on this.
            If PO_ds.Tables(SoukoCd).Rows.Count = 0 Then
               PO_ds.Tables.Remove(SoukoCd)
            End If

            m_frmSyori.CountUp(1)
            'プログレスバーに経過を表示させる
            System.Windows.Forms.Application.DoEvents()

            ' Cancel returns -255 with a message. Tables already filled stay in PO_ds.
            If m_frmSyori.CancelClicked = True Then
               PO_ErrMsg = "処理を中止しました。"
               GoTo ERREXIT
            End If
         Next

         ' Released early; the Finally block then finds Nothing and does no more.
         dsSouko.Dispose()
         dsSouko = Nothing

         'データの読み込み（会社計）（WLZ13_URIAGE_2の最後に追加する）
         If PO_ds.Tables.Count > 0 Then
            Sql.Length = 0
            ' The company-total query has no group filter and no GROUP BY. An aggregate SELECT
            ' without GROUP BY returns exactly one row, so Rows(0) below exists.
            Sql.AppendLine(SubMakeSql_ReadWk1("会社計", ""))
            If gcnnMain.ExecuteAdapter(Sql.ToString, PO_ds, "会社計") < 0 Then
               PO_ErrMsg = "帳簿在庫一覧データの読み込みに失敗しました（倉庫別商品コード順　会社計）"
               GoTo ERREXIT
            End If
            ' 会社計 was just added as the last table, so Count - 2 is the last group table. Example:
            ' tables "A" and "B" plus 会社計 give Count 3, and index 1 is "B". Its SORT_KEY values of
            ' 10 keep the copied row at the end.
            PO_ds.Tables(PO_ds.Tables.Count - 2).ImportRow(PO_ds.Tables("会社計").Rows(0)) '９：前頁計／１０：会社計の為
            ' The temporary table is removed so PO_ds holds only group tables.
            PO_ds.Tables.Remove("会社計")
         End If

         Return 0

      Catch ex As Exception
         ' Frame 0 of a new StackTrace is this method, so the message gains the declaring type and
         ' method name after the exception text.
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      Finally
         ' Runs on return, on exception and on a GoTo out of the Try. Errors while disposing are
         ' ignored so they cannot replace the real result.
         If dsSouko IsNot Nothing Then
            Try
               dsSouko.Dispose()
               dsSouko = Nothing
            Catch ex As Exception
            End Try
         End If
      End Try
      'エラー時
ERREXIT:
      ' Reached after the Catch block or any GoTo ERREXIT.
      Return -255
   End Function

   ''' <summary>
   ''' Same pattern as GetData_SoukoHin, but split by product. It lists distinct HIN_CD values, and
   ''' each product's table holds one detail row per warehouse plus its product total. dsHin is
   ''' released only by the Finally block.
   ''' </summary>
   Public Function GetData_HinSouko(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : WKテーブルの読み込み（商品別倉庫コード順)
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : ByRef PO_ds As DataSet      In  : 商品抽出データセット
      '             ByRef PO_ErrMsg As String   Out : エラー時、エラーメッセージ
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder
      Dim dsHin As DataSet = Nothing

      Try
         PO_ErrMsg = ""

         Sql.Length = 0
         ' The group list comes from the work table itself, so only products inserted for this
         ' terminal appear.
         Sql.AppendLine("SELECT DISTINCT HIN_CD FROM WLZ11_ZAIKO_1 WHERE ")
         Sql.AppendLine(" TANID = '" & gstrTanmatu & "' ")
         Sql.AppendLine("ORDER BY HIN_CD ")
         dsHin = New DataSet
         If gcnnMain.ExecuteAdapter(Sql.ToString, dsHin, "") < 0 Then
            PO_ErrMsg = "商品の読み込みに失敗しました（商品別倉庫コード順）"
            GoTo ERREXIT
         End If
         m_frmSyori.SetBarValue(dsHin.Tables(0).Rows.Count, 0, 0)
         For cntHin As Integer = 0 To dsHin.Tables(0).Rows.Count - 1
            Dim HinCd As String
            HinCd = dsHin.Tables(0).Rows(cntHin)("HIN_CD").ToString.Trim
            If HinCd = "" Then
               HinCd = "　"
            End If

            'データの読み込み
            Sql.Length = 0
            Sql.AppendLine("SELECT * FROM ((")
            ' Here PI_GroupCd is a product code; SubMakeSql_ReadWk1 filters A.HIN_CD on it in
            ' HinSouko mode.
            Sql.AppendLine(SubMakeSql_ReadWk1("", HinCd))
            Sql.AppendLine(") UNION (")
            Sql.AppendLine(SubMakeSql_ReadWk1("グループ計", HinCd))
            Sql.AppendLine(")) AS A2 ")
            Sql.AppendLine(" ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2, HIN_CD")
            If gcnnMain.ExecuteAdapter(Sql.ToString, PO_ds, HinCd) < 0 Then
               PO_ErrMsg = "帳簿在庫一覧データの読み込みに失敗しました（商品別倉庫コード順）"
               GoTo ERREXIT
            End If
            ' Products whose every warehouse row was filtered out lose their table.
            If PO_ds.Tables(HinCd).Rows.Count = 0 Then
               PO_ds.Tables.Remove(HinCd)
            End If

            m_frmSyori.CountUp(1)
            'プログレスバーに経過を表示させる
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
               PO_ErrMsg = "処理を中止しました。"
               GoTo ERREXIT
            End If
         Next

         'データの読み込み（会社計）（WLZ13_URIAGE_2の最後に追加する）
         If PO_ds.Tables.Count > 0 Then
            Sql.Length = 0
            Sql.AppendLine(SubMakeSql_ReadWk1("会社計", ""))
            If gcnnMain.ExecuteAdapter(Sql.ToString, PO_ds, "会社計") < 0 Then
               PO_ErrMsg = "帳簿在庫一覧データの読み込みに失敗しました（商品別倉庫コード順　会社計）"
               GoTo ERREXIT
            End If
            ' Same rule as in the warehouse split: the company-total row goes to the last product
            ' table.
            PO_ds.Tables(PO_ds.Tables.Count - 2).ImportRow(PO_ds.Tables("会社計").Rows(0)) '９：前頁計／１０：会社計の為
            PO_ds.Tables.Remove("会社計")
         End If

         Return 0

      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      Finally
         If dsHin IsNot Nothing Then
            Try
               dsHin.Dispose()
               dsHin = Nothing
            Catch ex As Exception
            End Try
         End If
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Reads the flat product list in one query with no UNION and no group totals. It then appends
   ''' the company total when any row was found.
   ''' </summary>
   Public Function GetData_Hin(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : WKテーブルの読み込み（商品コード順)
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : ByRef PO_ds As DataSet      In  : 商品抽出データセット
      '             ByRef PO_ErrMsg As String   Out : エラー時、エラーメッセージ
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         'データの読み込み
         Sql.Length = 0
         ' The ORDER BY is appended straight after the detail query's WHERE clause, since no outer
         ' wrapper is needed without a UNION.
         Sql.AppendLine(SubMakeSql_ReadWk1("", ""))
         Sql.AppendLine(" ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2, HIN_CD")
         If gcnnMain.ExecuteAdapter(Sql.ToString, PO_ds, "") < 0 Then
            PO_ErrMsg = "帳簿在庫一覧データの読み込みに失敗しました（商品コード順）"
            GoTo ERREXIT
         End If
         ' An empty result is removed so the following Tables.Count test skips the company total.
         If PO_ds.Tables(0).Rows.Count = 0 Then
            PO_ds.Tables.RemoveAt(0)
         End If

         'データの読み込み（会社計）（WLZ13_URIAGE_2の最後に追加する）
         If PO_ds.Tables.Count > 0 Then
            Sql.Length = 0
            Sql.AppendLine(SubMakeSql_ReadWk1("会社計", ""))
            If gcnnMain.ExecuteAdapter(Sql.ToString, PO_ds, "会社計") < 0 Then
               PO_ErrMsg = "帳簿在庫一覧データの読み込みに失敗しました（商品コード順　会社計）"
               GoTo ERREXIT
            End If
            ' With one data table, Count - 2 after adding 会社計 is 0, so the total joins the only
            ' table.
            PO_ds.Tables(PO_ds.Tables.Count - 2).ImportRow(PO_ds.Tables("会社計").Rows(0)) '９：前頁計／１０：会社計の為
            PO_ds.Tables.Remove("会社計")
         End If

         Return 0

      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Splits by category 1 code, with the same loop, cancel and company-total handling as the other
   ''' split readers. The group list also honours BnrCdFr and BnrCdTo.
   ''' </summary>
   Public Function GetData_Bnr1Hin(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : WKテーブルの読み込み（分類１別商品コード順)
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : ByRef PO_ds As DataSet      In  : 商品抽出データセット
      '             ByRef PO_ErrMsg As String   Out : エラー時、エラーメッセージ
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder
      Dim ds As DataSet = Nothing

      Try
         PO_ErrMsg = ""

         'データの読み込み
         Sql.Length = 0
         ' Each optional condition ends with AND, and the TANID test closes the chain. That way
         ' any mix of the range bounds yields valid SQL.
         Sql.AppendLine("SELECT DISTINCT HIN_BNR_CD1 FROM WLZ11_ZAIKO_1 WHERE ")

         '分類１FROM
         If m_Joken.BnrCdFr <> "" Then
            Sql.AppendLine(" HIN_BNR_CD1 >= '" & FncSqlStr(m_Joken.BnrCdFr) & "' AND ")
         End If

         '分類１TO
         If m_Joken.BnrCdTo <> "" Then
            Sql.AppendLine(" HIN_BNR_CD1 <= '" & FncSqlStr(m_Joken.BnrCdTo) & "' AND ")
         End If

         ' Append adds no line break, so the leading spaces in these literals keep the SQL words
         ' apart.
         Sql.Append(" TANID = '" & gstrTanmatu & "' ")
         Sql.Append("ORDER BY HIN_BNR_CD1 ")
         ds = New DataSet
         If gcnnMain.ExecuteAdapter(Sql.ToString, ds, "") < 0 Then
            ' gstrHIN_BNR1 supplies the display name for category 1 in the message.
            PO_ErrMsg = gstrHIN_BNR1 & "の読み込みに失敗しました（" & gstrHIN_BNR1 & "別商品コード順）"
            GoTo ERREXIT
         End If
         m_frmSyori.SetBarValue(ds.Tables(0).Rows.Count, 0, 0)
         For ivar As Integer = 0 To ds.Tables(0).Rows.Count - 1
            Dim Bnr1Cd As String
            Bnr1Cd = ds.Tables(0).Rows(ivar)("HIN_BNR_CD1").ToString.Trim
            ' Same full-width-space substitution as for warehouses, used as both table name and
            ' filter value.
            If Bnr1Cd = "" Then
               Bnr1Cd = "　"
            End If

            'データの読み込み
            Sql.Length = 0
            ' Append is used instead of AppendLine here. SubMakeSql_ReadWk1's own text still has
            ' its line breaks, and the literal pieces carry their own spaces and parentheses.
            Sql.Append("SELECT * FROM ((")
            Sql.Append(SubMakeSql_ReadWk1("", Bnr1Cd))
            Sql.Append(") UNION (")
            Sql.Append(SubMakeSql_ReadWk1("グループ計", Bnr1Cd))
            Sql.Append(")) AS A2 ")
            Sql.Append(" ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2, HIN_CD")
            If gcnnMain.ExecuteAdapter(Sql.ToString, PO_ds, Bnr1Cd) < 0 Then
               PO_ErrMsg = "帳簿在庫一覧データの読み込みに失敗しました（分類１別商品コード順）"
               GoTo ERREXIT
            End If
            ' Categories with no rows left after the report filters lose their table.
            If PO_ds.Tables(Bnr1Cd).Rows.Count = 0 Then
               PO_ds.Tables.Remove(Bnr1Cd)
            End If

            m_frmSyori.CountUp(1)
            'プログレスバーに経過を表示させる
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
               PO_ErrMsg = "処理を中止しました。"
               GoTo ERREXIT
            End If
         Next

         ds.Dispose()
         ds = Nothing

         'データの読み込み（会社計）（WLZ13_URIAGE_2の最後に追加する）
         If PO_ds.Tables.Count > 0 Then
            Sql.Length = 0
            Sql.Append(SubMakeSql_ReadWk1("会社計", ""))
            If gcnnMain.ExecuteAdapter(Sql.ToString, PO_ds, "会社計") < 0 Then
               PO_ErrMsg = "帳簿在庫一覧データの読み込みに失敗しました（分類１別商品コード順　会社計）"
               GoTo ERREXIT
            End If
            ' The company-total row goes to the last category table.
            PO_ds.Tables(PO_ds.Tables.Count - 2).ImportRow(PO_ds.Tables("会社計").Rows(0)) '９：前頁計／１０：会社計の為
            PO_ds.Tables.Remove("会社計")
         End If

         Return 0

      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      Finally
         If ds IsNot Nothing Then
            Try
               ds.Dispose()
               ds = Nothing
            Catch ex As Exception
            End Try
         End If
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Returns the SELECT text for one block of report rows from WLZ11_ZAIKO_1. PI_DataType ""
   ''' yields detail rows, "グループ計" a group total and "会社計" a grand total. PI_GroupCd limits
   ''' non-company blocks to one group, on the column chosen by m_Joken.Tyohyo. The query has three
   ''' layers: the inner one aggregates per report key, the A1 layer applies the m_Joken filters,
   ''' and the outer one emits a common column list so all three kinds can be UNIONed and sorted
   ''' together.
   ''' </summary>
   Public Function SubMakeSql_ReadWk1(ByVal PI_DataType As String,
                                      ByVal PI_GroupCd As String) As String
      '================================================================================
      ' 機能      : WKテーブルのSQL文を作成する関数
      ' 返り値    : SQL文
      ' 機能説明  : 
      ' 引数      : ByVal PI_DataType As String    In : データ区分　会社計：　会社計, グループ計：　グループ計, 通常：　""
      '             ByVal PI_GroupCd As String     In : グループコード
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Sql.Length = 0
      Sql.AppendLine("SELECT ")
      ' Total rows must keep the same column order and count as detail rows for the UNION and
      ' ImportRow to line up.
      If (PI_DataType = "会社計" Or PI_DataType = "グループ計") Then
         ' The company total gets SORT_KEY1 and SORT_KEY2 of 10, which sort it after every detail
         ' (0) and group-total (0, 1) row, with blank group columns.
         If PI_DataType = "会社計" Then
            '会社計の場合
            Sql.AppendLine(" 10 AS SORT_KEY1, ")
            Sql.AppendLine(" 10 AS SORT_KEY2, ")
            Sql.AppendLine(" '' AS HIN_CD_HIHYOJI, ")
            Sql.AppendLine(" '' AS GROUP_CD, '' AS GROUP_NM,")
         Else
            '前頁計の場合
            Sql.AppendLine(" 0 AS SORT_KEY1, ")
            Sql.AppendLine(" 1 AS SORT_KEY2, ")
            Sql.AppendLine(" '' AS HIN_CD_HIHYOJI, ")
            ' A group total keeps its group's code and name in GROUP_CD and GROUP_NM, so ORDER BY
            ' GROUP_CD keeps it beside that group's detail rows.
            Select Case m_Joken.Tyohyo
               Case TyohyoSyu.Hin
                  Sql.AppendLine(" '' AS GROUP_CD, '' AS GROUP_NM,")
               Case TyohyoSyu.SoukoHin
                  Sql.AppendLine(" SOUKO_CD AS GROUP_CD, SOUKO_RM AS GROUP_NM,")
               Case TyohyoSyu.HinSouko
                  Sql.AppendLine(" HIN_CD AS GROUP_CD, HIN_NM AS GROUP_NM,")
               Case TyohyoSyu.Bnr1Hin
                  Sql.AppendLine(" HIN_BNR_CD1 AS GROUP_CD, HIN_BNR_NM1 AS GROUP_NM,")
            End Select
         End If

         Sql.AppendLine(" '' AS HIN_CD, ")
         If PI_DataType = "会社計" Then
            ' The company label is built from gstrKaiRyk with its quotes doubled, so the name can
            ' safely sit inside the SQL string literal.
            Sql.AppendLine("('＊　" & FncSqlStr(gstrKaiRyk) & "計　＊') AS HIN_NM, ")
         Else
            Select Case m_Joken.Tyohyo
               Case TyohyoSyu.Hin
               Case TyohyoSyu.SoukoHin
                  ' The group label wraps the group's name, for example the warehouse short name
                  ' in SoukoHin mode.
                  Sql.AppendLine("('＊　' + SOUKO_RM + '計　＊') AS HIN_NM, ")
               Case TyohyoSyu.HinSouko
                  Sql.AppendLine("('＊　' + HIN_NM + '計　＊') AS HIN_NM, ")
               Case TyohyoSyu.Bnr1Hin
                  Sql.AppendLine("('＊　' + HIN_BNR_NM1 + '計　＊') AS HIN_NM, ")
            End Select
         End If

         Sql.AppendLine(" '' AS TANA_HOU_NM,")
         ' A sum row has no single unit price or flag, so TANKA and KNG_HSU_FL are NULL and text
         ' columns are blank.
         Sql.AppendLine(" NULL AS TANKA,")
         ' These SUMs add up the already filtered A1 rows of the block.
         Sql.AppendLine(" SUM(ZEN_ZAN_SUR) AS ZEN_ZAN_SUR,")
         Sql.AppendLine(" SUM(SIR_SUR) AS SIR_SUR,")
         Sql.AppendLine(" SUM(URI_SUR) AS URI_SUR,")
         Sql.AppendLine(" SUM(NYU_SUR) AS NYU_SUR,")
         Sql.AppendLine(" SUM(SYU_SUR) AS SYU_SUR,")
         Sql.AppendLine(" SUM(KON_ZAN_SUR) AS KON_ZAN_SUR,")
         Sql.AppendLine(" SUM(KON_ZAN_KIN) AS KON_ZAN_KIN,")
         Sql.AppendLine(" NULL AS KNG_HSU_FL, ")
         Sql.AppendLine(" '' AS LAST_SIR_YMD,")
         Sql.AppendLine(" '' AS LAST_URI_YMD ")
      Else
         ' Detail rows use sort keys 0 and 0, so they come before the group total (0, 1) of the
         ' same GROUP_CD.
         Sql.AppendLine(" 0 AS SORT_KEY1, ")
         Sql.AppendLine(" 0 AS SORT_KEY2, ")
         Sql.AppendLine(" HIN_CD_HIHYOJI, ")
         Select Case m_Joken.Tyohyo
            Case TyohyoSyu.Hin
               Sql.AppendLine(" '' AS GROUP_CD, '' AS GROUP_NM,")
               Sql.AppendLine(" HIN_CD, HIN_NM, ")
            Case TyohyoSyu.SoukoHin
               Sql.AppendLine(" SOUKO_CD AS GROUP_CD, SOUKO_RM AS GROUP_NM,")
               Sql.AppendLine(" HIN_CD, HIN_NM, ")
            Case TyohyoSyu.HinSouko
               Sql.AppendLine(" HIN_CD AS GROUP_CD, HIN_NM AS GROUP_NM,")
               ' In HinSouko mode the warehouse is emitted in the HIN_CD and HIN_NM columns, so
               ' the final ORDER BY HIN_CD sorts warehouses within each product.
               Sql.AppendLine(" SOUKO_CD AS HIN_CD, SOUKO_RM AS HIN_NM, ")
            Case TyohyoSyu.Bnr1Hin
               Sql.AppendLine(" HIN_BNR_CD1 AS GROUP_CD, HIN_BNR_NM1 AS GROUP_NM,")
               Sql.AppendLine(" HIN_CD, HIN_NM, ")
         End Select
         Sql.AppendLine(" TANA_HOU_NM,")
         Sql.AppendLine(" TANKA,")
         Sql.AppendLine(" ZEN_ZAN_SUR,")
         Sql.AppendLine(" SIR_SUR,")
         Sql.AppendLine(" URI_SUR,")
         Sql.AppendLine(" NYU_SUR,")
         Sql.AppendLine(" SYU_SUR,")
         Sql.AppendLine(" KON_ZAN_SUR,")
         Sql.AppendLine(" KON_ZAN_KIN,")
         Sql.AppendLine(" KNG_HSU_FL, ")
         Sql.AppendLine(" LAST_SIR_YMD,")
         Sql.AppendLine(" LAST_URI_YMD ")
      End If
      Sql.AppendLine("FROM (")

      Sql.AppendLine("SELECT")
      ' Hin and Bnr1Hin aggregate a product across warehouses, so their unit price comes from the
      ' ZAI join added below rather than from grouping by A.TANKA.
      Select Case m_Joken.Tyohyo
         Case TyohyoSyu.Hin, 'Long	0		商品
            TyohyoSyu.Bnr1Hin		      'Long	3		分類１商品
            Sql.AppendLine(" AA.*, ")
            Sql.AppendLine(" ZAI.TANKA ")
            Sql.AppendLine(" FROM ")
            Sql.AppendLine("( ")
            Sql.AppendLine(" SELECT ")
      End Select


      Select Case m_Joken.Tyohyo
         Case TyohyoSyu.Hin 'Long	0		商品
            ' In kana mode HIN_KM is exposed as HIN_CD, and the GROUP BY below groups by A.HIN_KM
            ' to match.
            If m_Joken.HinJun = HinNarabi.Cd Then
               'コード順名
               Sql.AppendLine(" A.HIN_CD, A.HIN_NM,")
            Else
               'カナ順
               Sql.AppendLine(" A.HIN_KM AS HIN_CD, A.HIN_NM,")
            End If
         Case TyohyoSyu.SoukoHin 'Long	1		倉庫商品
            Sql.AppendLine(" A.SOUKO_CD, A.SOUKO_RM,")
            If m_Joken.HinJun = HinNarabi.Cd Then
               'コード順名
               Sql.AppendLine(" A.HIN_CD, A.HIN_NM,")
            Else
               'カナ順
               Sql.AppendLine(" A.HIN_KM AS HIN_CD, A.HIN_NM,")
            End If
         Case TyohyoSyu.HinSouko 'Long	2		商品倉庫
            If m_Joken.HinJun = HinNarabi.Cd Then
               'コード順名
               Sql.AppendLine(" A.HIN_CD, A.HIN_NM,")
            Else
               'カナ順
               Sql.AppendLine(" A.HIN_KM AS HIN_CD, A.HIN_NM,")
            End If
            Sql.AppendLine(" A.SOUKO_CD, A.SOUKO_RM,")
         Case TyohyoSyu.Bnr1Hin 'Long	3		分類１商品
            Sql.AppendLine(" A.HIN_BNR_CD1, A.HIN_BNR_NM1,")
            If m_Joken.HinJun = HinNarabi.Cd Then
               'コード順名
               Sql.AppendLine(" A.HIN_CD, A.HIN_NM,")
            Else
               'カナ順
               Sql.AppendLine(" A.HIN_KM AS HIN_CD, A.HIN_NM,")
            End If
      End Select

      ' These columns are grouped too, so they must hold a single value per product for one row
      ' per product to result.
      Sql.AppendLine(" A.HIN_CD_HIHYOJI, ")
      Sql.AppendLine(" A.HIN_SIYO_KBN,")
      Sql.AppendLine(" A.TANA_HOU_NM,")
      Sql.AppendLine(" A.KNG_HSU_FL, ")

      ' SoukoHin and HinSouko keep one row per warehouse and product, so TANKA can be grouped and
      ' carried through; the other modes leave it out here.
      Select Case m_Joken.Tyohyo
         Case TyohyoSyu.SoukoHin, 'Long	1		倉庫商品
            TyohyoSyu.HinSouko 'Long	2		商品倉庫
            Sql.AppendLine(" A.TANKA,")
         Case TyohyoSyu.Hin
         Case TyohyoSyu.Bnr1Hin
      End Select
      ' In Hin and Bnr1Hin modes these sum across warehouses. Example: one product with
      ' KON_ZAN_SUR 5 in one warehouse and 7 in another gives 12.
      Sql.AppendLine(" SUM(A.ZEN_ZAN_SUR) AS ZEN_ZAN_SUR,")
      Sql.AppendLine(" SUM(A.SIR_SUR) AS SIR_SUR,")
      Sql.AppendLine(" SUM(A.URI_SUR) AS URI_SUR,")
      Sql.AppendLine(" SUM(A.NYU_SUR) AS NYU_SUR,")
      Sql.AppendLine(" SUM(A.SYU_SUR) AS SYU_SUR,")
      Sql.AppendLine(" SUM(A.KON_ZAN_SUR) AS KON_ZAN_SUR,")
      Sql.AppendLine(" SUM(A.KON_ZAN_KIN) AS KON_ZAN_KIN,")
      ' Minimum and maximum stock are summed the same way, so WareOnly and KoeOnly compare totals
      ' across warehouses in those modes.
      Sql.AppendLine(" SUM(A.SAITEI_ZAI) AS SAITEI_ZAI,")
      Sql.AppendLine(" SUM(A.SAIDAI_ZAI) AS SAIDAI_ZAI, ")
      ' MAX over the date text gives the latest value in text order.
      Sql.AppendLine(" MAX(LAST_SIR_YMD) AS LAST_SIR_YMD,")
      Sql.AppendLine(" MAX(LAST_URI_YMD) AS LAST_URI_YMD ")
      Sql.AppendLine("FROM")
      Sql.AppendLine(" WLZ11_ZAIKO_1 AS A ")
      Sql.AppendLine("WHERE")
      ' The company total skips the group filter, so it covers all of this terminal's rows.
      If PI_DataType <> "会社計" Then
         Select Case m_Joken.Tyohyo
            Case TyohyoSyu.Hin  'Long	0		商品
            Case TyohyoSyu.SoukoHin 'Long	1		倉庫商品
               Sql.AppendLine(" A.SOUKO_CD = '" & FncSqlStr(PI_GroupCd) & "' AND ")
            Case TyohyoSyu.HinSouko 'Long	2		商品倉庫
               Sql.AppendLine(" A.HIN_CD = '" & FncSqlStr(PI_GroupCd) & "' AND ")
            Case TyohyoSyu.Bnr1Hin
               Sql.AppendLine(" A.HIN_BNR_CD1 = '" & FncSqlStr(PI_GroupCd) & "' AND ")
         End Select
      End If
      ' The TANID test has no trailing AND and closes the chain, which lets every optional clause
      ' above end with AND.
      Sql.AppendLine(" A.TANID = '" & gstrTanmatu & "' ")
      Sql.AppendLine("GROUP BY")
      ' Each GROUP BY list matches the non-aggregated columns selected above for the same mode and
      ' sort order.
      Select Case m_Joken.Tyohyo
         Case TyohyoSyu.Hin   'Long	0		商品
            If m_Joken.HinJun = HinNarabi.Cd Then
               'コード順
               Sql.AppendLine(" A.HIN_CD, A.HIN_NM,")
            Else
               'カナ順
               Sql.AppendLine(" A.HIN_KM, A.HIN_NM,")
            End If
            Sql.AppendLine(" A.HIN_SIYO_KBN, A.TANA_HOU_NM, A.HIN_CD_HIHYOJI, A.KNG_HSU_FL ")
         Case TyohyoSyu.SoukoHin 'Long	1		倉庫商品
            Sql.AppendLine(" A.SOUKO_CD, A.SOUKO_RM, ")
            If m_Joken.HinJun = HinNarabi.Cd Then
               'コード順
               Sql.AppendLine(" A.HIN_CD, A.HIN_NM,")
            Else
               'カナ順
               Sql.AppendLine(" A.HIN_KM, A.HIN_NM,")
            End If
            Sql.AppendLine(" A.HIN_SIYO_KBN, A.TANA_HOU_NM, A.HIN_CD_HIHYOJI, A.KNG_HSU_FL, A.TANKA")
         Case TyohyoSyu.HinSouko 'Long	2		商品倉庫
            If m_Joken.HinJun = HinNarabi.Cd Then
               'コード順
               Sql.AppendLine(" A.HIN_CD, A.HIN_NM,")
            Else
               'カナ順
               Sql.AppendLine(" A.HIN_KM, A.HIN_NM,")
            End If
            Sql.AppendLine(" A.SOUKO_CD, A.SOUKO_RM, ")
            Sql.AppendLine(" A.HIN_SIYO_KBN, A.TANA_HOU_NM, A.HIN_CD_HIHYOJI, A.KNG_HSU_FL, A.TANKA")
         Case TyohyoSyu.Bnr1Hin  'Long	3		分類１商品
            Sql.AppendLine(" A.HIN_BNR_CD1, A.HIN_BNR_NM1, ")
            If m_Joken.HinJun = HinNarabi.Cd Then
               'コード順
               Sql.AppendLine(" A.HIN_CD, A.HIN_NM,")
            Else
               'カナ順
               Sql.AppendLine(" A.HIN_KM, A.HIN_NM,")
            End If
            Sql.AppendLine(" A.HIN_SIYO_KBN, A.TANA_HOU_NM, A.HIN_CD_HIHYOJI, A.KNG_HSU_FL  ")
      End Select

      ' The ZAI block adds one unit price per product (or per kana in kana mode) for the modes
      ' that sum across warehouses. Prices are first grouped per product, price and valuation
      ' name, then per product and price. A product with more than one distinct price yields one
      ' joined row per price.
      Select Case m_Joken.Tyohyo
         Case TyohyoSyu.Hin, 'Long	0		商品
            TyohyoSyu.Bnr1Hin		      'Long	3		分類１商品
            Sql.AppendLine(" ) AS AA ")
            Sql.AppendLine(" INNER JOIN ")
            Sql.AppendLine(" ( ")
            Sql.AppendLine(" SELECT ")
            Sql.AppendLine(" TANKA, ")
            Sql.AppendLine(" HIN_CD ")
            Sql.AppendLine(" FROM ")
            Sql.AppendLine(" ( ")
            Sql.AppendLine(" SELECT ")
            Sql.AppendLine(" CASE WHEN ")
            ' Products valued by 倉庫移動平均 get a unit price of 0.00 in the report.
            Sql.AppendLine(" TANA_HOU_NM = '倉庫移動平均' THEN  ")
            Sql.AppendLine(" 0.00 ")
            Sql.AppendLine(" ELSE ")
            Sql.AppendLine(" TANKA ")
            Sql.AppendLine(" END AS TANKA, ")
            If m_Joken.HinJun = HinNarabi.Cd Then
               'コード順
               Sql.AppendLine(" HIN_CD ")
            Else
               'カナ順
               Sql.AppendLine(" HIN_KM AS HIN_CD ")
            End If
            Sql.AppendLine(" FROM ")
            Sql.AppendLine(" WLZ11_ZAIKO_1 ")
            Sql.AppendLine(" WHERE ")
            Sql.AppendLine(" TANID = '" & gstrTanmatu & "' ")
            Sql.AppendLine(" AND ")
            Sql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' In kana mode HIN_KM must be grouped because it is selected under the name HIN_CD.
            If m_Joken.HinJun = HinNarabi.Cd Then
               'コード順
               Sql.AppendLine(" GROUP BY HIN_CD, TANKA, TANA_HOU_NM ")
            Else
               'カナ順
               Sql.AppendLine(" GROUP BY HIN_CD, TANKA, TANA_HOU_NM, HIN_KM ")
            End If

            Sql.AppendLine(" ) AS S ")
            Sql.AppendLine(" GROUP BY S.HIN_CD, S.TANKA ")
            Sql.AppendLine(" ) ")
            Sql.AppendLine(" AS ZAI ON ")
            ' Both sides carry HIN_CD under the same naming rule, so in kana mode the join matches
            ' kana to kana.
            Sql.AppendLine(" ZAI.HIN_CD=AA.HIN_CD ")

      End Select

      ' The aggregated row set is named A1 so the filters below can refer to its summed columns.
      Sql.AppendLine(" ) AS A1 ")
      Sql.AppendLine("WHERE")
      '在庫状態(WLZ11_ZAIKO_1／ワリ込み在庫 or 超過在庫)
      Select Case m_Joken.Zaiko
         Case ZaikoJotai.WareOnly
            Sql.AppendLine(" A1.KON_ZAN_SUR < A1.SAITEI_ZAI AND")
         Case ZaikoJotai.KoeOnly
            Sql.AppendLine(" A1.KON_ZAN_SUR > A1.SAIDAI_ZAI AND")
      End Select

      '----------- 前回仕入日　-----------
      If m_Joken.LastSirYmd <> "" Then
         Sql.AppendLine(" LAST_SIR_YMD <= '" & FncSqlStr(m_Joken.LastSirYmd) & "' AND ")
      End If

      '----------- 前回売上日　-----------
      If m_Joken.LastUriYmd <> "" Then
         Sql.AppendLine(" LAST_URI_YMD <= '" & FncSqlStr(m_Joken.LastUriYmd) & "' AND ")
      End If

      ' Drops rows that had no purchase, sales, receipt or issue in the period.
      If m_Joken.Jogai_Hassei0 = True Then
         '発生なしの商品を除く
         Sql.AppendLine(" NOT(")
         Sql.AppendLine(" A1.SIR_SUR = 0 AND")
         Sql.AppendLine(" A1.URI_SUR = 0 AND")
         Sql.AppendLine(" A1.NYU_SUR = 0 AND")
         Sql.AppendLine(" A1.SYU_SUR = 0 ")
         Sql.AppendLine(" ) AND")
      End If
      ' Keeps only rows with a nonzero opening quantity.
      If m_Joken.Jogai_StartZan0 = True Then
         '期首残数量がゼロではない商品
         Sql.AppendLine(" A1.ZEN_ZAN_SUR <> 0 AND ")
      End If
      ' Drops rows that end the period with both quantity and amount at 0.
      If m_Joken.Jogai_EndZan0 = True Then
         '期末残数、金額ともゼロの商品を除く
         Sql.AppendLine(" NOT(")
         Sql.AppendLine(" A1.KON_ZAN_SUR = 0 AND")
         Sql.AppendLine(" A1.KON_ZAN_KIN = 0")
         Sql.AppendLine(" ) AND")
      End If
      ' Drops rows where every movement, the opening quantity and the closing figures are all 0.
      If m_Joken.Jogai_All0 = True Then
         '発生なし、期首残、期末残ともゼロの商品を除く
         Sql.AppendLine(" NOT(")
         Sql.AppendLine(" A1.SIR_SUR = 0 AND")
         Sql.AppendLine(" A1.URI_SUR = 0 AND")
         Sql.AppendLine(" A1.NYU_SUR = 0 AND")
         Sql.AppendLine(" A1.SYU_SUR = 0 AND")
         Sql.AppendLine(" A1.ZEN_ZAN_SUR = 0 AND ")
         Sql.AppendLine(" A1.KON_ZAN_SUR = 0 AND")
         Sql.AppendLine(" A1.KON_ZAN_KIN = 0")
         Sql.AppendLine(" ) AND")
      End If
      'すべての単純項目ゼロを除く（着色項目はカウント項目でないため対象外）
      Sql.AppendLine(" NOT(")
      ' Always applied: a row is hidden when every quantity and amount is 0 and HIN_SIYO_KBN is
      ' also 0. A row with a nonzero HIN_SIYO_KBN stays even if all its figures are 0.
      Sql.AppendLine(" A1.ZEN_ZAN_SUR = 0 AND")
      Sql.AppendLine(" A1.SIR_SUR = 0 AND")
      Sql.AppendLine(" A1.URI_SUR = 0 AND")
      Sql.AppendLine(" A1.NYU_SUR = 0 AND")
      Sql.AppendLine(" A1.SYU_SUR = 0 AND")
      Sql.AppendLine(" A1.KON_ZAN_SUR = 0 AND")
      Sql.AppendLine(" A1.KON_ZAN_KIN = 0 AND")
      Sql.AppendLine(" A1.HIN_SIYO_KBN = 0")
      Sql.AppendLine(" ) AND")
      ' This final condition has no trailing AND, which closes the chain.
      Sql.AppendLine(" A1.HIN_CD IS NOT NULL ")
      ' A group total groups by the group columns, so with the PI_GroupCd filter it yields one
      ' row. Hin mode adds no GROUP BY here and so yields one row like the company total.
      If PI_DataType = "グループ計" Then
         Select Case m_Joken.Tyohyo
            Case TyohyoSyu.Hin  'Long	0		商品
            Case TyohyoSyu.SoukoHin 'Long	1		倉庫商品
               Sql.AppendLine("GROUP BY A1.SOUKO_CD, A1.SOUKO_RM ")
            Case TyohyoSyu.HinSouko 'Long	2		商品倉庫
               Sql.AppendLine("GROUP BY A1.HIN_CD, A1.HIN_NM ")
            Case TyohyoSyu.Bnr1Hin
               Sql.AppendLine("GROUP BY A1.HIN_BNR_CD1, A1.HIN_BNR_NM1")
         End Select
      End If
      Return Sql.ToString
   End Function

   ''' <summary>
   ''' Rebuilds this terminal's rows of WLZ11_ZAIKO_1 in a fixed order. After each step it advances
   ''' the progress bar, lets the UI process events and stops if the user cancelled. Any step's
   ''' failure or a cancel returns -255 and leaves the work table partly built. The next run's
   ''' DELETE clears it.
   ''' </summary>
   Public Function FncMakeWkTbl_1(ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : WKテーブルの追加
      '             帳簿在庫一覧表                   WK：WLZ11_ZAIKO_1
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : 
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         ' Sets the progress range before the steps start.
         m_frmSyori.SetBarValue(16, 0, 0)

         '最初に自分のPCのデータを全削除する
         Sql.Length = 0
         ' Clearing first stops the INSERT from adding to rows left by an earlier run of the same
         ' terminal.
         Sql.AppendLine("DELETE FROM WLZ11_ZAIKO_1 WHERE TANID = '" & gstrTanmatu & "' ")
         If gcnnMain.RunSql(Sql.ToString, 0) < 0 Then
            PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
            GoTo ERREXIT
         End If

         '① 条件に合致するデータを索引してインサート（会社コード、拠点コード、商品コード、倉庫コード、仕入残数量、売上残数量）
         If FncMakeWk1_All(PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         If FncMakeWk1_SaiteiSaidaiZai(PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         If FncMakeWk1_KaisiZai(PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         If FncMakeWk1_LsrSirYmd(PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         If FncMakeWk1_LsrDataNo(PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         If FncMakeWk1_LsrLineNo(PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         If FncMakeWk1_LsrTanka(PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         If FncMakeWk1_LastSirYmd(PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         '前回売上日
         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If
         If FncMakeWk1_LastUriYmd(PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         If FncMakeWk1_ZaikoTanka(PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         If FncMakeWk1_ZenZanSur(PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         If FncMakeWk1_KonSur("SIR", PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         If FncMakeWk1_KonSur("URI", PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         If FncMakeWk1_KonSur("NYUUKO", PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         If FncMakeWk1_KonSur("SYUKKO", PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         'プログレスバーに経過を表示させる
         If FncMakeWk1_KonZan(PO_ErrMsg) < 0 Then
            GoTo ERREXIT
         End If
         m_frmSyori.CountUp(0)
         System.Windows.Forms.Application.DoEvents()

         If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            GoTo ERREXIT
         End If

         Return 0

      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Inserts one work row per warehouse and product found in R31_SOUKO_HIN for this company,
   ''' filtered by m_Joken. It copies the master data that later steps and the report need, and
   ''' starts the figures at 0.
   ''' </summary>
   Private Function FncMakeWk1_All(ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : WKテーブルに会社コード、拠点コード、倉庫コード、商品コード、仕入残数量、売上残数量をインサートする
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : 
      ' 備考      : WK:WLZ11_ZAIKO_1から
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         'インサート
         Sql.Length = 0
         Sql.AppendLine("INSERT INTO WLZ11_ZAIKO_1")
         Sql.AppendLine(" (")
         Sql.AppendLine("TANID, ")
         Sql.AppendLine("KAISYA_CD, ")
         Sql.AppendLine("SOUKO_CD, ")
         Sql.AppendLine("HIN_CD, ")
         Sql.AppendLine("SOUKO_RM, ")
         Sql.AppendLine("HIN_NM, ")
         Sql.AppendLine("HIN_CD_HIHYOJI, ")
         Sql.AppendLine("HIN_KM, ")
         Sql.AppendLine("HIN_BNR_CD1, ")
         Sql.AppendLine("HIN_BNR_NM1, ")
         Sql.AppendLine("HIN_BNR_CD2, ")
         Sql.AppendLine("HIN_BNR_NM2, ")
         Sql.AppendLine("HIN_BNR_CD3, ")
         Sql.AppendLine("HIN_BNR_NM3, ")
         Sql.AppendLine("HIN_SIYO_KBN, ")
         Sql.AppendLine("TANA_HOU_NM, ")
         Sql.AppendLine("ZEN_ZAN_SUR, ")
         Sql.AppendLine("SAITEI_ZAI, ")
         Sql.AppendLine("SAIDAI_ZAI, ")
         Sql.AppendLine("ST_KAZN_YMD, ")
         Sql.AppendLine("ST_KAZN_SUR, ")
         Sql.AppendLine("ST_KAZN_KIN_NUKI, ")
         Sql.AppendLine("TANA_HOU, ")
         Sql.AppendLine("KNG_HSU_FL, ")
         Sql.AppendLine("ZAIKO_TNK_NUKI, ")
         Sql.AppendLine("INPMAN")
         Sql.AppendLine(") ")
         ' R31 has many movement rows per warehouse and product; DISTINCT over these
         ' master-derived columns collapses them into one row per pair.
         Sql.AppendLine("SELECT DISTINCT")
         Sql.AppendLine(" '" & gstrTanmatu & "' AS TANID,")    'Text	1	6		担当者バッチID
         Sql.AppendLine(" '" & gstrKaiCd & "' AS KAISYA_CD,")                'Text	3			会社コード
         Sql.AppendLine(" R31.SOUKO_CD,")
         Sql.AppendLine(" R31.HIN_CD,")
         Sql.AppendLine(" SK.SOUKO_RM, ")
         Sql.AppendLine(" HN.HIN_NM,")
         ' INSERT ... SELECT maps values by position, so this second R31.HIN_CD fills
         ' HIN_CD_HIHYOJI.
         Sql.AppendLine(" R31.HIN_CD,")
         ' Missing kana and category names become a single space instead of NULL.
         Sql.AppendLine(" IsNull(HN.HIN_KM, ' '),")
         Sql.AppendLine(" HN.HIN_BNR_CD1,")
         Sql.AppendLine(" IsNull(HNB1.HIN_BNR_NM, ' '),")
         Sql.AppendLine(" IsNull(HN.HIN_BNR_CD2, ' '),")
         Sql.AppendLine(" IsNull(HNB2.HIN_BNR_NM, ' '),")
         Sql.AppendLine(" IsNull(HN.HIN_BNR_CD3, ' '),")
         Sql.AppendLine(" IsNull(HNB3.HIN_BNR_NM, ' '),")
         Sql.AppendLine(" HN.SIYO_KBN, ")
         ' TANA_HOU codes are turned into display names. The ZAI price join later tests this name
         ' for 倉庫移動平均.
         Sql.AppendLine(" (CASE HN.TANA_HOU WHEN 0 THEN '標準原価' WHEN 1 THEN '最終仕入' WHEN 2 THEN '移動平均' WHEN 12 THEN '倉庫移動平均' WHEN 3 THEN '在庫単価'  ELSE 'なし' END) AS TANA_HOU_NM,")
         ' By position this value fills ZEN_ZAN_SUR whatever its alias says, just as the later 0
         ' AS ST_KAZN_SUR fills ST_KAZN_SUR.
         Sql.AppendLine(" 0 AS ST_KAZN_SUR, ")
         Sql.AppendLine(" 0 AS SAITEI_ZAI,")    '最低在庫
         Sql.AppendLine(" 0 AS SAIDAI_ZAI,")    '最大在庫
         ' Every row gets gunyZAIKO_KAISI_YMD as ST_KAZN_YMD. The movement windows in
         ' FncMakeWk1_ZenZanSur and FncMakeWk1_KonSur start after this value.
         Sql.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "' AS ST_KAZN_YMD,")            'Text	8			期首計算日（YYYYMMDD）
         Sql.AppendLine(" 0 AS ST_KAZN_SUR,")   '期首在庫数
         Sql.AppendLine(" 0 AS ST_KAZN_KIN_NUKI, ")
         Sql.AppendLine(" HN.TANA_HOU,")
         Sql.AppendLine(" HN.KNG_HSU_FL,")
         Sql.AppendLine(" HN.ZAIKO_TNK_NUKI,")
         Sql.AppendLine(" '" & gstrInpMan & "' AS INPMAN ")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" R31_SOUKO_HIN AS R31  ")
         Sql.AppendLine(" INNER JOIN M50_SOUKO AS SK ON " &
                           " SK.SOUKO_CD = R31.SOUKO_CD AND" &
                           " SK.KAISYA_CD = '" & gstrKaiCd & "' ")
         ' Products and warehouses must exist in the masters for this company, since both are
         ' INNER JOINs.
         Sql.AppendLine(" INNER JOIN M52_HIN AS HN ON" &
                              " HN.HIN_CD = R31.HIN_CD AND" &
                              " HN.KAISYA_CD = '" & gstrKaiCd & "' ")
         ' The category name joins are LEFT OUTER, so products without names are still inserted.
         ' Levels 2 and 3 also match on their parent codes.
         Sql.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON " &
                        " HNB1.HIN_BNR_KBN = '1' AND " &
                        " HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND" &
                        " HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB2 ON " &
                        " HNB2.HIN_BNR_KBN = '2' AND " &
                        " HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " &
                        " HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND" &
                        " HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB3 ON " &
                        " HNB3.HIN_BNR_KBN = '3' AND " &
                        " HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " &
                        " HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND " &
                        " HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND" &
                        " HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("WHERE ")
         ' Stock-managed products only, unless the caller asked to include the others.
         If m_Joken.Fukumu_ZaikoYouhi_NotNeed = False Then
            '在庫要不要区分
            Sql.AppendLine(" HN.ZAIKO_YOUHI = 1 AND")
         End If
         If m_Joken.SoukoKbn_NotChokuso = True Then
            Sql.AppendLine(" SK.SOUKO_KBN <> 0 AND")
         End If
         If m_Joken.HinCdFr <> "" Then
            Sql.AppendLine(" R31.HIN_CD >= '" & FncSqlStr(m_Joken.HinCdFr) & "' AND")
         End If
         If m_Joken.HinCdTo <> "" Then
            Sql.AppendLine(" R31.HIN_CD <= '" & FncSqlStr(m_Joken.HinCdTo) & "' AND")
         End If

         ' The category range only narrows the insert in Bnr1Hin mode; in other modes BnrCdFr and
         ' BnrCdTo have no effect here.
         If m_Joken.BnrCdFr <> "" Then
            Select Case m_Joken.Tyohyo
               Case TyohyoSyu.Bnr1Hin
                  Sql.AppendLine(" HN.HIN_BNR_CD1 >= '" & FncSqlStr(m_Joken.BnrCdFr) & "' AND ")
            End Select
         End If

         '分類１TO
         If m_Joken.BnrCdTo <> "" Then
            Select Case m_Joken.Tyohyo
               Case TyohyoSyu.Bnr1Hin
                  Sql.AppendLine(" HN.HIN_BNR_CD1 <= '" & FncSqlStr(m_Joken.BnrCdTo) & "' AND ")
            End Select
         End If

         If m_Joken.SokJigyouCd <> "" Then
            Sql.AppendLine(" SK.JIGYOU_CD = '" & FncSqlStr(m_Joken.SokJigyouCd) & "' AND")
         End If
         If m_Joken.SoukoCd <> "" Then
            Sql.AppendLine(" R31.SOUKO_CD = '" & FncSqlStr(m_Joken.SoukoCd) & "' AND")
         End If
         If m_Joken.HinKbn1 <> "" Then
            Sql.AppendLine(" HN.HIN_KBN1 = '" & FncSqlStr(m_Joken.HinKbn1) & "' AND")
         End If
         If m_Joken.HinKbn2 <> "" Then
            Sql.AppendLine(" HN.HIN_KBN2 = '" & FncSqlStr(m_Joken.HinKbn2) & "' AND")
         End If
         If m_Joken.HinKbn3 <> "" Then
            Sql.AppendLine(" HN.HIN_KBN3 = '" & FncSqlStr(m_Joken.HinKbn3) & "' AND")
         End If
         If m_Joken.HinKbn4 <> "" Then
            Sql.AppendLine(" HN.HIN_KBN4 = '" & FncSqlStr(m_Joken.HinKbn4) & "' AND")
         End If
         If m_Joken.HinKbn5 <> "" Then
            Sql.AppendLine(" HN.HIN_KBN5 = '" & FncSqlStr(m_Joken.HinKbn5) & "' AND")
         End If
         ' The company condition closes the chain, so every optional clause above ends with AND.
         Sql.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")

         ' Any nonzero result counts as failure.
         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの更新に失敗しました。(残高データ)"
            GoTo ERREXIT
         End If

         Return 0
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Copies minimum and maximum stock from M53_SOUKO_HIN per warehouse and product. The LEFT JOIN
   ''' with ISNULL writes 0 when no master row exists. With SAITEI_ZAI 0, WareOnly then shows only
   ''' rows whose closing quantity is negative.
   ''' </summary>
   Private Function FncMakeWk1_SaiteiSaidaiZai(ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : マスタ（M53)より、最低在庫、最大在庫を設定する
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : 
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         Sql.Length = 0
         Sql.AppendLine("UPDATE WLZ11_ZAIKO_1 SET  ")
         Sql.AppendLine("SAITEI_ZAI=ISNULL(M53.SAITEI_ZAI,0), ")
         Sql.AppendLine("SAIDAI_ZAI=ISNULL(M53.SAIDAI_ZAI,0) ")
         Sql.AppendLine("FROM WLZ11_ZAIKO_1 AS WK ")      'WLZ11_ZAIKO_1
         Sql.AppendLine("LEFT JOIN M53_SOUKO_HIN AS M53 ON ")
         Sql.AppendLine("M53.SOUKO_CD = WK.SOUKO_CD AND  ")
         Sql.AppendLine("M53.HIN_CD = WK.HIN_CD AND  ")
         Sql.AppendLine("M53.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("WHERE  ")
         Sql.AppendLine("WK.KAISYA_CD ='" & gstrKaiCd & "' AND WK.TANID ='" & gstrTanmatu & "' ")
         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの最低在庫、最大在庫の更新に失敗しました"
            GoTo ERREXIT
         End If

         Return 0
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Sets the opening quantity from the R31 balance rows before the period. ZEN_ZAN_SUR and
   ''' ST_KAZN_SUR get the same quantity, and ST_KAZN_KIN_NUKI gets the ZEIOFF amount.
   ''' </summary>
   Private Function FncMakeWk1_KaisiZai(ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : 期首在庫を設定する
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : 
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         Sql.Length = 0
         Sql.AppendLine("UPDATE WLZ11_ZAIKO_1 SET  ")
         ' Rows with no matching balance row get 0 through ISNULL, so this always overwrites the
         ' value from the insert.
         Sql.AppendLine("ZEN_ZAN_SUR=ISNULL(RUI.SUR,0), ")
         Sql.AppendLine("ST_KAZN_SUR=ISNULL(RUI.SUR,0), ")
         Sql.AppendLine("ST_KAZN_KIN_NUKI=ISNULL(RUI.ZEIOFF,0) ")
         Sql.AppendLine("FROM WLZ11_ZAIKO_1 AS WK ")      'WLZ11_ZAIKO_1
         Sql.AppendLine("LEFT JOIN ( ")
         Sql.AppendLine("SELECT KAISYA_CD,SOUKO_CD,HIN_CD,SUR, ZEIOFF ")
         Sql.AppendLine("FROM R31_SOUKO_HIN ")
         Sql.AppendLine("WHERE  ")
         ' Only R31 rows meeting these fixed DEN_BNR_CD and DATA_NO conditions, and dated before
         ' KikanFr, are read as balance rows.
         Sql.AppendLine("DEN_BNR_CD ='' AND DATA_NO =0 AND ")
         Sql.AppendLine("INOUT_YMD < '" & FncSqlStr(m_Joken.KikanFr) & "' AND ")
         Sql.AppendLine("KAISYA_CD ='" & gstrKaiCd & "' ")
         Sql.AppendLine(") AS RUI ON ")
         Sql.AppendLine("RUI.SOUKO_CD = WK.SOUKO_CD AND  ")
         Sql.AppendLine("RUI.HIN_CD = WK.HIN_CD AND  ")
         Sql.AppendLine("RUI.KAISYA_CD =WK.KAISYA_CD ")
         Sql.AppendLine("WHERE  ")
         Sql.AppendLine("WK.KAISYA_CD ='" & gstrKaiCd & "' AND WK.TANID ='" & gstrTanmatu & "' ")
         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの残高数量、残高金額の更新に失敗しました"
            GoTo ERREXIT
         End If

         Return 0
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Finds the last purchase date up to KikanTo for products valued by last purchase (TANA_HOU 1).
   ''' Only purchase lines whose slip type has TANKA_UPD_FL = 1 count, and only from warehouses that
   ''' have a work row for the product. The date is then written to every work row of that product.
   ''' </summary>
   Private Function FncMakeWk1_LsrSirYmd(ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : 最後の仕入日を設定する
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : 
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         Sql.Length = 0
         Sql.AppendLine("UPDATE WLZ11_ZAIKO_1 SET")
         Sql.AppendLine(" LSR_SIR_YMD = S1.MAX_SIR_YMD ")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" WLZ11_ZAIKO_1 AS WK1 ")      'WLZ11_ZAIKO_1
         Sql.AppendLine(" INNER JOIN (")
         Sql.AppendLine("SELECT")
         Sql.AppendLine(" WK.HIN_CD,")
         Sql.AppendLine(" MAX(SH.DEN_YMD) AS MAX_SIR_YMD ")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" D31_SIR_HD AS SH ")
         Sql.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
         Sql.AppendLine(" SH.DATA_NO = SB.DATA_NO AND ")
         Sql.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
         Sql.AppendLine(" DN.TANKA_UPD_FL = 1 AND")
         Sql.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND ")
         Sql.AppendLine(" DN.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine(" INNER JOIN WLZ11_ZAIKO_1 AS WK ON ")    'WLZ11_ZAIKO_1
         Sql.AppendLine(" WK.TANA_HOU = 1 AND")             '在庫評価方法：最終仕入
         Sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
         Sql.AppendLine(" WK.HIN_CD = SB.HIN_CD AND ")
         Sql.AppendLine(" WK.SOUKO_CD = SB.SOUKO_CD AND  ")
         Sql.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("WHERE")
         '抽出条件（日付）
         Sql.AppendLine(" SH.DEN_YMD <= '" & FncSqlStr(m_Joken.KikanTo) & "' AND")
         Sql.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("  ")
         ' Grouping by product alone gives one date per product even when the product sits in
         ' several warehouses.
         Sql.AppendLine("GROUP BY WK.HIN_CD ")
         Sql.AppendLine("  ) AS S1 ON ")
         ' The outer join is on HIN_CD only, so all of the product's warehouse rows receive the
         ' same date.
         Sql.AppendLine(" S1.HIN_CD = WK1.HIN_CD ")
         Sql.AppendLine("WHERE ")
         Sql.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND WK1.KAISYA_CD = '" & gstrKaiCd & "' ")

         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの最終仕入日更新に失敗しました。（数量）"
            GoTo ERREXIT
         End If

         Return 0
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Picks the purchase slip behind the last purchase date. Among the product's price-updating
   ''' slips dated LSR_SIR_YMD, S2 finds the latest CHG_YMD, and S1 takes the largest DATA_NO among
   ''' slips with that date and CHG_YMD. Example: two slips on the last date, one changed later, and
   ''' the later one wins; with equal CHG_YMD the larger DATA_NO wins.
   ''' </summary>
   Private Function FncMakeWk1_LsrDataNo(ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : 最後の仕入れデータNoを設定する
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : 
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         Sql.Length = 0
         Sql.AppendLine("UPDATE WLZ11_ZAIKO_1 SET")
         Sql.AppendLine(" LSR_DATA_NO = S1.MAX_DATA_NO ")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" WLZ11_ZAIKO_1 AS WK1 ")      'WLZ11_ZAIKO_1
         Sql.AppendLine(" INNER JOIN (")
         Sql.AppendLine("SELECT")
         Sql.AppendLine(" S2.HIN_CD,")
         Sql.AppendLine(" MAX(SH.DATA_NO) AS MAX_DATA_NO ")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" D31_SIR_HD AS SH ")
         Sql.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
         Sql.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine(" INNER JOIN (")
         Sql.AppendLine("SELECT")    'WLZ11_ZAIKO_1
         Sql.AppendLine(" WK.HIN_CD,")
         Sql.AppendLine(" MAX(WK.LSR_SIR_YMD) AS LSR_SIR_YMD,")
         Sql.AppendLine(" MAX(SH.CHG_YMD) AS MAX_CHG_YMD ")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" D31_SIR_HD AS SH ")
         Sql.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
         Sql.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
         Sql.AppendLine(" DN.TANKA_UPD_FL = 1 AND")
         Sql.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine(" INNER JOIN WLZ11_ZAIKO_1 AS WK ON ")
         Sql.AppendLine(" WK.TANA_HOU = 1 AND")
         ' Only products for which FncMakeWk1_LsrSirYmd wrote a date take part.
         Sql.AppendLine(" RTRIM(WK.LSR_SIR_YMD) <> '' AND")
         Sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
         Sql.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("WHERE")
         Sql.AppendLine(" SH.DEN_YMD = WK.LSR_SIR_YMD AND ")
         Sql.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("  ")
         Sql.AppendLine("GROUP BY WK.HIN_CD ")
         Sql.AppendLine("  ) AS S2 ON ")      'WLZ11_ZAIKO_1
         Sql.AppendLine(" S2.HIN_CD = SB.HIN_CD AND ")
         Sql.AppendLine(" S2.LSR_SIR_YMD = SH.DEN_YMD AND ")
         Sql.AppendLine(" S2.MAX_CHG_YMD = SH.CHG_YMD ")
         ' The slip-type condition is repeated in the outer query so the chosen DATA_NO comes from
         ' a price-updating line.
         Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
         Sql.AppendLine(" DN.TANKA_UPD_FL = 1 AND")
         Sql.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("WHERE ")
         Sql.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("GROUP BY S2.HIN_CD ")
         Sql.AppendLine("  ) AS S1 ON ")
         Sql.AppendLine(" S1.HIN_CD = WK1.HIN_CD ")
         Sql.AppendLine("WHERE ")
         Sql.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND WK1.KAISYA_CD = '" & gstrKaiCd & "' ")

         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの最終仕入ﾃﾞｰﾀNo更新に失敗しました。（数量）"
            GoTo ERREXIT
         End If

         Return 0
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Within the slip chosen by FncMakeWk1_LsrDataNo, takes the largest LINE_NO among the product's
   ''' price-updating lines. That gives one line to read the price from.
   ''' </summary>
   Private Function FncMakeWk1_LsrLineNo(ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : 最後の仕入れ行Noを設定する
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : 
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         Sql.Length = 0
         Sql.AppendLine("UPDATE WLZ11_ZAIKO_1 SET")
         Sql.AppendLine(" LSR_LINE_NO = S1.MAX_LINE_NO ")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" WLZ11_ZAIKO_1 AS WK1 ")      'WLZ11_ZAIKO_1
         Sql.AppendLine(" INNER JOIN (")
         Sql.AppendLine("SELECT")
         Sql.AppendLine(" WK.HIN_CD,")
         Sql.AppendLine(" MAX(SB.LINE_NO) AS MAX_LINE_NO ")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" D31_SIR_HD AS SH ")
         Sql.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
         Sql.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
         Sql.AppendLine(" DN.TANKA_UPD_FL = 1 AND")
         Sql.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine(" INNER JOIN WLZ11_ZAIKO_1 AS WK ON ")
         Sql.AppendLine(" WK.TANA_HOU = 1 AND")
         ' Only rows where a slip number was found take part.
         Sql.AppendLine(" RTRIM(WK.LSR_DATA_NO) <> 0 AND")
         Sql.AppendLine(" WK.LSR_DATA_NO = SB.DATA_NO AND")
         Sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
         Sql.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("WHERE")
         Sql.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("GROUP BY WK.HIN_CD ")
         Sql.AppendLine("  ) AS S1 ON ")
         Sql.AppendLine(" S1.HIN_CD = WK1.HIN_CD ")
         Sql.AppendLine("WHERE ")
         Sql.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND WK1.KAISYA_CD = '" & gstrKaiCd & "' ")

         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの最終仕入行No更新に失敗しました。（数量）"
            GoTo ERREXIT
         End If

         Return 0
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Reads the unit price from the exact slip line found by the two previous steps. When the
   ''' header's TAX_PROC_FL is 2 it takes TANKA_ZEIOFF, otherwise TANKA. Rows with no such line are
   ''' not changed.
   ''' </summary>
   Private Function FncMakeWk1_LsrTanka(ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : 最後の仕入単価を設定する
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : 
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         Sql.Length = 0
         Sql.AppendLine("UPDATE WLZ11_ZAIKO_1 SET")
         Sql.AppendLine(" LSR_TANKA = ")
         Sql.AppendLine(" CASE SH.TAX_PROC_FL  ")
         Sql.AppendLine(" WHEN 2 THEN  ")
         Sql.AppendLine(" SB.TANKA_ZEIOFF  ")
         Sql.AppendLine(" ELSE ")
         Sql.AppendLine(" SB.TANKA  ")
         Sql.AppendLine(" END ")

         Sql.AppendLine("FROM")
         Sql.AppendLine(" WLZ11_ZAIKO_1 AS WK1 ")      'WLZ11_ZAIKO_1
         Sql.AppendLine("  INNER JOIN D32_SIR_BD AS SB ON ")
         Sql.AppendLine(" SB.LINE_NO = WK1.LSR_LINE_NO AND ")
         Sql.AppendLine(" SB.DATA_NO = WK1.LSR_DATA_NO AND ")
         Sql.AppendLine(" SB.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("  INNER JOIN D31_SIR_HD AS SH ON ")
         Sql.AppendLine("  SH.DATA_NO = SB.DATA_NO AND ")
         Sql.AppendLine("  SH.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("WHERE")
         Sql.AppendLine(" WK1.TANA_HOU = 1 AND")
         Sql.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND WK1.KAISYA_CD = '" & gstrKaiCd & "' ")

         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの最終仕入単価更新に失敗しました。"
            GoTo ERREXIT
         End If

         Return 0
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   '前回仕入日
   Private Function FncMakeWk1_LastSirYmd(ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : 前回仕入れ日を設定する
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : 
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         ' Unlike FncMakeWk1_LsrSirYmd, this date is kept per warehouse and product, ignores the
         ' valuation method and is only used by the LastSirYmd report filter.
         Sql.Length = 0
         Sql.AppendLine("UPDATE WLZ11_ZAIKO_1 SET")
         Sql.AppendLine(" LAST_SIR_YMD = S1.MAX_SIR_YMD ")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" WLZ11_ZAIKO_1 AS WK1 ")
         Sql.AppendLine(" INNER JOIN (")
         Sql.AppendLine("SELECT")
         Sql.AppendLine(" WK.HIN_CD,")
         Sql.AppendLine(" WK.SOUKO_CD,")
         Sql.AppendLine(" MAX(SH.DEN_YMD) AS MAX_SIR_YMD ")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" D31_SIR_HD AS SH ")
         Sql.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
         Sql.AppendLine(" SH.DATA_NO = SB.DATA_NO AND ")
         Sql.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
         Sql.AppendLine(" DN.TANKA_UPD_FL = 1 AND")
         Sql.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND ")
         Sql.AppendLine(" DN.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine(" INNER JOIN WLZ11_ZAIKO_1 AS WK ON ")
         Sql.AppendLine(" WK.HIN_CD = SB.HIN_CD AND ")
         Sql.AppendLine(" WK.SOUKO_CD = SB.SOUKO_CD AND ")
         Sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
         Sql.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("WHERE")
         '抽出条件（日付）
         Sql.AppendLine(" SH.DEN_YMD <= '" & FncSqlStr(m_Joken.KikanTo) & "' AND")
         Sql.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("  ")
         ' Grouping by product and warehouse gives each work row its own latest date, up to
         ' KikanTo.
         Sql.AppendLine("GROUP BY WK.HIN_CD,WK.SOUKO_CD ")
         Sql.AppendLine("  ) AS S1 ON ")
         Sql.AppendLine(" S1.HIN_CD = WK1.HIN_CD AND ")
         Sql.AppendLine(" S1.SOUKO_CD = WK1.SOUKO_CD ")
         Sql.AppendLine("WHERE ")
         Sql.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND ")
         Sql.AppendLine(" WK1.KAISYA_CD = '" & gstrKaiCd & "' ")

         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの最終仕入日更新に失敗しました"
            GoTo ERREXIT
         End If

         Return 0
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   '前回売上日
   Private Function FncMakeWk1_LastUriYmd(ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : 前回売上日を設定する
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : 
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         ' Same method as the last purchase date, but from the sales header and lines D11 and D12,
         ' per warehouse and product. It feeds the LastUriYmd filter.
         Sql.Length = 0
         Sql.AppendLine("UPDATE WLZ11_ZAIKO_1 SET")
         Sql.AppendLine(" LAST_URI_YMD = S1.MAX_URI_YMD ")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" WLZ11_ZAIKO_1 AS WK1 ")
         Sql.AppendLine(" INNER JOIN (")
         Sql.AppendLine("SELECT")
         Sql.AppendLine(" WK.HIN_CD,")
         Sql.AppendLine(" WK.SOUKO_CD,")
         Sql.AppendLine(" MAX(UH.DEN_YMD) AS MAX_URI_YMD ")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" D11_URI_HD AS UH ")
         Sql.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
         Sql.AppendLine(" UH.DATA_NO = UB.DATA_NO AND ")
         Sql.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
         Sql.AppendLine(" DN.TANKA_UPD_FL = 1 AND")
         Sql.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND ")
         Sql.AppendLine(" DN.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine(" INNER JOIN WLZ11_ZAIKO_1 AS WK ON ")
         Sql.AppendLine(" WK.HIN_CD = UB.HIN_CD AND ")
         Sql.AppendLine(" WK.SOUKO_CD = UB.SOUKO_CD AND ")
         Sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
         Sql.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("WHERE")
         '抽出条件（日付）
         Sql.AppendLine(" UH.DEN_YMD <= '" & FncSqlStr(m_Joken.KikanTo) & "' AND")
         Sql.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("  ")
         Sql.AppendLine("GROUP BY WK.HIN_CD,WK.SOUKO_CD ")
         Sql.AppendLine("  ) AS S1 ON ")
         Sql.AppendLine(" S1.HIN_CD = WK1.HIN_CD AND ")
         Sql.AppendLine(" S1.SOUKO_CD = WK1.SOUKO_CD ")
         Sql.AppendLine("WHERE ")
         Sql.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND ")
         Sql.AppendLine(" WK1.KAISYA_CD = '" & gstrKaiCd & "' ")

         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの最終売上日更新に失敗しました"
            GoTo ERREXIT
         End If

         Return 0
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Sets the unit price by valuation method. TANA_HOU 3 uses ZAIKO_TNK_NUKI. TANA_HOU 1 uses
   ''' LSR_TANKA, falling back to ZAIKO_TNK_NUKI when LSR_TANKA is 0. Every other method gets 0.
   ''' Example: TANA_HOU 1 with LSR_TANKA 120 gives 120; LSR_TANKA 0 with ZAIKO_TNK_NUKI 100 gives
   ''' 100.
   ''' </summary>
   Private Function FncMakeWk1_ZaikoTanka(ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : 在庫単価を設定する
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : 
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         Sql.Length = 0
         Sql.AppendLine("UPDATE WLZ11_ZAIKO_1 SET")
         Sql.AppendLine(" TANKA = (")
         Sql.AppendLine("CASE TANA_HOU")
         Sql.AppendLine(" WHEN 3 THEN ZAIKO_TNK_NUKI")
         Sql.AppendLine(" WHEN 1 THEN (")
         Sql.AppendLine("CASE LSR_TANKA")
         Sql.AppendLine(" WHEN 0 THEN ZAIKO_TNK_NUKI")
         Sql.AppendLine(" ELSE LSR_TANKA ")
         Sql.AppendLine("END")
         Sql.AppendLine(" )")
         Sql.AppendLine(" ELSE (")
         Sql.AppendLine("0")
         Sql.AppendLine(" ) ")
         Sql.AppendLine("END")
         Sql.AppendLine(") ")
         Sql.AppendLine("WHERE")
         Sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "' ")

         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（在庫単価算出）"
            GoTo ERREXIT
         End If

         Return 0
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Adds the net movement between the opening date ST_KAZN_YMD and KikanFr, both exclusive, to
   ''' the balance from FncMakeWk1_KaisiZai. Example: a balance of 100 with movements of +30 and -10
   ''' in that window gives ZEN_ZAN_SUR 120. Rows without such movements keep their balance, because
   ''' of the INNER JOIN.
   ''' </summary>
   Private Function FncMakeWk1_ZenZanSur(ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : 期間FROMまでの発生数量加算
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : 
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         Sql.Length = 0
         Sql.AppendLine("UPDATE WLZ11_ZAIKO_1 SET")
         Sql.AppendLine(" ZEN_ZAN_SUR = ZEN_ZAN_SUR + R1.SUM_SUR ")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" WLZ11_ZAIKO_1 AS WK1 ")      'WLZ11_ZAIKO_1
         Sql.AppendLine(" INNER JOIN (")
         Sql.AppendLine("SELECT")
         Sql.AppendLine(" WK.SOUKO_CD, WK.HIN_CD,")
         Sql.AppendLine(" SUM(SHR.SUR) AS SUM_SUR")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" R31_SOUKO_HIN AS SHR ")
         Sql.AppendLine(" INNER JOIN WLZ11_ZAIKO_1 AS WK ON ")    'WLZ11_ZAIKO_1
         Sql.AppendLine(" WK.SOUKO_CD = SHR.SOUKO_CD AND")
         Sql.AppendLine(" WK.HIN_CD = SHR.HIN_CD AND ")
         Sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
         Sql.AppendLine(" SHR.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("WHERE")
         '抽出条件（日付）
         If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
            '移庫日優先
            Sql.AppendLine(" SHR.INOUT_YMD > WK.ST_KAZN_YMD AND")
            Sql.AppendLine(" SHR.INOUT_YMD < '" & FncSqlStr(m_Joken.KikanFr) & "' AND")
         Else
            '伝票日優先
            Sql.AppendLine(" SHR.DEN_YMD > WK.ST_KAZN_YMD AND")
            Sql.AppendLine(" SHR.DEN_YMD < '" & FncSqlStr(m_Joken.KikanFr) & "' AND")
         End If

         ' ISNULL makes movements whose product kind has no M62 row count as 0 and so stay
         ' included; only kind class 101 is skipped.
         Sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) <> 101 AND ")
         'Case	"A"	An		帳合相殺用　Ａで発生した数量は集計しない
         Sql.AppendLine(" SHR.DEN_BNR_CD <> 'A' AND ")
         Sql.AppendLine(" SHR.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("GROUP BY WK.SOUKO_CD, WK.HIN_CD ")
         Sql.AppendLine("  ) AS R1 ON ")
         Sql.AppendLine(" WK1.SOUKO_CD = R1.SOUKO_CD AND")
         Sql.AppendLine(" WK1.HIN_CD = R1.HIN_CD AND ")
         Sql.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND WK1.KAISYA_CD = '" & gstrKaiCd & "'")

         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（期間FROMまでの発生数量加算）"
            GoTo ERREXIT
         End If

         Return 0
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Sets one period quantity per call from R31 movements between KikanFr and KikanTo inclusive
   ''' (and after ST_KAZN_YMD). PI_Kbn selects both the target column and the movement filter. Rows
   ''' with no matching movement are left as they were. Any other PI_Kbn adds no SET assignment, so
   ''' the statement text is not valid SQL.
   ''' </summary>
   Private Function FncMakeWk1_KonSur(ByVal PI_Kbn As String, ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : 
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : PI_Kbn As String     In : SIR:仕入、URI: 売上げ、NYUUKO:入庫、SYUKKO:出庫
      '             ByRef PO_ErrMsg As String   Out : エラー時、エラーメッセージ
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         Sql.Length = 0
         Sql.AppendLine("UPDATE WLZ11_ZAIKO_1 SET")
         Select Case PI_Kbn
            Case "SIR"
               Sql.AppendLine(" SIR_SUR = R1.SUM_SUR ")
            Case "URI"
               ' Sales and issues are negated. Example: sales movements summing to -30 give
               ' URI_SUR 30, which FncMakeWk1_KonZan then subtracts.
               Sql.AppendLine(" URI_SUR = (R1.SUM_SUR * -1)")
            Case "NYUUKO"
               Sql.AppendLine(" NYU_SUR = R1.SUM_SUR ")
            Case "SYUKKO"
               Sql.AppendLine(" SYU_SUR = (R1.SUM_SUR * -1) ")
         End Select

         Sql.AppendLine("FROM")
         Sql.AppendLine(" WLZ11_ZAIKO_1 AS WK1 ")      'WLZ11_ZAIKO_1
         Sql.AppendLine("  INNER JOIN (")
         Sql.AppendLine("SELECT")
         Sql.AppendLine(" WK.SOUKO_CD, WK.HIN_CD,")
         Sql.AppendLine(" SUM(SHR.SUR) AS SUM_SUR")
         Sql.AppendLine("FROM")
         Sql.AppendLine(" R31_SOUKO_HIN AS SHR ")
         Sql.AppendLine(" INNER JOIN WLZ11_ZAIKO_1 AS WK ON ")    'WLZ11_ZAIKO_1
         Sql.AppendLine(" WK.SOUKO_CD = SHR.SOUKO_CD AND")
         Sql.AppendLine(" WK.HIN_CD = SHR.HIN_CD AND ")
         Sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "'")
         Sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
         Sql.AppendLine(" SHR.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("WHERE")
         '抽出条件（日付）
         If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
            '移庫日ベース
            Sql.AppendLine(" SHR.INOUT_YMD > WK.ST_KAZN_YMD AND")
            ' Both period bounds are inclusive, while FncMakeWk1_ZenZanSur stops just before
            ' KikanFr. Each movement therefore lands in exactly one of the two figures.
            Sql.AppendLine(" SHR.INOUT_YMD >= '" & FncSqlStr(m_Joken.KikanFr) & "' AND")
            Sql.AppendLine(" SHR.INOUT_YMD <= '" & FncSqlStr(m_Joken.KikanTo) & "' AND")
         Else
            Sql.AppendLine(" SHR.DEN_YMD  > WK.ST_KAZN_YMD AND")
            Sql.AppendLine(" SHR.DEN_YMD  >= '" & FncSqlStr(m_Joken.KikanFr) & "' AND")
            Sql.AppendLine(" SHR.DEN_YMD  <= '" & FncSqlStr(m_Joken.KikanTo) & "' AND")
         End If
         ' Purchases and sales are chosen by DEN_BNR_CD; receipts and issues are chosen by
         ' DENKU_CD, with issues taking either of two codes.
         Select Case PI_Kbn
            Case "SIR"
               Sql.AppendLine(" (SHR.DEN_BNR_CD = '1') AND")
            Case "URI"
               Sql.AppendLine(" (SHR.DEN_BNR_CD = '5') AND")
            Case "NYUUKO"        '01	入庫
               Sql.AppendLine(" (SHR.DENKU_CD = '711') AND")
            Case "SYUKKO"
               Sql.AppendLine(" (SHR.DENKU_CD = '712' OR")
               Sql.AppendLine("  SHR.DENKU_CD = '713') AND")
         End Select

         Sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) <> 101 AND ")
         'Case	"A"	An		帳合相殺用　Ａで発生した数量は集計しない
         Sql.AppendLine(" SHR.DEN_BNR_CD <> 'A' AND ")
         Sql.AppendLine(" SHR.KAISYA_CD = '" & gstrKaiCd & "' ")
         Sql.AppendLine("GROUP BY WK.SOUKO_CD, WK.HIN_CD ")
         Sql.AppendLine("  ) AS R1 ON ")
         Sql.AppendLine(" WK1.SOUKO_CD = R1.SOUKO_CD AND")
         Sql.AppendLine(" WK1.HIN_CD = R1.HIN_CD AND ")
         Sql.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND WK1.KAISYA_CD = '" & gstrKaiCd & "'")

         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（今回発生数量）"
            GoTo ERREXIT
         End If

         Return 0
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Computes the closing quantity and then the closing amount, as two separate UPDATEs.
   ''' </summary>
   Private Function FncMakeWk1_KonZan(ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : 残高数量、残高金額を計算する
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : 
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         Sql.Length = 0
         Sql.AppendLine("UPDATE WLZ11_ZAIKO_1 SET")
         ' Example: ZEN_ZAN_SUR 120, SIR_SUR 50, URI_SUR 30, NYU_SUR 5 and SYU_SUR 8 give 120 + 50
         ' - 30 + 5 - 8 = 137.
         Sql.AppendLine(" KON_ZAN_SUR = (ZEN_ZAN_SUR + SIR_SUR - URI_SUR + NYU_SUR - SYU_SUR) ")
         Sql.AppendLine("WHERE")
         Sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")

         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（今回残高数量）"
            GoTo ERREXIT
         End If

         ' A separate statement is needed because, within one UPDATE, the right-hand side reads
         ' the values from before the update. Example: 137 × TANKA 200 = 27400.
         Sql.Length = 0
         Sql.AppendLine("UPDATE WLZ11_ZAIKO_1 SET")
         Sql.AppendLine(" KON_ZAN_KIN = (KON_ZAN_SUR * TANKA) ")
         Sql.AppendLine("WHERE")
         Sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")

         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（今回残高金額）"
            GoTo ERREXIT
         End If

         Return 0
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   Private Function FncMakeWk1_ChangeHinCdNm(ByVal PI_HinCd As String, ByVal PI_HinNm As String, ByRef PO_ErrMsg As String) As Integer
      '================================================================================
      ' 機能      : 商品コード,商品名を書き換える
      ' 返り値    : 0: 正常、0以外: 異常
      ' 機能説明  : 
      ' 引数      : 
      ' 備考      : 
      '================================================================================
      Dim Sql As New StringBuilder

      Try
         PO_ErrMsg = ""

         Sql.Length = 0
         Sql.AppendLine("UPDATE WLZ11_ZAIKO_1 SET")
         Sql.AppendLine(" HIN_CD = '" & FncSqlStr(PI_HinCd) & "', ")
         Sql.AppendLine(" HIN_NM = '" & FncSqlStr(PI_HinNm) & "' ")
         Sql.AppendLine("WHERE")
         Sql.AppendLine(" A.HIN_CD LIKE '" & FncSqlStr(Left(PI_HinCd, CInt(m_Joken.Keta))) & "%' AND ")
         Sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")

         If gcnnMain.RunSql(Sql.ToString, 0) <> 0 Then
            PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（商品コード頭X桁）"
            GoTo ERREXIT
         End If
         Return 0
      Catch ex As Exception
         Dim st As New StackTrace()
         Dim sf As StackFrame = st.GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
      End Try
      'エラー時
ERREXIT:
      Return -255
   End Function

   ''' <summary>
   ''' Doubles each single quote so the value can sit inside a SQL string literal. Example: a'b
   ''' becomes a''b.
   ''' </summary>
   Private Function FncSqlStr(ByVal PI_Value As String) As String
      '================================================================================
      ' 機能      : SQL文字列リテラル用に単一引用符を二重化する
      ' 返り値    : 変換後の文字列
      '================================================================================
      If PI_Value Is Nothing Then
         ' Nothing becomes "", so callers can concatenate the result without a null check.
         Return ""
      End If
      Return PI_Value.Replace("'", "''")
   End Function

End Module
