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
            With m_SpdInfo
                ''//行数
                .DanSuu = 2
                ''//列数
                .ColCnt_Dsp = 0             ''//表示列数
                .ColCnt_All = 0             ''//全列数
                .FldCnt_Dsp = 27
                .FldCnt_All = 68
                ' Gives indices 0 to 67, one slot per fldId value that fldId(i) can address.
                ReDim .Fld(.FldCnt_All - 1)
                ''//空白セル用の設定
                .BlankCellStyleNm = C_STYLENAME_TEXT     ''//空白セル用のセルスタイル
                .BlankCellValue = ""                    ''//空白セル用の値
            End With

            ''//スプレッド項目情報を設定する
            Dim i_ As Integer
            ' This range must stay 0 to FldCnt_Dsp-1, and the hidden loop must cover FldCnt_Dsp to
            ' FldCnt_All-1. Every fldId value in each range needs a Case, or the function stops
            ' with -255.
            For i_ = 0 To 26
                With m_SpdInfo.Fld(i_)
                    .Initialize()           ''//初期化
                    ' Nm is the enum member's name, so renaming a fldId member changes this key.
                    .Nm = CType(i_, fldId).ToString()
                    .IsDisp = True
                    .IsSkip = False
                    .CanEditAsNewRow = False
                    Select Case i_
                        ' It spans both rows of column 0, so no other field may use Retu 0.
                        Case fldId.chkSentaku : .Retu = 0 : .Dan = 0 : .RowSpan = 2 : .IsSkip = True : .CellStyleNm = C_STYLENAME_CHK : .ValueAsNewRow = False        ''//選択ﾁｪｯｸ
                        Case fldId.HonNum : .Retu = 1 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT_RIGHT : .ValueAsNewRow = ""                  ''本番号
                        Case fldId.EdaNum : .Retu = 1 : .Dan = 1 : .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO : .ValueAsNewRow = 0            ''枝番号
                        Case fldId.TorCd : .Retu = 2 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = "" : .CanEditAsNewRow = True         ''取引先コード
                        Case fldId.TorNm : .Retu = 3 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = "" : .CanEditAsNewRow = True          ''取引先名
                        ' It spans columns 3 and 4 of row 1, so Retu 4, Dan 1 must stay empty.
                        Case fldId.TorRyakuNm : .Retu = 3 : .Dan = 1 : .ColSpan = 2 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""        ''取引先略称名
                        Case fldId.SireCd : .Retu = 4 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""       ''仕入先コード
                        Case fldId.SoukoCd : .Retu = 5 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""       ''倉庫コード
                        Case fldId.TanCd : .Retu = 6 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""       ''担当者コード
                        Case fldId.SoukoNm : .Retu = 5 : .Dan = 1 : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D      ''倉庫名
                        Case fldId.TanNm : .Retu = 6 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""      ''担当者名
                        ' It keeps column 7, row 0 in the layout but is hidden and skipped. Column
                        ' 7, row 1 has no field.
                        Case fldId.Siwak_Date : .Retu = 7 : .Dan = 0 : .CellStyleNm = C_STYLENAME_YMD : .ValueAsNewRow = "" : .IsYuko = False : .IsDisp = False : .IsSkip = True ''仕訳伝票日付
                        Case fldId.GenkaTanka : .Retu = 8 : .Dan = 0 : .CellStyleNm = C_STYLENAME_GEN_TANKA : .ValueAsNewRow = 0D                   ''原価単価
                        Case fldId.Genka : .Retu = 9 : .Dan = 0 : .CellStyleNm = C_STYLENAME_GENKA : .ValueAsNewRow = 0D                   ''原価金額
                        Case fldId.ZeikomiTanka : .Retu = 8 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D                   ''単価（税込クラス)
                        Case fldId.ZeikomiKin : .Retu = 9 : .Dan = 1 : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D                   ''金額（税込クラス)
                        Case fldId.KariKanjyouKmk : .Retu = 10 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = "" : .CanEditAsNewRow = True         ''借方勘定科目
                        Case fldId.KariHojyo : .Retu = 10 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = "" : .CanEditAsNewRow = True          ''借方補助科目
                        Case fldId.KariKazei : .Retu = 11 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""          ''課税区分
                        Case fldId.KashiKanjyouKmk : .Retu = 12 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT_MID : .ValueAsNewRow = ""       ''貸方勘定科目
                        ' New rows start with 1 here, while the other quantity fields start at 0.
                        Case fldId.tugiAddNum : .Retu = 12 : .Dan = 1 : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 1D      ''追加数
                        Case fldId.KashiHojyo : .Retu = 13 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT_MID : .ValueAsNewRow = "" : .IsSkip = True       ''貸方補助科目
                        Case fldId.KashiKazei : .Retu = 13 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.KanriKbn : .Retu = 14 : .Dan = 0 : .CellStyleNm = C_STYLENAME_CHK : .ValueAsNewRow = False : .CanEditAsNewRow = True         ''完納管理区分
                        Case fldId.Handy_FixeFl
                            ' The same cell is a checkbox with a False default when the handy
                            ' option is on, and plain text with "" otherwise.
                            ' DispSetting_By_DenpyoKinou also hides it in the second case.
                            If gunyHANDY_OPTION = genmHandyOption.Ari Then
                                .Retu = 14 : .Dan = 1 : .CellStyleNm = C_STYLENAME_CHK : .ValueAsNewRow = False         ''//出庫/返品可否区分
                            Else
                                .Retu = 14 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""     ''//出庫/返品可否区分
                            End If

                        Case fldId.SireDenNum : .Retu = 15 : .Dan = 0 : .IsSkip = True : .CellStyleNm = C_STYLENAME_YMD : .ValueAsNewRow = ""
                        Case fldId.TougetuNonyuSuu : .Retu = 15 : .Dan = 1 : .IsSkip = True : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D
                        Case Else
                            ' The function returns -255 with this message, and the fields before
                            ' this index are already filled. It fires when fldId and these Case
                            ' lists no longer match.
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Function
                    End Select

                    ''出力列数をカウント
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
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
                tmpDan += 1
                If tmpDan > 1 Then
                    tmpDan = 0
                    tmpRetu += 1
                End If

                With m_SpdInfo.Fld(i_)
                    .Initialize()           ''//初期化
                    .Nm = CType(i_, fldId).ToString()
                    .Retu = tmpRetu
                    .Dan = tmpDan
                    .IsDisp = False
                    .IsSkip = True
                    .CanEditAsNewRow = False
                    Select Case i_
                        Case fldId.TougetuNonyuKingaku : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.ZennoNonyuSuu : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        ' New rows start with -1 here, while the neighbouring hidden amounts start
                        ' at 0.
                        Case fldId.ZennoNonyuKingaku : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = -1
                        Case fldId.ZenzenNonyuSuu : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.SireTorCd : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.Siire_ASURecoFLAG : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.Siire_GotanRecoFLAG : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 1
                        Case fldId.LotNumber : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.LotAddNum : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.chuKeikakuSuu : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.ryStockSuu : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.StockSuu : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.callSyukkaSuu : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.Siwak_DenNo : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.ZaiKbn : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = genmHinSyuBnr.Hanbai
                        Case fldId.syohinCode : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.syohinRevNo : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.SyukkaFl : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = genmSyukkaFl.Mi
                        Case fldId.SyukkaKenpinFl : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.Zeikomikingaku : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D
                        Case fldId.ZeinukiKingaku : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case fldId.Zeinuki_SyoriKin : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D
                        Case fldId.Zeikomi_SyoriKin : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D  ' 20200729 add
                        Case fldId.HacYoteiNum : .CellStyleNm = C_STYLENAME_YMD : .ValueAsNewRow = ""
                        Case fldId.kikakuTitle : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.zanTanka : .CellStyleNm = C_STYLENAME_JUR : .ValueAsNewRow = 0D
                        Case fldId.GenTankaInputKbn : .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D
                        Case fldId.syohinBetuGenTanka : .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D
                        Case fldId.syohinGen : .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D
                        Case fldId.zaiMasterSakuseiKbn : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = genmZaikoYouhi.NotNeed
                        Case fldId.GenkaHouhou : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = genmGenkaHou.StandardCost
                        Case fldId.oyakoSetKbn : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = genmSetOyakoFl.Nasi
                        Case fldId.syohinKongoCode : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.HinnTen_Suuryou : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D
                        Case fldId.HinnTen_ToriCode : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.HinnTen_ZaiKbn : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = genmHinSyuBnr.Hanbai
                        Case fldId.HinnTen_NohinSaki : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0D
                        Case fldId.HinnTen_NohinPrintKbn : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case fldId.HinnTen_Tanka : .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D
                        Case fldId.HinnTen_Budomari : .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D
                        Case fldId.HinnTen_Genka : .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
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
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try

    End Function

#End Region

    ''' <summary>ショートカット設定を行う</summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    ''' <remarks> 0:正常終了 -255:例外エラー</remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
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

        DispSetting_By_DenpyoKinou = -255

        Try
            ''//エラーメッセージを初期化
            PO_ErrMsg = ""

            With m_SpdInfo
                ''//規格タイトル設定
                spd1_Main.ColumnHeader.Cells(.Fld(fldId.SireCd).Dan, .Fld(fldId.SireCd).Retu).Value = gstrKIKAKU_TITLE

                ''//棚番機能利用区分
                If gunyUSE_SOUKO <> genmKyokaKbn.Ari Then
                    With .Fld(fldId.SoukoCd)
                        .IsYuko = False
                        .IsDisp = False
                        .IsSkip = True
                        spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                    End With
                    .Fld(fldId.Siire_ASURecoFLAG).IsYuko = False
                    .Fld(fldId.Siire_GotanRecoFLAG).IsYuko = False
                End If

                ''ハンディオプション対応有無区分 （必須）
                If gunyHANDY_OPTION = genmHandyOption.Ari Then
                    ' Both branches set the labels' visibility, so their state follows the current
                    ' option on every call.
                    lblSyuKenpinFl_Title.Visible = True
                    lblSyukkaKenpinFl.Visible = True
                Else
                    lblSyuKenpinFl_Title.Visible = False
                    lblSyukkaKenpinFl.Visible = False
                    ' Blanks the header at Handy_FixeFl's position, column 14, row 1.
                    With .Fld(fldId.Handy_FixeFl)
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
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try

    End Function

#End Region

End Class
