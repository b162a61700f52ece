Option Strict Off
Option Explicit On

Module UpgradeSupport
	''' <summary>
	''' Instance of DAO.DBEngineClass, which Visual Basic uses to instantiate DAODBEngine_definst.
	''' </summary>
    Friend DAODBEngine_definst As DAO.DBEngine = New DAO.DBEngineClass()
End Module
