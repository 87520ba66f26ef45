Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	'---Copied from Report Section category of reportprops.d
	'---For report
	Private Const RPT_VERSION As Integer = 393216 '---Version of report = 6
	
	Public Sub SetupVBReport()
		'This subroutine will write the code
		'to the Visual Basic window (form) and
		'setup the .frm structure for a report.
		'This includes:
		'VERSION control info.
		'Properties for the .frm
		'Contained Section properties
		'Code structure for the Error Handler
		
		Dim lngReportMargin As Short '---As locally scoped variable in a sub, must be initiated before use
		Dim lngSpecialEffect As Short '---As locally scoped variable in a sub, must be initiated before use
		Dim lngErrNumber As Integer '---As locally scoped variable in a sub, must be initiated before use
		
		On Error GoTo ERR_SetupVBReport
		
		'---Get the appropriate object variable
		With mrptCurr
			
			'---Reset variables
			mintFrmHdr = 0
			mintFrmPgHdr = 0
			mintFrmDetail = 0
			mintFrmPgFtr = 0
			mintFrmFooter = 0
			mintGroupLevel1Hdr = 0
			mintGroupLevel2Hdr = 0
			mintGroupLevel3Hdr = 0
			mintGroupLevel4Hdr = 0
			mintGroupLevel1Ftr = 0
			mintGroupLevel2Ftr = 0
			mintGroupLevel3Ftr = 0
			mintGroupLevel4Ftr = 0
			
			mintFrmHdr = .Section(Microsoft.Office.Interop.Access.AcSection.acHeader).Height
			mintFrmPgHdr = .Section(Microsoft.Office.Interop.Access.AcSection.acPageHeader).Height
			mintGroupLevel1Hdr = .Section(Microsoft.Office.Interop.Access.AcSection.acGroupLevel1Header).Height
			mintGroupLevel2Hdr = .Section(Microsoft.Office.Interop.Access.AcSection.acGroupLevel2Header).Height
			mintGroupLevel3Hdr = .Section(9).Height
			mintGroupLevel4Hdr = .Section(11).Height
			mintFrmDetail = .Section(Microsoft.Office.Interop.Access.AcSection.acDetail).Height
			mintGroupLevel1Ftr = .Section(Microsoft.Office.Interop.Access.AcSection.acGroupLevel1Footer).Height
			mintGroupLevel2Ftr = .Section(Microsoft.Office.Interop.Access.AcSection.acGroupLevel2Footer).Height
			mintGroupLevel3Ftr = .Section(10).Height
			mintGroupLevel4Ftr = .Section(12).Height
			mintFrmPgFtr = .Section(Microsoft.Office.Interop.Access.AcSection.acPageFooter).Height
			mintFrmFooter = .Section(Microsoft.Office.Interop.Access.AcSection.acFooter).Height
			' Sum of all section heights plus 120 extra. With a 1440 header, a 5760 detail and
			' nothing else, this gives 7320. A total over 32767 raises error 6 in the
			' conversion to Short.
			mlngObjHeight = CShort(mintFrmHdr + mintFrmPgHdr + mintGroupLevel1Hdr + mintGroupLevel2Hdr + mintGroupLevel3Hdr + mintGroupLevel4Hdr + mintFrmDetail + mintGroupLevel1Ftr + mintGroupLevel2Ftr + mintGroupLevel3Ftr + mintGroupLevel4Ftr + mintFrmPgFtr + mintFrmFooter + 120)
			' The window height never exceeds 11520. This also applies after the overflow handler
			' sets 32767, because Resume Next returns here.
			If mlngObjHeight > 11520 Then
				mlngObjHeight = 11520
			End If
			
			'---Write the VB Form code
			PrintLine(1, "VERSION 5.00")
			PrintLine(1, "Begin {78E93846-85FD-11D0-8487-00A0C90DC8A9} " & mstrConvName)
			' Effects 0 and 1 pass through unchanged. Any value of 2 or more becomes 1.
			lngSpecialEffect = IIf(.Section(Microsoft.Office.Interop.Access.AcSection.acDetail).SpecialEffect >= 2, 1, .Section(Microsoft.Office.Interop.Access.AcSection.acDetail).SpecialEffect)
			PrintLine(1, "   BorderStyle   = " & .BorderStyle)
			' A blank or all-space caption is written as it stands. Otherwise the trimmed caption
			' goes through CheckObjProp. The same value is written again as Title.
			mstrObjProp = IIf(Len(Trim(.Caption)) <> 0, CheckObjProp(Trim(.Caption)), .Caption)
			PrintLine(1, "   Caption         = """ & mstrObjProp & """")
			PrintLine(1, "   ClientHeight    = " & mlngObjHeight)
			PrintLine(1, "   ClientLeft      = " & 60)
			PrintLine(1, "   ClientTop       = " & 345)
			' The client width is capped at 15360, while the report width below is capped at
			' 11520.
			PrintLine(1, "   ClientWidth     = " & IIf(.Width > 15360, 15360S, .Width))
			PrintLine(1, "   _Version        = " & RPT_VERSION)
			PrintLine(1, "   ReportWidth     = " & IIf(.Width > 11520, 11520S, .Width))
			
			PrintLine(1, "   BeginProperty Font")
			PrintLine(1, "      Name          = """ & .FontName & """")
			PrintLine(1, "      Size          = " & .FontSize)
			PrintLine(1, "      Weight        = " & (.FontWeight))
			' Any nonzero Access value counts as true and is written as -1.
			PrintLine(1, "      Underline     = " & IIf(.FontUnderline <> 0, "-1   'True", "0   'False"))
			PrintLine(1, "      Italic        = " & IIf(.FontItalic <> 0, "-1  'True", "0   'False"))
			PrintLine(1, "   EndProperty")
			
			PrintLine(1, "   GridX         = " & CStr(.GridX))
			PrintLine(1, "   GridY         = " & CStr(.GridY))
			' One margin value is used for all four sides.
			lngReportMargin = GetReportMargin(mrptCurr)
			PrintLine(1, "   LeftMargin    = " & lngReportMargin)
			PrintLine(1, "   RightMargin   = " & lngReportMargin)
			PrintLine(1, "   TopMargin     = " & lngReportMargin)
			PrintLine(1, "   BottomMargin  = " & lngReportMargin)
			PrintLine(1, "   Title         = """ & mstrObjProp & """")
			
		End With
		
		Exit Sub
		
ERR_SetupVBReport: 
		
		lngErrNumber = Err.Number '---Store the error number to decipher in the Select Case below
		
		Select Case Err.Number
			Case 6 'Overflow
				' When the overflow came from the sum, the cap that follows reduces this to 11520.
				mlngObjHeight = 32767
				'The user window can't be more than this
				'or project error
			Case 9, 438, 2186, 2452, 2455, 2462, 2464, 2465, 2467
				'Error 9 - 'The Report object wasn't active to get the height. Ignore this one.
				'Error 438 - 'The user tried to access the Parent collection Min property, and it wasn't there - ignore it.
				'Error 2186 - Can't get the .GroupInterval property for the FooterX due to the fact there is no .GroupHeader or .GroupFooter to set
				'The rest of these are for section property checks
				'2452 - MoveLayout not applicable to ...
				'2455 - Width property not applicable to ...
				'2462 - Section property not set to true. ....
				'2464 - Command not applicable to ....
				'2465 - CanShrink property not set to True for ....
				'2467 - Command not applicable to ....
			Case Else
				MsgBox("SetupVBReport() - Error #" & Err.Number & vbNewLine & ErrorToString(), MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Access to Visual Basic .NET Object Converter (Eval)")
		End Select
		
		' Execution continues at the statement after the failing one. Ignored errors therefore
		' leave that step's value unchanged and the rest of the header is still written.
		Resume Next
		
	End Sub
	
End Class
