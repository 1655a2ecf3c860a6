Imports FKBaseFormClass01
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors


Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "宣言部"

#Region "定数宣言"

    ''セルスタイル

#End Region

#Region "変数定義"

#End Region

#End Region


#Region "スプレッドに関する関数"

    ''' <summary>入力データを格納するスプレッドの項目情報を初期設定する</summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    ''' <remarks>0:正常終了 -255:例外エラー</remarks>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 on every early exit and every exception. Only the last statement in the Try
        ' sets 0.
        SetSpdInfo = -255

        Try
            ''//メンバー変数を初期化
            PO_ErrMsg = ""
            ' m_SpdInfo is the shared layout that DispSetting_By_DenpyoKinou later reads by fldId,
            ' so that function only finds the Dan and Retu positions set here once this function
            ' has returned 0. DanSuu = 2 gives each record two rows, and every Dan assigned below
            ' is 0 or 1.
            With m_SpdInfo
                ''//行数
                .DanSuu = 2
                ''//列数
                .ColCnt_Dsp = 0             ''//表示列数
                ' Both column counts start at 0 and only grow, each taking the largest Retu +
                ' ColSpan seen in the visible loop. ColCnt_All then grows further in the hidden
                ' loop.
                .ColCnt_All = 0             ''//全列数
                ' FldCnt_Dsp matches the first loop's range of 0 to 26. FldCnt_All matches the
                ' hidden loop's upper bound of 67, plus one.
                .FldCnt_Dsp = 27
                .FldCnt_All = 68
                ' Gives indices 0 to 67, one slot per fldId value that fldId(i) can address.
                ReDim .Fld(.FldCnt_All - 1)
                ''//空白セル用の設定
                .BlankCellStyleNm = C_STYLENAME_TEXT     ''//空白セル用のセルスタイル
                ' These settings are for cells that no field occupies, such as gaps in the two-row
                ' grid.
                .BlankCellValue = ""                    ''//空白セル用の値
            End With

            ''//スプレッド項目情報を設定する
            Dim i_ As Integer
            ' This range must stay 0 to FldCnt_Dsp-1, and the hidden loop must cover FldCnt_Dsp to
            ' FldCnt_All-1. Every fldId value in each range needs a Case, or the function stops
            ' with -255.
            For i_ = 0 To 26
                With m_SpdInfo.Fld(i_)
                    ' Initialize runs before any assignment, so a property that a Case leaves
                    ' unset keeps the value Initialize gives it. ColSpan, RowSpan and IsYuko are
                    ' set only for some fields or not at all here.
                    .Initialize()           ''//初期化
                    ' Nm is the enum member's name, so renaming a fldId member changes this key.
                    .Nm = CType(i_, fldId).ToString()
                    .IsDisp = True
                    .IsSkip = False
                    .CanEditAsNewRow = False
                    ' Each Case places a field by column (Retu) and row within the record (Dan).
                    ' For example, HIN_CD is at column 3, row 0 and HIN_NM1 is at column 3, row 1
                    ' with ColSpan 2. HIN_NM1 therefore also covers column 4, row 1, so KIKAKU
                    ' takes column 4, row 0 only.
                    Select Case i_
                        ' RowSpan 2 fills both rows of column 0, so no other field is placed in
                        ' column 0.
                        Case fldId.DelChk : .Retu = 0 : .Dan = 0 : .RowSpan = 2 : .CellStyleNm = C_STYLENAME_CHK : .ValueAsNewRow = False                ''//削除
                        ' In this loop only JYU_NO, JLINE_NO, DENKU_RM and HIN_CD set
                        ' CanEditAsNewRow True. Each ValueAsNewRow matches its style: "" for text,
                        ' 0 for integer, 0D for decimal styles and False for the check style.
                        Case fldId.JYU_NO : .Retu = 1 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT_RIGHT : .ValueAsNewRow = "" : .CanEditAsNewRow = True  ''//受注No
                        Case fldId.JLINE_NO : .Retu = 1 : .Dan = 1 : .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO : .ValueAsNewRow = 0 : .CanEditAsNewRow = True  ''//受注行No
                        Case fldId.DENKU_RM : .Retu = 2 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = "" : .CanEditAsNewRow = True       ''//伝区
                        Case fldId.HIN_CD : .Retu = 3 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = "" : .CanEditAsNewRow = True         ''//商品コード
                        Case fldId.HIN_NM1 : .Retu = 3 : .Dan = 1 : .ColSpan = 2 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""                  ''//品名
                        Case fldId.KIKAKU : .Retu = 4 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""                  ''//型番・規格
                        Case fldId.SOUKO_RM : .Retu = 5 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""                ''//倉庫
                        Case fldId.HIN_SYU_RM : .Retu = 6 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""              ''//種別
                        Case fldId.SUR : .Retu = 5 : .Dan = 1 : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D                      ''//売上数量
                        ' TANI_NM, SIRSK_RM, SET_FL, KOUSEI_SUR, KIKAN, CHECK_MK, HENK_YMD_Max and
                        ' HENK_SUR_Total are displayed but set IsSkip True. The other visible
                        ' fields keep the False set above the Select.
                        Case fldId.TANI_NM : .Retu = 6 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = "" : .IsSkip = True  ''//単位
                        Case fldId.MEI_END_YMD : .Retu = 7 : .Dan = 0 : .CellStyleNm = C_STYLENAME_YMD : .ValueAsNewRow = ""              ''//終了日
                        Case fldId.GENTANKA : .Retu = 8 : .Dan = 0 : .CellStyleNm = C_STYLENAME_GEN_TANKA : .ValueAsNewRow = 0D           ''//売上原単価
                        Case fldId.GENKA : .Retu = 9 : .Dan = 0 : .CellStyleNm = C_STYLENAME_GENKA : .ValueAsNewRow = 0D                  ''//売上原価
                        Case fldId.TANKA : .Retu = 8 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D                  ''//売上単価
                        Case fldId.KIN : .Retu = 9 : .Dan = 1 : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D                      ''//売上金額
                        Case fldId.BIKOU : .Retu = 10 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""                  ''//備考１
                        Case fldId.BIKOU2 : .Retu = 10 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""                 ''//備考２
                        Case fldId.SIRSK_RM : .Retu = 11 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = "" : .IsSkip = True  ''//仕入先
                        Case fldId.SET_FL : .Retu = 12 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT_MID : .ValueAsNewRow = "" : .IsSkip = True  ''//セット
                        Case fldId.KOUSEI_SUR : .Retu = 12 : .Dan = 1 : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D : .IsSkip = True  ''//構成数
                        Case fldId.KIKAN : .Retu = 13 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT_MID : .ValueAsNewRow = "" : .IsSkip = True  ''//期間
                        Case fldId.KAZEI_RM : .Retu = 13 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""              ''//税区分
                        Case fldId.CHECK_MK : .Retu = 14 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT_MID : .ValueAsNewRow = "" : .IsSkip = True  ''//ﾏｰｸ
                        Case fldId.MEI_SYUKKA_KENPIN_FL
                            ' The same cell is a checkbox when the handy option is on, and plain
                            ' text otherwise. DispSetting_By_DenpyoKinou also hides it then.
                            If gunyHANDY_OPTION = genmHandyOption.Ari Then
                                ' Checkbox variant, so the new-row value is the Boolean False.
                                .Retu = 14 : .Dan = 1 : .CellStyleNm = C_STYLENAME_CHK : .ValueAsNewRow = False         ''//検品済
                            Else
                                ' The position is the same column 14, row 1 in both branches. Only
                                ' the style and the type of the new-row value differ.
                                .Retu = 14 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""     ''//検品済
                            End If
                        ' Column 15 holds the highest Retu in the visible loop.
                        Case fldId.HENK_YMD_Max : .Retu = 15 : .Dan = 0 : .IsSkip = True : .CellStyleNm = C_STYLENAME_YMD : .ValueAsNewRow = ""  ''//最終返却日
                        Case fldId.HENK_SUR_Total : .Retu = 15 : .Dan = 1 : .IsSkip = True : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D  ''//返却済数量
                        ' Any index from 0 to 26 without a Case lands here. This includes an index
                        ' that fldId maps to a hidden member.
                        Case Else
                            ' The function returns -255 with this message, and the fields before
                            ' this index are already filled. It fires when fldId and these Case
                            ' lists no longer match.
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            ' Exit Function skips the Catch block, so PO_ErrMsg keeps the message
                            ' set just above and the result stays -255.
                            Exit Function
                    End Select

                    ''出力列数をカウント
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        ' Both counts are raised together, so they are equal when the visible loop
                        ' ends. HIN_NM1 alone raises them to at least 3 + 2 = 5.
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If

                End With
            Next i_

            '' '' ''//隠し項目
            ''' 20200729 mod
            Dim tmpRetu As Integer = m_SpdInfo.ColCnt_Dsp
            ' Starts at -1 so the first increment gives row 0 without moving the column.
            Dim tmpDan As Integer = -1
            ' Hidden fields 27 to 67 (41 of them) are packed two per column, row 0 then row 1,
            ' starting at the first column after the visible ones. Field 27+k lands at column
            ' tmpRetu+k\2, row k Mod 2, so field 67 sits in row 0 of the 21st hidden column.
            For i_ = 27 To 67
                ' The row toggles 0, 1, 0, 1, and the column advances on every return to row 0.
                ' Field 27 is at column ColCnt_Dsp, row 0; field 28 is at the same column, row 1;
                ' field 29 is at ColCnt_Dsp + 1, row 0.
                tmpDan += 1
                If tmpDan > 1 Then
                    tmpDan = 0
                    tmpRetu += 1
                End If

                ' Hidden fields take their position from the counters rather than from a Case.
                ' Each one is IsDisp False, IsSkip True and not editable as a new row.
                With m_SpdInfo.Fld(i_)
                    .Initialize()           ''//初期化
                    .Nm = CType(i_, fldId).ToString()
                    .Retu = tmpRetu
                    .Dan = tmpDan
                    .IsDisp = False
                    .IsSkip = True
                    .CanEditAsNewRow = False
                    ' Hidden Cases set only the cell style and the matching new-row value. Codes
                    ' and names use text with "", counters and flags use integer with 0, and
                    ' amounts and quantities use the KIN style with 0D.
                    Select Case i_
                        Case fldId.MEI_SEQ : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.JDATA_NO : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.JCNTER : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.JMEI_SEQ : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.DENKU_CD : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.SOUKO_CD : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.Sou_SOUKO_KBN : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.KAZEI_CD : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.ZEIRIT : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.ZEIOFF : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.ZEI : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.GEN_ZEIOFF : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.GEN_ZEI : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.HIN_SYU_CD : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.HIN_SYU_BNR : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.SIRSK_CD : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.SIR_DATA_NO : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.SYUKKA_FL : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.SyukkaCnt_Other : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.SyukkaSur_Other : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.SyukkaKin_Other : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.JyuSur : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.JyuKin : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.HENK_YMD_Min : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.Hin_JIGYOU_CD : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.Hin_TANI_JUR : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.Hin_HGEN_TNK_NUKI_RENT : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.Hin_MESSON_TNK_NUKI : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.Hin_MESSON_TNK_KOMI : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.Hin_ZAIKO_YOUHI : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.Hin_GENKA_HOU : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.SET_OYAKO_FL : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.SET_OYA_DENKU_CD : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.SET_OYA_SUR : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.SET_OYA_HIN_SYU_CD : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.SET_OYA_HIN_SYU_BNR : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.SET_OYA_MEI_SEQ : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.SET_OYA_MEI_KEY : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.GenTnk_Standard : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.GenTnk_LastSir : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.GenTnk_SoukoAvg : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        ' Same check as in the visible loop, applied to indices 27 to 67. Fields 0
                        ' to 26 are already filled when it fires.
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            ' After the hidden loop, field 67 sits at column ColCnt_Dsp + 20, so
                            ' ColCnt_All ends at ColCnt_Dsp + 21.
                            Exit Function
                    End Select

                    ''//出力列数をカウント
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then m_SpdInfo.ColCnt_All = .Retu + 1
                End With
            Next i_

            ''//正常終了
            SetSpdInfo = 0

        Catch ex As Exception
            ' A StackTrace created here has this method as frame 0. So the message names this
            ' method, not the method that threw.
            Dim objStack As New StackTrace()
            Dim objStackFrame As StackFrame = objStack.GetFrame(0)
            ' The error text is the exception message, a blank line, then the class name and the
            ' method name on separate lines.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try

    End Function

#End Region

    ''' <summary>ショートカット設定を行う</summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    ''' <remarks> 0:正常終了 -255:例外エラー</remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' -255 stays unless the Try block finishes. Call discards any return value from
        ' CtlDef.SetShortcuts, so only an exception from it leaves -255.
        SetShortcutsAll = -255

        ''フォーカス移動項目保有リスト
        Dim FocusMoveItemList_ As New List(Of String)

        Try
            ''//エラーメッセージの初期化
            PO_ErrMsg = ""

            FocusMoveItemList_.Clear()
            ''追加
            FocusMoveItemList_.Add("cboGotantou")
            ' Only cboGotantou is handed to the shortcut setup as a focus-move item.
            Call CtlDef.SetShortcuts(Me, GcShortcut1, FocusMoveItemList_.ToArray, False)

            ''//正常終了
            SetShortcutsAll = 0

        Catch ex As Exception
            Dim OBJ_STACK_TRACE As New StackTrace()
            ' Same error-text layout as in SetSpdInfo: message, blank line, class name, method
            ' name.
            Dim OBJ_STACK_FRAME As StackFrame = OBJ_STACK_TRACE.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & OBJ_STACK_FRAME.GetMethod.ReflectedType.ToString & vbCrLf & OBJ_STACK_FRAME.GetMethod.Name
        End Try
    End Function

#Region "画面構成の定義に関する関数"

    ''' <summary>伝票機能の設定に依る画面構成の設定を行う</summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    ''' <remarks>0:正常終了 -255:例外エラー</remarks>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 only after both option checks have run without an exception.
        DispSetting_By_DenpyoKinou = -255

        Try
            ''//エラーメッセージを初期化
            PO_ErrMsg = ""

            ' Header cells are addressed by (row, column), taken from the field's Dan and Retu.
            ' KIKAKU's title therefore goes to row 0, column 4 of the column header.
            With m_SpdInfo
                ''//規格タイトル設定
                spd1_Main.ColumnHeader.Cells(.Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu).Value = gstrKIKAKU_TITLE

                ''//棚番機能利用区分
                If gunyUSE_SOUKO <> genmKyokaKbn.Ari Then
                    ' Without the warehouse feature, SOUKO_RM at column 5, row 0 is switched off
                    ' and its header is blanked. The flags here are only ever turned off. IsDisp
                    ' and IsSkip are set again only when SetSpdInfo runs.
                    With .Fld(fldId.SOUKO_RM)
                        .IsYuko = False
                        .IsDisp = False
                        .IsSkip = True
                        spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                    End With
                    ' The hidden code and kind fields for the warehouse are marked not IsYuko
                    ' along with the visible name. Their position and IsDisp False from SetSpdInfo
                    ' are unchanged.
                    .Fld(fldId.SOUKO_CD).IsYuko = False
                    .Fld(fldId.Sou_SOUKO_KBN).IsYuko = False
                End If

                ''ハンディオプション対応有無区分 （必須）
                If gunyHANDY_OPTION = genmHandyOption.Ari Then
                    ' Both branches set the labels' visibility, so their state follows the current
                    ' option on every call.
                    lblSyuKenpinFl_Title.Visible = True
                    lblSyukkaKenpinFl.Visible = True
                Else
                    ' Without the handy option, the inspection labels are hidden and the
                    ' spreadsheet field below is disabled.
                    lblSyuKenpinFl_Title.Visible = False
                    lblSyukkaKenpinFl.Visible = False
                    ' Blanks the header at MEI_SYUKKA_KENPIN_FL's position, column 14, row 1.
                    With .Fld(fldId.MEI_SYUKKA_KENPIN_FL)
                        ' Same flag changes as for SOUKO_RM. The cell keeps the plain text style
                        ' that SetSpdInfo gave it in this case.
                        .IsYuko = False
                        .IsDisp = False
                        .IsSkip = True
                        spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                    End With
                End If

            End With

            ''//正常終了
            DispSetting_By_DenpyoKinou = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objStackFrame As StackFrame = objStack.GetFrame(0)
            ' Same error-text layout as the other functions, naming this method.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try

    End Function

#End Region

End Class
