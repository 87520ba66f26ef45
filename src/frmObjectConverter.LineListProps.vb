' Writes Visual Basic .NET designer statements for line, list box and list view controls to output
' file 3. It also reads the DAO database in mdbsCurr to get a query's SQL, the source tables
' behind a recordset, and whether a name is a table or a query. The print routines take a
' late-bound control and read the object name from mstrObjName, the indent from mstrNumSpcs and
' the placement flags mblnIsReport, mblnInTabCtl and mblnInFrameCtl, so these fields must be set
' before each call. Some results are left in shared fields for callers to read: mstrObjProp,
' mstrArrComboItems and parrRecordsets.
Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form

    Public Sub PrintLineProps(ByRef mctlCurr)
        Dim intLeftPos As Integer
        Dim intSection As Short

        intLeftPos = 0

        'Initialize values for variables
        intSection = Nothing

        'Ignore the property if it does not exist
        Err.Clear()
        ' Every property read below is late bound, so with Resume Next a property the control
        ' lacks only skips that one statement and its output line is left out.
        On Error Resume Next
        With mctlCurr

            'Print Border Color --- RGB(0,0,0) is BLACK
            PrintLine(3, "    Me." & mstrObjName & ".BorderColor   = System.Drawing.Color.Black")

            'Printing Border Style
            If .SpecialEffect > 0 Then
                ' A SpecialEffect above 0 forces a single border; otherwise the control's
                ' BorderStyle number is printed as it is.
                PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = System.Windows.Forms.BorderStyle.FixedSingle")
            Else
                PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = " & .BorderStyle)
            End If

            'Printing Border width
            If .BorderWidth > 0 Then
                PrintLine(3, mstrNumSpcs & "      BorderWidth = " & IIf(.BorderWidth > 0, .BorderWidth, 1))
            End If

            ' Unlike the list controls, the line's coordinates are written unscaled, in the
            ' source's own units.
            intLeftPos = GetControlLeft(mctlCurr)
            PrintLine(3, mstrNumSpcs & "      X1          = " & intLeftPos)
            ' Reports and forms give the top position through different helpers, so mblnIsReport
            ' picks one; the result is kept in a Short.
            If mblnIsReport = True Then
                intSection = GetReportSection(mctlCurr)
            Else
                intSection = GetFormSection(mctlCurr)
            End If
            ' X2 and Y2 are the left plus the width and the top plus the height, in the same units
            ' as the source.
            PrintLine(3, mstrNumSpcs & "      Y1          = " & LTrim(Str(intSection)))
            PrintLine(3, mstrNumSpcs & "      X2          = " & intLeftPos + .Width)
            PrintLine(3, mstrNumSpcs & "      Y2          = " & intSection + .Height)

            PrintLine(3, "    Me." & mstrObjName & ".Name       = """ & mstrObjName & """")

            'Print Visible
            PrintLine(3, mstrNumSpcs & "      Visible     = " & IIf(.Visible = True, "-1", "0"))
        End With
    End Sub

    Public Sub PrintListBoxProps(ByRef mctlCurr)
        Dim intTopPos As Short
        Dim intLeftPos As Short

        'Initialize values for variables
        intTopPos = Nothing
        intLeftPos = Nothing

        'Ignore the property if it does not exist
        Err.Clear()
        On Error Resume Next
        ' The object name is written between two comment lines to head its block of output.
        PrintLine(3, "'")
        PrintLine(3, "'" & mstrObjName & "")
        PrintLine(3, "'")

        With mctlCurr
            PrintLine(3, "    Me." & mstrObjName & ".Enabled = " & IIf(.Enabled = True, "True", "False"))
            intLeftPos = GetControlLeft(mctlCurr)
            ' Positions and sizes are divided by 27 and doubled, and assigning the Double back to
            ' a Short rounds it: a left of 1440 gives 106.67, stored as 107.
            intLeftPos = (intLeftPos / 27) * 2
            If mblnIsReport = True Then
                intTopPos = GetReportSection(mctlCurr)
            Else
                intTopPos = GetFormSection(mctlCurr)
            End If
            ' The top gets the same scaling plus an offset set by the container: 540 becomes 40
            ' alone, 22 in a tab control and 49 in a frame; the tab flag wins when both are set.
            If mblnInTabCtl = True Then
                intTopPos = ((intTopPos / 27) * 2) - 18
            ElseIf mblnInFrameCtl = True Then
                intTopPos = ((intTopPos / 27) * 2) + 9
            Else
                intTopPos = ((intTopPos / 27) * 2)
            End If

            PrintLine(3, "    Me." & mstrObjName & ".Location = New System.Drawing.Point(" & intLeftPos & "," & intTopPos & ")")
            PrintLine(3, "    Me." & mstrObjName & ".Name = """ & mstrObjName & """")
            ' The position variables are reused for width and height, scaled the same way but with
            ' no offset.
            intLeftPos = (.Width / 27) * 2
            intTopPos = (.Height / 27) * 2
            PrintLine(3, "    Me." & mstrObjName & ".Size = New System.Drawing.Size(" & intLeftPos & "," & intTopPos & ")")
            PrintLine(3, "    Me." & mstrObjName & ".TabStop = " & IIf(.TabStop = True, "True", "False"))
            ' A Tag that is empty or all blanks is written unchanged; any other Tag goes through
            ' CheckObjprop first, and the result stays in the shared mstrObjProp.
            mstrObjProp = IIf(Len(Trim(.Tag)) <> 0, CheckObjprop(.Tag), .Tag)
            PrintLine(3, "    Me." & mstrObjName & ".Tag = """ & mstrObjProp & """")
            PrintLine(3, "    Me." & mstrObjName & ".Visible = " & IIf(.Visible = True, "True", "False"))
        End With
    End Sub

    Public Sub PrintListViewProps(ByRef mctlCurr)
        Dim intLeftPos As Short
        Dim intTopPos As Short
        Dim strView As String

        'Initialize values for variables
        intTopPos = Nothing
        intLeftPos = Nothing
        strView = ""

        'Ignore the property if it does not exist
        Err.Clear()
        On Error Resume Next
        PrintLine(3, "'")
        PrintLine(3, "'" & mstrObjName & "")
        PrintLine(3, "'")

        With mctlCurr
            'Printing Special Effects
            If .SpecialEffect >= 2 Then
                ' Here only a SpecialEffect of 2 or more gets a border, unlike the line control's
                ' threshold of above 0.
                PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = System.Windows.Forms.BorderStyle.FixedSingle")
            Else
                PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = System.Windows.Forms.BorderStyle.None")
            End If

            PrintLine(3, "    Me." & mstrObjName & ".Enabled       = " & IIf(.Enabled = True, "True", "False"))
            intLeftPos = GetControlLeft(mctlCurr)
            intLeftPos = (intLeftPos / 27) * 2
            ' The top always comes from GetFormSection, even when mblnIsReport is set.
            intTopPos = GetFormSection(mctlCurr)
            If mblnInTabCtl = True Then
                intTopPos = ((intTopPos / 27) * 2) - 18
            ElseIf mblnInFrameCtl = True Then
                intTopPos = ((intTopPos / 27) * 2) + 9
            Else
                intTopPos = ((intTopPos / 27) * 2)
            End If
            PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & intLeftPos & "," & intTopPos & ")")
            PrintLine(3, "    Me." & mstrObjName & ".Name       = """ & mstrObjName & """")
            intLeftPos = ((.Width) / 27) * 2
            intTopPos = ((.Height) / 27) * 2

            PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & intLeftPos & "," & intTopPos & ")")
            'Printing Multi Selection
            PrintLine(3, "    Me." & mstrObjName & ".MultiSelect   = " & IIf(.MultiSelect = True, "True", "False"))
            ' Drag mode, drop mode, sort key and sort order are printed as the raw numbers the
            ' source control returns.
            PrintLine(3, "    Me." & mstrObjName & ".OLEDragMode   = " & .OLEDragMode)
            PrintLine(3, "    Me." & mstrObjName & ".OLEDropMode   = " & .OLEDropMode)
            PrintLine(3, "    Me." & mstrObjName & ".Sorted        = " & IIf(.Sorted = True, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".SortKey       = " & .SortKey)
            PrintLine(3, "    Me." & mstrObjName & ".SortOrder     = " & .SortOrder)
            PrintLine(3, "    Me." & mstrObjName & ".TabIndex      = " & .TabIndex)
            PrintLine(3, "    Me." & mstrObjName & ".TabStop       = " & IIf(.TabStop = True, "True", "False"))

            'Printing ListView Type
            If .View = 1 Then
                ' View 1 maps to LargeIcon, 2 to List, 3 to SmallIcon and 4 to Tile; 0 and every
                ' other value fall through to Details.
                strView = "View.LargeIcon"
            ElseIf .view = 2 Then
                strView = "View.List"
            ElseIf .view = 3 Then
                strView = "View.SmallIcon"
            ElseIf .view = 4 Then
                strView = "View.Tile"
            Else
                strView = "View.Details"
            End If

            PrintLine(3, "    Me." & mstrObjName & ".View          = " & strView)
            PrintLine(3, "    Me." & mstrObjName & ".Visible       = " & IIf(.Visible = True, "True", "False"))

        End With
    End Sub

    ''' <summary>
    ''' Splits a ';'-separated row source into mstrArrComboItems, then puts strObjName in the slot
    ''' after the last item.
    ''' </summary>
    Public Sub ExtractComboItems(ByRef strObjName As String, ByRef strRowSource As String)
        Dim intXloop As Short
        Dim intFoundPos As Short

        intFoundPos = 0
        intXloop = 0

        'This '=' loop is used to extract seperate combo items from Rowsource
        For intXloop = 1 To Len(strRowSource)
            ' The search starts at the current position, so each item runs from there up to the
            ' next ';'.
            intFoundPos = InStr(intXloop, strRowSource, ";")
            If intXloop = 1 Then
                mstrArrComboItems(intXloop) = Strings.Left(strRowSource, intFoundPos - 1)
            Else
                mstrArrComboItems(UBound(mstrArrComboItems)) = Mid(strRowSource, intXloop, intFoundPos - intXloop)
            End If
            ' After each write the array grows by one, so the top slot is the empty one that the
            ' next item, or strObjName, will fill.
            ReDim Preserve mstrArrComboItems(UBound(mstrArrComboItems) + 1)
            ' Jumping to the ';' lets Next step just past it: for "A;B;" the loop reads A from
            ' position 1, B from 3, and ends at 5.
            intXloop = intFoundPos
        Next
        mstrArrComboItems(UBound(mstrArrComboItems)) = strObjName
    End Sub

    ''' <summary>
    ''' Returns the named querydef's SQL with CR/LF stripped and double quotes rewritten, or an
    ''' empty string when no name matches, the name starts with '~', the SQL is empty or reading it
    ''' fails.
    ''' </summary>
    Public Function ExtractSQL(ByRef strQueryName As String) As String
        Dim strSQL As String
        Dim objQueryDef As DAO.QueryDef
        Dim intErrNum As Integer
        strSQL = ""
        intErrNum = 0

        'This looks like it should go thru the querydefs collection
        'and compare every querydef in it to the one passed
        'into this function.

        On Error GoTo ErrHandler

        For Each objQueryDef In mdbsCurr.QueryDefs
            With objQueryDef
                If .Name = strQueryName Then
                    'this code should exclude properties of objects in report querys
                    If Strings.Left(strQueryName, 1) <> "~" Then
                        strSQL = .SQL
                        ' ErrHandler sets intErrNum when reading .SQL raises 2601 or 3258; Resume
                        ' Next then comes back here with strSQL still empty, and this check skips
                        ' the clean-up.
                        If Not (intErrNum = 2601) And Not (intErrNum = 3258) Then
                            If Len(strSQL) <> 0 Then
                                strSQL = StripCRLF(strSQL)
                                strSQL = IIf(InStr(strSQL, Chr(34)) > 0, ReplaceDoubleQuotes(strSQL), strSQL)
                                ExtractSQL = strSQL
                            End If
                        End If
                    End If
                    ' The loop stops at the first name match, even when that query was skipped.
                    Exit For
                End If

            End With
        Next

        ExtractSQL = strSQL
        Exit Function

ErrHandler:
        intErrNum = Err.Number
        Select Case Err.Number
            Case 2601, 3258
                ' Any other error shows a message box and ends the function without reaching the
                ' assignment at its end.
                Resume Next
        End Select

        MsgBox("ExtractSQL() - Error #" & Err.Number & vbCrLf & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
    End Function

    Public Function GetRecordsetSourceTables(ByRef strSourceTable As String) As Short
        Dim intCount As Short

        Dim Rs As Object
        Dim fld As Object

        Rs = Nothing
        fld = Nothing
        intCount = 0
        ' The array is reset to slots 0 and 1 on each call, so entries from an earlier call are
        ' dropped.
        ReDim parrRecordsets(1)

        On Error Resume Next
        ' Errors are ignored, so if the recordset cannot be opened, nothing is recorded and the
        ' count stays 0.
        Rs = mdbsCurr.OpenRecordset(strSourceTable, DAO.RecordsetTypeEnum.dbOpenDynaset)
        'Set new recordset for this form
        With Rs
            ' strSourceTable is ByRef and is overwritten below, so the caller's variable ends up
            ' holding the last field's source table.
            For Each fld In .Fields
                'Check if the source table different
                If fld.SourceTable <> strSourceTable Then
                    'Create new recordsetsource in array
                    strSourceTable = fld.SourceTable
                    'Add forms recordset source
                    If Len(strSourceTable) = 0 Then
                        ' A field with no source table is recorded as "QUERY".
                        parrRecordsets(intCount) = "QUERY"
                    Else
                        parrRecordsets(intCount) = strSourceTable
                    End If
                    ' Only changes between neighbouring fields are counted, so for field sources
                    ' Orders, Orders, Customers, Orders the array gets Orders, Customers, Orders
                    ' and the count is 3.
                    ReDim Preserve parrRecordsets(UBound(parrRecordsets) + 1)
                    intCount = intCount + 1
                End If
            Next
            .Close()
        End With
        ' The array always ends with one spare slot past the last entry, so callers should use
        ' this count rather than UBound.
        Return intCount
    End Function

    Public Function TableOrQuery(ByRef strRecordset As String) As Short
        Dim strTableName As String
        strTableName = ""

        On Error Resume Next

        strTableName = mdbsCurr.TableDefs(strRecordset).Name
        ' Any result other than 3265, including no error at all, marks the name as a table.
        If Err.Number <> 3265 Then
            TableOrQuery = 1 '1 = table
            Exit Function
        End If
        Err.Clear()
        strTableName = mdbsCurr.QueryDefs(strRecordset).Name
        ' A name found in neither collection also returns 0, the function's default value, just as
        ' a query does.
        If Err.Number <> 3265 Then
            TableOrQuery = 0 '0 = query
        End If
        Err.Clear()
    End Function

End Class
