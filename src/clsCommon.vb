Friend Class clsCommon

    Sub AboutAppInfo(ByRef frmCurr As System.Windows.Forms.Form)
        Dim strCopyright As String
        Dim cCopyright As Char

        cCopyright = Chr(169)
        strCopyright = "Copyright " & cCopyright & " 2008 MireTro http://www.miretro.example"

        ' A form with no icon passes a zero icon handle in place of its own.
        ShellAbout(frmCurr.Handle.ToInt32, My.Application.Info.Title, strCopyright, If(frmCurr.Icon Is Nothing, 0, frmCurr.Icon.Handle.ToInt32))
    End Sub

    Public Function GetDateTime(ByVal data As String, ByVal format As String) As String
        ' Parses with the current culture and throws if the text is not a date.
        Dim curr As DateTime = DateTime.Parse(data)
        GetDateTime = curr.ToString(format)
    End Function

End Class
