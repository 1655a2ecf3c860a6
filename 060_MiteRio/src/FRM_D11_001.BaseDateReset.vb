' Recomputes the base dates held in m_KjnDate and pushes any change into every detail of
' spd1_Main. ResetKjnDate derives four dates and compares each with its copy in m_PreVal. It then
' calls SpdResetZeiritAndKikan_AllLine or SpdResetGenTnk_AllLine only for the dates that differ.
' Each of those walks the grid one detail (DanSuu rows) at a time and returns how many details it
' changed, and a positive count makes ResetKjnDate call RefreshTotal once at the end.
' SpdResetMeiEndYmd_AllLine separately copies one end date into Rent_Ikkatu details. Each method
' catches its own exceptions and shows them in a message box instead of passing them up.
Option Strict On
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001


    ''' <summary>
    ''' Fills m_KjnDate from the given dates, then runs grid-wide updates only for dates that moved
    ''' since m_PreVal was last synced. m_PreVal is updated even when the matching flag is False, so
    ''' a skipped reset is not redone by a later call with the same date. Inputs are trimmed first,
    ''' so an all-blank argument falls back to StartUpSysYmd just like an empty one.
    ''' </summary>
    Private Sub ResetKjnDate(ByVal PI_DenYmd As String, _
                             ByVal PI_StartYmd As String, _
                             ByVal PI_HaitYmd As String, _
                             Optional ByVal PI_ResetZeiritAndKikan_AllLine As Boolean = True, _
                             Optional ByVal PI_ResetGentnk_AllLine As Boolean = True)

        Dim strErrMsg As String = ""

        ' Set when any pass reports a changed detail, and checked at the end to decide whether
        ' totals are refreshed.
        Dim blnSpdHasune As Boolean = False

        Try

            ' Index of the last detail row. When row adding is allowed, the final DanSuu rows form
            ' the entry block and are left out: RowCount 8, DanSuu 2 and RowAdd on give 7 - 2 = 5.
            Dim intLineRow As Integer = Me.spd1_Main.RowCount - 1
            If Me.m_GamenKyoka.RowAdd = True Then
                intLineRow = intLineRow - Me.m_SpdInfo.DanSuu
            End If

            PI_DenYmd = PI_DenYmd.Trim()
            PI_StartYmd = PI_StartYmd.Trim()
            PI_HaitYmd = PI_HaitYmd.Trim()

            With Me.m_KjnDate
                If PI_DenYmd <> "" Then
                    .TaxKjnYmd = PI_DenYmd
                Else
                    .TaxKjnYmd = .StartUpSysYmd
                End If
                If PI_StartYmd <> "" Then
                    .StartYmd = PI_StartYmd
                Else
                    .StartYmd = .StartUpSysYmd
                End If
                ' TaxKjnYmd and GenkaKjnYmd share one source, so a change of PI_DenYmd moves both
                ' and can trigger both grid passes.
                If PI_DenYmd <> "" Then
                    .GenkaKjnYmd = PI_DenYmd
                Else
                    .GenkaKjnYmd = .StartUpSysYmd
                End If

                ' ZaikoKjnYmd takes PI_HaitYmd only under the HaitYmd setting and only when it is
                ' non-empty; otherwise it follows PI_DenYmd, then StartUpSysYmd.
                If FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd AndAlso PI_HaitYmd <> "" Then
                    .ZaikoKjnYmd = PI_HaitYmd
                ElseIf PI_DenYmd <> "" Then
                    .ZaikoKjnYmd = PI_DenYmd
                Else
                    .ZaikoKjnYmd = .StartUpSysYmd
                End If
            End With

            ' StartYmd is handled before TaxKjnYmd, so when both move, the pass that may reset
            ' rental unit prices runs first. The TaxKjnYmd pass then runs again with price
            ' resetting off.
            If Me.m_PreVal.StartYmd <> Me.m_KjnDate.StartYmd Then
                Me.m_PreVal.StartYmd = Me.m_KjnDate.StartYmd
                If PI_ResetZeiritAndKikan_AllLine = True Then
                    ' True only when at least one full detail exists. With DanSuu 2 and only the
                    ' entry block present, intLineRow is -1 and the prompt is skipped.
                    If intLineRow >= Me.m_SpdInfo.DanSuu - 1 Then


                        Dim blnResetTnk_AllLine As Boolean = False

                        ' The default button is No, so pressing Enter keeps existing rental unit
                        ' prices; end dates and ZEIRIT are still refreshed.
                        If MessageBox.Show("期間が変更されました。ﾚﾝﾀﾙ単価を再設定しますか？", Me.C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            blnResetTnk_AllLine = True
                        End If

                        If Me.SpdResetZeiritAndKikan_AllLine(Me.m_KjnDate.TaxKjnYmd, Me.m_KjnDate.StartYmd, blnResetTnk_AllLine) > 0 Then
                            blnSpdHasune = True
                        End If
                    End If
                End If
            End If

            ' Runs even if the StartYmd pass already ran in this call, so a detail can be
            ' processed twice.
            If Me.m_PreVal.TaxKjnYmd <> Me.m_KjnDate.TaxKjnYmd Then
                Me.m_PreVal.TaxKjnYmd = Me.m_KjnDate.TaxKjnYmd

                If PI_ResetZeiritAndKikan_AllLine = True Then
                    If Me.SpdResetZeiritAndKikan_AllLine(Me.m_KjnDate.TaxKjnYmd, Me.m_KjnDate.StartYmd, False) > 0 Then 'このパスは単価は設定しない！！
                        blnSpdHasune = True
                    End If
                End If
            End If


            ' GENTANKA is refetched only through SpdResetGenTnk_AllLine. A change of ZaikoKjnYmd
            ' below is only recorded.
            If Me.m_PreVal.GenkaKjnYmd <> Me.m_KjnDate.GenkaKjnYmd Then
                Me.m_PreVal.GenkaKjnYmd = Me.m_KjnDate.GenkaKjnYmd

                If PI_ResetGentnk_AllLine = True Then
                    If Me.SpdResetGenTnk_AllLine(Me.m_KjnDate.GenkaKjnYmd) > 0 Then
                        blnSpdHasune = True
                    End If
                End If
            End If

            If Me.m_PreVal.ZaikoKjnYmd <> Me.m_KjnDate.ZaikoKjnYmd Then
                Me.m_PreVal.ZaikoKjnYmd = Me.m_KjnDate.ZaikoKjnYmd
            End If


            ' Totals are recomputed once after all passes rather than once per detail; -1 is
            ' passed through to RefreshTotal as is.
            If blnSpdHasune = True Then
                Me.RefreshTotal(-1)
            End If

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message names this class and
            ' method alongside the exception text.
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString + vbCrLf + objStackFrame.GetMethod().Name

        Finally
            ' The report sits in Finally so a message filled before an early exit is shown as
            ' well. The exception is not rethrown, and the caller carries on.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' For each detail, updates the end date and optionally the period-based unit price of
    ''' Rent_Ikkatu details, then recomputes ZEIRIT from SOUKO_TAX_PROC_NO and PI_TaxKjnYmd. Returns
    ''' how many details had ZEIRIT or TANKA changed, counting only details whose SIRECODECHK cell
    ''' is False. Details with it set are still updated and recalculated but not counted. After an
    ''' error, the count reached so far is returned.
    ''' </summary>
    Private Function SpdResetZeiritAndKikan_AllLine(ByVal PI_TaxKjnYmd As String, ByVal PI_StartYmd As String, _
                                                    Optional ByVal PI_ResetTnk As Boolean = True) As Integer

        SpdResetZeiritAndKikan_AllLine = 0
        Dim strErrMsg As String = ""

        Dim blnSpdHasune_Zeirt As Boolean = False
        Dim blnSpdHasune_Tanka As Boolean = False

        Try

            Dim intLineRow As Integer = Me.spd1_Main.RowCount - 1
            If Me.m_GamenKyoka.RowAdd = True Then
                intLineRow = intLineRow - Me.m_SpdInfo.DanSuu
            End If


            With Me.m_SpdInfo
                ' Visits the first row of each detail. With DanSuu 2 and intLineRow 5 the loop
                ' visits rows 0, 2 and 4; each field's Dan offset picks the row inside the detail
                ' and Retu picks the column.
                For intDetailRow As Integer = 0 To intLineRow - .DanSuu + 1 Step .DanSuu

                    ' Reset per detail so a change in one detail is not counted again for the
                    ' next.
                    blnSpdHasune_Tanka = False
                    blnSpdHasune_Zeirt = False

                    Dim blnSireCodeChk As Boolean = SpdComm.GetCellValue_Boolean(Me.spd1_Main, _
                                                                                 intDetailRow + .Fld(FK09.gsFLD_SIRECODECHK).Dan, _
                                                                                 .Fld(FK09.gsFLD_SIRECODECHK).Retu)

                    Dim strFldCode As String = SpdComm.GetCellValue_String(Me.spd1_Main, _
                                                                           intDetailRow + .Fld(FK09.gsFLD_DENKUCODE).Dan, _
                                                                           .Fld(FK09.gsFLD_DENKUCODE).Retu)

                    ' Index into m_DenkuUri for this detail's DENKUCODE, used below for the sign
                    ' of TANKA.
                    Dim intFldCodeIdx As Integer = FK07.FK07_GetDenkuIdx(Me.m_DenkuUri, strFldCode)

                    Dim strHinCode As String = SpdComm.GetCellValue_String(Me.spd1_Main, _
                                                                           intDetailRow + .Fld(FK09.gsFLD_HINCODE).Dan, _
                                                                           .Fld(FK09.gsFLD_HINCODE).Retu)

                    Dim decSuryo As Decimal = SpdComm.GetCellValue_Decimal(Me.spd1_Main, _
                                                                           intDetailRow + .Fld(FK09.gsFLD_SURYO).Dan, _
                                                                           .Fld(FK09.gsFLD_SURYO).Retu)

                    ' The detail's end date comes from txtEndYmd, while the price lookup below
                    ' uses txtKikanEndYmd; both are header values shared by every detail.
                    Dim strEndYmd As String = Me.txtEndYmd.Text.Trim
                    Dim STrKikanEndYmd As String = Me.txtKikanEndYmd.Text.Trim
                    Dim strAppSoZeiCode As String = SpdComm.GetCellValue_String(Me.spd1_Main, _
                                                                                intDetailRow + .Fld(FK09.gsFLD_SOUKO_TAX_PROC_NO).Dan, _
                                                                                .Fld(FK09.gsFLD_SOUKO_TAX_PROC_NO).Retu)

                    Dim strTax_ProcNo As String = SpdComm.GetCellValue_String(Me.spd1_Main, _
                                                                                intDetailRow + .Fld(FK09.gsFLD_TAX_PROC_NO).Dan, _
                                                                                .Fld(FK09.gsFLD_TAX_PROC_NO).Retu)

                    Dim intTaxProcSyu As Integer = SpdComm.GetCellValue_Integer(Me.spd1_Main, _
                                                                                intDetailRow + .Fld(FK09.gsFLD_TAX_PROC_NO_SYU).Dan, _
                                                                                .Fld(FK09.gsFLD_TAX_PROC_NO_SYU).Retu)


                    Dim blnSpdHasune As Boolean

                    'レンタル時
                    If intTaxProcSyu = FKDef.genmHinSyuBnr.Rent_Ikkatu AndAlso strEndYmd <> "" Then

                        ' Reached only for Rent_Ikkatu details when txtEndYmd is non-empty; their
                        ' ENDYMD cell is overwritten with the header value.
                        Call SpdComm.SetCellValue_Date(Me.spd1_Main, _
                                                       intDetailRow + .Fld(FK09.gsFLD_ENDYMD).Dan, _
                                                       .Fld(FK09.gsFLD_ENDYMD).Retu, _
                                                       strEndYmd.Trim, _
                                                       blnSpdHasune)

                        If PI_ResetTnk = True Then

                            Dim intKikanTnk_Idx As Integer
                            Dim intKikanTnkOneHin_Idx As Integer
                            Dim strKikanTnk_Lvl As String = ""

                            ' Matches on this pass's start date and the txtKikanEndYmd date. A
                            ' non-zero result ends the whole pass at once, leaving later details
                            ' untouched, and any strErrMsg it filled is shown by Finally.
                            If Me.GetMatchIdxFromKikanTnkLst(strHinCode, PI_StartYmd, STrKikanEndYmd, intKikanTnk_Idx, intKikanTnkOneHin_Idx, strKikanTnk_Lvl, strErrMsg, False) <> 0 Then
                                Exit Function
                            End If
                            ' KIKANTNKLVL is written without change tracking, so it never counts
                            ' toward the result on its own.
                            Call SpdComm.SetCellValue_String(Me.spd1_Main, _
                                                             intDetailRow + .Fld(FK09.gsFLD_KIKANTNKLVL).Dan, _
                                                             .Fld(FK09.gsFLD_KIKANTNKLVL).Retu, _
                                                             strKikanTnk_Lvl, _
                                                             False)

                            ' Details with DENKUCODE "591" get the level but keep their TANKA.
                            If strFldCode <> "591" Then

                                Dim decTanka As Decimal

                                Call FK08.GetUriTnk_Rental(Me.m_FK08UriTnkArg, strHinCode, Me.m_KikanTnk(intKikanTnk_Idx).KikanTnkLst, intKikanTnkOneHin_Idx, _
                                                           decTanka, FKDef.genmKakerituYouhi.NotNeed)

                                ' The sign comes from m_DenkuUri, not from the lookup: a looked-up
                                ' -1200 with TANKA_FUGO -1 becomes 1200 * -1 = -1200, and with
                                ' TANKA_FUGO 1 it becomes 1200.
                                decTanka = Math.Abs(decTanka) * Me.m_DenkuUri(intFldCodeIdx).TANKA_FUGO

                                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, _
                                                                  intDetailRow + .Fld(FK09.gsFLD_TANKA).Dan, _
                                                                  .Fld(FK09.gsFLD_TANKA).Retu, _
                                                                  decTanka, _
                                                                  blnSpdHasune)

                                ' A changed TANKA reruns SpdInput_On_Tanka for the detail, with
                                ' False passed through.
                                If blnSpdHasune = True Then
                                    If blnSireCodeChk = False Then
                                        blnSpdHasune_Tanka = True
                                    End If
                                    Me.SpdInput_On_Tanka(intDetailRow, False)
                                End If

                            End If
                        End If

                    End If

                    Dim intZeiritLast As Integer
                    ' Recomputed for every detail, Rent_Ikkatu or not, from SOUKO_TAX_PROC_NO and
                    ' the tax base date.
                    intZeiritLast = MDL_FK14.FK14_GetZeirit(Me.m_KazeiAll, strAppSoZeiCode, PI_TaxKjnYmd)

                    Call SpdComm.SetCellValue_Integer(Me.spd1_Main, _
                                                      intDetailRow + .Fld(FK09.gsFLD_ZEIRIT).Dan, _
                                                      .Fld(FK09.gsFLD_ZEIRIT).Retu, _
                                                      intZeiritLast, _
                                                      blnSpdHasune)

                    ' A changed ZEIRIT reruns SpdInput_On_Genka and SpdInput_On_Kin for the
                    ' detail.
                    If blnSpdHasune = True Then
                        If blnSireCodeChk = False Then
                            blnSpdHasune_Zeirt = True
                        End If
                        Me.SpdInput_On_Genka(intDetailRow, False)
                        Me.SpdInput_On_Kin(intDetailRow, False)
                    End If

                    ' A detail counts once even if both ZEIRIT and TANKA changed.
                    If blnSpdHasune_Zeirt = True OrElse _
                       blnSpdHasune_Tanka = True Then
                        SpdResetZeiritAndKikan_AllLine += 1
                    End If

                Next
            End With


        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString + vbCrLf + objStackFrame.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Writes PI_EndYmd, trimmed, into the ENDYMD cell of every Rent_Ikkatu detail and leaves all
    ''' other details as they are. Unlike the branch in SpdResetZeiritAndKikan_AllLine, it also
    ''' writes an empty value and runs no recalculation. The result stays 0 on every path.
    ''' </summary>
    Private Function SpdResetMeiEndYmd_AllLine(ByVal PI_EndYmd As String) As Integer

        SpdResetMeiEndYmd_AllLine = 0
        Dim strErrMsg As String = ""

        Try

            Dim intLineRow As Integer = Me.spd1_Main.RowCount - 1
            If Me.m_GamenKyoka.RowAdd = True Then
                intLineRow = intLineRow - Me.m_SpdInfo.DanSuu
            End If

            With Me.m_SpdInfo
                For intDetailRow As Integer = 0 To intLineRow - .DanSuu + 1 Step .DanSuu

                    Dim blnDummy As Boolean
                    Dim blnSireCodeChk As Boolean = SpdComm.GetCellValue_Boolean(Me.spd1_Main, _
                                                                                 intDetailRow + .Fld(FK09.gsFLD_SIRECODECHK).Dan, _
                                                                                 .Fld(FK09.gsFLD_SIRECODECHK).Retu)

                    Dim strSouko_Tax_Proc As String = SpdComm.GetCellValue_String(Me.spd1_Main, _
                                                                                  intDetailRow + .Fld(FK09.gsFLD_TAX_PROC_NO).Dan, _
                                                                                  .Fld(FK09.gsFLD_TAX_PROC_NO).Retu)

                    Dim intTaxProcSyu As Integer = SpdComm.GetCellValue_Integer(Me.spd1_Main, _
                                                                                intDetailRow + .Fld(FK09.gsFLD_TAX_PROC_NO_SYU).Dan, _
                                                                                .Fld(FK09.gsFLD_TAX_PROC_NO_SYU).Retu)

                    If intTaxProcSyu = FKDef.genmHinSyuBnr.Rent_Ikkatu Then
                        Call SpdComm.SetCellValue_Date(Me.spd1_Main, _
                                                       intDetailRow + .Fld(FK09.gsFLD_ENDYMD).Dan, _
                                                       .Fld(FK09.gsFLD_ENDYMD).Retu, _
                                                       PI_EndYmd.Trim, _
                                                       blnDummy)
                    End If

                Next
            End With


        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString + vbCrLf + objStackFrame.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' For each detail, refetches the unit price as of PI_GenkaKjnYmd and writes it to GENTANKA.
    ''' Returns how many details changed whose SIRECODECHK is False; every changed detail also
    ''' reruns SpdInput_On_GenTanka. After an error, the count reached so far is returned.
    ''' </summary>
    Private Function SpdResetGenTnk_AllLine(ByVal PI_GenkaKjnYmd As String) As Integer

        SpdResetGenTnk_AllLine = 0
        Dim strErrMsg As String = ""

        Dim intDetailRow, intLineRow As Integer
        Dim blnSireCodeChk As Boolean
        Dim intJyuNo As Integer
        Dim intJyuGyo As Integer
        Dim strFldCode As String
        Dim intFldCodeIdx As Integer
        Dim strHinCode As String
        Dim enmHinSyuBnr As FKDef.genmHinSyuBnr
        Dim intZei_Ritu As Integer
        Dim enmGenkaHou As FKDef.genmGenkaHou
        Dim decGentnk As Decimal = 0D

        Dim decLastSirTnk As Decimal = 0D

        Try

            intLineRow = Me.spd1_Main.RowCount - 1
            If Me.m_GamenKyoka.RowAdd = True Then
                intLineRow = intLineRow - Me.m_SpdInfo.DanSuu
            End If

            With Me.m_SpdInfo
                ' Uses the same DanSuu stepping as the other passes; each Continue For below jumps
                ' straight to the next detail.
                For intDetailRow = 0 To intLineRow - .DanSuu + 1 Step .DanSuu

                    blnSireCodeChk = SpdComm.GetCellValue_Boolean(Me.spd1_Main, intDetailRow + .Fld(FK09.gsFLD_SIRECODECHK).Dan, .Fld(FK09.gsFLD_SIRECODECHK).Retu)
                    intJyuNo = SpdComm.GetCellValue_Integer(Me.spd1_Main, intDetailRow + .Fld(FK09.gsFLD_JYUNO).Dan, .Fld(FK09.gsFLD_JYUNO).Retu)
                    intJyuGyo = SpdComm.GetCellValue_Integer(Me.spd1_Main, intDetailRow + .Fld(FK09.gsFLD_JYUGYO).Dan, .Fld(FK09.gsFLD_JYUGYO).Retu)
                    strFldCode = SpdComm.GetCellValue_String(Me.spd1_Main, intDetailRow + .Fld(FK09.gsFLD_DENKUCODE).Dan, .Fld(FK09.gsFLD_DENKUCODE).Retu)
                    intFldCodeIdx = FK07.FK07_GetDenkuIdx(Me.m_DenkuUri, strFldCode)
                    strHinCode = SpdComm.GetCellValue_String(Me.spd1_Main, intDetailRow + .Fld(FK09.gsFLD_HINCODE).Dan, .Fld(FK09.gsFLD_HINCODE).Retu)

                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        Call SpdComm.GetCellValue_String(Me.spd1_Main, intDetailRow + .Fld(FK09.gsFLD_SOUKOC).Dan, .Fld(FK09.gsFLD_SOUKOC).Retu)
                    End If

                    Call SpdComm.GetCellValue_String(Me.spd1_Main, intDetailRow + .Fld(FK09.gsFLD_TAX_PROC_NO).Dan, .Fld(FK09.gsFLD_TAX_PROC_NO).Retu)
                    enmHinSyuBnr = CType(SpdComm.GetCellValue_Integer(Me.spd1_Main, intDetailRow + .Fld(FK09.gsFLD_TAX_PROC_NO_SYU).Dan, .Fld(FK09.gsFLD_TAX_PROC_NO_SYU).Retu), FKDef.genmHinSyuBnr)
                    intZei_Ritu = SpdComm.GetCellValue_Integer(Me.spd1_Main, intDetailRow + .Fld(FK09.gsFLD_ZEIRIT).Dan, .Fld(FK09.gsFLD_ZEIRIT).Retu)
                    enmGenkaHou = CType(SpdComm.GetCellValue_Integer(Me.spd1_Main, intDetailRow + .Fld(FK09.gsFLD_GENKAMETHOD).Dan, .Fld(FK09.gsFLD_GENKAMETHOD).Retu), FKDef.genmGenkaHou)
                    ' The starting value is GENTANKA_ORG, and it is replaced only for the LastSir
                    ' method.
                    decGentnk = SpdComm.GetCellValue_Decimal(Me.spd1_Main, intDetailRow + .Fld(FK09.gsFLD_GENTANKA_ORG).Dan, .Fld(FK09.gsFLD_GENTANKA_ORG).Retu)


                    ' With an empty base date, no detail is touched and 0 is returned.
                    If PI_GenkaKjnYmd <> "" Then


                        ' When gunyURI_USE_JYUGENKA is Ari, details with both JYUNO and JYUGYO set
                        ' keep their value. A 0 in either lets the detail be repriced.
                        If FK01.gunyURI_USE_JYUGENKA <> FKDef.genmKyokaKbn.Ari OrElse _
                           intJyuNo = 0 OrElse intJyuGyo = 0 Then


                            ' Details without HINCODE, or with GENKAMETHOD 0, are skipped.
                            If strHinCode <> "" AndAlso enmGenkaHou <> 0 Then

                                If enmGenkaHou = FKDef.genmGenkaHou.LastSir Then

                                    ' Calls GetLastSirTnk with m_Target.TAX_PROC_FL, the detail's
                                    ' ZEIRIT and the base date. A non-zero result stops the pass,
                                    ' and Finally shows strErrMsg.
                                    If Me.GetLastSirTnk(strHinCode, Me.m_Target.TAX_PROC_FL, intZei_Ritu, _
                                                        PI_GenkaKjnYmd, decLastSirTnk, strErrMsg) <> 0 Then
                                        Exit Function
                                    End If

                                    ' LASTSIRTNK is written even for details that the DENKUCODE
                                    ' and type checks below then skip.
                                    Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, intDetailRow + .Fld(FK09.gsFLD_LASTSIRTNK).Dan, .Fld(FK09.gsFLD_LASTSIRTNK).Retu, decLastSirTnk, False)

                                    decGentnk = decLastSirTnk

                                End If

                                ' Only DENKUCODE 510, 520 and 530 get GENTANKA rewritten.
                                If strFldCode = "510" OrElse _
                                    strFldCode = "520" OrElse _
                                    strFldCode = "530" Then


                                    ' Messon and Rent_Ikkatu details are skipped even within those
                                    ' codes.
                                    Select Case enmHinSyuBnr
                                        Case FKDef.genmHinSyuBnr.Messon
                                            Continue For
                                        Case FKDef.genmHinSyuBnr.Rent_Ikkatu
                                            Continue For
                                    End Select


                                    ' The sign follows TANKA_FUGO as for TANKA: -800 with
                                    ' TANKA_FUGO 1 is written as 800.
                                    decGentnk = Math.Abs(decGentnk) * Me.m_DenkuUri(intFldCodeIdx).TANKA_FUGO

                                    Dim blnSpdHasune As Boolean
                                    Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, _
                                                                      intDetailRow + .Fld(FK09.gsFLD_GENTANKA).Dan, _
                                                                      .Fld(FK09.gsFLD_GENTANKA).Retu, _
                                                                      decGentnk, _
                                                                      blnSpdHasune)
                                    ' Only a real change reruns SpdInput_On_GenTanka, and the
                                    ' count ignores details with SIRECODECHK set.
                                    If blnSpdHasune = True Then
                                        Me.SpdInput_On_GenTanka(intDetailRow, False)
                                        If blnSireCodeChk = False Then
                                            SpdResetGenTnk_AllLine += 1
                                        End If
                                    End If

                                End If

                            End If

                        End If

                    End If


                Next
            End With


        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString + vbCrLf + objStackFrame.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Function

End Class
