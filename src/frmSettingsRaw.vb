''' <summary>
''' Dialog that loads the caller-set WidthDots and CutDots into two numeric boxes and copies the
''' edited values back on OK.
''' </summary>
Public Class frmSettingsRaw
    Public Property WidthDots As Integer
    Public Property CutDots As Integer

    Private Sub frmSettingsRaw_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set the properties before showing the form; a value outside a box's Minimum–Maximum
        ' range makes this assignment throw.
        nudWidth.Value = WidthDots
        nudCut.Value = CutDots
    End Sub

    Private Sub butOk_Click(sender As Object, e As EventArgs) Handles butOk.Click
        Me.WidthDots = nudWidth.Value
        Me.CutDots = nudCut.Value
    End Sub
End Class
