Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form

	' Used to see if a form is in a tab control, or not

	' Used to get the number of Subforms on a particular Subform

	''' <summary>
	''' Create the VB form
	''' </summary>
	Public Sub CreateVBForm()
		Dim strControlName As String
		Dim strParentName As String
		Dim strGrandParentName As String
		Dim strFormName As String
		Dim strNextCtlName As String
		Dim intParentType As Short
		Dim intGrandParentType As Short

		''Counter
		Dim intArrayCntr As Integer
		Dim intCntr As Short
		Dim intCntr2 As Short
		Dim intControlCnt As Short
		Dim blnSwitch As Boolean
		Dim blnSwitch2 As Boolean
		Dim blnSwitch3 As Boolean

		' Each array starts with slots 0 and 1. The control loop writes into the last slot and
		' then grows the array, so slot 0 stays empty and one empty slot trails. Three controls
		' fill slots 1 to 3.
		ReDim mstrArrControls(1)
		ReDim mstrArrDupCtls(1)
		ReDim mstrArrPics(1)

		Err.Clear()
		' On any error the handler resumes at the next statement. A failing control therefore
		' skips only that statement and the conversion goes on. Listed error numbers are skipped
		' silently and all others show a message first.
		On Error GoTo CreateVBForm_Err

		mblnObjFirstOpen = True

		mblnSubformInTab = False
		mblnInSubForm = False

		mblnFrameCtl = False
		mblnInFrameCtl = False

		mblnInTabCtl = False

		mblnDupFormCtl = False

		mintTabHeight = 0

		mintNumSubFormsInSub = 0

		mintSubFormCount = 0

		' The destination directory is joined with no separator, so it must already end with one;
		' "frmOrders" gives "frmOrders.Designer.vb".
		mstrDesignerName = mstrConvName + ".Designer.vb"

		' Build the Print File name 
		strControlName = mstrVbDestDir + mstrDesignerName

		' Check to see whether or not the file exists
		' If it exists, then Delete the file
		If Len(Dir(strControlName, vbNormal)) > 0 Then
			Kill(strControlName)
		End If

		' Now open the file to write to
		intCntr = FreeFile()
		' Every write and close in this routine uses file number 3.
		FileOpen(3, strControlName, OpenMode.Output)

		''Opens imports odbc if on
		If mblnUseOdbc = True Then
			PrintLine(3, "Imports System.Data.Odbc")
		Else
			PrintLine(3, "Imports System.Data.OleDb")
		End If

		PrintLine(3, "<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _")
		PrintLine(3, "Partial Class " + mstrConvName + "")
		PrintLine(3, "  Inherits System.Windows.Forms.Form")
		PrintLine(3, "")
		PrintLine(3, vbTab + "'Form overrides dispose to clean up the component list.")
		PrintLine(3, vbTab + "<System.Diagnostics.DebuggerNonUserCode()> _")
		PrintLine(3, "    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)")
		PrintLine(3, "    Try")
		PrintLine(3, vbTab + "  If Disposing AndAlso components IsNot Nothing Then")
		PrintLine(3, vbTab + vbTab + " components.Dispose()")
		PrintLine(3, vbTab + "  End If")
		PrintLine(3, "    Finally")
		PrintLine(3, vbTab + "  MyBase.Dispose(Disposing)")
		PrintLine(3, "    End Try")
		PrintLine(3, vbTab + "End Sub")
		PrintLine(3, "")
		PrintLine(3, vbTab + "'Required by the Windows Form Designer")
		PrintLine(3, vbTab + "Private components As System.ComponentModel.IContainer")
		PrintLine(3, "")

		' This is the last index, not the count. On a form with no controls it is -1 and the loops
		' below do not run.
		mlngNumControls = mfrmCurr.Controls.Count - 1

		intControlCnt = mlngNumControls
		For intCntr = 0 To intControlCnt
			strControlName = mfrmCurr.Controls(intCntr).Name
			mstrArrControls(UBound(mstrArrControls)) = strControlName
			ReDim Preserve mstrArrControls(UBound(mstrArrControls) + 1)
		Next


		If mblnOneObj Then
			' The form name is kept here only for the progress label, which shows only in
			' single-object mode.
			strFormName = mfrmCurr.Name

			lblCurDb.Visible = False
			lblPct.Visible = True
			lblPercent.Visible = True
			intCntr = 0
		End If

		PrintLine(3, vbTab + "'NOTE: The following procedure is required by the Windows Form Designer")
		PrintLine(3, vbTab + "'It can be modified using the Windows Form Designer.")
		PrintLine(3, vbTab + "'Do not modify it using the code editor.")
		PrintLine(3, vbTab + "<System.Diagnostics.DebuggerStepThrough()> _")
		PrintLine(3, "    Private Sub InitializeComponent()")
		PrintLine(3, "    Me.components = New System.ComponentModel.Container")

		' intCntr was the loop variable of the name loop above, so it must be reset before it
		' counts progress. With 11 controls the label steps by 10% up to 100%.
		intCntr = 0
		' Pass 1 writes the object creation lines. Pass 2 writes layout properties, and pass 3
		' writes the WithEvents fields after InitializeComponent.
		For intCntr2 = 0 To intControlCnt
			If mblnOneObj Then
				lblPct.Text = "Form: " + strFormName
				lblPercent.Text = VB6.Format(intCntr / mlngNumControls * 100, "##") + "%"
				Me.Refresh()
			End If

			strControlName = mfrmCurr.Controls(intCntr2).Name
			mstrObjName = ChkObjName(strControlName)
			mctlCurr = mfrmCurr.Controls(intCntr2)

			'Initalizes Components
			InitFormControls(mctlCurr)

			''  Calculates the percent done
			If mblnOneObj Then intCntr = intCntr + 1
		Next

		'' DataGridView, only if Forms ::DefaultView:: = 1
		If (mfrmCurr.DefaultView = 1 And optContinuous(0).Checked = True) Then
			' The matching DataGridView1 declaration at the end uses the same condition.
			PrintLine(3, "    Me.DataGridView1 = New System.Windows.Forms.DataGridView")
		End If
		If mblnDataCtl Or mblnDataRepeater Or mfrmCurr.DefaultView = 1 Then
			PrintLine(3, "    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(" + mstrConvName + "))")
			' These Suspend calls pair with the ResumeLayout lines written after
			' PrintAccFormProps, which test the same flags.
			If (mblnDataRepeater Or optContinuous(1).Checked = True) Then
				PrintLine(3, "    Dim DataRepeater1 As New Microsoft.VisualBasic.PowerPacks.DataRepeater()")
				PrintLine(3, "    DataRepeater1.ItemTemplate.SuspendLayout()")
				PrintLine(3, "    DataRepeater1.SuspendLayout()")
			End If
		End If

		' Create Form in Normal mode
		'' Starts with the Form Itself when Creating it

		PrintLine(3, "    Me.SuspendLayout()")
		' For DefaultView 1 no per-control layout is written; the grid or repeater properties
		' replace it.
		If (mfrmCurr.DefaultView = 1) Then
			If (optContinuous(0).Checked = True) Then
				PrintFormGridViewProps()
				mblnDataGrd = True
			ElseIf (optContinuous(1).Checked = True) Then
				PrintFormDataRepeaterProps()
			End If
		Else
			intCntr = 0

			For intCntr2 = 0 To intControlCnt
				'Progress Bar
				If mblnOneObj Then
					lblPct.Text = "Form: " + strFormName
					lblPercent.Text = VB6.Format(intCntr / mlngNumControls * 100, "##") + "%"
					Me.Refresh()
				End If

				strParentName = ""
				strGrandParentName = ""
				'holds the parent's control type
				intParentType = 0
				'holds the grandparent's control type
				intGrandParentType = 0

				strControlName = mfrmCurr.Controls(intCntr2).Name
				mstrObjName = ChkObjName(strControlName)
				mctlCurr = mfrmCurr.Controls(intCntr2)

				With mctlCurr
					' Until the first control whose parent or grandparent is the form is written,
					' no type filter applies. That control is written with no indent and clears
					' the flag.
					If mblnObjFirstOpen Then
						strParentName = CStr(.Parent.Name)
						'holds the control directly above it
						strGrandParentName = CStr(.Parent.Parent.Name)

						If (strParentName = mfrmCurr.Name) Or (strGrandParentName = mfrmCurr.Name) Then
							mstrNumSpcs = Space(0)
							GetControlProps(mctlCurr)
							mblnObjFirstOpen = False
						End If
					Else
						strParentName = CStr(.Parent.Name)
						'holds the control directly above it
						strGrandParentName = CStr(.Parent.Parent.Name)
						'holds the parent's control type
						intParentType = CShort(.Parent.ControlType)
						'Holds the control's grandparent's ctrltype
						intGrandParentType = CShort(.Parent.Parent.ControlType)

						' Skip controls whose parent or grandparent is an option group or a tab control. A
						' subform is allowed as the direct parent, but a control whose grandparent alone
						' is a subform is skipped.
						If (intParentType <> Access.AcControlType.acOptionGroup) And (intGrandParentType <> Access.AcControlType.acOptionGroup) And _
						   ((intParentType <> Access.AcControlType.acSubform) And (intGrandParentType <> Access.AcControlType.acSubform) Or (intParentType = Access.AcControlType.acSubform)) And _
						   ((intParentType <> Access.AcControlType.acTabCtl) And (intGrandParentType <> Access.AcControlType.acTabCtl)) Then

							'Check to see the names to see if they are the same as FORM's NAME
							If (strParentName = mfrmCurr.Name) Or (strGrandParentName = mfrmCurr.Name) Then
								'Sets the number of spaces it needs based on if inside a
								'frame or not. True = 3 / False = 0 (3spaces or no spaces)
								mstrNumSpcs = IIf(mblnInFrameCtl = True Or mblnInTabCtl = True, Space(3), Space(0))

								GetControlProps(mctlCurr)
							End If
						End If
					End If
				End With

				'Progress Bar
				If mblnOneObj Then intCntr = intCntr + 1
			Next
			'''' LOOP for FORM COMPLETED
		End If

		'''' Create Form's STOP Create Events ...stops with Form Itself
		PrintAccFormProps()

		' This condition must match the one that wrote SuspendLayout for DataRepeater1.
		If (mblnDataCtl Or mblnDataRepeater Or mfrmCurr.DefaultView = 1) And (mblnDataRepeater Or optContinuous(1).Checked = True) Then
			PrintLine(3, "    DataRepeater1.ItemTemplate.ResumeLayout(False)")
			PrintLine(3, "    DataRepeater1.ItemTemplate.PerformLayout()")
			PrintLine(3, "    DataRepeater1.ResumeLayout(False)")
			PrintLine(3, "    DataRepeater1.PerformLayout()")
		End If
		PrintLine(3, "    Me.ResumeLayout(False)")
		PrintLine(3, "    Me.PerformLayout()")
		PrintLine(3, "  End Sub")

'''' LOOP for Form to Stop Creating
		For intCntr2 = 0 To intControlCnt
			If mblnOneObj Then
				lblPct.Text = "Form: " + strFormName
				lblPercent.Text = VB6.Format(intCntr / mlngNumControls * 100, "##") + "%"
				Me.Refresh()
			End If

			strControlName = mfrmCurr.Controls(intCntr2).Name
			mstrObjName = ChkObjName(strControlName)
			mctlCurr = mfrmCurr.Controls(intCntr2)

			'SET WITHEVENTS and Event Handler
			SetupWithEvents(mctlCurr)

			''  Calculates the percent done
			If mblnOneObj Then intCntr = intCntr + 1
		Next

		'' DataGridView, only if Forms ::DefaultView:: = 1
		If (mfrmCurr.DefaultView = 1 And optContinuous(0).Checked = True) Then
			PrintLine(3, vbTab + "Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView")
		ElseIf (mfrmCurr.DefaultView = 1 And optContinuous(1).Checked = True) Then
			PrintLine(3, vbTab + "Friend WithEvents DataRepeater1 As Microsoft.VisualBasic.PowerPacks.DataRepeater")
		End If

		PrintLine(3, "")
		PrintLine(3, "End Class  ' Class " + mstrConvName)

		Erase mstrArrControls
		Erase mstrArrDupCtls
		' Close the Print file
		FileClose(3)
		Exit Sub

CreateVBForm_Err:
		Select Case Err.Number
			Case 438, 2186, 2452, 2455, 2459, 2462, 2465
				Resume Next
			Case Else
				MsgBox("CreateVBForm(" & mstrObjName & ") - Error #" & Err.Number & " " & ErrorToString(), _
				   MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
				Resume Next
		End Select
		FileClose(3)
		FileClose(2)
		FileClose(1)
	End Sub

End Class
