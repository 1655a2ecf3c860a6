' Looks up delivery destinations (納入先), direct-ship destinations (直送先) and carriers (運送会社) for the
' current company code, and copies a supplier master row into a record. Each search function
' builds a query body with an optional usage filter. When display is requested, it sets the
' module-level mode, SQL and seed values, opens FRM_FK02_001 modally, and reads gblnFK02_Select
' after the form closes. Otherwise it runs the query directly and copies the first returned row
' into the matching module-level output record. Callers read results from these shared variables
' and the returned code: 0, 100, 15 or -255.
Option Strict On
Option Explicit On
Partial Public Module FK02
#Region "モジュール定数の宣言"
	''' <summary>
	''' Used as the caption of every error MessageBox shown by the search functions.
	''' </summary>
	Private Const C_MODULE_NAME As String = "MDL_FK02"
#End Region

#Region "モジュール変数の宣言"
	''' <summary>
	''' Each display-mode search overwrites the mode, selection flag and SQL below before opening
	''' the form, so only one search should be in progress at a time.
	''' </summary>
	Public genmFK02_Mode As FK02Mode		'(入力)呼出し指定（FK02Mode）
	Public gblnFK02_Select As Boolean		'(出力)呼出し結果（しない、する）
	Public gstrFK02_Sql As String			'(入力)納入先・直送先・運送会社マスタビューアーSQL文
	Public gusrFK02_Nounyu As gtypNounyu_Rec	'(出力)納入先ユーザー定義変数
	Public gusrFK02_Chokuso As gtypChokuso_Rec	'(出力)直送先ユーザー定義変数
	Public gusrFK02_Unsou As gtypUnsou_Rec	'(出力)運送会社ユーザー定義変数
	''' <summary>
	''' Trimmed at the start of the delivery-destination search and cleared to "" in its Finally
	''' block, so a value set by a caller applies to that one call only.
	''' </summary>
	Public gusrFK02_NounyuCdTop As String 	'(入力)納入先マスタ表示開始コード
	''' <summary>
	''' Trimmed and cleared in the same way by the direct-ship search, so it must be set again
	''' before each call.
	''' </summary>
	Public gusrFK02_ChokusoCdTop As String 	'(入力)直送先マスタ表示開始コード
#End Region

#Region "構造体変数定義（仕入先）"
	'******************************************************************************
	'機能　　：セットした構造体をリターンします
	'
	'引数　　：ByVal PI_dtRow		As DataRow			'(INP)仕入先マスタ結果セット
	'　　　　　PI_Mode			As FK02Mode			'(INP)検索モード
	'　　　　　ByRef PO_SirskRec 	As gtypSirsk_Rec	'(OUT)パラメータRecデータセット
	'
	'戻り値　：なし
	'
	'機能説明：
	'
	'備考　　：
	'******************************************************************************
	Public Sub SetSirskRec(ByRef PI_dtRow As DataRow, PI_Mode As FK02Mode, _
						   ByRef PO_SirskRec As gtypSirsk_Rec)
		' Initialize runs first, so record fields not assigned below are reset rather than kept
		' from an earlier row.
		With PO_SirskRec
			'構造体初期化
			.Initialize()

			' CStr on a DBNull column raises InvalidCastException. There is no handler here, so
			' every column read must be non-null or the exception reaches the caller.
			.SIRSK_CD = CStr(PI_dtRow("SIRSK_CD")).Trim()				'仕入先コード
			.SIRSK_NM1 = CStr(PI_dtRow("SIRSK_NM1")).Trim()			'*仕入先名称１
			.SIRSK_NM2 = CStr(PI_dtRow("SIRSK_NM2")).Trim()			'*仕入先名称２
			.SIRSK_RM = CStr(PI_dtRow("SIRSK_RM")).Trim()				'*仕入先略称
			.JIGYOU_CD = CStr(PI_dtRow("JIGYOU_CD")).Trim()			'*事業所コード
			.EIG_TNT_CD = CStr(PI_dtRow("EIG_TNT_CD")).Trim()			'*営業担当コード
			.SIRSK_SYUBETU = CStr(PI_dtRow("SIRSK_SYUBETU")).Trim()	'仕入先種別

			' Only in Sirsk mode are the payee fields read from separate SIHSK columns. In any
			' other mode they copy the supplier's own code and names, so the row does not need
			' SIHSK columns.
			If PI_Mode = FK02.FK02Mode.Sirsk Then
				.SIHSK_CD = CStr(PI_dtRow("SIHSK_CD")).Trim()			'支払先コード
				.SIHSK_NM1 = CStr(PI_dtRow("SIHSK_NM1")).Trim()		'支払先名称１
				.SIHSK_NM2 = CStr(PI_dtRow("SIHSK_NM2")).Trim()		'支払先名称２
				.SIHSK_RM = CStr(PI_dtRow("SIHSK_RM")).Trim()			'支払先略称
			Else
				.SIHSK_CD = CStr(PI_dtRow("SIRSK_CD")).Trim()			'支払先コード
				.SIHSK_NM1 = CStr(PI_dtRow("SIRSK_NM1")).Trim()		'支払先名称１
				.SIHSK_NM2 = CStr(PI_dtRow("SIRSK_NM2")).Trim()		'支払先名称２
				.SIHSK_RM = CStr(PI_dtRow("SIRSK_RM")).Trim()			'支払先略称
			End If

			' CType to an enum does not check membership, so an integer stored in the column that
			' matches no member is kept as that raw value.
			.SIME_TYPE = CType(PI_dtRow("SIME_TYPE"), FKDef.genmSimeType)					'締めタイプ
			.KAISYU_CD_TUDO = CStr(PI_dtRow("KAISYU_CD_TUDO")).Trim()	'通常回収日
			.SIME_YMD1 = CInt(PI_dtRow("SIME_YMD1"))					'*締め日指定
			.KAISYU_CD1 = CStr(PI_dtRow("KAISYU_CD1")).Trim()			'*回収条件

			.TKA_SYURUI = CType(PI_dtRow("TKA_SYURUI"), FKDef.genmSirskTkaSyurui)				'単価の種類
			.TKA_KAKE_RATE = CInt(PI_dtRow("TKA_KAKE_RATE"))			'単価掛け率(%)
			.TKA_SYURUI_RENT = CType(PI_dtRow("TKA_SYURUI_RENT"), FKDef.genmSirskTkaSyurui)		'*単価の種類（レンタル用）
			.TKA_KAKE_RATE_RENT = CInt(PI_dtRow("TKA_KAKE_RATE_RENT"))	'*単価掛け率(%)（レンタル用）
			.TIKU_CD = CStr(PI_dtRow("TIKU_CD")).Trim()				'*地区コード

			.KNG_HSU_FL = CType(PI_dtRow("KNG_HSU_FL"), FKDef.genmKngHsuFl)				'金額端数処理
			.GENKAKE_FL = CType(PI_dtRow("GENKAKE_FL"), FKDef.genmGenKakeFl)				'現金掛け区分
			.TAX_PROC_FL = CType(PI_dtRow("TAX_PROC_FL"), FKDef.genmTaxProcFl)				'税転嫁処理
			.TAX_HSU_FL = CType(PI_dtRow("TAX_HSU_FL"), FKDef.genmTaxHsuFl)				'*消費税端数処理

			.SHA_SIM_YMD = CStr(PI_dtRow("SHA_SIM_YMD")).Trim()		'締め日
			.YAYOI_HJO = CStr(PI_dtRow("YAYOI_HJO")).Trim()			'弥生処理

			.BUGYO_TORISK = CStr(PI_dtRow("BUGYO_TORISK")).Trim()		'奉行取引先
			.BUGYO_HJO = CStr(PI_dtRow("BUGYO_HJO")).Trim()			'奉行処理

			.SOUSAI_TOKSK_CD = CStr(PI_dtRow("SOUSAI_TOKSK_CD")).Trim()	'相殺得意先コード
			.SOUSAI_TOKSK_RM = CStr(PI_dtRow("SOUSAI_TOKSK_RM")).Trim()	'得意先略称（相殺）

			.TEGATA_SITE = CInt(PI_dtRow("TEGATA_SITE"))				'手形サイト

			.KOZA_CD = CStr(PI_dtRow("KOZA_CD")).Trim()				'預金口座コード

			.TESUURYO_FL = CType(PI_dtRow("TESUURYO_FL"), FKDef.genmTesuuryoFl)				'手数料負担区分

			.FB_FL = CType(PI_dtRow("FB_FL"), FKDef.genmFbFl)							'FBサービス区分
			' Unlike the fields above, the bank fields are not trimmed, so any padding in the
			' stored values stays in the record.
			.FB_BANK_CD = CStr(PI_dtRow("FB_BANK_CD"))				'銀行コード
			.FB_BANK_NM = CStr(PI_dtRow("FB_BANK_NM"))				'銀行名
			.FB_BANK_KN = CStr(PI_dtRow("FB_BANK_KN"))				'銀行名（カナ）
			.FB_SITEN_CD = CStr(PI_dtRow("FB_SITEN_CD"))				'支店コード
			.FB_SITEN_NM = CStr(PI_dtRow("FB_SITEN_NM"))				'支店名
			.FB_SITEN_KN = CStr(PI_dtRow("FB_SITEN_KN"))				'支店名（カナ）
			.FB_KOZA_NO = CStr(PI_dtRow("FB_KOZA_NO"))				'口座番号
			.FB_KOZA_SYU = CType(PI_dtRow("FB_KOZA_SYU"), FKDef.genmKozaSyu)				'口座種別
			.FB_KOZA_KN = CStr(PI_dtRow("FB_KOZA_KN"))				'口座名義人
			.FB_TAKO_FL = CType(PI_dtRow("FB_TAKO_FL"), FKDef.genmFbTakoFl)				'他行扱い区分
			.FB_TESURYO_FL = CType(PI_dtRow("FB_TESURYO_FL"), FKDef.genmFbTesuryoFl)			'手数料負担区分
			' The transfer fee is converted with CDec, so fractional amounts are preserved, unlike
			' the CInt rate and day fields.
			.FB_TESURYO = CDec(PI_dtRow("FB_TESURYO"))				'振込手数料
			.FB_FURI_HOU_FL = CType(PI_dtRow("FB_FURI_HOU_FL"), FKDef.genmFbFuriHouFl)		'振込手形方法区分

			.SIYO_KBN = CType(PI_dtRow("SIYO_KBN"), FKDef.genmSiyoKbn)	'使用区分
		End With
	End Sub
#End Region

#Region "△納入先マスタビューアー処理"
	'******************************************************************************
	'機能　　：納入先マスタビューアの表示を行う
	'
	'戻り値　：0  = 選択成功
	'　　　　　100= 選択失敗
	'　　　　　15 = 存在しない
	'　　　　　-255= 処理失敗
	'
	'機能説明：1.モーダル表示
	'　　　　　2.検索用SQL文を作成して表示
	'　　　　　3.閉じたときの処理をおこなう
	'										改造(1)
	'備考　　：公開
	'******************************************************************************
	Public Function FK02_Search_Nounyusaki(ByVal PI_TokskCd As String, _
										   ByVal PI_NounyuCd As String, _
										   ByVal PI_ShowDisp As Boolean, _
										   Optional PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
										   Optional ByVal PI_JigyouCd As String = "") As Integer

		Dim lcntResult As Integer				'処理結果
		Dim lcomResult As Com01Def.Com01Err		'読込み結果

		Dim lstrSQL As String					'作成SQL文字列
		Dim ldtsTbl As DataSet = Nothing		'取得レコードセット
		Dim lfrmForm As FRM_FK02_001 = Nothing	'使用Sub画面ID

		Dim lstrErrMsg As String				'エラーメッセージ

		' Starts at -255 so that an exception, or a read failure other than Inv, ends with the
		' failure code unless a later step overwrites it.
		lcntResult = -255
		lstrErrMsg = ""										'エラーメッセージ

		Try

			'パラメータ保存
			PI_TokskCd = Trim(PI_TokskCd)
			PI_NounyuCd = Trim(PI_NounyuCd)
			PI_JigyouCd = Trim(PI_JigyouCd)
			gusrFK02_NounyuCdTop = Trim(gusrFK02_NounyuCdTop)

			'ユーザー定義変数初期化
			gusrFK02_Nounyu.Initialize()				'ユーザー定義変数初期化

			'=== 変更開始 ===
			'========================================================
			'改造(1)
			'SQL文の修正(納入先マスタに直結する事業所に関する情報を取得する)
			'========================================================
			'----------------------------
			'検索用SQL文作成
			'----------------------------
			lstrSQL = ""
			' SELECT is prepended only for the direct read. In display mode the string begins with
			' the column list, so gstrFK02_Sql holds the query without its SELECT keyword.
			If PI_ShowDisp = False Then
				lstrSQL = lstrSQL & "SELECT"
			End If

			lstrSQL = lstrSQL & " NN.TOKSK_CD,"						'得意先コード
			lstrSQL = lstrSQL & " NN.NOUNYU_CD,"					'納入先コード
			lstrSQL = lstrSQL & " NN.NOUNYU_KM,"					'*納入先名称(かな)
			lstrSQL = lstrSQL & " NN.NOUNYU_NM1,"					'納入先名称１
			lstrSQL = lstrSQL & " NN.NOUNYU_NM2,"					'納入先名称２
			lstrSQL = lstrSQL & " NN.NOUNYU_RM,"					'納入先略称
			lstrSQL = lstrSQL & " NN.POST_NO,"						'郵便番号
			lstrSQL = lstrSQL & " NN.ADR1,"							'住所１
			lstrSQL = lstrSQL & " NN.ADR2,"							'住所２
			lstrSQL = lstrSQL & " NN.TELNO,"						'電話番号
			lstrSQL = lstrSQL & " NN.FAXNO,"						'FAX番号
			lstrSQL = lstrSQL & " NN.JIGYOU_CD, "					'事業所コード 
			' IsNull keeps TOKSK_RM non-null when the LEFT JOIN finds no matching customer for the
			' company, so a later CStr on it would not fail.
			lstrSQL = lstrSQL & " IsNull(TK.TOKSK_RM, '') AS TOKSK_RM "		'*得意先略称
			lstrSQL = lstrSQL & "FROM" 
			lstrSQL = lstrSQL & " M33_NOUNYUSAKI AS NN "
			lstrSQL = lstrSQL & "LEFT JOIN M32_TOKSK AS TK ON "
			lstrSQL = lstrSQL & " NN.TOKSK_CD = TK.TOKSK_CD AND NN.KAISYA_CD = TK.KAISYA_CD "
			' Each optional condition ends with AND, and the company-code condition that closes
			' the clause has none, so the WHERE is always complete. For example, with SiyoOn and
			' no display: "WHERE NN.NOUNYU_CD = 'A01' AND NN.SIYO_KBN = 1 AND NN.KAISYA_CD = '…'".
			lstrSQL = lstrSQL & "WHERE"
			'=== 変更終了 ===

			If PI_ShowDisp = False Then
				' Single quotes are doubled, so a code O'K becomes 'O''K' inside the literal.
				lstrSQL = lstrSQL & " NN.NOUNYU_CD = '" & Replace(PI_NounyuCd, "'", "''") & "' AND"
			End If
			' SiyoAll adds no usage condition, so both used and unused rows match.
			If PI_SiyoKbnCond = FK02.FK02Siyokbn.SiyoOn Then	'使用のみ
				lstrSQL = lstrSQL & " NN.SIYO_KBN = 1 AND"
			ElseIf PI_SiyoKbnCond = FK02.FK02Siyokbn.SiyoOff Then	'未使用のみ
				lstrSQL = lstrSQL & " NN.SIYO_KBN = 0 AND"
			End If
			lstrSQL = lstrSQL & " NN.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

			If PI_ShowDisp = True Then
				'--------------------
				'フォームの呼出し
				'--------------------
				genmFK02_Mode = FK02Mode.Nounyu
				' Reset before showing the form, so a form closed without a selection leaves False
				' and the function returns 100.
				gblnFK02_Select = False
				gstrFK02_Sql = lstrSQL							'検索用SQL文
				' The customer and office codes are placed in the output record before the form
				' opens. Initialize above cleared everything else.
				gusrFK02_Nounyu.TOKSK_CD = PI_TokskCd
				gusrFK02_Nounyu.JIGYOU_CD = PI_JigyouCd

				lfrmForm = New FRM_FK02_001
				lfrmForm.ShowDialog()
				' Set to Nothing right after Dispose, so the Finally block does not dispose the
				' form a second time.
				lfrmForm.Dispose()
				lfrmForm = Nothing

				If gblnFK02_Select = True Then
					lcntResult = 0
				Else
					lcntResult = 100
				End If

			Else
				'--------------------
				'納入先レコード読込み
				'--------------------
				ldtsTbl = New DataSet
				' ExecuteAdapter fills the dataset. An Inv result returns 15 without any message,
				' while any other non-Ok result shows the error message and returns -255.
				lcomResult = FK01.gcnnMain.ExecuteAdapter(lstrSQL, ldtsTbl, "")
				If lcomResult <> Com01Def.Com01Err.Ok Then
					If lcomResult = Com01Def.Com01Err.Inv Then
						lcntResult = 15
						Exit Try
					End If
					lstrErrMsg = "納入先マスタの読み込みに失敗しました。"
					Exit Try
				End If

				'-----------------------------
				'構造体にレコードをコピー
				'-----------------------------
				With gusrFK02_Nounyu
					' Only the first row is copied. If more than one row matched, the others are
					' ignored.
					.TOKSK_CD = CStr(ldtsTbl.Tables(0).Rows(0)("TOKSK_CD")).Trim()				'得意先コード
					.NOUNYU_CD = CStr(ldtsTbl.Tables(0).Rows(0)("NOUNYU_CD")).Trim()			'納入先コード
					.NOUNYU_NM1 = CStr(ldtsTbl.Tables(0).Rows(0)("NOUNYU_NM1")).Trim()			'納入先名称１
					.NOUNYU_NM2 = CStr(ldtsTbl.Tables(0).Rows(0)("NOUNYU_NM2")).Trim()			'納入先名称２
					.NOUNYU_RM = CStr(ldtsTbl.Tables(0).Rows(0)("NOUNYU_RM")).Trim()			'納入先略称
					.POST_NO = CStr(ldtsTbl.Tables(0).Rows(0)("POST_NO")).Trim()				'郵便番号
					.ADR1 = CStr(ldtsTbl.Tables(0).Rows(0)("ADR1")).Trim()						'住所１
					.ADR2 = CStr(ldtsTbl.Tables(0).Rows(0)("ADR2")).Trim()						'住所２
					.TELNO = CStr(ldtsTbl.Tables(0).Rows(0)("TELNO")).Trim()					'電話番号
					.JIGYOU_CD = CStr(ldtsTbl.Tables(0).Rows(0)("JIGYOU_CD")).Trim()			'事業所コード
				End With

				' Cleared here so the Finally block skips its own Dispose on the success path.
				ldtsTbl.Dispose()
				ldtsTbl = Nothing

				lcntResult = 0
			End If

			' Exit Try still runs the Finally block, which clears the top code, releases resources
			' and shows any error message before the return.
			Exit Try

		Catch ex As Exception
			' Frame 0 of a new StackTrace is the running method, so the message names this
			' module's type and function.
			Dim st As New StackTrace()
			Dim sf As StackFrame = st.GetFrame(0)
			'エラーメッセージ取得
			lstrErrMsg = ex.Message & vbCrLf & vbCrLf & _
						   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		Finally
			' Cleared on every exit path, including exceptions and the Inv return.
			gusrFK02_NounyuCdTop = ""		'本プロパティの使用後にクリア

			'フォームの解放
			Try
				' The form is only non-Nothing here if an exception occurred between its creation
				' and the normal Dispose. Errors during this cleanup are swallowed so they cannot
				' hide the original failure.
				If Not (lfrmForm Is Nothing) Then lfrmForm.Dispose()
			Catch ex As Exception
			End Try
			'データセット変数の解放
			Try
				If Not (ldtsTbl Is Nothing) Then ldtsTbl.Dispose()
			Catch ex As Exception
			End Try

			'異常終了時（エラー発生時）
			If lstrErrMsg <> "" Then
				'エラーメッセージ表示
				MessageBox.Show(lstrErrMsg, C_MODULE_NAME, _
								MessageBoxButtons.OK, MessageBoxIcon.Exclamation) 'マスタ参照エラー処理
			End If
		End Try

		' Returns 0 on a selection or a successful read, 100 when the form closed without a
		' selection, 15 on Inv, and -255 otherwise.
		Return lcntResult
	End Function

#End Region
#Region "△直送先マスタビューアー処理"
	'******************************************************************************
	'機能　　：直送先マスタビューアの表示を行う
	'
	'戻り値　：0  = 選択成功
	'　　　　　100= 選択失敗
	'　　　　　15 = 存在しない
	'　　　　　-255= 処理失敗
	'
	'機能説明：1.モーダル表示
	'　　　　　2.検索用SQL文を作成して表示
	'　　　　　3.閉じたときの処理をおこなう
	'
	'備考　　：公開
	'******************************************************************************
	Public Function FK02_Search_Chokuso(ByVal PI_SirskCd As String, _
										ByVal PI_ChokusoCd As String, _
										ByVal PI_ShowDisp As Boolean, _
										Optional PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
										Optional ByVal PI_JigyouCd As String = "") As Integer
		Dim lcntResult As Integer				'処理結果
		Dim lcomResult As Com01Def.Com01Err		'読込み結果

		Dim lstrSQL As String					'作成SQL文字列
		Dim ldtsTbl As DataSet = Nothing		'取得レコードセット
		Dim lfrmForm As FRM_FK02_001 = Nothing	'使用Sub画面ID

		Dim lstrErrMsg As String				'エラーメッセージ

		lcntResult = -255
		lstrErrMsg = ""										'エラーメッセージ

		Try

			'パラメータ保存
			PI_SirskCd = Trim(PI_SirskCd)
			PI_ChokusoCd = Trim(PI_ChokusoCd)
			PI_JigyouCd = Trim(PI_JigyouCd)
			gusrFK02_ChokusoCdTop = Trim(gusrFK02_ChokusoCdTop)

			'ユーザー定義変数初期化
			gusrFK02_Chokuso.Initialize()				'ユーザー定義変数初期化

			'=== 変更開始 ===
			'----------------------------
			'検索用SQL文作成
			'----------------------------
			lstrSQL = ""
			' Same shape as the delivery-destination query. SELECT is added only when the query is
			' run directly rather than handed to the form.
			If PI_ShowDisp = False Then
				lstrSQL = lstrSQL & "SELECT"
			End If
			lstrSQL = lstrSQL & " CS.SIRSK_CD,"						'仕入先コード
			lstrSQL = lstrSQL & " CS.CHOKUSO_CD,"					'直送先コード
			lstrSQL = lstrSQL & " CS.CHOKUSO_KM,"					'直送先名称(かな)
			lstrSQL = lstrSQL & " CS.CHOKUSO_NM1,"					'直送先名称１
			lstrSQL = lstrSQL & " CS.CHOKUSO_NM2,"					'直送先名称２
			lstrSQL = lstrSQL & " CS.CHOKUSO_RM,"					'直送先略称
			lstrSQL = lstrSQL & " CS.POST_NO,"						'郵便番号
			lstrSQL = lstrSQL & " CS.ADR1,"							'住所１
			lstrSQL = lstrSQL & " CS.ADR2,"							'住所２
			lstrSQL = lstrSQL & " CS.TELNO,"						'電話番号
			lstrSQL = lstrSQL & " CS.JIGYOU_CD, "					 '事業所コード
			' IsNull gives an empty supplier abbreviation when no supplier row for the company
			' matches the direct-ship destination.
			lstrSQL = lstrSQL & " IsNull(SK.SIRSK_RM, '') AS SIRSK_RM "	 	'*仕入先略称
			lstrSQL = lstrSQL & "FROM" 
			lstrSQL = lstrSQL & " M34_CHOKUSOSAKI AS CS "
			lstrSQL = lstrSQL & "LEFT JOIN M42_SIRSK AS SK ON "
			lstrSQL = lstrSQL & " CS.SIRSK_CD = SK.SIRSK_CD AND CS.KAISYA_CD = SK.KAISYA_CD "
			lstrSQL = lstrSQL & "WHERE"
			'=== 変更終了 ===
			If PI_ShowDisp = False Then
				' The doubled-quote escape applies here too. With SiyoOff and code C1 the clause
				' reads "WHERE CS.CHOKUSO_CD = 'C1' AND CS.SIYO_KBN = 0 AND CS.KAISYA_CD = '…'".
				lstrSQL = lstrSQL & " CS.CHOKUSO_CD = '" & Replace(PI_ChokusoCd, "'", "''") & "' AND"
			End If
			If PI_SiyoKbnCond = FK02.FK02Siyokbn.SiyoOn Then	'使用のみ
				lstrSQL = lstrSQL & " CS.SIYO_KBN = 1 AND"
			ElseIf PI_SiyoKbnCond = FK02.FK02Siyokbn.SiyoOff Then	'未使用のみ
				lstrSQL = lstrSQL & " CS.SIYO_KBN = 0 AND"
			End If
			lstrSQL = lstrSQL & " CS.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

			If PI_ShowDisp = True Then
				'--------------------
				'フォームの呼出し
				'--------------------
				genmFK02_Mode = FK02Mode.Chokuso
				' Cleared before the form opens, so a cancelled form yields 100.
				gblnFK02_Select = False
				gstrFK02_Sql = lstrSQL							'検索用SQL文
				' Supplier and office codes are seeded into the output record for the form.
				gusrFK02_Chokuso.SIRSK_CD = PI_SirskCd
				gusrFK02_Chokuso.JIGYOU_CD = PI_JigyouCd
				lfrmForm = New FRM_FK02_001
				lfrmForm.ShowDialog()
				lfrmForm.Dispose()
				lfrmForm = Nothing

				If gblnFK02_Select = True Then
					lcntResult = 0
				Else
					lcntResult = 100
				End If
			Else
				'--------------------
				'直送先レコード読込み
				'--------------------
				ldtsTbl = New DataSet
				' Inv returns 15 silently, while any other non-Ok result sets the message and
				' keeps -255.
				lcomResult = FK01.gcnnMain.ExecuteAdapter(lstrSQL, ldtsTbl, "")
				If lcomResult <> Com01Def.Com01Err.Ok Then
					If lcomResult = Com01Def.Com01Err.Inv Then
						lcntResult = 15
						Exit Try
					End If
					lstrErrMsg = "直送先マスタの読み込みに失敗しました。"
					Exit Try
				End If

				'-----------------------------
				'構造体にレコードをコピー
				'-----------------------------
				With gusrFK02_Chokuso
					' Copies the first row only, with each column trimmed. A DBNull in any copied
					' column raises an exception and the function returns -255.
					.SIRSK_CD = CStr(ldtsTbl.Tables(0).Rows(0)("SIRSK_CD")).Trim()				'仕入先コード
					.CHOKUSO_CD = CStr(ldtsTbl.Tables(0).Rows(0)("CHOKUSO_CD")).Trim()			'直送先コード
					.CHOKUSO_NM1 = CStr(ldtsTbl.Tables(0).Rows(0)("CHOKUSO_NM1")).Trim()		'直送先名称１
					.CHOKUSO_NM2 = CStr(ldtsTbl.Tables(0).Rows(0)("CHOKUSO_NM2")).Trim()		'直送先名称２
					.CHOKUSO_RM = CStr(ldtsTbl.Tables(0).Rows(0)("CHOKUSO_RM")).Trim()		    '直送先略称
					.POST_NO = CStr(ldtsTbl.Tables(0).Rows(0)("POST_NO")).Trim()				'郵便番号
					.ADR1 = CStr(ldtsTbl.Tables(0).Rows(0)("ADR1")).Trim()						'住所１
					.ADR2 = CStr(ldtsTbl.Tables(0).Rows(0)("ADR2")).Trim()						'住所２
					.TELNO = CStr(ldtsTbl.Tables(0).Rows(0)("TELNO")).Trim()					'電話番号
					.JIGYOU_CD = CStr(ldtsTbl.Tables(0).Rows(0)("JIGYOU_CD")).Trim()			'事業所コード
				End With

				' Set to Nothing after Dispose so Finally does not release it again.
				ldtsTbl.Dispose()
				ldtsTbl = Nothing

				lcntResult = 0
			End If

			Exit Try

		Catch ex As Exception
			Dim st As New StackTrace()
			Dim sf As StackFrame = st.GetFrame(0)
			'エラーメッセージ取得
			lstrErrMsg = ex.Message & vbCrLf & vbCrLf & _
						   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		Finally
			' Clears the direct-ship top code on every exit, matching the delivery-destination
			' search.
			gusrFK02_ChokusoCdTop = ""		'本プロパティの使用後にクリア

			'フォームの解放
			Try
				If Not (lfrmForm Is Nothing) Then lfrmForm.Dispose()
			Catch ex As Exception
			End Try
			'データセット変数の解放
			Try
				If Not (ldtsTbl Is Nothing) Then ldtsTbl.Dispose()
			Catch ex As Exception
			End Try

			'異常終了時（エラー発生時）
			If lstrErrMsg <> "" Then
				'エラーメッセージ表示
				MessageBox.Show(lstrErrMsg, C_MODULE_NAME, _
								MessageBoxButtons.OK, MessageBoxIcon.Exclamation) 'マスタ参照エラー処理
			End If
		End Try

		Return lcntResult
	End Function
#End Region

#Region "△運送会社マスタビューアー処理"
	'******************************************************************************
	'機能　　：運送会社マスタビューアの表示を行う
	'
	'戻り値　：0  = 選択成功
	'　　　　　100= 選択失敗
	'　　　　　15 = 存在しない
	'　　　　　-255= 処理失敗
	'
	'機能説明：1.モーダル表示
	'　　　　　2.検索用SQL文を作成して表示
	'　　　　　3.閉じたときの処理をおこなう
	'
	'備考　　：公開
	'******************************************************************************
	Public Function FK02_Search_Unsou(ByVal PI_UnsouCd As String, _
									  ByVal PI_ShowDisp As Boolean, _
									  Optional PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As Integer
		Dim lcntResult As Integer				'処理結果
		Dim lcomResult As Com01Def.Com01Err		'読込み結果

		Dim lstrSQL As String					'作成SQL文字列
		Dim ldtsTbl As DataSet = Nothing		'取得レコードセット
		Dim lfrmForm As FRM_FK02_001 = Nothing	'使用Sub画面ID

		Dim lstrErrMsg As String				'エラーメッセージ

		lcntResult = -255
		lstrErrMsg = ""										'エラーメッセージ

		Try

			'パラメータ保存
			PI_UnsouCd = Trim(PI_UnsouCd)

			'ユーザー定義変数初期化
			gusrFK02_Unsou.Initialize()				'ユーザー定義変数初期化

			'----------------------------
			'検索用SQL文作成
			'----------------------------
			lstrSQL = ""
			' Same pattern as the other searches. The SELECT keyword is added only for the direct
			' read.
			If PI_ShowDisp = False Then
				lstrSQL = lstrSQL & "SELECT"
			End If
			lstrSQL = lstrSQL & " US.UNSOU_CD,"						'運送会社コード
			lstrSQL = lstrSQL & " US.UNSOU_NM "						'運送会社名
			lstrSQL = lstrSQL & "FROM"
			lstrSQL = lstrSQL & " M35_UNSOU AS US "
			lstrSQL = lstrSQL & "WHERE"
			' Narrows the direct read to one carrier code. In display mode every carrier row for
			' the company that passes the usage filter is included.
			If PI_ShowDisp = False Then
				lstrSQL = lstrSQL & " US.UNSOU_CD = '" & Replace(PI_UnsouCd, "'", "''") & "' AND"
			End If
			If PI_SiyoKbnCond = FK02.FK02Siyokbn.SiyoOn Then	'使用のみ
				lstrSQL = lstrSQL & " US.SIYO_KBN = 1 AND"
			ElseIf PI_SiyoKbnCond = FK02.FK02Siyokbn.SiyoOff Then	'未使用のみ
				lstrSQL = lstrSQL & " US.SIYO_KBN = 0 AND"
			End If
			' The company code always closes the WHERE clause, so the trailing AND from the
			' optional conditions is consumed.
			lstrSQL = lstrSQL & " US.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

			If PI_ShowDisp = True Then
				'--------------------
				'フォームの呼出し
				'--------------------
				genmFK02_Mode = FK02Mode.Unsou
				' Reset before the form opens, so a form closed without a selection returns 100.
				gblnFK02_Select = False
				gstrFK02_Sql = lstrSQL							'検索用SQL文
				' No seed values are written for carriers. Only the mode, flag and SQL are set
				' before the form opens.
				lfrmForm = New FRM_FK02_001
				lfrmForm.ShowDialog()
				lfrmForm.Dispose()
				lfrmForm = Nothing

				If gblnFK02_Select = True Then
					lcntResult = 0
				Else
					lcntResult = 100
				End If
			Else
				'--------------------
				'運送会社レコード読込み
				'--------------------
				ldtsTbl = New DataSet
				' Same result handling as the other searches: Inv returns 15, and any other non-Ok
				' result shows the message and returns -255.
				lcomResult = FK01.gcnnMain.ExecuteAdapter(lstrSQL, ldtsTbl, "")
				If lcomResult <> Com01Def.Com01Err.Ok Then
					If lcomResult = Com01Def.Com01Err.Inv Then
						lcntResult = 15
						Exit Try
					End If
					lstrErrMsg = "運送会社マスタの読み込みに失敗しました。"
					Exit Try
				End If

				'-----------------------------
				'構造体にレコードをコピー
				'-----------------------------
				With gusrFK02_Unsou
					' Only the code and name are copied, both trimmed, from the first returned
					' row.
					.UNSOU_CD = CStr(ldtsTbl.Tables(0).Rows(0)("UNSOU_CD")).Trim()				'運送会社コード
					.UNSOU_NM = CStr(ldtsTbl.Tables(0).Rows(0)("UNSOU_NM")).Trim()				'運送会社名
				End With

				ldtsTbl.Dispose()
				ldtsTbl = Nothing

				lcntResult = 0
			End If

			' Leaves through Finally. This search has no top-code variable to clear.
			Exit Try

		Catch ex As Exception
			Dim st As New StackTrace()
			Dim sf As StackFrame = st.GetFrame(0)
			'エラーメッセージ取得
			lstrErrMsg = ex.Message & vbCrLf & vbCrLf & _
						   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
		Finally
			'フォームの解放
			Try
				If Not (lfrmForm Is Nothing) Then lfrmForm.Dispose()
			Catch ex As Exception
			End Try
			'データセット変数の解放
			Try
				If Not (ldtsTbl Is Nothing) Then ldtsTbl.Dispose()
			Catch ex As Exception
			End Try

			'異常終了時（エラー発生時）
			If lstrErrMsg <> "" Then
				'エラーメッセージ表示
				MessageBox.Show(lstrErrMsg, C_MODULE_NAME, _
								MessageBoxButtons.OK, MessageBoxIcon.Exclamation) 'マスタ参照エラー処理
			End If
		End Try

		' Return codes match the other two searches.
		Return lcntResult
	End Function

#End Region

End Module
