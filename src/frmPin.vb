' Collects a PIN on a keypad form and either returns it directly or checks it through a web
' service on a background worker, depending on the tender mode. Pressing Enter calls
' StartProcessing, which shows the processing panel and passes the PIN and the account's auth
' token to the worker. The completion handler then closes with OK, goes back to entry with an
' error message, or shows the communications-error panel with retry and cancel. Closing is refused
' while the worker runs. Account must be set before verification starts, since StartProcessing
' reads its AuthToken.
Imports System.ComponentModel
Public Class frmPin
    Private m_tmeTenderMode As TenderModeEnum
    ''' <summary>
    ''' Set from the text box only when Enter is pressed, so Pin keeps the last submitted value even
    ''' after a rejected attempt clears the box.
    ''' </summary>
    Private m_strPin As String

    Public Property TenderMode() As TenderModeEnum
        Get
            Return m_tmeTenderMode
        End Get
        Set(ByVal value As TenderModeEnum)
            m_tmeTenderMode = value
        End Set
    End Property

    Public ReadOnly Property Pin As String
        Get
            Return m_strPin
        End Get
    End Property

    Public Property Account As AccountSettings

    Private Sub frmPin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Earn and spend modes tint the whole form. Any other mode keeps the default form colour
        ' and gives the keypad and cancel button system colours instead.
        If m_tmeTenderMode = TenderModeEnum.EarnPoints Then
            Me.BackColor = Color.FromArgb(COLOR_EARN_POINTS)
        ElseIf m_tmeTenderMode = TenderModeEnum.SpendPoints Then
            Me.BackColor = Color.FromArgb(COLOR_SPEND_POINTS)
        Else
            Me.kpKeypad.ButtonActiveColor = Color.FromKnownColor(KnownColor.ControlDark)
            Me.kpKeypad.ButtonBackColor = Color.FromKnownColor(KnownColor.ControlLight)
            Me.kpKeypad.ButtonBorderColor = Color.FromKnownColor(KnownColor.ActiveBorder)
            Me.kpKeypad.ButtonTextColor = Color.FromKnownColor(KnownColor.ControlText)

            Me.abCancel.ButtonActiveColor = Color.FromKnownColor(KnownColor.ControlDark)
            Me.abCancel.ButtonBackColor = Color.FromKnownColor(KnownColor.ControlLight)
            Me.abCancel.ButtonTextColor = Color.FromKnownColor(KnownColor.ControlText)
        End If

        Me.lblStatus.Text = "Please enter your Rennovel PIN code."
        Me.lblStatus.ForeColor = Me.ForeColor

        ' The form always starts in the entry panel, whatever the mode.
        SetStatus(PinStage.PinEntry)
    End Sub

    Private Sub kpKeypad_EnterPressed(ByVal sender As Object, ByVal e As System.EventArgs) Handles kpKeypad.EnterPressed
        Me.m_strPin = Me.txtPin.Text

        ' With no tender mode the PIN is handed back to the caller unverified.
        If Me.m_tmeTenderMode = TenderModeEnum.None Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' verify that this PIN is correct
            StartProcessing()
        End If
    End Sub

    Private Sub abCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles abCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub abCommCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles abCommCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub abCommRetry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles abCommRetry.Click
        ' Retries with the current text box contents, which a comms failure leaves untouched
        ' because only a rejected PIN clears them.
        StartProcessing()
    End Sub

#Region " Background Worker Framework "
    ' This region contains the code necessary to process
    ' the asynchronous communications thread and report
    ' progress to the UI.

    Private WithEvents m_bwComms As New BackgroundWorker With {.WorkerReportsProgress = True}

    ''' <summary>
    ''' Runs on the worker thread, so it reaches the UI only through ReportProgress and e.Result. An
    ''' exception from the service call is not caught here and arrives in RunWorkerCompleted as
    ''' e.Error.
    ''' </summary>
    Private Sub m_bwComms_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles m_bwComms.DoWork
        Dim objArgs As VerifyPinArgs = CType(e.Argument, VerifyPinArgs) 'cast incoming parameters to proper class

        Me.m_bwComms.ReportProgress(0, "Verifying PIN...")
        Dim strResult As String = LAWebService.VerifyPinCode(objArgs.AuthToken, objArgs.PIN)

        ' Only a reply equal to "Ok" counts as success, and any other string is treated as a wrong
        ' PIN.
        If strResult = "Ok" Then
            e.Result = True
        Else
            ' A rejected PIN holds back the result by one second before the form returns to entry.
            System.Threading.Thread.Sleep(1000)
            e.Result = False
        End If
    End Sub

    Private Sub m_bwComms_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles m_bwComms.ProgressChanged
        Me.lblCommStatus.Text = DirectCast(e.UserState, String)
        Me.lblCommStatus.ForeColor = Me.ForeColor
    End Sub

    Private Sub m_bwComms_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_bwComms.RunWorkerCompleted
        ' e.Error is checked first because reading e.Result after the worker threw would itself
        ' raise an exception.
        If e.Error IsNot Nothing Then
            ' comms failure!
            Me.lblCommErrorText.Text = e.Error.Message
            SetStatus(PinStage.CommFailed)
        Else
            If CType(e.Result, Boolean) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                Me.lblStatus.Text = "Incorrect PIN code. Please try again."
                Me.lblStatus.ForeColor = Color.Red
                ' Clearing the box means the next Enter submits only newly typed digits.
                Me.txtPin.Text = String.Empty
                SetStatus(PinStage.PinEntry)
            End If
        End If
    End Sub

#End Region

#Region " Closing Code "

    Private Sub frmPin_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Blocks every close, including the Close calls in the handlers above, while a
        ' verification request is still running.
        If Me.m_bwComms.IsBusy Then
            e.Cancel = True
        End If
    End Sub

#End Region

#Region " Status Update Code "

    'This region contains code that updates the form's fields and state to
    'reflect the progress stage based on data returned by the backgroundworker.

    Private Enum PinStage
        PinEntry
        Verifying
        CommFailed
    End Enum

    Private Class VerifyPinArgs
        Public PIN As String
        Public AuthToken As String
    End Class

    Private Sub StartProcessing()
        Me.lblCommStatus.Text = "Initializing..."
        Me.SetStatus(PinStage.Verifying)

        ' The token is read here on the UI thread and packed with the PIN into the argument
        ' object, so the worker never reads form state.
        Me.m_bwComms.RunWorkerAsync(New VerifyPinArgs With {.PIN = Me.txtPin.Text, .AuthToken = Me.Account.AuthToken})
    End Sub

    ''' <summary>
    ''' Each case sets all three panels, so exactly one is visible after any call.
    ''' </summary>
    Private Sub SetStatus(ByVal psStage As PinStage)
        ' Visible panel
        Select Case psStage
            Case PinStage.PinEntry
                Me.pnlPinEntry.Visible = True
                Me.pnlProcessing.Visible = False
                Me.pnlCommsError.Visible = False


            Case PinStage.Verifying
                Me.pnlPinEntry.Visible = False
                Me.pnlProcessing.Visible = True
                Me.pnlCommsError.Visible = False

            Case PinStage.CommFailed
                Me.pnlPinEntry.Visible = False
                Me.pnlProcessing.Visible = False
                Me.pnlCommsError.Visible = True
        End Select
    End Sub

#End Region
End Class
