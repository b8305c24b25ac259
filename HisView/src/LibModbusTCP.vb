Imports System.Text
Imports System.Net
Imports System.Net.Sockets

Imports LibRemoteDataService
Imports LibErrorLoggerNet2


''' <summary>
''' I/O Lib for Controller Using Modbus Protocol
''' </summary>
''' <remarks></remarks>
Public Class LibModbusTCP
    Implements IDisposable
    ''' <summary>
    ''' One instance talks to one device endpoint. Each request builds its own frame, waits for the
    ''' reply and closes the socket, so the next call connects again.
    ''' </summary>
    Const PROTNAME As String = "Modbus TCP"
    Const LEN_TCP_HEADER As Integer = 6

    ''' <summary>
    ''' Transaction counter shared by every request from this instance. AddMbapHeader advances it
    ''' once per frame, so replies can be matched to their request.
    ''' </summary>
    Private mTranID As Long

    Private theStringBuilder As StringBuilder
    Private theServerNameOrIP As String
    Private theTcpPort As Integer
    Private theTimeOut As Integer

    Private theSocket As Socket

    ''' <summary>
    ''' TimeOut is in milliseconds, because SendRequestModbusTCP compares it with TotalMilliseconds.
    ''' </summary>
    Public Sub New(ServerNameOrIP As String, TcpPort As Integer, TimeOut As Integer)
        theServerNameOrIP = ServerNameOrIP
        theTcpPort = TcpPort
        theTimeOut = TimeOut
        theStringBuilder = Nothing
        theSocket = Nothing
    End Sub

#Region "IDisposable Support"

    ''' <summary>
    ''' Standard routine for Implement disposable 
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub

    ''' <summary>
    ''' If disposable then release alla de the used risorces 
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
        If Not Me.disposed Then
            Me.disposed = True
            If disposing Then
                DisConnect()
                theStringBuilder = Nothing
                GC.SuppressFinalize(Me)
            End If
        End If
    End Sub
    Protected disposed As Boolean

#End Region


    ''' <summary>
    ''' Connect to device
    ''' </summary>
    ''' <returns>True: connected</returns>
    ''' <remarks></remarks>
    Private Function Connect(Reconnect As Boolean) As Boolean

        ' With Reconnect False an open connected socket is reused. Otherwise the old socket is
        ' closed and a new one is built.
        If (Not Reconnect) Then
            If (theSocket IsNot Nothing) Then
                If (theSocket.Connected) Then
                    Return True
                End If
            End If
        End If

        '--- disconnect ---
        Connect = False
        ' Connect was set to False above, so every Exit Function below returns False.
        DisConnect()


        '--- creates connection ---
        Dim theIPAddress As IPAddress
        Dim theEndPoint As IPEndPoint

        Try
            ' The socket is created for IPv4 (InterNetwork), so the address it connects to has to
            ' be an IPv4 address.
            theSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - Socket Not Created", True, "")
        End Try

        ' resolve ip address
        Try
            ' A literal address is tried first. Only when parsing throws is the name resolved
            ' through DNS.
            theIPAddress = IPAddress.Parse(theServerNameOrIP)
        Catch ex As Exception

            ' BUG Not resolve locale name (13/03/2013)
            Try
                Dim hostEntry As IPHostEntry = System.Net.Dns.GetHostEntry(theServerNameOrIP)
                ' The first IPv4 address returned by DNS is used, as the socket is IPv4 only.
                theIPAddress = Array.Find(hostEntry.AddressList, Function(a) a.AddressFamily = AddressFamily.InterNetwork)
            Catch ex1 As Exception
                LibErrorLogToDiskNet2.Log(ex.Message & " - Unable to resolve Server Name", True, "")
                Exit Function
            End Try
        End Try

        ' creates endpoint
        Try
            theEndPoint = New IPEndPoint(theIPAddress, theTcpPort)
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - EndPoint not created", True, "")
            Exit Function
        End Try

        ' connect
        Try
            theSocket.Connect(theEndPoint)
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - Not connected to the device", True, "")
            Exit Function
        End Try

        ' Connect can return without throwing, so Connected is still checked before the socket is
        ' treated as usable.
        If (Not theSocket.Connected) Then
            LibErrorLogToDiskNet2.Log("Cannot connect to device ", True, "")
            Exit Function
        End If

        Return True

    End Function

    Private Sub DisConnect()
        If theSocket IsNot Nothing Then
            Try
                ' Shutdown throws on a socket that is not connected. That exception is ignored,
                ' and Close still runs in Finally.
                theSocket.Shutdown(SocketShutdown.Both)
            Catch ex As Exception
            Finally
                theSocket.Close()
            End Try
        End If
    End Sub


    Public Function SendRequestModbusTCP(theTxMsg As String, ByRef TheRxMsg As Byte()) As EnumMessageErrors
        Dim blnReconnectTried As Boolean = False
        SendRequestModbusTCP = EnumMessageErrors.R_ERROR_NO_RESPONSE_DEVICE
        '--- Connect to the device ---
        Dim Index As Integer
        ' Clears the caller's buffer, so a failed request never leaves bytes from an earlier reply
        ' in it.
        For Index = 0 To TheRxMsg.GetUpperBound(0)
            TheRxMsg(Index) = 0
        Next

        ' Reuses the existing connection if one is up. Otherwise a new one is opened.
        If Not Connect(False) Then
            'message not sended
            Return EnumMessageErrors.R_ERROR_TCP_CONNECTION
        End If

        '--- read all the data available and throw it away ---
        Dim Available As Integer
        Dim BuffRx() As Byte
        Try
            ' Drops any bytes already waiting, such as a late reply to an earlier request, so they
            ' are not read as the answer to this one.
            Available = theSocket.Available
            If Available > 0 Then
                ReDim BuffRx(0 To Available - 1)
                Available = theSocket.Receive(BuffRx)
            End If
        Catch ex As Exception
            ' blnReconnectTried allows one reconnect per call, shared between the drain step and
            ' the send step. A second failure returns R_ERROR_TIMEOUT.
            If blnReconnectTried Then
                Return EnumMessageErrors.R_ERROR_TIMEOUT
            End If
            blnReconnectTried = True
            If Not Connect(True) Then
                Return EnumMessageErrors.R_ERROR_TIMEOUT
            End If
        End Try


        '--- send data ---
        Dim bMessageTx() As Byte
        bMessageTx = LibTcpNet.CharArrayToByteArray(theTxMsg.ToCharArray)
        Try
            ' bMessageTx is kept because CheckResponseData later compares the reply header with
            ' it.
            theSocket.Send(bMessageTx)
        Catch ex As Exception
            If blnReconnectTried Then
                SendRequestModbusTCP = EnumMessageErrors.R_ERROR_TIMEOUT
                LibErrorLogToDiskNet2.Log(ex.Message & " - SendRequestModbusTCP: on send (1)", True, "")
                Return SendRequestModbusTCP
            End If
            blnReconnectTried = True
            If Not Connect(True) Then
                SendRequestModbusTCP = EnumMessageErrors.R_ERROR_TIMEOUT
                LibErrorLogToDiskNet2.Log(ex.Message & " - SendRequestModbusTCP: on send (2)", True, "")
                Return SendRequestModbusTCP
            End If

            ' After a successful reconnect the request is sent once more.
            Try
                theSocket.Send(bMessageTx)
            Catch ex3 As Exception
                SendRequestModbusTCP = EnumMessageErrors.R_ERROR_TIMEOUT
                LibErrorLogToDiskNet2.Log(ex3.Message & " - SendRequestModbusTCP: on send (3)", True, "")
                theSocket.Close()

                Return SendRequestModbusTCP
            End Try

        End Try

        Dim dtStart As Date
        dtStart = Date.Now
        Dim bMessageRx() As Byte
        Dim bFrameRx() As Byte = New Byte() {}
        ' Polls until TimeOut ms have passed, the socket drops, a complete reply arrives, or the
        ' communication flag is cleared. Without a complete reply the result stays
        ' R_ERROR_NO_RESPONSE_DEVICE.
        Do While theSocket.Connected And Date.Now.Subtract(dtStart).TotalMilliseconds <= theTimeOut
            '--- check if we received data ---
            Try
                Available = theSocket.Available

            Catch ex As Exception

                Try
                    ' Sends one zero byte as a probe. Socket.Connected only reflects the last
                    ' operation, so this refreshes it before it is tested.
                    theSocket.Send(New Byte(0) {})
                    If (Not theSocket.Connected) Then
                        SendRequestModbusTCP = EnumMessageErrors.R_ERROR_TIMEOUT
                        LibErrorLogToDiskNet2.Log(ex.Message & " - SendRequestModbusTCP: on request available", True, "")

                        Return SendRequestModbusTCP
                    End If
                Finally
                    ' Available is forced to 0 so this pass reads nothing and the loop goes on
                    ' waiting.
                    Available = 0
                End Try
            End Try

            '--- read the data ---
            ReDim bMessageRx(0 To 1)
            bMessageRx(0) = 0
            If Available > 0 Then
                ReDim bMessageRx(0 To Available - 1)

                Try
                    Available = theSocket.Receive(bMessageRx)
                Catch ex1 As Exception

                    Try
                        theSocket.Send(New Byte(0) {})
                        If (Not theSocket.Connected) Then
                            SendRequestModbusTCP = EnumMessageErrors.R_ERROR_TIMEOUT
                            LibErrorLogToDiskNet2.Log(ex1.Message & " - SendRequestModbusTCP: on receive", True, "")

                            Return SendRequestModbusTCP
                        End If
                    Finally
                        Available = 0
                    End Try
                End Try

            End If

            ' Available now holds the count from Receive. Zero means nothing was read in this
            ' pass.
            If Available > 0 Then
                ReDim Preserve bFrameRx(0 To bFrameRx.Length + Available - 1)
                Array.Copy(bMessageRx, 0, bFrameRx, bFrameRx.Length - Available, Available)
                ' The caller's array is replaced by the received array, so its length becomes the
                ' number of bytes received so far.
                TheRxMsg = bFrameRx

                ' The header and exception checks run only once the MBAP length says the frame is
                ' complete.
                If CheckResponseComplete(TheRxMsg) = EnumRxStatus.RX_COMPLETE Then
                    'Led Rx ON
                    frmMain.RxLed_change()

                    SendRequestModbusTCP = CheckResponseData(bMessageTx, TheRxMsg)
                    System.Threading.Thread.Sleep(20)
                    Exit Do
                End If
            Else
                ' DoEvents keeps the form responsive while waiting. The 5 ms sleep keeps the poll
                ' from spinning.
                Application.DoEvents()
                System.Threading.Thread.Sleep(5)
                If Not frmMain.blnCommunicationCommitted Then
                    Exit Do
                End If
            End If

        Loop

        ' Runs on every exit from the loop, so each request uses its own TCP connection.
        DisConnect()

    End Function

    Private Function CheckAnswer(ByVal theAnswer As String) As Boolean

        ' 1) check null length
        ' 2) check start and end of response
        ' 3) check message length
        Dim Pos As Integer
        Dim CheckNextPosition As Boolean
        Dim MsgLen As Integer

        Do
            CheckNextPosition = False

            ' Looks for a frame framed by "<<" and ">>", with a 4-byte length in chars 2..5.
            Pos = theAnswer.IndexOf("<<")
            If Pos >= 0 Then

                theAnswer = theAnswer.Substring(Pos)
                If theAnswer.Length >= 6 Then
                    '<<PP PP PP xx 0, [yy....]  >>
                    MsgLen = 0
                    ' The length is little endian: char 5 is the most significant byte. For
                    ' example, chars 2..5 = 10,0,0,0 give MsgLen 10.
                    MsgLen = (MsgLen * 256) + Asc(theAnswer.Chars(5))
                    MsgLen = (MsgLen * 256) + Asc(theAnswer.Chars(4))
                    MsgLen = (MsgLen * 256) + Asc(theAnswer.Chars(3))
                    MsgLen = (MsgLen * 256) + Asc(theAnswer.Chars(2))

                    If (theAnswer.Length >= MsgLen) Then
                        'Device answer can be preceeded by an echo of the sent message: it should be ignored.
                        Pos = theAnswer.IndexOf(">>")
                        ' ">>" must start at MsgLen - 2. For example, with MsgLen 10 it must be at
                        ' index 8.
                        If Pos = MsgLen - 2 Then
                            'OK - found
                            Return True
                        Else
                            'the end of the message is not yet imported:try again
                            theAnswer = theAnswer.Substring(2)
                            CheckNextPosition = True
                        End If
                    End If

                End If
            End If
        Loop While (CheckNextPosition = True)

        Return False
    End Function
    Private Function CheckResponseComplete(btMessageRx() As Byte) As EnumRxStatus
        CheckResponseComplete = EnumRxStatus.RX_NOT_COMPLETE

        Dim lngLenMesssageRx As Long
        ' Verify the minimum length of the TCP message = 6 bytes
        If btMessageRx.Length >= LEN_TCP_HEADER Then

            ' len of receive message
            lngLenMesssageRx = btMessageRx(4)
            lngLenMesssageRx *= 256
            lngLenMesssageRx += btMessageRx(5)

            ' Verify end message
            If btMessageRx.Length >= lngLenMesssageRx + LEN_TCP_HEADER Then
                Return EnumRxStatus.RX_COMPLETE
            End If

        End If
    End Function
    Private Function CheckResponseData(bytMessageTx() As Byte, bytMessageRx() As Byte) As EnumMessageErrors
        ' *** BUG 04/04/2014 *** 
        CheckResponseData = EnumMessageErrors.R_ERROR_NONE

        Try
            Dim lngTranIDTx, lngTranIDRx As Long
            Dim intFunctionCodeTx, intFunctionCodeRx As Integer
            Dim intExceptionCode As Integer
            '--- check transaction ID ---
            lngTranIDRx = bytMessageRx(0)
            lngTranIDRx *= 256
            lngTranIDRx += bytMessageRx(1)

            lngTranIDTx = bytMessageTx(0)
            lngTranIDTx *= 256
            lngTranIDTx += bytMessageTx(1)

            ' A mismatch is recorded but checking continues. An exception code found below
            ' replaces it; otherwise R_ERROR_STRUCT is returned.
            If lngTranIDTx <> lngTranIDRx Then
                CheckResponseData = EnumMessageErrors.R_ERROR_STRUCT
            End If
            '--- function code ---
            intFunctionCodeTx = bytMessageTx(7)
            intFunctionCodeRx = bytMessageRx(7)

            ' Bit 0x80 of the function code marks an exception reply. Its exception code is in
            ' byte 8.
            If (intFunctionCodeRx And &H80) Then
                '--- exception code ----
                intExceptionCode = bytMessageRx(8)

                ' error code
                Select Case intExceptionCode
                    Case EnumModbusExceptionCodes.EXCEPTION_ILLEGAL_FUNCTION
                        Return EnumMessageErrors.R_EXCEP_01_ILLEGAL_FUNCTION
                    Case EnumModbusExceptionCodes.EXCEPTION_ILLEGAL_DATA_ADDRESS
                        Return EnumMessageErrors.R_EXCEP_02_ILLEGAL_DATA_ADDRESS
                    Case EnumModbusExceptionCodes.EXCEPTION_ILLEGAL_DATA_VALUE
                        Return EnumMessageErrors.R_EXCEP_03_ILLEGAL_DATA_VALUE
                    Case EnumModbusExceptionCodes.EXCEPTION_SLAVE_DEVICE_FAILURE
                        Return EnumMessageErrors.R_EXCEP_04_SLAVE_DEVICE_FAILURE
                    Case EnumModbusExceptionCodes.EXCEPTION_ACKNOWLEDGE
                        Return EnumMessageErrors.R_EXCEP_05_ACKNOLEDGE
                    Case EnumModbusExceptionCodes.EXCEPTION_SLAVE_DEVICE_BUSY
                        Return EnumMessageErrors.R_EXCEP_06_SLAVE_DEVICE_BUSY
                    Case EnumModbusExceptionCodes.EXCEPTION_NEGATIVE_ACKNOWLEDGE
                        Return EnumMessageErrors.R_EXCEP_07_NEGATIVE_ACKNOLEDGE
                    Case EnumModbusExceptionCodes.EXCEPTION_MEMORY_PARITY_ERROR
                        Return EnumMessageErrors.R_EXCEP_08_MEMORY_PARITY_ERROR
                    Case EnumModbusExceptionCodes.EXCEPTION_GATEWAY_PATH_UNAVAILABLE
                        Return EnumMessageErrors.R_EXCEP_0A_GATEWAY_PATH_UNAV
                    Case EnumModbusExceptionCodes.EXCEPTION_GATEWAY_TARGET_DEVICE_FAIL
                        Return EnumMessageErrors.R_EXCEP_0B_GATEWAY_TARGET_FAIL

                    ' Code 09 and any code above 0B are reported as R_ERROR_STRUCT.
                    Case Else
                        Return EnumMessageErrors.R_ERROR_STRUCT
                End Select

            Else
                ' A normal reply must carry the same function code as the request.
                If intFunctionCodeTx <> intFunctionCodeRx Then
                    Return EnumMessageErrors.R_ERROR_STRUCT
                Else
                    ' message ok
                    Exit Function
                End If
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - CheckResponseData", True, "")
            Return EnumMessageErrors.R_ERROR_STRUCT
        End Try
    End Function


    '--- READ INPUT REGISTER (04) ---
    ''' <summary>
    ''' Read Input Register for Controller using Modbus TCP
    ''' </summary>
    ''' <param name="BusAddress">Slave Unit Identifier</param>
    ''' <param name="FirstRegister">First Register To be Red</param>
    ''' <param name="NumberOfRegisters">Number of Registesr</param>
    ''' <param name="ResultWord">Result Word Read from Modbus Controller</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadInputRegisters(ByVal BusAddress As Short, ByVal FirstRegister As Integer, ByVal NumberOfRegisters As Short, ByRef ResultWord() As Integer) As EnumMessageErrors
        ReadInputRegisters = EnumMessageErrors.R_ERROR_TIMEOUT
        Dim strMessageTx As String = MakeReadInputRegisters(BusAddress, FirstRegister, NumberOfRegisters)
        Dim Ris As EnumMessageErrors
        ' Initial receive buffer. SendRequestModbusTCP replaces it with the received bytes.
        Dim bytMessageRx(300) As Byte
        Ris = SendRequestModbusTCP(strMessageTx, bytMessageRx)
        If Ris = EnumMessageErrors.R_ERROR_NONE Then
            ' A reply that passed the header checks but fails parsing is reported as
            ' R_ERROR_ELAB_RX, not as a communication error.
            If ElabReadInputRegisters(bytMessageRx, ResultWord) Then
                ReadInputRegisters = EnumMessageErrors.R_ERROR_NONE
            Else
                ReadInputRegisters = EnumMessageErrors.R_ERROR_ELAB_RX
            End If
        Else
            ReadInputRegisters = Ris
        End If
    End Function

    ''' <summary>
    ''' Make Read Input Register Request
    ''' </summary>
    ''' <param name="BusAddress">Slave Unit Identifier</param>
    ''' <param name="FirstRegister">First Register To be Read</param>
    ''' <param name="NumberOfRegisters">Number of Registesr</param>
    ''' <returns>String Message Request Formatted </returns>
    ''' <remarks></remarks>
    Public Function MakeReadInputRegisters(ByVal BusAddress As Integer, ByVal FirstRegister As Integer, ByVal NumberOfRegisters As Integer) As String

        Dim ris As String

        Dim ns As New StringBuilder(20000)
        ns.Append(Chr(BusAddress)) 'Modbus address
        ns.Append(ChrW(EnumModbusOpcodes.READ_INPUT_REGISTERS)) 'Function number
        ' FirstRegister is 1-based; the frame carries the 0-based address. For example,
        ' FirstRegister 300 is sent as 299, giving bytes 1 and 43.
        ns.Append(Chr((FirstRegister - 1) \ 256))  'Address first register high
        ns.Append(Chr((FirstRegister - 1) Mod 256))      'Address first register low
        ns.Append(Chr(NumberOfRegisters \ 256))   'Number of registers high
        ns.Append(Chr((NumberOfRegisters Mod 256)))     'Number of registers low
        ris = ns.ToString()
        ris = AddMbapHeader(ris)

        Return ris
    End Function

    ''' <summary>
    ''' Process Received Input Read Register Response
    ''' </summary>
    ''' <param name="MessageRx">Message Response</param>
    ''' <param name="ResultWords">Result Word Read from Modbus Controller</param>
    ''' <returns>True: Read data Successfull</returns>
    ''' <remarks></remarks>
    Public Function ElabReadInputRegisters(ByVal MessageRx As Byte(), ByVal ResultWords() As Integer) As Boolean

        ElabReadInputRegisters = False

        '<<'>>
        '<<04 D1 E2>> F1 F1 F2 F2 F3 F3 0 a LSB MSB 00 36 A3 09>>

        Try
            Dim Maxregs As Integer
            ' Byte 8 is the byte count, two bytes per register. "/" divides as Double and rounds
            ' to even on assignment, so a count of 7 gives 4.
            Maxregs = MessageRx(8) / 2
            Dim I As Integer
            Dim W As Integer
            Dim Pos As Integer

            For I = 1 To Maxregs
                ' Register data starts at byte 9, high byte first. For example, register 2 is
                ' built from bytes 11 and 12.
                Pos = 8 + 1 + (I - 1) * 2
                W = MessageRx(Pos)
                W = W * 256
                W = W + MessageRx(Pos + 1)
                ' ResultWords must hold at least byte count / 2 elements. The writes land in the
                ' caller's array, because arrays are passed as references.
                ResultWords(I - 1) = W
            Next

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - ElabReadInputRegisters", True, "")
            Return False
        End Try
        ElabReadInputRegisters = True
    End Function
    '--------------------------------

    '--- READ HOLDING REGISTER (03) ---
    ''' <summary>
    ''' Read Holding Register for Modbus Controller 
    ''' </summary>
    ''' <param name="BusAddress">Slave Unit Identifier</param>
    ''' <param name="FirstRegister">First Register To be Red</param>
    ''' <param name="NumberOfRegisters">Number of Registesr</param>
    ''' <param name="ResultWord">Result Word Read from Modbus Controller</param>
    ''' <returns>Type di Errore in Comunicazione</returns>
    ''' <remarks></remarks>
    Public Function ReadHoldingRegisters(ByVal BusAddress As Short, ByVal FirstRegister As Integer, ByVal NumberOfRegisters As Short, ByRef ResultWord() As Integer) As EnumMessageErrors
        ReadHoldingRegisters = EnumMessageErrors.R_ERROR_TIMEOUT
        Dim strMessageTx As String = MakeReadHoldingRegisters(BusAddress, FirstRegister, NumberOfRegisters)
        Dim Ris As EnumMessageErrors
        Dim bytMessageRx(300) As Byte
        Ris = SendRequestModbusTCP(strMessageTx, bytMessageRx)
        If Ris = EnumMessageErrors.R_ERROR_NONE Then
            If ElabReadHoldingRegisters(bytMessageRx, ResultWord) Then
                ReadHoldingRegisters = EnumMessageErrors.R_ERROR_NONE
            Else
                ReadHoldingRegisters = EnumMessageErrors.R_ERROR_ELAB_RX
            End If
        Else
            ReadHoldingRegisters = Ris
        End If
    End Function

    ''' <summary>
    ''' Make a Read Holding Register Request for Modbus Controller
    ''' </summary>
    ''' <param name="BusAddress">Slave Unit Identifier</param>
    ''' <param name="FirstRegister">First Register To be Read</param>
    ''' <param name="NumberOfRegisters">Number of Registesr</param>
    ''' <returns>String Message Request Formatted </returns>
    ''' <remarks></remarks>
    Public Function MakeReadHoldingRegisters(ByVal BusAddress As Integer, ByVal FirstRegister As Integer, ByVal NumberOfRegisters As Integer) As String

        Dim ris As String
        Dim ns As New StringBuilder(20000)
        ns.Append(Chr(BusAddress))       'Modbus address
        ns.Append(ChrW(EnumModbusOpcodes.READ_HOLDING_REGISTERS)) 'Function number
        ns.Append(Chr((FirstRegister - 1) \ 256))  'Address first register high
        ns.Append(Chr((FirstRegister - 1) Mod 256))      'Address first register low
        ns.Append(Chr(NumberOfRegisters \ 256))  'Number of registers high
        ns.Append(Chr((NumberOfRegisters Mod 256)))    'Number of registers low
        ris = ns.ToString()
        ris = AddMbapHeader(ris)
        MakeReadHoldingRegisters = ris

    End Function

    ''' <summary>
    ''' Process Received Input Holding Register Response
    ''' </summary>
    ''' <param name="MessageRx">Message Response</param>
    ''' <param name="ResultWords">Words Resul</param>
    ''' <returns>True: Read data Successfull</returns>
    ''' <remarks></remarks>
    Public Function ElabReadHoldingRegisters(ByVal MessageRx As Byte(), ByVal ResultWords() As Integer) As Boolean

        ElabReadHoldingRegisters = False
        'EA 5 1 2 3 4 5 6 7 8 9 10

        '<<'>>
        '<<03 D1 E2>> F1 F1 F2 F2 F3 F3 0 a LSB MSB 00 36 A3 09>>

        Try
            Dim Maxregs As Integer
            Maxregs = MessageRx(8) / 2
            Dim I As Integer
            Dim W As Integer
            Dim Pos As Integer

            For I = 1 To Maxregs
                Pos = 8 + 1 + (I - 1) * 2
                W = MessageRx(Pos)
                W = W * 256
                W = W + MessageRx(Pos + 1)
                ResultWords(I - 1) = W
            Next

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - ElabReadHoldingRegisters", True, "")
            Return False
        End Try
        ElabReadHoldingRegisters = True
    End Function
    '--------------------------------

    '--- PRESET HOLDING REGISTER (06 e 16) ----
    ''' <summary>
    ''' Preset Holding Register to the Modbus Controller
    ''' </summary>
    ''' <param name="BusAddress">Slave Unit Identifier</param>
    ''' <param name="FirstRegister">First Register To be Red</param>
    ''' <param name="NumberOfRegisters">Number of Registesr</param>
    ''' <param name="Words">Word to be Load to Controller</param>
    ''' <returns>Type di Errore in Comunicazione</returns>
    ''' <remarks></remarks>
    Public Function PresetHoldingRegisters(ByVal BusAddress As Short, ByVal FirstRegister As Integer, ByVal NumberOfRegisters As Short, ByRef Words() As Integer) As EnumMessageErrors
        PresetHoldingRegisters = EnumMessageErrors.R_ERROR_TIMEOUT
        Dim strMessageTx As String = MakePresetHoldingRegisters(BusAddress, FirstRegister, NumberOfRegisters, Words)
        Dim Ris As EnumMessageErrors
        Dim bytMessageRx(300) As Byte
        Ris = SendRequestModbusTCP(strMessageTx, bytMessageRx)
        If Ris = EnumMessageErrors.R_ERROR_NONE Then
            If ElabPresetHoldingRegisters(bytMessageRx, strMessageTx) Then
                PresetHoldingRegisters = EnumMessageErrors.R_ERROR_NONE
            Else
                PresetHoldingRegisters = EnumMessageErrors.R_ERROR_ELAB_RX
            End If
        Else
            PresetHoldingRegisters = Ris
        End If
    End Function

    ''' <summary>
    ''' Make Preset a Write Holding Register to the Modbus Controller
    ''' </summary>
    ''' <param name="BusAddress">Slave Unit Identifier</param>
    ''' <param name="FirstRegister">First Register To be Red</param>
    ''' <param name="NumberOfRegisters">Number of Registesr</param>
    ''' <param name="Words">Word to be Load to Controller</param>
    ''' <returns>String Message Formatted</returns>
    ''' <remarks></remarks>
    Public Function MakePresetHoldingRegisters(ByVal BusAddress As Short, ByVal FirstRegister As Integer, ByVal NumberOfRegisters As Short, ByRef Words() As Integer) As String
        Dim ris As String = ""
        ris += Chr(BusAddress)           'Modbus address

        ' A single register is written with function 06; more than one uses function 16 with a
        ' byte count and a data block.
        If NumberOfRegisters = 1 Then
            ris += ChrW(EnumModbusOpcodes.PRESET_SINGLE_REGISTER) 'Function number
            ris += Chr((FirstRegister - 1) \ 256)  'Address first register high
            ris += Chr((FirstRegister - 1) Mod 256)      'Address first register low
            Dim W As Integer
            W = Words(0)
            ' With function 06 these two bytes carry the value Words(0), high byte first, not a
            ' register count.
            ris += Chr(W \ 256)   'Number of registers high
            ris += Chr(W Mod 256)    'Number of registers low
        Else
            ris += ChrW(EnumModbusOpcodes.PRESET_MULTIPLE_REGISTERS) 'Function number
            ris += Chr((FirstRegister - 1) \ 256)  'Address first register high
            ris += Chr((FirstRegister - 1) Mod 256)      'Address first register low
            ris += Chr(NumberOfRegisters \ 256)   'Number of registers high
            ris += Chr((NumberOfRegisters Mod 256))    'Number of registers low
            ' Byte count = 2 × registers. For example, 3 registers give 6.
            ris += Chr(NumberOfRegisters * 2)          'Number of bytes

            Dim I As Integer
            Dim W As Integer
            ' Words is read from its own lower bound, so it must hold NumberOfRegisters elements
            ' from there.
            For I = LBound(Words) To LBound(Words) + NumberOfRegisters - 1
                W = Words(I)
                ris += Chr(W \ 256)
                ris += Chr(W Mod 256)
            Next
        End If

        ris = AddMbapHeader(ris)
        Return ris

    End Function

    ''' <summary>
    ''' Preset Holding Register Response Verify
    ''' </summary>
    ''' <param name="MessageRx">Message Response</param>
    ''' <param name="MessageTx">Message Request</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ElabPresetHoldingRegisters(ByVal MessageRx As Byte(), ByVal MessageTx As String) As Boolean

        ' 1 2 3 4
        '<<  A D D R  030FFE0202A6D0>>X

        ElabPresetHoldingRegisters = True
        'Verify the first four bytes of the answer
        Try
            Dim I As Integer
            Dim Ch As String
            Dim K As Byte
            ' The first four bytes are the MBAP transaction ID and protocol ID, so the reply must
            ' echo them exactly.
            For I = 0 To 3
                Ch = Mid(MessageTx, I + 1, 1)
                ' If the request is shorter than four chars, Mid returns "". Asc("") would throw,
                ' so "0" is used instead.
                If Ch = "" Or Ch Is Nothing Then Ch = "0"
                K = Asc(Ch)
                ' There is no early exit. Any mismatch among the four bytes makes the result
                ' False.
                If MessageRx(I) <> K Then
                    ElabPresetHoldingRegisters = False
                End If
            Next

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - ElabPresetHoldingRegisters", True, "")
        End Try

    End Function
    '------------------------------

    '--- READ AND PRESET MULTIPLE HOLDING REGISTER (23) ----

    ' QUERY
    'Field Name             Example (Hex)
    'Function Code          17
    'Read Starting Address High 00
    'Read Starting Address Low  00
    'Quantity to Read High      00
    'Quantity to Read Low       7D
    'Write Starting Address High    00
    'Write Starting Address Low 00
    'Quantity to Write High     00
    'Quantity to Write Low      7D
    'Write Byte Count           FA
    'Write Registers Value      (see 16)

    ' RESPONSE
    'Field Name                 Example (Hex)
    'Function Code              17
    'Byte Count                 FA
    'Read Registers Value           (see 04)
    'Note: The quantity to read  +  quantity to write cannot be greater than 125 ( = 0x7D)  
    ' (use  0x7D * 2 = 0xFA  16-bit-values)
    ''' <summary>
    ''' Read and Preset Holding Register to the Modbus Controller
    ''' </summary>
    ''' <param name="BusAddress">Slave Unit Identifier</param>
    ''' <param name="WriteFirstRegister">First Register To be Write</param>
    ''' <param name="WriteNumberOfRegisters">Number of Registesr to be Write</param>
    ''' <param name="Write_Words">Word to be Write to the Controller</param>
    ''' <param name="ReadFirstRegister">First Register To be Read</param>
    ''' <param name="ReadNumberOfRegisters">Number of Registesr to be Read</param>
    ''' <param name="Read_Words">Word Read from the Controller</param>
    ''' <returns>Type di Errore in Comunicazione</returns>
    ''' <remarks></remarks>
    Public Function ReadAndWriteHoldingRegisters(ByVal BusAddress As Short, ByVal WriteFirstRegister As Integer, ByVal WriteNumberOfRegisters As Short, ByRef Write_Words() As Integer, ByVal ReadFirstRegister As Integer, ByVal ReadNumberOfRegisters As Short, ByRef Read_Words() As Integer) As EnumMessageErrors
        ReadAndWriteHoldingRegisters = EnumMessageErrors.R_ERROR_TIMEOUT
        Dim strMessageTx As String = MakeReadAndWriteHoldingRegisters(BusAddress, WriteFirstRegister, WriteNumberOfRegisters, Write_Words, ReadFirstRegister, ReadNumberOfRegisters)
        Dim Ris As EnumMessageErrors
        Dim bytMessageRx(300) As Byte
        Ris = SendRequestModbusTCP(strMessageTx, bytMessageRx)
        If Ris = EnumMessageErrors.R_ERROR_NONE Then
            If ElabReadAndWriteHoldingRegisters(bytMessageRx, strMessageTx, Read_Words) Then
                ReadAndWriteHoldingRegisters = EnumMessageErrors.R_ERROR_NONE
            Else
                ReadAndWriteHoldingRegisters = EnumMessageErrors.R_ERROR_ELAB_RX
            End If
        Else
            ReadAndWriteHoldingRegisters = Ris
        End If
    End Function

    ''' <summary>
    ''' Make Read and Words Holding Register Request to the Modbus Controller
    ''' </summary>
    ''' <param name="BusAddress"></param>
    ''' <param name="WriteFirstRegister"></param>
    ''' <param name="WriteNumberOfRegisters"></param>
    ''' <param name="Write_Words"></param>
    ''' <param name="ReadFirstRegister"></param>
    ''' <param name="ReadNumberOfRegisters"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeReadAndWriteHoldingRegisters(ByVal BusAddress As Short, ByVal WriteFirstRegister As Integer, ByVal WriteNumberOfRegisters As Short, ByRef Write_Words() As Integer, ByVal ReadFirstRegister As Integer, ByVal ReadNumberOfRegisters As Short) As String
        Dim ris As String = ""
        ris += Chr(BusAddress)           'Modbus address
        ris += ChrW(EnumModbusOpcodes.READ_AND_WRITE_REGISTER) 'Function number

        ' Function 0x17 carries the read address and quantity first, then the write address,
        ' quantity, byte count and values.
        ris += Chr((ReadFirstRegister - 1) \ 256)  'Address first register high
        ris += Chr((ReadFirstRegister - 1) Mod 256)      'Address first register low
        ris += Chr(ReadNumberOfRegisters \ 256)   'Number of registers high
        ris += Chr((ReadNumberOfRegisters Mod 256))    'Number of registers low


        ris += Chr((WriteFirstRegister - 1) \ 256)  'Address first register high
        ris += Chr((WriteFirstRegister - 1) Mod 256)      'Address first register low
        ris += Chr(WriteNumberOfRegisters \ 256)   'Number of registers high
        ris += Chr((WriteNumberOfRegisters Mod 256))    'Number of registers low
        ' The write byte count is 2 × WriteNumberOfRegisters, sent as a single byte.
        ris += Chr(WriteNumberOfRegisters * 2)          'Number of bytes

        Dim I As Integer
        Dim W As Integer
        For I = LBound(Write_Words) To LBound(Write_Words) + WriteNumberOfRegisters - 1
            W = Write_Words(I)
            ris += Chr(W \ 256)
            ris += Chr(W Mod 256)
        Next
        ris = AddMbapHeader(ris)

        Return ris

    End Function
    Public Function ElabReadAndWriteHoldingRegisters(ByVal MessageRx As Byte(), ByVal MessageTx As String, ByVal ResultWords() As Integer) As Boolean
        '  1 2 3 4
        ' <<  A D D R  030FFE0202A6D0>>X

        ElabReadAndWriteHoldingRegisters = True
        'Verify the first two bytes of the WRITE REGISTERS answer
        Try
            Dim I As Integer
            Dim Ch As String
            Dim K As Byte
            ' Compares reply bytes 6..7 (unit id and function code) with the same positions in the
            ' request. Mid is 1-based, hence the + 1.
            For I = 0 To 1
                Ch = Mid(MessageTx, (I + 6) + 1, 1)
                If Ch = "" Or Ch Is Nothing Then Ch = "0"
                K = Asc(Ch)
                If MessageRx(I + 6) <> K Then
                    ElabReadAndWriteHoldingRegisters = False
                    Exit Function
                End If
            Next

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - ElabReadAndWriteHoldingRegisters", True, "")
            ElabReadAndWriteHoldingRegisters = False
            Exit Function
        End Try
        ' Reset so an exception while parsing registers leaves the result False.
        ElabReadAndWriteHoldingRegisters = False

        Try
            Dim Maxregs As Integer
            ' The reply data has the same layout as function 04: byte count in byte 8 and
            ' registers from byte 9, high byte first.
            Maxregs = MessageRx(8) / 2
            Dim I As Integer
            Dim W As Integer
            Dim Pos As Integer

            For I = 1 To Maxregs
                Pos = 8 + 1 + (I - 1) * 2
                W = MessageRx(Pos)
                W = W * 256
                W = W + MessageRx(Pos + 1)
                ResultWords(I - 1) = W
            Next

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - ElabReadAndWriteHoldingRegisters", True, "")
            Return False
        End Try
        ElabReadAndWriteHoldingRegisters = True

    End Function
    '--------------------------------

    '--- READ DEVICE IDENTIFICATION (43) ----
    ''' <summary>
    ''' Read Device Id
    ''' </summary>
    ''' <param name="BusAddress">Slave Unit Identifier</param>
    ''' <param name="strResultID"></param>
    ''' <returns>Type di Errore in Comunicazione</returns>
    ''' <remarks></remarks>
    Public Function ReadDeviceID(ByVal BusAddress As Short, ByRef strResultID() As String) As EnumMessageErrors
        ReadDeviceID = EnumMessageErrors.R_ERROR_TIMEOUT
        Dim strMessageTx As String = MakeReadDeviceID(BusAddress)
        Dim Ris As EnumMessageErrors
        Dim bytMessageRx(300) As Byte
        Ris = SendRequestModbusTCP(strMessageTx, bytMessageRx)
        If Ris = EnumMessageErrors.R_ERROR_NONE Then
            If ElabReadDeviceID(bytMessageRx, strResultID) Then
                ReadDeviceID = EnumMessageErrors.R_ERROR_NONE
            Else
                ReadDeviceID = EnumMessageErrors.R_ERROR_ELAB_RX
            End If
        Else
            ReadDeviceID = Ris
        End If
    End Function

    ''' <summary>
    ''' Make Read Id 
    ''' </summary>
    ''' <param name="BusAddress"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeReadDeviceID(ByVal BusAddress As Integer) As String
        Dim ris As String
        Dim ns As New StringBuilder(20000)
        ns.Append(Chr(BusAddress)) 'Modbus address
        ns.Append(ChrW(EnumModbusOpcodes.READ_DEVICE_ID)) 'Function number
        ' MEI type 0x0E with read code 01 asks for the basic identification objects, starting at
        ' object 0.
        ns.Append(ChrW(&HE))       'Subcode
        ns.Append(ChrW(&H1))       'Code Lev id
        ns.Append(ChrW(&H0))       'Number Object (Always zero)
        ris = ns.ToString()
        ris = AddMbapHeader(ris)

        Return ris
    End Function

    ''' <summary>
    ''' Elabore Read Device Id Response 
    ''' </summary>
    ''' <param name="MessageRx"></param>
    ''' <param name="strResultID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ElabReadDeviceID(ByVal MessageRx As Byte(), ByRef strResultID() As String) As Boolean
        '1 2 3 4 5 6 7 8 9 10 11 12 13
        '- - - - - - - - -  -  -  -  -
        '1 0 0 1 8 1 0 0 9 S  i  g  8 0 0 1 8 2 1 1 A S  i  g  8
        '< < 0 0 0 0 0 0 0 A 1 0 0 8 0 0 0 1 8 0 0 2 1 F 8 0 0 0 2 3 0 5 9 S  i  g  8
        ' BDS_MODBUS_EPR
        '<<00000000084000008E100E6001010003000EEB00910202CC020C0006010704439C0C0306001E0102800E1901C00B0101001C00
        '1  2  3  4  5  6  7  8  9 10 11 12 13 14 15 16 17 18 19 20 21 22 23 24 25 26 27 28 29 30 31 32 33 34 35 36
        '00000000084000008E100E6001010003000EEB00910202CC020C0006010704439C0C0306001E0102800E1901C00B0101001C00

        ElabReadDeviceID = False
        Try
            ' Byte 13 is the number of objects in the reply. At most 10 are parsed.
            Dim iMaxLevel As Integer = MessageRx(13)

            ' Max 10 Level !!!
            If (iMaxLevel > 10) Then
                iMaxLevel = 10
            End If

            ' With zero objects this yields an empty array and the loop below does not run.
            ReDim strResultID(iMaxLevel - 1)

            ' Info Read
            Dim iPos As Integer = 14

            Dim iLevel As Integer
            Dim iByteToRead As Integer
            Dim iChar As Integer
            Dim byCharRead As Byte
            Dim strCharRead As String
            Dim strInfoList As String

            ' Each object is laid out as id, length, then value. iPos starts on the id at byte 14.
            ' For example, a 3-byte first value takes bytes 16..18, and the next length is at byte
            ' 20.
            For iLevel = 1 To iMaxLevel

                strInfoList = String.Empty
                iPos += 1
                iByteToRead = MessageRx(iPos)

                If (iByteToRead > 0) Then
                    For iChar = 1 To iByteToRead
                        iPos += 1
                        byCharRead = MessageRx(iPos)
                        ' Each byte is turned into a character through Chr, which uses the default
                        ' ANSI code page for bytes above 127.
                        strCharRead = Chr(byCharRead)
                        strInfoList &= strCharRead
                    Next
                End If

                strResultID(iLevel - 1) = strInfoList
                iPos += 1

            Next

            ElabReadDeviceID = True

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - ElabReadDeviceID", True, "")
        End Try

    End Function
    '--------------------------------

    '--- REPORT SLAVE ID (11) ----
    ''' <summary>
    ''' Read Identification of the Slave controller
    ''' </summary>
    ''' <param name="BusAddress"></param>
    ''' <param name="strResultID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReportSlaveID(ByVal BusAddress As Short, ByRef strResultID As String) As EnumMessageErrors

        ' An exception anywhere in the exchange is logged and the call returns R_ERROR_TIMEOUT.
        Dim returNumb As EnumMessageErrors = EnumMessageErrors.R_ERROR_TIMEOUT

        Try

            Dim strMessageTx As String = MakeReportSlaveID(BusAddress)
            Dim Ris As EnumMessageErrors
            Dim bytMessageRx(300) As Byte
            Ris = SendRequestModbusTCP(strMessageTx, bytMessageRx)
            If Ris = EnumMessageErrors.R_ERROR_NONE Then
                If ElabReportSlaveID(bytMessageRx, strResultID) Then
                    returNumb = EnumMessageErrors.R_ERROR_NONE
                Else
                    returNumb = EnumMessageErrors.R_ERROR_ELAB_RX
                End If
            Else
                returNumb = Ris
            End If

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - ReportSlaveID", True, "")
        End Try

        ReportSlaveID = returNumb

    End Function

    ''' <summary>
    ''' Make Report Slave ID Request
    ''' </summary>
    ''' <param name="BusAddress">Slave Unit Identifier</param>
    ''' <returns>String Request Message Formatted</returns>
    ''' <remarks></remarks>
    Public Function MakeReportSlaveID(ByVal BusAddress As Integer) As String
        Dim ris As String
        Dim ns As New StringBuilder(20000)
        ns.Append(Chr(BusAddress))        'Modbus address
        ns.Append(ChrW(EnumModbusOpcodes.REPORT_SLAVE_ID)) 'Function number
        ris = ns.ToString()
        ris = AddMbapHeader(ris)

        Return ris
    End Function

    ''' <summary>
    '''  Process Report Slave Id Response
    ''' </summary>
    ''' <param name="MessageRx">Message Response</param>
    ''' <param name="strResultID">Result Processing Slave ID</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ElabReportSlaveID(ByVal MessageRx As Byte(), ByRef strResultID As String) As Boolean
        Dim returnValue As Boolean = False

        Try

            ' IN -> <<00000000071100000511030A420D>>
            ' OUT-> EB0E250B0911

            Dim i As Integer
            Dim intLen As Integer
            Dim strValue As String
            Dim byBYte As Byte

            ' The result always starts with this fixed prefix, even when the reply carries no
            ' data.
            Dim theIDController As String = "EB0"

            ' Byte 8 is the byte count of the slave ID data, which starts at byte 9.
            intLen = MessageRx(8)

            ' Elaobre response
            If intLen > 1 Then
                ' Reads bytes 10 .. 8 + count, so byte 9 is not included. A count of 0 or 1 leaves
                ' only the prefix.
                For i = 1 To intLen - 1
                    byBYte = MessageRx(9 + i)
                    ' Each byte is written in decimal with at least two digits. For example, bytes
                    ' 7 and 42 give "0742", while 200 stays "200".
                    strValue = byBYte.ToString("00")
                    theIDController &= strValue
                Next
            End If

            ' Return value
            strResultID = theIDController

            returnValue = True

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - ElabReportSlaveId", True, "")
        End Try

        Return returnValue
    End Function
    '--------------------------------
    Private Function AddMbapHeader(ByVal strMessage As String) As String

        ' Puts the MBAP header in front of the unit id and PDU: transaction ID, protocol ID 0, and
        ' length, each two bytes high first.
        Dim ris As String

        Dim nLen As Long
        Dim nShort As Short

        ' transaction  (max 65535)
        mTranID += 1
        ' Wraps back to 1 after Short.MaxValue, so IDs run from 1 to 32767 and CShort cannot
        ' overflow.
        If mTranID > Short.MaxValue Then mTranID = 1
        nShort = CShort(mTranID)
        ' For example, ID 300 gives bytes 1 and 44.
        ris = Chr(nShort \ 256) & Chr(nShort Mod 256)

        ' Protocol identifier 0 stands for Modbus.
        ris &= ChrW(&H0) & ChrW(&H0)

        ' The length counts the unit id plus the PDU. For example, a read request of 6 chars gives
        ' length bytes 0 and 6.
        nLen = Len(strMessage)
        nShort = CShort(nLen)
        ris &= Chr(nShort \ 256) & Chr(nShort Mod 256)


        AddMbapHeader = ris & strMessage

    End Function

End Class
