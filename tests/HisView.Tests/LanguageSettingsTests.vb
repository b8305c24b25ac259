''' <summary>
''' Drives the main window's language menu, its setup dialog and its licence window, and checks both
''' the captions on screen and what reaches the settings file. SavedSettings loads that file into a
''' new MyAppSettings, so the assertions see what was written to disk and not the shared Glob
''' object. The tests that change settings put them back in Finally, English language or the old
''' file names and type, and save them, so that later tests start from the same settings file.
''' </summary>
Public Class LanguageSettingsTests

    Friend Shared Sub ChooseLanguage(item As Func(Of frmMain, ToolStripMenuItem))
        ' The click is passed in rather than run here, because a "Yes" answer must follow it
        ' before the job is awaited.
        Dim job = Ui.Start(Sub() item(HisView.My.MyProject.Forms.frmMain).PerformClick())
        Ui.Answer("Yes")
        Ui.Wait(job)
    End Sub

    Private Shared Function SavedSettings() As MyAppSettings
        Dim s As New MyAppSettings()
        s.Load(MyAppSettings.Glob.FileName)
        Return s
    End Function

    <Fact>
    Public Sub LanguageMenu_Italiano_TranslatesMainWindow_AndIsSaved()
        TestEnv.Prepare()
        Run(Sub() Main.Show())
        Try
            ChooseLanguage(Function(f) f.Lang1_ToolStripMenuItem)

            Assert.Equal("Italiano", Run(Function() Main.StripLang.Text))
            Assert.Equal("&Comunicazione", Run(Function() Main.MenuStrip1.Items(1).Text))
            Assert.Equal("Connessione", Run(Function() Main.TabConnect.Text))
            Assert.Equal("Scarica dati", Run(Function() Main.btDownload.Text))
            Assert.Equal("Indirizzo MODBUS", Run(Function() Main.LblMBAddr.Text))
            ' Choosing Italiano stores language id 1; after the switch back in Finally the id is
            ' 2.
            Assert.Equal(1S, SavedSettings().KeyIdLanguage)
        Finally
            ChooseLanguage(Function(f) f.Lang2_ToolStripMenuItem)
        End Try
        Assert.Equal("Download Data", Run(Function() Main.btDownload.Text))
        Assert.Equal(2S, SavedSettings().KeyIdLanguage)
    End Sub

    Private Shared Function OpenSetup() As frmAppSettings
        Run(Sub() Main.SetupToolStripMenuItem.PerformClick())
        Return Run(Function() Application.OpenForms.OfType(Of frmAppSettings).Single())
    End Function

    <Fact>
    Public Sub Setup_OkSavesTheFileNames_ReopenShowsThem_ExitChangesNothing()
        TestEnv.Prepare()
        Dim g = MyAppSettings.Glob
        ' Captured before the dialog opens, so that Finally can write the original names and file
        ' type back to the file for the tests that follow.
        Dim old = {g.KeyFileEvents, g.KeyFileAnalogFast, g.KeyFileAnalogSlow, g.KeyFileAnalogOnEvent, g.KeyFileIdentificationBoard}
        Dim oldType As Integer = g.KeyFileType
        Try
            Dim dlg = OpenSetup()
            Run(Sub()
                    dlg.txt_FileName_Events.Text = "Ev2.txt"
                    dlg.txt_FileName_Analog_Fast.Text = "Fa2.txt"
                    dlg.txt_FileName_Analog_Slow.Text = "Sl2.txt"
                    dlg.txt_FileName_Analog_OnEvent.Text = "Oe2.txt"
                    dlg.cboFileType.SelectedIndex = 1
                    dlg.txtIdentificationFileName.Text = "Id2.txt"
                    dlg.bt_OK.PerformClick()
                End Sub)
            ' OK closes and disposes the dialog.
            Assert.True(Run(Function() dlg.IsDisposed))

            Dim s = SavedSettings()
            Assert.Equal({"Ev2.txt", "Fa2.txt", "Sl2.txt", "Oe2.txt", "Id2.txt"},
                         {s.KeyFileEvents, s.KeyFileAnalogFast, s.KeyFileAnalogSlow, s.KeyFileAnalogOnEvent, s.KeyFileIdentificationBoard})
            Assert.Equal(1, s.KeyFileType)

            dlg = OpenSetup()
            ' Reopening reads the saved values back into the boxes; file type index 1 shows as
            ' "xml".
            Assert.Equal({"Ev2.txt", "Fa2.txt", "Sl2.txt", "Oe2.txt", "Id2.txt", "xml"},
                         Run(Function() {dlg.txt_FileName_Events.Text, dlg.txt_FileName_Analog_Fast.Text, dlg.txt_FileName_Analog_Slow.Text,
                                          dlg.txt_FileName_Analog_OnEvent.Text, dlg.txtIdentificationFileName.Text, dlg.cboFileType.Text}))
            ' A snapshot taken before the edit, to prove that Exit leaves both the Glob values and
            ' the file's text exactly as they were.
            Dim saved As String = File.ReadAllText(g.FileName)
            Run(Sub()
                    dlg.txt_FileName_Events.Text = "Other.txt"
                    dlg.bt_Exit.PerformClick()
                End Sub)
            Assert.True(Run(Function() dlg.IsDisposed))
            Assert.Equal("Ev2.txt", g.KeyFileEvents)
            Assert.Equal(saved, File.ReadAllText(g.FileName))
        Finally
            g.KeyFileEvents = old(0) : g.KeyFileAnalogFast = old(1) : g.KeyFileAnalogSlow = old(2)
            g.KeyFileAnalogOnEvent = old(3) : g.KeyFileIdentificationBoard = old(4) : g.KeyFileType = oldType
            g.Save()
        End Try
    End Sub

    <Fact>
    Public Sub License_ShowsTheLicenceText_AndCloses()
        TestEnv.Prepare()
        Run(Sub() Main.LicenseToolStripMenuItem.PerformClick())
        Dim eula = Run(Function() Application.OpenForms.OfType(Of frmEula).Single())
        Assert.Contains("License Agreement", Run(Function() eula.txtLicense.Text))
        Assert.True(Run(Function() eula.Visible))
        Run(Sub() eula.bt_Close.PerformClick())
        ' Close leaves no licence window among the open forms.
        Assert.Empty(Run(Function() Application.OpenForms.OfType(Of frmEula).ToArray()))
    End Sub

End Class
