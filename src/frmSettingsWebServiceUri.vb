''' <summary>
''' Maps the web service choice onto two radio buttons and the custom URI onto a text box.
''' </summary>
Public Class frmSettingsWebServiceUri

    Public Property WebServiceSource() As WebServiceSource
        Get
            ' Anything but Production checked reads as Custom, even when neither button is
            ' checked.
            Return If(rbProduction.Checked, WebServiceSource.Production, WebServiceSource.Custom)
        End Get
        Set(ByVal value As WebServiceSource)
            If value = WebServiceSource.Production Then
                rbProduction.Checked = True
                rbCustom.Checked = False
            Else
                rbProduction.Checked = False
                rbCustom.Checked = True
            End If

        End Set
    End Property

    Public Property WebServiceCustomURI() As String
        Get
            Return txtCustomUri.Text
        End Get
        Set(ByVal value As String)
            txtCustomUri.Text = value

        End Set
    End Property

    Private Sub rbCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCustom.CheckedChanged
        ' The text box is editable only while Custom is checked, and setting WebServiceSource
        ' updates it whenever that changes the check.
        txtCustomUri.Enabled = rbCustom.Checked
    End Sub
End Class
