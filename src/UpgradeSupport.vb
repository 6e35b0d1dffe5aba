Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Module UpgradeSupport
	''' <summary>
	''' One engine instance shared across the assembly, created when this module is first accessed.
	''' </summary>
	Friend DAODBEngine_definst As DAO.DBEngine = New DAO.DBEngineClass()


	'===========================================================================
	' NOTE: Do not make changes to this file with the code editor - doing so may
	' cause it to be incompatible with the Visual Basic Upgrade Wizard.
	'===========================================================================

End Module
