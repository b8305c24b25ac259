Imports LibErrorLoggerNet2
Imports LibTcpNet
Imports System.IO
Imports System.Threading
Imports System.Text
Imports clsLanguages
Imports clsXmlSettings

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'MODBUS variables
#Region "MODBUS"

#End Region


#Region "MODBUS functions"
    'READ_HOLDING_REGISTERS = 0x03
    'Request
    'Function code		            1 Byte	    0x03
    'Starting Address	            2 Bytes	    0x0000 to 0xFFFF
    'Quantity of registers	        2 Bytes	    1 to 125 (0x7D)
    'Response	
    'Function code		            1 Byte	    0x03
    'Byte count	                    1 Byte	    2 x N*
    'Register value	                N* x 2 Bytes
    '*N = Quantity of registers
    'Error
    'Error code		                1 Byte	    0x83
    'Exception code		            1 Byte	    01 or 02 or 03 or 04
    Public Function MB_RTU_ReadHoldingRegisters(ByVal BusAddress As Short, ByVal FirstRegister As Integer, ByVal NumberOfRegisters As Short, ByRef ResultWord() As Integer) As EnumMessageErrors
        Dim RetVal As EnumMessageErrors
        ' The caller gets R_ERROR_TIMEOUT only if an exception is thrown before retCom is
        ' assigned. Otherwise it gets the send result or R_ERROR_ELAB_RX.
        RetVal = EnumMessageErrors.R_ERROR_TIMEOUT
        Try
            Dim strTxMsg As String
            ' This buffer has RXBUF_MAXBYTES + 1 elements, enough for the largest reply the timer
            ' can collect.
            Dim TheRxMsg(RXBUF_MAXBYTES) As Byte
            strTxMsg = MB_RTU_MakeReadHoldingRegisters(BusAddress, FirstRegister, NumberOfRegisters)
            Dim retCom As EnumMessageErrors
            'send frame to the MODBUS slave, and get a response
            retCom = MB_RTU_SendRequestModbus(strTxMsg, TheRxMsg)
            If retCom = EnumMessageErrors.R_ERROR_NONE Then
                If MB_RTU_ElabReadHoldingRegisters(TheRxMsg, ResultWord) Then
                    RetVal = EnumMessageErrors.R_ERROR_NONE
                Else
                    RetVal = EnumMessageErrors.R_ERROR_ELAB_RX
                End If
            Else
                RetVal = retCom
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_ReadHoldingRegisters", True, "")
        End Try
        Return RetVal
    End Function

    Public Function MB_RTU_MakeReadHoldingRegisters(ByVal BusAddress As Integer, ByVal FirstRegister As Integer, ByVal NumberOfRegisters As Integer) As String
        Dim StringToSend As String = String.Empty
        Try
            Dim strFrame As New StringBuilder(20000)
            strFrame.Append(Chr(BusAddress))                                                    'slave address 1 byte
            ' This must be set before the frame is sent, because the receive timer accepts only a
            ' reply whose function code equals MBfunRequested.
            MBfunRequested = EnumModbusOpcodes.READ_HOLDING_REGISTERS
            strFrame.Append(Chr(MBfunRequested))                                                'function code 1 byte
            ' Register numbers are 1-based here and sent 0-based, so FirstRegister must be at
            ' least 1. Register 1 is sent as 0x0000, and register 300 as 299 = 0x01, 0x2B.
            strFrame.Append(Chr((FirstRegister - 1) \ 256))                                     'start address high byte
            strFrame.Append(Chr((FirstRegister - 1) Mod 256))                                   'start address low byte
            strFrame.Append(Chr(NumberOfRegisters \ 256))                                       'n. registers high byte
            strFrame.Append(Chr(NumberOfRegisters Mod 256))                                     'n. registers low byte
            StringToSend = strFrame.ToString
            StringToSend = MB_RTU_Trailer(StringToSend)
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_MakeReadHoldingRegisters", True, "")
        End Try
        Return StringToSend
    End Function

    Public Function MB_RTU_ElabReadHoldingRegisters(ByVal MessageRx() As Byte, ByVal ResultWords() As Integer) As Boolean
        Dim RetVal As Boolean
        Dim itemp As Integer
        Dim i As Integer
        Dim itempWord As Integer
        Dim inxByte As Integer
        RetVal = False
        Try
            itemp = MessageRx(2)    'bytes counter
            ' The byte count is expected to be even. The / gives a Double, and the Integer
            ' assignment rounds halves to even, so 5 gives 2 and 7 gives 4.
            itemp = itemp / 2       'registers counter
            For i = 1 To itemp
                ' Register values start at offset 3, after address, function and byte count. Each
                ' is big-endian, so 0x01, 0x2C is 300.
                inxByte = 3 + ((i - 1) * 2)
                itempWord = MessageRx(inxByte)
                itempWord = itempWord * &H100
                itempWord = itempWord + MessageRx(inxByte + 1)
                ' ResultWords must hold at least byte count / 2 elements. A shorter array throws,
                ' and False is returned. The array is passed ByVal, but the caller's elements are
                ' still the ones filled.
                ResultWords(i - 1) = itempWord
            Next i
            RetVal = True
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_ElabReadHoldingRegisters", True, "")
        End Try
        Return RetVal
    End Function

    'READ_INPUT_REGISTERS = 0x04
    'Request
    'Function code		            1 Byte	    0x04
    'Starting Address	            2 Bytes	    0x0000 to 0xFFFF
    'Quantity of Input Registers	2 Bytes	    1 to 125 (0x7D)
    'Response	
    'Function code		            1 Byte	    0x04
    'Byte count	                    1 Byte	    2 x N*
    'Input Registers	            N* x 2 Bytes
    'N* = Quantity of Input Registers
    'Error	
    'Error code		                1 Byte	    0x84
    'Exception code	                1 Byte	    01 or 02 or 03 or 04
    Public Function MB_RTU_ReadInputRegisters(ByVal BusAddress As Short, ByVal FirstRegister As Integer, ByVal NumberOfRegisters As Short, ByRef ResultWord() As Integer) As EnumMessageErrors
        Dim RetVal As EnumMessageErrors
        RetVal = EnumMessageErrors.R_ERROR_TIMEOUT
        Try
            Dim strTxMsg As String
            Dim TheRxMsg(RXBUF_MAXBYTES) As Byte
            strTxMsg = MB_RTU_MakeReadInputRegisters(BusAddress, FirstRegister, NumberOfRegisters)
            Dim retCom As EnumMessageErrors
            'send frame to the MODBUS slave, and get a response
            retCom = MB_RTU_SendRequestModbus(strTxMsg, TheRxMsg)
            If retCom = EnumMessageErrors.R_ERROR_NONE Then
                If MB_RTU_ElabReadInputRegisters(TheRxMsg, ResultWord) Then
                    RetVal = EnumMessageErrors.R_ERROR_NONE
                Else
                    RetVal = EnumMessageErrors.R_ERROR_ELAB_RX
                End If
            Else
                RetVal = retCom
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_ReadInputRegisters", True, "")
        End Try
        Return RetVal
    End Function

    Public Function MB_RTU_MakeReadInputRegisters(ByVal BusAddress As Integer, ByVal FirstRegister As Integer, ByVal NumberOfRegisters As Integer) As String
        Dim StringToSend As String = String.Empty
        Try
            Dim strFrame As New StringBuilder(20000)
            strFrame.Append(Chr(BusAddress))                                                'slave address 1 byte
            MBfunRequested = EnumModbusOpcodes.READ_INPUT_REGISTERS
            strFrame.Append(Chr(MBfunRequested))                                            'function code 1 byte
            strFrame.Append(Chr((FirstRegister - 1) \ 256))                                     'start address high byte
            strFrame.Append(Chr((FirstRegister - 1) Mod 256))                                   'start address low byte
            strFrame.Append(Chr(NumberOfRegisters \ 256))                                       'n. registers high byte
            strFrame.Append(Chr(NumberOfRegisters Mod 256))                                     'n. registers low byte
            StringToSend = strFrame.ToString
            StringToSend = MB_RTU_Trailer(StringToSend)
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_MakeReadInputRegisters", True, "")
        End Try
        Return StringToSend
    End Function

    Public Function MB_RTU_ElabReadInputRegisters(ByVal MessageRx() As Byte, ByVal ResultWords() As Integer) As Boolean
        Dim RetVal As Boolean
        Dim itemp As Integer
        Dim i As Integer
        Dim itempWord As Integer
        Dim inxByte As Integer
        RetVal = False
        Try
            itemp = MessageRx(2)    'bytes counter
            itemp = itemp / 2       'registers counter
            For i = 1 To itemp
                inxByte = 3 + ((i - 1) * 2)
                itempWord = MessageRx(inxByte)
                itempWord = itempWord * &H100
                itempWord = itempWord + MessageRx(inxByte + 1)
                ResultWords(i - 1) = itempWord
            Next i
            RetVal = True
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_ElabReadInputRegisters", True, "")
        End Try
        Return RetVal
    End Function

    'READ_DEVICE_ID = 0x2B
    'Request
    'Code func	                    1 Byte	    0x2B
    'Type       	                1 Byte	    0x0E
    'ID       	                    1 Byte	    0x01 (Basic IDs Read)
    'Specified Object Id	        1 Byte	    0x00 0x06
    'Response	Byte
    'Code func	                    1 Byte	    0x2B
    'Type	                        1 Byte	    0x0E
    'ID Source	                    1 Byte	    01
    'Conformity Level	            1 Byte	    01 or 02 or 03
    'More Follows	                1 Byte	    00 or ff
    'Next Object Id	                1 Byte	    00 to xx
    'Number of Objects	            1 Byte	    0x00 0x06
    'List of	Object Id	        1 Byte	    0x00 to xx
    'Length of first object value	1 Byte	    x + ...
    'First object Value	            x Bytes	    ... only if xxxx> 0
    'Length of Second object value	1 Byte	    x + ...
    'Second object Value	        x Bytes	    ...
    'Length of last object value	1 Byte	    x
    'Last object Value	            x Bytes	    ...
    'Error
    'Error code		Error	    1 Byte	    0xAB
    'Exception code		        1 Byte
    'All ID available
    '00: Vendor name
    '01: Product code
    '02: Major and minor revision
    '03: Vendor URL
    '04: Product name
    '05: Model name
    'Basic ID
    'We only need the basic id

    Public Function MB_RTU_ReadDeviceID(ByVal BusAddress As Short, ByRef strResultID() As String) As EnumMessageErrors
        Dim RetVal As EnumMessageErrors
        RetVal = EnumMessageErrors.R_ERROR_TIMEOUT
        Try
            Dim strTxMsg As String
            Dim TheRxMsg(RXBUF_MAXBYTES) As Byte
            strTxMsg = MB_RTU_MakeReadDeviceId(BusAddress)
            Dim retCom As EnumMessageErrors
            'send frame to the MODBUS slave, and get a response
            retCom = MB_RTU_SendRequestModbus(strTxMsg, TheRxMsg)
            If retCom = EnumMessageErrors.R_ERROR_NONE Then
                If MB_RTU_ElabReadDeviceId(TheRxMsg, strResultID) Then
                    RetVal = EnumMessageErrors.R_ERROR_NONE
                Else
                    RetVal = EnumMessageErrors.R_ERROR_ELAB_RX
                End If
            Else
                RetVal = retCom
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_ReadDeviceID", True, "")
        End Try
        Return RetVal
    End Function

    Public Function MB_RTU_MakeReadDeviceId(ByVal BusAddress As Integer) As String
        Dim StringToSend As String = String.Empty
        Try
            Dim strFrame As New StringBuilder(20000)
            strFrame.Append(Chr(BusAddress))                                                'slave address 1 byte
            MBfunRequested = EnumModbusOpcodes.READ_DEVICE_ID
            strFrame.Append(Chr(MBfunRequested))                                            'function code 1 byte
            strFrame.Append(Chr(&HE))                                                       'type
            strFrame.Append(Chr(1))                                                         'id type (basic (1)
            strFrame.Append(Chr(0))                                                         'object start address
            StringToSend = strFrame.ToString
            StringToSend = MB_RTU_Trailer(StringToSend)
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_MakeReadDeviceId", True, "")
        End Try
        Return StringToSend
    End Function

    Public Function MB_RTU_ElabReadDeviceId(ByVal MessageRx() As Byte, ByRef strResultID() As String) As Boolean
        Dim RetVal As Boolean
        Try
            Dim inx As Integer
            ' Offset 7 holds the number of objects in the reply. At most 10 values are
            ' kept.
            Dim iTot As Integer = MessageRx(7)
            If iTot > 10 Then
                iTot = 10
            End If
            ' strResultID is ByRef, so this replaces the caller's array. Zero objects give an
            ' empty array.
            ReDim strResultID(iTot - 1)                                                 'need to resize the array as well
            ' Each pass first steps onto the object's length byte at offset 9, which follows the
            ' object id at offset 8.
            inx = 8                                                                     'start of the serial number string
            For iRownum = 1 To iTot
                Dim strID As String = String.Empty
                Dim bylenChar As Byte
                Dim byTemp As Byte
                Dim strTemp As String
                inx += 1
                bylenChar = MessageRx(inx)
                If bylenChar > 0 Then
                    For i = 1 To bylenChar
                        inx += 1
                        byTemp = MessageRx(inx)
                        ' Each byte becomes one character.
                        strTemp = Chr(byTemp)
                        strID = strID & strTemp
                    Next i
                End If
                strResultID(iRownum - 1) = strID
                ' This skips the id byte of the next object, so the next pass lands on its length
                ' byte.
                inx += 1
            Next iRownum
            RetVal = True
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_ElabReadDeviceId", True, "")
        End Try
        Return RetVal
    End Function

    'REPORT_SLAVE_ID = 0x11
    'Request
    'Function code		            1 Byte	0x11
    'Response	
    'Function code		            1 Byte	0x11
    'Byte count	                    1 Byte	Variable
    'Slave ID	                    Variable	
    'Run Indicator Status	        1 Byte	00 = OFF
    '                                        FF = ON
    'Additional Data	            Variable	
    'Error	
    'Error code		                1 Byte	    0x91
    'Exception code		            1 Byte	    01 or 02 or 03
    Public Function MB_RTU_ReportSlaveID(ByVal BusAddress As Short, ByRef strResultID As String) As EnumMessageErrors
        Dim RetVal As EnumMessageErrors
        RetVal = EnumMessageErrors.R_ERROR_TIMEOUT
        Try
            Dim strTxMsg As String
            Dim TheRxMsg(RXBUF_MAXBYTES) As Byte
            strTxMsg = MB_RTU_MakeReportSlaveId(BusAddress)
            Dim retCom As EnumMessageErrors
            'send frame to the MODBUS slave, and get a response
            retCom = MB_RTU_SendRequestModbus(strTxMsg, TheRxMsg)
            If retCom = EnumMessageErrors.R_ERROR_NONE Then
                If MB_RTU_ElabReportSlaveId(TheRxMsg, strResultID) Then
                    RetVal = EnumMessageErrors.R_ERROR_NONE
                Else
                    RetVal = EnumMessageErrors.R_ERROR_ELAB_RX
                End If
            Else
                RetVal = retCom
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_ReportSlaveID", True, "")
        End Try
        Return RetVal
    End Function

    Public Function MB_RTU_MakeReportSlaveId(ByVal BusAddress As Integer) As String
        Dim StringToSend As String = String.Empty
        Try
            Dim strFrame As New StringBuilder(20000)
            strFrame.Append(Chr(BusAddress))                                                'slave address 1 byte
            MBfunRequested = EnumModbusOpcodes.REPORT_SLAVE_ID
            strFrame.Append(Chr(MBfunRequested))                                            'function code 1 byte
            StringToSend = strFrame.ToString
            StringToSend = MB_RTU_Trailer(StringToSend)
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_MakeReportSlaveId", True, "")
        End Try
        Return StringToSend
    End Function

    Public Function MB_RTU_ElabReportSlaveId(ByVal MessageRx() As Byte, ByRef strResultID As String) As Boolean
        Dim RetVal As Boolean
        Try
            Dim itemp As Integer
            Dim i As Integer
            Dim byTemp As Byte
            Dim strTemp As String
            Dim strID As String
            ' The result always starts with "EB0". With a byte count of 0 or 1 nothing is
            ' appended.
            strID = "EB0"
            itemp = MessageRx(2)    'bytes counter
            If itemp > 1 Then
                For i = 1 To itemp - 1
                    ' Offset 3 is not read. For a count of 3, bytes 4 and 5 are appended, so 0x0A,
                    ' 0xFF gives "EB010255".
                    byTemp = MessageRx(3 + i)
                    ' Values of 100 or more give three digits, so the length of the result varies.
                    strTemp = byTemp.ToString("00")
                    strID = strID & strTemp
                Next i
            End If
            strResultID = strID
            RetVal = True
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_ElabReportSlaveId", True, "")
        End Try
        Return RetVal
    End Function

    'READ_AND_WRITE_REGISTER = 0x17
    'Request
    'Function code		            1 Byte	    0x17
    'Read Starting Address	        2 Bytes	    0x0000 to 0xFFFF
    'Quantity to Read	            2 Bytes	    0x0001 to 0x007D
    'Write Starting Address	        2 Bytes	    0x0000 to 0xFFFF
    'Quantity to Write	            2 Bytes	    0x0001 to 0x0079
    'Write Byte Count	            1 Byte	    2 x N
    'Write Registers Value	        2 x N Bytes	    
    '*N = Quantity to Write
    'Response
    'Function code		            1 Byte	    0x17
    'Byte Count	                    1 Byte	    2 x N*
    'Read Registers Value	        2 x N* Bytes	
    '*N = Quantity to Read
    'Error
    'Function code		Error code	1 Byte	    0xFF
    'Exception code		            1 Byte	    01 or 02 or 03 or 06
    Public Function MB_RTU_ReadAndWriteHoldingRegisters(ByVal BusAddress As Short, ByVal WriteFirstRegister As Integer, ByVal WriteNumberOfRegisters As Short, ByRef Write_Words() As Integer, ByVal ReadFirstRegister As Integer, ByVal ReadNumberOfRegisters As Short, ByRef Read_Words() As Integer) As EnumMessageErrors
        Dim RetVal As EnumMessageErrors
        Try
            RetVal = EnumMessageErrors.R_ERROR_TIMEOUT
            Dim strTxMsg As String
            Dim TheRxMsg(RXBUF_MAXBYTES) As Byte
            'Write holding register
            strTxMsg = MB_RTU_MakeReadAndWriteHoldingRegisters(BusAddress, WriteFirstRegister, WriteNumberOfRegisters, Write_Words, ReadFirstRegister, ReadNumberOfRegisters)
            Dim retCom As EnumMessageErrors
            'send frame to the MODBUS slave, and get a response
            retCom = MB_RTU_SendRequestModbus(strTxMsg, TheRxMsg)
            If retCom = EnumMessageErrors.R_ERROR_NONE Then
                ' The request is passed so that the reply's address and function code can be
                ' checked against it.
                If MB_RTU_ElabReadAndWriteHoldingRegisters(TheRxMsg, strTxMsg, Read_Words) Then
                    RetVal = EnumMessageErrors.R_ERROR_NONE
                Else
                    RetVal = EnumMessageErrors.R_ERROR_ELAB_RX
                End If
            Else
                RetVal = retCom
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_ReadAndWriteHoldingRegisters", True, "")
        End Try
        Return RetVal
    End Function

    Public Function MB_RTU_MakeReadAndWriteHoldingRegisters(ByVal BusAddress As Short, ByVal WriteFirstRegister As Integer, ByVal WriteNumberOfRegisters As Short, ByRef Write_Words() As Integer, ByVal ReadFirstRegister As Integer, ByVal ReadNumberOfRegisters As Short) As String
        Dim strFrame As String = ""
        Dim i As Integer
        Dim itemp As Integer
        Try
            'serial mode
            strFrame = strFrame & Chr(BusAddress)                                       'slave address 1 byte
            MBfunRequested = EnumModbusOpcodes.READ_AND_WRITE_REGISTER
            strFrame = strFrame & Chr(MBfunRequested)                                   'function code 1 byte
            ' Function 0x17 carries the read address and quantity before the write address and
            ' quantity.
            strFrame = strFrame & Chr((ReadFirstRegister - 1) \ 256)                    'start address high byte
            strFrame = strFrame & Chr((ReadFirstRegister - 1) Mod 256)                  'start address low byte
            strFrame = strFrame & Chr(ReadNumberOfRegisters \ 256)                      'n. registers high byte
            strFrame = strFrame & Chr(ReadNumberOfRegisters Mod 256)                    'n. registers low byte
            strFrame = strFrame & Chr((WriteFirstRegister - 1) \ 256)                   'start address high byte
            strFrame = strFrame & Chr((WriteFirstRegister - 1) Mod 256)                 'start address low byte
            strFrame = strFrame & Chr(WriteNumberOfRegisters \ 256)                     'n. registers high byte
            strFrame = strFrame & Chr(WriteNumberOfRegisters Mod 256)                   'n. registers low byte
            ' A single byte holding twice the write quantity.
            strFrame = strFrame & Chr(WriteNumberOfRegisters * 2)                       'byte counter
            ' Write_Words must hold WriteNumberOfRegisters elements from its lower bound. Each
            ' value must fit in 0 to 65535 and is sent high byte first.
            For i = LBound(Write_Words) To LBound(Write_Words) + WriteNumberOfRegisters - 1
                itemp = Write_Words(i)
                strFrame = strFrame & Chr(itemp \ 256)
                strFrame = strFrame & Chr(itemp Mod 256)
            Next i
            strFrame = MB_RTU_Trailer(strFrame)
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_MakeReadAndWriteHoldingRegisters", True, "")
        End Try
        Return strFrame
    End Function

    Public Function MB_RTU_ElabReadAndWriteHoldingRegisters(ByVal MessageRx() As Byte, ByVal MessageTx As String, ByVal ResultWords() As Integer) As Boolean
        Dim RetVal As Boolean
        RetVal = True
        Dim itemp As Integer
        Dim i As Integer
        Dim itempWord As Integer
        Dim inxByte As Integer
        'start of the message must be equal to the function code
        Dim inx As Integer
        Dim strTemp As String
        Dim bytTemp As Byte
        Try
            inx = 0
            'first three bytes rx are address, function code and byte count
            'first two tx are address, function code
            'check address and function code
            Do
                strTemp = Mid(MessageTx, inx + 1, 1)
                If strTemp = "" Or strTemp Is Nothing Then
                    strTemp = "0"
                End If
                bytTemp = Asc(strTemp)
                If MessageRx(inx) <> bytTemp Then
                    RetVal = False
                    GoTo Exit_Function
                End If
                inx = inx + 1
            Loop While inx <= 1
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_ElabReadAndWriteHoldingRegisters", True, "")
            RetVal = False
            GoTo Exit_Function
        End Try
        ' Set to False so that an exception during extraction returns False.
        RetVal = False
        'estraggo le words, che partono dal byte 3
        Try
            itemp = MessageRx(2)    'counters data
            itemp = itemp / 2       'on words -> itemp is the number of registers
            For i = 1 To itemp
                inxByte = 3 + ((i - 1) * 2)
                itempWord = MessageRx(inxByte)
                itempWord = itempWord * &H100
                itempWord = itempWord + MessageRx(inxByte + 1)
                ResultWords(i - 1) = itempWord
            Next i
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_ElabReadAndWriteHoldingRegisters", True, "")
            GoTo Exit_Function
        End Try
        RetVal = True
Exit_Function:
        Return RetVal
    End Function

    Private Function MB_RTU_Trailer(ByVal strMessage As String) As String
        Dim RetVal As String = String.Empty
        Try
            Dim iCrc As Integer
            Dim lo As Integer
            Dim hi As Integer
            Dim ACH As String
            Dim ACL As String
            Dim CodeArray(20) As Char
            Dim wholeString As String
            iCrc = CalcCRC16(strMessage)
            hi = Int(iCrc / 256)
            lo = iCrc Mod 256
            ACH = Chr(hi)
            ACL = Chr(lo)
            wholeString = strMessage
            ' The CRC goes on the wire low byte first. A CRC of 0x1234 appends 0x34 and then 0x12.
            wholeString = wholeString & ACL
            wholeString = wholeString & ACH
            CodeArray = wholeString.ToCharArray()
            RetVal = wholeString
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_Trailer", True, "")
        End Try
        Return RetVal
    End Function

    Public Function MB_RTU_SendRequestModbus(ByVal theTxMsg As String, ByRef TheRxMsg() As Byte) As EnumMessageErrors
        Dim RetVal As EnumMessageErrors = EnumMessageErrors.R_ERROR_NO_RESPONSE_DEVICE
        Try
            Dim StartTime As DateTime
            Dim blnMessageBetterThanPrevious As Boolean
            blnMessageBetterThanPrevious = False
            Dim i As Integer
            Dim chartmp(RXBUF_MAXBYTES) As Char
            Dim BytesToSend(RXBUF_MAXBYTES) As Byte
            ' The timer matches replies against this address, taken from the text box and not from
            ' the BusAddress the frame was built with, so the two must agree. Text that does not
            ' convert to a Byte throws, and the call returns R_ERROR_NO_RESPONSE_DEVICE.
            byModbus_Address = txtMBAddr.Text
            chartmp = theTxMsg.ToCharArray()
            ' Each character becomes one byte, so the frame length is the string length and must
            ' not exceed RXBUF_MAXBYTES + 1.
            For i = 0 To theTxMsg.Length - 1
                BytesToSend(i) = Asc(chartmp(i))
            Next i

            Dim inxAttempts As Integer
            inxAttempts = 0
            Do
                ModbusRTU_Status = EnumModbusStatus.R_STATUS_WORKING
                'clear reception buffer
                For i = 0 To TheRxMsg.GetUpperBound(0)
                    TheRxMsg(i) = 0
                Next i
                For i = 0 To bySerialRxMsg.GetUpperBound(0)
                    bySerialRxMsg(i) = 0
                Next
                'send message in byte values
                iSerialRxCnt = 0
                ' Bytes already held by the driver are dropped before writing, so the reply is
                ' collected from an empty buffer.
                serialPort.DiscardInBuffer()
                serialPort.Write(BytesToSend, 0, theTxMsg.Length)                                              'legge i dati dalla stringa in byte e li mette nel buffer (con la lunghezza)
                strSerialRx = String.Empty
                iSerialTimeOut = 0
                blnExceptionReceived = False
                TimerSerialPort.Enabled = True
                ' This gives the slave time to start answering before the status is polled.
                Thread.Sleep(50)
                Do
                    Thread.Sleep(10)
                    ' The serial timer is a Windows Forms timer whose Tick runs on this UI thread,
                    ' so DoEvents is what lets it run and change ModbusRTU_Status; without it this
                    ' loop would never see the status leave R_STATUS_WORKING.
                    Application.DoEvents()
                    ' Clearing blnCommunicationCommitted from elsewhere aborts the wait at once,
                    ' with no further attempts.
                    If blnCommunicationCommitted = False Then
                        GoTo Exit_Function
                    End If
                Loop While ModbusRTU_Status = EnumModbusStatus.R_STATUS_WORKING
                inxAttempts = inxAttempts + 1
                If ModbusRTU_Status = EnumModbusStatus.R_STATUS_OK Then
                    RetVal = EnumMessageErrors.R_ERROR_NONE
                    ' The copy starts at the address byte, so every Elab function can read fixed
                    ' offsets (byte count at 2, object count at 7). The two CRC bytes are copied
                    ' as well.
                    For i = 0 To iMB_LenMessage - 1
                        TheRxMsg(i) = bySerialRxMsg(i + iMB_StartMessage)
                    Next
                    Exit Do
                ElseIf ModbusRTU_Status = EnumModbusStatus.R_STATUS_PAUSE Then
                    RetVal = EnumMessageErrors.R_ERROR_DISABLED
                    Exit Do
                ElseIf ModbusRTU_Status = EnumModbusStatus.R_ERROR_EXCEPTION Then
                    RetVal = EnumMessageErrors.R_ERROR_STRUCT
                    Exit Do
                End If
                Thread.Sleep(100)
            Loop While inxAttempts < 3
            StartTime = Now
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - MB_RTU_SendRequestModbus", True, "")
        End Try
Exit_Function:
        Return RetVal
    End Function

    Private Sub TimerSerialPort_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerSerialPort.Tick
        Dim i As Integer
        Dim iTemp As Integer
        Dim byTemp As Byte
        Dim FoundStartMessage As Boolean
        Dim MBfuncCode As EnumModbusOpcodes
        Dim iCountOfBytes As Integer
        Dim inxStartMessage As Integer
        Dim inx1 As Integer
        Dim numBytes As Integer

        Try
            ' With the port closed the timer stops but the status is left unchanged.
            If serialPort.IsOpen = False Then
                TimerSerialPort.Enabled = False
            Else
                numBytes = serialPort.BytesToRead                                       'gets the number of bytes in the buffer
                If numBytes > 0 Then
                    For i = 1 To numBytes
                        ' bySerialRxMsg needs at least RXBUF_MAXBYTES elements, because indexes up
                        ' to RXBUF_MAXBYTES - 1 are written here.
                        If iSerialRxCnt < RXBUF_MAXBYTES Then
                            'Instead of reading "byte by byte" we could do: SerialPort.Read.
                            bySerialRxMsg(iSerialRxCnt) = serialPort.ReadByte()                   'store the received byte
                            iSerialRxCnt = iSerialRxCnt + 1
                        Else
                            ' When 300 bytes are stored without a complete frame, everything
                            ' collected is discarded. Bytes still in the driver are read on the
                            ' next tick.
                            iSerialRxCnt = 0
                            Exit For
                        End If
                    Next i
                End If
                If iSerialRxCnt > 3 Then
                    FoundStartMessage = False
                    iCountOfBytes = 0
                    inxStartMessage = 0
                    For inx1 = 0 To iSerialRxCnt - 1
                        byTemp = bySerialRxMsg(inx1)
                        If FoundStartMessage = False Then
                            If byTemp = byModbus_Address Then
                                FoundStartMessage = True
                                inxStartMessage = inx1
                                ' Address, function and byte count are needed before a length can
                                ' be computed. With fewer than 3 bytes from the start, the length
                                ' stays 0.
                                If iSerialRxCnt < inx1 + 3 Then
                                    Exit For
                                End If
                            End If
                        Else
                            ' A function code above 128 is an exception reply, for example 0x83
                            ' for a failed 0x03 request. It is always 5 bytes long: address, code,
                            ' exception code and 2 CRC bytes.
                            If byTemp > 128 Then
                                iCountOfBytes = 5
                                blnExceptionReceived = True
                            Else
                                MBfuncCode = byTemp
                                If MBfuncCode = MBfunRequested Then
                                    'cerca la lunghezza del messaggio
                                    Select Case MBfuncCode
                                        Case EnumModbusOpcodes.READ_INPUT_REGISTERS
                                            byTemp = bySerialRxMsg(inxStartMessage + 2)
                                            ' The length is the byte count plus 5: address,
                                            ' function, count and 2 CRC bytes. Two registers give
                                            ' a count of 4 and a 9-byte frame.
                                            iCountOfBytes = byTemp + 5
                                        Case EnumModbusOpcodes.READ_HOLDING_REGISTERS
                                            byTemp = bySerialRxMsg(inxStartMessage + 2)
                                            iCountOfBytes = byTemp + 5
                                        Case EnumModbusOpcodes.PRESET_SINGLE_REGISTER
                                            iCountOfBytes = 8
                                        Case EnumModbusOpcodes.PRESET_MULTIPLE_REGISTERS
                                            iCountOfBytes = 8
                                        Case EnumModbusOpcodes.MASK_WRITE_REGISTER
                                            iCountOfBytes = 10
                                        Case EnumModbusOpcodes.READ_DEVICE_ID
                                            ' The 10 is 8 header bytes up to the object count at
                                            ' offset 7, plus the 2-byte CRC. Until that many bytes
                                            ' are buffered the length stays 0 and the next tick
                                            ' tries again.
                                            If iSerialRxCnt >= (inxStartMessage + 10) Then
                                                iCountOfBytes = 10
                                                Dim iRemainingRowsToParse As Integer
                                                iRemainingRowsToParse = bySerialRxMsg(inxStartMessage + 7)
                                                ' Each object adds its id byte, its length byte and
                                                ' its value. With one 5-character object the frame
                                                ' is 10 + 2 + 5 = 17 bytes: 8 header bytes, id,
                                                ' length, 5 value bytes and the 2-byte CRC.
                                                iTemp = 9
                                                While iRemainingRowsToParse > 0
                                                    If iSerialRxCnt >= iTemp + inxStartMessage + 1 Then
                                                        Dim inxTo As Integer
                                                        inxTo = 2 + bySerialRxMsg(inxStartMessage + iTemp)
                                                        iTemp = iTemp + inxTo
                                                        iRemainingRowsToParse = iRemainingRowsToParse - 1
                                                        iCountOfBytes = iCountOfBytes + inxTo
                                                        If iSerialRxCnt < iCountOfBytes Then
                                                            iCountOfBytes = 0
                                                            iRemainingRowsToParse = 0
                                                        End If
                                                    Else
                                                        iCountOfBytes = 0
                                                        iRemainingRowsToParse = 0
                                                    End If
                                                End While
                                            End If
                                        Case EnumModbusOpcodes.REPORT_SLAVE_ID
                                            byTemp = bySerialRxMsg(inxStartMessage + 2)
                                            iCountOfBytes = byTemp + 5
                                        Case EnumModbusOpcodes.READ_AND_WRITE_REGISTER
                                            byTemp = bySerialRxMsg(inxStartMessage + 2)
                                            iCountOfBytes = byTemp + 5
                                    End Select
                                End If
                            End If
                            ' Only the byte right after the first address match is checked. If it
                            ' is not the requested function, no later address byte in the buffer
                            ' is tried as a frame start.
                            Exit For
                        End If
                    Next
                    If iCountOfBytes > 0 Then
                        'verifica se ha ricevuto tutto il messaggio
                        If iSerialRxCnt >= (inxStartMessage + iCountOfBytes) Then
                            'check crc
                            Dim crctemp As Integer
                            crctemp = CalcCRC16_in_byte(bySerialRxMsg, inxStartMessage, iCountOfBytes)
                            ' The received CRC is the last two bytes, low byte first. Bytes 0x34
                            ' then 0x12 give 0x1234.
                            i = inxStartMessage + iCountOfBytes - 1
                            iTemp = bySerialRxMsg(i) * 256
                            iTemp = iTemp + bySerialRxMsg(i - 1)
                            If crctemp = iTemp Then
                                If Not blnExceptionReceived Then
                                    ModbusRTU_Status = EnumModbusStatus.R_STATUS_OK
                                    RxLed_change()
                                Else
                                    ' An exception reply with a good CRC ends the retries, and the
                                    ' send call returns R_ERROR_STRUCT.
                                    ModbusRTU_Status = EnumModbusStatus.R_ERROR_EXCEPTION
                                End If
                                iMB_StartMessage = inxStartMessage
                                iMB_LenMessage = iCountOfBytes
                            Else
                                ModbusRTU_Status = EnumModbusStatus.R_ERROR_CHECKSUM
                            End If
                            TimerSerialPort.Enabled = False
                            Exit Sub
                        End If
                    Else
                        'When we ask modbus ID the header cannot be measured, so we leave it as
                        'R_WORKING to continue collecting data during the timeout
                        If MBfuncCode <> EnumModbusOpcodes.READ_DEVICE_ID Then
                            ' A wrong function code, or no address byte found, ends the wait with
                            ' this status and the attempt is retried. For device ID a zero length
                            ' only means the frame is incomplete, so the status stays working
                            ' until more bytes arrive or the timeout fires.
                            ModbusRTU_Status = EnumModbusStatus.R_ERROR_MODBUS_FUNCTION
                        End If
                    End If
                End If
                ' The timeout is counted in ticks since the timer was enabled, not in
                ' milliseconds. The count is reset for every attempt.
                If iSerialTimeOut >= SERIAL_TIMEOUT Then
                    strSerialRx = String.Empty
                    iSerialTimeOut = 0
                    TimerSerialPort.Enabled = False
                    ModbusRTU_Status = EnumModbusStatus.R_ERROR_TIMEOUT
                Else
                    iSerialTimeOut += 1
                End If
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - TimerSerialPort_Tick - Receiving data from serial port.", True, "")
        End Try
    End Sub
#End Region

End Class
