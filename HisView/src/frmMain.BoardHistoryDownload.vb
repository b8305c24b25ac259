Imports System
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading
Imports VB = Microsoft.VisualBasic
Imports LibErrorLoggerNet2
Imports clsLanguages
Imports LibTcpNet
Imports MenuStrip = System.Windows.Forms.MenuStrip
Imports ToolBar = System.Windows.Forms.ToolBar

Partial Public Class frmMain
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Downloads the board history in four stages: events, fast analogs, slow analogs and
        ''' analogs on event. Each stage after the first runs only if the previous one ended without
        ''' a Modbus error, so the first error skips everything after it. New records are appended
        ''' to per-board files in the board folder, and every record read is also shown in its grid.
        ''' Returns True when every stage and the final re-read of the counts ended without a Modbus
        ''' error.
        ''' </summary>
        Public Function Modbus_Download_Board_History() As Boolean
            Dim a_lngWords(200) As Integer, a_lngWords_Prev(200) As Integer, a_lngWords_Prev1(200) As Integer, a_lngWords_Prev2(200) As Integer
            Dim p_iIth, p_iCntr As Integer
            Dim p_blnEventOnAnalog_Recorded, p_blnEventOnAnalog_Recorded1 As Boolean
            Dim p_i_N_Fast_Analog, p_i_N_Slow_Analog, p_i_N_Analog_On_Event, p_i_N_Events As Integer
            Dim p_lng_N_Total_Records As Integer
            Dim p_iRecordStep As Integer
            Dim p_blnDownload_Success As Boolean
            Dim p_iSlaveID As Short
            Dim p_strPassword As String
            Dim p_strPathBoardData As String
            Dim p_strFileNameEvents As String
            Dim p_strFileNameANalogFast As String
            Dim p_strFileNameANalogSlow As String
            Dim p_strFileNameANalogOnEvent As String
            Dim p_iCount_Dup_Ana_Fast As Integer
            Dim p_iCount_Dup_Ana_Slow As Integer
            Dim p_iCount_Dup_Ana_OnEvent As Integer
            Dim p_iCount_Dup_Event As Integer
            Dim isFirstDupRecord As Boolean
            Dim p_iRowData As Integer
            Dim p_iNumFields As Integer
            Const strSeparator As String = vbTab
            Dim sSplitChar As Char() = strSeparator.ToCharArray()
            Dim sSplitString() As String = Nothing
            Dim sSplitString1() As String = Nothing
            Dim iCount_DL_Record As Integer
            Dim iCount_New_Total As Integer
            Dim iCount_DL_Total As Integer
            Dim strMsg As String
            Dim p_lngTimestamp As Long
            Dim p_blnDup_ev_happened As Boolean
            Dim cntr As Integer
            Dim strRecTimestamp As String
            Dim strDevice As String
            Dim stringToSave As String
            Dim lngRecTimestamp As Long
            Dim shtDevice As Integer

            Dim p_bIsKnown As Boolean
            Dim p_sKeyFieldAddress As Short
            Dim p_iNumWords As Short
            Dim p_MsgErr As EnumMessageErrors

            p_blnDownload_Success = False

            Try

                Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_01")
                '
                ' Blank all console record fields
                '
                Call BlankRecordField()

                '
                '*** Set Slave ID
                '
                Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_02")
                ' A board address that does not convert to Short throws here. The outer handler
                ' logs it, and the function returns False before anything is sent to the board.
                p_iSlaveID = CType(Me.txtMBAddr.Text, Short)

                ' The blank password is passed to every write and record request below.
                p_strPassword = "" ' We initialize password to blank

                p_strPathBoardData = strPathBoardData

                Dim strDeviceName As String
                strDeviceName = Me.txtBoardType.Text & "_" & Me.txtIdCode.Text

                ' Path separators, spaces and hyphens become underscores, so board type and ID
                ' form a single folder name. Example: "AB 1/2" and "X-9" give "AB_1_2_X_9".
                strDeviceName = strDeviceName.Replace("/", "_")
                strDeviceName = strDeviceName.Replace("\", "_")
                strDeviceName = strDeviceName.Replace(" ", "_")
                strDeviceName = strDeviceName.Replace("-", "_")

                strBoardDirName = strDeviceName

                ' strBoardDirName and strBoardFolder are set before the folder is checked, and
                ' they stay set even if the download fails.
                p_strPathBoardData = Path.Combine(p_strPathBoardData, strDeviceName)

                '
                'Set the GLOBAL strBoardFolder
                '
                strBoardFolder = p_strPathBoardData

                '
                'here we retrieve the contents of DST's memory...
                'retrieve and parse the text, then save to disk
                'as defined in 4600's memory map.

                '
                'check to see if directory exists,
                'if not, then create it.
                '
                If Not Directory.Exists(p_strPathBoardData) Then
                    If byFlagDiagLev > 0 Then Call LibErrorLogToDiskNet2.Log("Directory for Data do not exist. Now i create the Data Folder.", False, "")
                    ' CreateDirectory also creates any missing parent folders of the data path.
                    System.IO.Directory.CreateDirectory(p_strPathBoardData)
                    Call LibErrorLogToDiskNet2.Log("Directory " & p_strPathBoardData & " created.", False, "")
                End If

                ' All four history files sit in the board folder, under names taken from the
                ' settings.
                p_strFileNameEvents = Path.Combine(p_strPathBoardData, MyAppSettings.Glob.KeyFileEvents)
                p_strFileNameANalogFast = Path.Combine(p_strPathBoardData, MyAppSettings.Glob.KeyFileAnalogFast)
                p_strFileNameANalogSlow = Path.Combine(p_strPathBoardData, MyAppSettings.Glob.KeyFileAnalogSlow)
                p_strFileNameANalogOnEvent = Path.Combine(p_strPathBoardData, MyAppSettings.Glob.KeyFileAnalogOnEvent)

                '
                ' Extract and save firmware release
                '
                Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_03")
                Call Save_Board_Firmware()

                ' Extract and save plant name
                Call Save_Board_PlantName()

                '
                ' *** Pause required
                '
                Thread.Sleep(250)

                '
                Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_04")

                '
                '*** Change language if possible
                '
                p_bIsKnown = False
                If IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4400 Or _
                       IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4600A Or _
                       IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4601 Or _
                       IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4601PX Or _
                       IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC100 Then
                    p_bIsKnown = True

                End If

                ' Known history types get two one-word writes to register &H14, first
                ' 10 and then 11. Other types skip both and carry on as if
                ' they had succeeded. A failure of the first write is reported as a connection
                ' error, and nothing is downloaded.
                If p_bIsKnown Then
                    a_lngWords(0) = 10
                    If blnModbusRTU Then
                        p_MsgErr = MB_RTU_WriteWithLogin(p_iSlaveID, p_strPassword, &H14, 1, _
                                                              a_lngWords)
                    Else ' If blnModbusTcp
                        p_MsgErr = WriteWithLogin(PublicModbusTcpSock, p_iSlaveID, _
                                                             p_strPassword, &H14, 1, _
                                                             a_lngWords)
                    End If
                Else
                    p_MsgErr = EnumMessageErrors.R_ERROR_NONE
                End If

                '
                Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_05")
                If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then
                    If p_bIsKnown Then

                        '*** Change language
                        a_lngWords(0) = 11
                        If blnModbusRTU Then
                            p_MsgErr = MB_RTU_WriteWithLogin(p_iSlaveID, p_strPassword, &H14, 1, _
                                                                  a_lngWords)
                        Else ' If blnModbusTcp
                            p_MsgErr = WriteWithLogin(PublicModbusTcpSock, p_iSlaveID, _
                                                                 p_strPassword, &H14, 1, _
                                                                 a_lngWords)
                        End If

                    Else

                        p_MsgErr = EnumMessageErrors.R_ERROR_NONE

                    End If

                    ' This value is replaced later by the final result in both the success and the
                    ' error branch.
                    If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then
                        '
                        ' Currently we do not check language
                        '
                        p_blnDownload_Success = True
                    End If
                    Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_06")

                    '**************************************************
                    '*** START read the number of records recorded ***
                    '**************************************************

                    '*** Read the number of records recorded.
                    'The record is composed by 4 fields.
                    'The first field is the number of Fast Analog to be downloaded.
                    'The secondfield is the number of Slow Analog to be downloaded.
                    'The third field is the number of On Event Analog to be downloaded.
                    'The fouth field is the number of Events to be downloaded.

                    strMsg = MsgRetrieve("frmMain.RecordTransfer", _
                                        "Record transfer ...")

                    ' Refresh repaints the control immediately, because this method keeps the
                    ' thread busy until the download ends; the count boxes and the progress bar
                    ' are refreshed for the same reason.
                    lblMessage.Text = strMsg

                    lblMessage.Refresh()

                    '*** Read the number of records recorded.

                    If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MP250 Then
                        ' Both layouts start at input register 201; only the reply length differs,
                        ' 13 words for MP250 and 4 for the other boards.
                        p_sKeyFieldAddress = 201     'at the moment the couont is read through modbys device where are configured the cyclical analogs 
                        p_iNumWords = 13
                    Else
                        p_sKeyFieldAddress = 201
                        p_iNumWords = 4
                    End If


                    '
                    ' *** Read the number of records recorded !!!!
                    '
                    If blnModbusRTU Then
                        p_MsgErr = MB_RTU_ReadInputRegisters(p_iSlaveID, p_sKeyFieldAddress, p_iNumWords, _
                                                             a_lngWords_Prev)
                    Else
                        p_MsgErr = PublicModbusTcpSock.ReadInputRegisters(p_iSlaveID, p_sKeyFieldAddress, p_iNumWords, _
                                                            a_lngWords_Prev)
                    End If


                    If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then

                        Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_07")

                        ' The MP250 reply has 13 words, with events in word 2, fast analogs in
                        ' word 5, slow analogs in word 8 and no on-event records. The other boards
                        ' return fast, slow, on-event and events in words 0 to 3. Example: 10, 20,
                        ' 3 and 7 give 40 records, which also becomes the progress maximum.
                        If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MP250 Then
                            p_i_N_Fast_Analog = a_lngWords_Prev(5)
                            p_i_N_Slow_Analog = a_lngWords_Prev(8)
                            p_i_N_Analog_On_Event = 0
                            p_i_N_Events = a_lngWords_Prev(2)
                        Else
                            p_i_N_Fast_Analog = a_lngWords_Prev(0)
                            p_i_N_Slow_Analog = a_lngWords_Prev(1)
                            p_i_N_Analog_On_Event = a_lngWords_Prev(2)
                            p_i_N_Events = a_lngWords_Prev(3)
                        End If
                        Me.txt_N_FastAnalog.Text = p_i_N_Fast_Analog.ToString
                        Me.txt_N_SlowAnalog.Text = p_i_N_Slow_Analog.ToString
                        Me.txt_N_AnalogOnEvent.Text = p_i_N_Analog_On_Event.ToString
                        Me.txt_N_Event.Text = p_i_N_Events.ToString

                        ' This total sets the progress maximum. Each stage adds one step per
                        ' record read and then jumps to the running sum of the counts, so a stage
                        ' that stops early still leaves the bar at its stage boundary.
                        p_lng_N_Total_Records = p_i_N_Fast_Analog + p_i_N_Slow_Analog + _
                                             p_i_N_Analog_On_Event + p_i_N_Events

                        Me.txt_N_TotalRecords.Text = p_lng_N_Total_Records.ToString

                        Me.txt_N_FastAnalog.Refresh()
                        Me.txt_N_SlowAnalog.Refresh()
                        Me.txt_N_AnalogOnEvent.Refresh()
                        Me.txt_N_Event.Refresh()
                        Me.txt_N_TotalRecords.Refresh()
                        Thread.Sleep(20)
                        p_iRecordStep = 0

                        '*** Set Progress ProgressBar
                        ProgressBarRecord.Maximum = p_lng_N_Total_Records
                        ProgressBarRecord.Value = 0
                        ProgressBarRecord.Visible = True
                        ProgressBarRecord.Refresh()

                        '************************************************
                        '*** STOP read the number of records recorded ***
                        '************************************************

                        p_iCount_Dup_Ana_Fast = 0
                        p_iCount_Dup_Ana_Slow = 0
                        p_iCount_Dup_Ana_OnEvent = 0
                        p_iCount_Dup_Event = 0
                        p_blnDup_ev_happened = False

                        '*************************************************
                        '*** START download Events from board history ***
                        '*************************************************

                        '*** Here we extract the Events
                        isFirstDupRecord = True

                        Dim lngLast_N_Event_Stored As Long
                        Dim iLastEventStoredDevice As Integer
                        Dim lngLast_N_FastAnalog_Stored As Long
                        Dim lngLast_N_SlowAnalog_Stored As Long
                        Dim strLastEventSec As String
                        Dim iLastEventRecSec As Integer
                        Dim strEventStoredRecords(100) As String

                        ' The grid is emptied and hidden while rows are inserted one by one, then
                        ' shown again when the stage ends. A stage skipped after an error keeps
                        ' the rows from the previous download.
                        DataGrid_Events.SuspendLayout()
                        DataGrid_Events.Rows.Clear()
                        DataGrid_Events.Visible = False

                        p_iNumFields = DataGrid_Events.ColumnCount ' counts the number of field included in teh table of events
                        p_iRowData = 0

                        iCount_DL_Record = 0

                        '-----------------------------------------
                        '*** START if p_i_N_Events > 0 Then
                        '-----------------------------------------
                        Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_08")
                        ' With a zero count the local file is not read, nothing is saved, and both
                        ' counters end up showing "-".
                        If p_i_N_Events > 0 Then

                            ' Retrieving last EVENT record from local history file
                            strLastEventSec = String.Empty

                            ' Every record read in this stage is compared with the last timestamp
                            ' held in the local event file.
                            p_lngTimestamp = Retrieve_Last_TimeStamp(p_strFileNameEvents, strLastEventSec)
                            iLastEventRecSec = 0

                            If IsNumeric(strLastEventSec) = True Then
                                iLastEventRecSec = CType(strLastEventSec, Short)
                            End If

                            ' The array is sized to the record count plus one. p_iRowData never
                            ' exceeds the count, because at most one record is queued per index.
                            ReDim strEventStoredRecords(p_i_N_Events)

                            Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_09")
                            For p_iIth = (p_i_N_Events) To 1 Step -1

                                ' Events are requested by index from the event register block,
                                ' starting from the highest index and counting down to 1.
                                p_MsgErr = Modbus_Request_Record(p_iSlaveID, p_strPassword, _
                                  IdentiBoard.blnEveHoldingReg, _
                                  p_iIth, _
                                  IdentiBoard.sEveFirstReg, _
                                  IdentiBoard.sEveNRegs, _
                                  a_lngWords_Prev)

                                If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then

                                    If byFlagDiagLev > 0 Then
                                        For iCntr As Integer = 0 To IdentiBoard.sEveNRegs - 1
                                            Call LibErrorLogToDiskNet2.Log("          p_lngWords(" & iCntr.ToString & ")=<" & _
                                                             a_lngWords_Prev(iCntr).ToString & ">", _
                                                             False, "")
                                        Next
                                    End If

                                    ' From record to string
                                    stringToSave = ComposeEventString(a_lngWords_Prev)

                                    '*** Split the record
                                    sSplitString = stringToSave.Split(sSplitChar, p_iNumFields)

                                    '*** Test if Timestamp is numeric before open historical file.
                                    strRecTimestamp = sSplitString(0)
                                    ' A record whose first field is not numeric is dropped
                                    ' entirely: it is not saved, shown or counted, but the
                                    ' progress bar still advances.
                                    If IsNumeric(strRecTimestamp) Then

                                        lngRecTimestamp = CType(strRecTimestamp, Long)
                                        '*** look for Station Code
                                        strDevice = sSplitString(2)
                                        ' When the device field is not numeric, shtDevice keeps
                                        ' the value from the previous record.
                                        If IsNumeric(strDevice) Then
                                            shtDevice = CType(strDevice, Short)
                                        End If

                                        ' A record is counted as a duplicate and skipped when its
                                        ' timestamp is newer than the last one kept in this pass
                                        ' (once one has been kept), or equal to it with the same
                                        ' device code. Skipped records are not saved, not shown
                                        ' and not counted as downloaded.
                                        If (lngLast_N_Event_Stored > 0 And lngRecTimestamp > lngLast_N_Event_Stored) Or _
                                            (lngRecTimestamp = lngLast_N_Event_Stored And iLastEventStoredDevice = shtDevice) Then
                                            ' This condition test the timestamp bewteen the actual record and the first record of the file. If actual is less than first record timestamp, the recordis not saved on the local file and not more analyzed
                                            p_iCount_Dup_Event = p_iCount_Dup_Event + 1
                                            If byFlagDiagLev > 0 Then
                                                strMsg = "Download_History - Archivio eventi. Record duplicato" & _
                                                   " : RecordIndex=<" & p_iIth.ToString & ">"
                                                Call LibErrorLogToDiskNet2.Log(strMsg, False, "")
                                            End If
                                        Else
                                            ' Only records newer than the last timestamp in the
                                            ' local file are queued for saving. Example: if 1000
                                            ' is the file's last timestamp, a record stamped 1005
                                            ' is queued and one stamped 998 is not.
                                            If lngRecTimestamp > p_lngTimestamp Then
                                                '*** This condition verifies the timestamp bewteen the actual record and the last record of the file. If actual is greater than last record timestamp, the record is saved on the local file.
                                                strEventStoredRecords(p_iRowData) = stringToSave
                                                p_iRowData = p_iRowData + 1
                                                Me.txt_N_Event_New.Text = p_iRowData.ToString

                                                lngLast_N_Event_Stored = lngRecTimestamp
                                                iLastEventStoredDevice = shtDevice
                                            Else
                                                ' With "only new" selected, the first record that is
                                                ' not newer than the file ends this stage, and that
                                                ' record is neither counted nor shown. Otherwise
                                                ' older records are still shown and counted as
                                                ' downloaded, but they are not saved.
                                                If Me.RB_Dn_Only_New.Checked Then
                                                    Exit For ' this for loop seems to work only if the record you are going to download is greater than the last record of the local file... it means OK because we save using the circular buffer and each time the pointer is positioned to the first record ( 1 ) that is the most recent on the file so only in this case the iteration function works well.
                                                End If
                                            End If

                                            iCount_DL_Record = iCount_DL_Record + 1
                                            Me.txt_N_Event_DL.Text = iCount_DL_Record.ToString

                                            '
                                            ' This string will be shown in the DataGrid
                                            '
                                            ReDim sSplitString1(p_iNumFields) ' allows to create a new array containing all the field of the event - in this way the new array could be inserted as a line in the GUI - the array has the dimension plus 1 bexcause we are going to add the ID field that cantains the record index
                                            Try
                                                ' Position 0 of the grid row holds the board record
                                                ' index, and field k of the record goes to position
                                                ' k + 1.
                                                sSplitString1(0) = p_iIth.ToString ' This is the ID of the reccord
                                                ' The split returns at most p_iNumFields parts, with
                                                ' the last part holding any remaining tabs. A record
                                                ' with fewer fields than columns fails here; the
                                                ' error is logged and the row is still inserted with
                                                ' the fields filled so far.
                                                For cntr = 0 To p_iNumFields - 1
                                                    sSplitString1(cntr + 1) = sSplitString(cntr)
                                                Next
                                            Catch ex As Exception
                                                Call LibErrorLogToDiskNet2.Log(ex.Message & "- " & _
                                                        "Modbus_Download_Board_History" & " - " & _
                                                        "split (i32App=" & cntr.ToString & ", " & _
                                                        "NumFields=" & p_iNumFields.ToString & ")", _
                                                    True, "")
                                            End Try
                                            ' Each row goes to the top, so after the loop the
                                            ' first record read sits at the bottom; the
                                            ' CurrentCell step that follows selects that last row.
                                            DataGrid_Events.Rows.Insert(0, sSplitString1) ' Adds a new row in the position 0
                                        End If
                                    End If
                                Else
                                    strMsg = MsgRetrieve("frmMain.ModbusError", "Modbus Error")
                                    MsgBox(strMsg & ": [" & p_MsgErr.ToString & "]")

                                    'exits the for iIth loop
                                    Exit For
                                End If

                                p_iRecordStep = p_iRecordStep + 1

                                '*** Set Progress ProgressBar
                                ProgressBarRecord.Value = p_iRecordStep
                                ProgressBarRecord.Refresh()
                                Thread.Sleep(10)
                            Next p_iIth

                            ' The save runs however the loop ended, so records queued before a
                            ' Modbus error or an early stop are still written. Only the first
                            ' p_iRowData entries of strEventStoredRecords are passed on.
                            Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_10")

                            '
                            ' Here we save all downloaded events
                            '
                            Call Save_and_Reverse_Records(p_strFileNameEvents, strEventStoredRecords, p_iRowData)
                        End If

                        '
                        ' Set visibility enabling
                        '
                        DataGrid_Events.Visible = True
                        DataGrid_Events.ResumeLayout()

                        '-----------------------------------------
                        '*** STOP if p_i_N_Events > 0 Then
                        '-----------------------------------------

                        If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then

                            Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_11")
                            'push the counters number to the gloval counter
                            iCount_New_Total = iCount_New_Total + p_iRowData
                            ' A zero count is shown as "-" rather than 0. Only stages that end
                            ' without a Modbus error add to the totals shown at the end.
                            If p_iRowData = 0 Then
                                Me.txt_N_Event_New.Text = "-"
                            End If

                            iCount_DL_Total = iCount_DL_Total + iCount_DL_Record
                            If iCount_DL_Record = 0 Then
                                Me.txt_N_Event_DL.Text = "-"
                            End If

                            '*** Set Progress ProgressBar
                            p_iRecordStep = p_i_N_Events
                            ' The bar is set to the event count whatever the loop reached, so the
                            ' fast stage starts counting from there.
                            ProgressBarRecord.Value = p_iRecordStep
                            ProgressBarRecord.Refresh()

                            '*************************************************
                            '*** STOP download Events from board history ***
                            '*************************************************

                            Try
                                '
                                ' *** Put DataGrid_Events in view
                                ' ***************************************
                                If DataGrid_Events.Rows.Count > 0 Then
                                    ' Column 1 is used because column 0 holds the record index.
                                    ' Selecting the last row scrolls it into view, and any failure
                                    ' is only logged.
                                    DataGrid_Events.CurrentCell = DataGrid_Events(1, DataGrid_Events.Rows.Count - 1)
                                End If
                            Catch ex As Exception
                                Call LibErrorLogToDiskNet2.Log( _
                                      ex.Message & _
                                      System.Reflection.MethodBase.GetCurrentMethod().Name & _
                                      " - DataGrid_Events Current cell.", True, "")
                            End Try

                            Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_12")
                            Call Thread.Sleep(50)

                            '**************************************************************
                            '*** START download Analog Fast from board history ***
                            '**************************************************************

                            '
                            '
                            ' Set parameters to read Analog Fast from history module
                            '
                            DataGrid_Analog_Fast.SuspendLayout()
                            DataGrid_Analog_Fast.Rows.Clear()
                            DataGrid_Analog_Fast.Visible = False

                            p_iNumFields = DataGrid_Analog_Fast.ColumnCount
                            p_iRowData = 0

                            iCount_DL_Record = 0

                            '-----------------------------------------
                            '*** START if p_i_N_Fast_Analog > 0 Then
                            '-----------------------------------------

                            If p_i_N_Fast_Analog > 0 Then

                                Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_13")

                                ' Retrieving last ANALOG record from local history file
                                strLastEventSec = String.Empty
                                p_lngTimestamp = Retrieve_Last_TimeStamp(p_strFileNameANalogFast, strLastEventSec)
                                iLastEventRecSec = 0
                                If IsNumeric(strLastEventSec) = True Then
                                    iLastEventRecSec = CType(strLastEventSec, Short)
                                End If

                                ReDim strEventStoredRecords(p_i_N_Fast_Analog)

                                ' Fast analog records are requested by plain index, from the
                                ' analog register block rather than the event one.
                                For p_iIth = (p_i_N_Fast_Analog) To 1 Step -1

                                    p_MsgErr = Modbus_Request_Record(p_iSlaveID, p_strPassword, _
                                      IdentiBoard.blnEveHoldingReg, _
                                      0 + p_iIth, _
                                      IdentiBoard.sAnaFirstReg, _
                                      IdentiBoard.sAnaNRegs, _
                                      a_lngWords_Prev)

                                    If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then

                                        If byFlagDiagLev > 0 Then
                                            For iCntr As Integer = 0 To IdentiBoard.sAnaNRegs - 1
                                                Call LibErrorLogToDiskNet2.Log("          p_lngWords(" & iCntr.ToString & ")=<" & _
                                                                    a_lngWords_Prev(iCntr).ToString & ">", _
                                                                    False, "")
                                            Next
                                        End If

                                        ' From record to string
                                        stringToSave = ComposeAnalogString(a_lngWords_Prev)

                                        '*** Split the record
                                        sSplitString = stringToSave.Split(sSplitChar, p_iNumFields)

                                        'Get the timestamp
                                        strRecTimestamp = sSplitString(0)

                                        If IsNumeric(strRecTimestamp) Then

                                            lngRecTimestamp = CType(strRecTimestamp, Long)

                                            ' Same rule as for events, but on the timestamp alone:
                                            ' a record newer than the last one kept in this pass
                                            ' is counted as a duplicate and skipped.
                                            If (lngLast_N_FastAnalog_Stored > 0 And lngRecTimestamp > lngLast_N_FastAnalog_Stored) Then
                                                ' This condition test the timestamp bewteen the actual record and the first record of the file. If actual is less than first record timestamp, the recordis not saved on the local file and not more analyzed
                                                p_iCount_Dup_Ana_Fast = p_iCount_Dup_Ana_Fast + 1
                                                If byFlagDiagLev > 0 Then
                                                    strMsg = "Download_History - Archivio Analogiche veloci. Record duplicato" & _
                                                       " : RecordIndex=<" & p_iIth.ToString & ">"
                                                    Call LibErrorLogToDiskNet2.Log(strMsg, False, "")
                                                End If

                                            Else

                                                If lngRecTimestamp > p_lngTimestamp Then
                                                    '*** This condition verifies the timestamp bewteen the actual record and the last record of the file. If actual is greater than last record timestamp, the record is saved on the local file.
                                                    strEventStoredRecords(p_iRowData) = stringToSave
                                                    p_iRowData = p_iRowData + 1
                                                    Me.txt_N_FastAnalog_New.Text = p_iRowData.ToString

                                                    lngLast_N_FastAnalog_Stored = lngRecTimestamp

                                                Else
                                                    If Me.RB_Dn_Only_New.Checked Then
                                                        ' this for loop seems to work only if the record you are going to download is greater than the last record of the local file... it means OK because we save using the circular buffer and each time the pointer is positioned to the first record ( 1 ) that is the most recent on the file so only in this case the iteration function works well.
                                                        Exit For
                                                    End If

                                                End If

                                                iCount_DL_Record = iCount_DL_Record + 1
                                                Me.txt_N_FastAnalog_DL.Text = iCount_DL_Record.ToString

                                                '
                                                ' This string will be shown in the DataGrid
                                                '
                                                ReDim sSplitString1(p_iNumFields)
                                                sSplitString1(0) = p_iIth.ToString
                                                ' Unlike the event stage, a record with fewer fields
                                                ' than columns is not caught here, and the exception
                                                ' ends the whole download through the outer handler.
                                                For cntr = 0 To p_iNumFields - 1
                                                    sSplitString1(cntr + 1) = sSplitString(cntr)
                                                Next
                                                DataGrid_Analog_Fast.Rows.Insert(0, sSplitString1)

                                            End If

                                        End If
                                    Else
                                        strMsg = MsgRetrieve("frmMain.ModbusError", "Modbus Error")
                                        MsgBox(strMsg & ": [" & p_MsgErr.ToString & "]")
                                        Exit For
                                    End If

                                    '*** Set Progress ProgressBar
                                    p_iRecordStep = p_iRecordStep + 1
                                    ProgressBarRecord.Value = p_iRecordStep
                                    ProgressBarRecord.Refresh()
                                    Thread.Sleep(20)
                                Next p_iIth

                                Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_14")
                                ' As for events, records queued before an error or an early stop
                                ' are saved, and only the first p_iRowData entries count.
                                Call Save_and_Reverse_Records(p_strFileNameANalogFast, strEventStoredRecords, p_iRowData)
                            End If


                            DataGrid_Analog_Fast.Visible = True
                            DataGrid_Analog_Fast.ResumeLayout()

                            '-----------------------------------------
                            '*** STOP if p_i_N_Fast_Analog > 0 Then
                            '-----------------------------------------

                        End If


                        '*** Retrieve the Slow Analog from board history.
                        If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then

                            Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_15")

                            iCount_New_Total = iCount_New_Total + p_iRowData
                            If p_iRowData = 0 Then
                                Me.txt_N_FastAnalog_New.Text = "-"
                            End If

                            iCount_DL_Total = iCount_DL_Total + iCount_DL_Record
                            If iCount_DL_Record = 0 Then
                                Me.txt_N_FastAnalog_DL.Text = "-"
                            End If

                            '*** Set Event ProgressBar
                            p_iRecordStep = p_i_N_Events + p_i_N_Fast_Analog
                            ProgressBarRecord.Value = p_iRecordStep
                            ProgressBarRecord.Refresh()

                            '*** Put DataGrid_Analog_Fast in view
                            Try
                                If DataGrid_Analog_Fast.Rows.Count > 0 Then
                                    DataGrid_Analog_Fast.CurrentCell = DataGrid_Analog_Fast(1, DataGrid_Analog_Fast.Rows.Count - 1)
                                End If
                            Catch ex As Exception
                                Call LibErrorLogToDiskNet2.Log( _
                                      ex.Message & _
                                     System.Reflection.MethodBase.GetCurrentMethod().Name & _
                                     " - DataGrid_Analog_Fast Current cell.", True, "")
                            End Try

                            Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_16")
                            Call Thread.Sleep(50)

                            '***********************************************************************
                            '*** START download Analog Slow from board history ***
                            '***********************************************************************

                            '
                            ' Set parameters to read Analog Slow from history module
                            '
                            DataGrid_Analog_Slow.SuspendLayout()
                            DataGrid_Analog_Slow.Rows.Clear()
                            DataGrid_Analog_Slow.Visible = False

                            p_iNumFields = DataGrid_Analog_Slow.ColumnCount
                            p_iRowData = 0

                            iCount_DL_Record = 0

                            If p_i_N_Slow_Analog > 0 Then

                                Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_17")

                                ' Retrieving last ANALOG record from local history file
                                strLastEventSec = String.Empty
                                p_lngTimestamp = Retrieve_Last_TimeStamp(p_strFileNameANalogSlow, strLastEventSec)
                                iLastEventRecSec = 0
                                If IsNumeric(strLastEventSec) = True Then
                                    iLastEventRecSec = CType(strLastEventSec, Short)
                                End If

                                ReDim strEventStoredRecords(p_i_N_Slow_Analog)

                                For p_iIth = (p_i_N_Slow_Analog) To 1 Step -1

                                    ' Slow analog indexes are offset by 1000, so slow record 5 is
                                    ' requested as 1005. Fast analogs use offset 0 and on-event
                                    ' analogs 2000, all through the same analog register block.
                                    p_MsgErr = Modbus_Request_Record(p_iSlaveID, p_strPassword, _
                                            IdentiBoard.blnEveHoldingReg, _
                                             1000 + p_iIth, _
                                             IdentiBoard.sAnaFirstReg, _
                                             IdentiBoard.sAnaNRegs, _
                                             a_lngWords_Prev)

                                    If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then

                                        If byFlagDiagLev > 0 Then
                                            For iCntr As Integer = 0 To IdentiBoard.sAnaNRegs - 1
                                                Call LibErrorLogToDiskNet2.Log("          p_lngWords(" & iCntr.ToString & ")=<" & _
                                                                    a_lngWords_Prev(iCntr).ToString & ">", _
                                                                    False, "")
                                            Next
                                        End If

                                        ' From record to string
                                        stringToSave = ComposeAnalogString(a_lngWords_Prev)

                                        '*** Split the record
                                        sSplitString = stringToSave.Split(sSplitChar, p_iNumFields)

                                        'Get the timestamp
                                        strRecTimestamp = sSplitString(0)
                                        If IsNumeric(strRecTimestamp) Then

                                            lngRecTimestamp = CType(strRecTimestamp, Long)

                                            If (lngLast_N_SlowAnalog_Stored > 0 And lngRecTimestamp > lngLast_N_SlowAnalog_Stored) Then
                                                ' This condition test the timestamp bewteen the actual record and the first record of the file. If actual is less than first record timestamp, the recordis not saved on the local file and not more analyzed
                                                p_iCount_Dup_Ana_Fast = p_iCount_Dup_Ana_Fast + 1
                                                If byFlagDiagLev > 0 Then
                                                    strMsg = "Download_History - Archivio Analogiche veloci. Record duplicato" & _
                                                       " : RecordIndex=<" & p_iIth.ToString & ">"
                                                    Call LibErrorLogToDiskNet2.Log(strMsg, False, "")
                                                End If

                                            Else

                                                If lngRecTimestamp > p_lngTimestamp Then
                                                    strEventStoredRecords(p_iRowData) = stringToSave
                                                    p_iRowData = p_iRowData + 1
                                                    Me.txt_N_SlowAnalog_New.Text = p_iRowData.ToString

                                                    lngLast_N_SlowAnalog_Stored = lngRecTimestamp

                                                Else
                                                    If Me.RB_Dn_Only_New.Checked Then
                                                        ' this for loop seems to work only if the record you are going to download is greater than the last record of the local file... it means OK because we save using the circular buffer and each time the pointer is positioned to the first record ( 1 ) that is the most recent on the file so only in this case the iteration function works well.
                                                        Exit For
                                                    End If

                                                End If

                                                iCount_DL_Record = iCount_DL_Record + 1
                                                Me.txt_N_SlowAnalog_DL.Text = iCount_DL_Record.ToString

                                                ' Record added as the first record for showing
                                                ' This string will be shown in the DataGrid
                                                '
                                                ReDim sSplitString1(p_iNumFields)
                                                sSplitString1(0) = p_iIth.ToString
                                                For cntr = 0 To p_iNumFields - 1
                                                    sSplitString1(cntr + 1) = sSplitString(cntr)
                                                Next
                                                DataGrid_Analog_Slow.Rows.Insert(0, sSplitString1)
                                            End If
                                        End If
                                    Else
                                        strMsg = MsgRetrieve("frmMain.ModbusError", "Modbus Error")
                                        MsgBox(strMsg & ": [" & p_MsgErr.ToString & "]")
                                        Exit For
                                    End If


                                    '*** Set Progress ProgressBar
                                    p_iRecordStep = p_iRecordStep + 1
                                    ProgressBarRecord.Value = p_iRecordStep
                                    ProgressBarRecord.Refresh()
                                    Thread.Sleep(10)
                                Next p_iIth

                                Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_18")
                                Call Save_and_Reverse_Records(p_strFileNameANalogSlow, strEventStoredRecords, p_iRowData)
                            End If

                            '
                            ' Set visibility enabling
                            '
                            DataGrid_Analog_Slow.Visible = True
                            DataGrid_Analog_Slow.ResumeLayout()

                        End If

                        If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then

                            Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_19")

                            iCount_New_Total = iCount_New_Total + p_iRowData
                            If p_iRowData = 0 Then
                                Me.txt_N_SlowAnalog_New.Text = "-"
                            End If

                            iCount_DL_Total = iCount_DL_Total + iCount_DL_Record
                            If iCount_DL_Record = 0 Then
                                Me.txt_N_SlowAnalog_DL.Text = "-"
                            End If


                            '*** Set Progress ProgressBar
                            p_iRecordStep = p_i_N_Events + p_i_N_Fast_Analog + p_i_N_Slow_Analog
                            ProgressBarRecord.Value = p_iRecordStep
                            ProgressBarRecord.Refresh()

                            '*** Put DataGrid_Analog_Slow in view
                            Try
                                If DataGrid_Analog_Slow.Rows.Count > 0 Then
                                    DataGrid_Analog_Slow.CurrentCell = DataGrid_Analog_Slow(1, DataGrid_Analog_Slow.Rows.Count - 1)
                                End If
                            Catch ex As Exception
                                Call LibErrorLogToDiskNet2.Log( _
                                         ex.Message & _
                                    System.Reflection.MethodBase.GetCurrentMethod().Name & _
                                    " - DataGrid_Analog_Slow Current cell.", True, "")
                            End Try

                            Call Thread.Sleep(50)

                            '*** Retrieve the Analog on Event from board history.

                            '
                            ' Set parameters to read Analog On Event from history module
                            ' 
                            DataGrid_Analog_OnEvent.SuspendLayout()
                            DataGrid_Analog_OnEvent.Rows.Clear()
                            DataGrid_Analog_OnEvent.Visible = False

                            p_iNumFields = DataGrid_Analog_OnEvent.ColumnCount
                            p_iRowData = 0

                            iCount_DL_Record = 0

                            If p_i_N_Analog_On_Event > 0 Then

                                ' Retrieving last ANALOG record from local history file
                                strLastEventSec = String.Empty
                                p_lngTimestamp = Retrieve_Last_TimeStamp(p_strFileNameANalogOnEvent, strLastEventSec)
                                iLastEventRecSec = 0
                                If IsNumeric(strLastEventSec) = True Then
                                    iLastEventRecSec = CType(strLastEventSec, Short)
                                End If

                                ReDim strEventStoredRecords(p_i_N_Analog_On_Event)

                                For p_iIth = (p_i_N_Analog_On_Event) To 1 Step -1

                                    ' On-event analog indexes are offset by 2000: record 3 is
                                    ' requested as 2003.
                                    p_MsgErr = Modbus_Request_Record(p_iSlaveID, p_strPassword, _
                                                    IdentiBoard.blnEveHoldingReg, _
                                                     2000 + p_iIth, _
                                                     IdentiBoard.sAnaFirstReg, _
                                                     IdentiBoard.sAnaNRegs, _
                                                     a_lngWords_Prev)
                                    If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then

                                        If byFlagDiagLev > 0 Then
                                            For iCntr As Integer = 0 To IdentiBoard.sAnaNRegs - 1
                                                Call LibErrorLogToDiskNet2.Log("          p_lngWords(" & iCntr.ToString & ")=<" & _
                                                                a_lngWords_Prev(iCntr).ToString & ">", _
                                                                False, "")
                                            Next
                                        End If

                                        p_blnEventOnAnalog_Recorded = False

                                        ' The first record read, whose index equals the count, has
                                        ' nothing before it in this pass, so the head check starts
                                        ' from the second one. Later records are compared with the
                                        ' words kept in a_lngWords_Prev2 from the step before.
                                        If p_iIth <> p_i_N_Analog_On_Event Then
                                            ' The record of the previous step has already been analyzed
                                            p_blnEventOnAnalog_Recorded = True ' It implies that...
                                            ' Only words 0 to 3 form the head. The rest of the
                                            ' record may differ and the record is still treated as
                                            ' a possible repeat.
                                            For p_iCntr = 0 To 3 ' The head of the actual record to be analyzed is equal to the head already analyzed at last step.
                                                If a_lngWords_Prev2(p_iCntr) <> a_lngWords_Prev(p_iCntr) Then
                                                    p_blnEventOnAnalog_Recorded = False ' ...this condition do not happen
                                                    Exit For
                                                End If
                                            Next

                                            ' A matching head alone is not enough. The index read
                                            ' one step earlier (2000 + p_iIth + 1, because the
                                            ' loop counts down) is read again into
                                            ' a_lngWords_Prev1 to see whether its content has
                                            ' moved.
                                            If p_blnEventOnAnalog_Recorded Then
                                                ' Now we read again the record analyzed at the previous step
                                                p_MsgErr = Modbus_Request_Record(p_iSlaveID, p_strPassword, _
                                                    IdentiBoard.blnEveHoldingReg, _
                                                     2000 + p_iIth + 1, _
                                                     IdentiBoard.sAnaFirstReg, _
                                                     IdentiBoard.sAnaNRegs, _
                                                     a_lngWords_Prev1)

                                                If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then
                                                    p_blnEventOnAnalog_Recorded1 = True
                                                    For p_iCntr = 0 To 3 ' The head of the previous record is still the same
                                                        If a_lngWords_Prev2(p_iCntr) <> a_lngWords_Prev1(p_iCntr) Then
                                                            p_blnEventOnAnalog_Recorded1 = False
                                                            Exit For
                                                        End If
                                                    Next
                                                    ' When the earlier index still holds the same head,
                                                    ' both slots really hold records with equal heads,
                                                    ' so the current one is treated as new. When it
                                                    ' changed, the board stored a record during the
                                                    ' download and the current slot holds a record
                                                    ' already read; it is then counted as a duplicate
                                                    ' and not saved or shown. If this re-read fails, the
                                                    ' match stands and the record is counted as a
                                                    ' duplicate.
                                                    If p_blnEventOnAnalog_Recorded1 Then p_blnEventOnAnalog_Recorded = False
                                                End If

                                            End If

                                        End If

                                        ' Here we check if the analog was saved on file
                                        If Not p_blnEventOnAnalog_Recorded Then
                                            ' Record New Analog On Event
                                            stringToSave = ComposeAnalogString(a_lngWords_Prev)

                                            '*** Split the record
                                            sSplitString = stringToSave.Split(sSplitChar, p_iNumFields)

                                            'Get the timestamp
                                            strRecTimestamp = sSplitString(0)
                                            If IsNumeric(strRecTimestamp) Then

                                                lngRecTimestamp = CType(strRecTimestamp, Long)

                                                ' On-event records get no in-pass timestamp check;
                                                ' repeats are caught by the head comparison above.
                                                If lngRecTimestamp > p_lngTimestamp Then
                                                    strEventStoredRecords(p_iRowData) = stringToSave
                                                    p_iRowData = p_iRowData + 1
                                                    Me.txt_N_AnalogOnEvent_New.Text = p_iRowData.ToString

                                                Else
                                                    If Me.RB_Dn_Only_New.Checked Then
                                                        ' this for loop seems to work only if the record you are going to download is greater than the last record of the local file... it means OK because we save using the circular buffer and each time the pointer is positioned to the first record ( 1 ) that is the most recent on the file so only in this case the iteration function works well.
                                                        Exit For
                                                    End If

                                                End If


                                                iCount_DL_Record = iCount_DL_Record + 1
                                                Me.txt_N_AnalogOnEvent_DL.Text = iCount_DL_Record.ToString

                                                ' Record added as the first record for showing
                                                ' This string will be shown in the DataGrid
                                                '
                                                ReDim sSplitString1(p_iNumFields)
                                                sSplitString1(0) = p_iIth.ToString
                                                For cntr = 0 To p_iNumFields - 1
                                                    sSplitString1(cntr + 1) = sSplitString(cntr)
                                                Next

                                                DataGrid_Analog_OnEvent.Rows.Insert(0, sSplitString1)
                                            End If

                                        Else
                                            ' This count, like the event duplicate count, triggers
                                            ' the warning at the end that events arrived during
                                            ' the download.
                                            p_iCount_Dup_Ana_OnEvent = p_iCount_Dup_Ana_OnEvent + 1
                                            If byFlagDiagLev > 0 Then
                                                strMsg = "Download_History - Archivio Analogiche su evento. Record duplicato" & _
                                                   " : RecordIndex=<" & p_iIth.ToString & ">"
                                                Call LibErrorLogToDiskNet2.Log(strMsg, False, "")
                                            End If

                                        End If

                                        ' The whole record, words 0 to sAnaNRegs - 1, is kept for
                                        ' the next step's head check. This also runs for
                                        ' duplicates, so the comparison is always against the slot
                                        ' read just before.
                                        For p_iCntr = 0 To IdentiBoard.sAnaNRegs - 1
                                            a_lngWords_Prev2(p_iCntr) = a_lngWords_Prev(p_iCntr)
                                        Next
                                    Else
                                        strMsg = MsgRetrieve("frmMain.ModbusError", "Modbus Error")
                                        MsgBox(strMsg & ": [" & p_MsgErr.ToString & "]")
                                        Exit For
                                    End If

                                    '*** Set Progress ProgressBar
                                    p_iRecordStep = p_iRecordStep + 1
                                    ProgressBarRecord.Value = p_iRecordStep
                                    ProgressBarRecord.Refresh()
                                    Thread.Sleep(10)
                                Next p_iIth

                                Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_20")
                                Call Save_and_Reverse_Records(p_strFileNameANalogOnEvent, strEventStoredRecords, p_iRowData)

                            End If

                            '
                            ' Set visibility enabling
                            '                        
                            DataGrid_Analog_OnEvent.Visible = True
                            DataGrid_Analog_OnEvent.ResumeLayout()
                        End If


                        If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then

                            Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_21")

                            iCount_New_Total = iCount_New_Total + p_iRowData
                            If p_iRowData = 0 Then
                                Me.txt_N_AnalogOnEvent_New.Text = "-"
                            End If

                            iCount_DL_Total = iCount_DL_Total + iCount_DL_Record
                            If iCount_DL_Record = 0 Then
                                Me.txt_N_AnalogOnEvent_DL.Text = "-"
                            End If

                            Me.txt_N_TotalRecords_New.Text = iCount_New_Total.ToString
                            Me.txt_N_TotalRecords_DL.Text = iCount_DL_Total.ToString

                        End If

                    End If


                    If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then
                        Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_22")

                        '*** Set Event ProgressBar
                        p_iRecordStep = p_i_N_Events + p_i_N_Fast_Analog + p_i_N_Slow_Analog + _
                               p_i_N_Analog_On_Event
                        ' The bar is set to the full total even when some stages stopped early.
                        ProgressBarRecord.Value = p_lng_N_Total_Records
                        ProgressBarRecord.Refresh()

                        '*** Put DataGrid_Analog_OnEvent in view
                        Try
                            If DataGrid_Analog_OnEvent.Rows.Count > 0 Then
                                DataGrid_Analog_OnEvent.CurrentCell = DataGrid_Analog_OnEvent(1, DataGrid_Analog_OnEvent.Rows.Count - 1)
                            End If
                        Catch ex As Exception
                            Call LibErrorLogToDiskNet2.Log( _
                                   ex.Message & _
                                   System.Reflection.MethodBase.GetCurrentMethod().Name & _
                                   " - DataGrid_Analog_OnEvent Current cell.", True, "")
                        End Try
                        Call Thread.Sleep(50)
                        '********************************************************************************
                        '*** STOP download Analog On Event from board history ***
                        '********************************************************************************

                    End If

                    '******************************************************************************************************************
                    '*** Check if the number of events and analog on events have been greater than records to be downloaded
                    '******************************************************************************************************************
                    If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then
                        Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_23")

                        ' *** Analyze a_lngWords_Prev
                        If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MP250 Then
                            ' Same address and length as the first count read, so both replies
                            ' have the same word layout and can be compared word by word.
                            p_sKeyFieldAddress = 201     'at the moment the couont is read through modbys device where are configured the cyclical analogs 
                            p_iNumWords = 13
                        Else
                            p_sKeyFieldAddress = 201
                            p_iNumWords = 4
                        End If


                        '
                        ' *** Read the number of records recorded !!!!
                        '
                        If blnModbusRTU Then
                            ' The counts are read again after all stages, into a_lngWords_Prev,
                            ' whose record content is no longer needed. A count larger than the
                            ' one read at the start means the board stored new records while the
                            ' download ran.
                            p_MsgErr = MB_RTU_ReadInputRegisters(p_iSlaveID, p_sKeyFieldAddress, p_iNumWords, _
                                                                 a_lngWords_Prev)
                        Else
                            p_MsgErr = PublicModbusTcpSock.ReadInputRegisters(p_iSlaveID, p_sKeyFieldAddress, p_iNumWords, _
                                                                a_lngWords_Prev)
                        End If

                        '
                        If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then
                            If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MP250 Then
                                ' In the MP250 layout only the event count in word 2 is compared.
                                If a_lngWords_Prev(2) > p_i_N_Events Then
                                    p_blnDup_ev_happened = True
                                End If
                            Else
                                ' In the four-word layout, word 2 is the on-event count and word 3
                                ' the event count. Example: 7 events at the start and 8 now sets
                                ' the flag. Fast and slow counts are not compared.
                                If a_lngWords_Prev(2) > p_i_N_Analog_On_Event Or a_lngWords_Prev(3) > p_i_N_Events Then
                                    p_blnDup_ev_happened = True
                                End If
                            End If
                        End If
                    End If


                    If p_MsgErr = EnumMessageErrors.R_ERROR_NONE Then

                        Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_24")

                        ' This is the only place after the count read that makes the result True.
                        p_blnDownload_Success = True

                        strMsg = MsgRetrieve("frmMain.DownloadOk", _
                                            "OK, download executed.")

                    Else
                        Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_25")
                        p_blnDownload_Success = False

                        strMsg = MsgRetrieve("frmMain.DownloadError", _
                                            "download error.")

                    End If
                    lblMessage.Text = strMsg


                Else
                    '
                    ' P_MSGERR indicates an error in connection
                    '
                    Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_26")
                    Dim sMsg As String = MsgRetrieve("frmMain.ConnectionError", _
                                            "Connection error")

                    ' Error codes not listed here keep the generic "Connection error" text.
                    Select Case p_MsgErr
                        Case EnumMessageErrors.R_ERROR_NO_RESPONSE_DEVICE
                            sMsg = MsgRetrieve("frmMain.DeviceNotFound", _
                                   "Device not found")

                        Case EnumMessageErrors.R_ERROR_TCP_CONNECTION
                            sMsg = MsgRetrieve("frmMain.ErrorTcpConnection", _
                                               "Error in TCP Connection. Gateway not found!")

                        Case EnumMessageErrors.R_ERROR_TIMEOUT
                            sMsg = MsgRetrieve("frmMain.TimeoutConnection", _
                                  "Timeout connection !")

                    End Select

                    lblMessage.Text = sMsg

                End If

                ProgressBarRecord.Visible = False

                ' The warning appears when either duplicate count is above zero or the counts grew
                ' during the download. Counters are set while the stages run, so the warning can
                ' also follow a download error if duplicates were counted before the failing
                ' stage.
                If p_iCount_Dup_Event > 0 Or p_iCount_Dup_Ana_OnEvent > 0 Or p_blnDup_ev_happened Then
                    strMsg = MsgRetrieve("frmMain.EventsDuringDownload", "Attention ! One or more events occurred during download. Please repeat download to see the new events.")
                    MsgBox(strMsg)
                    Debug_Insert_Point(System.Reflection.MethodBase.GetCurrentMethod().Name, "P_27")
                End If

            Catch except As Exception
                ' Any exception ends the download here and is logged; the function then returns
                ' False.
                Call LibErrorLogToDiskNet2.Log(except.Message & "- " & _
                                      "Modbus_Download_Board_History - general", True, "")
                p_blnDownload_Success = False
            End Try

            Return p_blnDownload_Success

        End Function

End Class
