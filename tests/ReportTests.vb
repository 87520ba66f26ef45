''' <summary>
''' Checks the Reports tab: convert with nothing selected prompts once, and the preview and print
''' options each write a line for the chosen report to the console.
''' </summary>
Public Class ReportTests
    <Fact> Public Sub SelectedReportIsPreviewedOrPrinted()
        Ui.Run(Sub()
                   Dim frm As frmObjectConverter = OpenDatabase(NewDatabase())
                   ' Index 2 is the Reports tab.
                   frm.tabSelect.SelectedIndex = 2
                   Dim output As New StringWriter()
                   Dim standardOutput As TextWriter = Console.Out
                   ' Console output is captured to compare those lines, and restored in Finally so
                   ' a failure does not leave later tests writing into this writer.
                   Console.SetOut(output)
                   Try
                       frm.cmdConvertRpt.PerformClick()
                       SelectItems(frm.lstReports, "Sales Summary")
                       frm.optReportPreview.Checked = True
                       frm.cmdConvertRpt.PerformClick()
                       SelectItems(frm.lstReports, "Invoice")
                       frm.optReportPrint.Checked = True
                       frm.cmdConvertRpt.PerformClick()
                   Finally
                       Console.SetOut(standardOutput)
                   End Try
                   Assert.Equal({"Please select a Report to convert from the displayed list first."}, Messages)
                   Assert.Equal("Sales Summary: print preview" & Environment.NewLine & "Invoice: printed" & Environment.NewLine, output.ToString())
                   ' After the reports are shown, the "Menu Bar" command bar of pAccessApp is
                   ' expected to be disabled.
                   Assert.False(pAccessApp.CommandBars("Menu Bar").Enabled)
               End Sub)
    End Sub
End Class
