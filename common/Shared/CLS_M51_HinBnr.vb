' Reads and maintains rows of the M51_HIN_BNR table for the current company code gstrKaiCd,
' running every statement through the Com01 instance given to the constructor. All reads share one
' SELECT built by FncMakeSqlRead, which joins M29_TANTO for the input person's name; the results
' come back as a list of gtypBnr filled row by row by SetToStruct, as a table in a caller's
' DataSet, or as a single structure. Insert, update and delete open and commit their own
' transaction only when PI_CanCommit is True. When such a call ends with a non-zero result, its
' Finally block rolls that transaction back. Update and delete first hold the target row through
' FncLockMyRec, and delete first asks FncDeleteCheck whether other rows still use the code.
' Results are integer codes (0 success, 15 no data or in use, negative failure), with the reason
' in PO_ErrMsg.
Option Strict Off
Option Explicit On

Public Class CLS_M51_HinBnr
	
	Const C_CLASS_NAME As String = "CLS_M51_HinBnr"
	
	'共通モジュールクラス
	Public m_Com01 As Com01
	
	
	Public Sub New(ByRef PI_Com01 As Com01)
		'引数にNothingが渡されてきた場合、例外がCatchできないため、
		'チェックをし、エラーの場合、例外発生させる
		If (PI_Com01 Is Nothing) Then
			Throw New System.Exception("CLS_M51_HinBnr初期化エラー  PI_Com01がNothingです")
		Else
			' Every method calls m_Com01 without its own Nothing check, so they rely on this
			' constructor having rejected Nothing.
			m_Com01 = PI_Com01
		End If
	End Sub
	
	''' <summary>
	''' SQL文字列リテラル用エスケープ
	''' </summary>
	''' <param name="PI_Val">対象文字列</param>
	''' <returns>シングルクォートを二重化した文字列</returns>
	''' <remarks></remarks>
	Private Function FncSqlStr(ByVal PI_Val As String) As String
		' A Nothing value becomes an empty literal, so a Nothing filter or field is written into
		' the SQL as ''.
		If PI_Val Is Nothing Then
			Return ""
		End If
		' Each single quote is doubled so the value stays inside its SQL literal, for example A'B
		' becomes A''B.
		Return PI_Val.Replace("'", "''")
	End Function
	
	''' <summary>
	''' 商品分類[使用区分]一覧リスト取得メソッド
	''' </summary>
	''' <param name="PI_Kbn">商品分類[使用区分]</param>
	''' <param name="PO_DataList">商品分類[使用区分]構造体</param>
	''' <param name="PI_HinBnrCd1">商品分類マスタのフィルター用（1次コード）</param>
	''' <param name="PI_HinBnrCd2">商品分類マスタのフィルター用（2次コード）</param>
	''' <returns>0:正常終了、0<エラー</returns>
	''' <remarks>商品分類[使用区分]マスタ検索</remarks>
	Function GetHinBnr(ByVal PI_Kbn As String, ByRef PO_DataList As List(Of MstDef.gtypBnr), ByVal PI_HinBnrCd1 As String, ByVal PI_HinBnrCd2 As String, ByRef PO_ErrMsg As String) As Integer
		' -255 is the generic failure code: it is returned unchanged when the query fails or an
		' exception is caught, because only the no-data and success paths assign another value.
		Dim intRtn As Integer = -255
		Dim GetStruct As New MstDef.gtypBnr
		Dim ds As DataSet = Nothing
		Dim sql As String = ""
		
		Try
			PO_ErrMsg = ""
			' The caller must supply the list. It is cleared and refilled in place, never created
			' here, so rows from an earlier call do not remain.
			If (PO_DataList Is Nothing) Then
				PO_ErrMsg = "商品分類データを設定するリストがNothingです"
				GoTo EndRoutine
			End If
			'リスト初期化
			PO_DataList.Clear()
			
			'select文生成
			sql = ""
			' An empty code argument leaves out the HIN_BNR_CD filter, so every code of the given
			' kind (narrowed by CD1/CD2 when they are given) is returned.
			sql = FncMakeSqlRead(PI_Kbn, "", PI_HinBnrCd1, PI_HinBnrCd2)
			
			'データセット生成
			ds = New DataSet
			'select実行
			Select Case m_Com01.ExecuteAdapter(sql, ds, "")
				' ExecuteAdapter reports failure as a negative value and an empty result as
				' Com01Err.Inv; any other value goes on to read the rows.
				Case Is < 0
					PO_ErrMsg = "商品分類マスタの読み込みに失敗しました。"
					GoTo EndRoutine
				' No matching rows gives 15 with an empty PO_ErrMsg and an empty list, which
				' callers can tell apart from a failure.
				Case Com01Def.Com01Err.Inv
					'該当データなし
					intRtn = 15
					' Setting ds to Nothing after disposing lets the Finally block see that the
					' DataSet was already released.
					ds.Dispose()
					ds = Nothing
					GoTo EndRoutine
			End Select
			
			'データ読み込み --> 構造体へ
			For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
				' SetToStruct initializes GetStruct again before filling it, so no field carries
				' over from the previous row.
				SetToStruct(ds.Tables(0).Rows(i), GetStruct)
				PO_DataList.Add(GetStruct)
			Next 
			
			'データセット解放
			ds.Dispose()
			ds = Nothing
			
			'正常終了
			intRtn = 0
			
		Catch ex As Exception
			' Frame 0 of a new StackTrace is this method, so the message ends with this class and
			' method name after the exception text.
			Dim sf As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		Finally
			Try
				' Finally runs on every exit, GoTo included, and disposes only a DataSet not yet
				' released. The inner Try keeps a disposal error from replacing the result.
				If (Not (ds Is Nothing)) Then
					ds.Dispose()
				End If
			Catch ex As Exception
				'処理なし
			End Try
		End Try
' A GoTo from inside the Try leaves through the Finally block first, then returns whatever intRtn
' holds at that point.
EndRoutine: 
		Return intRtn
	End Function
	
	''' <summary>
	''' データ設定(DataRow->Struct)
	''' </summary>
	''' <param name="PI_DataRow">更新元DataRow</param>
	''' <param name="PO_Struct">更新先Struct</param>
	''' <remarks></remarks>
	Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As MstDef.gtypBnr)
		
		'構造体の初期化
		PO_Struct.Initialize()
		
		' Column names must match the aliases FncMakeSqlRead selects. INPMAN_RM comes from the
		' IsNull expression, so it is '' when the LEFT JOIN finds no person row.
		With PI_DataRow
			PO_Struct.KBN = CStr(.Item("HIN_BNR_KBN"))
			PO_Struct.CD = CStr(.Item("HIN_BNR_CD"))
			PO_Struct.NM = CStr(.Item("HIN_BNR_NM"))
			' Both dates become text as four-digit year, two-digit month and day, and a 24-hour
			' time. The invariant format keeps the '/' and ':' separators fixed whatever the
			' machine's culture.
			PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
			PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
			PO_Struct.INPMAN = CStr(.Item("INPMAN"))
			PO_Struct.INPMAN_RM = CStr(.Item("INPMAN_RM"))
			' CNTER is the row's change counter; FncUpdate passes it back to FncLockMyRec to
			' detect edits made by others since this read.
			PO_Struct.CNTER = CInt(.Item("CNTER"))
		End With
	End Sub
	
	''' <summary>
	''' 商品分類[使用区分]一覧データセット取得メソッド
	''' </summary>
	''' <param name="PI_Kbn">商品分類[使用区分]</param>
	''' <param name="PO_Ds">商品分類[使用区分]データセット</param>
	''' <param name="PI_HinBnrCd1">商品分類マスタのフィルター用（1次コード）</param>
	''' <param name="PI_HinBnrCd2">商品分類マスタのフィルター用（2次コード）</param>
	''' <returns>0:正常終了、0<エラー</returns>
	''' <remarks>商品分類[使用区分]マスタ検索</remarks>
	Function GetHinBnr(ByRef PI_Kbn As String, ByRef PO_Ds As DataSet, ByRef PI_HinBnrCd1 As String, ByRef PI_HinBnrCd2 As String, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
		' The caller owns PO_Ds. Rows are added to its table named PI_TableNm, and the DataSet is
		' neither created nor disposed here.
		Dim intRtn As Integer = -255
		Dim sql As String = ""
		
		Try
			PO_ErrMsg = ""
			' Unlike the list overload, this one has no Finally block, since the only DataSet it
			' touches belongs to the caller.
			If (PO_Ds Is Nothing) Then
				PO_ErrMsg = "商品分類データを設定するDataSetがNothingです"
				GoTo EndRoutine
			End If
			'select文生成
			sql = ""
			sql = FncMakeSqlRead(PI_Kbn, "", PI_HinBnrCd1, PI_HinBnrCd2)
			
			'select実行
			Select Case m_Com01.ExecuteAdapter(sql, PO_Ds, PI_TableNm)
				' A failed read keeps -255 and a message, and rows already added to PO_Ds by the
				' adapter are not removed here.
				Case Is < 0
					PO_ErrMsg = "商品分類マスタの読み込みに失敗しました。"
					GoTo EndRoutine
				' No rows gives 15 with an empty message, the same convention as the list
				' overload.
				Case Com01Def.Com01Err.Inv
					'該当データなし
					intRtn = 15
					GoTo EndRoutine
			End Select
			
			'正常終了
			intRtn = 0
			
		Catch ex As Exception
			Dim sf As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		End Try
EndRoutine: 
		Return intRtn
	End Function
	
	''' <summary>
	''' Select文生成
	''' </summary>
	''' <returns>SQL文</returns>
	''' <remarks></remarks>
	Private Function FncMakeSqlRead(ByVal PI_Kbn As String, ByVal PI_Cd As String, ByVal PI_HinBnrCd1 As String, ByVal PI_HinBnrCd2 As String) As String
		' The company filter is always added last, so the WHERE clause is never empty and each
		' optional filter before it can end in AND.
		Dim sql As String = ""
		
		'編集
		'Select
		sql = ""
		sql = "SELECT "
		sql = sql & " HNB.HIN_BNR_KBN, "
		sql = sql & " HNB.HIN_BNR_CD, "
		sql = sql & " HNB.HIN_BNR_CD1, "
		sql = sql & " HNB.HIN_BNR_CD2, "
		sql = sql & " HNB.HIN_BNR_NM, "
		sql = sql & " HNB.TRK_YMD, "
		sql = sql & " HNB.MNT_YMD, "
		sql = sql & " HNB.INPMAN, "
		sql = sql & " HNB.CNTER, "
		' IsNull is the SQL Server function, so INPMAN_RM is '' rather than NULL when no person
		' row matches.
		sql = sql & " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
		'From
		sql = sql & "FROM "
		sql = sql & " M51_HIN_BNR AS HNB "
		' The person is matched on both the person code and the company code, so a person code of
		' another company is not joined.
		sql = sql & "LEFT JOIN M29_TANTO AS TNT ON "
		sql = sql & " TNT.TAN_CD = HNB.INPMAN AND "
		sql = sql & " TNT.KAISYA_CD = HNB.KAISYA_CD "
		'Where
		sql = sql & "WHERE "
		' Each non-empty argument adds one condition ending in AND. For example, kind "1" alone
		' gives WHERE HNB.HIN_BNR_KBN = '1' AND HNB.KAISYA_CD = '<company>'.
		If PI_Kbn <> "" Then
			sql = sql & " HNB.HIN_BNR_KBN = '" & FncSqlStr(PI_Kbn) & "' AND "
		End If
		' Only GetOneHinBnr passes a code here; both GetHinBnr overloads pass "" and read every
		' code.
		If PI_Cd <> "" Then
			sql = sql & " HNB.HIN_BNR_CD = '" & FncSqlStr(PI_Cd) & "' AND "
		End If
		If PI_HinBnrCd1 <> "" Then
			sql = sql & " HNB.HIN_BNR_CD1 = '" & FncSqlStr(PI_HinBnrCd1) & "' AND "
		End If
		If PI_HinBnrCd2 <> "" Then
			sql = sql & " HNB.HIN_BNR_CD2 = '" & FncSqlStr(PI_HinBnrCd2) & "' AND "
		End If

		' Limiting every read to gstrKaiCd keeps rows of other companies out of all results.
		sql = sql & " HNB.KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "
		'Order
		sql = sql & "ORDER BY HNB.HIN_BNR_KBN, HNB.HIN_BNR_CD ASC "
		
		Return sql
	End Function
	
	''' <summary>
	''' 商品分類[使用区分]単一データ取得メソッド
	''' </summary>
	''' <param name="PI_Kbn">商品分類[使用区分]</param>
	''' <param name="PI_Cd">コード</param>
	''' <param name="PO_Data">商品分類[使用区分]データ構造体</param>
	''' <param name="PI_HinBnrCd1">商品分類マスタのフィルター用（1次コード）</param>
	''' <param name="PI_HinBnrCd2">商品分類マスタのフィルター用（2次コード）</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function GetOneHinBnr(ByVal PI_Kbn As String, ByVal PI_Cd As String, ByVal PI_HinBnrCd1 As String, ByVal PI_HinBnrCd2 As String, ByRef PO_Data As MstDef.gtypBnr, ByRef PO_ErrMsg As String) As Integer
		Dim intRtn As Integer = -255
		Dim strSQL As String = ""
		Dim ds As DataSet = Nothing
		
		Try
			PO_ErrMsg = ""
			
			' The structure is initialized first, so on every failure or no-data return the caller
			' gets an empty structure instead of stale values.
			PO_Data.Initialize()
			
			'SQL文生成
			strSQL = ""
			' Only the first row, in ORDER BY order, is copied later. When blank CD1/CD2 filters
			' let several rows share the kind and code, the rest are dropped.
			strSQL = FncMakeSqlRead(PI_Kbn, PI_Cd, PI_HinBnrCd1, PI_HinBnrCd2)
			
			' データセット生成
			ds = New DataSet
			
			' select実行
			Select Case m_Com01.ExecuteAdapter(strSQL, ds, "")
				Case Is < 0
					PO_ErrMsg = "商品分類マスタの読み込みに失敗しました。"
					GoTo EndRoutine
				' No matching row returns 15 with PO_Data left initialized and PO_ErrMsg empty.
				Case Com01Def.Com01Err.Inv
					'該当データなし
					intRtn = 15
					'データセット解放
					ds.Dispose()
					ds = Nothing
					GoTo EndRoutine
			End Select
			
			'データ読み込み --> 構造体へ
			SetToStruct(ds.Tables(0).Rows(0), PO_Data)
			
			'データセット解放
			ds.Dispose()
			ds = Nothing
			
			'正常終了
			intRtn = 0
			' The jump still passes through the Finally block, which skips disposal because ds was
			' set to Nothing.
			GoTo EndRoutine
			
		Catch ex As Exception
			Dim sf As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		Finally
			Try
				If (Not (ds Is Nothing)) Then
					ds.Dispose()
				End If
			Catch ex As Exception
				'処理なし
			End Try
		End Try

EndRoutine: 
		Return intRtn
	End Function
	
	''' <summary>
	''' 商品分類[使用区分]追加メソッド
	''' </summary>
	''' <param name="PI_AddStruct">追加データ構造体</param>
	''' <returns>0：正常終了 0<：エラー 0>：警告</returns>
	''' <remarks></remarks>
	Public Function FncInsert(ByRef PI_AddStruct As MstDef.gtypBnr, ByVal PI_HinBnrCd1 As String, ByVal PI_HinBnrCd2 As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
		'--------------------------------------------------------------------------
		'機能：商品分類[使用区分]テーブルにレコードを追加する。
		'
		'引数：PI_AddStruct : 追加する内容が設定された構造体
		'    ：PI_CanCommit : True=COMMITあり / False=COMMITなし
		'    ：PO_ErrMsg   : Out パラメータ。エラーの場合、エラー内容が返ります。
		'
		'戻値：0   : 正常終了
		'    ：0<  : エラー
		'    ：0>  : 警告
		'
		'備考：
		'--------------------------------------------------------------------------
		Dim strSQL As String = ""
		' -255 stays the result for a failed transaction start, an unlisted RunSql error or an
		' exception.
		Dim intRtn As Integer = -255
		' This flag marks a transaction opened by this call, so Finally rolls back only what this
		' call began and never a caller's transaction.
		Dim sw_BeginTran As Boolean = False     'BeginTransしているかどうか
		Dim cErr As Com01Def.Com01Err              '使用しているメソッドの戻り値
		
		Try
			PO_ErrMsg = ""
			
			'処理開始
			If PI_CanCommit = True Then
				' With PI_CanCommit False, no transaction is started here; the caller's
				' transaction, if any, covers the insert and its commit or rollback.
				cErr = m_Com01.BeginTrans()
				If cErr <> Com01Def.Com01Err.Ok Then
					PO_ErrMsg = "トランザクションの開始に失敗しました。"
					GoTo EndRoutine
				End If
				sw_BeginTran = True     'Trans開始
			End If
			'INSERT文生成
			strSQL = ""
			strSQL = "INSERT INTO M51_HIN_BNR ("
			strSQL = strSQL & " KAISYA_CD, "
			strSQL = strSQL & " HIN_BNR_KBN, "
			strSQL = strSQL & " HIN_BNR_CD1, "
			strSQL = strSQL & " HIN_BNR_CD2, "
			strSQL = strSQL & " HIN_BNR_CD, "
			strSQL = strSQL & " HIN_BNR_NM, "
			strSQL = strSQL & " TRK_YMD, "
			strSQL = strSQL & " MNT_YMD, "
			strSQL = strSQL & " INPMAN, "
			strSQL = strSQL & " CNTER "
			strSQL = strSQL & ") VALUES ("
			' The company code always comes from gstrKaiCd, and CD1/CD2 come from the arguments
			' rather than from the structure.
			strSQL = strSQL & "'" & FncSqlStr(gstrKaiCd) & "', "
			strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.KBN) & "', "
			strSQL = strSQL & "'" & FncSqlStr(PI_HinBnrCd1) & "', "
			strSQL = strSQL & "'" & FncSqlStr(PI_HinBnrCd2) & "', "
			strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.CD) & "', "
			strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.NM) & "', "
			' An empty TRK_YMD or MNT_YMD is filled with the time returned by
			' gcnnMain.GetSvrTime(False); a given value is written as it stands.
			If PI_AddStruct.TRK_YMD <> "" Then
				strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.TRK_YMD) & "', "
			Else
				strSQL = strSQL & " '" & gcnnMain.GetSvrTime(False) & "', "
			End If
			If PI_AddStruct.MNT_YMD <> "" Then
				strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.MNT_YMD) & "', "
			Else
				strSQL = strSQL & " '" & gcnnMain.GetSvrTime(False) & "', "
			End If
			strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.INPMAN) & "', "
			' A new row always starts with CNTER 0, whatever the structure holds; each FncUpdate
			' adds 1.
			strSQL = strSQL & "0 "
			strSQL = strSQL & ") "
			
			'Insert実行
			cErr = m_Com01.RunSql(strSQL, 0)
			Select Case cErr
				' A duplicate primary key returns -100 and a lock conflict returns -115, so
				' callers can show distinct messages. Other errors keep -255.
				Case Com01Def.Com01Err.PrKeyErr
					'他の端末または他の処理で同じ主キーをもつデータが登録されたため作成できませんでした。
					PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
					PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_AddStruct.KBN & "]、商品分類コード[" & PI_AddStruct.CD & "])"
					intRtn = -100
					GoTo EndRoutine
					
				Case Com01Def.Com01Err.LockErr
					PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
					PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_AddStruct.KBN & "]、商品分類コード[" & PI_AddStruct.CD & "])"
					intRtn = -115
					GoTo EndRoutine
					
				' Ok falls through to the commit below.
				Case Com01Def.Com01Err.Ok
					
				Case Else
					PO_ErrMsg = "商品分類マスタの追加に失敗しました。"
					PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_AddStruct.KBN & "]、商品分類コード[" & PI_AddStruct.CD & "])"
					GoTo EndRoutine
			End Select
			
			'コミット
			If (PI_CanCommit = True) Then
				' Clearing the flag after the commit stops Finally from trying to roll back a
				' finished transaction.
				m_Com01.Commit()
				sw_BeginTran = False
			End If
			
			intRtn = 0
			
		Catch ex As Exception
			Dim sf As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		Finally
			' -- 途中終了時にロールバック -- ' 
			If intRtn <> 0 And PI_CanCommit = True And sw_BeginTran = True Then
				' VB's And evaluates all three conditions. A rollback happens only on a non-zero
				' result with a transaction owned by this call, so a caller's transaction is left
				' to the caller.
				m_Com01.RollBack()
				sw_BeginTran = False
			End If
		End Try
EndRoutine: 
		Return intRtn
	End Function
	
	''' <summary>
	''' 商品分類[使用区分]更新メソッド
	''' </summary>
	''' <param name="PI_UpdStruct">更新データ構造体</param>
	''' <returns>0：正常終了 0<：エラー 0>：警告</returns>
	''' <remarks></remarks>
	Public Function FncUpdate(ByRef PI_UpdStruct As MstDef.gtypBnr, ByVal PI_HinBnrCd1 As String, ByVal PI_HinBnrCd2 As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
		'--------------------------------------------------------------------------
		'機能    商品分類[使用区分]テーブルのレコードを更新する。
		'
		'引数    PI_UpdStruct  : 更新しようとする内容が設定された構造体
		'        PI_CanCommit : True=COMMITあり / False=COMMITなし
		'        PO_ErrMsg    : シート内へのエラーメッセージ
		'
		'戻り値  0     : 正常終了
		'        0 <   : エラー
		'        0 >   : 警告
		'
		'備考
		'--------------------------------------------------------------------------
		Dim intUpdCnt As Integer
		Dim strSQL As String = ""
		Dim intRtn As Integer = -255
		Dim ret As Integer
		' Same ownership flag as in FncInsert; only a transaction begun here is committed or
		' rolled back here.
		Dim sw_BeginTran As Boolean = False		'BeginTransしているかどうか
		Dim cErr As Com01Def.Com01Err				'使用しているメソッドの戻り値
		
		Try
			PO_ErrMsg = ""
			
			If PI_CanCommit = True Then
				cErr = m_Com01.BeginTrans()
				If cErr <> Com01Def.Com01Err.Ok Then
					PO_ErrMsg = "トランザクションの開始に失敗しました。"
					GoTo EndRoutine
				End If
				sw_BeginTran = True     'Trans開始
			End If
			
			'該当レコードをロックする
			ret = FncLockMyRec(PI_UpdStruct.KBN, PI_UpdStruct.CD, PI_HinBnrCd1, PI_HinBnrCd2, PO_ErrMsg, PI_UpdStruct.CNTER)
			If ret <> 0 Then
				intRtn = ret
				GoTo EndRoutine
			End If
			
			'UPDATE文を生成
			strSQL = ""
			' Only name, MNT_YMD, INPMAN and the counter change. The key columns serve solely to
			' find the row.
			strSQL = "UPDATE M51_HIN_BNR SET "
			strSQL = strSQL & " HIN_BNR_NM = '" & FncSqlStr(PI_UpdStruct.NM) & "', "
			If PI_UpdStruct.MNT_YMD <> "" Then
				strSQL = strSQL & " MNT_YMD = '" & FncSqlStr(PI_UpdStruct.MNT_YMD) & "', "
			Else
				strSQL = strSQL & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
			End If
			strSQL = strSQL & " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "
			' Raising the counter inside the same statement makes any other holder of the old
			' value fail in FncLockMyRec on their next update.
			strSQL = strSQL & " CNTER = (CNTER + 1) "
			strSQL = strSQL & "WHERE "
			strSQL = strSQL & " HIN_BNR_KBN = '" & FncSqlStr(PI_UpdStruct.KBN) & "' AND "
			strSQL = strSQL & " HIN_BNR_CD = '" & FncSqlStr(PI_UpdStruct.CD) & "' AND "
			strSQL = strSQL & " HIN_BNR_CD1 = '" & FncSqlStr(PI_HinBnrCd1) & "' AND "
			strSQL = strSQL & " HIN_BNR_CD2 = '" & FncSqlStr(PI_HinBnrCd2) & "' AND "
			strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "
			
			'UPDATE実行
			cErr = m_Com01.RunSql(strSQL, intUpdCnt)
			Select Case cErr
				' A lock conflict returns -115. The If below catches every other failure status
				' with -255.
				Case Com01Def.Com01Err.LockErr
					'他の端末または他の処理で処理中であるため更新できませんでした。
					PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
					PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_UpdStruct.KBN & "]、商品分類コード[" & PI_UpdStruct.CD & "])"
					intRtn = -115
					GoTo EndRoutine
			End Select
			If cErr <> Com01Def.Com01Err.Ok Then
				PO_ErrMsg = "商品分類マスタの更新に失敗しました。"
				PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_UpdStruct.KBN & "]、商品分類コード[" & PI_UpdStruct.CD & "])"
				GoTo EndRoutine
			ElseIf intUpdCnt <> 1 Then
				PO_ErrMsg = "更新データがありませんでした。"
				PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_UpdStruct.KBN & "]、商品分類コード[" & PI_UpdStruct.CD & "])"
				GoTo EndRoutine
			End If
			
			'コミット
			If PI_CanCommit = True Then
				m_Com01.Commit()
				sw_BeginTran = False
			End If
			
			'正常終了
			intRtn = 0
			
		Catch ex As Exception
			Dim sf As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		Finally
			' -- 途中終了時にロールバック -- ' 
			If intRtn <> 0 And PI_CanCommit = True And sw_BeginTran = True Then
				m_Com01.RollBack()
				sw_BeginTran = False
			End If
		End Try
EndRoutine: 
		Return intRtn
	End Function
	
	''' <summary>
	''' The steps run in a fixed order: the usage check runs before any transaction starts. A
	''' transaction is opened only when PI_CanCommit is True, and the row is locked before the
	''' DELETE.
	''' </summary>
	Public Function FncDelete(ByVal PI_Kbn As String, ByVal PI_Cd As String, ByVal PI_HinBnrCd1 As String, ByVal PI_HinBnrCd2 As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
		'--------------------------------------------------------------------------
		'機能：商品分類[使用区分]テーブルのレコードを削除する。
		'
		'引数：PI_Kbn    : 商品分類[使用区分]
		'    ：PI_Cd    : 削除しようとするレコードの商品分類コード
		'    ：PI_CanCommit : True=COMMITあり / False=COMMITなし
		'    ：PO_ErrMsg    : Out パラメータ。エラーの場合、エラー内容が返ります。
		'
		'戻値：0   : 正常終了
		'    ：0<  : エラー
		'
		'備考：
		'--------------------------------------------------------------------------
		Dim strSQL As String = ""
		Dim intRtn As Integer = -255
		Dim sw_BeginTran As Boolean = False		'BeginTransしているかどうか
		Dim cErr As Com01Def.Com01Err
		Dim ret As Integer
		
		Try
			PO_ErrMsg = ""
			
			'==============================================================
			'削除しようとしているレコードを他で使用していないかチェック
			'==============================================================
			ret = FncDeleteCheck(PI_Kbn, PI_HinBnrCd1, PI_HinBnrCd2, PI_Cd, PO_ErrMsg)
			' A failed usage check keeps -255 and passes on the message that FncDeleteCheck wrote
			' into PO_ErrMsg.
			If ret < 0 Then			'エラーの場合は処理中止
				GoTo EndRoutine
			ElseIf ret = 15 Then
				' FncDeleteCheck's 15 (code still in use) becomes -105, so the caller receives a
				' negative in-use code.
				intRtn = -105	'画面にはこの戻値を返す！
				GoTo EndRoutine
			End If
			
			'処理開始
			If PI_CanCommit = True Then
				cErr = m_Com01.BeginTrans()
				If cErr <> Com01Def.Com01Err.Ok Then
					PO_ErrMsg = "トランザクションの開始に失敗しました。"
					GoTo EndRoutine
				End If
				sw_BeginTran = True     'Trans開始
			End If
			
			'該当レコードをロックする
			ret = FncLockMyRec(PI_Kbn, PI_Cd, PI_HinBnrCd1, PI_HinBnrCd2, PO_ErrMsg)
			If ret <> 0 Then
				intRtn = ret	'←FncLockMyRecがエラーの時、intRtnには 0<の値が返ってくる。
				GoTo EndRoutine
			End If
			
			'DELETE文生成
			strSQL = ""
			strSQL = "DELETE FROM M51_HIN_BNR "
			strSQL = strSQL & "WHERE "
			strSQL = strSQL & " HIN_BNR_KBN = '" & FncSqlStr(PI_Kbn) & "' AND "
			strSQL = strSQL & " HIN_BNR_CD = '" & FncSqlStr(PI_Cd) & "' AND "
			strSQL = strSQL & " HIN_BNR_CD1 = '" & FncSqlStr(PI_HinBnrCd1) & "' AND "
			strSQL = strSQL & " HIN_BNR_CD2 = '" & FncSqlStr(PI_HinBnrCd2) & "' AND "
			strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "
			
			'Delete実行
			cErr = m_Com01.RunSql(strSQL, 0)
			' A lock conflict returns -115, and any other failure keeps -255.
			If cErr = Com01Def.Com01Err.LockErr Then
				PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
				PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_Kbn & "]、商品分類コード[" & PI_Cd & "])"
				intRtn = -115
				GoTo EndRoutine
			ElseIf cErr <> Com01Def.Com01Err.Ok Then
				PO_ErrMsg = "商品分類マスタの更新に失敗しました。"
				PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_Kbn & "]、商品分類コード[" & PI_Cd & "])"
				GoTo EndRoutine
			End If
			
			'コミット
			If (PI_CanCommit = True) Then
				' Clearing the flag after the commit stops the Finally rollback.
				m_Com01.Commit()
				sw_BeginTran = False
			End If
			
			intRtn = 0
			
		Catch ex As Exception
			Dim sf As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		Finally
			' -- 途中終了時にロールバック -- ' 
			If intRtn <> 0 And PI_CanCommit = True And sw_BeginTran = True Then
				m_Com01.RollBack()
				sw_BeginTran = False
			End If
		End Try
EndRoutine: 
		Return intRtn
	End Function
	
	''' <summary>
	''' 該当レコードロックメソッド
	''' </summary>
	''' <param name="PI_Kbn">商品分類[使用区分]</param>
	''' <param name="PI_Cd">商品分類[使用区分]コード</param>
	''' <param name="PI_OldCnter">比較先のカウンタ値（注：-1の場合はチェックしない）</param>
	''' <returns>0   : 正常終了</returns>
	''' <returns>0<  : エラー</returns>
	''' <remarks>このメソッドでトランザクションの開始は行いません</remarks>
	Public Function FncLockMyRec(ByVal PI_Kbn As String, ByVal PI_Cd As String, ByVal PI_HinBnrCd1 As String, ByVal PI_HinBnrCd2 As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
		Dim cErr As Com01Def.Com01Err
		Dim strSQL As String = ""
		Dim ds As DataSet = Nothing
		Dim intRtn As Integer = -255
		
		Try
			PO_ErrMsg = ""
			'SELECT文生成
			strSQL = ""
			' WITH (UPDLOCK) is a SQL Server hint that holds the row until the enclosing
			' transaction ends. This method opens none, so the caller must already be in one for
			' the lock to last.
			strSQL = "SELECT CNTER FROM M51_HIN_BNR WITH (UPDLOCK) "
			strSQL = strSQL & "WHERE "
			strSQL = strSQL & " HIN_BNR_KBN = '" & FncSqlStr(PI_Kbn) & "' AND "
			strSQL = strSQL & " HIN_BNR_CD = '" & FncSqlStr(PI_Cd) & "' AND "
			strSQL = strSQL & " HIN_BNR_CD1 = '" & FncSqlStr(PI_HinBnrCd1) & "' AND "
			strSQL = strSQL & " HIN_BNR_CD2 = '" & FncSqlStr(PI_HinBnrCd2) & "' AND "
			strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "
			
			'データセット生成
			ds = New DataSet
			
			'select実行
			cErr = m_Com01.ExecuteAdapter(strSQL, ds, "")
			Select Case cErr
				' A lock conflict keeps -255, unlike the same status in FncUpdate and FncDelete,
				' which return -115.
				Case Com01Def.Com01Err.LockErr
					PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
					PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_Kbn & "]、商品分類コード[" & PI_Cd & "])"
					GoTo EndRoutine
					
				Case Com01Def.Com01Err.Ok
					' AndAlso reads the first row only when a counter was given. For example, an
					' old value 5 against a current 6 gives -100.
					If PI_OldCnter <> -1 AndAlso CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
						PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
						PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_Kbn & "]、商品分類コード[" & PI_Cd & "])"
						intRtn = -100
						GoTo EndRoutine
					End If
					
				' Inv means the row no longer exists; this gives -150.
				Case Com01Def.Com01Err.Inv
					PO_ErrMsg = "他の端末または他の処理により削除されています。"
					PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_Kbn & "]、商品分類コード[" & PI_Cd & "])"
					intRtn = -150
					GoTo EndRoutine
					
				' Any other status keeps -255 with a generic lock-failure message.
				Case Else
					PO_ErrMsg = "ロックに失敗しました。"
					PO_ErrMsg = PO_ErrMsg & "(商品分類マスタ　商品分類区分[" & PI_Kbn & "]、商品分類コード[" & PI_Cd & "])"
					GoTo EndRoutine
					
			End Select
			
			' Releasing here and setting Nothing lets the Finally block skip a second disposal.
			ds.Dispose()
			ds = Nothing
			
			'正常終了
			intRtn = 0
			
		Catch ex As Exception
			Dim sf As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		Finally
			Try
				If (Not (ds Is Nothing)) Then
					ds.Dispose()
				End If
			Catch ex As Exception
				'処理なし
			End Try
		End Try
EndRoutine: 
		Return intRtn
	End Function
	
	''' <summary>
	''' 該当データ使用チェック処理メソッド
	''' </summary>
	''' <param name="PI_DelCd"></param>
	''' <returns>0：使用されていない  0＜：エラー  0＞：使用されていた</returns>
	''' <remarks></remarks>
	Public Function FncDeleteCheck(ByVal PI_DelKbn As String, ByVal PI_HinBnrCd1 As String, ByVal PI_HinBnrCd2 As String, ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer
		' Returns 0 when nothing refers to the code. A reference found returns 15 and a failed
		' query leaves the result at -255, with a message naming the referring table or screen.
		Dim cErr As Com01Def.Com01Err
		Dim strSQL As String = ""
		Dim ds As DataSet = Nothing
		Dim intRtn As Integer = -255
		Dim strTableNm As String = ""	'参照しているテーブル名（エラーメッセージ用に使用）
		Dim strDispNm As String = ""	'参照している画面名（エラーメッセージ用に使用）
		Dim strColumnNm As String = ""	'カラム名称設定用
		Dim strColumnNm1 As String = "" 'カラム名称設定用
		Dim strColumnNm2 As String = "" 'カラム名称設定用
		Dim strKBN As String = ""       'カラム名称設定用
		Dim i As Integer
		' intCount is the last loop index: kind "1" runs checks 0 to 2, kind "2" runs 0 to 1, and
		' every other kind runs only check 0.
		Dim intCount As Integer = 0		'1件のDeleteをするのに、ターゲットが商品マスタと商品分類[使用区分]で計2回チェックがあるのをまとめた
		
		Try
			PO_ErrMsg = ""
			
			'編集
			'Select
			strTableNm = ""
			strDispNm = ""
			strColumnNm = ""
			strColumnNm1 = ""
			strColumnNm2 = ""
			strKBN = ""
			' For example, kind "2" checks M52_HIN on HIN_BNR_CD2 plus CD1, then M51_HIN_BNR kind
			' 3 rows on HIN_BNR_CD2 plus CD1.
			If PI_DelKbn = "1" Then
				intCount = 2
			ElseIf PI_DelKbn = "2" Then
				intCount = 1
			Else
				intCount = 0
			End If
			
			' strColumnNm1 and strColumnNm2 are not cleared between passes; each kind's branches
			' set the same extra columns in every pass, so no stale filter leaks in.
			For i = 0 To intCount
				Select Case i
					Case 0	' チェック対象　→　商品マスタ
						If PI_DelKbn = "1" Then
							strTableNm = "M52_HIN"
							strColumnNm = "HIN_BNR_CD1"
							strDispNm = "商品マスタ"
						ElseIf PI_DelKbn = "2" Then
							strTableNm = "M52_HIN"
							strColumnNm = "HIN_BNR_CD2"
							strDispNm = "商品マスタ"
							strColumnNm1 = "HIN_BNR_CD1"
						Else
							strTableNm = "M52_HIN"
							strColumnNm = "HIN_BNR_CD3"
							strDispNm = "商品マスタ"
							strColumnNm1 = "HIN_BNR_CD1"
							strColumnNm2 = "HIN_BNR_CD2"
						End If
						
					' The Else branch is reached only for kind "2", because other kinds other than
					' "1" stop after check 0.
					Case 1	' チェック対象　→　商品分類[使用区分]マスタ
						If PI_DelKbn = "1" Then
							strTableNm = "M51_HIN_BNR"
							strColumnNm = "HIN_BNR_CD1"
							strDispNm = gstrHIN_BNR3
							strKBN = "3"
						Else
							strTableNm = "M51_HIN_BNR"
							strColumnNm = "HIN_BNR_CD2"
							strColumnNm1 = "HIN_BNR_CD1"
							strDispNm = gstrHIN_BNR3
							strKBN = "3"
						End If
						
					' Reached only for kind "1": kind 2 rows whose CD1 holds the code being
					' deleted.
					Case 2	'チェック対象　→　商品分類[使用区分]マスタ(中分類の時)
						strTableNm = "M51_HIN_BNR"
						strColumnNm = "HIN_BNR_CD1"
						strDispNm = gstrHIN_BNR2
						strKBN = "2"
				End Select
				
				strSQL = ""
				' Each pass selects only the referencing column, since the check only needs to
				' know whether any row matches.
				strSQL = "SELECT " & strColumnNm & " FROM " & strTableNm & " WHERE " & strColumnNm & " = '" & FncSqlStr(PI_DelCd) & "' "
				' Rows of M51_HIN_BNR are limited to the child kind set for this pass, so the row
				' being deleted is never counted against itself.
				If strTableNm = "M51_HIN_BNR" Then
					strSQL = strSQL & " AND HIN_BNR_KBN = '" & strKBN & "' "
				End If
				If strColumnNm1 <> "" Then
					strSQL = strSQL & " AND " & strColumnNm1 & " = '" & FncSqlStr(PI_HinBnrCd1) & "' "
					' strColumnNm2 is set only for kinds other than "1" and "2", where both parent
					' codes narrow the M52_HIN check.
					If strColumnNm2 <> "" Then
						strSQL = strSQL & " AND " & strColumnNm2 & " = '" & FncSqlStr(PI_HinBnrCd2) & "' "
					End If
				End If
				strSQL = strSQL & " AND KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "
				ds = New DataSet
				cErr = m_Com01.ExecuteAdapter(strSQL, ds, "")
				' Ok means at least one referencing row was found. This returns 15 with a message
				' naming the kind and the table or screen.
				If cErr = Com01Def.Com01Err.Ok Then
					'取得できた場合は、使用されているということなのでエラー扱い（呼び出し元でInv扱い）
					If PI_DelKbn = "1" Then
						PO_ErrMsg = "この" & gstrHIN_BNR1 & "は" & strDispNm & "で使用されているため削除できません(" & gstrHIN_BNR1 & "コード[" & PI_DelCd & "])"
					ElseIf PI_DelKbn = "2" Then
						PO_ErrMsg = "この" & gstrHIN_BNR2 & "は" & strDispNm & "で使用されているため削除できません(" & gstrHIN_BNR2 & "コード[" & PI_DelCd & "])"
					Else
						PO_ErrMsg = "この" & gstrHIN_BNR3 & "は" & strDispNm & "で使用されているため削除できません(" & gstrHIN_BNR3 & "コード[" & PI_DelCd & "])"
					End If
					intRtn = 15
					GoTo EndRoutine
				ElseIf cErr <> Com01Def.Com01Err.Inv Then
					If PI_DelKbn = "1" Then
						PO_ErrMsg = strDispNm & "での使用チェックに失敗しました(" & gstrHIN_BNR1 & "商品分類コード[" & PI_DelCd & "])"
					ElseIf PI_DelKbn = "2" Then
						PO_ErrMsg = strDispNm & "での使用チェックに失敗しました(" & gstrHIN_BNR2 & "商品分類コード[" & PI_DelCd & "])"
					Else
						PO_ErrMsg = strDispNm & "での使用チェックに失敗しました(" & gstrHIN_BNR3 & "商品分類コード[" & PI_DelCd & "])"
					End If
					GoTo EndRoutine
				End If
				' Each pass creates a new DataSet, so the previous one is disposed before the next
				' query.
				ds.Dispose()
			Next 
			'正常終了
			intRtn = 0
			
		Catch ex As Exception
			Dim sf As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		End Try
' Only when every pass found no reference does the method reach here with 0.
EndRoutine: 
		Return intRtn
	End Function
End Class
