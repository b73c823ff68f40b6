' An on-screen numeric keypad control that edits whichever TextBox is assigned as its target and
' raises EnterPressed when input is finished. Digit, double-zero and decimal buttons share one
' handler that replaces the current selection with the button's caption, while Back and Clear edit
' the same text directly. The appearance properties fan one value out to every button and read it
' back from the Enter button. All editing depends on TargetTextBox being set first; while it is
' Nothing the editing buttons do nothing, though the Enter button still raises EnterPressed.
Option Strict On

Imports System.ComponentModel

''' <summary>
''' Marks EnterPressed as the event the Windows Forms designer wires up when the control is
''' double-clicked.
''' </summary>
<DefaultEvent("EnterPressed")> _
Public Class Keypad
    ''' <summary>
    ''' The setter pushes the value to all fifteen buttons, but the getter reads only the Enter
    ''' button, so the result reflects every button only when colours are changed through this
    ''' property. The DefaultValue lets the designer skip serializing an unchanged colour.
    ''' </summary>
    <DefaultValue(GetType(Color), "0xFF222222")> _
    Public Property ButtonBackColor As Color
        Get
            Return mbPickAmountEnter.ButtonBackColor
        End Get
        Set(value As Color)
            mbPickAmount1.ButtonBackColor = value
            mbPickAmount2.ButtonBackColor = value
            mbPickAmount3.ButtonBackColor = value
            mbPickAmountBack.ButtonBackColor = value
            mbPickAmount4.ButtonBackColor = value
            mbPickAmount5.ButtonBackColor = value
            mbPickAmount6.ButtonBackColor = value
            mbPickAmountClear.ButtonBackColor = value
            mbPickAmount7.ButtonBackColor = value
            mbPickAmount8.ButtonBackColor = value
            mbPickAmount9.ButtonBackColor = value
            mbPickAmountEnter.ButtonBackColor = value
            mbPickAmount0.ButtonBackColor = value
            mbPickAmount00.ButtonBackColor = value
            mbPickAmountDecimal.ButtonBackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Same fan-out pattern as ButtonBackColor, with the Enter button as the source for the getter.
    ''' </summary>
    <DefaultValue(GetType(Color), "0xFF3A8987")> _
    Public Property ButtonBorderColor As Color
        Get
            Return mbPickAmountEnter.ButtonBorderColor
        End Get
        Set(value As Color)
            mbPickAmount1.ButtonBorderColor = value
            mbPickAmount2.ButtonBorderColor = value
            mbPickAmount3.ButtonBorderColor = value
            mbPickAmountBack.ButtonBorderColor = value
            mbPickAmount4.ButtonBorderColor = value
            mbPickAmount5.ButtonBorderColor = value
            mbPickAmount6.ButtonBorderColor = value
            mbPickAmountClear.ButtonBorderColor = value
            mbPickAmount7.ButtonBorderColor = value
            mbPickAmount8.ButtonBorderColor = value
            mbPickAmount9.ButtonBorderColor = value
            mbPickAmountEnter.ButtonBorderColor = value
            mbPickAmount0.ButtonBorderColor = value
            mbPickAmount00.ButtonBorderColor = value
            mbPickAmountDecimal.ButtonBorderColor = value
        End Set
    End Property

    <DefaultValue(GetType(Color), "0xFFFBE086")> _
    Public Property ButtonTextColor As Color
        Get
            Return mbPickAmountEnter.ButtonTextColor
        End Get
        Set(value As Color)
            mbPickAmount1.ButtonTextColor = value
            mbPickAmount2.ButtonTextColor = value
            mbPickAmount3.ButtonTextColor = value
            mbPickAmountBack.ButtonTextColor = value
            mbPickAmount4.ButtonTextColor = value
            mbPickAmount5.ButtonTextColor = value
            mbPickAmount6.ButtonTextColor = value
            mbPickAmountClear.ButtonTextColor = value
            mbPickAmount7.ButtonTextColor = value
            mbPickAmount8.ButtonTextColor = value
            mbPickAmount9.ButtonTextColor = value
            mbPickAmountEnter.ButtonTextColor = value
            mbPickAmount0.ButtonTextColor = value
            mbPickAmount00.ButtonTextColor = value
            mbPickAmountDecimal.ButtonTextColor = value
        End Set
    End Property

    ''' <summary>
    ''' Same fan-out pattern; the getter again reports only the Enter button's setting.
    ''' </summary>
    <DefaultValue(GetType(Color), "0xFF3A8987")> _
    Public Property ButtonActiveColor As Color
        Get
            Return mbPickAmountEnter.ButtonActiveColor
        End Get
        Set(value As Color)
            mbPickAmount1.ButtonActiveColor = value
            mbPickAmount2.ButtonActiveColor = value
            mbPickAmount3.ButtonActiveColor = value
            mbPickAmountBack.ButtonActiveColor = value
            mbPickAmount4.ButtonActiveColor = value
            mbPickAmount5.ButtonActiveColor = value
            mbPickAmount6.ButtonActiveColor = value
            mbPickAmountClear.ButtonActiveColor = value
            mbPickAmount7.ButtonActiveColor = value
            mbPickAmount8.ButtonActiveColor = value
            mbPickAmount9.ButtonActiveColor = value
            mbPickAmountEnter.ButtonActiveColor = value
            mbPickAmount0.ButtonActiveColor = value
            mbPickAmount00.ButtonActiveColor = value
            mbPickAmountDecimal.ButtonActiveColor = value
        End Set
    End Property

    ''' <summary>
    ''' Each Enable property maps to exactly one button's ButtonEnabled flag and stores no state of
    ''' its own.
    ''' </summary>
    Public Property EnableEnter As Boolean
        Get
            Return mbPickAmountEnter.ButtonEnabled
        End Get
        Set(value As Boolean)
            mbPickAmountEnter.ButtonEnabled = value
        End Set
    End Property

    Public Property EnableClear As Boolean
        Get
            Return mbPickAmountClear.ButtonEnabled
        End Get
        Set(value As Boolean)
            mbPickAmountClear.ButtonEnabled = value
        End Set
    End Property

    Public Property EnableBackspace As Boolean
        Get
            Return mbPickAmountBack.ButtonEnabled
        End Get
        Set(value As Boolean)
            mbPickAmountBack.ButtonEnabled = value
        End Set
    End Property

    Public Property EnableDecimal As Boolean
        Get
            Return mbPickAmountDecimal.ButtonEnabled
        End Get
        Set(value As Boolean)
            mbPickAmountDecimal.ButtonEnabled = value
        End Set
    End Property

    Public Property EnableDoubleZero As Boolean
        Get
            Return mbPickAmount00.ButtonEnabled
        End Get
        Set(value As Boolean)
            mbPickAmount00.ButtonEnabled = value
        End Set
    End Property

    ' This references the text box whose text should be modified
    Private WithEvents m_txtTextbox As TextBox

    ''' <summary>
    ''' Because the backing field is declared WithEvents, assigning a new box moves the KeyPress
    ''' subscription from the old box to the new one. Assigning Nothing detaches it and turns the
    ''' editing handlers into no-ops.
    ''' </summary>
    Property TargetTextBox As TextBox
        Get
            Return m_txtTextbox
        End Get
        Set(value As TextBox)
            m_txtTextbox = value
        End Set
    End Property

    ''' <summary>
    ''' Raised from two paths: a click on the Enter button and an Enter keystroke typed into the
    ''' target box.
    ''' </summary>
    Public Event EnterPressed(sender As Object, e As EventArgs)

    ' Called whenever the <Enter> key is pressed
    Private Sub m_txtTextbox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles m_txtTextbox.KeyPress
        ' ChrW(Keys.Enter) gives the carriage-return character that KeyPress reports for Enter.
        ' Setting Handled stops the text box from processing that key any further.
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            RaiseEvent EnterPressed(Me, EventArgs.Empty)
            e.Handled = True
        End If
    End Sub

    Private Sub mbPickAmountEnter_Click(sender As Object, e As EventArgs) Handles mbPickAmountEnter.Click
        RaiseEvent EnterPressed(Me, EventArgs.Empty)
    End Sub

    Private Sub mbPickAmountClear_Click(sender As Object, e As EventArgs) Handles mbPickAmountClear.Click
        ' Focus goes back to the box so the user can keep typing on a physical keyboard after
        ' using the keypad.
        If m_txtTextbox IsNot Nothing Then
            m_txtTextbox.Text = ""
            m_txtTextbox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A non-empty selection is deleted as a whole; otherwise the character before the caret is
    ''' removed. For example, "123" with the caret at 2 becomes "13" with the caret at 1. With the
    ''' caret at 0 and nothing selected, the text is left unchanged.
    ''' </summary>
    Private Sub mbPickAmountBack_Click(sender As Object, e As EventArgs) Handles mbPickAmountBack.Click
        If m_txtTextbox IsNot Nothing Then
            Dim index As Integer = m_txtTextbox.SelectionStart

            If m_txtTextbox.SelectionLength > 0 Then
                m_txtTextbox.Text = m_txtTextbox.Text.Remove(index, m_txtTextbox.SelectionLength)
                ' Assigning Text resets the caret position, so it is restored explicitly after
                ' each edit.
                m_txtTextbox.SelectionStart = index
            ElseIf index > 0 Then
                m_txtTextbox.Text = m_txtTextbox.Text.Remove(index - 1, 1)
                m_txtTextbox.SelectionStart = index - 1
            End If
            m_txtTextbox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The inserted string is the clicked button's caption, so "00" adds two characters. For
    ''' example, "12.5" with "2." selected (start 1, length 2) plus a click on 7 becomes "15", then
    ''' "175", with the caret at 2.
    ''' </summary>
    Private Sub butKeypad_Click(sender As Object, e As EventArgs) Handles    _
    mbPickAmount9.Click, mbPickAmount8.Click, mbPickAmount7.Click, mbPickAmount6.Click, mbPickAmount5.Click,   _
    mbPickAmount4.Click, mbPickAmount3.Click, mbPickAmount2.Click, mbPickAmount1.Click, _
    mbPickAmount0.Click, mbPickAmount00.Click, mbPickAmountDecimal.Click

        Dim strClicked As String = CType(sender, MaskButton).Text

        If m_txtTextbox IsNot Nothing Then
            Dim index As Integer = m_txtTextbox.SelectionStart
            ' The selection is deleted first so that the insert below always works on a plain
            ' caret position.
            m_txtTextbox.Text = m_txtTextbox.Text.Remove(index, m_txtTextbox.SelectionLength)
            m_txtTextbox.SelectionStart = index
            m_txtTextbox.SelectionLength = 0
            ' This is rebuilt from the shortened text, so index still points to the place where
            ' the selection started.
            m_txtTextbox.Text = m_txtTextbox.Text.Substring(0, index) + strClicked + m_txtTextbox.Text.Substring(index)
            ' The caret is placed just after the inserted caption, so repeated clicks append in
            ' order.
            m_txtTextbox.SelectionStart = index + strClicked.Length
            m_txtTextbox.Focus()
        End If
    End Sub
End Class
