' Lays out a parent record in the spread, then each later record whose field 58 value is 2 and
' whose field 64 value equals the parent's. Cell states and, optionally, totals are refreshed
' afterward, and any error is shown as a warning box.
Option Strict Off
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Messages

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

	Private Sub SpdInput_On_Denku_SetOya(PI_FirstRow As Integer, Optional PI_RefreshTotal As Boolean = True)

		Dim WW_ErrMsg As String = ""
		Dim WW_Row As Integer
		Try

			With m_SpdInfo

				Dim WW_GNUM As Integer = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(64).Dan, .Fld(64).Retu)

				'親行配置
				SpdInput_On_Denku(PI_FirstRow, True)

				'子行に親行表示
				WW_Row = PI_FirstRow + .DanSuu
				' Each record spans DanSuu rows, so stepping by DanSuu visits each following
				' record's first row; for example, with DanSuu 3 and PI_FirstRow 0 the loop reads
				' rows 3, 6 and 9.
				For ii As Integer = WW_Row To (spd1_Main.RowCount - 1) Step .DanSuu

					Dim WW_CellVal_SetOyakoFl As Integer = SpdComm.GetCellValue_Integer(spd1_Main, ii + .Fld(58).Dan, .Fld(58).Retu)
					Dim WW_CellVal_GNUM As Integer
					WW_CellVal_GNUM = SpdComm.GetCellValue_Integer(spd1_Main, ii + .Fld(64).Dan, .Fld(64).Retu)

					'子行
					If WW_CellVal_SetOyakoFl = 2 AndAlso
						WW_GNUM = WW_CellVal_GNUM Then
						'子行配置
						SpdInput_On_Denku(ii, True)
					End If

				Next

				SpdSetCellState_OneLine(PI_FirstRow)

				' Totals are recomputed only when the caller asks, which is the default.
				If PI_RefreshTotal = True Then
					'合計行を更新
					RefreshTotal(PI_FirstRow)
				End If

			End With

		Catch ex As Exception

			' Frame 0 is this method, so the message names this class and method.
			Dim st As New StackTrace
			Dim sf As StackFrame = st.GetFrame(0)
			WW_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine &
						  sf.GetMethod.Name

		Finally
			If WW_ErrMsg <> "" Then
				MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If
		End Try

	End Sub

End Class
