' Part of the main form that talks to a board over Modbus RTU or Modbus/TCP, switches the
' interface language, and manages connection settings and the connect button. Each Modbus request
' checks blnModbusRTU to choose between the MB_RTU_* routines and PublicModbusTcpSock. The alarm
' requests take the slave address from txtMBAddr. Language choice, interface tab and connection
' parameters are stored in MyAppSettings.Glob and written with Save(). The constructor builds the
' data folder paths and loads the language before LoadSettings copies the saved connection values
' into the controls. Board_Connection toggles the link on each click and keeps the flags, picture,
' labels and menu items in step.
Imports System.IO
Imports System.IO.Ports
Imports clsLanguages
Imports LibErrorLoggerNet2
Imports LibErrorLoggerNet2.LibErrorLogToDiskNet2
Imports LibTcpNet
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Public Methods & Functions implementing the protocol"

#Region "Handle the records with the History Alarms"

    ''' <summary>
    ''' Asks the board for one history record: the record index is written to register 19, then
    ''' ReadNumberOfRegisters words are read from ReadFirstRegister into Read_Words. With holding
    ''' registers both steps happen in one read/write transaction. Otherwise a login write is
    ''' followed by a separate input-register read. The result is the status of the last Modbus
    ''' operation performed.
    ''' </summary>
    Private Function Modbus_Request_Record(ByVal DeviceBusAddress As Int16, ByVal strPassword As String, _
                                            ByVal blnHoldingRegisters As Boolean, ByVal IndexRec As Integer, _
                                            ByVal ReadFirstRegister As Int16, ByVal ReadNumberOfRegisters As Int16, ByRef Read_Words() As Integer) As EnumMessageErrors
        ' Eleven slots are allocated, but with WriteNumberOfRegisters = 1 only element 0 is sent.
        Dim Write_Words(10) As Integer
        Dim EnumMBErr As EnumMessageErrors
        ' Stays the return value if an exception skips the assignment at the end.
        Modbus_Request_Record = EnumMessageErrors.R_ERROR_GENERIC

        Try
            Dim WriteFirstRegister As Int16 = 19                    ' PLC address from which to write the word
            Dim WriteNumberOfRegisters As Int16 = 1                 ' Number of registers to write

            ' Prepare the informations to write
            strPassword = String.Empty                              ' No password needed
            Write_Words(0) = IndexRec                               ' Index of the record to read

            ' Holding registers need one combined transaction. Input registers cannot be written,
            ' so the index goes out first through the login write and is read back in a second
            ' request.
            If blnHoldingRegisters Then
                If blnModbusRTU Then
                    EnumMBErr = MB_RTU_ReadAndWriteHoldingRegisters(DeviceBusAddress, WriteFirstRegister, WriteNumberOfRegisters, Write_Words, ReadFirstRegister, ReadNumberOfRegisters, Read_Words)
                    If byFlagDiagLev > 0 Then Log("Modbus RTU - ReadAndWriteHoldingRegisters: DeviceBusAddress=<" & DeviceBusAddress & "> FirstReg=<" & _
                                                  ReadFirstRegister.ToString & "> x " & ReadNumberOfRegisters.ToString & "  Result=<" & EnumMBErr.ToString & ">")
                Else
                    EnumMBErr = PublicModbusTcpSock.ReadAndWriteHoldingRegisters(DeviceBusAddress, WriteFirstRegister, WriteNumberOfRegisters, Write_Words, ReadFirstRegister, ReadNumberOfRegisters, Read_Words)
                    If byFlagDiagLev > 0 Then Log("Modbus/TCP - ReadAndWriteHoldingRegisters: DeviceBusAddress=<" & DeviceBusAddress & "> FirstReg=<" & _
                                                  ReadFirstRegister.ToString & "> x " & ReadNumberOfRegisters.ToString & "  Result=<" & EnumMBErr.ToString & ">")
                End If
            Else

                ' Send the informations
                If blnModbusRTU Then
                    EnumMBErr = MB_RTU_WriteWithLogin(DeviceBusAddress, strPassword, WriteFirstRegister, WriteNumberOfRegisters, Write_Words)
                Else
                    EnumMBErr = WriteWithLogin(PublicModbusTcpSock, DeviceBusAddress, strPassword, WriteFirstRegister, WriteNumberOfRegisters, Write_Words)
                End If

                ' The read happens only after the index write succeeds. A failed write returns the
                ' write's error code and leaves Read_Words untouched.
                If EnumMBErr = EnumMessageErrors.R_ERROR_NONE Then

                    ' Read the Operative Page (INPUT registers) 
                    If blnModbusRTU Then
                        EnumMBErr = MB_RTU_ReadInputRegisters(DeviceBusAddress, ReadFirstRegister, ReadNumberOfRegisters, Read_Words)
                        If byFlagDiagLev > 0 Then Log("Modbus RTU - ReadInputRegisters: DeviceBusAddress=<" & DeviceBusAddress & "> FirstReg=<" & _
                                                      ReadFirstRegister.ToString & "> x " & ReadNumberOfRegisters.ToString & "  Result=<" & EnumMBErr.ToString & ">")
                    Else
                        EnumMBErr = PublicModbusTcpSock.ReadInputRegisters(DeviceBusAddress, ReadFirstRegister, ReadNumberOfRegisters, Read_Words)
                        If byFlagDiagLev > 0 Then Log("Modbus/TCP - ReadInputRegisters: DeviceBusAddress=<" & DeviceBusAddress & "> FirstReg=<" & _
                                                      ReadFirstRegister.ToString & "> x " & ReadNumberOfRegisters.ToString & "  Result=<" & EnumMBErr.ToString & ">")
                    End If

                End If
            End If

            ' Holds the status of either the combined transaction, the failed write, or the input
            ' read.
            Modbus_Request_Record = EnumMBErr               ' all done

        Catch ex As Exception
            ' After an exception the function returns R_ERROR_GENERIC, because the return value
            ' was set to it at entry.
            Log(ex.Message & "- Modbus_Request_Record - general", True)
        End Try

    End Function

#End Region

#Region "Handle the Board Alarms"

    ''' <summary>
    ''' Ressquest to the board alarm index and board alarm code. 
    ''' </summary>
    ''' <param name="i32AlarmIndex">Alarm Index to read.</param>
    ''' <param name="strBoardAlarmType">Type of the alarm at the requested index.</param>
    ''' <param name="strBoardAlarmCode">Code of the alarm at the requested index.</param>
    ''' <returns>True if completed</returns>
    ''' <remarks>-</remarks>
    Private Function Modbus_Request_Alarm_Type(ByVal i32AlarmIndex As Int32, ByRef strBoardAlarmType As String, ByRef strBoardAlarmCode As String) As Boolean
        ' The board alarm table is addressed 1..128 by callers but 0..127 on the board, so the
        ' index is shifted before it is written.
        Dim ModbusSlaveAddress As Int16
        Dim Write_Words(300) As Integer
        Dim Read_Words(300) As Integer
        Dim Strings(10) As String
        Modbus_Request_Alarm_Type = False

        Try
            strBoardAlarmType = String.Empty : strBoardAlarmCode = String.Empty

            ' Or evaluates both bounds. Any value outside 1..128 returns False with both output
            ' strings already cleared.
            If i32AlarmIndex < 1 Or i32AlarmIndex > 128 Then
                Log("Modbus_Request_Alarm_Type - Index not valid (1-128). i32AlarmIndex=<" & i32AlarmIndex.ToString & ">.")
                Exit Function
            End If

            ' A non-numeric or out-of-range address in the text box throws here. The Catch logs it
            ' and the function returns False.
            ModbusSlaveAddress = CType(txtMBAddr.Text, Int16)

            ' Example: alarm 5 is written as 4 into register 2001.
            Write_Words(0) = i32AlarmIndex - 1

            Dim EnumMBErr As EnumMessageErrors
            If blnModbusRTU Then
                ' Writes one word to register 2001 and reads three words starting there in the
                ' same transaction. Read_Words(1) carries the alarm type and Read_Words(2) the
                ' alarm code.
                EnumMBErr = MB_RTU_ReadAndWriteHoldingRegisters(ModbusSlaveAddress, 2001, 1, Write_Words, 2001, 3, Read_Words)
            Else
                EnumMBErr = PublicModbusTcpSock.ReadAndWriteHoldingRegisters(ModbusSlaveAddress, 2001, 1, Write_Words, 2001, 3, Read_Words)
            End If

            If EnumMBErr = EnumMessageErrors.R_ERROR_NONE Then
                ' Type
                Dim strCell As String
                ' The type numbers 0..4 map to the letters W, U, D, A, K. Any other value shows as
                ' "-" and still counts as success.
                Select Case Read_Words(1)
                    Case 0 : strCell = "W"
                    Case 1 : strCell = "U"
                    Case 2 : strCell = "D"
                    Case 3 : strCell = "A"
                    Case 4 : strCell = "K"
                    Case Else : strCell = "-"
                End Select
                strBoardAlarmType = strCell
                ' Code
                Dim strCode As String = Read_Words(2).ToString("000")
                ' The code is zero-padded to at least three digits, so 7 becomes "007" and 1234
                ' stays "1234".
                strBoardAlarmCode = strCode
                ' concat
                Dim strCell_Old = strCell & strCode      ' (get full inded in strAlarmLine)

                ' Set only after both fields are decoded, so callers see True only when the
                ' outputs hold board data.
                Modbus_Request_Alarm_Type = True

                ' Successful replies are logged only when diagnostics are on. A failed transaction
                ' is logged at any diagnostic level.
                If byFlagDiagLev > 0 Then Log("Modbus_Request_Alarm_Type - Richiesta Indice Allarme. i32AlarmIndex=<" & i32AlarmIndex.ToString & ">. Risposta: Tipo=<" & strBoardAlarmType & "> Codice=<" & strBoardAlarmCode & ">.")
            Else
                Log("Modbus_Request_Alarm_Type - Richiesta Indice Allarme. i32AlarmIndex=<" & i32AlarmIndex.ToString & ">  Non riuscita.")
            End If

        Catch ex As Exception
            Log(ex.Message & "- Modbus_Request_Alarm_Type - ", True)
        End Try

    End Function

    ''' <summary>
    ''' Ressquest to the board alarm index, aalarm type, alarm code and description. 
    ''' </summary>
    ''' <param name="i32AlarmCode">Alarm Code to search, used when i32AlarmIndex is 0.</param>
    ''' <param name="i32AlarmIndex">Alarm Index to read (0 = search by alarm code).</param>
    ''' <param name="strBoardAlarmType">Type of the alarm at the requested index.</param>
    ''' <param name="strBoardAlarmCode">Code of the alarm at the requested index.</param>
    ''' <param name="strBoardAlarmDescription">Definition of the alarm, at the requeste index.</param>
    ''' <returns>True if completed</returns>
    ''' <remarks>-</remarks>
    Private Function Modbus_Request_Alarm_Des(ByVal i32AlarmCode As Int32, ByVal i32AlarmIndex As Int32, ByRef strBoardAlarmType As String, _
                                              ByRef strBoardAlarmCode As String, ByRef strBoardAlarmDescription As String) As Boolean
        ' Works like Modbus_Request_Alarm_Type but reads 23 words, so the reply also carries up to
        ' 20 words of description text.
        Dim ModbusSlaveAddress As Int16
        Dim Write_Words(300) As Integer
        Dim Read_Words(300) As Integer
        Dim Strings(10) As String
        Modbus_Request_Alarm_Des = False

        Try
            strBoardAlarmType = String.Empty : strBoardAlarmCode = String.Empty : strBoardAlarmDescription = String.Empty

            ' Zero is accepted here and selects a search by alarm code instead of by index. The
            ' valid range is 0..128.
            If i32AlarmIndex < 0 Or i32AlarmIndex > 128 Then
                Log("Modbus_Request_Alarm_Des - Index not valid (1-128). i32AlarmIndex=<" & i32AlarmIndex.ToString & ">.")
                Exit Function
            End If

            ModbusSlaveAddress = CType(txtMBAddr.Text, Int16)

            Dim EnumMBErr As EnumMessageErrors
            ' Index mode writes index-1 to register 2001. Code mode writes the alarm code to
            ' register 2003. Both modes read 23 words from register 2001 with the same layout:
            ' word 1 is the type, word 2 the code, words 3..22 the description.
            If i32AlarmIndex > 0 Then
                ' Passo l'indice e richiede un codice e una descrizione (nota: può esistere solo un codice con indice i32AlarmIndex)
                Write_Words(0) = i32AlarmIndex - 1
                If blnModbusRTU Then
                    EnumMBErr = MB_RTU_ReadAndWriteHoldingRegisters(ModbusSlaveAddress, 2001, 1, Write_Words, 2001, 23, Read_Words)
                Else
                    EnumMBErr = PublicModbusTcpSock.ReadAndWriteHoldingRegisters(ModbusSlaveAddress, 2001, 1, Write_Words, 2001, 23, Read_Words)
                End If
            Else
                ' Passo il codice allarme e richiede un indice e una descrizione (nota: può esistere più di un codice con codice allarme  i32AlarmCode)
                Write_Words(0) = CType(i32AlarmCode, Int16)
                ' The code was narrowed to Int16 on the line above. A value outside -32768..32767
                ' throws OverflowException, which is caught below, and the function returns False.
                If blnModbusRTU Then
                    EnumMBErr = MB_RTU_ReadAndWriteHoldingRegisters(ModbusSlaveAddress, 2003, 1, Write_Words, 2001, 23, Read_Words)
                Else
                    EnumMBErr = PublicModbusTcpSock.ReadAndWriteHoldingRegisters(ModbusSlaveAddress, 2003, 1, Write_Words, 2001, 23, Read_Words)
                End If
            End If

            ' Type and code decoding match Modbus_Request_Alarm_Type. Only the description loop is
            ' added.
            If EnumMBErr = EnumMessageErrors.R_ERROR_NONE Then
                ' Type
                Dim strCell As String
                ' Same mapping as in Modbus_Request_Alarm_Type: 0..4 become W, U, D, A, K, and
                ' anything else becomes "-".
                Select Case Read_Words(1)
                    Case 0 : strCell = "W"
                    Case 1 : strCell = "U"
                    Case 2 : strCell = "D"
                    Case 3 : strCell = "A"
                    Case 4 : strCell = "K"
                    Case Else : strCell = "-"
                End Select
                strBoardAlarmType = strCell
                ' Code
                Dim strCode As String = Read_Words(2).ToString("000")
                strBoardAlarmCode = strCode
                ' concat

                Dim strCell_Old = strCell & strCode      ' (get full inded in strAlarmLine)

                ' Definition
                Dim k As Integer
                ' The description packs two 8-bit characters per word, giving at most 20 words and
                ' 40 characters.
                Dim strAll As String = String.Empty
                Dim strDa, strA As String
                Dim i16Char As Int16
                Dim EmptyLine As Boolean = False
                ' k runs over Read_Words(3) to Read_Words(22), the last of the 23 words read.
                For k = 0 To 19
                    ' A zero word ends the text before anything from it is appended.
                    If Read_Words(3 + k) = 0 Then Exit For
                    ' The high byte is taken with integer division by 256 and the low byte with
                    ' Mod 256.
                    i16Char = Read_Words(3 + k) \ 256   ' first character
                    ' A zero byte marks the end of the text. The other byte of the same word is
                    ' still appended before the loop exits.
                    If i16Char = 0 Then EmptyLine = True : strDa = String.Empty Else strDa = Chr(i16Char)
                    i16Char = Read_Words(3 + k) Mod 256  ' second character
                    If i16Char = 0 Then EmptyLine = True : strA = String.Empty Else strA = Chr(i16Char)

                    ' The low byte is appended before the high byte. Example: word 16706 =
                    ' 65*256+66 gives strDa = Chr(65) "A" and strA = Chr(66) "B", so "BA" is
                    ' added.
                    strAll = strAll & strA & strDa
                    ' Stops after the word that held the zero byte, so no bytes after it are read.
                    If EmptyLine Then Exit For
                Next
                strBoardAlarmDescription = strAll

                ' Success is set even when the description is empty, for example when word 3 is
                ' zero.
                Modbus_Request_Alarm_Des = True

                If byFlagDiagLev > 0 Then Log("Modbus_Request_Alarm_Des - Richiesta Indice Allarme. i32AlarmIndex=<" & i32AlarmIndex.ToString & ">. Risposta: Tipo=<" & _
                                               strBoardAlarmType & "> Codice=<" & strBoardAlarmCode & "> Descr.=<" & strBoardAlarmDescription & ">.")
            Else
                Log("Modbus_Request_Alarm_Des - Richiesta Indice Allarme. i32AlarmIndex=<" & i32AlarmIndex.ToString & ">  Non riuscita.")
            End If

        Catch ex As Exception
            ' On an exception the outputs stay as cleared or partly filled, and the return value
            ' stays False.
            Log(ex.Message & "- Modbus_Request_Alarm_Des - ", True)
        End Try

    End Function

#End Region

#End Region

#Region "Language modification"

    ''' <summary>
    ''' Language Change. The main menu commands call this.  
    ''' </summary>
    ''' <param name="iNumLangToChange">Number of the language.</param>
    ''' <param name="strLangText">Text to visualize.</param>
    ''' <remarks></remarks>
    Private Sub LanguageChange(ByVal iNumLangToChange As Integer, ByVal strLangText As String)
        ' Both the menu handlers and other callers come here. Nothing changes unless the user
        ' confirms the prompt.
        Try
            ' An empty caption is filled in: number 0 becomes English with the caption "English",
            ' and any other number uses its digits, so (3, "") shows "3".
            If strLangText = String.Empty Then
                If iNumLangToChange = 0 Then
                    iNumLangToChange = EnumLanguages.LANG_ENG
                    strLangText = "English"
                Else
                    strLangText = iNumLangToChange.ToString
                End If
            End If

            ' Answering No leaves the strip text, NumLang and the stored setting unchanged.
            If MsgBox("Change Language in : " & strLangText & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' *** set the new language text on main windows 
                StripLang.Text = strLangText

                ' *** Store the new language identification number
                NumLang = CShort(iNumLangToChange)

                ' change language
                MyAppSettings.Glob.KeyIdLanguage = NumLang
                ' Order matters here: the setting key is updated first, then messages are
                ' initialised for NumLang, then the main form and the saved-data form are
                ' relabelled, and only then is the setting written.
                lang.InitMessages(NumLang)
                lang.LoadFormStrings(Me)

                ' *** update the saved data form by language ***
                lang.LoadFormStrings(frmSavedData.FindForm())

                ' Writing the setting here lets the constructor start in the chosen language next
                ' time.
                MyAppSettings.Glob.Save()
            End If

        Catch ex As Exception
            ' The log includes NumLang, which may already hold the new number if the failure came
            ' after it was set.
            Log(ex.Message & "- LanguageChange - changing language. NumLang=" & NumLang, True)
        End Try
    End Sub

    ' *** All language command
    Private Sub Lang1_ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lang1_ToolStripMenuItem.Click
        ' Each menu handler passes a fixed number and caption. The same number-to-name pairs
        ' appear in the constructor's Select Case, so both must change together.
        Try
            ' Italian is number 1.
            LanguageChange(1, "Italiano")
        Catch ex As Exception
            Log(ex.Message & "- Lang1_ToolStripMenuItem_Click - changing language. NumLang=" & NumLang, True)
        End Try
    End Sub

    Private Sub Lang2_ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lang2_ToolStripMenuItem.Click
        Try
            ' English is number 2, the same caption the constructor uses as its fallback.
            LanguageChange(2, "English")
        Catch ex As Exception
            Log(ex.Message & "- Lang2_ToolStripMenuItem_Click - changing language. NumLang=" & NumLang, True)
        End Try
    End Sub

    Private Sub Lang3_ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lang3_ToolStripMenuItem.Click
        Try
            ' German is number 3.
            LanguageChange(3, "Deutsch")
        Catch ex As Exception
            Log(ex.Message & "- Lang3_ToolStripMenuItem_Click - changing language. NumLang=" & NumLang, True)
        End Try
    End Sub

    Private Sub Lang4_ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lang4_ToolStripMenuItem.Click
        Try
            ' French is number 4.
            LanguageChange(4, "Français")
        Catch ex As Exception
            Log(ex.Message & "- Lang4_ToolStripMenuItem_Click - changing language. NumLang=" & NumLang, True)
        End Try
    End Sub

    Private Sub Lang5_ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lang5_ToolStripMenuItem.Click
        Try
            ' Portuguese is number 5.
            LanguageChange(5, "Português")
        Catch ex As Exception
            Log(ex.Message & "- Lang5_ToolStripMenuItem_Click - changing language. NumLang=" & NumLang, True)
        End Try
    End Sub

    Private Sub Lang6_ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lang6_ToolStripMenuItem.Click
        Try
            ' Spanish is number 6.
            LanguageChange(6, "Español")
        Catch ex As Exception
            Log(ex.Message & "- Lang6_ToolStripMenuItem_Click - changing language. NumLang=" & NumLang, True)
        End Try
    End Sub

    Private Sub Lang7_ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lang7_ToolStripMenuItem.Click
        Try
            ' Greek is number 7, the highest number the constructor recognises. A higher number
            ' would reset to English on the next start.
            LanguageChange(7, "ΕΛΛΗΝΙΚΑ")
        Catch ex As Exception
            Log(ex.Message & "- Lang7_ToolStripMenuItem_Click - changing language. NumLang=" & NumLang, True)
        End Try
    End Sub

#End Region

#Region "Delegate Function, Class, Sub"

    ''' <summary>
    ''' Field initialisers run when the form is constructed, before the body of New.
    ''' </summary>
    Dim serialPort As New SerialPort()                              ' Serial Port object
    Public lang As New clsLanguages.clsLanguages                       ' Language
    ''' <summary>
    ''' A VB array bound is the upper index, so the buffer holds RXBUF_MAXBYTES + 1 bytes.
    ''' </summary>
    Dim bySerialRxMsg(RXBUF_MAXBYTES) As Byte                                  ' Serial receive buffer
    ''' <summary>
    ''' Indices 0..100 give 101 slots.
    ''' </summary>
    Dim strFilesToDownload(100) As String
    ''' <summary>
    ''' Indices 0..21 give 22 grid entries.
    ''' </summary>
    Dim GridAnaValues(21) As Struct_ColInGrid                       ' Values in the Grid
    Dim historyLogConfigurableObj As New HistoryLogConfigurable     ' Obj to manage the History Log file

#End Region

#Region "Accetta gli aggiornamenti automatici XML"

#End Region

    ''' <summary>
    ''' InitializeComponent must run first, because every later step writes to controls such as
    ''' StripLang, TabControlInterface and the connection labels.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' The form starts disconnected with nothing committed and no web download pending.
        blnConnectionActive = False
        blnCommunicationCommitted = False
        i32WebFileToDownload = 0

        ' Path where Save the Settings 
        Dim strFolderPath As String
        ' Settings and data live under the machine-wide application data folder, in a subfolder
        ' named with the product name. Only this base folder is created here.
        strFolderPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)
        strFolderPath = Path.Combine(strFolderPath, "DalveRo\" & Application.ProductName)
        strApplicationFilesPath = strFolderPath
        If Not Directory.Exists(strFolderPath) Then Directory.CreateDirectory(strFolderPath)

        ' The Download, Data and Brd paths are only combined here, not created.
        strPathWhereToDownload = Path.Combine(strApplicationFilesPath, "Download")
        strPathBoardData = Path.Combine(strApplicationFilesPath, "Data")
        strPathBoardDef = Path.Combine(strApplicationFilesPath, "Brd")

        ' English is set first so that an exception while reading the stored language still leaves
        ' a valid number.
        NumLang = EnumLanguages.LANG_ENG

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' *** init language Dictionary ***
            NumLang = MyAppSettings.Glob.KeyIdLanguage
            ' Messages are initialised with the stored number before it is validated. The Select
            ' Case below may still replace it with English.
            lang.InitMessages(NumLang)
        Catch exErr As Exception
            Log(exErr.Message & "- New - Language Dictionary", True)
        End Try

        Try
            ' Any stored number outside 1..7 falls back to English.
            Select Case NumLang
                Case 1 : StripLang.Text = "Italiano"
                Case 2 : StripLang.Text = "English"
                Case 3 : StripLang.Text = "Deutsch"
                Case 4 : StripLang.Text = "Français"
                Case 5 : StripLang.Text = "Português"
                Case 6 : StripLang.Text = "Español"
                Case 7 : StripLang.Text = "ΕΛΛΗΝΙΚΑ"
                Case Else
                    NumLang = EnumLanguages.LANG_ENG
                    StripLang.Text = "English"
            End Select
            ' *** language text ***
            lang.LoadFormStrings(Me)
        Catch exErr As Exception
            Log(exErr.Message & "- New - Language Text setting on Form", True)
        End Try

        ' interface
        Try
            ' A stored value of 1 selects the first tab and any other value selects the second. If
            ' this changes the selected tab, the SelectedIndexChanged handler runs and writes the
            ' value back.
            If MyAppSettings.Glob.KeyInterface = 1 Then
                TabControlInterface.SelectedIndex = 0

            Else
                TabControlInterface.SelectedIndex = 1

            End If

        Catch exErr As Exception
            Log(exErr.Message & "- New - Loading settings", True)
        End Try

        ' load settings
        LoadSettings()

        ' *** Disconnect ***
        lblDisconnect.Visible = False
        ' Matches the disconnected state set by the flags above.
        lblConnect.Visible = True

        ' *** flag ***
        bln_Accept_AutomaticUpdate_Change = False

    End Sub

    ''' <summary>
    ''' All controls are filled inside one Try, so an exception on any line leaves the later
    ''' controls at their designer values.
    ''' </summary>
    Public Sub LoadSettings()
        Try
            strFileIdentificationBoard = MyAppSettings.Glob.KeyFileIdentificationBoard      ' (see into Form_Load)
            txt_IPAddress.Text = MyAppSettings.Glob.KeyDev1_IP
            txt_TcpPort.Text = MyAppSettings.Glob.KeyDev1_GatewayTcpPort.ToString
            txtMBAddr.Text = MyAppSettings.Glob.KeyDev1_DeviceBusAddress
            cboCOMPorts.Text = MyAppSettings.Glob.KeyDev1_SerialPort_COM
            cboBaud.Text = MyAppSettings.Glob.KeyDev1_SerialPort_Baud
            ' An index outside the combo's item range throws ArgumentOutOfRangeException, so stop
            ' bits and handshake are then not loaded.
            cboParity.SelectedIndex = MyAppSettings.Glob.KeyDev1_SerialPort_Parity_Index
            cboNBit.Text = MyAppSettings.Glob.KeyDev1_SerialPort_NBit
            cboStopBit.SelectedIndex = MyAppSettings.Glob.KeyDev1_SerialPort_StopBit_Index
            cboHandshake.SelectedIndex = MyAppSettings.Glob.KeyDev1_SerialPort_HandShake_index

        Catch exErr As Exception
            Log(exErr.Message & "- LoadSettings", True)
        End Try
    End Sub

    ''' <summary>
    ''' The inverse of LoadSettings. The values are copied into the in-memory settings, and then one
    ''' Save() writes them all.
    ''' </summary>
    Public Sub SaveSettings()
        Try
            'save settings
            MyAppSettings.Glob.KeyDev1_IP = txt_IPAddress.Text
            ' A port text that is not a number or exceeds 32767 throws here. The IP is already set
            ' in memory, but nothing is written to disk because Save() is never reached.
            MyAppSettings.Glob.KeyDev1_GatewayTcpPort = CType(txt_TcpPort.Text, Short)
            MyAppSettings.Glob.KeyDev1_DeviceBusAddress = txtMBAddr.Text
            MyAppSettings.Glob.KeyDev1_SerialPort_COM = cboCOMPorts.Text
            MyAppSettings.Glob.KeyDev1_SerialPort_Baud = cboBaud.Text
            MyAppSettings.Glob.KeyDev1_SerialPort_Parity_Index = cboParity.SelectedIndex
            MyAppSettings.Glob.KeyDev1_SerialPort_NBit = cboNBit.Text
            MyAppSettings.Glob.KeyDev1_SerialPort_StopBit_Index = cboStopBit.SelectedIndex
            MyAppSettings.Glob.KeyDev1_SerialPort_HandShake_index = cboHandshake.SelectedIndex

            MyAppSettings.Glob.Save()

        Catch exErr As Exception
            Log(exErr.Message & "- SaveSettings", True)
        End Try
    End Sub

#Region "Button: Select the Interface"

    Private Sub TabControlInterface_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControlInterface.SelectedIndexChanged
        ' The tab index is stored as index+1, the form the constructor expects, where 1 means the
        ' first tab.
        MyAppSettings.Glob.KeyInterface = CType(TabControlInterface.SelectedIndex + 1, Short)
        MyAppSettings.Glob.Save()
    End Sub

#End Region

#Region "Button: Connect the board for download"

    ''' <summary>
    ''' Each click toggles between connecting and disconnecting.
    ''' </summary>
    Private Sub Pic_Connection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pic_Connection.Click
        ' connection to the board
        Board_Connection()
    End Sub

    ''' <summary>
    ''' blnConnectionActive decides the direction. Connecting sets the flags, opens the link, and on
    ''' success enables the download controls and saves the settings. Disconnecting stops the
    ''' interrogation timer and closes the link.
    ''' </summary>
    Public Sub Board_Connection()
        ' *** connection to the board ***

        Try
            Dim BitmapConnection As Bitmap

            ' The grey picture is shown and repainted at once, because the 50 ms sleep and the
            ' connection attempt block the UI thread.
            BitmapConnection = New Bitmap(GetEmbeddedResourceStream("HisView.Connect_50_grey.gif"))
            Pic_Connection.Image = BitmapConnection
            Pic_Connection.Refresh()
            System.Threading.Thread.Sleep(50)               ' 50 ms

            ' The branch uses the flag's value from before the click.
            If Not blnConnectionActive Then
                ' connection

                ' Serial or TCP connection
                blnCommunicationCommitted = True

                ' Open the board connection
                blnConnectionActive = OpenBoardConnection()

                ' Verify the result
                If blnConnectionActive Then
                    ' connected: Disconnect picture

                    BitmapConnection = New Bitmap(GetEmbeddedResourceStream("HisView.Connect_50_red.gif"))
                    ' The red picture marks an active link.
                    Pic_Connection.Image = BitmapConnection
                    Pic_Connection.Refresh()

                    lblDisconnect.Visible = True
                    lblConnect.Visible = False

                    ' The download button and menu are enabled only while a link is open.
                    btDownload.Enabled = True

                    btDownload.BackColor = Color.LightSkyBlue
                    DisconnectToolStripMenuItem.Enabled = True
                    ConnectToolStripMenuItem.Enabled = False
                    DownloadDataToolStripMenuItem1.Enabled = True
                    ToolStripRxLed.Visible = True
                    ' The receive LED starts grey. Settings are then saved only after a successful
                    ' open, so parameters that failed to connect are not stored.
                    ToolStripRxLed.ForeColor = Color.DarkGray


                    ' Save the communication settings
                    SaveSettings()

                Else
                    ' On failure only the commit flag is reset. The picture stays grey until the
                    ' mouse leaves, and the MouseLeave handler then restores the plain picture.
                    blnCommunicationCommitted = False      ' connection not committed

                End If

            Else
                ' disconnection

                ' disable the polling 
                blnConnectionActive = False
                ' The flags are cleared and the timer is stopped before CloseBoardConnection, so
                ' the timer cannot fire against a closed connection.
                blnCommunicationCommitted = False

                ' stop attivity
                TimerBoardInterrogation.Enabled = False

                ' board disconnection
                CloseBoardConnection()

                ' disconnected: Connect picture

                BitmapConnection = New Bitmap(GetEmbeddedResourceStream("HisView.Connect_50_high_green.gif"))

                ' The highlighted green picture is used because the pointer is still over the
                ' control after the click.
                Pic_Connection.Image = BitmapConnection
                Pic_Connection.Refresh()

                lblDisconnect.Visible = False
                lblConnect.Visible = True

                ' The download controls are disabled again and the receive LED is hidden.
                btDownload.Enabled = False

                btDownload.BackColor = Color.Gainsboro
                DisconnectToolStripMenuItem.Enabled = False
                ConnectToolStripMenuItem.Enabled = True
                DownloadDataToolStripMenuItem1.Enabled = False
                ToolStripRxLed.Visible = False

            End If

        Catch ex As Exception
            ' An exception here can leave the picture and controls partly switched.
            Log(ex.Message & "- Board_Connection - ", True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the highlighted picture matching the current state: red while connected, green while
    ''' disconnected.
    ''' </summary>
    Private Sub Pic_Connection_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pic_Connection.MouseHover
        Try
            Dim BitmapConnection As Bitmap
            If blnConnectionActive Then
                BitmapConnection = New Bitmap(GetEmbeddedResourceStream("HisView.Connect_50_high_red.gif"))
            Else
                BitmapConnection = New Bitmap(GetEmbeddedResourceStream("HisView.Connect_50_high_green.gif"))
            End If

            Pic_Connection.Image = BitmapConnection
            Pic_Connection.Refresh()
        Catch ex As Exception
            Log(ex.Message & "- Pic_Connection_MouseHover - ", True)
        End Try

    End Sub

    ''' <summary>
    ''' Restores the plain picture for the current state once the pointer leaves.
    ''' </summary>
    Private Sub Pic_Connection_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pic_Connection.MouseLeave
        Try
            ' void mouse shadow
            Dim BitmapConnection As Bitmap
            If blnConnectionActive Then
                BitmapConnection = New Bitmap(GetEmbeddedResourceStream("HisView.Connect_50_red.gif"))
            Else
                BitmapConnection = New Bitmap(GetEmbeddedResourceStream("HisView.Connect_50.gif"))
            End If

            Pic_Connection.Image = BitmapConnection
            Pic_Connection.Refresh()
        Catch ex As Exception
            Log(ex.Message & "- Pic_Connection_MouseLeave - ", True)
        End Try
    End Sub

#End Region

End Class
