' Identifies the connected board and reads or writes a few of its values over Modbus, using RTU on
' the serial port or TCP depending on the interface tab. Query_For_Board opens the chosen link and
' asks for the device identification, falling back to the slave ID report, and returns one text
' item. Identification_Board maps a numeric board code to a name, picture, history type and
' register layout, taken from a text table if one is found and from a built-in table otherwise,
' and stores them in the shared IdentiBoard and GridAnaValues state. Modbus_WritePlantName picks
' its target register from IdentiBoard.iHistory_Type, so its result depends on an earlier
' identification. Modbus_Request_Serial_Number reuses the blnModbusRTU flag those methods set.
Imports System.IO
Imports System.IO.Ports
Imports System.Net.Sockets
Imports LibErrorLoggerNet2
Imports LibTcpNet
Imports HisView.MyAppSettings

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Verbosity

#Region "MODBUS-RTU variables and constants"
#End Region

#Region "Variables and constants for the board identification"

#End Region

    ''' <summary>
    ''' Flips the RX indicator between DimGray and Lime; any other starting colour goes to DimGray.
    ''' During a download only every second call flips it, so the indicator blinks at half the rate.
    ''' </summary>
    Public Sub RxLed_change()
        Dim blnChangeThis As Boolean = False
        If blnDownloading Then
            ' The counter only counts while blnDownloading is set. It is reset to 0 when it
            ' reaches 2, which makes calls 2, 4, 6 … toggle and calls 1, 3, 5 … do nothing.
            i32LedChangeCount += 1
            If i32LedChangeCount > 1 Then
                blnChangeThis = True
                i32LedChangeCount = 0
            End If
        Else
            blnChangeThis = True
        End If

        If (blnChangeThis) Then
            If (ToolStripRxLed.ForeColor = Color.DimGray) Then
                ToolStripRxLed.ForeColor = Color.Lime
            Else
                ToolStripRxLed.ForeColor = Color.DimGray
            End If
        End If
    End Sub

    ''' <summary>
    ''' Computes the Modbus RTU CRC-16 (initial value 0xFFFF, reflected polynomial 0xA001) over the
    ''' character codes of a string. If an exception is logged, the function falls through and
    ''' returns the Integer default of 0.
    ''' </summary>
    Private Function CalcCRC16(ByVal strBuffer As String) As Integer
        Try
            Dim resCRC As UInt32 = &HFFFFUI
            Dim tmp As UInt32
            Dim tmp1 As Byte
            Dim tmp2 As Byte
            Dim chtmp As String

            For tmp1 = 1 To strBuffer.Length
                chtmp = strBuffer.Substring(tmp1 - 1, 1)
                ' Asc gives the character's code in the current code page, and that code is what
                ' enters the checksum.
                tmp = Convert.ToUInt32(Asc(chtmp))
                resCRC = resCRC Xor tmp
                ' The mask keeps the running value within 16 bits after each XOR.
                resCRC = resCRC And &HFFFF&
                tmp2 = 0
                ' There are eight shift steps per input byte. Each step shifts right by one
                ' (integer divide by 2), and when the bit shifted out was 1 the value is XORed
                ' with 0xA001.
                While tmp2 < 8
                    tmp = resCRC And &H1UI
                    resCRC = resCRC \ 2
                    tmp2 += 1
                    If (tmp = 1) Then resCRC = (resCRC Xor &HA001UI) And &HFFFF&
                End While
            Next
            ' The result always fits in 16 bits, so the conversion to Int32 cannot overflow and
            ' gives a value from 0 to 65535.
            Return Convert.ToInt32(resCRC)
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - CalcCRC16 - Calculating checksum.", True, "")
        End Try
    End Function

    ''' <summary>
    ''' Same CRC-16 as CalcCRC16, but over a byte array. It covers iMsgLen - 2 bytes starting at
    ''' offset iSpiaz, so the last two bytes of the span are left out. For example, with iSpiaz = 3
    ''' and iMsgLen = 8 it reads indices 3 to 8.
    ''' </summary>
    Private Function CalcCRC16_in_byte(ByVal BufByte() As Byte, ByVal iSpiaz As Integer, ByVal iMsgLen As Integer) As Integer
        Try
            Dim resCRC As UInt32 = &HFFFFUI
            Dim tmp As UInt32
            Dim tmp1 As Byte
            Dim tmp2 As Byte

            ' With a length of 2 or less no byte is processed, and the initial 0xFFFF (65535) is
            ' returned unchanged.
            If iMsgLen > 2 Then
                For tmp1 = 1 To iMsgLen - 2
                    ' tmp1 starts at 1, so subtracting 1 makes the first byte read sit exactly at
                    ' iSpiaz.
                    tmp = BufByte(iSpiaz + tmp1 - 1)
                    resCRC = resCRC Xor tmp
                    resCRC = resCRC And &HFFFF&
                    tmp2 = 0
                    While tmp2 < 8
                        tmp = resCRC And &H1UI
                        resCRC = resCRC \ 2
                        tmp2 += 1
                        If (tmp = 1) Then resCRC = (resCRC Xor &HA001UI) And &HFFFF&
                    End While
                Next
            End If
            Return Convert.ToInt32(resCRC)
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - CalcCRC16_in_byte - Calculating checksum.", True, "")
        End Try
    End Function

    ''' <summary>
    ''' Returns the third item of the device identification reply. If that read fails, it returns
    ''' the slave ID string. It returns String.Empty when both reads fail, when the serial port
    ''' cannot be opened, or when an exception is logged. It also fills txtBoardCode with what was
    ''' received.
    ''' </summary>
    Function Query_For_Board() As String
        Dim strIP_Address As String
        Dim i32TcpPort As Integer
        Dim i32MBAddr As Short
        Dim strMBAddr As String
        Dim MB_Buff(300) As Integer
        Dim cod_err As EnumMessageErrors
        Dim i16Num As Int16

        Dim buff_byte(300) As Integer
        Dim buff_high_byte(300) As Integer

        Dim MsgBufferToRead(10) As String

        Try
            ' The empty default is set first so that every early Return and every failed query
            ' yields String.Empty.
            Query_For_Board = String.Empty
            'Read slave device parameters
            If TabControlInterface.SelectedIndex = 0 Then
                ' Tab index 0 means Modbus RTU and any other tab means Modbus TCP. The shared
                ' blnModbusRTU flag set here is also read later by Modbus_Request_Serial_Number.
                blnModbusRTU = True
            Else
                blnModbusRTU = False
            End If
            strIP_Address = txt_IPAddress.Text
            ' The text boxes are converted implicitly to Integer and Short. Non-numeric text
            ' throws, and the outer Catch logs the exception and the function returns empty.
            i32TcpPort = txt_TcpPort.Text
            i32MBAddr = txtMBAddr.Text
            strMBAddr = String.Empty
            lblMessage.Text = "Try to connect ..."
            lblMessage.Refresh()

            ' The TCP client is created in both modes, with 5000 passed as its last argument. It
            ' is only used for queries when blnModbusRTU is False, but it is disposed at the end
            ' either way.
            Dim ModbusTcpSock As New LibModbusTCP(strIP_Address, i32TcpPort, 5000)

            If blnModbusRTU Then
                'Open serial port
                If Not Open_Serial_Port() Then Return String.Empty
            End If

            'ReadDeviceID (address as Int16, Object)
            If blnModbusRTU Then
                ' MsgBufferToRead has 11 slots (0 to 10), which the read fills with the
                ' identification text items.
                cod_err = MB_RTU_ReadDeviceID(i32MBAddr, MsgBufferToRead)
            Else
                cod_err = ModbusTcpSock.ReadDeviceID(i32MBAddr, MsgBufferToRead)
            End If
            If (cod_err = EnumMessageErrors.R_ERROR_NONE) Then
                txtBoardCode.Text = String.Empty
                ' On success every slot is shown in the text box, one per line, empty slots
                ' included.
                For i16Num = 0 To MsgBufferToRead.GetUpperBound(0)
                    txtBoardCode.AppendText(MsgBufferToRead(i16Num))
                    txtBoardCode.AppendText(vbCrLf)
                Next
                Query_For_Board = MsgBufferToRead(2)
            Else
                ' This fallback path is for devices whose identification read reports an error. It
                ' tries the slave ID report on the same link.
                Dim strSlaveID As String = String.Empty
                If blnModbusRTU Then
                    cod_err = MB_RTU_ReportSlaveID(i32MBAddr, strSlaveID)
                Else
                    cod_err = ModbusTcpSock.ReportSlaveID(i32MBAddr, strSlaveID)
                End If
                If (cod_err = EnumMessageErrors.R_ERROR_NONE) Then
                    txtBoardCode.Text = strSlaveID
                    Query_For_Board = strSlaveID
                End If
            End If
            txtBoardCode.Refresh()

            ' The serial port is only closed here on the normal path, after it was opened for this
            ' query.
            If blnModbusRTU Then Close_Serial_Port()

            ModbusTcpSock.Dispose()

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- Query_For_Board - ", True, "")
        End Try
    End Function

    ''' <summary>
    ''' Fills strBoardName, strBoardImg, IdentiBoard and, for file matches, GridAnaValues for the
    ''' given code. A table file is searched first, in strPathBoardDef and then in the startup
    ''' folder. When neither file exists, the hard-coded Select Case below is used instead.
    ''' </summary>
    Sub Identification_Board(ByVal iBoardCode As Integer, ByRef strBoardName As String, ByRef strBoardImg As String)
        Try
            Dim blnUseDefaultBoard As Boolean
            Dim i As Integer
            Dim strFileName As String

            strBoardName = String.Empty
            strBoardImg = String.Empty

            ' History type starts as HT_NONE, so an exception before any match leaves it unset
            ' rather than stale.
            IdentiBoard.iHistory_Type = EnumHistoryType.HT_NONE

            blnUseDefaultBoard = True
            ' An empty setting falls back to the default file name IdentiBoard.txt.
            strFileIdentificationBoard = MyAppSettings.Glob.KeyFileIdentificationBoard

            If (strFileIdentificationBoard = String.Empty) Then
                strFileName = "IdentiBoard.txt"
            Else
                strFileName = strFileIdentificationBoard
            End If
            Dim srtFileIdentiBoardFullName = String.Empty
            If (strFileName = String.Empty) Then
                blnUseDefaultBoard = False
            Else
                'Search the text file containing the correspondence code-identification
                'Try to search in edit folder if exist
                'otherwise in startup path

                Try
                    ' The board definition folder is created if it is missing. A failure to create
                    ' it is only logged, and the search continues with the startup path.
                    If Not System.IO.Directory.Exists(strPathBoardDef) Then
                        System.IO.Directory.CreateDirectory(strPathBoardDef)
                    End If
                Catch ex As Exception
                    LibErrorLogToDiskNet2.Log(ex.Message & "- Identification_Board - Create folder : " & strPathBoardDef, True, "")
                End Try
                srtFileIdentiBoardFullName = System.IO.Path.Combine(strPathBoardDef, strFileName)
                ' Lookup order: the definition folder first, then Application.StartupPath. Only
                ' when both are missing does blnUseDefaultBoard become False, which selects the
                ' built-in table.
                If Not System.IO.File.Exists(srtFileIdentiBoardFullName) Then
                    srtFileIdentiBoardFullName = System.IO.Path.Combine(Application.StartupPath, strFileName)
                    If Not System.IO.File.Exists(srtFileIdentiBoardFullName) Then
                        LibErrorLogToDiskNet2.Log("Identification_Board - File <" & srtFileIdentiBoardFullName & "> Not Found.", False, "")
                        blnUseDefaultBoard = False
                    End If
                End If

            End If
            If blnUseDefaultBoard Then
                Dim myFile1 As System.IO.StreamReader = Nothing
                Try
                    Dim ActLine As String
                    Dim k As Integer
                    Dim iCol As Integer
                    Dim buff_value As Integer
                    Dim FileVersFields() As String = Nothing
                    Dim SpecValue As String
                    Dim strSepvir As String = ","
                    Dim arr_sepvir() As Char = strSepvir.ToCharArray()

                    ' The reader is closed in the Finally block, so the file is released on a
                    ' match, at end of file and on an exception alike.
                    myFile1 = New System.IO.StreamReader(srtFileIdentiBoardFullName)
                    Do
                        ActLine = myFile1.ReadLine()
                        If Not (ActLine Is Nothing) Then
                            ' Lines of 10 characters or fewer are skipped, and so are lines
                            ' beginning with ';'. A line is only considered when its first
                            ' comma-separated field is numeric and equals iBoardCode.
                            If ActLine <> "" And (ActLine.Length > 10) Then
                                If ActLine.Substring(0, 1) <> ";" Then
                                    k = ActLine.IndexOf(strSepvir)
                                    If k > 0 Then
                                        SpecValue = ActLine.Substring(0, k)
                                        If IsNumeric(SpecValue) Then
                                            buff_value = SpecValue
                                            If iBoardCode = buff_value Then
                                                'General identification
                                                FileVersFields = ActLine.Split(arr_sepvir, N_FIELDS_FILE_IDENTI_BOARD)
                                                strBoardName = FileVersFields(2).Trim
                                                IdentiBoard.strBoardName = FileVersFields(2).Trim
                                                strBoardImg = FileVersFields(3).Trim
                                                IdentiBoard.strBoardImg = FileVersFields(3).Trim
                                                'History
                                                IdentiBoard.iHistory_Type = EnumHistoryType.HT_NONE
                                                SpecValue = FileVersFields(1).Trim
                                                If IsNumeric(SpecValue) Then
                                                    ' A non-numeric history field leaves HT_NONE in
                                                    ' place.
                                                    IdentiBoard.iHistory_Type = CShort(SpecValue)
                                                End If
                                                IdentiBoard.strFileEvents = SpecValue
                                                ' The events file name comes from field 4.
                                                IdentiBoard.strFileEvents = FileVersFields(4).Trim
                                                'Events registers
                                                'Event Holding register
                                                SpecValue = FileVersFields(5).Trim
                                                If IsNumeric(SpecValue) Then
                                                    k = CType(SpecValue, Integer)
                                                    IdentiBoard.blnEveHoldingReg = False
                                                    ' A register number of 40000 or more marks a holding
                                                    ' register, and 40000 is subtracted from it. A value
                                                    ' from 30000 to 39999 has 30000 subtracted and keeps
                                                    ' the flag False. Smaller values are used as given.
                                                    ' For example, 40101 gives first register 101 with
                                                    ' the holding flag True, and 30005 gives 5 with the
                                                    ' flag False.
                                                    If k >= 40000 Then
                                                        k = k - 40000
                                                        IdentiBoard.blnEveHoldingReg = True
                                                    ElseIf k >= 30000 Then
                                                        k = k - 30000
                                                    End If
                                                    IdentiBoard.sEveFirstReg = CType(k, Short)
                                                Else
                                                    IdentiBoard.blnEveHoldingReg = False
                                                    IdentiBoard.sEveFirstReg = 0
                                                End If
                                                'Event number of Holding register
                                                SpecValue = FileVersFields(6).Trim
                                                If IsNumeric(SpecValue) Then
                                                    ' A missing or non-numeric count defaults to 1
                                                    ' register, and the analog count below does the
                                                    ' same.
                                                    IdentiBoard.sEveNRegs = CType(SpecValue, Short)
                                                Else
                                                    IdentiBoard.sEveNRegs = 1
                                                End If
                                                'Analogs registers
                                                'Analog Holding register
                                                SpecValue = FileVersFields(7).Trim
                                                If IsNumeric(SpecValue) Then
                                                    k = CType(SpecValue, Integer)
                                                    IdentiBoard.blnAnaHoldingReg = False
                                                    If k >= 40000 Then
                                                        k = k - 40000
                                                        IdentiBoard.blnAnaHoldingReg = True
                                                    ElseIf k >= 30000 Then
                                                        k = k - 30000
                                                    End If
                                                    IdentiBoard.sAnaFirstReg = CType(k, Short)
                                                Else
                                                    IdentiBoard.blnAnaHoldingReg = False
                                                    IdentiBoard.sAnaFirstReg = 0
                                                End If
                                                'Analog number of Holding register
                                                SpecValue = FileVersFields(8).Trim
                                                If IsNumeric(SpecValue) Then
                                                    IdentiBoard.sAnaNRegs = CType(SpecValue, Short)
                                                Else
                                                    IdentiBoard.sAnaNRegs = 1
                                                End If

                                                i = 9
                                                ' Each grid column consumes four consecutive fields:
                                                ' type, register offset, format and unit.
                                                ' Non-numeric type or offset becomes 0. A matching
                                                ' line with too few fields throws here or earlier,
                                                ' and the Catch logs it, keeping whatever was
                                                ' assigned before the failure.
                                                For iCol = 0 To N_FIELDS_IN_ANALOG_GRID - 1

                                                    SpecValue = FileVersFields(i)
                                                    If IsNumeric(SpecValue) Then
                                                        k = CType(SpecValue, Integer)
                                                    Else
                                                        k = 0
                                                    End If
                                                    GridAnaValues(iCol).iType = k
                                                    i += 1

                                                    SpecValue = FileVersFields(i)
                                                    If IsNumeric(SpecValue) Then
                                                        k = CType(SpecValue, Integer)
                                                    Else
                                                        k = 0
                                                    End If
                                                    GridAnaValues(iCol).iSpiazReg = k
                                                    i += 1

                                                    SpecValue = FileVersFields(i)
                                                    GridAnaValues(iCol).strFormat = SpecValue.Trim
                                                    i += 1

                                                    SpecValue = FileVersFields(i)
                                                    GridAnaValues(iCol).strUM = SpecValue.Trim
                                                    i += 1
                                                Next iCol

                                                ' blnIdentified is set only on a file match; neither
                                                ' this method nor the built-in table clears it.
                                                IdentiBoard.blnIdentified = True
                                                Exit Do
                                            End If
                                        End If

                                    End If
                                End If
                            End If
                        Else
                            ' End of file without a matching code leaves the board as Unknown with
                            ' an undefined history type and "-" for the events file.
                            strBoardName = "Unknown"
                            strBoardImg = String.Empty
                            IdentiBoard.iHistory_Type = EnumHistoryType.HT_UNDEFINED
                            IdentiBoard.strFileEvents = "-"
                            Exit Do
                        End If
                    Loop
                Catch ex As Exception
                    LibErrorLogToDiskNet2.Log(ex.Message & "- Identification_Board - Searching in file ", True, "")
                Finally
                    If myFile1 IsNot Nothing Then myFile1.Close()
                End Try
            Else
                ' ------------------- HARD SETTINGS --------- WITHOUT CONFG FILE-------------
                Select Case iBoardCode
                    ' Several codes can map to the same name, picture, history type and events
                    ' file. A code missing from every Case falls through to Case Else as Unknown.
                    ' The iHistory_Type chosen here later drives the register choice in
                    ' Modbus_WritePlantName.
                    Case 8, 67
                        strBoardName = "DST4600A"
                        strBoardImg = "DST4600A.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4600A
                        IdentiBoard.strFileEvents = "-"

                    Case 12, 68
                        strBoardName = "DST4600A /P"
                        strBoardImg = "DST4600A.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4600A
                        IdentiBoard.strFileEvents = "-"

                    Case 29, 69
                        strBoardName = "DST4600A for asyncronous engine"
                        strBoardImg = "DST4600A.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4600A
                        IdentiBoard.strFileEvents = "-"

                    Case 64, 78, 110
                        strBoardName = "DST4400_AC3000"
                        strBoardImg = "DST4400_AC3000.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4400
                        IdentiBoard.strFileEvents = "Events_DST4400"

                    Case 178
                        strBoardName = "DST4400, AC3000 Chinese version"
                        strBoardImg = "DST4400_AC3000.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4400
                        IdentiBoard.strFileEvents = "Events_DST4400"

                    Case 40, 71, 73, 82, 136
                        strBoardName = "DST4601"
                        strBoardImg = "DST4601.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4601
                        IdentiBoard.strFileEvents = "Events_DST4601"


                    Case 57, 72, 74, 83, 137
                        strBoardName = "DST4601 /P"
                        strBoardImg = "DST4601.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4601
                        IdentiBoard.strFileEvents = "Events_DST4601"

                    Case 133
                        strBoardName = "DST4601 RC"
                        strBoardImg = String.Empty
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_NO_ACHIEVES
                        IdentiBoard.strFileEvents = "-"

                    Case 103, 127
                        strBoardName = "DST4601/PX"
                        strBoardImg = "DST4601PX.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4601PX
                        IdentiBoard.strFileEvents = "Events_DST4601PX"

                    Case 149
                        strBoardName = "DST4601/PX RC"
                        strBoardImg = String.Empty
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_NO_ACHIEVES
                        IdentiBoard.strFileEvents = "-"

                    Case 53, 79
                        strBoardName = "EM1100"
                        strBoardImg = "EM1100.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_NO_ACHIEVES
                        IdentiBoard.strFileEvents = "-"

                    Case 85, 141
                        strBoardName = "DST2600"
                        strBoardImg = "DST2600.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_NO_ACHIEVES
                        IdentiBoard.strFileEvents = "Events_DST4601"

                    Case 99
                        strBoardName = "DST2700"
                        strBoardImg = "DST2700.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4400
                        IdentiBoard.strFileEvents = "Events_DST4400"

                    Case 175
                        strBoardName = "DST2700 BC"
                        strBoardImg = String.Empty
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_NO_ACHIEVES
                        IdentiBoard.strFileEvents = "-"

                    Case 156, 162
                        strBoardName = "GC310"
                        strBoardImg = "GC310.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC3xx
                        IdentiBoard.strFileEvents = "Events_GC350"

                    Case 167
                        strBoardName = "GC350"
                        strBoardImg = "GC350.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC3xx
                        IdentiBoard.strFileEvents = "Events_GC350"

                    Case 169
                        strBoardName = "GC500"
                        strBoardImg = "GC500.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC3xx
                        IdentiBoard.strFileEvents = "Events_GC350"

                    Case 181
                        strBoardName = "MC100"
                        strBoardImg = "MC100.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC100
                        IdentiBoard.strFileEvents = "Events_MC100"

                    Case 179
                        strBoardName = "DST4602"
                        strBoardImg = "DST4602_2.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4602
                        IdentiBoard.strFileEvents = " -"

                    Case 49, 132
                        strBoardName = "Gateway Modbus/TCP"
                        strBoardImg = "Gateway_2.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_NO_ACHIEVES
                        IdentiBoard.strFileEvents = "-"

                    Case 163
                        strBoardName = "CanBridge"
                        strBoardImg = "CanBridge.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_NO_ACHIEVES
                        IdentiBoard.strFileEvents = "-"

                    Case 159
                        strBoardName = "Router GSM"
                        strBoardImg = "CanBridge.jpg"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_NO_ACHIEVES
                        IdentiBoard.strFileEvents = "-"

                    Case 231
                        strBoardName = "GC315"
                        strBoardImg = "GC315.png"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC315
                        IdentiBoard.strFileEvents = "Events_GC315"

                    Case 245
                        strBoardName = "DST4602 Evolution"
                        strBoardImg = "GC315.png" 'dst4602 figure not present
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4602
                        IdentiBoard.strFileEvents = "DST4602_Events"

                    Case 248
                        strBoardName = "GC400"
                        strBoardImg = "GC400.png"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC400
                        IdentiBoard.strFileEvents = "Events_GC315"

                    Case 251
                        strBoardName = "GC600"
                        strBoardImg = "GC600.png"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC600
                        IdentiBoard.strFileEvents = "DST4602_Events"

                    Case 256
                        strBoardName = "GC250"
                        strBoardImg = "GC250.png"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC250
                        IdentiBoard.strFileEvents = "Events_GC315"

                    Case 270
                        strBoardName = "MC200"
                        strBoardImg = "MC200.png"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC200
                        IdentiBoard.strFileEvents = "DST4602_Events"

                    Case 260
                        strBoardName = "HS315"
                        strBoardImg = "HS315.png"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_HS315
                        IdentiBoard.strFileEvents = "Events_HS315"

                    Case 272
                        strBoardName = "BTB200"
                        strBoardImg = "BTB200.png"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_BTB200
                        IdentiBoard.strFileEvents = "BTB200_Event"

                    Case 275
                        strBoardName = "MC400"
                        strBoardImg = "MC400_provv.png"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC400
                        IdentiBoard.strFileEvents = "Events_MC400"

                    Case 247
                        strBoardName = "DPRO"
                        strBoardImg = "DPRO.png"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_DPRO
                        IdentiBoard.strFileEvents = "DPRO_Event"

                    Case 244
                        strBoardName = "ATS115"
                        strBoardImg = "ATS115_2.png"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_ATS115
                        IdentiBoard.strFileEvents = "Events_ATS115"

                    Case 279
                        strBoardName = "MP250"
                        strBoardImg = "MP250.png"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_MP250
                        IdentiBoard.strFileEvents = "Events_MP250"

                    Case 354
                        strBoardName = "DC250"
                        strBoardImg = "DC250.png"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_DC250
                        IdentiBoard.strFileEvents = "Events_DC250"

                    Case 368
                        strBoardName = "GC800"
                        strBoardImg = "GC800.png"
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC800
                        IdentiBoard.strFileEvents = "GC800_Event"

                    ' The values here match the file branch's end-of-file result, so both paths
                    ' report an unmatched code the same way.
                    Case Else
                        strBoardName = "Unknown"
                        strBoardImg = String.Empty
                        IdentiBoard.iHistory_Type = EnumHistoryType.HT_UNDEFINED
                        IdentiBoard.strFileEvents = "-"
                End Select
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- Identification_Board - ", True, "")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the named manifest resource stream from this assembly. The name must be the full
    ''' manifest resource name, and the call returns Nothing when no resource has that name. The
    ''' caller owns and must dispose the stream.
    ''' </summary>
    Protected Function GetEmbeddedResourceStream(ByVal ResourceName As String) As Stream
        Dim asm As System.Reflection.Assembly =
        System.Reflection.Assembly.GetExecutingAssembly()
        Return asm.GetManifestResourceStream(ResourceName)
    End Function

    ''' <summary>
    ''' Forwards the button click to Modbus_WritePlantName.
    ''' </summary>
    Private Sub btPlantNameWrite_Click(ByVal sender As Object, ByVal e As EventArgs)
        Modbus_WritePlantName()
    End Sub

    ''' <summary>
    ''' Packs a fixed plant name into 16-bit registers, two characters per register, and writes 12
    ''' registers to the board. The target address is chosen from IdentiBoard.iHistory_Type.
    ''' </summary>
    Sub Modbus_WritePlantName()
        Dim strIP_Address As String
        Dim i32TcpPort As Integer
        Dim i32MBAddr As Int16
        Dim strMBAddr As String
        Dim MB_Buff(300) As Integer
        Dim cod_err As EnumMessageErrors

        Dim buff_byte(300) As Integer

        Dim i As Integer
        Dim curr_1_char_num As Int32
        Dim curr_2_char_num As Int32
        Dim tmp_val As Int32
        Dim actual_val As Int32
        Dim strChar As String
        Dim PlantNameToRead As String
        Dim DevPlantName(300) As Int32

        Try
            If TabControlInterface.SelectedIndex = 0 Then
                ' The link selection follows the same tab rule as Query_For_Board.
                blnModbusRTU = True
            Else
                blnModbusRTU = False
            End If
            'Read slave device parameters
            strIP_Address = txt_IPAddress.Text
            i32TcpPort = txt_TcpPort.Text
            ' Non-numeric port or address text throws, and the Catch logs the exception and
            ' nothing is written.
            i32MBAddr = txtMBAddr.Text
            strMBAddr = String.Empty
            Dim ModbusTcpSock As New LibModbusTCP(strIP_Address, i32TcpPort, 5000)

            If blnModbusRTU Then
                'Open serial port
                If Not Open_Serial_Port() Then Return
            End If

            PlantNameToRead = "GENOVA OVEST"
            curr_1_char_num = 0
            ' Clears the 12 registers that are sent, so characters past the end of the name are
            ' written as 0.
            For i = 0 To 11
                DevPlantName(i) = 0
            Next
            If PlantNameToRead.Length > 0 Then
                For i = 0 To PlantNameToRead.Length - 1
                    strChar = PlantNameToRead.Substring(i, 1)
                    tmp_val = Asc(strChar)
                    ' Each character goes into register i \ 2: even positions fill the low byte
                    ' and odd positions are multiplied by 256 into the high byte. For example,
                    ' "AB" gives 65 + 66 * 256 = 16961 in register 0. At most 24 characters fit in
                    ' the 12 registers written.
                    curr_1_char_num = i \ 2
                    curr_2_char_num = curr_1_char_num * 2
                    actual_val = DevPlantName(curr_1_char_num)
                    If (curr_2_char_num <> i) Then
                        tmp_val = tmp_val * 256
                    End If
                    actual_val = actual_val + tmp_val
                    DevPlantName(curr_1_char_num) = actual_val
                Next
            End If

            Dim Modbus_Addr As Int16
            ' Each history type selects its own start register. Types not listed, including a
            ' board never identified, use 661.
            Select Case IdentiBoard.iHistory_Type
                Case EnumHistoryType.HT_MC100
                    Modbus_Addr = 829
                Case EnumHistoryType.HT_DST4602
                    Modbus_Addr = 16312
                Case EnumHistoryType.HT_GC315
                    Modbus_Addr = 13181
                Case EnumHistoryType.HT_GC250
                    Modbus_Addr = 13181
                Case EnumHistoryType.HT_GC600
                    Modbus_Addr = 14148
                Case EnumHistoryType.HT_GC400
                    Modbus_Addr = 13181
                Case EnumHistoryType.HT_MC200
                    Modbus_Addr = 13632
                Case EnumHistoryType.HT_HS315
                    Modbus_Addr = 13181
                Case EnumHistoryType.HT_MC400
                    Modbus_Addr = 13181
                Case EnumHistoryType.HT_DPRO
                    Modbus_Addr = 14148
                Case EnumHistoryType.HT_ATS115
                    Modbus_Addr = 13094
                Case EnumHistoryType.HT_MP250
                    Modbus_Addr = 13181
                Case EnumHistoryType.HT_DC250
                    Modbus_Addr = 13181
                Case Else
                    Modbus_Addr = 661
            End Select
            If blnModbusRTU Then
                ' Ten plus two gives the 12 registers written, starting at Modbus_Addr.
                cod_err = MB_RTU_PresetHoldingRegisters(i32MBAddr, Modbus_Addr, 10 + 2, DevPlantName)
            Else
                cod_err = ModbusTcpSock.PresetHoldingRegisters(i32MBAddr, Modbus_Addr, 10 + 2, DevPlantName)
            End If
            If (cod_err = EnumMessageErrors.R_ERROR_NONE) Then
            End If
            ' The serial port is closed on the normal path; the TCP object is disposed in both
            ' modes.
            If blnModbusRTU Then
                Close_Serial_Port()
            End If
            ModbusTcpSock.Dispose()

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- Modbus_WritePlantName - ", True, "")
        End Try

    End Sub

    '-------------------- Identification from the board readings -----------------------
    Function Modbus_Request_Serial_Number() As Boolean
        ' Reads three input registers starting at 108 and shows them as a 12-digit hexadecimal
        ' serial number. It returns True only when the read succeeds. It opens no port or socket
        ' itself: it uses blnModbusRTU and PublicModbusTcpSock as left by other code.
        Dim cod_err As EnumMessageErrors
        Dim i16MBAddr As Int16
        Dim MB_Buff(300) As Integer
        Dim strSerialNumber As String
        Dim nn As Int32
        Dim stmp As String

        Modbus_Request_Serial_Number = False
        Try
            'Read slave device parameters
            i16MBAddr = txtMBAddr.Text
            If blnModbusRTU Then
                cod_err = MB_RTU_ReadInputRegisters(i16MBAddr, 108, 3, MB_Buff)
            Else
                cod_err = PublicModbusTcpSock.ReadInputRegisters(i16MBAddr, 108, 3, MB_Buff)
            End If
            If (cod_err = EnumMessageErrors.R_ERROR_NONE) Then
                strSerialNumber = String.Empty
                ' Each register becomes 4 hex digits, with zeros added on the left and only the
                ' last four digits kept. Each one is prepended, so the last register ends up
                ' first. For example, registers 0x1234, 0x5678 and 0x9ABC give "9ABC56781234".
                For nn = 0 To 2
                    stmp = Hex(MB_Buff(nn))
                    stmp = "0000" + stmp
                    stmp = stmp.Substring(stmp.Length - 4, 4)
                    strSerialNumber = stmp + strSerialNumber
                Next
                '--- Serial number
                txtIdCode.Text = strSerialNumber
                txtIdCode.Refresh()
                Modbus_Request_Serial_Number = True
            Else
                ' A failed read is only logged when the diagnostic level is above 0. The function
                ' still returns False either way.
                If byFlagDiagLev > 0 Then
                    LibErrorLogToDiskNet2.Log("Modbus_Request_Serial_Number - Error reading modbus registers. EnMsgErr=<" & cod_err.ToString & ">.", False, "")
                End If
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "- Modbus_Request_Serial_Number - ", True, "")
        End Try

    End Function

End Class
