' The one ADODB enumeration the program names (CreateAdoDataCtl); ADO itself is not to be had here.
Namespace ADODB

    Public Enum CommandTypeEnum
        adCmdText = 1
        adCmdTable = 2
        adCmdUnknown = 8
    End Enum

End Namespace
