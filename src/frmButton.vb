Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.ComponentModel

''' <summary>
''' Borderless 64x64 always-on-top button form. A left click without movement raises
''' CommandDoTender, and a left drag moves the form. A right click or a held left press opens the
''' context menu.
''' </summary>
Public Class frmButton
	''' <summary>
	''' Pixels the pointer must move on either axis after a left press before the press becomes a
	''' drag; e.g. from (10,10) to (14,13) stays a press, while (15,10) starts a drag.
	''' </summary>
	Private Const DRAG_START_DISTANCE As Integer = 5
	Private m_intDownPosX As Integer
	Private m_intDownPosY As Integer
	Private m_blnMouseDown As Boolean
	Private m_blnDragging As Boolean

	Private WithEvents m_auUpdate As AutoUpdate

	Public Event CommandDoTender(ByVal sender As Object, ByVal e As EventArgs)
	Public Event CommandDoAbout(ByVal sender As Object, ByVal e As EventArgs)
	Public Event CommandDoSettings(ByVal sender As Object, ByVal e As EventArgs)

	Private Sub frmButton_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
		Me.Size = New Size(64, 64)
		' Restores the position that MouseUp saves after every left release.
		Me.Location = New Point(Settings.ButtonPosX, Settings.ButtonPosY)
		' This first call also decides, once, which rendering path SetButtonBitmap uses from then
		' on.
		SetButtonBitmap(My.Resources.Button)
		' SWP_NOSIZE Or SWP_NOMOVE
		Win32.SetWindowPos(Me.Handle(), Win32.HWND_TOPMOST, 0, 0, 0, 0, 3UI)

		m_auUpdate = New AutoUpdate("http://updates.example/cosu/AdvanceInstaller/RennoVel Pos/update.txt", UPDATE_EXE_FILE)
		' The result arrives through m_auUpdate_UpdateAvailable, which asks the user before
		' installing.
		m_auUpdate.StartUpdateCheck()
	End Sub

	Private Sub m_auUpdate_UpdateAvailable(ByVal sender As Object, ByVal e As RennoVel.AutoUpdate.UpdateAvailableEventArgs) Handles m_auUpdate.UpdateAvailable
		Dim drResult As DialogResult = MessageBox.Show(Me, "An update is available. Do you want to install it?", "Rennovel Update", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
		If drResult = DialogResult.Yes Then
			m_auUpdate.InstallUpdate()
			Me.Close()
		End If
	End Sub

	Private Sub frmButton_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
		' The pressed image and the long-press timer both start here, so MouseUp, a drag or the
		' timer tick must each undo them.
		If (e.Button And MouseButtons.Left) <> 0 Then
			m_intDownPosX = e.X
			m_intDownPosY = e.Y
			m_blnMouseDown = True
			SetButtonBitmap(My.Resources.Button_Pressed)
			timLongPressTimer.Enabled = True
		End If
	End Sub

	Private Sub frmButton_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
		' Once the threshold is crossed, drag mode restores the normal image and stops the
		' long-press timer so the menu cannot open mid-drag.
		If m_blnMouseDown And Not m_blnDragging Then
			If Math.Abs(e.X - m_intDownPosX) >= DRAG_START_DISTANCE OrElse _
			Math.Abs(e.Y - m_intDownPosY) >= DRAG_START_DISTANCE Then
				m_blnDragging = True
				SetButtonBitmap(My.Resources.Button)
				timLongPressTimer.Enabled = False
			End If
		End If

		If m_blnDragging Then
			' e.X and e.Y are client coordinates and the form moves with the pointer, so adding
			' the offset from the press point keeps the grabbed spot under the cursor.
			Me.Location = New Point(Me.Location.X + e.X - m_intDownPosX, Me.Location.Y + e.Y - m_intDownPosY)
		End If
	End Sub

	Private Sub frmButton_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
		If (e.Button And MouseButtons.Left) <> 0 Then

			timLongPressTimer.Enabled = False
			' A release counts as a click only if the press was not turned into a drag and was not
			' already consumed by the timer tick, which clears m_blnMouseDown.
			If m_blnMouseDown AndAlso Not m_blnDragging Then
				RaiseEvent CommandDoTender(Me, EventArgs.Empty)
			End If

			m_blnMouseDown = False
			m_blnDragging = False
			SetButtonBitmap(My.Resources.Button)

			' Saved on every left release, including a plain click that did not move the form.
			Settings.ButtonPosX = Me.Location.X
			Settings.ButtonPosY = Me.Location.Y
			Settings.SaveSettings()

		ElseIf (e.Button And MouseButtons.Right) <> 0 Then
			If Not m_blnDragging Then
				cmsContextMenu.Show(Me, New Point(e.X, e.Y))
			End If
		End If
	End Sub

	Private Sub timLongPressTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timLongPressTimer.Tick
		' Clearing the press state here keeps the later MouseUp from also raising CommandDoTender;
		' the menu opens at the original press point.
		timLongPressTimer.Enabled = False
		m_blnMouseDown = False
		m_blnDragging = False
		SetButtonBitmap(My.Resources.Button)
		cmsContextMenu.Show(Me, New Point(Me.m_intDownPosX, Me.m_intDownPosY))
	End Sub

	Private Sub mnuSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSettings.Click
		RaiseEvent CommandDoSettings(Me, EventArgs.Empty)
	End Sub

	Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
		RaiseEvent CommandDoAbout(Me, EventArgs.Empty)
	End Sub

	Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click
		Dim drResult As DialogResult = MessageBox.Show(Me, "Are you sure you want to exit Rennovel?", "Exit Rennovel", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
		If drResult = DialogResult.Yes Then
			Application.Exit()
		End If
	End Sub

	''' <summary>
	''' Both flags stay False until SetButtonBitmap first runs; afterwards they cache whether the
	''' layered path worked.
	''' </summary>
	Private m_blnLayeredWindowsTested As Boolean
	Private m_blnLayeredWindowsSupported As Boolean
	''' <summary>
	''' Only the first call attempts layered rendering. Later calls reuse the cached outcome, so a
	''' failed layered path is never retried and the color-keyed fallback is used instead.
	''' </summary>
	Private Sub SetButtonBitmap(ByVal bBitmap As Bitmap)
		If m_blnLayeredWindowsTested Then
			If m_blnLayeredWindowsSupported Then
				SetBitmapAsLayeredWindow(bBitmap)
			Else
				SetBitmapAsTransparentBackground(bBitmap)
			End If
		Else
			m_blnLayeredWindowsTested = True
			If SetBitmapAsLayeredWindow(bBitmap) Then
				m_blnLayeredWindowsSupported = True
			Else
				SetBitmapAsTransparentBackground(bBitmap)
			End If
		End If
	End Sub

	''' <summary>
	''' Sets the layered extended style at window creation, which UpdateLayeredWindow needs.
	''' </summary>
	Protected Overrides ReadOnly Property CreateParams() As CreateParams
		Get
			Dim cpResult As CreateParams = MyBase.CreateParams
			' WS_EX_LAYERED
			cpResult.ExStyle = cpResult.ExStyle Or &H80000
			Return cpResult
		End Get
	End Property

	''' <summary>
	''' Flattens 32-bit ARGB to 24-bit RGB. Pixels with alpha below 128 become the TransparencyKey
	''' colour; the rest keep their colour without alpha.
	''' </summary>
	Private Sub SetBitmapAsTransparentBackground(ByVal bBitmap As Bitmap)

		Dim bitmapOld As Bitmap = CType(Me.BackgroundImage, Bitmap)

		Dim bitmapDest As New Bitmap(bBitmap.Width, bBitmap.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

		Dim bdReadSrc As BitmapData = bBitmap.LockBits(New Rectangle(0, 0, bBitmap.Width, bBitmap.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
		Dim bdWriteDest As BitmapData = bitmapDest.LockBits(New Rectangle(0, 0, bBitmap.Width, bBitmap.Height), ImageLockMode.WriteOnly, PixelFormat.Format24bppRgb)

		Dim iX As Integer
		Dim iY As Integer

		Dim iSrc As Integer
		Dim iDst As Integer

		' Sized by stride because each row may be padded past Width times bytes per pixel.
		Dim bytesSrc As Byte() = New Byte(bBitmap.Height * bdReadSrc.Stride - 1) {}
		Dim bytesDest As Byte() = New Byte(bBitmap.Height * bdWriteDest.Stride - 1) {}

		Marshal.Copy(bdReadSrc.Scan0, bytesSrc, 0, bBitmap.Height * bdReadSrc.Stride)

		For iY = 0 To bBitmap.Height - 1
			iSrc = iY * bdReadSrc.Stride
			iDst = iY * bdWriteDest.Stride

			For iX = 0 To bBitmap.Width - 1

				' In locked 32bpp ARGB data the bytes run B, G, R, A, so offset 3 is alpha; e.g.
				' alpha 127 becomes transparent, while 128 keeps the pixel.
				If bytesSrc(iSrc + 3) < 128 Then
					' Written in B, G, R order, matching the key colour set below.
					bytesDest(iDst + 0) = &HFF
					bytesDest(iDst + 1) = &H0
					bytesDest(iDst + 2) = &HFF
				Else
					bytesDest(iDst + 0) = bytesSrc(iSrc + 0)
					bytesDest(iDst + 1) = bytesSrc(iSrc + 1)
					bytesDest(iDst + 2) = bytesSrc(iSrc + 2)
				End If

				iSrc = iSrc + 4
				iDst = iDst + 3
			Next
		Next

		Marshal.Copy(bytesDest, 0, bdWriteDest.Scan0, bBitmap.Height * bdWriteDest.Stride)
		bitmapDest.UnlockBits(bdWriteDest)
		bBitmap.UnlockBits(bdReadSrc)

		' The old image is disposed only after the new one is assigned, so the form never paints a
		' disposed bitmap.
		Me.BackgroundImage = bitmapDest
		Me.TransparencyKey = Color.FromArgb(255, 0, 255)

		If bitmapOld IsNot Nothing Then
			bitmapOld.Dispose()
			bitmapOld = Nothing
		End If

	End Sub

	''' <summary>
	''' Returns False on an API failure or any exception, which makes SetButtonBitmap fall back to
	''' the colour-key path.
	''' </summary>
	Private Function SetBitmapAsLayeredWindow(ByVal bBitmap As Bitmap) As Boolean
		Dim screenDc As IntPtr
		Dim inMemoryDc As IntPtr
		Dim hBitmap As IntPtr = IntPtr.Zero
		Dim oldBitmap As IntPtr = IntPtr.Zero

		Try
			screenDc = Win32.GetDC(IntPtr.Zero)
			inMemoryDc = Win32.CreateCompatibleDC(screenDc)
			' A fully transparent background colour keeps the bitmap's alpha in the HBITMAP.
			hBitmap = bBitmap.GetHbitmap(Color.FromArgb(0))
			oldBitmap = Win32.SelectObject(inMemoryDc, hBitmap)
			Dim newSize As New Win32.SIZE(bBitmap.Width, bBitmap.Height)
			Dim sourceLocation As New Win32.POINT(0, 0)
			Dim newLocation As New Win32.POINT(Me.Left, Me.Top)
			Dim blend As New Win32.BLENDFUNCTION()
			' AC_SRC_OVER
			blend.BlendOp = 0
			blend.BlendFlags = 0
			' Full constant alpha leaves transparency to the per-pixel alpha alone.
			blend.SourceConstantAlpha = 255
			' AC_SRC_ALPHA
			blend.AlphaFormat = 1
			' ULW_ALPHA
			If Not Win32.UpdateLayeredWindow(Me.Handle(), screenDc, newLocation, newSize, inMemoryDc, sourceLocation, 0, _
				blend, 2) Then Return False

			Return True
		Catch ex As System.Exception
			Return False
		Finally
			' Cleanup runs on success, failure and exception. The previous object is selected back
			' into the DC before hBitmap is deleted, so a selected bitmap is never deleted.
			Win32.ReleaseDC(IntPtr.Zero, screenDc)
			If hBitmap <> IntPtr.Zero Then
				Win32.SelectObject(inMemoryDc, oldBitmap)
				Win32.DeleteObject(hBitmap)
			End If
			Win32.DeleteDC(inMemoryDc)
		End Try

	End Function
End Class
