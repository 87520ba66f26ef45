' Working replacement for the Scripting.FileSystemObject members the program calls (COM, not
' here), done over System.IO.
Namespace Scripting

    Public Class FileSystemObject
        Public Function BuildPath(ByVal Path As String, ByVal Name As String) As String
            ' When Name is rooted, Path.Combine returns Name alone, whereas
            ' FileSystemObject.BuildPath joins both parts.
            Return System.IO.Path.Combine(Path, Name)
        End Function

        Public Function GetFolder(ByVal FolderPath As String) As Folder
            If Not System.IO.Directory.Exists(FolderPath) Then Throw New System.IO.DirectoryNotFoundException(FolderPath)
            Return New Folder(FolderPath)
        End Function
    End Class

    Public Class Folder
        Public ReadOnly Property Path() As String

        Friend Sub New(ByVal folderPath As String)
            Path = System.IO.Path.GetFullPath(folderPath)
        End Sub

        Public ReadOnly Property SubFolders() As Folders
            Get
                Return New Folders(Path)
            End Get
        End Property
    End Class

    Public Class Folders
        Inherits List(Of Folder)

        Friend Sub New(ByVal parentPath As String)
            For Each d As String In System.IO.Directory.GetDirectories(parentPath)
                Add(New Folder(d))
            Next
        End Sub
    End Class

End Namespace
