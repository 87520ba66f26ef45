' Scales a Windows Forms form and its top-level controls as the screen or window size changes,
' working in VB6 twips through the compatibility conversions. SetFormSize or ResetScreenResolution
' computes per-axis factors from the screen size and passes them to ResizeForResolution, which
' scales each control's bounds. ResizeForm reuses that routine on user resizes and then calls
' ResizeTabControl. Module fields carry state between calls: the last form size in pfrmSize, the
' last screen size in pintXpixels/pintYpixels, and two flags. A separate path captures each
' control's bounds as fractions of the form (InitialFormSize) and reapplies them (NewFormSize).
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module modResize
	
	'--- GetDC:
	Private Const WU_LOGPIXELSX As Long = 88
	Private Const WU_LOGPIXELSY As Long = 90
	
	Public Declare Function GetDesktopWindow Lib "User32" () As Integer
	Public Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer
	Public Declare Function ReleaseDC Lib "user32" (ByVal hwnd As Integer, ByVal hdc As Integer) As Integer
	
	Public Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer
	Public Declare Function GetWindowRect Lib "User32" (ByVal hWnd As Integer, ByRef rectangle As RECT) As Integer
	''' <summary>
	''' Field order matches the Win32 RECT that GetWindowRect fills: left, top, right, bottom.
	''' </summary>
	Public Structure RECT
		Dim x1 As Integer
		Dim y1 As Integer
		Dim x2 As Integer
		Dim y2 As Integer
	End Structure
	
	Public Structure FRMSIZE
		Dim Height As Integer
		Dim Width As Integer
	End Structure
	
	''' <summary>
	''' Filled by InitialFormSize as fractions of the form's twip width or height, not absolute
	''' sizes.
	''' </summary>
	Public Structure ut_Controls
		Dim Top As Double
		Dim Left_Renamed As Double
		Dim Height As Double
		Dim Width As Double
		Dim FontSize As Double
	End Structure
	
	''' <summary>
	''' Form bounds in twips.
	''' </summary>
	Public Structure ut_Form
		Dim Top As Integer
		Dim Left_Renamed As Integer
		Dim Height As Integer
		Dim Width As Integer
	End Structure
	
	''' <summary>
	''' Form size in twips after the last scaling pass; ResizeForm divides the current size by it to
	''' get its factors.
	''' </summary>
	Public pfrmSize As FRMSIZE
	
	''' <summary>
	''' Screen pixel size parsed from GetScreenResolution; Short caps each axis at 32767.
	''' </summary>
	Private mintDesignResX As Short
	Private mintDesignResY As Short
	
	Public pintXtwips As Short
	Public pintYtwips As Short
	
	''' <summary>
	''' Primary screen size in pixels from the last SetFormSize or ResetScreenResolution; the next
	''' reset uses it as the old size.
	''' </summary>
	Public pintXpixels As Short
	Public pintYpixels As Short
	
	''' <summary>
	''' When True, ResizeForResolution scales the form's own bounds as well as its controls.
	''' </summary>
	Public pblnReposForm As Boolean
	''' <summary>
	''' False until ResizeForm's first call, which only sets it, so that call does no scaling.
	''' </summary>
	Public pblnDoResize As Boolean
	
	''' <summary>
	''' Converts twips to screen pixels by the screen DC's DPI; lngDirection 0 selects X, any other
	''' value selects Y. At 96 DPI, 720 twips gives 720 / 1440 * 96 = 48 pixels.
	''' </summary>
	Public Function ConvertTwipsToPixels(ByVal lngTwips As Long, ByVal lngDirection As Long) As Long
		Dim lngHdc As Long
		Dim lngPixels_Renamed As Long
		
		lngHdc = GetDC(0)
		
		'--- Get pixels per logical inch of screen.
		If lngDirection = 0 Then
			lngPixels_Renamed = GetDeviceCaps(lngHdc, WU_LOGPIXELSX)
		Else
			lngPixels_Renamed = GetDeviceCaps(lngHdc, WU_LOGPIXELSY)
		End If
		
		'--- Release the screen DC.
		lngHdc = ReleaseDC(0, lngHdc)
		
		'1440 Twips to the Inch
		ConvertTwipsToPixels = CLng(lngTwips / 1440 * lngPixels_Renamed)
	End Function
	
	''' <summary>
	''' Returns the desktop window's size as "WIDTHxHEIGHT", e.g. "1920x1080"; SetFormSize splits it
	''' on the "x".
	''' </summary>
	Public Function GetScreenResolution() As String
		Dim DesktopHwnd As Integer
		Dim Rectangle As RECT
		Dim RetVal As Integer
		
		DesktopHwnd = GetDesktopWindow
		RetVal = GetWindowRect(DesktopHwnd, Rectangle)
		GetScreenResolution = CStr(Rectangle.x2 - Rectangle.x1) & "x" & CStr(Rectangle.y2 - Rectangle.y1)
	End Function
	
	''' <summary>
	''' Each value goes pixels to twips, times the factor, back to pixels: a Left of 100 px with SFX
	''' 1.5 becomes 150 px. Only direct children of frm are touched.
	''' </summary>
	Public Sub ResizeForResolution(ByVal SFX As Single, ByVal SFY As Single, ByRef frm As System.Windows.Forms.Form)
		Dim ScaleFactor As Single
		Dim iCtl As Short
		
		ScaleFactor = (SFX + SFY) / 2
		
		' A control that rejects an assignment is skipped and the loop goes on with the next one.
		On Error Resume Next
		With frm
			For iCtl = 0 To .Controls.Count - 1
				' ComboBoxes get Left, Top and Width only; their Height is left unchanged.
				If TypeOf .Controls.Item(iCtl) Is System.Windows.Forms.ComboBox Then 'Combobox
					.Controls(iCtl).Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(.Controls(iCtl).Left) * SFX)
					.Controls(iCtl).Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(.Controls(iCtl).Top) * SFY)
					.Controls(iCtl).Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(.Controls(iCtl).Width) * SFX)
				Else
					.Controls(iCtl).SetBounds(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(.Controls(iCtl).Left) * SFX), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(.Controls(iCtl).Top) * SFY), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(.Controls(iCtl).Width) * SFX), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(.Controls(iCtl).Height) * SFY))
				End If
			Next iCtl
			If pblnReposForm = True Then
				'- Set the Form-Size:
				.SetBounds(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(.Left) * SFX), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(.Top) * SFY), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(.Width) * SFX), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(.Height) * SFY))
			End If
		End With
	End Sub
	
	
	''' <summary>
	''' The parsed desktop size and the primary screen size are both in pixels. When they match,
	''' both factors are 1 and controls keep their bounds.
	''' </summary>
	Public Sub SetFormSize(ByRef frm As System.Windows.Forms.Form)
		Dim ScaleFactorWidth_Renamed, ScaleFactorHeight_Renamed As Single
		Dim strScreenResolution As String
		
		strScreenResolution = modResize.GetScreenResolution
		
		' Everything left of the "x" is the width, everything right of it the height; a string
		' without "x" makes CShort fail.
		mintDesignResX = CShort(Left(strScreenResolution, InStr(strScreenResolution, "x") - 1))
		mintDesignResY = CShort(Mid(strScreenResolution, InStr(strScreenResolution, "x") + 1))
		
		'Cache the pixel and tiplength values:
		
		'--- Reposition and Resize the Form:
		pblnReposForm = True
		pblnDoResize = False
		pintXtwips = VB6.TwipsPerPixelX
		pintYtwips = VB6.TwipsPerPixelY
		
		'Get the Maximum Resolution from the primary screen
		pintYpixels = VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) / pintYtwips
		' Converting to twips and dividing by twips per pixel returns the screen's pixel count.
		pintXpixels = VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / pintXtwips
		
		'- Set the Form-Size:
		
		ScaleFactorWidth_Renamed = pintXpixels / mintDesignResX
		ScaleFactorHeight_Renamed = pintYpixels / mintDesignResY
		' Places the form 2880 and 1440 twips from the screen origin, sized to the full screen in
		' pixels. This runs before ResizeForResolution, so those bounds are then scaled too.
		frm.SetBounds(VB6.TwipsToPixelsX(2880), VB6.TwipsToPixelsX(1440), pintXpixels, pintYpixels)
		ResizeForResolution(ScaleFactorWidth_Renamed, ScaleFactorHeight_Renamed, frm)
		With frm
			' Baseline for ResizeForm's first real scaling pass.
			pfrmSize.Height = VB6.PixelsToTwipsY(.Height)
			pfrmSize.Width = VB6.PixelsToTwipsX(.Width)
		End With
	End Sub
	
	''' <summary>
	''' Scales by new size over old: a previous width of 1280 and a current 1920 give SFX 1.5.
	''' pintXpixels/pintYpixels must already hold the previous size from an earlier call.
	''' </summary>
	Public Sub ResetScreenResolution(ByRef frm As System.Windows.Forms.Form)
		Dim tmpScreenX As Short
		Dim tmpScreenY As Short
		
		tmpScreenX = pintXpixels
		tmpScreenY = pintYpixels
		
		'--- Reposition and Resize the Form:
		pblnReposForm = True
		pblnDoResize = False
		pintXtwips = VB6.TwipsPerPixelX
		pintYtwips = VB6.TwipsPerPixelY
		
		'Get the Maximum Resolution from the primary screen
		pintYpixels = VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) / pintYtwips
		pintXpixels = VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / pintXtwips
		
		Dim ScaleFactorWidth_Renamed As Single
		Dim ScaleFactorHeight_Renamed As Single
		ScaleFactorWidth_Renamed = pintXpixels / tmpScreenX
		ScaleFactorHeight_Renamed = pintYpixels / tmpScreenY
		ResizeForResolution(ScaleFactorWidth_Renamed, ScaleFactorHeight_Renamed, frm)
		
		pfrmSize.Height = VB6.PixelsToTwipsY(frm.Height)
		pfrmSize.Width = VB6.PixelsToTwipsX(frm.Width)
	End Sub
	
	''' <summary>
	''' Moves controls whose Left is negative to set fractions of the tab control's width, then
	''' shifts them back 75000 twips. A 9000-twip tab puts cmdPrev at 7425, ending at -67575.
	''' </summary>
	Public Sub ResizeTabControl(ByRef frm As System.Windows.Forms.Form, ByRef tabCtl As System.Windows.Forms.Control)
		Dim colCtlDelta As Collection
		Dim ctl As System.Windows.Forms.Control
		'colXループから落とす. これらのｺﾝﾄﾛｰﾙに対しては
		' FormLoad内でみずから動的にリサイズすること.
		'よって ここでは基本的にResize部分は抑止しておく
		colCtlDelta = New Collection
		' Collects the negative-Left controls before any are moved, so the last loop knows which
		' ones to shift back.
		On Error Resume Next
		For Each ctl In frm.Controls
			If VB6.PixelsToTwipsX(ctl.Left) < 0 Then
				colCtlDelta.Add(ctl)
			End If
		Next ctl
		' The tab control is hidden while the controls move and shown again at the end.
		tabCtl.Visible = False
		For Each ctl In frm.Controls
			If Not TypeOf ctl Is System.Windows.Forms.TabControl Then
				With ctl
					If VB6.PixelsToTwipsX(.Left) < 0 Then 'tabctl外に反映されるのは左寄りのもの
						If TypeOf ctl Is System.Windows.Forms.Button Then 'cmd で始まる名
							' Under Option Compare Text these name matches ignore case.
							If .Name = "cmdPrev" Then
								' BoundsSpecified.X changes only the X coordinate; the zero Y,
								' width and height are ignored.
								.SetBounds(VB6.TwipsToPixelsX((0.825 * VB6.PixelsToTwipsX(tabCtl.Width))), 0, 0, 0, System.Windows.Forms.BoundsSpecified.X)
							ElseIf .Name = "cmdNext" Then
								.SetBounds(VB6.TwipsToPixelsX((0.885 * VB6.PixelsToTwipsX(tabCtl.Width))), 0, 0, 0, System.Windows.Forms.BoundsSpecified.X)
							Else
								.SetBounds(VB6.TwipsToPixelsX((0.925 * VB6.PixelsToTwipsX(tabCtl.Width))), 0, 0, 0, System.Windows.Forms.BoundsSpecified.X)
							End If
						ElseIf TypeOf ctl Is System.Windows.Forms.ComboBox Then 'Combobox
							.SetBounds(VB6.TwipsToPixelsX((0.22 * VB6.PixelsToTwipsX(tabCtl.Width))), 0, 0, 0, System.Windows.Forms.BoundsSpecified.X)
						ElseIf .Name = "fraConvert" Then 'fra で始まる名
							.SetBounds(VB6.TwipsToPixelsX((0.475 * VB6.PixelsToTwipsX(tabCtl.Width))), 0, 0, 0, System.Windows.Forms.BoundsSpecified.X)
						Else
							.SetBounds(VB6.TwipsToPixelsX((0.03 * VB6.PixelsToTwipsX(tabCtl.Width))), 0, 0, 0, System.Windows.Forms.BoundsSpecified.X)
						End If
					End If
				End With
			End If
		Next ctl
		
		For Each ctl In colCtlDelta
			' Only collected controls that the second loop moved to a positive Left get the shift;
			' TabControls and controls still at or below zero keep their position.
			If VB6.PixelsToTwipsX(ctl.Left) > 0 Then
				ctl.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(ctl.Left) - 75000))
			End If
		Next ctl
		
		tabCtl.Visible = True
	End Sub
	
	
	''' <summary>
	''' The first call after SetFormSize or ResetScreenResolution only arms pblnDoResize. Later
	''' calls scale by current size over the last stored size: 9000 to 12000 twips wide gives 1.333.
	''' </summary>
	Public Sub ResizeForm(ByRef frm As System.Windows.Forms.Form, ByRef tabCtl As System.Windows.Forms.Control)
		
		Dim ScaleFactorWidth_Renamed As Single
		Dim ScaleFactorHeight_Renamed As Single
		If pblnDoResize = False Then
			pblnDoResize = True
		Else
			' The user has already sized the form, so only its controls are scaled.
			pblnReposForm = False
			
			With frm
				ScaleFactorWidth_Renamed = VB6.PixelsToTwipsX(.Width) / pfrmSize.Width
				ScaleFactorHeight_Renamed = VB6.PixelsToTwipsY(.Height) / pfrmSize.Height
			End With
			
			ResizeForResolution(ScaleFactorWidth_Renamed, ScaleFactorHeight_Renamed, frm)
			'- Reset the Form-Size:
			ResizeTabControl(frm, tabCtl)
			With frm
				' Stores the new size so the next factor is relative to this pass, not to the
				' first size.
				pfrmSize.Height = VB6.PixelsToTwipsY(.Height)
				pfrmSize.Width = VB6.PixelsToTwipsX(.Width)
			End With
		End If
	End Sub
	
	''' <summary>
	''' Rebuilds control bounds from the fractions InitialFormSize stored. Entry i is applied to
	''' frm.Controls(i), so the form's controls must keep the order and count they had then.
	''' </summary>
	Public Sub NewFormSize(ByRef frm As System.Windows.Forms.Form, ByRef au_Form As ut_Form, ByRef au_Controls() As ut_Controls)
		Dim iCtl As Short 'controls
		Dim Height_Renamed As Integer ' Form
		Dim i As Integer
		Dim Width_Renamed As Integer 'Form
		
		'set new sizes
		On Error GoTo L0
		
		' A total change under 10 twips in height plus width leaves everything unchanged,
		' including au_Form.
		If Math.Abs((au_Form.Height - VB6.PixelsToTwipsY(frm.Height))) + Math.Abs((au_Form.Width - VB6.PixelsToTwipsX(frm.Width))) < 10 Then
			Exit Sub
		End If
		au_Form.Height = VB6.PixelsToTwipsY(frm.Height)
		au_Form.Width = VB6.PixelsToTwipsX(frm.Width)
		
		Width_Renamed = VB6.PixelsToTwipsX(frm.Width)
		Height_Renamed = VB6.PixelsToTwipsY(frm.Height)
		
		iCtl = UBound(au_Controls)
		For i = 0 To iCtl
			' The sign of the stored Left fraction picks the branch, so controls parked at
			' negative Left are placed by the second set of rules.
			If au_Controls(i).Left_Renamed >= 0 Then 'any lb becoz categorization
				If TypeOf CObj(frm.Controls.Item(i)) Is Microsoft.VisualBasic.PowerPacks.LineShape Then
					CObj(frm.Controls(i)).x2 = au_Controls(i).Width * VB6.PixelsToTwipsX(frm.ClientRectangle.Width)
					CObj(frm.Controls(i)).y2 = au_Controls(i).Height * VB6.PixelsToTwipsY(frm.ClientRectangle.Height)
					CObj(frm.Controls(i)).y1 = (au_Controls(i).Top * Height_Renamed)
					CObj(frm.Controls(i)).x1 = au_Controls(i).Left_Renamed * frm.Left
				ElseIf TypeOf frm.Controls.Item(i) Is System.Windows.Forms.ComboBox Or TypeOf frm.Controls.Item(i) Is System.Windows.Forms.Label Then
					CObj(frm.Controls(i)).Width = VB6.TwipsToPixelsX((au_Controls(i).Width * Width_Renamed))
					CObj(frm.Controls(i)).Top = VB6.TwipsToPixelsY((au_Controls(i).Top * Height_Renamed))
					' Fraction times form width in twips: Left 0.1 on a 12000-twip form gives 1200
					' twips, 80 px at 15 twips per pixel.
					CObj(frm.Controls(i)).Left = VB6.TwipsToPixelsX((au_Controls(i).Left_Renamed * Width_Renamed))
				ElseIf TypeOf frm.Controls.Item(i) Is System.Windows.Forms.ListView Then
					'without top, otherwise you will lose the header!!!!
					CObj(frm.Controls(i)).Top = VB6.TwipsToPixelsY((au_Controls(i).Top * Height_Renamed))
					CObj(frm.Controls(i)).Left = VB6.TwipsToPixelsX((au_Controls(i).Left_Renamed * Width_Renamed))
				ElseIf TypeOf frm.Controls.Item(i) Is System.Windows.Forms.Button Or TypeOf frm.Controls.Item(i) Is System.Windows.Forms.Label Then
					CObj(frm.Controls(i)).Top = VB6.TwipsToPixelsY((au_Controls(i).Top * Height_Renamed))
					CObj(frm.Controls(i)).Left = VB6.TwipsToPixelsX((au_Controls(i).Left_Renamed * Width_Renamed))
				Else
					CObj(frm.Controls(i)).Width = VB6.TwipsToPixelsX((au_Controls(i).Width * Width_Renamed))
					CObj(frm.Controls(i)).Height = VB6.TwipsToPixelsY((au_Controls(i).Height * Height_Renamed))
					CObj(frm.Controls(i)).Top = VB6.TwipsToPixelsY((au_Controls(i).Top * Height_Renamed))
					CObj(frm.Controls(i)).Left = VB6.TwipsToPixelsX((au_Controls(i).Left_Renamed * Width_Renamed))
				End If
			Else '(lb) outside tab - different action
				If TypeOf frm.Controls.Item(i) Is System.Windows.Forms.GroupBox Then
					CObj(frm.Controls(i)).Width = VB6.TwipsToPixelsX((au_Controls(i).Width * VB6.PixelsToTwipsX(frm.ClientRectangle.Width)))
					CObj(frm.Controls(i)).Height = VB6.TwipsToPixelsY((au_Controls(i).Height * Height_Renamed))
					CObj(frm.Controls(i)).Top = VB6.TwipsToPixelsY((au_Controls(i).Top * Height_Renamed))
					' Abs makes the Left positive. A result of exactly 0 is replaced by 360 twips,
					' or by 480 twips in the next branch.
					CObj(frm.Controls(i)).Left = VB6.TwipsToPixelsX(Math.Abs(au_Controls(i).Left_Renamed * frm.Left))
					If VB6.PixelsToTwipsX(CDbl(CObj(frm.Controls.Item(i)).Left)) = 0 Then
						CObj(frm.Controls(i)).Left = VB6.TwipsToPixelsX(360)
					End If
				ElseIf Not TypeOf frm.Controls.Item(i) Is System.Windows.Forms.Button And Not TypeOf frm.Controls.Item(i) Is System.Windows.Forms.Label Then
					CObj(frm.Controls(i)).Width = VB6.TwipsToPixelsX((au_Controls(i).Width * VB6.PixelsToTwipsX(frm.ClientRectangle.Width)))
					CObj(frm.Controls(i)).Height = VB6.TwipsToPixelsY((au_Controls(i).Height * Height_Renamed))
					CObj(frm.Controls(i)).Top = VB6.TwipsToPixelsY((au_Controls(i).Top * Height_Renamed))
					CObj(frm.Controls(i)).Left = VB6.TwipsToPixelsX(Math.Abs(au_Controls(i).Left_Renamed * frm.Left))
					If VB6.PixelsToTwipsX(CDbl(CObj(frm.Controls.Item(i)).Left)) = 0 Then
						CObj(frm.Controls(i)).Left = VB6.TwipsToPixelsX(480)
					End If
				Else
					' Buttons and Labels in this branch scale against the form width, not the
					' client width.
					CObj(frm.Controls(i)).Width = VB6.TwipsToPixelsX((au_Controls(i).Width * Width_Renamed))
					CObj(frm.Controls(i)).Height = VB6.TwipsToPixelsY((au_Controls(i).Height * Height_Renamed))
					CObj(frm.Controls(i)).Top = VB6.TwipsToPixelsY((au_Controls(i).Top * Height_Renamed))
					CObj(frm.Controls(i)).Left = VB6.TwipsToPixelsX(Math.Abs(au_Controls(i).Left_Renamed * Width_Renamed))
				End If
			End If
		Next
		Exit Sub
' Any failing statement is skipped and execution goes on with the next one, so a bad control does
' not stop the pass.
L0:
		Resume Next
	End Sub
	
	
	''' <summary>
	''' Sets the form to au_Form's size at (0,0), then stores each control's bounds as fractions of
	''' that size. A Left of 900 twips on a 9000-twip-wide form is stored as 0.1.
	''' </summary>
	Public Sub InitialFormSize(ByRef frm As System.Windows.Forms.Form, ByRef au_Form As ut_Form, ByRef au_Controls() As ut_Controls)
		Dim iCtl As Short
		Dim Height_Renamed As Integer
		Dim i As Integer
		Dim Width_Renamed As Integer
		On Error GoTo L0
		Width_Renamed = au_Form.Width
		Height_Renamed = au_Form.Height
		
		frm.SetBounds(0, 0, CInt(VB6.TwipsToPixelsX(Width_Renamed)), CInt(VB6.TwipsToPixelsY(Height_Renamed)))
		
		iCtl = CShort(frm.Controls.Count - 1)
		' Resizes the array to one entry per current control, discarding earlier entries.
		ReDim au_Controls(iCtl)
		
		'set original sizes
		For i = 0 To iCtl
			au_Controls(i).Height = VB6.PixelsToTwipsY(CObj(frm.Controls(i)).Height) / Height_Renamed
			au_Controls(i).Width = VB6.PixelsToTwipsX(CObj(frm.Controls(i)).Width) / Width_Renamed
			au_Controls(i).Top = VB6.PixelsToTwipsY(CObj(frm.Controls(i)).Top) / Height_Renamed
			au_Controls(i).Left_Renamed = VB6.PixelsToTwipsX(CObj(frm.Controls(i)).Left) / Width_Renamed
			' FontSize is read late-bound; a control without it raises an error, the handler skips
			' the line and that FontSize stays 0.
			au_Controls(i).FontSize = CObj(frm.Controls(i)).FontSize / Height_Renamed
		Next
		Exit Sub
L0:
		Resume Next
	End Sub
	
	''' <summary>
	''' Stores the form's bounds in twips; InitialFormSize later uses the stored Width and Height as
	''' the form's size.
	''' </summary>
	Public Sub SaveFormSize(ByRef frm As System.Windows.Forms.Form, ByRef au_Form As ut_Form)
		Dim formTop As Integer
		Dim formLeft As Integer
		Dim formHeight As Integer
		Dim formWidth As Integer
		
		On Error GoTo L0
		formTop = VB6.PixelsToTwipsY(frm.Top)
		formLeft = VB6.PixelsToTwipsX(frm.Left)
		formHeight = VB6.PixelsToTwipsY(frm.Height)
		formWidth = VB6.PixelsToTwipsX(frm.Width)
		
		'set original sizes
		au_Form.Top = formTop
		au_Form.Left_Renamed = formLeft
		au_Form.Height = formHeight
		au_Form.Width = formWidth
		
		Exit Sub
L0:
		' Unlike the other handlers here, any error stops the copy and shows its number and
		' description.
		MsgBox("SaveFormsize() - " & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical, "PTS")
	End Sub
End Module
