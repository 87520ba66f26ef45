' Holds the help text for the converter and the paging logic for the multi-page information panel
' on frmObjectConverter. Each topic function builds a header and a body in local strings and
' writes its captions into the shared ArrLbls array at indexes 1 to 5. Nothing clears that array
' between calls, so a topic that writes fewer slots leaves the later ones holding the previous
' topic's captions. MeterInit loads seven pages of text into the form's lblInfo labels and resets
' a page counter that is kept as text in lblCurrentPage. DispNextPage and DispPrevPage then step
' that counter and swap which label is visible, and they rely on the Next and Previous buttons
' being disabled at the two ends. F1Help opens the compiled help file, and DispHelp makes sure an
' Access application object exists, bringing the Access window forward and retrying the failed
' statement when error -2147467259 is raised.
Imports System
Imports Microsoft.VisualBasic.PowerPacks.ShapeContainer
Imports Microsoft.VisualBasic.PowerPacks.Shape
Imports Microsoft.VisualBasic.PowerPacks.LineShape
Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Every member is Public and module-level, so it lives for the whole process. A value written to
''' ArrLbls or mblnFirstTimeHelp by one caller is seen by every later caller, and the order of calls
''' from the forms decides what these arrays hold.
''' </summary>
Module modObjectConverterHelp
    ''' <summary>
    ''' Declares the ANSI WinHelpA entry point of user32. The &amp; and $ type suffixes make the
    ''' handle, command and data parameters Long and the file name a String, and a Declare without a
    ''' charset marshals strings as ANSI. F1Help shows help through System.Windows.Forms.Help, not
    ''' through this declaration.
    ''' </summary>
    Declare Function WinHelp& Lib "user32" Alias "WinHelpA" (ByVal hwnd&, ByVal lpHelpFile$, ByVal wCommand&, ByVal dwData&)
    Public Const HELP_CONTEXTPOPUP = &H8
    Public Const HELP_CONTENTS = &H3
    Public Const HELP_FINDER = &HB
    ''' <summary>
    ''' The compiled HTML help file that F1Help shows, as the HelpProvider hlpVboc does for F1.
    ''' </summary>
    Public Const HELP_FILENAME = "ochelp.chm"
    Public Const GW_HWNDNEXT = 2
    Public mblnFirstTimeHelp As Boolean
    ''' <summary>
    ''' Sets the bounds of the two arrays below and the page range of the lblInfo panel. MeterInit
    ''' fills pages 0 to TOTAL_PAGES, which is seven labels for the value 6, and stores 6 in
    ''' lblLastPage. The last page index therefore equals this constant, not TOTAL_PAGES - 1.
    ''' </summary>
    Public Const TOTAL_PAGES As Short = 6
    Public ArrChkBxs(TOTAL_PAGES - 1) As String
    ''' <summary>
    ''' Shared caption list for the topic functions. With upper bound TOTAL_PAGES - 1 it has slots 0
    ''' to 5, and the topics write only slots 1 to 5, each overwriting just the slots it sets. For
    ''' example, PricingHelp run after MainHelp leaves slots 3 to 5 holding 'Conversion Tips', 'VBA
    ''' Code' and 'About Object Converter'.
    ''' </summary>
    Public ArrLbls(TOTAL_PAGES - 1) As String

    ''' <summary>
    ''' Shows the contents of HELP_FILENAME in the HTML Help viewer and returns without waiting
    ''' for it.
    ''' </summary>
    Public Sub F1Help()

        Dim lngReturn As Long
        Dim lngHelp As Long
        Dim lngContext As Long

        lngReturn = 0
        lngHelp = HELP_FINDER

        lngContext = 0

        ' A .chm file is compiled HTML help, which only the HTML Help viewer opens; this is the
        ' call the HelpProvider makes with its HelpNamespace.
        System.Windows.Forms.Help.ShowHelp(Nothing, HELP_FILENAME, System.Windows.Forms.HelpNavigator.TableOfContents)
    End Sub

    ''' <summary>
    ''' Makes sure an Access application object exists. If AccessActive reports no active instance,
    ''' a new Access.Application is created and stored in pAccessApp. On success the function
    ''' returns i, which is still the Short default 0 because nothing assigns it. If the Case Else
    ''' branch of the handler runs, the assignment is never reached and the untyped Function returns
    ''' Nothing.
    ''' </summary>
    Public Function DispHelp(ByRef strHdr As String, ByRef strText As String, ByRef intBtnType As Short)
        ' Sends any runtime error in the body, including one raised by AccessActive or by creating
        ' the Access object, to DispHelp_Err so it can be retried or reported.
        On Error GoTo DispHelp_Err

        Dim i As Short

        If AccessActive() Then
        Else
            ' pAccessApp is not declared locally, so the Access instance created here outlives
            ' this call and stays referenced after DispHelp returns.
            pAccessApp = New Microsoft.Office.Interop.Access.Application
        End If
        Dim b As Microsoft.Office.Core.Balloon

        DispHelp = i
        Exit Function

DispHelp_Err:
        ' Err.Number chooses the recovery: one specific error number gets a retry, and every other
        ' number is reported in a message box, after which the function gives up.
        Select Case Err.Number
            ' For error -2147467259, Access is activated by its window title if AccessActive says
            ' it is not active. Resume then runs the statement that raised the error again, so the
            ' failed step is retried after the window has been brought forward.
            Case -2147467259
                If Not AccessActive() Then
                    ' AppActivate looks up a top-level window by the title 'Microsoft Access' and
                    ' raises an error when none matches. An error raised while this handler is
                    ' running is not trapped by On Error GoTo; it passes to the caller.
                    AppActivate("Microsoft Access")
                End If
                Resume
            Case Else
                ' Shows the error number and description in a critical message box. Control then
                ' falls out of the Select block to End Function, so the caller receives the
                ' default return value, not i.
                MsgBox("DispHelp() - Error #" & Err.Number & vbCrLf & Err.Description, Microsoft.VisualBasic.MsgBoxStyle.Critical, "Object Converter Help")
                b = Nothing
        End Select
    End Function

    Public Sub DisplayHelpInfo()

    End Sub

    ''' <summary>
    ''' Builds the license topic. strText is three paragraphs separated by blank lines (a doubled
    ''' vbCrLf), and the three site-license price tiers go into slots 1 to 3, leaving slots 4 and 5
    ''' as the previous topic left them.
    ''' </summary>
    Public Function LicenseHelp()

        Dim strHdr As String

        strHdr = "License Agreement"

        Dim strText As String

        strText = "This license allows you to use only one registered copy of the Object Converter at any time. " & vbCrLf & vbCrLf

        strText = strText & "You may use the registered version of the Object Converter over a network, provided that each workstation has individual licenses for the software." & vbCrLf & vbCrLf

        strText = strText & "Pricing for site licenses are... "

        ArrLbls(1) = "2 to 5 computers $199.95"
        ArrLbls(2) = "6 to 10 computers $179.95"
        ArrLbls(3) = "11 to 25 computers $149.95"

        Dim frm As frmHelp
    End Function

    ''' <summary>
    ''' Builds the About topic. Only ArrLbls(1) is written, with the 'System Information' caption,
    ''' so slots 2 to 5 keep whatever an earlier topic stored.
    ''' </summary>
    Public Function AboutHelp()

        Dim strHdr As String

        strHdr = "About Object Converter"

        Dim strText As String

        ' A single vbCrLf ends a line and a doubled vbCrLf leaves a blank line, so this one
        ' continued expression produces a text in three separate blocks.
        strText = "Microsoft Access to Visual Basic .NET" & vbCrLf & _
                  "Object Converter® (Evaluation)" & vbCrLf & vbCrLf & _
                  "Developed by Alex Morgan" & vbCrLf & _
                  "Springfield, Example Province" & vbCrLf & _
                  "Exampleland" & vbCrLf & vbCrLf & _
                  "Copyright © 2003 MireTro" & vbCrLf & _
                  "http://www.software-vendor.example"

        ArrLbls(1) = "System Information"

        Dim frm As frmHelp
    End Function

    ''' <summary>
    ''' Fills all five caption slots, 1 to 5, with long explanatory paragraphs instead of short
    ''' topic names, so this topic fully replaces whatever an earlier topic left in those slots;
    ''' slot 0 is still never touched.
    ''' </summary>
    Public Function AccessObjectsHelp()

        Dim strHdr As String

        strHdr = "Access Objects"

        Dim strText As String

        strText = "The Object Converter maps Control Objects on Forms and Reports to the equivalent Visual Basic Control Object where applicable. The following information provides an overview of the Controls and the specific differences between the Objects."

        ArrLbls(1) = "Image controls will display without their images if the converted Access Image path is empty. If the Access Image path is not empty, the Object Converter automatically loads the Image in the Form_Initialize or Form_Load event at runtime."
        ArrLbls(2) = "Bound and Unbound Object Frame controls are converted to Visual Basic .NET OLE controls. Opening a Form that contains an OLE control may generate the 'Cannot create embedded object in...' error. Right click the control and select the Insert Object... menu item to set the filename to use."
        ArrLbls(3) = "If a ListBox or ComboBox control are bound to a Table or Query, the Object Converter will convert the control to a Visual Basic DBList or DBCombo control with its Bound Column properties. In Visual Basic, set the RowSource property of the control in the Properties list to display its data."
        ' This entry is one string of three paragraphs joined by vbCrLf pairs. It occupies a
        ' single slot even though it covers Subforms, DataGrid mapping and Subreports.
        ArrLbls(4) = "The Subform or Subreport controls have no Visual Basic equivalent. If the DefaultView property of a Subform is set to a Single or Continuous Form, the Object Converter maps the control to the Visual Basic PictureBox control and displays all the controls contained in the Subform." & vbCrLf & _
    "In Visual Basic, the DataRepeater control can be used to duplicate the functionality of a Continuous Form." & vbCrLf & vbCrLf & _
    "If the DefaultView is set to a Continuous Form or DataSheet the control is mapped to the Visual Basic DataGrid control. An ADO Data Control is created for each DataGrid control. Set the DataSource property of the DataGrid Control to the appropriate ADO Data Control to display the DataGrid's data. If the error 'Syntax Error in FROM Clause' displays then the Access RecordSource property is bound to a Query. Copy the Query's SQL and set the DataSource property to the SQL to display the data that is bound to the DataGrid." & vbCrLf & vbCrLf & _
    "Subreports are mapped to the Visual Basic PictureBox control by default and all controls contained in the Subreport are displayed. The Object Converter converts Subforms/Subreports nested to two levels (a Subform within a Subform)."
        ArrLbls(5) = "Converted Tab or DataGrid controls may appear very small when a Form is opened in Visual Basic for the first time. To display the control correctly, click on the control to select it and then resize the control slightly."

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Puts the whole topic into strText, indenting the Common Controls list with five spaces. No
    ''' ArrLbls slot is written, so the captions from the last topic that wrote them stay in place.
    ''' </summary>
    Public Function ActiveXHelp()

        Dim strHdr As String

        strHdr = "ActiveX Custom Controls"

        Dim strText As String

        strText = "Object Converter converts the following ActiveX controls." & vbCrLf & vbCrLf & _
                  "The Microsoft Windows Common Controls..." & vbCrLf & vbCrLf & _
                  "     ImageList" & vbCrLf & _
                  "     ListView" & vbCrLf & _
                  "     ProgressBar" & vbCrLf & _
                  "     RichTextBox" & vbCrLf & _
                  "     Slider" & vbCrLf & _
                  "     StatusBar" & vbCrLf & _
                  "     TabStrip" & vbCrLf & _
                  "     TreeView" & vbCrLf & vbCrLf & _
                  "ADO Data Control" & vbCrLf & _
                  "Calendar Control" & vbCrLf & _
                  "Common Dialog Control" & vbCrLf & _
                  "DataGrid Control" & vbCrLf & _
                  "Tab Control" & vbCrLf & vbCrLf & _
                  "The CalleDor Visual Basic Subform Control is automatically " & vbCrLf & _
                  "added to created Visual Basic project files. Refer to the " & vbCrLf & _
                  "Readme.txt file for information on how to use the CalleDor " & vbCrLf & _
                  "Subform Control to simulate the functionality of the Access Subform."

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Top-level help page. Four of its five captions equal the strHdr values of other topics: slot
    ''' 1 is UsingHelp's, slot 2 is AccessObjectsHelp's, slot 4 is VbaCodeHelp's and slot 5 is
    ''' AboutHelp's.
    ''' </summary>
    Public Function MainHelp()

        Dim strHdr As String

        strHdr = "Object Converter® Help"

        Dim strText As String

        strText = "To get help on any Object in the Object Converter window right-click on the Object." & vbCrLf & vbCrLf & _
                  "If you require additional assistance, email support@software-vendor.example." & vbCrLf & vbCrLf & _
                  "Click a topic below for help on..."

        ArrLbls(1) = "Using Object Converter"
        ArrLbls(2) = "Access Objects"
        ArrLbls(3) = "Conversion Tips"
        ArrLbls(4) = "VBA Code"
        ArrLbls(5) = "About Object Converter"

        Dim frm As frmHelp
    End Function

    ''' <summary>
    ''' Shorter form of MainHelp that writes only slots 1 and 2. Their captions equal the headers of
    ''' ContentsHelp and AboutHelp, and slots 3 to 5 keep what an earlier topic stored.
    ''' </summary>
    Public Function DispMainHelp()

        Dim strHdr As String

        strHdr = "Object Converter® Help"

        Dim strText As String

        strText = "To get help on any Object in the Object Converter window right-click on the Object." & vbCrLf & vbCrLf & _
                  "Click a topic below for help on..."

        ArrLbls(1) = "Object Converter Help Contents"
        ArrLbls(2) = "About Object Converter"


        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Sets only the header and a two-line body; no caption slot is written, so ArrLbls is left
    ''' exactly as the previous topic left it.
    ''' </summary>
    Public Function PrevVersionHelp()

        Dim strHdr As String

        strHdr = "Previous Versions of Access"

        Dim strText As String

        strText = "Object Converter will convert objects from Microsoft Access 97, 2000, 2002 or 2003 sample databases only." & vbCrLf & _
                  "To convert objects from earlier versions of Access, it is recommended that you first convert the database or selected objects to Access 97, 2000, 2002 or 2003 format."


        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Writes all five slots. Slots 1, 2 and 4 equal the strHdr values of OverviewHelp, UsingHelp
    ''' and LicenseHelp; slots 3 and 5 name the ordering and support pages.
    ''' </summary>
    Public Function ContentsHelp()

        Dim strHdr As String

        strHdr = "Object Converter Help Contents"

        Dim strText As String

        strText = "Click a topic below for help on..."

        ArrLbls(1) = "Object Converter Overview"
        ArrLbls(2) = "Using Object Converter"
        ArrLbls(3) = "Ordering Object Converter"
        ArrLbls(4) = "License Agreement"
        ArrLbls(5) = "Technical Support"

        Dim frm As frmHelp
    End Function

    ''' <summary>
    ''' Writes four hint paragraphs into slots 1 to 4; slot 5 keeps the caption of whichever topic
    ''' last wrote it.
    ''' </summary>
    Public Function ConversionHelp()

        Dim strHdr As String

        strHdr = "Conversion Hints"

        Dim strText As String

        strText = "If you have difficulties trying to run your converted Forms or projects in Visual Basic, here are a few helpful hints..."

        ArrLbls(1) = "Make sure that you are running the correct version of Visual Basic. Converted Objects will will run in 32-bit Visual Basic version 6.0 only."
        ArrLbls(2) = "Check any LOG files that may be created when loading a Form or project into Visual Basic for specific errors."
        ArrLbls(3) = "If the message 'User-defined type not defined' displays, add a Reference to the appropriate DAO or Office Object library to your project."
        ArrLbls(4) = "Visual Basic uses the Form_Load event on startup, while Access uses both the Form_Load and Form_Open events. Change a Form's Form_Open event to a Form_Load event, or combine the events if both are used."

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Groups the control mappings by slot: display controls in 1, choice controls in 2, data-entry
    ''' and list controls in 3, Subform and Subreport handling in 4, and the Tab control in 5. Every
    ''' slot from 1 to 5 is overwritten.
    ''' </summary>
    Public Function ConvertedControlsHelp()

        Dim strHdr As String

        strHdr = "Converted Controls"

        Dim strText As String

        strText = "The Object Converter maps Control Objects on Forms and Reports to the equivalent Visual Basic Control Object where applicable. All standard Controls in Access are converted to Visual Basic .NET Controls except the Page break control which has no Visual Basic equivalent. The following information provides an overview of the Control mappings. Refer to the Access Objects Help topic for specific information about the controls."

        ArrLbls(1) = "Label controls are converted to Visual Basic .NET Label controls." & vbCrLf & _
                    "Rectangle controls are converted to Visual Basic .NET Shape controls." & vbCrLf & _
                    "Line controls are converted to Visual Basic .NET Line controls." & vbCrLf & _
                    "Command Button controls are converted to the Visual Basic Command Button controls." & vbCrLf & _
                    "Image controls are converted to Visual Basic .NET Image controls."

        ' This string ends with a trailing vbCrLf, so the text in slot 2 finishes with an empty
        ' line, unlike the other slots.
        ArrLbls(2) = "Option Group controls are converted to Visual Basic .NET Frame controls." & vbCrLf & _
                    "Option Button controls are converted to Visual Basic .NET Option Button controls." & vbCrLf & _
                    "Check Box controls are converted to Visual Basic .NET Check Box controls." & vbCrLf & _
                    "Toggle Button controls are converted to Visual Basic .NET Command Button controls." & vbCrLf

        ArrLbls(3) = "Bound and Unbound Object Frame controls are converted to Visual Basic .NET OLE controls." & vbCrLf & _
                    "Text Box controls are converted to Visual Basic .NET Text Box controls." & vbCrLf & _
                    "List Box controls are converted to Visual Basic .NET List Box controls." & vbCrLf & _
                    "Combo Box controls are converted to Visual Basic .NET Combo Box controls." & vbCrLf & vbCrLf & _
                    "If a List Box or Combo Box control are bound to a Table or Query, the Object Converter will convert the control to a Visual Basic DBList or DBCombo control."

        ArrLbls(4) = "The Subform or Subreport controls have no Visual Basic equivalent.  If the DefaultView property of a Subform is set to a Single or Continuous Form, the Object Converter maps the control to the Visual Basic PictureBox control and displays all the controls contained in the Subform." & vbCrLf & vbCrLf & _
        "If the DefaultView is set to a Continuous Form or DataSheet the control is mapped to the Visual Basic DataGrid control. An ADO Data Control is created for each DataGrid control." & vbCrLf & vbCrLf & _
        "Subreports are mapped to the Visual Basic PictureBox control by default and all controls contained in the Subreport are displayed." & vbCrLf & vbCrLf & _
        "In Access, Subforms within a main Form that have the same control names are automatically renamed with a _Dup added to the end of the name. Duplicate control names are not allowed in Visual Basic, because a Visual Basic Form cannot contain another Form."

        ArrLbls(5) = "The Tab Control is converted to a Visual Basic SSTab Control. Converted Tab or DataGrid controls may appear very small when a Form is opened in Visual Basic for the first time. To display the control correctly, click on the control to select it and then resize the control slightly."


        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Writes all five caption slots. Slot 2 equals VbHelp's header and slot 5 equals
    ''' PrevVersionHelp's header; the other three captions do not equal any strHdr set in this
    ''' module.
    ''' </summary>
    Public Function ConvertingObjectsHelp()

        Dim strHdr As String

        strHdr = "Converting Objects"

        Dim strText As String

        strText = "Select the folder where you would like to save the converted Objects in." & vbCrLf & vbCrLf & _
                  "Click a tab to display all the Queries, Forms, Macros, Reports and or Modules in the current database." & vbCrLf & vbCrLf & _
                  "Click a topic below for help on..."

        ArrLbls(1) = "Selecting Multiple Objects"
        ArrLbls(2) = "Visual Basic and Converted Objects"
        ArrLbls(3) = "Conversion Tips"
        ArrLbls(4) = "ActiveX Controls"
        ArrLbls(5) = "Previous Versions of Access"

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Uses the same five captions as ConvertingObjectsHelp except slot 3, which reads 'Conversion
    ''' Hints', the header ConversionHelp sets. The body holds two numbered step lists built in two
    ''' statements.
    ''' </summary>
    Public Function UsingHelp()

        Dim strHdr As String

        strHdr = "Using Object Converter"

        Dim strText As String

        strText = "To Convert a Form..." & vbCrLf & _
                  "1. Open an Access 97, 2000, 2002 or 2003 sample database (.MDB)." & vbCrLf & _
                  "2. Select a Form from the list to convert." & vbCrLf & _
                  "3. A Visual Basic Form file will be created." & vbCrLf & _
                  "4. Load the Form into Visual Basic."

        ' The module steps are appended after a blank line, so the final text ends with the 'Click
        ' a topic below' prompt that introduces the captions.
        strText = strText & vbCrLf & vbCrLf & "To Convert Modules..." & vbCrLf & _
                            "1. Select a Module from the displayed list or " & vbCrLf & _
                            "2. Click the Convert All Modules button to convert all Modules." & vbCrLf & vbCrLf & _
                            "Click a topic below for help on..."

        ArrLbls(1) = "Selecting Multiple Objects"
        ArrLbls(2) = "Visual Basic and Converted Objects"
        ArrLbls(3) = "Conversion Hints"
        ArrLbls(4) = "ActiveX Controls"
        ArrLbls(5) = "Previous Versions of Access"
    End Function

    ''' <summary>
    ''' Differs from ContentsHelp only in its header and in slots 2 and 3. Slot 2 is 'Converting
    ''' Objects', the header of ConvertingObjectsHelp, and slot 3 is a registering caption.
    ''' </summary>
    Public Function UsingObjectConverterHelp()

        Dim strHdr As String

        strHdr = "Object Converter Help"

        Dim strText As String

        strText = "Click a topic below for help on..."

        ArrLbls(1) = "Object Converter Overview"
        ArrLbls(2) = "Converting Objects"
        ArrLbls(3) = "Registering Object Converter"
        ArrLbls(4) = "License Agreement"
        ArrLbls(5) = "Technical Support"
    End Function

    ''' <summary>
    ''' Writes all five caption slots. Slots 2 and 3 equal the headers of PricingHelp and
    ''' LicenseHelp, and slots 4 and 5 name the disclaimer and refund pages.
    ''' </summary>
    Public Function RegisterHelp()

        Dim strHdr As String

        strHdr = "Ordering or Registering the Object Converter"

        Dim strText As String

        strText = "To order or register the Object Converter online using Secure Credit Card transactions, visit the MireTro website at http://www.software-vendor.example." & vbCrLf & vbCrLf & _
                  "When your payment is confirmed, a registered copy of the Object Converter will be available for download." & vbCrLf & vbCrLf & _
                  "Click a topic below for help on..."

        ArrLbls(1) = "Ordering Object Converter Online"
        ArrLbls(2) = "Object Converter Pricing"
        ArrLbls(3) = "License Agreement"
        ArrLbls(4) = "Disclaimer"
        ArrLbls(5) = "Refund Policy"

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Writes only slots 1 and 2, so slots 3 to 5 still hold an earlier topic's captions when this
    ''' topic is used.
    ''' </summary>
    Public Function DisclaimerHelp()

        Dim strHdr As String

        strHdr = "Disclaimer of Warranty"

        Dim strText As String

        strText = "The Object Converter is sold as is without warranties as to performance or any other warranties expressed or implied."

        ArrLbls(1) = "Because of the various hardware and software environments that the Object Converter may be installed in, no warranty of use is offered."
        ArrLbls(2) = "This agreement shall be governed by the laws of Canada and the United States of America."

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Like DisclaimerHelp, writes only slots 1 and 2 and leaves slots 3 to 5 unchanged.
    ''' </summary>
    Public Function RefundHelp()

        Dim strHdr As String

        strHdr = "MireTro Refund Policy"

        Dim strText As String

        strText = "There is a no refund policy after the purchase of the Object Converter program. Evaluate the program and ensure that you are satisfied with how it works before making a purchase."

        ArrLbls(1) = "The Object Converter was designed to quickly and efficiently convert Microsoft Access database applications to Visual Basic .NET and create Visual Basic .NET projects. The program converts Microsoft Access code to equivalent Visual Basic code and enables rapid development and deployment of converted Access databases into standalone executable applications."
        ArrLbls(2) = "MireTro provides a working Visual Basic project conversion of the Northwind sample database for reference, sample Visual Basic code for frequently used Access functions and free technical support to assist clients in making the conversion process as easy as possible."

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' The two price lines go into slots 1 and 2. The site-license tiers are set by LicenseHelp
    ''' instead, and slots 3 to 5 here keep earlier captions.
    ''' </summary>
    Public Function PricingHelp()

        Dim strHdr As String

        strHdr = "Object Converter Pricing"

        Dim strText As String

        strText = "Current prices..."

        ArrLbls(1) = "Single copy $249.95"
        ArrLbls(2) = "Upgrade $99.95"

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Sets only the header and a two-paragraph body; ArrLbls is not written.
    ''' </summary>
    Public Function OverviewHelp()

        Dim strHdr As String

        strHdr = "Object Converter Overview"

        Dim strText As String

        strText = "The Microsoft Access to Visual Basic .NET Object Converter, converts Access Forms, Code and Controls - including a number of ActiveX Controls - Macros, Standard and Class Modules to Visual Basic .NET Forms and Code Modules." & vbCrLf & vbCrLf & _
                  "Converted Forms will run immediately or with minimal modifications in the Visual Basic 6.0 environment."

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' The body is built by four statements, each after the first prefixed with a blank line. No
    ''' caption slot is written.
    ''' </summary>
    Public Function MultipleHelp()

        Dim strHdr As String

        strHdr = "Selecting Multiple Modules"

        Dim strText As String

        strText = "Use the Shift or Ctrl keys in combination with the mouse and or up and down arrow keys."

        strText = strText & vbCrLf & vbCrLf & "Click to select one or more Modules from the displayed list or double-click to select a single Module to convert."

        strText = strText & vbCrLf & vbCrLf & "You can also select one or more Modules from the displayed list and then click the Convert Selected Module or Convert All Modules button to start the Object conversion. "

        strText = strText & vbCrLf & vbCrLf & "Double clicking on a Module that is part of a multiple selection converts that Module only."

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Each of the five slots pairs an error message with the line that triggers it and its
    ''' replacement, indented by three spaces. Angle-bracket placeholders such as &lt;FormName&gt;
    ''' are literal text for the reader to substitute.
    ''' </summary>
    Public Function VbaCodeHelp()

        Dim strHdr As String

        strHdr = "VBA Code"

        Dim strText As String

        strText = "Converted Access VBA code in Visual Basic may require some changes to work properly. When you compile and run a converted project or Form, the following errors may occur..."

        ArrLbls(1) = "Compiler Error:  User-Defined type not defined, on the line" & vbCrLf & _
            "   Dim dbs As Database. " & vbCrLf & "To fix this error, select the Project/References menu item and check the appropriate Microsoft DAO Object Library." & vbCrLf & vbCrLf & _
            "Note: A DAO Reference is automatically added to converted Forms or Projects that require the library."

        ArrLbls(2) = "Compiler Error:  User-defined type not defined, on the line" & vbCrLf & _
                "   Public Sub Test(<FormName> As Form_Test)" & vbCrLf & _
                "To fix this error, change the line to" & vbCrLf & _
                "   Public Sub Test(<FormName> As Form)."

        ArrLbls(3) = "Compile error: Variable not defined, on the line" & vbCrLf & _
            "   strAccDir = SysCmd(acSysCmdAccessDir)" & vbCrLf & "To fix this error, change the line to" & vbCrLf & _
            "   strAccDir = <fullpath to MSACCESS.EXE>."

        ArrLbls(4) = "Runtime error '13': Type mismatch, on the line" & vbCrLf & _
            "   If Forms!<FormName>.Visible = False Then" & vbCrLf & "To fix this error, change the line to" & vbCrLf & _
            "   If <FormName>.Visible = False Then"

        ArrLbls(5) = "Runtime error '76': Path not found, Image3.Picture = LoadPicture(<Image.bmp>). " & vbCrLf & _
            "To fix this error, either comment the line or locate the path for the image to use."

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Only slot 1 is written, with 'Conversion Hints', the header ConversionHelp sets, which the
    ''' last sentence of the body introduces.
    ''' </summary>
    Public Function VbHelp()

        Dim strHdr As String

        strHdr = "Visual Basic and Converted Objects"

        Dim strText As String

        strText = "Access Forms that contain more than one page are converted to either Tab Forms or single Forms in Visual Basic." & vbCrLf & vbCrLf & _
                  "When the Form conversion process is complete, a dialog will display the name and destination folder of the newly created Visual Basic Form or Module." & vbCrLf & vbCrLf & _
                  "Start Visual Basic and open the converted Form and press F5. The converted Form should run immediately or with minimal modifications in the Visual Basic 6.0 environment." & vbCrLf & vbCrLf & _
                  "If the converted Form or project does not run, click the topic below for help on..."

        ArrLbls(1) = "Conversion Hints"

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Each of slots 1 to 5 describes one rewrite applied to converted VBA code, with sample code
    ''' on separate lines joined by vbCrLf.
    ''' </summary>
    Public Function VisualBasicTipsHelp()

        Dim strHdr As String

        strHdr = "Visual Basic Tips"

        Dim strText As String

        strText = "Here are a few of the changes that are made to converted VBA code with some tips on how to fix any errors that may occur..."

        ArrLbls(1) = "The Access CloseCurrentDatabase, NewCurrentDatabase and OpenCurrentDatabase methods are commented because they are built-in Access methods that have no VB equivalent." & vbCrLf & _
                "Use the following code..." & vbCrLf & _
                "Dim dbs as Database" & vbCrLf & _
                "Set dbs = OpenDatabase(<NameOfDB>) to open a database." & vbCrLf & _
                "Use the code dbs.Close to close the current database."

        ArrLbls(2) = "The Set dbs = CurrentDB code is automatically converted to " & vbCrLf & _
                "Set dbs = OpenDatabase(<NameOfDB.mdb>)."

        ArrLbls(3) = "Access DoCmd. commands are mapped to their Visual Basic equivalent command where applicable.  For example, the Access code..." & vbCrLf & _
                "DoCmd.OpenForm <FormName> is changed to the Visual Basic equivalent " & vbCrLf & _
                "<FormName>.Show " & vbCrLf & _
                "If <FormName> is a variable, then the line is commented because Visual Basic requires the name of a Form and cannot use a variable name."

        ArrLbls(4) = "The Access DoCmd.HourGlass True/False command is converted to the Visual Basic equivalent code..." & vbCrLf & _
                 "Screen.MousePointer = vbHourGlass/Default"

        ArrLbls(5) = "All Access SysCmd commands are commented in the converted Visual Basic code.  Some Access SysCmd commands like the following code... " & vbCrLf & _
                "strAccDir = SysCmd(acSysCmdAccessDir)" & vbCrLf & _
                "will produce a 'Variable not Defined' error.  To fix this error, change the line to... " & vbCrLf & _
                "strAccDir = <fullpath of MSACCESS.EXE>"

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Slots 1 to 3 hold contact addresses and slot 4 a closing line; slot 5 keeps the caption of
    ''' the previous topic that wrote it.
    ''' </summary>
    Public Function SupportHelp()

        Dim strHdr As String

        strHdr = "Object Converter Support"

        Dim strText As String

        strText = "If you require assistance using the Object Converter, or have any suggestions, or ideas for improving the program, please send an email to one of the following addresses..."

        ArrLbls(1) = "support@software-vendor.example"
        ArrLbls(2) = "developer@mail-provider.example"
        ArrLbls(3) = "vendor-mailbox@mail-provider.example"
        ArrLbls(4) = "Your feedback is appreciated"

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Creates a new clsCommon on each call and passes the main form frmObjectConverter to
    ''' AboutAppInfo. The variable is then set to Nothing, so the instance can be collected once the
    ''' call returns.
    ''' </summary>
    Public Sub SystemInfoHelp()
        Dim cCommon As New clsCommon
        'get system info
        cCommon.AboutAppInfo(frmObjectConverter)
        cCommon = Nothing
    End Sub

    ''' <summary>
    ''' The numbered steps are joined across four statements into one string with one step per line;
    ''' ArrLbls is not touched.
    ''' </summary>
    Public Function DataRepeaterHelp()

        Dim strHdr As String

        strHdr = "Using the DataRepeater Control"

        Dim strText As String

        strText = "1. Open the converted Visual Basic Project Group (.vbg) file" & vbCrLf & _
                  "2. Select the User Control" & vbCrLf & _
                  "3. Select Make <Projectname.ocx> from the File menu " & vbCrLf & vbCrLf & _
                  "Note: If the error 'Programmatic ID string too long...' displays, " & vbCrLf & _
                  "         rename the User Control so that it is no more than 39 chars long " & vbCrLf & vbCrLf & _
                  "4. Select the Form with the DataRepeater Control" & vbCrLf & _
                  "5. Select the DataRepeater Control" & vbCrLf & _
                  "6. Set the DataSource property to the ADO data control"

        strText = strText & vbCrLf & _
                  "7. Click the RepeatedControlName property's dropdown listbox" & vbCrLf & _
                  "8. Select the ctl<ProjectName.UserControlName> item" & vbCrLf & _
                  "9. The bound fields in the DataRepeater Control now display" & vbCrLf & _
                  "10.Right-click the DataRepeater Control and select Properties" & vbCrLf & _
                  "11.Select the Repeater Bindings Tab in the Property Pages dialog"

        strText = strText & vbCrLf & _
                  "12.Click the Property Name dropdown listbox" & vbCrLf & _
                  "13.Select the first field in the list" & vbCrLf & _
                  "14.Click the DataField dropdown listbox" & vbCrLf & _
                  "15.Select the corresponding field from the list" & vbCrLf & _
                  "16.Click the Add button to add the field name to the RepeatedBindings() list"

        strText = strText & vbCrLf & _
                  "17.Repeat Steps 12 to 16 for each Property Name" & vbCrLf & _
                  "18.When done, click the OK button to close the Property Pages dialog" & vbCrLf & _
                  "19.Resize the DataRepeater control as necessary to display the records" & vbCrLf & _
                  "20.Set the ADO data control Visible property to True" & vbCrLf & _
                  "21.Run the project"

        Dim frm As frmHelp

    End Function

    ''' <summary>
    ''' Must run before DispNextPage or DispPrevPage. It sets the page counter to 0, records 6 as
    ''' the last page, disables Previous and fills lblInfo 0 to 6 with seven pages. It does not
    ''' change any label's Visible property or cmdNext, so which page shows and whether Next is
    ''' enabled stay as they were before the call.
    ''' </summary>
    Public Sub MeterInit()

        With frmObjectConverter
            ' The paging functions read this text back with CShort and CDbl, so it must stay a
            ' plain numeric string. 0 is the index of the Overview label.
            .lblCurrentPage.Text = 0 'do not change

            ' The Short value 6 becomes the text '6'. DispNextPage compares the counter text to
            ' this text, so Next is disabled once the counter reads exactly '6'.
            .lblLastPage.Text = TOTAL_PAGES 'do not change
            .cmdPrev.Enabled = False

            ' Each page is a single label whose text starts with its title and a blank line,
            ' followed by numbered lines.
            .lblInfo(0).Text = "Overview" & vbCrLf & vbCrLf & _
                   "The Microsoft Access to Visual Basic .NET Object Converter program converts..." & vbCrLf & vbCrLf & _
                   "1. Access Forms, Code and Controls to equivalent Visual Basic controls." & vbCrLf & _
                   "2. ActiveX Controls like the Microsoft Common Dialog Control." & vbCrLf & _
                   "3. Macros to Modules." & vbCrLf & _
                   "4. Reports for Preview/Print." & vbCrLf & _
                   "5. Standard and Class Modules to Modules and Classes." & vbCrLf & _
                   "6. Continuous Subforms to DataGrid or DataRepeater Controls." & vbCrLf & _
                   "7. Multi-Page Forms to Single Forms." & vbCrLf & _
                   "8. Creates Visual Basic Projects (.vbproj) files." & vbCrLf & vbCrLf & _
                   "9. Hold the Shift key down when opening an Access database to prevent an Autoexec macro from executing." & vbCrLf & _
                   "10. Right-Click on any object on the Object Converter window to display Help for that object." & vbCrLf & _
                   "11. Most Converted Forms and projects will run immediately or with minimal modifications in the Visual Basic .NET development environment."

            .lblInfo(1).Text = "Converting Queries" & vbCrLf & vbCrLf & _
                   "1. Open an Access version 97 through 2007 sample database (.ACCDB or .MDB)." & vbCrLf & _
                   "2. Select one or more Queries from the displayed list to convert." & vbCrLf & _
                   "3. To select or deselect multiple Queries, use the Shift or Ctrl keys in combination with the mouse and or up and down arrow keys." & vbCrLf & _
                   "4. Double clicking on a Query that is part of a multiple selection converts that Query only." & vbCrLf & _
                   "5. Click the Convert Query button to convert a single Query. " & vbCrLf & _
                   "6. Click the Convert All Queries button to convert all Queries." & vbCrLf & _
                   "7. A Visual Basic Module (.vb) file is created for each Query selected." & vbCrLf & _
                   "8. If the Convert multiple Query selections into a single Visual Basic Module (.vb) file CheckBox is selected, a single Module (.vb) file is created." & vbCrLf & _
                   "9. Load the Module(s) into Visual Basic .NET."

            .lblInfo(2).Text = "Converting Forms" & vbCrLf & vbCrLf & _
                   "1. Open an Access version 97 through 2007 sample database (.ACCDB or .MDB)." & vbCrLf & _
                   "2. Select the DataGrid or DataRepeater Control Radio button to automatically convert Continuous Forms to use the Visual Basic .NET DataGrid or DataRepeater control." & vbCrLf & _
                   "3. Select one or more Forms from the displayed list to convert." & vbCrLf & _
                   "4. To select or deselect multiple Forms, use the Shift or Ctrl keys in combination with the mouse and or up and down arrow keys." & vbCrLf & _
                   "5. Double clicking on a Form that is part of a multiple selection converts that Form only." & vbCrLf & _
                   "6. Click the Convert Form button to convert a single Form." & vbCrLf & _
                   "7. Click the Convert All Forms button to convert all Forms." & vbCrLf & _
                   "8. A Visual Basic Form (.vb) file is created for each Form selected." & vbCrLf & _
                   "9. A Visual Basic Project (.vbproj) file is created for each Form selected that contains an ActiveX control." & vbCrLf & _
                   "10. Load the Form or Project into Visual Basic .NET."

            .lblInfo(3).Text = "Converting Reports" & vbCrLf & vbCrLf & _
                   "1. Open an Access version 97 through 2007 sample database (.ACCDB or .MDB)." & vbCrLf & _
                   "2. Select the Preview or Print Radio Button" & vbCrLf & _
                   "3. Select a Report from the displayed list to Preview or Print." & vbCrLf & _
                   "4. Only one Report can be Previewed or Printed at a time." & vbCrLf & _
                   "5. NOTE: Do not close the Microsoft Access window if you want to Preview/Print other reports or convert other objects."

            .lblInfo(4).Text = "Converting Macros" & vbCrLf & vbCrLf & _
                   "1. Select one Macro from the displayed list to convert to an Access Module." & vbCrLf & _
                   "2. Double clicking on a Macro that is part of a multiple selection converts that Macro only." & vbCrLf & _
                   "3. Click the Convert Macro button to convert a single Macro. " & vbCrLf & _
                   "4. Clicking the Convert All Macros button converts that Macro." & vbCrLf & _
                   "5. The Macros are saved with the list of Access Modules and Forms for conversion to Visual Basic .NET as a Visual Basic .NET Project." & vbCrLf & _
                   "6. Only one Macro can be converted at a time." & vbCrLf & _
                   "7. NOTE: If the 'Convert macro: <MacroName>' window does not display, use the ALT-TAB key combination to locate the window and click to Convert or Cancel the Macro."

            .lblInfo(5).Text = "Converting Modules" & vbCrLf & vbCrLf & _
                   "1. Open an Access version 97 through 2007 sample database (.ACCDB or .MDB)." & vbCrLf & _
                   "2. Select one or more Modules from the displayed list to convert." & vbCrLf & _
                   "3. To select or deselect multiple Modules, use the Shift or Ctrl keys in combination with the mouse and or up and down arrow keys." & vbCrLf & _
                   "4. Double clicking on a Module that is part of a multiple selection converts that Module only." & vbCrLf & _
                   "5. Click the Convert Module button to convert a single Module or " & vbCrLf & _
                   "6. Click the Convert All Modules button to convert all Modules." & vbCrLf & _
                   "7. A Visual Basic .NET Module (.vb) file is created for each Module selected." & vbCrLf & _
                   "8. A Visual Basic Class Module (.vb) file is created for each Class Module selected." & vbCrLf & _
                   "9. Load the Module or Class into Visual Basic .NET."

            ' Index 6 is the last page and equals TOTAL_PAGES, so lblInfo needs at least seven
            ' elements. DispNextPage's loop stops at index 5, so this label is hidden only when it
            ' is the page being left.
            .lblInfo(6).Text = "Creating Visual Basic .NET Projects" & vbCrLf & vbCrLf & _
                   "1. Open an Access version 97 through 2007 sample database (.ACCDB or .MDB)." & vbCrLf & _
                   "2. Select the Startup Form for the Project from the Drop-down list or use the displayed default Form name." & vbCrLf & _
                   "3. Select one or more Forms or Modules from the displayed list to convert to a Visual Basic .NET Project." & vbCrLf & _
                   "4. To select or deselect multiple Forms or Modules, use the Shift or Ctrl keys in combination with the mouse and or up and down arrow keys." & vbCrLf & _
                   "5. Double clicking on a Form or Module that is part of a multiple selection converts that Module only." & vbCrLf & _
                   "6. Click the Convert Object button to convert a single Form or Module to a Visual Basic Project." & vbCrLf & _
                   "7. Click the Convert All Objects button to convert all Forms and Modules to a Visual Basic Project." & vbCrLf & _
                   "8. A Visual Basic Project (.vbproj) file is created for each Form or Module selected." & vbCrLf & _
                   "9. Load the Project into Visual Basic .NET."
        End With
    End Sub

    ''' <summary>
    ''' Advances the panel by one page and returns True whenever it completes. Precondition: the
    ''' counter is below 6, which the disabled Next button on the last page enforces. Example: from
    ''' page 5 the counter becomes 6, the loop hides 0 to 5 and lblInfo(6) is shown. Because '6'
    ''' equals lblLastPage's '6', focus moves to Previous and Next is disabled.
    ''' </summary>
    Public Function DispNextPage() As Boolean

        Dim i As Short

        With frmObjectConverter

            ' Leaving any page for the next one means a previous page exists, so Previous is
            ' enabled without any test.
            .cmdPrev.Enabled = True
            ' The page being left is hidden by its index before the counter changes. This is the
            ' only step that hides lblInfo(6), since the loop below stops at 5.
            .lblInfo.Item(CShort(.lblCurrentPage.Text)).Visible = False
            ' CDbl plus 1 gives a Double that is written back as text; for example '2' becomes
            ' '3', which keeps the counter parseable for the next call.
            .lblCurrentPage.Text = CDbl(.lblCurrentPage.Text) + 1
            'make all pages not visible
            For i = 0 To TOTAL_PAGES - 1
                ' Hides every page from 0 to TOTAL_PAGES - 1 except the new current one, so any
                ' other label left visible is cleared as well.
                If i <> CDbl(.lblCurrentPage.Text) Then
                    .lblInfo.Item(i).Visible = False
                End If
            Next i

            .lblInfo.Item(CShort(.lblCurrentPage.Text)).Visible = True
            ' Both sides are label texts, so this is a string comparison. It matches only because
            ' the counter and lblLastPage format the same number as the same digits.
            If .lblCurrentPage.Text = .lblLastPage.Text Then
                ' Focus is moved to Previous before Next is disabled, so the keyboard focus lands
                ' on a button that can still be used.
                .cmdPrev.Focus()
                .cmdNext.Enabled = False
            End If
        End With

        Return True

    End Function

    ''' <summary>
    ''' Steps back one page, the reverse of DispNextPage, and returns True whenever it completes.
    ''' Precondition: the counter is above 0, which the disabled Previous button on page 0 enforces.
    ''' Example: from page 1 the counter becomes 0 and the loop hides pages 5 down to 0, since no
    ''' index equals -1. lblInfo(0) is then shown, and because '0' compares equal to 0, focus goes
    ''' to Next and Previous is disabled.
    ''' </summary>
    Public Function DispPrevPage() As Boolean

        Dim i As Short

        With frmObjectConverter

            ' Stepping back from any page means a later page exists, so Next is enabled without
            ' any test.
            .cmdNext.Enabled = True
            .lblInfo.Item(CShort(.lblCurrentPage.Text)).Visible = False
            .lblCurrentPage.Text = CDbl(.lblCurrentPage.Text) - 1

            'make all pages not visible
            For i = TOTAL_PAGES - 1 To 0 Step -1
                ' The test skips the page just below the new current one, not the current page
                ' itself. The current page is hidden here and made visible again after the loop,
                ' and the page below keeps whatever visibility it had.
                If i <> CDbl(.lblCurrentPage.Text) - 1 Then
                    .lblInfo.Item(i).Visible = False
                End If
            Next i

            .lblInfo.Item(CShort(.lblCurrentPage.Text)).Visible = True
            ' The text is compared with the number 0, so the string is converted to a number for
            ' the test; a counter of '0' matches.
            If .lblCurrentPage.Text = 0 Then
                .cmdNext.Focus()
                .cmdPrev.Enabled = False
            End If
        End With

        Return True

    End Function

End Module
