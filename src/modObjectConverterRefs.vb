' Checks that the host Access application's references include a fixed set of library files, and
' adds missing ones from disk through References.AddFromFile or shows the manual steps in a
' message. GetFileInPath asks kernel32 OpenFile to resolve a bare file name to a full path, and
' GetPathFromString cuts that path back to its folder, so CheckAccessRefs can build a full file
' path to add. CheckAccessRefs also records the DAO and Office library paths in the public path
' fields. FindFile walks a folder tree through a shared FileSystemObject, with SearchForFile
' starting it at the drive root. GetAccessVersion maps the path of the reference named Access to a
' version label.
Option Explicit On

Imports VB = Microsoft.VisualBasic


Friend Module modObjectConverterRefs


    ''' <summary>
    ''' Virtual-key codes and keybd_event flag bits; KEYEVENTF_KEYUP marks a key release, which
    ''' SendKeysA sets unless booDown is True.
    ''' </summary>
    Public Const VK_NUMLOCK As Integer = &H90
    Public Const VK_SCROLL As Integer = &H91
    Public Const VK_CAPITAL As Integer = &H14
    Public Const KEYEVENTF_EXTENDEDKEY As Integer = &H1
    Public Const KEYEVENTF_KEYUP As Integer = &H2
    ''' <summary>
    ''' Platform identifiers as reported in the dwPlatformId field filled by GetVersionEx.
    ''' </summary>
    Public Const VER_PLATFORM_WIN32_NT As Integer = 2
    Public Const VER_PLATFORM_WIN32_WINDOWS As Integer = 1
    ''' <summary>
    ''' Upper bound of szPathName; VBFixedArray and ReDim both take it as the last index, so the
    ''' buffer holds 129 bytes, 0 to 128.
    ''' </summary>
    Public Const OFS_MAXPATHNAME As Short = 128
    ''' <summary>
    ''' With this style OpenFile only tests that the file exists and fills the structure with its
    ''' resolved path.
    ''' </summary>
    Public Const OF_EXIST As Integer = &H4000

    ''' <summary>
    ''' Set by CheckAccessRefs when a reference path ends in DAO360.DLL; otherwise it keeps whatever
    ''' value it held before.
    ''' </summary>
    Public pstrDAOPath As String
    ''' <summary>
    ''' Set by CheckAccessRefs when a reference path ends in MSO.DLL or MSO9.DLL.
    ''' </summary>
    Public pstrOFFCPath As String



    ''' <summary>
    ''' Only dwType is assigned, by SendKeysA.
    ''' </summary>
    Private Structure GENERALINPUT
        Dim dwType As Long
        Dim xi() As Byte
    End Structure

    ''' <summary>
    ''' Passed ByRef to OpenFile, which writes the resolved path into szPathName as null-terminated
    ''' bytes.
    ''' </summary>
    Public Structure OFSTRUCT
        Dim cBytes As Byte
        Dim fFixedDisk As Byte
        Dim nErrCode As Short
        Dim Reserved1 As Short
        Dim Reserved2 As Short
        '  This is a fixed-length string field inside a structure.
        '  See the 'Initialize' method below for specific action to take to
        '  ensure that Win9x compatibility is maintained.
        <VBFixedArray(OFS_MAXPATHNAME)> Dim szPathName() As Byte

        ''' <summary>
        ''' Must run before the structure goes to OpenFile: until this ReDim the array field is
        ''' Nothing and there is no buffer to write into.
        ''' </summary>
        Public Sub Initialize()
            ReDim szPathName(OFS_MAXPATHNAME)
        End Sub
    End Structure

    ''' <summary>
    ''' Returns -1 when the file cannot be found or opened.
    ''' </summary>
    Public Declare Function OpenFile Lib "kernel32" (ByVal lpFileName As String, ByRef lpReOpenBuff As OFSTRUCT, ByVal wStyle As Integer) As Integer

    '  Declare external DLLs and Functions.
    Public Declare Function GetVersionEx Lib "Kernel32" Alias "GetVersionExA" (ByVal lpVersionInformation As modObjectConverter.OSVERSIONINFO) As Integer

    ''' <summary>
    ''' Synthesizes a single key press or release for the virtual key bVk.
    ''' </summary>
    Public Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)

    ''' <summary>
    ''' RtlMoveMemory under another name; the String source is marshalled before copying ByteLen
    ''' bytes.
    ''' </summary>
    Public Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByVal pDst As IntPtr, ByVal pSrc As String, ByVal ByteLen As Long)

    ''' <summary>
    ''' One instance is shared by FindFile at every level of its recursion.
    ''' </summary>
    Private mfso As New Scripting.FileSystemObject

    ''' <summary>
    ''' Prepares a one-element input array, marking its entry with type 1, and a keyboard record for
    ''' vKey that carries the key-up flag unless booDown is True.
    ''' </summary>
    Public Function SendKeysA(ByVal vKey As Integer, Optional ByVal booDown As Boolean = False) As Boolean
        Dim udtInputs(0) As GENERALINPUT
        Dim udtKeyInput As modObjectConverter.KEYBDINPUT

        ' CShort raises an overflow if vKey lies outside the Short range.
        udtKeyInput.wVk = CShort(vKey)

        If Not booDown Then
            udtKeyInput.dwFlags = KEYEVENTF_KEYUP
        End If

        udtInputs(0).dwType = 1
    End Function

    ''' <summary>
    ''' Cuts the string at its first null character, e.g. "abc" &amp; Chr(0) &amp; "xyz" gives
    ''' "abc". Because the parameter is ByRef, the caller's variable is shortened too. A string with
    ''' no null comes back unchanged, and a leading null gives an empty string.
    ''' </summary>
    Public Function StripNulls(ByRef OriginalStr As String) As String

        ' This removes the extra Nulls so String comparisons will work.

        If InStr(OriginalStr, Chr(0)) > 0 Then
            OriginalStr = Left(OriginalStr, InStr(OriginalStr, Chr(0)) - 1)
        End If
        StripNulls = OriginalStr

    End Function

    ''' <summary>
    ''' Resolves a file name to the folder holding it, with the trailing backslash, or returns an
    ''' empty string when OpenFile fails. Example: a buffer holding "C:\WINDOWS\SYSTEM\DAO360.DLL"
    ''' followed by nulls yields "C:\WINDOWS\SYSTEM\".
    ''' </summary>
    Public Function GetFileInPath(ByRef strSearchFile As String) As String
        Dim intChr As Short
        Dim rtn As Short
        Dim strPath As String
        Dim ofstr As OFSTRUCT

        intChr = 0
        rtn = 0
        strPath = ""

        ofstr = New OFSTRUCT
        ofstr.Initialize()
        rtn = OpenFile(strSearchFile, ofstr, OF_EXIST)

        If rtn <> -1 Then
            ' Reads every byte, including the nulls after the path; GetPathFromString then drops
            ' everything after the last backslash, so those nulls and the file name never reach
            ' the result.
            For intChr = 0 To 128
                strPath = strPath & Chr(ofstr.szPathName(intChr))
            Next intChr
            strPath = Trim(GetPathFromString(strPath))
        End If
        GetFileInPath = strPath
    End Function

    ''' <summary>
    ''' Compares nine required library files with the file names of the current references. For each
    ''' one that is missing, it tries AddFromFile on a path found by GetFileInPath and otherwise
    ''' shows one message for that file. The error handler resumes at the next statement, so one
    ''' failure does not stop the check.
    ''' </summary>
    Public Sub CheckAccessRefs()
        Dim i As Short
        Dim intExitLoop As Boolean
        Dim bln25DLLExists As Boolean
        Dim strSearchString As String
        Dim strFileName As String
        Dim strPath As String
        Dim strPathName As String
        Dim strError As String
        Dim strWholeString() As String
        Dim strMatch() As String
        Dim intCount As Short
        Dim X As Short
        Dim lngRefCount As Integer
        Dim objRef As Object

        strFileName = ""
        strPath = ""
        strPathName = ""

        bln25DLLExists = False
        lngRefCount = 0

        ' Indexes 1 to 9 hold the "FILE, description" entries and index 0 stays unused, matching
        ' the loop that starts at 1.
        ReDim strWholeString(9)

        intCount = 0
        intExitLoop = False
        X = 0

        ' Index 0 is never filled. Each reference is written into the last slot and the array then
        ' grows by one, so after n references the paths sit at 1..n and slot n+1 is empty.
        ReDim strMatch(1)
        On Error GoTo LocalErr
        '  Required listing of all System References.

        strWholeString(1) = "VBE6.DLL, Visual Basic for Applications"
        strWholeString(2) = "MSACC9.OLB, Microsoft Access 9.0 Object Library"
        '  Microsoft Access 9.0 Object Library
        strWholeString(3) = "MSO9.DLL, Microsoft Office 9.0 Object Library"
        strWholeString(4) = "DAO360.DLL, Microsoft DA0 3.6 Object Library"
        strWholeString(5) = "stdole2.tlb, OLE Automation"
        '  OLE Automation
        strWholeString(6) = "MSCOMCTL.OCX, Microsoft Windows Common Controls 6.0"
        strWholeString(7) = "COMDLG32.OCX, Microsoft Common Dialog Control 6.0 (SP3)"
        strWholeString(8) = "TABCTL32.OCX, Microsoft Tabbed Dialog Control 6.0"
        strWholeString(9) = "VBE6EXT.OLB, Microsoft Visual Basic for Applications Extensibility 5.3"


        ' FullPath is read in both branches, so broken references are compared by file name as
        ' well.
        For Each objRef In AccessApplication_definst.References

            If Not objRef.IsBroken Then
                strPathName = objRef.FullPath
            Else
                strPathName = objRef.FullPath
            End If

            If Right(strPathName, 10) = "DAO360.DLL" Then
                pstrDAOPath = strPathName
            End If

            If Right(strPathName, 7) = ("MSO.DLL") Or Right(strPathName, 8) = ("MSO9.DLL") Then
                pstrOFFCPath = strPathName
            End If

            strMatch(UBound(strMatch)) = strPathName
            ReDim Preserve strMatch(UBound(strMatch) + 1)

        Next objRef

        ' strFileName is the text before the first comma, e.g. "DAO360.DLL" from entry 4.
        For X = 1 To UBound(strWholeString)
            ' Get the filename only of just the progID.
            strFileName = Left(strWholeString(X), InStr(strWholeString(X), ",") - 1)

            ' Stops at the first existing reference whose file name equals the required one.
            For i = 1 To UBound(strMatch)

                ' Get the filename only of an existing reference.
                strPath = GetFileNameFromPath(strMatch(i))

                If strFileName = strPath Then
                    bln25DLLExists = True
                    Exit For
                End If

            Next i

            ' When nothing matched, strPath still holds the file name taken from the last strMatch
            ' entry compared. A non-empty name is resolved directly; otherwise the required file
            ' name is resolved.
            If Not bln25DLLExists And (strFileName) <> "" Then
                '  Get the defaults folder for this file.
                ' Try to find the DLL in the Access path. Then try the WINDOWS and
                ' WINDOWS SYSTEM folders.

                If strPath <> "" Then
                    strPathName = GetFileInPath(strPath)

                    If ReferenceFromFile(strPathName) Then
                        ' The flag is False here, so this sets it to True; it is reset for the
                        ' next entry at the end of the loop.
                        bln25DLLExists = Not bln25DLLExists
                    End If
                Else
                    strPath = GetFileInPath(strFileName)

                    If strPath <> "" Then
                        ' GetFileInPath returns the folder with its trailing backslash, so plain
                        ' concatenation gives a full path such as "C:\WINDOWS\SYSTEM\DAO360.DLL".
                        strPathName = strPath & strFileName

                        If ReferenceFromFile(strPathName) Then
                            bln25DLLExists = Not bln25DLLExists
                        End If

                    Else
                        ' Repurposes both variables for the message. "+ 2" skips the comma and the
                        ' following space, so strFileName becomes the description and strPath the
                        ' file name.
                        strFileName = Mid(strWholeString(X), InStr(strWholeString(X), ",") + 2)
                        strPath = Left(strWholeString(X), InStr(strWholeString(X), ",") - 1)

                        strError = "Unable to find a Reference to the '" & strFileName & "' file." & vbCrLf & vbCrLf & "In order for the Object Converter to work correctly open a Form or Module in Code view and select the Tools/References menu item (ALT-TR)." & vbCrLf & vbCrLf & "In the list of References, select the '" & strFileName & "' file. If the '" & strFileName & "' file is not in the list, click the Browse button to locate the file." & " If the '" & strPath & "' file is found but does not display in the References, select the Start Menu Run command and type regsvr32 " & strPath & " to register the file." & vbCrLf & vbCrLf
                        ' Adds a note for two specific files only.
                        If strPath = "DAO360.DLL" Then
                            strError = strError & "Note: The Object Converter may open without errors if the Microsoft DAO 3.51 Object Library is already selected." & vbCrLf & vbCrLf
                        Else
                            If strPath = "VBE6EXT.OLB" Then
                                strError = strError & "Note: The Object Converter may open without the Microsoft Visual Basic for Applications Extensibility Reference." & vbCrLf & vbCrLf
                            End If
                        End If

                        strError = strError & "If the '" & strPath & "' file is not found or fails to register, download the list of References from the MireTro website at www.miretro.example."

                        ' One message box appears for each required file that could not be found.
                        MsgBox(strError, MsgBoxStyle.Information, "Access References")
                    End If
                End If

            End If
            bln25DLLExists = False
        Next X

        Erase strMatch
        Array.Clear(strWholeString, 0, strWholeString.Length)

        Exit Sub

LocalErr:
        ' Errors with this one number are resumed silently; all others are shown and then resumed
        ' at the next statement.
        If Err.Number <> -2147319779 Then
            MsgBox("CheckAccessRefs() - Error #" & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical, "Access References")
        End If
        Resume Next

    End Sub
    ''' <summary>
    ''' Counts the references through the Collection of the reference named "Access". When that
    ''' count is not exactly nine, it lists the nine required references in a message. Entry 6 names
    ''' COMCTL32.OCX, while CheckAccessRefs requires MSCOMCTL.OCX, so each list has to be edited on
    ''' its own.
    ''' </summary>
    Public Sub CheckRefs()
        Dim strRefString2 As String
        Dim V As Short
        Dim objRefs As Object
        Dim strPathToFile As String
        Dim strRefString() As String
        Dim strRefPaths() As String
        Dim lngTotalRefs As Short

        strRefString2 = ""
        strPathToFile = ""

        ReDim strRefString(9)
        lngTotalRefs = 0

        ReDim strRefPaths(1)
        ' There is no error handler here, so an error from this lookup goes straight to the
        ' caller.
        objRefs = AccessApplication_definst.References.Item("Access")

        lngTotalRefs = objRefs.Collection.Count

        ' Reuses objRefs as the loop variable; the count has already been taken.
        For Each objRefs In AccessApplication_definst.References
            strPathToFile = objRefs.FullPath
            If strPathToFile <> "" Then
                ' Same fill-then-grow pattern as in CheckAccessRefs, but empty paths are skipped.
                strRefPaths(UBound(strRefPaths)) = strPathToFile
                ReDim Preserve strRefPaths(UBound(strRefPaths) + 1)
            End If
        Next objRefs

        ' Two tabs align the columns for short file names; entries 6 to 8 use one tab because
        ' their names are longer.
        strRefString(1) = "VBE6.DLL" & vbTab & vbTab & "Visual Basic for Applications"
        strRefString(2) = "MSACC9.OLB" & vbTab & vbTab & "Microsoft Access 9.0 Object Library"
        strRefString(3) = "MSO9.DLL" & vbTab & vbTab & "Microsoft Office 9.0 Object Library"
        strRefString(4) = "DAO360.DLL" & vbTab & vbTab & "Microsoft DA0 3.6 Object Library"
        strRefString(5) = "stdole2.tlb" & vbTab & vbTab & "OLE Automation"
        strRefString(6) = "COMCTL32.OCX" & vbTab & "Microsoft Windows Common Controls 5.0 (SP2)"
        strRefString(7) = "COMDLG32.OCX" & vbTab & "Microsoft Common Dialog Control 6.0 (SP3)"
        strRefString(8) = "TABCTL32.OCX" & vbTab & "Microsoft Tabbed Dialog Control 6.0"
        strRefString(9) = "VBE6EXT.OLB" & vbTab & vbTab & "Microsoft Visual Basic for Applications Extensibility 5.3"

        ' Only the total is compared, so a set of nine references is accepted whatever files they
        ' are.
        If lngTotalRefs <> 9 Then
            strRefString2 = "To ensure that the Object Converter displays correctly, select the following References, " & vbCrLf & "in order of priority, from the current database." & vbCrLf & vbCrLf & "       Filename" & vbTab & vbTab & "Reference" & vbCrLf & vbCrLf

            For V = 1 To UBound(strRefString)
                ' Str gives a leading space for positive numbers, which LTrim removes. For
                ' example, 3 yields "  3 - MSO9.DLL...". The else branch keeps two-digit numbers
                ' in line if the list ever grows past nine.
                If V < 10 Then
                    strRefString2 = strRefString2 & "  " & LTrim(Str(V)) & " - " & strRefString(V) & vbCrLf
                Else
                    strRefString2 = strRefString2 & LTrim(Str(V)) & " - " & strRefString(V) & vbCrLf
                End If
            Next V

            strRefString2 = strRefString2 & vbCrLf & "To view and select the current References, open a Form in Code view or a Module in " & vbCrLf & "Design view and select the References/Tools menu item (Alt-TR). Select a Reference " & vbCrLf & "from the displayed list or click the Browse button to locate any missing files." & vbCrLf & vbCrLf & "Refer to the References section in the Readme.txt file for more information."

            MsgBox(strRefString2, MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
        End If

        objRefs = Nothing

        Erase strRefPaths
        Array.Clear(strRefString, 0, strRefString.Length)

    End Sub
    ''' <summary>
    ''' Returns True once AddFromFile succeeds. Any error leads through LocalErr to False.
    ''' </summary>
    Public Function ReferenceFromFile(ByRef strFileName As String) As Boolean
        Dim Result As Object

        On Error GoTo LocalErr

        Result = AccessApplication_definst.References.AddFromFile(strFileName)

        ReferenceFromFile = True

LocalExit:

        Exit Function

LocalErr:

        ReferenceFromFile = False

        Resume LocalExit

    End Function
    ''' <summary>
    ''' Scans start positions from the end toward 1, and InStr finds the first backslash at or after
    ''' each one, so the first hit is the last backslash. Example: "C:\A\b.dll" stops at i=5 and
    ''' gives "C:\A\". A string without a backslash, or an empty one, comes back unchanged. The
    ''' ByRef parameter is rewritten as well.
    ''' </summary>
    Public Function GetPathFromString(ByRef strPath As String) As String

        Dim i As Short
        Dim intLen As Short
        Dim intFound As Short

        intLen = Len(strPath)

        For i = intLen To 1 Step -1
            intFound = InStr(i, strPath, "\")

            If intFound <> 0 Then
                'Set the DBase Path
                strPath = Left(strPath, intFound)
                Exit For
            End If
        Next i

        GetPathFromString = strPath
    End Function
    ''' <summary>
    ''' Searches strFolder and then its subfolders for strFile, adding the sizes of the files it
    ''' finds. It counts files and folders in the ByRef counters, which add up across the whole
    ''' recursion. An exact name match sets strDir and returns only from the folder where it occurs,
    ''' so the levels above it go on to their remaining subfolders.
    ''' </summary>
    Public Function FindFile(ByVal strFolder As String, ByRef strFile As String, ByRef intNumDirs As Short, ByRef intNumFiles As Short, ByRef strDir As String) As Integer
        Dim lngTotalSize As Integer
        Dim strDBFileName As String
        ' Each call holds its own folder, so a folder that cannot be opened leaves it Nothing
        ' instead of an earlier call's folder.
        Dim fld As Scripting.Folder


        On Error GoTo LocalErr

        '  Get all the directories in this folder.
        fld = mfso.GetFolder(strFolder)

        ' The pattern is the exact file name, and the attribute mask also admits read-only, hidden
        ' and system files.
        strDBFileName = VB.Dir(mfso.BuildPath(fld.Path, strFile), _
                               CType(FileAttribute.ReadOnly Or _
                                     FileAttribute.Hidden Or _
                                     FileAttribute.System, FileAttribute))

        ' This loop finishes before any recursion because Dir() keeps one shared enumeration, and
        ' a nested Dir call would restart it.
        Do While Len(strDBFileName) <> 0
            lngTotalSize = CInt(lngTotalSize + _
                           VB.FileSystem.FileLen(mfso.BuildPath(fld.Path, strDBFileName)))
            intNumFiles = intNumFiles + 1

            If strFile = strDBFileName Then
                'Set the DBase Path
                strDir = fld.Path

                Return lngTotalSize
            End If

            strDBFileName = VB.Dir()
            ' Keeps the window responsive while large trees are scanned.
            System.Windows.Forms.Application.DoEvents()
        Loop

        intNumDirs = intNumDirs + 1

        If fld.SubFolders.Count > 0 Then
            For Each objFolder As Scripting.Folder In fld.SubFolders
                System.Windows.Forms.Application.DoEvents()
                lngTotalSize = lngTotalSize + FindFile(objFolder.Path, strFile, intNumDirs, intNumFiles, strDir)
            Next
        End If

        ' Runs at every level on the way back, undoing the wait cursor set by SearchForFile.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Return lngTotalSize

LocalErr:
        If Err.Number = 52 Or Err.Number = 70 Then
            Resume Next
        End If
        Resume Next

    End Function
    ''' <summary>
    ''' Scans the whole C:\ tree for one library under a wait cursor. The counters start at zero,
    ''' and the folder found and the size stay in local variables.
    ''' </summary>
    Public Sub SearchForFile()
        Dim strDillsDirectory As String
        Dim strNewFile As String
        Dim NumFiles As Short
        Dim NumDirs As Short
        Dim lngReturnVal As Integer

        strNewFile = ""
        strDillsDirectory = ""

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        lngReturnVal = FindFile("C:\", "msderun.dll", NumDirs, NumFiles, strNewFile)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Finds the reference named Access in pAccessApp.References and turns the library name in its
    ''' FullPath into a version label. The first branch whose name occurs in the path sets the label
    ''' and ends the loop. No match, or any error, gives an empty string.
    ''' </summary>
    Public Function GetAccessVersion() As String

        'Added code for Enhancement #8128.
        Dim objRef As Object

        GetAccessVersion = ""

        On Error GoTo LocalError

        For Each objRef In pAccessApp.References
            With objRef
                If .Name = "Access" Then
                    If InStr(.FullPath, LCase("MSACCESS.TLB")) Then
                        GetAccessVersion = "Access 95"
                        Exit For
                    ElseIf InStr(.FullPath, LCase("MSACC8.OLB")) Then
                        GetAccessVersion = "Access 97"
                        Exit For
                    ElseIf InStr(.FullPath, LCase("MSACC9.OLB")) Then
                        GetAccessVersion = "Access 2000"
                        Exit For
                    ElseIf InStr(.FullPath, LCase("MSACC.OLB")) Then
                        GetAccessVersion = "Access 2002"
                        Exit For
                    ElseIf InStr(.FullPath, LCase("MSACC.OLB")) Then
                        GetAccessVersion = "Access 2003"
                        Exit For
                    ElseIf InStr(.FullPath, LCase("MSACC.OLB")) Then
                        GetAccessVersion = "Access 2007"
                        Exit For
                    End If

                End If
            End With
        Next

LocalExit:
        Exit Function

LocalError:
        GetAccessVersion = ""
        Resume LocalExit

    End Function

End Module
