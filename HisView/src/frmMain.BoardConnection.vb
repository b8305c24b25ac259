' Manages the main form's link to the board over Modbus RTU or Modbus/TCP. OpenBoardConnection
' picks the protocol from the interface tab, identifies the board, shows its picture and type, and
' starts the polling timer; ReConnection and CloseBoardConnection take the link down again.
' Polling runs through TimerBoardInterrogation_Tick, which is gated by the shared flags
' blnDownloading and blnWaitingResponse and counts good and failed replies in i32RxOk and i32RxEr
' for the status strip. The blnModbusRTU flag set at open decides, in ReConnection and
' CloseBoardConnection, whether the serial port is also closed. The rest holds menu handlers, a
' FileLevel reader for ini and text files, and the integer-to-text conversion used for displayed
' values.
Option Explicit On
Option Strict On

Imports System.IO
Imports clsLanguages.clsLanguages
Imports LibErrorLoggerNet2

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Public Communication Protocol
    '****************************
    'Multi lingua

    'Flag for diagnostic level of detail

    'Conversion constants

    ' * * * * * * * * * * * * * * * * * * * * * * * * * * *
    '           Opening of Board connection
    ' * * * * * * * * * * * * * * * * * * * * * * * * * * *
    Public Function OpenBoardConnection() As Boolean

        ' Returns True only when the device-identification request or the slave-ID fallback
        ' succeeds. Any exception is logged and leaves the result False, including one raised by a
        ' non-numeric port or slave address in the text boxes.
        Dim blnResult As Boolean

        Dim strTcpIPAddress As String
        Dim i32PortIP As Integer
        Dim i16MBSlaveAddr As Short
        Dim i32FirmwareLevel As Int32

        Dim byByte() As Integer
        Dim i32Word() As Int32
        Dim i16Word() As Short
        ' 10 is the upper bound, so this holds 11 strings, indexes 0 to 10.
        Dim strVersion(10) As String

        blnResult = False
        Try
            ' Counters restart at zero for each new connection, and the status strip shows 0/0
            ' right away.
            i32RxEr = 0
            i32RxOk = 0

            UpdateRxCounterDisplay(True)

            ' Clears the picture, identification boxes and record counters, so nothing from a
            ' previous board stays visible if this attempt fails.
            BlankBoardField()

            'Firmware of the board
            strBoardFirmwareCode = String.Empty

            'Define Protocol (RTU or TCP)
            If Me.TabControlInterface.SelectedIndex = 0 Then
                ' Tab 0 of the interface selector is the serial RTU page; any other tab means TCP.
                blnModbusRTU = True
            Else
                blnModbusRTU = False
            End If

            'Eliminato: versione Singleton
            strTcpIPAddress = Me.txt_IPAddress.Text
            ' CInt and CShort throw on empty or non-numeric text. The outer Catch then logs the
            ' error and the function returns False.
            i32PortIP = CInt(Me.txt_TcpPort.Text)
            i16MBSlaveAddr = CShort(Me.txtMBAddr.Text)

            i32FirmwareLevel = 0
            Dim strBoardFirmware As String = String.Empty

            Dim strSlaveID As String
            Dim strMsg As String
            strMsg = MsgRetrieve("frmMain.OpenConnection", "Open connection ...")
            lblMessage.Text = strMsg
            lblMessage.Refresh()

            ' create new MODBUS TCP socket
            PublicModbusTcpSock = New LibModbusTCP(strTcpIPAddress, i32PortIP, 5000)

            'If communication protocol is Modbus Rtu, configure the serial port.
            If blnModbusRTU = True Then
                ' The TCP socket object above is created in both modes, and the failure path and
                ' close routines dispose it regardless of protocol. If the serial port cannot be
                ' opened, Exit Try jumps to the return with blnResult still False.
                If Not Open_Serial_Port() Then
                    Exit Try
                End If
            End If

            'Establish the type of connection
            Dim enMsg_Error As EnumMessageErrors
            If blnModbusRTU = True Then
                strMsg = MsgRetrieve("frmMain.WaitConnectionModbusRtu", "Waiting for MODBUS RTU serial connection ...")
                lblMessage.Text = strMsg
                lblMessage.Refresh()
                ' strVersion is passed to receive the device-identification strings, and the
                ' outcome comes back as an EnumMessageErrors value. Only R_ERROR_NONE is treated
                ' as success.
                enMsg_Error = MB_RTU_ReadDeviceID(i16MBSlaveAddr, strVersion)
            Else
                strMsg = MsgRetrieve("frmMain.WaitConnectionModbusTcp", "Waiting for MODBUS/TCP ethernet connection ...")
                lblMessage.Text = strMsg
                lblMessage.Refresh()
                enMsg_Error = PublicModbusTcpSock.ReadDeviceID(i16MBSlaveAddr, strVersion)
            End If

            Dim intIndice As Integer
            Dim intIndiceMax As Integer
            If enMsg_Error = EnumMessageErrors.R_ERROR_NONE Then
                txtBoardCode.Text = String.Empty
                ' Each slot up to the array's upper bound is written on its own line, empty ones
                ' included.
                intIndiceMax = strVersion.GetUpperBound(0)
                For intIndice = 0 To intIndiceMax
                    txtBoardCode.AppendText(strVersion(intIndice))
                    txtBoardCode.AppendText(ControlChars.NewLine)
                Next
                ' Index 2 of the identification strings becomes the firmware code. That code later
                ' drives board identification and is what Save_Board_Firmware writes.
                strBoardFirmwareCode = strVersion(2)
                blnResult = True
            Else

                ' Falls back to the report-slave-ID request only for errors other than no
                ' response, TCP connection failure and timeout. For those three errors the second
                ' request is skipped and the attempt fails.
                If enMsg_Error <> EnumMessageErrors.R_ERROR_NO_RESPONSE_DEVICE _
                    And enMsg_Error <> EnumMessageErrors.R_ERROR_TCP_CONNECTION _
                    And enMsg_Error <> EnumMessageErrors.R_ERROR_TIMEOUT Then
                    strSlaveID = String.Empty
                    If blnModbusRTU = True Then
                        enMsg_Error = MB_RTU_ReportSlaveID(i16MBSlaveAddr, strSlaveID)
                    Else
                        enMsg_Error = PublicModbusTcpSock.ReportSlaveID(i16MBSlaveAddr, strSlaveID)
                    End If
                    If enMsg_Error = EnumMessageErrors.R_ERROR_NONE Then
                        ' The single slave-ID string replaces the multi-line identification and
                        ' also serves as the firmware code.
                        txtBoardCode.Text = strSlaveID
                        strBoardFirmwareCode = strSlaveID
                        blnResult = True
                    End If
                End If
            End If

            ' Repaints the box now, before the slower requests that follow.
            txtBoardCode.Refresh()

            'If the connection failed, close the communication.
            If blnResult = False Then
                ' On failure the serial port is closed in RTU mode and the TCP socket object is
                ' disposed in either mode. Exit Try then skips the timer start at the end, so no
                ' polling runs.
                If blnModbusRTU = True Then
                    Close_Serial_Port()
                End If
                PublicModbusTcpSock.Dispose()
                strMsg = MsgRetrieve("frmMain.ConnectionError", "Connection error !")
                lblMessage.Text = strMsg
                lblMessage.Refresh()
                Exit Try
            End If

            Dim strBoardType As String
            Dim strBoardImg As String
            strBoardType = String.Empty
            strBoardImg = String.Empty
            Dim strIdeCode As String
            strIdeCode = String.Empty

            strMsg = MsgRetrieve("frmMain.Connected", "Connected")
            lblMessage.Text = strMsg
            lblMessage.Refresh()

            Dim strFima As String

            ' When device id reported error or doesn't exist maybe used wrong value
            If strBoardFirmwareCode.Length > 9 Then

                ' Reads the four characters at zero-based positions 5 to 8 as the board number.
                ' The length test above guarantees at least 10 characters, so Substring(5, 4)
                ' stays in range. For example, a code whose sixth to ninth characters are 0650
                ' gives 650.
                strFima = strBoardFirmwareCode.Substring(5, 4)
                If IsNumeric(strFima) Then

                    ' with the introduction of version hrs650 and chrs650 need to specify explicitly the board type discovered in firmware version
                    Dim intFima As Integer
                    intFima = CShort(strFima)
                    ' Fills the board type and image file name from this number. An empty image
                    ' name skips the picture block entirely.
                    Identification_Board(intFima, strBoardType, strBoardImg)

                    ' * * * Immagine della scheda
                    Dim blnFound As Boolean

                    ' Records whether the picture was loaded from disk; if it was not, the
                    ' embedded resource is tried.
                    blnFound = False
                    If strBoardImg <> String.Empty Then
                        Dim strImageFolder As String
                        strImageFolder = String.Empty

                        Dim strImageFile As String

                        Try

                            'Percorso contenente le immagini delle schede

                            strImageFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
                            ' Images are looked up under the machine-wide application data folder,
                            ' in a subfolder that includes the product name.
                            strImageFolder = Path.Combine(strImageFolder, "DalveRo\" & Application.ProductName & "\img")

                            'Verifica esistenza del percorso
                            If Not Directory.Exists(strImageFolder) Then
                                ' A missing folder is created but not searched, so on that run the
                                ' picture comes from the embedded resource.
                                Directory.CreateDirectory(strImageFolder)
                            Else
                                'Estrae l'immagine della scheda
                                strImageFile = Path.Combine(strImageFolder, strBoardImg)

                                If File.Exists(strImageFile) Then
                                    blnFound = True
                                    ' Image.FromFile keeps the file open for as long as the image
                                    ' is in use.
                                    Me.PicBoard.Image = Image.FromFile(strImageFile)
                                    Me.PicBoard.Refresh()
                                End If
                            End If

                        Catch ex As Exception
                            ' A disk error is only logged; blnFound stays False, so the embedded
                            ' copy is tried next.
                            LibErrorLogToDiskNet2.Log(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name & " - Loading Board Image from file [" & strBoardImg & "]. Path [" & strImageFolder & "]", True, "")
                        End Try

                        If Not blnFound Then
                            Try
                                ' Use embedded resource in exe file to avoid failure with image deleted
                                strImageFile = "HisView." & strBoardImg
                                ' Embedded resource names are the root namespace followed by the
                                ' file name, hence the HisView prefix.
                                Dim bm As New Bitmap(GetEmbeddedResourceStream(strImageFile))
                                Me.PicBoard.Image = bm
                                Me.PicBoard.Refresh()
                            Catch ex As Exception
                                LibErrorLogToDiskNet2.Log(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name & " - Loading Board Image [" & strBoardImg & "].", True, "")
                            End Try
                        End If
                    End If

                    ' The board type is shown even when no picture could be loaded.
                    Me.txtBoardType.Text = strBoardType
                    Me.txtBoardType.Refresh()

                    ' Board types listed in HistoryLogConfigurable.boardConfigured read the plant
                    ' name through historyLogConfigurableObj, and only after a successful
                    ' serial-number request.
                    If HistoryLogConfigurable.boardConfigured.Contains(strBoardType) Then
                        If Modbus_Request_Serial_Number() Then
                            historyLogConfigurableObj.MB_Request_Plant_Name(strBoardType)
                        End If
                    Else
                        ' For all other boards, the serial-number and plant-name requests run
                        ' unless the history type in IdentiBoard is DST4600A, undefined or none.
                        ' The plant name is requested only if the serial-number request succeeded.
                        Dim blnExecAdditionallReqs As Boolean = True
                        If Me.IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4600A Or Me.IdentiBoard.iHistory_Type = EnumHistoryType.HT_UNDEFINED _
                        Or Me.IdentiBoard.iHistory_Type = EnumHistoryType.HT_NONE Then
                            blnExecAdditionallReqs = False
                        End If

                        If blnExecAdditionallReqs Then
                            If Modbus_Request_Serial_Number() Then  'Request the serial number
                                If Modbus_Request_Plant_Name() Then     'Request the plant Name
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Both polling gates are cleared before the timer starts, so the first tick is not
            ' skipped. This point is reached after any successful identification, even when the
            ' firmware code was too short or not numeric to identify the board.
            blnWaitingResponse = False
            blnDownloading = False

            ' The timer is enabled only on this success path.
            TimerBoardInterrogation.Enabled = True
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- OpenBoardConnection - ", True, "")
        End Try

        Return blnResult

    End Function

    ''' <summary>
    ''' Rebuilds the transport with the current protocol flag, without re-identifying the board or
    ''' touching the form fields. Returns True once the new socket exists and, in RTU mode, the
    ''' serial port has reopened.
    ''' </summary>
    Public Function ReConnection() As Boolean
        Dim blnResult As Boolean
        Dim strTcpIPAddress As String
        Dim i32PortIP As Integer

        blnResult = False
        Try

            'If communication protocol is Modbus Rtu, close the serial port.
            If blnModbusRTU = True Then
                Close_Serial_Port()
            End If

            PublicModbusTcpSock.Dispose()
            PublicModbusTcpSock = Nothing
            ' Pauses the UI thread for half a second between disposing the old socket and creating
            ' the new one.
            System.Threading.Thread.Sleep(500)

            'Eliminata versione singleton
            strTcpIPAddress = Me.txt_IPAddress.Text
            ' Address and port are read again from the text boxes, so edits made since the first
            ' connection take effect here.
            i32PortIP = CInt(Me.txt_TcpPort.Text)

            ' create new MODBUS TCP socket
            PublicModbusTcpSock = New LibModbusTCP(strTcpIPAddress, i32PortIP, 5000)

            'If communication protocol is Modbus Rtu, configure the serial port.
            If blnModbusRTU = True Then
                If Not Open_Serial_Port() Then
                    Exit Try
                End If
            End If

            blnResult = True

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name & " - general.", True, "")
        End Try

        Return blnResult

    End Function

    ''' <summary>
    ''' Writes the firmware code into the board folder, replacing any earlier file. After a failed
    ''' connection attempt the code is empty, because OpenBoardConnection clears it first and sets
    ''' it only on success.
    ''' </summary>
    Public Sub Save_Board_Firmware()

        Dim strFileName As String

        Try
            strFileName = Path.Combine(strBoardFolder, strFile_FIRMWARE)
            File.WriteAllText(strFileName, strBoardFirmwareCode)

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- Save_Board_Firmware - ", True, "")
        End Try

    End Sub


    ''' <summary>
    ''' Saves the current text of the plant-name box into the board folder, overwriting any earlier
    ''' file.
    ''' </summary>
    Public Sub Save_Board_PlantName()

        Dim strFileName As String

        Try
            strFileName = Path.Combine(strBoardFolder, strFile_PLANTNAME)
            File.WriteAllText(strFileName, Me.txtBoardPlantName.Text)

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- Save_Board_PlantName - ", True, "")
        End Try

    End Sub

    ''' <summary>
    ''' Each control is refreshed right after it is cleared, so the blank state is painted at once,
    ''' before the caller goes on with Modbus requests.
    ''' </summary>
    Public Sub BlankBoardField()
        Try
            Me.PicBoard.Image = Nothing
            Me.PicBoard.Refresh()

            Me.txtBoardType.Text = String.Empty
            Me.txtBoardType.Refresh()

            Me.txtBoardCode.Text = String.Empty
            Me.txtBoardCode.Refresh()

            Me.txtIdCode.Text = String.Empty
            Me.txtBoardCode.Refresh()

            Me.txtBoardPlantName.Text = String.Empty
            Me.txtBoardPlantName.Refresh()

            ' Record counters are cleared together with the board fields, so counts from the
            ' previous board are gone before identification starts.
            BlankRecordField()

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- BlankBoardField - ", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the three groups of record counters (the plain, _New and _DL boxes) without
    ''' refreshing them.
    ''' </summary>
    Public Sub BlankRecordField()
        Try
            Me.txt_N_FastAnalog.Text = String.Empty
            Me.txt_N_SlowAnalog.Text = String.Empty
            Me.txt_N_AnalogOnEvent.Text = String.Empty
            Me.txt_N_Event.Text = String.Empty
            Me.txt_N_Pretrigger.Text = String.Empty
            Me.txt_N_TotalRecords.Text = String.Empty

            Me.txt_N_FastAnalog_New.Text = String.Empty
            Me.txt_N_SlowAnalog_New.Text = String.Empty
            Me.txt_N_AnalogOnEvent_New.Text = String.Empty
            Me.txt_N_Event_New.Text = String.Empty
            Me.txt_N_Pretrigger_New.Text = String.Empty
            Me.txt_N_TotalRecords_New.Text = String.Empty

            Me.txt_N_FastAnalog_DL.Text = String.Empty
            Me.txt_N_SlowAnalog_DL.Text = String.Empty
            Me.txt_N_AnalogOnEvent_DL.Text = String.Empty
            Me.txt_N_Event_DL.Text = String.Empty
            Me.txt_N_Pretrigger_DL.Text = String.Empty
            Me.txt_N_TotalRecords_DL.Text = String.Empty
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- BlankRecordField - ", True, "")
        End Try
    End Sub

    ' * * * * * * * * * * * * * * * * * * * * * * * * * * *
    '           Closing of Board connection
    ' * * * * * * * * * * * * * * * * * * * * * * * * * * *
    Public Function CloseBoardConnection() As Boolean
        ' Closes the serial port in RTU mode, disposes the TCP socket object and blanks the
        ' counter on the status strip. i32RxOk and i32RxEr keep their values until the next open
        ' resets them.
        Try

            'If communication protocol is Modbus Rtu, close the serial port.
            If blnModbusRTU = True Then
                Close_Serial_Port()
            End If

            PublicModbusTcpSock.Dispose()

            UpdateRxCounterDisplay(False)

            Dim strMsg As String
            strMsg = MsgRetrieve("frmMain.ConnectionClosed", "Connection closed.")
            lblMessage.Text = strMsg
            lblMessage.Refresh()



        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- CloseBoardConnection - ", True, "")
        End Try

    End Function

    Private Sub TimerBoardInterrogation_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerBoardInterrogation.Tick
        ' Skips the poll while a download runs or a previous poll is still marked in progress.
        ' During a download it also clears the waiting flag, so polling resumes on the first tick
        ' after blnDownloading drops.
        If blnDownloading = False Then
            If blnWaitingResponse = False Then
                ' The flag is set before the call and cleared after it, which keeps a tick that
                ' arrives while a request is running from starting a second one.
                blnWaitingResponse = True
                Board_Cyclic_Interrogation()
                blnWaitingResponse = False
                UpdateRxCounterDisplay(True)
            End If
        Else
            blnWaitingResponse = False
        End If
    End Sub

    ''' <summary>
    ''' Each poll is one serial-number request. Success adds one to i32RxOk and failure adds one to
    ''' i32RxEr; the tick then shows both counts.
    ''' </summary>
    Public Function Board_Cyclic_Interrogation() As Boolean
        Try
            If Modbus_Request_Serial_Number() Then
                i32RxOk += 1
            Else
                i32RxEr += 1
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- Board_Cyclic_Interrogation - ", True, "")
        End Try
    End Function

    ''' <summary>
    ''' Clicking the counter on the status strip restarts both counts at 0/0.
    ''' </summary>
    Private Sub StripRxCounter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StripRxCounter.Click
        i32RxOk = 0
        i32RxEr = 0
        UpdateRxCounterDisplay(True)
    End Sub

    Public Sub UpdateRxCounterDisplay(ByVal blnVisualize As Boolean)
        Try
            If blnVisualize Then
                ' Shows the counts as ok/error: 12 good replies and 3 failures give 12/3. Passing
                ' False blanks the field, as CloseBoardConnection does.
                StripRxCounter.Text = String.Concat(i32RxOk.ToString(), "/", i32RxEr.ToString())
            Else
                StripRxCounter.Text = String.Empty
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- UpdateRxCounterDisplay - ", True, "")
        End Try
    End Sub


    Private Sub btSavedData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSavedData.Click
        frmSavedData.Show()
        frmSavedData.Focus()
    End Sub

    Private Sub SetupToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetupToolStripMenuItem.Click
        frmAppSettings.Show()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Try
            Dim strMsg As String
            strMsg = MsgRetrieve("frmMain.ExitPrgMessage", "Confirm exit from Program ?")
            If MsgBox(strMsg, MsgBoxStyle.YesNo, Nothing) = vbYes Then
                Application.Exit()
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- ExitToolStripMenuItem_Click - Terminating program", True, "")
        End Try
    End Sub

    Private Sub ConnettiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnettiToolStripMenuItem.Click
        Try
            ' Switches to the first tab before connecting.
            Me.TC1.SelectTab(0)
            Board_Connection()
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- ConnettiToolStripMenuItem_Click - Connecting Board", True, "")
        End Try
    End Sub

    Private Sub DownloadDataToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadDataToolStripMenuItem1.Click
        ' Both download controls stay disabled while Board_Download runs, so a second download
        ' cannot be started from either the menu or the button.
        Me.DownloadDataToolStripMenuItem1.Enabled = False
        Me.btDownload.Enabled = False
        Board_Download()
        Me.btDownload.Enabled = True
        Me.DownloadDataToolStripMenuItem1.Enabled = True
    End Sub

    Private Sub ShowEventsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowEventsToolStripMenuItem.Click
        Me.TC1.SelectTab(1)
    End Sub

    Private Sub ShowFastAnalogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowFastAnalogToolStripMenuItem.Click
        Me.TC1.SelectTab(2)
    End Sub

    Private Sub ShowSlowAnalogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowSlowAnalogToolStripMenuItem.Click
        Me.TC1.SelectTab(3)
    End Sub

    Private Sub ShowAnalofOnEventToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAnalofOnEventToolStripMenuItem.Click
        Me.TC1.SelectTab(4)
    End Sub

    Private Sub DisconnectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisconnectToolStripMenuItem.Click
        Try
            ' Calls the same Board_Connection routine as the connect menu item.
            Board_Connection()
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- DisconnectToolStripMenuItem_Click - Disconnecting board", True, "")
        End Try
    End Sub

    Private Sub OpenArchivesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenArchivesToolStripMenuItem.Click
        'Update Language
        lang.LoadFormStrings(frmSavedData.FindForm())
        frmSavedData.Show()
    End Sub

    ''' <summary>
    ''' Returns the integer value of the first FileLevel line in an existing .ini or .txt file.
    ''' Returns 0 when the file is missing, has another extension, has no such line or cannot be
    ''' read. The key test compares the first STR_FILELEVEL.Length characters without regard to
    ''' case, so a longer key with the same prefix also matches.
    ''' </summary>
    Public Function GetFileLevel(strFileName As String) As Integer
        Dim FileLevel As Integer

        FileLevel = 0

        Try
            If File.Exists(strFileName) Then

                Dim strExtension As String
                strExtension = IO.Path.GetExtension(strFileName)
                ' Lower-casing lets .INI and .TXT pass the extension test too.
                strExtension = LCase(strExtension)

                If strExtension = ".ini" Or strExtension = ".txt" Then
                    Using r As New System.IO.StreamReader(strFileName)
                    Dim strLine As String

                    Dim intVciLus As Integer
                    intVciLus = STR_FILELEVEL.Length
                    Dim strVci As String
                    Dim strFileLevel As String = STR_FILELEVEL.ToUpper

                    ' Loop over each line in file
                    Do
                        strLine = r.ReadLine()
                        If (strLine Is Nothing) Then
                            Exit Do
                        End If

                        ' is "FileLevel" entry?
                        If strLine <> "" Then
                            ' A line must be strictly longer than the key, so a bare key with
                            ' nothing after it is ignored.
                            If strLine.Length > intVciLus Then
                                strVci = strLine.Substring(0, intVciLus)
                                strVci = strVci.ToUpper
                                If strVci = strFileLevel Then
                                    Dim intPos As Integer
                                    intPos = strLine.IndexOf("=")
                                    ' Matching lines without '=' are skipped and the search goes
                                    ' on. The first matching line with '=' ends the search, even
                                    ' when nothing follows the '=' and the level stays 0.
                                    If intPos > 0 Then
                                        If strLine.Length > intPos + 1 Then
                                            Dim strValue As String
                                            strValue = strLine.Substring(intPos + 1)
                                            strValue = strValue.Trim
                                            ' IsNumeric also accepts values such as 2.6, which
                                            ' CInt rounds to 3.
                                            If IsNumeric(strValue) Then
                                                FileLevel = CInt(strValue)
                                            Else
                                                ' Analyze initial substring number..."FileLevel=1AA"
                                                Dim ii As Integer
                                                ' Counts the leading digits. For 1AA the loop stops
                                                ' at ii = 1, so the level is 1; a value starting
                                                ' with a non-digit, such as A1, leaves ii at 0 and
                                                ' the level at 0.
                                                For ii = 0 To strValue.Length - 1
                                                    strVci = strValue.Substring(ii, 1)
                                                    If IsNumeric(strVci) = False Then
                                                        Exit For
                                                    End If
                                                Next
                                                If ii > 0 Then
                                                    strVci = strValue.Substring(0, ii)
                                                    FileLevel = CInt(strVci)
                                                End If
                                            End If
                                        End If
                                        Exit Do
                                    End If

                                End If
                            End If
                        End If
                    Loop
                    End Using
                End If
            End If

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- GetFileLevel - general", True, "")
        End Try

        Return FileLevel

    End Function

    Private Sub ChekWebUpdatesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckWebUpdatesToolStripMenuItem.Click

        Dim strMsg As String
        strMsg = MsgRetrieve("frmMain.ConfirmWebUpdate", "Do you want to update this application via web ?")
        If MsgBox(strMsg, MsgBoxStyle.YesNo, Nothing) = vbYes Then
            ToolStripUpdatesStatus.Visible = True
            WebUpdate_2022_Exec()
        End If
        Exit Sub

    End Sub

    Private Sub btErrorSim_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btErrorSim.Click
        Dim x As Integer
        Dim err As Integer = 5
        Try
            ' The / operator divides as Double, so 5 / 0 gives infinity instead of throwing. CInt
            ' then raises an overflow, which is logged as a simulated error.
            x = CInt(err / 0)
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- btErrorSim_Click - Simulazione errore ", True, "")
        End Try
        Exit Sub
    End Sub

    Private Sub btGetFileLevel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btGetFileLevel.Click
        Dim i32FileLevel As Integer
        ' Reads the file named in the text box and shows its FileLevel, which is 0 when none is
        ' found.
        i32FileLevel = GetFileLevel(txtFileNameForFileLevel.Text)
        txtFileLevel.Text = i32FileLevel.ToString
    End Sub

    Private Sub btExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExit.Click
        ' Clears the connection flags and exits without the confirmation prompt used by the Exit
        ' menu item.
        blnConnectionActive = False
        blnCommunicationCommitted = False
        System.Windows.Forms.Application.Exit()
    End Sub

    Private Sub LicenseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LicenseToolStripMenuItem.Click
        frmEula.Show()
    End Sub

    Public Property get_blnModbusRTU() As Boolean
        Get
            ' Exposes the protocol flag to other code. OpenBoardConnection overwrites it from the
            ' selected tab on each open.
            Return blnModbusRTU
        End Get
        Set(ByVal value As Boolean)
            blnModbusRTU = value
        End Set
    End Property

    Public Sub Debug_Insert_Point(strRoutineName As String, strPoint As String)
        ' Logs only when the diagnostic level flag is above zero.
        If byFlagDiagLev > 0 Then
            LibErrorLogToDiskNet2.Log("Debug_Insert_Point: " & strRoutineName & "- " & strPoint, False, "")
        End If
    End Sub

    ' Build string value conversion from integer value on base type and format specified
    Public Function Convert_Type_to_String(i32_ValToConv As Integer, En_TypeConv As EnumConvType, str_Format As String, str_UM As String) As String
        ' Turns a raw register value into display text. Unsigned types divide by a power of two
        ' (US_08 with 640 gives 2.5). Signed types first read the value as a 16-bit two's
        ' complement number. The _na types return '-' for their unavailable sentinel values. A
        ' type not listed below leaves an empty value.
        Dim str_Conv As String
        str_Conv = String.Empty
        Try
            Dim str_ConvVal As String
            str_ConvVal = String.Empty
            Dim dbl_val As Double
            Select Case En_TypeConv
                Case EnumConvType.NONE
                    ' NONE gives a single space, so a unit, if present, ends up after two spaces.
                    str_ConvVal = " "

                Case EnumConvType.US_00    'Tipo senza risoluzione
                    str_ConvVal = Format(i32_ValToConv, str_Format)

                Case EnumConvType.US_08    'Campo gnerico 00000.00
                    dbl_val = i32_ValToConv / 256
                    str_ConvVal = Format(dbl_val, str_Format)

                Case EnumConvType.US_03    'Presente per documentazione
                    dbl_val = i32_ValToConv / 8
                    str_ConvVal = Format(dbl_val, str_Format)

                Case EnumConvType.SS_00
                    dbl_val = CDbl(i32_ValToConv)
                    ' Values of 0x8000 and above are negative 16-bit numbers: 0xFFFF (65535)
                    ' becomes -1.
                    If dbl_val >= &H8000 Then
                        dbl_val = dbl_val - &H10000
                    End If
                    str_ConvVal = Format(dbl_val, str_Format)

                Case EnumConvType.US_00_na
                    ' Any value at or above the US_UNAV sentinel counts as unavailable.
                    If i32_ValToConv >= US_UNAV Then
                        str_ConvVal = "-"
                    Else
                        str_ConvVal = Format(i32_ValToConv, str_Format)
                    End If

                Case EnumConvType.US_08_na
                    If i32_ValToConv >= US_UNAV Then
                        str_ConvVal = "-"
                    Else
                        dbl_val = i32_ValToConv / 256
                        str_ConvVal = Format(dbl_val, str_Format)
                    End If

                Case EnumConvType.UL_08_na
                    ' Unlike the other _na cases, this one tests for exact equality with SL_UNAV
                    ' and divides without any sign conversion.
                    If i32_ValToConv = SL_UNAV Then
                        str_ConvVal = "-"
                    Else
                        dbl_val = i32_ValToConv / 256
                        str_ConvVal = Format(dbl_val, str_Format)
                    End If

                Case EnumConvType.SS_07_na
                    ' The sentinel range SS_UNAV_1 to SS_UNAV_2 is checked, inclusive, on the raw
                    ' value before the sign conversion.
                    If i32_ValToConv >= SS_UNAV_1 And i32_ValToConv <= SS_UNAV_2 Then
                        str_ConvVal = "-"
                    Else
                        dbl_val = CDbl(i32_ValToConv)
                        If dbl_val >= &H8000 Then
                            dbl_val = dbl_val - &H10000
                        End If
                        ' Example: raw 0x8080 (32896) becomes -32640, and dividing by 128 gives
                        ' -255.
                        dbl_val = dbl_val / 128
                        str_ConvVal = Format(dbl_val, str_Format)
                    End If

                Case EnumConvType.LOAD_TYPE
                    ' Zero means lagging; any other value, not just 1, shows leading.
                    If i32_ValToConv = 0 Then
                        str_ConvVal = MsgRetrieve("AnalogGrid.LoadType.Inductive", "Lagging")
                    Else
                        str_ConvVal = MsgRetrieve("AnalogGrid.LoadType.Capacitive", "Leading")
                    End If
                Case EnumConvType.SS_08
                    dbl_val = CDbl(i32_ValToConv)
                    If dbl_val >= &H8000 Then
                        dbl_val = dbl_val - &H10000
                    End If
                    ' Example: raw 0xFF00 (65280) becomes -256, then -1 after dividing by 256.
                    dbl_val = dbl_val / 256
                    str_ConvVal = Format(dbl_val, str_Format)

                Case EnumConvType.US_04_na
                    If i32_ValToConv >= US_UNAV Then
                        str_ConvVal = "-"
                    Else
                        dbl_val = i32_ValToConv / 16
                        str_ConvVal = Format(dbl_val, str_Format)
                    End If

                Case EnumConvType.SS_04_na
                    If i32_ValToConv >= SS_UNAV_1 And i32_ValToConv <= SS_UNAV_2 Then
                        str_ConvVal = "-"
                    Else
                        dbl_val = CDbl(i32_ValToConv)
                        If dbl_val >= &H8000 Then
                            dbl_val = dbl_val - &H10000
                        End If
                        dbl_val /= 16
                        str_ConvVal = Format(dbl_val, str_Format)
                    End If

                Case EnumConvType.US_02
                    dbl_val = i32_ValToConv / 4
                    str_ConvVal = Format(dbl_val, str_Format)

                Case EnumConvType.SS_04_na_temp
                    ' Uses its own sentinel range, SS_UNAV_7E00_1 to SS_UNAV_7E00_2, instead of
                    ' the SS_UNAV pair.
                    If i32_ValToConv >= SS_UNAV_7E00_1 And i32_ValToConv <= SS_UNAV_7E00_2 Then
                        str_ConvVal = "-"
                    Else
                        dbl_val = CDbl(i32_ValToConv)
                        If dbl_val >= &H8000 Then
                            dbl_val = dbl_val - &H10000
                        End If
                        dbl_val /= 16
                        str_ConvVal = Format(dbl_val, str_Format)
                    End If

                Case EnumConvType.SS_08_na
                    If i32_ValToConv >= SS_UNAV_1 And i32_ValToConv <= SS_UNAV_2 Then
                        str_ConvVal = "-"
                    Else
                        dbl_val = CDbl(i32_ValToConv)
                        If dbl_val >= &H8000 Then
                            dbl_val = dbl_val - &H10000
                        End If
                        dbl_val /= 256
                        str_ConvVal = Format(dbl_val, str_Format)
                    End If
            End Select

            str_Conv = str_ConvVal

            ' Add UM_samples
            Dim str_UM_noSpaces As String
            ' The unit is trimmed and added after one space only when it is not blank. A Nothing
            ' unit makes Trim throw; after logging, the value is returned without a unit, because
            ' str_Conv was already assigned.
            str_UM_noSpaces = str_UM.Trim
            If str_UM_noSpaces <> String.Empty Then
                str_Conv = str_Conv & " " & str_UM_noSpaces
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -  general - En_TypeConv = " & En_TypeConv.ToString, True, "")
        End Try

        Return str_Conv

    End Function

End Class
