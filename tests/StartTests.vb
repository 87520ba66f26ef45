''' <summary>
''' Starts the program through the splash form and checks that the main window appears with its
''' seven tabs in order and its toolbar.
''' </summary>
Public Class StartTests
    <Fact> Public Sub SplashShowsTheMainWindowWithItsTabs()
        Ui.Run(Sub()
                   Dim frm As frmObjectConverter = MainForm()
                   Assert.True(frm.Visible)
                   ' Every caption except "How To" begins with a space, and that space is part of
                   ' the expected text.
                   Assert.Equal({" Queries", " Forms", " Reports", " Macros", " Modules", " Create VB.NET Project (.vbproj)", "How To"},
                                frm.tabSelect.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray())
                   Assert.True(frm.Toolbar1.Visible)
               End Sub)
    End Sub
End Class
