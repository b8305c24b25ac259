' Turns raw 16-bit register words into readable text and writes registers to a device over
' Modbus/TCP or Modbus RTU. ComposeAnalogString reads each analog grid column's descriptor from
' GridAnaValues, picks that column's word or words, scales and formats them, and builds one
' tab-separated record that starts with a timestamp packed into words 0 and 1.
' RetrieveEventDescription looks up one row of an event definition text file and returns its
' localized description plus several ByRef attributes. The two WriteWithLogin variants try a
' single-register write, and only when the device answers with a data-access error do they send a
' password block and retry once. The RTU path builds request frames itself, sends them through the
' form's serial port and checks the echoed reply header.
Option Strict Off
Option Explicit On

Imports clsLanguages
Imports System.IO
Imports System.IO.Ports
Imports System.Text
Imports LibErrorLoggerNet2.LibErrorLogToDiskNet2
Imports LibTcpNet.LibModbusTCP

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expands the low i32NBits bits of a numeric string into "1"/"0" characters with bit 0 first,
    ''' so "5" with 4 bits gives "1010". Non-numeric input or a bit count of zero or less returns an
    ''' empty string, and a conversion error is logged and also yields the text built so far.
    ''' </summary>
    Private Function Binary_Digital_String(ByVal strValue As String,
                                           ByVal i32NBits As Integer) As String
        Dim ByteAsString As String = String.Empty
        Try
            If IsNumeric(strValue) Then
                If i32NBits > 0 Then
                    Dim strTemp As String = String.Empty
                    Dim longByte As Integer = CInt(strValue)
                    Dim i As Integer
                    Dim IsBitSet As Boolean
                    For i = 0 To i32NBits - 1
                        ' 2 ^ i is a Double; with Option Strict Off it is converted back for the
                        ' And, and any nonzero masked result means the bit is set.
                        IsBitSet = ((longByte And (2 ^ i)) <> 0)
                        strTemp = IIf(IsBitSet, "1", "0")
                        ByteAsString &= strTemp
                    Next i
                End If
            End If
        Catch ex As Exception
            Log((ex.Message & "- Binary_Digital_String - general"))
        End Try
        Return ByteAsString
    End Function

    ''' <summary>
    ''' Scans the event definition file line by line until the integer in column iKeyIndex equals
    ''' iKeyValue, fills the ByRef outputs from that row and returns the description in the
    ''' requested language. All outputs are reset first, so a missing file returns an empty string
    ''' with zeroed outputs, while an unmatched key also sets iAlarmIndex to the key and
    ''' iFlagConfigurable to 2.
    ''' </summary>
    Private Function RetrieveEventDescription(ByVal strBase_FileName As String,
                                              ByVal iKeyIndex As Integer, ByVal iKeyValue As Integer,
                                              ByVal IdLanguage As Integer,
                                              ByRef strID_Eve As String,
                                              ByRef iAlarmIndex As Integer,
                                              ByRef strAlarmCode As String,
                                              ByRef strAlarmType As String,
                                              ByRef strEnglishDescription As String,
                                              ByRef iFlagConfigurable As Integer) As String
        Dim iCalcKey As Integer
        Dim strLang As String

        Dim separators As String = ","
        Dim delimiter_chars() As Char = separators.ToCharArray()
        Dim str_buffer() As String = Nothing
        Dim strOneLine As String

        Dim iFieldIndex As Integer
        Dim strFileName As String
        Dim strValue As String

        RetrieveEventDescription = String.Empty
        '=============================================================
        strLang = ""
        ' The ByRef outputs are cleared before any early exit, so callers never see values left
        ' from a previous lookup.
        strID_Eve = ""
        iAlarmIndex = 0
        strAlarmCode = ""
        strAlarmType = ""
        strEnglishDescription = String.Empty
        iFlagConfigurable = 0
        '=============================================================
        ' possibility to calculate the Key for choosing the exact row.
        ' do it here for your business logic.
        '=============================================================

        strBase_FileName = IdentiBoard.strFileEvents
        ' The file name always comes from IdentiBoard.strFileEvents, whatever was passed in; an
        ' empty value or "-" falls back to the Events_GC350 base name.
        If strBase_FileName = String.Empty Or strBase_FileName = "-" Then
            strBase_FileName = "Events_GC350"
        End If
        strFileName = Path.Combine(strPathBoardDef, strBase_FileName & ".txt")
        ' Lookup order is the board definition folder first, then the program's startup folder; if
        ' neither holds the file the function jumps to exit_function and returns the empty string
        ' set above.
        If Not File.Exists(strFileName) Then
            'ricerca sulla cartella da cui è partito il programma
            strFileName = System.Windows.Forms.Application.StartupPath & "\" & strBase_FileName & ".txt"
            If Not File.Exists(strFileName) Then
                Log("RetrieveEventDescription - File <" & strFileName & "> Not Found.", False)
                GoTo exit_function
            End If
        End If
        Dim strReader As StreamReader = Nothing

        Dim bFindLine As Boolean
        Try
            strReader = New StreamReader(strFileName)
            bFindLine = False
            Do

                strOneLine = strReader.ReadLine()
                ' At end of file ReadLine returns Nothing, which compares equal to "" in VB;
                ' Continue Do then jumps to the Loop Until test, which sees Nothing and ends the
                ' loop, so blank lines and end of file take the same path.
                If strOneLine = "" Then
                    Continue Do
                End If
                ' Splitting into at most N_FIELDS_FILE_EVENT_DES parts keeps any extra commas
                ' inside the last field, and lines with fewer parts are skipped entirely by the
                ' length check.
                str_buffer = strOneLine.Split(delimiter_chars, N_FIELDS_FILE_EVENT_DES)
                '                                0      1        2        3           4           5                     6 / 10
                'strEvent & "," & iIndex & "," & strCode & "," & strType & "," & strEventManageable & "," & strDeviceDepend & "," &   strDescription_LANG_XX  & "," & strDescription_Eng  & "," & iLCD_function & "," & iLCD_ack_function & "," & bLCD_latched & "," & strBoardNotes
                If str_buffer.Length >= N_FIELDS_FILE_EVENT_DES Then
                    ' A blank or non-numeric key cell counts as key 0, so a requested key value of
                    ' 0 also matches such rows.
                    If str_buffer(iKeyIndex) <> "" And IsNumeric(str_buffer(iKeyIndex)) Then
                        iCalcKey = CInt(str_buffer(iKeyIndex))
                    Else
                        iCalcKey = 0
                    End If
                    ' Only the first matching row is used; Exit Do below stops the scan, so later
                    ' duplicates of the same key are ignored.
                    If iKeyValue = iCalcKey Then
                        bFindLine = True

                        strID_Eve = str_buffer(KEY_EVENT_ID).Trim()
                        strValue = str_buffer(KEY_ALARM_INDEX).Trim()
                        If IsNumeric(strValue) Then
                            iAlarmIndex = CShort(strValue)
                        End If
                        strAlarmCode = str_buffer(KEY_ALARM_CODE).Trim()
                        strAlarmType = str_buffer(3).Trim()
                        strEnglishDescription = str_buffer(FIELD_LANG_ENG).Trim()
                        ' Maps the language enum to a column index; unknown languages use the
                        ' English column.
                        Select Case IdLanguage
                            Case EnumLanguages.LANG_IT
                                iFieldIndex = FIELD_LANG_ITA
                            Case EnumLanguages.LANG_ENG
                                iFieldIndex = FIELD_LANG_ENG
                            Case EnumLanguages.LANG_FRA
                                iFieldIndex = FIELD_LANG_FRE
                            Case EnumLanguages.LANG_GER
                                iFieldIndex = FIELD_LANG_GER
                            Case EnumLanguages.LANG_POR
                                iFieldIndex = FIELD_LANG_POR
                            Case EnumLanguages.LANG_SPA
                                iFieldIndex = FIELD_LANG_SPA
                            Case EnumLanguages.LANG_CHI
                                iFieldIndex = FIELD_LANG_GRE
                            Case Else
                                iFieldIndex = FIELD_LANG_ENG
                        End Select

                        ' Guards the Split result: a language column at or beyond the field count
                        ' would be out of range, so English is used instead.
                        If iFieldIndex >= N_FIELDS_FILE_EVENT_DES Then
                            iFieldIndex = FIELD_LANG_ENG
                        End If
                        strLang = str_buffer(iFieldIndex).Trim()

                        ' Column 5 set to 1 forces the flag to 2; only when that did not happen
                        ' does column 4's numeric value become the flag, so the flag stays 0 when
                        ' both columns are non-numeric.
                        strValue = str_buffer(5).Trim()
                        If IsNumeric(strValue) Then
                            If CShort(strValue) = 1 Then
                                iFlagConfigurable = 2
                            End If
                        End If
                        If iFlagConfigurable = 0 Then
                            strValue = str_buffer(4).Trim()
                            If IsNumeric(strValue) Then
                                iFlagConfigurable = CShort(strValue)
                            End If
                        End If
                        Exit Do
                    End If
                End If
            Loop Until strOneLine Is Nothing
            ' An unmatched key still yields usable outputs: the alarm index echoes the key and the
            ' flag is 2, while the returned description stays empty.
            If Not bFindLine Then
                iAlarmIndex = iKeyValue
                iFlagConfigurable = 2
            End If
        Catch Ex As Exception
            Log(Ex.Message & " RetrieveEventDescription - The file could not be read")
        Finally
            If strReader IsNot Nothing Then strReader.Close()
        End Try
        ' After a read exception this still returns whatever description was set before the error,
        ' often the empty string.
        RetrieveEventDescription = strLang
exit_function:
    End Function

    ''' <summary>
    ''' Builds one history record as text: the packed timestamp as a number, the decoded date, then
    ''' one formatted value per analog grid column, each followed by a tab. p_lngWords holds the raw
    ''' register words of the record, indexed by each column's iSpiazReg. Any exception is logged
    ''' and an empty string is returned.
    ''' </summary>
    Public Function ComposeAnalogString(ByRef p_lngWords() As Integer) As String
        Dim strTemp As String = String.Empty
        Try
            Dim bValue As Boolean

            Dim lngTemp As Long
            Dim dtRecordDate As DateTime
            Dim strArrayFields() As String
            Dim strArrayModify() As String
            Dim Strappo As String
            Dim iFieldInGrid As Integer
            Dim iCol As Integer
            Dim strValue As String
            Dim strUM As String
            Dim lngStrappo As Long
            Dim dblStrappo As Double
            Dim strFormat As String
            Dim lCombinedValue As Long
            Dim lngStrappoSuper As Long
            Dim SbResult As New StringBuilder(20000)
            Dim ChSep As String
            Dim iNumFields As Integer

            ChSep = ControlChars.Tab


            iNumFields = N_FIELDS_IN_ANALOG_GRID

            ' strArrayModify collects the formatted text per grid column first, so the HT_MP250
            ' pass below can reinterpret particular columns before output.
            ReDim strArrayFields(iNumFields - 1)
            ReDim strArrayModify(iNumFields - 1)

            For iCol = 0 To iNumFields - 1
                ' Columns with no data type stay as empty text, yet still produce a tab-separated
                ' slot in the output.
                If GridAnaValues(iCol).iType = EnumDeviceParType.DT_NONE Then
                    strArrayModify(iCol) = String.Empty
                    GoTo next_iCol
                End If

                strValue = String.Empty
                Select Case GridAnaValues(iCol).iType
                    Case EnumDeviceParType.DT_SHORT
                        ' Plain short: the raw word is formatted unscaled with the column's format
                        ' string.
                        lngStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)
                        strFormat = GridAnaValues(iCol).strFormat
                        strValue = Format(lngStrappo, strFormat)
                    Case EnumDeviceParType.DT_SHORT_1
                        lngStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)
                        ' The _1 variant divides by 256 as a fixed-point value, e.g. raw 640
                        ' becomes 2.5 before formatting.
                        dblStrappo = lngStrappo / 256
                        strFormat = GridAnaValues(iCol).strFormat
                        strValue = Format(dblStrappo, strFormat)
                    Case EnumDeviceParType.DT_SHORT_3
                        lngStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)
                        dblStrappo = lngStrappo / 8
                        strFormat = GridAnaValues(iCol).strFormat
                        strValue = Format(dblStrappo, strFormat)
                    Case EnumDeviceParType.DT_SHORT_S
                        dblStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)
                        ' Reinterprets an unsigned 16-bit word as signed: 65535 becomes -1 and
                        ' 32768 becomes -32768, while values below 32768 pass unchanged.
                        If dblStrappo >= 32768 Then dblStrappo -= 65536
                        strFormat = GridAnaValues(iCol).strFormat
                        strValue = Format(dblStrappo, strFormat)
                    Case EnumDeviceParType.DT_SHORT_U
                        lngStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)
                        ' Unsigned values at or above US_UNAV mean the reading is unavailable and
                        ' show "-" instead of a number.
                        If lngStrappo >= US_UNAV Then
                            strValue = "-"
                        Else
                            strFormat = GridAnaValues(iCol).strFormat
                            strValue = Format(lngStrappo, strFormat)
                        End If
                    Case EnumDeviceParType.DT_SHORT_U_1
                        lngStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)
                        If lngStrappo >= US_UNAV Then
                            strValue = "-"
                        Else
                            dblStrappo = lngStrappo / 256
                            strFormat = GridAnaValues(iCol).strFormat
                            strValue = Format(dblStrappo, strFormat)
                        End If
                    Case EnumDeviceParType.DT_LONG_SI
                        ' The 32-bit value spans two words with the high word at iSpiazReg + 1:
                        ' high 1 and low 0 give 65536, compared with SL_UNAV and then divided by
                        ' 256 to give 256.
                        lngStrappoSuper = p_lngWords(GridAnaValues(iCol).iSpiazReg + 1)
                        lngStrappoSuper = lngStrappoSuper << 16
                        lngStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)
                        lngStrappo += lngStrappoSuper
                        If lngStrappo = SL_UNAV Then
                            strValue = "-"
                        Else
                            dblStrappo = lngStrappo / 256
                            strFormat = GridAnaValues(iCol).strFormat
                            strValue = Format(dblStrappo, strFormat)
                        End If
                    Case EnumDeviceParType.DT_SPECIAL_CVALUE_1
                        lngStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)
                        ' Values in the range SS_UNAV_1 to SS_UNAV_2 inclusive display as "-";
                        ' other values are divided by 128 with no sign conversion.
                        If lngStrappo >= SS_UNAV_1 And lngStrappo <= SS_UNAV_2 Then
                            strValue = "-"
                        Else
                            dblStrappo = lngStrappo / 128
                            strFormat = GridAnaValues(iCol).strFormat
                            strValue = Format(dblStrappo, strFormat)

                        End If

                    ' Load type is a flag, not a number: 0 gives the localized "Lagging" text and
                    ' any other value "Leading", with those English words as defaults.
                    Case EnumDeviceParType.DT_SPECIAL_LOADTYPE
                        lngStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)
                        If lngStrappo = 0 Then
                            strValue = MsgRetrieve("AnalogGrid.LoadType.Inductive", "Lagging")
                        Else
                            strValue = MsgRetrieve("AnalogGrid.LoadType.Capacitive", "Leading")
                        End If
                    ' Signed conversion followed by division by 256, e.g. raw 65280 becomes -256
                    ' and then -1.
                    Case EnumDeviceParType.DT_SPECIAL_VARPOWER
                        lngStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)

                        dblStrappo = CDbl(lngStrappo)
                        If dblStrappo >= 32768 Then dblStrappo -= 65536
                        dblStrappo /= 256
                        strFormat = GridAnaValues(iCol).strFormat
                        strValue = Format(dblStrappo, strFormat)

                    Case EnumDeviceParType.DT_SHORT_4
                        lngStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)
                        If lngStrappo >= US_UNAV Then
                            strValue = "-"
                        Else
                            ' Divides by 16 after the unavailable check, e.g. raw 40 becomes 2.5.
                            dblStrappo = lngStrappo / 16
                            strFormat = GridAnaValues(iCol).strFormat
                            strValue = Format(dblStrappo, strFormat)
                        End If
                    Case EnumDeviceParType.DT_SHORT_4_S
                        lngStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)
                        If lngStrappo >= SS_UNAV_1 And lngStrappo <= SS_UNAV_2 Then
                            strValue = "-"
                        Else
                            dblStrappo = CDbl(lngStrappo)
                            If dblStrappo >= 32768 Then dblStrappo -= 65536
                            dblStrappo /= 16
                            strFormat = GridAnaValues(iCol).strFormat
                            strValue = Format(dblStrappo, strFormat)
                        End If
                    Case EnumDeviceParType.DT_SHORT_S_2
                        lngStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)
                        ' Divides by 4 with no sign conversion and no unavailable check, e.g. raw
                        ' 10 becomes 2.5.
                        dblStrappo = lngStrappo / 4
                        strFormat = GridAnaValues(iCol).strFormat
                        strValue = Format(dblStrappo, strFormat)
                    Case EnumDeviceParType.DT_SHORT_S_4
                        lngStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)
                        ' Uses its own unavailable range, SS_UNAV_7E00_1 to SS_UNAV_7E00_2, before
                        ' the signed conversion and division by 16.
                        If lngStrappo >= SS_UNAV_7E00_1 And lngStrappo <= SS_UNAV_7E00_2 Then
                            strValue = "-"
                        Else
                            dblStrappo = CDbl(lngStrappo)
                            If dblStrappo >= 32768 Then dblStrappo -= 65536
                            dblStrappo /= 16
                            strFormat = GridAnaValues(iCol).strFormat
                            strValue = Format(dblStrappo, strFormat)
                        End If
                    Case EnumDeviceParType.DT_SHORT_S_1
                        lngStrappo = p_lngWords(GridAnaValues(iCol).iSpiazReg)
                        If lngStrappo >= SS_UNAV_1 And lngStrappo <= SS_UNAV_2 Then
                            strValue = "-"
                        Else
                            dblStrappo = CDbl(lngStrappo)
                            If dblStrappo >= 32768 Then dblStrappo -= 65536
                            dblStrappo /= 256
                            strFormat = GridAnaValues(iCol).strFormat
                            strValue = Format(dblStrappo, strFormat)
                        End If
                    Case Else
                        ' Unrecognized types show "-" and still get the unit appended below.
                        strValue = "-"
                End Select

                strUM = GridAnaValues(iCol).strUM
                ' A unit starting with "." and longer than one character is a localization key:
                ' ".V" looks up "AnalogGrid.UM.V" and falls back to "V" with the dot removed.
                If strUM.Length > 1 Then
                    If strUM.Substring(0, 1) = "." Then
                        Strappo = "AnalogGrid.UM" & strUM
                        strUM = MsgRetrieve(Strappo, strUM.Substring(1))
                    End If
                End If
                ' A non-empty unit is joined to the value with one space, e.g. "2.5 V"; this text
                ' later reaches the HT_MP250 bit parsing unchanged.
                If strUM.Length > 0 Then
                    Strappo = String.Concat(strValue, " ", strUM)
                Else
                    Strappo = strValue
                End If
                strArrayModify(iCol) = Strappo

next_iCol:
            Next iCol

            ' The timestamp is word 1 in the high half and word 0 in the low half, combined in a
            ' Long so values at or above 2^31 stay positive.
            lngStrappo = p_lngWords(1)
            lngStrappo = lngStrappo * 65536
            lngStrappo = lngStrappo + p_lngWords(0)

            dtRecordDate = Date.Parse("01/01/2000")

            '- 6 BIT 26,27,28,29,30,31 = years from 2000 (values 0-63)
            '- 4 BIT 22,23,24,25 = months (values 1-12)
            '- 5 BIT 17,18,19,20,21 = day (values 1-31)
            '- 5 BIT 12,13,14,15,16 = hour (values 0-23)
            '- 6 BIT 6,7,8,9,10,11 = minutes (values 0-59)
            '- 6 BIT 0,1,2,3,4,5 = seconds (values 0-59)

            dtRecordDate = DateAdd("yyyy", GetPart(lngStrappo, 26, 6), "01/01/2000")
            ' Month and day fields are 1-based, so one is subtracted before adding; a month field
            ' of 1 adds nothing, while hours, minutes and seconds are added as stored.
            dtRecordDate = DateAdd("m", GetPart(lngStrappo, 22, 4) - 1, dtRecordDate)
            dtRecordDate = DateAdd("d", GetPart(lngStrappo, 17, 5) - 1, dtRecordDate)
            dtRecordDate = DateAdd("h", GetPart(lngStrappo, 12, 5), dtRecordDate)
            dtRecordDate = DateAdd("n", GetPart(lngStrappo, 6, 6), dtRecordDate)
            dtRecordDate = DateAdd("s", GetPart(lngStrappo, 0, 6), dtRecordDate)

            ' The raw packed value is written before the decoded date so both forms appear in the
            ' record; the date uses the current culture's default text form.
            SbResult.Append(lngStrappo.ToString)
            SbResult.Append(ChSep)
            SbResult.Append(dtRecordDate)
            SbResult.Append(ChSep)

            ' Every field, including the last, is followed by a tab, so the record ends with a
            ' separator.
            For iFieldInGrid = 0 To iNumFields - 1
                ' For HT_MP250 histories the first three columns hold bit fields: column 0 becomes
                ' two 0/1 columns (bits 0 and 1), and columns 1 and 2 become 4- and 6-character
                ' bit strings.
                If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MP250 Then
                    Select Case iFieldInGrid
                        Case 0
                            strValue = strArrayModify(iFieldInGrid)
                            lCombinedValue = 0
                            ' The formatted text must still be numeric; "-" or text with a unit
                            ' appended leaves the value at 0, so both bits print as 0.
                            If IsNumeric(strValue) Then
                                lCombinedValue = CLng(strValue)
                            End If
                            bValue = ((lCombinedValue And (2 ^ 0)) <> 0)
                            Strappo = IIf(bValue, "1", "0")
                            SbResult.Append(Strappo)
                            SbResult.Append(ChSep)

                            bValue = ((lCombinedValue And (2 ^ 1)) <> 0)
                            Strappo = IIf(bValue, "1", "0")
                            SbResult.Append(Strappo)
                            SbResult.Append(ChSep)

                        Case 1
                            ' Binary_Digital_String returns an empty string for non-numeric text,
                            ' so the column is then empty but keeps its tab.
                            strValue = Binary_Digital_String(strArrayModify(iFieldInGrid), 4)
                            SbResult.Append(strValue)
                            SbResult.Append(ChSep)
                        Case 2
                            strValue = Binary_Digital_String(strArrayModify(iFieldInGrid), 6)
                            SbResult.Append(strValue)
                            SbResult.Append(ChSep)
                        Case Else
                            SbResult.Append(strArrayModify(iFieldInGrid))
                            SbResult.Append(ChSep)
                    End Select
                Else
                    SbResult.Append(strArrayModify(iFieldInGrid))
                    SbResult.Append(ChSep)
                End If
            Next iFieldInGrid
            ComposeAnalogString = SbResult.ToString
            SbResult = Nothing
            Exit Function

        Catch ex As Exception
            Log(ex.Message & "- ComposeAnalogString - general")
        End Try
        ' Reached only after an exception, because the success path leaves through Exit Function;
        ' the caller then gets an empty string.
        Return strTemp
    End Function

    ''' <summary>
    ''' Extracts intNumberOfBits bits starting at bit intStartBit by shifting with integer division
    ''' and masking. Example: GetPart(1234, 6, 6) gives 1234 \ 64 = 19, then 19 And 63 = 19.
    ''' </summary>
    Private Function GetPart(ByVal int64Value As Long, ByVal intStartBit As Integer, ByVal intNumberOfBits As Integer) As Long
        Dim longTemp As Long = int64Value \ (2 ^ intStartBit)
        ' The arithmetic (2 ^ n) - 1 is evaluated before And, giving a mask of n low bits, e.g. 63
        ' for six bits.
        longTemp = longTemp And (2 ^ intNumberOfBits) - 1
        Return longTemp
    End Function

    ''' <summary>
    ''' Writes w_lngWords(0) to register FirstReg over Modbus/TCP and, only when the device answers
    ''' with R_ERROR_DATA_ACCESS, logs in with strPassword and retries the write once. Any other
    ''' error, or a failed login, is returned without a retry.
    ''' </summary>
    Friend Function WriteWithLogin(ByRef ModbusTcpSock As LibModbusTCP, ByVal DeviceBusAddress As Short, ByVal strPassword As String, ByVal FirstReg As Short, ByVal NumRegs As Short, ByRef w_lngWords() As Integer) As EnumMessageErrors
        Dim R_Result As EnumMessageErrors = EnumMessageErrors.R_ERROR_NONE

        ' The register count passed is always 1, so only w_lngWords(0) is sent.
        R_Result = ModbusTcpSock.PresetHoldingRegisters(DeviceBusAddress, FirstReg, 1, w_lngWords)

        If R_Result = EnumMessageErrors.R_ERROR_DATA_ACCESS Then
            If BoardLogin(ModbusTcpSock, DeviceBusAddress, strPassword) = EnumMessageErrors.R_ERROR_NONE Then
                R_Result = ModbusTcpSock.PresetHoldingRegisters(DeviceBusAddress, FirstReg, 1, w_lngWords)
            End If
        End If

        ' The diagnostic log line is written only when byFlagDiagLev is above zero and records the
        ' outcome after any retry.
        If byFlagDiagLev > 0 Then
            Log("Modbus/TCP - WriteWithLogin: DeviceBusAddress=<" & DeviceBusAddress & "> FirstReg=<" &
                      FirstReg.ToString & "> w_lngWords(0)=<" & w_lngWords(0).ToString & "> Result=<" & R_Result.ToString() & ">", False)
        End If
        Return R_Result
    End Function

    ''' <summary>
    ''' Sends the password as a 4-register block starting at register 201 and maps the outcome:
    ''' R_ERROR_DATA_ACCESS means the password was rejected and is logged, and any other result from
    ''' the write, including success, is returned as is.
    ''' </summary>
    Private Function BoardLogin(ByRef ModbusTcpSock As LibModbusTCP, ByVal DeviceBusAddress As Short, ByVal strPassword As String) As EnumMessageErrors
        Dim R_Result As EnumMessageErrors = EnumMessageErrors.R_ERROR_TIMEOUT
        Dim R_Result_Write As EnumMessageErrors
        Dim w_lngWords() As Integer
        Dim strEnd As String
        Dim iNewIndex As Integer

        ' Shorter passwords are padded with NUL characters to 8, filling all four registers.
        If Len(strPassword) < 8 Then
            strEnd = New String(Chr(0), 8 - Len(strPassword))
            strPassword = strPassword & strEnd
        End If
        ReDim w_lngWords(3)
        iNewIndex = 0
        ' Packs two characters per register, first character in the low byte; UnStoreString also
        ' forces the eighth character to NUL, so at most seven password characters reach the
        ' device.
        UnStoreString(w_lngWords, iNewIndex, 4, strPassword)

        R_Result_Write = ModbusTcpSock.PresetHoldingRegisters(DeviceBusAddress, 201, 4, w_lngWords)

        If R_Result_Write = EnumMessageErrors.R_ERROR_DATA_ACCESS Then
            Log("BoardLogin - Password not valid")
            R_Result = EnumMessageErrors.R_ERROR_DATA_ACCESS
        Else
            R_Result = R_Result_Write
        End If

        Return R_Result
    End Function

    ''' <summary>
    ''' Packs a string into intNumRegs registers, two characters each, truncating or NUL-padding it
    ''' to 2 * intNumRegs characters. intRegIndex is the start slot on entry and, on return, points
    ''' at the last register written, not the next free one. Example: "AB" into 4 registers puts 66
    ''' * 256 + 65 = 16961 into the first slot and 0 into the other three.
    ''' </summary>
    Private Sub UnStoreString(ByRef lngRegs() As Integer, ByRef intRegIndex As Integer, ByVal intNumRegs As Integer, ByVal strValue As String)
        Dim l As Integer
        Dim i As Integer
        Dim strTemp As String

        strTemp = New String(Chr(0), 2 * intNumRegs)
        Try
            strTemp = strValue & strTemp
            ' Appending the NUL block before truncating guarantees exactly 2 * intNumRegs
            ' characters whatever the input length.
            strTemp = Microsoft.VisualBasic.Left(strTemp, 2 * intNumRegs)

            ' The last character of the block is always NUL, even when the input fills the whole
            ' width.
            Mid(strTemp, 2 * intNumRegs, 1) = Chr(0)
            For i = 0 To intNumRegs - 1
                ' The second character becomes the high byte and the first the low byte; Asc uses
                ' the current code page, so only characters that map to a single byte fit cleanly.
                l = Asc(Mid(strTemp, 2, 1))
                l = l * 256
                l = l + Asc(Mid(strTemp, 1, 1))
                lngRegs(intRegIndex) = l
                ' Drops the two characters just packed, so the next pass reads the next pair from
                ' the front.
                strTemp = Mid(strTemp, 3)
                intRegIndex = intRegIndex + 1
            Next

            ' Undoes the final increment so the caller's index ends on the last register written,
            ' e.g. 3 after packing four registers from index 0.
            intRegIndex = intRegIndex - 1
        Catch ex As Exception
            Log(ex.Message & " - UnStoreString - Transform string in int32 array")
        End Try
    End Sub

    ''' <summary>
    ''' Reopens the form's serial port with the settings chosen in the combo boxes and returns True
    ''' only when Open succeeds. Any error, such as a non-numeric baud rate or a port in use, is
    ''' logged and the function returns False.
    ''' </summary>
    Public Function Open_Serial_Port() As Boolean
        Try
            ' Closing first lets settings such as the port name be changed on a port that is
            ' already open.
            If serialPort.IsOpen Then
                serialPort.Close()
            End If
            With serialPort
                .PortName = cboCOMPorts.Text
                .BaudRate = CInt(cboBaud.Text)
                ' Parity follows the combo list order None, Even, Odd, Mark, Space; any other
                ' index means None.
                Select Case cboParity.SelectedIndex
                    Case 0
                        .Parity = Parity.None
                    Case 1
                        .Parity = Parity.Even
                    Case 2
                        .Parity = Parity.Odd
                    Case 3
                        .Parity = Parity.Mark
                    Case 4
                        .Parity = Parity.Space
                    Case Else
                        .Parity = Parity.None
                End Select
                .DataBits = CShort(cboNBit.Text)
                ' Stop bits follow the combo list order None, One, OnePointFive, Two; any other
                ' index means One.
                Select Case cboStopBit.SelectedIndex
                    Case 0
                        .StopBits = StopBits.None
                    Case 1
                        .StopBits = StopBits.One
                    Case 2
                        .StopBits = StopBits.OnePointFive
                    Case 3
                        .StopBits = StopBits.Two
                    Case Else
                        .StopBits = StopBits.One
                End Select
                ' ReceivedBytesThreshold keeps its default of 1 (DataReceived on a single buffered
                ' byte): Mono's SerialPort throws NotImplementedException on reading or setting it.
                ' Unknown handshake positions fall back to None.
                Select Case cboHandshake.SelectedIndex
                    Case 0
                        .Handshake = Handshake.None
                    Case 1
                        .Handshake = Handshake.RequestToSend
                    Case 2
                        .Handshake = Handshake.XOnXOff
                    Case 3
                        .Handshake = Handshake.RequestToSendXOnXOff
                    Case Else
                        .Handshake = Handshake.None
                End Select
            End With
            ' Open comes after all settings are applied; if it throws, the success message is not
            ' shown and the result stays False.
            serialPort.Open()
            Open_Serial_Port = True
            lblMessage.Text = cboCOMPorts.Text & " Port opened."

        Catch ex As Exception
            Log(ex.Message & " - Open_Serial_Port - Error opening serial port")
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the port is closed, or was already closed, and False with a log entry if
    ''' Close throws.
    ''' </summary>
    Public Function Close_Serial_Port() As Boolean
        Try
            If serialPort.IsOpen Then
                serialPort.Close()
            End If
            Close_Serial_Port = True
        Catch ex As Exception
            Log(ex.Message & " - Close_Serial_Port - Error closing serial port")
        End Try
    End Function

    ''' <summary>
    ''' Modbus RTU counterpart of WriteWithLogin: one register write, a login through
    ''' MB_RTU_BoardLogin only on R_ERROR_DATA_ACCESS, then one retry. Exceptions are logged and the
    ''' last result obtained is returned.
    ''' </summary>
    Friend Function MB_RTU_WriteWithLogin(ByVal DeviceBusAddress As Short, ByVal strPassword As String, ByVal FirstReg As Integer, ByVal NumRegs As Short, ByRef w_lngWords() As Integer) As EnumMessageErrors

        Dim R_Result As EnumMessageErrors = EnumMessageErrors.R_ERROR_NONE
        Try

            ' As with TCP, the count is fixed at 1, so the device receives a single-register write
            ' request.
            R_Result = MB_RTU_PresetHoldingRegisters(DeviceBusAddress, FirstReg, 1, w_lngWords)

            If R_Result = EnumMessageErrors.R_ERROR_DATA_ACCESS Then
                If MB_RTU_BoardLogin(DeviceBusAddress, strPassword) = EnumMessageErrors.R_ERROR_NONE Then
                    R_Result = MB_RTU_PresetHoldingRegisters(DeviceBusAddress, FirstReg, 1, w_lngWords)
                End If
            End If

            If byFlagDiagLev > 0 Then
                Log("Modbus RTU - MB_RTU_WriteWithLogin: DeviceBusAddress=<" & DeviceBusAddress &
                                   "> FirstReg=<" & FirstReg.ToString & "> w_lngWords(0)=<" & w_lngWords(0).ToString &
                                   "> Result=<" & R_Result.ToString() & ">", False)
            End If
        Catch ex As Exception
            Log(ex.Message & " - MB_RTU_WriteWithLogin")
        End Try

        Return R_Result
    End Function

    ''' <summary>
    ''' Same password handling as BoardLogin, with the 4-register write to register 201 sent over
    ''' the serial RTU path.
    ''' </summary>
    Private Function MB_RTU_BoardLogin(ByVal DeviceBusAddress As Short, ByVal strPassword As String) As EnumMessageErrors

        Dim R_Result As EnumMessageErrors = EnumMessageErrors.R_ERROR_TIMEOUT
        Dim R_Result_Write As EnumMessageErrors
        Dim w_lngWords() As Integer
        Dim strEnd As String
        Dim iNewIndex As Integer

        If Len(strPassword) < 8 Then
            strEnd = New String(Chr(0), 8 - Len(strPassword))
            strPassword = strPassword & strEnd
        End If
        ReDim w_lngWords(3)
        iNewIndex = 0
        UnStoreString(w_lngWords, iNewIndex, 4, strPassword)

        R_Result_Write = MB_RTU_PresetHoldingRegisters(DeviceBusAddress, 201, 4, w_lngWords)

        If R_Result_Write = EnumMessageErrors.R_ERROR_DATA_ACCESS Then
            Log("MB_RTU_BoardLogin - Password not valid")
            R_Result = EnumMessageErrors.R_ERROR_DATA_ACCESS
        Else
            R_Result = R_Result_Write
        End If

        Return R_Result
    End Function

    ''' <summary>
    ''' Writes holding registers over RTU in three steps: build the request frame, send it and wait
    ''' for the reply through MB_RTU_SendRequestModbus, then check the reply header against the
    ''' request. Send errors are returned unchanged, a mismatched header gives R_ERROR_ELAB_RX, and
    ''' an exception leaves R_ERROR_TIMEOUT.
    ''' </summary>
    Public Function MB_RTU_PresetHoldingRegisters(ByVal BusAddress As Short, ByVal FirstRegister As Integer, ByVal NumberOfRegisters As Short, ByRef Words() As Integer) As EnumMessageErrors
        Dim MessInput As EnumMessageErrors
        Try
            MB_RTU_PresetHoldingRegisters = EnumMessageErrors.R_ERROR_TIMEOUT
            Dim strMessageTx As String = MB_RTU_MakePresetHoldingRegisters(BusAddress, FirstRegister, NumberOfRegisters, Words)
            ' The reply buffer holds RXBUF_MAXBYTES + 1 bytes, since a VB array bound is the upper
            ' index.
            Dim MessageRx(RXBUF_MAXBYTES) As Byte ' Messaggio di risposta

            MessInput = MB_RTU_SendRequestModbus(strMessageTx, MessageRx)

            ' The reply is checked only when the transfer itself succeeded; otherwise the
            ' transport error code is passed up.
            If MessInput = EnumMessageErrors.R_ERROR_NONE Then
                If MB_RTU_ElabPresetHoldingRegisters(MessageRx, strMessageTx) = True Then
                    MB_RTU_PresetHoldingRegisters = EnumMessageErrors.R_ERROR_NONE
                Else
                    MB_RTU_PresetHoldingRegisters = EnumMessageErrors.R_ERROR_ELAB_RX 'Errore Risposta non elaborabile
                End If
            Else
                MB_RTU_PresetHoldingRegisters = MessInput
            End If
        Catch ex As Exception
            Log(ex.Message & " - MB_RTU_PresetHoldingRegisters")
        End Try

    End Function

    ''' <summary>
    ''' Builds the RTU request as a string with one character per byte: device address, function
    ''' code, zero-based start address high and low, then either the single value or the register
    ''' count, byte count and values, each big-endian. The result goes through MB_RTU_Trailer, and
    ''' the chosen function code is kept in MBfunRequested. Example: register 201 with value 300
    ''' gives address bytes 0 and 200 and value bytes 1 and 44.
    ''' </summary>
    Public Function MB_RTU_MakePresetHoldingRegisters(ByVal BusAddress As Short, ByVal FirstRegister As Integer, ByVal NumberOfRegisters As Short, ByRef Words() As Integer) As String

        MB_RTU_MakePresetHoldingRegisters = ""
        Try
            '_________________________________________________________________________
            'INDIRIZZO DEL DISPOSITIVO
            MB_RTU_MakePresetHoldingRegisters = MB_RTU_MakePresetHoldingRegisters & Chr(BusAddress)

            '_________________________________________________________________________
            Dim i As Integer
            Dim Valore As Integer
            ' A single register uses PRESET_SINGLE_REGISTER, which carries the value directly with
            ' no count or byte-count fields.
            If NumberOfRegisters = 1 Then
                'FUNZIONE DEL DISPOSITIVO (MB_RTU_OpCode)
                MBfunRequested = EnumModbusOpcodes.PRESET_SINGLE_REGISTER
                MB_RTU_MakePresetHoldingRegisters = MB_RTU_MakePresetHoldingRegisters & Chr(MBfunRequested)
                'INDIRIZZO DI PARTENZA
                MB_RTU_MakePresetHoldingRegisters = MB_RTU_MakePresetHoldingRegisters & Chr((FirstRegister - 1) \ 256)
                ' Register numbers are 1-based in this code and 0-based on the wire, hence the
                ' subtraction of 1.
                MB_RTU_MakePresetHoldingRegisters = MB_RTU_MakePresetHoldingRegisters & Chr((FirstRegister - 1) Mod 256)
                'VALORE DA SCRIVERE
                Valore = Words(0)
                ' Values are sent high byte first: 300 \ 256 = 1 and 300 Mod 256 = 44.
                MB_RTU_MakePresetHoldingRegisters = MB_RTU_MakePresetHoldingRegisters & Chr(Valore \ 256)
                MB_RTU_MakePresetHoldingRegisters = MB_RTU_MakePresetHoldingRegisters & Chr(Valore Mod 256)
            Else
                'FUNZIONE DEL DISPOSITIVO (MB_RTU_OpCode)
                MBfunRequested = EnumModbusOpcodes.PRESET_MULTIPLE_REGISTERS
                MB_RTU_MakePresetHoldingRegisters = MB_RTU_MakePresetHoldingRegisters & Chr(MBfunRequested)
                'INDIRIZZO DI PARTENZA
                MB_RTU_MakePresetHoldingRegisters = MB_RTU_MakePresetHoldingRegisters & Chr((FirstRegister - 1) \ 256)
                MB_RTU_MakePresetHoldingRegisters = MB_RTU_MakePresetHoldingRegisters & Chr((FirstRegister - 1) Mod 256)
                'NUMERO DI REGISTRI DA SCRIVERE
                MB_RTU_MakePresetHoldingRegisters = MB_RTU_MakePresetHoldingRegisters & Chr(NumberOfRegisters \ 256)
                ' The register count is sent big-endian, followed by the byte count, which is two
                ' bytes per register.
                MB_RTU_MakePresetHoldingRegisters = MB_RTU_MakePresetHoldingRegisters & Chr(NumberOfRegisters Mod 256)
                'NUMERO DI BYTE
                MB_RTU_MakePresetHoldingRegisters = MB_RTU_MakePresetHoldingRegisters & Chr(NumberOfRegisters * 2)
                'VALORI DA SCRIVERE
                For i = LBound(Words) To LBound(Words) + NumberOfRegisters - 1
                    ' Values are taken from the array's lower bound upward, so Words must hold at
                    ' least NumberOfRegisters entries.
                    Valore = Words(i)
                    MB_RTU_MakePresetHoldingRegisters = MB_RTU_MakePresetHoldingRegisters & Chr(Valore \ 256)
                    MB_RTU_MakePresetHoldingRegisters = MB_RTU_MakePresetHoldingRegisters & Chr(Valore Mod 256)
                Next
            End If
            '_________________________________________________________________________
            MB_RTU_MakePresetHoldingRegisters = MB_RTU_Trailer(MB_RTU_MakePresetHoldingRegisters)
        Catch ex As Exception
            Log(ex.Message & " - MB_RTU_MakePresetHoldingRegisters")
        End Try
    End Function

    ''' <summary>
    ''' Accepts the reply only if its first four bytes equal the first four request bytes: address,
    ''' function code and start address. Any difference returns False, and the data bytes after them
    ''' are not checked.
    ''' </summary>
    Public Function MB_RTU_ElabPresetHoldingRegisters(ByVal MessageRx() As Byte, ByVal MessageTx As String) As Boolean
        MB_RTU_ElabPresetHoldingRegisters = True
        Try
            Dim Appo As String
            For i = 0 To 3
                Dim byteTx As Byte
                Appo = Mid(MessageTx, i + 1, 1)
                ' A request shorter than four characters has the missing positions compared as the
                ' character "0" instead of raising an error.
                If Appo = "" Or Appo Is Nothing Then Appo = "0"
                byteTx = Asc(Appo)
                ' Every mismatch sets False but the loop carries on, so all four positions are
                ' always compared.
                If MessageRx(i) <> byteTx Then
                    MB_RTU_ElabPresetHoldingRegisters = False
                End If
            Next
        Catch ex As Exception
            Log(ex.Message & " - MB_RTU_ElabPresetHoldingRegisters")
        End Try
    End Function

End Class
