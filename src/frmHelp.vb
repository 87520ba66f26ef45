''' <summary>
''' The help window. modObjectConverterHelp declares it in each help routine and uses no member of
''' it.
''' </summary>
Partial Friend Class frmHelp
	Inherits System.Windows.Forms.Form
End Class
