Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private WithEvents serialPort As System.IO.Ports.SerialPort
    Public WithEvents locUpdateTask As clsCheckForUpdates.CheckForUpdates

    ''' <summary>
    ''' Errors are swallowed so a failing tick does not escape the timer handler and later clock and
    ''' update-status refreshes still run.
    ''' </summary>
    Private Sub TimerClock_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerClock.Tick
        Try
            StripLblDate.Text = Date.Now.ToString
            WebUpdate_UpdateToolStrip()
        Catch ex As Exception

        End Try
    End Sub

    Public Function MsgRetrieve(ByVal strKey As String, ByVal strDefaultMsg As String) As String
        MsgRetrieve = String.Empty

        Try
            ' Keys are looked up upper-cased, so m_Dict only matches entries stored with
            ' upper-case keys. A null strKey throws here, which is logged, and the result stays
            ' String.Empty instead of the default.
            Dim strLocKey As String = strKey.ToUpper

            MsgRetrieve = strDefaultMsg

            ' If lang is not set, the exception is logged and strDefaultMsg is still returned,
            ' because it was assigned first.
            If lang.m_Dict.ContainsKey(strLocKey) Then
                MsgRetrieve = lang.m_Dict.Item(strLocKey)
            End If
        Catch ex As Exception
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & "- MsgRetrieve", True, "")
        End Try
    End Function

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Both flags are cleared on every close request, even one that is later cancelled.
        blnConnectionActive = False
        blnCommunicationCommitted = False
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim strLocUrl As String
        Dim ex As Exception
        Dim strLocStack As String

        Try
            strBoardFolder = String.Empty

            ' Clear IdentiBoard
            IdentiBoard.blnIdentified = False
            IdentiBoard.iHistory_Type = EnumHistoryType.HT_NONE

            ' The port list is filled only at load, so a port attached later does not appear until
            ' the form is opened again.
            For i = 0 To My.Computer.Ports.SerialPortNames.Count - 1
                cboCOMPorts.Items.Add(My.Computer.Ports.SerialPortNames(i))
            Next i

            Try
                strLocUrl = MyAppSettings.Glob.KeyWeb_HttpFilePath
                ' Either host in the stored path causes it to be rewritten and saved, so later
                ' loads already hold the new path and skip this.
                If strLocUrl.Contains("www.vendor.example/software") Or strLocUrl.Contains("update.vendor.example") Then
                    MyAppSettings.Glob.KeyWeb_HttpFilePath = "http://updates.hosting.example/HisView/"   ' 2022_01_07  old update path no longer supported
                    MyAppSettings.Glob.Save()
                End If
            Catch ex
                LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & " - frmMain_Load - " & " web Update path setting verification.", True, "")
            End Try

            ' CByte throws if the setting is outside 0 to 255. The outer catch then logs it and
            ' the web update step below is skipped.
            byFlagDiagLev = CByte(MyAppSettings.Glob.Key_DiagnosticFlag)

            ' 2016_07_06 WEB UPDATES
            '**********************
            Try
                If MyAppSettings.Glob.Key_WebUpdates_Automatic Then
                    WebUpdate_2022_Exec()
                Else
                    ToolStripUpdatesStatus.Visible = False
                    ToolStripComboBox_AutomaticUpdatesEnable.SelectedIndex = 1
                End If
            Catch ex1 As Exception
                LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex1.Message & " - frmMain_Load - " & " automatic web Update .", True, "")
            End Try
            '**********************

        Catch ex1 As Exception
            strLocStack = ex1.Message & "- frmMain_Load - Finding Serial Port."
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strLocStack, True, "")
        End Try

        ' 2016_10_07 introduce una variabile booleana per evitare che siano generati eventi spuri nella fase di inizializzazione.
        bln_Accept_AutomaticUpdate_Change = True
    End Sub

    Private Sub btDownload_Click(sender As Object, e As EventArgs) Handles btDownload.Click
        ' The button stays disabled until Board_Download returns.
        btDownload.Enabled = False

        Board_Download()

        btDownload.Enabled = True
    End Sub

End Class
