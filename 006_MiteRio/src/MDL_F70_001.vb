Module MDL_F70_001
    ''' <summary>
    ''' Operator name written into each history entry after m_chgTime. If it is left Nothing, the
    ''' entry carries only the time part, because &amp; treats Nothing as an empty string.
    ''' </summary>
    Public m_inpmanNm As String

    ''' <summary>
    '''得意先コード変更処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeTokskCd(ByRef PO_ErrMsg As String) As Integer
        ' Every Exit Function before the final assignment returns -255. Callers get 0 only when
        ' every pair was checked, updated and logged.
        ChangeTokskCd = -255

        Dim tblNm As String
        Dim tblJpnNm As String
        Dim ColNm As String
        Dim intRet As Integer
        Dim typChangeInfo As typCdChange
        ' One list serves every pair of the outer loop. Each entry is a typCdChange that the inner
        ' update loop turns into one LockRec call and one ChangeRec call, using the current pair's
        ' old and new codes.
        Dim listChangeInfo As List(Of typCdChange) = New List(Of typCdChange)
        ' Holds the old record's display name for the history entry. It is set only when the
        ' old-code lookup returns 0, and every other result exits before Nm is read, so the FK01
        ' call never sees it unset.
        Dim Nm As String

        Try
            ' Cleared first so that a caller sees an empty message when 0 comes back. Each failure
            ' path below writes its own text over it.
            PO_ErrMsg = ""

            ' Pairs run strictly in file order. A failure on pair n leaves pairs 1 to n-1 already
            ' updated by this method and returns -255.
            For ii As Integer = 0 To m_ChgList.Count - 1
                '********************************
                '
                '新旧コードのチェック
                '
                intRet = FK02.FK02_Search_Toksk(m_ChgList(ii).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                ' 0 means the old code was found and gusrFK02_Toksk holds its row. 15 is reported
                ' as not registered, and anything else as a failed check. The old code is looked
                ' up across all usage states (SiyoAll).
                If intRet = 0 Then
                    ' The name is read before any rename, so the history shows the record's name.
                    ' Example: NM1 "ABC  " and NM2 "" give "ABC " with a trailing space.
                    Nm = gusrFK02_Toksk.TOKSK_NM1.Trim + " " + gusrFK02_Toksk.TOKSK_NM2.Trim
                Else
                    If intRet = 15 Then
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] は登録されていません"
                    Else
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] のチェックに失敗しました"
                    End If
                    ' This exit comes before any lock or update for the current pair. When -255 is
                    ' returned here, only pairs earlier in m_ChgList have been rewritten.
                    Exit Function
                End If
                ' Any result of 0 means the new code already exists and is refused. Negative means
                ' the lookup failed. Any positive result, including 15, means the code is free.
                intRet = FK02.FK02_Search_Toksk(m_ChgList(ii).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                If intRet = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] は既に登録されているため指定できません"
                    Exit Function
                ElseIf intRet < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] のチェックに失敗しました"
                    Exit Function
                End If

                '********************************
                '
                '大文字・小文字を区別した時に同じコード存在しないか
                '
                If m_ChgList(ii).NewCd.ToLower <> m_ChgList(ii).OldCd.ToLower Then
                    ' A fresh CLS_M32_Toksk is built on the shared connection gcnnMain just for
                    ' this check. The check is skipped when old and new differ only in case, for
                    ' example abc to ABC, because the old code itself would then be found as the
                    ' case variant.
                    With New CLS_M32_Toksk(gcnnMain)
                        intRet = .CheckCd_Lower(m_ChgList(ii).NewCd, PO_ErrMsg)
                        ' Zero or a positive result lets the pair go on to building its update
                        ' list. Only a negative result stops the run.
                        If intRet < 0 Then
                            ' -100 means a code differing only in case already exists. Any other
                            ' negative result keeps the message that CheckCd_Lower put into
                            ' PO_ErrMsg.
                            If intRet = -100 Then
                                PO_ErrMsg = "[" & m_ChgList(ii).NewCd & "]は大文字・小文字違いの同じコードで登録済みのため、このコードは登録できません"
                            End If
                            ' Leaves with -255 still set. PO_ErrMsg holds either the case-clash
                            ' text above or whatever CheckCd_Lower reported.
                            Exit Function
                        End If
                    End With
                End If

                '********************************
                '
                '更新対象を追加
                '
                typChangeInfo = New typCdChange
                ' Entries are locked and updated in list order, and the customer master row itself
                ' comes first. Each entry names one table and one column, so a table referring to
                ' the customer through two columns needs two entries.
                typChangeInfo.SetValue("M32_TOKSK", "得意先マスタ", "TOKSK_CD")
                ' Each SetValue and Add pair registers one target, and the inner loop locks and
                ' renames every registered target. A table added here needs KAISYA_CD and the
                ' named column, because LockRec and ChangeRec filter on both. Unless LockRec
                ' handles the table by name, it also needs a CNTER column, which the generic lock
                ' query selects.
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' D01_MIT_HD, D06_JYU_HD and D11_URI_HD are not in LockRec's special list, so each
                ' is locked on its own rows by CNTER before its update.
                typChangeInfo.SetValue("D01_MIT_HD", "見積ヘッダ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D06_JYU_HD", "受注ヘッダ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D11_URI_HD", "売上ヘッダ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Repair data is renamed in the same pass, so repair records keep pointing at the
                ' renamed customer.
                typChangeInfo.SetValue("D61_SYURI", "修理データ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The deposit header is locked through LockRec's generic branch on its own rows.
                typChangeInfo.SetValue("D71_NYUKN_HD", "入金ヘッダ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' D82_SHA_BD is not in LockRec's special list. Its own rows are locked by CNTER,
                ' not through a join to a header.
                typChangeInfo.SetValue("D82_SHA_BD", "支払ボディ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The DR…_LOG history tables are rewritten alongside the live tables, so history
                ' rows also carry the new code.
                typChangeInfo.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR82_SHA_BD_LOG", "支払履歴ボディ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The per-customer print codes for products are keyed by customer and follow the
                ' rename.
                typChangeInfo.SetValue("M09_TOKSK_HIN_INSATU", "得意先別印刷用商品コードマスタ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Delivery destinations are tied to a customer through TOKSK_CD. Renaming the code
                ' here keeps them attached to the renamed customer.
                typChangeInfo.SetValue("M33_NOUNYUSAKI", "納入先マスタ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Suppliers refer to a customer through SOUSAI_TOKSK_CD, so the same code is
                ' rewritten in that column.
                typChangeInfo.SetValue("M42_SIRSK", "仕入先マスタ", "SOUSAI_TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Products that name a customer in TOKSK_CD are repointed as well.
                typChangeInfo.SetValue("M52_HIN", "商品マスタ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Customer-specific product prices move to the new code together with the
                ' customer.
                typChangeInfo.SetValue("M54_TOKSK_HIN_TNK", "得意先別商品単価マスタ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Quantity-based price rows keyed by customer, delivery site and product have only
                ' their TOKSK_CD changed here.
                typChangeInfo.SetValue("M56_T_N_HIN_SUR_TNK", "得意先納入先商品数量別単価マスタ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                ' typCdChange is a Structure, so Add stores a copy. Setting new values on the same
                ' variable afterwards does not alter the entry already in the list.
                typChangeInfo.SetValue("M91_TOKSK_YOSAN", "得意先予算マスタ", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)


                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("MR32_TOKSK_LOG", "得意先履歴", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The supplier history has the same SOUSAI_TOKSK_CD column as the supplier master
                ' entry above, and it is rewritten the same way.
                typChangeInfo.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "SOUSAI_TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("MR52_HIN_LOG", "商品履歴", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' R11, R12 and R14 hold per-customer totals. The UPDATE moves the existing total
                ' rows to the new code, and each table appears again below under SEQSK_CD.
                typChangeInfo.SetValue("R11_URINYUKN", "得意先売上入金累計", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("R12_SEIQ", "得意先請求累計", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("R14_URINYUKNMAE", "得意先売上入金前受累計", "TOKSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The old code is also replaced wherever it appears as SEQSK_CD. A customer used
                ' as another's billing target keeps those links.
                typChangeInfo.SetValue("D01_MIT_HD", "見積ヘッダ", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D06_JYU_HD", "受注ヘッダ", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D11_URI_HD", "売上ヘッダ", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D71_NYUKN_HD", "入金ヘッダ", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' LU10_SEIQ is one of the tables LockRec names in its special list. It is locked
                ' by selecting KAISYA_CD from its own rows instead of CNTER.
                typChangeInfo.SetValue("LU10_SEIQ", "請求締切データ", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' M32_TOKSK appears twice, once for its key TOKSK_CD and once for SEQSK_CD. Rows
                ' pointing at the customer, including its own row, are rewritten in both columns.
                typChangeInfo.SetValue("M32_TOKSK", "得意先マスタ", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M63_SEQSK_ZAN", "請求先残高マスタ", "SEQSK_CD")
                ' Billing-target balances are keyed only by SEQSK_CD, so the table has no TOKSK_CD
                ' entry.
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("MR32_TOKSK_LOG", "得意先履歴", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)


                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("R11_URINYUKN", "得意先売上入金累計", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("R12_SEIQ", "得意先請求累計", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' R13_KAISYU_YOTEI is listed only under SEQSK_CD, with no TOKSK_CD entry.
                typChangeInfo.SetValue("R13_KAISYU_YOTEI", "回収予定データ", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' This is the last target for a customer pair. The inner loop starts after it, so
                ' every target is registered before the first lock is taken.
                typChangeInfo.SetValue("R14_URINYUKNMAE", "得意先売上入金前受累計", "SEQSK_CD")
                listChangeInfo.Add(typChangeInfo)


                '********************************
                '
                '得意先コード変更
                '
                For jj As Integer = 0 To listChangeInfo.Count - 1
                    ' typChangeInfo receives a copy of the list entry. The New on the line before
                    ' is overwritten at once.
                    typChangeInfo = New typCdChange
                    typChangeInfo = listChangeInfo(jj)

                    'ロック処理
                    intRet = LockRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).OldCd, PO_ErrMsg)
                    ' On a lock failure neither this target nor any later one is updated. LockRec
                    ' has already put the table's display name into PO_ErrMsg.
                    If intRet < 0 Then
                        Exit Function
                    End If

                    '更新処理
                    intRet = ChangeRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).NewCd, m_ChgList(ii).OldCd, PO_ErrMsg, "")
                    ' ChangeRec's message passes up unchanged. When this exit is taken, the
                    ' targets earlier in the list for this pair have already been rewritten.
                    If intRet < 0 Then
                        Exit Function
                    End If
                Next
                '5.操作ログテーブル書き込み
                intRet = FK01.FK01_WriteUnyoInfo("F70", _
                                                    "", _
                                                    "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff") & ")", _
                                                    "得意先コードを[" & m_ChgList(ii).OldCd & "]から[" & m_ChgList(ii).NewCd & "]に変更", _
                                                    PO_ErrMsg, _
                                                    False, _
                                                    False, _
                                                    m_chgTime & " " & m_inpmanNm, _
                                                    Nm, _
                                                    "", _
                                                    "")

                ' PO_ErrMsg from FK01 is kept and prefixed, so the cause stays visible.
                If intRet < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    ' This point is reached only after every target of the pair was rewritten. A
                    ' failed history write therefore returns -255 with the pair changed but with
                    ' no history entry for it.
                    Exit Function
                End If

                ' CountUp and DoEvents let the progress form repaint and register a cancel click
                ' between pairs.
                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' Cancel is honoured only after a pair has been fully updated and logged. Pairs
                ' finished before the click are not reverted here.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '**********************************
            '成功終了
            ChangeTokskCd = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            ' Frame 0 of a trace taken inside the Catch is this method itself, not where the
            ' exception was thrown. The message names this module and method.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' The result text is the exception message, a blank line, the reflected type and the
            ' method name. The function still returns -255 because the default was never replaced.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    '''仕入先コード変更処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeSirskCd(ByRef PO_ErrMsg As String) As Integer
        ' Same -255 default as the other Change functions; only a full run sets 0.
        ChangeSirskCd = -255

        Dim tblNm As String
        Dim tblJpnNm As String
        Dim ColNm As String
        Dim intRet As Integer
        Dim typChangeInfo As typCdChange
        ' Filled inside the pair loop and walked by the inner update loop. Each entry names one
        ' table and column that may hold the supplier code.
        Dim listChangeInfo As List(Of typCdChange) = New List(Of typCdChange)
        Dim Nm As String

        Try
            ' Starts empty, and a successful run leaves it empty. Every failure below sets it.
            PO_ErrMsg = ""

            ' m_ChgList must already hold trimmed old/new pairs from ReadFile. An empty list skips
            ' the loop and returns 0 with nothing changed.
            For ii As Integer = 0 To m_ChgList.Count - 1
                '********************************
                '
                '新旧コードのチェック
                '
                intRet = FK02.FK02_Search_Sirsk(m_ChgList(ii).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                ' 0 means the old supplier exists. gusrFK02_Sirsk then holds its row, and the name
                ' is taken from it before any rename.
                If intRet = 0 Then
                    ' Example: SIRSK_NM1 "Alpha " and SIRSK_NM2 "Trading" give "Alpha Trading".
                    Nm = gusrFK02_Sirsk.SIRSK_NM1.Trim + " " + gusrFK02_Sirsk.SIRSK_NM2.Trim
                Else
                    ' 15 is reported as not registered. Any other non-zero result is reported as a
                    ' failed check.
                    If intRet = 15 Then
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] は登録されていません"
                    Else
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] のチェックに失敗しました"
                    End If
                    ' Stops before any table is touched for this pair.
                    Exit Function
                End If
                ' A new supplier code is refused when the lookup returns 0 (already registered). A
                ' negative result stops the run as a failed check.
                intRet = FK02.FK02_Search_Sirsk(m_ChgList(ii).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                ' 0 on the new code means another supplier already uses it, so the pair is
                ' refused.
                If intRet = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] は既に登録されているため指定できません"
                    Exit Function
                ElseIf intRet < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] のチェックに失敗しました"
                    Exit Function
                End If


                '********************************
                '
                '大文字・小文字を区別した時に同じコード存在しないか
                '
                If m_ChgList(ii).NewCd.ToLower <> m_ChgList(ii).OldCd.ToLower Then
                    ' Skipped when the codes differ only in case, for example s01 to S01, because
                    ' the old code itself would be found as the case variant.
                    With New CLS_M42_Sirsk(gcnnMain)
                        intRet = .CheckCd_Lower(m_ChgList(ii).NewCd, PO_ErrMsg)
                        If intRet < 0 Then
                            ' -100 from CheckCd_Lower marks a code that already exists in a
                            ' different case. Other negative results keep CheckCd_Lower's own
                            ' message.
                            If intRet = -100 Then
                                PO_ErrMsg = "[" & m_ChgList(ii).NewCd & "]は大文字・小文字違いの同じコードで登録済みのため、このコードは登録できません"
                            End If
                            Exit Function
                        End If
                    End With
                End If

                '********************************
                '
                '更新対象を追加
                '
                typChangeInfo = New typCdChange
                ' The supplier master row is renamed first, before any table that refers to it.
                typChangeInfo.SetValue("M42_SIRSK", "仕入先マスタ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The quote, order and sales bodies carry the supplier on each line in SIRSK_CD.
                typChangeInfo.SetValue("D02_MIT_BD", "見積ボディ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' D07_JYU_BD is in LockRec's special list. The lock is taken on D06_JYU_HD rows
                ' joined through JDATA_NO, and ChangeRec then updates the body rows themselves.
                typChangeInfo.SetValue("D07_JYU_BD", "受注ボディ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D12_URI_BD", "売上ボディ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' D21_HTU_HD and D31_SIR_HD go through LockRec's generic branch and are locked on
                ' their own rows by CNTER.
                typChangeInfo.SetValue("D21_HTU_HD", "発注ヘッダ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D31_SIR_HD", "仕入ヘッダ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' For D72_NYUKN_BD, LockRec locks the matching D71_NYUKN_HD headers through
                ' DATA_NO rather than the body rows.
                typChangeInfo.SetValue("D72_NYUKN_BD", "入金ボディ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' D81_SHA_HD is in LockRec's header-join list and maps to itself there. Its rows
                ' are locked through a join of D81_SHA_HD with itself on DATA_NO.
                typChangeInfo.SetValue("D81_SHA_HD", "支払ヘッダ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The history bodies and headers are rewritten too, so past revisions carry the
                ' new supplier code.
                typChangeInfo.SetValue("DR02_MIT_BD_LOG", "見積履歴ボディ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR07_JYU_BD_LOG", "受注履歴ボディ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR12_URI_BD_LOG", "売上履歴ボディ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR21_HTU_HD_LOG", "発注履歴ヘッダ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR72_NYUKN_BD_LOG", "入金履歴ボディ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR81_SHA_HD_LOG", "支払履歴ヘッダ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The per-supplier print codes for products follow the supplier code.
                typChangeInfo.SetValue("M10_SIRSK_HIN_INSATU", "仕入先別印刷用商品ｺｰﾄﾞマスタ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Customers refer to a supplier through SOUSAI_SIRSK_CD, which is rewritten here
                ' and in the customer history.
                typChangeInfo.SetValue("M32_TOKSK", "得意先マスタ", "SOUSAI_SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Direct-ship destinations hold a supplier in SIRSK_CD.
                typChangeInfo.SetValue("M34_CHOKUSOSAKI", "直送先マスタ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Products name their supplier in SIRSK_CD and are repointed here.
                typChangeInfo.SetValue("M52_HIN", "商品マスタ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Supplier-specific product prices move together with the supplier.
                typChangeInfo.SetValue("M55_SIRSK_HIN_TNK", "仕入先別商品単価マスタ", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("MR32_TOKSK_LOG", "得意先履歴", "SOUSAI_SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("MR52_HIN_LOG", "商品履歴", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' R21, R22 and R24 hold supplier totals and appear again below under SIHSK_CD.
                typChangeInfo.SetValue("R21_SIRSHA", "仕入先仕入支払累計", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("R22_SIHA", "仕入先支払累計", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("R24_SIRSHAMAE", "仕入先前払累計", "SIRSK_CD")
                listChangeInfo.Add(typChangeInfo)


                typChangeInfo = New typCdChange
                ' The old code is also replaced wherever it appears as SIHSK_CD. The same supplier
                ' code can be both supplier and payment target.
                typChangeInfo.SetValue("D21_HTU_HD", "発注ヘッダ", "SIHSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D31_SIR_HD", "仕入ヘッダ", "SIHSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D81_SHA_HD", "支払ヘッダ", "SIHSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR21_HTU_HD_LOG", "発注履歴ヘッダ", "SIHSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "SIHSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR81_SHA_HD_LOG", "支払履歴ヘッダ", "SIHSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' LS10_SIHA is in LockRec's special list and is locked by selecting KAISYA_CD from
                ' its own rows.
                typChangeInfo.SetValue("LS10_SIHA", "支払締切データ", "SIHSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' M42_SIRSK appears twice: its key first, then SIHSK_CD on every supplier row that
                ' points at the old code.
                typChangeInfo.SetValue("M42_SIRSK", "仕入先マスタ", "SIHSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Payment-target balances are keyed by SIHSK_CD only.
                typChangeInfo.SetValue("M64_SIHSK_ZAN", "支払先残高マスタ", "SIHSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "SIHSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("R21_SIRSHA", "仕入先仕入支払累計", "SIHSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("R22_SIHA", "仕入先支払累計", "SIHSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' R23_KESAI_YOTEI appears only under SIHSK_CD, not under SIRSK_CD.
                typChangeInfo.SetValue("R23_KESAI_YOTEI", "決済予定データ", "SIHSK_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("R24_SIRSHAMAE", "仕入先前払累計", "SIHSK_CD")
                listChangeInfo.Add(typChangeInfo)


                '********************************
                '
                '仕入先コード変更
                '
                For jj As Integer = 0 To listChangeInfo.Count - 1
                    typChangeInfo = New typCdChange
                    ' Targets are processed strictly in list order, so the supplier master is
                    ' locked and renamed before any other table.
                    typChangeInfo = listChangeInfo(jj)

                    'ロック処理
                    intRet = LockRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).OldCd, PO_ErrMsg)
                    ' LockRec's message, which names the table, is returned as it is.
                    If intRet < 0 Then
                        Exit Function
                    End If

                    '更新処理
                    intRet = ChangeRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).NewCd, m_ChgList(ii).OldCd, PO_ErrMsg, "")
                    ' A failed UPDATE ends the run. Targets before jj for this pair stay renamed.
                    If intRet < 0 Then
                        Exit Function
                    End If
                Next
                '5.操作ログテーブル書き込み
                intRet = FK01.FK01_WriteUnyoInfo("F70", _
                                                    "", _
                                                    "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff") & ")", _
                                                    "仕入先コードを[" & m_ChgList(ii).OldCd & "]から[" & m_ChgList(ii).NewCd & "]に変更", _
                                                    PO_ErrMsg, _
                                                    False, _
                                                    False, _
                                                    m_chgTime & " " & m_inpmanNm, _
                                                    Nm, _
                                                    "", _
                                                    "")

                If intRet < 0 Then
                    ' The FK01 message follows the fixed prefix. This method does not undo the
                    ' pair's table updates.
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    Exit Function
                End If

                ' Cancel is checked only between pairs, after the history row has been written.
                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' A cancel seen here returns -255 with PO_ErrMsg set, after this pair's history
                ' entry has been written.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '**********************************
            '成功終了
            ChangeSirskCd = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Builds the same three-part message as the other Change functions: the exception
            ' text, then the reflected type and the method name.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    '''商品コード変更処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeHinCd(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after every pair was checked, updated and logged.
        ChangeHinCd = -255

        ' intRet holds each FK02, LockRec, ChangeRec and FK01 result in turn, and each result is
        ' checked before the next call.
        Dim intRet As Integer
        Dim typChangeInfo As typCdChange
        Dim listChangeInfo As List(Of typCdChange) = New List(Of typCdChange)
        Dim Nm As String

        Try
            ' Empty on entry, and it stays empty only if every pair succeeds.
            PO_ErrMsg = ""

            ' Pairs are processed one at a time in list order. A failure partway through leaves
            ' the earlier pairs renamed.
            For ii As Integer = 0 To m_ChgList.Count - 1
                '********************************
                '
                '新旧コードのチェック
                '
                intRet = FK02.FK02_Search_Hin(m_ChgList(ii).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
                ' 0 leaves the product row in gusrFK02_Hin, which supplies the history name.
                If intRet = 0 Then
                    ' The product name in the history joins HIN_NM and HIN_NM2 with one space.
                    Nm = gusrFK02_Hin.HIN_NM.Trim + " " + gusrFK02_Hin.HIN_NM2.Trim
                Else
                    ' 15 reports an unknown product. Any other non-zero code is reported as a
                    ' failed lookup.
                    If intRet = 15 Then
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] は登録されていません"
                    Else
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] のチェックに失敗しました"
                    End If

                    ' Nothing has been changed for this pair yet when this exit is taken.
                    Exit Function

                End If
                ' The new-code lookup uses the same filters as the old-code lookup, so both are
                ' checked against the same set of products.
                intRet = FK02.FK02_Search_Hin(m_ChgList(ii).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
                ' A product already registered under the new code blocks the pair.
                If intRet = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] は既に登録されているため指定できません"
                    Exit Function
                ElseIf intRet < 0 Then
                    ' Reached only for negative results. A positive result other than 0 lets the
                    ' pair continue.
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] のチェックに失敗しました"
                    Exit Function
                End If

                '********************************
                '
                '大文字・小文字を区別した時に同じコード存在しないか
                '
                If m_ChgList(ii).NewCd.ToLower <> m_ChgList(ii).OldCd.ToLower Then
                    ' The case-variant check for products uses CLS_M52_Hin on gcnnMain. It is
                    ' skipped when the two codes differ only in case.
                    With New CLS_M52_Hin(gcnnMain)
                        intRet = .CheckCd_Lower(m_ChgList(ii).NewCd, PO_ErrMsg)
                        If intRet < 0 Then
                            ' -100 gets the case-clash message. Any other negative keeps the text
                            ' CheckCd_Lower returned.
                            If intRet = -100 Then
                                PO_ErrMsg = "[" & m_ChgList(ii).NewCd & "]は大文字・小文字違いの同じコードで登録済みのため、このコードは登録できません"
                            End If
                            Exit Function
                        End If
                    End With
                End If

                '********************************
                '
                '更新対象を追加
                '
                typChangeInfo = New typCdChange
                ' The product master row comes first, and every later target refers to it.
                typChangeInfo.SetValue("M52_HIN", "商品マスタ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Each document body below holds the product on each line in HIN_CD.
                typChangeInfo.SetValue("D02_MIT_BD", "見積ボディ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D07_JYU_BD", "受注ボディ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D12_URI_BD", "売上ボディ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D22_HTU_BD", "発注ボディ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D32_SIR_BD", "仕入ボディ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' For D42_NYUSYU_BD, LockRec locks the D41_NYUSYU_HD headers joined on DATA_NO,
                ' not the body rows.
                typChangeInfo.SetValue("D42_NYUSYU_BD", "入出庫ボディ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Repair data names the repaired product and is renamed with it.
                typChangeInfo.SetValue("D61_SYURI", "修理データ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The history bodies mirror the live bodies, so past revisions show the new
                ' product code.
                typChangeInfo.SetValue("DR02_MIT_BD_LOG", "見積履歴ボディ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR07_JYU_BD_LOG", "受注履歴ボディ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR12_URI_BD_LOG", "売上履歴ボディ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)


                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR12_URI_BD_LOG", "売上履歴ボディ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR22_HTU_BD_LOG", "発注履歴ボディ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR32_SIR_BD_LOG", "仕入履歴ボディ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR42_NYUSYU_BD_LOG", "入出庫履歴ボディ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Both print-code masters, per customer and per supplier, are keyed by product
                ' too.
                typChangeInfo.SetValue("M09_TOKSK_HIN_INSATU", "得意先別印刷用商品コードマスタ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M10_SIRSK_HIN_INSATU", "仕入先別印刷用商品コードマスタ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Warehouse stock rows per product. ChangeSoukoCd also renames the same table
                ' under SOUKO_CD.
                typChangeInfo.SetValue("M53_SOUKO_HIN", "倉庫別商品マスタ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M54_TOKSK_HIN_TNK", "得意先別商品単価マスタ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M55_SIRSK_HIN_TNK", "仕入先別商品単価マスタ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M56_T_N_HIN_SUR_TNK", "得意先別納入先別数量商品単価マスタ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)


                typChangeInfo = New typCdChange
                ' In composite products, the code is renamed where it is the finished product
                ' (KANSEIHIN_CD) in both header and body, and also where it is a component
                ' (HIN_CD) in the body.
                typChangeInfo.SetValue("M59_KOUSEI_HIN_H", "構成商品マスタヘッダ", "KANSEIHIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M60_KOUSEI_HIN_B", "構成商品マスタボディ", "KANSEIHIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The composite body needs two entries because the same product can appear there
                ' in both roles.
                typChangeInfo.SetValue("M60_KOUSEI_HIN_B", "構成商品マスタボディ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Period prices per product move to the new code.
                typChangeInfo.SetValue("M61_KIKAN_TNK", "商品別期間単価マスタ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Product budget rows follow the product code.
                typChangeInfo.SetValue("M95_HIN_YOSAN", "商品予算マスタ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Product history rows are renamed so the history matches the master.
                typChangeInfo.SetValue("MR52_HIN_LOG", "商品履歴", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Per-warehouse accumulations for the product.
                typChangeInfo.SetValue("R31_SOUKO_HIN", "商倉庫別商品累計品履歴", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Product tracking data is the last product target.
                typChangeInfo.SetValue("R32_HIN_TUISEKI", "商品追跡データ", "HIN_CD")
                listChangeInfo.Add(typChangeInfo)


                '********************************
                '
                '商品コード変更
                '
                For jj As Integer = 0 To listChangeInfo.Count - 1
                    typChangeInfo = New typCdChange
                    ' Entries run in the order they were added.
                    typChangeInfo = listChangeInfo(jj)

                    'ロック処理
                    intRet = LockRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).OldCd, PO_ErrMsg)
                    ' A lock conflict or failure ends the run before this target is updated.
                    If intRet < 0 Then
                        Exit Function
                    End If

                    '更新処理
                    intRet = ChangeRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).NewCd, m_ChgList(ii).OldCd, PO_ErrMsg, "")
                    ' An update failure leaves every earlier target of this pair rewritten.
                    If intRet < 0 Then
                        Exit Function
                    End If
                Next
                '5.操作ログテーブル書き込み
                intRet = FK01.FK01_WriteUnyoInfo("F70", _
                                                 "", _
                                                    "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff") & ")", _
                                                    "商品コードを[" & m_ChgList(ii).OldCd & "]から[" & m_ChgList(ii).NewCd & "]に変更", _
                                                    PO_ErrMsg, _
                                                    False, _
                                                    False, _
                                                 m_chgTime & " " & m_inpmanNm, _
                                                 Nm, _
                                                 "", _
                                                 "")

                If intRet < 0 Then
                    ' The product pair is already renamed in every table when this message is set.
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    Exit Function
                End If

                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' Cancel takes effect only here, between pairs, never in the middle of a pair's
                ' targets.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '**********************************
            '成功終了
            ChangeHinCd = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text first, then the module type and the method name, separated by line
            ' breaks.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    '''納入先コード変更処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeNounyuCd(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after every delivery code pair was checked, updated and logged.
        ChangeNounyuCd = -255

        ' tblNm, tblJpnNm and ColNm take the place of a target list here. The Select inside the
        ' inner loop fills them for each step.
        Dim tblNm As String
        Dim tblJpnNm As String
        Dim ColNm As String
        Dim intRet As Integer
        Dim Nm As String

        Try
            ' Cleared before the first pair, so a 0 result comes with an empty message.
            PO_ErrMsg = ""

            ' Each pair goes through lookups, nine table steps and one history write before the
            ' next pair starts.
            For ii As Integer = 0 To m_ChgList.Count - 1
                '********************************
                '
                '新旧コードのチェック
                '
                intRet = FK02.FK02_Search_Nounyusaki("", m_ChgList(ii).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                ' The first argument of FK02_Search_Nounyusaki is empty in both lookups, so the
                ' old and new codes are searched under the same conditions.
                If intRet = 0 Then
                    ' Example: NOUNYU_NM1 "Osaka" and NOUNYU_NM2 "Dock 2" give "Osaka Dock 2".
                    Nm = gusrFK02_Nounyu.NOUNYU_NM1.Trim + " " + gusrFK02_Nounyu.NOUNYU_NM2.Trim
                Else
                    If intRet = 15 Then
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] は登録されていません"
                    Else
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] のチェックに失敗しました"
                    End If
                    Exit Function
                End If
                ' The new-code lookup mirrors the old-code one with the same empty first argument.
                intRet = FK02.FK02_Search_Nounyusaki("", m_ChgList(ii).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                ' 0 means the new delivery code is already taken.
                If intRet = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] は既に登録されているため指定できません"
                    Exit Function
                ElseIf intRet < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] のチェックに失敗しました"
                    Exit Function
                End If

                '納入先コード変更
                For jj As Integer = 0 To 8

                    ' Each Case sets all three values. Case Else skips the lock and update, so no
                    ' table is touched with values left over from the previous pass.
                    Select Case jj
                        ' Step 0 is the delivery master, which is renamed before the documents
                        ' that point at it.
                        Case 0
                            tblNm = "M33_NOUNYUSAKI"
                            tblJpnNm = "納入先マスタ"
                            ColNm = "NOUNYU_CD"
                        ' The quote, order and sales headers are locked on their own rows by CNTER
                        ' through LockRec's generic branch.
                        Case 1
                            tblNm = "D01_MIT_HD"
                            tblJpnNm = "見積ヘッダ"
                            ColNm = "NOUNYU_CD"
                        Case 2
                            tblNm = "D06_JYU_HD"
                            tblJpnNm = "受注ヘッダ"
                            ColNm = "NOUNYU_CD"
                        Case 3
                            tblNm = "D11_URI_HD"
                            tblJpnNm = "売上ヘッダ"
                            ColNm = "NOUNYU_CD"
                        ' The display name here is only shown in error messages.
                        Case 4
                            tblNm = "D61_SYURI"
                            tblJpnNm = "修理ﾃﾞｰﾀ"
                            ColNm = "NOUNYU_CD"
                        Case 5
                            ' The history headers are rewritten with the live ones.
                            tblNm = "DR01_MIT_HD_LOG"
                            tblJpnNm = "見積履歴ヘッダ"
                            ColNm = "NOUNYU_CD"
                        Case 6
                            tblNm = "DR06_JYU_HD_LOG"
                            tblJpnNm = "受注履歴ヘッダ"
                            ColNm = "NOUNYU_CD"
                        Case 7
                            tblNm = "DR11_URI_HD_LOG"
                            tblJpnNm = "売上履歴ヘッダ"
                            ColNm = "NOUNYU_CD"
                        Case 8
                            ' In the quantity price master keyed by customer, delivery site and
                            ' product, only NOUNYU_CD is changed here.
                            tblNm = "M56_T_N_HIN_SUR_TNK"
                            tblJpnNm = "得意先別納入先別数量商品単価マスタ"
                            ColNm = "NOUNYU_CD"
                        Case Else
                            Continue For
                    End Select

                    'ロック処理
                    intRet = LockRec(tblNm, tblJpnNm, ColNm, m_ChgList(ii).OldCd, PO_ErrMsg)
                    ' LockRec has already filled PO_ErrMsg with the table's display name.
                    If intRet < 0 Then
                        Exit Function
                    End If

                    '更新処理
                    intRet = ChangeRec(tblNm, tblJpnNm, ColNm, m_ChgList(ii).NewCd, m_ChgList(ii).OldCd, PO_ErrMsg, "")
                    ' Steps before jj for this pair remain renamed when this exit is taken.
                    If intRet < 0 Then
                        Exit Function
                    End If

                Next
                '5.操作ログテーブル書き込み
                intRet = FK01.FK01_WriteUnyoInfo("F70", _
                                                 "", _
                                                    "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff") & ")", _
                                                    "納入先コードを[" & m_ChgList(ii).OldCd & "]から[" & m_ChgList(ii).NewCd & "]に変更", _
                                                    PO_ErrMsg, _
                                                    False, _
                                                    False, _
                                                    m_chgTime & " " & m_inpmanNm, _
                                                    Nm, _
                                                    "", _
                                                    "")

                If intRet < 0 Then
                    ' By this point all nine tables already hold the new delivery code.
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    Exit Function
                End If

                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' The pair just finished stays renamed and logged even when cancel is clicked.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '**********************************
            '成功終了
            ChangeNounyuCd = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' The message names this module and ChangeNounyuCd, followed by the exception text.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    '''直送先コード変更処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeChokusoCd(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after every direct-ship code pair was checked, updated and logged.
        ChangeChokusoCd = -255

        ' Set per step by the Select below and passed to LockRec and ChangeRec.
        Dim tblNm As String
        Dim tblJpnNm As String
        Dim ColNm As String
        Dim intRet As Integer
        Dim Nm As String

        Try
            ' Empty on entry, so a 0 result never carries an old message.
            PO_ErrMsg = ""

            For ii As Integer = 0 To m_ChgList.Count - 1
                '********************************
                '
                '新旧コードのチェック
                '
                intRet = FK02.FK02_Search_Chokuso("", m_ChgList(ii).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                ' 0 means the old direct-ship code exists and gusrFK02_Chokuso holds its row.
                If intRet = 0 Then
                    ' Example: CHOKUSO_NM1 "Site" and CHOKUSO_NM2 "North" give "Site North".
                    Nm = gusrFK02_Chokuso.CHOKUSO_NM1.Trim + " " + gusrFK02_Chokuso.CHOKUSO_NM2.Trim
                Else
                    If intRet = 15 Then
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] は登録されていません"
                    Else
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] のチェックに失敗しました"
                    End If
                    Exit Function
                End If
                ' As in the old-code lookup, the first argument is passed empty.
                intRet = FK02.FK02_Search_Chokuso("", m_ChgList(ii).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                ' An existing direct-ship site with the new code blocks the pair.
                If intRet = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] は既に登録されているため指定できません"
                    Exit Function
                ElseIf intRet < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] のチェックに失敗しました"
                    Exit Function
                End If

                '直送先コード変更
                For jj As Integer = 0 To 4
                    Select Case jj
                        ' The direct-ship master is renamed first.
                        Case 0
                            tblNm = "M34_CHOKUSOSAKI"
                            tblJpnNm = "直送先マスタ"
                            ColNm = "CHOKUSO_CD"
                        Case 1
                            ' Purchase-order and purchase headers carry the direct-ship
                            ' destination and are locked on their own rows.
                            tblNm = "D21_HTU_HD"
                            tblJpnNm = "発注ヘッダ"
                            ColNm = "CHOKUSO_CD"
                        Case 2
                            tblNm = "D31_SIR_HD"
                            tblJpnNm = "仕入ヘッダ"
                            ColNm = "CHOKUSO_CD"
                        Case 3
                            ' The history headers of both document types are rewritten too.
                            tblNm = "DR21_HTU_HD_LOG"
                            tblJpnNm = "発注履歴ヘッダ"
                            ColNm = "CHOKUSO_CD"
                        Case 4
                            tblNm = "DR31_SIR_HD_LOG"
                            tblJpnNm = "仕入履歴ヘッダ"
                            ColNm = "CHOKUSO_CD"
                        ' jj runs from 0 to 4 and each value has a Case, so Case Else is not
                        ' reached with this bound.
                        Case Else
                            Continue For
                    End Select

                    'ロック処理
                    intRet = LockRec(tblNm, tblJpnNm, ColNm, m_ChgList(ii).OldCd, PO_ErrMsg)
                    ' Lock failure: the message from LockRec passes up.
                    If intRet < 0 Then
                        Exit Function
                    End If

                    '更新処理
                    intRet = ChangeRec(tblNm, tblJpnNm, ColNm, m_ChgList(ii).NewCd, m_ChgList(ii).OldCd, PO_ErrMsg, "")
                    ' Update failure: earlier steps of this pair stay renamed.
                    If intRet < 0 Then
                        Exit Function
                    End If

                Next
                '5.操作ログテーブル書き込み
                intRet = FK01.FK01_WriteUnyoInfo("F70", _
                                                 "", _
                                                    "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff") & ")", _
                                                    "直送先コードを[" & m_ChgList(ii).OldCd & "]から[" & m_ChgList(ii).NewCd & "]に変更", _
                                                    PO_ErrMsg, _
                                                    False, _
                                                    False, _
                                                    m_chgTime & " " & m_inpmanNm, _
                                                    Nm, _
                                                    "", _
                                                    "")

                If intRet < 0 Then
                    ' The five tables already carry the new code when the history write fails.
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    Exit Function
                End If

                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' Cancel is checked once per pair, after its history entry is written.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '**********************************
            '成功終了
            ChangeChokusoCd = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' The same message format as the other Change functions.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    '''倉庫コード変更処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeSoukoCd(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after every warehouse code pair was checked, updated and logged.
        ChangeSoukoCd = -255

        Dim tblNm As String
        Dim tblJpnNm As String
        Dim ColNm As String
        Dim intRet As Integer
        Dim typChangeInfo As typCdChange
        ' Filled per pair with the warehouse targets, which the inner loop walks in order.
        Dim listChangeInfo As List(Of typCdChange) = New List(Of typCdChange)
        Dim Nm As String

        Try
            PO_ErrMsg = ""

            For ii As Integer = 0 To m_ChgList.Count - 1
                '********************************
                '
                '新旧コードのチェック
                '
                intRet = FK02.FK02_Search_Souko(m_ChgList(ii).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                ' 0 means the old warehouse exists and gusrFK02_Souko holds its row.
                If intRet = 0 Then
                    ' The warehouse history name is SOUKO_NM alone.
                    Nm = gusrFK02_Souko.SOUKO_NM.Trim
                Else
                    If intRet = 15 Then
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] は登録されていません"
                    Else
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] のチェックに失敗しました"
                    End If
                    Exit Function
                End If
                ' The new warehouse code is checked with the same usage filter, SiyoAll.
                intRet = FK02.FK02_Search_Souko(m_ChgList(ii).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                ' A warehouse already registered under the new code is refused.
                If intRet = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] は既に登録されているため指定できません"
                    Exit Function
                ElseIf intRet < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] のチェックに失敗しました"
                    Exit Function
                End If
                '********************************
                '
                '更新対象を追加
                '
                typChangeInfo = New typCdChange
                ' The warehouse master comes first.
                typChangeInfo.SetValue("M50_SOUKO", "倉庫マスタ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The document bodies carry the warehouse on each line in SOUKO_CD.
                typChangeInfo.SetValue("D02_MIT_BD", "見積ボディ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D07_JYU_BD", "受注ボディ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D12_URI_BD", "売上ボディ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D22_HTU_BD", "発注ボディ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D32_SIR_BD", "仕入ボディ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                ' Same as above: Add copied the previous values, so reusing the variable here
                ' leaves the D32_SIR_BD entry intact.
                typChangeInfo.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "NYUSOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Stock movement headers carry a receiving and a shipping warehouse, so both
                ' NYUSOUKO_CD and SYUSOUKO_CD are rewritten.
                typChangeInfo.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "SYUSOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' For D42_NYUSYU_BD, LockRec locks the D41_NYUSYU_HD headers joined on DATA_NO.
                typChangeInfo.SetValue("D42_NYUSYU_BD", "入出庫ボディ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Repair data records a warehouse too.
                typChangeInfo.SetValue("D61_SYURI", "修理ﾃﾞｰﾀ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR02_MIT_BD_LOG", "見積履歴ボディ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR07_JYU_BD_LOG", "受注履歴ボディボディ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR12_URI_BD_LOG", "売上履歴ボディ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)


                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR22_HTU_BD_LOG", "発注履歴ボディ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR32_SIR_BD_LOG", "仕入履歴ボディ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Like the live header, the history header has a receiving and a shipping column,
                ' each with its own entry.
                typChangeInfo.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴ヘッダ", "NYUSOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴ヘッダ", "SYUSOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR42_NYUSYU_BD_LOG", "入出庫履歴ボディ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Offices refer to a warehouse through SOUKO_CD, which is rewritten as well.
                typChangeInfo.SetValue("M20_JIGYOUSYO", "事業所マスタ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Per-warehouse product rows. ChangeHinCd also renames this table under HIN_CD.
                typChangeInfo.SetValue("M53_SOUKO_HIN", "倉庫別商品マスタ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Product history holds a warehouse code as well.
                typChangeInfo.SetValue("MR52_HIN_LOG", "商品履歴", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Per-warehouse product totals move to the new code.
                typChangeInfo.SetValue("R31_SOUKO_HIN", "倉庫別商品累計", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)


                typChangeInfo = New typCdChange
                ' Tracking data is the last warehouse target.
                typChangeInfo.SetValue("R32_HIN_TUISEKI", "商品追跡データ", "SOUKO_CD")
                listChangeInfo.Add(typChangeInfo)

                '********************************
                '
                '倉庫コード変更
                '
                For jj As Integer = 0 To listChangeInfo.Count - 1
                    typChangeInfo = New typCdChange
                    ' Entries are taken in the order they were added.
                    typChangeInfo = listChangeInfo(jj)

                    'ロック処理
                    intRet = LockRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).OldCd, PO_ErrMsg)
                    ' The lock failure message from LockRec is returned unchanged.
                    If intRet < 0 Then
                        Exit Function
                    End If

                    '更新処理
                    intRet = ChangeRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).NewCd, m_ChgList(ii).OldCd, PO_ErrMsg, "")
                    ' ChangeRec's message is returned, and the warehouse is partly renamed for
                    ' this pair.
                    If intRet < 0 Then
                        Exit Function
                    End If
                Next
                '5.操作ログテーブル書き込み
                intRet = FK01.FK01_WriteUnyoInfo("F70", _
                                                 "", _
                                                 "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff") & ")", _
                                                 "倉庫コードを[" & m_ChgList(ii).OldCd & "]から[" & m_ChgList(ii).NewCd & "]に変更", _
                                                 PO_ErrMsg, _
                                                 False, _
                                                 False, _
                                                 m_chgTime & " " & m_inpmanNm, _
                                                 Nm, _
                                                 "", _
                                                 "")
                If intRet < 0 Then
                    ' The fixed prefix is placed before the detail FK01 reported.
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    Exit Function
                End If

                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' Cancel stops only before the next warehouse pair.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '**********************************
            '成功終了
            ChangeSoukoCd = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text plus type and method name.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    '''事業所コード変更処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeJigyouCd(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after every office code pair was checked, updated and logged.
        ChangeJigyouCd = -255

        Dim intRet As Integer
        Dim typChangeInfo As typCdChange
        ' Filled with the office targets for each pair and walked in list order.
        Dim listChangeInfo As List(Of typCdChange) = New List(Of typCdChange)
        Dim Nm As String

        Try
            ' Empty on entry.
            PO_ErrMsg = ""

            ' The office pairs are processed in file order.
            For ii As Integer = 0 To m_ChgList.Count - 1
                '********************************
                '
                '新旧コードのチェック
                '
                intRet = FK02.FK02_Search_Jigyou(m_ChgList(ii).OldCd, False)
                ' Unlike the customer lookup, FK02_Search_Jigyou gets no usage filter, only the
                ' code and a flag.
                If intRet = 0 Then
                    ' Only JIGYOU_NM goes into the history name, with no second name part.
                    Nm = gusrFK02_Jigyou.JIGYOU_NM.Trim
                Else
                    If intRet = 15 Then
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] は登録されていません"
                    Else
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] のチェックに失敗しました"
                    End If
                    Exit Function
                End If
                ' The same two-argument lookup is used for the new code.
                intRet = FK02.FK02_Search_Jigyou(m_ChgList(ii).NewCd, False)
                ' An existing office with the new code is refused.
                If intRet = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] は既に登録されているため指定できません"
                    Exit Function
                ElseIf intRet < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] のチェックに失敗しました"
                    Exit Function
                End If
                '********************************
                '
                '更新対象を追加
                '
                typChangeInfo = New typCdChange
                ' The office master row is renamed first, then every transaction and master table
                ' that carries JIGYOU_CD.
                typChangeInfo.SetValue("M20_JIGYOUSYO", "事業所マスタ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Every document header family, live and history, carries JIGYOU_CD.
                typChangeInfo.SetValue("D01_MIT_HD", "見積ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D06_JYU_HD", "受注ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D11_URI_HD", "売上ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D21_HTU_HD", "発注ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D31_SIR_HD", "仕入ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' D41_NYUSYU_HD is not in LockRec's special list, so it is locked on its own rows
                ' by CNTER.
                typChangeInfo.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D61_SYURI", "修理ﾃﾞｰﾀ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D71_NYUKN_HD", "入金ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' D81_SHA_HD is locked through LockRec's header-join branch, which joins the table
                ' with itself on DATA_NO.
                typChangeInfo.SetValue("D81_SHA_HD", "支払ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)


                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR21_HTU_HD_LOG", "発注履歴ボディ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR81_SHA_HD_LOG", "支払履歴ヘッダ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Departments name their office in JIGYOU_CD.
                typChangeInfo.SetValue("M28_BUKA", "部課マスタ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The customer, delivery, direct-ship, supplier, warehouse and product masters all
                ' record an office and are rewritten here.
                typChangeInfo.SetValue("M32_TOKSK", "得意先マスタ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M33_NOUNYUSAKI", "納入先マスタ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M34_CHOKUSOSAKI", "直送先マスタ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M42_SIRSK", "仕入先マスタ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M50_SOUKO", "倉庫マスタ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M52_HIN", "商品マスタ", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The master history tables are rewritten along with the masters.
                typChangeInfo.SetValue("MR32_TOKSK_LOG", "得意先マスタ履歴", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("MR42_SIRSK_LOG", "仕入先マスタ履歴", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("MR52_HIN_LOG", "商品マスタ履歴", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The customer and supplier total tables are split by office too.
                typChangeInfo.SetValue("R11_URINYUKN", "得意先売上入金累計", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("R12_SEIQ", "得意先請求累計", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("R14_URINYUKNMAE", "得意先売上入金前受累計", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("R21_SIRSHA", "仕入先仕入支払累計", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("R22_SIHA", "仕入先支払累計", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("R24_SIRSHAMAE", "仕入先前払累計", "JIGYOU_CD")
                listChangeInfo.Add(typChangeInfo)

                '********************************
                '
                '事業所コード変更
                '
                For jj As Integer = 0 To listChangeInfo.Count - 1
                    typChangeInfo = New typCdChange
                    ' Entries are taken in list order, with the office master first.
                    typChangeInfo = listChangeInfo(jj)

                    'ロック処理
                    intRet = LockRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).OldCd, PO_ErrMsg)
                    ' LockRec's message passes up.
                    If intRet < 0 Then
                        Exit Function
                    End If

                    '更新処理
                    intRet = ChangeRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).NewCd, m_ChgList(ii).OldCd, PO_ErrMsg, "")
                    ' ChangeRec's message passes up, and earlier targets stay renamed.
                    If intRet < 0 Then
                        Exit Function
                    End If
                Next
                '5.操作ログテーブル書き込み
                intRet = FK01.FK01_WriteUnyoInfo("F70", _
                                                 "", _
                                                    "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff") & ")", _
                                                    "事業所コードを[" & m_ChgList(ii).OldCd & "]から[" & m_ChgList(ii).NewCd & "]に変更", _
                                                    PO_ErrMsg, _
                                                    False, _
                                                    False, _
                                                    m_chgTime & " " & m_inpmanNm, _
                                                    Nm, _
                                                    "", _
                                                    "")
                If intRet < 0 Then
                    ' All office targets were already rewritten before this point.
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    Exit Function
                End If

                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' Cancel is checked only between pairs.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '**********************************
            '成功終了
            ChangeJigyouCd = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text, type and method name.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    '''部課コード変更処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeBukaCd(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after every department code pair was checked, updated and logged.
        ChangeBukaCd = -255

        ' Set per step by the Select below.
        Dim tblNm As String
        Dim tblJpnNm As String
        Dim ColNm As String
        Dim intRet As Integer
        Dim Nm As String

        Try
            ' Empty on entry.
            PO_ErrMsg = ""

            ' Department pairs in file order.
            For ii As Integer = 0 To m_ChgList.Count - 1
                '********************************
                '
                '新旧コードのチェック
                '
                intRet = FK02.FK02_Search_Buka(m_ChgList(ii).OldCd, False, "")
                ' 0 means the old department exists and gusrFK02_Buka holds its row.
                If intRet = 0 Then
                    ' The department history name is BUKA_NM alone.
                    Nm = gusrFK02_Buka.BUKA_NM.Trim
                Else
                    If intRet = 15 Then
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] は登録されていません"
                    Else
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] のチェックに失敗しました"
                    End If
                    Exit Function
                End If
                ' The new department code is checked the same way.
                intRet = FK02.FK02_Search_Buka(m_ChgList(ii).NewCd, False, "")
                ' An existing department with the new code is refused.
                If intRet = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] は既に登録されているため指定できません"
                    Exit Function
                ElseIf intRet < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] のチェックに失敗しました"
                    Exit Function
                End If

                '部課コード変更
                For jj As Integer = 0 To 18

                    ' Steps 0 to 18 map one to one to the Cases below, so each step sets all three
                    ' names before the lock.
                    Select Case jj
                        ' The department master is renamed first.
                        Case 0
                            tblNm = "M28_BUKA"
                            tblJpnNm = "部課マスタ"
                            ColNm = "BUKA_CD"
                        Case 1
                            tblNm = "D01_MIT_HD"
                            tblJpnNm = "見積ヘッダ"
                            ColNm = "BUKA_CD"
                        Case 2
                            tblNm = "D06_JYU_HD"
                            tblJpnNm = "受注ヘッダ"
                            ColNm = "BUKA_CD"
                        Case 3
                            tblNm = "D11_URI_HD"
                            tblJpnNm = "売上ヘッダ"
                            ColNm = "BUKA_CD"
                        ' Purchase-order and purchase headers record a department.
                        Case 4
                            tblNm = "D21_HTU_HD"
                            tblJpnNm = "発注ヘッダ"
                            ColNm = "BUKA_CD"
                        Case 5
                            tblNm = "D31_SIR_HD"
                            tblJpnNm = "仕入ヘッダ"
                            ColNm = "BUKA_CD"
                        ' Stock movement headers record a department.
                        Case 6
                            tblNm = "D41_NYUSYU_HD"
                            tblJpnNm = "入出庫ヘッダ"
                            ColNm = "BUKA_CD"
                        Case 7
                            tblNm = "D61_SYURI"
                            tblJpnNm = "修理ﾃﾞｰﾀ"
                            ColNm = "BUKA_CD"
                        ' Deposit headers are locked on their own rows.
                        Case 8
                            tblNm = "D71_NYUKN_HD"
                            tblJpnNm = "入金ヘッダ"
                            ColNm = "BUKA_CD"
                        ' D81_SHA_HD is locked through LockRec's header-join branch, a join with
                        ' itself on DATA_NO.
                        Case 9
                            tblNm = "D81_SHA_HD"
                            tblJpnNm = "支払ヘッダ"
                            ColNm = "BUKA_CD"
                        ' Steps 10 to 17 cover the history headers of the same document types.
                        Case 10
                            tblNm = "DR01_MIT_HD_LOG"
                            tblJpnNm = "見積履歴ヘッダ"
                            ColNm = "BUKA_CD"
                        Case 11
                            tblNm = "DR06_JYU_HD_LOG"
                            tblJpnNm = "受注履歴ヘッダ"
                            ColNm = "BUKA_CD"
                        Case 12
                            tblNm = "DR11_URI_HD_LOG"
                            tblJpnNm = "売上履歴ヘッダ"
                            ColNm = "BUKA_CD"
                        Case 13
                            tblNm = "DR21_HTU_HD_LOG"
                            tblJpnNm = "発注履歴ヘッダ"
                            ColNm = "BUKA_CD"
                        Case 14
                            tblNm = "DR31_SIR_HD_LOG"
                            tblJpnNm = "仕入履歴ヘッダ"
                            ColNm = "BUKA_CD"
                        Case 15
                            tblNm = "DR41_NYUSYU_HD_LOG"
                            tblJpnNm = "入出庫履歴ヘッダ"
                            ColNm = "BUKA_CD"
                        Case 16
                            tblNm = "DR71_NYUKN_HD_LOG"
                            tblJpnNm = "入金履歴ヘッダ"
                            ColNm = "BUKA_CD"
                        Case 17
                            tblNm = "DR81_SHA_HD_LOG"
                            tblJpnNm = "支払履歴ヘッダ"
                            ColNm = "BUKA_CD"
                        Case 18
                            ' Staff records carry a department, so M29_TANTO.BUKA_CD is renamed
                            ' last.
                            tblNm = "M29_TANTO"
                            tblJpnNm = "担当者マスタ"
                            ColNm = "BUKA_CD"
                        ' jj ends at 18 and 18 has a Case, so Case Else is not reached.
                        Case Else
                            Continue For
                    End Select

                    'ロック処理
                    intRet = LockRec(tblNm, tblJpnNm, ColNm, m_ChgList(ii).OldCd, PO_ErrMsg)
                    ' The lock message names the table.
                    If intRet < 0 Then
                        Exit Function
                    End If

                    '更新処理
                    intRet = ChangeRec(tblNm, tblJpnNm, ColNm, m_ChgList(ii).NewCd, m_ChgList(ii).OldCd, PO_ErrMsg, "")
                    ' Update failure: steps already done for this pair stay renamed.
                    If intRet < 0 Then
                        Exit Function
                    End If

                Next
                '5.操作ログテーブル書き込み
                intRet = FK01.FK01_WriteUnyoInfo("F70", _
                                                 "", _
                                                    "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff") & ")", _
                                                    "部課コードを[" & m_ChgList(ii).OldCd & "]から[" & m_ChgList(ii).NewCd & "]に変更", _
                                                    PO_ErrMsg, _
                                                    False, _
                                                    False, _
                                                    m_chgTime & " " & m_inpmanNm, _
                                                    Nm, _
                                                    "", _
                                                    "")
                If intRet < 0 Then
                    ' All nineteen steps have run before the history write.
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    Exit Function
                End If

                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' Cancel is seen only between department pairs.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '**********************************
            '成功終了
            ChangeBukaCd = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text followed by type and method name.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    '''担当者コード変更処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeTanCd(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after every staff code pair was checked, updated, INPMAN-renamed and
        ' logged.
        ChangeTanCd = -255

        Dim intRet As Integer
        Dim typChangeInfo As typCdChange
        ' Filled with the staff targets for each pair.
        Dim listChangeInfo As List(Of typCdChange) = New List(Of typCdChange)

        Dim Nm As String

        Try
            ' Empty on entry.
            PO_ErrMsg = ""

            ' Staff pairs in file order. ChangeErrCheck is the routine that refuses 9999 and the
            ' logged-in code.
            For ii As Integer = 0 To m_ChgList.Count - 1
                '********************************
                '
                '新旧コードのチェック
                '
                intRet = FK02.FK02_Search_Tanto(m_ChgList(ii).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "", "")
                ' 0 means the old staff code exists and gusrFK02_Tanto holds its row.
                If intRet = 0 Then
                    ' The staff history name is TAN_NM alone.
                    Nm = gusrFK02_Tanto.TAN_NM.Trim
                Else
                    If intRet = 15 Then
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] は登録されていません"
                    Else
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] のチェックに失敗しました"
                    End If
                    Exit Function
                End If
                ' The new staff code is looked up with the same arguments.
                intRet = FK02.FK02_Search_Tanto(m_ChgList(ii).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "", "")
                ' A staff member already registered under the new code is refused.
                If intRet = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] は既に登録されているため指定できません"
                    Exit Function
                ElseIf intRet < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] のチェックに失敗しました"
                    Exit Function
                End If
                '********************************
                '
                '更新対象を追加
                '
                typChangeInfo = New typCdChange
                ' The staff master row comes first.
                typChangeInfo.SetValue("M29_TANTO", "担当者マスタ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Settings rows in C15_UNYO and operation log rows carry the staff code in TAN_CD
                ' and are renamed too.
                typChangeInfo.SetValue("C15_UNYO", "運用設定マスタ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' C16_OPERATION_LOG is in LockRec's special list and is locked by selecting
                ' KAISYA_CD from its own rows.
                typChangeInfo.SetValue("C16_OPERATION_LOG", "操作ログ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Document headers name the responsible staff in TAN_CD.
                typChangeInfo.SetValue("D01_MIT_HD", "見積ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D06_JYU_HD", "受注ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D11_URI_HD", "売上ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D21_HTU_HD", "発注ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D31_SIR_HD", "仕入ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D61_SYURI", "修理ﾃﾞｰﾀ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D71_NYUKN_HD", "入金ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D81_SHA_HD", "支払ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Delivery data holds the staff code in HAISO_TAN_CD rather than TAN_CD.
                typChangeInfo.SetValue("D91_HAISO", "配送ﾃﾞｰﾀ", "HAISO_TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' History headers are rewritten with their live counterparts.
                typChangeInfo.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)


                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR21_HTU_HD_LOG", "発注履歴ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR81_SHA_HD_LOG", "支払履歴ヘッダ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Closing data and several masters hold the sales staff code in EIG_TNT_CD.
                typChangeInfo.SetValue("LS10_SIHA", "支払締切データ", "EIG_TNT_CD")
                ' LS10_SIHA is locked through LockRec's KAISYA_CD branch.
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' LU10_SEIQ is locked the same way as LS10_SIHA.
                typChangeInfo.SetValue("LU10_SEIQ", "請求締切データ", "EIG_TNT_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Regions store a staff member in TAN_CD.
                typChangeInfo.SetValue("M27_TIKU", "地区マスタ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Permission rows are keyed by staff and move to the new code.
                typChangeInfo.SetValue("M30_KENGEN", "担当者権限マスタ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Customer, supplier and warehouse masters and their histories use EIG_TNT_CD.
                typChangeInfo.SetValue("M32_TOKSK", "得意先マスタ", "EIG_TNT_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M42_SIRSK", "仕入先マスタ", "EIG_TNT_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M50_SOUKO", "倉庫マスタ", "EIG_TNT_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Staff budget rows follow the code.
                typChangeInfo.SetValue("M93_TANTO_YOSAN", "担当者予算マスタ", "TAN_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("MR32_TOKSK_LOG", "得意先マスタ履歴", "EIG_TNT_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' This is the last listed staff target. ChangeInpman then covers the INPMAN
                ' columns.
                typChangeInfo.SetValue("MR42_SIRSK_LOG", "仕入先マスタ履歴", "EIG_TNT_CD")
                listChangeInfo.Add(typChangeInfo)

                '********************************
                '
                '担当者コード変更
                '
                For jj As Integer = 0 To listChangeInfo.Count - 1
                    typChangeInfo = New typCdChange
                    ' Entries are taken in the order added.
                    typChangeInfo = listChangeInfo(jj)

                    'ロック処理
                    intRet = LockRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).OldCd, PO_ErrMsg)
                    ' LockRec's message passes up.
                    If intRet < 0 Then
                        Exit Function
                    End If

                    '更新処理
                    intRet = ChangeRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).NewCd, m_ChgList(ii).OldCd, PO_ErrMsg, "")
                    ' ChangeRec's message passes up.
                    If intRet < 0 Then
                        Exit Function
                    End If
                Next

                'インプ担当者
                intRet = ChangeInpman(m_ChgList(ii).OldCd, m_ChgList(ii).NewCd, PO_ErrMsg)
                ' ChangeInpman runs after the listed targets with the same old and new codes. It
                ' writes its own PO_ErrMsg, which passes up unchanged.
                If intRet < 0 Then
                    Exit Function
                End If

                '5.操作ログテーブル書き込み
                intRet = FK01.FK01_WriteUnyoInfo("F70", _
                                                 "", _
                                                 "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff") & ")", _
                                                 "担当者コードを[" & m_ChgList(ii).OldCd & "]から[" & m_ChgList(ii).NewCd & "]に変更", _
                                                 PO_ErrMsg, _
                                                 False, _
                                                 False, _
                                                 m_chgTime & " " & m_inpmanNm, _
                                                 Nm, _
                                                 "", _
                                                 "")
                If intRet < 0 Then
                    ' By this point both the listed tables and the INPMAN columns hold the new
                    ' code.
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    Exit Function
                End If

                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' Cancel is seen only between staff pairs.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '**********************************
            '成功終了
            ChangeTanCd = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text, type and method name.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    '''口座コード変更処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeKozaCd(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after every account code pair was checked, updated and logged.
        ChangeKozaCd = -255

        Dim intRet As Integer
        Dim typChangeInfo As typCdChange
        ' Filled with the account targets for each pair.
        Dim listChangeInfo As List(Of typCdChange) = New List(Of typCdChange)

        Dim Nm As String

        Try
            ' Empty on entry.
            PO_ErrMsg = ""

            ' Account pairs in file order.
            For ii As Integer = 0 To m_ChgList.Count - 1
                '********************************
                '
                '新旧コードのチェック
                '
                intRet = FK02.FK02_Search_Koza(m_ChgList(ii).OldCd, False, FK02.FK02Siyokbn.SiyoAll)
                ' 0 means the old account exists and gusrFK02_Koza holds its row.
                If intRet = 0 Then
                    ' The account history name is KOZA_NM alone.
                    Nm = gusrFK02_Koza.KOZA_NM.Trim
                Else
                    If intRet = 15 Then
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] は登録されていません"
                    Else
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] のチェックに失敗しました"
                    End If
                    Exit Function
                End If
                ' The new account code is checked with the same usage filter.
                intRet = FK02.FK02_Search_Koza(m_ChgList(ii).NewCd, False, FK02.FK02Siyokbn.SiyoAll)
                ' An existing account with the new code is refused.
                If intRet = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] は既に登録されているため指定できません"
                    Exit Function
                ElseIf intRet < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] のチェックに失敗しました"
                    Exit Function
                End If
                '********************************
                '
                '更新対象を追加
                '
                typChangeInfo = New typCdChange
                ' The account master comes first.
                typChangeInfo.SetValue("M24_KOZA", "口座マスタ", "KOZA_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' For D72_NYUKN_BD, LockRec locks the matching D71_NYUKN_HD headers through
                ' DATA_NO.
                typChangeInfo.SetValue("D72_NYUKN_BD", "入金ボディ", "KOZA_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' D82_SHA_BD is locked on its own rows by CNTER.
                typChangeInfo.SetValue("D82_SHA_BD", "支払ボディ", "KOZA_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The deposit and payment history bodies carry the account as well.
                typChangeInfo.SetValue("DR72_NYUKN_BD_LOG", "入金履歴ボディ", "KOZA_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR82_SHA_BD_LOG", "支払履歴ボディ", "KOZA_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' The company master records an account code and is rewritten too.
                typChangeInfo.SetValue("M02_KAISYA", "会社マスタ", "KOZA_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Offices hold up to four account codes in separate columns. Each column gets its
                ' own entry because one UPDATE changes one column.
                typChangeInfo.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_1")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_2")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_3")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_4")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' M25_FURI_TESURYO is in LockRec's special list and is locked by selecting
                ' KAISYA_CD.
                typChangeInfo.SetValue("M25_FURI_TESURYO", "振込手数料マスタ", "KOZA_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Customer and supplier masters and their histories record an account.
                typChangeInfo.SetValue("M32_TOKSK", "得意先マスタ", "KOZA_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M42_SIRSK", "仕入先マスタ", "KOZA_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("MR32_TOKSK_LOG", "得意先履歴", "KOZA_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "KOZA_CD")
                listChangeInfo.Add(typChangeInfo)


                '********************************
                '
                '口座コード変更
                '
                For jj As Integer = 0 To listChangeInfo.Count - 1
                    typChangeInfo = New typCdChange
                    ' Entries are taken in list order, so each of the four office columns gets its
                    ' own lock and update.
                    typChangeInfo = listChangeInfo(jj)

                    'ロック処理
                    intRet = LockRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).OldCd, PO_ErrMsg)
                    ' The lock failure message names the table.
                    If intRet < 0 Then
                        Exit Function
                    End If

                    '更新処理
                    intRet = ChangeRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).NewCd, m_ChgList(ii).OldCd, PO_ErrMsg, "")
                    ' Update failure: earlier targets of this pair stay renamed.
                    If intRet < 0 Then
                        Exit Function
                    End If
                Next
                '5.操作ログテーブル書き込み
                intRet = FK01.FK01_WriteUnyoInfo("F70", _
                                                 "", _
                                                    "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff") & ")", _
                                                    "口座コードを[" & m_ChgList(ii).OldCd & "]から[" & m_ChgList(ii).NewCd & "]に変更", _
                                                    PO_ErrMsg, _
                                                    False, _
                                                    False, _
                                                    m_chgTime & " " & m_inpmanNm, _
                                                    Nm, _
                                                    "", _
                                                    "")
                If intRet < 0 Then
                    ' The account targets were already rewritten when this fails.
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    Exit Function
                End If

                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' Cancel is checked after each account pair.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '**********************************
            '成功終了
            ChangeKozaCd = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text, type and method name.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    '''得意先分類コード変更処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeTokskBnrCd(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after every customer class pair was checked, updated and logged.
        ChangeTokskBnrCd = -255

        ' Set per step in the Select below.
        Dim tblNm As String
        Dim tblJpnNm As String
        Dim ColNm As String
        Dim intRet As Integer
        Dim Nm As String

        Try
            ' Empty on entry.
            PO_ErrMsg = ""

            ' Customer class pairs in file order.
            For ii As Integer = 0 To m_ChgList.Count - 1
                '********************************
                '
                '新旧コードのチェック
                '
                intRet = FK02.FK02_Search_TokskBnr(m_ChgList(ii).OldCd, False)
                ' 0 means the old class exists and gusrFK02_TokskBnr holds its row.
                If intRet = 0 Then
                    ' Only BNR_NM goes into the history name.
                    Nm = gusrFK02_TokskBnr.BNR_NM.Trim
                Else
                    If intRet = 15 Then
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] は登録されていません"
                    Else
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] のチェックに失敗しました"
                    End If
                    Exit Function
                End If
                ' The new class code is checked the same way.
                intRet = FK02.FK02_Search_TokskBnr(m_ChgList(ii).NewCd, False)
                ' An existing class with the new code is refused.
                If intRet = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] は既に登録されているため指定できません"
                    Exit Function
                ElseIf intRet < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] のチェックに失敗しました"
                    Exit Function
                End If

                '得意先分類コード変更
                For jj As Integer = 0 To 2

                    ' Three steps, 0 to 2, each with its own Case.
                    Select Case jj
                        ' The class master is renamed first.
                        Case 0
                            tblNm = "M31_TOKSK_BNR"
                            tblJpnNm = "得意先分類マスタ"
                            ColNm = "TOKSK_BNR_CD"
                        Case 1
                            ' Billing closing data stores the customer class and is renamed along
                            ' with the master.
                            tblNm = "LU10_SEIQ"
                            ' LU10_SEIQ is locked through LockRec's KAISYA_CD branch.
                            tblJpnNm = "請求締切データ"
                            ColNm = "TOKSK_BNR_CD"
                        Case 2
                            ' Customers that use the class are renamed last.
                            tblNm = "M32_TOKSK"
                            tblJpnNm = "得意先マスタ"
                            ColNm = "TOKSK_BNR_CD"
                        ' jj never goes above 2, so Case Else is not reached.
                        Case Else
                            Continue For
                    End Select

                    'ロック処理
                    intRet = LockRec(tblNm, tblJpnNm, ColNm, m_ChgList(ii).OldCd, PO_ErrMsg)
                    ' LockRec's message passes up.
                    If intRet < 0 Then
                        Exit Function
                    End If

                    '更新処理
                    intRet = ChangeRec(tblNm, tblJpnNm, ColNm, m_ChgList(ii).NewCd, m_ChgList(ii).OldCd, PO_ErrMsg, "")
                    ' ChangeRec's message passes up.
                    If intRet < 0 Then
                        Exit Function
                    End If

                Next
                '5.操作ログテーブル書き込み
                intRet = FK01.FK01_WriteUnyoInfo("F70", _
                                                 "", _
                                                    "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff") & ")", _
                                                    "得意先分類コードを[" & m_ChgList(ii).OldCd & "]から[" & m_ChgList(ii).NewCd & "]に変更", _
                                                    PO_ErrMsg, _
                                                    False, _
                                                    False, _
                                                    m_chgTime & " " & m_inpmanNm, _
                                                    Nm, _
                                                    "", _
                                                    "")
                If intRet < 0 Then
                    ' The three tables already hold the new class when this fails.
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    Exit Function
                End If

                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' Cancel is checked between class pairs.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '**********************************
            '成功終了
            ChangeTokskBnrCd = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text, type and method name.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    '''仕入先分類コード変更処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeSirskBnrCd(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after every supplier class pair was checked, updated and logged.
        ChangeSirskBnrCd = -255

        ' Set per step in the Select below.
        Dim tblNm As String
        Dim tblJpnNm As String
        Dim ColNm As String
        Dim intRet As Integer
        Dim Nm As String

        Try
            ' Empty on entry.
            PO_ErrMsg = ""

            ' Supplier class pairs in file order.
            For ii As Integer = 0 To m_ChgList.Count - 1
                '********************************
                '
                '新旧コードのチェック
                '
                intRet = FK02.FK02_Search_SirskBnr(m_ChgList(ii).OldCd, False)
                ' 0 means the old class exists and gusrFK02_SirskBnr holds its row.
                If intRet = 0 Then
                    ' Only BNR_NM goes into the history name.
                    Nm = gusrFK02_SirskBnr.BNR_NM.Trim
                Else
                    If intRet = 15 Then
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] は登録されていません"
                    Else
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] のチェックに失敗しました"
                    End If
                    Exit Function
                End If
                ' The new class code is checked the same way.
                intRet = FK02.FK02_Search_SirskBnr(m_ChgList(ii).NewCd, False)
                ' An existing class with the new code is refused.
                If intRet = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] は既に登録されているため指定できません"
                    Exit Function
                ElseIf intRet < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] のチェックに失敗しました"
                    Exit Function
                End If

                '仕入先分類コード変更
                For jj As Integer = 0 To 2

                    ' Three steps mirroring the customer class routine.
                    Select Case jj
                        Case 0
                            ' The supplier class master comes first.
                            tblNm = "M41_SIRSK_BNR"
                            tblJpnNm = "仕入先分類マスタ"
                            ColNm = "SIRSK_BNR_CD"
                        Case 1
                            ' LS10_SIHA is locked through LockRec's KAISYA_CD branch.
                            tblNm = "LS10_SIHA"
                            tblJpnNm = "支払締切データ"
                            ColNm = "SIRSK_BNR_CD"
                        Case 2
                            ' Suppliers that use the class are renamed last.
                            tblNm = "M42_SIRSK"
                            tblJpnNm = "仕入先マスタ"
                            ColNm = "SIRSK_BNR_CD"
                        ' jj never goes above 2, so Case Else is not reached.
                        Case Else
                            Continue For
                    End Select

                    'ロック処理
                    intRet = LockRec(tblNm, tblJpnNm, ColNm, m_ChgList(ii).OldCd, PO_ErrMsg)
                    ' LockRec's message passes up.
                    If intRet < 0 Then
                        Exit Function
                    End If

                    '更新処理
                    intRet = ChangeRec(tblNm, tblJpnNm, ColNm, m_ChgList(ii).NewCd, m_ChgList(ii).OldCd, PO_ErrMsg, "")
                    ' ChangeRec's message passes up.
                    If intRet < 0 Then
                        Exit Function
                    End If

                Next
                '5.操作ログテーブル書き込み
                intRet = FK01.FK01_WriteUnyoInfo("F70", _
                                                 "", _
                                                    "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff") & ")", _
                                                    "仕入先分類コードを[" & m_ChgList(ii).OldCd & "]から[" & m_ChgList(ii).NewCd & "]に変更", _
                                                    PO_ErrMsg, _
                                                    False, _
                                                    False, _
                                                    m_chgTime & " " & m_inpmanNm, _
                                                    Nm, _
                                                    "", _
                                                    "")
                If intRet < 0 Then
                    ' The three tables already hold the new class when this fails.
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    Exit Function
                End If

                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' Cancel is checked between class pairs.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '**********************************
            '成功終了
            ChangeSirskBnrCd = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text, type and method name.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    '''商品分類コード変更処理
    ''' </summary>
    ''' <param name="PI_Kbn">処理する対象(1か2か3)</param>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeHinBnrCd(ByVal PI_Kbn As String, ByRef PO_ErrMsg As String) As Integer
        ' Works on m_ChgList_HinBnr, not m_ChgList. The list must be filled by the ReadFile_HinBnr
        ' variant that matches PI_Kbn.
        ChangeHinBnrCd = -255

        Dim tblNm As String
        Dim tblJpnNm As String
        Dim ColNm As String
        ' Holds the extra conditions for the current step. It is passed to both LockRec and
        ' ChangeRec, so the lock and the update cover the same rows.
        Dim Where As String
        Dim intRet As Integer
        Dim Nm As String

        Try
            ' Empty on entry.
            PO_ErrMsg = ""

            ' Pairs come from m_ChgList_HinBnr, each with its parent codes. An empty list returns
            ' 0 at once.
            For ii As Integer = 0 To m_ChgList_HinBnr.Count - 1
                '********************************
                '
                '新旧コードのチェック
                '
                If PI_Kbn = "1" Then
                    ' Levels 2 and 3 are looked up under their parent codes, so the same code
                    ' under a different parent does not count as already registered.
                    intRet = FK02.FK02_Search_HinBnr1(m_ChgList_HinBnr(ii).OldCd, False)
                ElseIf PI_Kbn = "2" Then
                    ' Level 2: the old code is looked up under its level-1 parent, HinBnr1.
                    intRet = FK02.FK02_Search_HinBnr2(m_ChgList_HinBnr(ii).HinBnr1, m_ChgList_HinBnr(ii).OldCd, False)
                Else
                    ' Any PI_Kbn other than "1" or "2" lands here as a level-3 lookup under both
                    ' parent codes.
                    intRet = FK02.FK02_Search_HinBnr3(m_ChgList_HinBnr(ii).HinBnr1, m_ChgList_HinBnr(ii).HinBnr2, m_ChgList_HinBnr(ii).OldCd, False)
                End If

                ' All three lookups report into the same gusrFK02_HinBnr record, whose BNR_NM
                ' becomes the history name.
                If intRet = 0 Then
                    Nm = gusrFK02_HinBnr.BNR_NM.Trim
                Else
                    If intRet = 15 Then
                        PO_ErrMsg = "旧コード [ " & m_ChgList_HinBnr(ii).OldCd & "] は登録されていません"
                    Else
                        PO_ErrMsg = "旧コード [ " & m_ChgList_HinBnr(ii).OldCd & "] のチェックに失敗しました"
                    End If
                    Exit Function
                End If
                ' The new code is checked at the same level and under the same parents as the old
                ' one.
                If PI_Kbn = "1" Then
                    intRet = FK02.FK02_Search_HinBnr1(m_ChgList_HinBnr(ii).NewCd, False)
                ElseIf PI_Kbn = "2" Then
                    intRet = FK02.FK02_Search_HinBnr2(m_ChgList_HinBnr(ii).HinBnr1, m_ChgList_HinBnr(ii).NewCd, False)
                Else
                    intRet = FK02.FK02_Search_HinBnr3(m_ChgList_HinBnr(ii).HinBnr1, m_ChgList_HinBnr(ii).HinBnr2, m_ChgList_HinBnr(ii).NewCd, False)
                End If

                ' A class already registered at that place in the tree blocks the pair.
                If intRet = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList_HinBnr(ii).NewCd & "] は既に登録されているため指定できません"
                    Exit Function
                ElseIf intRet < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList_HinBnr(ii).NewCd & "] のチェックに失敗しました"
                    Exit Function
                End If

                '商品分類コード変更
                Dim CntStart As Integer = 0
                ' Any PI_Kbn other than "1" or "2" is treated as level 3, both here and in the
                ' searches above. Callers must pass only "1", "2" or "3".
                If PI_Kbn = "1" Or PI_Kbn = "2" Then
                    ' Levels 1 and 2 run steps 0, 1 and 2.
                    CntStart = 2
                Else
                    ' Level 3 runs only steps 0 and 1.
                    CntStart = 1
                End If

                ' For levels 1 and 2, jj runs 0 to 2 (three steps). For level 3 it runs 0 to 1, so
                ' step 2 never happens. Only levels 1 and 2 have child rows in M51_HIN_BNR that
                ' carry the code as a parent.
                For jj As Integer = 0 To CntStart
                    ' Reset at each step so that conditions built for one table never carry into
                    ' the next.
                    Where = ""

                    Select Case jj
                        Case 0
                            ' Step 0 renames the class row itself in M51_HIN_BNR, through
                            ' LockRec's generic branch, which appends Where.
                            tblNm = "M51_HIN_BNR"
                            tblJpnNm = "商品分類マスタ"
                            ColNm = "HIN_BNR_CD"

                            ' Each class level is stored in the same table, M51_HIN_BNR, and a row
                            ' is told apart by HIN_BNR_KBN plus its parent codes. Step 0 therefore
                            ' renames only the row whose level is PI_Kbn and whose parents match.
                            ' For level 1, HinBnr1 and HinBnr2 are empty, so the parents must be
                            ' ''. Example: level 2, parent "A1", old "B" gives WHERE HIN_BNR_CD =
                            ' 'B' AND HIN_BNR_KBN = '2' AND HIN_BNR_CD1 = 'A1' AND HIN_BNR_CD2 =
                            ' '' AND KAISYA_CD = ...
                            Where = " HIN_BNR_KBN = '" & PI_Kbn & "' AND " & vbNewLine
                            ' Parent codes are spliced into the SQL text, so single quotes are
                            ' doubled. For example A'1 becomes 'A''1'.
                            Where = Where & " HIN_BNR_CD1 = '" & Replace(m_ChgList_HinBnr(ii).HinBnr1, "'", "''") & "' AND " & vbNewLine
                            ' Level 3 example: parents A1 and B2 with old C give HIN_BNR_CD = 'C'
                            ' AND HIN_BNR_KBN = '3' AND HIN_BNR_CD1 = 'A1' AND HIN_BNR_CD2 = 'B2'
                            ' AND KAISYA_CD = ….
                            Where = Where & " HIN_BNR_CD2 = '" & Replace(m_ChgList_HinBnr(ii).HinBnr2, "'", "''") & "' AND " & vbNewLine
                        ' Step 1 picks the product column from the level number, e.g. PI_Kbn "3"
                        ' gives HIN_BNR_CD3. Parent filters are added only above level 1, so a
                        ' level-2 code is changed only on products that also carry the given
                        ' level-1 code.
                        Case 1
                            ' Step 1 renames the class on products in M52_HIN, locked through
                            ' LockRec's generic branch.
                            tblNm = "M52_HIN"
                            tblJpnNm = "商品マスタ"
                            ColNm = "HIN_BNR_CD" & PI_Kbn

                            ' Level 1 adds no parent filter, so every product with the old level-1
                            ' code is changed.
                            If PI_Kbn <> "1" Then
                                If PI_Kbn = "2" Then
                                    ' Level 2: products must also carry the given level-1 code.
                                    Where = Where & " HIN_BNR_CD1 = '" & Replace(m_ChgList_HinBnr(ii).HinBnr1, "'", "''") & "' AND " & vbNewLine
                                Else
                                    ' Level 3 example: parents A1 and B2 with old C give
                                    ' HIN_BNR_CD3 = 'C' AND HIN_BNR_CD1 = 'A1' AND HIN_BNR_CD2 =
                                    ' 'B2' AND KAISYA_CD = ….
                                    Where = Where & " HIN_BNR_CD1 = '" & Replace(m_ChgList_HinBnr(ii).HinBnr1, "'", "''") & "' AND " & vbNewLine
                                    Where = Where & " HIN_BNR_CD2 = '" & Replace(m_ChgList_HinBnr(ii).HinBnr2, "'", "''") & "' AND " & vbNewLine
                                End If
                            End If
                        ' Step 2 rewrites the parent code in the child class rows. For level 1 it
                        ' is HIN_BNR_CD1 in every row under the old code. For level 2 it is
                        ' HIN_BNR_CD2, limited to rows under the same level-1 parent, so an equal
                        ' level-2 code under another parent is left alone.
                        Case 2
                            tblNm = "M51_HIN_BNR"
                            tblJpnNm = "商品分類マスタ"
                            If PI_Kbn = "1" Then
                                ' Level 1 example: old A and new Z give UPDATE M51_HIN_BNR SET
                                ' HIN_BNR_CD1 = 'Z' WHERE HIN_BNR_CD1 = 'A' AND KAISYA_CD = …,
                                ' which moves every row whose level-1 parent is A.
                                ColNm = "HIN_BNR_CD1"
                            Else
                                ' Level 2 example: parent A1, old B and new Y give SET HIN_BNR_CD2
                                ' = 'Y' WHERE HIN_BNR_CD2 = 'B' AND HIN_BNR_CD1 = 'A1' AND
                                ' KAISYA_CD = ….
                                ColNm = "HIN_BNR_CD2"
                                ' Every condition built in Where ends with "AND " and a line
                                ' break. LockRec and ChangeRec append their own conditions
                                ' straight after it, so a Where that does not end in AND would
                                ' produce broken SQL.
                                Where = Where & " HIN_BNR_CD1 = '" & Replace(m_ChgList_HinBnr(ii).HinBnr1, "'", "''") & "' AND " & vbNewLine
                            End If
                        ' jj never goes above 2, so Case Else is not reached.
                        Case Else
                            Continue For
                    End Select

                    'ロック処理
                    intRet = LockRec(tblNm, tblJpnNm, ColNm, m_ChgList_HinBnr(ii).OldCd, PO_ErrMsg, Where)
                    ' LockRec's message passes up.
                    If intRet < 0 Then
                        Exit Function
                    End If

                    '更新処理
                    intRet = ChangeRec(tblNm, tblJpnNm, ColNm, m_ChgList_HinBnr(ii).NewCd, m_ChgList_HinBnr(ii).OldCd, PO_ErrMsg, Where)
                    ' ChangeRec's message passes up, and steps already done stay applied.
                    If intRet < 0 Then
                        Exit Function
                    End If

                Next
                '5.操作ログテーブル書き込み
                intRet = FK01.FK01_WriteUnyoInfo("F70", _
                                                 "", _
                                                    "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff") & ")", _
                                                    "商品分類コード" & PI_Kbn & "を[" & m_ChgList_HinBnr(ii).OldCd & "]から[" & m_ChgList_HinBnr(ii).NewCd & "]に変更", _
                                                    PO_ErrMsg, _
                                                    False, _
                                                    False, _
                                                    m_chgTime & " " & m_inpmanNm, _
                                                    Nm, _
                                                    "", _
                                                    "")
                ' The history text carries the level. For example, PI_Kbn "2" gives
                ' 商品分類コード2を[B]から[Y]に変更.
                If intRet < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    Exit Function
                End If

                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' Cancel is checked between class pairs.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '**********************************
            '成功終了
            ChangeHinBnrCd = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text, type and method name.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    '''地区コード変更処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeTikuCd(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after every region code pair was checked, updated and logged.
        ChangeTikuCd = -255

        Dim intRet As Integer
        Dim typChangeInfo As typCdChange
        ' Filled with the region targets for each pair.
        Dim listChangeInfo As List(Of typCdChange) = New List(Of typCdChange)

        Dim Nm As String

        Try
            ' Empty on entry.
            PO_ErrMsg = ""

            ' Region pairs in file order.
            For ii As Integer = 0 To m_ChgList.Count - 1
                '********************************
                '
                '新旧コードのチェック
                '
                intRet = FK02.FK02_Search_Tiku(m_ChgList(ii).OldCd, False)
                ' 0 means the old region exists and gusrFK02_Tiku holds its row.
                If intRet = 0 Then
                    ' The region history name is taken from BNR_NM of the region lookup.
                    Nm = gusrFK02_Tiku.BNR_NM.Trim
                Else
                    If intRet = 15 Then
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] は登録されていません"
                    Else
                        PO_ErrMsg = "旧コード [ " & m_ChgList(ii).OldCd & "] のチェックに失敗しました"
                    End If
                    Exit Function
                End If
                ' The new region code is looked up the same way.
                intRet = FK02.FK02_Search_Tiku(m_ChgList(ii).NewCd, False)
                ' An existing region with the new code is refused.
                If intRet = 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] は既に登録されているため指定できません"
                    Exit Function
                ElseIf intRet < 0 Then
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & "] のチェックに失敗しました"
                    Exit Function
                End If
                '********************************
                '
                '更新対象を追加
                '
                typChangeInfo = New typCdChange
                ' The region master comes first.
                typChangeInfo.SetValue("M27_TIKU", "地区マスタ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Document headers record a region and are locked on their own rows.
                typChangeInfo.SetValue("D01_MIT_HD", "見積ヘッダ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D06_JYU_HD", "受注ヘッダ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D11_URI_HD", "売上ヘッダ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D21_HTU_HD", "発注ヘッダ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("D31_SIR_HD", "仕入ヘッダ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' History headers are rewritten with their live counterparts.
                typChangeInfo.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)


                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR21_HTU_HD_LOG", "発注履歴ヘッダ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)


                typChangeInfo = New typCdChange
                ' LS10_SIHA is locked through LockRec's KAISYA_CD branch.
                typChangeInfo.SetValue("LS10_SIHA", "支払締切データ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' LU10_SEIQ is locked through the same KAISYA_CD branch.
                typChangeInfo.SetValue("LU10_SEIQ", "請求締切データ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                ' Customer and supplier masters and their histories record a region.
                typChangeInfo.SetValue("M32_TOKSK", "得意先マスタ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("M42_SIRSK", "仕入先マスタ", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("MR32_TOKSK_LOG", "得意先マスタ履歴", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                typChangeInfo = New typCdChange
                typChangeInfo.SetValue("MR42_SIRSK_LOG", "仕入先マスタ履歴", "TIKU_CD")
                listChangeInfo.Add(typChangeInfo)

                '********************************
                '
                '地区コード変更
                '
                For jj As Integer = 0 To listChangeInfo.Count - 1
                    typChangeInfo = New typCdChange
                    ' Entries are taken in list order, with the region master first.
                    typChangeInfo = listChangeInfo(jj)

                    'ロック処理
                    intRet = LockRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).OldCd, PO_ErrMsg)
                    ' LockRec's message passes up.
                    If intRet < 0 Then
                        Exit Function
                    End If

                    '更新処理
                    intRet = ChangeRec(typChangeInfo.tblNm, typChangeInfo.tblJpnNm, typChangeInfo.ColNm, m_ChgList(ii).NewCd, m_ChgList(ii).OldCd, PO_ErrMsg, "")
                    ' ChangeRec's message passes up.
                    If intRet < 0 Then
                        Exit Function
                    End If
                Next
                '5.操作ログテーブル書き込み
                intRet = FK01.FK01_WriteUnyoInfo("F70", _
                                                "", _
                                                "コード変更履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff") & ")", _
                                                "地区コードを[" & m_ChgList(ii).OldCd & "]から[" & m_ChgList(ii).NewCd & "]に変更", _
                                                PO_ErrMsg, _
                                                False, _
                                                False, _
                                                m_chgTime & " " & m_inpmanNm, _
                                                Nm, _
                                                "", _
                                                "")

                If intRet < 0 Then
                    ' The region targets were already rewritten when this fails.
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" & PO_ErrMsg
                    Exit Function
                End If

                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' Cancel is checked between region pairs.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '**********************************
            '成功終了
            ChangeTikuCd = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text, type and method name.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    ''' One update target: physical table, display name used in error messages, and the column
    ''' holding the code.
    ''' </summary>
    Private Structure typCdChange

        ''' <summary>
        ''' Dim members of a Structure are Public, so the Change functions read tblNm, tblJpnNm and
        ''' ColNm directly.
        ''' </summary>
        Dim tblNm As String
        ''' <summary>
        ''' Display name passed to LockRec and ChangeRec for their error messages.
        ''' </summary>
        Dim tblJpnNm As String
        ''' <summary>
        ''' The column compared with the old code and set to the new one.
        ''' </summary>
        Dim ColNm As String

        ''' <summary>
        ''' Overwrites all three fields at once on the local copy. An entry already in the list is
        ''' unaffected.
        ''' </summary>
        Public Sub SetValue(ByVal PI_tblNm As String, _
                            ByVal PI_JpnNm As String, _
                            ByVal PI_ColNm As String)

            tblNm = PI_tblNm
            tblJpnNm = PI_JpnNm
            ColNm = PI_ColNm

        End Sub

    End Structure


    ''' <summary>
    ''' One old/new pair read from the file, both trimmed.
    ''' </summary>
    Public Structure ChgInfo
        ''' <summary>
        ''' Looked up in the master and used in every WHERE clause.
        ''' </summary>
        Public OldCd As String
        ''' <summary>
        ''' Written by each UPDATE and checked by ChangeErrCheck.
        ''' </summary>
        Public NewCd As String
        ''' <summary>
        ''' Stores the values as given. The trimming is done by ReadFile before this call.
        ''' </summary>
        Public Sub Initialize(ByVal PI_OldCd As String, ByVal PI_NewCd As String)
            OldCd = PI_OldCd
            NewCd = PI_NewCd
        End Sub
    End Structure

    ''' <summary>
    ''' Class code pair plus its parent codes. HinBnr1 and HinBnr2 are empty when the level has no
    ''' such parent.
    ''' </summary>
    Public Structure ChgInfo_HinBnr
        Public OldCd As String
        Public NewCd As String
        ''' <summary>
        ''' Compared with HIN_BNR_CD1 in ChangeHinBnrCd's conditions and passed to the level-2 and
        ''' level-3 lookups.
        ''' </summary>
        Public HinBnr1 As String
        ''' <summary>
        ''' Compared with HIN_BNR_CD2 and used only for level 3, apart from step 0's parent match.
        ''' </summary>
        Public HinBnr2 As String
        ''' <summary>
        ''' Stores the values as given, after trimming by the ReadFile_HinBnr variants.
        ''' </summary>
        Public Sub Initialize(ByVal PI_OldCd As String, ByVal PI_NewCd As String, ByVal PI_HinBnrCd1 As String, ByVal PI_HinBnrCd2 As String)
            OldCd = PI_OldCd
            NewCd = PI_NewCd
            HinBnr1 = PI_HinBnrCd1
            HinBnr2 = PI_HinBnrCd2
        End Sub
    End Structure


    ''' <summary>
    ''' Selects the length limit and extra rules in ChangeErrCheck.
    ''' </summary>
    Public Enum enmTaisyo
        ''' <summary>
        ''' Members start at 0 in declaration order. ChangeErrCheck switches on them one case each,
        ''' so reordering them changes no check in this module.
        ''' </summary>
        TokskCd
        SirskCd
        HinCd
        NounyuCd
        ChokusoCd
        SoukoCd
        JigyouCd
        BukaCd
        TanCd
        KozaCd
        TokskBnrCd
        SirskBnrCd
        ''' <summary>
        ''' HinBnrCd1 to HinBnrCd3 are separate members but share the same 4-character rule in
        ''' ChangeErrCheck.
        ''' </summary>
        HinBnrCd1
        HinBnrCd2
        HinBnrCd3
        TikuCd
    End Enum

    ''' <summary>
    '''インプの担当者コード変更処理
    ''' </summary>
    ''' <param name="PI_OldCd">旧コード</param>
    ''' <param name="PI_NewCd">新コード</param>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeInpman(ByVal PI_OldCd As String, ByVal PI_NewCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Renames the old staff code in the INPMAN column of every table found in the catalog.
        ' Returns 0 only if every found table was locked and updated.
        ChangeInpman = -255

        Dim strSQL As String
        ' Starts as Nothing so that Finally can tell whether a DataSet still needs disposing.
        Dim ds As DataSet = Nothing

        Try
            ' Empty on entry, so a 0 result comes with no message.
            PO_ErrMsg = ""

            '勘定年度マスタと会計情報マスタを除きインプが入っているテーブル全てを変更

            strSQL = ""
            ' This lists every user table (xtype 'U') that has an INPMAN column, whose name does
            ' not start with W, in name order. New tables with INPMAN are picked up without
            ' changing this code.
            strSQL = "SELECT "
            ' Only the table name is returned, aliased TABLE_NAME for the loop below.
            strSQL = strSQL & " SYSOBJ.name AS TABLE_NAME "
            strSQL = strSQL & "FROM "
            ' Reads the SQL Server catalog views syscolumns and sysobjects, joined on id.
            strSQL = strSQL & " syscolumns AS SYSCOL, "
            strSQL = strSQL & " sysobjects AS SYSOBJ "
            strSQL = strSQL & "WHERE "
            ' xtype 'U' limits the list to user tables, so views and system objects are left out.
            strSQL = strSQL & " SYSOBJ.xtype = 'U' AND "
            strSQL = strSQL & " SYSCOL.id = SYSOBJ.id AND "
            ' Matches the column name INPMAN exactly, one row per table that has it.
            strSQL = strSQL & " SYSCOL.name = 'INPMAN' AND "
            strSQL = strSQL & " SYSOBJ.name NOT LIKE 'W%' "
            ' Tables are processed in name order, so a failure always stops at the same point in
            ' the list.
            strSQL = strSQL & "ORDER BY SYSOBJ.name"

            ' A fresh DataSet receives the catalog rows.
            ds = New DataSet

            ' Only Ok and Inv read rows. Any other status ends the function with -255.
            Select Case gcnnMain.ExecuteAdapter(strSQL, ds, "")
                ' Inv, no such tables, leads to an empty loop and a return value of 0.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    ' Tables(0) is the catalog query's result, and its TABLE_NAME column drives
                    ' the loop.
                    With ds.Tables(0)
                        ' Each listed table is locked and then updated before the next one is
                        ' touched.
                        For ii As Integer = 0 To .Rows.Count - 1
                            ' These three tables keep their INPMAN values. Every other table found
                            ' above is locked and then updated in turn.
                            If Not (.Rows(ii).Item("TABLE_NAME").ToString = "C21_NENGOU" Or .Rows(ii).Item("TABLE_NAME").ToString = "M01_KAZEI_HD" Or .Rows(ii).Item("TABLE_NAME").ToString = "M01_KAZEI_BD") Then
                                ' An empty display name makes LockRec and ChangeRec report the
                                ' physical table name.
                                If LockRec(.Rows(ii).Item("TABLE_NAME").ToString, _
                                            "", _
                                            "INPMAN", _
                                            PI_OldCd, _
                                            PO_ErrMsg) < 0 Then
                                    ' LockRec's message names the physical table and passes up
                                    ' unchanged. Tables earlier in name order are already updated.
                                    Exit Function
                                End If

                                ' INPMAN is set to the new code only where it held the old code,
                                ' within gstrKaiCd.
                                If ChangeRec(.Rows(ii).Item("TABLE_NAME").ToString, _
                                                 "", _
                                                 "INPMAN", _
                                                 PI_NewCd, _
                                                 PI_OldCd, _
                                                 PO_ErrMsg, _
                                                 "") < 0 Then
                                    ' ChangeRec's message passes up unchanged.
                                    Exit Function
                                End If
                            End If
                        Next
                    End With

                    ' Disposed here and set to Nothing, so Finally skips it.
                    ds.Dispose()
                    ds = Nothing

                    ' Reached after the loop ends, so 0 means every table checked was handled.
                    ChangeInpman = 0
                    Exit Function

                Case Else
                    ' Reached only when the catalog query itself fails. No table has been touched
                    ' at that point.
                    PO_ErrMsg = "入力担当者列があるテーブル名の取得に失敗しました"
                    ' Neither LockRec nor ChangeRec has been called when this message is set.
                    Exit Function

            End Select

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text, type and method name.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name
            ' Leaves with -255 and passes through Finally.
            Exit Function

        Finally
            ' This Dispose covers every path that leaves through an Exit Function or an exception.
            ' The success path has already disposed ds and set it to Nothing.
            If Not ds Is Nothing Then
                Try
                    ' Any error from Dispose is swallowed, so cleanup cannot replace the original
                    ' message.
                    ds.Dispose()
                Catch
                End Try
            End If
        End Try

    End Function

    ''' <summary>
    '''レコードロック処理
    ''' </summary>
    ''' <param name="PI_Table">対象テーブル</param>
    ''' <param name="PI_TableJpn">対象テーブルの日本語名</param>
    ''' <param name="PI_Col">対象列名</param>
    ''' <param name="PI_OldCd">旧コード</param>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function LockRec(ByVal PI_Table As String, _
                            ByVal PI_TableJpn As String, _
                            ByVal PI_Col As String, _
                            ByVal PI_OldCd As String, _
                            ByRef PO_ErrMsg As String, _
                            Optional ByVal PI_OtherCond As String = "") As Integer
        ' Returns 0 only after the lock query succeeds. Every early exit leaves -255, and the
        ' message names the table by its display name.
        LockRec = -255

        Dim strSQL As String
        ' Starts as Nothing so that Finally disposes it only if a query was run and not yet
        ' cleaned up.
        Dim ds As DataSet = Nothing

        Try
            ' Empty on entry, so a 0 result comes with no message.
            PO_ErrMsg = ""

            ' When no display name is given, as from ChangeInpman, error messages show the
            ' physical table name.
            If PI_TableJpn = "" Then
                ' Example: ChangeInpman passes "", so a failure on C15_UNYO reports (C15_UNYO).
                PI_TableJpn = PI_Table
            End If

            ' The old code is escaped here for every SQL branch below. PI_OldCd is ByVal, so the
            ' caller's value is not changed.
            PI_OldCd = Replace(PI_OldCd, "'", "''")

            'SQL文の作成
            strSQL = ""
            ' Table names are compared as exact strings. A table not named in the first Case takes
            ' the generic branch at the end.
            Select Case PI_Table

                ' For these body tables, the lock is taken on the matching header rows instead,
                ' through a join on the document number. A header is locked whenever any of its
                ' body lines holds the old code. The listed tables that are not bodies select
                ' KAISYA_CD rather than CNTER.
                Case "D07_JYU_BD", "D22 HTU_BD", "D11_URI_BD", "D32 SIR_BD", "D42_NYUSYU_BD", "D72_NYUKN_BD", "D81_SHA_HD", _
                        "C16_OPERATION_LOG", "LS10_SIHA", "LU10_SEIQ", "M25_FURI_TESURYO"

                    ' Picks the SQL shape for the specially handled tables.
                    Select Case PI_Table
                        ' Example: column SIRSK_CD and old S1 give SELECT H.CNTER FROM D06_JYU_HD
                        ' AS H WITH (UPDLOCK) INNER JOIN D07_JYU_BD AS B ON B.SIRSK_CD = 'S1' AND
                        ' B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = … WHERE H.KAISYA_CD = ….
                        Case "D07_JYU_BD"
                            ' The order body uses JDATA_NO, and the purchase-order body further
                            ' down uses HDATA_NO. The other body tables join on DATA_NO.
                            strSQL = "SELECT H.CNTER FROM D06_JYU_HD AS H WITH (UPDLOCK) "
                            ' B is the body alias. The old-code filter sits in the ON clause, so
                            ' only headers with a matching body line are returned and locked.
                            strSQL = strSQL & "INNER JOIN " & PI_Table & " AS B ON "
                            strSQL = strSQL & " B." & PI_Col & "  = '" & PI_OldCd & "' AND "
                            ' KAISYA_CD appears on both sides, in ON for the body and in WHERE for
                            ' the header, so the join stays within one company.
                            strSQL = strSQL & " B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' "
                            strSQL = strSQL & "WHERE H.KAISYA_CD = '" & gstrKaiCd & "' "
                        Case "D22 HTU_BD"
                            ' Same shape as the order body, with D21_HTU_HD as the header and
                            ' HDATA_NO as the key.
                            strSQL = "SELECT H.CNTER FROM D21_HTU_HD AS H WITH (UPDLOCK) "
                            strSQL = strSQL & "INNER JOIN " & PI_Table & " AS B ON "
                            strSQL = strSQL & " B." & PI_Col & "  = '" & PI_OldCd & "' AND "
                            strSQL = strSQL & " B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' "
                            strSQL = strSQL & "WHERE "
                            strSQL = strSQL & " H.KAISYA_CD = '" & gstrKaiCd & "' "
                        ' The header table is chosen by name, and the join branches never add
                        ' PI_OtherCond. Extra conditions apply only in the generic branches.
                        Case "D11_URI_BD", "D32 SIR_BD", "D42_NYUSYU_BD", "D72_NYUKN_BD", "D81_SHA_HD"
                            ' Names the header whose rows are locked instead of the body rows.
                            Dim TableH As String
                            Select Case PI_Table
                                Case "D11_URI_BD"
                                    TableH = "D11_URI_HD"
                                Case "D32 SIR_BD"
                                    TableH = "D31_SIR_HD"
                                Case "D42_NYUSYU_BD"
                                    TableH = "D41_NYUSYU_HD"
                                Case "D72_NYUKN_BD"
                                    TableH = "D71_NYUKN_HD"
                                Case Else
                                    ' D81_SHA_HD ends up here, so its lock is a join of the table
                                    ' with itself on DATA_NO.
                                    TableH = "D81_SHA_HD"

                            End Select
                            ' H is the header alias. Only CNTER is selected, since the point of
                            ' the query is the UPDLOCK on the rows.
                            strSQL = "SELECT H.CNTER FROM " & TableH & " AS H WITH (UPDLOCK) "
                            strSQL = strSQL & "INNER JOIN " & PI_Table & " AS B ON "
                            strSQL = strSQL & " B." & PI_Col & "  = '" & PI_OldCd & "' AND "
                            ' DATA_NO links header and body for every table handled in this
                            ' branch.
                            strSQL = strSQL & " B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' "
                            ' No space is needed after WHERE, because the next piece starts with
                            ' one.
                            strSQL = strSQL & "WHERE"
                            strSQL = strSQL & " H.KAISYA_CD = '" & gstrKaiCd & "' "
                        Case Else
                            ' These tables are locked on their own rows, selecting KAISYA_CD
                            ' instead of CNTER.
                            strSQL = "SELECT KAISYA_CD FROM " & PI_Table & " WITH (UPDLOCK) WHERE "
                            ' KAISYA_CD branch example: LS10_SIHA with old X gives SELECT
                            ' KAISYA_CD FROM LS10_SIHA WITH (UPDLOCK) WHERE SIHSK_CD = 'X' AND
                            ' KAISYA_CD = ….
                            strSQL = strSQL & PI_Col & "  = '" & PI_OldCd & "' AND "
                            ' PI_OtherCond is inserted between the code filter and the company
                            ' filter, so it must be empty or end with AND.
                            strSQL = strSQL & PI_OtherCond
                            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "
                    End Select

                Case Else
                    ' In the generic case, the rows about to be updated are selected WITH
                    ' (UPDLOCK). The update locks last only as long as the transaction that
                    ' gcnnMain is running.
                    strSQL = "SELECT CNTER FROM " & PI_Table & " WITH (UPDLOCK) WHERE "
                    ' Generic example: M52_HIN, HIN_BNR_CD2, old B, with other condition "
                    ' HIN_BNR_CD1 = 'A1' AND " give SELECT CNTER FROM M52_HIN WITH (UPDLOCK) WHERE
                    ' HIN_BNR_CD2 = 'B' AND HIN_BNR_CD1 = 'A1' AND KAISYA_CD = ….
                    strSQL = strSQL & PI_Col & "  = '" & PI_OldCd & "' AND "
                    strSQL = strSQL & PI_OtherCond
                    strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "
            End Select

            '初期処理
            ds = New DataSet
            ' Only the status is used. The selected CNTER or KAISYA_CD values are never read.
            Select Case gcnnMain.ExecuteAdapter(strSQL, ds, "")
                ' Inv is returned when no rows match. Finding nothing to lock is not an error,
                ' because most related tables will hold no rows for a given code.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    ' Disposed here and set to Nothing, so Finally does not dispose it again.
                    ds.Dispose()
                    ds = Nothing

                    ' 0 is returned whether rows were locked or none matched.
                    LockRec = 0
                ' A lock conflict gets its own message, so the user can tell a busy record from a
                ' broken query.
                Case Com01Def.Com01Err.LockErr
                    ' The message names the display name, or the physical name when none was
                    ' given.
                    PO_ErrMsg = "他の端末または他の処理で処理中のためロックできません。(" & PI_TableJpn & ")"
                    Exit Function
                Case Else
                    ' Any status other than Ok, Inv or LockErr is reported as a general lock
                    ' failure.
                    PO_ErrMsg = "ロックに失敗しました。(" & PI_TableJpn & ")"
                    Exit Function
            End Select

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text, type and method name, with -255 kept.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name
            Exit Function

        Finally
            If Not ds Is Nothing Then
                Try
                    ' Any error from Dispose is swallowed so cleanup never masks the result.
                    ds.Dispose()
                Catch ex As Exception
                End Try
            End If
        End Try

    End Function

    ''' <summary>
    '''レコード変更処理
    ''' </summary>
    ''' <param name="PI_Table">対象テーブル</param>
    ''' <param name="PI_TableJpn">対象テーブルの日本語名</param>
    ''' <param name="PI_Col">対象列名</param>
    ''' <param name="PI_NewCd">新コード</param>
    ''' <param name="PI_OldCd">旧コード</param>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeRec(ByVal PI_Table As String, _
                              ByVal PI_TableJpn As String, _
                              ByVal PI_Col As String, _
                              ByVal PI_NewCd As String, _
                              ByVal PI_OldCd As String, _
                              ByRef PO_ErrMsg As String, _
                              ByVal PI_OtherCond As String) As Integer
        ' Returns 0 on success. A lock conflict and any other failure get different messages, and
        ' both name the table.
        ChangeRec = -255

        Try
            ' Empty on entry, so a 0 result comes with no message.
            PO_ErrMsg = ""

            If PI_TableJpn = "" Then
                ' As in LockRec, an empty display name falls back to the physical table name.
                PI_TableJpn = PI_Table
            End If

            ' Both values are escaped here. LockRec escaped its own ByVal copy of the old code,
            ' and these parameters are ByVal too, so no value is escaped twice.
            PI_NewCd = Replace(PI_NewCd, "'", "''")
            PI_OldCd = Replace(PI_OldCd, "'", "''")

            'SQL文の作成
            Dim strSQL As String = ""

            ' One UPDATE per table and column, with the escaped values. Example: M32_TOKSK /
            ' TOKSK_CD with old A'1 and new B2 gives UPDATE M32_TOKSK SET TOKSK_CD = 'B2' WHERE
            ' TOKSK_CD = 'A''1' AND KAISYA_CD = .... Only rows of the logged-in company gstrKaiCd
            ' are touched.
            strSQL = "UPDATE " & PI_Table & " SET " & PI_Col & " = '" & PI_NewCd & "' "
            strSQL = strSQL & "WHERE "
            ' The WHERE matches only the old code, so rows already holding the new code are left
            ' as they are.
            strSQL = strSQL & PI_Col & " = '" & PI_OldCd & "' AND "
            ' PI_OtherCond must be either empty or end with "AND ", because the company condition
            ' is appended directly after it.
            strSQL = strSQL & PI_OtherCond
            ' KAISYA_CD comes last, so the statement ends with the company filter whatever
            ' PI_OtherCond holds.
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            '初期処理
            Select Case gcnnMain.RunSql(strSQL, 0)
                ' Inv, meaning no rows matched, counts as success. A table that never used the
                ' code is simply skipped.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    ChangeRec = 0
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    ' This message says 更新 rather than ロック, so the user can tell which step met
                    ' the conflict.
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。(" & PI_TableJpn & ")"
                    Exit Function
                Case Else
                    ' Any other status is reported as a general update failure for the named
                    ' table.
                    PO_ErrMsg = "更新に失敗しました。（" & PI_TableJpn & ")"
                    Exit Function
            End Select

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text, type and method name, with -255 kept.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name
            Exit Function

        End Try

    End Function

    ''' <summary>
    '''ファイルから置換情報を読み込んでリストに保存
    ''' </summary>
    ''' <param name="PI_FilePath">ファイル名(フルパス)</param>
    ''' <param name="PI_Skip1Line">項目名の行を飛ばす場合True</param>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    ''' <remarks>
    ''' </remarks>
    Public Function ReadFile(ByVal PI_FilePath As String, _
                             ByVal PI_Skip1Line As Boolean, _
                             ByRef PO_ErrMsg As String) As Integer
        ' Adds to m_ChgList without clearing it, so pairs from an earlier read remain unless the
        ' caller clears the list. An empty file returns 0 with nothing added.
        ReadFile = -255

        ' Starts as Nothing so that Finally closes it only when it was opened and not already
        ' closed.
        Dim sr As System.IO.StreamReader = Nothing
        Dim strBuff As String
        Dim strBuffSplit() As String

        Try
            ' A ChgInfo value is built for each accepted line and copied into the list by Add.
            Dim m_cd As MDL_F70_001.ChgInfo
            ' Empty on entry.
            PO_ErrMsg = ""

            'ファイルのオープン
            Try
                ' The file is read as Shift-JIS. Files in another encoding will show garbled
                ' non-ASCII codes.
                sr = New System.IO.StreamReader(PI_FilePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Catch ex As Exception
                ' A failed open reports a fixed message without the exception detail and returns
                ' -255 with nothing added.
                PO_ErrMsg = "ファイルのオープンに失敗しました"
                Exit Function
            End Try

            ' ii counts physical lines, header included, so error messages give the line number as
            ' seen in the file.
            Dim ii As Integer = 1
            ' A final line break does not add an empty line, because EndOfStream turns True after
            ' the last ReadLine.
            While sr.EndOfStream = False
                ' ReadLine strips the line ending, so Split sees only the tab-separated fields.
                strBuff = sr.ReadLine
                ' The first line is skipped only when PI_Skip1Line is True. And here is a Boolean
                ' And, so both sides are always evaluated.
                If Not (PI_Skip1Line And ii = 1) Then
                    '項目数のチェック
                    strBuffSplit = Split(strBuff, vbTab)
                    ' Exactly one tab per line. A blank line or a third column fails here and
                    ' stops the whole read.
                    If strBuffSplit.Length <> 2 Then
                        ' Example: "A\tB\t" with a trailing tab splits into three parts and is
                        ' refused, and "A B" separated by a space gives one part.
                        PO_ErrMsg = ii & "行目の項目が２つではありません。１行に旧コードと新コードの２つを指定してください"
                        Exit Function
                    End If
                    '空白のチェック
                    If strBuffSplit(0).Trim = "" Then
                        ' Example: a line holding only spaces before the tab is refused because
                        ' Trim leaves it empty.
                        PO_ErrMsg = ii & "行目の旧コードがありません。"
                        Exit Function
                    End If
                    If strBuffSplit(1).Trim = "" Then
                        ' The same blank test for the new-code column.
                        PO_ErrMsg = ii & "行目の新コードがありません。"
                        Exit Function
                    End If
                    '旧コードと新コードが同じか
                    If strBuffSplit(0).Trim = strBuffSplit(1).Trim Then
                        ' The comparison is case-sensitive, so "abc" to "ABC" passes here.
                        ' ChangeErrCheck checks the new code's form afterwards, and the Change
                        ' functions skip their case-variant check for such a pair.
                        PO_ErrMsg = ii & "行目の旧コードと新コードが同じです。"
                        Exit Function
                    End If
                    'リストに変換情報をセット
                    m_cd = New MDL_F70_001.ChgInfo
                    ' Both codes are stored trimmed, so the SQL later sees no padding.
                    m_cd.Initialize(strBuffSplit(0).Trim, strBuffSplit(1).Trim)
                    ' A file that fails part way still leaves its earlier lines in m_ChgList.
                    m_ChgList.Add(m_cd)
                End If
                ' Incremented for every line, including the skipped header, so the numbers in
                ' messages match the file.
                ii = ii + 1
            End While

            ' Closed and disposed before returning success. Setting sr to Nothing stops Finally
            ' from closing it again.
            sr.Close()
            sr.Dispose()
            sr = Nothing

            ' Reached only when every line passed, so 0 means the whole file was loaded.
            ReadFile = 0
            Exit Function

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text, type and method name. Lines added before the failure stay in
            ' m_ChgList.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name
            Exit Function

        Finally
            ' This Close covers the exit paths. The success path has already closed the reader and
            ' set it to Nothing.
            If Not sr Is Nothing Then
                Try
                    ' Errors from Close or Dispose are swallowed here.
                    sr.Close()
                    sr.Dispose()
                Catch ex As Exception
                End Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' Two columns per line, old and new. Parent codes are left empty, which suits level-1 classes.
    ''' </summary>
    Public Function ReadFile_HinBnr(ByVal PI_FilePath As String, _
                             ByVal PI_Skip1Line As Boolean, _
                             ByRef PO_ErrMsg As String) As Integer
        ' Same flow as ReadFile, but the pairs go into m_ChgList_HinBnr.
        ReadFile_HinBnr = -255

        Dim sr As System.IO.StreamReader = Nothing
        Dim strBuff As String
        Dim strBuffSplit() As String

        Try
            ' A ChgInfo_HinBnr value is built for each accepted line.
            Dim m_cd As MDL_F70_001.ChgInfo_HinBnr

            PO_ErrMsg = ""

            'ファイルのオープン
            Try
                ' Also read as Shift-JIS, like ReadFile.
                sr = New System.IO.StreamReader(PI_FilePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Catch ex As Exception
                PO_ErrMsg = "ファイルのオープンに失敗しました"
                Exit Function
            End Try

            ' Counts physical lines, header included, for the messages.
            Dim ii As Integer = 1
            While sr.EndOfStream = False
                strBuff = sr.ReadLine
                If Not (PI_Skip1Line And ii = 1) Then
                    '項目数のチェック
                    strBuffSplit = Split(strBuff, vbTab)
                    ' Exactly two fields are required, just as in ReadFile.
                    If strBuffSplit.Length <> 2 Then
                        PO_ErrMsg = ii & "行目の項目が２つではありません。１行に旧コードと新コードの２つを指定してください"
                        Exit Function
                    End If
                    '空白のチェック
                    If strBuffSplit(0).Trim = "" Then
                        PO_ErrMsg = ii & "行目の旧コードがありません。"
                        Exit Function
                    End If
                    If strBuffSplit(1).Trim = "" Then
                        PO_ErrMsg = ii & "行目の新コードがありません。"
                        Exit Function
                    End If
                    '旧コードと新コードが同じか
                    If strBuffSplit(0).Trim = strBuffSplit(1).Trim Then
                        PO_ErrMsg = ii & "行目の旧コードと新コードが同じです。"
                        Exit Function
                    End If
                    'リストに変換情報をセット
                    m_cd = New MDL_F70_001.ChgInfo_HinBnr
                    ' Empty parent codes make ChangeHinBnrCd match class rows whose HIN_BNR_CD1
                    ' and HIN_BNR_CD2 are ''.
                    m_cd.Initialize(strBuffSplit(0).Trim, strBuffSplit(1).Trim, "", "")
                    ' Appends without clearing, so pairs from an earlier read remain.
                    m_ChgList_HinBnr.Add(m_cd)
                End If
                ii = ii + 1
            End While

            sr.Close()
            sr.Dispose()
            sr = Nothing

            ' 0 only after every line passed.
            ReadFile_HinBnr = 0
            Exit Function

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name
            Exit Function

        Finally
            ' Closes the reader on every exit path that left it open.
            If Not sr Is Nothing Then
                Try
                    sr.Close()
                    sr.Dispose()
                Catch ex As Exception
                End Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' Three columns per line: old, new and the level-1 parent code, which is required.
    ''' </summary>
    Public Function ReadFile_HinBnr2(ByVal PI_FilePath As String, _
                                ByVal PI_Skip1Line As Boolean, _
                                ByRef PO_ErrMsg As String) As Integer
        ' Same flow as ReadFile_HinBnr, with a required third column.
        ReadFile_HinBnr2 = -255

        Dim sr As System.IO.StreamReader = Nothing
        Dim strBuff As String
        Dim strBuffSplit() As String

        Try
            Dim m_cd As MDL_F70_001.ChgInfo_HinBnr

            PO_ErrMsg = ""

            'ファイルのオープン
            Try
                ' Read as Shift-JIS.
                sr = New System.IO.StreamReader(PI_FilePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Catch ex As Exception
                PO_ErrMsg = "ファイルのオープンに失敗しました"
                Exit Function
            End Try

            Dim ii As Integer = 1
            While sr.EndOfStream = False
                strBuff = sr.ReadLine
                If Not (PI_Skip1Line And ii = 1) Then
                    '項目数のチェック
                    strBuffSplit = Split(strBuff, vbTab)
                    ' The message names the parent level through gstrHIN_BNR1, so it follows the
                    ' label set for this system.
                    If strBuffSplit.Length <> 3 Then
                        ' Example: "B\tY" without the parent column has two fields and is refused
                        ' with this message.
                        PO_ErrMsg = ii & "行目の項目が３つではありません。１行に旧コードと新コードと" & gstrHIN_BNR1 & "コードの３つを指定してください"
                        Exit Function
                    End If
                    '空白のチェック
                    If strBuffSplit(0).Trim = "" Then
                        PO_ErrMsg = ii & "行目の旧コードがありません。"
                        Exit Function
                    End If
                    If strBuffSplit(1).Trim = "" Then
                        PO_ErrMsg = ii & "行目の新コードがありません。"
                        Exit Function
                    End If
                    If strBuffSplit(2).Trim = "" Then
                        ' Unlike in ReadFile_HinBnr3, the parent column must not be blank here.
                        PO_ErrMsg = ii & "行目の" & gstrHIN_BNR1 & "コードがありません。"
                        Exit Function
                    End If
                    '旧コードと新コードが同じか
                    If strBuffSplit(0).Trim = strBuffSplit(1).Trim Then
                        ' Only old and new are compared. The parent column may equal either of
                        ' them.
                        PO_ErrMsg = ii & "行目の旧コードと新コードが同じです。"
                        Exit Function
                    End If
                    'リストに変換情報をセット
                    m_cd = New MDL_F70_001.ChgInfo_HinBnr
                    ' The third column becomes HinBnr1, which scopes the lookup and the updates to
                    ' that parent.
                    m_cd.Initialize(strBuffSplit(0).Trim, strBuffSplit(1).Trim, strBuffSplit(2).Trim, "")
                    ' Appends to m_ChgList_HinBnr without clearing it.
                    m_ChgList_HinBnr.Add(m_cd)
                End If
                ii = ii + 1
            End While

            sr.Close()
            sr.Dispose()
            sr = Nothing

            ' 0 only after every line passed.
            ReadFile_HinBnr2 = 0
            Exit Function

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name
            Exit Function

        Finally
            If Not sr Is Nothing Then
                Try
                    sr.Close()
                    sr.Dispose()
                Catch ex As Exception
                End Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' Four columns per line: old, new, then the level-1 and level-2 parent codes.
    ''' </summary>
    Public Function ReadFile_HinBnr3(ByVal PI_FilePath As String, _
                            ByVal PI_Skip1Line As Boolean, _
                            ByRef PO_ErrMsg As String) As Integer
        ' Same flow as the other readers, with four columns.
        ReadFile_HinBnr3 = -255

        Dim sr As System.IO.StreamReader = Nothing
        Dim strBuff As String
        Dim strBuffSplit() As String

        Try
            Dim m_cd As MDL_F70_001.ChgInfo_HinBnr

            PO_ErrMsg = ""

            'ファイルのオープン
            Try
                ' Read as Shift-JIS.
                sr = New System.IO.StreamReader(PI_FilePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Catch ex As Exception
                PO_ErrMsg = "ファイルのオープンに失敗しました"
                Exit Function
            End Try

            Dim ii As Integer = 1
            While sr.EndOfStream = False
                strBuff = sr.ReadLine
                If Not (PI_Skip1Line And ii = 1) Then
                    '項目数のチェック
                    strBuffSplit = Split(strBuff, vbTab)
                    ' Only the old and new columns are checked for blanks below. Empty third or
                    ' fourth fields are accepted.
                    If strBuffSplit.Length <> 4 Then
                        PO_ErrMsg = ii & "行目の項目が４つではありません。１行に旧コードと新コードと" & gstrHIN_BNR1 & "コードと" & gstrHIN_BNR2 & "コードの４つを指定してください"
                        Exit Function
                    End If
                    '空白のチェック
                    If strBuffSplit(0).Trim = "" Then
                        PO_ErrMsg = ii & "行目の旧コードがありません。"
                        Exit Function
                    End If
                    If strBuffSplit(1).Trim = "" Then
                        PO_ErrMsg = ii & "行目の新コードがありません。"
                        Exit Function
                    End If
                    '旧コードと新コードが同じか
                    If strBuffSplit(0).Trim = strBuffSplit(1).Trim Then
                        ' Only old and new are compared, and the parent columns are not checked
                        ' here.
                        PO_ErrMsg = ii & "行目の旧コードと新コードが同じです。"
                        Exit Function
                    End If
                    'リストに変換情報をセット
                    m_cd = New MDL_F70_001.ChgInfo_HinBnr
                    ' Columns three and four become HinBnr1 and HinBnr2 and limit the change to
                    ' that branch of the class tree.
                    m_cd.Initialize(strBuffSplit(0).Trim, strBuffSplit(1).Trim, strBuffSplit(2).Trim, strBuffSplit(3).Trim)
                    ' Appends to m_ChgList_HinBnr without clearing it.
                    m_ChgList_HinBnr.Add(m_cd)
                End If
                ii = ii + 1
            End While

            sr.Close()
            sr.Dispose()
            sr = Nothing

            ' 0 only after every line passed.
            ReadFile_HinBnr3 = 0
            Exit Function

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name
            Exit Function

        Finally
            If Not sr Is Nothing Then
                Try
                    sr.Close()
                    sr.Dispose()
                Catch ex As Exception
                End Try
            End If
        End Try
    End Function
    ''' <summary>
    '''履歴取得
    ''' </summary>
    ''' <param name="PO_Date_Inpman">日付とインプマン(表示用)</param>
    ''' <param name="PO_Info">情報</param>
    ''' <param name="PO_Nm">名称</param>
    ''' <param name="PI_TaisyoNm">対象の日本語名</param>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ReadRireki(ByVal PI_TaisyoNm As String, _
                               ByRef PO_Date_Inpman As List(Of String), _
                               ByRef PO_Info As List(Of String), _
                               ByRef PO_Nm As List(Of String), _
                               ByRef PO_ErrMsg As String) As Integer
        ' Clears the three lists and fills them in parallel, one row each per history entry, so
        ' index i refers to the same entry in all three.
        ReadRireki = -255

        Dim strSQL As String
        ' Starts as Nothing so that Finally disposes it only when it is still open.
        Dim ds As DataSet = Nothing

        Try
            ' Empty on entry.
            PO_ErrMsg = ""

            ' The lists are cleared before the query, so every failure return leaves them empty.
            PO_Date_Inpman.Clear()
            PO_Info.Clear()
            PO_Nm.Clear()

            'SQL文の作成
            strSQL = ""
            ' Three columns feed the three output lists.
            strSQL = "SELECT UNYO_VAL, BIKOU_1, BIKOU_2 FROM C15_UNYO "
            strSQL = strSQL & "WHERE "
            ' A non-empty PI_TaisyoNm is a prefix match on UNYO_VAL, with quotes doubled. An empty
            ' one returns every F70 entry of the company.
            If PI_TaisyoNm.Trim <> "" Then
                ' A prefix such as 得意先 also matches any value that begins with 得意先分類.
                strSQL = strSQL & " UNYO_VAL LIKE '" & PI_TaisyoNm.Trim.Replace("'", "''") & "%' AND "
            End If
            ' Limited to the F70 entries of the current company.
            strSQL = strSQL & " PG_ID = 'F70' AND KAISYA_CD = '" & gstrKaiCd & "' "
            ' BIKOU_1 is text, so the newest-first order is text order, not date order.
            strSQL = strSQL & "ORDER BY BIKOU_1 DESC "

            '初期処理
            ds = New DataSet
            Select Case gcnnMain.ExecuteAdapter(strSQL, ds, "")
                ' A lock conflict gets its own message before the normal result is read.
                Case Com01Def.Com01Err.LockErr
                    ' The lists were already cleared when this is returned.
                    PO_ErrMsg = "他の端末または他の処理で処理中のため履歴の取得に失敗しました。"
                    Exit Function
                ' Ok fills the lists, and success is set after the Select.
                Case Com01Def.Com01Err.Ok
                    For ii As Integer = 0 To ds.Tables(0).Rows.Count - 1
                        ' BIKOU_1 feeds PO_Date_Inpman, the date-and-operator text.
                        PO_Date_Inpman.Add(ds.Tables(0).Rows(ii).Item("BIKOU_1").ToString.Trim)
                        PO_Info.Add(ds.Tables(0).Rows(ii).Item("UNYO_VAL").ToString.Trim)
                        ' BIKOU_2 feeds PO_Nm, the name column.
                        PO_Nm.Add(ds.Tables(0).Rows(ii).Item("BIKOU_2").ToString.Trim)
                    Next
                ' No history is success, and the lists are left empty.
                Case Com01Def.Com01Err.Inv
                    'データ無しは成功として返す
                    ReadRireki = 0
                    ' Returns before the Dispose below, and Finally disposes ds.
                    Exit Function
                Case Else
                    ' Any other status returns -255 with the lists empty.
                    PO_ErrMsg = "履歴の取得に失敗しました。"
                    Exit Function
            End Select

            ' Disposed and set to Nothing so Finally skips it.
            ds.Dispose()
            ds = Nothing

            ' 0 with one list item per row returned.
            ReadRireki = 0
            Exit Function

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text, type and method name.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name
            Exit Function

        Finally
            If Not ds Is Nothing Then
                Try
                    ' Errors from Dispose are swallowed.
                    ds.Dispose()
                Catch ex As Exception
                End Try
            End If
        End Try
    End Function

    ''' <summary>
    '''変更内容のエラーチェック処理
    ''' </summary>
    ''' <param name="PI_Taisyo">変更対象</param>
    ''' <param name="PO_ErrMsg">エラー時・・・エラーメッセージ</param>
    ''' <remarks></remarks>
    ''' <returns>０・・・成功　それ以外・・・失敗</returns>
    Public Function ChangeErrCheck(ByVal PI_Taisyo As enmTaisyo, ByRef PO_ErrMsg As String) As Integer
        ' Checks only the new codes in m_ChgList and stops at the first bad pair. Returns 0 only
        ' when all pairs pass. Existence in the database is checked later by the Change functions.
        ChangeErrCheck = -255
        ' Uses one encoding instance for every pair in the loop.
        Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Try

            ' Empty on entry.
            PO_ErrMsg = ""

            ' Walks m_ChgList in order and stops at the first bad pair, leaving the later ones
            ' unchecked.
            For ii As Integer = 0 To m_ChgList.Count - 1

                '新コードに全角が入っていないかチェック
                If sjisEnc.GetByteCount(m_ChgList(ii).NewCd) <> m_ChgList(ii).NewCd.Length Then
                    ' Any character taking two Shift_JIS bytes makes the byte count exceed the
                    ' length. Example: "A1" is 2 bytes and 2 characters and passes, while "Ａ1" is
                    ' 3 bytes and 2 characters and is refused.
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] に全角文字が入っています"
                    Exit Function
                End If
                'シングルクォーテーションがあるかチェック
                If m_ChgList(ii).NewCd.IndexOf("'") >= 0 Then
                    ' New codes with a single quote are refused. Old codes are not checked here
                    ' and are escaped instead in LockRec and ChangeRec.
                    PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています"
                    Exit Function
                End If

                ' Because full-width text is already refused, the character counts below equal
                ' Shift_JIS byte counts. Limits: 14 for customer, supplier, product, delivery and
                ' direct-ship codes; 4 for warehouse, department, staff, class and region codes; 2
                ' for office codes; 7 for account codes.
                Select Case PI_Taisyo
                    Case enmTaisyo.TokskCd
                        ' Example: a 15-character customer code is refused, and one of exactly 14
                        ' passes.
                        If m_ChgList(ii).NewCd.Length > 14 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 14 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.SirskCd
                        If m_ChgList(ii).NewCd.Length > 14 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 14 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.HinCd
                        If m_ChgList(ii).NewCd.Length > 14 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 14 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.NounyuCd
                        If m_ChgList(ii).NewCd.Length > 14 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 14 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.ChokusoCd
                        If m_ChgList(ii).NewCd.Length > 14 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 14 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.SoukoCd
                        ' Warehouse codes longer than 4 characters are refused.
                        If m_ChgList(ii).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.JigyouCd
                        ' Example: "123" is refused for an office, while "12" passes.
                        If m_ChgList(ii).NewCd.Length > 2 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 2 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.BukaCd
                        If m_ChgList(ii).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.TanCd
                        ' "9999" is blocked as both old and new staff code. The comparison is
                        ' exact, and the codes were already trimmed when the file was read.
                        If m_ChgList(ii).OldCd = "9999" Then
                            PO_ErrMsg = "旧コードに管理者の担当者コード [ 9999] は指定できません"
                            Exit Function
                        End If
                        If m_ChgList(ii).NewCd = "9999" Then
                            PO_ErrMsg = "新コードに管理者の担当者コード [ 9999] は指定できません"
                            Exit Function
                        End If
                        ' The code of the staff member who is currently logged in cannot be the
                        ' old code.
                        If m_ChgList(ii).OldCd = gstrInpMan Then
                            PO_ErrMsg = "ログイン担当者のコードを変更することはできません" & vbCrLf & _
                                        "別の担当者でログインして担当者コードを変更してください"
                            Exit Function
                        End If
                        ' The length rule for staff is checked after the 9999 and login checks.
                        If m_ChgList(ii).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.KozaCd
                        ' Account codes may be up to 7 characters.
                        If m_ChgList(ii).NewCd.Length > 7 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 7 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.TokskBnrCd
                        If m_ChgList(ii).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.SirskBnrCd
                        If m_ChgList(ii).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.HinBnrCd1
                        ' All three product class levels share the 4-character limit.
                        If m_ChgList(ii).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.HinBnrCd2
                        If m_ChgList(ii).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.HinBnrCd3
                        If m_ChgList(ii).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            Exit Function
                        End If
                    Case enmTaisyo.TikuCd
                        ' Region codes may be up to 4 characters.
                        If m_ChgList(ii).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " & m_ChgList(ii).NewCd & " ] の桁数が" & 4 & "桁を超えています"
                            Exit Function
                        End If

                End Select
            Next

            '**********************************
            '成功終了
            ChangeErrCheck = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Exception text, type and method name, with -255 kept.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod.Name

        End Try
    End Function

End Module
