' Stand-in for the user32, kernel32 and shell32 functions that the program's jobs call (the
' Windows DLLs are not here). It keeps a table of the windows it knows: the Access stand-in
' registers its main window (class "OMain") while it runs. The folder browser shows a folder
' dialog.
Namespace Win32

    Public Module WindowsApi
        Private ReadOnly mWindows As New Dictionary(Of Integer, String)
        Private ReadOnly mStrings As New Dictionary(Of Integer, String)
        Private mNextHandle As Integer = &H10000

        Private Function NewHandle() As Integer
            mNextHandle += 4
            Return mNextHandle
        End Function

        Public Function RegisterWindow(ByVal className As String) As Integer
            SyncLock mWindows
                Dim hWnd As Integer = NewHandle()
                mWindows(hWnd) = className
                Return hWnd
            End SyncLock
        End Function

        Public Sub UnregisterWindow(ByVal hWnd As Integer)
            SyncLock mWindows
                mWindows.Remove(hWnd)
            End SyncLock
        End Sub

        Private Function IsWindow(ByVal hWnd As Integer) As Boolean
            SyncLock mWindows
                Return mWindows.ContainsKey(hWnd)
            End SyncLock
        End Function

        Public Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As Integer) As Integer
            SyncLock mWindows
                For Each pair As KeyValuePair(Of Integer, String) In mWindows
                    If pair.Value = lpClassName Then Return pair.Key
                Next
            End SyncLock
            Return 0
        End Function

        Public Function ShowWindow(ByVal hWnd As Integer, ByVal nCmdShow As Integer) As Integer
            Return If(IsWindow(hWnd), 1, 0)
        End Function

        Public Function SendMessage(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
            Return 0
        End Function

        ' WM_QUIT (&H12) ends the window's message loop, and with it the window.
        Public Function PostMessage(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
            If Not IsWindow(hWnd) Then Return 0
            If wMsg = &H12 Then UnregisterWindow(hWnd)
            Return 1
        End Function

        Public Function DestroyWindow(ByVal hWnd As Integer) As Integer
            If Not IsWindow(hWnd) Then Return 0
            UnregisterWindow(hWnd)
            Return 1
        End Function

        Public Function SetForegroundWindow(ByVal hwnd As Integer) As Integer
            For Each frm As Form In Application.OpenForms
                If frm.Handle.ToInt32 = hwnd Then
                    frm.Activate()
                    Return 1
                End If
            Next
            Return 0
        End Function

        ' Returns a handle to the joined string, which SHBrowseForFolder reads as its title.
        Public Function lstrcat(ByVal lpString1 As String, ByVal lpString2 As String) As Integer
            Dim h As Integer = NewHandle()
            mStrings(h) = lpString1 & lpString2
            Return h
        End Function

        ' Shows a folder dialog titled with lpbi.lpszTitle; returns an id of the chosen folder, or
        ' 0 when the dialog is cancelled.
        Public Function SHBrowseForFolder(ByRef lpbi As Object) As Integer
            Dim title As String = ""
            mStrings.TryGetValue(lpbi.lpszTitle, title)
            Using dlg As New FolderBrowserDialog
                dlg.Description = title
                dlg.ShowNewFolderButton = False
                Dim owner As IWin32Window = Nothing
                For Each frm As Form In Application.OpenForms
                    If frm.Handle.ToInt32 = lpbi.hWndOwner Then owner = frm
                Next
                If dlg.ShowDialog(owner) <> DialogResult.OK OrElse dlg.SelectedPath = "" Then Return 0
                Dim h As Integer = NewHandle()
                mStrings(h) = dlg.SelectedPath
                Return h
            End Using
        End Function

        ' Writes the folder of pidList into lpBuffer, ended by a null character.
        Public Function SHGetPathFromIDList(ByVal pidList As Integer, ByRef lpBuffer As String) As Integer
            Dim folder As String = Nothing
            If Not mStrings.TryGetValue(pidList, folder) Then Return 0
            lpBuffer = folder & ChrW(0) & Mid(lpBuffer, Len(folder) + 2)
            Return 1
        End Function
    End Module

End Namespace
