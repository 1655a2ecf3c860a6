' Reads estimate header records and offers a shared modal lookup form for picking them; the error
' texts call the two sources estimate data and estimate history data. ShowSansyo builds or reuses
' one form held in m_SansyoForm, resets the shared m_SansyoInfo, shows the form modally and then
' reads the selection back from m_SansyoInfo. EndSansyo closes that form and drops it, so the next
' ShowSansyo builds a new one. GetOneDenpyoWithLog and GetDenpyoLstWithLog both run the SQL that
' MakeSqlRead builds, which unions current headers with deleted log rows, and turn each row into a
' gtypFK03Mit through SetToStruct.
Imports Microsoft
Imports Microsoft.VisualBasic

Imports System.Text
Imports System.Data

''' <summary>
''' Module-level variables exist once per process, so m_SansyoForm and m_SansyoInfo hold a single
''' lookup form and a single pending result that every caller of ShowSansyo and EndSansyo shares.
''' </summary>
Public Module FK03Mit

    ' ============================================ 
    '  クラス定数宣言 
    ' ============================================ 
    Private Const C_MODULE_NAME As String = "FK03Mit"

    ''' <summary>
    ''' Any (-1) lies outside the two real values, so a caller can pass it to ShowSansyo as the
    ''' form's starting filter without picking Nasi or Ari; it is also ShowSansyo's default.
    ''' </summary>
    Public Enum genmFK03InitialCond_JyuRelayFl As Integer
        Nasi = 0
        Ari = 1
        [Any] = -1
    End Enum

    ''' <summary>
    ''' Passed through unchanged to the form as Default_LogData; ShowSansyo uses OutOfUse when the
    ''' caller gives no value.
    ''' </summary>
    Public Enum genmFK03MitInitialCond_LogData As Integer
        OutOfUse = 0
        Include = 1
        Declude = 2
    End Enum

    ''' <summary>
    ''' Bit flags that can be combined: Mit Or Sit gives 6, and Any is 1 Or 2 Or 4 = 7. Lock
    ''' (&amp;H80 = 128) is not part of Any, so it must be ORed in separately when wanted.
    ''' </summary>
    Public Enum genmFK03MitStateBit As Integer
        Kari = 1
        Mit = 2
        Sit = 4
        [Any] = Mit Or Kari Or Sit
        Lock = &H80
    End Enum

    ''' <summary>
    ''' Filled by ShowSansyo and given to the form constructor only when a new form is built; a form
    ''' that is reused keeps the settings it was first built with.
    ''' </summary>
    Public Structure gtypFK03MitInitialCond
        Public Default_MitState As Integer
        Public Default_JyuRelayFl As genmFK03InitialCond_JyuRelayFl
        Public CanMultiSelect As Boolean
        Public CanUseDenpyoHyouji As Boolean
        Public Default_LogData As genmFK03MitInitialCond_LogData
    End Structure

    ''' <summary>
    ''' One row of the combined current and log query from MakeSqlRead, field for field in the order
    ''' of its SELECT list, plus the four lookup names taken from the master tables.
    ''' </summary>
    Public Structure gtypFK03Mit
        Public KAISYA_CD As String
        Public MDATA_NO As Integer
        Public MIT_NO As String
        Public DEN_YMD As String
        Public SIYO_NITTEI As String
        Public START_YMD As String
        Public HAIT_YMD As String
        Public HAIT_TIME As String
        Public HAIT_KBN As String
        Public HAIT_JOKEN As String
        Public END_YMD As String
        Public HENK_TIME As String
        Public HENK_KBN As String
        Public HENK_JOKEN As String
        Public KIKAN As String
        Public TIKU_CD As String
        Public TOKSK_TNO As String
        Public SEQSK_CD As String
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public GOTANTOU As String
        Public SIME_TYPE As FKDef.genmSimeType
        Public GENKAKE_FL As FKDef.genmGenKakeFl
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public KENMEI As String
        Public NOUNYU_CD As String
        Public NOUNYU_NM1 As String
        Public NOUNYU_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public TELNO As String
        Public MIT_STATE As FKDef.genmMitState
        Public JYU_KAKUDO As String
        Public JYU_RELAY_FL As FKDef.genmJyuRelayFl
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public MEMO As String
        Public CHECK_FL As Integer
        Public DENHA_FL As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        Public CNTER As Integer
        Public LOG_FL As FKDef.genmLogKbn
        Public TIKU_NM As String
        Public TOKSK_RM As String
        Public TAN_RM As String
        Public JIGYOU_RM As String

        ''' <summary>
        ''' Resets every field to a neutral value; SetToStruct calls this first, so a structure that
        ''' is reused in a loop carries no values over from an earlier row.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = ""
            MDATA_NO = 0
            MIT_NO = ""
            DEN_YMD = ""
            SIYO_NITTEI = ""
            START_YMD = ""
            HAIT_YMD = ""
            HAIT_TIME = ""
            HAIT_KBN = ""
            HAIT_JOKEN = ""
            END_YMD = ""
            HENK_TIME = ""
            HENK_KBN = ""
            HENK_JOKEN = ""
            KIKAN = ""
            TIKU_CD = ""
            TOKSK_TNO = ""
            SEQSK_CD = ""
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            GOTANTOU = ""
            SIME_TYPE = FKDef.genmSimeType.Tuki
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            TAN_CD = ""
            BUKA_CD = ""
            JIGYOU_CD = ""
            KENMEI = ""
            NOUNYU_CD = ""
            NOUNYU_NM1 = ""
            NOUNYU_NM2 = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            MIT_STATE = FKDef.genmMitState.Mitumori
            JYU_KAKUDO = ""
            JYU_RELAY_FL = FKDef.genmJyuRelayFl.Nasi
            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
            MEMO = ""
            CHECK_FL = 0
            DENHA_FL = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' CNTER starts at -1 rather than 0, so a structure that was never filled from a row
            ' can be told apart from one whose stored counter is zero.
            CNTER = -1
            LOG_FL = FKDef.genmLogKbn.None
            TIKU_NM = ""
            TOKSK_RM = ""
            TAN_RM = ""
            JIGYOU_RM = ""
        End Sub
    End Structure

    ' ============================================ 
    '  共有変数宣言
    ' ============================================ 
    Public m_SansyoForm As FRM_FK03_MIT
    ''' <summary>
    ''' Reset by ShowSansyo just before the form opens and read once it closes; IsSelected and
    ''' SelLst are the channel through which a selection comes back.
    ''' </summary>
    Public m_SansyoInfo As gtypFK03MitInfo

    ''' <summary>
    ''' Result state for one run of the lookup form: the chosen rows, whether a choice was made, and
    ''' a flag that EndSansyo sets before it closes the form.
    ''' </summary>
    Public Structure gtypFK03MitInfo
        Public SelLst As List(Of gtypFK03Mit)
        Public IsSelected As Boolean
        Public LetFormClose As Boolean
        Public Sub Initialize()
            ' A new list is made on each reset instead of clearing the old one, because ShowSansyo
            ' hands that list object itself to the caller; an earlier caller's list is therefore
            ' left intact by later calls.
            SelLst = New List(Of gtypFK03Mit)
            SelLst.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure

    ''' <summary>
    ''' Returns 0 when a selection was made, and PO_SelLst then holds it; returns 100 when the form
    ''' closed with nothing selected; returns -255 on an exception or when the new form's
    ''' constructor set DialogResult to Abort. On any negative result the form is disposed and
    ''' released, so the next call starts fresh.
    ''' </summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, _
                               ByRef PO_SelLst As List(Of FK03Mit.gtypFK03Mit), _
                               Optional ByVal PI_InitialCond_MitState As genmFK03MitStateBit = _
                                              genmFK03MitStateBit.Any, _
                               Optional ByVal PI_InitialCond_JyuRelayFl As genmFK03InitialCond_JyuRelayFl = _
                                              genmFK03InitialCond_JyuRelayFl.Any, _
                               Optional ByVal PI_CanMultiSelect As Boolean = False, _
                               Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False, _
                               Optional ByVal PI_InitialCond_LogData As genmFK03MitInitialCond_LogData = _
                                              genmFK03MitInitialCond_LogData.OutOfUse _
                              ) As Integer

        Dim l_Msg As String = ""
        Dim l_iRtn As Integer = -255

        Try
            l_Msg = ""

            ' If the caller passes Nothing, Clear throws; the Catch then shows the error and the
            ' call returns -255.
            PO_SelLst.Clear()
            m_SansyoInfo.Initialize()
            ' An existing form is reused as it is, so the initial-condition arguments take effect
            ' only on the call that creates it.
            If m_SansyoForm Is Nothing Then
                Dim l_InitialCond As gtypFK03MitInitialCond
                l_InitialCond.Default_MitState = PI_InitialCond_MitState
                l_InitialCond.Default_JyuRelayFl = PI_InitialCond_JyuRelayFl
                l_InitialCond.CanMultiSelect = PI_CanMultiSelect
                l_InitialCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                l_InitialCond.Default_LogData = PI_InitialCond_LogData
                m_SansyoForm = New FRM_FK03_MIT(l_InitialCond)
                ' Exit Try leaves l_iRtn at -255, so the Finally block disposes this half-built
                ' form and clears m_SansyoForm.
                If m_SansyoForm.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                    Exit Try
                End If
            End If

            ' ShowDialog blocks until the form closes, so m_SansyoInfo is read only after the user
            ' has finished with it.
            m_SansyoForm.ShowDialog(PI_OwnerForm)

            ' Initialize ran just before the form opened, so a True here can only come from
            ' something set while the form was shown.
            If m_SansyoInfo.IsSelected = True Then
                ' The shared list itself is passed back rather than a copy, which is why
                ' Initialize makes a new list on every call.
                PO_SelLst = m_SansyoInfo.SelLst
                l_iRtn = 0
            Else
                l_iRtn = 100
            End If

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            l_Msg = ex.Message & vbCrLf & vbCrLf & _
                    objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                    objFrame.GetMethod.Name
        Finally
            ' The inner Try absorbs errors from Dispose, for example when the exception came
            ' before m_SansyoForm was assigned and it is still Nothing.
            If l_iRtn < 0 Then
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception
                End Try
            End If
            ' Only the Catch path fills l_Msg, so an Abort from the constructor returns -255
            ' without showing any message.
            If l_Msg <> "" Then
                System.Windows.Forms.MessageBox.Show(l_Msg, _
                                C_MODULE_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return l_iRtn

    End Function

    ''' <summary>
    ''' LetFormClose is set before Close, so it is already True while the form is closing; clearing
    ''' m_SansyoForm then forces the next ShowSansyo to build a new form. Any error is swallowed.
    ''' </summary>
    Public Sub EndSansyo()
        Try
            If Not m_SansyoForm Is Nothing Then
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads the row for one data number from the union of current and deleted-log headers. Returns
    ''' 0 on success, 15 when ExecuteAdapter reports Inv (no message), and -255 otherwise with
    ''' PO_ErrMsg filled.
    ''' </summary>
    Public Function GetOneDenpyoWithLog(ByVal PI_DataNo As Integer, _
                                        ByRef PO_Struct As gtypFK03Mit, _
                                        ByRef PO_ErrMsg As String) As Integer


        Dim l_iRtn As Integer = -255

        Dim l_Rtn As Com01Def.Com01Err
        Dim l_Sql As String = ""
        Dim l_ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            ' The empty estimate number leaves MIT_NO unfiltered. Passing 0 drops the data-number
            ' filter too, so the query then returns every header of the company and row 0 is the
            ' one with the newest slip date.
            l_Sql = MakeSqlRead(PI_DataNo, "")

            l_ds = New DataSet
            l_Rtn = FK01.gcnnMain.ExecuteAdapter(l_Sql, l_ds, "")
            If l_Rtn <> Com01Def.Com01Err.Ok Then
                ' Inv is passed back as the code 15 with an empty message, unlike other failures,
                ' which keep -255 and get the fixed message.
                If l_Rtn = Com01Def.Com01Err.Inv Then
                    l_iRtn = 15
                Else
                    PO_ErrMsg = "見積データ、見積履歴データの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' With a data number, the SQL sorts by MNT_YMD descending, so row 0 is whichever of
            ' the current row and its deleted-log rows was maintained last. An empty result makes
            ' Rows(0) throw, which the Catch reports with -255.
            SetToStruct(l_ds.Tables(0).Rows(0), PO_Struct)
            l_iRtn = 0
        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objFrame.GetMethod.Name
        Finally
            Try
                If Not l_ds Is Nothing Then
                    l_ds.Dispose()
                    l_ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return l_iRtn

    End Function

    ''' <summary>
    ''' Returns every current header and deleted-log header for one estimate number, newest slip
    ''' date first. An empty PI_MitNo removes the filter and returns all of the company's rows.
    ''' Return codes match GetOneDenpyoWithLog, and an empty result set still returns 0 with an
    ''' empty list.
    ''' </summary>
    Public Function GetDenpyoLstWithLog(ByVal PI_MitNo As String, _
                                        ByRef PO_DataList As List(Of gtypFK03Mit), _
                                        ByRef PO_ErrMsg As String _
                                       ) As Integer

        Dim l_iRtn As Integer = -255

        Dim l_Rtn As Com01Def.Com01Err
        Dim l_Sql As String = ""
        Dim l_ds As DataSet = Nothing
        Dim l_Struct As gtypFK03Mit = Nothing

        Try
            PO_ErrMsg = ""
            ' A Nothing list is reported through PO_ErrMsg and returns -255 without querying.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "見積データを設定するリストがNothingです"
                Exit Try
            End If

            PO_DataList.Clear()

            ' 0 as the data number means no MDATA_NO filter in MakeSqlRead.
            l_Sql = MakeSqlRead(0, PI_MitNo)
            l_ds = New DataSet
            l_Rtn = FK01.gcnnMain.ExecuteAdapter(l_Sql, l_ds, "")
            If l_Rtn <> Com01Def.Com01Err.Ok Then
                If l_Rtn = Com01Def.Com01Err.Inv Then
                    l_iRtn = 15
                Else
                    PO_ErrMsg = "見積データ、見積履歴データの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            With l_ds.Tables(0)
                For i As Integer = 0 To .Rows.Count - 1
                    ' l_Struct is a structure, so Add stores a copy of it; reusing the same
                    ' variable on the next pass does not change rows already added.
                    SetToStruct(.Rows(i), l_Struct)
                    PO_DataList.Add(l_Struct)
                Next
            End With
            l_iRtn = 0
        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objFrame.GetMethod.Name
        Finally
            Try
                If Not l_ds Is Nothing Then
                    l_ds.Dispose()
                    l_ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return l_iRtn

    End Function

    ''' <summary>
    ''' Builds a SELECT over a derived table MHA that is the UNION ALL of live headers from
    ''' D01_MIT_HD and deleted rows from DR01_MIT_HD_LOG, each scoped to FK01.gstrKaiCd and joined
    ''' to four master tables for display names. A nonzero data number and a non-empty estimate
    ''' number each add a filter to both branches.
    ''' </summary>
    Private Function MakeSqlRead(ByVal PI_DataNo As Integer, ByVal PI_MitNo As String) As String

        Dim l_str As New StringBuilder()

        l_str.Length = 0

        l_str.AppendLine("SELECT ")

        l_str.AppendLine(" MHA.* ")

        l_str.AppendLine("FROM ")
        l_str.AppendLine(" (")


        l_str.AppendLine("(")
        l_str.AppendLine("SELECT ")

        l_str.AppendLine(" MH.KAISYA_CD, ")
        l_str.AppendLine(" MH.MDATA_NO, ")
        l_str.AppendLine(" MH.MIT_NO, ")
        l_str.AppendLine(" MH.DEN_YMD, ")
        l_str.AppendLine(" MH.SIYO_NITTEI, ")
        l_str.AppendLine(" MH.START_YMD, ")
        l_str.AppendLine(" MH.HAIT_YMD, ")
        l_str.AppendLine(" MH.HAIT_TIME, ")
        l_str.AppendLine(" MH.HAIT_KBN, ")
        l_str.AppendLine(" MH.HAIT_JOKEN, ")
        l_str.AppendLine(" MH.END_YMD, ")
        l_str.AppendLine(" MH.HENK_TIME, ")
        l_str.AppendLine(" MH.HENK_KBN, ")
        l_str.AppendLine(" MH.HENK_JOKEN, ")
        l_str.AppendLine(" MH.KIKAN, ")
        l_str.AppendLine(" MH.TIKU_CD, ")
        l_str.AppendLine(" MH.TOKSK_TNO, ")
        l_str.AppendLine(" MH.SEQSK_CD, ")
        l_str.AppendLine(" MH.TOKSK_CD, ")
        l_str.AppendLine(" MH.TOKSK_NM1, ")
        l_str.AppendLine(" MH.TOKSK_NM2, ")
        l_str.AppendLine(" MH.GOTANTOU, ")
        l_str.AppendLine(" MH.SIME_TYPE, ")
        l_str.AppendLine(" MH.GENKAKE_FL, ")
        l_str.AppendLine(" MH.TAX_PROC_FL, ")
        l_str.AppendLine(" MH.TAN_CD, ")
        l_str.AppendLine(" MH.BUKA_CD, ")
        l_str.AppendLine(" MH.JIGYOU_CD, ")
        l_str.AppendLine(" MH.KENMEI, ")
        l_str.AppendLine(" MH.NOUNYU_CD, ")
        l_str.AppendLine(" MH.NOUNYU_NM1, ")
        l_str.AppendLine(" MH.NOUNYU_NM2, ")
        l_str.AppendLine(" MH.POST_NO, ")
        l_str.AppendLine(" MH.ADR1, ")
        l_str.AppendLine(" MH.ADR2, ")
        l_str.AppendLine(" MH.TELNO, ")
        l_str.AppendLine(" MH.MIT_STATE, ")
        l_str.AppendLine(" MH.TEKI_CD, ")
        l_str.AppendLine(" MH.TEKI_NM1, ")
        l_str.AppendLine(" MH.TEKI_NM2, ")
        l_str.AppendLine(" MH.MEMO, ")
        l_str.AppendLine(" MH.CHECK_FL, ")
        l_str.AppendLine(" MH.DENHA_FL, ")
        l_str.AppendLine(" MH.TRK_YMD, ")
        l_str.AppendLine(" MH.MNT_YMD, ")
        l_str.AppendLine(" MH.CHG_YMD, ")
        l_str.AppendLine(" MH.INPMAN, ")
        l_str.AppendLine(" MH.CNTER, ")

        ' UNION ALL pairs columns by position, so this constant 0 stands where MHL.LOG_FL stands
        ' in the log branch; any column added to one branch must go in the same place in the
        ' other.
        l_str.AppendLine(" 0 AS LOG_FL, ")

        ' LEFT JOIN keeps headers that have no master row, and ISNULL turns the missing name into
        ' '' so that SetToStruct's String casts do not meet DBNull.
        l_str.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
        l_str.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        l_str.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        l_str.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM ")

        l_str.AppendLine("FROM ")
        l_str.AppendLine(" D01_MIT_HD AS MH ")
        l_str.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
        l_str.AppendLine("   TI.TIKU_CD = MH.TIKU_CD  AND ")
        l_str.AppendLine("   TI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        l_str.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        l_str.AppendLine("   TK.TOKSK_CD = MH.TOKSK_CD AND  ")
        l_str.AppendLine("   TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        l_str.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        l_str.AppendLine("   TN.TAN_CD = MH.TAN_CD AND ")
        l_str.AppendLine("   TN.KAISYA_CD = '" & FK01.gstrKaiCd & " '")
        l_str.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        l_str.AppendLine("   JG.JIGYOU_CD = MH.JIGYOU_CD  AND  ")
        l_str.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        l_str.AppendLine("WHERE ")

        ' 0 is treated as "no data number", which matches the 0 that gtypFK03Mit.Initialize gives
        ' MDATA_NO.
        If PI_DataNo <> 0 Then
            l_str.AppendLine(" MH.MDATA_NO = " & PI_DataNo & " AND ")
        End If

        If PI_MitNo <> "" Then
            ' The trimmed number is right-aligned to 9 characters and single quotes are doubled:
            ' for example "123" becomes six spaces followed by 123, and a quote inside the value
            ' is written as ''.
            l_str.AppendLine(" MH.MIT_NO = '" & PI_MitNo.Trim().Replace("'", "''").PadLeft(9) & "' AND ")
        End If

        ' The company condition always comes last, so each optional filter above ends in AND and
        ' the WHERE clause stays valid whether zero, one or both filters are present.
        l_str.AppendLine(" MH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        l_str.AppendLine(")")

        ' UNION ALL keeps duplicate rows, so a current row and a log row with identical values
        ' both come back.
        l_str.AppendLine(" UNION ALL ")


        l_str.AppendLine("(")
        l_str.AppendLine("SELECT ")

        l_str.AppendLine(" MHL.KAISYA_CD, ")
        l_str.AppendLine(" MHL.MDATA_NO, ")
        l_str.AppendLine(" MHL.MIT_NO, ")
        l_str.AppendLine(" MHL.DEN_YMD, ")
        l_str.AppendLine(" MHL.SIYO_NITTEI, ")
        l_str.AppendLine(" MHL.START_YMD, ")
        l_str.AppendLine(" MHL.HAIT_YMD, ")
        l_str.AppendLine(" MHL.HAIT_TIME, ")
        l_str.AppendLine(" MHL.HAIT_KBN, ")
        l_str.AppendLine(" MHL.HAIT_JOKEN, ")
        l_str.AppendLine(" MHL.END_YMD, ")
        l_str.AppendLine(" MHL.HENK_TIME, ")
        l_str.AppendLine(" MHL.HENK_KBN, ")
        l_str.AppendLine(" MHL.HENK_JOKEN, ")
        l_str.AppendLine(" MHL.KIKAN, ")
        l_str.AppendLine(" MHL.TIKU_CD, ")
        l_str.AppendLine(" MHL.TOKSK_TNO, ")
        l_str.AppendLine(" MHL.SEQSK_CD, ")
        l_str.AppendLine(" MHL.TOKSK_CD, ")
        l_str.AppendLine(" MHL.TOKSK_NM1, ")
        l_str.AppendLine(" MHL.TOKSK_NM2, ")
        l_str.AppendLine(" MHL.GOTANTOU, ")
        l_str.AppendLine(" MHL.SIME_TYPE, ")
        l_str.AppendLine(" MHL.GENKAKE_FL, ")
        l_str.AppendLine(" MHL.TAX_PROC_FL, ")
        l_str.AppendLine(" MHL.TAN_CD, ")
        l_str.AppendLine(" MHL.BUKA_CD, ")
        l_str.AppendLine(" MHL.JIGYOU_CD, ")
        l_str.AppendLine(" MHL.KENMEI, ")
        l_str.AppendLine(" MHL.NOUNYU_CD, ")
        l_str.AppendLine(" MHL.NOUNYU_NM1, ")
        l_str.AppendLine(" MHL.NOUNYU_NM2, ")
        l_str.AppendLine(" MHL.POST_NO, ")
        l_str.AppendLine(" MHL.ADR1, ")
        l_str.AppendLine(" MHL.ADR2, ")
        l_str.AppendLine(" MHL.TELNO, ")
        l_str.AppendLine(" MHL.MIT_STATE, ")
        l_str.AppendLine(" MHL.TEKI_CD, ")
        l_str.AppendLine(" MHL.TEKI_NM1, ")
        l_str.AppendLine(" MHL.TEKI_NM2, ")
        l_str.AppendLine(" MHL.MEMO, ")
        l_str.AppendLine(" MHL.CHECK_FL, ")
        l_str.AppendLine(" MHL.DENHA_FL, ")
        l_str.AppendLine(" MHL.TRK_YMD, ")
        l_str.AppendLine(" MHL.MNT_YMD, ")
        l_str.AppendLine(" MHL.CHG_YMD, ")
        l_str.AppendLine(" MHL.INPMAN, ")
        l_str.AppendLine(" MHL.CNTER, ")

        l_str.AppendLine(" MHL.LOG_FL, ")

        l_str.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
        l_str.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        l_str.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        l_str.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM ")

        l_str.AppendLine("FROM ")
        l_str.AppendLine(" DR01_MIT_HD_LOG AS MHL ")
        l_str.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
        l_str.AppendLine("   TI.TIKU_CD = MHL.TIKU_CD AND ")
        l_str.AppendLine("   TI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        l_str.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        l_str.AppendLine("   TK.TOKSK_CD = MHL.TOKSK_CD AND ")
        l_str.AppendLine("   TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        l_str.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        l_str.AppendLine("   TN.TAN_CD = MHL.TAN_CD AND ")
        l_str.AppendLine("   TN.KAISYA_CD = '" & FK01.gstrKaiCd & "'  ")
        l_str.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        l_str.AppendLine("   JG.JIGYOU_CD = MHL.JIGYOU_CD AND  ")
        l_str.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        l_str.AppendLine("WHERE ")

        If PI_DataNo <> 0 Then
            l_str.AppendLine(" MHL.MDATA_NO = " & PI_DataNo & " AND ")
        End If

        If PI_MitNo <> "" Then
            l_str.AppendLine(" MHL.MIT_NO = '" & PI_MitNo.Trim().Replace("'", "''").PadLeft(9) & "' AND ")
        End If

        ' Only log rows whose LOG_FL equals the Delete member are included, and the enum's value
        ' goes into the SQL text; other kinds of log row never reach the callers.
        l_str.AppendLine(" MHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND ")

        l_str.AppendLine(" MHL.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        l_str.AppendLine(")")

        ' Wrapping the union as MHA lets a single ORDER BY sort rows from both tables together by
        ' their shared column names.
        l_str.AppendLine(" ) AS MHA ")

        l_str.AppendLine("ORDER BY ")

        ' When reading by data number, latest maintenance time comes first, so the first row is the
        ' most recently maintained of the current and logged rows. Otherwise newest slip date
        ' first, then highest data number, then latest maintenance time.
        If PI_DataNo <> 0 Then
            l_str.AppendLine(" MHA.MNT_YMD DESC, MHA.DEN_YMD DESC, MHA.MDATA_NO DESC ")
        Else
            l_str.AppendLine(" MHA.DEN_YMD DESC, MHA.MDATA_NO DESC, MHA.MNT_YMD DESC ")
        End If

        Return l_str.ToString()

    End Function

    ''' <summary>
    ''' Copies one row of the MakeSqlRead result into PO_Struct, trimming every string column and
    ''' formatting the three timestamp columns as text.
    ''' </summary>
    Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypFK03Mit)

        ' Resetting first means any field this method did not assign still holds its Initialize
        ' value rather than a value from the previous row.
        PO_Struct.Initialize()

        ' Each column is cast directly, so a DBNull or a missing column raises an exception; both
        ' callers catch it and report it through PO_ErrMsg.
        PO_Struct.KAISYA_CD = CType(PI_dr.Item("KAISYA_CD"), String).Trim
        PO_Struct.MDATA_NO = CType(PI_dr.Item("MDATA_NO"), Integer)
        PO_Struct.MIT_NO = CType(PI_dr.Item("MIT_NO"), String).Trim
        PO_Struct.DEN_YMD = CType(PI_dr.Item("DEN_YMD"), String).Trim
        PO_Struct.SIYO_NITTEI = CType(PI_dr.Item("SIYO_NITTEI"), String).Trim
        PO_Struct.START_YMD = CType(PI_dr.Item("START_YMD"), String).Trim
        PO_Struct.HAIT_YMD = CType(PI_dr.Item("HAIT_YMD"), String).Trim
        PO_Struct.HAIT_TIME = CType(PI_dr.Item("HAIT_TIME"), String).Trim
        PO_Struct.HAIT_KBN = CType(PI_dr.Item("HAIT_KBN"), String).Trim
        PO_Struct.HAIT_JOKEN = CType(PI_dr.Item("HAIT_JOKEN"), String).Trim
        PO_Struct.END_YMD = CType(PI_dr.Item("END_YMD"), String).Trim
        PO_Struct.HENK_TIME = CType(PI_dr.Item("HENK_TIME"), String).Trim
        PO_Struct.HENK_KBN = CType(PI_dr.Item("HENK_KBN"), String).Trim
        PO_Struct.HENK_JOKEN = CType(PI_dr.Item("HENK_JOKEN"), String).Trim
        PO_Struct.KIKAN = CType(PI_dr.Item("KIKAN"), String).Trim
        PO_Struct.TIKU_CD = CType(PI_dr.Item("TIKU_CD"), String).Trim
        PO_Struct.TOKSK_TNO = CType(PI_dr.Item("TOKSK_TNO"), String).Trim
        PO_Struct.SEQSK_CD = CType(PI_dr.Item("SEQSK_CD"), String).Trim
        PO_Struct.TOKSK_CD = CType(PI_dr.Item("TOKSK_CD"), String).Trim
        PO_Struct.TOKSK_NM1 = CType(PI_dr.Item("TOKSK_NM1"), String).Trim
        PO_Struct.TOKSK_NM2 = CType(PI_dr.Item("TOKSK_NM2"), String).Trim
        PO_Struct.GOTANTOU = CType(PI_dr.Item("GOTANTOU"), String).Trim
        ' Numeric columns become the FKDef enum types with no range check, so a stored value that
        ' matches no member is kept as that number.
        PO_Struct.SIME_TYPE = CType(PI_dr.Item("SIME_TYPE"), FKDef.genmSimeType)
        PO_Struct.GENKAKE_FL = CType(PI_dr.Item("GENKAKE_FL"), FKDef.genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(PI_dr.Item("TAX_PROC_FL"), FKDef.genmTaxProcFl)
        PO_Struct.TAN_CD = CType(PI_dr.Item("TAN_CD"), String).Trim
        PO_Struct.BUKA_CD = CType(PI_dr.Item("BUKA_CD"), String).Trim
        PO_Struct.JIGYOU_CD = CType(PI_dr.Item("JIGYOU_CD"), String).Trim
        PO_Struct.KENMEI = CType(PI_dr.Item("KENMEI"), String).Trim
        PO_Struct.NOUNYU_CD = CType(PI_dr.Item("NOUNYU_CD"), String).Trim
        PO_Struct.NOUNYU_NM1 = CType(PI_dr.Item("NOUNYU_NM1"), String).Trim
        PO_Struct.NOUNYU_NM2 = CType(PI_dr.Item("NOUNYU_NM2"), String).Trim
        PO_Struct.POST_NO = CType(PI_dr.Item("POST_NO"), String).Trim
        PO_Struct.ADR1 = CType(PI_dr.Item("ADR1"), String).Trim
        PO_Struct.ADR2 = CType(PI_dr.Item("ADR2"), String).Trim
        PO_Struct.TELNO = CType(PI_dr.Item("TELNO"), String).Trim
        PO_Struct.MIT_STATE = CType(PI_dr.Item("MIT_STATE"), FKDef.genmMitState)
        PO_Struct.TEKI_CD = CType(PI_dr.Item("TEKI_CD"), String).Trim
        PO_Struct.TEKI_NM1 = CType(PI_dr.Item("TEKI_NM1"), String).Trim
        PO_Struct.TEKI_NM2 = CType(PI_dr.Item("TEKI_NM2"), String).Trim
        PO_Struct.MEMO = CType(PI_dr.Item("MEMO"), String).Trim
        PO_Struct.CHECK_FL = CType(PI_dr.Item("CHECK_FL"), Integer)
        PO_Struct.DENHA_FL = CType(PI_dr.Item("DENHA_FL"), Integer)
        ' Formatted with the invariant culture, so the '/' and ':' separators are literal whatever
        ' the machine's locale is, and HH gives a 24-hour clock.
        PO_Struct.TRK_YMD = CType(PI_dr.Item("TRK_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CType(PI_dr.Item("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CType(PI_dr.Item("CHG_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CType(PI_dr.Item("INPMAN"), String).Trim
        PO_Struct.CNTER = CType(PI_dr.Item("CNTER"), Integer)

        ' Current rows carry the constant 0 from the SQL, while log rows carry the Delete value,
        ' so this field tells the two sources apart.
        PO_Struct.LOG_FL = CType(PI_dr.Item("LOG_FL"), FKDef.genmLogKbn)

        PO_Struct.TIKU_NM = CType(PI_dr.Item("TIKU_NM"), String).Trim
        PO_Struct.TOKSK_RM = CType(PI_dr.Item("TOKSK_RM"), String).Trim
        PO_Struct.TAN_RM = CType(PI_dr.Item("TAN_RM"), String).Trim
        PO_Struct.JIGYOU_RM = CType(PI_dr.Item("JIGYOU_RM"), String).Trim

    End Sub

End Module
