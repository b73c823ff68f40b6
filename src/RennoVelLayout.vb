' Renders an XML layout template into a bitmap, filling placeholders from a dictionary of named
' values. Loading turns the root element's children into a tree of layout element objects (div,
' text, br, img, qrcode, and grid with rows and cells), and each element reads its own margin,
' border, padding and width attributes. Rendering walks that tree twice: a first pass on a
' one-pixel-high bitmap only learns the total height, and a second pass draws on a white bitmap of
' that height. In each pass every Draw receives a LayoutParams whose AreaStartY acts as a vertical
' cursor. Each element lays out its children in a narrowed copy of it, then advances the parent's
' cursor by its own full height.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Linq

Public Class RennoVelLayout
#Region "Properties"
	''' <summary>
	''' When set, each render pass creates its LayoutParams with ShowAreas on, so elements that
	''' finish with EndElement overlay their margin, padding and content boxes in translucent
	''' colours.
	''' </summary>
	Public Property DebugView As Boolean = False

	''' <summary>
	''' Top-level elements of the loaded layout, in document order; both render passes draw them in
	''' this order.
	''' </summary>
	Private m_lstElements As List(Of LayoutElement) = New List(Of LayoutElement)
	''' <summary>
	''' Template file contents keyed by lower-cased name, so lookups ignore case; refilled by
	''' LoadResources, which Render calls before drawing.
	''' </summary>
	Private m_dicFiles As Dictionary(Of String, Byte()) = New Dictionary(Of String, Byte())
#End Region

#Region "Support classes"
	Private Enum UnitSizeEnum
		Pixel = 0
		Percentage = 1
		Unspecified = 2
	End Enum

	''' <summary>
	''' An immutable length that is absolute pixels, a percentage of an available width, or
	''' unspecified, meaning the whole available width. The shared instances serve as defaults for
	''' many elements at once, which works because no member changes a value after construction.
	''' </summary>
	Private Class UnitSize
		Public Shared ReadOnly Property HundredPercent() As UnitSize
			Get
				Return _HundredPercent
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _HundredPercent As UnitSize = New UnitSize(100, UnitSizeEnum.Percentage)

		Public Shared ReadOnly Property ZeroPixels() As UnitSize
			Get
				Return _ZeroPixels
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _ZeroPixels As UnitSize = New UnitSize(0, UnitSizeEnum.Pixel)

		Public Shared ReadOnly Property Unspecified() As UnitSize
			Get
				Return _Unspecified
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _Unspecified As UnitSize = New UnitSize(0, UnitSizeEnum.Unspecified)

		Public ReadOnly Property Value() As Single
			Get
				Return _Value
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _Value As Single

		Public ReadOnly Property Unit() As UnitSizeEnum
			Get
				Return _Unit
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _Unit As UnitSizeEnum

		''' <summary>
		''' The parameterless form means 100 percent, the same as HundredPercent.
		''' </summary>
		Public Sub New()
			_Value = 100
			_Unit = UnitSizeEnum.Percentage
		End Sub

		''' <summary>
		''' Accepts "50%", "12px" or a bare number, which is read as pixels. Numbers use a dot,
		''' whatever the culture.
		''' </summary>
		Public Sub New(strValue As String)
			' The suffix tests look at the trimmed text, so "25%" parses to 25 Percentage and
			' "12px" to 12 Pixel; any other text, such as "12" or "12pt", goes straight to
			' Single.Parse, which throws a FormatException unless it is a plain number.
			If strValue.Trim().EndsWith("%") Then
				_Value = Single.Parse(strValue.Substring(0, strValue.Length - 1), Globalization.CultureInfo.InvariantCulture)
				_Unit = UnitSizeEnum.Percentage
			Else
				If strValue.Trim().EndsWith("px") Then
					_Value = Single.Parse(strValue.Substring(0, strValue.Length - 2), Globalization.CultureInfo.InvariantCulture)
					_Unit = UnitSizeEnum.Pixel
				Else
					_Value = Single.Parse(strValue, Globalization.CultureInfo.InvariantCulture)
					_Unit = UnitSizeEnum.Pixel
				End If
			End If
		End Sub

		Private Sub New(sngValue As Single, useUnit As UnitSizeEnum)
			_Value = sngValue
			_Unit = useUnit
		End Sub

		''' <summary>
		''' Percentages resolve against the containing area's width, even for vertical margins and
		''' paddings; for example, 10% of an AreaWidth of 300 gives 30. Unspecified yields the whole
		''' width.
		''' </summary>
		Public Function GetSize(lpParams As LayoutParams) As Single
			Select Case Unit
				Case UnitSizeEnum.Percentage
					Return lpParams.AreaWidth * (Value / 100)
				Case UnitSizeEnum.Pixel
					Return Value
				Case UnitSizeEnum.Unspecified
					Return lpParams.AreaWidth
				Case Else
					Return Value
			End Select
		End Function

		''' <summary>
		''' Applies the same rule to an explicit width, used when a child width is a share of the
		''' space left after margins, border and padding.
		''' </summary>
		Public Function GetSize(sngAvailable As Single) As Single
			Select Case Unit
				Case UnitSizeEnum.Percentage
					Return sngAvailable * (Value / 100)
				Case UnitSizeEnum.Pixel
					Return Value
				Case UnitSizeEnum.Unspecified
					Return sngAvailable
				Case Else
					Return Value
			End Select
		End Function
	End Class

	''' <summary>
	''' Carries the layout state an element hands to its children: a content box given by
	''' AreaStartX, AreaWidth and AreaStartY, where AreaStartY is a cursor that each drawn child
	''' pushes downward.
	''' </summary>
	Private Class LayoutParams
		Public Property AreaStartX As Single
		Public Property AreaStartY As Single
		Public Property AreaWidth As Single
		Public Property OutsideAreaStartX As Single
		Public Property OutsideAreaStartY As Single
		Public Property OutsideAreaWidth As Single
		''' <summary>
		''' The starting Y is kept apart from the cursor so EndElement can take the difference as
		''' the content height.
		''' </summary>
		Public Property OrigAreaStartY As Single
		Public Property FontSizeBase As Single
		Public Property ShowAreas As Boolean
		Public Property Layout As RennoVelLayout

		''' <summary>
		''' Root parameters for a render pass: the area starts at 0,0 and spans the whole bitmap
		''' width.
		''' </summary>
		Public Sub New(sngWidth As Single, sngFontSizeBase As Single, blnShowAreas As Boolean, lalLayout As RennoVelLayout)
			AreaWidth = sngWidth
			FontSizeBase = sngFontSizeBase
			ShowAreas = blnShowAreas
			Layout = lalLayout
		End Sub

		''' <summary>
		''' Child parameters copy the font base, debug flag and owning layout from the template, so
		''' these stay the same through the whole tree.
		''' </summary>
		Public Sub New(sngAreaStartX As Single, sngAreaStartY As Single, sngAreaWidth As Single, sngOutsideAreaStartX As Single, sngOutsideAreaStartY As Single, sngOutsideAreaWidth As Single, lpTemplate As LayoutParams)
			AreaStartX = sngAreaStartX
			AreaStartY = sngAreaStartY
			AreaWidth = sngAreaWidth
			OutsideAreaStartX = sngOutsideAreaStartX
			OutsideAreaStartY = sngOutsideAreaStartY
			OutsideAreaWidth = sngOutsideAreaWidth
			OrigAreaStartY = sngAreaStartY
			FontSizeBase = lpTemplate.FontSizeBase
			ShowAreas = lpTemplate.ShowAreas
			Layout = lpTemplate.Layout
		End Sub

		''' <summary>
		''' Lets elements fetch template files through the owning layout, which throws when the name
		''' is absent.
		''' </summary>
		Public Function GetFile(strFileName As String) As MemoryStream
			Return Layout.GetTemplateFile(strFileName)
		End Function
	End Class
#End Region

#Region "Classes"
	''' <summary>
	''' Base of every drawable element: holds box-model settings loaded from attributes and supplies
	''' the BeginElement and EndElement pair that each Draw brackets its content with.
	''' </summary>
	Private MustInherit Class LayoutElement
		Public ReadOnly Property MarginLeft() As UnitSize
			Get
				Return m_usMarginLeft
			End Get
		End Property

		Public ReadOnly Property MarginTop() As UnitSize
			Get
				Return m_usMarginTop
			End Get
		End Property

		Public ReadOnly Property MarginRight() As UnitSize
			Get
				Return m_usMarginRight
			End Get
		End Property

		Public ReadOnly Property MarginBottom() As UnitSize
			Get
				Return m_usMarginBottom
			End Get
		End Property

		Public ReadOnly Property Width() As UnitSize
			Get
				Return m_usWidth
			End Get
		End Property

		Public ReadOnly Property Border() As Integer
			Get
				Return m_intBorder
			End Get
		End Property

		Public ReadOnly Property PaddingLeft() As UnitSize
			Get
				Return m_usPaddingLeft
			End Get
		End Property

		Public ReadOnly Property PaddingTop() As UnitSize
			Get
				Return m_usPaddingTop
			End Get
		End Property

		Public ReadOnly Property PaddingRight() As UnitSize
			Get
				Return m_usPaddingRight
			End Get
		End Property

		Public ReadOnly Property PaddingBottom() As UnitSize
			Get
				Return m_usPaddingBottom
			End Get
		End Property

		''' <summary>
		''' Maps the element name, ignoring case, to a subclass. The subclass constructor reads its
		''' own attributes and children first, then LoadAttribs applies the shared margin, width,
		''' border and padding attributes. An unknown name throws ApplicationException, which aborts
		''' loading of the whole layout.
		''' </summary>
		Public Shared Function Load(xeElement As XElement) As LayoutElement
			Dim leResult As LayoutElement
			Select Case xeElement.Name.LocalName.ToLower()
				Case "div"
					leResult = New LayoutDiv(xeElement)
				Case "text"
					leResult = New LayoutText(xeElement)
				Case "br"
					leResult = New LayoutBreak(xeElement)
				Case "img"
					leResult = New LayoutImage(xeElement)
				Case "qrcode"
					leResult = New LayoutQr(xeElement)
				Case "grid"
					leResult = New LayoutGrid(xeElement)
				Case Else
					Throw New ApplicationException("Rennovel layout element """ + xeElement.Name.LocalName + """ not understood.")
			End Select
			leResult.LoadAttribs(xeElement)
			Return leResult
		End Function

		''' <summary>
		''' Attributes not named here are skipped, because subclasses read their own. Margins and
		''' paddings take comma-separated shorthand: one value for all sides, two for vertical then
		''' horizontal, three for top, horizontal, bottom, and four for top, right, bottom, left.
		''' Five or more values match no branch and leave the sides as they were.
		''' </summary>
		Public Sub LoadAttribs(xeElement As XElement)
			For Each xaEntry As XAttribute In xeElement.Attributes()
				Select Case xaEntry.Name.LocalName.ToLower()
					Case "margin"
						Dim strMargins As String() = xaEntry.Value.Split(","c)
						If strMargins.Length = 1 Then
							m_usMarginTop = New UnitSize(strMargins(0).Trim)
							m_usMarginRight = New UnitSize(strMargins(0).Trim)
							m_usMarginBottom = New UnitSize(strMargins(0).Trim)
							m_usMarginLeft = New UnitSize(strMargins(0).Trim)
						ElseIf strMargins.Length = 2 Then
							m_usMarginTop = New UnitSize(strMargins(0).Trim)
							m_usMarginRight = New UnitSize(strMargins(1).Trim)
							m_usMarginBottom = New UnitSize(strMargins(0).Trim)
							m_usMarginLeft = New UnitSize(strMargins(1).Trim)
						ElseIf strMargins.Length = 3 Then
							m_usMarginTop = New UnitSize(strMargins(0).Trim)
							m_usMarginRight = New UnitSize(strMargins(1).Trim)
							m_usMarginBottom = New UnitSize(strMargins(2).Trim)
							m_usMarginLeft = New UnitSize(strMargins(1).Trim)
						ElseIf strMargins.Length = 4 Then
							m_usMarginTop = New UnitSize(strMargins(0).Trim)
							m_usMarginRight = New UnitSize(strMargins(1).Trim)
							m_usMarginBottom = New UnitSize(strMargins(2).Trim)
							m_usMarginLeft = New UnitSize(strMargins(3).Trim)
						End If
					Case "width"
						m_usWidth = New UnitSize(xaEntry.Value)
					Case "border"
						' Border is a whole pixel count parsed with the current culture, and every
						' size computation counts it once on each side.
						m_intBorder = Integer.Parse(xaEntry.Value)
					Case "padding"
						Dim strPaddings As String() = xaEntry.Value.Split(","c)
						If strPaddings.Length = 1 Then
							m_usPaddingTop = New UnitSize(strPaddings(0).Trim)
							m_usPaddingRight = New UnitSize(strPaddings(0).Trim)
							m_usPaddingBottom = New UnitSize(strPaddings(0).Trim)
							m_usPaddingLeft = New UnitSize(strPaddings(0).Trim)
						ElseIf strPaddings.Length = 2 Then
							m_usPaddingTop = New UnitSize(strPaddings(0).Trim)
							m_usPaddingRight = New UnitSize(strPaddings(1).Trim)
							m_usPaddingBottom = New UnitSize(strPaddings(0).Trim)
							m_usPaddingLeft = New UnitSize(strPaddings(1).Trim)
						ElseIf strPaddings.Length = 3 Then
							m_usPaddingTop = New UnitSize(strPaddings(0).Trim)
							m_usPaddingRight = New UnitSize(strPaddings(1).Trim)
							m_usPaddingBottom = New UnitSize(strPaddings(2).Trim)
							m_usPaddingLeft = New UnitSize(strPaddings(1).Trim)
						ElseIf strPaddings.Length = 4 Then
							m_usPaddingTop = New UnitSize(strPaddings(0).Trim)
							m_usPaddingRight = New UnitSize(strPaddings(1).Trim)
							m_usPaddingBottom = New UnitSize(strPaddings(2).Trim)
							m_usPaddingLeft = New UnitSize(strPaddings(3).Trim)
						End If
				End Select
			Next
		End Sub

		''' <summary>
		''' Computes the content box inside margin, border and padding. For example, AreaWidth 300
		''' with 10px margins, border 2 and 5px paddings leaves 300 - (10+2+5+5+2+10) = 266; a width
		''' of 50% then gives a child width of 133, starting at the content's left edge. The
		''' returned params start their cursor at the content top.
		''' </summary>
		Protected Function BeginElement(lpParams As LayoutParams) As LayoutParams
			Dim sngElementStartX As Single = lpParams.AreaStartX +
					 (m_usMarginLeft.GetSize(lpParams) + m_intBorder + m_usPaddingLeft.GetSize(lpParams))
			Dim sngElementStartY As Single = lpParams.AreaStartY +
					 (m_usMarginTop.GetSize(lpParams) + m_intBorder + m_usPaddingTop.GetSize(lpParams))
			Dim sngElementWidth As Single = lpParams.AreaWidth -
					 (m_usMarginLeft.GetSize(lpParams) + m_intBorder + m_usPaddingLeft.GetSize(lpParams) + m_usPaddingRight.GetSize(lpParams) + m_intBorder + m_usMarginRight.GetSize(lpParams))
			Dim sngChildWidth As Single = m_usWidth.GetSize(sngElementWidth)
			Return New LayoutParams(sngElementStartX, sngElementStartY, sngChildWidth, lpParams.AreaStartX, lpParams.AreaStartY, lpParams.AreaWidth, lpParams)
		End Function

		''' <summary>
		''' Must be called after the content has been drawn with the params from BeginElement, since
		''' the content height is read from how far that cursor moved.
		''' </summary>
		Protected Sub EndElement(gGraphics As Graphics, lpParams As LayoutParams, lpNewParams As LayoutParams)
			Dim sngElementHeight As Single = lpNewParams.AreaStartY - lpNewParams.OrigAreaStartY

			If lpParams.ShowAreas Then DrawElementAreas(gGraphics, lpParams, sngElementHeight)

			' A border of N pixels is drawn as N nested one-pixel rectangles, each inset one more
			' pixel. The -1 keeps the outer rectangle's right and bottom lines inside the computed
			' width and height.
			If m_intBorder > 0 Then
				Dim sngX As Single, sngY As Single, sngWidth As Single, sngHeight As Single
				sngX = lpParams.AreaStartX + m_usMarginLeft.GetSize(lpParams)
				sngY = lpParams.AreaStartY + m_usMarginTop.GetSize(lpParams)
				sngWidth = lpParams.AreaWidth -
						(m_usMarginLeft.GetSize(lpParams) + m_usMarginRight.GetSize(lpParams))
				sngHeight = sngElementHeight +
						(m_usPaddingTop.GetSize(lpParams) + m_intBorder * 2 + m_usPaddingBottom.GetSize(lpParams))
				For intCount As Integer = 0 To m_intBorder - 1
					gGraphics.DrawRectangle(Pens.Black, New Rectangle(sngX + intCount, sngY + intCount, sngWidth - intCount * 2 - 1, sngHeight - intCount * 2 - 1))
				Next
			End If
			' Advances the parent's cursor by the element's outer height. For example, content 20
			' high with 5px margins, border 1 and 2px paddings gives 20 + 5 + 1 + 2 + 2 + 1 + 5 =
			' 36.
			lpParams.AreaStartY += (sngElementHeight +
									m_usMarginTop.GetSize(lpParams) + m_intBorder + m_usPaddingTop.GetSize(lpParams) + m_usPaddingBottom.GetSize(lpParams) + m_intBorder +
									m_usMarginBottom.GetSize(lpParams))
		End Sub

		''' <summary>
		''' Makes the same cursor advance as EndElement but draws no border and no debug overlay;
		''' grids and rows use it, since their borders are drawn per cell.
		''' </summary>
		Protected Sub EndElementNoBorder(lpParams As LayoutParams, lpNewParams As LayoutParams)
			Dim sngElementHeight As Single = lpNewParams.AreaStartY - lpNewParams.OrigAreaStartY
			lpParams.AreaStartY += (sngElementHeight +
									m_usMarginTop.GetSize(lpParams) + m_intBorder + m_usPaddingTop.GetSize(lpParams) + m_usPaddingBottom.GetSize(lpParams) + m_intBorder +
									m_usMarginBottom.GetSize(lpParams))
		End Sub

		''' <summary>
		''' Debug overlay: paints red for the whole box, green inside the margins and blue for the
		''' content onto a scratch bitmap, then blends that bitmap over the target and outlines the
		''' box in yellow.
		''' </summary>
		Private Sub DrawElementAreas(gGraphics As Graphics, lpParams As LayoutParams, sngElementHeight As Single)
			Dim sngX As Single, sngY As Single, sngWidth As Single, sngHeight As Single
			' Whole element area
			sngX = lpParams.AreaStartX
			sngY = lpParams.AreaStartY
			sngWidth = lpParams.AreaWidth
			sngHeight = sngElementHeight +
					(m_usMarginTop.GetSize(lpParams) + m_intBorder + m_usPaddingTop.GetSize(lpParams) + m_usPaddingBottom.GetSize(lpParams) + m_intBorder +
					 m_usMarginBottom.GetSize(lpParams))
			Dim rElementRect As Rectangle = New Rectangle(sngX, sngY, sngWidth, sngHeight)
			' Element area outside margins
			sngX = lpParams.AreaStartX + m_usMarginLeft.GetSize(lpParams)
			sngY = lpParams.AreaStartY + m_usMarginTop.GetSize(lpParams)
			sngWidth = lpParams.AreaWidth - (m_usMarginLeft.GetSize(lpParams) + m_usMarginRight.GetSize(lpParams))
			sngHeight = sngElementHeight + (m_usPaddingTop.GetSize(lpParams) + m_intBorder * 2 + m_usPaddingBottom.GetSize(lpParams))
			Dim rOutsideMarginRect As Rectangle = New Rectangle(sngX, sngY, sngWidth, sngHeight)
			' Element area outside margins + border + padding
			sngX = lpParams.AreaStartX + m_usMarginLeft.GetSize(lpParams) + m_intBorder + m_usPaddingLeft.GetSize(lpParams)
			sngY = lpParams.AreaStartY + m_usMarginTop.GetSize(lpParams) + m_intBorder + m_usPaddingTop.GetSize(lpParams)
			sngWidth = lpParams.AreaWidth - (m_usMarginLeft.GetSize(lpParams) + m_intBorder + m_usPaddingLeft.GetSize(lpParams) +
				m_usPaddingRight.GetSize(lpParams) + m_intBorder + m_usMarginRight.GetSize(lpParams))
			sngHeight = sngElementHeight
			Dim rOutsidePaddingRect As Rectangle = New Rectangle(sngX, sngY, sngWidth, sngHeight)

			' A box with zero width or height would make the Bitmap constructor throw, so such
			' elements get no overlay.
			If rElementRect.Width > 0 AndAlso rElementRect.Height > 0 Then
				Using bTarget As Bitmap = New Bitmap(rElementRect.Width, rElementRect.Height, PixelFormat.Format32bppArgb)
					Using gTarget As Graphics = Graphics.FromImage(bTarget)
						Using bBrushRed As SolidBrush = New SolidBrush(Color.FromArgb(255, 0, 0))
							gTarget.FillRectangle(bBrushRed, New Rectangle(0, 0, rElementRect.Width, rElementRect.Height))
						End Using
						Using bBrushGreen As SolidBrush = New SolidBrush(Color.FromArgb(0, 255, 0))
							' Inner rectangles are moved into the scratch bitmap's own coordinates
							' by subtracting the outer box origin.
							gTarget.FillRectangle(bBrushGreen, New Rectangle(rOutsideMarginRect.X - rElementRect.X, rOutsideMarginRect.Y - rElementRect.Y, rOutsideMarginRect.Width, rOutsideMarginRect.Height))
						End Using
						Using bBrushBlue As SolidBrush = New SolidBrush(Color.FromArgb(0, 0, 255))
							gTarget.FillRectangle(bBrushBlue, New Rectangle(rOutsidePaddingRect.X - rElementRect.X, rOutsidePaddingRect.Y - rElementRect.Y, rOutsidePaddingRect.Width, rOutsidePaddingRect.Height))
						End Using
					End Using
					Dim cmImage As ColorMatrix = New ColorMatrix
					Dim iaImageAttributes As ImageAttributes = New ImageAttributes
					' Matrix33 scales the alpha channel, so the overlay is drawn at one fifth
					' opacity over what is already there.
					cmImage.Matrix33 = 0.2
					iaImageAttributes.SetColorMatrix(cmImage, ColorMatrixFlag.Default, ColorAdjustType.Bitmap)
					gGraphics.DrawImage(bTarget, rElementRect, 0, 0, bTarget.Width, bTarget.Height, GraphicsUnit.Pixel, iaImageAttributes)
					iaImageAttributes.Dispose()
					Using pRect As Pen = New Pen(Color.Yellow)
						gGraphics.DrawRectangle(pRect, rElementRect)
					End Using
				End Using
			End If
		End Sub
#Region "Elements"
		''' <summary>
		''' Defaults: no margin, border or padding, and the full available width.
		''' </summary>
		Protected m_usMarginLeft As UnitSize = UnitSize.ZeroPixels
		Protected m_usMarginTop As UnitSize = UnitSize.ZeroPixels
		Protected m_usMarginRight As UnitSize = UnitSize.ZeroPixels
		Protected m_usMarginBottom As UnitSize = UnitSize.ZeroPixels
		Protected m_usWidth As UnitSize = UnitSize.HundredPercent
		Protected m_intBorder As Integer = 0
		Protected m_usPaddingLeft As UnitSize = UnitSize.ZeroPixels
		Protected m_usPaddingTop As UnitSize = UnitSize.ZeroPixels
		Protected m_usPaddingRight As UnitSize = UnitSize.ZeroPixels
		Protected m_usPaddingBottom As UnitSize = UnitSize.ZeroPixels

		Protected Sub New()
		End Sub

		''' <summary>
		''' Each implementation draws at the cursor in lpParams and must leave it past what it drew,
		''' because the next sibling is placed by reading it.
		''' </summary>
		Public MustOverride Sub Draw(gGraphics As Graphics, lpParams As LayoutParams, dicSource As Dictionary(Of String, Object))
#End Region
	End Class

	''' <summary>
	''' Block container that stacks its children vertically inside its own box.
	''' </summary>
	Private Class LayoutDiv
		Inherits LayoutElement

#Region "Properties"
		Public ReadOnly Property Content() As LayoutElement()
			Get
				Return m_lstContent.ToArray()
			End Get
		End Property

		Private m_lstContent As List(Of LayoutElement) = New List(Of LayoutElement)
#End Region

		''' <summary>
		''' Mixed content is kept in order. Loose text becomes a LayoutText with default font
		''' settings, whose string constructor collapses and trims the whitespace.
		''' </summary>
		Public Sub New(xeEntry As XElement)
			For Each xnEntry As XNode In xeEntry.Nodes()
				If TypeOf xnEntry Is XElement Then
					m_lstContent.Add(LayoutElement.Load(CType(xnEntry, XElement)))
				ElseIf TypeOf xnEntry Is XText Then
					m_lstContent.Add(New LayoutText(CType(xnEntry, XText).Value))
				End If
			Next
		End Sub

		''' <summary>
		''' All children share one params object, so each starts where the previous one left the
		''' cursor.
		''' </summary>
		Public Overrides Sub Draw(gGraphics As Graphics, lpParams As LayoutParams, dicSource As Dictionary(Of String, Object))
			Dim lpNewParams As LayoutParams = BeginElement(lpParams)
			For Each leEntry As LayoutElement In m_lstContent
				leEntry.Draw(gGraphics, lpNewParams, dicSource)
			Next
			EndElement(gGraphics, lpParams, lpNewParams)
		End Sub
	End Class

	''' <summary>
	''' A paragraph built from static text runs and value placeholders, drawn in one font and
	''' alignment and wrapped to the content width.
	''' </summary>
	Private Class LayoutText
		Inherits LayoutElement

#Region "Properties"
		Public ReadOnly Property Content() As LayoutTextEntry()
			Get
				Return m_lstContent.ToArray()
			End Get
		End Property
		Private m_lstContent As List(Of LayoutTextEntry) = New List(Of LayoutTextEntry)

		Public ReadOnly Property Family() As FontFamily
			Get
				Return _Family
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _Family As FontFamily = FontFamily.GenericSansSerif

		Public ReadOnly Property Size() As UnitSize
			Get
				Return _Size
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _Size As UnitSize = UnitSize.HundredPercent

		Public ReadOnly Property Style() As FontStyle
			Get
				Return _Style
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _Style As FontStyle = FontStyle.Regular

		Public ReadOnly Property Align() As StringAlignment
			Get
				Return _Align
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _Align As StringAlignment = StringAlignment.Near
#End Region

		Public Sub New(strText As String)
			' Text taken from the mixed content of a div, cell or root keeps the default font
			' settings.
			m_lstContent.Add(New LayoutTextStatic(FormatText(strText).Trim))
		End Sub

		Public Sub New(xeEntry As XElement)
			' Unrecognised families and alignments leave the defaults. Style values are
			' comma-separated and combined with Or, so "bold, italic" gives both.
			For Each xaEntry As XAttribute In xeEntry.Attributes()
				Select Case xaEntry.Name.LocalName.ToLower()
					Case "family"
						Select Case xaEntry.Value.ToLower()
							Case "monospace"
								_Family = FontFamily.GenericMonospace
							Case "sansserif"
								_Family = FontFamily.GenericSansSerif
							Case "serif"
								_Family = FontFamily.GenericSerif
						End Select
					Case "size"
						_Size = New UnitSize(xaEntry.Value)
					Case "style"
						For Each strStyle As String In xaEntry.Value.Split(","c)
							Select Case strStyle.Trim().ToLower()
								Case "bold"
									_Style = Style Or FontStyle.Bold
								Case "italic"
									_Style = Style Or FontStyle.Italic
								Case "underline"
									_Style = Style Or FontStyle.Underline
								Case "strikeout"
									_Style = Style Or FontStyle.Strikeout
							End Select
						Next
					Case "align"
						Select Case xaEntry.Value.ToLower()
							Case "left"
								_Align = StringAlignment.Near
							Case "center"
								_Align = StringAlignment.Center
							Case "right"
								_Align = StringAlignment.Far
						End Select
				End Select
			Next
			' The first node loses its leading whitespace and the last its trailing whitespace,
			' while inner runs keep one space at their edges so text around placeholders stays
			' separated. Runs that end up empty are dropped, and every child element becomes a
			' value placeholder whatever its name.
			Dim lstNodes As List(Of XNode) = xeEntry.Nodes().ToList()
			For intCount As Integer = 0 To lstNodes.Count - 1
				Dim xnEntry As XNode = lstNodes(intCount)
				If TypeOf xnEntry Is XText Then
					Dim strText As String
					If intCount = 0 Then
						strText = FormatText((CType(xnEntry, XText).Value)).TrimStart()
					ElseIf intCount = lstNodes.Count - 1 Then
						strText = FormatText((CType(xnEntry, XText).Value)).TrimEnd()
					Else
						strText = FormatText((CType(xnEntry, XText).Value))
					End If
					If strText.Length > 0 Then m_lstContent.Add(New LayoutTextStatic(strText))
				ElseIf TypeOf xnEntry Is XElement Then
					m_lstContent.Add(New LayoutTextValue(CType(xnEntry, XElement)))
				End If
			Next
		End Sub

		''' <summary>
		''' Line breaks of any style become spaces and runs of spaces fold into one, so "a", a line
		''' break, three spaces and "b" become "a b"; tabs are left as they are.
		''' </summary>
		Private Function FormatText(strText As String) As String
			strText = strText.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
			While strText.Contains("  ")
				strText = strText.Replace("  ", " ")
			End While
			Return strText
		End Function

		''' <summary>
		''' Placeholders are resolved at draw time, so one loaded layout can render different data.
		''' </summary>
		Public Overrides Sub Draw(gGraphics As Graphics, lpParams As LayoutParams, dicSource As Dictionary(Of String, Object))
			Dim sbText As StringBuilder = New StringBuilder
			Dim lpNewParams As LayoutParams = BeginElement(lpParams)
			For Each ltEntry As LayoutTextEntry In m_lstContent
				sbText.Append(ltEntry.GetText(dicSource))
			Next

			Dim strText As String = sbText.ToString()
			Dim sizeString As SizeF
			' A percentage size scales the base font size set by Render, so 150% of a base of 12
			' gives 18; a pixel size is used as is.
			Using fFont As Font = New Font(Family, Size.GetSize(lpNewParams.FontSizeBase), Style)
				Using sf As StringFormat = New StringFormat()
					sf.Alignment = Align
					gGraphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
					' Empty text is measured as "#", so it still takes one line of height while
					' drawing nothing.
					If String.IsNullOrEmpty(strText) Then
						sizeString = gGraphics.MeasureString("#", fFont, CType(lpNewParams.AreaWidth, Int32), sf)
					Else
						' Measurement is limited to the content width, so the returned height
						' covers all wrapped lines and the drawing rectangle is exactly that tall.
						sizeString = gGraphics.MeasureString(strText, fFont, CType(lpNewParams.AreaWidth, Int32), sf)
						gGraphics.DrawString(strText, fFont, Brushes.Black, New RectangleF(lpNewParams.AreaStartX, lpNewParams.AreaStartY, lpNewParams.AreaWidth, sizeString.Height), sf)
					End If
				End Using
			End Using
			lpNewParams.AreaStartY += sizeString.Height
			EndElement(gGraphics, lpParams, lpNewParams)
		End Sub
	End Class

	''' <summary>
	''' Takes no attributes of its own. With default settings it adds no height, so its vertical
	''' space comes only from the margin, padding or border set by LoadAttribs.
	''' </summary>
	Private Class LayoutBreak
		Inherits LayoutElement

		Public Sub New(xeEntry As XElement)
		End Sub

		Public Overrides Sub Draw(gGraphics As Graphics, lpParams As LayoutParams, dicSource As Dictionary(Of String, Object))
			Dim lpNewParams As LayoutParams = BeginElement(lpParams)
			EndElement(gGraphics, lpParams, lpNewParams)
		End Sub
	End Class

	''' <summary>
	''' A piece of a text paragraph that yields its string from the data dictionary at draw time.
	''' </summary>
	Private MustInherit Class LayoutTextEntry
		Protected Sub New()
		End Sub

		Public MustOverride Function GetText(dicSource As Dictionary(Of String, Object)) As String
	End Class

	Private Class LayoutTextStatic
		Inherits LayoutTextEntry

		Public ReadOnly Property Text() As String
			Get
				Return _Text
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _Text As String = String.Empty

		Public Sub New(strText As String)
			MyBase.New()
			_Text = strText
		End Sub

		Public Overrides Function GetText(dicSource As Dictionary(Of String, Object)) As String
			Return Text
		End Function
	End Class

	''' <summary>
	''' A placeholder that names a key in the data dictionary, with an optional .NET format string.
	''' </summary>
	Private Class LayoutTextValue
		Inherits LayoutTextEntry

		Public ReadOnly Property Source() As String
			Get
				Return _Source
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _Source As String
		Public ReadOnly Property Format() As String
			Get
				Return _Format
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _Format As String

		Public Sub New(xeEntry As XElement)
			MyBase.New()
			For Each xaEntry As XAttribute In xeEntry.Attributes()
				Select Case xaEntry.Name.LocalName.ToLower()
					Case "source"
						_Source = xaEntry.Value
					Case "format"
						_Format = xaEntry.Value
				End Select
			Next
		End Sub

		Public Overrides Function GetText(dicSource As Dictionary(Of String, Object)) As String
			' A missing key throws ApplicationException, which aborts the whole render.
			If Not dicSource.ContainsKey(Source) Then
				Throw New ApplicationException("Data source element """ + Source + """ not found.")
			End If
			Dim objValue As Object = dicSource(Source)
			' The format string is applied to numeric, DateTime and other formattable values, while a
			' string value, or one that takes no format, is returned as its text. For example, a
			' Decimal 12.5 with format "0.00" gives "12.50".
			If Format IsNot Nothing Then
				If TypeOf objValue Is Decimal Then
					Return CType(objValue, Decimal).ToString(Format)
				ElseIf TypeOf objValue Is Int32 Then
					Return CType(objValue, Int32).ToString(Format)
				ElseIf TypeOf objValue Is Int64 Then
					Return CType(objValue, Int64).ToString(Format)
				ElseIf TypeOf objValue Is Single Then
					Return CType(objValue, Single).ToString(Format)
				ElseIf TypeOf objValue Is Double Then
					Return CType(objValue, Double).ToString(Format)
				ElseIf TypeOf objValue Is DateTime Then
					Return CType(objValue, DateTime).ToString(Format)
				ElseIf TypeOf objValue Is String Then
					Return CType(objValue, String)
				Else
					Return If(TypeOf objValue Is IFormattable, CType(objValue, IFormattable).ToString(Format, Nothing), objValue.ToString())
				End If
			Else
				' Without a format, the value's own ToString is used under the current culture.
				Return dicSource(Source).ToString()
			End If
		End Function
	End Class

	''' <summary>
	''' An image read from the template files and scaled to the content width.
	''' </summary>
	Private Class LayoutImage
		Inherits LayoutElement

		Public ReadOnly Property Source() As String
			Get
				Return _Source
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _Source As String

		Public Sub New(xeEntry As XElement)
			For Each xaEntry As XAttribute In xeEntry.Attributes
				Select Case xaEntry.Name.LocalName.ToLower()
					Case "src"
						_Source = xaEntry.Value
				End Select
			Next
		End Sub

		Public Overrides Sub Draw(gGraphics As Graphics, lpParams As LayoutParams, dicSource As Dictionary(Of String, Object))
			Dim sngImageHeight As Single
			Dim lpNewParams As LayoutParams = BeginElement(lpParams)
			' The file is looked up by name ignoring case, and decoding throws when the bytes are
			' not an image.
			Using msNewStream As MemoryStream = lpParams.GetFile(Source)
				Using bmNew As Bitmap = Bitmap.FromStream(msNewStream)
					' The height keeps the aspect ratio: a 200 by 100 image in a 300-wide area
					' becomes 150 high.
					sngImageHeight = CType(bmNew.Height / bmNew.Width * lpNewParams.AreaWidth, Single)
					gGraphics.DrawImage(bmNew, New Rectangle(lpNewParams.AreaStartX, lpNewParams.AreaStartY, lpNewParams.AreaWidth, sngImageHeight))
				End Using
			End Using
			lpNewParams.AreaStartY += sngImageHeight
			EndElement(gGraphics, lpParams, lpNewParams)
		End Sub
	End Class

	''' <summary>
	''' A QR code for either a fixed value attribute or a data dictionary entry, centred in a square
	''' as wide as the content area.
	''' </summary>
	Private Class LayoutQr
		Inherits LayoutElement

		Public ReadOnly Property Source() As String
			Get
				Return _Source
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _Source As String
		Public ReadOnly Property Value() As String
			Get
				Return _Value
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _Value As String

		Public Sub New(xeEntry As XElement)
			For Each xaEntry As XAttribute In xeEntry.Attributes()
				Select Case xaEntry.Name.LocalName.ToLower()
					Case "source"
						_Source = xaEntry.Value
					Case "value"
						_Value = xaEntry.Value
				End Select
			Next
		End Sub

		Public Overrides Sub Draw(gGraphics As Graphics, lpParams As LayoutParams, dicSource As Dictionary(Of String, Object))
			Dim lpNewParams As LayoutParams = BeginElement(lpParams)
			Dim strData As String
			' A non-empty value attribute wins over source. Otherwise the dictionary entry is
			' converted with CStr, and a missing key throws KeyNotFoundException.
			If Not String.IsNullOrEmpty(Value) Then
				strData = Value
			Else
				strData = CStr(dicSource(Source))
			End If
			Dim sngQrMargins As Single
			Using bQrCode As Bitmap = GenerateQrBitmap(strData, CInt(lpNewParams.AreaWidth))
				sngQrMargins = lpNewParams.AreaWidth - bQrCode.Width
				' Half the leftover width is applied on both axes, centring the code inside the
				' square.
				gGraphics.DrawImage(bQrCode, New Rectangle(lpNewParams.AreaStartX + sngQrMargins / 2, lpNewParams.AreaStartY + sngQrMargins / 2, bQrCode.Width, bQrCode.Height))
			End Using
			' The cursor moves by the full width, reserving a square whatever the bitmap's actual
			' height.
			lpNewParams.AreaStartY += lpNewParams.AreaWidth
			EndElement(gGraphics, lpParams, lpNewParams)
		End Sub

		''' <summary>
		''' Encodes once to learn the matrix size, then sets the output size to the largest whole
		''' multiple of it that fits intSize, so each matrix cell gets whole pixels. For example, a
		''' matrix 21 wide at size 200 gets Int(200 / 21) * 21 = 189.
		''' </summary>
		Private Function GenerateQrBitmap(strToken As String, Optional intSize As Integer = 0) As Bitmap
			Dim qrOptions As ZXing.QrCode.QrCodeEncodingOptions = New ZXing.QrCode.QrCodeEncodingOptions
			qrOptions.DisableECI = True
			qrOptions.CharacterSet = "UTF-8"
			Dim qrWriter As ZXing.BarcodeWriter = New ZXing.BarcodeWriter
			qrWriter.Format = ZXing.BarcodeFormat.QR_CODE
			qrWriter.Options = qrOptions

			Dim bmMatrix As ZXing.Common.BitMatrix = qrWriter.Encode(strToken)
			If intSize > 0 Then
				qrOptions.Width = CInt(Int(intSize / bmMatrix.Width) * bmMatrix.Width)
				qrOptions.Height = CInt(Int(intSize / bmMatrix.Height) * bmMatrix.Height)
			Else
				qrOptions.Width = bmMatrix.Width
				qrOptions.Height = bmMatrix.Height
			End If
			Return qrWriter.Write(bmMatrix)
		End Function
	End Class

	''' <summary>
	''' Table container whose children are rows stacked downward; only child elements named row are
	''' kept.
	''' </summary>
	Private Class LayoutGrid
		Inherits LayoutElement

#Region "Properties"
		Public ReadOnly Property Rows() As LayoutGridRow()
			Get
				Return m_lstRows.ToArray()
			End Get
		End Property
		Private m_lstRows As List(Of LayoutGridRow) = New List(Of LayoutGridRow)
#End Region

		Public Sub New(xeEntry As XElement)
			For Each xeRow As XElement In xeEntry.Elements()
				Select Case xeRow.Name.LocalName.ToLower
					Case "row"
						Dim lrNew As LayoutGridRow = New LayoutGridRow(xeRow, Me)
						lrNew.LoadAttribs(xeRow)
						m_lstRows.Add(lrNew)
				End Select
			Next
		End Sub

		Public Overrides Sub Draw(gGraphics As Graphics, lpParams As LayoutParams, dicSource As Dictionary(Of String, Object))
			Dim lpNewParams As LayoutParams = BeginElement(lpParams)
			For Each lrEntry As LayoutGridRow In m_lstRows
				lrEntry.Draw(gGraphics, lpNewParams, dicSource)
			Next

			' Draws no border and no overlay for the grid itself, yet its height still includes
			' its margin, border and padding.
			EndElementNoBorder(lpParams, lpNewParams)
		End Sub
	End Class

	''' <summary>
	''' One table row: lays its cells side by side and takes the tallest cell as its height.
	''' </summary>
	Private Class LayoutGridRow
		Inherits LayoutElement

#Region "Properties"
		Public ReadOnly Property Parent() As LayoutGrid
			Get
				Return _Parent
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _Parent As LayoutGrid

		Public ReadOnly Property Cells() As LayoutGridCell()
			Get
				Return m_lstCells.ToArray()
			End Get
		End Property
		Private m_lstCells As List(Of LayoutGridCell) = New List(Of LayoutGridCell)
#End Region

		Public Sub New(xeEntry As XElement, lgParent As LayoutGrid)
			_Parent = lgParent
			For Each xeCell As XElement In xeEntry.Elements()
				Select Case xeCell.Name.LocalName.ToLower
					Case "cell"
						Dim lcNew As LayoutGridCell = New LayoutGridCell(xeCell, Me)
						lcNew.LoadAttribs(xeCell)
						m_lstCells.Add(lcNew)
				End Select
			Next
		End Sub

		''' <summary>
		''' Each cell gets its own params starting at the row's top, so cells draw independently.
		''' The row then draws every cell's border at the common row height.
		''' </summary>
		Public Overrides Sub Draw(gGraphics As Graphics, lpParams As LayoutParams, dicSource As Dictionary(Of String, Object))
			Dim lstCellX As List(Of Single) = New List(Of Single)
			Dim lpNewParams As LayoutParams = BeginElement(lpParams)
			Dim lstCellWidth As List(Of Single) = GetCellWidths(lpNewParams)
			' X is held in whole pixels, and each cell's start is rounded after adding the
			' previous cell's width.
			Dim intX As Integer = CInt(lpNewParams.AreaStartX)
			Dim sngY As Single = lpNewParams.AreaStartY
			For intCount As Integer = 0 To m_lstCells.Count - 1
				Dim lcEntry As LayoutGridCell = m_lstCells(intCount)
				Dim sngWidth As Single = lstCellWidth(intCount)
				lstCellX.Add(intX)
				Dim lpNewCellParams As LayoutParams = New LayoutParams(intX, lpNewParams.AreaStartY, sngWidth, intX, lpNewParams.AreaStartY,
					sngWidth, lpNewParams)
				lcEntry.Draw(gGraphics, lpNewCellParams, dicSource)
				intX = CInt(intX + sngWidth)
				' The tallest cell decides the row's bottom.
				If lpNewCellParams.AreaStartY > sngY Then sngY = lpNewCellParams.AreaStartY
			Next
			DrawBorders(gGraphics, lpNewParams, lstCellX, lstCellWidth, sngY - lpNewParams.OrigAreaStartY)
			' Moving the row cursor to the tallest cell's bottom lets EndElementNoBorder measure
			' the row height from it.
			lpNewParams.AreaStartY = sngY

			EndElementNoBorder(lpParams, lpNewParams)
		End Sub

		''' <summary>
		''' Pixel and percentage cells take their own widths first, and cells without a width share
		''' what is left equally. For example, a row 300 wide with "100px", "20%" and two
		''' unspecified cells leaves 300 - 100 - 60 = 140, so 70 each. The division runs only for
		''' unspecified cells, so intCount is at least one there; if the fixed widths exceed the
		''' row, the shared width turns negative.
		''' </summary>
		Private Function GetCellWidths(lpNewParams As LayoutParams) As List(Of Single)
			Dim lstResult As List(Of Single) = New List(Of Single)
			Dim sngAvailable As Single = lpNewParams.AreaWidth
			Dim intCount As Integer
			For Each lcEntry As LayoutGridCell In m_lstCells
				If lcEntry.Width.Unit = UnitSizeEnum.Pixel Then
					sngAvailable -= lcEntry.Width.Value
				ElseIf lcEntry.Width.Unit = UnitSizeEnum.Percentage Then
					sngAvailable -= lcEntry.Width.GetSize(lpNewParams)
				Else
					intCount += 1
				End If
			Next
			For Each lcEntry As LayoutGridCell In m_lstCells
				If lcEntry.Width.Unit = UnitSizeEnum.Pixel Then
					lstResult.Add(lcEntry.Width.Value)
				ElseIf lcEntry.Width.Unit = UnitSizeEnum.Percentage Then
					lstResult.Add(lcEntry.Width.GetSize(lpNewParams))
				Else
					lstResult.Add(sngAvailable / intCount)
				End If
			Next
			Return lstResult
		End Function

		''' <summary>
		''' Each cell outline uses the cell's margins and border width but the row's padding and
		''' border for its height, and spans the full row height so the cells of a row line up.
		''' </summary>
		Private Sub DrawBorders(gGraphics As Graphics, lpParams As LayoutParams, lstCellX As List(Of Single), lstCellWidth As List(Of Single), sngElementHeight As Single)
			Dim sngX As Single, sngY As Single, sngWidth As Single, sngHeight As Single
			For intCount As Integer = 0 To m_lstCells.Count - 1
				Dim lcCell As LayoutGridCell = m_lstCells(intCount)
				sngX = lstCellX(intCount) + lcCell.MarginLeft.GetSize(lpParams)
				sngY = lpParams.AreaStartY + lcCell.MarginTop.GetSize(lpParams)
				sngHeight = sngElementHeight +
						(PaddingTop.GetSize(lpParams) + Border * 2 + PaddingBottom.GetSize(lpParams))
				' Cells other than the last are one pixel wider, so their right edge lands on the
				' next cell's left edge and adjacent borders share a line.
				sngWidth = lstCellWidth(intCount) - (lcCell.MarginLeft.GetSize(lpParams) + lcCell.MarginRight.GetSize(lpParams)) + If(intCount < m_lstCells.Count - 1, 1, 0)
				DrawBorder(gGraphics, New Rectangle(sngX, sngY, sngWidth, sngHeight), lcCell.Border)
			Next
		End Sub

		''' <summary>
		''' Draws nested one-pixel outlines as EndElement does; a width of zero draws nothing.
		''' </summary>
		Private Sub DrawBorder(gGraphics As Graphics, rRect As Rectangle, intWidth As Integer)
			For intCount As Integer = 0 To intWidth - 1
				gGraphics.DrawRectangle(Pens.Black, New Rectangle(rRect.X + intCount, rRect.Y + intCount, rRect.Width - intCount * 2 - 1, rRect.Height - intCount * 2 - 1))
			Next
		End Sub

	End Class

	''' <summary>
	''' A table cell whose width defaults to unspecified, so cells without a width attribute share
	''' the row's leftover space.
	''' </summary>
	Private Class LayoutGridCell
		Inherits LayoutElement

#Region "Properties"
		Public ReadOnly Property Parent() As LayoutGridRow
			Get
				Return _Parent
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _Parent As LayoutGridRow

		Public ReadOnly Property Content() As LayoutElement()
			Get
				Return m_lstContent.ToArray()
			End Get
		End Property
		Private m_lstContent As List(Of LayoutElement) = New List(Of LayoutElement)
#End Region

		Public Sub New(xeEntry As XElement, lgrParent As LayoutGridRow)
			_Parent = lgrParent
			m_usWidth = UnitSize.Unspecified
			For Each xnEntry As XNode In xeEntry.Nodes()
				If TypeOf xnEntry Is XElement Then
					m_lstContent.Add(LayoutElement.Load(CType(xnEntry, XElement)))
				ElseIf TypeOf xnEntry Is XText Then
					m_lstContent.Add(New LayoutText(CType(xnEntry, XText).Value))
				End If
			Next
		End Sub

		''' <summary>
		''' Children draw straight into the params the row created, so their cursor advance is what
		''' the row reads as the cell height.
		''' </summary>
		Public Overrides Sub Draw(gGraphics As Graphics, lpParams As LayoutParams, dicSource As Dictionary(Of String, Object))
			For Each leEntry As LayoutElement In m_lstContent
				leEntry.Draw(gGraphics, lpParams, dicSource)
			Next
		End Sub
	End Class
#End Region

#Region "Methods"
	''' <summary>
	''' Packs a transaction into the dictionary shape Render expects; these keys are the names that
	''' source attributes in a layout can use.
	''' </summary>
	Public Shared Function GetDataFromTransaction(tTransaction As Transaction, strStoreName As String) As Dictionary(Of String, Object)
		Dim dicResult As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
		dicResult.Add("TransactionID", tTransaction.TransactionID)
		dicResult.Add("TransactionTimestamp", tTransaction.TransactionTimestamp)
		dicResult.Add("Expiry", tTransaction.Expiry)
		dicResult.Add("Amount", tTransaction.Amount)
		dicResult.Add("Token", tTransaction.Token)
		dicResult.Add("PointsEarned", tTransaction.PointsEarned)
		dicResult.Add("PointsSpent", tTransaction.PointsSpent)
		dicResult.Add("StoreName", strStoreName)
		Return dicResult
	End Function

	''' <summary>
	''' Loads the template files first, because the layout itself is read from among them by name.
	''' </summary>
	Public Sub New(strLayoutFile As String)
		LoadResources()
		LoadLayout(strLayoutFile)
	End Sub

	''' <summary>
	''' Used by LoadFromString, which leaves the file dictionary empty until Render fills it.
	''' </summary>
	Private Sub New()
	End Sub

	''' <summary>
	''' Whitespace-only text nodes are dropped while parsing, so indentation does not turn into text
	''' elements.
	''' </summary>
	Public Shared Function LoadFromString(strLayout As String) As RennoVelLayout
		Dim xdDocument As XDocument
		Dim xrsSettings As XmlReaderSettings = New XmlReaderSettings
		Dim laResult As RennoVelLayout = New RennoVelLayout
		xrsSettings.IgnoreWhitespace = True
		Using srString As StringReader = New StringReader(strLayout)
			Using xrReader As XmlReader = XmlReader.Create(srString, xrsSettings)
				xdDocument = XDocument.Load(xrReader)
			End Using
		End Using

		laResult.LoadLayout(xdDocument)
		Return laResult
	End Function

	''' <summary>
	''' Looks the layout up by lower-cased name among the loaded template files and throws when it
	''' is absent; any previous elements are cleared first.
	''' </summary>
	Private Sub LoadLayout(strFileEntryName As String)
		Dim xdDocument As XDocument
		Dim xrsSettings As XmlReaderSettings = New XmlReaderSettings
		xrsSettings.IgnoreWhitespace = True
		m_lstElements.Clear()
		If m_dicFiles.ContainsKey(strFileEntryName.ToLower()) Then
			Using msLayout As MemoryStream = New MemoryStream(m_dicFiles(strFileEntryName.ToLower))
				Using xrReader As XmlReader = XmlReader.Create(msLayout, xrsSettings)
					xdDocument = XDocument.Load(xrReader)
				End Using
			End Using

			For Each xnEntry As XNode In xdDocument.Root.Nodes()
				If TypeOf xnEntry Is XElement Then
					m_lstElements.Add(LayoutElement.Load(CType(xnEntry, XElement)))
				ElseIf TypeOf xnEntry Is XText Then
					' Text directly under the root is kept only if it contains something other
					' than spaces, tabs or line breaks.
					If CType(xnEntry, XText).Value.Trim(" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf).Length > 0 Then m_lstElements.Add(New LayoutText(CType(xnEntry, XText).Value))
				End If
			Next
		Else
			Throw New Exception("File """ + strFileEntryName + """ not found.")
		End If
	End Sub

	Private Sub LoadLayout(xdDocument As XDocument)
		m_lstElements.Clear()
		For Each xnEntry As XNode In xdDocument.Root.Nodes()
			If TypeOf xnEntry Is XElement Then
				m_lstElements.Add(LayoutElement.Load(CType(xnEntry, XElement)))
			ElseIf TypeOf xnEntry Is XText Then
				If CType(xnEntry, XText).Value.Trim(" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf).Length > 0 Then m_lstElements.Add(New LayoutText(CType(xnEntry, XText).Value))
			End If
		Next
	End Sub

	''' <summary>
	''' Copies every template file into memory under its lower-cased name; when names differ only in
	''' case, the last one read is kept.
	''' </summary>
	Private Sub LoadResources()
		m_dicFiles.Clear()
		For Each strFileName As String In TemplateFiles.GetFileNames()
			Dim objBin As Byte()
			Using msFileData As MemoryStream = TemplateFiles.Load(strFileName)
				objBin = msFileData.ToArray()
			End Using
			If m_dicFiles.ContainsKey(strFileName.ToLower) Then
				m_dicFiles(strFileName.ToLower) = objBin
			Else
				m_dicFiles.Add(strFileName.ToLower, objBin)
			End If
		Next
	End Sub

	''' <summary>
	''' Reloads the template files, then draws twice: the first pass only serves to move the cursor
	''' to the bottom and learn the height, and the second draws on a white bitmap of that height.
	''' Fonts scale with the width, so a width of 384 gives a base of 384 / 512 * 16 = 12.
	''' </summary>
	Public Function Render(sngWidth As Single, dicSource As Dictionary(Of String, Object)) As Bitmap
		LoadResources()
		Dim sngFontSizeBase As Single = sngWidth / 512 * 16
		Dim intHeight As Integer
		Using bTarget As Bitmap = New Bitmap(CInt(Math.Ceiling(sngWidth)), 1, PixelFormat.Format24bppRgb)
			Using gGraphics As Graphics = Graphics.FromImage(bTarget)
				Dim lpParams As LayoutParams = New LayoutParams(sngWidth, sngFontSizeBase, DebugView, Me)
				For Each leEntry As LayoutElement In m_lstElements
					leEntry.Draw(gGraphics, lpParams, dicSource)
				Next
				' An empty layout leaves the height at zero, which Bitmap rejects, so the image is at
				' least one pixel high.
				intHeight = Math.Max(1, CInt(Math.Ceiling(lpParams.AreaStartY)))
			End Using
		End Using

		' Fresh params are needed here, because the first pass has already moved its cursor to the
		' bottom.
		Dim bmResult As Bitmap = New Bitmap(CInt(Math.Ceiling(sngWidth)), intHeight, PixelFormat.Format24bppRgb)
		Using gGraphics As Graphics = Graphics.FromImage(bmResult)
			gGraphics.Clear(Color.White)

			Dim lpParams As LayoutParams = New LayoutParams(sngWidth, sngFontSizeBase, DebugView, Me)
			For Each leEntry As LayoutElement In m_lstElements
				leEntry.Draw(gGraphics, lpParams, dicSource)
			Next
		End Using
		Return bmResult
	End Function

	''' <summary>
	''' Each call returns a new stream over the stored bytes, so the caller can dispose it without
	''' affecting later lookups.
	''' </summary>
	Private Function GetTemplateFile(strFileName As String) As MemoryStream
		If m_dicFiles.ContainsKey(strFileName.ToLower()) Then
			Return New MemoryStream(m_dicFiles(strFileName.ToLower()))
		Else
			Throw New Exception("File """ + strFileName + """ not found.")
		End If
	End Function
#End Region
End Class
