' Test helper: the program keeps its state in modMain.Settings and in the settings folder, so the
' tests that touch either run one at a time in the "Program" collection.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestSupport

    ''' <summary>
    ''' Removes the settings files and gives the program fresh default settings.
    ''' </summary>
    Public Sub ResetSettings()
        File.Delete(clsSettings.SettingsFile)
        File.Delete(clsSettings.SettingsFileBackup)
        modMain.Settings = clsSettings.LoadSettings()
    End Sub

    ''' <summary>
    ''' A port of 127.0.0.1 that nothing listens on, for a server the tests start.
    ''' </summary>
    Public Function FreePort() As Integer
        Dim tlFree As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        tlFree.Start()
        FreePort = CType(tlFree.LocalEndpoint, Net.IPEndPoint).Port
        tlFree.Stop()
    End Function

    ''' <summary>
    ''' The lines the OPOS stand-in's printer has kept (BITMAP file, TEXT, CUT); none before
    ''' it prints.
    ''' </summary>
    Public Function PosJournal() As String()
        Dim strJournal As String = Path.Combine(Microsoft.PointOfService.PosPrinter.Folder, "journal.txt")
        Return If(File.Exists(strJournal), File.ReadAllLines(strJournal), New String() {})
    End Function

    ''' <summary>
    ''' Whether the bitmap has a dark pixel (brightness under 0.2), looking at every second pixel.
    ''' </summary>
    Public Function HasDarkPixel(bmp As Drawing.Bitmap) As Boolean
        For intY As Integer = 0 To bmp.Height - 1 Step 2
            For intX As Integer = 0 To bmp.Width - 1 Step 2
                If bmp.GetPixel(intX, intY).GetBrightness() < 0.2 Then Return True
            Next
        Next
        Return False
    End Function

End Module

''' <summary>
''' Drives the program's forms as a user does: clicks on controls, and answers to the modal windows
''' they open.
''' </summary>
Public Module Ui

    ''' <summary>
    ''' Raises the control's own Click, as a mouse click on it does. A disabled control cannot be
    ''' clicked.
    ''' </summary>
    Public Sub ClickOn(cControl As Control)
        Assert.True(cControl.Enabled, cControl.Name & " is disabled")
        Raise(cControl, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Calls the control's protected On… method, as Windows Forms does for a mouse or key event.
    ''' </summary>
    Public Sub Raise(cControl As Control, strMethod As String, eArgs As EventArgs)
        GetType(Control).GetMethod(strMethod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(cControl, New Object() {eArgs})
    End Sub

    Public Function Find(Of T As Control)(cParent As Control, strName As String) As T
        Return DirectCast(cParent.Controls.Find(strName, True).First(), T)
    End Function

    ''' <summary>
    ''' The text a window shows: a message box's message, else its title.
    ''' </summary>
    Public Function TextOf(fForm As Form) As String
        Dim fiText As Reflection.FieldInfo = fForm.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return If(fiText Is Nothing, fForm.Text, CStr(fiText.GetValue(fForm)))
    End Function

    ''' <summary>
    ''' Runs aAction on this thread; each modal window that opens meanwhile is handed once to
    ''' aAnswer, which answers it (e.g. by setting its DialogResult). A window still open after
    ''' intSeconds is closed with Abort, so a window that ignores its answer fails the test instead
    ''' of hanging it. Returns the texts of the windows answered, in order.
    ''' </summary>
    Public Function Answering(aAction As Action, aAnswer As Action(Of Form), Optional intSeconds As Integer = 30) As List(Of String)
        Dim lTexts As New List(Of String)
        Dim hsSeen As New HashSet(Of Form)
        Dim dtEnd As DateTime = DateTime.Now.AddSeconds(intSeconds)
        Using tTimer As New Timer With {.Interval = 50}
            AddHandler tTimer.Tick, Sub()
                                        For Each fOpen As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            If fOpen.Modal AndAlso fOpen.Visible AndAlso hsSeen.Add(fOpen) Then
                                                lTexts.Add(TextOf(fOpen))
                                                ' Answered after this tick, so that the timer
                                                ' also answers the windows the answer opens.
                                                fOpen.BeginInvoke(aAnswer, fOpen)
                                            ElseIf fOpen.Modal AndAlso fOpen.Visible AndAlso DateTime.Now > dtEnd Then
                                                fOpen.DialogResult = DialogResult.Abort
                                            End If
                                        Next
                                    End Sub
            tTimer.Start()
            aAction()
        End Using
        Return lTexts
    End Function

    ''' <summary>
    ''' Answers each modal window with the same result.
    ''' </summary>
    Public Function Answering(aAction As Action, drResult As DialogResult) As List(Of String)
        Return Answering(aAction, Sub(f) f.DialogResult = drResult)
    End Function

    ''' <summary>
    ''' Answers Mono's open or save file dialog with a file, as a user types its path and
    ''' presses Open or Save.
    ''' </summary>
    Public Sub ChooseFile(fDialog As Form, strPath As String)
        Dim cbName As ComboBox = fDialog.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList)
        cbName.Text = strPath
        ClickOn(fDialog.Controls.OfType(Of Button).First(Function(b) b.Text = "Save" OrElse b.Text = "Open"))
    End Sub

    ''' <summary>
    ''' A private field of a form, such as a menu item.
    ''' </summary>
    Public Function Field(Of T)(objOwner As Object, strName As String) As T
        Return CType(objOwner.GetType().GetField("_" & strName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(objOwner), T)
    End Function

    ''' <summary>
    ''' Pumps the message loop until fDone is True or the seconds run out.
    ''' </summary>
    Public Function WaitFor(fDone As Func(Of Boolean), Optional intSeconds As Integer = 20) As Boolean
        Dim dtEnd As DateTime = DateTime.Now.AddSeconds(intSeconds)
        While Not fDone() AndAlso DateTime.Now < dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return fDone()
    End Function

End Module
