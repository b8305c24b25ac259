' Edits the program's file-name settings and file type in a dialog: on load the values held in
' MyAppSettings.Glob fill the controls, OK writes them back and saves, and Exit closes without
' saving. Errors are logged to disk with the form and method name appended.
Imports LibErrorLoggerNet2

Public Class frmAppSettings

    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Try

            ' Runs after InitializeComponent so the controls exist to receive translated text; if
            ' this fails, the error is logged and the form keeps its designer text.
            My.Forms.frmMain.lang.LoadFormStrings(Me)
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message + "frmAppSettings - New - Loading language - ", True, "")
        End Try
    End Sub

    Private Sub bt_OK_Click(sender As Object, e As EventArgs) Handles bt_OK.Click
        Try

            MyAppSettings.Glob.KeyFileEvents = txt_FileName_Events.Text
            MyAppSettings.Glob.KeyFileAnalogFast = txt_FileName_Analog_Fast.Text
            MyAppSettings.Glob.KeyFileAnalogSlow = txt_FileName_Analog_Slow.Text
            MyAppSettings.Glob.KeyFileAnalogOnEvent = txt_FileName_Analog_OnEvent.Text
            ' The combo's position is stored, not its text, so the order of its items decides the
            ' saved value.
            MyAppSettings.Glob.KeyFileType = cboFileType.SelectedIndex
            MyAppSettings.Glob.KeyFileIdentificationBoard = txtIdentificationFileName.Text
            MyAppSettings.Glob.Save()
            ' Reached only when Save succeeds; on an exception the dialog stays open.
            Me.Dispose()

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message + "- frmAppSettings - bt_OK_Click", True, "")
        End Try
    End Sub

    Private Sub bt_Exit_Click(sender As Object, e As EventArgs) Handles bt_Exit.Click
        ' Closes without writing anything, so edits are discarded.
        Me.Dispose()
    End Sub

    Private Sub frmAppSettings_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try
            txt_FileName_Events.Text = MyAppSettings.Glob.KeyFileEvents
            txt_FileName_Analog_Fast.Text = MyAppSettings.Glob.KeyFileAnalogFast
            txt_FileName_Analog_Slow.Text = MyAppSettings.Glob.KeyFileAnalogSlow
            txt_FileName_Analog_OnEvent.Text = MyAppSettings.Glob.KeyFileAnalogOnEvent
            ' An out-of-range stored index throws here, so the identification file name below is
            ' left unfilled.
            cboFileType.SelectedIndex = MyAppSettings.Glob.KeyFileType
            txtIdentificationFileName.Text = MyAppSettings.Glob.KeyFileIdentificationBoard

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message + "- frmAppSettings_Load", True, "")

        End Try
    End Sub

End Class
