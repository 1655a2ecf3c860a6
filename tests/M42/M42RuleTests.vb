Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M42

    ''' <summary>
    ''' 仕入先登録 (M42): the checks that registration rests on, each giving the screen's own
    ''' message and leaving the database as it was.
    ''' </summary>
    <Collection("M42")>
    Public Class M42RuleTests
        Implements IDisposable

        ''' <summary>
        ''' Read when xUnit builds this object for a test, before that test's Init or Seed runs, so
        ''' Dispose can give FK01 back the program id that was set before the test.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Runs after every test, whether it passed or failed, and hands the captured id to
            ' M42Env.Leave.
            M42Env.Leave(m_pgId)
        End Sub

        ''' <summary>A new supplier T42N with the fields its checks need, one of them then changed by PI_Break; F5 pressed.</summary>
        Private Shared Function NewSupplierF5(ByVal PI_Break As Action(Of M42Screen)) As String
            ' Each call opens its own screen and closes it on leaving, so a refusal from one case
            ' never carries into the next. Dispose answers Yes to any closing question.
            Using s As New M42Screen
                ' The new code is entered first because leaving the code box is what starts a new
                ' supplier. The fields below only exist for that supplier once it has loaded.
                s.EnterCode(M42Env.CdNew)
                ' These five values are the common starting point. Each case changes only one
                ' field (or one pair) through PI_Break, so a message can be traced to that change.
                s.Type("txtNm1", "新規仕入先")
                s.Type("txtRm", "新規")
                s.Type("txtEigTntCd", "9999")
                s.Type("txtKaisyuCd1", "01")
                s.Type("txtKaisyuCdTudo", "01")
                ' PI_Break runs after the starting values, so whatever it types or sets replaces
                ' them. Type also marks the box as modified, as real typing would.
                PI_Break(s)
                ' Key waits for both background workers and the form to be idle, so the messages
                ' are complete when they are read.
                s.Key(Keys.F5)
                s.Driver.Check()
                ' AllMessages is one string, so the Assert.Contains calls that use it look for a
                ' substring. Extra messages from the same F5 do not break them.
                Return s.Driver.AllMessages()
            End Using
        End Function

        <Fact>
        Public Sub Detail_RequiredFieldsMissing_GiveTheirMessages()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Assert.Contains("仕入先名を入力して下さい。", NewSupplierF5(Sub(s) s.Type("txtNm1", "")))
                       Assert.Contains("仕入先略名を入力して下さい。", NewSupplierF5(Sub(s) s.Type("txtRm", "")))
                       Assert.Contains("営業担当者を入力して下さい。", NewSupplierF5(Sub(s) s.Type("txtEigTntCd", "")))
                       ' The payee case needs two changes, so its lambda is a block. The check box
                       ' is cleared and the payee code emptied in the same PI_Break.
                       Assert.Contains("支払先を指定してください。", NewSupplierF5(Sub(s)
                                                                           s.Ctl(Of CheckBox)("chkOyaFl").Checked = False
                                                                           s.Type("txtSihskCd", "")
                                                                       End Sub))
                       ' Checked once after all four refusals: none of them may have written a row
                       ' for the new code.
                       Assert.Null(M42Env.Saved(M42Env.CdNew, "SIRSK_CD"))
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_TaxAtPayment_RefusedForPerDeliveryPaymentAndCash()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Assert.Contains("都度支払の場合、税処理区分で支払時外税は選択できません",
                                       NewSupplierF5(Sub(s) s.Ctl(Of RadioButton)("radSimeTudo").Checked = True))
                       Assert.Contains("税処理区分が支払時一括の場合、現掛区分に現金は設定できません",
                                       NewSupplierF5(Sub(s) s.Ctl(Of Ctl_GcColorCombo)("cboGenkakeFl").SelectedIndex = 1))
                       ' As above, neither refused F5 may have left a row for the new code.
                       Assert.Null(M42Env.Saved(M42Env.CdNew, "SIRSK_CD"))
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_NewRowWithARegisteredCode_IsRefused()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Using s As New M42Screen
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T42")
                           ' The sheet's last row is where this test types the new list entry.
                           Dim last As Integer = s.Sheet.RowCount - 1
                           ' TypeInCell opens the screen's own cell editor, so the code goes
                           ' through the same path as a user's input.
                           s.TypeInCell(last, FRM_M42_001.enmCol.Cd, M42Env.CdA)
                           s.TypeInCell(last, FRM_M42_001.enmCol.Nm1, "二重")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Contains("指定されたｺｰﾄﾞは既に登録されています。", s.Driver.AllMessages())
                       End Using
                       ' The seeded name of CdA is unchanged, which shows the duplicate row did
                       ' not overwrite it.
                       Assert.Equal("テスト仕入先Ａ", CStr(M42Env.Saved(M42Env.CdA, "SIRSK_NM1")))
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_ReversedRange_SaysThereIsNothingToOutput()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Dim file As String = IO.Path.Combine(M42Env.WorkDir, "m42_none.csv")
                       ' The file is deleted first so that its absence at the end proves this run
                       ' wrote nothing.
                       If IO.File.Exists(file) Then IO.File.Delete(file)
                       Using s As New M42Screen
                           ' The first action fills the range with its start past its end and
                           ' presses the text button. The second action closes the dialog.
                           s.Driver.When(Of FRM_M42_002)(Sub(f)
                                                             Ui.Find(Of Control)(f, "txtCd1").Text = "T42Z"
                                                             Ui.Find(Of Control)(f, "txtCd2").Text = M42Env.CdA
                                                             Ui.ClickControl(Ui.Find(Of Button)(f, "btnText"))
                                                         End Sub,
                                                         Sub(f) f.Close())
                           ' The file dialog is scripted in case it opens, so that any output
                           ' would go to the deleted path.
                           s.Driver.When(Of FRM_FK09_001)(Sub(f)
                                                              Ui.Find(Of TextBox)(f, "txtFileName").Text = file
                                                              Ui.ClickControl(Ui.Find(Of Button)(f, "btnOk"))
                                                          End Sub)
                           s.Key(Keys.F10)
                           s.Driver.Check()
                           Assert.Contains("出力するデータがありません", s.Driver.AllMessages())
                       End Using
                       Assert.False(IO.File.Exists(file))
                   End Sub)
        End Sub

        <Fact>
        Public Sub YoteiKakunin_WithoutPayeeCode_AsksForIt()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Using s As New M42Screen
                           s.EnterCode(M42Env.CdA)
                           s.Ctl(Of CheckBox)("chkOyaFl").Checked = False
                           s.Type("txtSihskCd", "")
                           ' The button is clicked directly rather than through Key, so nothing
                           ' waits for the workers. PumpFor gives the click time to raise its
                           ' message.
                           Ui.ClickControl(s.Ctl(Of Button)("btnYoteiKakunin"))
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.Contains("支払先コードを指定してください", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
