''' <summary>
''' Tests the main form's shell behaviour: the output folder check, the Browse button, the How To
''' pager and right-click help.
''' </summary>
Public Class ShellTests
    ''' <summary>
    ''' Control has no public way to raise a mouse-up, so the protected OnMouseUp is called by
    ''' reflection with the right button at (5, 5).
    ''' </summary>
    Private Shared Sub RightClick(ByVal ctl As Control)
        GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ctl, {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
    End Sub

    <Fact> Public Sub OutputFolderIsCreatedOnYesAndAnEmptyBoxRefused()
        Ui.Run(Sub()
                   Dim db As String = NewDatabase()
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   Dim folder As String = Path.Combine(Path.GetDirectoryName(db), "out")
                   frm.txtCurDir.Text = folder
                   SelectItems(frm.lstQueries, "Order Subtotals")
                   ' The folder does not exist; Ui's timer answers a Yes/No box with Yes, so the
                   ' folder is created and the module is written into it.
                   frm.cmdConvertQry.PerformClick()
                   Assert.StartsWith("Directory " & folder & " does not exist.", Messages(0))
                   Assert.True(File.Exists(Path.Combine(folder, "Order_Subtotals.vb")))

                   Messages.Clear()
                   ' An empty output box is refused with a message, and the box is refilled with
                   ' CurDir().
                   frm.txtCurDir.Text = ""
                   frm.cmdConvertQry.PerformClick()
                   Assert.Equal({"Please specify an output directory for converted Forms."}, Messages)
                   Assert.Equal(CurDir(), frm.txtCurDir.Text)
               End Sub)
    End Sub

    <Fact> Public Sub BrowseFillsTheSaveInBoxUnlessCancelled()
        Ui.Run(Sub()
                   Dim db As String = NewDatabase()
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   Dim folder As String = Path.GetTempPath()
                   ' A path in Answers fills the folder dialog; Nothing cancels it, which must
                   ' leave the box text unchanged.
                   Answers.Enqueue(folder)
                   frm.cmdBrowse.PerformClick()
                   Assert.Equal(folder, frm.txtCurDir.Text)
                   Answers.Enqueue(Nothing)
                   frm.txtCurDir.Text = "unchanged"
                   frm.cmdBrowse.PerformClick()
                   Assert.Equal("unchanged", frm.txtCurDir.Text)
                   Assert.Empty(Messages)
               End Sub)
    End Sub

    <Fact> Public Sub HowToPagerStopsAtBothEnds()
        Ui.Run(Sub()
                   Dim frm As frmObjectConverter = OpenDatabase(NewDatabase())
                   ' This toolbar menu item opens How To (tab index 6) on its first page, so Prev
                   ' starts disabled.
                   frm._Toolbar1_Button1_ButtonMenu8.PerformClick()
                   Assert.Equal(6, frm.tabSelect.SelectedIndex)
                   Assert.False(frm.cmdPrev.Enabled)
                   ' Pages are lblInfo(0) to lblInfo(6); each Next shows the following label and
                   ' hides the one before.
                   For page As Integer = 1 To 6
                       frm.cmdNext.PerformClick()
                       Assert.True(frm.lblInfo(page).Visible)
                       Assert.False(frm.lblInfo(page - 1).Visible)
                   Next
                   Assert.False(frm.cmdNext.Enabled)
                   Assert.Equal("Creating Visual Basic .NET Projects", frm.lblInfo(6).Text.Split(vbCrLf.ToCharArray())(0).Trim())
                   For page As Integer = 5 To 0 Step -1
                       frm.cmdPrev.PerformClick()
                       Assert.True(frm.lblInfo(page).Visible)
                   Next
                   Assert.False(frm.cmdPrev.Enabled)
                   Assert.True(frm.cmdNext.Enabled)
               End Sub)
    End Sub

    <Fact> Public Sub ContextHelpKeepsTheOpenDatabase()
        Ui.Run(Sub()
                   Dim frm As frmObjectConverter = OpenDatabase(NewDatabase())
                   ' After right-click help on two controls, pAccessApp must be the same object,
                   ' so the open database is not replaced.
                   Dim access As Object = pAccessApp
                   RightClick(frm.txtCurDir)
                   RightClick(frm.cmdOpen)
                   Assert.Same(access, pAccessApp)
                   Assert.Empty(Messages)
               End Sub)
    End Sub
End Class
