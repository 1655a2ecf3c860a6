' Manages the product and warehouse cells of one record in the main grid, including set products
' whose parent record is followed by component child records. Each field is addressed as row
' PI_FirstRow + Fld(n).Dan and column Fld(n).Retu, so a record spans DanSuu grid rows and the next
' record starts DanSuu rows later. A set parent and its children share one set sequence number
' taken from the form-level counter m_SetOyaMaxSeq and stored in field 64 of each row; clearing a
' set relies on that shared number to find the children. Every method catches its own exceptions,
' shows them as a warning box and returns normally, so callers carry on after a failure.
Imports System.Windows.Forms
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType


Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "コントロールイベント"
    '------------------------------------------------------------------------------
    '　機能：商品項目クリア処理
    '　引数：PI_FirstRow     先頭行インデックス
    '       ：PI_RefreshTotal 合計を再計算するかのフラグ
    '       ：PI_SetOyakoFl   セット親子区分
    '　戻値：
    '　備考：
    '------------------------------------------------------------------------------
    Private Sub SpdInput_On_HinCd_Clear(ByVal PI_FirstRow As Integer, _
                                  Optional ByVal PI_RefreshTotal As Boolean = True, _
                                  Optional ByVal PI_SetOyakoFl As genmSetOyakoFl = genmSetOyakoFl.Nasi)

        ' Resets one record's product cells to empty strings or zeros in place, without removing
        ' rows, then re-applies cell states and optionally the totals. Errors gathered in
        ' WW_ErrMSG are shown in Finally rather than rethrown.
        Dim WW_ErrMSG As String = ""

        Try
            With m_SpdInfo
                SpdComm.SetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "")
                SpdComm.SetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "")

                ' The warehouse cells, fields 32, 7 and 33, are touched only when the warehouse
                ' option is Ari; otherwise they keep their current values, and field 33 is reset
                ' to 1 rather than 0.
                If FK01.gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                    SpdComm.SetCellValue_String(spd1_Main, _
                                    PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, _
                                    PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "")
                    '-------------------------------------------
                    '倉庫区分
                    '-------------------------------------------
                    SpdComm.SetCellValue_Integer(spd1_Main, _
                                    PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, 1)
                End If

                SpdComm.SetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, "")
                SpdComm.SetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, "")
                SpdComm.SetCellValue_Integer(spd1_Main, _
                                PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, 0)
                SpdComm.SetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, "")
                SpdComm.SetCellValue_Date(spd1_Main, _
                                PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, "")
                SpdComm.SetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, "")
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, 0)
                SpdComm.SetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu, "")
                SpdComm.SetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, "")
                SpdComm.SetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, "")
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, 0)
                SpdComm.SetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(34).Dan, .Fld(34).Retu, "")
                SpdComm.SetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, "")
                SpdComm.SetCellValue_Integer(spd1_Main, _
                                PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(36).Dan, .Fld(36).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, 0)
                SpdComm.SetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(51).Dan, .Fld(51).Retu, "")
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(52).Dan, .Fld(52).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(53).Dan, .Fld(53).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(54).Dan, .Fld(54).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(55).Dan, .Fld(55).Retu, 0)
                SpdComm.SetCellValue_Integer(spd1_Main, _
                                PI_FirstRow + .Fld(56).Dan, .Fld(56).Retu, 0)
                SpdComm.SetCellValue_Integer(spd1_Main, _
                                PI_FirstRow + .Fld(57).Dan, .Fld(57).Retu, 0)

                ' When the caller clears a child row (Ko), fields 58 to 62 and 64 are kept, so the
                ' row still carries its parent's set sequence and can later be matched by
                ' SpdInput_On_HinCd_Clear_SetHinOya.
                If PI_SetOyakoFl <> genmSetOyakoFl.Ko Then
                    '-------------------------------------------
                    'セット親子区分
                    '-------------------------------------------
                    SpdComm.SetCellValue_Integer(spd1_Main, _
                                    PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu, 0)
                    SpdComm.SetCellValue_String(spd1_Main, _
                                    PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu, "")
                    SpdComm.SetCellValue_Decimal(spd1_Main, _
                                    PI_FirstRow + .Fld(60).Dan, .Fld(60).Retu, 0)
                    SpdComm.SetCellValue_String(spd1_Main, _
                                    PI_FirstRow + .Fld(61).Dan, .Fld(61).Retu, "")
                    SpdComm.SetCellValue_Integer(spd1_Main, _
                                    PI_FirstRow + .Fld(62).Dan, .Fld(62).Retu, 0)
                    '-------------------------------------------
                    '仕分け子連番
                    '-------------------------------------------
                    SpdComm.SetCellValue_Integer(spd1_Main, _
                                    PI_FirstRow + .Fld(64).Dan, .Fld(64).Retu, 0)
                End If

                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(65).Dan, .Fld(65).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(66).Dan, .Fld(66).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(67).Dan, .Fld(67).Retu, 0)


                ' Cell states are recomputed from the cleared values before totals; totals are
                ' recalculated only when PI_RefreshTotal is True.
                SpdSetCellState_OneLine(PI_FirstRow)

                If PI_RefreshTotal = True Then
                    RefreshTotal(PI_FirstRow)
                End If

            End With

        Catch ex As Exception
            ' A new StackTrace taken here has frame 0 for this method, so the message names this
            ' class and this method after the exception text.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WW_ErrMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If WW_ErrMSG <> "" Then
                ' The exception is not rethrown; after the warning box the method simply returns
                ' with whatever cells it had already cleared.
                MessageBox.Show(WW_ErrMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


    '------------------------------------------------------------------------------
    '　機能：商品項目入力時処理（セット品親）
    '------------------------------------------------------------------------------
    Private Sub SpdInput_On_HinCd_Input_SetHinOya(ByVal PI_FirstRow As Integer, ByVal PI_HinStruct As FK02.gtypHin_Rec, _
                                                  Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Enters a set parent product at PI_FirstRow and inserts one child record per component
        ' listed in PI_HinStruct.KousehinLst directly below it, each child processed with the same
        ' set sequence number.
        Dim WW_ErrMSG As String = ""

        Dim WW_Denku As String
        Dim WW_SetOyaSeq As Integer
        Dim WW_Ptr As Integer = PI_FirstRow

        Try

            With m_SpdInfo
                ' The parent's field 31 value is read once here and copied into every child row
                ' created below.
                WW_Denku = SpdComm.GetCellValue_String(spd1_Main, _
                              PI_FirstRow + .Fld(31).Dan, .Fld(31).Retu)

                ' The form-wide counter is incremented before use so each new set gets a number
                ' larger than any earlier one; for example, if it was 3, the parent and all its
                ' children receive 4.
                m_SetOyaMaxSeq += 1
                WW_SetOyaSeq = m_SetOyaMaxSeq

                SpdInput_On_HinCd_Input(WW_Ptr, PI_HinStruct, PI_RefreshTotal, genmSetOyakoFl.Oya, WW_SetOyaSeq)

                ' Children start right after the parent's rows; with PI_FirstRow 10 and DanSuu 2,
                ' the first child goes at row 12, the next at 14, and so on.
                WW_Ptr = WW_Ptr + .DanSuu
            End With

            ' An empty component list adds no rows, leaving only the parent entry and the final
            ' SpdInput_On_HinSyu_SetOya call.
            For i As Integer = 0 To PI_HinStruct.KousehinLst.Count - 1

                ' A new child record is inserted at WW_Ptr with the set sequence, and rows are
                ' renumbered before any of its cells are written.
                SpdAddNewRow_SetKo(WW_Ptr, WW_Denku, 0, PI_HinStruct.HIN_SYU_CD, PI_HinStruct.HIN_SYU_BNR, 0, WW_SetOyaSeq)
                SpdReNumber()

                ' The component's product code is written into field 4 before the input processing
                ' below runs on that row.
                SpdComm.SetCellValue_String(spd1_Main, _
                                WW_Ptr + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, PI_HinStruct.KousehinLst(i).HIN_CD, True)

                ' Field 0 of the child is unlocked and made editable only when the RowDel
                ' permission is set.
                If m_GamenKyoka.RowDel Then
                    spd1_Main.Cells(WW_Ptr + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu).Locked = False
                    SpdComm.SetCellState_Editable(spd1_Main, _
                                WW_Ptr + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu, True)
                End If

                ' Each child is processed with the Ko flag and the shared sequence, marking it as
                ' part of the set started by the parent.
                SpdInput_On_HinCd_Input(WW_Ptr, PI_HinStruct.KousehinLst(i), PI_RefreshTotal, genmSetOyakoFl.Ko, WW_SetOyaSeq)

                WW_Ptr = WW_Ptr + m_SpdInfo.DanSuu
            Next

            ' Runs only after every child row exists, and is applied to the parent row.
            SpdInput_On_HinSyu_SetOya(PI_FirstRow, True)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WW_ErrMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If WW_ErrMSG <> "" Then
                MessageBox.Show(WW_ErrMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


    Private Sub SpdInput_On_HinCd_Clear_SetHinOya(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True _
                                                    , Optional ByVal PI_ClearSetOya As Boolean = True)

        ' Clears a set parent (unless PI_ClearSetOya is False) and deletes every child record
        ' below it that carries the parent's set sequence number in field 64.
        Dim WW_ErrMSG As String = ""

        Dim WW_Ptr As Integer = PI_FirstRow

        Try

            ' Field 64 must be read before the parent is cleared, because clearing with Nasi sets
            ' it to 0; reading it afterwards would match rows whose field 64 is also 0 instead of
            ' this set's children.
            With m_SpdInfo
                '-------------------------------------------
                '仕分け子連番
                '-------------------------------------------
                Dim WW_SiwakeKoSeqNo As Integer = SpdComm.GetCellValue_Integer(spd1_Main, _
                              PI_FirstRow + .Fld(64).Dan, .Fld(64).Retu)

                '★親データをクリアしない時は、親を残して子をクリア（※改行時）
                If PI_ClearSetOya = True Then

                    '-------------------------------------------
                    '商品クリア
                    '-------------------------------------------
                    SpdInput_On_HinCd_Clear(PI_FirstRow, True, genmSetOyakoFl.Nasi)
                End If

                ' The scan covers records after the parent, from the last record upward, so
                ' removing a record never shifts records not yet visited; for example, with
                ' PI_FirstRow 4, DanSuu 2 and 12 rows, i takes 10, 8 and 6.
                WW_Ptr = WW_Ptr + .DanSuu

                'セット品の場合、セット内容の行をクリアする
                For i As Integer = spd1_Main.RowCount - .DanSuu To WW_Ptr Step .DanSuu * -1

                    Dim WW_SiwakeKoSeqNo2 As Integer = 0

                    '-------------------------------------------
                    'セット親子区分
                    '-------------------------------------------
                    Dim WW_SetOyakoFl_R As Integer = SpdComm.GetCellValue_Integer(spd1_Main, _
                                  i + .Fld(58).Dan, .Fld(58).Retu)

                    '-------------------------------------------
                    '仕分け子連番
                    '-------------------------------------------
                    Dim WW_SiwakeKoSeqNo_R As Integer = SpdComm.GetCellValue_Integer(spd1_Main, _
                                  i + .Fld(64).Dan, .Fld(64).Retu)


                    ' A row is removed only when it is a child (Ko) and its field 64 equals the
                    ' parent's value; non-set rows and children of other sets are kept, even if
                    ' they lie between matching children.
                    WW_SiwakeKoSeqNo2 = WW_SiwakeKoSeqNo_R


                    '★対象行のセット親子区分が「子」で、セット親と仕分け子連番が同じ場合は削除
                    If WW_SetOyakoFl_R = genmSetOyakoFl.Ko AndAlso WW_SiwakeKoSeqNo = WW_SiwakeKoSeqNo2 Then

                            ' Renumbering follows each removal so remaining records stay
                            ' consistently numbered while the loop continues upward.
                            SpdRemoveRow(i)
                            SpdReNumber()
                    End If

                Next

                ' Cell states and totals are refreshed for the parent record, which stays in place
                ' whether or not its own cells were cleared.
                SpdSetCellState_OneLine(PI_FirstRow)

                If PI_RefreshTotal = True Then
                    RefreshTotal(PI_FirstRow)
                End If

            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WW_ErrMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If WW_ErrMSG <> "" Then
                MessageBox.Show(WW_ErrMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '------------------------------------------------------------------------------
    '　機能：倉庫入力時処理
    '　引数：PI_FirstRow     先頭行インデックス
    '       ：PI_RefreshTotal 合計を再計算するかのフラグ
    '------------------------------------------------------------------------------
    Private Sub SpdInput_On_Souko(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Recomputes whether field 24 of the record at PI_FirstRow may be edited after a warehouse
        ' entry, and clears it when it may not.
        Dim WW_ErrMSG As String = ""

        Try

            With m_SpdInfo
                '伝区
                Dim WW_Denku As String = SpdComm.GetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(31).Dan, .Fld(31).Retu)
                FK07.FK07_GetDenkuIdx(m_DenkuUri, WW_Denku)

                Dim WW_HanSupplier As String = SpdComm.GetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu)

                Dim WW_OkuSupplier As String = SpdComm.GetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)

                Dim WW_Value As String = SpdComm.GetCellValue_String(spd1_Main, _
                                PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu)

                Dim WW_MituDo As Integer = SpdComm.GetCellValue_Integer(spd1_Main, _
                                PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu)

                Dim WW_Rec As Integer = SpdComm.GetCellValue_Integer(spd1_Main, _
                                PI_FirstRow + .Fld(57).Dan, .Fld(57).Retu)

                Dim WW_ZeiRate As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, _
                                PI_FirstRow + .Fld(65).Dan, .Fld(65).Retu)

                '出荷日、倉庫区分
                Dim WW_SyukaDate As String = SpdComm.GetCellValue_Date(spd1_Main, _
                                PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu)
                ' The integer cell value is cast directly to the enums genmSoukoKbn and
                ' genmSetOyakoFl.
                Dim WW_SoukoKb As genmSoukoKbn = SpdComm.GetCellValue_Integer(spd1_Main, _
                                PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu)

                'セット親子区分
                Dim WW_SetOyakoFl As genmSetOyakoFl = SpdComm.GetCellValue_Integer(spd1_Main, _
                                            PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu)


                ' Nothing changes unless the handy option is Ari; other field 31 values also leave
                ' field 24 untouched.
                If FK01.gunyHANDY_OPTION = genmHandyOption.Ari Then
                    '伝区＝510,520,530,513,523,533,591の時編集化
                    Select Case WW_Denku
                        ' For these field 31 codes, field 24 becomes editable only when field 32
                        ' is not blank, the warehouse kind in field 33 is non-zero, the row is not
                        ' a set parent, and the date in field 25 is blank; failing any one
                        ' condition locks it.
                        Case "510", "520", "530", "513", "523", "533", "591"
                            SpdComm.SetCellState_Editable(spd1_Main, _
                            PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, _
                            WW_HanSupplier.Trim <> "" AndAlso WW_SoukoKb <> 0 AndAlso WW_SetOyakoFl <> genmSetOyakoFl.Oya AndAlso WW_SyukaDate.Trim = "")

                            ' A locked field 24 is forced to False, so a value set earlier cannot
                            ' stay True while the user is unable to change it.
                            If SpdComm.GetCellState_Editable(spd1_Main, _
                            PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu) = False Then
                                SpdComm.SetCellValue_Boolean(spd1_Main, _
                                PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, False)
                            End If

                            ' Called whenever one of the listed codes applies, whether field 24
                            ' ended up editable or not.
                            SpdInput_On_SyukkaKenpinFl()
                    End Select


                End If

            End With

        Catch ex As Exception
            ' Same handling as the other methods: frame 0 names this method, the warning is shown
            ' in Finally, and nothing is rethrown.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WW_ErrMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If WW_ErrMSG <> "" Then
                MessageBox.Show(WW_ErrMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

End Class
