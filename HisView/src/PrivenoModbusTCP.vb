' Acts as a Modbus TCP client that builds request frames as strings, sends them over one IPv4 TCP
' socket and decodes the replies into words or identification strings. Each public request method
' (Read, Preset, ReadAndWrite, ReadDeviceID, ReportSlaveID) follows the same path: a Make function
' builds the unit id and PDU, AddMbapHeader puts the 6-byte header in front, SendRequestModbusTCP
' connects, sends, polls until the header's length says the reply is complete and checks it, and
' an Elab function unpacks the payload. The socket and the transaction counter are instance state
' shared by every request. Each request closes the socket when its receive loop ends, so the next
' one connects again.
Option Strict Off
Option Explicit On

Imports System.Net.Sockets
Imports System.Net
Imports AlvaTor
Imports FenlaRex

''' <summary>
''' Every request goes through the one socket field, and each request closes that socket at the end.
''' Two requests on one instance therefore can't run side by side without one closing the other's
''' connection.
''' </summary>
Public Class PrivenoModbusTCP
	Implements IDisposable
	
	Private Const PROTNAME As String = "Modbus TCP"
	''' <summary>
	''' The header has six bytes: transaction id at 0-1, protocol id at 2-3 and length at 4-5. The
	''' length counts the bytes after these six, so the unit id sits at index 6 and the function
	''' code at index 7.
	''' </summary>
	Private Const LEN_TCP_HEADER As Integer = 6
	
    ''' <summary>
    ''' Holds the last transaction id written by AddMbapHeader. The reply must echo it at bytes 0-1,
    ''' and CheckResponseData compares the two.
    ''' </summary>
    Private mTranID As Long
    Private theStringBuilder As System.Text.StringBuilder
    Private theServerNameOrIP As String
    Private theTcpPort As Integer
    ''' <summary>
    ''' Receive timeout in milliseconds. The polling loop in SendRequestModbusTCP measures it from
    ''' the moment the request has been sent.
    ''' </summary>
    Private theTimeOut As Integer
    ''' <summary>
    ''' Created by Connect and closed by DisConnect. After a close the field still points at the
    ''' closed socket, whose Connected is False, so the next Connect builds a new one.
    ''' </summary>
    Private theSocket As System.Net.Sockets.Socket
	
	''' <summary>
	''' The disposed flag makes repeated calls do nothing. Only the disposing path closes the socket
	''' and suppresses finalization.
	''' </summary>
	Protected Overloads Overridable Sub Dispose(ByVal disposing As Boolean)
        If Me.disposed Then
            Return
        End If

        Me.disposed = True
        If disposing Then
			
			theStringBuilder = Nothing
			
			DisConnect()
			
			System.GC.SuppressFinalize(Me)
		End If
	End Sub
	
	Protected disposed As Boolean
	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
	End Sub
	
	''' <summary>
	''' Only stores the settings. No network work happens here, because the first request opens the
	''' connection through Connect.
	''' </summary>
	Public Sub New(ByVal ServerNameOrIP As String, ByVal TcpPort As Integer, ByVal TimeOut As Integer)
		
		theServerNameOrIP = ServerNameOrIP
        theTcpPort = TcpPort
        theTimeOut = TimeOut
        theStringBuilder = Nothing
        theSocket = Nothing
		
	End Sub
	
    ''' <summary>
    ''' Returns True only when a connected socket is ready. Every failure is logged and leaves
    ''' through Exit Function with the default False, so callers only need the result.
    ''' </summary>
    Private Function Connect(ByVal Reconnect As Boolean) As Boolean

        Dim theIPEndPoint As IPEndPoint
        Dim theIPAddress As IPAddress
        Dim theHostEntry As IPHostEntry
        Dim theReturn As Boolean

        theReturn = False

        ' With Reconnect False, a socket that is still connected is reused as it is. With
        ' Reconnect True, or when there is no live socket, the old one is always closed and a new
        ' one is built.
        If Not Reconnect Then
            If Not (theSocket Is Nothing) Then
                If theSocket.Connected Then
                    Connect = True
                    Exit Function
                End If
            End If
        End If

        DisConnect()

        Try
            ' The socket is IPv4 only, so a name that resolves only to IPv6 addresses cannot be
            ' reached.
            theSocket = New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
        Catch theEx As Exception
            Call PrivenoErrorLogToDiskNet2.Log(theEx.Message & " - Socket Not Created", True)
        End Try

        ' IPAddress.Parse is tried first. Only when the text is not a literal address does the
        ' inner block fall back to a DNS lookup.
        Try
            'Retrieve the IP Address of the specified Server
            theIPAddress = IPAddress.Parse(theServerNameOrIP)
        Catch theEx As Exception
            'Attempt to get the IP Address from Host Name
            Try
                theHostEntry = Dns.GetHostEntry(theServerNameOrIP)
                ' A host name is resolved and its first IPv4 address is used. IP text is tried first,
                ' so it needs no DNS lookup.
                theIPAddress = Array.Find(theHostEntry.AddressList, Function(a) a.AddressFamily = AddressFamily.InterNetwork)
            Catch
                Call PrivenoErrorLogToDiskNet2.Log(theEx.Message & " - Unable to resolve Server Name", True)
                Exit Function
            End Try
        End Try

        ' If the host has no IPv4 address, Array.Find returns Nothing and the IPEndPoint
        ' constructor throws. That case is logged here and Connect returns False.
        Try
            'Create the EndPoint
            theIPEndPoint = New IPEndPoint(theIPAddress, theTcpPort)
        Catch theEx As Exception
            Call PrivenoErrorLogToDiskNet2.Log(theEx.Message & " - EndPoint not created", True)
            Exit Function
        End Try

        Try
            theSocket.Connect(theIPEndPoint) 'Collega la presa al socket remota
        Catch theEx As Exception
            Call PrivenoErrorLogToDiskNet2.Log(theEx.Message & " - Not connected to the device", True)
            Exit Function
        End Try

        ' This is a second guard after Connect returns without an exception, so False is returned
        ' unless the socket really reports itself connected.
        If Not theSocket.Connected Then
            Call PrivenoErrorLogToDiskNet2.Log("Cannot connect to device ", True)
            Exit Function
        End If

        theReturn = True

        Connect = theReturn

    End Function

    ''' <summary>
    ''' Shutdown throws on a socket that was never connected or has already dropped. The empty Catch
    ''' swallows that so the Finally still closes the socket.
    ''' </summary>
    Private Sub DisConnect()

        If Not theSocket Is Nothing Then
            Try
                theSocket.Shutdown(SocketShutdown.Both)
            Catch
            Finally
                theSocket.Close()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Sends one framed request and fills TheRxMsg with the raw reply. It returns
    ''' R_ERROR_NO_RESPONSE_DEVICE when the loop ends without a complete frame, which happens on
    ''' timeout, on a dropped socket or when the stop flag clears. A complete frame gets the code
    ''' from CheckResponseData, and a failed connection or a failed resend gets a TCP or timeout
    ''' code.
    ''' </summary>
    Public Function SendRequestModbusTCP(ByVal theTxMsg As String, ByRef TheRxMsg As Byte()) As EnumMessageErrors

        Dim myByteArray() As Byte
        Dim theRxArray() As Byte
        Dim i As Integer
        Dim iAvailebytes As Integer
        Dim blnSendTransmissionInProgress As Boolean

        blnSendTransmissionInProgress = False 'used to control the sending transmission after a timeout on reading

        ' This default stays as the result unless a complete reply is checked or an error path
        ' sets another code.
        SendRequestModbusTCP = EnumMessageErrors.R_ERROR_NO_RESPONSE_DEVICE

        'Puliamo messaggio di risposta
        For i = 0 To TheRxMsg.GetUpperBound(0)
            TheRxMsg(i) = 0
        Next

        If Not Connect(False) Then 'non riuscito il collegamento al drive
            SendRequestModbusTCP = EnumMessageErrors.R_ERROR_TCP_CONNECTION
            Exit Function
        End If

        'Before sending a message we need to be sure not have something in the buffer
        Try
            ' Bytes left over from an earlier, late reply are read and thrown away here. Otherwise
            ' they would be taken as the start of this reply and would break the transaction id
            ' and length checks.
            iAvailebytes = theSocket.Available 'legge numero di bytes letti e in attesa di essere letti sul socket
            If iAvailebytes > 0 Then 'there are bytes to be read! Must not be
                ReDim theRxArray(iAvailebytes - 1)
                'Read the buffer and discard
                iAvailebytes = theSocket.Receive(theRxArray)
            End If
        Catch theEx As Exception
            ' blnSendTransmissionInProgress limits the whole request to one reconnect across the
            ' drain and send steps. If the drain step already used it, a send failure returns a
            ' timeout at once.
            If blnSendTransmissionInProgress Then
                SendRequestModbusTCP = EnumMessageErrors.R_ERROR_TIMEOUT
                Exit Function
            Else
                blnSendTransmissionInProgress = True
                If (Not Connect(True)) Then 'retry connection
                    SendRequestModbusTCP = EnumMessageErrors.R_ERROR_TIMEOUT
                    Exit Function
                End If
            End If
        End Try

        ' Send data to instrument
        myByteArray = TelnoRel.CharArrayToByteArray(theTxMsg.ToCharArray())
        Try
            theSocket.Send(myByteArray)
        Catch theEx As Exception
            ' On the first send failure the socket is rebuilt with Connect(True) and the same
            ' bytes are sent once more. A second failure is logged and returns R_ERROR_TIMEOUT.
            If blnSendTransmissionInProgress Then
                SendRequestModbusTCP = EnumMessageErrors.R_ERROR_TIMEOUT
                Call PrivenoErrorLogToDiskNet2.Log(theEx.Message & " - SendRequestModbusTCP: on send", True)
                Exit Function
            Else
                blnSendTransmissionInProgress = True
                If (Not Connect(True)) Then 'retry connection
                    SendRequestModbusTCP = EnumMessageErrors.R_ERROR_TIMEOUT
                    Call PrivenoErrorLogToDiskNet2.Log(theEx.Message & " - SendRequestModbusTCP: on send", True)
                    Exit Function
                End If
                Try
                    theSocket.Send(myByteArray)
                Catch theSendEx As Exception
                    SendRequestModbusTCP = EnumMessageErrors.R_ERROR_TIMEOUT
                    Call PrivenoErrorLogToDiskNet2.Log(theSendEx.Message & " - SendRequestModbusTCP: on send", True)
                    Exit Function
                End Try
            End If
        End Try

        Dim theEndTime As DateTime
        Dim theRxBuffer() As Byte = New Byte() {}
        ' Despite its name, theEndTime holds the start time. The loop runs while the time since it
        ' is at most theTimeOut, for example up to 1000 ms when theTimeOut is 1000.
        theEndTime = System.DateTime.Now

        Do While ((theSocket.Connected) And (System.DateTime.Now.Subtract(theEndTime).TotalMilliseconds <= theTimeOut))

            Try
                iAvailebytes = theSocket.Available 'legge numero di bytes letti e in attesa di essere letti sul socket
            Catch theEx As Exception
                ' When Available throws, a single zero byte is sent as a probe. Socket.Connected
                ' reflects the latest send or receive, so after the probe a False value means the
                ' link is gone and the request ends with R_ERROR_TIMEOUT.
                Try
                    theSocket.Send(New Byte() {0}) 'test if the connection is alive
                    If Not theSocket.Connected Then 'NON è più connesso
                        SendRequestModbusTCP = EnumMessageErrors.R_ERROR_TIMEOUT
                        Call PrivenoErrorLogToDiskNet2.Log(theEx.Message & " - SendRequestModbusTCP: on request available", True)
                        Exit Function
                    End If
                Finally
                    iAvailebytes = 0
                End Try
            End Try

            ' This is a scratch buffer for one Receive call, resized to the byte count Available
            ' reported. Receive may return fewer bytes, and iAvailebytes then holds the real count
            ' used below.
            Dim BtmessageRx(1) As Byte
            BtmessageRx(0) = 0
            If (iAvailebytes > 0) Then 'ok ci sono caratteri in ingresso
                ReDim BtmessageRx(iAvailebytes - 1)  'risizing per massimo caratteri in ingresso
                Try
                    iAvailebytes = theSocket.Receive(BtmessageRx)
                Catch theEx As Exception
                    Try
                        theSocket.Send(New Byte() {0}) 'test if the connection is alive
                        If Not theSocket.Connected Then 'NON è più connesso
                            SendRequestModbusTCP = EnumMessageErrors.R_ERROR_TIMEOUT
                            Call PrivenoErrorLogToDiskNet2.Log(theEx.Message & " - SendRequestModbusTCP: on receive", True)
                            Exit Function
                        End If
                    Finally
                        iAvailebytes = 0
                    End Try
                End Try
            End If

            If (iAvailebytes > 0) Then 'ok ci sono caratteri in ingresso

                ' Grows the accumulated reply by the bytes just read and copies them onto the end.
                ' For example, a 6-byte buffer plus 5 new bytes becomes 11 bytes, with the copy
                ' starting at index 6.
                ReDim Preserve theRxBuffer(theRxBuffer.Length + iAvailebytes - 1)
                Array.Copy(BtmessageRx, 0, theRxBuffer, theRxBuffer.Length - iAvailebytes, iAvailebytes)
                ' TheRxMsg is ByRef, so the caller's array becomes the accumulated reply, and its
                ' length is the received length rather than the size the caller allocated.
                TheRxMsg = theRxBuffer

                ' TCP can split one reply across several reads. Until the header's length is
                ' covered, the loop keeps reading within the same timeout.
                If CheckResponseComplete(TheRxMsg) <> EnumRxStatus.RX_COMPLETE Then
                    Continue Do    'It doesn’t manage the whole transmission the reading transmission must be resumed
                End If

                frmMain.RxLed_change() 'Change Green Led
                ' =============  VERIFICA PACCHETTO press  ====================
                SendRequestModbusTCP = CheckResponseData(myByteArray, (TheRxMsg))
                System.Threading.Thread.Sleep(20)
                Exit Do 'ok si è ricevuto qualcosa!
            End If

            ' DoEvents keeps the UI responsive during the wait, which allows the stop command to
            ' clear frmMain.blnCommunicationCommitted and end the loop at the next pass.
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(20)

            'Following lines is added to disconnect port from COM when Stop command is pressed, during current data loading
            If (Not frmMain.blnCommunicationCommitted) Then
                Exit Do
            End If

        Loop

        ' Whatever the outcome of the loop, the connection is closed here, so each request that
        ' reaches this point opens its own connection.
        Call DisConnect()

    End Function

    Private Function CheckAnswer(ByVal theAnswer As String) As Boolean

        Dim lungMsg, i As Integer
        Dim ricontrollare As Boolean

        Do
            ricontrollare = False
            i = theAnswer.IndexOf("<<")
            If i >= 0 Then
                theAnswer = theAnswer.Substring(i)
                If theAnswer.Length >= LEN_TCP_HEADER Then
                    lungMsg = 0
                    lungMsg = lungMsg * 256 + Asc(theAnswer.Chars(5))
                    lungMsg = lungMsg * 256 + Asc(theAnswer.Chars(4))
                    lungMsg = lungMsg * 256 + Asc(theAnswer.Chars(3))
                    lungMsg = lungMsg * 256 + Asc(theAnswer.Chars(2))
                    If theAnswer.Length >= lungMsg Then
                        i = theAnswer.IndexOf(">>")
                        If (i = (lungMsg - 2)) Then
                            CheckAnswer = True
                        Else
                            theAnswer = theAnswer.Substring(2)
                            ricontrollare = True
                        End If
                    End If
                End If
            End If
        Loop While ricontrollare

    End Function

    ''' <summary>
    ''' Reads the big-endian length at bytes 4-5 and reports complete once the buffer holds that
    ''' many bytes after the 6-byte header. Length bytes 0x00 0x07 need 13 bytes, and a buffer
    ''' shorter than 6 bytes is always incomplete.
    ''' </summary>
    Private Function CheckResponseComplete(ByVal btMessageRx As Byte()) As EnumRxStatus

        Dim myByte As Byte
        Dim PacketLength As Long

        CheckResponseComplete = EnumRxStatus.RX_NOT_COMPLETE

        ' verify the header length
        If (btMessageRx.Length >= LEN_TCP_HEADER) Then
            ' fetch the packet length
            myByte = btMessageRx(4)
            PacketLength = CLng(myByte) * 256
            myByte = btMessageRx(5)
            PacketLength = PacketLength + CLng(myByte)

            ' verify the whole packet is in the buffer
            If btMessageRx.Length >= (PacketLength + LEN_TCP_HEADER) Then
                ' complete data read
                CheckResponseComplete = EnumRxStatus.RX_COMPLETE
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns R_ERROR_NONE only when the transaction ids match, the function codes match and the
    ''' reply carries no exception flag. Any indexing failure on a short reply is logged and
    ''' returned as R_ERROR_STRUCT.
    ''' </summary>
    Private Function CheckResponseData(ByVal strMessageTx As Byte(), ByVal strMessageRx As Byte()) As EnumMessageErrors

        CheckResponseData = EnumMessageErrors.R_ERROR_NONE

        Try

            Dim iFuncCodeRx As Integer
            Dim iFuncCodeTx As Integer
            Dim tranIDTx As Long
            Dim tranIDRx As Long

            ' verify sent and recieved data
            tranIDRx = CLng(strMessageRx(0)) * 256
            tranIDRx = tranIDRx + CLng(strMessageRx(1))
            tranIDTx = CLng(strMessageTx(0)) * 256
            tranIDTx = tranIDTx + CLng(strMessageTx(1))
            ' Both ids are read big-endian from bytes 0-1. A mismatch sets R_ERROR_STRUCT, but the
            ' exception branch below can still replace that code.
            If (tranIDTx <> tranIDRx) Then
                CheckResponseData = EnumMessageErrors.R_ERROR_STRUCT
            End If

            ' verify function code
            iFuncCodeTx = CInt(strMessageTx(7))
            ' Index 7 is the function code in both frames, right after the 6-byte header and the
            ' unit id.
            iFuncCodeRx = CInt(strMessageRx(7))

            ' A reply whose function code has bit 0x80 set is an exception response. Its exception
            ' code at byte 8 is mapped to an address, access or structure error, and any unlisted
            ' code becomes R_ERROR_STRUCT.
            If (iFuncCodeRx And &H80) Then

                Select Case CInt(strMessageRx(8))
                    Case EnumModbusExceptionCodes.EXCEPTION_ILLEGAL_FUNCTION
                        CheckResponseData = EnumMessageErrors.R_ERROR_STRUCT
                    Case EnumModbusExceptionCodes.EXCEPTION_ILLEGAL_DATA_ADDRESS
                        CheckResponseData = EnumMessageErrors.R_ERROR_DATA_ADDRESS
                    Case EnumModbusExceptionCodes.EXCEPTION_ILLEGAL_DATA_VALUE
                        CheckResponseData = EnumMessageErrors.R_ERROR_DATA_ACCESS
                    Case EnumModbusExceptionCodes.EXCEPTION_NEGATIVE_ACKNOWLEDGE
                        CheckResponseData = EnumMessageErrors.R_ERROR_DATA_ACCESS
                    Case Else
                        CheckResponseData = EnumMessageErrors.R_ERROR_STRUCT
                End Select

            ElseIf (iFuncCodeTx <> iFuncCodeRx) Then
                CheckResponseData = EnumMessageErrors.R_ERROR_STRUCT
            End If

        Catch theEx As Exception
            PrivenoErrorLogToDiskNet2.Log(theEx.Message & " - CheckResponseData",True)
            CheckResponseData = EnumMessageErrors.R_ERROR_STRUCT
        End Try

    End Function

    ''' <summary>
    ''' Builds a read-input-registers request, sends it and decodes the reply into ResultWord. A
    ''' transport or check error is passed through unchanged, and a decoding failure becomes
    ''' R_ERROR_ELAB_RX.
    ''' </summary>
    Public Function ReadInputRegisters(ByVal BusAddress As Short, ByVal FirstRegister As Short, ByVal NumberOfRegisters As Short, ByRef ResultWord() As Integer) As EnumMessageErrors

        Dim ReadErr As EnumMessageErrors = EnumMessageErrors.R_ERROR_TIMEOUT
        Dim strMessageTx As String = MakeReadInputRegisters(BusAddress, FirstRegister, NumberOfRegisters)
        ' The 301-byte buffer is only a placeholder, because SendRequestModbusTCP replaces it with
        ' an array exactly as long as the reply.
        Dim bytMessageRx(300) As Byte

        ReadErr = SendRequestModbusTCP(strMessageTx, bytMessageRx)
        If ReadErr = EnumMessageErrors.R_ERROR_NONE Then
            If ElabReadInputRegisters(bytMessageRx, ResultWord) Then
                ReadErr = EnumMessageErrors.R_ERROR_NONE
            Else
                ReadErr = EnumMessageErrors.R_ERROR_ELAB_RX
            End If
        Else
            ReadErr = ReadErr
        End If

        ReadInputRegisters = ReadErr

    End Function

    ''' <summary>
    ''' Builds a 6-byte unit-id-plus-PDU body and then the header. FirstRegister counts from 1 on
    ''' the wire side, so FirstRegister 300 is sent as 299, giving bytes 0x01 0x2B.
    ''' </summary>
    Public Function MakeReadInputRegisters(ByVal BusAddress As Integer, ByVal FirstRegister As Integer, ByVal NumberOfRegisters As Integer) As String

        MakeReadInputRegisters = ""
        Dim MessageStructComplete As System.Text.StringBuilder = New System.Text.StringBuilder(20000)

        MessageStructComplete.Append(Chr(BusAddress))
        MessageStructComplete.Append(Chr(EnumModbusOpcodes.READ_INPUT_REGISTERS))

        ' Each 16-bit value is split high byte first. Register numbers must be at least 1, and
        ' counts must stay within 0..65535, so each half fits in one byte.
        MessageStructComplete.Append(Chr((FirstRegister - 1) \ 256))
        MessageStructComplete.Append(Chr((FirstRegister - 1) Mod 256))

        MessageStructComplete.Append(Chr(NumberOfRegisters \ 256))
        MessageStructComplete.Append(Chr(NumberOfRegisters Mod 256))

        MakeReadInputRegisters = MessageStructComplete.ToString
        MakeReadInputRegisters = AddMbapHeader(MakeReadInputRegisters)

    End Function

    ''' <summary>
    ''' The byte count at index 8 gives the number of words, and each word is read big-endian from
    ''' index 9 onward. An array too small for the reply throws, which is logged and returns False.
    ''' </summary>
    Public Function ElabReadInputRegisters(ByVal MessageRx() As Byte, ByVal ResultWords() As Integer) As Boolean

        Dim i, TempVal, NumResultWords, PosInitVal As Integer
        Dim exc As Exception

        ElabReadInputRegisters = False

        Try

            NumResultWords = MessageRx(8)
            NumResultWords = NumResultWords / 2
            For i = 1 To NumResultWords
                ' For byte count 4 this gives two words, taken from bytes 9-10 and 11-12. Bytes
                ' 0x03 0xE8 become 1000. The writes land in the caller's array because arrays are
                ' passed as references.
                PosInitVal = 9 + ((i - 1) * 2)
                TempVal = MessageRx(PosInitVal)    'Initial Value(High)
                TempVal = TempVal * 256
                TempVal = TempVal + MessageRx(PosInitVal + 1)     'Initial Value(Low)
                ResultWords(i - 1) = TempVal
            Next

        Catch exc

            PrivenoErrorLogToDiskNet2.Log(exc.Message & " - ElabReadInputRegisters",True)
            Exit Function

        End Try

        ElabReadInputRegisters = True

    End Function

    ''' <summary>
    ''' Same send-and-decode path as ReadInputRegisters, but it uses the holding-register read
    ''' function.
    ''' </summary>
    Public Function ReadHoldingRegisters(ByVal BusAddress As Short, ByVal FirstRegister As Short, ByVal NumberOfRegisters As Short, ByRef ResultWord() As Integer) As EnumMessageErrors

        Dim ReadErr As EnumMessageErrors = EnumMessageErrors.R_ERROR_TIMEOUT
        Dim strMessageTx As String = MakeReadHoldingRegisters(BusAddress, FirstRegister, NumberOfRegisters)
        Dim bytMessageRx(300) As Byte

        ReadErr = SendRequestModbusTCP(strMessageTx, bytMessageRx)
        If ReadErr = EnumMessageErrors.R_ERROR_NONE Then
            If ElabReadHoldingRegisters(bytMessageRx, ResultWord) Then
                ReadErr = EnumMessageErrors.R_ERROR_NONE
            Else
                ReadErr = EnumMessageErrors.R_ERROR_ELAB_RX
            End If
        Else
            ReadErr = ReadErr
        End If

        ReadHoldingRegisters = ReadErr

    End Function

    ''' <summary>
    ''' The frame layout matches MakeReadInputRegisters and differs only in the function code.
    ''' </summary>
    Public Function MakeReadHoldingRegisters(ByVal BusAddress As Integer, ByVal FirstRegister As Integer, ByVal NumberOfRegisters As Integer) As String

        MakeReadHoldingRegisters = ""
        Dim MessageStructComplete As System.Text.StringBuilder = New System.Text.StringBuilder(20000)

        MessageStructComplete.Append(Chr(BusAddress))
        MessageStructComplete.Append(Chr(EnumModbusOpcodes.READ_HOLDING_REGISTERS))

        MessageStructComplete.Append(Chr((FirstRegister - 1) \ 256))
        MessageStructComplete.Append(Chr((FirstRegister - 1) Mod 256))

        MessageStructComplete.Append(Chr(NumberOfRegisters \ 256))
        MessageStructComplete.Append(Chr(NumberOfRegisters Mod 256))

        MakeReadHoldingRegisters = MessageStructComplete.ToString
        MakeReadHoldingRegisters = AddMbapHeader(MakeReadHoldingRegisters)

    End Function

    ''' <summary>
    ''' The decoding is identical to ElabReadInputRegisters: the byte count at 8, then big-endian
    ''' words from index 9.
    ''' </summary>
    Public Function ElabReadHoldingRegisters(ByVal MessageRx() As Byte, ByVal ResultWords() As Integer) As Boolean

        Dim i, TempVal, NumResultWords, PosInitVal As Integer
        Dim exc As Exception

        ElabReadHoldingRegisters = False

        Try

            NumResultWords = MessageRx(8)
            NumResultWords = NumResultWords / 2
            For i = 1 To NumResultWords
                PosInitVal = 9 + ((i - 1) * 2)
                TempVal = MessageRx(PosInitVal)    'Initial Value(High)
                TempVal = TempVal * 256
                TempVal = TempVal + MessageRx(PosInitVal + 1)     'Initial Value(Low)
                ResultWords(i - 1) = TempVal
            Next

        Catch exc

            PrivenoErrorLogToDiskNet2.Log(exc.Message & " - ElabReadHoldingRegisters",True)
            Exit Function

        End Try

        ElabReadHoldingRegisters = True

    End Function

    ''' <summary>
    ''' Writes Words starting at FirstRegister. Success depends on the checks in
    ''' SendRequestModbusTCP and then on ElabPresetHoldingRegisters matching the echoed header
    ''' bytes.
    ''' </summary>
    Public Function PresetHoldingRegisters(ByVal BusAddress As Short, ByVal FirstRegister As Short, ByVal NumberOfRegisters As Short, ByRef Words() As Integer) As EnumMessageErrors

        Dim PresetErr As EnumMessageErrors = EnumMessageErrors.R_ERROR_TIMEOUT
        Dim strMessageTx As String = MakePresetHoldingRegisters(BusAddress, FirstRegister, NumberOfRegisters, Words)
        Dim bytMessageRx(300) As Byte

        PresetErr = SendRequestModbusTCP(strMessageTx, bytMessageRx)
        If PresetErr = EnumMessageErrors.R_ERROR_NONE Then
            ' The request string itself is passed so the reply can be compared with what was sent.
            If ElabPresetHoldingRegisters(bytMessageRx, strMessageTx) Then
                PresetErr = EnumMessageErrors.R_ERROR_NONE
            Else
                PresetErr = EnumMessageErrors.R_ERROR_ELAB_RX
            End If
        Else
            PresetErr = PresetErr
        End If

        PresetHoldingRegisters = PresetErr

    End Function

    ''' <summary>
    ''' Words are expected within 0..65535 so that the high and low halves each fit in one character
    ''' byte.
    ''' </summary>
    Public Function MakePresetHoldingRegisters(ByVal BusAddress As Short, ByVal FirstRegister As Short, ByVal NumberOfRegisters As Short, ByRef Words() As Integer) As String

        Dim i, TempVal As Integer
        MakePresetHoldingRegisters = ""
        MakePresetHoldingRegisters += Chr(BusAddress)

        ' A single register uses the single-register function, which carries the address and the
        ' value directly, with no count and no byte count.
        If NumberOfRegisters = 1 Then

            MakePresetHoldingRegisters += Chr(EnumModbusOpcodes.PRESET_SINGLE_REGISTER)

            MakePresetHoldingRegisters += Chr((FirstRegister - 1) \ 256)
            MakePresetHoldingRegisters += Chr((FirstRegister - 1) Mod 256)

            TempVal = Words(0)

            MakePresetHoldingRegisters += Chr(TempVal \ 256)
            MakePresetHoldingRegisters += Chr(TempVal Mod 256)

        Else

            MakePresetHoldingRegisters += Chr(EnumModbusOpcodes.PRESET_MULTIPLE_REGISTERS)

            MakePresetHoldingRegisters += Chr((FirstRegister - 1) \ 256)
            MakePresetHoldingRegisters += Chr((FirstRegister - 1) Mod 256)

            MakePresetHoldingRegisters += Chr(NumberOfRegisters \ 256)
            MakePresetHoldingRegisters += Chr(NumberOfRegisters Mod 256)

            ' The byte count is twice the register count. Two words {1000, 5} give count 0x00
            ' 0x02, byte count 4 and data 0x03 0xE8 0x00 0x05, a body of 11 bytes.
            MakePresetHoldingRegisters += Chr(NumberOfRegisters * 2)

            ' Words are taken from the array's lower bound onward, so the array must hold at least
            ' NumberOfRegisters elements from there.
            For i = LBound(Words) To LBound(Words) + NumberOfRegisters - 1

                TempVal = Words(i)

                MakePresetHoldingRegisters += Chr(TempVal \ 256)
                MakePresetHoldingRegisters += Chr(TempVal Mod 256)

            Next

        End If

        MakePresetHoldingRegisters = AddMbapHeader(MakePresetHoldingRegisters)
    End Function

    '------------------------------------------------------------------
    ' PresetHoldingRegisters   Function
    '------------------------------------------------------------------
    Public Function ElabPresetHoldingRegisters(ByVal MessageRx() As Byte, ByVal MessageTx As String) As Boolean

        Dim i As Integer
        Dim NextChar As Byte
        Dim exc As Exception
        Dim TempStr As String
        ElabPresetHoldingRegisters = True

        Try

            ' Compares the reply's first four bytes, the transaction id and protocol id, with the
            ' first four characters of the request. It checks all four without stopping early.
            For i = 0 To 3
                TempStr = Mid(MessageTx, i + 1, 1)
                ' Mid returns an empty string past the end of the request. "0" then stands in, and
                ' Asc gives 48 for the comparison.
                If TempStr = "" Or TempStr Is Nothing Then
                    TempStr = "0"
                End If
                NextChar = Asc(TempStr)
                If MessageRx(i) <> NextChar Then
                    ElabPresetHoldingRegisters = False
                End If
            Next

        Catch exc

            PrivenoErrorLogToDiskNet2.Log(exc.Message & " - ElabPresetHoldingRegisters",True)
            Exit Function

        End Try

    End Function

    '------------------------------------------------------------------
    ' ReadAndWriteHoldingRegisters   Function
    '------------------------------------------------------------------
    Public Function ReadAndWriteHoldingRegisters(ByVal BusAddress As Short, ByVal WriteFirstRegister As Short, ByVal WriteNumberOfRegisters As Short, ByRef Write_Words() As Integer, ByVal ReadFirstRegister As Short, ByVal ReadNumberOfRegisters As Short, ByRef Read_Words() As Integer) As EnumMessageErrors

        ' Performs one combined write-then-read exchange. Write_Words are sent, and Read_Words
        ' receives the registers read back in the same reply.
        Dim ReadWriteErr As EnumMessageErrors = EnumMessageErrors.R_ERROR_TIMEOUT
        Dim strMessageTx As String = MakeReadAndWriteHoldingRegisters(BusAddress, WriteFirstRegister, WriteNumberOfRegisters, Write_Words, ReadFirstRegister, ReadNumberOfRegisters)
        Dim bytMessageRx(300) As Byte

        ReadWriteErr = SendRequestModbusTCP(strMessageTx, bytMessageRx)
        If ReadWriteErr = EnumMessageErrors.R_ERROR_NONE Then
            If ElabReadAndWriteHoldingRegisters(bytMessageRx, strMessageTx, Read_Words) Then
                ReadWriteErr = EnumMessageErrors.R_ERROR_NONE
            Else
                ReadWriteErr = EnumMessageErrors.R_ERROR_ELAB_RX
            End If
        Else
            ReadWriteErr = ReadWriteErr
        End If

        ReadAndWriteHoldingRegisters = ReadWriteErr

    End Function

    Public Function MakeReadAndWriteHoldingRegisters(ByVal BusAddress As Short, ByVal WriteFirstRegister As Short, ByVal WriteNumberOfRegisters As Short, ByRef Write_Words() As Integer, ByVal ReadFirstRegister As Short, ByVal ReadNumberOfRegisters As Short) As String

        Dim i, TempVal As Integer

        MakeReadAndWriteHoldingRegisters = ""

        MakeReadAndWriteHoldingRegisters += Chr(BusAddress)
        MakeReadAndWriteHoldingRegisters += Chr(EnumModbusOpcodes.READ_AND_WRITE_REGISTER)

        ' The read address and count come before the write address and count in this function's
        ' frame, even though the parameters list the write values first.
        MakeReadAndWriteHoldingRegisters += Chr((ReadFirstRegister - 1) \ 256)
        MakeReadAndWriteHoldingRegisters += Chr((ReadFirstRegister - 1) Mod 256)

        MakeReadAndWriteHoldingRegisters += Chr(ReadNumberOfRegisters \ 256)
        MakeReadAndWriteHoldingRegisters += Chr(ReadNumberOfRegisters Mod 256)

        MakeReadAndWriteHoldingRegisters += Chr((WriteFirstRegister - 1) \ 256)
        MakeReadAndWriteHoldingRegisters += Chr((WriteFirstRegister - 1) Mod 256)

        MakeReadAndWriteHoldingRegisters += Chr(WriteNumberOfRegisters \ 256)
        MakeReadAndWriteHoldingRegisters += Chr(WriteNumberOfRegisters Mod 256)

        ' The write part ends like a multiple-register write, with a byte count of twice the
        ' register count followed by the words high byte first.
        MakeReadAndWriteHoldingRegisters += Chr(WriteNumberOfRegisters * 2)

        For i = LBound(Write_Words) To LBound(Write_Words) + WriteNumberOfRegisters - 1

            TempVal = Write_Words(i)

            MakeReadAndWriteHoldingRegisters += Chr(TempVal \ 256)
            MakeReadAndWriteHoldingRegisters += Chr(TempVal Mod 256)

        Next

        MakeReadAndWriteHoldingRegisters = AddMbapHeader(MakeReadAndWriteHoldingRegisters)

    End Function
    ''' <summary>
    ''' Checks that the reply's unit id and function code match the request, then decodes the read
    ''' words. It returns False on a mismatch or on any failure in either stage.
    ''' </summary>
    Public Function ElabReadAndWriteHoldingRegisters(ByVal MessageRx() As Byte, ByVal MessageTx As String, ByVal ResultWords() As Integer) As Boolean

        Dim i, TempVal, NumResultWords, PosInitVal As Integer
        Dim NextChar As Byte
        Dim TempStr As String

        Dim exc As Exception

        ElabReadAndWriteHoldingRegisters = True

        Try

            ' Mid is 1-based, so request characters 7 and 8 are the unit id and function code and
            ' are compared with reply indexes 6 and 7.
            For i = 0 To 1

                TempStr = Mid(MessageTx, i + 7, 1)
                If TempStr = "" Or TempStr Is Nothing Then
                    TempStr = "0"
                End If
                NextChar = Asc(TempStr)
                If MessageRx(i + 6) <> NextChar Then
                    ElabReadAndWriteHoldingRegisters = False
                    Exit Function
                End If

            Next

        Catch exc

            PrivenoErrorLogToDiskNet2.Log(exc.Message & " - ElabReadAndWriteHoldingRegisters",True)
            ElabReadAndWriteHoldingRegisters = False
            Exit Function

        End Try

        ' The result is reset to False so that an exception in the decoding block returns False;
        ' only a full decode sets it back to True.
        ElabReadAndWriteHoldingRegisters = False

        Try

            NumResultWords = MessageRx(8)  ' Legge TempByte = Numero byte totali della risposta
            NumResultWords = NumResultWords / 2
            For i = 1 To NumResultWords
                PosInitVal = 9 + ((i - 1) * 2)
                TempVal = MessageRx(PosInitVal)    'Initial Value(High)
                TempVal = TempVal * 256
                TempVal = TempVal + MessageRx(PosInitVal + 1)     'Initial Value(Low)
                ResultWords(i - 1) = TempVal
            Next

        Catch exc

            PrivenoErrorLogToDiskNet2.Log(exc.Message & " - ElabReadAndWriteHoldingRegisters",True)
            Exit Function

        End Try

        ElabReadAndWriteHoldingRegisters = True

    End Function
    '------------------------------------------------------------------
    ' ReadDeviceID  Function
    '------------------------------------------------------------------
    Public Function ReadDeviceID(ByVal BusAddress As Short, ByRef strResultID() As String) As EnumMessageErrors

        ' Sends the device-identification request and unpacks the returned objects into
        ' strResultID as strings.
        Dim RichiestaErr As EnumMessageErrors = EnumMessageErrors.R_ERROR_TIMEOUT
        Dim strMessageTx As String = MakeReadDeviceID(BusAddress)
        Dim bytMessageRx(300) As Byte

        RichiestaErr = SendRequestModbusTCP(strMessageTx, bytMessageRx)
        If RichiestaErr = EnumMessageErrors.R_ERROR_NONE Then
            If ElabReadDeviceID(bytMessageRx, strResultID) Then
                RichiestaErr = EnumMessageErrors.R_ERROR_NONE
            Else
                RichiestaErr = EnumMessageErrors.R_ERROR_ELAB_RX
            End If
        Else
            RichiestaErr = RichiestaErr
        End If

        ReadDeviceID = RichiestaErr

    End Function

    Public Function MakeReadDeviceID(ByVal BusAddress As Integer) As String

        MakeReadDeviceID = ""

        Dim MessageStructComplete As System.Text.StringBuilder = New System.Text.StringBuilder(20000)

        MessageStructComplete.Append(Chr(BusAddress))
        MessageStructComplete.Append(Chr(EnumModbusOpcodes.READ_DEVICE_ID))

        ' The function code is followed by three fixed bytes, 14, 1 and 0, with no caller input.
        MessageStructComplete.Append(Chr(14))
        MessageStructComplete.Append(Chr(1))
        MessageStructComplete.Append(Chr(0))

        MakeReadDeviceID = MessageStructComplete.ToString
        MakeReadDeviceID = AddMbapHeader(MakeReadDeviceID)

    End Function

    ''' <summary>
    ''' The object count at index 13 is capped at 10, and strResultID is redimensioned to that many
    ''' entries. A count of 0 gives an empty array and True.
    ''' </summary>
    Public Function ElabReadDeviceID(ByVal MessageRx() As Byte, ByRef strResultID() As String) As Boolean

        Dim i, n, lnum, c, p As Integer
        Dim nextbyte As Byte
        Dim nextChar, stringhe As String


        ElabReadDeviceID = False

        Try

            lnum = MessageRx(13)
            If lnum > 10 Then
                lnum = 10
            End If
            ReDim strResultID(lnum - 1)

            ' Each object is an id byte, a length byte and that many value bytes. Starting from p
            ' = 14, the first length is read at 15 and a length of 3 takes bytes 16-18. The extra
            ' increment then skips the next id at 19, so the next length is at 20.
            p = 14
            For n = 1 To lnum
                stringhe = String.Empty
                p = p + 1
                c = MessageRx(p)
                If c > 0 Then
                    For i = 1 To c
                        p = p + 1
                        nextbyte = MessageRx(p)
                        ' Each byte becomes one character through Chr, so the resulting strings
                        ' are only as faithful as that byte-to-character mapping.
                        nextChar = Chr(nextbyte)
                        stringhe = stringhe + nextChar
                    Next
                End If
                strResultID(n - 1) = stringhe
                p = p + 1
            Next

            ElabReadDeviceID = True

        Catch exc As Exception

            PrivenoErrorLogToDiskNet2.Log(exc.Message & " - ElabReadDeviceID",True)
            Exit Function

        End Try

    End Function

    '------------------------------------------------------------------
    ' ReportSlaveID   Function
    '------------------------------------------------------------------
    Public Function ReportSlaveID(ByVal BusAddress As Short, ByRef strResultID As String) As EnumMessageErrors
        Dim RichiestaErr As EnumMessageErrors = EnumMessageErrors.R_ERROR_TIMEOUT
        Dim strMessageTx As String
        Dim bytMessageRx(300) As Byte

        ' Any exception in building, sending or decoding is logged, and the code reached so far is
        ' returned. That code is R_ERROR_TIMEOUT if nothing had been set yet.
        Try
            strMessageTx = MakeReportSlaveID(BusAddress)
            RichiestaErr = SendRequestModbusTCP(strMessageTx, bytMessageRx)
            If RichiestaErr = EnumMessageErrors.R_ERROR_NONE Then
                If ElabReportSlaveID(bytMessageRx, strResultID) Then
                    RichiestaErr = EnumMessageErrors.R_ERROR_NONE
                Else
                    RichiestaErr = EnumMessageErrors.R_ERROR_ELAB_RX
                End If
            Else
                RichiestaErr = RichiestaErr
            End If
        Catch theEx As Exception
            PrivenoErrorLogToDiskNet2.Log(theEx.Message & " - ReportSlaveID", True)
        End Try
        ReportSlaveID = RichiestaErr
    End Function

    '------------------------------------------------------------------
    ' MakeReportSlaveID   Function
    '------------------------------------------------------------------
    Public Function MakeReportSlaveID(ByVal BusAddress As Integer) As String

        MakeReportSlaveID = ""

        Dim MessageStructComplete As System.Text.StringBuilder = New System.Text.StringBuilder(20000)

        ' The request is only the unit id and the function code, so the header's length field is
        ' 2.
        MessageStructComplete.Append(Chr(BusAddress))

        MessageStructComplete.Append(Chr(EnumModbusOpcodes.REPORT_SLAVE_ID))

        MakeReportSlaveID = MessageStructComplete.ToString
        MakeReportSlaveID = AddMbapHeader(MakeReportSlaveID)

    End Function

    '------------------------------------------------------------------
    ' ElabReportSlaveID   Function
    '------------------------------------------------------------------
    Public Function ElabReportSlaveID(ByVal MessageRx() As Byte, ByRef strResultID As String) As Boolean

        Dim i, n As Integer
        Dim nextbyte As Byte
        Dim nextChar, stringhe As String

        ElabReportSlaveID = False

        Try
            ' The result always starts with "EB0". Data bytes follow as two-digit decimal text,
            ' starting from index 10, so the first data byte at index 9 is not included.
            stringhe = "EB0"

            ' n is the byte count at index 8. With n = 3 and bytes 7 and 12 at indexes 10 and 11,
            ' the result is "EB00712". When n is 1 or less, the result is just "EB0".
            n = MessageRx(8)
            If n > 1 Then
                For i = 1 To n - 1
                    nextbyte = MessageRx(9 + i)
                    ' The "00" format pads to at least two digits, so a byte value of 100 or more
                    ' adds three characters.
                    nextChar = nextbyte.ToString("00")
                    stringhe = stringhe + nextChar
                Next
            End If
            strResultID = stringhe
            ElabReportSlaveID = True

        Catch exc As Exception

            PrivenoErrorLogToDiskNet2.Log(exc.Message & " - ElabReportSlaveId",True)
            Exit Function

        End Try

    End Function


    ''' <summary>
    ''' Prefixes a body with the 6-byte header: transaction id, protocol id 0 and the body length.
    ''' Every call consumes one new transaction id.
    ''' </summary>
    Private Function AddMbapHeader(ByVal strMessage As String) As String

        Dim i As Short
        Dim lung As Long

        ' Ids run 1, 2, and so on up to 32767, then wrap to 0, so each id fits in a Short and
        ' splits into two bytes. For example, id 300 is written as 0x01 0x2C.
        mTranID = mTranID + 1
        If mTranID > Short.MaxValue Then
            mTranID = 0
        End If
        i = mTranID

        AddMbapHeader = ""
        AddMbapHeader += Chr(i \ 256)
        AddMbapHeader += Chr(i Mod 256)
        AddMbapHeader += Chr(0)
        AddMbapHeader += Chr(0)

        ' The length is the character count of the body, unit id included. A read request body of
        ' 6 characters gives length bytes 0x00 0x06 and a 12-byte frame.
        lung = Len(strMessage)
        i = lung
        AddMbapHeader += Chr(i \ 256)
        AddMbapHeader += Chr(i Mod 256)

        AddMbapHeader += strMessage

    End Function

End Class
