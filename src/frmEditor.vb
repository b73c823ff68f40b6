' A Windows Forms editor for XML receipt layouts that previews each layout by rendering it against
' sample transaction data. Edits to the text, the receipt width or the debug checkbox restart
' timEditTimer, so Render runs once after a pause rather than on every keystroke. Render reports
' success or failure in lblResult, and timTimer then fades that label's color back to the form
' color. The file commands share m_strFilePath and m_blnModified, and every path that loads or
' saves text clears the flag and refreshes the title.
Option Strict On
Option Infer Off
Imports System.IO
Partial Public Class frmEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of timTimer ticks a result color takes to fade back to the form's BackColor.
    ''' </summary>
    Private Const FADE_TIME As Integer = 100

    ''' <summary>
    ''' Remaining fade steps; -1 means no fade is running, and Render restarts it at FADE_TIME.
    ''' </summary>
    Private m_intFadeCounter As Integer = -1
    ''' <summary>
    ''' Color the result label fades away from, set by Render to green on success or red on failure.
    ''' </summary>
    Private m_cResultColor As Color = BackColor
    Private m_eEncoding As System.Text.Encoding = New System.Text.UTF8Encoding(False)
    ''' <summary>
    ''' The layout parsed by the most recent Render call, replaced on every render.
    ''' </summary>
    Private m_lalLayoutObject As RennoVelLayout
    ''' <summary>
    ''' Nothing while the layout is untitled, which makes SaveFile ask for a path.
    ''' </summary>
    Private m_strFilePath As String
    Private m_blnModified As Boolean
    ''' <summary>
    ''' The order matters: sample data is listed first, NewFile fills the editor, and then the
    ''' preview is drawn at once instead of waiting for the edit timer.
    ''' </summary>
    Private Sub frmEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call PopulateData()
        Call NewFile()
        Call Render()
        Call UpdateTitle()
    End Sub

    Private Sub frmEditor_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Yes with a failed or cancelled save keeps the form open, Cancel keeps it open, and No
        ' lets it close with the changes dropped.
        If (m_blnModified) Then
            Select Case (MsgBox("Layout has been modified. Do you want to save your changes?", MsgBoxStyle.YesNoCancel, "Exit"))
                Case MsgBoxResult.Yes
                    If Not (SaveFile()) Then
                        e.Cancel = True
                    End If
                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub


    Private Sub mnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew.Click
        NewFile()
    End Sub
    Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click
        OpenFile()
    End Sub
    Private Sub mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSave.Click
        SaveFile()
    End Sub
    Private Sub mnuFileSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSaveAs.Click
        SaveFileAs()
    End Sub
    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        ' After a successful save the flag is already cleared, so the Closing handler does not ask
        ' a second time.
        If (m_blnModified) Then
            Select Case (MsgBox("Layout has been modified. Do you want to save your changes?", MsgBoxStyle.YesNoCancel, "Exit"))
                Case MsgBoxResult.Yes
                    If (SaveFile()) Then
                        Me.Close()
                    End If
                Case MsgBoxResult.No
                    ' The changes are dropped, so closing does not ask again.
                    m_blnModified = False
                    Me.Close()
                Case MsgBoxResult.Cancel
            End Select
        Else
            Me.Close()
        End If
    End Sub
    Private Sub mnuExportImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportImage.Click
        ' Only offered when a preview exists; the file is always written as PNG, whatever
        ' extension is picked.
        If (pbOutput.Image IsNot Nothing) Then
            Using sfdDialog As New SaveFileDialog
                sfdDialog.Title = "Export image..."
                sfdDialog.Filter = "PNG Files|*.png|All Files (*.*)|*.*"

                If (sfdDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                    pbOutput.Image.Save(sfdDialog.FileName, Imaging.ImageFormat.Png)
                End If
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Returns False when the user cancels or the save fails, leaving the current text untouched;
    ''' No discards the changes.
    ''' </summary>
    Public Function NewFile() As Boolean
        If (m_blnModified) Then
            Select Case (MsgBox("Layout has been modified. Do you want to save your changes?", MsgBoxStyle.YesNoCancel, "Exit"))
                Case MsgBoxResult.Yes
                    If Not (SaveFile()) Then
                        Return False
                    End If
                Case MsgBoxResult.Cancel
                    Return False
            End Select
        End If

        txtLayout.Text = "<?xml version=""1.0"" encoding=""utf-8""?>" + vbNewLine + "<Layout>" + vbNewLine + vbNewLine + "</Layout>"
        ' The flag is cleared after the text is set, because setting the text raises TextChanged,
        ' which marks the layout as modified.
        m_strFilePath = Nothing
        m_blnModified = False

        Call UpdateTitle()
        Return True
    End Function
    Private Function OpenFile() As Boolean
        Using ofdDialog As New OpenFileDialog
            ofdDialog.Title = "Open Rennovel Layout"
            ofdDialog.Filter = "XML Files|*.xml|All Files (*.*)|*.*"

            If (ofdDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                ' As in NewFile, the flag must be reset after this assignment, since TextChanged
                ' would otherwise leave the opened file marked as modified.
                txtLayout.Text = File.ReadAllText(ofdDialog.FileName)
                m_strFilePath = ofdDialog.FileName
                m_blnModified = False
                Call UpdateTitle()
                Return True
            End If
        End Using
        Return False
    End Function
    ''' <summary>
    ''' Callers treat False, from a cancelled Save As dialog, as a reason to abort closing or
    ''' replacing the layout.
    ''' </summary>
    Private Function SaveFile() As Boolean
        If (m_strFilePath Is Nothing) Then
            Return SaveFileAs()
        Else
            File.WriteAllText(m_strFilePath, txtLayout.Text)
            m_blnModified = False
            Call UpdateTitle()
            Return True
        End If
    End Function
    Private Function SaveFileAs() As Boolean
        Using sfdDialog As New SaveFileDialog
            sfdDialog.Title = "Save Rennovel Layout"
            sfdDialog.Filter = "XML Files|*.xml|All Files (*.*)|*.*"

            If (sfdDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                File.WriteAllText(sfdDialog.FileName, txtLayout.Text)
                m_strFilePath = sfdDialog.FileName
                m_blnModified = False
                Call UpdateTitle()
                Return True
            End If
        End Using
        Return False
    End Function

    Private Sub txtLayout_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLayout.TextChanged
        ' Turning the timer off and on again restarts its interval, so a burst of typing causes
        ' only one render.
        timEditTimer.Enabled = False
        timEditTimer.Enabled = True
        m_blnModified = True
        Call UpdateTitle()
    End Sub
    Private Sub nudReceiptWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudReceiptWidth.ValueChanged
        timEditTimer.Enabled = False
        timEditTimer.Enabled = True
    End Sub
    Private Sub cbDebugView_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDebugView.CheckedChanged
        timEditTimer.Enabled = False
        timEditTimer.Enabled = True
    End Sub

    Private Sub timEditTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timEditTimer.Tick
        ' The timer is disabled before rendering, so each restart gives exactly one render.
        timEditTimer.Enabled = False
        Call Render()
    End Sub
    Private Sub timTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timTimer.Tick

        ' At zero the exact form color is restored and the counter drops to -1, which stops
        ' further ticks from changing the label.
        If (m_intFadeCounter = 0) Then
            lblResult.BackColor = BackColor
            m_intFadeCounter -= 1
        ElseIf (m_intFadeCounter > 0) Then
            ' The fade weight falls linearly from 1 to near 0. For example, at counter 50 a red R
            ' of 255 over a form R of 240 gives 255*0.5 + 240*0.5 = 247.5, which CInt rounds to
            ' 248.
            Dim sngFade As Single = m_intFadeCounter / CSng(FADE_TIME)
            Dim intRed As Integer = CInt(Math.Min(Math.Max(m_cResultColor.R * sngFade + BackColor.R * (1 - sngFade), 0), 255))
            Dim intGreen As Integer = CInt(Math.Min(Math.Max(m_cResultColor.G * sngFade + BackColor.G * (1 - sngFade), 0), 255))
            Dim intBlue As Integer = CInt(Math.Min(Math.Max(m_cResultColor.B * sngFade + BackColor.B * (1 - sngFade), 0), 255))

            lblResult.BackColor = Color.FromArgb(intRed, intGreen, intBlue)
            m_intFadeCounter -= 1
        End If
    End Sub
    Private Sub UpdateTitle()
        If (m_strFilePath Is Nothing) Then
            Me.Text = "Layout Editor - [untitled]" + If(m_blnModified, "*", String.Empty)
        Else
            ' FileInfo.Name drops the directory, giving a title such as "Layout Editor -
            ' [receipt.xml]*" while there are unsaved changes.
            Me.Text = "Layout Editor - [" + (New FileInfo(m_strFilePath)).Name + "]" + If(m_blnModified, "*", String.Empty)
        End If
    End Sub
    Private Sub PopulateData()
        Dim dicData As Dictionary(Of String, Object)
        dicData = RennoVelLayout.GetDataFromTransaction(Transaction.SampleTransaction, "My Store")

        For Each voPair As KeyValuePair(Of String, Object) In dicData
            ' Each entry becomes a row holding the key and the value's text.
            lvSampleData.Items.Add(New ListViewItem(New String() {voPair.Key, voPair.Value.ToString()}))
        Next
    End Sub
    Private Sub Render()
        Dim bImage As Bitmap = Nothing
        Dim dicData As Dictionary(Of String, Object)

        ' The sample data is rebuilt on every render, so each preview uses the same sample
        ' transaction and store name.
        dicData = RennoVelLayout.GetDataFromTransaction(Transaction.SampleTransaction, "My Store")
        ' An exception from parsing, setting up or rendering the layout is shown in the label as
        ' its type name and message, and bImage stays Nothing, which clears the preview.
        Try
            m_lalLayoutObject = RennoVelLayout.LoadFromString(txtLayout.Text)
            m_lalLayoutObject.DebugView = cbDebugView.Checked
            ' The numeric control's Decimal value is converted to Single and used as the receipt
            ' width.
            bImage = m_lalLayoutObject.Render(CType(nudReceiptWidth.Value, Single), dicData)

            m_cResultColor = Color.LimeGreen
            m_intFadeCounter = FADE_TIME
            lblResult.Text = "Render OK"
            lblResult.BackColor = m_cResultColor
        Catch voEx As Exception
            m_cResultColor = Color.Red
            m_intFadeCounter = FADE_TIME
            lblResult.Text = voEx.GetType().Name + ": " + voEx.Message
            lblResult.BackColor = m_cResultColor
        End Try

        Call SetImage(bImage)
    End Sub
    Private Sub SetImage(ByVal bImage As Bitmap)
        Dim imgTemp As Image

        ' The old image is kept so it can be disposed only after the picture box no longer refers
        ' to it.
        imgTemp = pbOutput.Image
        ' Mono's PictureBox paints nothing of a 24-bit image, so the preview shows a 32-bit copy.
        pbOutput.Image = If(bImage Is Nothing, Nothing, New Bitmap(bImage))
        ' The incoming bitmap is disposed once the copy is made, so this method takes ownership of
        ' it.
        bImage?.Dispose()

        If (imgTemp IsNot Nothing) Then
            imgTemp.Dispose()
        End If
    End Sub 'SetImage
End Class
