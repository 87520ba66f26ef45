''' <summary>
''' Drives the converter window end to end inside Ui.Run. Each test gets a database path from
''' NewDatabase and often edits its XML text with string replacements. It then opens the database
''' with OpenDatabase, picks a tab and list entries, and clicks a convert or preview button. Finally
''' it reads the .vb, .Designer.vb and .vbproj files written beside the database, or inspects a
''' preview form through a FormHandlers entry that it adds and removes around the click. Expected
''' designer lines are matched character for character, padding included, so any change in the
''' generator's spacing fails here. Index 1 of tabSelect is the forms tab, and optContinuous(0) and
''' (1) choose a DataGridView or a DataRepeater for continuous subforms.
''' </summary>
Public Class FormTests
    <Fact> Public Sub FormsGiveClassDesignerAndProject()
        Ui.Run(Sub()
                   Dim db As String = NewDatabase()
                   Dim dir As String = Path.GetDirectoryName(db)
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   ' The forms tab holds lstForms; optContinuous(0) picks the DataGridView output
                   ' that the later asserts expect for the OrderLines subform.
                   frm.tabSelect.SelectedIndex = 1
                   frm.optContinuous(0).Checked = True
                   SelectItems(frm.lstForms, "Orders", "Suppliers")
                   frm.cmdConvertFrm.PerformClick()
                   ' Single fails unless exactly one message was recorded, so both forms must be
                   ' reported in one summary.
                   Assert.StartsWith("Successfully converted 2 Access Forms to VB.NET Forms.", Messages.Single())

                   Dim designer As String = File.ReadAllText(Path.Combine(dir, "Orders.Designer.vb"))
                   ' Header, detail and footer stack; twips become pixels at 2/27.
                   Assert.Contains("    Me.ShipName.Location = New System.Drawing.Point(111,53)", designer)
                   ' cmdClose sits in the footer, so its Y includes the heights of the header and
                   ' detail above it before the 2/27 scaling.
                   Assert.Contains("    Me.cmdClose.Location = New System.Drawing.Point(7,384)", designer)
                   ' Option buttons sit inside their group, page controls on their page.
                   Assert.Contains("    Me.ShipVia.Location = New System.Drawing.Point(7,80)", designer)
                   Assert.Contains("    Me.ShipVia.Controls.Add(Me.Speedy)", designer)
                   ' ShipVia is the group, so Speedy's point (7,23) is measured inside the group
                   ' box, not on the form.
                   Assert.Contains("    Me.Speedy.Location = New System.Drawing.Point(7,23)", designer)
                   ' The three lines must be consecutive: the page is added to the Details tab
                   ' control, given its caption as Text, and only then receives Freight.
                   Assert.Contains("    Me.Details.Controls.Add(Me.General)" & vbCrLf & "    Me.General.Text = ""General""" & vbCrLf & "    Me.General.Controls.Add(Me.Freight)", designer)
                   ' Freight's (15,26) is measured inside the General page.
                   Assert.Contains("    Me.Freight.Location = New System.Drawing.Point(15,26)", designer)
                   ' The continuous subform becomes a grid in its group box.
                   Assert.Contains("    Me.DataGridView1 = New System.Windows.Forms.DataGridView" & vbCrLf, designer)
                   ' The grid is a child of the OrderLines group box, which keeps its own location
                   ' line below.
                   Assert.Contains("    Me.OrderLines.Controls.Add(Me.DataGridView1)", designer)
                   ' A button without a picture gets no image file.
                   Assert.DoesNotContain("Image.FromFile", designer)
                   ' This line uses a padded layout, with several spaces before = and two after,
                   ' unlike the Point lines above; the match is exact, so that padding is part of
                   ' the expected output.
                   Assert.Contains("    Me.OrderLines.Location       =  New System.Drawing.Point(7,259)", designer)
                   ' Each listed name, including pages, option buttons, the group and the tab
                   ' control, must get a Friend WithEvents field typed from System.Windows.Forms.
                   For Each field As String In {"Title", "ShipName", "ShipVia", "Speedy", "United", "Shipped", "Details", "General", "Freight", "Notes", "ShipCountry", "OrderLines", "cmdClose"}
                       Assert.Contains("Friend WithEvents " & field & " As System.Windows.Forms.", designer)
                   Next

                   Dim code As String = File.ReadAllText(Path.Combine(dir, "Orders.vb"))
                   ' The form class is written as Friend, with its Inherits line following after
                   ' CR LF.
                   Assert.Contains("Friend Class Orders" & vbCrLf & "    Inherits System.Windows.Forms.Form", code)
                   ' Orders has a record source, so its code selects every column of Orders over
                   ' oleConn.
                   Assert.Contains("New OleDbCommand(""SELECT * FROM Orders"", oleConn)", code)
                   ' DoCmd.Close is not translated: it is kept as an 'OC: comment line, and the
                   ' class ends with a closing line that repeats the class name.
                   Assert.EndsWith("Private Sub cmdClose_Click()" & vbCrLf & "'OC:     DoCmd.Close" & vbCrLf & "End Sub" & vbCrLf & vbCrLf & "End Class  ' Class Orders" & vbCrLf, code)
                   ' A form without a RecordSource gets no data code.
                   Assert.DoesNotContain("OleDb", File.ReadAllText(Path.Combine(dir, "Suppliers.vb")))

                   Dim project As String = File.ReadAllText(Path.Combine(dir, "Orders.vbproj"))
                   ' The expected GUID is literal, so the project file must carry the same
                   ' ProjectGuid on every run.
                   Assert.Contains("<ProjectGuid>{486C5169-B7F7-478E-9F4D-F34AB0EC1747}</ProjectGuid>", project)
                   Assert.Contains("<Compile Include=""Suppliers.vb"">", project)
                   ' Designer files are tied to their code file through a DependentUpon element.
                   Assert.Contains("<DependentUpon>Orders.vb</DependentUpon>", project)
               End Sub)
    End Sub

    <Fact> Public Sub ControlsGiveDesignerLinesOfTheirOwn()
        Ui.Run(Sub()
                   Dim db As String = NewDatabase()
                   ' The edits rename Freight and ShipCountry with txt and cbo prefixes and put
                   ' XML-escaped quotes into the caption. They also insert a page named Other
                   ' Info, which has a space in its name and no controls, in front of the Notes
                   ' page.
                   Dim xml As String = File.ReadAllText(db).Replace("Name=""Freight""", "Name=""txtFreight""").Replace("Name=""ShipCountry""", "Name=""cboShipCountry""").Replace("Caption=""Orders"" DefaultView", "Caption=""Orders &quot;1996&quot;"" DefaultView").Replace("<Control ControlType=""124"" Name=""Notes""", "<Control ControlType=""124"" Name=""Other Info"" Left=""4900"" Top=""1000"" Width=""3800"" Height=""1500"" Caption=""Other""/><Control ControlType=""124"" Name=""Notes""")
                   ' Ship Region, with a space in its name, and the ShipperList subform are
                   ' inserted right after ShipCountry, so they land on ShipCountry's page, Notes.
                   xml = xml.Replace("ControlSource=""ShipCountry""/>", "ControlSource=""ShipCountry""/><Control ControlType=""109"" Name=""Ship Region"" Left=""5000"" Top=""1600"" Width=""1500"" Height=""300""/><Control ControlType=""112"" Name=""ShipperList"" Left=""5000"" Top=""2000"" Width=""3000"" Height=""400"" SourceObject=""Shippers""/>")
                   ' Ahead of OrderLines it adds Rush, Logo and Products, plus five ActiveX
                   ' controls. Their Class values name a common dialog, a rich text box, a
                   ' progress bar, an image list and a list view, and each carries one property to
                   ' write out.
                   File.WriteAllText(db, xml.Replace("<Control ControlType=""112"" Name=""OrderLines""",
                       "<Control ControlType=""105"" Name=""Rush"" Left=""2500"" Top=""1000"" Width=""1000"" Height=""240""/>" &
                       "<Control ControlType=""114"" Name=""Logo"" Left=""100"" Top=""2000"" Width=""900"" Height=""600""/>" &
                       "<Control ControlType=""110"" Name=""Products"" Left=""1000"" Top=""2000"" Width=""900"" Height=""600""/>" &
                       "<Control ControlType=""119"" Name=""dlgColour"" Class=""MSComDlg.CommonDialog.1"" OLEClass=""CommonDialog"" MaxFileSize=""260"" Color=""255""/>" &
                       "<Control ControlType=""119"" Name=""rtfNotes"" Class=""RICHTEXT.RichtextCtrl.1"" OLEClass=""RichTextCtrl"" BorderStyle=""1""/>" &
                       "<Control ControlType=""119"" Name=""prgStatus"" Class=""MSComctlLib.ProgCtrl.2"" OLEClass=""ProgCtrl"" Max=""100""/>" &
                       "<Control ControlType=""119"" Name=""imlIcons"" Class=""MSComctlLib.ImageListCtrl.2"" OLEClass=""ImageListCtrl"" BackColor=""16777215""/>" &
                       "<Control ControlType=""119"" Name=""lvwItems"" Class=""MSComctlLib.ListViewCtrl.2"" OLEClass=""ListViewCtrl"" View=""3""/>" &
                       "<Control ControlType=""112"" Name=""OrderLines"""))
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   frm.tabSelect.SelectedIndex = 1
                   SelectItems(frm.lstForms, "Orders")
                   frm.cmdConvertFrm.PerformClick()
                   Dim dir As String = Path.GetDirectoryName(db)
                   ' A text box and a combo box are bound to the column in their ControlSource.
                   Dim code As String = File.ReadAllText(Path.Combine(dir, "Orders.vb"))
                   ' The bindings use the new txt and cbo names: the text box binds Text and the
                   ' combo box binds SelectedValue, both to BindingSource1 with formatting
                   ' enabled.
                   Assert.Contains("txtFreight.DataBindings.Add(""Text"", BindingSource1, ""Freight"", True)", code)
                   Assert.Contains("cboShipCountry.DataBindings.Add(""SelectedValue"", BindingSource1, ""ShipCountry"", True)", code)
                   ' The caption's quotes become single quotes in the one Text line.
                   Assert.Equal({"    Me.Text = ""Orders '1996'"""}, File.ReadAllLines(Path.Combine(dir, "Orders.Designer.vb")).Where(Function(line) line.StartsWith("    Me.Text =")))
                   ' Rush has Left 2500 and Top 1000 in the detail section. At 2/27, 2500*2/27 =
                   ' 185.2 gives X 185, and adding the 600-twip form header gives (600 +
                   ' 1000)*2/27 = 118.52, which rounds to Y 119.
                   Dim designer As String = File.ReadAllText(Path.Combine(dir, "Orders.Designer.vb"))
                   ' An option button on the form is placed in pixels; every line names its control.
                   Assert.Contains("    Me.Rush.Location = New System.Drawing.Point(185,119)", designer)
                   ' An empty Tag line is still written for each of these controls.
                   Assert.Contains("    Me.Rush.Tag = """"", designer)
                   Assert.Contains("    Me.Logo.Tag = """"", designer)
                   ' For Products the TabStop and Tag lines must be adjacent, joined by CR LF.
                   Assert.Contains("    Me.Products.TabStop = True" & vbCrLf & "    Me.Products.Tag = """"", designer)
                   ' ActiveX property lines pad the property name before =, and the number of
                   ' spaces is part of each expected line.
                   Assert.Contains("    Me.prgStatus.Max           = 100", designer)
                   Assert.Contains("    Me.rtfNotes.BorderStyle   = 1", designer)
                   ' The Win32 colour integer from the XML is passed unchanged to
                   ' ColorTranslator.FromWin32.
                   Assert.Contains("    Me.imlIcons.BackColor  = System.Drawing.ColorTranslator.FromWin32(16777215)", designer)
                   ' The list view's View value 3 is expected as the member name View.SmallIcon,
                   ' not as a number.
                   Assert.Contains("    Me.lvwItems.View          = View.SmallIcon", designer)
                   ' A common dialog with a colour set is a colour dialog.
                   Assert.Matches("Me\.\s+dlgColour\s+= New System\.Windows\.Forms\.ColorDialog", designer)
                   ' The same control is declared as a ColorDialog field, and its Color goes
                   ' through FromWin32 like the image list's BackColor.
                   Assert.Contains("Friend WithEvents dlgColour As System.Windows.Forms.ColorDialog", designer)
                   Assert.Contains("    Me.dlgColour.Color         = System.Drawing.ColorTranslator.FromWin32(255)", designer)
                   ' An empty page is added too; the controls of the pages after it get their lines,
                   ' each added once under its declared name.
                   Assert.Contains("    Me.Details.Controls.Add(Me.Other_Info)", designer)
                   ' The Name string matches the renamed control, cboShipCountry, not the
                   ' ShipCountry column it stays bound to.
                   Assert.Contains("    Me.cboShipCountry.Name = ""cboShipCountry""", designer)
                   ' Ship Region becomes Ship_Region, just as Other Info became Other_Info: a
                   ' space in an Access name turns into an underscore.
                   Assert.Contains("    Me.Notes.Controls.Add(Me.Ship_Region)", designer)
                   ' Regex.Matches with Assert.Single fails if ShipperList is added to a container
                   ' more than once.
                   Assert.Single(Text.RegularExpressions.Regex.Matches(designer, "Controls\.Add\(Me\.ShipperList\)"))
               End Sub)
    End Sub

    <Fact> Public Sub ContinuousFormAsDataRepeaterKeepsItsModule()
        Ui.Run(Sub()
                   Dim db As String = NewDatabase()
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   frm.tabSelect.SelectedIndex = 1
                   ' Index 1 of optContinuous asks for a DataRepeater instead of a grid; Orders
                   ' and its subform Order Lines are converted in the same run.
                   frm.optContinuous(1).Checked = True
                   SelectItems(frm.lstForms, "Orders", "Order Lines")
                   frm.cmdConvertFrm.PerformClick()
                   frm.optContinuous(0).Checked = True
                   ' The two forms still give a single message.
                   Assert.Single(Messages)
                   Dim dir As String = Path.GetDirectoryName(db)
                   ' The continuous subform's controls sit in the repeater's item as on their own form.
                   Dim designer As String = File.ReadAllText(Path.Combine(dir, "Orders.Designer.vb"))
                   ' Lines for the repeater's item template omit the Me. prefix that the other
                   ' designer lines use.
                   Assert.Contains("    DataRepeater1.ItemTemplate.Controls.Add(Quantity)", designer)
                   Assert.Contains("    Me.Quantity.Location = New System.Drawing.Point(230,0)", designer)
                   ' The repeater's Size line uses the padded layout and is matched exactly.
                   Assert.Contains("    DataRepeater1.Size       =  New System.Drawing.Size(519,104)", designer)
                   ' Converting Order Lines as a form of its own also declares a DataRepeater1
                   ' field, typed from the PowerPacks library.
                   Assert.Contains("Friend WithEvents DataRepeater1 As Microsoft.VisualBasic.PowerPacks.DataRepeater", File.ReadAllText(Path.Combine(dir, "Order_Lines.Designer.vb")))
                   ' Unlike DoCmd statements, Me.Requery in the subform's module is kept
                   ' unchanged, with no 'OC: prefix.
                   Assert.EndsWith("Private Sub Quantity_AfterUpdate()" & vbCrLf & "    Me.Requery" & vbCrLf & "End Sub" & vbCrLf & vbCrLf & "End Class  ' Class Order_Lines" & vbCrLf,
                                   File.ReadAllText(Path.Combine(dir, "Order_Lines.vb")))
               End Sub)
    End Sub

    <Fact> Public Sub DataRepeaterSelectsAndBindsTheBoundColumns()
        Ui.Run(Sub()
                   Dim db As String = NewDatabase()
                   ' Order Lines gets a calculated text box first, a combo box and a later check box.
                   File.WriteAllText(db, File.ReadAllText(db).Replace("<Control ControlType=""109"" Name=""ProductID""", "<Control ControlType=""109"" Name=""Line Total"" Left=""4200"" Top=""0"" Width=""1000"" Height=""300"" ControlSource=""=[Quantity]*2""/><Control ControlType=""111"" Name=""ProductID""").Replace("ControlSource=""Quantity""/>", "ControlSource=""Quantity""/><Control ControlType=""106"" Name=""Discontinued"" Left=""5300"" Top=""0"" Width=""300"" Height=""240"" ControlSource=""Discontinued""/>"))
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   frm.tabSelect.SelectedIndex = 1
                   frm.optContinuous(1).Checked = True
                   ' Suppliers is converted in the same run to show that a form without data gets
                   ' no repeater even with the repeater option on.
                   SelectItems(frm.lstForms, "Orders", "Order Lines", "Suppliers")
                   frm.cmdConvertFrm.PerformClick()
                   frm.optContinuous(0).Checked = True
                   Dim dir As String = Path.GetDirectoryName(db)
                   ' As a subform and as a form of its own.
                   For Each designer As String In {File.ReadAllText(Path.Combine(dir, "Orders.Designer.vb")), File.ReadAllText(Path.Combine(dir, "Order_Lines.Designer.vb"))}
                       ' Line Total's source begins with = and is left out. Discontinued was
                       ' inserted right after Quantity, and the SELECT keeps that order. The table
                       ' name is bracketed because Order Details has a space.
                       Assert.Contains("New OleDbCommand(""SELECT ProductID, Quantity, Discontinued FROM [Order Details]"", oleConn)", designer)
                       Assert.DoesNotContain("Line_Total.DataBindings", designer)
                   Next
                   ' A single form without data declares no repeater, so it resumes none.
                   Assert.DoesNotContain("DataRepeater1", File.ReadAllText(Path.Combine(dir, "Suppliers.Designer.vb")))
               End Sub)
    End Sub

    <Fact> Public Sub DataGridKeepsALowerCaseSelect()
        Ui.Run(Sub()
                   Dim db As String = NewDatabase()
                   ' The subform's RecordSource becomes a lower-case SELECT, and the Orders
                   ' module's DoCmd.Close becomes a DoCmd.Requery of ShipName.
                   File.WriteAllText(db, File.ReadAllText(db).Replace("RecordSource=""Order Details""", "RecordSource=""select * from [Order Details]""").Replace("    DoCmd.Close", "    DoCmd.Requery ""ShipName"""))
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   frm.tabSelect.SelectedIndex = 1
                   frm.optContinuous(0).Checked = True
                   SelectItems(frm.lstForms, "Orders", "Order Lines")
                   frm.cmdConvertFrm.PerformClick()
                   Dim dir As String = Path.GetDirectoryName(db)
                   ' As a subform and as a form of its own.
                   For Each name As String In {"Orders.Designer.vb", "Order_Lines.Designer.vb"}
                       ' The statement is used as written, lower case included, with the adapter
                       ' and connection named with the suffix 1.
                       Assert.Contains("dataAdapter1.SelectCommand = New OleDbCommand(""select * from [Order Details]"", oleConn1)", File.ReadAllText(Path.Combine(dir, name)))
                   Next
                   ' DoCmd.Requery in the form's module becomes a Refresh and nothing else.
                   Assert.EndsWith("ShipName.Refresh()   '     DoCmd.Requery ""ShipName""" & vbCrLf & "End Sub" & vbCrLf & vbCrLf & "End Class  ' Class Orders" & vbCrLf, File.ReadAllText(Path.Combine(dir, "Orders.vb")))
               End Sub)
    End Sub

    <Fact> Public Sub AccdbFormKeepsItsModule()
        Ui.Run(Sub()
                   ' NewDatabase is called only for its folder; the .accdb file is written beside
                   ' it.
                   Dim db As String = Path.Combine(Path.GetDirectoryName(NewDatabase()), "Northwind 2007.accdb")
                   ' Range(2, 41) yields F2 to F42, so together with Main Switchboard the file
                   ' lists 42 forms.
                   Dim forms As String = String.Concat(Enumerable.Range(2, 41).Select(Function(i) "<Form Name=""F" & i & """ DateCreated=""2006-10-11""/>"))
                   ' The module text uses bare line feeds, while the expected output below has CR
                   ' LF line ends.
                   File.WriteAllText(db, "<Database Version=""12.0"" AccessVersion=""12.0"" StartUpForm=""Main Switchboard""><Form Name=""Main Switchboard"" DateCreated=""2006-10-11"" HasModule=""True""><Section Index=""0"" Height=""1000""/><Module>Option Compare Database" & vbLf & "Private Sub Form_Load()" & vbLf & "    DoCmd.Maximize" & vbLf & "End Sub</Module></Form>" & forms & "</Database>")
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   frm.tabSelect.SelectedIndex = 1
                   SelectItems(frm.lstForms, "Main Switchboard")
                   frm.cmdConvertFrm.PerformClick()
                   ' Form_Load keeps its Sub lines while DoCmd.Maximize survives only as an 'OC:
                   ' comment; the space in the form name becomes an underscore in the class name.
                   Assert.EndsWith("Private Sub Form_Load()" & vbCrLf & "'OC:     DoCmd.Maximize" & vbCrLf & "End Sub" & vbCrLf & vbCrLf & "End Class  ' Class Main_Switchboard" & vbCrLf,
                                   File.ReadAllText(Path.Combine(Path.GetDirectoryName(db), "Main_Switchboard.vb")))
               End Sub)
    End Sub

    <Fact> Public Sub FormOutsideTheSampleDatesIsNotConverted()
        Ui.Run(Sub()
                   Dim db As String = NewDatabase()
                   File.WriteAllText(db, File.ReadAllText(db).Replace("<Form Name=""Customers"" DateCreated=""1996-04-10""", "<Form Name=""Customers"" DateCreated=""1999-04-10"""))
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   frm.tabSelect.SelectedIndex = 1
                   SelectItems(frm.lstForms, "Customers")
                   frm.cmdConvertFrm.PerformClick()
                   ' The only change is the Customers form's creation date, and no Customers.vb is
                   ' expected; no message is checked.
                   Assert.False(File.Exists(Path.Combine(Path.GetDirectoryName(db), "Customers.vb")))
               End Sub)
    End Sub

    <Fact> Public Sub PreviewShowsTheFormsLayout()
        Ui.Run(Sub()
                   Dim frm As frmObjectConverter = OpenDatabase(NewDatabase())
                   Dim shown As New List(Of String)
                   Dim caption As String = Nothing
                   ' The handler stored under Form1 receives the preview form, records its caption
                   ' and each top-level control's text and bounds, and closes it so the click can
                   ' return.
                   FormHandlers("Form1") = Sub(preview As Form)
                                               caption = preview.Text
                                               For Each ctl As Control In preview.Controls
                                                   shown.Add(ctl.Text & " " & ctl.Bounds.ToString())
                                               Next
                                               preview.Close()
                                           End Sub
                   frm.tabSelect.SelectedIndex = 1
                   SelectItems(frm.lstForms, "Customers")
                   ' cmdObjProps opens the preview of the form selected in lstForms.
                   frm.cmdObjProps.PerformClick()
                   ' Removing the entry right after the click keeps this handler from receiving
                   ' any later Form1 preview.
                   FormHandlers.Remove("Form1")
                   ' Controls are listed in the order of preview.Controls; only the label has
                   ' text, so the other two entries start with a space.
                   Assert.Equal("Customers", caption)
                   ' Each Access control becomes a control at its twips in pixels; a label shows its caption.
                   Assert.Equal({"Company: {X=7,Y=7,Width=93,Height=20}", " {X=107,Y=7,Width=200,Height=20}", " {X=7,Y=33,Width=300,Height=60}"}, shown)
               End Sub)
    End Sub

    <Fact> Public Sub PreviewShowsOptionGroupAndTabPages()
        Ui.Run(Sub()
                   Dim db As String = NewDatabase()
                   ' A page header whose height has no bit of the form header's 600 twips; a single-form subform on the second page.
                   File.WriteAllText(db, File.ReadAllText(db).Replace("<Section Index=""0"" Height=""4500"">", "<Section Index=""3"" Height=""384""/><Section Index=""0"" Height=""4500"">") _
                                     .Replace("<Control ControlType=""111"" Name=""ShipCountry""", "<Control ControlType=""112"" Name=""Shipper"" Left=""5000"" Top=""1600"" Width=""2000"" Height=""600"" SourceObject=""Shippers""/><Control ControlType=""111"" Name=""ShipCountry"""))
                   ' With the page header, the detail starts 600 + 384 = 984 twips down, which is
                   ' 984*2/27 = 72.9 pixels, before a detail control's own Top is added.
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   Dim shown As New List(Of String)
                   ' Each entry holds the control's type, name, bounds and Visible flag, plus the
                   ' types and texts of its children, so group contents and tab pages appear in
                   ' one string.
                   FormHandlers("Form1") = Sub(preview As Form)
                                               For Each ctl As Control In preview.Controls
                                                   shown.Add(ctl.GetType().Name & " " & ctl.Name & " " & ctl.Bounds.ToString() & " " & ctl.Visible & " " & String.Join(",", ctl.Controls.Cast(Of Control)().Select(Function(c) c.GetType().Name & " " & c.Text)))
                                               Next
                                               preview.Close()
                                           End Sub
                   frm.tabSelect.SelectedIndex = 1
                   SelectItems(frm.lstForms, "Orders")
                   frm.cmdObjProps.PerformClick()
                   ' The page controls come first in preview.Controls. ShipCountry and Shipper, on
                   ' Notes, are hidden, while Freight, on General, is shown. Shipper, a
                   ' single-form subform, is a PictureBox here, and the DataGridView's two
                   ' children are its own scroll bars.
                   FormHandlers.Remove("Form1")
                   ' Each control keeps its type, the page controls once each with their names and only the first page's shown,
                   ' the group and the tab control in pixels, detail controls below the header and the page header.
                   Assert.Equal({"ComboBox ShipCountry {X=333,Y=146,Width=133,Height=21} False ",
                                 "PictureBox Shipper {X=333,Y=172,Width=133,Height=40} False ",
                                 "TextBox Freight {X=333,Y=146,Width=100,Height=20} True ",
                                 "Label  {X=7,Y=7,Width=200,Height=27} True ",
                                 "Label  {X=7,Y=108,Width=87,Height=20} True ",
                                 "TextBox  {X=100,Y=108,Width=200,Height=20} True ",
                                 "GroupBox  {X=7,Y=140,Width=133,Height=80} True RadioButton ,RadioButton ",
                                 "CheckBox  {X=167,Y=140,Width=20,Height=16} True ",
                                 "TabControl  {X=320,Y=106,Width=267,Height=133} True TabPage General,TabPage Notes",
                                 "DataGridView  {X=7,Y=294,Width=533,Height=93} True HScrollBar ,VScrollBar ",
                                 "Button  {X=7,Y=423,Width=100,Height=23} True "}, shown)
               End Sub)
    End Sub

    <Fact> Public Sub ProjectTabConvertsFormsAndModulesWithTheStartupForm()
        Ui.Run(Sub()
                   Dim db As String = NewDatabase()
                   Dim dir As String = Path.GetDirectoryName(db)
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   ' Index 5 is the project tab: lstObjects mixes forms and modules, and
                   ' cboFormNames names the startup form.
                   frm.tabSelect.SelectedIndex = 5
                   SelectItems(frm.lstObjects, "Customers", "Startup", "Utility Functions")
                   frm.cboFormNames.Text = "Customers"
                   frm.cmdConvertObj.PerformClick()
                   ' Startup is a form, so the message counts Customers and Startup as two forms
                   ' and Utility Functions as one module.
                   Assert.StartsWith("Successfully converted 2 Access Forms and 1 Module to Visual Basic .NET.", Messages.Single())
                   Dim project As String = File.ReadAllText(Path.Combine(dir, "Orders.vbproj"))
                   ' The startup object joins Orders, the name also given to the project file,
                   ' with the form's class name.
                   Assert.Contains("<StartupObject>Orders.Customers</StartupObject>", project)
                   ' Each file must be both listed in the project and present on disk; the module
                   ' has no Designer file.
                   For Each item As String In {"Utility_Functions.vb", "Startup.Designer.vb", "Startup.vb", "Customers.Designer.vb", "Customers.vb"}
                       Assert.Contains("<Compile Include=""" & item & """>", project)
                       Assert.True(File.Exists(Path.Combine(dir, item)), item)
                   Next
                   ' A single-form subform becomes a group box of its size.
                   Assert.Contains("    Me.ShipperDetails.Size       =  New System.Drawing.Size(333,67)", File.ReadAllText(Path.Combine(dir, "Customers.Designer.vb")))
               End Sub)
    End Sub
End Class
