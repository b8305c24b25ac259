Imports System.Net.Mail
Imports clsLanguages ' Gestione della lingua
Imports CheckForUpdate ' Controllo aggiornamenti
Imports Settings ' Gestione delle impostazioni nel registro di windows
Imports System.ComponentModel
Imports System.Math
Imports std_lib ' Libreria standard
Imports log ' Gestione dei messaggi di Log
Imports LibErrorLoggerNet2

Partial Public Class frmSavedData
    Inherits System.Windows.Forms.Form

#Region "Tab Logbook Engine"



#Region "Grid Management"

#Region "Designer"
#Region "Grids"


#Region "Column In/Out"


#Region "Declarations"

#End Region

#End Region


#End Region


#End Region

#Region "Board Info"

#Region "Declarations"

#End Region

#End Region

#Region "Grouped Filters"

#Region "Declarations"

#End Region

#End Region


#End Region
#End Region

End Class
