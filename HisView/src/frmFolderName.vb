''' <summary>
''' Asks the name of the folder that an imported .gz archive is saved in (frmSavedData, gz import).
''' </summary>
Public Class frmFolderName

    Sub New()
        InitializeComponent()
        Try
            My.Forms.frmMain.lang.LoadFormStrings(Me)
        Catch ex As Exception
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message + "frmFolderName - New - Loading language - ", True, "")
        End Try
    End Sub

End Class
