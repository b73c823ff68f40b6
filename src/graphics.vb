' Drawing helpers. CalculateArc records an arc by centre, radius and angles in degrees, and works
' out its start and end points so callers can join arcs with straight lines. ArcResult.Add then
' puts the arc on a GraphicsPath. ModulateBrightness scales a color's RGB channels.
' ThresholdBitmap turns an image into pure black and white by averaging each pixel's channels.
Imports System.Drawing.Drawing2D

Module modGraphics

Public Structure ArcResult

    Public CenterX As Single
    Public CenterY As Single
    Public Radius As Single
    Public StartAngle As Single
    Public ArcAngle As Single

    Public StartPoint As PointF
    Public EndPoint As PointF

    Public Sub Add(gpPath As GraphicsPath)

        ' Turns the centre and radius into the bounding square that GraphicsPath.AddArc expects.
        gpPath.AddArc(CenterX - Radius, CenterY - Radius, Radius * 2, Radius * 2, StartAngle, ArcAngle)

    End Sub

End Structure

Public Function CalculateArc(sngXCenter As Single, sngYCenter As Single, sngRadius As Single, sngStartAngle As Single, sngArcAngle As Single) As ArcResult

    Dim arRet As New ArcResult

    arRet.CenterX = sngXCenter
    arRet.CenterY = sngYCenter
    arRet.Radius = sngRadius
    arRet.StartAngle = sngStartAngle
    arRet.ArcAngle = sngArcAngle

    ' Calculate corners
    arRet.StartPoint = New PointF(sngXCenter + sngRadius * Math.Cos(sngStartAngle / 180 * Math.PI),
                                    sngYCenter + sngRadius * Math.Sin(sngStartAngle / 180 * Math.PI))
    arRet.EndPoint = New PointF(sngXCenter + sngRadius * Math.Cos((sngStartAngle + sngArcAngle) / 180 * Math.PI),
                                    sngYCenter + sngRadius * Math.Sin((sngStartAngle + sngArcAngle) / 180 * Math.PI))

    Return arRet

End Function

''' <summary>
''' Each channel is scaled and clamped to 0 to 1, so a red of 200 times 1.5 gives 255. The result is
''' always fully opaque, whatever the input alpha.
''' </summary>
Public Function ModulateBrightness(cColor As Color, sngAmount As Single) As Color

    Dim sngR, sngG, sngB As Single

    sngR = cColor.R / 255
    sngG = cColor.G / 255
    sngB = cColor.B / 255

    sngR = Math.Max(Math.Min(sngR * sngAmount, 1.0), 0.0)
    sngG = Math.Max(Math.Min(sngG * sngAmount, 1.0), 0.0)
    sngB = Math.Max(Math.Min(sngB * sngAmount, 1.0), 0.0)

    Return Color.FromArgb(CInt(sngR * 255), CInt(sngG * 255), CInt(sngB * 255))

End Function

''' <summary>
''' A pixel whose channel average is at or above 192 turns white; below that it turns black.
''' </summary>
Private Const BITMAP_BINARY_THRESHOLD As Single = 192.0

Public Function ThresholdBitmap(bInput As Bitmap) As Bitmap

    Dim bOutput As New Bitmap(bInput.Width, bInput.Height, Imaging.PixelFormat.Format24bppRgb)
    Dim bInputData, bOutputData As Imaging.BitmapData
    Dim bInputBuffer As Byte(), bOutputBuffer As Byte()

    ' Both bitmaps are locked as 24bpp, so every pixel is 3 bytes. Rows are copied one stride at a
    ' time through managed buffers.
    bInputData = bInput.LockBits(New Rectangle(0, 0, bInput.Width, bInput.Height), Imaging.ImageLockMode.[ReadOnly], Imaging.PixelFormat.Format24bppRgb)
    bOutputData = bOutput.LockBits(New Rectangle(0, 0, bOutput.Width, bOutput.Height), Imaging.ImageLockMode.[WriteOnly], Imaging.PixelFormat.Format24bppRgb)
    ReDim bInputBuffer(bInputData.Stride - 1)
    ReDim bOutputBuffer(bOutputData.Stride - 1)

    Dim intOffset, intX, intY As Integer
    Dim sngAvg As Single

    For intY = 0 To bInputData.Height - 1

        Runtime.InteropServices.Marshal.Copy(bInputData.Scan0 + intY * bInputData.Stride, bInputBuffer, 0, bInputData.Stride)

        intOffset = 0

        For intX = 0 To bInputData.Width - 1

            ' CSng makes the sum Single, so three bytes cannot overflow. For example, 200, 190 and
            ' 180 average to 190, which becomes black.
            sngAvg = (CSng(bInputBuffer(intOffset)) + bInputBuffer(intOffset + 1) + bInputBuffer(intOffset + 2)) / 3

            sngAvg = If(sngAvg >= BITMAP_BINARY_THRESHOLD, 255, 0)

            bOutputBuffer(intOffset) = sngAvg
            bOutputBuffer(intOffset + 1) = sngAvg
            bOutputBuffer(intOffset + 2) = sngAvg

            intOffset += 3

        Next intX

        Runtime.InteropServices.Marshal.Copy(bOutputBuffer, 0, bOutputData.Scan0 + (intY * bOutputData.Stride), bOutputData.Stride)

    Next intY

    ' Both bitmaps must be unlocked before the output is returned or the input is used again.
    bOutput.UnlockBits(bOutputData)
    bInput.UnlockBits(bInputData)

    Return bOutput

End Function

End Module
