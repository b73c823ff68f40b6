' Stand-in for POS for .NET (Microsoft.PointOfService), which NuGet does not serve. It lists one
' simulated receipt printer and keeps what it is asked to print in the folder PosPrinter.Folder
' (the system temp folder's PosPrinter): each bitmap as a .bmp scaled to the width it is printed
' at, and a line a command in journal.txt. A claim is exclusive, as on a real device. Only the
' members that src/ReceiptPrinter.vb calls.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.IO

Namespace Global.Microsoft.PointOfService

    Public Enum PrinterStation
        Receipt = 2
    End Enum

    Public Class DeviceInfo
        Public ReadOnly Property ServiceObjectName As String
        Public ReadOnly Property LogicalNames As String()

        Friend Sub New(ByVal strServiceObjectName As String, ByVal astrLogicalNames As String())
            ServiceObjectName = strServiceObjectName
            LogicalNames = astrLogicalNames
        End Sub
    End Class

    Public Class PosExplorer
        Public Function GetDevices(ByVal strType As String) As List(Of DeviceInfo)
            Dim lResult As New List(Of DeviceInfo)
            If strType = "PosPrinter" Then
                lResult.Add(New DeviceInfo(PosPrinter.DeviceName, New String() {"ReceiptPrinter"}))
            End If
            Return lResult
        End Function

        Public Function CreateInstance(ByVal diDevice As DeviceInfo) As Object
            If diDevice.ServiceObjectName = PosPrinter.DeviceName Then Return New PosPrinter()
            Throw New ArgumentException("No such device: " & diDevice.ServiceObjectName)
        End Function
    End Class

    Public Class PosPrinter
        Public Const DeviceName As String = "Simulated Receipt Printer"
        Public Const PrinterBitmapCenter As Integer = -2

        Private m_blnOpen As Boolean
        Private m_blnClaimed As Boolean
        Private m_blnEnabled As Boolean
        ' The instance that holds the device; a claim is exclusive, as on a real device.
        Private Shared ms_ppOwner As PosPrinter

        Public Shared ReadOnly Property Folder As String
            Get
                Return Path.Combine(Path.GetTempPath(), "PosPrinter")
            End Get
        End Property

        Public ReadOnly Property CapRecBitmap As Boolean = True
        Public ReadOnly Property CapRecPaperCut As Boolean = True
        ''' <summary>
        ''' These are fixed values in this stub, whereas a POS for .NET printer reports its own
        ''' capabilities and line width.
        ''' </summary>
        Public ReadOnly Property RecLineWidth As Integer = 512
        Public ReadOnly Property RecLinesToPaperCut As Integer = 3

        Public Property DeviceEnabled As Boolean
            Get
                Return m_blnEnabled
            End Get
            Set(value As Boolean)
                If Not m_blnClaimed Then Throw New InvalidOperationException("The device is not claimed.")
                m_blnEnabled = value
            End Set
        End Property

        Public Sub Open()
            m_blnOpen = True
        End Sub

        ''' <summary>
        ''' Fails at once with a TimeoutException when another instance holds the claim, whereas POS
        ''' for .NET waits up to intTimeout milliseconds and reports its errors as
        ''' PosControlException.
        ''' </summary>
        Public Sub Claim(ByVal intTimeout As Integer)
            If Not m_blnOpen Then Throw New InvalidOperationException("The device is not open.")
            If ms_ppOwner IsNot Nothing AndAlso ms_ppOwner IsNot Me Then Throw New TimeoutException("The device is claimed by another instance.")
            ms_ppOwner = Me
            m_blnClaimed = True
        End Sub

        Public Sub Release()
            If ms_ppOwner Is Me Then ms_ppOwner = Nothing
            m_blnEnabled = False
            m_blnClaimed = False
        End Sub

        Public Sub Close()
            Release()
            m_blnOpen = False
        End Sub

        ''' <summary>
        ''' Keeps the file's image scaled to intWidth dots, keeping its aspect ratio.
        ''' </summary>
        Public Sub PrintBitmap(ByVal psStation As PrinterStation, ByVal strFileName As String, ByVal intWidth As Integer, ByVal intAlignment As Integer)
            ' psStation is ignored here and in PrintNormal, whereas POS for .NET prints on the
            ' station it is given.
            CheckEnabled()
            Directory.CreateDirectory(Folder)
            Dim strKept As String = Path.Combine(Folder, String.Format("{0:yyyyMMddHHmmssfff}-{1}.bmp", DateTime.Now, Guid.NewGuid().ToString("N").Substring(0, 8)))
            Using bSource As New Bitmap(strFileName)
                Dim intHeight As Integer = CInt(Math.Round(bSource.Height * intWidth / CDbl(bSource.Width)))
                Using bKept As New Bitmap(intWidth, Math.Max(intHeight, 1)), g As Graphics = Graphics.FromImage(bKept)
                    g.Clear(Color.White)
                    g.DrawImage(bSource, 0, 0, intWidth, intHeight)
                    bKept.Save(strKept, Imaging.ImageFormat.Bmp)
                End Using
            End Using
            Journal(String.Format("BITMAP {0} {1} {2}", Path.GetFileName(strKept), intWidth, intAlignment))
        End Sub

        Public Sub PrintNormal(ByVal psStation As PrinterStation, ByVal strData As String)
            CheckEnabled()
            ' Escape sequences in strData are only logged as text, whereas a real printer
            ' interprets them.
            Journal("TEXT " & strData.Replace(vbCr, "\r").Replace(vbLf, "\n"))
        End Sub

        Public Sub CutPaper(ByVal intPercentage As Integer)
            CheckEnabled()
            Journal("CUT " & intPercentage)
        End Sub

        Private Sub CheckEnabled()
            If Not m_blnEnabled Then Throw New InvalidOperationException("The device is not enabled.")
        End Sub

        Private Shared Sub Journal(ByVal strLine As String)
            Directory.CreateDirectory(Folder)
            File.AppendAllText(Path.Combine(Folder, "journal.txt"), strLine & Environment.NewLine)
        End Sub
    End Class

End Namespace
