Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M61

    ''' <summary>
    ''' The rules that the M61 jobs rest on: the checks before a save, the refusal to copy onto a
    ''' product that has period prices, the save as one transaction (rolled back when a row fails or
    ''' another terminal changed the prices), and the tax rate behind the gross price.
    ''' </summary>
    <Collection("M61")>
    Public Class M61RuleTests
        Implements IDisposable

        ''' <summary>
        ''' Read when xUnit builds the class for each test, so Dispose passes M61Env.Leave the
        ''' program id that was current at that moment; the M61 collection keeps these tests from
        ''' running alongside the other classes in it.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            M61Env.Leave(m_pgId)
        End Sub

        ''' <summary>Loads a product, lets PI_Edit change the grid, presses F5; returns the screen's messages.</summary>
        Private Shared Function SaveAfter(ByVal PI_Hin As String, ByVal PI_Edit As Action(Of M61Screen), Optional ByRef PO_InInput As Boolean = False) As String
            Dim msgs As String = ""
            ' Locals instead of the parameter, because a VB lambda cannot use a ByRef parameter;
            ' the flag is collected here and copied out to PO_InInput once Ui.Run returns.
            Dim inInput As Boolean
            Ui.Run(Sub()
                       ' Seeding inside each run gives every test the same stored rows, so
                       ' C_RIT_SAVED describes HinRit before any edit.
                       M61Data.Seed()
                       Using s As New M61Screen
                           s.Confirm(PI_Hin)
                           PI_Edit(s)
                           ' Key presses F5 and then waits until both background workers are idle,
                           ' so the save has finished before the messages and the stage are read.
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           msgs = s.Driver.AllMessages()
                           ' Read inside the Using block while the form still exists; Dispose
                           ' answers Yes, closes the form and disposes it.
                           inInput = s.InInput
                       End Using
                   End Sub)
            PO_InInput = inInput
            Return msgs
        End Function

        ''' <summary>
        ''' HinRit as seeded, and as every refused or rolled-back save must leave it: each entry
        ''' reads line:name:months/days, in sheet order 1日, 1週間, 1か月, 上限.
        ''' </summary>
        Private Const C_RIT_SAVED As String = "1:1日:0/1 2:1週間:0/7 3:1か月:1/0 4:上限:999/999"

    #Region "更新前のチェック"
        <Fact>
        Public Sub Save_RefusesAnEmptyPeriodName()
            Dim inInput As Boolean
            ' No edit at all: the grid as loaded for HinNone fails the name check, the input stage
            ' stays shown, and nothing is stored for HinNone.
            Dim msgs As String = SaveAfter(M61Data.HinNone, Sub(s) Exit Sub, inInput)
            Assert.Equal("期間名称を入力して下さい", msgs)
            Assert.True(inInput)
            Assert.Equal("", M61Data.Saved(M61Data.HinNone))
        End Sub

        <Fact>
        Public Sub Save_RefusesTheSamePeriodTwice()
            Dim inInput As Boolean
            Dim msgs As String = SaveAfter(M61Data.HinRit,
                                           Sub(s)
                                               ' Row 1 (1週間, 0/7) gets day 1, which gives 0/1, the
                                               ' same period as 1日 in row 0.
                                               M61JobTests.GoToCell(s, 1, M61Screen.ColDay)
                                               s.TypeInCell(1D)
                                           End Sub, inInput)
            Assert.Equal("期間が重複しています", msgs)
            Assert.True(inInput)
            Assert.Equal(C_RIT_SAVED, M61Data.Saved(M61Data.HinRit))
        End Sub

        <Fact>
        Public Sub Save_RefusesTheSameNameTwice()
            Dim msgs As String = SaveAfter(M61Data.HinRit,
                                           Sub(s)
                                               ' Row 2 (1か月) is renamed 1週間, the name of row 1,
                                               ' while all four periods stay distinct.
                                               M61JobTests.GoToCell(s, 2, M61Screen.ColNm)
                                               s.TypeInCell("1週間")
                                           End Sub)
            Assert.Equal("期間名が重複しています", msgs)
            Assert.Equal(C_RIT_SAVED, M61Data.Saved(M61Data.HinRit))
        End Sub

        <Fact>
        Public Sub Save_RefusesALongerPeriodAboveAShorterOne()
            ' 上限 (999/999) above 1週間 (0/7): a row with more months, or the same months and more days, is refused.
            Dim msgs As String = SaveAfter(M61Data.HinRit,
                                           Sub(s)
                                               s.SelectCell(3, M61Screen.ColNm)
                                               s.Click("btnUp")
                                               s.SelectCell(2, M61Screen.ColNm)
                                               s.Click("btnUp")
                                           End Sub)
            Assert.StartsWith("2行目の期間が3行目の期間より長いです。", msgs)
            Assert.Contains("期間は小さいほうを上から順に並べてください", msgs)
            Assert.Equal(C_RIT_SAVED, M61Data.Saved(M61Data.HinRit))
        End Sub

        <Fact>
        Public Sub Save_RefusesMoreMonthsAboveMoreDays()
            ' 1か月 (1/0) above 1週間 (0/7): more months with fewer days is still the longer period.
            Dim msgs As String = SaveAfter(M61Data.HinRit,
                                           Sub(s)
                                               s.SelectCell(2, M61Screen.ColNm)
                                               s.Click("btnUp")
                                           End Sub)
            Assert.StartsWith("2行目の期間が3行目の期間より長いです。", msgs)
            Assert.Equal(C_RIT_SAVED, M61Data.Saved(M61Data.HinRit))
        End Sub

        <Fact>
        Public Sub Save_SkipsRowsMarkedForDeletion_AndKeepsTheirPlaces()
            ' The deleted row is not checked (its name may be empty or repeated) and not saved; the
            ' line numbers follow the rows' places on the sheet.
            Dim inInput As Boolean
            Dim msgs As String = SaveAfter(M61Data.HinRit,
                                           Sub(s)
                                               ' Row 1 first gets the name 1日, a repeat of row 0,
                                               ' so the save can pass only if the deleted row is
                                               ' left out of the checks.
                                               M61JobTests.GoToCell(s, 1, M61Screen.ColNm)
                                               s.TypeInCell("1日")
                                               s.SelectCell(1, M61Screen.ColNm)
                                               s.Click("btnDelRow")
                                           End Sub, inInput)
            Assert.Equal("", msgs)
            Assert.False(inInput)
            Assert.Equal("1:1日:0/1 3:1か月:1/0 4:上限:999/999", M61Data.Saved(M61Data.HinRit))
        End Sub

        <Fact>
        Public Sub Save_TakesAgainThePeriodAndNameOfADeletedRow()
            ' 1週間 is marked for deletion and entered anew in a new row: the deleted row is not
            ' compared, so neither its period nor its name counts as a repeat.
            Dim msgs As String = SaveAfter(M61Data.HinRit,
                                           Sub(s)
                                               s.SelectCell(1, M61Screen.ColNm)
                                               s.Click("btnDelRow")
                                               ' btnAddRow appends row 4 after the four loaded
                                               ' rows, the deleted one still counted among them.
                                               s.Click("btnAddRow")
                                               M61JobTests.GoToCell(s, 4, M61Screen.ColDay)
                                               ' Day 7 goes in first; each TypeInCell presses Enter
                                               ' and the editor moves on, so the name and 300 land
                                               ' in the cells that follow in row 4.
                                               s.TypeInCell(7D)
                                               s.TypeInCell("1週間")
                                               s.TypeInCell(300D)
                                               ' Two moves up, 0-based: the new row goes from 4 to
                                               ' 3 past 上限, then from 3 to 2 past 1か月, ending 1日,
                                               ' x1週間, 1週間, 1か月, 上限, so the periods ascend.
                                               s.SelectCell(4, M61Screen.ColNm)
                                               s.Click("btnUp")
                                               s.SelectCell(3, M61Screen.ColNm)
                                               s.Click("btnUp")
                                           End Sub)
            Assert.Equal("", msgs)
            Assert.Equal("1:1日:0/1 3:1週間:0/7 4:1か月:1/0 5:上限:999/999", M61Data.Saved(M61Data.HinRit))
        End Sub
    #End Region

    #Region "複写先のチェック"
        <Fact>
        Public Sub Copy_IsRefusedForACodeThatHasPeriodPrices()
            ' One entry per note call: the dialog's explanation label and whether OK is enabled,
            ' joined by a bar.
            Dim steps As New List(Of String)
            Ui.Run(Sub()
                       M61Data.Seed()
                       Using s As New M61Screen
                           s.Confirm(M61Data.HinTnk)
                           Dim note As Action(Of FRM_M61_003) =
                               Sub(d) steps.Add(Ui.Find(Of Label)(d, "lblSetumei").Text & "|" & Ui.Find(Of Button)(d, "btnOk").Enabled.ToString())
                           ' Builds a handler that types a code into the dialog's new-code box and
                           ' presses Enter there, which runs the dialog's check of that code.
                           Dim enter As Func(Of String, Action(Of FRM_M61_003)) =
                               Function(code) Sub(d)
                                                  Dim box As Ctl_GcCdBox = Ui.Find(Of Ctl_GcCdBox)(d, "txtNewHinCd")
                                                  box.Text = code
                                                  Ui.PressKey(box, Keys.Enter)
                                              End Sub
                           ' Queued before F11 is pressed, because Key waits for the screen's job
                           ' that shows FRM_M61_003: the state on opening, then HinRit, a blank
                           ' code and HinNone, each followed by a note, and finally Cancel.
                           s.Driver.When(Of FRM_M61_003)(
                               note,
                               enter(M61Data.HinRit), note,
                               enter(""), note,
                               enter(M61Data.HinNone), note,
                               Sub(d) Ui.Find(Of Button)(d, "btnCancel").PerformClick())
                           s.Key(Keys.F11)
                           s.Driver.Check()
                           ' Cancelled: the screen keeps its product.
                           Assert.Equal(M61Data.HinTnk, s.HinCd.Text)
                           Assert.True(s.InInput)
                       End Using
                   End Sub)
            ' HinRit has period prices, so the label appears and OK stays off; a blank code keeps
            ' both; only HinNone clears the label and turns OK on.
            Assert.Equal(New String() {
                         "|False",
                         "この商品の期間単価は登録済みです|False",
                         "この商品の期間単価は登録済みです|False",
                         "|True"}, steps.ToArray())
            ' Cancel copied nothing onto HinNone.
            Assert.Equal("", M61Data.Saved(M61Data.HinNone))
        End Sub

        <Fact>
        Public Sub Copy_F5WaitsForTheCheckOfTheCodeAsTyped()
            ' A free code checked with Enter, then changed to one with period prices: OK goes off
            ' again, and F5 does not copy while it is off.
            Dim okAfterEdit As Boolean = True
            Ui.Run(Sub()
                       M61Data.Seed()
                       Using s As New M61Screen
                           s.Confirm(M61Data.HinTnk)
                           ' Enter checks HinNone, a code without period prices; the box is then
                           ' changed to HinRit with no Enter, so the code shown has not been
                           ' checked.
                           s.Driver.When(Of FRM_M61_003)(
                               Sub(d)
                                   Dim box As Ctl_GcCdBox = Ui.Find(Of Ctl_GcCdBox)(d, "txtNewHinCd")
                                   box.Text = M61Data.HinNone
                                   Ui.PressKey(box, Keys.Enter)
                                   box.Text = M61Data.HinRit
                                   ' Read after the text was changed; because it starts at True,
                                   ' the False assertion also fails if this handler never ran.
                                   okAfterEdit = Ui.Find(Of Button)(d, "btnOk").Enabled
                               End Sub,
                               Sub(d) Ui.PressKey(d, Keys.F5),
                               Sub(d) Ui.Find(Of Button)(d, "btnCancel").PerformClick())
                           s.Key(Keys.F11)
                           s.Driver.Check()
                           Assert.Equal(M61Data.HinTnk, s.HinCd.Text)
                       End Using
                   End Sub)
            Assert.False(okAfterEdit)
            ' HinRit still holds its seeded rows, so the F5 pressed in the dialog copied nothing
            ' onto it.
            Assert.Equal(C_RIT_SAVED, M61Data.Saved(M61Data.HinRit))
        End Sub
    #End Region

    #Region "更新のトランザクション"
        <Fact>
        Public Sub Save_RollsBackWhenARowCannotBeWritten()
            ' The last row's name is longer than the column (8): its INSERT fails after the product's
            ' rows were deleted and the first rows written; all of it is undone.
            Dim inInput As Boolean
            Dim msgs As String = SaveAfter(M61Data.HinRit,
                                           Sub(s)
                                               ' Row 0's rate becomes 150, so a write that was
                                               ' rolled back can be told apart from one that
                                               ' stayed.
                                               M61JobTests.GoToCell(s, 0, M61Screen.ColRit)
                                               s.TypeInCell(150D)
                                               ' Set on the cell directly, not through the overlay
                                               ' editor that TypeInCell uses.
                                               s.Sheet.Cells(3, M61Screen.ColNm).Text = "上限を超える長さの名称"
                                           End Sub, inInput)
            Assert.Contains("期間単価マスタの追加に失敗しました。", msgs)
            Assert.True(inInput)
            Assert.Equal(C_RIT_SAVED, M61Data.Saved(M61Data.HinRit))
            ' The first stored row's KAKERIT is still 100, not the 150 typed, so the rewrite of
            ' the earlier rows was undone as well.
            Assert.Equal(100D, CDec(M61Data.SavedRows(M61Data.HinRit).Rows(0)("KAKERIT")))
        End Sub

        <Fact>
        Public Sub Save_IsRefusedWhenAnotherTerminalChangedThePrices()
            Dim inInput As Boolean
            Dim msgs As String = SaveAfter(M61Data.HinRit,
                                           Sub(s)
                                               M61JobTests.GoToCell(s, 0, M61Screen.ColRit)
                                               s.TypeInCell(150D)
                                               ' Raises CNTER on every stored row of HinRit after
                                               ' the screen loaded them, so the counters the screen
                                               ' holds are one behind the table when F5 runs.
                                               TestEnv.Exec("UPDATE M61_KIKAN_TNK SET CNTER = CNTER + 1 WHERE KAISYA_CD = @p0 AND HIN_CD = @p1", TestEnv.KaiCd, M61Data.HinRit)
                                           End Sub, inInput)
            Assert.Contains("他の端末または他の処理から更新処理が行われています。", msgs)
            Assert.True(inInput)
            ' The 150 typed in row 0 was not written.
            Assert.Equal(C_RIT_SAVED, M61Data.Saved(M61Data.HinRit))
        End Sub
    #End Region

    #Region "税率"
        <Fact>
        Public Sub TaxRate_IsTheRateInForceOnTheDay()
            ' No screen here: Init and Seed prepare FK01.gcnnMain and the data without opening the
            ' form.
            M61Env.Init()
            M61Data.Seed()
            Dim kazei As New CLS_M01_Kazei(FK01.gcnnMain)
            ' Starts at -1, so the asserts prove GetZeirit wrote the rate, which comes back
            ' through the ByRef argument along with msg.
            Dim rate As Integer = -1
            Dim msg As String = ""
            ' Today in yyyyMMdd, formatted with the invariant culture so the digits do not depend
            ' on the machine's calendar.
            Assert.Equal(0, kazei.GetZeirit("110", Now.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture), rate, msg))
            Assert.Equal(10, rate)
            ' A date written with slashes is accepted too and gives the same 10.
            Assert.Equal(0, kazei.GetZeirit("110", "2020/01/01", rate, msg))
            Assert.Equal(10, rate)
            ' No rate on the day: 15, rate 0 (the screen then leaves gross prices alone).
            Assert.Equal(15, kazei.GetZeirit("110", "19000101", rate, msg))
            ' rate is set to 0 on the miss, not left at the 10 from the call before.
            Assert.Equal(0, rate)
            Assert.NotEqual("", msg)
        End Sub
    #End Region

    End Class

End Namespace
