' Provides single DAO engine and Access application instances shared across the assembly.
Option Strict Off
Option Explicit On
Module UpgradeSupport
	
	Friend DAODBEngine_definst As New dao.DBEngine
	
	Friend AccessApplication_definst As New Microsoft.Office.Interop.Access.Application
End Module
