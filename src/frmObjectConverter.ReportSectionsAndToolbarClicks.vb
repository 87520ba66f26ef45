' Turns the current report's sections into text blocks written to file number 1, locates two
' support DLLs on demand, and routes toolbar, menu and combo box clicks on the converter form.
' PrintReportSection and MatchReportSections both read mrptCurr, so it must hold the report being
' converted, and mstrSectionName must already hold the section's name. File 1 must be open for
' output before PrintReportSection runs. FindDLLPaths caches its results in mstrDEPath and
' mstrADOPath and shows them in lblFindPath.
Option Strict Off
Option Explicit On
Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form

    ' to get access to the report properties

     Sub PrintReportSection(ByRef intSectionNum As Short, ByRef intSectCodeNum As Short)

        ' Stays 0 when intSectionNum is outside 0 to 8, so an unknown section is written with code
        ' 0.
        Dim intSectionCode As Short
        Dim intSectHeight As Short

        intSectionCode = 0
        intSectHeight = 0

        On Error GoTo PrintReportSection_Err
        ' Maps the report's section index to the code written out; the mapping is not one to one,
        ' e.g. 5 and 7 both give 3, 6 and 8 both give 5, and 4 gives 7.
        Select Case intSectionNum
            Case 1
                intSectionCode = 1
            Case 3
                intSectionCode = 2
            Case 5
                intSectionCode = 3
            Case 0
                intSectionCode = 4
            Case 6
                intSectionCode = 5
            Case 4
                intSectionCode = 7
            Case 2
                intSectionCode = 8
            Case 7
                intSectionCode = 3
            Case 8
                intSectionCode = 5
        End Select

        ' LTrim removes the sign space Str puts before positive numbers; e.g. intSectCodeNum 2
        ' with intSectionNum 0 writes "   SectionCode2  = 4".
        PrintLine(1, "   SectionCode" & LTrim(Str(intSectCodeNum)) & "  = " & CStr(intSectionCode))
        PrintLine(1, "   BeginProperty Section" & LTrim(Str(intSectCodeNum)))
        PrintLine(1, "      _Version        = " & CStr(RPT_VERSION))
        With mrptCurr
            PrintLine(1, "      Name            = """ & mstrSectionName & """")
            ' If reading a section raises error 2455 or 2462, the handler resumes at the next
            ' statement: a failed height read leaves intSectHeight at 0 and writes 0, while a
            ' failed KeepTogether or ForceNewPage read skips that whole line.
            intSectHeight = .Section(intSectionNum).Height
            PrintLine(1, "      Object.Height   = " & CStr(intSectHeight))
            ' Booleans are written as -1 or 0 followed by a quoted 'True or 'False note.
            PrintLine(1, "      KeepTogether    = " & _
                    IIf(.Section(intSectionNum).KeepTogether, "-1   'True", "0   'False"))

            PrintLine(1, "      ForcePageBreak  = " & _
                    IIf(.Section(intSectionNum).ForceNewPage, "-1   'True", "0   'False"))

        End With

        Exit Sub

' Any other error ends the sub without writing the remaining lines.
PrintReportSection_Err:
        If Err.Number = 2455 Or Err.Number = 2462 Then
            Resume Next
        End If

    End Sub

    ''' <summary>
    ''' Returns True if blnPrintSec was already True, or if the section after intSectionNum is
    ''' visible. Because blnPrintSec is ByRef, the caller's flag is also set, so once True it stays
    ''' True on later calls.
    ''' </summary>
    Function MatchReportSections(ByRef intSectionNum As Short, ByRef blnPrintSec As Boolean) As Boolean

        On Error GoTo MatchReportSections_Err

        Dim lngErr As Integer

        With mrptCurr
            If blnPrintSec = False Then
                ' When this read raises 2462, Resume Next continues inside the If with lngErr
                ' already 2462, so blnPrintSec is not set. E.g. intSectionNum 4 with no section 5
                ' returns False.
                If .Section(intSectionNum + 1).Visible Then
                    If lngErr <> 2462 Then 'section not there in the 'access97 version 2.0)
                        blnPrintSec = True
                    End If
                End If
            End If
        End With

        MatchReportSections = blnPrintSec

        Exit Function

' For any error other than 2462 the function ends without assigning a result and returns False.
MatchReportSections_Err:
        lngErr = Err.Number

        If lngErr = 2462 Then
            Resume Next
        End If

    End Function

    ''' <summary>
    ''' intDll 0 looks for the DE runtime DLL and any other value looks for the ADO DLL. The search
    ''' runs only while the matching path string is empty, so a path found earlier is reused.
    ''' </summary>
    Sub FindDLLPaths(ByRef intDll As Short)

        Dim intLevel As Short
        Dim intCount As Short
        Dim intResult As Integer

        intLevel = 0
        intCount = 0

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If intDll = 0 Then
            If Len(mstrDEPath) = 0 Then
                'msderun.dll file
                lblFindPath(2).Text = "Locating path to MSDERUN.DLL file..."
                ' FindFile fills mstrDEPath through its last argument, and the label then shows
                ' the result.
                intResult = FindFile("C:\Program Files\Common Files\", "msderun.dll", intLevel, intCount, mstrDEPath)
                lblFindPath(2).Text = mstrDEPath
            End If
        Else
            If Len(mstrADOPath) = 0 Then
                'MSADO15.DLL file
                lblFindPath(3).Text = "Locating path to MSADO15.DLL file..."
                intResult = FindFile("C:\Program Files\Common Files\", "msado15.dll", intLevel, intCount, mstrADOPath)
                lblFindPath(3).Text = mstrADOPath
            End If
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub


    Private Sub Toolbar1_Button1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub

    Private Sub cboFormNames_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboFormNames.MouseUp
        ' Integer division turns the MouseButtons flag into the older button number (left &H100000
        ' gives 1, right &H200000 gives 2), and does the same for the modifier keys (Shift &H10000
        ' gives 1).
        Dim Button As Short = e.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000

        ' A right click opens help for the combo box at topic id 330.
        If Button = Compatibility.VB6.MouseButtonConstants.RightButton Then
            Call System.Windows.Forms.SendKeys.Send("{F1}")
            With hlpVboc
                .SetHelpKeyword(cboFormNames, 330)
                .SetHelpNavigator(cboFormNames, System.Windows.Forms.HelpNavigator.TopicId)
            End With
        End If
    End Sub

    Private Sub _Toolbar1_Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Toolbar1_Button2.Click

        ' Buttons 2, 3 and 4 all open the same address with the system's default handler.
        System.Diagnostics.Process.Start("http://www.vendor-site.example")

    End Sub

    Private Sub _Toolbar1_Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Toolbar1_Button3.Click

        System.Diagnostics.Process.Start("http://www.vendor-site.example")

    End Sub

    Private Sub _Toolbar1_Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Toolbar1_Button4.Click

        System.Diagnostics.Process.Start("http://www.vendor-site.example")

    End Sub

    Private Sub _Toolbar1_Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Toolbar1_Button6.Click

        ' Focus is moved to the form so the simulated F1 opens the form's help contents.
        Me.Focus()
        Call System.Windows.Forms.SendKeys.Send("{F1}")
        With hlpVboc
            .SetHelpKeyword(Me, 90)
            .SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        End With
    End Sub

    Private Sub _Toolbar1_Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Toolbar1_Button7.Click

        'save path info and exit program
        Call ExitObjectConverter()
    End Sub

    Private Sub _Toolbar1_Button1_ButtonMenu1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Toolbar1_Button1_ButtonMenu1.Click

        'open & load - forward request
        Call cmdOpen_Click(cmdOpen, New System.EventArgs())
    End Sub

    Private Sub _Toolbar1_Button1_ButtonMenu2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Toolbar1_Button1_ButtonMenu2.Click

        ' Menu items 2 to 8 select tab pages 0 to 6 in order.
        tabSelect.SelectedIndex = 0
    End Sub

    Private Sub _Toolbar1_Button1_ButtonMenu3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Toolbar1_Button1_ButtonMenu3.Click

        tabSelect.SelectedIndex = 1
    End Sub

    Private Sub _Toolbar1_Button1_ButtonMenu4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Toolbar1_Button1_ButtonMenu4.Click

        tabSelect.SelectedIndex = 2
    End Sub

    Private Sub _Toolbar1_Button1_ButtonMenu5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Toolbar1_Button1_ButtonMenu5.Click

        tabSelect.SelectedIndex = 3
    End Sub

    Private Sub _Toolbar1_Button1_ButtonMenu6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Toolbar1_Button1_ButtonMenu6.Click

        tabSelect.SelectedIndex = 4
    End Sub

    Private Sub _Toolbar1_Button1_ButtonMenu7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Toolbar1_Button1_ButtonMenu7.Click

        tabSelect.SelectedIndex = 5
    End Sub

    Private Sub _Toolbar1_Button1_ButtonMenu8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Toolbar1_Button1_ButtonMenu8.Click

        tabSelect.SelectedIndex = 6
    End Sub
End Class
