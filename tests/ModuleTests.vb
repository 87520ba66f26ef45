''' <summary>
''' Converts the sample database's modules and macros through the converter window and checks the
''' rewritten text. The first test converts every module from tab 4 and reads the standard module
''' and the class module it writes. The second turns all macros into modules from tab 3 and checks
''' the lists that fills, then converts one of those macro modules from tab 4.
''' </summary>
Public Class ModuleTests
    <Fact> Public Sub ModulesAreRewrittenByTheRules()
        Ui.Run(Sub()
                   Dim db As String = NewDatabase()
                   Dim dir As String = Path.GetDirectoryName(db)
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   frm.tabSelect.SelectedIndex = 4
                   ' cmdAllMods converts every module without any selection, and the message
                   ' reports the count of two.
                   frm.cmdAllMods.PerformClick()
                   Assert.StartsWith("Successfully converted 2 Access Modules", Messages.Single())
                   Dim standard As String = File.ReadAllText(Path.Combine(dir, "Utility_Functions.vb"))
                   ' Option Explicit is rewritten to Option Explicit On under an 'OC: note, and
                   ' the module name Utility Functions becomes Utility_Functions.
                   Assert.StartsWith("'OC: Changed Option Explicit to... " & vbCrLf & "Option Explicit On" & vbCrLf & "Module Utility_Functions" & vbCrLf, standard)
                   Assert.Contains("Public gstrCompany As String" & vbCrLf & "Dim mintCount As Integer", standard)
                   Assert.Contains("'OC:     IsLoaded = SysCmd(", standard)
                   Assert.Contains("Customers.Show '     DoCmd.OpenForm ""Customers""", standard)
                   ' The Requery rewrite and the MsgBox note must sit on adjacent lines.
                   Assert.Contains("CompanyName.Refresh()   '     DoCmd.Requery ""CompanyName""" & vbCrLf & " 'OC: Changed MsgBox to...", standard)
                   Assert.EndsWith("End Sub" & vbCrLf & vbCrLf & "End Module" & vbCrLf, standard)
                   Dim classModule As String = File.ReadAllText(Path.Combine(dir, "Order_Totals.vb"))
                   Assert.Contains("Friend Class Order_Totals" & vbCrLf, classModule)
                   Assert.Contains("Public Sub Add(ByVal curAmount As Decimal)", classModule)
                   Assert.EndsWith("End Class" & vbCrLf, classModule)
               End Sub)
    End Sub

    <Fact> Public Sub AllMacrosBecomeModulesThatConvert()
        Ui.Run(Sub()
                   Dim db As String = NewDatabase()
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   frm.tabSelect.SelectedIndex = 3
                   ' The All Macros button is hidden on the form; its Click still runs the job.
                   GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.cmdAllMacros, {EventArgs.Empty})
                   Assert.Equal({"Utility Functions", "Order Totals", "Converted Macro- Review Products", "Converted Macro- Print Invoice"},
                                frm.lstModules.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
                   Assert.Equal(12, frm.lstObjects.Items.Count)
                   Assert.Equal(8, frm.cboFormNames.Items.Count)
                   frm.tabSelect.SelectedIndex = 4
                   SelectItems(frm.lstModules, "Converted Macro- Print Invoice")
                   ' The macro becomes module Macro_Print_Invoice in Macro_Print_Invoice.vb with a
                   ' function Print_Invoice, and its OpenReport step is kept only as an 'OC:
                   ' comment.
                   frm.cmdConvertMod.PerformClick()
                   Assert.Contains("Module Macro_Print_Invoice" & vbCrLf & "Function Print_Invoice()" & vbCrLf & "'OC:     DoCmd.OpenReport ""Invoice"", acViewPreview" & vbCrLf,
                                   File.ReadAllText(Path.Combine(Path.GetDirectoryName(db), "Macro_Print_Invoice.vb")))
               End Sub)
    End Sub
End Class
