' Handles several operations of a spreadsheet-based slip form. When the period end date changes,
' it copies the header return date into rental rows, can recompute rental prices, and then
' refreshes totals. It also collects the item and warehouse rows of a set or single item into a
' shared module list, and launches an external master program that a BackgroundWorker then
' watches. Finally, it steps to the previous or next slip number and reloads that header. Each
' logical line of spd1_Main spans m_SpdInfo.DanSuu physical rows, and when row adding is allowed
' the last block is left out as a blank entry line.
#Region "Imports"

Imports System.Text
Imports System.Net.WebRequestMethods
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

#End Region

Partial Public Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数定義"

#End Region

#Region "変数定義"

#End Region

    ''' <summary>
    ''' Groups a quantity with a lower stock limit used when subtracting and an upper stock limit
    ''' used when adding.
    ''' </summary>
    Private Structure typGenZaiko
        Public JituSur As Decimal
        ''' <summary>
        ''' 減算実行時の最低在庫数
        ''' </summary>
        ''' <remarks></remarks>
        Public SaiteiZai As Decimal
        ''' <summary>
        ''' 加算実行時の最大在庫数
        ''' </summary>
        ''' <remarks></remarks>
        Public SaidaiZai As Decimal

        ''' <summary>
        ''' Sets all three values back to zero so a reused variable starts clean; a Structure has no
        ''' parameterless constructor to do this, so callers must call it explicitly.
        ''' </summary>
        Public Sub Initialize()
            JituSur = 0
            SaiteiZai = 0
            SaidaiZai = 0
        End Sub
    End Structure

#Region "構造体定義"
    '売上入力での画面項目の権限を持つ構造体
    Private Structure typGamenKyoka
        ''' <summary>スプレッド値変更可否(True:可 False:不可)</summary>
        Public EditValue As Boolean
        ''' <summary>スプレッドの行追加可否(True:可 False:不可)</summary>        
        Public RowAdd As Boolean
        ''' <summary>スプレッドの行削除可否(True:可 False:不可)</summary>              
        Public RowDel As Boolean
        ''' <summary>スプレッドの行移動可否(True:可 False:不可)</summary>                      
        Public RowMov As Boolean
        ''' <summary>DB更新可否(ダメでも先に進めるがメッセージで警告はする)</summary>              
        Public DbKousin As Boolean
        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' Grants every permission, so any restriction has to be set after this call; calling
            ' Initialize again restores all five flags to True.
            Me.EditValue = True
            Me.RowAdd = True
            Me.RowDel = True
            Me.RowMov = True
            Me.DbKousin = True
        End Sub
    End Structure

#End Region

#Region "SpdDataFromClass"

    ''' <summary>
    ''' スプレッド表示(期間 - 返却日: 全行)
    ''' </summary>
    ''' <param name="PI_KikanEndYmd"></param>
    ''' <param name="PI_ResetTnk">レンタル単価を再設定するか(True:する)</param>
    ''' <returns>単価を再設定した行数</returns>
    ''' <remarks></remarks>
    Private Function SpdResetMeiKikanEndYmd_AllLine(PI_KikanEndYmd As String,
                                                    Optional PI_ResetTnk As Boolean = True) As Integer

        ' Receives the error result of SetCellValue_Date for each rental row; it is overwritten
        ' row by row.
        Dim WW_ErrorFlg As Boolean
        Dim WW_ErrMsg As String = ""
        ' Number of rental rows counted as repriced; the caller checks it to decide whether totals
        ' need recalculating.
        Dim WW_RefreshCnt As Integer = 0

        Try
            Dim lngRow As Integer
            Dim lngMaxRow As Integer
            '最終行取得
            lngMaxRow = spd1_Main.RowCount - 1
            ' The trailing DanSuu rows are the blank new-entry block when adding is allowed, so
            ' they are excluded from the scan.
            If m_GamenKyoka.RowAdd Then
                lngMaxRow = lngMaxRow - m_SpdInfo.DanSuu
            End If
            Dim WW_hinKigo As String
            Dim WW_Bikou As Boolean
            With m_SpdInfo
                ' lngRow is the first physical row of each logical line. Example: RowCount 12,
                ' DanSuu 2 and RowAdd True give lngMaxRow 9, so lngRow takes 0, 2, 4, 6 and 8,
                ' covering rows 0 to 9 and skipping the blank block in rows 10 and 11.
                For lngRow = 0 To lngMaxRow - .DanSuu + 1 Step .DanSuu

                    '備考欄列
                    With .Fld(fldId.BIKOU)
                        ' .Dan is the field's row offset inside the block and .Retu its column, so
                        ' lngRow + .Dan addresses the field for this logical line.
                        WW_Bikou = SpdComm.GetCellValue_Boolean(spd1_Main, lngRow + .Dan, .Retu)
                    End With
                    '品名列
                    With .Fld(fldId.HIN_NM1)
                        WW_hinKigo = SpdComm.GetCellValue_String(spd1_Main, lngRow + .Dan, .Retu)
                    End With
                    '品種分類
                    Dim WW_taisyounissuuStartKbn As Integer
                    With .Fld(fldId.HIN_SYU_BNR)
                        WW_taisyounissuuStartKbn = SpdComm.GetCellValue_Integer(spd1_Main, lngRow + .Dan, .Retu)
                    End With
                    ' Only lines whose item category equals Rent_Ikkatu are changed; every other
                    ' line keeps its own end date and price.
                    If WW_taisyounissuuStartKbn = FKDef.genmHinSyuBnr.Rent_Ikkatu Then
                        ' The date written comes from the header txtEndYmd box, not from
                        ' PI_KikanEndYmd, so the header return date must be set before this runs.
                        With .Fld(fldId.MEI_END_YMD)
                            'レンタル行のみ
                            'レンタル終了日が見出しの返却日に従う
                            SpdComm.SetCellValue_Date(spd1_Main, lngRow + .Dan, .Retu,
                                txtEndYmd.Text.Trim, WW_ErrorFlg)

                            ' With PI_ResetTnk False, only the date is rewritten and the count
                            ' stays zero.
                            If PI_ResetTnk Then
                                ' Lines with the remarks flag set still go through
                                ' SpdInput_On_MeiEndYmd but are not counted, so the return value
                                ' counts only unflagged rental lines.
                                If (WW_Bikou = False) And (PI_ResetTnk = True) Then
                                    WW_RefreshCnt += 1
                                End If

                                'レンタル単価
                                SpdInput_On_MeiEndYmd(lngRow, False, PI_ResetTnk)
                            End If

                        End With
                    End If

                Next lngRow
            End With
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                                stFrame.GetMethod.ReflectedType.ToString + vbCrLf +
                                stFrame.GetMethod.Name
        Finally
            ' The error is shown from Finally, and the function still returns whatever count was
            ' reached before the exception.
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Return value 0 covers three cases: no rental lines, prices not reset, or every rental
        ' line has the remarks flag set.
        Return WW_RefreshCnt

    End Function

#End Region

#Region "期間の再設定 "
    ''' <summary>
    ''' 期間テキストの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtKikanEndYmd_Validated(sender As Object, e As EventArgs) Handles txtKikanEndYmd.Validated

        ' Filled by GetMatchIdxFromKikanTnkLst together with the indices; only WW_Kikan is
        ' displayed.
        Dim WW_Keiro As String = ""

        ' Modified is the GrapeCity editor's user-change flag; it is cleared at the end of this
        ' handler, so a later validation with no new typing does nothing.
        If Not CType(txtKikanEndYmd, GrapeCity.Win.Editors.EditBase).Modified Then
            Exit Sub    '変更無ければ終了
        End If

        '●返却日一括入力
        If Not txtKikanEndYmd.Text.Trim = "" And Not txtKikanEndYmd.Text.Trim = txtEndYmd.Text.Trim Then
            ' Asked only when the new period end is not blank and differs from the return date;
            ' answering No leaves txtEndYmd unchanged.
            If MessageBox.Show("返却日に同日をセットしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                txtEndYmd.Text = txtKikanEndYmd.Text
                ' Clears the flag so the programmatic copy is not treated as a user edit by code
                ' that checks txtEndYmd.Modified.
                CType(txtEndYmd, GrapeCity.Win.Editors.EditBase).Modified = False
            End If
        End If

        '●期間警告メッセージ
        Dim lngRow As Integer
        '合計数字取得
        lngRow = spd1_Main.RowCount - 1
        ' Same exclusion of the blank entry block as in SpdResetMeiKikanEndYmd_AllLine.
        If m_GamenKyoka.RowAdd Then
            lngRow = lngRow - m_SpdInfo.DanSuu
        End If

        ' lngRow is the last data row index, so this requires at least one full logical line.
        ' Example: DanSuu 2 and RowCount 2 with RowAdd give lngRow -1 and the block is skipped;
        ' RowCount 4 gives 1, which passes.
        If lngRow >= m_SpdInfo.DanSuu - 1 Then
            Dim WW_RedefineFl As Boolean = False    'レンタル単価再設定(True:する)
            '================================================================
            '一括再設定してよろしいですか？
            '================================================================

            Dim intRtn As Integer
            ' The default button is the second one (No), so pressing Enter does not reprice.
            intRtn = MessageBox.Show("期間が変更されました。ﾚﾝﾀﾙ単価を再設定しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            If intRtn = DialogResult.Yes Then
                WW_RedefineFl = True
            End If

            ' Runs on either answer, so rental end dates always follow txtEndYmd; only Yes also
            ' recomputes the prices.
            Dim WW_Updcnt = SpdResetMeiKikanEndYmd_AllLine(PI_KikanEndYmd:=txtKikanEndYmd.Text,
                                                            PI_ResetTnk:=WW_RedefineFl)
            ' Totals and the editor are refreshed only when at least one line was counted, so
            ' answering No skips both.
            If WW_Updcnt > 0 Then
                '合計欄再計算
                RefreshTotal(-1)
                '再計算が発生した行を再表示
                EditorUpdateFromCell()
            End If

        End If

        '●期間(テキスト表示)
        '期間(テキスト表示、全ての行の最小、最大)
        Dim WW_KikanTopIdx As Integer = 0
        Dim WW_KikanBtmIdx As Integer = 0
        Dim WW_Kikan As String = ""
        ' A blank start or end date clears the period text instead of looking it up.
        If txtStartYmd.Text.Trim = "" Or txtKikanEndYmd.Text.Trim = "" Then
            WW_KikanTopIdx = 0
            WW_KikanBtmIdx = 0
            WW_Kikan = ""
        Else
            ' WW_Kikan, returned from the lookup on the start and end dates, is what ends up in
            ' txtKikan.
            Call GetMatchIdxFromKikanTnkLst("",
                                  txtStartYmd.Text,
                                  txtKikanEndYmd.Text,
                                  WW_KikanTopIdx,
                                  WW_KikanBtmIdx,
                                  WW_Kikan,
                                  WW_Keiro,
                                  False)
        End If
        ' Written on every validation that passes the Modified check, including the cleared case.
        Me.txtKikan.Text = WW_Kikan
        CType(txtKikanEndYmd, GrapeCity.Win.Editors.EditBase).Modified = False

    End Sub

#End Region

#Region "公共"
    ''' <summary>
    ''' 表示品・倉庫リストの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetHinSouko(PI_firstRow As Integer)

        ' Collects the exception text so Finally can show it once.
        Dim WW_ErrMsg As String = ""

        ' Starts as Nasi, which falls through to the single-item branch unless the spread says
        ' otherwise.
        Dim WW_OyaKoFl As FKDef.genmSetOyakoFl = FKDef.genmSetOyakoFl.Nasi
        Dim WW_SetPr_Bk As Integer = 0
        Dim WW_SetPr As Integer = 0
        Dim WW_SetRow As Integer = 0
        Dim WW_KanseihinCd As String = ""

        Try

            ' Replaces the shared module list, so each call discards the entries built by any
            ' earlier call.
            MDL_FK23.m_F23_HyojiHinSouko = New List(Of MDL_FK23.HyojiHinSouko)

            ' One working variable is filled per matching row and reset with Initialize after each
            ' Add.
            Dim WW_hyojiHinSouko As New MDL_FK23.HyojiHinSouko
            WW_hyojiHinSouko.Initialize()

            '●貸出区分がスタート(1)行のセットプログラムNoから検索する。
            WW_SetRow = PI_firstRow
            With m_SpdInfo
                '親小品区分(隠し)
                With .Fld(fldId.SET_OYAKO_FL)
                    ' The parent/child flag of the requested row decides between the set branch
                    ' and the single-item branch.
                    WW_OyaKoFl = SpdComm.GetCellValue_Integer(spd1_Main, WW_SetRow + .Dan, .Retu)
                End With

                ' Parent and child rows both belong to a set and are gathered together; any other
                ' flag value is treated as a single item.
                If WW_OyaKoFl = FKDef.genmSetOyakoFl.Oya Or WW_OyaKoFl = FKDef.genmSetOyakoFl.Ko Then

                    ' From a child row, the loop walks up one logical line at a time until the
                    ' flag reads 1 or row 0 is reached. The step happens before the test, so the
                    ' starting row is not checked again.
                    If WW_OyaKoFl = FKDef.genmSetOyakoFl.Ko Then
                        Dim WW_OyaKoFl_Chk As Integer
                        Do
                            WW_SetRow = WW_SetRow - m_SpdInfo.DanSuu
                            With .Fld(fldId.SET_OYAKO_FL)
                                WW_OyaKoFl_Chk = SpdComm.GetCellValue_Integer(spd1_Main, WW_SetRow + .Dan, .Retu)
                            End With
                        Loop Until WW_OyaKoFl_Chk = 1 OrElse WW_SetRow = 0
                    End If

                    '子品スタート行
                    '起動セットプログラムNo列(固定)
                    With .Fld(fldId.SET_FL)
                        ' The set program number of the head row is the key that every collected
                        ' row must match.
                        WW_SetPr_Bk = SpdComm.GetCellValue_Integer(spd1_Main, WW_SetRow + .Dan, .Retu)
                    End With

                    ' Scans from the head row to the end of the spread, including any blank entry
                    ' block, and keeps every parent or child row with the same set number, even if
                    ' other rows come in between.
                    For i As Integer = WW_SetRow To spd1_Main.RowCount - 1 Step .DanSuu

                        With .Fld(fldId.SET_OYAKO_FL)
                            WW_OyaKoFl = SpdComm.GetCellValue_Integer(spd1_Main, i + .Dan, .Retu)
                        End With

                        With .Fld(fldId.SET_FL)
                            WW_SetPr = SpdComm.GetCellValue_Integer(spd1_Main, i + .Dan, .Retu)
                        End With

                        ' Both conditions must hold; a single item that shares the set number is
                        ' not collected.
                        If (WW_OyaKoFl = FKDef.genmSetOyakoFl.Oya Or WW_OyaKoFl = FKDef.genmSetOyakoFl.Ko) And
                            WW_SetPr_Bk = WW_SetPr Then

                            With .Fld(fldId.HIN_CD)
                                '画面表示品コード
                                WW_hyojiHinSouko.HIN_CD = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)

                                ' The head row is normally the parent and is reached first. Its
                                ' code is kept and copied into KANSEIHIN_CD of its own entry and
                                ' of every later child. Example: parent A with children B and C
                                ' gives (A,A), (B,A), (C,A).
                                If WW_OyaKoFl = FKDef.genmSetOyakoFl.Oya Then
                                    WW_KanseihinCd = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)
                                End If

                            End With

                            '貸倉庫コード
                            With .Fld(fldId.SOUKO_CD)
                                ' The warehouse is read per row, so children may carry a different
                                ' warehouse from the parent.
                                WW_hyojiHinSouko.SOUKO_CD = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)
                            End With
                            '完成品コード(親品行のみ入る)
                            WW_hyojiHinSouko.KANSEIHIN_CD = WW_KanseihinCd
                            '構成数
                            With .Fld(fldId.KOUSEI_SUR)
                                ' KOUSEI_SUR is read from each set row as a Decimal; the
                                ' single-item branch sets it to 0 instead.
                                WW_hyojiHinSouko.KOUSEI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Dan, .Retu)
                            End With
                            'リストに保存
                            MDL_FK23.m_F23_HyojiHinSouko.Add(
                                          WW_hyojiHinSouko
                                                   )

                            ' Clears the working variable before the next matching row is read.
                            WW_hyojiHinSouko.Initialize()

                        End If
                    Next i

                Else
                    '単品のの場合
                    With .Fld(fldId.HIN_CD)
                        '画面表示品コード
                        WW_hyojiHinSouko.HIN_CD = SpdComm.GetCellValue_String(spd1_Main, WW_SetRow + .Dan, .Retu)

                    End With
                    '貸倉庫コード
                    With .Fld(fldId.SOUKO_CD)
                        ' A single item yields exactly one entry, with an empty completed-item
                        ' code and a quantity of 0.
                        WW_hyojiHinSouko.SOUKO_CD = SpdComm.GetCellValue_String(spd1_Main, WW_SetRow + .Dan, .Retu)
                    End With

                    '完成品コード(親品行のみ入る)
                    WW_hyojiHinSouko.KANSEIHIN_CD = ""
                    '構成数
                    WW_hyojiHinSouko.KOUSEI_SUR = 0
                    'リストに保存
                    MDL_FK23.m_F23_HyojiHinSouko.Add(
                                  WW_hyojiHinSouko
                                           )

                    ' Reset after the Add, as in the set branch.
                    WW_hyojiHinSouko.Initialize()

                End If

            End With

        Catch ex As Exception
            ' Any failure leaves the shared list partly filled with the rows added before the
            ' exception.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                                stFrame.GetMethod.ReflectedType.ToString + vbCrLf +
                                stFrame.GetMethod.Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


#Region "マスタ起動(無し)"

    ''' <summary>
    ''' マスタ起動(バックグラウンドタスクで実行)
    ''' </summary>
    ''' <param name="PI_MstPgName"></param>
    ''' <param name="PI_MstPgId"></param>
    ''' <param name="PI_MstExeName"></param>
    ''' <param name="PI_Cd"></param>
    ''' <remarks></remarks>
    Private Sub KickMstExe_NoWait(PI_MstPgName As String,
                          PI_MstPgId As String,
                          PI_MstExeName As String,
                          PI_Cd As String)

        ' Set by each failing step and shown in Finally only when the background task did not
        ' start.
        Dim WW_ErrMsg As String = ""
        Dim WW_Return As Integer
        Dim WW_EXE_PATH As String = ""
        Dim WW_EXE_PARAM As String = ""
        Dim WW_TanmatuNm As String = ""
        Dim WW_PgNm As String = ""
        ' Set after PGID registration succeeds, so Finally knows whether there is a registration
        ' to clear.
        Dim WW_EntrySub_Flg As Boolean = False
        ' Set after the process starts; registration is cleared only when it stayed False.
        Dim WW_Bg_Flg As Boolean = False
        ' Set after RunWorkerAsync. While True, Finally leaves the form disabled and
        ' RunWorkerCompleted re-enables it.
        Dim WW_BgKickStarted As Boolean = False
        Dim WW_Handle As IntPtr

        Try

            ' m_BgKick_NoWait is state shared with the worker handlers: DoWork polls TargetPgId,
            ' and RunWorkerCompleted checks TaskType and ErrMsg.
            With m_BgKick_NoWait
                .Initialize()
                .TaskType = FRM_D11_001.bgKickType.Mst_NoWait   'バックグラウンドタスクの内容
                .TargetPgId = PI_MstPgId    '監視対象PG
            End With

            '使用不可に
            Me.Enabled = False

            'マスタパス設定
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, PI_MstExeName, WW_EXE_PATH)

            'パラメータ設定
            WW_EXE_PARAM = FK01.gstrKaiCd + " " + FK01.gstrInpMan + " " + FK01.gstrTanmatu + " " + FK01.gstrTanmatuName +
                           " " + CStr(0) + " " + PI_Cd.Trim()

            ' A non-zero result stops the launch; Finally re-enables the form and shows the
            ' message.
            If CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", WW_ErrMsg) <> 0 Then Exit Sub

            'フォアグラウンドに
            WW_Handle = Me.Handle
            ' Brings this form to the front first; a negative result aborts with the message the
            ' call set.
            WW_Return = FK01.FK01_FncToTopGamen(WW_Handle, WW_ErrMsg)
            If WW_Return < 0 Then
                Exit Sub
            End If

            '起動PG登録チェック
            WW_Return = FK01.FK01_FncEntry_PGID(PI_MstPgId, WW_TanmatuNm, WW_PgNm, WW_ErrMsg, False)
            ' A positive result means another terminal is running the program and gets its own
            ' message; a negative result keeps the message the call set.
            If WW_Return <> 0 Then
                If WW_Return > 0 Then
                    WW_ErrMsg = "他の端末で 『" + WW_PgNm + "』 が起動されているため、" + vbCrLf + "この端末で 『" + PI_MstPgName + "』 を起動することはできません。"
                End If
                Exit Sub
            End If
            ' From here on, a failed launch must undo the registration; the Finally block does
            ' this.
            WW_EntrySub_Flg = True

            'マスタ起動
            If Process.Start(WW_EXE_PATH, WW_EXE_PARAM) Is Nothing Then
                ' Process.Start returns Nothing when no new process was started; this is treated
                ' as a launch failure.
                WW_ErrMsg = "『" + PI_MstPgName + "』の起動に失敗しました。"
                Exit Sub
            End If

            ' Once the process runs, the registration is left in place for the completion path.
            WW_Bg_Flg = True    'マスタ起動成功

            'バックグラウンドタスク起動
            '(PGID登録解除・使用不可解除は完了処理内で行う)
            bgwKick_NoWait.RunWorkerAsync()
            'バックグラウンドタスク起動完了
            WW_BgKickStarted = True

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                                stFrame.GetMethod.ReflectedType.ToString + vbCrLf +
                                stFrame.GetMethod.Name
        Finally
            ' Finally cleans up only when the worker never started: it brings the form to the
            ' front, re-enables it, shows the error, and releases a registration whose launch
            ' failed.
            If WW_BgKickStarted = False Then
                'フォアグラウンドに
                WW_Handle = Me.Handle
                FK01.FK01_FncToTopGamen(WW_Handle, "")

                '使用可に
                Me.Enabled = True
                If WW_ErrMsg <> "" Then
                    MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                'PGID登録解除(起動失敗なら登録解除)
                If WW_EntrySub_Flg AndAlso WW_Bg_Flg = False Then
                    ' A failure to release is reported in a second message box.
                    WW_Return = FK01.FK01_FncClear_PGID(PI_MstPgId, WW_ErrMsg)
                    If WW_Return <> 0 Then
                        MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 監視処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKick_NoWait_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork

        Try

            ' Preset to -255 so that any early Exit Sub or exception leaves a non-zero result,
            ' which RunWorkerCompleted reports as an error.
            e.Result = -255  '「その他エラー」をセット
            ' Cleared so a message from an earlier run is not shown again.
            m_BgKick_NoWait.ErrMsg = ""

            Dim WW_Cnt As Integer = 0
            Dim WW_RetPGID As Integer

            '起動PG待ち
            Do
                ' Polls every 100 ms on the worker thread. The launched program may also exit
                ' during the wait, and ReadPgHandle is checked on every pass.
                Sleep(100)
                '※Sleep中にPGが終了する場合も考慮
                WW_RetPGID = ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)
                ' 0 ends the wait as success. 15 keeps polling until the counter exceeds 500,
                ' about 50 seconds, and that timeout is also reported as success. Any other code
                ' exits with -255 and the message ReadPgHandle wrote.
                Select Case WW_RetPGID
                    Case 0   '正常
                        Exit Do     'すぐ終了
                    Case 15    '同一PGID
                        WW_Cnt += 1
                        If 500 < WW_Cnt Then Exit Do
                    Case Else
                        '「その他エラー」のまま終了
                        Exit Sub
                End Select
            Loop
            ' Reached only by leaving the loop through Exit Do, on a 0 result or on the timeout.
            e.Result = 0

        Catch ex As Exception
            ' The exception text goes into the shared field for the completion handler to show;
            ' e.Result stays at -255.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            m_BgKick_NoWait.ErrMsg = ex.Message + vbCrLf + vbCrLf +
                                stFrame.GetMethod.ReflectedType.ToString + vbCrLf +
                                stFrame.GetMethod.Name
        End Try

    End Sub

    ''' <summary>
    ''' 進捗状況に変化があった時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>DoWorkイベント内でReportProgressメソッドを呼んだ後発生</remarks>
    Private Sub bgwKick_NoWait_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged

    End Sub

    ''' <summary>
    ''' 監視終了処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKick_NoWait_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted

        Dim WW_ErrMsg As String = ""

        Try
            'DoWorkがエラーの場合
            If CInt(e.Result) <> 0 Then
                If m_BgKick_NoWait.ErrMsg <> "" Then
                    WW_ErrMsg = m_BgKick_NoWait.ErrMsg
                Else
                    WW_ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                                stFrame.GetMethod.ReflectedType.ToString + vbCrLf +
                                stFrame.GetMethod.Name
        Finally
            ' Re-enables the form only for the launch task, matching the disable in
            ' KickMstExe_NoWait.
            If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then
                '使用可に
                Me.Enabled = True
            End If
            ' Shown on the UI thread, where RunWorkerCompleted runs.
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#End Region

#Region "前後移動"
    ''' <summary>
    ''' 前後移動
    ''' </summary>
    ''' <param name="PI_ZengoFl">操作区分 0:前へ 1:後へ</param>
    ''' <remarks></remarks>
    Private Sub MoveDenpyo(PI_ZengoFl As Integer)

        Dim WW_ErrMsg As String = ""
        Dim WW_Return As Integer
        ' Receives the headers for the target slip number; more than one entry triggers a
        ' selection screen.
        Dim WW_uriHdLst As New List(Of CLS_D11_Uri.gtypUriHd)

        '------------------------
        'SQL
        '------------------------
        'SQL文
        Dim SQLStr As New StringBuilder()
        Dim SQLDtSet As DataSet = Nothing

        Dim sql_Uri_DenNo As String = ""

        '対象となる伝票No
        Dim UpdTargetDenNo As String = ""

        Try

            '対象となる伝票No
            sql_Uri_DenNo = txtDenNo.Text
            ' A blank slip number is replaced with "999999999" so the comparison still works. Rows
            ' whose DEN_NO equals that value are excluded by both queries.
            If sql_Uri_DenNo.Trim = "" Then
                sql_Uri_DenNo = "999999999"
            End If
            ' Doubles single quotes so the text stays inside the SQL string literal it is embedded
            ' in.
            sql_Uri_DenNo = sql_Uri_DenNo.Replace("'", "''")

            ' 0 picks the nearest smaller DEN_NO (descending order, first row); any other value
            ' picks the nearest larger one. The comparison is on strings. Example: current
            ' "000000120" with 0 selects the largest DEN_NO below it, such as "000000119".
            If PI_ZengoFl = 0 Then
                '-------------------------
                SQLStr.Length = 0
                SQLStr.AppendLine("SELECT ")
                SQLStr.AppendLine("DEN_NO ")
                SQLStr.AppendLine("FROM ")
                SQLStr.AppendLine("D11_URI_HD ")
                SQLStr.AppendLine("WHERE ")
                SQLStr.AppendLine("DEN_NO < '" & sql_Uri_DenNo & "' AND ")
                SQLStr.AppendLine("DEN_NO <> '" & 999999999 & "' AND ")
                SQLStr.AppendLine("KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                SQLStr.AppendLine("ORDER BY ")
                SQLStr.AppendLine("DEN_NO DESC ")

                SQLDtSet = New DataSet
                ' A return of Inv is treated as no rows, meaning there is no earlier slip.
                WW_Return = FK01.gcnnMain.ExecuteAdapter(SQLStr.ToString, SQLDtSet, "")
                Select Case WW_Return
                    Case Com01Def.Com01Err.Ok
                        ' Only the first row is used; ordering by DEN_NO makes it the adjacent
                        ' slip.
                        UpdTargetDenNo = SQLDtSet.Tables(0).Rows(0)("DEN_NO")
                    Case Com01Def.Com01Err.Inv
                        WW_ErrMsg = "一番前の伝票です。"
                        Exit Sub
                    Case Else
                        WW_ErrMsg = "売上データの読み込みに失敗しました。"
                        Exit Sub
                End Select
            Else
                '-------------------------
                SQLStr.Length = 0
                SQLStr.AppendLine("SELECT ")
                SQLStr.AppendLine("DEN_NO ")
                SQLStr.AppendLine("FROM ")
                SQLStr.AppendLine("D11_URI_HD ")
                SQLStr.AppendLine("WHERE ")
                SQLStr.AppendLine("DEN_NO > '" & sql_Uri_DenNo & "' AND ")
                SQLStr.AppendLine("DEN_NO <> '" & 999999999 & "' AND ")
                SQLStr.AppendLine("KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                SQLStr.AppendLine("ORDER BY ")
                SQLStr.AppendLine("DEN_NO ASC ")

                SQLDtSet = New DataSet
                ' Same handling as the backward query, with the message for the last slip.
                WW_Return = FK01.gcnnMain.ExecuteAdapter(SQLStr.ToString, SQLDtSet, "")
                Select Case WW_Return
                    Case Com01Def.Com01Err.Ok
                        UpdTargetDenNo = SQLDtSet.Tables(0).Rows(0)("DEN_NO")
                    Case Com01Def.Com01Err.Inv
                        WW_ErrMsg = "一番後の伝票です。"
                        Exit Sub
                    Case Else
                        WW_ErrMsg = "売上データの読み込みに失敗しました。"
                        Exit Sub
                End Select

            End If

            '■■■中間状態での到着
            '　入力内容は破棄し、伝票編集モードにする
            Select Case m_Mode
                ' Leaving an add or edit in progress asks for confirmation only while btnF5 is
                ' enabled. Answering No exits before anything on screen changes.
                Case MyMode.Add_1, MyMode.Edit_1,
                     MyMode.Add_2, MyMode.Edit_2

                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？",
                                           C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    ' Resetting to Edit_1 or Delete_1 means the switch below always lands on
                    ' Edit_2 or Delete_2.
                    m_Mode = MyMode.Edit_1
                Case MyMode.Delete_1, MyMode.Delete_2

                    m_Mode = MyMode.Delete_1
            End Select


            ' The search is narrowed to the one slip number, newest date and data number first, so
            ' entry 0 is the latest header when several share that number.
            With m_clsUri.m_Joken
                .Initialize()
                .DenNo_Fr = UpdTargetDenNo
                .DenNo_To = UpdTargetDenNo
                .OrderBy = "D11.DEN_YMD DESC, D11.DATA_NO DESC"
            End With

            ' The result is checked against 0 for success; the list and message are filled by the
            ' call.
            WW_Return = m_clsUri.GetDenpyoLst(WW_uriHdLst, WW_ErrMsg, True)

            If WW_Return = 0 Then

                Dim lngRow = 0
                ' When several headers share the slip number, ShowSansyoForDenNo receives lngRow,
                ' and that index picks the entry loaded below; otherwise entry 0 is used.
                If WW_uriHdLst.Count > 1 Then
                    ShowSansyoForDenNo(WW_uriHdLst, lngRow)
                End If

                With WW_uriHdLst(lngRow)
                    txtDenNo.Text = .DEN_NO
                    txtJyuNo.Text = .JYU_NO
                    ' Modified is cleared after each programmatic fill so the new values are not
                    ' treated as user edits.
                    CType(txtJyuNo, GrapeCity.Win.Editors.EditBase).Modified = False
                    txtTokskCd.Text = .TOKSK_CD
                    CType(txtTokskCd, GrapeCity.Win.Editors.EditBase).Modified = False

                    txtTokskNm1.Text = .TOKSK_NM1
                    txtTokskNm2.Text = .TOKSK_NM2
                    ''課税区分
                    Call SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                    ''締めタイプ
                    Call FK04.FK04_GetComboSelectIndex(cboSimeType, .SIME_TYPE, True, 0, 0)
                End With

                ' m_Target keeps the key fields of the loaded header that are not shown in text
                ' boxes.
                With m_Target
                    .DATA_NO = WW_uriHdLst(lngRow).DATA_NO
                    .JDATA_NO = WW_uriHdLst(lngRow).JDATA_NO
                    .GENKAKE_FL = WW_uriHdLst(lngRow).GENKAKE_FL
                    .TAX_PROC_FL = WW_uriHdLst(lngRow).TAX_PROC_FL
                    .SIME_TYPE = WW_uriHdLst(lngRow).SIME_TYPE
                    .MEMO = WW_uriHdLst(lngRow).MEMO
                End With
            Else
                ' On failure, the header fields are cleared and set to the defaults, and m_Target
                ' is reset, so nothing from the previous slip remains.
                txtDenNo.Text = ""

                txtJyuNo.Text = ""
                CType(txtJyuNo, GrapeCity.Win.Editors.EditBase).Modified = False
                txtTokskCd.Text = ""
                CType(txtTokskCd, GrapeCity.Win.Editors.EditBase).Modified = False

                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""
                ''課税区分
                Call SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                ''締めタイプ
                cboSimeType.SelectedIndex = 0

                m_Target.Initialize()

                ' A return of 15 produces no message. Other failures are shown here, and WW_ErrMsg
                ' is cleared so Finally does not show it a second time.
                If WW_Return <> 15 Then
                    MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    WW_ErrMsg = ""
                End If
            End If

            '修正モードにする
            CType(txtDenNo, GrapeCity.Win.Editors.EditBase).Modified = False
            ' Restores the slip-number caption for the edit or delete screen.
            lblDenNo_Title.Text = "伝票No"

            ' Applies the second-stage mode: add or edit becomes Edit_2 and delete becomes
            ' Delete_2. Other modes do not change.
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Edit_1,
                     MyMode.Add_2, MyMode.Edit_2
                    Call SubModeEdit_2(MyMode.Edit_2)
                Case MyMode.Delete_1, MyMode.Delete_2
                    Call SubModeEdit_2(MyMode.Delete_2)
            End Select

        Catch ex As Exception
            ' Errors from the queries or the loading are collected and shown once in Finally.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                                stFrame.GetMethod.ReflectedType.ToString + vbCrLf +
                                stFrame.GetMethod.Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region

End Class
