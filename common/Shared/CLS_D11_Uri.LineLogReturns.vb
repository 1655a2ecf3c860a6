' Partial class members that write and delete sales records by building SQL text and running it
' through a shared command runner. Each returns 0 on success or -255 with a message in PO_ErrMsg.
' One member copies every body row of a sales record into the history log. Another raises only the
' header row counter, and several helpers delete delivery, reconciliation and return rows.
' InsertOneHenk and DeleteOneHenk chain number assignment, the return-row insert or delete, and
' the related warehouse and tracking calls, stopping at the first nonzero result. Every
' caller-supplied or global string goes through SqlText before it is placed inside quotes.
Option Explicit On

Imports System.Text
Imports System.Windows.Forms

Imports Microsoft.VisualBasic.FileIO
Imports GrapeCity.Win.Editors

Partial Public Class CLS_D11_Uri

	''' <summary>
	''' Doubles each single quote so a value can sit inside a quoted SQL literal, e.g. it's becomes
	''' it''s. Nothing is passed back as Nothing, and concatenating Nothing with &amp; gives an
	''' empty literal ''.
	''' </summary>
	Private Shared Function SqlText(ByVal value As String) As String
		If value Is Nothing Then Return value
		Return value.Replace("'", "''")
	End Function

	''' <summary>
	'''  売上履歴データボディ全明細追加
	''' </summary>
	Public Function Insert_DR12_URI_BD_LOG_All(
								ByVal PI_KaisyaCd As String,
								ByVal PI_DataNo As Integer,
								ByVal PI_LogKbn As genmLogKbn,
								ByVal PI_MntYmd As String,
								ByRef PO_ErrMsg As String
												) As Integer
		' -255 stays the result on every failure path. Only reaching intRtn = 0 after a clean run
		' changes it, and each GoTo EndProc jump skips that assignment.
		Dim intRtn As Integer = -255
		Dim SqlErr As Com01Err
		Dim sb As New System.Text.StringBuilder

		Try
			PO_ErrMsg = ""

			sb.Length = 0
			' Target columns are listed in the same order as the SELECT list below, and INSERT ...
			' SELECT pairs them by position, so a new column must be added at the same place in
			' both lists.
			sb.AppendLine("INSERT INTO DR12_URI_BD_LOG (")
			sb.AppendLine(" KAISYA_CD, ")
			sb.AppendLine(" DATA_NO, ")
			sb.AppendLine(" MEI_SEQ, ")
			sb.AppendLine(" LINE_NO, ")
			sb.AppendLine(" DENKU_CD, ")
			sb.AppendLine(" JDATA_NO, ")
			sb.AppendLine(" JYU_NO, ")
			sb.AppendLine(" JMEI_SEQ, ")
			sb.AppendLine(" SOUKO_CD, ")
			sb.AppendLine(" HIN_CD, ")
			sb.AppendLine(" HIN_NM1, ")
			sb.AppendLine(" KIKAKU, ")
			sb.AppendLine(" HIN_SYU_CD, ")
			sb.AppendLine(" KOUSEIHIN_FL, ")
			sb.AppendLine(" SET_MEI_SEQ, ")
			sb.AppendLine(" KOUSEI_SUR, ")
			sb.AppendLine(" SET_OYAKO_FL, ")
			sb.AppendLine(" KAZEI_CD, ")
			sb.AppendLine(" ZEIRIT, ")
			sb.AppendLine(" SUR, ")
			sb.AppendLine(" TANI_NM, ")
			sb.AppendLine(" TANKA, ")
			sb.AppendLine(" KIN, ")
			sb.AppendLine(" ZEIOFF, ")
			sb.AppendLine(" ZEI, ")
			sb.AppendLine(" IKKATUZEI, ")
			sb.AppendLine(" GENTANKA, ")
			sb.AppendLine(" GENKA, ")
			sb.AppendLine(" GEN_ZEIOFF, ")
			sb.AppendLine(" GEN_ZEI, ")
			sb.AppendLine(" MEI_START_YMD, ")
			sb.AppendLine(" MEI_END_YMD, ")
			sb.AppendLine(" KIKAN, ")
			sb.AppendLine(" BIKOU, ")
			sb.AppendLine(" BIKOU2, ")
			sb.AppendLine(" SIRSK_CD, ")
			sb.AppendLine(" SIR_DATA_NO, ")
			sb.AppendLine(" CHECK_MK, ")


			sb.AppendLine(" MEI_SYUKKA_KENPIN_FL, ")

			sb.AppendLine(" MNT_PG_ID, ")
			sb.AppendLine(" MNT_PC_NM, ")
			sb.AppendLine(" TRK_YMD, ")
			sb.AppendLine(" MNT_YMD, ")
			sb.AppendLine(" CHG_YMD, ")
			sb.AppendLine(" INPMAN, ")
			sb.AppendLine(" CNTER ")
			sb.AppendLine(") ")
			sb.AppendLine("SELECT ")
			sb.AppendLine(" UB.KAISYA_CD, ")
			sb.AppendLine(" UB.DATA_NO, ")
			sb.AppendLine(" UB.MEI_SEQ, ")
			sb.AppendLine(" UB.LINE_NO, ")
			sb.AppendLine(" UB.DENKU_CD, ")
			sb.AppendLine(" UB.JDATA_NO, ")
			sb.AppendLine(" UB.JYU_NO, ")
			sb.AppendLine(" UB.JMEI_SEQ, ")
			sb.AppendLine(" UB.SOUKO_CD, ")
			sb.AppendLine(" UB.HIN_CD, ")
			sb.AppendLine(" UB.HIN_NM1, ")
			sb.AppendLine(" UB.KIKAKU, ")
			sb.AppendLine(" UB.HIN_SYU_CD, ")
			sb.AppendLine(" UB.KOUSEIHIN_FL, ")
			sb.AppendLine(" UB.SET_MEI_SEQ, ")
			sb.AppendLine(" UB.KOUSEI_SUR, ")
			sb.AppendLine(" UB.SET_OYAKO_FL, ")
			sb.AppendLine(" UB.KAZEI_CD, ")
			sb.AppendLine(" UB.ZEIRIT, ")
			sb.AppendLine(" UB.SUR, ")
			sb.AppendLine(" UB.TANI_NM, ")
			sb.AppendLine(" UB.TANKA, ")
			sb.AppendLine(" UB.KIN, ")
			sb.AppendLine(" UB.ZEIOFF, ")
			sb.AppendLine(" UB.ZEI, ")
			sb.AppendLine(" UB.IKKATUZEI, ")
			sb.AppendLine(" UB.GENTANKA, ")
			sb.AppendLine(" UB.GENKA, ")
			sb.AppendLine(" UB.GEN_ZEIOFF, ")
			sb.AppendLine(" UB.GEN_ZEI, ")
			sb.AppendLine(" UB.MEI_START_YMD, ")
			sb.AppendLine(" UB.MEI_END_YMD, ")
			sb.AppendLine(" UB.KIKAN, ")
			sb.AppendLine(" UB.BIKOU, ")
			sb.AppendLine(" UB.BIKOU2, ")
			sb.AppendLine(" UB.SIRSK_CD, ")
			sb.AppendLine(" UB.SIR_DATA_NO, ")
			sb.AppendLine(" UB.CHECK_MK, ")

			sb.AppendLine(" UB.MEI_SYUKKA_KENPIN_FL, ")

			sb.AppendLine(" UB.MNT_PG_ID, ")
			sb.AppendLine(" UB.MNT_PC_NM, ")
			sb.AppendLine(" UB.TRK_YMD, ")
			' MNT_YMD and CHG_YMD of every copied row both take the caller's timestamp instead of
			' the source row's values, while TRK_YMD keeps the original.
			sb.AppendLine(" '" & SqlText(PI_MntYmd) & "', ")
			sb.AppendLine(" '" & SqlText(PI_MntYmd) & "', ")

			' Only a Delete log stamps the current input user from gstrInpMan into INPMAN; for any
			' other log kind the body row's own INPMAN is copied.
			If PI_LogKbn = genmLogKbn.Delete Then
				sb.AppendLine(" '" & SqlText(gstrInpMan) & "', ")
			Else
				sb.AppendLine(" UB.INPMAN, ")
			End If

			sb.AppendLine(" UB.CNTER ")
			sb.AppendLine("FROM ")
			sb.AppendLine(" D12_URI_BD AS UB ")
			sb.AppendLine("WHERE ")
			' The data number is concatenated as an integer, so it needs no quoting; the company
			' code is escaped and quoted.
			sb.AppendLine(" UB.DATA_NO = " & PI_DataNo & " AND ")
			sb.AppendLine(" UB.KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' ")

			' The second argument is a literal 0 and no row count is read back, so a sales record
			' with no body rows inserts nothing and still returns 0.
			SqlErr = m_Com01.RunSql(sb.ToString, 0)

			' The message names the data number and timestamp, with the detail sequence shown as
			' all, to identify which copy batch collided.
			If SqlErr = Com01Err.PrKeyErr Then
				PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & "(売上履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
				GoTo EndProc

			ElseIf SqlErr = Com01Err.LockErr Then
				PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & "(売上履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
				GoTo EndProc

			ElseIf SqlErr <> Com01Err.Ok Then
				PO_ErrMsg = "売上履歴データボディの追加に失敗しました。" & vbCrLf & "(売上履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
				GoTo EndProc

			End If

			intRtn = 0

		Catch ex As Exception
			' Frame 0 of a fresh stack trace is this method, so the message ends with the
			' declaring type and method name after the exception text; intRtn is still -255 here.
			Dim thisMethod As System.Diagnostics.StackFrame
			thisMethod = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & thisMethod.GetMethod().ReflectedType.ToString & vbCrLf & thisMethod.GetMethod().Name

		End Try

		EndProc:
		Return intRtn
	End Function

#Region "売上データ一括削除用 (一括：DR01_DATA_SIKIRI_UN)"

	''' <summary>
	'''  配送データ(売上) 削除
	''' </summary>
	Public Function Delete_D91_HAISO(
								ByVal PI_KaisyaCd As String,
								ByVal PI_DataNo As Integer,
								ByRef PO_ErrMsg As String
											) As Integer
		Dim intRtn As Integer = -255
		Dim SqlErr As Com01Err
		Dim SqlRecCnt As Integer
		Dim strSQL As String

		Try
			PO_ErrMsg = ""

			strSQL = ""
			strSQL &= "DELETE FROM D91_HAISO "
			strSQL &= "WHERE "
			' Only delivery rows with DEN_BNR_CD '5' for this data number and company are removed.
			' Deleting zero rows is not an error, so a record without delivery rows returns 0.
			strSQL &= " DEN_BNR_CD = '5' AND "
			strSQL &= " DATA_NO = " & PI_DataNo & " AND "
			strSQL &= " KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' "

			SqlErr = m_Com01.RunSql(strSQL, SqlRecCnt)
			' A lock conflict is reported separately from other non-Ok codes, which all share the
			' generic deletion-failed message.
			If SqlErr = Com01Err.LockErr Then
				PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
				PO_ErrMsg = PO_ErrMsg & vbCrLf & "(配送データ(売上)　データNo[" & PI_DataNo & "]　)"
				GoTo EndProc

			ElseIf SqlErr <> Com01Err.Ok Then
				PO_ErrMsg = "配送データの削除に失敗しました。"
				PO_ErrMsg = PO_ErrMsg & vbCrLf & "(配送データ(売上)　データNo[" & PI_DataNo & "]　)"
				GoTo EndProc

			End If

			intRtn = 0

		Catch ex As Exception
			Dim thisMethod As System.Diagnostics.StackFrame
			thisMethod = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & thisMethod.GetMethod().ReflectedType.ToString & vbCrLf & thisMethod.GetMethod().Name

		End Try

		EndProc:
		Return intRtn
	End Function

		''' <summary>
		'''  売上データヘッダ 更新(CNTER + 1)
		''' </summary>
	Public Function Update_D11_URI_HD_CnterOnly(
								ByVal PI_KaisyaCd As String,
								ByVal PI_DataNo As Integer,
								ByVal PI_MntYmd As String,
								ByRef PO_ErrMsg As String
												) As Integer
		Dim intRtn As Integer = -255
		Dim SqlErr As Com01Err
		Dim SqlRecCnt As Integer
		Dim strSQL As String

		Try
			PO_ErrMsg = ""

			strSQL = ""
			strSQL &= "UPDATE D11_URI_HD SET "
			strSQL &= " MNT_YMD = '" & SqlText(PI_MntYmd) & "', "
			' The counter is raised in SQL rather than set from a value read earlier, so the new
			' value is relative to what is stored at execution time, e.g. CNTER 3 becomes 4.
			strSQL &= " CNTER = (CNTER + 1) "

			strSQL &= "WHERE "
			strSQL &= " DATA_NO = " & PI_DataNo & " AND "
			strSQL &= " KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' "

			SqlErr = m_Com01.RunSql(strSQL, SqlRecCnt)
			If SqlErr = Com01Err.LockErr Then
				PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & "(売上データヘッダ　データNo[" & PI_DataNo & "])"
				GoTo EndProc

			ElseIf SqlErr <> Com01Err.Ok Then
				PO_ErrMsg = "売上データヘッダの更新に失敗しました。" & vbCrLf & "(売上データヘッダ　データNo[" & PI_DataNo & "])"
				GoTo EndProc

			ElseIf SqlRecCnt = 0 Then
				PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(売上データヘッダ　データNo[" & PI_DataNo & "])"
				GoTo EndProc

			End If

			intRtn = 0

		Catch ex As Exception
			Dim thisMethod As System.Diagnostics.StackFrame
			thisMethod = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & thisMethod.GetMethod().ReflectedType.ToString & vbCrLf & thisMethod.GetMethod().Name

		End Try

		EndProc:
		Return intRtn
	End Function

#End Region

#Region "返却処理(1721)"

#Region "売上消込データ"

	''' <summary>
	'''  売上消込データ 削除
	''' </summary>
	Private Function Delete_D16_URI_KESI(
								ByVal PI_KaisyaCd As String,
								ByVal PI_UriDataNo As Integer,
								ByRef PO_ErrMsg As String,
						Optional ByVal PI_UriMeiSeq As Integer = -1
											) As Integer
		Dim intRtn As Integer = -255
		Dim SqlErr As Com01Err
		Dim SqlRecCnt As Integer
		Dim strSQL As String

		Try
			PO_ErrMsg = ""

			strSQL = ""
			strSQL &= "DELETE FROM D16_URI_KESI "
			strSQL &= "WHERE "
			strSQL &= " DATA_NO = " & PI_UriDataNo & " AND "
			' -1 is the sentinel for all detail lines. With PI_UriMeiSeq = 7 the WHERE is DATA_NO
			' = n AND MEI_SEQ = 7 AND KAISYA_CD = '...'. With -1 the MEI_SEQ clause is dropped and
			' every line of the record is deleted. Each optional clause ends in AND because
			' KAISYA_CD always closes the condition.
			If PI_UriMeiSeq <> -1 Then strSQL &= " MEI_SEQ = " & PI_UriMeiSeq & " AND "
			strSQL &= " KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' "

			SqlErr = m_Com01.RunSql(strSQL, SqlRecCnt)
			If SqlErr = Com01Err.LockErr Then
				PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
				' The message shows the specific sequence or marks it as all, matching the WHERE
				' form that was used.
				If PI_UriMeiSeq <> -1 Then
					PO_ErrMsg = PO_ErrMsg & vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"
				Else
					PO_ErrMsg = PO_ErrMsg & vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[全て])"
				End If
				GoTo EndProc

			ElseIf SqlErr <> Com01Err.Ok Then
				PO_ErrMsg = "売上消込データの更新に失敗しました。"
				If PI_UriMeiSeq <> -1 Then
					PO_ErrMsg = PO_ErrMsg & vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"
				Else
					PO_ErrMsg = PO_ErrMsg & vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[全て])"
				End If
				GoTo EndProc

			End If

			intRtn = 0

		Catch ex As Exception
			Dim thisMethod As System.Diagnostics.StackFrame
			thisMethod = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & thisMethod.GetMethod().ReflectedType.ToString & vbCrLf & thisMethod.GetMethod().Name

		End Try

		EndProc:
		Return intRtn
	End Function

#End Region

	''' <summary>
	'''  返却一行追加
	''' </summary>
	Public Function InsertOneHenk(
						  ByVal PI_NeedSaiban As Boolean,
					  ByRef PI_UriHenkyak As gtypUriHenkyak,
							ByVal PI_MntYmd As String,
							ByRef PO_ErrMsg As String
								) As Integer
		Dim typSaiban As typSaiban = Nothing
		Dim intRtn As Integer = -255

		Try
			PO_ErrMsg = ""

			' When numbering is requested, a new return data number is drawn with kind "8" for the
			' return date and written back into the ByRef structure, so the caller sees the
			' assigned HENK_DATA_NO. This must happen before the insert, which uses that number.
			' With PI_NeedSaiban False, the caller's value is used as is.
			If PI_NeedSaiban Then
				'---------------------------------------------------------------------------------------------------
				'採番マスタから売上返却データNoを採番
				If FK01_GetSaiban(True, "8", PI_UriHenkyak.HENK_YMD, typSaiban.SAIBANHOU, typSaiban.DATA_NO,
									typSaiban.DEN_NO, PO_ErrMsg, typSaiban.MIN_NO, typSaiban.MAX_NO) <> 0 Then
					GoTo EndProc
				End If
				PI_UriHenkyak.HENK_DATA_NO = typSaiban.DATA_NO
			End If

			'---------------------------------------------------------------------------------------------------
			'本DB売上返却データ（D13_URI_HENKYAK）追加
			If Insert_D13_URI_HENKYAK(PI_UriHenkyak, PI_MntYmd, PO_ErrMsg) <> 0 Then
				' The insert's own message is kept and prefixed, so the user sees both the step
				' and the cause.
				PO_ErrMsg = "本DBの返却データ追加でエラー発生。" & PO_ErrMsg
				GoTo EndProc
			End If

			'---------------------------------------------------------------------------------------------------
			If Insert_R31_SOUKO_HIN_Henkyak(PI_UriHenkyak.KAISYA_CD, PI_UriHenkyak.HENK_DATA_NO,
											0, PI_MntYmd, PO_ErrMsg) <> 0 Then
				GoTo EndProc
			End If

			intRtn = 0

		Catch ex As Exception
			Dim thisMethod As System.Diagnostics.StackFrame
			thisMethod = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & thisMethod.GetMethod().ReflectedType.ToString & vbCrLf & thisMethod.GetMethod().Name

		End Try

		EndProc:
		Return intRtn

	End Function

	''' <summary>
	'''  返却一行削除
	''' </summary>
	Public Function DeleteOneHenk(
							ByVal PI_KaisyaCd As String,
							ByVal PI_HenkDataNo As Integer,
							ByRef PO_ErrMsg As String
								) As Integer
		Dim intRtn As Integer = -255

		Try
			PO_ErrMsg = ""

			'---------------------------------------------------------------------------------------------------
			If Delete_D13_URI_HENKYAK(PI_KaisyaCd, 0, PO_ErrMsg, 0, PI_HenkDataNo) <> 0 Then
				GoTo EndProc
			End If

			'---------------------------------------------------------------------------------------------------
			If Delete_R31_SOUKO_HIN_Henkyak(PI_KaisyaCd, PI_HenkDataNo, 0, PO_ErrMsg) <> 0 Then
				GoTo EndProc
			End If

			'---------------------------------------------------------------------------------------------------
			If Delete_R32_HIN_TUISEKI(PI_KaisyaCd, 0, PO_ErrMsg, 0, PI_HenkDataNo) <> 0 Then
				GoTo EndProc
			End If

			intRtn = 0

		Catch ex As Exception
			Dim thisMethod As System.Diagnostics.StackFrame
			thisMethod = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & thisMethod.GetMethod().ReflectedType.ToString & vbCrLf & thisMethod.GetMethod().Name

		End Try

		EndProc:
		Return intRtn
	End Function

	''' <summary>
	'''  売上返却データ追加
	''' </summary>
	Public Function Insert_D13_URI_HENKYAK(
						  ByRef PI_UriHenkyak As gtypUriHenkyak,
							ByVal PI_MntYmd As String,
							ByRef PO_ErrMsg As String
											) As Integer
		Dim intRtn As Integer = -255
		Dim SqlErr As Com01Err
		Dim SqlRecCnt As Integer
		Dim sb As New System.Text.StringBuilder

		Try
			PO_ErrMsg = ""

			sb.Length = 0
			sb.AppendLine("INSERT INTO D13_URI_HENKYAK (")
			sb.AppendLine(" KAISYA_CD, ")
			sb.AppendLine(" HENK_DATA_NO, ")
			sb.AppendLine(" OYA_HENK_DATA_NO, ")
			sb.AppendLine(" DATA_NO, ")
			sb.AppendLine(" MEI_SEQ, ")
			sb.AppendLine(" HENK_YMD, ")
			sb.AppendLine(" HENK_SUR, ")
			sb.AppendLine(" MNT_PG_ID, ")
			sb.AppendLine(" MNT_PC_NM, ")
			sb.AppendLine(" TRK_YMD, ")
			sb.AppendLine(" MNT_YMD, ")
			sb.AppendLine(" CHG_YMD, ")
			sb.AppendLine(" INPMAN ")
			sb.AppendLine(") VALUES (")
			' Values follow the column list position by position. Numeric fields are concatenated
			' unquoted, while text and date strings are escaped and quoted.
			sb.AppendLine(" '" & SqlText(PI_UriHenkyak.KAISYA_CD) & "', ")
			sb.AppendLine(" " & PI_UriHenkyak.HENK_DATA_NO & ", ")
			sb.AppendLine(" " & PI_UriHenkyak.OYA_HENK_DATA_NO & ", ")
			sb.AppendLine(" " & PI_UriHenkyak.DATA_NO & ", ")
			sb.AppendLine(" " & PI_UriHenkyak.MEI_SEQ & ", ")
			sb.AppendLine(" '" & SqlText(PI_UriHenkyak.HENK_YMD) & "', ")
			sb.AppendLine(" " & PI_UriHenkyak.HENK_SUR & ", ")
			' MNT_PG_ID is always the fixed literal 'C22'. MNT_PC_NM and INPMAN come from the
			' globals gstrTanmatuName and gstrInpMan, not from the structure.
			sb.AppendLine(" 'C22', ")
			sb.AppendLine(" '" & SqlText(gstrTanmatuName) & "', ")
			' TRK_YMD, MNT_YMD and CHG_YMD all receive the same caller timestamp.
			sb.AppendLine(" '" & SqlText(PI_MntYmd) & "', ")
			sb.AppendLine(" '" & SqlText(PI_MntYmd) & "', ")
			sb.AppendLine(" '" & SqlText(PI_MntYmd) & "', ")
			sb.AppendLine(" '" & SqlText(gstrInpMan) & "' ")
			sb.AppendLine(")")

			SqlErr = m_Com01.RunSql(sb.ToString, SqlRecCnt)

			' The structure is passed ByRef but is not changed here. The three branches separate a
			' key clash, a lock conflict and any other failure, each identified by the return data
			' number.
			If SqlErr = Com01Err.PrKeyErr Then
				PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & "(売上返却データ　返却データNo[" & PI_UriHenkyak.HENK_DATA_NO & "]　)"
				GoTo EndProc

			ElseIf SqlErr = Com01Err.LockErr Then
				PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & "(売上返却データ　返却データNo[" & PI_UriHenkyak.HENK_DATA_NO & "]　)"
				GoTo EndProc

			ElseIf SqlErr <> Com01Err.Ok Then
				PO_ErrMsg = "売上返却データの追加に失敗しました。" & vbCrLf & "(売上返却データ　返却データNo[" & PI_UriHenkyak.HENK_DATA_NO & "]　)"
				GoTo EndProc

			End If

			intRtn = 0

		Catch ex As Exception
			Dim thisMethod As System.Diagnostics.StackFrame
			thisMethod = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & thisMethod.GetMethod().ReflectedType.ToString & vbCrLf & thisMethod.GetMethod().Name

		End Try

		EndProc:
		Return intRtn
	End Function

	''' <summary>
	'''  売上返却データ 削除
	''' </summary>
	Public Function Delete_D13_URI_HENKYAK(
								ByVal PI_KaisyaCd As String,
								ByVal PI_UriDataNo As Integer,
								ByRef PO_ErrMsg As String,
					  Optional	ByVal PI_UriMeiSeq As Integer = -1,
					  Optional	ByVal PI_HenkDataNo As Integer = -1
											) As Integer
		Dim intRtn As Integer = -255
		Dim SqlErr As Com01Err
		Dim SqlRecCnt As Integer
		Dim sb As New System.Text.StringBuilder

		Try
			PO_ErrMsg = ""

			sb.Length = 0
			sb.AppendLine("DELETE FROM D13_URI_HENKYAK ")
			sb.AppendLine("WHERE ")
			' There are two filter modes. With PI_HenkDataNo left at -1, rows are chosen by sales
			' data number and, if given, detail sequence. Any other value selects by HENK_DATA_NO
			' and ignores the other two, e.g. 45 gives WHERE HENK_DATA_NO = 45 AND KAISYA_CD =
			' '...'.
			If PI_HenkDataNo = -1 Then
				sb.AppendLine(" DATA_NO = " & PI_UriDataNo & " AND ")
				If PI_UriMeiSeq <> -1 Then sb.AppendLine(" MEI_SEQ = " & PI_UriMeiSeq & " AND ")
			Else
				sb.AppendLine(" HENK_DATA_NO = " & PI_HenkDataNo & " AND ")
			End If
			sb.AppendLine(" KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' ")

			SqlErr = m_Com01.RunSql(sb.ToString, SqlRecCnt)
			' The message always shows PI_UriDataNo, and the sequence when it is not -1, whichever
			' filter mode built the WHERE clause.
			If SqlErr = Com01Err.LockErr Then
				PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & "(売上返却データ　売上データNo[" & PI_UriDataNo & "]"
				If PI_UriMeiSeq <> -1 Then
					PO_ErrMsg &= "　売上明細SEQ[" & PI_UriMeiSeq & "]"
				End If
				PO_ErrMsg &= ")"
				GoTo EndProc

			ElseIf SqlErr <> Com01Err.Ok Then
				PO_ErrMsg = "売上返却データの更新に失敗しました。" & vbCrLf & "(売上返却データ　売上データNo[" & PI_UriDataNo & "]"
				If PI_UriMeiSeq <> -1 Then
					PO_ErrMsg &= "　売上明細SEQ[" & PI_UriMeiSeq & "]"
				End If
				PO_ErrMsg &= ")"
				GoTo EndProc

			End If

			intRtn = 0

		Catch ex As Exception
			Dim thisMethod As System.Diagnostics.StackFrame
			thisMethod = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & thisMethod.GetMethod().ReflectedType.ToString & vbCrLf & thisMethod.GetMethod().Name

		End Try

		EndProc:
		Return intRtn
	End Function

#Region "追跡処理"

#Region "品番別追跡データ"

	''' <summary>
	'''  品番別追跡データ 追加
	''' </summary>
	Public Function Insert_R32_HIN_TUISEKI(
						  ByRef PI_SyukkaTuiseki As gtypR32HinTuiseki,
							ByVal PI_MntYmd As String,
								   PI_AutoSaiban As Boolean,
							ByRef PO_ErrMsg As String
											) As Integer
		Dim typSaiban As typSaiban = Nothing
		Dim intRtn As Integer = -255
		Dim objSBsql As New System.Text.StringBuilder
		Dim updCount As Integer

		Try
			PO_ErrMsg = ""

			'---------------------------------------------------------------------------------------------------
			'採番マスタから追跡管理NoをR32_HIN_TUISEKI.TUISEKI_DATA_NOに採番
			If PI_AutoSaiban Then
				If FK01_GetSaiban(True, "T", PI_SyukkaTuiseki.INOUT_YMD, typSaiban.SAIBANHOU, typSaiban.DATA_NO,
									typSaiban.DEN_NO, PO_ErrMsg, typSaiban.MIN_NO, typSaiban.MAX_NO) <> 0 Then
					GoTo EndProc
				End If
				PI_SyukkaTuiseki.TUISEKI_DATA_NO = typSaiban.DATA_NO
			End If

			'---------------------------------------------------------------------------------------------------
			objSBsql.Length = 0
			objSBsql.AppendLine("INSERT INTO R32_HIN_TUISEKI (")
			objSBsql.AppendLine(" KAISYA_CD, ")
			objSBsql.AppendLine(" TUISEKI_DATA_NO, ")
			objSBsql.AppendLine(" TUISEKI_SYORI_FL, ")
			objSBsql.AppendLine(" HIN_CD, ")
			objSBsql.AppendLine(" TUISEKI_CD, ")
			objSBsql.AppendLine(" INOUT_YMD, ")
			objSBsql.AppendLine(" SOUKO_CD, ")
			objSBsql.AppendLine(" DEN_BNR_CD, ")
			objSBsql.AppendLine(" DENKU_CD, ")
			objSBsql.AppendLine(" URI_DATA_NO, ")
			objSBsql.AppendLine(" MEI_SEQ, ")
			objSBsql.AppendLine(" HENK_DATA_NO, ")
			objSBsql.AppendLine(" TRK_YMD, ")
			objSBsql.AppendLine(" MNT_YMD, ")
			objSBsql.AppendLine(" INPMAN, ")
			objSBsql.AppendLine(" CNTER ")
			objSBsql.AppendLine(") VALUES ( ")
			' Only KAISYA_CD is trimmed before quoting. A Nothing company code makes Trim throw,
			' and the Catch turns that into an error message with -255.
			objSBsql.AppendLine(" '" & SqlText(PI_SyukkaTuiseki.KAISYA_CD.Trim) & "', ")		'KAISYA_CD,
			objSBsql.AppendLine(" " & PI_SyukkaTuiseki.TUISEKI_DATA_NO & ", ")		'TUISEKI_DATA_NO,
			' The processing flag is the numeric value of the Henk enum member, and DEN_BNR_CD '8'
			' and DENKU_CD '810' are fixed literals, so every row written here carries the same
			' three codes.
			objSBsql.AppendLine(" " & FKDef.genmTuisekiSyoriFl.Henk & ", ")										'TUISEKI_SYORI_FL,
			objSBsql.AppendLine(" '" & SqlText(PI_SyukkaTuiseki.HIN_CD) & "', ")				'HIN_CD,
			objSBsql.AppendLine(" '" & SqlText(PI_SyukkaTuiseki.TUISEKI_CD) & "', ")			'TUISEKI_CD,
			objSBsql.AppendLine(" '" & SqlText(PI_SyukkaTuiseki.INOUT_YMD) & "', ")			'INOUT_YMD,
			objSBsql.AppendLine(" '" & SqlText(PI_SyukkaTuiseki.SOUKO_CD) & "', ")			'SOUKO_CD,
			objSBsql.AppendLine(" '8', ")											'DEN_BNR_CD,
			objSBsql.AppendLine(" '810', ")											'DENKU_CD,
			objSBsql.AppendLine(" " & PI_SyukkaTuiseki.URI_DATA_NO & ", ")			'URI_DATA_NO,
			objSBsql.AppendLine(" " & PI_SyukkaTuiseki.MEI_SEQ & ", ")				'MEI_SEQ,
			objSBsql.AppendLine(" " & PI_SyukkaTuiseki.HENK_DATA_NO & ", ")			'HENK_DATA_NO,
			objSBsql.AppendLine(" '" & SqlText(PI_MntYmd) & "', ")							'TRK_YMD,
			objSBsql.AppendLine(" '" & SqlText(PI_MntYmd) & "', ")							'MNT_YMD,
			objSBsql.AppendLine(" '" & SqlText(gstrInpMan) & "', ")							'INPMAN,
			' A new tracking row starts with CNTER 0.
			objSBsql.AppendLine(" 0 ")												'CNTER,
			objSBsql.AppendLine(" ) ")

			' This insert runs through FK01.gcnnMain instead of m_Com01. Every non-Ok code, key
			' clash and lock included, yields the same message with the sales data number and
			' tracking code.
			If FK01.gcnnMain.RunSql(objSBsql.ToString(), updCount) <> Com01Err.Ok Then
				PO_ErrMsg = "返却分の追跡データの登録に失敗しました（売上データNo=" & PI_SyukkaTuiseki.URI_DATA_NO & "、追跡番号=" & PI_SyukkaTuiseki.TUISEKI_CD
				GoTo EndProc
			End If

			intRtn = 0

		Catch ex As Exception
			Dim thisMethod As System.Diagnostics.StackFrame
			thisMethod = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & thisMethod.GetMethod().ReflectedType.ToString & vbCrLf & thisMethod.GetMethod().Name

		End Try

		EndProc:
		Return intRtn
	End Function

#End Region

#End Region

#End Region

End Class
