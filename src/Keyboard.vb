''' <summary>
''' An on-screen keyboard control that types into an assigned TextBox. A table of KeyboardKey
''' entries maps each numeric button Tag to the text that key produces under the four combinations
''' of Shift and Caps Lock. A click on a character button looks up its entry by Tag and inserts that
''' text at the TextBox caret, replacing any selection. Changing either Shift keeps both Shift
''' buttons equal, and any Shift or Caps change relabels the buttons to show what they will now
''' type. Backspace edits the TextBox directly, while the Enter button and an Enter keystroke in the
''' TextBox both raise EnterPressed instead of typing.
''' </summary>
Public Class Keyboard
    Private Structure KeyboardKey

        ''' <summary>
        ''' Matched against a button's numeric Tag by GetKey; -1 marks the "not found" entry that
        ''' GetKey returns.
        ''' </summary>
        Public intKeyID As Integer
        ''' <summary>
        ''' False for keys such as Backspace, Caps, Enter and Shift, whose strings serve only as
        ''' button labels and are never inserted.
        ''' </summary>
        Public blnOutputsChar As Boolean
        Public strNormal As String
        Public strShift As String
        Public strCaps As String
        Public strShiftCaps As String

        ''' <summary>
        ''' Used for keys whose text never changes, so all four states copy strNormal, e.g. "Enter"
        ''' shows and returns "Enter" whatever the modifiers.
        ''' </summary>
        Public Sub New(ByVal intKeyID As Integer, _
                       ByVal blnOutputsChar As Boolean, _
                       ByVal strNormal As String)

            Me.intKeyID = intKeyID
            Me.blnOutputsChar = blnOutputsChar
            Me.strNormal = strNormal

            Me.strShift = strNormal
            Me.strCaps = strNormal
            Me.strShiftCaps = strNormal

        End Sub

        ''' <summary>
        ''' Used for symbol keys: Caps Lock copies the unshifted and shifted text, so Caps Lock has
        ''' no effect, e.g. key 16 gives "1" with Caps alone and "!" with Shift plus Caps.
        ''' </summary>
        Public Sub New(ByVal intKeyID As Integer, _
                       ByVal blnOutputsChar As Boolean, _
                       ByVal strNormal As String, _
                       ByVal strShift As String)

            Me.intKeyID = intKeyID
            Me.blnOutputsChar = blnOutputsChar
            Me.strNormal = strNormal
            Me.strShift = strShift

            Me.strCaps = strNormal
            Me.strShiftCaps = strShift

        End Sub

        ''' <summary>
        ''' Used for letters, where Shift plus Caps Lock is given as lowercase so the two modifiers
        ''' cancel out.
        ''' </summary>
        Public Sub New(ByVal intKeyID As Integer, _
                       ByVal blnOutputsChar As Boolean, _
                       ByVal strNormal As String, _
                       ByVal strShift As String, _
                       ByVal strCaps As String, _
                       ByVal strShiftCaps As String)

            Me.intKeyID = intKeyID
            Me.blnOutputsChar = blnOutputsChar
            Me.strNormal = strNormal
            Me.strShift = strShift
            Me.strCaps = strCaps
            Me.strShiftCaps = strShiftCaps

        End Sub

        ''' <summary>
        ''' The four branches cover every combination of the two flags, so one of them always
        ''' returns.
        ''' </summary>
        Public Function GetChar(ByVal blnShifted As Boolean, _
                                ByVal blnCapsLock As Boolean) As String

            If Not blnShifted AndAlso Not blnCapsLock Then
                Return strNormal
            ElseIf blnShifted AndAlso Not blnCapsLock Then
                Return strShift
            ElseIf Not blnShifted AndAlso blnCapsLock Then
                Return strCaps
            ElseIf blnShifted AndAlso blnCapsLock Then
                Return strShiftCaps
            End If

        End Function

    End Structure

#Region " Properties "

    ''' <summary>
    ''' Key table searched linearly by GetKey; the entries' order does not matter, but each ID must
    ''' be unique because the first match wins.
    ''' </summary>
    Dim m_akkKeys() As KeyboardKey = {New KeyboardKey(15, True, "`", "~"), _
                                        New KeyboardKey(16, True, "1", "!"), _
                                        New KeyboardKey(17, True, "2", "@"), _
                                        New KeyboardKey(18, True, "3", "#"), _
                                        New KeyboardKey(19, True, "4", "$"), _
                                        New KeyboardKey(20, True, "5", "%"), _
                                        New KeyboardKey(21, True, "6", "^"), _
                                        New KeyboardKey(22, True, "7", "&"), _
                                        New KeyboardKey(23, True, "8", "*"), _
                                        New KeyboardKey(24, True, "9", "("), _
                                        New KeyboardKey(25, True, "0", ")"), _
                                        New KeyboardKey(26, True, "-", "_"), _
                                        New KeyboardKey(27, True, "=", "+"), _
                                        New KeyboardKey(28, False, "Backspace"), _
                                        New KeyboardKey(29, False, "Tab"), _
                                        New KeyboardKey(30, True, "q", "Q", "Q", "q"), _
                                        New KeyboardKey(31, True, "w", "W", "W", "w"), _
                                        New KeyboardKey(32, True, "e", "E", "E", "e"), _
                                        New KeyboardKey(33, True, "r", "R", "R", "r"), _
                                        New KeyboardKey(34, True, "t", "T", "T", "t"), _
                                        New KeyboardKey(35, True, "y", "Y", "Y", "y"), _
                                        New KeyboardKey(36, True, "u", "U", "U", "u"), _
                                        New KeyboardKey(37, True, "i", "I", "I", "i"), _
                                        New KeyboardKey(38, True, "o", "O", "O", "o"), _
                                        New KeyboardKey(39, True, "p", "P", "P", "p"), _
                                        New KeyboardKey(40, True, "[", "{"), _
                                        New KeyboardKey(41, True, "]", "}"), _
                                        New KeyboardKey(42, True, "\", "|"), _
                                        New KeyboardKey(43, False, "Caps"), _
                                        New KeyboardKey(44, True, "a", "A", "A", "a"), _
                                        New KeyboardKey(45, True, "s", "S", "S", "s"), _
                                        New KeyboardKey(46, True, "d", "D", "D", "d"), _
                                        New KeyboardKey(47, True, "f", "F", "F", "f"), _
                                        New KeyboardKey(48, True, "g", "G", "G", "g"), _
                                        New KeyboardKey(49, True, "h", "H", "H", "h"), _
                                        New KeyboardKey(50, True, "j", "J", "J", "j"), _
                                        New KeyboardKey(51, True, "k", "K", "K", "k"), _
                                        New KeyboardKey(52, True, "l", "L", "L", "l"), _
                                        New KeyboardKey(53, True, ";", ":"), _
                                        New KeyboardKey(54, True, "'", """"), _
                                        New KeyboardKey(55, False, "Enter"), _
                                        New KeyboardKey(56, False, "SHIFT"), _
                                        New KeyboardKey(57, True, "z", "Z", "Z", "z"), _
                                        New KeyboardKey(58, True, "x", "X", "X", "x"), _
                                        New KeyboardKey(59, True, "c", "C", "C", "c"), _
                                        New KeyboardKey(60, True, "v", "V", "V", "v"), _
                                        New KeyboardKey(61, True, "b", "B", "B", "b"), _
                                        New KeyboardKey(62, True, "n", "N", "N", "n"), _
                                        New KeyboardKey(63, True, "m", "M", "M", "m"), _
                                        New KeyboardKey(64, True, ",", "<"), _
                                        New KeyboardKey(65, True, ".", ">"), _
                                        New KeyboardKey(66, True, "/", "?"), _
                                        New KeyboardKey(67, False, "SHIFT"), _
                                        New KeyboardKey(71, True, " ")}

#End Region

#Region " m_txtTextbox "

    ''' <summary>
    ''' Declared WithEvents so assigning TargetTextBox moves the KeyPress handler to the new TextBox
    ''' and detaches it from the old one.
    ''' </summary>
    WithEvents m_txtTextbox As TextBox
    Public Event EnterPressed(ByVal sender As Object, ByVal e As EventArgs)

    Public Property TargetTextBox() As TextBox
        Set(ByVal value As TextBox)
            m_txtTextbox = value
        End Set
        Get
            Return m_txtTextbox
        End Get
    End Property

    Private Sub m_txtTextbox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles m_txtTextbox.KeyPress
        ' Chr(13) is the carriage return sent by Enter; setting Handled keeps the TextBox from
        ' processing that character itself.
        If e.KeyChar = Chr(13) Then
            RaiseEvent EnterPressed(Me, EventArgs.Empty)
            e.Handled = True
        End If
    End Sub

    Private Sub butEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butEnter.Click
        ' Gives the on-screen Enter button the same EnterPressed path as a real Enter keystroke in
        ' the TextBox.
        RaiseEvent EnterPressed(Me, EventArgs.Empty)
    End Sub

#End Region

    Private Sub butKeypad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles but15.Click, but16.Click, but17.Click, but18.Click, but19.Click, but20.Click, _
    but21.Click, but22.Click, but23.Click, but24.Click, but25.Click, but26.Click, but27.Click, _
    but30.Click, but31.Click, but32.Click, but33.Click, but34.Click, _
    but35.Click, but36.Click, but37.Click, but38.Click, but39.Click, but40.Click, but41.Click, but42.Click, _
    but44.Click, but45.Click, but46.Click, but47.Click, but48.Click, but49.Click, but50.Click, _
    but51.Click, but52.Click, but53.Click, but54.Click, _
    but57.Click, but58.Click, but59.Click, but60.Click, but61.Click, _
    but62.Click, but63.Click, but64.Click, but65.Click, but66.Click, but71.Click, butTab.Click

        ' Every button listed in Handles is a MaskButton, so this conversion relies on that list
        ' only.
        Dim but As MaskButton = sender

        Dim strChars As String

        ' An unmatched Tag yields GetKey's entry with blnOutputsChar False, so such a click types
        ' nothing.
        Dim kkKey As KeyboardKey = GetKey(but.Tag)
        If kkKey.blnOutputsChar Then
            ' Only the left Shift state is read; the Shift handlers keep the right one equal to
            ' it.
            strChars = kkKey.GetChar(chkLShift.ToggleState, chkCaps.ToggleState)
            OutputChar(strChars)
        End If

    End Sub

    Private Sub butBackspace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBackspace.Click

        ' With no target TextBox, the click does nothing.
        If m_txtTextbox IsNot Nothing Then
            Dim intStart As Integer = m_txtTextbox.SelectionStart
            ' A selection is deleted as a whole; otherwise the character before the caret is
            ' removed, e.g. "abc" with the caret at 3 becomes "ab" with the caret at 2.
            If m_txtTextbox.SelectionLength > 0 Then
                m_txtTextbox.Text = m_txtTextbox.Text.Remove(intStart, m_txtTextbox.SelectionLength)
                ' Assigning Text resets the caret, so it is restored from the position saved
                ' before the edit.
                m_txtTextbox.SelectionStart = intStart
            ElseIf intStart > 0 Then
                m_txtTextbox.Text = m_txtTextbox.Text.Remove(intStart - 1, 1)
                m_txtTextbox.SelectionStart = intStart - 1
            End If
            ' Returns focus to the TextBox so the caret stays visible after the on-screen button
            ' took focus.
            m_txtTextbox.Focus()
        End If

    End Sub

    Private Sub chkLShift_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLShift.ToggleStateChanged
        ' Mirrors left Shift onto right Shift so both buttons always show the same state.
        chkRShift.ToggleState = chkLShift.ToggleState
        SetShiftMode(chkLShift.ToggleState, chkCaps.ToggleState)
    End Sub

    Private Sub chkRShift_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRShift.ToggleStateChanged
        chkLShift.ToggleState = chkRShift.ToggleState
        SetShiftMode(chkRShift.ToggleState, chkCaps.ToggleState)
    End Sub

    Private Sub chkCaps_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCaps.ToggleStateChanged
        ' Caps Lock only relabels the buttons; typed text reads the toggle states again at each
        ' click.
        SetShiftMode(chkLShift.ToggleState, chkCaps.ToggleState)
    End Sub

    Private Sub SetShiftMode(ByVal blnShifted As Boolean, _
                             ByVal blnCapsLock As Boolean)

        ' Only buttons that are direct children of tlpLayout with a numeric Tag are relabeled;
        ' other controls keep their text.
        For Each objPanel As Object In Me.tlpLayout.Controls
            If TypeOf objPanel Is MaskButton Then
                Dim mstThis As MaskButton = objPanel
                If mstThis.Tag IsNot Nothing AndAlso IsNumeric(mstThis.Tag) Then
                    Dim kkKey As KeyboardKey = GetKey(mstThis.Tag)
                    ' Skips the -1 entry GetKey returns for Tags missing from the table, so those
                    ' buttons keep their current text.
                    If kkKey.intKeyID >= 0 Then
                        If kkKey.GetChar(blnShifted, blnCapsLock) = "&" Then
                            ' The ampersand character gets displayed as an underscore on the buttons...
                            mstThis.Text = "&&"
                        Else
                            ' Keys with blnOutputsChar False are relabeled too, but their text is
                            ' the same in every state.
                            mstThis.Text = kkKey.GetChar(blnShifted, blnCapsLock)
                        End If
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the first entry with a matching ID, or a blank entry with ID -1 and no output when
    ''' none matches.
    ''' </summary>
    Private Function GetKey(ByVal intKeyID As Integer) As KeyboardKey
        For Each kkKey As KeyboardKey In m_akkKeys
            If kkKey.intKeyID = intKeyID Then
                Return kkKey
            End If
        Next
        ' Callers test intKeyID or blnOutputsChar on this result instead of handling Nothing.
        Return New KeyboardKey(-1, False, "")
    End Function

    Private Sub OutputChar(ByVal strChars As String)
        ' With no target TextBox, typed characters are dropped.
        If m_txtTextbox IsNot Nothing Then
            ' The caret is saved before any Text assignment, because each assignment resets the
            ' selection.
            Dim intStart As Integer = m_txtTextbox.SelectionStart

            ' Deletes the selected text first so the new characters replace it, e.g. "abcd" with 1
            ' selected at 1 and length 2 becomes "ad".
            m_txtTextbox.Text = m_txtTextbox.Text.Remove(intStart, m_txtTextbox.SelectionLength)

            m_txtTextbox.SelectionStart = intStart
            m_txtTextbox.SelectionLength = 0

            ' Inserts at the saved caret, so continuing the example with "X" gives "aXd".
            m_txtTextbox.Text = m_txtTextbox.Text.Substring(0, intStart) & strChars & m_txtTextbox.Text.Substring(intStart)
            ' Moves the caret past the inserted text, here to 2, so the next key appends after it.
            m_txtTextbox.SelectionStart = intStart + strChars.Length

            m_txtTextbox.Focus()

        End If
    End Sub

End Class
