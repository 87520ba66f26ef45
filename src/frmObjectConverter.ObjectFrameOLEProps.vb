' Writes the properties of an Access object-frame control to output file 3 in one of two forms.
' PrintObjectFrameProps emits Windows Forms designer assignments, while PrintOLEProps emits a
' "Begin VB.OLE ... End" block. Both read the control late-bound and depend on class fields such
' as mstrObjName, mfrmCurr, mblnDataCtl, mblnIsReport and mstrNumSpcs, which must be set before
' either call. On Error Resume Next means a failing property read skips that statement instead of
' stopping the export.
Option Explicit On

Imports Microsoft.Office.Interop

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	
	Public Sub PrintObjectFrameProps(ByRef mctlCurr As Object)
		
		Dim mlngLeft As Short
		Dim mlngTop As Short
		mlngLeft = 0
		mlngTop = 0
		Err.Clear()
		On Error Resume Next
		
		' When BackStyle is 0, the section's back color replaces the control's own before it is
		' wrapped in ColorTranslator.FromWin32.
		PrintLine(3, "    Me." & mstrObjName & ".BackColor     = System.Drawing.ColorTranslator.FromWin32(" & IIf(mctlCurr.BackStyle = 0, mfrmCurr.Section(mctlCurr.Section).BackColor, mctlCurr.BackColor) & ")")
		If mctlCurr.ControlType = Access.AcControlType.acBoundObjectFrame And mblnDataCtl Then
		End If
		PrintLine(3, "    Me." & mstrObjName & ".Enabled       = " & IIf(mctlCurr.Enabled, "True", "False"))
		mlngLeft = GetControlLeft(mctlCurr)
		' Scales twips by 2/27; for example, 2700 becomes 200. A result beyond the Short range
		' raises an overflow that Resume Next skips, so the previous value would be kept.
		mlngLeft = mlngLeft / 27 * 2
		mlngTop = GetFormSection(mctlCurr)
		If mblnInTabCtl Then
			' Inside a tab control the top is shifted up a further 20 after scaling.
			mlngTop = mlngTop / 27 * 2 - 20
		Else
			mlngTop = mlngTop / 27 * 2
		End If
		PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & mlngLeft & "," & mlngTop & ")")
		' Width and Height reuse the two Short variables with the same 2/27 scaling.
		mlngLeft = mctlCurr.Width / 27 * 2
		mlngTop = mctlCurr.Height / 27 * 2
		PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & mlngLeft & "," & mlngTop & ")")
		If Not IsDBNull(mctlCurr.SourceDoc) And Len(mctlCurr.SourceDoc) Then
		End If
		If mblnIsReport Then
		End If
		PrintLine(3, "    Me." & mstrObjName & ".Visible       = " & IIf(mctlCurr.Visible, "True", "False"))
		
	End Sub
	
	
	
	Public Sub PrintOLEProps(ByRef mctlCurr As Object)
		
		Err.Clear()
		On Error Resume Next
		PrintLine(3, mstrNumSpcs & "   Begin VB.OLE " & mstrObjName)
		' SpecialEffect values of 2 or more map to Appearance 1, and all others map to 0.
		PrintLine(3, mstrNumSpcs & "      Appearance    = " & IIf(mctlCurr.SpecialEffect >= 2, 1, 0))
		PrintLine(3, mstrNumSpcs & "      AutoActivate  = " & mctlCurr.AutoActivate)
		PrintLine(3, mstrNumSpcs & "      BackColor     = " & IIf(mctlCurr.BackStyle = 0, mfrmCurr.Section(mctlCurr.Section).BackColor, mctlCurr.BackColor))
		' BorderStyle values of 2 or more collapse to 1.
		PrintLine(3, mstrNumSpcs & "      BorderStyle   = " & IIf(mctlCurr.BorderStyle >= 2, 1, mctlCurr.BorderStyle))
		PrintLine(3, mstrNumSpcs & "      Class         = """ & Trim(mctlCurr.Class) & """")
		If mctlCurr.ControlType = Access.AcControlType.acBoundObjectFrame And mblnDataCtl Then
			' A ControlSource starting with "=" is an expression, so DataField is written empty.
			PrintLine(3, mstrNumSpcs & "      DataField     = """ & IIf(Microsoft.VisualBasic.Left(mctlCurr.ControlSource, 1) = "=", "", mctlCurr.ControlSource) & """")
			PrintLine(3, mstrNumSpcs & "      DataSource    = ""Data1""")
		End If
		PrintLine(3, mstrNumSpcs & "      DisplayType   = " & IIf(mctlCurr.DisplayType, 1, 0))
		' Booleans here are written as -1/0, unlike the True/False text of the designer output.
		PrintLine(3, mstrNumSpcs & "      Enabled       = " & IIf(mctlCurr.Enabled, "-1", "0"))
		' Size and position stay in unscaled units, unlike PrintObjectFrameProps.
		PrintLine(3, mstrNumSpcs & "      Height        = " & mctlCurr.Height)
		PrintLine(3, mstrNumSpcs & "      HelpContextId = " & mctlCurr.HelpContextID)
		PrintLine(3, mstrNumSpcs & "      Left          = " & GetControlLeft(mctlCurr))
		PrintLine(3, mstrNumSpcs & "      OLETypeAllowed= " & mctlCurr.OLETypeAllowed)
		' SizeMode 0, 1 and 3 pass through unchanged, and any other value becomes 2.
		PrintLine(3, mstrNumSpcs & "      SizeMode      = " & IIf(mctlCurr.SizeMode = 0, 0, IIf(mctlCurr.SizeMode = 1, 1, IIf(mctlCurr.SizeMode = 3, 3, 2))))
		PrintLine(3, mstrNumSpcs & "      SourceDoc     = """ & Trim(mctlCurr.SourceDoc) & """")
		PrintLine(3, mstrNumSpcs & "      SourceItem    = """ & Trim(mctlCurr.SourceItem) & """")
		PrintLine(3, mstrNumSpcs & "      TabIndex      = " & mctlCurr.TabIndex)
		PrintLine(3, mstrNumSpcs & "      TabStop       = " & IIf(mctlCurr.TabStop, "-1", "0"))
		' Only a non-blank Tag goes through CheckObjProp. The shared mstrObjProp is overwritten
		' again for ToolTipText.
		mstrObjProp = IIf(Len(Trim(mctlCurr.Tag)), CheckObjProp(mctlCurr.Tag), mctlCurr.Tag)
		PrintLine(3, mstrNumSpcs & "      Tag           = """ & mstrObjProp & """")
		mstrObjProp = IIf(Len(Trim(mctlCurr.ToolTipText)), CheckObjProp(mctlCurr.ToolTipText), mctlCurr.ToolTipText)
		PrintLine(3, mstrNumSpcs & "      ToolTipText   = """ & mstrObjProp & """")
		If mblnIsReport Then
			PrintLine(3, mstrNumSpcs & "      Top           = " & GetReportSection(mctlCurr))
		Else
			PrintLine(3, mstrNumSpcs & "      Top           = " & GetFormSection(mctlCurr))
		End If
		PrintLine(3, mstrNumSpcs & "      Verb          = " & mctlCurr.Verb)
		PrintLine(3, mstrNumSpcs & "      Visible       = " & IIf(mctlCurr.Visible, "-1", "0"))
		PrintLine(3, mstrNumSpcs & "      Width         = " & mctlCurr.Width)
		PrintLine(3, mstrNumSpcs & "   End   '" & mstrObjName)
		
	End Sub
End Class
