<Collection("Program")>
Public Class ButtonTenderTests

    <Fact>
    Public Sub ButtonTenderWithoutAccountsShowsTheMessage()
        ' Clears the accounts that an earlier test may have left, so the press finds none.
        TestSupport.ResetSettings()
        Screens.WithButton(Sub(b)
                               ' The OK answer closes the message box, and its text is captured
                               ' for the check below.
                               Dim lTexts As List(Of String) = Ui.Answering(Sub() Screens.Press(b), DialogResult.OK)
                               Assert.Equal({"Please configure at least one Rennovel merchant account before performing a transaction."}, lTexts)
                           End Sub)
    End Sub

    <Fact>
    Public Sub ButtonTenderWithSeveralAccountsOffersTheChoiceAndItsCancelEndsIt()
        TestSupport.ResetSettings()
        Settings.Accounts.Add(New AccountSettings("a", "one@example.com", "p"))
        Settings.Accounts.Add(New AccountSettings("b", "two@example.com", "p"))
        Screens.WithButton(Sub(b)
                               Dim lForms As New List(Of Type)
                               Ui.Answering(Sub() Screens.Press(b), Sub(f)
                                                                        lForms.Add(f.GetType())
                                                                        ' Cancelling the choice must end the tender, so no
                                                                        ' form should open after frmAccountSelect.
                                                                        If TypeOf f Is frmAccountSelect Then Ui.ClickOn(DirectCast(f, frmAccountSelect).abCancel)
                                                                    End Sub)
                               Assert.Equal({GetType(frmAccountSelect)}, lForms)
                           End Sub)
    End Sub

    <Fact>
    Public Sub ButtonTenderShowsStoreAndBalanceThenAsksThePinAsConfigured()
        Dim asAccount As AccountSettings = StandIn.SignedInAccount()
        Settings.Accounts.Add(asAccount)
        Dim strBalance As String = String.Format("Current balance: {0}", Screens.Balance(asAccount))
        Dim lSwitch As New List(Of String)
        Dim intPins As Integer
        Dim aAnswer As Action(Of Form) =
            Sub(f)
                If TypeOf f Is frmSwitch Then
                    Dim fSwitch As frmSwitch = DirectCast(f, frmSwitch)
                    ' Waits until the label shows the balance read from the web service, because
                    ' its text can lag behind the form opening.
                    Ui.WaitFor(Function() fSwitch.lblBalance.Text = strBalance)
                    lSwitch.Add(fSwitch.lblMerchant.Text & ", " & fSwitch.lblBalance.Text)
                    Ui.ClickOn(fSwitch.ibEarnPoints)
                ElseIf TypeOf f Is frmPin Then
                    intPins += 1
                    ' Only the first prompt gets a wrong PIN, to see the retry message; that same
                    ' prompt and any later ones then take the right PIN.
                    If intPins = 1 Then
                        Screens.EnterPin(f, "0000")
                        Assert.True(Ui.WaitFor(Function() Ui.Find(Of Label)(f, "lblStatus").Text = "Incorrect PIN code. Please try again."))
                    End If
                    Screens.EnterPin(f, StandIn.Pin)
                End If
            End Sub
        Screens.WithButton(
            Sub(b)
                ' Each tuple holds the mode, the seconds and the expected running PIN count.
                ' intPins is never reset, so 1, 1, 2, 2 means prompts in the first and third
                ' rounds only: Always/300 asks, Configured/300 does not, Configured/0 asks again,
                ' and Never/0 does not.
                For Each tmMode As Tuple(Of OperatorTimeOutMode, Integer, Integer) In {
                        Tuple.Create(OperatorTimeOutMode.Always, 300, 1), Tuple.Create(OperatorTimeOutMode.Configured, 300, 1),
                        Tuple.Create(OperatorTimeOutMode.Configured, 0, 2), Tuple.Create(OperatorTimeOutMode.Never, 0, 2)}
                    Settings.OperatorTimeOutMode = tmMode.Item1
                    Settings.OperatorTimeOutSeconds = tmMode.Item2
                    Ui.Answering(Sub() Screens.Press(b), aAnswer)
                    Assert.Equal(tmMode.Item3, intPins)
                    ' Single fails if a tender form from an earlier round is still open, which is
                    ' why each one is closed at the end of its round.
                    Dim fTender As frmTender = Screens.OpenForms(Of frmTender).Single()
                    Assert.Equal(TenderModeEnum.EarnPoints, fTender.TenderMode)
                    fTender.Close()
                Next
            End Sub)
        ' Distinct().Single() checks that every round's frmSwitch showed the same store and
        ' balance line.
        Assert.Equal(StandIn.StoreName & ", " & strBalance, lSwitch.Distinct().Single())
    End Sub

End Class
