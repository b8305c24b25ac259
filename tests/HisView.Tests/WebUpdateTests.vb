Imports System.Net.Sockets

''' <summary>
''' File > Check web updates and the automatic updates setting, against Debian's pyftpdlib FTP
''' server on 127.0.0.1:21 with the program's FTP user, serving a folder the test makes.
''' </summary>
Public Class WebUpdateTests

    ''' <summary>
    ''' The board file lives in the Brd folder that Prepare fills, so an update check compares it
    ''' with the served file of the same name under Brd.
    ''' </summary>
    Private ReadOnly brdFile As String = Path.Combine(TestEnv.DataFolder, "Brd", "Zz_WebUpdateTest.txt")

    Private Shared Function StartFtpServer(folder As String) As Process
        Dim p As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3",
            "-m pyftpdlib -i 127.0.0.1 -p 21 -d """ & folder & """ -u " & frmMain.FTP_USERNAME & " -P " & frmMain.FTP_PASSWORD) With {.UseShellExecute = False})
        ' Polls up to 100 times, 100 ms apart (about ten seconds), by opening and closing a TCP
        ' connection; a SocketException means the server is not listening yet, and the first
        ' connection that succeeds returns the process.
        For i As Integer = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", 21)
                End Using
                Return p
            Catch ex As SocketException
                Thread.Sleep(100)
            End Try
        Next
        Throw New TimeoutException("FTP server not started")
    End Function

    ''' <summary>Shows the main window with the update host at 127.0.0.1, and waits for a check that runs.</summary>
    Private Shared Sub ShowMain()
        ' The host is set before Show, so any check the window starts on showing goes to the local
        ' server.
        MyAppSettings.Glob.KeyWeb_ServerWeb = "127.0.0.1"
        Run(Sub() Main.Show())
        ' Waits until no check runs or the status has left "checking", so a start-up check cannot
        ' overlap the check the test starts.
        WaitUntil(Function() Main.locUpdateTask Is Nothing OrElse Not Main.ToolStripUpdatesStatus.Text.StartsWith("checking"))
    End Sub

    ''' <summary>File > Check web updates, Yes; returns the status label once it shows the result.</summary>
    Private Shared Function CheckWebUpdates() As String
        ' Clearing the label lets the wait below tell this check's result from an earlier one.
        Run(Sub() Main.ToolStripUpdatesStatus.Text = "")
        ' Start rather than Run, because the click shows a modal question that would keep Invoke
        ' from returning; Answer clicks Yes from the test thread.
        Dim job = Start(Sub() Main.CheckWebUpdatesToolStripMenuItem.PerformClick())
        Answer("Yes")
        Wait(job)
        ' The click can return before the check ends, so this waits for a status that is neither
        ' empty nor "checking".
        WaitUntil(Function() Main.ToolStripUpdatesStatus.Text <> "" AndAlso Not Main.ToolStripUpdatesStatus.Text.StartsWith("checking"))
        Return Run(Function() Main.ToolStripUpdatesStatus.Text)
    End Function

    <Fact>
    Public Sub CheckWebUpdates_NewerBrdFileIsCopied_ThenUpToDate()
        TestEnv.Prepare()
        ShowMain()
        ' The local copy says FileLevel=1 and the served copy says FileLevel=2, and the test
        ' expects exactly one file updated with the served text.
        File.WriteAllText(brdFile, "[CONFIG]" & vbCrLf & "FileLevel=1" & vbCrLf)
        Dim served As String = Path.Combine(Path.GetTempPath(), "webupd_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(served, "Brd"))
        File.WriteAllText(Path.Combine(served, "Brd", Path.GetFileName(brdFile)), "[CONFIG]" & vbCrLf & "FileLevel=2" & vbCrLf)
        Dim server As Process = StartFtpServer(served)
        Try
            Assert.Equal("files updated: 1", CheckWebUpdates())
            Assert.Contains("FileLevel=2", File.ReadAllText(brdFile))

            ' The local file now matches the served one, so a second check must report nothing to
            ' update.
            Assert.Equal("up to date", CheckWebUpdates())
        Finally
            ' WaitForExit makes sure the server has ended before the folder it serves is deleted.
            server.Kill()
            server.WaitForExit()
            File.Delete(brdFile)
            Directory.Delete(served, True)
        End Try
    End Sub

    <Fact>
    Public Sub CheckWebUpdates_SetupTheServerCannotSend_LeavesNoFileToInstall()
        TestEnv.Prepare()
        ShowMain()
        Dim setupName As String = Application.ProductName & "_999_0_0.exe"
        Dim served As String = Path.Combine(Path.GetTempPath(), "webupd_" & Guid.NewGuid().ToString("N"))
        ' The setup name is made a folder, not a file, so the server lists the name but cannot
        ' send it as a file.
        Directory.CreateDirectory(Path.Combine(served, "Setup", setupName))
        Dim server As Process = StartFtpServer(served)
        Try
            Assert.NotEqual("new version: click to install", CheckWebUpdates())
            Assert.False(File.Exists(Path.Combine(TestEnv.DataFolder, "Download", setupName)))
        Finally
            server.Kill()
            server.WaitForExit()
            Directory.Delete(served, True)
        End Try
    End Sub

    <Fact>
    Public Sub CheckWebUpdates_ServerStopped_ShowsFtpConnectionError()
        TestEnv.Prepare()
        ShowMain()
        Assert.Equal("FTP connection error", CheckWebUpdates())
    End Sub

    <Fact>
    Public Sub AutomaticUpdatesCombo_IsSaved_AndRulesTheCheckAtNextStart()
        TestEnv.Prepare()
        ShowMain()
        For Each choice As String In {"Disabled", "Enabled"}
            Run(Sub() Main.ToolStripComboBox_AutomaticUpdatesEnable.SelectedItem = choice)
            ' The file is read right after the selection, so the selection alone must save the
            ' setting.
            Dim saved As String = File.ReadAllText(MyAppSettings.Glob.FileName)
            ' Boolean.ToString gives "True" or "False", so lowering it matches the saved text, for
            ' example "true" for Enabled.
            Assert.Contains("<Key_WebUpdates_Automatic>" & (choice = "Enabled").ToString.ToLower & "</Key_WebUpdates_Automatic>", saved)

            Dim checkedAtStart As Boolean = Run(Function()
                                                    ' A new frmMain, apart from the default instance,
                                                    ' reads the saved setting as a fresh start would;
                                                    ' DoEvents lets its start-up handlers run before
                                                    ' locUpdateTask is checked.
                                                    Using f As New frmMain()
                                                        f.Show()
                                                        Application.DoEvents()
                                                        Return f.locUpdateTask IsNot Nothing
                                                    End Using
                                                End Function)
            Assert.Equal(choice = "Enabled", checkedAtStart)
        Next
    End Sub

End Class
