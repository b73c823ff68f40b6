Imports System.Runtime.InteropServices

''' <summary>
''' The user32 and gdi32 calls that the floating button and the customer QR window make.
''' </summary>
Public Class Win32

    ''' <summary>
    ''' As hWndInsertAfter for SetWindowPos, handle -1 puts the window above all non-topmost windows
    ''' and keeps it there.
    ''' </summary>
    Public Shared ReadOnly HWND_TOPMOST As New IntPtr(-1)

    ''' <summary>
    ''' Sequential layout makes SIZE and POINT match the native two-integer structures when they are
    ''' passed ByRef.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure SIZE
        Public cx As Integer
        Public cy As Integer
        Public Sub New(ByVal intCx As Integer, ByVal intCy As Integer)
            cx = intCx
            cy = intCy
        End Sub
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure POINT
        Public x As Integer
        Public y As Integer
        Public Sub New(ByVal intX As Integer, ByVal intY As Integer)
            x = intX
            y = intY
        End Sub
    End Structure

    ''' <summary>
    ''' Pack:=1 keeps the four bytes adjacent, as in the native BLENDFUNCTION.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure BLENDFUNCTION
        Public BlendOp As Byte
        Public BlendFlags As Byte
        Public SourceConstantAlpha As Byte
        Public AlphaFormat As Byte
    End Structure

    Public Declare Function SetWindowPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As UInteger) As Boolean
    ''' <summary>
    ''' Each DC taken from GetDC is returned with ReleaseDC for the same window.
    ''' </summary>
    Public Declare Function GetDC Lib "user32.dll" (ByVal hWnd As IntPtr) As IntPtr
    Public Declare Function ReleaseDC Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
    ''' <summary>
    ''' Copies the bitmap selected into hdcSrc onto the layered window at pptDst with size psize,
    ''' blending it as pblend says.
    ''' </summary>
    Public Declare Function UpdateLayeredWindow Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal hdcDst As IntPtr, ByRef pptDst As POINT, ByRef psize As SIZE, ByVal hdcSrc As IntPtr, ByRef pprSrc As POINT, ByVal crKey As Integer, ByRef pblend As BLENDFUNCTION, ByVal dwFlags As Integer) As Boolean
    ''' <summary>
    ''' A memory DC made here is freed with DeleteDC. SelectObject returns the object it replaced,
    ''' which goes back into the DC before DeleteObject is called.
    ''' </summary>
    Public Declare Function CreateCompatibleDC Lib "gdi32.dll" (ByVal hDC As IntPtr) As IntPtr
    Public Declare Function SelectObject Lib "gdi32.dll" (ByVal hDC As IntPtr, ByVal hObject As IntPtr) As IntPtr
    Public Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As IntPtr) As Boolean
    Public Declare Function DeleteDC Lib "gdi32.dll" (ByVal hdc As IntPtr) As Boolean

End Class
