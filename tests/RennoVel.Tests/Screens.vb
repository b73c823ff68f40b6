' Test helper: the floating button as modMain creates it, and frmTender as modMain shows it.
Public Module Screens

    ''' <summary>
    ''' Runs aTest with the floating button that modMain.Main creates (modMain handles its
    ''' commands), then closes it and every form it left open.
    ''' </summary>
    Public Sub WithButton(aTest As Action(Of frmButton))
        modMain.g_bButton = New frmButton
        Try
            modMain.g_bButton.Show()
            aTest(modMain.g_bButton)
        Finally
            For Each fOpen As Form In Application.OpenForms.Cast(Of Form).ToList()
                If fOpen IsNot modMain.g_bButton Then fOpen.Close()
            Next
            modMain.g_bButton.Dispose()
            modMain.g_bButton = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' A left click on the floating button.
    ''' </summary>
    Public Sub Press(bButton As frmButton)
        For Each strEvent As String In {"OnMouseDown", "OnMouseUp"}
            Ui.Raise(bButton, strEvent, New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        Next
    End Sub

    Public Function OpenForms(Of T As Form)() As List(Of T)
        Return Application.OpenForms.OfType(Of T).ToList()
    End Function

    ''' <summary>
    ''' Types into the keypad's box (frmPin's PIN, frmMobileNumber's number) and presses its Enter key.
    ''' </summary>
    Public Sub EnterPin(fPin As Form, strPin As String)
        Ui.Find(Of TextBox)(fPin, If(TypeOf fPin Is frmMobileNumber, "txtMobileNumber", "txtPin")).Text = strPin
        Ui.ClickOn(Ui.Find(Of Control)(fPin, "mbPickAmountEnter"))
    End Sub

    Public Function StartTender(tmeMode As TenderModeEnum, asAccount As AccountSettings) As frmTender
        Dim fTender As New frmTender
        fTender.TenderMode = tmeMode
        fTender.Account = asAccount
        fTender.Show()
        Return fTender
    End Function

    Public Function Shows(fForm As Form, strPanel As String) As Boolean
        Return Ui.Find(Of Panel)(fForm, strPanel).Visible
    End Function

    ''' <summary>
    ''' Waits for the panel, alone among the tender panels, to be shown.
    ''' </summary>
    Public Sub WaitForPanel(fTender As frmTender, strPanel As String)
        Assert.True(Ui.WaitFor(Function() Shows(fTender, strPanel) AndAlso Not Shows(fTender, "pnlComms")), strPanel & " not shown")
    End Sub

    Public Sub EnterAmount(fTender As frmTender, strAmount As String)
        WaitForPanel(fTender, "pnlTender")
        Ui.Find(Of TextBox)(fTender, "txtTenderAmount").Text = strAmount
        Ui.ClickOn(Ui.Find(Of Control)(fTender, "mbPickAmountEnter"))
    End Sub

    Public Sub WaitClosed(fForm As Form)
        Assert.True(Ui.WaitFor(Function() fForm.IsDisposed OrElse Not fForm.Visible), fForm.Name & " still open")
    End Sub

    Public Function Balance(asAccount As AccountSettings) As Decimal
        Return LAWebService.GetMerchantInfo(asAccount.AuthToken).staff.store_balance
    End Function

End Module
