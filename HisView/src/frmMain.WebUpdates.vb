' Drives the main form's start-up, its clock tick and a background web-update check. Load fills
' the COM port list and rewrites a retired update URL setting. It then either starts the check or
' hides its status, and a flag set at the end of Load keeps the automatic-updates combo from
' saving during that setup. The update task's event handlers only write shared counters and flags,
' and the clock timer polls them on each tick to draw progress and, once, the final result.
' Clicking the status after a new program version is reported starts its installer and exits.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents attaches the locUpdateTask_ handlers below to whatever instance is assigned, so
    ''' each new assignment in WebUpdate_2022_Exec rewires them to the new task.
    ''' </summary>
    Public WithEvents locUpdateTask As clsCheckForUpdates.CheckForUpdates

    Private Sub TimerClock_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerClock.Tick
        ' Each tick also redraws the update status strip; any failure in either step is ignored
        ' and the next tick tries again.
        Try
            StripLblDate.Text = Date.Now.ToString
            WebUpdate_UpdateToolStrip()
        Catch ex As Exception

        End Try
    End Sub

    Public Function MsgRetrieve(ByVal strKey As String, ByVal strDefaultMsg As String) As String
        MsgRetrieve = String.Empty

        Try
            ' The key is upper-cased before lookup, so 'frmMain.WebUpdate.Checking' is searched as
            ' 'FRMMAIN.WEBUPDATE.CHECKING'. A Nothing key throws here, before the default is
            ' assigned, so the result is then String.Empty.
            Dim strLocKey As String = strKey.ToUpper

            MsgRetrieve = strDefaultMsg

            If lang.m_Dict.ContainsKey(strLocKey) Then
                MsgRetrieve = lang.m_Dict.Item(strLocKey)
            End If
        Catch ex As Exception
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & "- MsgRetrieve", True, "")
        End Try
    End Function

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        blnConnectionActive = False
        blnCommunicationCommitted = False
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim strLocUrl As String
        ' Declared here so the inner Catch ex below reuses this local instead of declaring its
        ' own.
        Dim ex As Exception

        Try
            strBoardFolder = String.Empty

            ' Clear IdentiBoard
            IdentiBoard.blnIdentified = False
            IdentiBoard.iHistory_Type = EnumHistoryType.HT_NONE

            For i = 0 To My.Computer.Ports.SerialPortNames.Count - 1
                cboCOMPorts.Items.Add(My.Computer.Ports.SerialPortNames(i))
            Next i

            Try
                strLocUrl = MyAppSettings.Glob.KeyWeb_HttpFilePath
                ' Only a stored path pointing at one of these two hosts is replaced and saved; any
                ' other path is left as is.
                If strLocUrl.Contains("www.vendor.example/software") Or strLocUrl.Contains("update.vendor.example") Then
                    MyAppSettings.Glob.KeyWeb_HttpFilePath = "http://updates.hosting.example/HisView/"   ' 2022_01_07  old update path no longer supported
                    MyAppSettings.Glob.Save()
                End If
            Catch ex
                LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & " - frmMain_Load - " & " web Update path setting verification.", True, "")
            End Try

            ' CByte throws an OverflowException for a setting outside 0..255, and the outer Catch
            ' then skips the whole web-update block below.
            byFlagDiagLev = CByte(MyAppSettings.Glob.Key_DiagnosticFlag)

            ' 2016_07_06 WEB UPDATES
            '**********************
            Try
                If MyAppSettings.Glob.Key_WebUpdates_Automatic Then
                    WebUpdate_2022_Exec()
                Else
                    ToolStripUpdatesStatus.Visible = False
                    ' Index 1 is the entry that the TextChanged handler treats as disabled; this
                    ' is set before the accept flag is raised at the end of Load, so that handler
                    ' can skip the resulting event.
                    ToolStripComboBox_AutomaticUpdatesEnable.SelectedIndex = 1
                End If
            Catch ex1 As Exception
                LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex1.Message & " - frmMain_Load - " & " automatic web Update .", True, "")
            End Try
            '**********************

        Catch ex1 As Exception
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex1.Message & "- frmMain_Load - Finding Serial Port.", True, "")
        End Try

        ' 2016_10_07 introduce una variabile booleana per evitare che siano generati eventi spuri nella fase di inizializzazione.
        bln_Accept_AutomaticUpdate_Change = True
    End Sub

    Private Sub btDownload_Click(sender As Object, e As EventArgs) Handles btDownload.Click
        ' The button stays disabled while Board_Download runs, so repeated clicks cannot start a
        ' second download.
        btDownload.Enabled = False

        Board_Download()

        btDownload.Enabled = True
    End Sub

#Region "Web updates"

    Private str_WebUpdate_NewVersionFile As String

    ''' <summary>
    ''' Starts the FTP check of the setup file and of the data files (Lang.ini, Brd files) on the
    ''' update host; locUpdateTask runs it on its own thread and its events set the update fields.
    ''' </summary>
    Public Sub WebUpdate_2022_Exec()
        Try
            ' A new check starts only when none exists or the previous one has finished; a call
            ' while a check is running does nothing.
            If locUpdateTask IsNot Nothing AndAlso Not bln_WebUpdate_Finished Then Exit Sub
            i32_NumUpdatedFiles = 0
            i32_WebUpdate_Value = 0
            En_CheckUpdate_Status = clsCheckForUpdates.EnumCheckStatus.not_completed
            i32_CheckUpdate_Status = CInt(En_CheckUpdate_Status)
            bln_WebUpdate_Finished = False
            ' Re-arms WebUpdate_UpdateToolStrip, which shows progress until the handlers set the
            ' finished flag.
            bln_WebUpdate_DisplayUpdate = True

            ' Each entry pairs a server folder with a local target ('.' or Brd), a file kind and
            ' the accepted extensions: installers for Setup, filesWithVersionInside for Lang and
            ' Brd.
            Dim subFolders() As clsCheckForUpdates.CheckForUpdatesFolder = {
                New clsCheckForUpdates.CheckForUpdatesFolder("Setup", ".", clsCheckForUpdates.UpdateFileType.setupFiles, {".exe", ".msi"}, False),
                New clsCheckForUpdates.CheckForUpdatesFolder("Lang", ".", clsCheckForUpdates.UpdateFileType.filesWithVersionInside, {".ini"}, False),
                New clsCheckForUpdates.CheckForUpdatesFolder("Brd", "Brd", clsCheckForUpdates.UpdateFileType.filesWithVersionInside, {".txt", ".ini"}, False)}
            Dim infos As New clsCheckForUpdates.CheckForUpdatesInfos(MyAppSettings.Glob.KeyWeb_ServerWeb, FTP_USERNAME, FTP_PASSWORD,
                                                                     strPathWhereToDownload, strApplicationFilesPath, False, subFolders)
            ' Assigning the field hooks the event handlers below to this task.
            locUpdateTask = New clsCheckForUpdates.CheckForUpdates(infos)
        Catch ex As Exception
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & "- WebUpdate_2022_Exec", True, "")
        End Try
    End Sub

    Private Sub locUpdateTask_onCheckingFile(fileName As String, En_CheckStatus As clsCheckForUpdates.EnumCheckStatus, str_ErrorMessage As String) Handles locUpdateTask.onCheckingFile
        En_CheckUpdate_Status = En_CheckStatus
        i32_CheckUpdate_Status = CInt(En_CheckStatus)
        ' not_completed counts as one progress step. Any other status, except error_access_denied
        ' and completed_OK_some_updated, ends the check. completed_OK_some_updated leaves the
        ' ending to onSomethingUpdated, so the updated-file count is set before the result is
        ' shown.
        If En_CheckStatus = clsCheckForUpdates.EnumCheckStatus.not_completed Then
            i32_WebUpdate_Value += 1
        ElseIf En_CheckStatus <> clsCheckForUpdates.EnumCheckStatus.error_access_denied AndAlso
               En_CheckStatus <> clsCheckForUpdates.EnumCheckStatus.completed_OK_some_updated Then
            bln_WebUpdate_Finished = True
        End If
    End Sub

    ''' <summary>Raised after the final status when files were updated: the check ends here, once the count is known.</summary>
    Private Sub locUpdateTask_onSomethingUpdated(untatedfileNames As List(Of String)) Handles locUpdateTask.onSomethingUpdated
        i32_NumUpdatedFiles = untatedfileNames.Count
        bln_WebUpdate_Finished = True
    End Sub

    Private Sub locUpdateTask_onNewProgramVersion(fileName As String) Handles locUpdateTask.onNewProgramVersion
        i32_NumUpdatedPrograms += 1
        ' Keeps the last reported installer path, which ToolStripUpdatesStatus_Click starts.
        str_WebUpdate_NewVersionFile = fileName
        bln_WebUpdate_NewVerNotInstalled = True
    End Sub

    ''' <summary>
    ''' Called by the clock timer: shows the progress of the running check, then its result once.
    ''' </summary>
    Private Sub WebUpdate_UpdateToolStrip()
        If Not bln_WebUpdate_DisplayUpdate Then Exit Sub
        If Not bln_WebUpdate_Finished Then
            ToolStripProgressBar_WebUpdates.Visible = True
            ' Mod (Maximum + 1) wraps the step count into 0..Maximum so the bar cycles instead of
            ' going out of range: with Maximum 100, 230 steps show as 230 Mod 101 = 28.
            ToolStripProgressBar_WebUpdates.Value = i32_WebUpdate_Value Mod (ToolStripProgressBar_WebUpdates.Maximum + 1)
            ToolStripUpdatesStatus.Text = MsgRetrieve("frmMain.WebUpdate.Checking", "checking for updates")
            Exit Sub
        End If
        ToolStripProgressBar_WebUpdates.Visible = False
        ' Statuses not listed, error_access_denied included, fall to Case Else and show their
        ' numeric value.
        Select Case En_CheckUpdate_Status
            Case clsCheckForUpdates.EnumCheckStatus.completed_OK_already_updated
                ToolStripUpdatesStatus.Text = MsgRetrieve("frmMain.WebUpdate.UpToDate", "up to date")
            Case clsCheckForUpdates.EnumCheckStatus.completed_OK_some_updated
                ToolStripUpdatesStatus.Text = MsgRetrieve("frmMain.WebUpdate.FilesUpdated", "files updated:") & " " & i32_NumUpdatedFiles.ToString
            Case clsCheckForUpdates.EnumCheckStatus.error_ftp_connection
                ToolStripUpdatesStatus.Text = MsgRetrieve("frmMain.WebUpdate.FtpError", "FTP connection error")
            Case clsCheckForUpdates.EnumCheckStatus.error_no_files
                ToolStripUpdatesStatus.Text = MsgRetrieve("frmMain.WebUpdate.NoFiles", "no update files")
            Case Else
                ToolStripUpdatesStatus.Text = MsgRetrieve("frmMain.WebUpdate.Error", "update error") & " " & i32_CheckUpdate_Status.ToString
        End Select
        ' A new program version overrides whatever status text was chosen, turning the label into
        ' the click target for installation.
        If bln_WebUpdate_NewVerNotInstalled Then
            ToolStripUpdatesStatus.Text = MsgRetrieve("frmMain.WebUpdate.NewVersion", "new version: click to install")
        End If
        ' Clearing the flag means the result is written only once; later ticks return at the first
        ' line until the next check re-arms it.
        bln_WebUpdate_DisplayUpdate = False
    End Sub

    Private Sub ToolStripUpdatesStatus_Click(sender As Object, e As EventArgs) Handles ToolStripUpdatesStatus.Click
        ' The click does nothing unless onNewProgramVersion has reported an installer.
        If Not bln_WebUpdate_NewVerNotInstalled Then Exit Sub
        Try
            If MsgBox(MsgRetrieve("frmMain.WebUpdate.ConfirmInstall", "Install the new version now ?"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The installer is started first, and only then is the flag cleared and the
                ' application closed; if starting fails, the exception skips the exit and the flag
                ' stays set.
                Process.Start(str_WebUpdate_NewVersionFile)
                bln_WebUpdate_NewVerNotInstalled = False
                System.Windows.Forms.Application.Exit()
            End If
        Catch ex As Exception
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & "- ToolStripUpdatesStatus_Click", True, "")
        End Try
    End Sub

    Private Sub ToolStripComboBox_AutomaticUpdatesEnable_TextChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox_AutomaticUpdatesEnable.TextChanged
        If Not bln_Accept_AutomaticUpdate_Change Then Exit Sub
        Try
            ' Any selection other than index 1 enables automatic updates; the setting is saved at
            ' once and is read by the next Load.
            MyAppSettings.Glob.Key_WebUpdates_Automatic = (ToolStripComboBox_AutomaticUpdatesEnable.SelectedIndex <> 1)
            MyAppSettings.Glob.Save()
        Catch ex As Exception
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & "- ToolStripComboBox_AutomaticUpdatesEnable_TextChanged", True, "")
        End Try
    End Sub

#End Region

End Class
