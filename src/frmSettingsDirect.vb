' Edits serial-port and dot-width settings: the caller sets the public properties before showing
' the form, because Load reads them to fill the lists and preselect matching items. OK writes the
' selections back into the properties.
Imports System.IO.Ports

Public Class frmSettingsDirect
    Public Property ComPort As String
    Public Property BaudRate As Integer
    Public Property Parity As Parity
    Public Property DataBits As Integer
    Public Property StopBits As StopBits
    Public Property WidthDots As Integer
    Public Property CutDots As Integer

    Private Sub frmSettingsDirect_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        For Each cPort In SerialPort.GetPortNames()
            cbComPort.Items.Add(cPort)
        Next
        ' A port that GetPortNames no longer reports leaves the list with nothing selected.
        cbComPort.SelectedItem = ComPort
        ' Selection matches by value, so this selects only if the list holds the number's text,
        ' for example "9600" for 9600.
        cbBaud.SelectedItem = BaudRate.ToString
        For Each cPar In [Enum].GetNames(GetType(System.IO.Ports.Parity))
            cbParity.Items.Add(cPar)
        Next
        cbParity.SelectedItem = Parity.ToString
        cbDataBits.SelectedItem = DataBits.ToString
        For Each cStop In [Enum].GetNames(GetType(System.IO.Ports.StopBits))
            cbStopBits.Items.Add(cStop)
        Next
        cbStopBits.SelectedItem = StopBits.ToString
        ' A value outside the control's Minimum to Maximum range throws here.
        nudWidth.Value = WidthDots
        nudCut.Value = CutDots
    End Sub

    ''' <summary>
    ''' Cancel skips this, leaving the properties as the caller set them. A list with nothing
    ''' selected leaves its property as the caller set it too.
    ''' </summary>
    Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
        If cbComPort.SelectedItem IsNot Nothing Then ComPort = cbComPort.SelectedItem
        If cbBaud.SelectedItem IsNot Nothing Then BaudRate = Integer.Parse(cbBaud.SelectedItem)
        If cbParity.SelectedItem IsNot Nothing Then Parity = [Enum].Parse(GetType(System.IO.Ports.Parity), cbParity.SelectedItem)
        If cbDataBits.SelectedItem IsNot Nothing Then DataBits = Integer.Parse(cbDataBits.SelectedItem)
        If cbStopBits.SelectedItem IsNot Nothing Then StopBits = [Enum].Parse(GetType(System.IO.Ports.StopBits), cbStopBits.SelectedItem)
        ' Convert.ToInt32 rounds a fractional Value to the nearest integer, with halves going to
        ' the even neighbour.
        WidthDots = Convert.ToInt32(nudWidth.Value)
        CutDots = Convert.ToInt32(nudCut.Value)
    End Sub

End Class
