Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace FK03Mit

    ''' <summary>
    ''' The quotation look-up FK03Mit (its dialog FRM_FK03_MIT) as a slip screen calls it, on the
    ''' rows of db/data.sql: quotations 6501 (2026/12/03) and 6502 (2026/12/07) of the current
    ''' table, 5901 (2026/12/02) deleted and kept only in DR01_MIT_HD_LOG. No program of the build
    ''' calls it yet, so a plain form stands in for the caller.
    ''' </summary>
    <Collection("FK03Mit")>
    Public Class FK03MitTests

        ''' <summary>
        ''' Init uses program D01 and reads the company. It opens a connection only when none is
        ''' set, so an existing gcnnMain is reused.
        ''' </summary>
        Private Shared Sub Init()
            TestEnv.SetStartValues("TFK03M", "PCFK03M", "D01", TestEnv.BinDir, IO.Path.GetTempPath())
            If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
            TestEnv.ReadCompany()
        End Sub

        ''' <summary>Picks the row of PI_MitNo in the open look-up and presses 選択.</summary>
        Private Shared Sub Pick(ByVal d As FRM_FK03_MIT, ByVal PI_MitNo As String)
            ' Pick waits for the list, then sets CurrentCell on the first cell of each row whose
            ' trimmed MIT_NO matches. If several rows match, the last one wins. If none match, the
            ' current cell is left as it was, and 選択 is pressed in either case.
            Dim grd As DataGridView = Ui.Member(Of DataGridView)(d, "grdMain")
            Ui.Pump(Function() grd.Rows.Count > 0, 10000, "the quotation list")
            For Each r As DataGridViewRow In grd.Rows
                If CStr(r.Cells("MIT_NO").Value).Trim() = PI_MitNo Then grd.CurrentCell = r.Cells(0)
            Next
            Ui.Member(Of Button)(d, "btnSelect").PerformClick()
        End Sub

        <Fact>
        Public Sub ShowSansyo_PicksAQuotation_EscReturns100_EndSansyoCloses()
            Init()
            Ui.Run(Sub()
                       Using owner As New Form, drv As New ModalDriver
                           owner.Show()
                           Dim lst As New List(Of MiteRio.FK03Mit.gtypFK03Mit)
                           Dim listed As New List(Of String)
                           drv.When(Of FRM_FK03_MIT)(Sub(d)
                                                         Dim grd As DataGridView = Ui.Member(Of DataGridView)(d, "grdMain")
                                                         Ui.Pump(Function() grd.Rows.Count > 0, 10000, "the quotation list")
                                                         For Each r As DataGridViewRow In grd.Rows
                                                             ' MIT_NO is joined with LOG_NM. A deleted quotation
                                                             ' therefore reads "5901削除", while a current one
                                                             ' reads only its number, as the Contains checks
                                                             ' expect.
                                                             listed.Add(CStr(r.Cells("MIT_NO").Value).Trim() & CStr(r.Cells("LOG_NM").Value))
                                                         Next
                                                         Pick(d, "6502")
                                                     End Sub)
                           ' Log data is included so that the deleted 5901 appears in the list.
                           Dim rtn As Integer = MiteRio.FK03Mit.ShowSansyo(owner, lst, PI_InitialCond_LogData:=MiteRio.FK03Mit.genmFK03MitInitialCond_LogData.Include)
                           drv.Check()
                           ' A pick returns 0 and fills lst with the picked quotation's fields.
                           Assert.Equal(0, rtn)
                           Assert.Contains("5901削除", listed)
                           Assert.Contains("6501", listed)
                           Assert.Equal(1, lst.Count)
                           Assert.Equal(6502, lst(0).MDATA_NO)
                           Assert.Equal("T1002", lst(0).TOKSK_CD)
                           Assert.Equal("足場レンタル", lst(0).KENMEI)
                           ' The owner is enabled again once the look-up returns.
                           Assert.True(owner.Enabled)

                           ' The second call shows the same dialog again; Esc picks nothing.
                           Dim first As FRM_FK03_MIT = MiteRio.FK03Mit.m_SansyoForm
                           ' Esc is sent through ProcessCmdKey with an empty Message. The call
                           ' then returns 100 with nothing picked.
                           drv.When(Of FRM_FK03_MIT)(Sub(d) Ui.CallPrivate(d, "ProcessCmdKey", New Message(), Keys.Escape))
                           rtn = MiteRio.FK03Mit.ShowSansyo(owner, lst)
                           drv.Check()
                           Assert.Equal(100, rtn)
                           ' The same form instance is kept in m_SansyoForm between calls until
                           ' EndSansyo.
                           Assert.Same(first, MiteRio.FK03Mit.m_SansyoForm)
                           Assert.True(owner.Enabled)

                           ' EndSansyo clears m_SansyoForm and disposes the form it held.
                           MiteRio.FK03Mit.EndSansyo()
                           Assert.Null(MiteRio.FK03Mit.m_SansyoForm)
                           Assert.True(first.IsDisposed)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub ShowSansyo_StateLocked_ListsOnlyThatState_AndNothingListIsAnError()
            Init()
            Ui.Run(Sub()
                       Using owner As New Form, drv As New ModalDriver
                           owner.Show()
                           ' EndSansyo runs first so that a form kept by another test is not
                           ' reused with its old state.
                           MiteRio.FK03Mit.EndSansyo()
                           Dim count As Integer = -1
                           Dim stateLocked As Boolean = False
                           drv.When(Of FRM_FK03_MIT)(Sub(d)
                                                         ' The handler pumps for a while to let the list load
                                                         ' before the rows and the state combo are read.
                                                         Ui.PumpFor(300)
                                                         count = Ui.Member(Of DataGridView)(d, "grdMain").Rows.Count
                                                         stateLocked = Not Ui.Member(Of ComboBox)(d, "cboState").Enabled
                                                         d.Close()
                                                     End Sub)
                           Dim lst As New List(Of MiteRio.FK03Mit.gtypFK03Mit)
                           ' With the Kari and Lock bits passed, the list comes up empty and
                           ' cboState is disabled. Closing the dialog returns 100.
                           Dim rtn As Integer = MiteRio.FK03Mit.ShowSansyo(owner, lst, MiteRio.FK03Mit.genmFK03MitStateBit.Kari Or MiteRio.FK03Mit.genmFK03MitStateBit.Lock)
                           drv.Check()
                           Assert.Equal(100, rtn)
                           Assert.Equal(0, count)
                           Assert.True(stateLocked)
                           MiteRio.FK03Mit.EndSansyo()

                           ' A Nothing list gives -255 with one message box, and no form is kept.
                           Assert.Equal(-255, MiteRio.FK03Mit.ShowSansyo(owner, Nothing))
                           Assert.Single(drv.Messages)
                           Assert.Null(MiteRio.FK03Mit.m_SansyoForm)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub GetOneDenpyoWithLog_ReadsCurrentOrDeleted_AndAnUnknownNoIs15()
            Init()
            Dim typ As MiteRio.FK03Mit.gtypFK03Mit = Nothing
            Dim msg As String = ""
            ' 5901 is read from the log. LOG_FL reads Delete and MNT_YMD comes as date and time
            ' with slashes.
            Assert.Equal(0, MiteRio.FK03Mit.GetOneDenpyoWithLog(5901, typ, msg))
            Assert.Equal("5901", typ.MIT_NO)
            Assert.Equal(FKDef.genmLogKbn.Delete, typ.LOG_FL)
            Assert.Equal("2026/12/04 10:00:00", typ.MNT_YMD)
            ' 6501 comes from the current table, so LOG_FL is None.
            Assert.Equal(0, MiteRio.FK03Mit.GetOneDenpyoWithLog(6501, typ, msg))
            Assert.Equal(FKDef.genmLogKbn.None, typ.LOG_FL)
            ' The database class answers an empty result with Inv: 15, no message.
            Assert.Equal(15, MiteRio.FK03Mit.GetOneDenpyoWithLog(999999, typ, msg))
            Assert.Equal("", msg)
        End Sub

        <Fact>
        Public Sub GetDenpyoLstWithLog_ReadsByNumber_AndNothingListIsAnError()
            Init()
            Dim lst As New List(Of MiteRio.FK03Mit.gtypFK03Mit)
            Dim msg As String = ""
            ' The spaces around the number are trimmed before the look-up.
            Assert.Equal(0, MiteRio.FK03Mit.GetDenpyoLstWithLog(" 5901 ", lst, msg))
            Assert.Equal(1, lst.Count)
            Assert.Equal(5901, lst(0).MDATA_NO)
            ' "59'01" finds nothing, so the call returns 15 and empties the list that the previous
            ' call filled.
            Assert.Equal(15, MiteRio.FK03Mit.GetDenpyoLstWithLog("59'01", lst, msg))
            Assert.Empty(lst)
            ' A Nothing list is refused with -255, and the message explains why.
            Assert.Equal(-255, MiteRio.FK03Mit.GetDenpyoLstWithLog("5901", Nothing, msg))
            Assert.Equal("見積データを設定するリストがNothingです", msg)
        End Sub

    End Class

End Namespace
