' Writes property listings for a rich-text control and a slider control to file number 3, which
' must already be open, with mstrObjName set to the control's name. The rich-text routine writes
' assignment lines of the form "Me.<name>.Property = value", scaling position and size. The slider
' routine writes indented "Property = value" lines and ends them with an End marker. Both read the
' control late-bound and take its position from GetControlLeft and GetFormSection.
Option Strict Off
Option Explicit On

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	Public Sub PrintRichTextProps(ByRef mctlCurr As Object)
		
		Dim X As Short
		Dim Y As Short
		
		Err.Clear()
		' If the control lacks a property, the statement that reads it fails and is skipped, so
		' that property's line is left out rather than stopping the listing.
		On Error Resume Next
		
		'Debug window header
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "'")
		PrintLine(3, "'")
		
		'===========================================================================================
		
        With mctlCurr
            ' A SpecialEffect of 2 or more is written as FixedSingle. Otherwise the raw
            ' BorderStyle number is copied.
            If .SpecialEffect >= 2 Then
                PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = System.Windows.Forms.BorderStyle.FixedSingle")
            Else
                PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = " & .BorderStyle)
            End If
            PrintLine(3, "    Me." & mstrObjName & ".BulletIndent  = " & .BulletIndent)
            ' IIf turns each flag into the text True or False, so the written line reads as a VB
            ' literal.
            PrintLine(3, "    Me." & mstrObjName & ".DisableNoScroll = " & IIf(.DisableNoScroll, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".Enabled       = " & IIf(.Enabled, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".FileName      = """ & .FileName & """")
            PrintLine(3, "    Me." & mstrObjName & ".HideSelection = " & IIf(.HideSelection, "True", "False"))

            'Location and width/height
            X = GetControlLeft(mctlCurr)
            ' Divides by 27 and multiplies by 2, and the result is rounded when stored into the
            ' Short. For example, a left of 270 gives 20, and 280 gives 20.74, stored as 21.
            X = (X / 27) * 2
            Y = GetFormSection(mctlCurr)
            If mblnInTabCtl = True Then
                ' Inside a tab control, 20 is taken off the scaled top. For example, a top of 540
                ' gives 40 - 20 = 20.
                Y = (Y / 27) * 2 - 20    '<-Adjust for tab control offset
            Else
                Y = (Y / 27) * 2
            End If
            PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & X & "," & Y & ")")
            ' Width and height use the same divide-by-27, times-2 scaling as the location.
            X = (.Width / 27) * 2
            Y = (.Height / 27) * 2
            PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & X & "," & Y & ")")

            PrintLine(3, "    Me." & mstrObjName & ".MaxLength     = " & .MaxLength)
            PrintLine(3, "    Me." & mstrObjName & ".MousePointer  = " & .MousePointer)
            PrintLine(3, "    Me." & mstrObjName & ".MultiLine     = " & IIf(.MultiLine, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".OLEDragMode   = " & .OLEDragMode)
            PrintLine(3, "    Me." & mstrObjName & ".OLEDropMode   = " & .OLEDropMode)
            PrintLine(3, "    Me." & mstrObjName & ".RightMargin   = " & .RightMargin)
            PrintLine(3, "    Me." & mstrObjName & ".ScrollBars    = " & .ScrollBars)
            PrintLine(3, "    Me." & mstrObjName & ".TabIndex      = " & .TabIndex)
            PrintLine(3, "    Me." & mstrObjName & ".TabStop       = " & IIf(.TabStop, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".Text          = """ & .Text & """")
            PrintLine(3, "    Me." & mstrObjName & ".Visible       = " & IIf(.Visible, "True", "False"))
        End With

	End Sub
	
	Public Sub PrintSliderProps(ByRef mctlCurr As Object)
		
		Err.Clear()
		On Error Resume Next
		
		'===========================================================================================
		
		With mctlCurr
            If .SpecialEffect >= 2 Then
                ' Unlike the rich-text routine, the slider writes the number 1 here.
                PrintLine(3, "      BorderStyle   = 1")
            Else
                PrintLine(3, "      BorderStyle   = " & .BorderStyle)
            End If

            ' Slider flags are written as -1 or 0, not True or False.
            PrintLine(3, "      Enabled       = " & IIf(.Enabled, "-1", "0"))
            ' Height, Width, Left and Top are written unscaled, unlike the rich-text routine.
            PrintLine(3, "      Height        = " & .Height)
            PrintLine(3, "      HelpContextID = " & .HelpContextID)
            PrintLine(3, "      Left          = " & GetControlLeft(mctlCurr))
            PrintLine(3, "      LargeChange   = " & .LargeChange)
            PrintLine(3, "      Max           = " & .Max)
            PrintLine(3, "      Min           = " & .Min)
            PrintLine(3, "      MousePointer  = " & .MousePointer)
            PrintLine(3, "      OLEDropMode   = " & .OLEDropMode)
            PrintLine(3, "      Orientation   = " & .Orientation)
            PrintLine(3, "      SelectRange   = " & IIf(.SelectRange, "-1", "0"))
            PrintLine(3, "      SelLength     = " & .SelLength)
            PrintLine(3, "      SelStart      = " & .SelStart)
            PrintLine(3, "      SmallChange   = " & .SmallChange)
            PrintLine(3, "      TabIndex      = " & .TabIndex)
            PrintLine(3, "      TabStop       = " & IIf(.TabStop, "-1", "0"))

            ' Only a Tag that is not blank after trimming goes through CheckObjProp. A blank Tag
            ' is written unchanged. The shared field mstrObjProp is overwritten here and again for
            ' ToolTipText.
            mstrObjProp = IIf(Len(Trim(.Tag)) > 0, _
                        CheckObjProp(.Tag), _
                        .Tag)
            PrintLine(3, "      Tag           = """ & mstrObjProp & """")
            PrintLine(3, "      TickFrequency = " & .TickFrequency)
            PrintLine(3, "      TickStyle     = " & .TickStyle)

            mstrObjProp = IIf(Len(Trim(.ToolTipText)) > 0, _
                        CheckObjProp(.ToolTipText), _
                        .ToolTipText)
            PrintLine(3, "      ToolTipText   = """ & mstrObjProp & """")
            ' Top takes no tab-control adjustment here.
            PrintLine(3, "      Top           = " & GetFormSection(mctlCurr))
            PrintLine(3, "      Visible       = " & IIf(.Visible, "-1", "0"))
            PrintLine(3, "      Width         = " & .Width)
            ' Closes the slider block, with the control name after the apostrophe.
            PrintLine(3, "   End   '" & mstrObjName)
        End With

	End Sub
End Class
