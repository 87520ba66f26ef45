''' <summary>
''' Tests that convert queries of an opened database into Visual Basic module files written beside
''' the database. Each test opens a fresh copy, selects queries in lstQueries, clicks a convert
''' button and reads the .vb files back. With one query selected, the module and file are named
''' after the query, with spaces turned into underscores. With chkMultiSel checked, every query goes
''' into one module named after the database file plus "Queries". Clicking convert with nothing
''' selected shows one message and writes nothing.
''' </summary>
Public Class QueryTests
    <Fact> Public Sub OneQueryGivesItsOwnModule()
        Ui.Run(Sub()
                   Dim db As String = NewDatabase()
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   SelectItems(frm.lstQueries, "Products Above Average Price")
                   frm.cmdConvertQry.PerformClick()
                   ' The file name follows the module name: "Products Above Average Price" becomes
                   ' Products_Above_Average_Price.vb.
                   Dim text As String = File.ReadAllText(Path.Combine(Path.GetDirectoryName(db), "Products_Above_Average_Price.vb"))
                   ' The SQL is compared character for character, including the double space
                   ' before ORDER BY, so any change to how the statement text is copied makes this
                   ' fail.
                   Assert.Equal("Module Products_Above_Average_Price" & vbCrLf &
                                "    Dim strSQL as String = """"" & vbCrLf &
                                "    Sub Products_Above_Average_Price()" & vbCrLf &
                                "        strSQL = ""SELECT ProductName, UnitPrice FROM Products WHERE UnitPrice > (SELECT Avg(UnitPrice) FROM Products)  ORDER BY UnitPrice DESC;""" & vbCrLf &
                                "    End Sub" & vbCrLf &
                                "End Module" & vbCrLf, text)
                   ' OpenDatabase cleared Messages before clicking Open, so this counts every box
                   ' from opening through conversion and expects exactly one.
                   Assert.Single(Messages)
               End Sub)
    End Sub

    <Fact> Public Sub SeveralQueriesGiveOneModuleOrOneEach()
        Ui.Run(Sub()
                   Dim db As String = NewDatabase()
                   Dim dir As String = Path.GetDirectoryName(db)
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   frm.chkMultiSel.Checked = True
                   ' In multi-select mode the all-queries button names the module after the
                   ' database: Orders.mdb gives OrdersQueries.vb.
                   frm.cmdAllQrys.PerformClick()
                   Dim text As String = File.ReadAllText(Path.Combine(dir, "OrdersQueries.vb"))
                   Assert.StartsWith("Module OrdersQueries" & vbCrLf & "    Dim strSQL as String = """"", text)
                   Assert.Contains("    Sub Order_Subtotals()", text)
                   Assert.Contains("        strSQL = ""SELECT CompanyName, City FROM Customers WHERE City = 'London';""", text)
                   Assert.EndsWith("    End Sub" & vbCrLf & "End Module" & vbCrLf, text)
                   ' Splitting on the Sub indent gives one more piece than there are matches, so
                   ' Length - 1 counts the Sub blocks; three are expected.
                   Assert.Equal(3, text.Split({"    Sub "}, StringSplitOptions.None).Length - 1)

                   ' With chkMultiSel cleared, each selected query gets its own file in the same
                   ' folder.
                   frm.chkMultiSel.Checked = False
                   SelectItems(frm.lstQueries, "Order Subtotals", "Customers By City")
                   frm.cmdConvertQry.PerformClick()
                   Assert.True(File.Exists(Path.Combine(dir, "Order_Subtotals.vb")))
                   Assert.True(File.Exists(Path.Combine(dir, "Customers_By_City.vb")))
               End Sub)
    End Sub

    <Fact> Public Sub AccdbQueriesGiveOneModuleNamedAfterTheDatabase()
        Ui.Run(Sub()
                   Dim db As String = Path.Combine(Path.GetDirectoryName(NewDatabase()), "Northwind 2007.accdb")
                   ' Builds forms F2 through F42 (41 of them); with Main Switchboard the written
                   ' file declares 42 forms.
                   Dim forms As String = String.Concat(Enumerable.Range(2, 41).Select(Function(i) "<Form Name=""F" & i & """ DateCreated=""2006-10-11""/>"))
                   File.WriteAllText(db, "<Database Version=""12.0"" AccessVersion=""12.0"" StartUpForm=""Main Switchboard""><Query Name=""A"" SQL=""SELECT 1;""/><Query Name=""B"" SQL=""SELECT 2;""/><Form Name=""Main Switchboard"" DateCreated=""2006-10-11""/>" & forms & "</Database>")
                   Dim frm As frmObjectConverter = OpenDatabase(db)
                   frm.chkMultiSel.Checked = True
                   frm.cmdAllQrys.PerformClick()
                   ' The module name is the file name without its extension, with the space made
                   ' an underscore and "Queries" appended.
                   Assert.StartsWith("Module Northwind_2007Queries" & vbCrLf, File.ReadAllText(Path.Combine(Path.GetDirectoryName(db), "Northwind_2007Queries.vb")))
               End Sub)
    End Sub

    <Fact> Public Sub NothingSelectedIsRefused()
        Ui.Run(Sub()
                   Dim frm As frmObjectConverter = OpenDatabase(NewDatabase())
                   ' With no names given, SelectItems deselects every item.
                   SelectItems(frm.lstQueries)
                   frm.cmdConvertQry.PerformClick()
                   Assert.Single(Messages)
                   ' The folder comes from lblCurDb.Text, so the label must hold the full database
                   ' path; the folder is new, so no .vb file means nothing was written.
                   Assert.Empty(Directory.GetFiles(Path.GetDirectoryName(frm.lblCurDb.Text), "*.vb"))
               End Sub)
    End Sub
End Class
