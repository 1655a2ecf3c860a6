Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace D31

    ''' <summary>
    ''' 仕入入力 (D31): the checks that the jobs rest on (key entry, the slip before its save, the save
    ''' of a slip that another terminal changed) and the purchase-order line look-up's conditions.
    ''' </summary>
    <Collection("D31")>
    Public Class D31RuleTests
        Implements IDisposable

        ''' <summary>
        ''' Taken per test instance, as in the D21S tests, and put back in Dispose.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Clear removes the purchase slips this test saved and resets the order and sale rows
            ' before the globals are put back.
            D31Screen.Clear()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        <Fact>
        Public Sub KeyEntry_RefusesAMissingOrUnknownSupplierOrderOrSlip()
            Ui.Run(Sub()
                       Using s As New D31Screen
                           ' An empty supplier code and an unknown one are each refused with their
                           ' own message.
                           s.Enter("txtSirskCd", "")
                           s.Enter("txtSirskCd", "NOSUCH")
                           ' An unknown order number is refused as well.
                           s.Enter("txtHtuNo", "999999")
                           ' After these refusals the screen stays in key entry for a new slip
                           ' (Add_1).
                           Assert.Equal("Add_1", s.Mode)
                           s.Ctl(Of Control)("txtHtuNo").Text = ""
                           ' F8 switches to edit key entry, where the slip number is the key, so
                           ' an empty slip number is refused.
                           s.Key(Keys.F8)
                           s.Enter("txtDenNo", "")
                           Assert.Equal("Edit_1", s.Mode)
                           s.Driver.Check()
                           ' The messages are joined with " / " in the order they were raised, so
                           ' this string also fixes the order of the checks.
                           Assert.Equal("仕入先コードを入力して下さい。 / 入力された仕入先コードは存在しません。 / 入力された発注Noは存在しません。 / 伝票Noを入力して下さい。", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Save_RefusesAMissingLineDateOrPersonAndAWrongDateOrder()
            Ui.Run(Sub()
                       Using s As New D31Screen
                           ' Once a valid supplier is entered, the slip itself can be edited
                           ' (Add_2).
                           s.Enter("txtSirskCd", D31Screen.Sirsk)
                           s.Key(Keys.F5)
                           ' F5 refuses a slip without any line.
                           Assert.Contains("明細を1行以上入力して下さい。", s.Driver.AllMessages())
                           ' a quantity without a product
                           s.TypeInCell(0, D31Screen.F_SUR, 2D)
                           s.Key(Keys.F5)
                           Assert.Contains("商品コードを入力して下さい。", s.Driver.AllMessages())
                           s.TypeInCell(0, D31Screen.F_HIN, D31Screen.Hin)
                           Dim start As String = s.Ctl(Of Control)("txtStartYmd").Text
                           ' The end date is set one day before the start date; a start of
                           ' 20260110 gives 20260109, which is refused.
                           s.Ctl(Of Control)("txtEndYmd").Text = Date.ParseExact(start, "yyyyMMdd", Nothing).AddDays(-1).ToString("yyyyMMdd")
                           s.Key(Keys.F5)
                           Assert.Contains("返却日には開始日以降の日付を入力して下さい。", s.Driver.AllMessages())
                           ' Each refused field is cleared or corrected, so that the next F5
                           ' reaches the next check.
                           s.Ctl(Of Control)("txtEndYmd").Text = ""
                           s.Ctl(Of Control)("txtTanCd").Text = ""
                           s.Key(Keys.F5)
                           Assert.Contains("担当者を入力して下さい。", s.Driver.AllMessages())
                           s.Ctl(Of Control)("txtTanCd").Text = TestEnv.InpMan
                           Dim sime As String = s.Ctl(Of Control)("txtSimeYmd").Text
                           ' The slip date is set one day after the closing date; a closing date
                           ' of 20260131 gives 20260201, which is refused.
                           s.Ctl(Of Control)("txtDenYmd").Text = Date.ParseExact(sime, "yyyyMMdd", Nothing).AddDays(1).ToString("yyyyMMdd")
                           s.Key(Keys.F5)
                           Assert.Contains("支払締日には仕入日以降の日付を入力して下さい。", s.Driver.AllMessages())
                           s.Ctl(Of Control)("txtDenYmd").Text = ""
                           s.Key(Keys.F5)
                           ' An empty slip date is refused as well.
                           Assert.Contains("仕入日を入力して下さい。", s.Driver.AllMessages())
                           s.Driver.Check()
                           ' No refused save writes a slip, and the screen stays in Add_2.
                           Assert.Equal(0, D31Screen.Slips().Rows.Count)
                           Assert.Equal("Add_2", s.Mode)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Save_PostingOff_AsksFirst_NoKeepsTheSlip()
            Ui.Run(Sub()
                       Using s As New D31Screen
                           s.Enter("txtSirskCd", D31Screen.Sirsk)
                           s.TypeInCell(0, D31Screen.F_HIN, D31Screen.Hin)
                           s.TypeInCell(0, D31Screen.F_SUR, 1D)
                           ' With posting turned off, F5 first asks for confirmation; the No
                           ' prepared here must be set before F5.
                           s.Ctl(Of CheckBox)("chkKeijoFl").Checked = False
                           s.Driver.Answer(DialogResult.No)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Contains("計上チェックOFFです。そのまま登録しますか？", s.Driver.AllMessages())
                           ' Answering No keeps the slip unsaved and on the screen.
                           Assert.Equal(0, D31Screen.Slips().Rows.Count)
                           Assert.Equal("Add_2", s.Mode)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Update_OfASlipChangedElsewhere_IsRefusedAndKeepsItsLines()
            Ui.Run(Sub()
                       Using s As New D31Screen
                           ' Saves a slip with a quantity of 3 through the screen, the way a user
                           ' does.
                           s.AddSlip(3D)
                           ' Slips returns the newest slip first, so Rows(0) is the slip just
                           ' saved.
                           Dim slip As DataRow = D31Screen.Slips().Rows(0)
                           s.Key(Keys.F8)
                           s.Enter("txtDenNo", CStr(slip("DEN_NO")))
                           s.TypeInCell(0, D31Screen.F_SUR, 9D)
                           ' another terminal saves the slip in between
                           TestEnv.Exec("UPDATE D31_SIR_HD SET CNTER = CNTER + 1 WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, CInt(slip("DATA_NO")))
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           ' Some refusal must be shown; its text is not fixed here.
                           Assert.NotEqual("", s.Driver.AllMessages())
                           ' The stored line still has the quantity 3, not the 9 typed in.
                           Assert.Equal(3D, CDec(D31Screen.Lines(CInt(slip("DATA_NO"))).Rows(0)("SUR")))
                           ' The screen stays in edit mode with the slip open.
                           Assert.Equal("Edit_2", s.Mode)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub OrderLineLookup_ChecksItsRanges_AndHandsBackTheChosenLine()
            Ui.Run(Sub()
                       ' The look-up is tested without D31Screen, so the globals and test rows are
                       ' set up here directly.
                       D31Screen.Init()
                       Using drv As New ModalDriver
                           Dim frm As New FRM_FK03_HTU_MEI(D31Screen.Sirsk)
                           Try
                               frm.Show()
                               Ui.Pump(Function() frm.Visible, 10000, "the look-up to show")
                               Dim c = Function(n As String) Ui.Find(Of Control)(frm, n)
                               ' A from-number above the to-number (9 to 1) is refused before any
                               ' search.
                               c("txtHtuNo_Fr").Text = "9"
                               c("txtHtuNo_To").Text = "1"
                               Ui.ClickControl(c("btnSearch")) : Ui.PumpFor(200)
                               c("txtHtuNo_To").Text = ""
                               ' With both status checks off, nothing can match, and the search
                               ' says so.
                               DirectCast(c("chkHtuState_Htu"), CheckBox).Checked = False
                               DirectCast(c("chkHtuState_Yyk"), CheckBox).Checked = False
                               Ui.ClickControl(c("btnSearch")) : Ui.PumpFor(200)
                               DirectCast(c("chkHtuState_Htu"), CheckBox).Checked = True
                               c("txtHtuNo_Fr").Text = ""
                               ' Each date pair is given a from-date after its to-date (20261220
                               ' to 20261201), then cleared so that only one range is wrong at a
                               ' time.
                               For Each nm As String In New String() {"txtHtuYmd", "txtStartYmd", "txtHaitYmd", "txtEndYmd"}
                                   c(nm & "_Fr").Text = "20261220"
                                   c(nm & "_To").Text = "20261201"
                                   Ui.ClickControl(c("btnSearch")) : Ui.PumpFor(200)
                                   c(nm & "_Fr").Text = ""
                                   c(nm & "_To").Text = ""
                               Next
                               ' One message per refusal, in the order of the searches above.
                               Assert.Equal("発注Noの範囲指定が不正です。 / 状況が全てOFFだと該当するデータはありません。 / 発注日の範囲指定が不正です。 / 開始日の範囲指定が不正です。 / 配達日の範囲指定が不正です。 / 終了日の範囲指定が不正です。", drv.AllMessages())
                               ' A search with every range cleared and only 発注 checked; it must
                               ' find lines.
                               Ui.ClickControl(c("btnSearch"))
                               ' Select becomes enabled once the search has returned lines.
                               Ui.Pump(Function() c("btnSelect").Enabled, 10000, "the search")
                               Ui.ClickControl(c("btnSelect")) : Ui.PumpFor(100)
                               drv.Check()
                               Assert.Equal(DialogResult.OK, frm.DialogResult)
                               Assert.Equal(310001, frm.SelHDataNo)
                               Assert.Equal(1, frm.SelHMeiSeq)
                           Finally
                               frm.Dispose()
                           End Try
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
