' Downloads the history archives of a board over Modbus RTU or TCP, decodes each record field by
' field into a tab-separated row, shows the rows in grids on the main form and appends new ones to
' per-board text logs. The constructor loads the sections of an INI file into
' configurableBoardList. Board_History_Configurable takes the section of the named board and loads
' field definitions and descriptions from text files. It then runs the event, fast analog and
' pretrigger archives, each through MB_Read_Archive_Configuration, createFile and
' Download_Board_History in that order. The member bp holds one run's state (reply header size,
' archive layout, open log writer, last saved line) and is rebuilt by each run, while EnMsgErr
' carries each step's result to the next and decides whether later steps run. Request_Alarm_Descr,
' convertNumber, the status and date converters and the MyConverter functions turn reply bytes and
' registers into the text of each column.
Imports LibErrorLoggerNet2

''' <summary>
''' One instance keeps the INI data for its whole life. Each call to Board_History_Configurable
''' replaces bp and clears the alarm caches, so one instance can serve several boards in turn.
''' </summary>
Public Class HistoryLogConfigurable

    Public Const separator As String = vbTab
    ''' <summary>
    ''' Bytes of the Modbus RTU CRC that follow the data in a reply; the reply buffers are sized
    ''' with this much extra room.
    ''' </summary>
    Public Const crcSize As Integer = 2
    Public Const old As String = "_OLD"

    ''' <summary>
    ''' File names. iniFile is resolved by checkFile; the four suffixes are appended to the board's
    ''' section name, so a board whose section is [X] uses X_Log.txt, X_Column.txt, X_Event.txt and
    ''' X_Alarm.txt.
    ''' </summary>
    Public Const iniFile As String = "configurableBoard.ini"
    Public Const logConfigurationFile As String = "_Log.txt"
    Public Const eventFile As String = "_Event.txt"
    Public Const columnFile As String = "_Column.txt"
    Public Const alarmFile As String = "_Alarm.txt"

    ''' <summary>
    ''' Keys looked up in the board's INI section. All but ALARMDesFlagsFormat are read with the
    ''' Dictionary indexer, which is case-sensitive with the default comparer: the INI must spell
    ''' them exactly, and a missing key throws KeyNotFoundException where it is read.
    ''' </summary>
    Public Const ARCHReadStartingAddress As String = "ARCHReadStartingAddress"
    Public Const ARCHQuantitytoRead As String = "ARCHQuantitytoRead"
    Public Const ARCHWriteStartingAddress As String = "ARCHWriteStartingAddress"
    Public Const ARCHQuantitytoWrite As String = "ARCHQuantitytoWrite"
    Public Const CONFReadStartingAddress As String = "CONFReadStartingAddress"
    Public Const CONFQuantitytoRead As String = "CONFQuantitytoRead"
    Public Const CONFWriteStartingAddress As String = "CONFWriteStartingAddress"
    Public Const CONFQuantitytoWrite As String = "CONFQuantitytoWrite"
    Public Const CONFRecordFormat As String = "CONFRecordFormat"
    Public Const ALARMReadStartingAddress As String = "ALARMReadStartingAddress"
    Public Const ALARMQuantitytoRead As String = "ALARMQuantitytoRead"
    Public Const ALARMWriteStartingAddress As String = "ALARMWriteStartingAddress"
    Public Const ALARMQuantitytoWrite As String = "ALARMQuantitytoWrite"
    Public Const ALARMDesFlagsFormat As String = "ALARMDesFlagsFormat"
    Public Const ALARMDesFlagsRegister As String = "ALARMDesFlagsRegister"
    Public Const PLANTReadStartingAddress As String = "PLANTReadStartingAddress"
    Public Const PLANTQuantitytoRead As String = "PLANTQuantitytoRead"
    Public Const EventWriteRegistersVal As String = "EventWriteRegistersVal"
    Public Const AnalogWriteRegistersVal As String = "AnalogWriteRegistersVal"
    ''' <summary>
    ''' The name and the text of this constant differ in the case of the t, so the INI key must be
    ''' written PretriggerWriteRegistersVal.
    ''' </summary>
    Public Const PreTriggerWriteRegistersVal As String = "PretriggerWriteRegistersVal"

    ''' <summary>
    ''' Automatic re-downloads of one archive allowed in Download_Board_History before the user is
    ''' asked whether to go on; the count is kept in i32_Num_BoardDownload.
    ''' </summary>
    Public Const DWLD_HIST_MAX_RECALL As Integer = 2
    ''' <summary>
    ''' A rise of the archive progressive number above the expected one by less than this is taken
    ''' as recordings added during the download and triggers a re-download; a rise of 20 or more is
    ''' accepted as it is.
    ''' </summary>
    Public Const DWLD_HIST_MAX_NPROG_DIFFERENCE As Integer = 20

    ''' <summary>
    ''' Bits of the alarm flags word read from the board. Request_Alarm_Descr tests
    ''' BIT_ALARM_FLAG_AWD_CONFIG_TEXT, bit 15, to choose between the alarm description file and a
    ''' text read from the board.
    ''' </summary>
    Public Const BIT_ALARM_FLAG_AWD_IS_SET As Integer = 1
    Public Const BIT_ALARM_FLAG_AWD_IS_SET_IST As Integer = 2
    Public Const BIT_ALARM_FLAG_AWD_IS_ACK As Integer = 4
    Public Const BIT_ALARM_FLAG_AWD_ANA_THR As Integer = 768
    Public Const BIT_ALARM_FLAG_AWD_ANA_EXT As Integer = 1024
    Public Const BIT_ALARM_FLAG_AWD_CONFIG_TEXT As Integer = 32768


    ''' <summary>
    ''' Every INI section by name, filled by Load_INI. boardParameter is then pointed at the stored
    ''' dictionary of the board being processed, not at a copy of it.
    ''' </summary>
    Private configurableBoardList As Dictionary(Of String, Dictionary(Of String, Integer)) = New Dictionary(Of String, Dictionary(Of String, Integer))
    Private boardParameter As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Caches for Request_Alarm_Descr keyed by alarm index: the flags word and the text read from
    ''' the board. Board_History_Configurable clears both at each run, so an alarm's flags are asked
    ''' from the board once per run unless that read fails.
    ''' </summary>
    Private Dict_AlarmFlag As New Dictionary(Of Integer, Integer)
    Private Dict_Alarm_Config_Des As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' Shared across instances and only ever appended to by Load_INI. Sections [A] and [B] give
    ''' "A,B"; building a second instance appends the names again and gives "A,BA,B".
    ''' </summary>
    Public Shared boardConfigured As String = String.Empty
    ''' <summary>
    ''' Socket for TCP mode. Board_History_Configurable builds it each run and MB_Request_Plant_Name
    ''' replaces it; in RTU mode it is left as it is and frmMain's RTU methods are used instead.
    ''' </summary>
    Public ModbusTcpSock As LibModbusTCP

    ''' <summary>
    ''' Result of the last Modbus call or load step. MB_ReadAndWriteHoldingRegisters,
    ''' MB_Read_Archive_Configuration and MB_Request_Plant_Name write it directly, and the download
    ''' steps test it before going on.
    ''' </summary>
    Private EnMsgErr As EnumMessageErrors

    ''' <summary>
    ''' State of the current run: reply header size offSet, archive layout logStructure, code
    ''' definitions, descriptions, the open writer logFile and the last saved line lastLine. It
    ''' stays Nothing until the first call to Board_History_Configurable.
    ''' </summary>
    Private bp As boardProperties

    ''' <summary>
    ''' Re-download count for the archive being read. It is set to 0 before each archive and raised
    ''' before each recursive pass; any value above 0 makes a pass stop at the first record already
    ''' saved, as "only new" mode does.
    ''' </summary>
    Public i32_Num_BoardDownload As Integer

    ''' <summary>
    ''' Init's result is not checked. With no INI found, configurableBoardList stays empty and every
    ''' board is later reported as not recognized.
    ''' </summary>
    Public Sub New()
        Init()
    End Sub

    ''' <summary>
    ''' Runs a whole download for one board and returns True only if EnMsgErr is R_ERROR_NONE at the
    ''' end. The steps run in a fixed order, each gated on EnMsgErr: folder, field definitions,
    ''' column, event and alarm descriptions, then the event archive, the fast analog archive,
    ''' firmware and plant name saving, and the pretrigger archive. strPoint holds the last step
    ''' reached and is added to each log line, so a log entry shows where the run stopped.
    ''' </summary>
    Public Function Board_History_Configurable(ByVal boardNameParam As String) As Boolean

        Dim strPoint As String = "0"

        Dim pretriggerConfigByte As Integer

        Try
            ' A fresh bp each run: the dictionaries are new, so codes and descriptions loaded for
            ' an earlier board never mix with this one, and logFile starts as Nothing.
            bp = New boardProperties
            bp.historyLogs_CodeInformationList = New Dictionary(Of Integer, LogsCodeInformation)
            bp.eventDescription = New Dictionary(Of Integer, String)
            bp.alarmDescription = New Dictionary(Of Integer, String)
            bp.logDescription = New Dictionary(Of Integer, String)

            bp.logStructure = New Struct_Logs
            bp.logFile = Nothing
            bp.lastLine = String.Empty

            strPoint = "1"

            bp.boardName = boardNameParam

            ' Sections are matched by their exact name as written between brackets in the INI.
            If configurableBoardList.ContainsKey(bp.boardName) Then

                strPoint = "2"

                Dim messageStr As String
                messageStr = frmMain.MsgRetrieve("frmMain.RecordTransfer", "Record transfer ...")
                frmMain.lblMessage.Text = messageStr
                frmMain.lblMessage.Refresh()

                ' The bus address always comes from the settings; a value outside the Short range
                ' throws here and the outer Catch returns False.
                bp.deviceBusAddress = CType(MyAppSettings.Glob.KeyDev1_DeviceBusAddress, Short)
                ' From here on every boardParameter lookup reads this board's section.
                boardParameter = configurableBoardList(bp.boardName)

                strPoint = "3"

                ' In TCP mode a new socket is built each run from the form's address and port with
                ' a 3000 timeout value; port text that is not a number throws and the run returns
                ' False.
                If frmMain.get_blnModbusRTU = False Then

                    Dim ipAddress As String = frmMain.txt_IPAddress.Text
                    Dim tcpPort As Integer = CType(frmMain.txt_TcpPort.Text, Integer)

                    ModbusTcpSock = New LibModbusTCP(ipAddress, tcpPort, 3000)
                    strPoint = "4"

                End If

                ' createDir also sets frmMain.strBoardFolder, which createFile uses to place every
                ' log file, so it has to run before any archive pass.
                Dim strFileNameStart As String = Nothing
                EnMsgErr = createDir(strFileNameStart)

                If EnMsgErr = EnumMessageErrors.R_ERROR_NONE Then
                    ' Each load runs only if the one before it succeeded, so the first failure
                    ' skips the rest and every archive pass; the file names come from the board's
                    ' section name.
                    EnMsgErr = Load_LogConfigurationFile(bp.boardName & logConfigurationFile)

                    strPoint = "5"
                End If

                If EnMsgErr = EnumMessageErrors.R_ERROR_NONE Then
                    ' Load_LogDescription is Shared and finds its file on its own; the other loads
                    ' use checkFile.
                    EnMsgErr = Load_LogDescription(bp.boardName & columnFile, bp.logDescription)

                    strPoint = "6"
                End If

                If EnMsgErr = EnumMessageErrors.R_ERROR_NONE Then
                    EnMsgErr = Load_Description(bp.boardName & eventFile, bp.eventDescription)

                    strPoint = "7"
                End If
                If EnMsgErr = EnumMessageErrors.R_ERROR_NONE Then
                    EnMsgErr = Load_Description(bp.boardName & alarmFile, bp.alarmDescription)

                    strPoint = "8"
                End If

                ' Cleared whether or not the loads succeeded, so flags and texts read from a board
                ' in an earlier run are never reused.
                Me.Dict_AlarmFlag.Clear()
                Me.Dict_Alarm_Config_Des.Clear()

                If (EnMsgErr = EnumMessageErrors.R_ERROR_NONE) Then

                    strPoint = "9"

                    ' Event pass. MB_Read_Archive_Configuration writes EventWriteRegistersVal + 1
                    ' to select the archive and fills bp.logStructure with its record count,
                    ' record size and field codes, which the header and the download below rely
                    ' on.
                    EnMsgErr = MB_Read_Archive_Configuration(boardParameter(EventWriteRegistersVal))

                    If (EnMsgErr = EnumMessageErrors.R_ERROR_NONE) Then

                        ' The event count starts the total shown on the form; the analog and
                        ' pretrigger passes add their own counts to it.
                        frmMain.txt_N_Event.Text = CStr(bp.logStructure.countRecord)
                        frmMain.txt_N_TotalRecords.Text = CStr(bp.logStructure.countRecord)

                        strPoint = "10"

                        ' The progress bar is sized to this archive's record count before its
                        ' download starts.
                        frmMain.ProgressBarRecord.Maximum = bp.logStructure.countRecord
                        frmMain.ProgressBarRecord.Value = 0
                        frmMain.ProgressBarRecord.Visible = True

                        ''''''''''''''''''''''' log definition
                        Dim logDefinitionStr As String = ""
                        ' Header of the event log: every field code joined by tabs, so codes 0, 1
                        ' and 2 give 0, 1 and 2 with a tab between each. createFile compares it
                        ' with the first line of an existing log to choose between appending and
                        ' starting again.
                        For i As Integer = 0 To bp.logStructure.logDefinition.Length - 1

                            If i > 0 Then
                                logDefinitionStr = logDefinitionStr & vbTab
                            End If
                            logDefinitionStr = logDefinitionStr & bp.logStructure.logDefinition(i)

                        Next
                        strPoint = "11"

                        ' The event grid gets the full list of field codes as read, event codes
                        ' included.
                        frmSavedData.LoadConfigurableGrid(bp.logStructure.logDefinition, bp.logDescription, frmMain.DataGrid_Events)
                        ' Impostiamo fileName e scriviamo definizione campi log.
                        EnMsgErr = createFile(MyAppSettings.Glob.KeyFileEvents, logDefinitionStr)

                        ' The download runs only when the log file could be opened; bp.logFile is
                        ' then open for it to write.
                        If (EnMsgErr = EnumMessageErrors.R_ERROR_NONE) Then

                            strPoint = "12"
                            ' Set to 0 before each archive, so recalls made for the previous
                            ' archive are not counted here.
                            i32_Num_BoardDownload = 0
                            ' insertIntoRow 0 makes the download clear the grid before filling it.
                            EnMsgErr = Download_Board_History(boardParameter(EventWriteRegistersVal), frmMain.DataGrid_Events, 0, _
                                                              boardParameter(CONFRecordFormat))
                        Else
                            ' Only a failed createFile is logged here. EnMsgErr keeps the error,
                            ' so later passes are skipped and the final log line records it again.
                            Dim messageErr As String = Reflection.MethodBase.GetCurrentMethod.Name & "- createFile - strPoint=[" & strPoint & "] EnMsgErr=[" & EnMsgErr.ToString & "]."
                            LibErrorLogToDiskNet2.Log(messageErr, False)
                        End If

                    End If

                End If

                ' Fast analog pass: the same steps as the event pass, but event-code fields, code
                ' 2, are left out of the header and the grid, in step with the rows
                ' Download_Board_History builds for this archive.
                If (EnMsgErr = EnumMessageErrors.R_ERROR_NONE) Then

                    strPoint = "13"

                    EnMsgErr = MB_Read_Archive_Configuration(boardParameter(AnalogWriteRegistersVal))

                    If (EnMsgErr = EnumMessageErrors.R_ERROR_NONE) Then

                        strPoint = "14"

                        ' This archive's own count; the total box gets it added below rather than
                        ' replaced.
                        frmMain.txt_N_FastAnalog.Text = CStr(bp.logStructure.countRecord)

                        frmMain.ProgressBarRecord.Maximum = bp.logStructure.countRecord
                        frmMain.ProgressBarRecord.Value = 0
                        If bp.logStructure.maxRecord <> bp.logStructure.countRecord Then
                            frmMain.ProgressBarRecord.Maximum = frmMain.ProgressBarRecord.Value + bp.logStructure.countRecord
                        End If

                        strPoint = "15"

                        ' aggiornaCampoInterfaccia adds this archive's count to the total shown
                        ' after the event pass.
                        aggiornaCampoInterfaccia(frmMain.txt_N_TotalRecords, bp.logStructure.countRecord)

                        ''''''''''''''''''''''' log definition
                        Dim logDefinitionStr As String = ""
                        ' Fields with code 2 are skipped, but the tab test uses the field's
                        ' position. Codes 2, 0 and 1 therefore give a header that starts with a
                        ' tab, and its empty first item becomes 0 in arrNumFieldID below.
                        For i As Integer = 0 To bp.logStructure.logDefinition.Length - 1

                            ' Se il campo corrente è di tipo codice evento possiamo non memorizzarlo.
                            If (bp.logStructure.logDefinition(i) <> 2) Then

                                If i > 0 Then
                                    logDefinitionStr = logDefinitionStr & vbTab
                                End If
                                logDefinitionStr = logDefinitionStr & bp.logStructure.logDefinition(i)
                            End If


                        Next
                        strPoint = "16"
                        ' The header is split back into numbers for the grid; items that are not
                        ' numeric become 0, so codes 0, 1 and 7 joined by tabs give 0, 1, 7.
                        Dim arrFieldID() As String = logDefinitionStr.Split(vbTab)
                        Dim arrNumFieldID() As Short = New Short(arrFieldID.Length - 1) {}

                        For i As Integer = 0 To arrFieldID.Length - 1

                            Dim strtmpConversion As String = arrFieldID(i).Trim()
                            If Not (IsNumeric(strtmpConversion)) Then
                                arrNumFieldID(i) = 0
                            Else
                                arrNumFieldID(i) = CType(strtmpConversion, Short)
                            End If

                        Next

                        strPoint = "17"

                        ' The fast analog grid is built from the numbers taken back from the
                        ' header, so its columns match the header line of the log.
                        frmSavedData.LoadConfigurableGrid(arrNumFieldID, bp.logDescription, frmMain.DataGrid_Analog_Fast)

                        strPoint = "18"

                        EnMsgErr = createFile(MyAppSettings.Glob.KeyFileAnalogFast, logDefinitionStr)

                        If (EnMsgErr = EnumMessageErrors.R_ERROR_NONE) Then

                            i32_Num_BoardDownload = 0
                            EnMsgErr = Download_Board_History(boardParameter(AnalogWriteRegistersVal), frmMain.DataGrid_Analog_Fast, 0, _
                                                              boardParameter(CONFRecordFormat))

                        End If

                        ' Fills the progress bar at the end of the archive, since dropped or
                        ' already saved records never raise it.
                        If frmMain.ProgressBarRecord.Value <> frmMain.ProgressBarRecord.Maximum Then frmMain.ProgressBarRecord.Value = frmMain.ProgressBarRecord.Maximum


                    End If

                    ' Firmware and plant name are saved only after both the event and the fast
                    ' analog passes ended with R_ERROR_NONE.
                    If EnMsgErr = EnumMessageErrors.R_ERROR_NONE Then

                        frmMain.Save_Board_Firmware()

                    End If

                    If EnMsgErr = EnumMessageErrors.R_ERROR_NONE Then

                        ' The plant name is saved into this board's folder only here, not at
                        ' connection. MB_Request_Plant_Name stores its Modbus result in EnMsgErr,
                        ' so a failed plant-name read skips the pretrigger part, and this call
                        ' returns False.
                        If MB_Request_Plant_Name(bp.boardName) = EnumMessageErrors.R_ERROR_NONE Then frmMain.Save_Board_PlantName()

                    End If

                End If

                ' Pretrigger pass, inside its own Try: any exception here logs strPoint and
                ' returns False at once.
                If (EnMsgErr = EnumMessageErrors.R_ERROR_NONE) Then

                    Try

                        ' A missing PretriggerWriteRegistersVal key throws here and the call
                        ' returns False. A negative value hides the pretrigger fields; any value
                        ' of 0 or more shows them, adds the tab and runs the pass.
                        pretriggerConfigByte = Me.boardParameter(PreTriggerWriteRegistersVal)
                        ' Configurazione di download PreTrigger Disattivata
                        Dim messageStrUI As String
                        If pretriggerConfigByte >= 0 Then

                            ' Mostriamo la tab Pretrigger se serve.
                            frmMain.lblRecord_Pretrigger.Visible = True
                            frmMain.txt_N_Pretrigger.Visible = True
                            frmMain.txt_N_Pretrigger_New.Visible = True
                            frmMain.txt_N_Pretrigger_DL.Visible = True
                            ' The tab page Tab_Analog_Slow is put into TC1 and given the
                            ' Pretrigger title from the language messages.
                            frmMain.TC1.Controls.Add(frmMain.Tab_Analog_Slow)
                            messageStrUI = frmMain.MsgRetrieve("frmMain.TC1.Tab_PreTrigger", "Pretrigger")
                            frmMain.Tab_Analog_Slow.Text = messageStrUI

                            If (EnMsgErr = EnumMessageErrors.R_ERROR_NONE) Then

                                strPoint = "23"

                                ' The archive configuration is read again, now for the pretrigger
                                ' archive, replacing the bp.logStructure of the fast analog pass.
                                EnMsgErr = MB_Read_Archive_Configuration(Me.boardParameter(PreTriggerWriteRegistersVal))

                                If (EnMsgErr = EnumMessageErrors.R_ERROR_NONE) Then

                                    strPoint = "24"

                                    ' When the board reports the trigger in use but not ended, the
                                    ' record count is forced to 0, so the download reads nothing
                                    ' and only the header and an empty grid result. Without the
                                    ' in-use bit the count is kept as read.
                                    pretriggerConfigByte = bp.logStructure.FlagPretrigger
                                    ' Check if the pretrigger is enabled.
                                    pretriggerConfigByte = pretriggerConfigByte And Struct_Logs.BIT_HIST_TRIGGER_USE_FL
                                    If (pretriggerConfigByte > 0) Then
                                        pretriggerConfigByte = bp.logStructure.FlagPretrigger
                                        ' Check if the pretrigger is active.
                                        pretriggerConfigByte = pretriggerConfigByte And Struct_Logs.BIT_HIST_TRIGGER_END
                                        If (pretriggerConfigByte = 0) Then
                                            ' Pretrigger Disabilitato.
                                            bp.logStructure.countRecord = 0
                                        End If
                                    End If

                                    'Pretrigger Riarmato, Salvati precedentemente.
                                    frmMain.txt_N_Pretrigger.Text = CStr(bp.logStructure.countRecord)
                                    frmMain.ProgressBarRecord.Maximum = bp.logStructure.countRecord
                                    frmMain.ProgressBarRecord.Value = 0
                                    If bp.logStructure.maxRecord <> bp.logStructure.countRecord Then
                                        frmMain.ProgressBarRecord.Maximum = frmMain.ProgressBarRecord.Value + bp.logStructure.countRecord
                                    End If

                                    strPoint = "25"

                                    aggiornaCampoInterfaccia(frmMain.txt_N_TotalRecords, bp.logStructure.countRecord)

                                    ''''''''''''''''''''''''' log definition
                                    Dim logDefinitionStr As String = ""
                                    ' Unlike the fast analog header, every field code is kept
                                    ' here, event codes included.
                                    For i As Integer = 0 To bp.logStructure.logDefinition.Length - 1

                                        If i > 0 Then
                                            logDefinitionStr = logDefinitionStr & vbTab
                                        End If
                                        logDefinitionStr = logDefinitionStr & bp.logStructure.logDefinition(i)

                                    Next
                                    strPoint = "26"

                                    Dim arrFieldID() As String = logDefinitionStr.Split(vbTab)
                                    Dim arrNumFieldID() As Short = New Short(arrFieldID.Length - 1) {}

                                    For i As Integer = 0 To arrFieldID.Length - 1

                                        Dim strtmpConversion As String = arrFieldID(i).Trim()
                                        If Not (IsNumeric(strtmpConversion)) Then
                                            arrNumFieldID(i) = 0
                                        Else
                                            arrNumFieldID(i) = CType(strtmpConversion, Short)
                                        End If

                                    Next

                                    strPoint = "27"


                                    ' The pretrigger grid gets the field codes as read, the same
                                    ' list the header holds.
                                    frmSavedData.LoadConfigurableGrid(bp.logStructure.logDefinition, bp.logDescription, frmMain.DataGrid_Analog_Slow)

                                    strPoint = "28"

                                    EnMsgErr = createFile(MyAppSettings.Glob.KeyFilePretrigger, logDefinitionStr)

                                    If (EnMsgErr = EnumMessageErrors.R_ERROR_NONE) Then

                                        i32_Num_BoardDownload = 0
                                        EnMsgErr = Download_Board_History(Me.boardParameter(PreTriggerWriteRegistersVal), frmMain.DataGrid_Analog_Slow, 0, _
                                                                          boardParameter(CONFRecordFormat))

                                    End If


                                    ' Fills the progress bar at the end of the pretrigger archive,
                                    ' as for the fast analog one.
                                    If frmMain.ProgressBarRecord.Value <> frmMain.ProgressBarRecord.Maximum Then frmMain.ProgressBarRecord.Value = frmMain.ProgressBarRecord.Maximum
                                End If
                            End If

                        Else
                            ' A negative PretriggerWriteRegistersVal hides the pretrigger counters
                            ' and skips the pass; EnMsgErr is unchanged, so the call can still
                            ' return True.
                            frmMain.lblRecord_Pretrigger.Visible = False
                            frmMain.txt_N_Pretrigger.Visible = False
                            frmMain.txt_N_Pretrigger_New.Visible = False
                            frmMain.txt_N_Pretrigger_DL.Visible = False
                        End If
                    Catch ex As Exception

                        LibErrorLogToDiskNet2.Log(ex.Message & "- Board_History_Configurable - Pretrigger - Point : [" & strPoint & "]", True)

                        Board_History_Configurable = False
                        Exit Function
                    End Try

                End If

            Else

                Dim messageStr As String
                messageStr = frmMain.MsgRetrieve("frmMain.BoardNotRecognized", "Board not recognized.")
                MsgBox(messageStr)

            End If
            ' The status label is cleared on every path that reaches here; an exception skips it
            ' and the Catch returns False.
            frmMain.lblMessage.Text = ""

        Catch ex As Exception

            LibErrorLogToDiskNet2.Log(ex.Message & "- Board_History_Configurable - Point : [" & strPoint & "]", True)

            Board_History_Configurable = False
            Exit Function

        End Try

        ' Only the final EnMsgErr decides the result; on failure the step reached and the error
        ' are written to the log.
        If EnMsgErr = EnumMessageErrors.R_ERROR_NONE Then
            Board_History_Configurable = True
        Else
            LibErrorLogToDiskNet2.Log("Board_History_Configurable - Point : [" & strPoint & "] - EnMsgErr = " & "[" & EnMsgErr.ToString & "]", True)

            Board_History_Configurable = False
        End If

    End Function

    ''' <summary>
    '''     Scarica lo storico della scheda, lo inserisce nel datagrid
    '''     e lo scrive nel file di log.
    ''' </summary>
    ''' <returns>Ritorna quale errore si verifica in questa funzione.
    '''         In caso di nessun errore ritorna <c>R_ERROR_NONE</c>.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Download_Board_History(ByVal writeRegistersValue As Integer, ByRef dataGrid_Obj As DataGridView, _
                                           ByVal insertIntoRow As Integer, ByVal i16RecordDataFormat As Short) As EnumMessageErrors

        ' Reads the archive one record at a time, from index countRecord down to 1, writing
        ' writeRegistersValue + index and reading the record back in one Modbus request. Each
        ' reply is decoded field by field into a tab-separated row, checked against the archive
        ' progressive number and against the log's last line, shown in dataGrid_Obj at
        ' insertIntoRow and kept for the file. Kept rows reach bp.logFile only after the loop ends
        ' well; when records were added during the download, the method calls itself to fetch
        ' them.
        Dim flagRichiamaFunzione As Boolean = False
        ' Set once the row being built starts the last saved line, and never reset within a call.
        ' From then on rows go only to the grid in "download all" mode, while in "only new" mode
        ' and on recall passes the loop ends.
        Dim storicoCompleto As Boolean = False
        ' Stays R_ERROR_GENERIC unless a read fails, which stores the last Modbus error, or the
        ' loop ends well, which stores R_ERROR_NONE.
        Dim result As EnumMessageErrors = EnumMessageErrors.R_ERROR_GENERIC

        frmMain.Debug_Insert_Point(Reflection.MethodBase.GetCurrentMethod.Name, "P_010")
        ' The recursive pass passes the number of rows already kept, so those rows stay; a
        ' recursive pass after 0 kept rows clears the grid again.
        If insertIntoRow = 0 Then dataGrid_Obj.Rows.Clear()

        frmMain.Debug_Insert_Point(Reflection.MethodBase.GetCurrentMethod.Name, "P_020")

        ' A failed read is tried again; with the Loop Until test below each record gets up to four
        ' attempts, try_idx 0 to 3.
        Const N_TRY As Integer = 3
        Dim strMessErrMB As String

        ' Expected is the number of the last accepted record: 0 before any, 65535 after a first
        ' record numbered 65535. Previous is the register value written for the current attempt
        ' and First the one written for the attempt before; both start at 65535.
        Dim archiveProgrNumber As UInt16
        Dim archiveProgrNumberExpected As UInt16
        Dim archiveProgrNumberPrevious As UInt16
        Dim archiveProgrNumberFirst As UInt16

        ' Case 2 adds nothing at all for this code, not even a tab, while code 1998 gets an empty
        ' code text followed by an empty description column.
        Const EVENT_BOARD_START_ERROR = 1999

        Dim identCrit As Integer

        Dim logsCodeInfo As LogsCodeInformation
        Dim recCount As Integer = 0
        ' Counts progressive-number fields in the current record, so only the first such field of
        ' a record is checked.
        Dim progrFieldCount As Integer

        Try
            Dim records As New List(Of String)

            archiveProgrNumberExpected = 0
            archiveProgrNumberPrevious = 65535
            archiveProgrNumberFirst = 65535
            progrFieldCount = 0
            Dim trovato As Boolean = False
            dataGrid_Obj.Visible = False

            Dim i As Integer
            ' The values written are writeRegistersValue + index, counting down: with
            ' writeRegistersValue 100 and three records the board receives 103, 102, 101. The
            ' second item of readAndWrite stays 0.
            For i = bp.logStructure.countRecord To 1 Step -1
                Dim readAndWrite(1) As Integer
                readAndWrite(0) = writeRegistersValue + i
                ' Registers to read: ARCHQuantitytoRead capped at half the record size in bytes. A
                ' limit of 60 and a 40-byte record read 20 registers. The division is floating, so
                ' an odd size such as 7 gives 3.5, which CType rounds to 4.
                Dim quantitytoRead As Integer = boardParameter(ARCHQuantitytoRead)

                If (quantitytoRead > (bp.logStructure.sizeRecord / 2)) Then
                    quantitytoRead =
                        CType((bp.logStructure.sizeRecord / 2), Integer)
                End If

                ' A zero count only logs and warns; the request is still sent with it.
                If quantitytoRead = 0 Then
                    frmMain.Debug_Insert_Point(Reflection.MethodBase.GetCurrentMethod.Name, _
                                               "P_028 Error quantitytoRead = 0 - boardParameter(ARCHQuantitytoRead) = [" & _
                                               boardParameter(ARCHQuantitytoRead).ToString & _
                                               "] - bp.logStructure.sizeRecord = [" & _
                                               bp.logStructure.sizeRecord.ToString & "]")
                    strMessErrMB = frmMain.MsgRetrieve("HisView.RecordSizeError", "Record size declared = 0. ")
                    LibErrorLogToDiskNet2.Log(Reflection.MethodBase.GetCurrentMethod.Name & " - " & strMessErrMB, False)
                    MsgBox(strMessErrMB, MsgBoxStyle.Exclamation)
                End If

                ' The reply buffer below holds sizeRecord + offSet + crcSize + 1 bytes, since the
                ' bound is the top index. bp.offSet there was set by the configuration read that
                ' precedes each download.
                frmMain.Debug_Insert_Point(Reflection.MethodBase.GetCurrentMethod.Name, "P_030")

                ' Impostiamo un buffer di grandezza sufficiente a contenere
                ' il pacchetto che andremo ad ottenere.
                Dim Response() As Byte = New Byte(bp.logStructure.sizeRecord + bp.offSet + crcSize) {}
                Dim try_idx As Integer = 0
                ' Try_N iterations.
                Do
                    ' Debug text only: the request's parameters are passed to
                    ' frmMain.Debug_Insert_Point before each attempt.
                    strMessErrMB =
                        "ReadAndWrite HRegs : get_blnModbusRTU :[" & frmMain.get_blnModbusRTU.ToString & "] "
                    strMessErrMB = strMessErrMB & "deviceBusAddress:[" & bp.deviceBusAddress.ToString & "] "
                    strMessErrMB =
                        strMessErrMB & "WrStartAddr:[" & Me.boardParameter(ARCHWriteStartingAddress).ToString & "] "
                    strMessErrMB =
                        strMessErrMB & "QtToWrite:[" & Me.boardParameter(ARCHQuantitytoWrite).ToString & "] "
                    strMessErrMB = strMessErrMB & "toWrite(0):[" & readAndWrite(0).ToString & "] "
                    strMessErrMB =
                        strMessErrMB & "RdStartAddr:[" & Me.boardParameter(ARCHReadStartingAddress).ToString & "] "
                    strMessErrMB = strMessErrMB & "QtToRead:[" & quantitytoRead.ToString & "] "
                    frmMain.Debug_Insert_Point(Reflection.MethodBase.GetCurrentMethod.Name,
                                               "P_050 - " & strMessErrMB)

                    ' Cambiamo il numero prog archivio precedente.
                    archiveProgrNumberPrevious = readAndWrite(0)
                    ' Writes readAndWrite to the ARCH write registers and reads quantitytoRead
                    ' registers from the ARCH read start in one request; it also sets bp.offSet to
                    ' the reply header size, 3 in RTU and 9 in TCP.
                    EnMsgErr =
                        MB_ReadAndWriteHoldingRegisters(bp.deviceBusAddress,
                                                        Me.boardParameter(ARCHWriteStartingAddress),
                                                        Me.boardParameter(ARCHQuantitytoWrite), readAndWrite,
                                                        Me.boardParameter(ARCHReadStartingAddress),
                                                        CType(quantitytoRead, Short), Response)

                    frmMain.Debug_Insert_Point(Reflection.MethodBase.GetCurrentMethod.Name, "P_060")

                    'invio della richiesta
                    If EnMsgErr = EnumMessageErrors.R_ERROR_NONE Then

                        'Reverse response array
                        ' Ci serve nuovamente riempire tutto
                        System.Array.Resize(Response, bp.logStructure.sizeRecord + bp.offSet)
                        ' The resize to sizeRecord + offSet bytes drops the CRC and spare bytes;
                        ' the reversal then puts the header at the end and turns each field's
                        ' big-endian bytes around. With sizeRecord 10 and offSet 9, the record's
                        ' first byte stays at index 9, and a first field of 4 bytes is read at
                        ' index 6 with its bytes in reverse order.
                        System.Array.Reverse(Response)

                        Dim str_result As String = ""
                        Dim str_result_exc As String = ""

                        ' index starts at sizeRecord, just below the header that now sits at the
                        ' end. Each field steps back by its size and is then read at the new
                        ' index; the loop ends after fieldNumb fields or when the record's bytes
                        ' run out.
                        Dim index As Integer = Response.Length
                        index = index - bp.offSet

                        Dim idx_recVal As Integer = 0
                        Dim flagValid As Boolean = True

                        ' Set after a field code with no definition. That field's size was not
                        ' stepped over, so later offsets would be shifted, and the remaining
                        ' fields of the record show " - " instead.
                        Dim flagTextError As Boolean = False

                        ' Reset per reply, so only the first progressive-number field of each
                        ' record is checked.
                        progrFieldCount = 0

                        'action code
                        Do While ((index > 0) And (idx_recVal < bp.logStructure.fieldNumb))
                            ' The field's code picks its definition. Load_LogDefinition also
                            ' matches code ranges, and then the Select below sees the range's
                            ' first code, not the field's own code.
                            identCrit = bp.logStructure.logDefinition(idx_recVal)
                            logsCodeInfo = New LogsCodeInformation
                            Try

                                ' The member EnMsgErr is reused for this lookup; a code without a
                                ' definition is turned back into R_ERROR_NONE below, so the record
                                ' is still kept.
                                EnMsgErr = Load_LogDefinition(logsCodeInfo, identCrit)
                                If EnMsgErr = EnumMessageErrors.R_ERROR_NONE Then

                                    index = index - logsCodeInfo.sizeByte

                                    If flagTextError Then
                                        str_result_exc = str_result_exc & " - " & vbTab
                                    Else

                                        Select Case logsCodeInfo.codeID
                                            Case 0
                                                ' Case 0: a 4-byte packed timestamp, unpacked by
                                                ' datetimeSTR.
                                                str_result_exc = str_result_exc & datetimeSTR(Response, index, i16RecordDataFormat) & vbTab
                                            Case 1
                                                flagValid = True
                                                ' Case 1: archive progressive number. Numbers are
                                                ' expected to fall by one from record to record, for
                                                ' example 120, 119, 118.
                                                archiveProgrNumber = MyConverter_ToUInt16(Response, index, i16RecordDataFormat)
                                                progrFieldCount = progrFieldCount + 1
                                                If progrFieldCount <= 1 Then
                                                    ' Accepted with no action: a first 65535, a number
                                                    ' one less than the last accepted, or any number
                                                    ' while none was accepted yet. A number lower than
                                                    ' expected by more than one matches no branch and
                                                    ' leaves Expected unchanged.
                                                    If archiveProgrNumber = 65535 And archiveProgrNumberExpected = 0 Then
                                                        ' CASO CORRETTO 
                                                        ' recupero primo campo =
                                                        archiveProgrNumberExpected = 65535
                                                    ElseIf (archiveProgrNumberExpected = (archiveProgrNumber + 1)) Or archiveProgrNumberExpected = 0 Then
                                                        ' CASO CORRETTO
                                                        ' recupero progressivi incrementati ed azzeramento 
                                                        ' recupero primo campo <> reset

                                                        'caso del log 1, devo sapere il reset dell'intero
                                                        archiveProgrNumberExpected = archiveProgrNumber

                                                    ElseIf archiveProgrNumber > archiveProgrNumberExpected Then

                                                        ' A rise above Expected of less than
                                                        ' DWLD_HIST_MAX_NPROG_DIFFERENCE, such as Expected
                                                        ' 118 and number 121, is taken as records added
                                                        ' during the download: the record is dropped and a
                                                        ' recall flagged, up to DWLD_HIST_MAX_RECALL times
                                                        ' without asking. A rise of 20 or more is accepted.
                                                        If Math.Abs(archiveProgrNumber - archiveProgrNumberExpected) < DWLD_HIST_MAX_NPROG_DIFFERENCE Then

                                                            ' caso in cui i campi differiscono di poco:
                                                            ' lo storico viene interrotto e si riscarica
                                                            If i32_Num_BoardDownload < DWLD_HIST_MAX_RECALL Then
                                                                'ricevuto dalla scheda, potrebbe essere dovuto al fatto che il registro del Prog Arch è già cambiato
                                                                'provare a richiedere questo blocco evento 
                                                                flagRichiamaFunzione = True
                                                                flagValid = False
                                                                ' Exit Do leaves only the field loop. The record is
                                                                ' not kept, yet the For goes on with the next
                                                                ' records, and the recall runs after the loop.
                                                                Exit Do
                                                            Else
                                                                strMessErrMB = frmMain.MsgRetrieve("HisView.MaxRecallExceeded", "The board archive continues to make recordings. Continue to download ?")
                                                                LibErrorLogToDiskNet2.Log(Reflection.MethodBase.GetCurrentMethod.Name & " - " & strMessErrMB, False)
                                                                ' Yes resets the recall count and still recalls; No
                                                                ' accepts this number as the new Expected and the
                                                                ' download goes on.
                                                                If MsgBox(strMessErrMB, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                                                    i32_Num_BoardDownload = 0
                                                                    flagRichiamaFunzione = True
                                                                    flagValid = False
                                                                    Exit Do
                                                                Else
                                                                    archiveProgrNumberExpected = archiveProgrNumber
                                                                End If
                                                            End If
                                                        Else
                                                            'prendo per buono anche questo! 
                                                            archiveProgrNumberExpected = archiveProgrNumber
                                                        End If

                                                    ElseIf archiveProgrNumber = archiveProgrNumberExpected Then

                                                        ' The same number as the last accepted one. The test
                                                        ' holds for a record decoded on its first attempt
                                                        ' once any earlier attempt has run; a record decoded
                                                        ' after a failed attempt skips it, since Previous
                                                        ' then equals First.
                                                        If ((archiveProgrNumberPrevious <> archiveProgrNumberFirst) And archiveProgrNumberFirst <> 65535) Then
                                                            ' caso in cui il progressivo è lo stesso già letto, ossia concomitanza dello storico:
                                                            ' dovrò ricaricarmi lo storico !

                                                            If i32_Num_BoardDownload < DWLD_HIST_MAX_RECALL Then
                                                                'ricevuto dalla scheda, potrebbe essere dovuto al fatto che il registro del Prog Arch è già cambiato
                                                                'provare a richiedere questo blocco evento 
                                                                flagRichiamaFunzione = True
                                                                flagValid = False
                                                                Exit Do
                                                            Else
                                                                strMessErrMB = frmMain.MsgRetrieve("HisView.MaxRecallExceeded", "The board archive continues to make recordings. Continue to download ?")
                                                                LibErrorLogToDiskNet2.Log(Reflection.MethodBase.GetCurrentMethod.Name & " - " & strMessErrMB, False)
                                                                If MsgBox(strMessErrMB, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                                                    i32_Num_BoardDownload = 0
                                                                    flagRichiamaFunzione = True
                                                                    flagValid = False
                                                                    Exit Do
                                                                Else
                                                                    archiveProgrNumberExpected = archiveProgrNumber
                                                                End If
                                                            End If

                                                        End If

                                                    End If

                                                End If

                                                ' Reached unless the record was dropped above; after
                                                ' a No answer the number is shown as read.
                                                str_result_exc = str_result_exc & archiveProgrNumber.ToString & vbTab


                                            Case 2
                                                Dim subSet As UInt16
                                                Dim identificativoTesto As String = ""
                                                Dim identificativoNum As String = ""
                                                Dim identificativoCampion As String = ""
                                                ' Case 2: event code. 2000-2999 give W, 3000-3999 U,
                                                ' 4000-4999 D, 5000-5999 A and 6000-7000 K, followed
                                                ' by the code minus the range base; 5012 gives A012.
                                                ' Cases are tested in order, so a shared bound such
                                                ' as 6000 goes to the higher range. Other codes keep
                                                ' their number and take the event file's text when
                                                ' it has one.
                                                subSet = MyConverter_ToUInt16(Response, index, i16RecordDataFormat)
                                                Select Case subSet
                                                    Case 1998 'AVVIO SCHEDA MODBUS OK
                                                        identificativoTesto = ""
                                                        identificativoNum = ""
                                                        identificativoCampion = ""
                                                    Case EVENT_BOARD_START_ERROR
                                                        'AVVIO SCHEDA ERRORE
                                                        identificativoTesto = ""
                                                        identificativoNum = ""
                                                        identificativoCampion = ""
                                                    Case 6000 To 7000  ' EventeN
                                                        'EVENTO TIPO - N
                                                        identificativoTesto = "K"
                                                        ' The alarm index passed on is the code minus the
                                                        ' base, so A005, K005 and the other letters with the
                                                        ' same number all use alarm index 5 and its
                                                        ' description.
                                                        identificativoNum = CStr(subSet - 6000)
                                                        ' The return value of Request_Alarm_Descr is
                                                        ' ignored here: the description is whatever that
                                                        ' call left in identificativoCampion.
                                                        Me.Request_Alarm_Descr((subSet - 6000), identificativoCampion)

                                                    Case 5000 To 6000  ' EventeA
                                                        'EVENTO TIPO - A
                                                        identificativoTesto = "A"
                                                        identificativoNum = CStr(subSet - 5000)
                                                        Me.Request_Alarm_Descr((subSet - 5000), identificativoCampion)
                                                    Case 4000 To 5000  ' EventeD
                                                        identificativoTesto = "D"
                                                        identificativoNum = CStr(subSet - 4000)
                                                        ' EVENTO TIPO - D
                                                        Me.Request_Alarm_Descr((subSet - 4000), identificativoCampion)
                                                    Case 3000 To 4000  ' EventeU
                                                        ' EVENTO TIPO - U
                                                        identificativoTesto = "U"
                                                        identificativoNum = CStr(subSet - 3000)
                                                        Me.Request_Alarm_Descr((subSet - 3000), identificativoCampion)
                                                    Case 2000 To 3000  ' EventeW
                                                        ' EVENTO TIPO - W
                                                        identificativoTesto = "W"
                                                        identificativoNum = CStr(subSet - 2000)
                                                        Me.Request_Alarm_Descr((subSet - 2000), identificativoCampion)
                                                    Case Else
                                                        identificativoTesto = ""
                                                        identificativoNum = CStr(subSet)
                                                        If Me.bp.eventDescription.ContainsKey(subSet) Then
                                                            identificativoCampion = bp.eventDescription(subSet)
                                                        End If

                                                End Select

                                                ' Numbers shorter than three digits are padded with
                                                ' zeros, so 7 becomes 007 and 42 becomes 042; the
                                                ' empty number of codes 1998 and 1999 stays empty,
                                                ' and longer numbers are unchanged.
                                                If identificativoNum.Length = 1 Then
                                                    identificativoNum = "00" & identificativoNum
                                                ElseIf identificativoNum.Length = 2 Then
                                                    identificativoNum = "0" & identificativoNum
                                                End If

                                                ' The fast analog archive leaves event codes out of its header line and
                                                ' grid columns, so its rows leave them out too; there the fields before
                                                ' the code alone are compared with the last saved line.
                                                Dim eventCodeShown As Boolean = writeRegistersValue <> Me.boardParameter(AnalogWriteRegistersVal)
                                                ' The code text goes into the row only when the
                                                ' archive shows event codes.
                                                If eventCodeShown Then str_result_exc = str_result_exc & identificativoTesto & identificativoNum
                                                ' Compares the row built so far, up to the event
                                                ' code, with the log's last line: a saved line
                                                ' starting with the fields T, 120 and A012 matches a
                                                ' row holding exactly those. In "only new" mode or
                                                ' on a recall pass the field loop then ends, and the
                                                ' For ends below.
                                                If bp.lastLine.StartsWith(str_result_exc) Then
                                                    storicoCompleto = True
                                                    If (frmMain.RB_Dn_Only_New.Checked Or i32_Num_BoardDownload > 0) Then
                                                        ' si è verificato che l'evento che stava per essere inserito è uguale all'ultimo evento scaricato 
                                                        ' nel file. si richiederà lo scaricamento del prossimo buffer 
                                                        Exit Select
                                                    End If

                                                End If

                                                ' The description column follows the code for every
                                                ' code but 1999, and never for the fast analog
                                                ' archive.
                                                If subSet <> EVENT_BOARD_START_ERROR And eventCodeShown Then
                                                    str_result_exc = str_result_exc & vbTab &
                                                                     identificativoCampion & vbTab
                                                End If


                                            Case 3
                                                'card status
                                                If frmMain.IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC200 Then
                                                    ' Case 3: board status from the field's two bytes
                                                    ' after reversal, the word's low byte at index. The
                                                    ' MC200 history type uses the layout with a load
                                                    ' bit; each status adds several tab-separated
                                                    ' columns.
                                                    str_result_exc =
                                                        str_result_exc &
                                                        convertBoardStatus_MC(Response(index),
                                                                              Response(index + 1), i16RecordDataFormat) &
                                                        vbTab
                                                Else
                                                    str_result_exc =
                                                        str_result_exc &
                                                        convertBoardStatus(Response(index),
                                                                           Response(index + 1), i16RecordDataFormat) &
                                                        vbTab
                                                End If


                                            Case 25, 41
                                                ' tacho
                                                Dim genRev As Byte
                                                ' Case 25 and 41: direction from the field's first
                                                ' byte after reversal. Format UC_00 maps 1 to CW, 0
                                                ' to CCW and anything else to "-"; other formats
                                                ' test bit 6, so 64 or 65 give CW and 1 gives CCW.
                                                genRev = Response(index)
                                                Dim format As String = logsCodeInfo.format.ToUpper
                                                If format = "UC_00" Then
                                                    If genRev = 1 Then
                                                        str_result = "CW"
                                                    ElseIf genRev = 0 Then
                                                        str_result = "CCW"
                                                    Else
                                                        str_result = "-"
                                                    End If
                                                Else
                                                    If (genRev And 64) = 0 Then
                                                        str_result = "CCW"
                                                    Else
                                                        str_result = "CW"
                                                    End If
                                                End If

                                                str_result_exc = str_result_exc & str_result & vbTab

                                            Case 96, 97, 98, 99, 104
                                                ' Unsigned 2-byte values up to &H200 (512) are
                                                ' divided by scale and rounded; a result above 1 is
                                                ' shown as 2 minus it with " c", others as they are
                                                ' with " i". With scale 100, 180 shows 0.20 c, 95
                                                ' shows 0.95 i and 600 shows " -". A 4-byte field
                                                ' goes to convertNumber; a signed 2-byte field adds
                                                ' nothing, not even a tab.
                                                If (logsCodeInfo.sizeByte = 2) And (logsCodeInfo.sign = False) Then
                                                    ' angolo di fase
                                                    ' Oltre il limite visualizziamo il valore invalido.

                                                    Dim singleValue As UInt16 = MyConverter_ToUInt16(Response, index, i16RecordDataFormat)
                                                    Dim dValue As Double
                                                    If singleValue <= &H200 Then
                                                        ' Assegniamo la conversione del dato in un numero
                                                        ' con la virgola come valore double.
                                                        dValue = singleValue / logsCodeInfo.scale

                                                        dValue = Math.Round(dValue, logsCodeInfo.round, MidpointRounding.ToEven)


                                                        If dValue > 1 Then
                                                            dValue = Math.Abs(2 - dValue)
                                                            str_result = dValue.ToString("0.00")
                                                            str_result = str_result & " c"

                                                        Else
                                                            str_result = dValue.ToString("0.00")
                                                            str_result = str_result & " i"
                                                        End If

                                                        str_result_exc = str_result_exc & str_result & vbTab
                                                    Else

                                                        str_result = " -"
                                                        str_result_exc = str_result_exc & str_result & vbTab
                                                    End If


                                                ElseIf logsCodeInfo.sizeByte = 4 Then
                                                    ' Valore numerico.
                                                    convertNumber(logsCodeInfo, Response, index, str_result_exc, i16RecordDataFormat)
                                                End If


                                            ' 768, 1024 and every other code use the generic
                                            ' number conversion driven by the field's definition.
                                            Case 768
                                                convertNumber(logsCodeInfo, Response, index, str_result_exc, i16RecordDataFormat)

                                            Case 1024
                                                convertNumber(logsCodeInfo, Response, index, str_result_exc, i16RecordDataFormat)

                                            Case Else ' normal code
                                                convertNumber(logsCodeInfo, Response, index, str_result_exc, i16RecordDataFormat)
                                        End Select
                                    End If
                                Else

                                    ' No definition for this code: it is logged each time, but the
                                    ' message box shows once per call. The field and the rest of
                                    ' the record show " - ", and EnMsgErr is reset so the record
                                    ' is still kept.
                                    strMessErrMB = frmMain.MsgRetrieve("HisView.FieldNotFound", "Field ID Not Found")
                                    LibErrorLogToDiskNet2.Log(Reflection.MethodBase.GetCurrentMethod.Name & " - " & strMessErrMB & " -  ID: [" & CStr(identCrit) & "]", False)

                                    If trovato = False Then MsgBox(strMessErrMB & " (ID: " & CStr(identCrit) & ")")
                                    str_result_exc = str_result_exc & " - " & vbTab
                                    flagTextError = True
                                    trovato = True

                                    EnMsgErr = EnumMessageErrors.R_ERROR_NONE

                                End If

                                ' Leaves the field loop once the row matched the saved line and
                                ' stopping applies; the exit from the For follows after the loop.
                                If ((storicoCompleto) And (frmMain.RB_Dn_Only_New.Checked Or i32_Num_BoardDownload > 0)) Then
                                    'si è verificato che l'evento che stava per essere inserito è uguale all'ultimo evento scaricato nel file. si richiederà lo scaricamento del prossimo buffer 
                                    Exit Do
                                End If

                                idx_recVal += 1

                            Catch ex As Exception
                                ' Messaggio di errore.
                                LibErrorLogToDiskNet2.Log(ex.Message & " - " & Reflection.MethodBase.GetCurrentMethod.Name & " - Field transformation. fieldCount=[" & idx_recVal.ToString & "] " & " logDef.codeID=[" & logsCodeInfo.codeID.ToString & "]", True)

                                ' A decoding exception ends the whole download with
                                ' R_ERROR_GENERIC; the Finally below closes the log without
                                ' writing the rows kept so far.
                                dataGrid_Obj.Visible = True

                                Return EnumMessageErrors.R_ERROR_GENERIC
                            End Try

                        Loop
                        ' The remaining lower indices are not read.
                        If (storicoCompleto And (frmMain.RB_Dn_Only_New.Checked Or i32_Num_BoardDownload > 0)) Then
                            'si è verificato che l'evento che stava per essere inserito è uguale all'ultimo evento scaricato
                            'nel file. si richiederà lo scaricamento del prossimo buffer 
                            frmMain.Debug_Insert_Point(Reflection.MethodBase.GetCurrentMethod.Name, "P_040 Exit for")
                            Exit For
                        End If

                        ' In "download all" mode, once the saved line has been met each later
                        ' record is shown in the grid and counted as downloaded, but is not kept
                        ' for the file.
                        If ((storicoCompleto) And (frmMain.RB_Dn_All.Checked)) Then

                            ' Inseriamo i dati dentro il datagrid.
                            dataGrid_Obj.Rows.Insert(insertIntoRow, str_result_exc.Split(vbTab))

                            ' Incrementiamo i campi numerici.
                            If writeRegistersValue = Me.boardParameter(EventWriteRegistersVal) Then
                                aggiornaCampoInterfaccia(frmMain.txt_N_Event_DL, 1)
                            ElseIf writeRegistersValue = Me.boardParameter(AnalogWriteRegistersVal) Then
                                aggiornaCampoInterfaccia(frmMain.txt_N_FastAnalog_DL, 1)
                            ElseIf writeRegistersValue = Me.boardParameter(PreTriggerWriteRegistersVal) Then
                                aggiornaCampoInterfaccia(frmMain.txt_N_Pretrigger_DL, 1)
                            End If

                            aggiornaCampoInterfaccia(frmMain.txt_N_TotalRecords_DL, 1)
                            If frmMain.ProgressBarRecord.Value < frmMain.ProgressBarRecord.Maximum Then
                                frmMain.ProgressBarRecord.Value = frmMain.ProgressBarRecord.Value + 1
                            End If

                        Else

                            ' A kept row goes to records, the progress bar, the DL and New
                            ' counters and the grid. Each row is inserted at the same position,
                            ' pushing earlier ones down, so the grid lists rows in the opposite
                            ' order to reading, as the file does.
                            If flagValid Then

                                records.Add(str_result_exc)
                                recCount = recCount + 1

                                ' recCount counts the kept rows; the bar is set to it, capped at
                                ' Maximum, then raised by one more below, still capped.
                                If recCount < frmMain.ProgressBarRecord.Maximum Then
                                    frmMain.ProgressBarRecord.Value = recCount
                                Else
                                    frmMain.ProgressBarRecord.Value = frmMain.ProgressBarRecord.Maximum
                                End If
                                frmMain.ProgressBarRecord.Refresh()

                                ' Calcoliamo ed impostiamo i campi "numerici".
                                If writeRegistersValue = Me.boardParameter(EventWriteRegistersVal) Then
                                    aggiornaCampoInterfaccia(frmMain.txt_N_Event_DL, 1)
                                    aggiornaCampoInterfaccia(frmMain.txt_N_Event_New, 1)
                                End If
                                If writeRegistersValue = Me.boardParameter(AnalogWriteRegistersVal) Then
                                    aggiornaCampoInterfaccia(frmMain.txt_N_FastAnalog_DL, 1)
                                    aggiornaCampoInterfaccia(frmMain.txt_N_FastAnalog_New, 1)
                                ElseIf writeRegistersValue = Me.boardParameter(PreTriggerWriteRegistersVal) Then
                                    aggiornaCampoInterfaccia(frmMain.txt_N_Pretrigger_DL, 1)
                                    aggiornaCampoInterfaccia(frmMain.txt_N_Pretrigger_New, 1)
                                End If

                                aggiornaCampoInterfaccia(frmMain.txt_N_TotalRecords_New, 1)
                                aggiornaCampoInterfaccia(frmMain.txt_N_TotalRecords_DL, 1)
                                If frmMain.ProgressBarRecord.Value < frmMain.ProgressBarRecord.Maximum Then
                                    frmMain.ProgressBarRecord.Value = frmMain.ProgressBarRecord.Value + 1
                                End If


                                ' Inseriamo i dati dentro il datagrid.
                                dataGrid_Obj.Rows.Insert(insertIntoRow, str_result_exc.Split(vbTab))

                            End If

                        End If
                    Else
                        'si sono verificate condizioni per le quali la lettura non è andata a buon fine. riprovo N_TRY volte
                        strMessErrMB = frmMain.MsgRetrieve("frmMain.ModbusError", "Modbus Error")
                        ' A failed read: frmMain.ReConnection is tried, and if it fails the error
                        ' is shown and try_idx is set to N_TRY, so the retry loop ends after this
                        ' attempt. result keeps the last error and the next attempt waits 200 ms.
                        frmMain.Debug_Insert_Point(Reflection.MethodBase.GetCurrentMethod.Name, "P_090 - " & strMessErrMB & ": [" & EnMsgErr.ToString & "]- ReConnection")
                        ' The message box appears only when reconnecting fails; a successful
                        ' reconnection just tries the read again.
                        If Not frmMain.ReConnection() Then
                            MsgBox(strMessErrMB & ": " & "[" & EnMsgErr.ToString & "]")
                            try_idx = N_TRY
                        End If

                        result = EnMsgErr
                        Threading.Thread.Sleep(200)
                    End If
                    try_idx = try_idx + 1
                    ' Stores the value written in this attempt for the repeat test of the next
                    ' decoded record.
                    archiveProgrNumberFirst = archiveProgrNumberPrevious
                Loop Until (try_idx > N_TRY Or EnMsgErr = EnumMessageErrors.R_ERROR_NONE)

                ' A record that still fails after every attempt ends the For; none of the rows
                ' kept so far is written to the file.
                If EnMsgErr <> EnumMessageErrors.R_ERROR_NONE Then
                    Exit For
                End If

            Next

            frmMain.Debug_Insert_Point(Reflection.MethodBase.GetCurrentMethod.Name, "P_100")
            'scrivi record in file senza se senza.

            If EnMsgErr = EnumMessageErrors.R_ERROR_NONE Then


                result = EnMsgErr

                If recCount > 0 Then
                    ' Rows were kept in reading order and are written from the last kept to the
                    ' first, so the first row read becomes the file's last line.
                    For i = recCount To 1 Step -1

                        Dim rec As String = records.Item(i - 1)
                        bp.logFile.WriteLine(rec)

                        frmMain.Debug_Insert_Point(Reflection.MethodBase.GetCurrentMethod.Name, "P_11 - Recall_Dwld_Board_History=[" & flagRichiamaFunzione.ToString & "]  index=[" & CStr(i) & "]")

                        ' On a recall pass that last line becomes bp.lastLine, so the recursive
                        ' pass stops when it reaches the row just written.
                        If flagRichiamaFunzione And i = 1 Then
                            'la conservo per verificare se si  già all'interno del file
                            bp.lastLine = rec
                        End If
                    Next
                End If

                ' The recursive pass runs inside this Try with the log file still open, and
                ' appends to it. The pass that ends without a recall closes the file, and this
                ' Finally then finds it Nothing. The recursion's result becomes this pass's result.
                If flagRichiamaFunzione Then
                    i32_Num_BoardDownload += 1
                    result = Download_Board_History(writeRegistersValue, dataGrid_Obj, recCount, i16RecordDataFormat)
                Else
                    bp.logFile.Flush()
                    bp.logFile.Close()
                    bp.logFile = Nothing
                End If

            End If

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - " & Reflection.MethodBase.GetCurrentMethod.Name & " - general.", True)

            dataGrid_Obj.Visible = True

            ' Ritorniamo fuori dalla funzione.
            Return EnumMessageErrors.R_ERROR_GENERIC
        Finally

            ' Closes the writer when an error or exception left it open; after a normal end it is
            ' already Nothing.
            If Not bp.logFile Is Nothing Then
                bp.logFile.Close()
                bp.logFile = Nothing
            End If

        End Try

        ' The grid was hidden while it was filled; both exception Returns show it again before
        ' leaving.
        dataGrid_Obj.Visible = True

        ' Ritorniamo fuori dalla funzione.
        Return result

    End Function

    ''' <summary>
    ''' Adds logInseriti to the number shown in textBox; empty text counts as 0, so "12" plus 1
    ''' gives "13". Text that is not a number makes CInt throw to the caller.
    ''' </summary>
    Public Sub aggiornaCampoInterfaccia(ByRef textBox As TextBox, logInseriti As Integer)
        Dim lognumber As Integer = 0
        If Not textBox.Text.Equals("") Then
            lognumber = CInt(textBox.Text)
        End If

        textBox.Text = CStr(lognumber + logInseriti)
    End Sub


    ''' <summary>
    '''     Carica le informazioni per la preparazione ed il salvataggio
    '''     del file di log da salvare.
    ''' </summary>
    ''' <returns>Ritorna quale errore si verifica in questa funzione.
    '''         In caso di nessun errore ritorna <c>R_ERROR_NONE</c>.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Load_LogConfigurationFile(ByVal logConfigurationFile As String) As EnumMessageErrors

        ' checkFile below replaces the bare name with the path where the file was found: the
        ' shared data folder first, then the program folder.
        Dim FullPathFilename As String = logConfigurationFile

        Dim messageStr As String

        ' Each line is split on tabs, and a line whose first item is a number becomes a code
        ' definition keyed by that number. A numeric line with fewer than nine items, or a code
        ' already loaded, throws and the whole load returns R_ERROR_GENERIC.
        If checkFile(FullPathFilename) Then
            Try
                Dim strLine As String
                Dim fileReader As System.IO.StreamReader

                fileReader = New System.IO.StreamReader(FullPathFilename)


                ' Cicliamo fino ad EOF.
                Do
                    ' Leggiamo il file.
                    strLine = fileReader.ReadLine()

                    ' Controlliamo che "strLine" non sia
                    ' <c>Nothing</c> o stringa vuota.
                    If (strLine) IsNot Nothing And _
                        strLine <> String.Empty Then

                        ' "Tab-delimitated" string split.
                        Dim strLineSplit() As String = Nothing
                        strLineSplit = strLine.Split(vbTab)

                        ' Lines whose first item is not a number, such as headings, are skipped.
                        If IsNumeric(strLineSplit(0)) Then
                            ' Inseriamo la definizione del tipo di log per i
                            ' records che non la possiedono.
                            Dim logsCodeInfo As LogsCodeInformation = New LogsCodeInformation
                            Me.HistoryLogsCodeInformation(strLineSplit, logsCodeInfo)
                            ' bp.historyLogs_CodeInformationList is new for each run, so only a
                            ' code repeated within this file can collide.
                            bp.historyLogs_CodeInformationList.Add(CType(strLineSplit(0), Integer), logsCodeInfo)
                        End If


                    End If

                    ' Ripetiamo l'operazione fino ad un terminatore
                    ' di stringa.
                Loop Until strLine Is Nothing
                fileReader.Close()


            Catch ex As Exception

                ' Scriviamo il messaggio di errore da ritornare.
                messageStr = ex.Message & " - " & Reflection.MethodBase.GetCurrentMethod.Name
                LibErrorLogToDiskNet2.Log(messageStr, False)

                Return EnumMessageErrors.R_ERROR_GENERIC

            End Try
        Else

            ' A missing file is logged and shown, then reported as R_ERROR_GENERIC, which stops
            ' Board_History_Configurable before any Modbus request.
            messageStr = Reflection.MethodBase.GetCurrentMethod.Name & "- File <" & FullPathFilename & _
                            "> Not Found."
            LibErrorLogToDiskNet2.Log(messageStr, False)

            ' Imposto breve messaggio di errore.
            Dim strtmpgg As String
            strtmpgg = frmMain.MsgRetrieve("HisView.ConfigurationFileNotFound", _
                                           "Configuration file not found")
            MsgBox(strtmpgg & ": [" & FullPathFilename & "]")

            Return EnumMessageErrors.R_ERROR_GENERIC

        End If ' Controllo esistenza del file.

        ' Poiche' siamo arrivati fin qui ritorniamo
        ' con un segnalazione di buona fine.
        '
        Return EnumMessageErrors.R_ERROR_NONE

    End Function

    ''' <summary>
    '''     Ricava la definizione di un campo di log da una linea
    '''     del file di configurazione.
    ''' </summary>
    ''' <param name="line">Linea da digerire.</param>
    ''' <returns>Restituisce la definizione compilata.</returns>
    ''' <remarks></remarks>
    Private Function HistoryLogsCodeInformation(ByVal line() As String, ByRef logsCodeInfo As LogsCodeInformation)

        logsCodeInfo.codeID = CType(line(0).Trim(), Integer)
        logsCodeInfo.toCodeID = line(1).Trim()
        logsCodeInfo.sizeByte = CType(line(2).Trim(), Integer)
        logsCodeInfo.unitMeasure = line(3).Trim()
        logsCodeInfo.scale = CType(line(4).Trim(), Integer)
        Dim signValue As Integer = CType(line(5).Trim(), Integer)
        If signValue = 1 Then
            logsCodeInfo.sign = True
        Else
            logsCodeInfo.sign = False
        End If


        logsCodeInfo.format = line(6).Trim()
        logsCodeInfo.notValidVal = line(7).Trim()
        logsCodeInfo.round = CType(line(8).Trim(), Integer)

        ' The definition is filled through the ByRef parameter and also returned;
        ' Load_LogConfigurationFile uses the parameter.
        Return (logsCodeInfo)

    End Function

    ''' <summary>
    ''' Builds the board's data folder under frmMain.strPathBoardData from the board type and ID
    ''' shown on the form, creating it when missing. Its name goes to frmMain.strBoardDirName and
    ''' its path to frmMain.strBoardFolder and strFileNameStart. Type "AB 12" and ID "X-1/2" give
    ''' the folder AB_12_X_1_2.
    ''' </summary>
    Public Function createDir(ByRef strFileNameStart As String) As EnumMessageErrors
        Try

            ' Impostiamo correttamente il nome el percorso del file da salvare.
            frmMain.BlankRecordField()

            strFileNameStart = frmMain.strPathBoardData
            Dim strtmp As String = frmMain.txtBoardType.Text & "_" & frmMain.txtIdCode.Text

            ' Rimuoviamo eventuali caratteri scorretti dalla stringa
            ' del nome del device.
            strtmp = strtmp.Replace("/", "_")
            strtmp = strtmp.Replace("\", "_")
            strtmp = strtmp.Replace(" ", "_")
            strtmp = strtmp.Replace("-", "_")

            ' Impostiamo una variabile di SW globale
            frmMain.strBoardDirName = strtmp

            ' Impostiamo la directory dove verra' salvato il file
            ' con tutti i records trovati lo aggiorniamo con il nome
            ' della scheda trovata.
            strFileNameStart = System.IO.Path.Combine(strFileNameStart, strtmp)
            frmMain.strBoardFolder = strFileNameStart

            ' Any failure is logged and returns R_ERROR_GENERIC, which stops the run before the
            ' definitions load.
            If Not System.IO.Directory.Exists(strFileNameStart) Then
                System.IO.Directory.CreateDirectory(strFileNameStart)
                Dim messageStr As String = "Directory " & strFileNameStart & " created."
                LibErrorLogToDiskNet2.Log(messageStr, False)
            End If

        Catch ex As Exception
            Dim messageStr As String = ex.Message & " - " & Reflection.MethodBase.GetCurrentMethod.Name
            LibErrorLogToDiskNet2.Log(messageStr, False)
            Return EnumMessageErrors.R_ERROR_GENERIC
        End Try

        Return EnumMessageErrors.R_ERROR_NONE
    End Function


    ''' <summary>
    ''' Opens bp.logFile for one archive in the board folder. An existing file whose first line
    ''' equals logDefinitionSTR is opened for appending; one whose first line differs is copied to a
    ''' name with "_old_" and a timestamp, deleted, and started again with the header. A missing or
    ''' empty file is also started with the header.
    ''' </summary>
    Public Function createFile(ByVal fileName As String, ByVal logDefinitionSTR As String) As EnumMessageErrors
        Dim fileNameComplete As String = fileName

        ' Impostiamo il nome da assegnare al file di log.
        fileNameComplete = System.IO.Path.Combine(frmMain.strBoardFolder, fileName)

        ' -------------------------------------------------
        ' Controlliamo se il file è presente nel percorso da
        ' scrivere: nel caso sia presente verifichiamo che non
        ' esistano campi modificati, in questo caso inseriamo
        ' il testo automaticamente.

        Dim fileNameOld As String = String.Empty
        Dim dateNameFiles As String = String.Empty
        Dim messageStr As String
        Dim logConfigurationChanged As Boolean
        Dim exitFile_boolean As Boolean
        Dim logReader As System.IO.StreamReader


        logConfigurationChanged = True
        ' Reset here, so an archive with no existing log has no saved line and the download finds
        ' nothing to stop at.
        bp.lastLine = String.Empty

        Try

            exitFile_boolean = False

            If System.IO.File.Exists(fileNameComplete) Then
                Try
                    ' A file that cannot be opened for reading is shown to the user and reported
                    ' as R_ERROR_GENERIC.
                    logReader = New System.IO.StreamReader(fileNameComplete)
                Catch ex As Exception
                    messageStr = ex.Message & " - " & Reflection.MethodBase.GetCurrentMethod.Name & " - Accesso al file fallito "
                    LibErrorLogToDiskNet2.Log(messageStr, False)

                    messageStr = frmMain.MsgRetrieve("HisView.AccessToFileError", "File access error : ")
                    messageStr = messageStr & vbCrLf & ex.Message
                    MsgBox(messageStr)
                    Return EnumMessageErrors.R_ERROR_GENERIC
                End Try

                ' Impostiamo le variabili per la lettura della prima
                ' linea del file di log.
                Dim logDefLineInFile As String = String.Empty
                Dim logCurrentLine As String = String.Empty

                ' Reads every line: the first is compared with the header, and each line read
                ' overwrites bp.lastLine, so after the loop it holds the file's last line, which
                ' is the header itself when no record follows it.
                logCurrentLine = logReader.ReadLine()
                Do While Not logCurrentLine Is Nothing
                    ' Nel primo caso e soltanto per la prima volta la variabile
                    ' contiene una stringa vuota e non vale <c>Nothing</c>,
                    ' l'if viene eseguito soltanto la prima volta.
                    If logDefLineInFile.Equals(String.Empty) Then
                        ' Memorizza la prima linea.
                        logDefLineInFile = logCurrentLine

                        ' An exact match, tabs included, is needed to append; any change in the
                        ' field codes or their order starts a new file.
                        If (logDefinitionSTR.Equals(logDefLineInFile)) Then
                            ' La definizione contenuta nella prima linea è uguale
                            ' a quella impostata nella memoria della scheda.
                            '
                            ' Non ci sono state modifiche ed il file di log
                            ' è corretto.
                            logConfigurationChanged = False
                        Else

                            ' Chiudiamo il file di log.
                            Try
                                logReader.Close()
                                logReader.Dispose()


                                ' Non è corretto, quindi copiamo il file.
                                Dim strUserMess As String = frmMain.MsgRetrieve("HisView.FieldsModified", "Attention ! Fields modified. Do you want to continue ?")

                                ' Timestamp of year, month, day, "_", hour, minute and second,
                                ' each at least two digits. With fileName E.txt the copy is named
                                ' E_old_, then the stamp, then .txt, in the same folder.
                                dateNameFiles = Now.Year().ToString("00")
                                dateNameFiles += Now.Month().ToString("00")
                                dateNameFiles += Now.Day().ToString("00")
                                dateNameFiles += "_"
                                dateNameFiles += Now.Hour().ToString("00")
                                dateNameFiles += Now.Minute().ToString("00")
                                dateNameFiles += Now.Second().ToString("00")

                                fileNameOld = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(fileNameComplete), System.IO.Path.GetFileNameWithoutExtension(fileName))
                                fileNameOld = fileNameOld & "_old_" & dateNameFiles & System.IO.Path.GetExtension(fileName)

                                ' A copy with the same stamp, made within the same second, is
                                ' replaced.
                                If System.IO.File.Exists(fileNameOld) Then
                                    System.IO.File.Delete(fileNameOld)
                                End If

                                System.IO.File.Copy(fileNameComplete, fileNameOld)
                                System.IO.File.Delete(fileNameComplete)

                                strUserMess = frmMain.MsgRetrieve("HisView.OldFileRenamed", "The old file was renamed : ")

                                frmMain.Debug_Insert_Point(Reflection.MethodBase.GetCurrentMethod.Name, "P_15 - " & strUserMess)


                                exitFile_boolean = True
                                logConfigurationChanged = True

                                ' Ends the loop: the reader is closed and exitFile_boolean keeps
                                ' the code below from reading or closing it again, while
                                ' logConfigurationChanged makes the writer start a new file with
                                ' the header.
                                logCurrentLine = Nothing

                            Catch ex As Exception

                                ' If the copy or the delete fails, the reader is already closed
                                ' and exitFile_boolean is still False, so the next ReadLine throws
                                ' and the outer Catch returns R_ERROR_GENERIC.
                                messageStr = ex.Message & " - " & Reflection.MethodBase.GetCurrentMethod.Name & " - " & _
                                                "Rename File [" & fileNameComplete & "] in [" & fileNameOld & "]"
                                LibErrorLogToDiskNet2.Log(messageStr, False)

                                MsgBox("Error rename file [" & fileNameComplete & "] to [" & fileNameOld & "]")

                            End Try


                        End If

                    End If

                    ' Se dobbiamo uscire per qualche motivo lasciamo stare il file
                    ' di log.
                    If exitFile_boolean = False Then
                        bp.lastLine = logCurrentLine
                        ' Leggiamo la linea del file di log.
                        logCurrentLine = logReader.ReadLine()
                    End If

                Loop

                If exitFile_boolean = False Then
                    logReader.Close()
                End If

            End If

            ' -------------------------------------------------
            ' Apriamo il file di log.

            ' Inseriamo la definizione del log e la prima linea.
            '
            bp.logFile = New System.IO.StreamWriter(fileNameComplete, Not logConfigurationChanged)
            ' Only a new or restarted file gets the header; an appended file already starts with
            ' it. The writer stays open for Download_Board_History, which writes, flushes and
            ' closes it.
            If logConfigurationChanged Then
                bp.logFile.WriteLine(logDefinitionSTR)
            End If


        Catch ex As Exception
            ' Messaggio di errore.
            messageStr = ex.Message & " - " & Reflection.MethodBase.GetCurrentMethod.Name
            LibErrorLogToDiskNet2.Log(messageStr, False)

            Return EnumMessageErrors.R_ERROR_GENERIC

        End Try

        Return EnumMessageErrors.R_ERROR_NONE

    End Function


    ''' <summary>
    '''     Ricava la descrizione testuale associata ad un elemento
    '''     dell'archivio.
    ''' </summary>
    ''' <param name="alarmIndex">Indice dell'allarme corrente.</param>
    ''' <param name="strBoardAlarmDescription">Parametro di ritorno che contiene la descrizione
    '''     testuale dell'allarme richiesto e trovato.</param>
    ''' <returns>
    '''     Restituisce quale errore si verifica in questa funzione.
    '''     In caso di nessun errore restituisce <c>R_ERROR_NONE</c>.
    '''     In caso di errore restituisce <c>R_ERROR_GENERIC</c>.
    ''' </returns>
    ''' <remarks>Informazioni a carico del device/scheda:
    ''' <para>Utilizza <c>Me.boardParameter(ALARMReadStartingAddress)</c>.</para>
    ''' <para>Utilizza <c>Me.boardParameter(ALARMQuantitytoRead)</c>.</para>
    ''' <para>Utilizza <c>Me.boardParameter(ALARMWriteStartingAddress)</c>.</para>
    ''' <para>Utilizza <c>Me.boardParameter(ALARMQuantitytoWrite)</c>.</para>
    ''' <para>Utilizza una variabile locale <c>EnMsgErr</c>, non la variabile membro.</para>
    ''' </remarks>
    ''' <comment>Creato 2015-05-07</comment>
    Public Function Request_Alarm_Descr(ByVal alarmIndex As Integer, _
                                        ByRef strBoardAlarmDescription As String) As EnumMessageErrors
        ' Finds an alarm description in one of three ways. Unless ALARMDesFlagsFormat is 1 it uses
        ' the alarm file's text, else a text read from the board. With it, the board's flags word
        ' for the alarm decides: bit 15 clear means the file text, set means a text read from the
        ' board. Flags and board texts are cached in Dict_AlarmFlag and Dict_Alarm_Config_Des
        ' until the next run.
        Dim AlarmPageNameLen As Integer

        Dim ReadNumberOfRegisters As Integer
        ' Local, so a failed request does not reach the member EnMsgErr that the record loop of
        ' Download_Board_History tests after the record's fields.
        Dim EnMsgErr As EnumMessageErrors

        Try

            Dim WriteNumberOfRegisters As Integer = 2
            Dim writeRegisters(WriteNumberOfRegisters - 1) As Integer
            ' Each item receives one register, which readText splits into two characters; the
            ' buffer is resized before each request.
            Dim Response() As Integer = New Integer(bp.offSet + 44 + crcSize) {}

            ' Se l'allarme letto è stato configurato con testo configurabile,
            ' configuro la lettura della nuova descrizione "configurabile".

            Dim useBufferAlarm As Integer = 0

            ' A missing key counts as 0, which selects the file-first path at the end of this
            ' method.
            If boardParameter.ContainsKey(Me.ALARMDesFlagsFormat) Then
                useBufferAlarm = boardParameter(Me.ALARMDesFlagsFormat)
            End If

            ' Nostroboard allarme non configurabile a livello globale
            If useBufferAlarm = 1 Then

                strBoardAlarmDescription = String.Empty
                Dim alarm32bit As Integer
                ' Flags already read in this run, so no request is made. With bit 15 clear the
                ' file text is used directly, and an index missing from the alarm file throws: the
                ' Catch returns R_ERROR_GENERIC with an empty description. With bit 15 set, the
                ' cached board text comes first, then the file text, then empty.
                If Dict_AlarmFlag.ContainsKey(alarmIndex) Then

                    alarm32bit = Dict_AlarmFlag(alarmIndex)

                    Dim configText As Integer = alarm32bit And Me.BIT_ALARM_FLAG_AWD_CONFIG_TEXT

                    ' LE CONFIGURAZIONI CONSIDERATE SONO VALIDE PER LA COPPIA DISPLAY/SCHEDA
                    ' SALVO NELLO STORICO , SE VARIA TUTTO SI SALVA SUBITO, SE VARIA SOLO QUESTA SCHEDA, SI SCARICANO I NUOVI ALLARMI A LIVELLO SCHEDA


                    If configText = 0 Then
                        strBoardAlarmDescription = Me.bp.alarmDescription(alarmIndex)
                    Else
                        If Me.Dict_Alarm_Config_Des.ContainsKey(alarmIndex) Then
                            strBoardAlarmDescription = Me.Dict_Alarm_Config_Des(alarmIndex)
                        Else
                            If bp.alarmDescription.ContainsKey(alarmIndex) Then
                                strBoardAlarmDescription = Me.bp.alarmDescription(alarmIndex)
                            Else
                                strBoardAlarmDescription = String.Empty
                            End If
                        End If
                    End If
                Else


                    ' First request: the flags register and, when close enough, the text registers
                    ' together, starting at the lower address. Flags 100, text start 102 and 20
                    ' text registers read 22 registers from 100; flags 130 and text 100 read 50
                    ' from 100; flags 200 and text 100 read only register 200.
                    Dim Alarm_FlagReg As Integer = Me.boardParameter(Me.ALARMDesFlagsRegister)
                    Dim Alarm_Start As Integer = Me.boardParameter(Me.ALARMReadStartingAddress)

                    Dim isFlagRegisterNearToStartAddress As Boolean = False

                    Dim numOfRegistersBufferOffset As Integer
                    Dim numOFRegisterFirstRegister As Integer
                    If (Alarm_FlagReg < Alarm_Start) Then
                        numOfRegistersBufferOffset = Alarm_Start - Alarm_FlagReg
                        numOFRegisterFirstRegister = Alarm_FlagReg
                    Else
                        'Alarm_FlagReg > Alarm_Start
                        numOfRegistersBufferOffset = Alarm_FlagReg - Alarm_Start
                        numOFRegisterFirstRegister = Alarm_Start

                    End If

                    ' Under 40 registers apart, one read covers ALARMQuantitytoRead registers plus
                    ' the distance; otherwise only the flags register is read and the text needs a
                    ' second request.
                    If numOfRegistersBufferOffset < 40 Then

                        ReadNumberOfRegisters = Me.boardParameter(Me.ALARMQuantitytoRead) + numOfRegistersBufferOffset
                        isFlagRegisterNearToStartAddress = True

                    Else
                        numOFRegisterFirstRegister = Alarm_FlagReg
                        ReadNumberOfRegisters = 1
                    End If

                    ' The alarm index written to the ALARM write registers selects the alarm; only
                    ' the first item of writeRegisters is set.
                    writeRegisters(0) = alarmIndex
                    AlarmPageNameLen = (ReadNumberOfRegisters * 2) + bp.offSet + crcSize

                    ReDim Response(AlarmPageNameLen)


                    If frmMain.get_blnModbusRTU Then

                        ' These requests use the RTU and TCP library calls directly, not
                        ' MB_ReadAndWriteHoldingRegisters, so bp.offSet is not changed by them.
                        EnMsgErr = frmMain.MB_RTU_ReadAndWriteHoldingRegisters(bp.deviceBusAddress, Me.boardParameter(Me.ALARMWriteStartingAddress), _
                                                                       Me.boardParameter(Me.ALARMQuantitytoWrite), writeRegisters, _
                                                                       numOFRegisterFirstRegister, CType(ReadNumberOfRegisters, Short), Response)
                    Else

                        EnMsgErr = ModbusTcpSock.ReadAndWriteHoldingRegisters(bp.deviceBusAddress, Me.boardParameter(Me.ALARMWriteStartingAddress), _
                                                                       Me.boardParameter(Me.ALARMQuantitytoWrite), writeRegisters, _
                                                                       numOFRegisterFirstRegister, CType(ReadNumberOfRegisters, Short), Response)

                    End If


                    ' A failed read caches nothing and leaves the description empty while the
                    ' method still returns R_ERROR_NONE, so the next call for this index asks the
                    ' board again.
                    If EnMsgErr = EnumMessageErrors.R_ERROR_NONE Then

                        ' The flags word sits at its distance from the first register read: the
                        ' first word, unless the text start comes before it.
                        alarm32bit = Response(Alarm_FlagReg - numOFRegisterFirstRegister)
                        ' Cached before any text read, so a failed text read below still leaves
                        ' the flags cached; later calls then take the cached path and give the
                        ' file text or empty.
                        Me.Dict_AlarmFlag.Add(alarmIndex, alarm32bit)

                        Dim configText As Integer = alarm32bit And Me.BIT_ALARM_FLAG_AWD_CONFIG_TEXT

                        ' LE CONFIGURAZIONI CONSIDERATE SONO VALIDE PER LA COPPIA DISPLAY/SCHEDA
                        ' SALVO NELLO STORICO , SE VARIA TUTTO SI SALVA SUBITO, SE VARIA SOLO QUESTA SCHEDA, SI SCARICANO I NUOVI ALLARMI A LIVELLO SCHEDA
                        ' PRIMA DI RESTITUIRE IL VALORE PRELEVATO GUARDIAMO SE IL BIT (1<<15) VALE 1

                        If configText = 0 Then
                            ' LEGGO L'ALLARME DALLA LISTA LOCALE
                            If bp.alarmDescription.ContainsKey(alarmIndex) Then
                                strBoardAlarmDescription = Me.bp.alarmDescription(alarmIndex)
                            Else
                                strBoardAlarmDescription = "-"
                            End If


                        Else
                            strBoardAlarmDescription = "-"

                            ' In the near case the text is already in the reply: it begins at the
                            ' distance when the flags register comes first, else at 0. In the
                            ' examples above, from 2 for flags 100 and text 102, and from 0 for
                            ' flags 130 and text 100.
                            If isFlagRegisterNearToStartAddress Then

                                Dim startOffSet As Integer
                                If Alarm_FlagReg < Alarm_Start Then
                                    startOffSet = numOfRegistersBufferOffset
                                Else
                                    startOffSet = 0
                                End If
                                strBoardAlarmDescription = Me.readText(Response, startOffSet, Me.boardParameter(Me.ALARMQuantitytoRead))
                            Else

                                ' Far case: a second request reads ALARMQuantitytoRead registers
                                ' from the text start, with the same alarm index written.
                                writeRegisters(0) = alarmIndex
                                ReadNumberOfRegisters = Me.boardParameter(Me.ALARMQuantitytoRead)
                                AlarmPageNameLen = (ReadNumberOfRegisters * 2) + bp.offSet + crcSize
                                ReDim Response(AlarmPageNameLen)

                                If frmMain.get_blnModbusRTU Then
                                    EnMsgErr = frmMain.MB_RTU_ReadAndWriteHoldingRegisters(bp.deviceBusAddress, Me.boardParameter(Me.ALARMWriteStartingAddress), _
                                        Me.boardParameter(Me.ALARMQuantitytoWrite), writeRegisters, Me.boardParameter(Me.ALARMReadStartingAddress), _
                                        Me.boardParameter(Me.ALARMQuantitytoRead), Response)
                                Else
                                    EnMsgErr = ModbusTcpSock.ReadAndWriteHoldingRegisters(bp.deviceBusAddress, Me.boardParameter(Me.ALARMWriteStartingAddress), _
                                        Me.boardParameter(Me.ALARMQuantitytoWrite), writeRegisters, Me.boardParameter(Me.ALARMReadStartingAddress), _
                                        Me.boardParameter(Me.ALARMQuantitytoRead), Response)
                                End If

                                Dim strTemp As String = ""
                                If (EnMsgErr = EnumMessageErrors.R_ERROR_NONE) Then


                                    strBoardAlarmDescription = Me.readText(Response, 0, Me.boardParameter(Me.ALARMQuantitytoRead))
                                Else
                                    LibErrorLogToDiskNet2.Log("Modbus_Request_Alarm_Des - Richiesta Indice Allarme. i32AlarmIndex=<" & alarmIndex.ToString & ">  Non riuscita.", False)

                                    Return EnumMessageErrors.R_ERROR_GENERIC

                                End If

                            End If
                            ' Whatever text was read, an empty one included, is cached for the
                            ' rest of the run.
                            Me.Dict_Alarm_Config_Des.Add(alarmIndex, strBoardAlarmDescription)

                        End If



                    End If




                End If

            Else
                ' File-first path: the alarm file's text when it has the index, else a text read
                ' from the board at ALARMReadStartingAddress. Nothing is cached on this path, so
                ' an index missing from the file is asked from the board each time.
                If bp.alarmDescription.ContainsKey(alarmIndex) Then
                    strBoardAlarmDescription = bp.alarmDescription(alarmIndex)
                Else
                    writeRegisters(0) = alarmIndex
                    ReadNumberOfRegisters = Me.boardParameter(Me.ALARMQuantitytoRead)
                    AlarmPageNameLen = (ReadNumberOfRegisters * 2) + bp.offSet + crcSize
                    ReDim Response(AlarmPageNameLen)

                    If frmMain.get_blnModbusRTU Then
                        EnMsgErr = frmMain.MB_RTU_ReadAndWriteHoldingRegisters(bp.deviceBusAddress, Me.boardParameter(Me.ALARMWriteStartingAddress), _
                                Me.boardParameter(Me.ALARMQuantitytoWrite), writeRegisters, _
                                Me.boardParameter(Me.ALARMReadStartingAddress), Me.boardParameter(Me.ALARMQuantitytoRead), Response)
                    Else
                        EnMsgErr = ModbusTcpSock.ReadAndWriteHoldingRegisters(bp.deviceBusAddress, Me.boardParameter(Me.ALARMWriteStartingAddress), _
                                Me.boardParameter(Me.ALARMQuantitytoWrite), writeRegisters, _
                                Me.boardParameter(Me.ALARMReadStartingAddress), Me.boardParameter(Me.ALARMQuantitytoRead), Response)

                    End If

                    Dim strTemp As String = ""
                    If (EnMsgErr = EnumMessageErrors.R_ERROR_NONE) Then

                        strBoardAlarmDescription = Me.readText(Response, 0, Me.boardParameter(Me.ALARMQuantitytoRead))
                    Else
                        LibErrorLogToDiskNet2.Log("Modbus_Request_Alarm_Des - Richiesta Indice Allarme. i32AlarmIndex=<" & alarmIndex.ToString & ">  Non riuscita.", False)

                        Return EnumMessageErrors.R_ERROR_GENERIC

                    End If

                End If
            End If


        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- Modbus_Request_Alarm_Des - ", True)

            Return EnumMessageErrors.R_ERROR_GENERIC
        End Try

        Return EnumMessageErrors.R_ERROR_NONE
    End Function

    ''' <summary>
    ''' Appends one field's text and a tab to archToFile. BOOL_01 and BOOL_02 give bit strings;
    ''' otherwise 2- or 4-byte numbers, signed or not, are divided by scale, rounded to round
    ''' decimals and followed by the unit. Each type's top value is shown as " - ". Another size
    ''' with another format appends nothing, not even the tab; an exception is logged and leaves
    ''' archToFile as it was.
    ''' </summary>
    Public Sub convertNumber(ByVal logDef As LogsCodeInformation, ByVal response() As Byte, ByVal responseIndex As Integer, ByRef archToFile As String, _
                              ByVal i16RecordDataFormat As Short)
        Try

            Dim strTemp As String
            Dim formatted As String

            ' Bits are listed lowest first, one character each: 16 of them, or round when it is
            ' between 1 and 15. Value 5 with round 4 gives 1010.
            If logDef.format = "BOOL_01" Then
                Dim valoreLetto As UInt16 = MyConverter_ToUInt16(response, responseIndex, i16RecordDataFormat)
                ' Assegniamo una variabile temporanea che
                ' verrà assegnata alla risposta.
                Dim max_i_bit As Integer = 16

                If logDef.round > 0 Then
                    If logDef.round < max_i_bit Then
                        max_i_bit = logDef.round
                    End If
                End If

                strTemp = String.Empty

                Dim mask As UInt32 = &H1
                Dim i As Integer

                For i = 1 To max_i_bit
                    If (valoreLetto And mask) = 0 Then
                        strTemp = strTemp & "0"
                    Else
                        strTemp = strTemp & "1"
                    End If
                    mask = mask << 1
                Next

                archToFile = archToFile & strTemp & vbTab

            ElseIf logDef.format = "BOOL_02" Then
                ' The same for 32 bits, with round taking effect between 1 and 31.
                Dim valoreLetto As UInt32 = MyConverter_ToUInt32(response, responseIndex, i16RecordDataFormat)
                ' Assegniamo una variabile temporanea che
                ' verrà assegnata alla risposta.
                Dim max_i_bit As Integer = 32

                If logDef.round > 0 Then
                    If logDef.round < max_i_bit Then
                        max_i_bit = logDef.round
                    End If
                End If

                strTemp = String.Empty

                Dim mask As UInt32 = &H1
                Dim i As Integer
                For i = 1 To max_i_bit
                    If (valoreLetto And mask) = 0 Then
                        strTemp = strTemp & "0"
                    Else
                        strTemp = strTemp & "1"
                    End If
                    mask = mask << 1
                Next

                archToFile = archToFile & strTemp & vbTab

            ElseIf logDef.sizeByte = 2 Then

                ' Signed 2-byte: every value below 32767 is shown, negatives included; 32767
                ' itself shows " - ".
                If (logDef.sign) Then
                    Dim valoreLetto As Short = MyConverter_ToInt16(response, responseIndex, i16RecordDataFormat)

                    ' Raw 1234 with scale 10 and round 1 gives 123.4, then a space and the unit.
                    ' Midpoints go to the even digit, so 2.25 with one decimal gives 2.2;
                    ' FormatNumber then prints with round decimals, no grouping and no
                    ' parentheses, in the current culture's format.
                    If valoreLetto < &H7FFF Then
                        Dim doubleValue As Double
                        doubleValue = valoreLetto / logDef.scale
                        doubleValue = Math.Round(doubleValue, logDef.round, MidpointRounding.ToEven)

                        formatted = FormatNumber(doubleValue, logDef.round, TriState.UseDefault, TriState.False, TriState.False)

                        archToFile = archToFile & formatted & " " & logDef.unitMeasure & vbTab
                    Else
                        archToFile = archToFile & " - " & vbTab
                    End If

                Else

                    Dim valoreLetto As UInt16 = MyConverter_ToUInt16(response, responseIndex, i16RecordDataFormat)
                    ' Unsigned 2-byte: everything below 65535 is a value, and 65535 shows " - ".
                    If valoreLetto < &HFFFF Then
                        Dim doubleValue As Double
                        doubleValue = valoreLetto / logDef.scale
                        doubleValue = Math.Round(doubleValue, logDef.round, MidpointRounding.ToEven)

                        formatted = FormatNumber(doubleValue, logDef.round, TriState.UseDefault, TriState.False, TriState.False)
                        archToFile = archToFile & formatted & " " & logDef.unitMeasure & vbTab
                    Else
                        archToFile = archToFile & " - " & vbTab
                    End If
                End If

            ElseIf logDef.sizeByte = 4 Then

                ' The 4-byte branches follow the same rules, with Int32.MaxValue and
                ' UInt32.MaxValue as the values shown as " - ".
                If (logDef.sign) Then
                    Dim valoreLetto As Int32 = MyConverter_ToInt32(response, responseIndex, i16RecordDataFormat)

                    If valoreLetto < &H7FFFFFFF Then

                        Dim doubleValue As Double
                        doubleValue = valoreLetto / logDef.scale
                        doubleValue = Math.Round(doubleValue, logDef.round, MidpointRounding.ToEven)

                        formatted = FormatNumber(doubleValue, logDef.round, TriState.UseDefault, TriState.False, TriState.False)
                        archToFile = archToFile & formatted & " " & logDef.unitMeasure & vbTab

                    Else
                        archToFile = archToFile & " - " & vbTab
                    End If

                Else
                    Dim valoreLetto As UInt32 = MyConverter_ToUInt32(response, responseIndex, i16RecordDataFormat)
                    If valoreLetto < &HFFFFFFFFUI Then
                        Dim doubleValue As Double
                        doubleValue = valoreLetto / logDef.scale
                        doubleValue = Math.Round(doubleValue, logDef.round, MidpointRounding.ToEven)

                        formatted = FormatNumber(doubleValue, logDef.round, TriState.UseDefault, TriState.False, TriState.False)
                        archToFile = archToFile & formatted & " " & logDef.unitMeasure & vbTab

                    Else
                        archToFile = archToFile & " - " & vbTab
                    End If
                End If
            End If

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - " & Reflection.MethodBase.GetCurrentMethod.Name & " - general. logDef.sizeByte=[" & logDef.sizeByte.ToString & "] ", True)
        End Try
    End Sub

    ''' <summary>
    '''     Converte ed ottiene la stringa caratteristica dei
    '''     dati tipo <c>Board Status</c> secondo le specifiche indicate
    '''     dalla lista <c>Coding Vers. 6.xlsx</c>.
    ''' </summary>
    ''' <param name="by_RecVal1">Primo byte della porzione di buffer da considerare.</param>
    ''' <param name="by_RecVal2">Secondo byte della porzione di buffer da considerare.</param>
    ''' <returns>Restituisce la stringa contenente lo stato della scheda.</returns>
    ''' <remarks>Nessun riferimento a variabili/informazioni intere.</remarks>
    Public Function convertBoardStatus(ByVal by_RecVal1 As Byte, ByVal by_RecVal2 As Byte, _
                                       ByVal i16RecordDataFormat As Short) As String
        Dim result As String = String.Empty
        Try

            Dim byte1 As Byte
            Dim byte2 As Byte

            ' Both branches take the bytes as passed, so the format does not change the result;
            ' byte1 is the word's low byte as Download_Board_History passes it.
            If i16RecordDataFormat = 1 Then
                byte1 = by_RecVal1
                byte2 = by_RecVal2
            Else
                byte1 = by_RecVal1
                byte2 = by_RecVal2
            End If

            Dim statusCode As Integer


            ' BoardStatus
            statusCode = byte1 And &H7
            ' Layout: byte1 bits 0-2 board mode, bits 3-5 engine state, bits 6-7 generator; byte2
            ' bits 0-1 mains and bits 2-6 five inputs, nine tab-separated columns in all. byte1
            ' &H52 gives the entries whose default texts are 2-AUTO, 2-Running and 1-Present out
            ' of thresholds. Mode values 5 to 7 are shown as their number, engine values 6 and 7
            ' as ERROR.
            Select Case (statusCode)
                Case 0
                    result = frmMain.MsgRetrieve("frmMain.BoardStatus_0", "0-OFF")
                Case 1
                    result = frmMain.MsgRetrieve("frmMain.BoardStatus_1", "1-MAN")
                Case 2
                    result = frmMain.MsgRetrieve("frmMain.BoardStatus_2", "2-AUTO")
                Case 3
                    result = frmMain.MsgRetrieve("frmMain.BoardStatus_3", "3-TEST")
                Case 4
                    result = frmMain.MsgRetrieve("frmMain.BoardStatus_4", "4-REMOTE START")
                Case Else
                    result = CStr(statusCode)
            End Select

            ' EngineStatus
            result = result & vbTab
            statusCode = (byte1 >> 3) And &H7
            Select Case (statusCode)
                Case 0
                    result = result & frmMain.MsgRetrieve("frmMain.EngineStatus_0", "0-Stopped")
                Case 1
                    result = result & frmMain.MsgRetrieve("frmMain.EngineStatus_1", "1-Crank")
                Case 2
                    result = result & frmMain.MsgRetrieve("frmMain.EngineStatus_2", "2-Running")
                Case 3
                    result = result & frmMain.MsgRetrieve("frmMain.EngineStatus_3", "3-Cooling cycle")
                Case 4
                    result = result & frmMain.MsgRetrieve("frmMain.EngineStatus_4", "4-Stop cycle")
                Case 5
                    result = result & frmMain.MsgRetrieve("frmMain.EngineStatus_5", "5-Idle speed")
                Case Else
                    result = result & "ERROR"
            End Select

            ' GenStatus
            result = result & vbTab
            ' Generator values 2 and 3 both give the text for present.
            statusCode = (byte1 >> 6) And &H3
            Select Case (statusCode)
                Case 0
                    result = result & frmMain.MsgRetrieve("frmMain.GenStatus_0", "0-Absent")
                Case 1
                    result = result & frmMain.MsgRetrieve("frmMain.GenStatus_1", "1-Present out of thresholds")
                Case Else
                    result = result & frmMain.MsgRetrieve("frmMain.GenStatus_2", "2-Present")
            End Select

            ' MainStatus
            result = result & vbTab
            ' Mains values 2 and 3 both give the text for present.
            statusCode = byte2 And &H3
            Select Case (statusCode)
                Case 0
                    result = result & frmMain.MsgRetrieve("frmMain.MainStatus_0", "0-Absent")
                Case 1
                    result = result & frmMain.MsgRetrieve("frmMain.MainStatus_1", "1-Present out of thresholds")
                Case Else
                    result = result & frmMain.MsgRetrieve("frmMain.MainStatus_2", "2-Present")
            End Select

            ' InputStatus
            result = result & vbTab
            Dim bitByte2 As BitArray = New BitArray(CType(byte2, Integer))

            ' Each input is shown as 0 or 1. The last has no tab after it, and the caller adds the
            ' tab that ends the field.
            result = result & CStr(CInt((byte2 >> 2) And &H1)) & vbTab
            result = result & CStr(CInt((byte2 >> 3) And &H1)) & vbTab
            result = result & CStr(CInt((byte2 >> 4) And &H1)) & vbTab
            result = result & CStr(CInt((byte2 >> 5) And &H1)) & vbTab
            result = result & CStr(CInt((byte2 >> 6) And &H1))

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- convertBoardStatus - ", True)
        End Try

        Return result
    End Function

    ''' <summary>
    '''     Converte ed ottiene la stringa caratteristica dei
    '''     dati tipo <c>Board Status</c> secondo le specifiche indicate
    '''     dalla lista <c>Coding Vers. 6.xlsx</c>.
    ''' </summary>
    ''' <param name="by_RecVal1">Primo byte della porzione di buffer da considerare.</param>
    ''' <param name="by_RecVal2">Secondo byte della porzione di buffer da considerare.</param>
    ''' <returns>Restituisce la stringa contenente lo stato della scheda.</returns>
    ''' <remarks>Nessun riferimento a variabili/informazioni intere.</remarks>
    Public Function convertBoardStatus_MC(ByVal by_RecVal1 As Byte, ByVal by_RecVal2 As Byte, _
                                          ByVal i16RecordDataFormat As Short) As String
        Dim result As String = String.Empty
        Try

            Dim byte1 As Byte
            Dim byte2 As Byte

            ' As in convertBoardStatus, both branches take the bytes as passed.
            If i16RecordDataFormat = 1 Then
                byte1 = by_RecVal1
                byte2 = by_RecVal2
            Else
                byte1 = by_RecVal1
                byte2 = by_RecVal2
            End If

            Dim statusCode As Integer


            ' BoardStatus
            statusCode = byte1 And &H7
            Select Case (statusCode)
                Case 0
                    result = frmMain.MsgRetrieve("frmMain.BoardStatus_0", "0-OFF")
                Case 1
                    result = frmMain.MsgRetrieve("frmMain.BoardStatus_1", "1-MAN")
                Case 2
                    result = frmMain.MsgRetrieve("frmMain.BoardStatus_2", "2-AUTO")
                Case 3
                    result = frmMain.MsgRetrieve("frmMain.BoardStatus_3", "3-TEST")
                Case 4
                    result = frmMain.MsgRetrieve("frmMain.BoardStatus_4", "4-REMOTE START")
                Case Else
                    result = CStr(statusCode)
            End Select

            ' LoadStatus
            result = result & vbTab
            ' MC layout: byte1 bits 0-2 board mode and bit 5 load; byte2 bits 0-1 mains, bits 2-4
            ' three inputs and bit 5 one output, seven columns in all.
            If (byte1 And &H20) = 0 Then
                result = result & frmMain.MsgRetrieve("frmMain.LoadStatus_0", "0-Absent")
            Else
                result = result & frmMain.MsgRetrieve("frmMain.LoadStatus_1", "1-Present")
            End If

            ' MainStatus
            result = result & vbTab
            statusCode = byte2 And &H3
            Select Case (statusCode)
                Case 0
                    result = result & frmMain.MsgRetrieve("frmMain.MainStatus_0", "0-Absent")
                Case 1
                    result = result & frmMain.MsgRetrieve("frmMain.MainStatus_1", "1-Present out of thresholds")
                Case Else
                    result = result & frmMain.MsgRetrieve("frmMain.MainStatus_2", "2-Present")
            End Select

            ' InputStatus
            result = result & vbTab
            Dim bitByte2 As BitArray = New BitArray(CType(byte2, Integer))

            result = result & CStr(CInt((byte2 >> 2) And &H1)) & vbTab
            result = result & CStr(CInt((byte2 >> 3) And &H1)) & vbTab
            result = result & CStr(CInt((byte2 >> 4) And &H1)) & vbTab

            ' OutputStatus
            result = result & CStr(CInt((byte2 >> 5) And &H1))

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- convertBoardStatus_MC - ", True)
        End Try

        Return result
    End Function


    ''' <summary>
    '''     Estrae porzione desiderata da un valore intero a 64 bit.
    ''' </summary>
    ''' <param name="int64Value">Valore di partenza.</param>
    ''' <param name="intStartBit">Indice del bit iniziale rispetto al LSB.</param>
    ''' <param name="intNumberOfBits">Numero di bit da copiare a partire dall'indirizzo specificato.</param>
    ''' <returns>Restituisce i bit richiesti messi insieme.</returns>
    ''' <remarks>Nessuna interazione con le variabili/informazioni della classe.</remarks>
    ''' <comment>Estrae porzione desiderata da un valore intero a 64 bit,
    '''          mascherando il risultato con ((2^intNumberOfBits) - 1).</comment>
    Private Function GetPart(ByVal int64Value As Int64, _
                             ByVal intStartBit As Integer, _
                             ByVal intNumberOfBits As Integer) As Int64

        ' Integer division by 2 to the power intStartBit shifts right, and the mask keeps
        ' intNumberOfBits bits: GetPart(&H1234, 4, 8) gives &H123 And &HFF, which is &H23.
        Dim lngRet As Int64

        ' Shiftiamo il valore "numerico" del numero di bit richiesto
        ' in modo tale che questo si posizioni al bit iniziale
        ' indicato.
        lngRet = int64Value \ (2 ^ intStartBit)
        ' Eseguiamo una maschera "AND" per isolare la parte interessante
        ' richiesta.
        lngRet = lngRet And (CType((2 ^ intNumberOfBits), Int64) - 1)

        Return lngRet

    End Function

    ''' <summary>
    ''' Each register holds two characters, low byte first: &amp;H4241 reads "AB"; a zero byte (the
    ''' padding of a text of odd length) adds nothing. Reading stops at the first zero register or the
    ''' end of the array, after NumRegister registers from index i32_Spiaz. Chr maps bytes above
    ''' 127 through the current ANSI code page.
    ''' </summary>
    Public Function readText(ByVal p_lngWords() As Integer, ByVal i32_Spiaz As Integer, ByVal NumRegister As Integer) As String
        Dim i32_Idx As Integer
        Dim s_carR As String
        Dim s_carL As String
        Dim s_testo As String = String.Empty

        If p_lngWords.Length > 0 Then
            Dim upValue As Integer = p_lngWords.Length - 1

            For i32_Idx = i32_Spiaz To i32_Spiaz + NumRegister - 1
                If i32_Idx > upValue Then Exit For
                If p_lngWords(i32_Idx) = 0 Then Exit For
                s_carL = Chr(p_lngWords(i32_Idx) \ 256)
                s_carR = Chr(p_lngWords(i32_Idx) Mod 256)
                s_testo = s_testo & (s_carR & s_carL).Replace(Chr(0), "")
            Next
        End If

        Return s_testo
    End Function

    ''' <summary>
    ''' Unpacks a 32-bit timestamp by bit fields: 26-31 years after 2000, 22-25 month, 17-21 day,
    ''' 12-16 hour, 6-11 minute, 0-5 second. Month and day are added less one, so a zero month or
    ''' day steps back one unit. DateAdd parses the base date text with the current culture, where
    ''' its day and month are both 01, and the result is written in the current culture's format.
    ''' </summary>
    Public Function datetimeSTR(ByVal response() As Byte, ByVal responseIndex As Integer, ByVal i16RecordDatFormat As Short) As String

        Dim dvalue As UInt32
        dvalue = MyConverter_ToUInt32(response, responseIndex, i16RecordDatFormat)
        Dim dataTime As DateTime
        dataTime = DateAdd("yyyy", GetPart(dvalue, 26, 6), "01/01/2000")
        dataTime = DateAdd("m", GetPart(dvalue, 22, 4) - 1, dataTime)
        dataTime = DateAdd("d", GetPart(dvalue, 17, 5) - 1, dataTime)
        dataTime = DateAdd("h", GetPart(dvalue, 12, 5), dataTime)
        dataTime = DateAdd("n", GetPart(dvalue, 6, 6), dataTime)
        dataTime = DateAdd("s", GetPart(dvalue, 0, 6), dataTime)

        Return dataTime.ToString
    End Function

    ''' <summary>
    ''' Reads four bytes at the index. Format 1 takes them in order; any other format swaps the two
    ''' 2-byte halves. Bytes 01 02 03 04 give &amp;H04030201 with format 1 and &amp;H02010403
    ''' otherwise. An index too near the end throws inside; the error is logged and 0 returned.
    ''' </summary>
    Public Function MyConverter_ToUInt32(ByRef byArray() As Byte, ByVal i32StartIndex As Integer,
                                         ByVal i16Format As Short) As UInt32
        Dim uRV As UInt32 = 0

        Try

            ' Five items, since the bound is the top index; only the first four are read.
            Dim bytConvSupp(4) As Byte

            If i16Format = 1 Then
                bytConvSupp(0) = byArray(i32StartIndex + 0)
                bytConvSupp(1) = byArray(i32StartIndex + 1)
                bytConvSupp(2) = byArray(i32StartIndex + 2)
                bytConvSupp(3) = byArray(i32StartIndex + 3)
            Else
                bytConvSupp(0) = byArray(i32StartIndex + 2)
                bytConvSupp(1) = byArray(i32StartIndex + 3)
                bytConvSupp(2) = byArray(i32StartIndex + 0)
                bytConvSupp(3) = byArray(i32StartIndex + 1)
            End If

            uRV = BitConverter.ToUInt32(bytConvSupp, 0)

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- MyConverter_ToUInt32 - ", True)
        End Try

        Return uRV
    End Function

    ''' <summary>
    '''     Converte un numero Int32 da buffer byte secondo formattazione desiderata.
    ''' </summary>
    ''' <param name="byArray">Buffer byte in ingresso.</param>
    ''' <param name="i32StartIndex">Indice buffer di partenza.</param>
    ''' <param name="i16Format">Formattazione desiderata.</param>
    ''' <returns>Numero int32 convertito.</returns>
    ''' <remarks></remarks>
    Public Function MyConverter_ToInt32(ByRef byArray() As Byte, ByVal i32StartIndex As Integer, _
                                        ByVal i16Format As Short) As Int32
        ' Same byte order rules as MyConverter_ToUInt32, read as a signed value; an out-of-range
        ' index is logged and gives 0.
        Dim retValue As Int32 = 0

        Try

            Dim bytConvSupp(4) As Byte

            If i16Format = 1 Then
                bytConvSupp(0) = byArray(i32StartIndex + 0)
                bytConvSupp(1) = byArray(i32StartIndex + 1)
                bytConvSupp(2) = byArray(i32StartIndex + 2)
                bytConvSupp(3) = byArray(i32StartIndex + 3)
            Else
                bytConvSupp(0) = byArray(i32StartIndex + 2)
                bytConvSupp(1) = byArray(i32StartIndex + 3)
                bytConvSupp(2) = byArray(i32StartIndex + 0)
                bytConvSupp(3) = byArray(i32StartIndex + 1)
            End If

            retValue = BitConverter.ToInt32(bytConvSupp, 0)

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- MyConverter_ToInt32 - ", True)
        End Try

        Return retValue
    End Function

    ''' <summary>
    '''     Conversione dell'elemento al riferimento desiderato.
    ''' </summary>
    ''' <param name="byArray">Riferimento all'evento appena scaricato ricevuto dalla scheda.</param>
    ''' <param name="i32StartIndex">Indice corrente in cui inizia il dato all'interno
    '''     di <paramref name="byArray"/>.</param>
    ''' <param name="i16Format">Formato del dispositivo per sapere se il dato va invertito
    '''         o letto diversamente.</param>
    ''' <returns>Restituisce il tipo di dato convertito in formato <c>UInt16</c>.</returns>
    ''' <remarks>Non vi sono riferimenti ad informazioni/variabili presenti sulle pagine.</remarks>
    Public Function MyConverter_ToUInt16(ByRef byArray() As Byte, ByVal i32StartIndex As Integer, _
                                         ByVal i16Format As Short) As UInt16
        ' Both formats read the two bytes in order, low byte first: bytes 34 12 give &H1234. An
        ' out-of-range index is logged and gives 0.
        Dim uRV As UInt16 = 0

        Try

            Dim bytConvSupp(2) As Byte

            If i16Format = 1 Then
                bytConvSupp(0) = byArray(i32StartIndex + 0)
                bytConvSupp(1) = byArray(i32StartIndex + 1)
            Else
                bytConvSupp(0) = byArray(i32StartIndex + 0)
                bytConvSupp(1) = byArray(i32StartIndex + 1)
            End If

            uRV = BitConverter.ToUInt16(bytConvSupp, 0)
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- MyConverter_ToUInt16 - ", True)
        End Try

        Return uRV

    End Function


    ''' <summary>
    '''     Converte un numero Int16 da buffer byte secondo formattazione desiderata.
    ''' </summary>
    ''' <param name="byArray">Buffer byte in ingresso.</param>
    ''' <param name="i32StartIndex">Indice buffer di partenza.</param>
    ''' <param name="i16Format">Formattazione desiderata.</param>
    ''' <returns>Numero int16 convertito.</returns>
    ''' <remarks></remarks>
    Public Function MyConverter_ToInt16(ByRef byArray() As Byte, ByVal i32StartIndex As Integer, _
                                        ByVal i16Format As Short) As Int16
        ' Same as MyConverter_ToUInt16 but signed: bytes FF FF give -1.
        Dim retValue As Int16 = 0

        Try

            Dim bytConvSupp(2) As Byte

            If i16Format = 1 Then
                bytConvSupp(0) = byArray(i32StartIndex + 0)
                bytConvSupp(1) = byArray(i32StartIndex + 1)
            Else
                bytConvSupp(0) = byArray(i32StartIndex + 0)
                bytConvSupp(1) = byArray(i32StartIndex + 1)
            End If

            retValue = BitConverter.ToInt16(bytConvSupp, 0)

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- MyConverter_ToInt16 - ", True)
        End Try

        Return retValue
    End Function

    ''' <summary>
    '''     Carica le informazioni per la preparazione e la visualizzazione
    '''     del file di descrizione da utilizzare con le codifiche della scheda.
    ''' </summary>
    ''' <param name="fileToLoad">Significa il nome del file da caricare.
    '''     Viene usato questo riferimento per poter caricare
    '''     un file diverso rispetto ai costanti presenti: es. file allarmi,
    '''     file eventi, etc., etc..</param>
    ''' <param name="description"></param>
    ''' <returns>Ritorna quale errore si verifica in questa funzione.
    '''         In caso di nessun errore ritorna <c>R_ERROR_NONE</c>.
    ''' </returns>
    ''' <remarks></remarks>
    Private Function Load_Description(ByVal fileToLoad As String,
                                      ByRef description As Dictionary(Of Integer, String)) As EnumMessageErrors

        ' Fills description from a tab-separated file: column 0 is the numeric code, column
        ' frmMain.NumLang the text in the chosen language. Reading stops at the first line
        ' containing [CONFIG], and lines of three characters or fewer after trimming are skipped.
        ' A bad line, such as one missing the column or with a code already loaded, is logged and
        ' skipped without failing the load.
        Try

            Dim strFileName As String = fileToLoad
            Dim messageStr As String

            ' checkFile rewrites strFileName to the full path it found; a file found nowhere is
            ' shown to the user and reported as R_ERROR_GENERIC, which stops the run.
            If checkFile(strFileName) Then
                ' Verifichiamo che esiste il file e poi
                ' continuiamo con i dati dell'eventuale configurazione.

                Try

                    Dim fileReader As System.IO.StreamReader

                    Dim strLine As String

                    fileReader = New System.IO.StreamReader(strFileName)

                    ' Cicliamo fino ad EOF, il codice all'interno del ciclo
                    ' può anche uscire dal ciclo stesso raggiungendo dunque
                    ' l'EOF.

                    Dim goOut As Boolean = False

                    Do
                        ' Leggiamo il file.
                        strLine = fileReader.ReadLine()

                        ' Controlliamo che "strLine" non sia <c>Nothing</c>.
                        If (strLine) IsNot Nothing Then

                            Try
                                If strLine.Trim.Length > 3 Then

                                    ' The check comes after the length test; "[CONFIG]" is long
                                    ' enough to pass it.
                                    If strLine.Contains("[CONFIG]") Then goOut = True
                                    If goOut Then Exit Do

                                    ' "Tab-delimitated" string split.
                                    Dim strLineSplit() As String = Nothing
                                    strLineSplit = strLine.Split(vbTab)

                                    ' Se la linea letta contiene i dati su
                                    ' un elemento lo listiamo come voce di primo livello.
                                    Dim descString As String = strLineSplit(CType(frmMain.NumLang, Integer)).Trim

                                    ' A prefix of three digits and a dash is removed, so "012-Oil
                                    ' pressure" becomes "Oil pressure"; other texts are kept as
                                    ' they are.
                                    If descString.Length > 3 Then
                                        Dim numPrefix As String = descString.Substring(0, 3)
                                        If IsNumeric(numPrefix) And descString.Substring(3, 1) = "-" Then
                                            If Not descString.Length < 4 Then
                                                descString = descString.Substring(4)
                                            Else
                                                descString = String.Empty
                                            End If

                                        End If
                                    End If
                                    description.Add(CType(strLineSplit(0), Integer), descString)

                                End If
                            Catch ex As Exception
                                ' Scriviamo il messaggio di errore da ritornare.
                                messageStr = ex.Message & "- Load_Description: reading single line."
                                LibErrorLogToDiskNet2.Log(messageStr, False)
                            End Try
                        End If
                        ' Ripetiamo l'operazione fino ad un terminatore
                        ' di stringa.
                    Loop Until strLine Is Nothing
                    fileReader.Close()

                Catch ex As Exception
                    ' Scriviamo il messaggio di errore da ritornare.
                    messageStr = ex.Message
                    LibErrorLogToDiskNet2.Log(messageStr, False)

                    Return EnumMessageErrors.R_ERROR_GENERIC
                End Try
            Else
                Dim strNewLoadErr As String
                strNewLoadErr = frmMain.MsgRetrieve("HisView.DescriptionFileNotFound", "Description file not found")
                MsgBox("Load_Description - " & strNewLoadErr & ": [" & strFileName & "]")
                messageStr = "File <" & strFileName & "> Not Found."
                LibErrorLogToDiskNet2.Log(messageStr, False)

                Return EnumMessageErrors.R_ERROR_GENERIC

            End If

            ' Poiche' siamo arrivati fin qui ritorniamo
            ' con un segnalazione di buona fine.
            '
            Return EnumMessageErrors.R_ERROR_NONE

        Catch ex As Exception
            ' Scriviamo il messaggio di errore da ritornare.
            Dim messageStr As String = ex.Message & "- Load_Description - "
            LibErrorLogToDiskNet2.Log(messageStr, True)

            Return EnumMessageErrors.R_ERROR_GENERIC
        End Try

    End Function

    ''' <summary>
    '''     Carica la descrizione testuale associata alle colonne dell'archivio.
    ''' </summary>
    ''' <param name="fileName">Percorso e nome del file.</param>
    ''' <param name="colDescr">Collezione delle descrizioni.</param>
    ''' <returns>
    '''     Restituisce quale errore si verifica in questa funzione.
    '''     In caso di nessun errore restituisce <c>R_ERROR_NONE</c>.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function Load_LogDescription(ByVal fileName As String, _
                                               ByRef colDescr As Dictionary(Of Integer, String)) As EnumMessageErrors

        ' checkFile is an instance method, so this Shared method repeats its search: the Brd
        ' folder under the shared data folder first, then the program folder.
        Dim fileNamePath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

        Try
            fileNamePath = System.IO.Path.Combine(fileNamePath, "DalveRo\" & _
                Application.ProductName)

            fileNamePath = System.IO.Path.Combine(fileNamePath, "Brd")

            fileNamePath = System.IO.Path.Combine(fileNamePath, fileName)
            ' Each line's column 0 is a numeric code and column frmMain.NumLang its text. A code
            ' met again gets its text appended after a tab: two lines for code 7 with Volt and L1
            ' give Volt, a tab, L1. Any line that fails, blank lines included, makes the whole
            ' load return R_ERROR_GENERIC.
            If Not System.IO.File.Exists(fileNamePath) Then

                fileNamePath = System.IO.Path.Combine(Application.StartupPath, fileName)

            End If


            'Verifichiamo che il percorso del file di configurazione sia già presente
            If System.IO.File.Exists(fileNamePath) Then
                ' Impostiamo un campo vuoto per iniziare la lettura.
                Dim line As String = ""
                Dim fileReader As System.IO.StreamReader = Nothing

                Try
                    fileReader = New System.IO.StreamReader(fileNamePath)

                    ' Leggiamo il contenuto del file.
                    Do
                        line = fileReader.ReadLine()

                        If (Not line Is Nothing) Then


                            Dim strLineSplit() As String = Nothing
                            strLineSplit = line.Split(vbTab)

                            Dim keyNum As Integer = CType(strLineSplit(0), Integer)

                            If colDescr.ContainsKey(keyNum) Then

                                Dim valueString As String = colDescr(keyNum)
                                valueString = valueString & vbTab & strLineSplit(CType(frmMain.NumLang, Integer))
                                colDescr.Remove(keyNum)
                                colDescr.Add(keyNum, valueString)

                            Else
                                colDescr.Add(keyNum, strLineSplit(CType(frmMain.NumLang, Integer)))
                            End If


                        End If

                    Loop Until line Is Nothing

                    fileReader.Close()

                Catch ex As Exception

                    Dim messageStr As String = ex.Message & line
                    LibErrorLogToDiskNet2.Log(messageStr, False)
                    Return EnumMessageErrors.R_ERROR_GENERIC
                Finally
                    If Not fileReader Is Nothing Then fileReader.Close()
                End Try


            Else
                'file config non esiste attenzione 
                Dim message As String = "File <" & fileNamePath & _
                        "> Not Found."
                LibErrorLogToDiskNet2.Log(message, False)

                Dim strtmp As String
                strtmp = frmMain.MsgRetrieve("HisView.DescriptionFileNotFound", "Description file not found")
                MsgBox(strtmp & ": [" & fileNamePath & "]")

                Return EnumMessageErrors.R_ERROR_GENERIC

            End If

            Return EnumMessageErrors.R_ERROR_NONE

        Catch ex As Exception

            Dim messageStr As String = ex.Message & "- Load_LogDescription - "
            LibErrorLogToDiskNet2.Log(messageStr, True)

            Return EnumMessageErrors.R_ERROR_GENERIC
        End Try

    End Function

    ''' <summary>
    '''     Ricava la definizione del campo indicato dell'archivio.
    ''' </summary>
    ''' <param name="logDef">Oggetto finale nel quale andremo a memorizzare
    '''     le informazioni recuperate.</param>
    ''' <param name="logCode">Codice della colonna da cercare.</param>
    ''' <returns>Restituisce quale errore si verifica in questa funzione.
    '''     In caso di nessun errore ritorna <c>R_ERROR_NONE</c></returns>
    Public Function Load_LogDefinition(ByRef logDef As LogsCodeInformation, ByVal logCode As Integer) As EnumMessageErrors


        ' Exact code first. Otherwise the first row in the dictionary's enumeration whose toCodeID
        ' is a non-zero number and whose range codeID to toCodeID holds logCode is returned: for a
        ' row 200 to 215, code 207 gets the row whose codeID is 200. No match returns
        ' R_ERROR_GENERIC and leaves logDef as it was.
        Try

            ' Prima cerchiamo nella lista
            ' delle colonne senza range.
            If bp.historyLogs_CodeInformationList.ContainsKey(logCode) Then

                ' Assegnamo il record con il codice richiesto
                ' al valore di ritorno.
                logDef = bp.historyLogs_CodeInformationList(logCode)
                Return EnumMessageErrors.R_ERROR_NONE

            End If

            ' Poiche' la collezione non è ordinata non c'e'
            ' modo di accedere all'elemento richiesto in maniera
            ' diretta percio' si ispeziona sequenzialmente per
            ' trovare l'elemento richiesto.
            '
            ' Cosi' facendo e' possibile trovare l'elemento anche
            ' quando ha un intervallo.

            For Each enum_ As KeyValuePair(Of Integer, LogsCodeInformation) In bp.historyLogs_CodeInformationList

                ' Prendiamo il codice del record corrente dalla lista:
                ' il record puo' essere un record singolo oppure multiplo, una lista.
                Dim record As LogsCodeInformation = enum_.Value

                ' Cerchiamo un record multiplo, allora controlliamo che sia dentro
                ' l'intervallo.

                Dim recCodeTo As Integer = 0
                ' A toCodeID that is not a number, or is 0, marks a single-code row, which only
                ' the exact lookup above can return.
                If IsNumeric(record.toCodeID) Then
                    recCodeTo = CType(record.toCodeID, Integer)
                End If

                If recCodeTo <> 0 Then
                    If ((logCode <= CDbl(record.toCodeID)) And (logCode >= record.codeID)) Then

                        ' Ritorniamo l'elemento richiesto come risultato della funzione.
                        logDef = record
                        Return EnumMessageErrors.R_ERROR_NONE

                    End If

                End If


            Next

            Return EnumMessageErrors.R_ERROR_GENERIC

        Catch ex As Exception

            ' Scriviamo il messaggio di errore da ritornare.
            Dim messageStr As String
            messageStr = ex.Message & "- Load_LogDefinition - "
            LibErrorLogToDiskNet2.Log(messageStr, True)

            Return EnumMessageErrors.R_ERROR_GENERIC

        End Try

    End Function


    ''' <summary>
    '''     Legge la configurazione dell'archivio.
    ''' </summary>
    ''' <returns>
    '''     Restituisce quale errore si verifica in questa funzione.
    '''     In caso di nessun errore restituisce <c>R_ERROR_NONE</c>.
    ''' </returns>
    ''' <remarks>
    '''     In generale si suppone che funzioni in lettura generale dalla scheda.
    ''' </remarks>
    Private Function MB_Read_Archive_Configuration(ByVal writeRegistersValue As Integer) As EnumMessageErrors

        ' Selects an archive by writing writeRegistersValue + 1 to the CONF write registers and
        ' reads its description from the CONF read registers. bp.logStructure is replaced first,
        ' so a failed read leaves it at its defaults.
        bp.logStructure = New Struct_Logs

        ' Impostiamo il buffer di byte.
        Dim response(150) As Byte

        Dim strTemp As String

        Dim writeRegisters(1) As Integer

        Try
            writeRegisters(0) = writeRegistersValue + 1

            Me.EnMsgErr = MB_ReadAndWriteHoldingRegisters(bp.deviceBusAddress, _
                                        Me.boardParameter(CONFWriteStartingAddress), _
                                        Me.boardParameter(CONFQuantitytoWrite), _
                                        writeRegisters, _
                                        Me.boardParameter(CONFReadStartingAddress), _
                                        Me.boardParameter(CONFQuantitytoRead), _
                                        response)
            If Me.EnMsgErr = EnumMessageErrors.R_ERROR_NONE Then

                ' Impostiamo l'offset di partenza per iniziare
                ' a ricavare il dato.
                System.Array.Reverse(response)

                Dim h As Integer = response.Length - bp.offSet

                ' After the reversal, data register r, counting from 0, is read as Int16 at h - 2
                ' - 2r: record count is register 1, maximum count 2, record size in bytes 3,
                ' pretrigger flags 4, field count 10, and field codes from register 11, one per
                ' field. In TCP mode, with the 151-byte buffer and offSet 9, h is 142 and the
                ' count comes from indexes 138 and 139.
                bp.logStructure.countRecord = BitConverter.ToInt16(response, h - 4)
                bp.logStructure.maxRecord = BitConverter.ToInt16(response, h - 6)
                bp.logStructure.sizeRecord = BitConverter.ToInt16(response, h - 8)
                bp.logStructure.FlagPretrigger = BitConverter.ToInt16(response, h - 10)
                bp.logStructure.fieldNumb = BitConverter.ToInt16(response, h - 22)

                Dim offSetDevInf As Integer = h - 24

                ' A field count of 0 gives an empty code list; a download then turns each record
                ' into an empty row.
                ReDim bp.logStructure.logDefinition(bp.logStructure.fieldNumb - 1)

                strTemp = ""

                Dim i As Integer
                For i = 0 To bp.logStructure.fieldNumb - 1

                    ' In alcune versioni precedenti del firmware le codifiche si riferiscono
                    ' a "2 byte" più corte. Ciò verrà specificato nella descrizione 
                    ' del file di configurazione nella sezione [ARCH] attraverso la chiave
                    ' che assegna dove iniziare a leggere i tipi. Quindi e' possibile invece
                    ' che la struttura dati sia rimasta la stessa.

                    ' Leggiamo il tipo di dato relativo al record corrente.
                    bp.logStructure.logDefinition(i) = BitConverter.ToInt16(response, (offSetDevInf - i * 2))

                Next

            Else
                ' A negative acknowledge, Modbus exception 07, gets its own message about a
                ' write-protection password, other errors a general communication message. Both
                ' return the error, which ends the run.
                If Me.EnMsgErr = EnumMessageErrors.R_EXCEP_07_NEGATIVE_ACKNOLEDGE Then
                    Dim strtmp As String
                    strtmp = frmMain.MsgRetrieve("HisView.NAK_VerifyPwd", "Operation denied from board (NAK). Please verify if there is a write-protection password on the device.")
                    LibErrorLogToDiskNet2.Log(Reflection.MethodBase.GetCurrentMethod.Name & " - " & strtmp, False)
                    MsgBox(strtmp, MsgBoxStyle.Exclamation)
                    Return Me.EnMsgErr
                End If

                Dim strtmpMB As String
                strtmpMB = frmMain.MsgRetrieve("HisView.MB_Error_Resp", "Communication Modbus Error.")
                strtmpMB = strtmpMB & "(" & Me.EnMsgErr.ToString & ")"

                LibErrorLogToDiskNet2.Log("MB_Read_Archive_Configuration - MB_ReadAndWriteHoldingRegisters Error. " & "EnMsgErr=<" & Me.EnMsgErr.ToString & ">.", False)
                MsgBox(strtmpMB, MsgBoxStyle.Exclamation)
                Return Me.EnMsgErr
            End If


        Catch ex As Exception

            ' Scriviamo il messaggio di errore da ritornare.
            Dim messageStr As String = ex.Message
            LibErrorLogToDiskNet2.Log(messageStr, False)

            Return EnumMessageErrors.R_ERROR_GENERIC

        End Try


        Return EnumMessageErrors.R_ERROR_NONE

    End Function


    ''' <summary>
    '''     Eseguiamo la richiesta di lettura/scrittura dei registri
    '''     indicati.
    ''' </summary>
    ''' <param name="BusAddress">
    '''     Significa l'indirizzo della scheda da interrogare.
    ''' </param>
    ''' <param name="ReadFirstRegister">
    '''     Significa l'indirizzo iniziale del primo registro
    '''     del device da leggere nella richiesta.
    ''' </param>
    ''' <param name="ReadNumberOfRegisters">
    '''     Significa il numero dei registri contigui da leggere
    '''     del device nella richiesta.
    ''' </param>
    ''' <param name="Response">
    '''     Parametro di ritorno che contiene i dati richiesti.
    ''' </param>
    ''' <param name="Write_Words">
    '''     Registers to write.
    ''' </param>
    ''' <returns>Restituisce quale errore si verifica in questa funzione.
    '''     In caso di nessun errore restituisce <c>R_ERROR_NONE</c>.
    ''' </returns>
    ''' <remarks>Imposta <c>bp.offSet</c>.</remarks>
    Private Function MB_ReadAndWriteHoldingRegisters(ByVal BusAddress As Short, _
                                ByVal WriteFirstRegister As Short, _
                                ByVal WriteNumberOfRegisters As Short, _
                                ByRef Write_Words() As Integer, _
                                ByVal ReadFirstRegister As Short, _
                                ByVal ReadNumberOfRegisters As Short, _
                                ByRef Response() As Byte) As EnumMessageErrors

        ' Builds and sends one read/write request through frmMain's RTU helpers or ModbusTcpSock,
        ' and sets bp.offSet to the header bytes before the data in the reply: 3 for RTU (address,
        ' function, byte count) and 9 for TCP (7-byte MBAP header, function, byte count).
        ' Download_Board_History and MB_Read_Archive_Configuration decode with that value, so it
        ' must come from the same call that filled the buffer.
        Dim ModbusCmd As String

        If frmMain.get_blnModbusRTU Then

            ModbusCmd = frmMain.MB_RTU_MakeReadAndWriteHoldingRegisters _
                    (BusAddress, WriteFirstRegister, WriteNumberOfRegisters, _
                    Write_Words, ReadFirstRegister, ReadNumberOfRegisters)

            ' Inizializziamo l'offset per la pagina che andremo
            ' ad utilizzare.
            bp.offSet = 3

            Me.EnMsgErr = frmMain.MB_RTU_SendRequestModbus(ModbusCmd, Response)

        Else

            ModbusCmd = ModbusTcpSock.MakeReadAndWriteHoldingRegisters _
                    (BusAddress, WriteFirstRegister, WriteNumberOfRegisters, _
                     Write_Words, ReadFirstRegister, ReadNumberOfRegisters)

            ' Inizializziamo l'offset per la pagina che andremo
            ' ad utilizzare.
            bp.offSet = 9

            Me.EnMsgErr = ModbusTcpSock.SendRequestModbusTCP(ModbusCmd, Response)

        End If

        Return EnMsgErr

    End Function


    ''' <summary>
    '''     Retrieves the plant name.
    ''' </summary>
    ''' <returns>
    '''     Returns the encountered error.
    ''' </returns>
    Public Function MB_Request_Plant_Name(ByVal strBoardName As String) As EnumMessageErrors
        ' Reads the plant name into frmMain.txtBoardPlantName. It needs bp from a
        ' Board_History_Configurable run: before the first run bp is Nothing, the first access
        ' throws and the Catch returns R_ERROR_GENERIC. boardParameter is loaded from strBoardName
        ' only when bp.boardName is empty, and the bus address from the settings only when it is
        ' 0.
        Try

            If String.IsNullOrEmpty(bp.boardName) Then

                Dim boardName As String = strBoardName
                If Me.configurableBoardList.ContainsKey(boardName) Then
                    Me.boardParameter = Me.configurableBoardList(boardName)
                End If
            End If

            If bp.deviceBusAddress = 0 Then
                bp.deviceBusAddress = CType(MyAppSettings.Glob.KeyDev1_DeviceBusAddress, Short)
            End If

            If frmMain.get_blnModbusRTU = False Then

                Dim ipAddress As String = frmMain.txt_IPAddress.Text
                Dim tcpPort As Integer = CType(frmMain.txt_TcpPort.Text, Integer)

                ' A new socket with a 2000 timeout value replaces the one
                ' Board_History_Configurable built, and the pretrigger pass that follows uses it.
                ModbusTcpSock = New LibModbusTCP(ipAddress, tcpPort, 2000)

            End If

            Dim PlantNameRecord(300) As Integer

            ' Estraiamo infine il device in un valore temporaneo e la richiesta
            ' del nome impianto.
            If frmMain.get_blnModbusRTU Then
                EnMsgErr = frmMain.MB_RTU_ReadHoldingRegisters( _
                                    bp.deviceBusAddress, _
                                    Me.boardParameter(Me.PLANTReadStartingAddress), _
                                    CType(Me.boardParameter(Me.PLANTQuantitytoRead), _
                                          Short), PlantNameRecord)
            Else
                EnMsgErr = ModbusTcpSock.ReadHoldingRegisters( _
                                    bp.deviceBusAddress, _
                                    Me.boardParameter(Me.PLANTReadStartingAddress), _
                                    CType(Me.boardParameter(Me.PLANTQuantitytoRead), _
                                          Short), PlantNameRecord)

            End If


            If Me.EnMsgErr = EnumMessageErrors.R_ERROR_NONE Then
                ' The name is read from PLANTQuantitytoRead registers from register 0, two
                ' characters per register.
                frmMain.txtBoardPlantName.Text = Me.readText(PlantNameRecord, 0, Me.boardParameter(Me.PLANTQuantitytoRead))
            Else

                LibErrorLogToDiskNet2.Log("Modbus_Request_Plant_Name - Error reading modbus registers. " & "EnMsgErr=<" & Me.EnMsgErr.ToString & ">.", False)

                Return EnumMessageErrors.R_ERROR_GENERIC

            End If

        Catch ex As Exception

            LibErrorLogToDiskNet2.Log(ex.Message & "- Modbus_Request_Plant_Name - ", True)

            Return EnumMessageErrors.R_ERROR_GENERIC
        End Try

        Return EnumMessageErrors.R_ERROR_NONE

    End Function

    ''' <summary>
    ''' Loads the board sections from configurableBoard.ini, found by checkFile in the shared data
    ''' folder or beside the program. R_ERROR_GENERIC only means the file was not found; errors
    ''' inside Load_INI are logged there and not returned.
    ''' </summary>
    Public Function Init() As EnumMessageErrors
        ' Carichiamo il file di informazione sui codici delle
        ' schede in arrivo;
        Dim iniFileNameWithPath As String = iniFile
        If checkFile(iniFileNameWithPath) Then
            Load_INI(iniFileNameWithPath)
        Else

            LibErrorLogToDiskNet2.Log("File <" & iniFileNameWithPath & "> Not Found.", False)

            ' Impostiamo una segnalazione di errore.
            Return EnumMessageErrors.R_ERROR_GENERIC
        End If

        Return EnumMessageErrors.R_ERROR_NONE

    End Function

    ''' <summary>
    '''     Carica le informazioni per la preparazione e la visualizzazione
    '''     del file generale per le variabili dei vari tipi di device.
    ''' </summary>
    ''' <param name="fileName">
    '''     Significa il path + nome file da caricare.
    ''' </param>
    ''' <remarks>Informazioni su variabili membro della classe:
    ''' <para>Utilizza e riempie <c>Me.configurableBoardList</c>.</para>
    ''' </remarks>
    Public Sub Load_INI(ByVal fileName As String)

        ' Parses an INI-style file: lines starting with ";" are comments, "[name]" starts a
        ' section, and every other line is key=value with an integer value. A section's dictionary
        ' is stored when a different name starts and at the end of the file, so two consecutive
        ' sections with the same name are merged. "[B1]" followed by "ARCHQuantitytoRead=60"
        ' stores B1 with that key.
        Dim dictionary As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
        Dim boardNamelocal As String = String.Empty
        Dim strLinea As String = ""
        Dim strLineSplit() As String
        Dim messageStr As String
        Dim newboardName As String
        Try
            Using reader As System.IO.TextReader = System.IO.File.OpenText(fileName)

                ' Cicliamo fino ad EOF.
                Do While Not strLinea Is Nothing

                    ' At the end of the file ReadLine gives Nothing, which VB's = treats as equal
                    ' to an empty string, so Continue Do goes to the loop test, which then ends
                    ' the loop.
                    strLinea = reader.ReadLine()

                    ' Each line has its own Try: a bad line, such as one with no "=", a value that
                    ' is not an integer or a key already in the section, is logged and skipped.
                    Try

                        If strLinea = "" Then
                            Continue Do

                        ElseIf strLinea.Substring(0, 1) = ";" Then
                            ' Commento
                            Continue Do
                        ElseIf strLinea(0) = "[" And strLinea(strLinea.Length - 1) = "]" Then
                            ' The name is the text between the brackets; the Shared
                            ' boardConfigured gets a comma before each new name after the first.
                            newboardName = strLinea.Substring(1, strLinea.Length - 2)

                            If Not String.IsNullOrEmpty(boardNamelocal) And Not newboardName.Equals(boardNamelocal) Then
                                HistoryLogConfigurable.boardConfigured += ","
                                Me.configurableBoardList.Add(boardNamelocal, dictionary)
                                dictionary = New Dictionary(Of String, Integer)
                            End If
                            boardNamelocal = newboardName

                            HistoryLogConfigurable.boardConfigured += newboardName
                        Else
                            strLineSplit = strLinea.Split("="c)
                            dictionary.Add(strLineSplit(0), CType(strLineSplit(1), Integer))
                        End If

                    Catch ex As Exception
                        messageStr = ex.Message & "- Load_INI - Error reading line - " & "strLinea=[" & strLinea & "]"
                        LibErrorLogToDiskNet2.Log(messageStr, True)
                    End Try

                Loop
                ' The last section is stored after the loop; a name already stored throws here and
                ' the outer Catch logs it.
                Me.configurableBoardList.Add(boardNamelocal, dictionary)

                '  In questo modo potrei mantenere il concetto di scheda - display.
                reader.Close()

            End Using

        Catch ex As Exception
            messageStr = ex.Message & "- Load_INI - " & "boardName=[" & boardNamelocal & "] - " & _
                                              "strLinea=[" & strLinea & "]"

            LibErrorLogToDiskNet2.Log(messageStr, True)

        End Try

    End Sub

    ''' <summary>
    ''' Looks for fileName first in the Brd folder under a fixed subfolder of the common application
    ''' data folder named after the product, then in the program's folder. When found, fileName is
    ''' replaced through ByRef with the full path and True is returned; otherwise it is left as
    ''' given and False is returned.
    ''' </summary>
    Public Function checkFile(ByRef fileName As String) As Boolean

        Dim dir_root As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

        dir_root = System.IO.Path.Combine(dir_root, "DalveRo\" & _
            Application.ProductName)

        dir_root = System.IO.Path.Combine(dir_root, "Brd")

        dir_root = System.IO.Path.Combine(dir_root, fileName)
        If System.IO.File.Exists(dir_root) Then
            fileName = dir_root
            Return True
        Else
            dir_root = System.IO.Path.Combine(Application.StartupPath, fileName)

            If System.IO.File.Exists(dir_root) Then
                fileName = dir_root
                Return True
            Else
                Return False
            End If
        End If

    End Function
End Class
