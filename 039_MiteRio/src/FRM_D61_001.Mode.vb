Partial Public Class FRM_D61_001
    Inherits FRM_COM01_001

    Private Const CLASS_NAME As String = "FRM_D61_001"
    Private Const RTN_OK As Integer = 0

    ''' <summary>CLS_D11_Uri.GetDenpyoLst の結果（OK=0、SyoriNG=15 該当なし）</summary>
    Private Enum RetCode As Integer
        OK = 0
        SyoriNG = 15
    End Enum

    '-------------------------------------------------------------------------------
    '　機能：モードに応じて画面の表示を変更
    '　引数：PI_Mode  画面のモード(追加Ⅰ、追加Ⅱ、修正Ⅰ、修正Ⅱ、削除Ⅰ、削除Ⅱ)
    '-------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' The mode is stored before any controls change, so other methods of the form that branch
        ' on m_Mode, such as the stock calculation that picks the data number, see the new mode. A
        ' mode not listed below is stored but changes no control.
        m_Mode = PI_Mode
        Select Case PI_Mode
            Case MyMode.InitErr
                ' On an initialisation error all three groups are hidden and disabled, so nothing
                ' on the screen can be entered.
                For Each grp As GroupBox In {grpKey, grpHd, grpBd}
                    grp.Enabled = False
                    grp.Visible = False
                Next
                ' The loop steps through the enum values from F5 to F11, so it depends on those
                ' buttons having consecutive values.
                For idx As SyoriBtnIdxCom = SyoriBtnIdxCom.F5 To SyoriBtnIdxCom.F11
                    SyoriBtnChg(idx, SyoriBtnState.OutOfUse)
                Next

            Case MyMode.Add_1, MyMode.Edit_1, MyMode.Delete_1
                ' Delete_1 is the fallback of the nested If, so any other mode that reaches this
                ' case is labelled as a deletion.
                lblMode.Text = If(PI_Mode = MyMode.Add_1, "新規伝票", If(PI_Mode = MyMode.Edit_1, "修正伝票", "削除伝票"))
                grpKey.Enabled = True
                grpKey.Visible = True
                grpHd.Enabled = False
                grpHd.Visible = False
                grpBd.Enabled = False
                grpBd.Visible = False
                SetChildCtrlEnabled(pnlKey, True)

                '伝票№：新規は採番方法=手入力のみ入力可。売上伝票Noは新規のみ入力可
                txtDenNo.ReadOnly = (PI_Mode = MyMode.Add_1 AndAlso m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku)
                ' The sales slip number can be entered only when adding. In the edit and delete
                ' modes it is both read-only and disabled.
                txtUriDenNo.ReadOnly = (PI_Mode <> MyMode.Add_1)
                txtUriDenNo.Enabled = (PI_Mode = MyMode.Add_1)

                SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                ' The button for the current mode shows as in use. The other mode buttons are
                ' usable only with the matching permission, and F8 also opens with inquiry
                ' permission alone.
                SyoriBtnChg(SyoriBtnIdxCom.F7, If(PI_Mode = MyMode.Add_1, SyoriBtnState.InUse, If(m_Kengen.Add, SyoriBtnState.CanUse, SyoriBtnState.OutOfUse)))
                SyoriBtnChg(SyoriBtnIdxCom.F8, If(PI_Mode = MyMode.Edit_1, SyoriBtnState.InUse, If(m_Kengen.Edit Or m_Kengen.Syokai, SyoriBtnState.CanUse, SyoriBtnState.OutOfUse)))
                SyoriBtnChg(SyoriBtnIdxCom.F9, If(PI_Mode = MyMode.Delete_1, SyoriBtnState.InUse, If(m_Kengen.Delete, SyoriBtnState.CanUse, SyoriBtnState.OutOfUse)))
                SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

            Case MyMode.Add_2, MyMode.Edit_2, MyMode.Delete_2
                grpKey.Enabled = True
                grpKey.Visible = True
                ' The key panel is locked in the second stage, so the key cannot change while the
                ' header and body of that slip are shown.
                SetChildCtrlEnabled(pnlKey, False)
                grpHd.Enabled = True
                grpHd.Visible = True
                grpBd.Enabled = True
                grpBd.Visible = True
                ' 入力できるのは新規・修正で、入力可（期間外・権限なしでない）のとき
                Dim bEdit As Boolean = (PI_Mode <> MyMode.Delete_2 AndAlso m_GamenKyoka.EditValue)
                SetChildCtrlEnabled(pnlHd, bEdit)
                SetChildCtrlEnabled(pnlBd, bEdit)

                ' F5 starts out of use. Add_2 always enables it, and Delete_2 enables it only when
                ' database updates are allowed and the user has delete permission.
                Dim stsF5 As SyoriBtnState = SyoriBtnState.OutOfUse
                Select Case PI_Mode
                    Case MyMode.Add_2
                        stsF5 = SyoriBtnState.CanUse
                    Case MyMode.Delete_2
                        If m_GamenKyoka.DbKousin AndAlso m_Kengen.Delete Then stsF5 = SyoriBtnState.CanUse
                        ' Edit_2: 更新ボタンは項目が変更されたとき使用可能になる（ChangeKosinBtnStateToCanUse）
                End Select
                SyoriBtnChg(SyoriBtnIdxCom.F5, stsF5)
                SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                ' Printing is offered only for a slip that already exists, and only with print
                ' permission.
                SyoriBtnChg(SyoriBtnIdxCom.F10, If(PI_Mode <> MyMode.Add_2 AndAlso m_Kengen.Print, SyoriBtnState.CanUse, SyoriBtnState.OutOfUse))
                SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
        End Select
    End Sub

    ''' <summary>説明欄（メッセージエリア）の初期化</summary>
    Private Sub MessageInit()
        lblSetumei.Text = ""
    End Sub

    ''' <summary>ショートカットキー（Enter 等）を画面の全項目に設定する</summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' The result stays at -255 unless the shortcut setup finishes without an exception.
        SetShortcutsAll = -255
        Try
            PO_ErrMsg = ""
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
            SetShortcutsAll = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this method rather
            ' than the frame that threw.
            Dim stf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stf.GetMethod.ReflectedType.ToString & vbCrLf & stf.GetMethod.Name
        End Try
    End Function

    ''' <summary>固定の選択肢のコンボ：この画面にはコンボがない</summary>
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Return 0
    End Function

    ''' <summary>伝票機能による表示設定：修理伝票には伝票機能の設定がない（FRM_FK03_SYU と同じ）</summary>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Return 0
    End Function

    ''' <summary>ヘッダー部の縮小：表示設定で隠す項目がないので、パネルはそのまま</summary>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Return 0
    End Function

    ''' <summary>
    ''' 項目のスキッピング（C11_KOUMOKU、伝票分類 A=修理）：CHECK_FL=1 の項目はタブで止まらない
    ''' </summary>
    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer
        ' The result stays at -255 on a failed read or an exception.
        SkipSetting_By_C11_KOUMOKU = -255
        Dim dsSkip As New DataSet
        Try
            PO_ErrMsg = ""
            ' @p0 takes the company code and @p1 the slip classification "A", so only the active
            ' check-flagged items of this slip type are read.
            Dim tklErr As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(
                "SELECT A.KOUMOKU FROM C11_KOUMOKU AS A WHERE A.KAISYA_CD = @p0 AND A.DEN_BNR_CD = @p1 AND A.CHECK_FL = 1 AND A.SIYO_KBN = 1",
                dsSkip, "", FK01.gstrKaiCd, "A")
            ' An Inv result returns 0 before any control is touched, so every tab stop keeps its
            ' current setting.
            If tklErr = Com01Def.Com01Err.Inv Then Return 0
            If tklErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                Exit Try
            End If
            ' Item names that are not in this map are ignored, so unknown rows in the table change
            ' nothing.
            Dim ctlMap As New Dictionary(Of String, Control) From {
                {"DEN_YMD", txtDenYmd}, {"TAN_CD", txtTanCd}, {"NOUNYU_CD", txtNounyuCd},
                {"NOUNYU_NM1", txtNounyuNm1}, {"NOUNYU_NM2", txtNounyuNm2}, {"POST_NO", txtPostNo},
                {"ADR1", txtAdr1}, {"ADR2", txtAdr2}, {"TELNO", txtTelNo}, {"FAXNO", txtFaxNo},
                {"GOTANTOU", txtGotantou}, {"HIN_CD", txtHinCd}, {"SOUKO_CD", txtSoukoCd}, {"SUR", txtSur}}
            For Each dr As DataRow In dsSkip.Tables(0).Rows
                Dim ctl As Control = Nothing
                ' Trim matches padded names, for example " SUR " turns off the tab stop of txtSur.
                ' A duplicate row only sets the same value again.
                If ctlMap.TryGetValue(Trim(CStr(dr.Item("KOUMOKU"))), ctl) Then ctl.TabStop = False
            Next
            SkipSetting_By_C11_KOUMOKU = 0
        Catch ex As Exception
            Dim stf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stf.GetMethod.ReflectedType.ToString & vbCrLf & stf.GetMethod.Name
        Finally
            ' The data set is disposed on every path, including the early Return for Inv.
            dsSkip.Dispose()
        End Try
    End Function

End Class
