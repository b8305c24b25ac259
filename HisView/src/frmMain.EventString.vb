' Turns one history record, given as an array of Integer words, into a single tab-separated text
' line whose columns depend on IdentiBoard.iHistory_Type. ComposeEventString first copies the
' words into a packed timestamp, an event number, a status word, alarm bitmaps and alarm register
' parameters, at positions that differ by board family. It then decodes each part into text: the
' date, the board, engine, generator and mains states, lists of set alarm bits, and alarm codes
' with descriptions from RetrieveEventDescription. When the intStopPol value returned with a
' description is 1 or 2, it also calls the Modbus alarm requests. Last, it appends the columns
' chosen for the board type to a StringBuilder. An exception outside the measure conversion is
' logged through LibErrorLogToDiskNet2 and makes the result an empty string.
Imports LibErrorLoggerNet2

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads p_lngWords by fixed index for the active board type, so the array must hold at least
    ''' as many words as that layout reads: 14 for HT_MC100, 15 for HT_HS315 (words 12-14 fall under
    ''' the inner handler), 12 for the families sharing the eight-word layout and for
    ''' HT_DST4400/HT_DST4601, and 10 for other types. A shorter array raises
    ''' IndexOutOfRangeException, which the outer Catch turns into an empty result.
    ''' </summary>
    Public Function ComposeEventString(ByRef p_lngWords() As Integer) As String
        ' Assigning the function name first means that, if the outer Catch runs, the caller
        ' receives String.Empty rather than Nothing.
        ComposeEventString = String.Empty
        Dim lngEvTmstmp As Long
        Dim dtDate As DateTime
        Dim usEvent As Short
        Dim lngEvStatus As Long
        Dim shtGc3xxStatus As Long
        Dim lngLastCanReceive As Long
        Dim lngCurrentCanError As Long
        Dim ALstringRegister() As String
        Dim ALBitStatus As String
        Dim ALStatusString() As String
        Dim ALstringStr() As String
        Dim intAlarm As Integer
        Dim intDev As Integer
        Dim intBit As Integer
        Dim lngReg As Integer
        Dim lngEvParameters() As Long
        Dim intCheckAlarms As Integer
        Dim blnBoolStatus As Boolean
        Dim StrTemp As String
        Dim StrAlarmDeviceClass As String
        Dim i As Integer
        Dim lngSlaveReg As Integer
        Dim strHs315MeasuresStr() As String
        Dim intHs315Measures() As Integer

        Dim strAlarmCode As String
        Dim strEventId As String
        Dim strEnglishDescription As String
        Dim StrEventDevice As String
        Dim intAlarmIndex As Integer
        Dim intStopPol As Integer
        Dim strEventClass As String
        Dim strAlarmClass As String
        Dim lngAlarmCode As Integer
        Dim strHistoricRawAlarm As String
        Dim strAlarmStringType As String
        Dim strAlarmStringDescription As String
        Dim strAlarmStringPrefixedDescription As String

        Dim P250MultiMeasuresString As String
        Dim intMeasureWord As Integer

        Dim intBoardStatus As Integer
        Dim strBoardStatus As String
        Dim intEngineStatus As Integer
        Dim strEngineStatus As String
        Dim strMainStatus As String
        Dim strBusGenStatus As String

        Dim blnCloseall As Boolean
        Dim blnCmdBreakers As Boolean
        Dim blnForceTest As Boolean
        Dim blnEnable As Boolean

        Dim strModulantMBalarms As String

        Dim GC3xxUnitVariables() As Long

        Dim NumberOfEvVariables As Integer


        Try

            ' ReDim upper bounds are inclusive, so (4) gives five slots; the alarm code below uses
            ' indexes 0 to 3 of these, and 0 to 2 of the HS315 measure arrays.
            ReDim GC3xxUnitVariables(4)
            ReDim ALstringRegister(4)
            ReDim intHs315Measures(10)
            ReDim strHs315MeasuresStr(10)
            ReDim ALstringStr(4)

            GC3xxUnitVariables(0) = 0
            GC3xxUnitVariables(1) = 0
            GC3xxUnitVariables(2) = 0
            GC3xxUnitVariables(3) = 0

            lngLastCanReceive = 0
            lngCurrentCanError = 0

            ' Six parameter slots: every layout branch fills indexes 0 to 3, while 4 and 5 are
            ' filled only for HT_DST4400 and HT_DST4601 and otherwise stay zero.
            ReDim lngEvParameters(5)

            ' HT_MC400 reports no engine state, so its status array has one slot fewer; this count
            ' must match the number of slots filled further down, since writing past the end
            ' throws.
            If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC400 Then
                NumberOfEvVariables = 9
            Else
                NumberOfEvVariables = 10
            End If

            ReDim ALStatusString(NumberOfEvVariables - 1)

            Dim strSepCharStringa As String
            Dim sbHistoryLine As New System.Text.StringBuilder(20000)

            strSepCharStringa = vbTab

            ' The timestamp spans two words, with word 1 as the high half. Storing word 1 in the
            ' Long before multiplying keeps the product in Long arithmetic; multiplying the
            ' Integer directly by &H10000 would overflow for values from 32768 up.
            lngEvTmstmp = p_lngWords(1)
            lngEvTmstmp = lngEvTmstmp * &H10000
            lngEvTmstmp = lngEvTmstmp + p_lngWords(0)
            ' Event number and status word sit at positions 2 and 3 for every board type. With
            ' integer overflow checks on, as by default, a word above 32767 makes the Short
            ' conversion raise OverflowException, which lands in the outer Catch.
            usEvent = p_lngWords(2)
            lngEvStatus = p_lngWords(3)


            ' From word 4 on, the layout depends on the board family: most families have four
            ' alarm bitmap words and then four register parameters, HT_MC100 and HT_HS315 have
            ' extra words after those, HT_MP250 has two bitmaps, and the remaining types have a
            ' single 32-bit bitmap.
            If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC100 Then

                GC3xxUnitVariables(0) = p_lngWords(4)
                GC3xxUnitVariables(1) = p_lngWords(5)
                GC3xxUnitVariables(2) = p_lngWords(6)
                GC3xxUnitVariables(3) = p_lngWords(7)

                lngEvParameters(0) = p_lngWords(8)
                lngEvParameters(1) = p_lngWords(9)
                lngEvParameters(2) = p_lngWords(10)
                lngEvParameters(3) = p_lngWords(11)

                lngLastCanReceive = p_lngWords(12)
                lngCurrentCanError = p_lngWords(13)

            ElseIf IdentiBoard.iHistory_Type = EnumHistoryType.HT_HS315 Then

                GC3xxUnitVariables(0) = p_lngWords(4)
                GC3xxUnitVariables(1) = p_lngWords(5)
                GC3xxUnitVariables(2) = p_lngWords(6)
                GC3xxUnitVariables(3) = p_lngWords(7)

                lngEvParameters(0) = p_lngWords(8)
                lngEvParameters(1) = p_lngWords(9)
                lngEvParameters(2) = p_lngWords(10)
                lngEvParameters(3) = p_lngWords(11)


                ' The measure conversion has its own handler, so a bad or missing measure word is
                ' logged and the rest of the line is still built; measures not reached stay
                ' Nothing and are appended as empty columns.
                Try

                    intMeasureWord = p_lngWords(12)
                    intHs315Measures(0) = intMeasureWord
                    ' Each measure word gets its own conversion type and unit (Vdc, Adc, Ah) but
                    ' the same ##0.0 pattern; only the strings reach the output line.
                    strHs315MeasuresStr(0) = Convert_Type_to_String(intMeasureWord, EnumConvType.US_04_na, "##0.0", "Vdc")
                    intMeasureWord = p_lngWords(13)
                    intHs315Measures(1) = intMeasureWord
                    strHs315MeasuresStr(1) = Convert_Type_to_String(intMeasureWord, EnumConvType.SS_04_na, "##0.0", "Adc")
                    intMeasureWord = p_lngWords(14)
                    intHs315Measures(2) = intMeasureWord
                    strHs315MeasuresStr(2) = Convert_Type_to_String(intMeasureWord, EnumConvType.US_02, "##0.0", "Ah")


                Catch ex As Exception

                    LibErrorLogToDiskNet2.Log(ex.Message & "- ComposeEventString - Measures ", True)

                End Try

            ElseIf (IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC315) Or
                    (IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC400) Or
                    (IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC400) Or
                    (IdentiBoard.iHistory_Type = EnumHistoryType.HT_ATS115) Or
                    (IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC250) Or
                    (IdentiBoard.iHistory_Type = EnumHistoryType.HT_DC250) Then

                GC3xxUnitVariables(0) = p_lngWords(4)
                GC3xxUnitVariables(1) = p_lngWords(5)
                GC3xxUnitVariables(2) = p_lngWords(6)
                GC3xxUnitVariables(3) = p_lngWords(7)

                lngEvParameters(0) = p_lngWords(8)
                lngEvParameters(1) = p_lngWords(9)
                lngEvParameters(2) = p_lngWords(10)
                lngEvParameters(3) = p_lngWords(11)

            ElseIf IdentiBoard.iHistory_Type = EnumHistoryType.HT_MP250 Then

                ' HT_MP250 has only two bitmap words, so its register parameters start at word 6
                ' rather than 8.
                GC3xxUnitVariables(0) = p_lngWords(4)
                GC3xxUnitVariables(1) = p_lngWords(5)

                lngEvParameters(0) = p_lngWords(6)
                lngEvParameters(1) = p_lngWords(7)
                lngEvParameters(2) = p_lngWords(8)
                lngEvParameters(3) = p_lngWords(9)

            Else

                ' The remaining types pack their alarm bits into one 32-bit value with word 5 high
                ' and word 4 low, again widened to Long before the shift. For example, word 4 =
                ' &H0003 and word 5 = &H0001 give &H10003, which has bits 0, 1 and 16 set.
                shtGc3xxStatus = p_lngWords(5)
                shtGc3xxStatus = shtGc3xxStatus * &H10000
                shtGc3xxStatus = shtGc3xxStatus + p_lngWords(4)

                lngEvParameters(0) = p_lngWords(6)
                lngEvParameters(1) = p_lngWords(7)
                lngEvParameters(2) = p_lngWords(8)
                lngEvParameters(3) = p_lngWords(9)

                ' Only these two types carry two more parameter words, at 10 and 11; HT_DST4601
                ' reads all six in its alarm loop below.
                If (IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4400) Or
                    (IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4601) Then
                    lngEvParameters(4) = p_lngWords(10)
                    lngEvParameters(5) = p_lngWords(11)

                End If
            End If

            ' The packed timestamp holds offsets from 1 January 2000. The argument pairs given to
            ' GetPart tile all 32 bits without gaps (0+6, 6+6, 12+5, 17+5, 22+4, 26+6), with
            ' seconds at the bottom and years at the top. Month and day are stored from 1, hence
            ' the minus one: month 3 and day 15 add 2 months and 14 days to 1 January, giving 15
            ' March.
            dtDate = System.DateTime.Parse("01/01/2000")
            dtDate = DateAdd("yyyy", GetPart(lngEvTmstmp, 26, 6), "01/01/2000")
            dtDate = DateAdd("m", GetPart(lngEvTmstmp, 22, 4) - 1, dtDate)
            dtDate = DateAdd("d", GetPart(lngEvTmstmp, 17, 5) - 1, dtDate)
            dtDate = DateAdd("h", GetPart(lngEvTmstmp, 12, 5), dtDate)
            dtDate = DateAdd("n", GetPart(lngEvTmstmp, 6, 6), dtDate)
            dtDate = DateAdd("s", GetPart(lngEvTmstmp, 0, 6), dtDate)

            ' Integer division binds tighter than And, so this takes bits 0 to 2 of the status
            ' word, a value from 0 to 7; values 5 to 7 have no text and fall through to the bare
            ' number.
            intBoardStatus = lngEvStatus \ 1 And 7

            Select Case intBoardStatus
                Case 0
                    StrTemp = MsgRetrieve("frmMain.BoardStatus_0", "0-OFF")
                Case 1
                    StrTemp = MsgRetrieve("frmMain.BoardStatus_1", "1-MAN")
                Case 2
                    StrTemp = MsgRetrieve("frmMain.BoardStatus_2", "2-AUTO")
                Case 3
                    StrTemp = MsgRetrieve("frmMain.BoardStatus_3", "3-TEST")
                Case 4
                    StrTemp = MsgRetrieve("frmMain.BoardStatus_4", "4-REMOTE START")
                Case Else
                    StrTemp = intBoardStatus.ToString
            End Select

            strBoardStatus = StrTemp


            ' Field positions in the status word differ by type. HT_MC100 has the mains state in
            ' bits 3-4 and its flags in bits 7-10. The other types have the engine state in bits
            ' 3-5, the generator or bus state in bits 6-7, mains in bits 8-9 and flags in bits
            ' 10-13.
            If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC100 Then

                ' HT_MC100 has no engine or generator fields, so those strings stay empty.
                intEngineStatus = 0
                strEngineStatus = String.Empty
                strBusGenStatus = String.Empty

                ' Two bits give four values, but 2 and 3 both show as present.
                Select Case CInt(lngEvStatus \ 8 And 3)

                    Case 0
                        strMainStatus = MsgRetrieve("frmMain.MainStatus_0", "0-Absent")
                    Case 1
                        strMainStatus = MsgRetrieve("frmMain.MainStatus_1", "1-Present out of thresholds")
                    Case Else
                        strMainStatus = MsgRetrieve("frmMain.MainStatus_2", "2-Present")
                End Select

                ' Assigning a masked Long to a Boolean gives True for any nonzero result, so each
                ' flag is True exactly when its bit is set.
                blnCloseall = lngEvStatus And &H80
                blnCmdBreakers = lngEvStatus And &H100
                blnForceTest = lngEvStatus And &H200
                blnEnable = lngEvStatus And &H400

            Else

                ' HT_MC400 shows a dash for the engine state and does not read bits 3-5; it is
                ' also the type that leaves the engine state out of ALStatusString.
                If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC400 Then
                    intEngineStatus = 0
                    strEngineStatus = "-"
                Else
                    ' For status &H2A (42), 42 \ 8 = 5, and 5 And 7 = 5 selects idle speed, while
                    ' the board state from bits 0-2 is 42 And 7 = 2; values 6 and 7 show as the
                    ' bare number.
                    intEngineStatus = lngEvStatus \ 8 And 7
                    Select Case intEngineStatus
                        Case 0
                            strEngineStatus = MsgRetrieve("frmMain.EngineStatus_0", "0-Stopped")
                        Case 1
                            strEngineStatus = MsgRetrieve("frmMain.EngineStatus_1", "1-Crank")
                        Case 2
                            strEngineStatus = MsgRetrieve("frmMain.EngineStatus_2", "2-Running")
                        Case 3
                            strEngineStatus = MsgRetrieve("frmMain.EngineStatus_3", "3-Cooling cycle")
                        Case 4
                            strEngineStatus = MsgRetrieve("frmMain.EngineStatus_4", "4-Stop cycle")
                        Case 5
                            strEngineStatus = MsgRetrieve("frmMain.EngineStatus_5", "5-Idle speed")
                        Case Else
                            strEngineStatus = intEngineStatus.ToString
                    End Select
                End If

                ' Both branches read the same bits 6-7 and differ only in their message keys: bus
                ' keys for HT_MC400 and generator keys for the rest.
                If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC400 Then

                    Select Case CInt(lngEvStatus \ 64 And 3)
                        Case 0
                            strBusGenStatus = MsgRetrieve("frmMain.BusGenStatus_0", "0-Absent")
                        Case 1
                            strBusGenStatus = MsgRetrieve("frmMain.BusGenStatus_1", "1-Present out of thresholds")
                        Case Else
                            strBusGenStatus = MsgRetrieve("frmMain.BusGenStatus_2", "2-Present")
                    End Select

                Else

                    Select Case CInt(lngEvStatus \ 64 And 3)
                        Case 0
                            strBusGenStatus = MsgRetrieve("frmMain.GenStatus_0", "0-Absent")
                        Case 1
                            strBusGenStatus = MsgRetrieve("frmMain.GenStatus_1", "1-Present out of thresholds")
                        Case Else
                            strBusGenStatus = MsgRetrieve("frmMain.GenStatus_2", "2-Present")
                    End Select

                End If

                ' Mains state here comes from bits 8-9; as in the HT_MC100 branch, 2 and 3 both
                ' show as present.
                Select Case CInt(lngEvStatus \ 256 And 3)
                    Case 0
                        strMainStatus = MsgRetrieve("frmMain.MainStatus_0", "0-Absent")
                    Case 1
                        strMainStatus = MsgRetrieve("frmMain.MainStatus_1", "1-Present out of thresholds")
                    Case Else
                        strMainStatus = MsgRetrieve("frmMain.MainStatus_2", "2-Present")
                End Select

                ' These are the same four flags as for HT_MC100, three bit positions higher.
                blnCloseall = lngEvStatus And &H400
                blnCmdBreakers = lngEvStatus And &H800
                blnForceTest = lngEvStatus And &H1000
                blnEnable = lngEvStatus And &H2000

            End If


            ' ALBitStatus collects set alarm bits as comma-separated numbers without spaces, while
            ' ALstringStr holds one comma-and-space list per bitmap word; which of them gets
            ' filled depends on the branch below.
            ALBitStatus = ""

            If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC100 Then

                For intAlarm = 0 To 3
                    ALstringStr(intAlarm) = String.Empty
                    For intBit = 0 To 15
                        If (GC3xxUnitVariables(intAlarm) And CLng(2 ^ intBit)) <> 0 Then
                            If ALBitStatus <> "" Then
                                ALBitStatus = ALBitStatus & ","
                            End If
                            ' HT_MC100 numbers bits across all four words from 1 to 64, so word 1
                            ' bit 2 becomes 16 + 2 + 1 = 19. The same number goes into both the
                            ' combined list and that word's own list.
                            intDev = (intAlarm * 16) + intBit + 1
                            ALBitStatus = ALBitStatus & Format(intDev, "")
                            If ALstringStr(intAlarm) <> String.Empty Then
                                ALstringStr(intAlarm) &= ", "
                            End If
                            ALstringStr(intAlarm) &= intDev.ToString
                        End If
                    Next intBit
                Next intAlarm


            ElseIf (IdentiBoard.iHistory_Type = EnumHistoryType.HT_HS315) Or
                    (IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC315) Or
                    (IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC400) Or
                    (IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC400) Or
                    (IdentiBoard.iHistory_Type = EnumHistoryType.HT_ATS115) Or
                    (IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC250) Or
                    (IdentiBoard.iHistory_Type = EnumHistoryType.HT_DC250) Then


                ' These families number bits from 1 to 16 within each word, so only the
                ' ALstringStr entry a bit lands in shows which word it came from; ALBitStatus
                ' stays empty for them.
                For intAlarm = 0 To 3

                    ALstringStr(intAlarm) = String.Empty
                    If GC3xxUnitVariables(intAlarm) > 0 Then
                        For intBit = 0 To 15
                            If (GC3xxUnitVariables(intAlarm) And CLng(2 ^ intBit)) <> 0 Then
                                If ALstringStr(intAlarm) <> String.Empty Then
                                    ALstringStr(intAlarm) &= ", "
                                End If
                                intDev = intBit + 1
                                ALstringStr(intAlarm) &= intDev.ToString
                            End If
                        Next intBit
                    End If
                Next intAlarm

            Else

                ' The single 32-bit value is scanned from bit 0 to bit 30. Bits 0-15 become 1 to
                ' 16, and bits 16-23 are numbered four lower than that rule would give, so bit 16
                ' gives 13 and bit 23 gives 20. With the &H10003 example above, the list is
                ' 1,2,13.
                For intBit = 0 To 30
                    If (shtGc3xxStatus And CLng(2 ^ intBit)) <> 0 Then
                        If ALBitStatus <> "" Then
                            ALBitStatus = ALBitStatus & ","
                        End If
                        If intBit < 16 Then
                            intDev = intBit + 1
                            ALBitStatus = ALBitStatus & Format(intDev, "")
                        ElseIf intBit < 24 Then
                            intDev = intBit + 1 - 4
                            ALBitStatus = ALBitStatus & Format(intDev, "")
                        End If
                    End If
                Next intBit

            End If

            strModulantMBalarms = ""

            ' HT_DST4400 writes no code list. In this branch and the two below, ALstringRegister
            ' is never filled.
            If IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4400 Then

                strModulantMBalarms = String.Empty

            ElseIf IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4601 Then

                ' HT_DST4601 treats all six parameter words as one 96-bit alarm bitmap, and bit b
                ' of word w becomes code 11001 + 16w + b, padded to five digits. Word 0 bit 0
                ' gives 11001, word 2 bit 3 gives 11036, and the last bit gives 11096.
                For intAlarm = 0 To 5
                    For intBit = 0 To 15
                        If (lngEvParameters(intAlarm) And CLng(2 ^ intBit)) <> 0 Then
                            If strModulantMBalarms <> "" Then
                                strModulantMBalarms &= ","
                            End If
                            intDev = (16 * intAlarm) + intBit
                            strModulantMBalarms &= Format((11001 + intDev), "00000")
                        End If
                    Next intBit
                Next intAlarm

            ElseIf IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4601PX Then

                ' HT_DST4601PX uses the same numbering over four words only, so its codes run from
                ' 11001 to 11064.
                For intAlarm = 0 To 3
                    For intBit = 0 To 15
                        If (lngEvParameters(intAlarm) And CLng(2 ^ intBit)) <> 0 Then
                            If strModulantMBalarms <> "" Then
                                strModulantMBalarms &= ","
                            End If
                            intDev = (16 * intAlarm) + intBit
                            strModulantMBalarms &= Format((11001 + intDev), "00000")
                        End If
                    Next intBit
                Next intAlarm

            Else
                ' Other types treat each nonzero parameter as an alarm register number. The raw
                ' number is added to the code list, and the register is resolved to a class letter
                ' and a description in ALstringRegister. Parameters of zero or below leave their
                ' ALstringRegister entry empty.
                For intAlarm = 0 To 3

                    ALstringRegister(intAlarm) = String.Empty

                    lngReg = lngEvParameters(intAlarm)
                    If lngReg > 0 Then

                        StrTemp = lngReg.ToString

                        If strModulantMBalarms <> String.Empty Then
                            strModulantMBalarms &= ","
                        End If

                        strModulantMBalarms &= StrTemp

                        ' The thousands digit picks the class letter, and the remainder is the
                        ' slave register to look up. Values from 1000 to 1999 are events looked up
                        ' by their full number, and values from 7000 up or below 1000 get '?' with
                        ' no lookup. For example, 3045 gives class U and slave register 45, while
                        ' an exact 3000 gives slave register 0, so no lookup is made and the
                        ' letter stays.
                        Select Case lngReg
                            Case Is >= 7000 'ofist 7000 max 7999
                                lngSlaveReg = 0
                                strAlarmClass = "?"
                            Case Is >= 6000 'ofist 6000 max 6999
                                lngSlaveReg = lngReg - 6000
                                strAlarmClass = "K"     'MCR
                            Case Is >= 5000 'ofist 5000 max 5999
                                lngSlaveReg = lngReg - 5000
                                strAlarmClass = "A"     'CPU_EM
                            Case Is >= 4000 'ofist 4000 max 4999
                                lngSlaveReg = lngReg - 4000
                                strAlarmClass = "D"     'DDS
                            Case Is >= 3000 'ofist 3000 max 3999
                                lngSlaveReg = lngReg - 3000
                                strAlarmClass = "U"     'DM
                            Case Is >= 2000 'ofist 2000 max 2999
                                lngSlaveReg = lngReg - 2000
                                strAlarmClass = "W"     'DMW
                            Case Is >= 1000 'ofist 1000 max 1999
                                lngSlaveReg = 0
                                strAlarmClass = "E"
                            Case Else
                                lngSlaveReg = 0
                                strAlarmClass = "?"
                        End Select

                        ' These are reset before each lookup so that results from the previous
                        ' register, notably intStopPol, cannot carry into this one when no lookup
                        ' is made.
                        strEventId = String.Empty
                        StrAlarmDeviceClass = String.Empty
                        strAlarmCode = String.Empty
                        strEventClass = String.Empty
                        strEnglishDescription = String.Empty

                        intStopPol = 0

                        ' A nonzero slave register is looked up as an alarm code; a register in
                        ' the 1000 range is looked up as an event id and then loses its class
                        ' letter.
                        If lngSlaveReg > 0 Then
                            StrAlarmDeviceClass = RetrieveEventDescription(String.Empty, KEY_ALARM_CODE, lngSlaveReg,
                                                            NumLang, strEventId, intAlarmIndex, strAlarmCode,
                                                            strEventClass, strEnglishDescription, intStopPol)
                        Else
                            If strAlarmClass = "E" Then
                                StrAlarmDeviceClass = RetrieveEventDescription(String.Empty, KEY_EVENT_ID, lngReg, NumLang,
                                                                strEventId, intAlarmIndex, strAlarmCode,
                                                                strEventClass, strEnglishDescription, intStopPol)
                                strAlarmClass = String.Empty
                            End If

                        End If

                        strAlarmStringPrefixedDescription = StrAlarmDeviceClass

                        ' With intStopPol 2, the text comes from Modbus_Request_Alarm_Des using
                        ' the slave register and alarm index; if that call returns False, the text
                        ' from RetrieveEventDescription is kept.
                        If intStopPol = 2 Then
                            strAlarmStringType = String.Empty
                            strHistoricRawAlarm = String.Empty
                            strAlarmStringDescription = String.Empty
                            If Modbus_Request_Alarm_Des(lngSlaveReg, intAlarmIndex, strAlarmStringType, strHistoricRawAlarm,
                                                        strAlarmStringDescription) Then
                                strAlarmStringPrefixedDescription = strAlarmStringDescription
                                strAlarmCode = strHistoricRawAlarm
                            End If
                        End If

                        ' Each entry is the class, the slave register padded to three digits, a
                        ' dash and the description. Register 3045 gives U045- followed by its
                        ' description, and an event in the 1000 range gives 000- followed by its
                        ' description.
                        ALstringRegister(intAlarm) = strAlarmClass & lngSlaveReg.ToString("000") & "-" &
                                                    strAlarmStringPrefixedDescription

                    End If
                Next intAlarm
            End If


            ' ALStatusString is filled in a fixed order: board, engine (left out for HT_MC400),
            ' generator or bus, mains, the four flags as 1 or 0, ALBitStatus and the code list.
            ' That gives 9 or 10 entries, matching NumberOfEvVariables, and intCheckAlarms ends on
            ' the last index.
            intCheckAlarms = 0

            ALStatusString(intCheckAlarms) = strBoardStatus

            intCheckAlarms += 1
            If IdentiBoard.iHistory_Type <> EnumHistoryType.HT_MC400 Then
                ALStatusString(intCheckAlarms) = strEngineStatus
                intCheckAlarms += 1
            End If

            ALStatusString(intCheckAlarms) = strBusGenStatus
            intCheckAlarms += 1

            ALStatusString(intCheckAlarms) = strMainStatus
            intCheckAlarms += 1

            ALStatusString(intCheckAlarms) = CStr(IIf(blnCloseall, "1", "0"))
            intCheckAlarms += 1

            ALStatusString(intCheckAlarms) = CStr(IIf(blnCmdBreakers, "1", "0"))
            intCheckAlarms += 1

            ALStatusString(intCheckAlarms) = CStr(IIf(blnForceTest, "1", "0"))
            intCheckAlarms += 1

            ALStatusString(intCheckAlarms) = CStr(IIf(blnEnable, "1", "0"))
            intCheckAlarms += 1

            ALStatusString(intCheckAlarms) = ALBitStatus
            intCheckAlarms += 1

            ALStatusString(intCheckAlarms) = strModulantMBalarms


            ' Everything is reset before the record's own event is resolved, because the register
            ' loop above used the same variables and would otherwise leave its last intStopPol,
            ' class and description behind.
            lngAlarmCode = 0
            strAlarmClass = String.Empty
            strEventId = String.Empty
            StrEventDevice = String.Empty
            strEnglishDescription = String.Empty
            StrAlarmDeviceClass = String.Empty

            intAlarmIndex = 0
            strAlarmCode = String.Empty
            strEventClass = String.Empty

            intStopPol = 0

            strAlarmStringType = String.Empty
            strHistoricRawAlarm = String.Empty
            strAlarmStringDescription = String.Empty

            strAlarmStringPrefixedDescription = String.Empty

            ' HT_DST4400 and HT_DST4601 number events differently. Events below 200 are plain
            ' events, and from 200 up they are alarms mapped to 11000 + (event - 200), so event
            ' 201 gives 11001, the same code that bit 0 of the first parameter word gives in the
            ' HT_DST4601 list. HT_DST4601PX is not in this test and goes through the thousands
            ' ranges.
            If IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4400 Or IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4601 Then

                If usEvent < 200 Then
                    lngAlarmCode = 0
                    StrAlarmDeviceClass = RetrieveEventDescription(String.Empty, KEY_EVENT_ID, usEvent, NumLang,
                                                        strEventId, intAlarmIndex, strAlarmCode,
                                                        strEventClass, strEnglishDescription, intStopPol)
                    strAlarmClass = String.Empty
                Else
                    lngAlarmCode = usEvent - 200
                    lngAlarmCode = lngAlarmCode + 11000
                    StrAlarmDeviceClass = RetrieveEventDescription(String.Empty, KEY_EVENT_ID, lngAlarmCode, NumLang,
                                                        strEventId, intAlarmIndex, strAlarmCode,
                                                        strEventClass, strEnglishDescription, intStopPol)
                    ' For these alarms the class comes from the event class returned by the
                    ' lookup, not from a fixed letter.
                    strAlarmClass = strEventClass
                End If

            Else

                ' These are the same thousands ranges as for the registers, applied to the event
                ' number; for example, 6012 gives class K and alarm code 12.
                Select Case usEvent

                    Case Is >= 7000 'ofist 7000 max 7999
                        lngAlarmCode = 0
                        strAlarmClass = "?"
                    Case Is >= 6000 'ofist 6000 max 6999
                        lngAlarmCode = usEvent - 6000
                        strAlarmClass = "K"     'MCR
                    Case Is >= 5000 'ofist 5000 max 5999
                        lngAlarmCode = usEvent - 5000
                        strAlarmClass = "A"     'CPU_EM
                    Case Is >= 4000 'ofist 4000 max 4999
                        lngAlarmCode = usEvent - 4000
                        strAlarmClass = "D"     'DDS
                    Case Is >= 3000 'ofist 3000 max 3999
                        lngAlarmCode = usEvent - 3000
                        strAlarmClass = "U"     'DM
                    Case Is >= 2000 'ofist 2000 max 2999
                        lngAlarmCode = usEvent - 2000
                        strAlarmClass = "W"     'DMW
                    Case Is >= 1000 'ofist 1000 max 1999
                        lngAlarmCode = 0
                        strAlarmClass = "E"
                    Case Else
                        lngAlarmCode = 0
                        strAlarmClass = "?"
                End Select

                If lngAlarmCode > 0 Then
                    StrAlarmDeviceClass = RetrieveEventDescription(String.Empty, KEY_ALARM_CODE, lngAlarmCode, NumLang,
                                                        strEventId, intAlarmIndex, strAlarmCode,
                                                        strEventClass, strEnglishDescription, intStopPol)
                Else
                    If strAlarmClass = "E" Then
                        StrAlarmDeviceClass = RetrieveEventDescription(String.Empty, KEY_EVENT_ID, usEvent, NumLang,
                                                        strEventId, intAlarmIndex, strAlarmCode,
                                                        strEventClass, strEnglishDescription, intStopPol)
                        strAlarmClass = String.Empty
                    End If
                End If


            End If

            strAlarmStringPrefixedDescription = StrAlarmDeviceClass

            ' The intStopPol value from the lookup selects an extra Modbus request. A value of 2
            ' replaces the description, class and code through Modbus_Request_Alarm_Des, and 1
            ' replaces only the class and code through Modbus_Request_Alarm_Type; either request
            ' is applied only when it returns True.
            If intStopPol = 2 Then

                If Modbus_Request_Alarm_Des(lngAlarmCode, intAlarmIndex, strAlarmStringType, strHistoricRawAlarm,
                                             strAlarmStringDescription) Then

                    strAlarmStringPrefixedDescription = strAlarmStringDescription
                    strAlarmClass = strAlarmStringType
                    strAlarmCode = strHistoricRawAlarm 'InternalModbusAlarmCode
                End If

            ElseIf intStopPol = 1 Then

                If Modbus_Request_Alarm_Type(intAlarmIndex, strAlarmStringType, strHistoricRawAlarm) Then

                    strAlarmClass = strAlarmStringType
                    strAlarmCode = strHistoricRawAlarm 'InternalModbusAlarmCode

                End If
            End If

            ' Every layout starts with the same six columns, each followed by a tab: raw
            ' timestamp, decoded date, event number, class plus code, description and Modbus
            ' description.
            sbHistoryLine.Append(lngEvTmstmp)
            sbHistoryLine.Append(strSepCharStringa)
            ' dtDate goes through StringBuilder.Append(Object), so its text follows the current
            ' culture's date and time format.
            sbHistoryLine.Append(dtDate)
            sbHistoryLine.Append(strSepCharStringa)
            sbHistoryLine.Append(usEvent)
            sbHistoryLine.Append(strSepCharStringa)
            ' strAlarmCode is written out here as the code column, and after a Modbus
            ' lookup it holds strHistoricRawAlarm. A code of "0", "000" or empty is written as a
            ' single space so the column stays present.
            If strAlarmCode.Trim = "0" Or strAlarmCode = String.Empty _
                Or strAlarmCode = "000" Then
                sbHistoryLine.Append(" ")
            Else
                sbHistoryLine.Append(strAlarmClass & strAlarmCode)
            End If
            sbHistoryLine.Append(strSepCharStringa)
            sbHistoryLine.Append(StrAlarmDeviceClass)
            sbHistoryLine.Append(strSepCharStringa)
            ' This was reset above and is filled only by the Modbus_Request_Alarm_Des call, so it
            ' is empty unless intStopPol was 2.
            sbHistoryLine.Append(strAlarmStringDescription)
            sbHistoryLine.Append(strSepCharStringa)

            ' HT_HS315 lines have no mains column; status bits 8 to 15 are written one by one
            ' instead, followed by the four per-word bit lists, the code list, the four register
            ' entries and the three measures.
            If IdentiBoard.iHistory_Type = EnumHistoryType.HT_HS315 Then

                sbHistoryLine.Append(strBoardStatus)
                sbHistoryLine.Append(strSepCharStringa)
                sbHistoryLine.Append(strEngineStatus)
                sbHistoryLine.Append(strSepCharStringa)
                sbHistoryLine.Append(strBusGenStatus)
                sbHistoryLine.Append(strSepCharStringa)

                blnBoolStatus = lngEvStatus And &H100  '8
                StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                sbHistoryLine.Append(StrTemp)
                sbHistoryLine.Append(strSepCharStringa)

                blnBoolStatus = lngEvStatus And &H200  '9
                StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                sbHistoryLine.Append(StrTemp)
                sbHistoryLine.Append(strSepCharStringa)

                blnBoolStatus = lngEvStatus And &H400  '10

                StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                sbHistoryLine.Append(StrTemp)
                sbHistoryLine.Append(strSepCharStringa)

                blnBoolStatus = lngEvStatus And &H800  '11

                StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                sbHistoryLine.Append(StrTemp)
                sbHistoryLine.Append(strSepCharStringa)

                blnBoolStatus = lngEvStatus And &H1000  '12

                StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                sbHistoryLine.Append(StrTemp)
                sbHistoryLine.Append(strSepCharStringa)

                blnBoolStatus = lngEvStatus And &H2000  '13

                StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                sbHistoryLine.Append(StrTemp)
                sbHistoryLine.Append(strSepCharStringa)

                blnBoolStatus = lngEvStatus And &H4000  '14

                StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                sbHistoryLine.Append(StrTemp)
                sbHistoryLine.Append(strSepCharStringa)

                blnBoolStatus = lngEvStatus And &H8000L  '15

                StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                sbHistoryLine.Append(StrTemp)
                sbHistoryLine.Append(strSepCharStringa)

                sbHistoryLine.Append(ALstringStr(0))
                sbHistoryLine.Append(strSepCharStringa)

                sbHistoryLine.Append(ALstringStr(1))
                sbHistoryLine.Append(strSepCharStringa)

                sbHistoryLine.Append(ALstringStr(2))
                sbHistoryLine.Append(strSepCharStringa)

                sbHistoryLine.Append(ALstringStr(3))
                sbHistoryLine.Append(strSepCharStringa)

                sbHistoryLine.Append(strModulantMBalarms)
                sbHistoryLine.Append(strSepCharStringa)

                For intAlarm = 0 To 3
                    sbHistoryLine.Append(ALstringRegister(intAlarm))
                    sbHistoryLine.Append(strSepCharStringa)
                Next intAlarm

                For intAlarm = 0 To 2
                    sbHistoryLine.Append(strHs315MeasuresStr(intAlarm))
                    sbHistoryLine.Append(strSepCharStringa)
                Next intAlarm

            Else

                If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MP250 Then

                    ' HT_MP250 lines write status bits 0 and 1 as two flags, then selected fields
                    ' of the analog string that ComposeAnalogString builds from the same words.
                    Dim MCMeasStr() As String = Nothing
                    Dim strOutdelimiter As String = vbTab
                    Dim StrToken() As Char = strOutdelimiter.ToCharArray()

                    'primi 2 campi
                    blnBoolStatus = lngEvStatus And &H1L
                    StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                    sbHistoryLine.Append(StrTemp)
                    sbHistoryLine.Append(strSepCharStringa)

                    blnBoolStatus = lngEvStatus And &H2L
                    StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                    sbHistoryLine.Append(StrTemp)
                    sbHistoryLine.Append(strSepCharStringa)

                    'secondo i moduli i campi possono beccare diversamente
                    P250MultiMeasuresString = ComposeAnalogString(p_lngWords)
                    ' The analog string is split on tab. Fields 0 to 3 and any after 22 are
                    ' dropped, fields 4 and 5 go through Binary_Digital_String with 4 and 6 as its
                    ' second argument, and fields 6 to 22 are copied unchanged. Fewer fields give
                    ' fewer columns, since only existing indexes are visited.
                    MCMeasStr = P250MultiMeasuresString.Split(StrToken)
                    Dim intFieldsNumber As Integer = MCMeasStr.Length

                    If intFieldsNumber > 0 Then
                        For i = 0 To intFieldsNumber - 1
                            Select Case i

                                Case 4
                                    StrTemp = Binary_Digital_String(MCMeasStr(i), 4)
                                    sbHistoryLine.Append(StrTemp)
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 5
                                    StrTemp = Binary_Digital_String(MCMeasStr(i), 6)
                                    sbHistoryLine.Append(StrTemp)
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 6
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 7
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 8
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 9
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 10
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 11
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 12
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 13
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 14
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 15
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 16
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 17
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 18
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 19
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 20
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 21
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)
                                Case 22
                                    sbHistoryLine.Append(MCMeasStr(i))
                                    sbHistoryLine.Append(strSepCharStringa)

                            End Select

                        Next
                    End If


                Else '############################################OTHER BOARDS ###################################

                    ' These four types write the whole ALStatusString array, 10 entries since none
                    ' of them is HT_MC400, then the four register entries; for the three DST types
                    ' those entries were never set and come out empty.
                    If (IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4400) Or
                        (IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4601) Or
                        (IdentiBoard.iHistory_Type = EnumHistoryType.HT_DST4601PX) Or
                        (IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC3xx) Then

                        For intCheckAlarms = 0 To NumberOfEvVariables - 1

                            sbHistoryLine.Append(ALStatusString(intCheckAlarms))
                            sbHistoryLine.Append(strSepCharStringa)
                        Next intCheckAlarms

                        For intAlarm = 0 To 3
                            sbHistoryLine.Append(ALstringRegister(intAlarm))
                            sbHistoryLine.Append(strSepCharStringa)
                        Next intAlarm


                    Else

                        ' HT_MC100 writes the lists of the first three bitmap words, numbered 1 to
                        ' 64 across words, then the code list and the registers; its status fields
                        ' are not part of its line.
                        If IdentiBoard.iHistory_Type = EnumHistoryType.HT_MC100 Then


                            sbHistoryLine.Append(ALstringStr(0))
                            sbHistoryLine.Append(strSepCharStringa)

                            sbHistoryLine.Append(ALstringStr(1))
                            sbHistoryLine.Append(strSepCharStringa)

                            sbHistoryLine.Append(ALstringStr(2))
                            sbHistoryLine.Append(strSepCharStringa)

                            sbHistoryLine.Append(strModulantMBalarms)
                            sbHistoryLine.Append(strSepCharStringa)

                            For intAlarm = 0 To 3
                                sbHistoryLine.Append(ALstringRegister(intAlarm))
                                sbHistoryLine.Append(strSepCharStringa)
                            Next intAlarm


                        ElseIf IdentiBoard.iHistory_Type = EnumHistoryType.HT_GC250 Then

                            ' HT_GC250 writes only the first two per-word lists, with no status
                            ' columns.
                            sbHistoryLine.Append(ALstringStr(0))
                            sbHistoryLine.Append(strSepCharStringa)

                            sbHistoryLine.Append(ALstringStr(1))
                            sbHistoryLine.Append(strSepCharStringa)

                            sbHistoryLine.Append(strModulantMBalarms)
                            sbHistoryLine.Append(strSepCharStringa)

                            For intAlarm = 0 To 3
                                sbHistoryLine.Append(ALstringRegister(intAlarm))
                                sbHistoryLine.Append(strSepCharStringa)
                            Next intAlarm

                        ElseIf IdentiBoard.iHistory_Type = EnumHistoryType.HT_DC250 Then


                            ' HT_DC250 has no mains column and writes flags only for bits 10 and
                            ' 11.
                            sbHistoryLine.Append(strBoardStatus)
                            sbHistoryLine.Append(strSepCharStringa)
                            sbHistoryLine.Append(strEngineStatus)
                            sbHistoryLine.Append(strSepCharStringa)
                            sbHistoryLine.Append(strBusGenStatus)
                            sbHistoryLine.Append(strSepCharStringa)

                            blnBoolStatus = lngEvStatus And &H400  '10
                            StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                            sbHistoryLine.Append(StrTemp)
                            sbHistoryLine.Append(strSepCharStringa)

                            blnBoolStatus = lngEvStatus And &H800  '11
                            StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                            sbHistoryLine.Append(StrTemp)
                            sbHistoryLine.Append(strSepCharStringa)


                            sbHistoryLine.Append(ALstringStr(0))
                            sbHistoryLine.Append(strSepCharStringa)

                            sbHistoryLine.Append(ALstringStr(1))
                            sbHistoryLine.Append(strSepCharStringa)

                            sbHistoryLine.Append(strModulantMBalarms)
                            sbHistoryLine.Append(strSepCharStringa)

                            For intAlarm = 0 To 3
                                sbHistoryLine.Append(ALstringRegister(intAlarm))
                                sbHistoryLine.Append(strSepCharStringa)
                            Next


                        Else

                            ' The remaining types, including HT_GC315, HT_GC400, HT_MC400 and
                            ' HT_ATS115, write all four states, flags for bits 10 to 13 and all
                            ' four per-word lists. For HT_MC400 the engine column holds the dash
                            ' set earlier.
                            sbHistoryLine.Append(strBoardStatus)
                            sbHistoryLine.Append(strSepCharStringa)
                            sbHistoryLine.Append(strEngineStatus)
                            sbHistoryLine.Append(strSepCharStringa)
                            sbHistoryLine.Append(strBusGenStatus)
                            sbHistoryLine.Append(strSepCharStringa)
                            sbHistoryLine.Append(strMainStatus)
                            sbHistoryLine.Append(strSepCharStringa)


                            ' These bits are read again from lngEvStatus; on this path they hold
                            ' the same values as blnCloseall, blnCmdBreakers, blnForceTest and
                            ' blnEnable.
                            blnBoolStatus = lngEvStatus And &H400  '10
                            StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                            sbHistoryLine.Append(StrTemp)
                            sbHistoryLine.Append(strSepCharStringa)

                            blnBoolStatus = lngEvStatus And &H800  '11
                            StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                            sbHistoryLine.Append(StrTemp)
                            sbHistoryLine.Append(strSepCharStringa)

                            blnBoolStatus = lngEvStatus And &H1000  '12
                            StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                            sbHistoryLine.Append(StrTemp)
                            sbHistoryLine.Append(strSepCharStringa)

                            blnBoolStatus = lngEvStatus And &H2000  '13
                            StrTemp = CStr(IIf(blnBoolStatus, "1", "0"))
                            sbHistoryLine.Append(StrTemp)
                            sbHistoryLine.Append(strSepCharStringa)

                            sbHistoryLine.Append(ALstringStr(0))
                            sbHistoryLine.Append(strSepCharStringa)

                            sbHistoryLine.Append(ALstringStr(1))
                            sbHistoryLine.Append(strSepCharStringa)

                            sbHistoryLine.Append(ALstringStr(2))
                            sbHistoryLine.Append(strSepCharStringa)

                            sbHistoryLine.Append(ALstringStr(3))
                            sbHistoryLine.Append(strSepCharStringa)

                            sbHistoryLine.Append(strModulantMBalarms)
                            sbHistoryLine.Append(strSepCharStringa)

                            For intAlarm = 0 To 3
                                sbHistoryLine.Append(ALstringRegister(intAlarm))
                                sbHistoryLine.Append(strSepCharStringa)
                            Next intAlarm

                        End If
                    End If
                End If
            End If

            ' Each column, the last one included, is followed by a tab, so the line ends with a
            ' separator.
            ComposeEventString = sbHistoryLine.ToString

            sbHistoryLine = Nothing

        Catch ex As Exception

            ' Only the message is logged; the result stays the String.Empty set at the start, and
            ' no exception reaches the caller.
            LibErrorLogToDiskNet2.Log(ex.Message & "- ComposeEventString - general", True)

        End Try

    End Function


End Class
