' Writes the text of converted Access controls to output file number 3, as an Adodc property block
' or as designer-style VB.NET statements for subforms and data-sheet forms. Every routine reads
' and writes shared form-level state: mstrObjName names the control being written, and the subform
' routines take their sizes from mintSubFormWidth and mintSubFormHeight. PrintFormAsSheet drives
' the sheet path, setting mstrObjName for each control before GetControlProps runs, then writing
' the grid view properties once after the loop.
Imports office = Microsoft.Office.Core
Imports Access = Microsoft.Office.Interop.Access
Imports vb = Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Security

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
#Region "Variable Declarations"
	
#End Region
	
#Region "Printing Sections"
	
	Sub PrintADODataCtlProps(ByRef mctlCurr As Object)
		Err.Clear()
		' With Resume Next, a property the control lacks makes its whole PrintLine statement fail
		' and be skipped, so that line is left out of the block.
		On Error Resume Next
		
		With mctlCurr
			PrintLine(3, "   Begin MSAdodcLib.Adodc " & mstrObjName)
			PrintLine(3, "      Appearance        = " & .Appearance)
			' True and False are written as -1 and 0.
			PrintLine(3, "      Enabled           = " & IIf(.Enabled, "-1", "0"))
			PrintLine(3, "      BackColor         = " & .BackColor)
			PrintLine(3, "      BOFAction         = " & .BOFAction)
			PrintLine(3, "      EOFAction         = " & .EOFAction)
			' IIf evaluates both branches, so CheckObjProp runs even for a blank caption. Its
			' result is used only when the caption has non-space text; otherwise the raw caption
			' is written.
			mstrObjProp = IIf(Len(Trim(.Caption)), CheckObjProp(.Caption), .Caption)
			PrintLine(3, "      Caption           = """ & mstrObjProp & """")
			PrintLine(3, "      CacheSize         = " & .CacheSize)
			PrintLine(3, "      CommandTimeout    = " & .CommandTimeout)
			PrintLine(3, "      CommandType       = " & .CommandType)
			PrintLine(3, "      Connect           = """ & Trim(.ConnectionString) & """")
			PrintLine(3, "      ConnectMode       = " & .ConnectMode)
			PrintLine(3, "      ConnectionTimeout = " & .ConnectionTimeout)
			PrintLine(3, "      CursorLocation    = " & .CursorLocation)
			PrintLine(3, "      CursorType        = " & .CursorType)
			PrintLine(3, "      ForeColor         = " & .ForeColor)
			PrintLine(3, "      Height            = " & .Height)
			PrintLine(3, "      HelpContextID     = " & .HelpContextID)
			PrintLine(3, "      Left              = " & GetControlLeft(mctlCurr))
			PrintLine(3, "      LockType          = " & .LockType)
			PrintLine(3, "      MaxRecords        = " & .MaxRecords)
			PrintLine(3, "      Orientation       = " & .Orientation)
			PrintLine(3, "      OLEDBString       = """ & Trim(.OLEDBString) & """")
			PrintLine(3, "      OLEDBFile         = """ & Trim(.OLEDBFile) & """")
			PrintLine(3, "      Password          = """ & Trim(.Password) & """")
			PrintLine(3, "      RecordSource      = """ & Trim(.RecordSource) & """")
			PrintLine(3, "      TabIndex          = " & .TabIndex)
			PrintLine(3, "      TabStop           = " & IIf(.TabStop, "-1", "0"))
			mstrObjProp = IIf(Len(Trim(.Tag)), CheckObjProp(.Tag), .Tag)
			PrintLine(3, "      Tag               = """ & mstrObjProp & """")
			mstrObjProp = IIf(Len(Trim(.ToolTipText)), CheckObjProp(.ToolTipText), .ToolTipText)
			PrintLine(3, "      ToolTipText       = """ & mstrObjProp & """")
			PrintLine(3, "      Top               = " & .Top)
			PrintLine(3, "      UserName          = """ & Trim(.UserName) & """")
			PrintLine(3, "      Visible           = " & IIf(.Visible, "-1", "0"))
			PrintLine(3, "      Width             = " & .Width)
			PrintLine(3, "   End   '" & mstrObjName)
		End With
		
	End Sub
	
	Sub PrintSubFormProps(ByRef mctlCurr As Object)
		
		Dim lngLeft, lngTop As Short
		
		lngLeft = 0
		lngTop = 0
		
		Err.Clear()
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			' Inside a tab control, the left edge is shifted by HIDN_LEFT plus 120, less the tab's
			' own left.
			lngLeft = IIf(Not mblnInTabCtl, mintSubFormLeft, HIDN_LEFT + mintSubFormLeft + 120 - mintTabLeft)
			' Divides by 27 and doubles, then rounds on assignment to Short. For example, 1350
			' gives 50 × 2 = 100, and 1000 gives 37.04 × 2 = 74.07, stored as 74.
			lngLeft = (lngLeft / 27) * 2
			lngTop = GetFormSection(mctlCurr)
			lngTop = (lngTop / 27) * 2
			PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & lngLeft & "," & lngTop & ")")
			PrintLine(3, "    Me." & mstrObjName & ".Name = """ & mstrObjName & """")
			lngLeft = (mintSubFormWidth / 27) * 2
			lngTop = (mintSubFormHeight / 27) * 2
			PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & lngLeft & "," & lngTop & ")")
			' Reports get an extra Top line from the report section, indented by mstrNumSpcs.
			If mblnIsReport Then
				PrintLine(3, mstrNumSpcs & "      Top            = " & GetReportSection(mctlCurr))
			End If
			PrintLine(3, mstrNumSpcs & "Me." & mstrObjName & ".Visible        = " & IIf(.Visible, "True", "False"))
		End With
		
	End Sub
	
	Sub PrintFormAsSheet()
		
		Dim lngLoop As Short
		Dim ctlCurr As Object
		
		ctlCurr = Nothing
		lngLoop = 0
		
		Err.Clear()
		On Error Resume Next
		
		With mfrmCurr
			For lngLoop = 0 To .Controls.Count - 1
				' mstrObjName must be set before GetControlProps, which works from that shared
				' name.
				ctlCurr = .Controls(lngLoop)
				
				With ctlCurr
					mstrObjName = ChkObjName(.Name)
					GetControlProps(ctlCurr)
				End With
			Next lngLoop
		End With
		
		' Runs once after all controls are written, not once per control.
		PrintFormGridViewProps()
		
	End Sub
	
	Sub PrintSubFormAsSheet(ByRef mctlCurr As Object)
		
		Dim lngLeft, lngTop, lngSubTab As Short
		
		lngLeft = 0
		lngTop = 0
		lngSubTab = 0
		
		Err.Clear()
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		' Takes the last character of the name as the grid number, so "Sub2" adds DataGridView2. A
		' non-digit makes CShort fail; under Resume Next the value stays 0 and is then set to 1.
		lngSubTab = CShort(Mid(mstrObjName, Len(mstrObjName), 1))
		If lngSubTab = 0 Or Not IsNumeric(lngSubTab) Then
			lngSubTab = 1
		End If
		
		With mctlCurr
			PrintLine(3, "    Me." & mstrObjName & ".Controls.Add(Me.DataGridView" & lngSubTab & ")")
			
			PrintLine(3, "    Me." & mstrObjName & ".Enabled        = " & IIf(.Enabled, "True", "False"))
			' Unlike PrintSubFormProps, the left edge here has no tab-control offset and comes
			' only from GetControlLeft.
			lngLeft = GetControlLeft(mctlCurr)
			lngLeft = (lngLeft / 27) * 2
			lngTop = GetFormSection(mctlCurr)
			lngTop = (lngTop / 27) * 2
			PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & lngLeft & "," & lngTop & ")")
			PrintLine(3, "    Me." & mstrObjName & ".Name = """ & mstrObjName & """")
			lngLeft = (mintSubFormWidth / 27) * 2
			lngTop = (mintSubFormHeight / 27) * 2
			PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & lngLeft & "," & lngTop & ")")
			PrintLine(3, "    Me." & mstrObjName & ".Visible        = " & IIf(.Visible, "True", "False"))
		End With
		
		' Writes the grid view's own properties after the container's Visible line.
		PrintGridViewControlProps(mctlCurr)
		
	End Sub
	
#End Region
	
End Class
