' Writes VB.NET source statements that recreate a grid control's settings, reading each property
' late-bound from the passed object and appending lines to file number 3. File 3 must already be
' open. The method relies on shared form state set elsewhere: mstrObjName names the control in
' every emitted line, and mblnInTabCtl and mblnInFrameCtl choose the vertical offset. Position
' comes from GetControlLeft and GetFormSection, and text values pass through CheckObjProp.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each emitted line has the form "Me.&lt;name&gt;.&lt;Prop&gt; = value", with Boolean
    ''' properties written as the literal text True or False.
    ''' </summary>
    Public Sub PrintGridControlProps(ByRef mctlCurr As Object)

        '-----Grid Control-----
        '.Enabled             ?
        '.AllowAddNew         =
        '.AllowArrows         =
        '.AllowDelete         =
        '.AllowUpdate         =
        '.BackColor           ?
        '.ColumnHeaders       =
        '.DefColWidth         =
        '.HeadFont            =
        '.HeadLines           =
        '.Height              =
        '.Left                =
        '.Top                 =
        '.Width               =
        '.RightToLeft         =
        '.RowDividerStyle     =
        '.RowHeight           =
        '.TabAcrossSplits     =
        '.TabAction           =
        '.TabIndex            =
        '.TabStop             =
        '.tag                 =
        '.Visible             =
        '.WrapCellPointer     =
        '---------------------------------


        Dim sngLeft As Short, sngTop As Short

        ' If the object lacks a property or a read fails, execution moves to the next statement,
        ' so that output line is simply omitted.
        On Error Resume Next

        ' Emits a three-line comment block naming the control ahead of its assignments.
        PrintLine(3, "'")
        PrintLine(3, "'" & mstrObjName & "")
        PrintLine(3, "'")

        With mctlCurr
            PrintLine(3, "    Me." & mstrObjName & ".Enabled        = " & VB.IIf(.Enabled, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".AllowAddNew    = " & VB.IIf(.AllowAddNew, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".AllowArrows    = " & VB.IIf(.AllowArrows, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".AllowDelete    = " & VB.IIf(.AllowDelete, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".AllowUpdate    = " & VB.IIf(.AllowUpdate, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".ColumnHeaders  = " & VB.IIf(.ColumnHeaders, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".DefColWidth    = " & .DefColWidth)
            PrintLine(3, "    Me." & mstrObjName & ".HeadFont       = " & .HeadFont)
            PrintLine(3, "    Me." & mstrObjName & ".HeadLines      = " & .HeadLines)
            PrintLine(3, "    Me." & mstrObjName & ".Height         = " & .Height)

            '-----adjust the left for the parent-----
            sngLeft = GetControlLeft(mctlCurr)
            ' Scales the left by 2/27 and rounds; for example, 1350 becomes 100.
            sngLeft = Round(sngLeft / 27 * 2)

            sngTop = GetFormSection(mctlCurr)


            If mblnInTabCtl Then
                ' After the same scaling, a control inside a tab container is shifted up 18 and
                ' one inside a frame is shifted down 9; for example, a top of 540 gives 40, 22 in
                ' a tab or 49 in a frame.
                sngTop = Round(sngTop / 27 * 2 - 18)
            ElseIf mblnInFrameCtl Then
                sngTop = Round(sngTop / 27 * 2 + 9)
            Else
                sngTop = Round(sngTop / 27 * 2)
            End If

            PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & sngLeft & "," & sngTop & ")")

            ' Reuses the position variables for width and height without Round, so the implicit
            ' conversion to Short does the rounding; a width of 2700 gives 200.
            sngLeft = .Width / 27 * 2
            sngTop = .Height / 27 * 2
            PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & sngLeft & "," & sngTop & ")")

            PrintLine(3, "    Me." & mstrObjName & ".RightToLeft    = " & VB.IIf(.RightToLeft, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".RowDividerStyle= " & .RowDividerStyle)
            PrintLine(3, "    Me." & mstrObjName & ".RowHeight      = " & .RowHeight)
            PrintLine(3, "    Me." & mstrObjName & ".TabAcrossSplits= " & VB.IIf(.TabAcrossSplits, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".TabAction      = " & .TabAction)
            PrintLine(3, "    Me." & mstrObjName & ".TabIndex       = " & .TabIndex)
            PrintLine(3, "    Me." & mstrObjName & ".TabStop        = " & VB.IIf(.TabStop, "True", "False"))
            ' IIf evaluates both branches, so CheckObjProp is called even for a blank Tag, but its
            ' result is used only when the trimmed text is non-empty.
            mstrObjProp = VB.IIf(Len(VB.Trim(.Tag)), CheckObjProp(.Tag), .Tag)
            PrintLine(3, "    Me." & mstrObjName & ".Tag            = " & Chr(34) & mstrObjProp & Chr(34))
            ' The Caption value is emitted as the Text property, quoted the same way as Tag.
            mstrObjProp = VB.IIf(Len(VB.Trim(.Caption)), CheckObjProp(.Caption), .Caption)
            PrintLine(3, "    Me." & mstrObjName & ".Text        = " & Chr(34) & mstrObjProp & Chr(34))
            PrintLine(3, "    Me." & mstrObjName & ".Visible        = " & VB.IIf(.Visible, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".WrapCellPointer= " & VB.IIf(.WrapCellPointer, "True", "False"))
        End With

    End Sub
	
End Class
