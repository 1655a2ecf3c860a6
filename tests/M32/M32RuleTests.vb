Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M32

    ''' <summary>
    ''' 得意先登録 (M32): the checks that registration and its helpers rest on, each giving the
    ''' screen's own message and leaving the database as it was.
    ''' </summary>
    <Collection("M32")>
    Public Class M32RuleTests
        Implements IDisposable

        ''' <summary>
        ''' Same capture-and-restore as in M32JobTests, because both classes share the M32
        ''' collection and FK01's program id.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            M32Env.Leave(m_pgId)
        End Sub

        ''' <summary>A new customer T32N with the fields its checks need, one of them then changed by PI_Break; F5 pressed.</summary>
        Private Shared Function NewCustomerF5(ByVal PI_Break As Action(Of M32Screen)) As String
            ' Fills the same five fields the job test uses to add T32N. Each rule test can
            ' therefore break exactly one thing and expect only that check to fire.
            Dim msgs As String = ""
            Using s As New M32Screen
                s.EnterCode(M32Env.CdNew)
                s.Type("txtNm1", "新規得意先")
                s.Type("txtRm", "新規")
                s.Type("txtEigTntCd", "9999")
                s.Type("txtKaisyuCd1", "01")
                s.Type("txtKaisyuCdTudo", "01")
                ' PI_Break runs after the fields are filled, so whatever it sets overrides them.
                PI_Break(s)
                s.Key(Keys.F5)
                s.Driver.Check()
                ' The messages are read before the screen is disposed.
                msgs = s.Driver.AllMessages()
            End Using
            Return msgs
        End Function

        <Fact>
        Public Sub Detail_RequiredFieldsMissing_GiveTheirMessages()
            Ui.Run(Sub()
                       M32Env.Seed()
                       ' The save is refused, so T32N is never added. Each call then reopens a
                       ' fresh screen and finds T32N new again.
                       Assert.Contains("得意先名を入力して下さい。", NewCustomerF5(Sub(s) s.Type("txtNm1", "")))
                       Assert.Contains("得意先略名を入力して下さい。", NewCustomerF5(Sub(s) s.Type("txtRm", "")))
                       Assert.Contains("営業担当者を入力して下さい。", NewCustomerF5(Sub(s) s.Type("txtEigTntCd", "")))
                       Assert.Contains("請求先を指定してください。", NewCustomerF5(Sub(s)
                                                                            ' Clearing chkOyaFl stops the customer being its own
                                                                            ' billing customer. With the billing code also
                                                                            ' empty, there is nothing to bill to.
                                                                            s.Ctl(Of CheckBox)("chkOyaFl").Checked = False
                                                                            s.Type("txtSeqskCd", "")
                                                                        End Sub))
                       Assert.Null(M32Env.Saved(M32Env.CdNew, "TOKSK_CD"))
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_TaxProcessingAtBilling_RefusedForPerDeliveryBillingAndCash()
            Ui.Run(Sub()
                       M32Env.Seed()
                       ' Only the closing type changes here. The refusal therefore shows that a
                       ' new customer's default tax processing is the one this check rejects for
                       ' per-delivery billing.
                       Assert.Contains("都度請求の場合、税処理区分で請求時外税は選択できません",
                                       NewCustomerF5(Sub(s) s.Ctl(Of RadioButton)("radSimeTudo").Checked = True))
                       ' The second check fires on the cash setting alone, while the closing type
                       ' stays as NewCustomerF5 leaves it.
                       Assert.Contains("税処理区分が請求時一括の場合、現掛区分に現金は設定できません",
                                       NewCustomerF5(Sub(s) s.Ctl(Of Ctl_GcColorCombo)("cboGenkakeFl").SelectedIndex = 1))
                       Assert.Null(M32Env.Saved(M32Env.CdNew, "TOKSK_CD"))
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_SettlementMonths_NeedTheirDayAndDifferentMonths()
            Ui.Run(Sub()
                       M32Env.Seed()
                       ' Picking a month without a day triggers the day message.
                       Assert.Contains("中間決算日を指定してください", NewCustomerF5(Sub(s) s.Ctl(Of Ctl_GcColorCombo)("cboChuketM").SelectedIndex = 3))
                       ' Both settlements get the same month and day indexes, so only the matching
                       ' months can cause this message.
                       Assert.Contains("中間決算と本決算の月が同じです。別の月を指定してください",
                                       NewCustomerF5(Sub(s)
                                                         s.Ctl(Of Ctl_GcColorCombo)("cboChuketM").SelectedIndex = 3
                                                         s.Ctl(Of Ctl_GcColorCombo)("cboChuketD").SelectedIndex = 31
                                                         s.Ctl(Of Ctl_GcColorCombo)("cboHonketM").SelectedIndex = 3
                                                         s.Ctl(Of Ctl_GcColorCombo)("cboHonketD").SelectedIndex = 31
                                                     End Sub))
                       ' None of the broken entries may leave a saved row behind.
                       Assert.Null(M32Env.Saved(M32Env.CdNew, "TOKSK_CD"))
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_CodeWithLowerCase_IsRefused()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           ' The code is rejected on entry, so the detail body stays hidden.
                           s.EnterCode("t32a")
                           s.Driver.Check()
                           Assert.Contains("得意先コードに英小文字は使用できません。", s.Driver.AllMessages())
                           Assert.False(s.Ctl(Of Control)("pnlKobetuBody").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_NewRowWithARegisteredCode_IsRefused()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T32")
                           ' The last row is the blank entry row. Typing T32A's code there makes a
                           ' duplicate of a registered customer.
                           Dim last As Integer = s.Sheet.RowCount - 1
                           s.TypeInCell(last, CustomerMasterForm.enmCol.Cd, M32Env.CdA)
                           s.TypeInCell(last, CustomerMasterForm.enmCol.Nm1, "二重")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Contains("指定されたｺｰﾄﾞは既に登録されています。", s.Driver.AllMessages())
                       End Using
                       ' The refused row must not overwrite T32A.
                       Assert.Equal("テスト得意先Ａ", CStr(M32Env.Saved(M32Env.CdA, "TOKSK_NM1")))
                   End Sub)
        End Sub

        <Fact>
        Public Sub F9AnsweredNo_KeepsTheCustomer()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.EnterCode(M32Env.CdA)
                           ' No is queued this time, and the customer must still be there
                           ' afterwards.
                           s.Driver.Answer(DialogResult.No)
                           s.Key(Keys.F9)
                           s.Driver.Check()
                           Assert.Contains("表示中の得意先を削除してもよろしいですか？", s.Driver.AllMessages())
                       End Using
                       Assert.NotNull(M32Env.Saved(M32Env.CdA, "TOKSK_CD"))
                   End Sub)
        End Sub

        <Fact>
        Public Sub YoteiKakunin_WithoutBillingCode_AsksForIt()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.EnterCode(M32Env.CdA)
                           ' Clearing the billing code makes YoteiKakunin ask for it instead of
                           ' opening the collections list.
                           s.Type("txtSeqskCd", "")
                           Ui.ClickControl(s.Ctl(Of Button)("btnYoteiKakunin"))
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.Contains("請求先コードを指定してください", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F11_ARegisteredCode_CannotBeTheCopy()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Dim note As String = ""
                       Dim okEnabled As Boolean = True
                       Using s As New M32Screen
                           s.EnterCode(M32Env.CdA)
                           s.Driver.When(Of FRM_M32_004)(Sub(f)
                                                             Dim box As Control = Ui.Find(Of Control)(f, "txtNewTokskCd")
                                                             ' Enter runs the dialog's code check. The label and
                                                             ' OK state are read before the form is closed
                                                             ' without confirming.
                                                             box.Text = M32Env.CdA
                                                             Ui.PressKey(box, Keys.Enter)
                                                             note = Ui.Find(Of Label)(f, "lblSetumei").Text
                                                             okEnabled = Ui.Find(Of Button)(f, "btnOk").Enabled
                                                             f.Close()
                                                         End Sub)
                           s.Key(Keys.F11)
                           s.Driver.Check()
                           ' Closing the dialog leaves the detail view on T32A.
                           Assert.Equal(M32Env.CdA, s.Text("txtCd"))
                       End Using
                       Assert.Equal("この得意先コードは既に登録されています", note)
                       Assert.False(okEnabled)
                   End Sub)
        End Sub

        <Fact>
        Public Sub ClosingSubScreen_MonthlyWithoutCollection_IsRefused()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T32")
                           s.Sheet.SetActiveCell(0, CustomerMasterForm.enmCol.SimeTypeNm)
                           Ui.CallPrivate(s.Form, "ShowEditor", 0, CInt(CustomerMasterForm.enmCol.SimeTypeNm))
                           s.Driver.When(Of FRM_M32_003)(Sub(f)
                                                             ' An empty collection code is refused by the closing
                                                             ' sub-screen's OK. A second action closes the form.
                                                             Ui.Find(Of Control)(f, "txtKaisyuCd1").Text = ""
                                                             Ui.ClickControl(Ui.Find(Of Button)(f, "btnOk"))
                                                         End Sub,
                                                         Sub(f) f.Close())
                           Ui.CallPrivate(s.Form, "ShowSimeTypeSubGamen")
                           s.Driver.Check()
                           Assert.Contains("月締めの回収方法を指定してください", s.Driver.AllMessages())
                           ' Column 31 keeps Seed's collection code 01, so the refused sub-screen
                           ' changed nothing in the sheet.
                           Assert.Equal("01", s.Sheet.Cells(0, 31).Text)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
