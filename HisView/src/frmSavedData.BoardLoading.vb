' Loads a saved board's data files from disk into the form's grids and text boxes, lets the user
' filter rows by date, move between linked rows and edit the board notes. Load_Board sets
' strBoardFolder from the selected list entry. Every later grid, notes, firmware and plant-name
' read or write combines that shared folder with a file name, so Load_Board must run first.
' Load_theGrid parses each tab-separated file into a grid and can keep only rows inside the
' DtPick_From to DtPick_To range. It can also mark rows that share a timestamp with a second grid.
' The click handlers then use those shared column 1 timestamps to move between the events tab and
' the on-event analog tab.
Imports System.IO
Imports System.Reflection
Imports LibErrorLoggerNet2

Partial Public Class frmSavedData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, Load_theGrid treats files as the configurable format: it skips the first line as
    ''' a header, adds no empty leading columns, and makes the date filter read column 0 instead of
    ''' column i32NumFieldFirst.
    ''' </summary>
    Public bln_Configurable As Boolean = False
    Public bln_PreTrigger As Boolean = False
    ''' <summary>
    ''' Clears the selection index, the saved-board count and the data folder before
    ''' Retrieve_Saved_Boards runs, so nothing from an earlier opening of the form is reused; any
    ''' exception is logged rather than shown.
    ''' </summary>
    Private Sub frmSavedData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            iSelectedBoard = 0
            iNumSavedBoards = 0
            strDataFolder = String.Empty

            Call Retrieve_Saved_Boards()

        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "- frmSavedData_Load - ", True, "")
        End Try
    End Sub
    ''' <summary>
    ''' Fills all grids and info boxes for the list entry at iBoardIndex. Nothing happens when
    ''' iNumSavedBoards is zero. An index outside the list, or a missing folder, clears the text
    ''' boxes and shows a message instead. The events grid must be loaded before the on-event grid,
    ''' because that later call marks links by comparing its timestamps with DataGrid_Events.
    ''' </summary>
    Sub Load_Board(ByVal iBoardIndex As Integer)
        Try
            Dim strSeparator As String = Chr(9)
            Dim strSeparatorChars() As Char = strSeparator.ToCharArray
            Dim arstrCols() As String = Nothing
            Dim strPretriggerFile = String.Empty
            Dim blnPretriggerExists As Boolean

            Dim strSelectedBoard As String = String.Empty

            Dim strErrorMessage As String

            If iNumSavedBoards > 0 Then
                If iBoardIndex >= 0 And iBoardIndex < ListBox_Boards.Items.Count Then
                    ' The list entry's text is used as the board's folder name under
                    ' strDataFolder.
                    strSelectedBoard = ListBox_Boards.Items(iBoardIndex).ToString
                    ' strBoardFolder is form state read by Load_theGrid and by every notes,
                    ' firmware and plant-name method, so those only point at this board after this
                    ' assignment.
                    strBoardFolder = Path.Combine(strDataFolder, strSelectedBoard)

                    If Directory.Exists(strBoardFolder) Then
                        Call Load_theGrid(DataGrid_Events, MyAppSettings.Glob.KeyFileEvents, False, 1, Nothing)
                        Call Load_theGrid(DataGrid_Analog_Fast, MyAppSettings.Glob.KeyFileAnalogFast, False, 0, Nothing)

                        ' When a pretrigger file exists it fills the slow analog grid and the
                        ' on-event grid is not reloaded; failures while checking for it are logged
                        ' here so the rest of the board still loads.
                        blnPretriggerExists = False
                        Try
                            strPretriggerFile = System.IO.Path.Combine(strDataFolder, ListBox_Boards.Items(iSelectedBoard).ToString)
                            strPretriggerFile = System.IO.Path.Combine(strPretriggerFile, MyAppSettings.Glob.KeyFilePretrigger)
                            If System.IO.File.Exists(strPretriggerFile) Then
                                blnPretriggerExists = True
                                Call Load_theGrid(DataGrid_Analog_Slow, MyAppSettings.Glob.KeyFilePretrigger, False, 0, Nothing)
                            End If

                        Catch ex As Exception
                            Call LibErrorLogToDiskNet2.Log(ex.Message & " - " & MethodBase.GetCurrentMethod.Name & " - Pretrigger - strCompleteFileName = [" & strPretriggerFile & "].", True, "")
                        End Try
                        If blnPretriggerExists = False Then
                            Call Load_theGrid(DataGrid_Analog_Slow, MyAppSettings.Glob.KeyFileAnalogSlow, False, 0, Nothing)
                            ' The on-event grid is only loaded when it already has columns;
                            ' passing DataGrid_Events makes Load_theGrid write link captions in
                            ' both grids for matching timestamps.
                            If DataGrid_Analog_OnEvent.ColumnCount > 0 Then
                                Call Load_theGrid(DataGrid_Analog_OnEvent, MyAppSettings.Glob.KeyFileAnalogOnEvent, False, 1, DataGrid_Events)
                            End If
                        End If
                        'Set the "Delete Filtering" button to [Disabled] because we haven't filtering yet.
                        btFilterExclude.Enabled = False
                        ' Firmware, plant name and notes are read from small text files in the
                        ' same board folder; a missing file leaves the matching box empty.
                        Call Load_Board_Firmware()
                        Call Load_Board_PlantName()
                        Call Load_Board_Notes()
                        GBoxBoardInfo.Visible = True
                    Else
                        strErrorMessage = frmMain.MsgRetrieve("frmSavedData.NoDirectory", "Data Folder not found for this Board !")
                        Call Board_Clean_Data()
                        MsgBox(strErrorMessage)
                    End If
                Else
                    strErrorMessage = frmMain.MsgRetrieve("frmSavedData.IndexOutOfBounds", "Board Index Out of Bounds !")
                    Call Board_Clean_Data()
                    MsgBox(strErrorMessage)
                End If
            End If
        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "- Load_Board - ", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Only the three text boxes are cleared; the grids keep whatever rows they had.
    ''' </summary>
    Sub Board_Clean_Data()
        txtBoardNotes.Text = String.Empty
        txtFirmware.Text = String.Empty
        txtPlantName.Text = String.Empty
    End Sub
    ''' <summary>
    ''' Rebuilds theGrid from strFileName inside strBoardFolder. Rows are cleared before the file
    ''' check, so a missing file leaves the grid empty. For non-configurable files, i32NumFieldFirst
    ''' empty columns are put in front of each line so file fields start after the link column. With
    ''' blnWithFilter, only rows whose packed date falls in the picker range are kept. A non-Nothing
    ''' DataGrid_toLink makes matching column 1 timestamps get captions in column 0 of both grids.
    ''' Exceptions are logged, not rethrown.
    ''' </summary>
    Sub Load_theGrid(ByRef theGrid As DataGridView, ByVal strFileName As String, ByVal blnWithFilter As Boolean, ByVal i32NumFieldFirst As Integer, ByRef DataGrid_toLink As DataGridView)
        Try
            Dim strSeparator As String = Chr(9)
            Dim strSeparatorChars() As Char = strSeparator.ToCharArray
            Dim arstrCols() As String = Nothing
            Dim strCompleteFileName As String

            Dim iPos As Integer
            Dim iIndex As Integer
            Dim iNumFields As Integer
            Dim u32_FilterFrom As Long
            Dim u32_FilterTo As Long
            Dim u32_Actual As Long
            Dim u32_Sum As Long
            Dim u32_LineValue As Long
            Dim dateSDFormat As Date

            strCompleteFileName = System.IO.Path.Combine(strBoardFolder, strFileName)
            theGrid.SuspendLayout()
            theGrid.Rows.Clear()
            If File.Exists(strCompleteFileName) Then

                Using sr As StreamReader = New StreamReader(strCompleteFileName)
                If blnWithFilter Then
                    'Calculate FROM and TO TimeStamp of filter.
                    'First COMPONENT of filter.
                    dateSDFormat = DtPick_From.Value
                    ' The picker date is packed like the boards' timestamps: year minus 2000 from
                    ' bit 26, month from bit 22, day from bit 17, with the lower bits left for the
                    ' time; years before 2000 are shifted unchanged. For year 2024, month 3, day
                    ' 15: 24<<26 = 1610612736, 3<<22 = 12582912, 15<<17 = 1966080, so FROM =
                    ' 1625161728, the start of that day.
                    u32_Sum = 0
                    u32_Actual = dateSDFormat.Year
                    If u32_Actual >= 2000 Then u32_Actual = u32_Actual - 2000
                    u32_Actual = u32_Actual << 26
                    u32_Sum += u32_Actual

                    u32_Actual = dateSDFormat.Month
                    u32_Actual = u32_Actual << 22
                    u32_Sum += u32_Actual

                    u32_Actual = dateSDFormat.Day
                    u32_Actual = u32_Actual << 17
                    u32_Sum += u32_Actual

                    u32_FilterFrom = u32_Sum

                    'SECOND COMPONENT of filter.
                    dateSDFormat = DtPick_To.Value
                    u32_Sum = 0
                    u32_Actual = dateSDFormat.Year
                    If u32_Actual >= 2000 Then u32_Actual = u32_Actual - 2000
                    u32_Actual = u32_Actual << 26
                    u32_Sum += u32_Actual
                    u32_Actual = dateSDFormat.Month
                    u32_Actual = u32_Actual << 22
                    u32_Sum += u32_Actual
                    u32_Actual = dateSDFormat.Day
                    u32_Actual = u32_Actual << 17
                    u32_Sum += u32_Actual
                    'Hours, Minutes and Seconds set to the end of the day.
                    u32_Actual = (59 << 6) + 59
                    u32_Actual = u32_Actual + (23 << 12)
                    u32_FilterTo = u32_Sum + u32_Actual
                End If

                Dim line As String
                Dim strThirdVal As String

                iNumFields = 0
                ' The configurable format starts with a header line that is read and discarded
                ' here, so the data loop begins on the second line.
                If bln_Configurable Then
                    'There are [Size, Timestamp].
                    'They are separated by SEMI-COLON ";"
                    line = sr.ReadLine
                End If
                Do
                    line = sr.ReadLine
                    ' The Nothing returned at end of file compares equal to String.Empty in Visual
                    ' Basic, so the final read is skipped here and the loop then stops on line Is
                    ' Nothing.
                    If line <> String.Empty Then

                        If bln_Configurable = False Then
                            ' Adding tabs in front shifts every field right: with i32NumFieldFirst
                            ' = 1 the line "T\tV" becomes "\tT\tV", leaving column 0 empty for the
                            ' link caption and putting the timestamp in column 1.
                            If i32NumFieldFirst > 0 Then
                                For iPos = 1 To i32NumFieldFirst
                                    line = strSeparator + line
                                Next
                            End If
                        End If

                        ' The field count is taken once, from the first non-empty line, as
                        ' separators plus one, so "\tT\tV" gives 3. Later lines are split into at
                        ' most that many parts, so extra tabs stay inside the last part.
                        If iNumFields = 0 Then
                            iNumFields = 1
                            iPos = 0
                            Do
                                iPos = line.IndexOf(New String(strSeparatorChars), iPos)
                                If iPos > -1 Then
                                    iPos = iPos + 1
                                    iNumFields = iNumFields + 1
                                End If
                            Loop Until iPos = -1 Or iPos > line.Length
                            iIndex = DataGrid_Events.ColumnCount
                        End If

                        arstrCols = line.Split(strSeparatorChars, iNumFields)
                        Dim bAddLine As Boolean

                        If blnWithFilter Then

                            ' In configurable files the date sits in column 0; otherwise it is the
                            ' first field after the empty columns added in front.
                            If bln_Configurable Then
                                strThirdVal = arstrCols(0)
                            Else
                                strThirdVal = arstrCols(i32NumFieldFirst)
                            End If

                            ' Starting at -1 keeps a row whose value is neither numeric nor a date
                            ' out of the range, since the packed FROM value is never negative.
                            u32_LineValue = -1
                            ' A numeric value is compared as if already packed. A date string is
                            ' packed without its time, so a row dated on the TO day still passes
                            ' because TO adds 23:59:59.
                            If IsNumeric(strThirdVal) Then
                                'Third component is already represented as a number.
                                u32_LineValue = CLng(strThirdVal)
                            Else
                                If IsDate(strThirdVal) Then
                                    'Third component is represented as a date.
                                    dateSDFormat = CDate(strThirdVal)

                                    'Convert the Date into its UINT32 representation.
                                    u32_Sum = 0
                                    u32_Actual = dateSDFormat.Year

                                    'Realign SD dates starting from year 0 while C# dates start 1st January of 1.
                                    If u32_Actual >= 2000 Then u32_Actual = u32_Actual - 2000

                                    u32_Actual = u32_Actual << 26
                                    u32_Sum += u32_Actual
                                    u32_Actual = dateSDFormat.Month
                                    u32_Actual = u32_Actual << 22
                                    u32_Sum += u32_Actual
                                    u32_Actual = dateSDFormat.Day
                                    u32_Actual = u32_Actual << 17
                                    u32_Sum += u32_Actual
                                    u32_LineValue = u32_Sum
                                End If
                            End If
                            ' Both ends are inclusive, so a row whose packed value equals FROM,
                            ' the start of the first day, is kept.
                            If u32_LineValue >= u32_FilterFrom And u32_LineValue <= u32_FilterTo Then
                                bAddLine = True
                            Else
                                bAddLine = False
                            End If
                        Else
                            bAddLine = True
                        End If
                        If bAddLine Then
                            ' Saved rows end with a tab, one field more than the grid has columns:
                            ' values past the last column are left out.
                            If arstrCols.Length > theGrid.ColumnCount Then ReDim Preserve arstrCols(theGrid.ColumnCount - 1)
                            theGrid.Rows.Add(arstrCols)
                        End If

                    Else
                        'do not add empty lines (includes CrLf lines)
                    End If

                Loop Until line Is Nothing
                End Using

                ' Pairs each row of theGrid with every row of DataGrid_toLink whose column 1 holds
                ' the same number, so the work grows with the product of the two row counts.
                ' theGrid's column 0 gets the "Event" caption and the linked grid's column 0 gets
                ' "View Analog Data", both fetched through frmMain.MsgRetrieve with those texts as
                ' fallbacks. Rows with non-numeric timestamps are skipped and keep their empty
                ' cell.
                If DataGrid_toLink IsNot Nothing Then
                    Dim iRowsEvent As Integer
                    Dim iRowsAnalog As Integer
                    iRowsEvent = theGrid.Rows.Count
                    iRowsAnalog = DataGrid_toLink.Rows.Count
                    If iRowsEvent > 0 And iRowsAnalog > 0 Then
                        Dim strToEvent As String
                        Dim strToAnalog As String
                        strToEvent = frmMain.MsgRetrieve("Grids.LinkedEvent", "Event")
                        strToAnalog = frmMain.MsgRetrieve("Grids.LinkedAnalog", "View Analog Data")

                        Dim i32Event_Index As Integer
                        Dim i32Event_TimeStamp As Long
                        Dim strTimeStamp As String
                        Dim i32Analog_Index As Integer
                        Dim i32Analog_TimeStamp As Long
                        For i32Event_Index = 0 To iRowsEvent - 1
                            strTimeStamp = theGrid.Rows(i32Event_Index).Cells(1).Value.ToString

                            If IsNumeric(strTimeStamp) Then
                                i32Event_TimeStamp = CLng(strTimeStamp)
                                For i32Analog_Index = 0 To iRowsAnalog - 1
                                    strTimeStamp = DataGrid_toLink.Rows(i32Analog_Index).Cells(1).Value.ToString

                                    If IsNumeric(strTimeStamp) Then
                                        i32Analog_TimeStamp = CLng(strTimeStamp)
                                        If i32Analog_TimeStamp = i32Event_TimeStamp Then
                                            theGrid.Rows(i32Event_Index).Cells(0).Value = strToEvent
                                            DataGrid_toLink.Rows(i32Analog_Index).Cells(0).Value = strToAnalog
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
            End If
            theGrid.ResumeLayout()
            theGrid.Refresh()
        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "- Load_theGrid - ", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the four grids with the date filter applied, then reloads the slow grid from the
    ''' pretrigger file when it exists. Because Load_theGrid clears rows first, the pretrigger data
    ''' replaces the slow analog rows rather than adding to them. Enabling btFilterExclude
    ''' afterwards lets the user return to the unfiltered view.
    ''' </summary>
    Sub Load_Historic_Grids()
        Try
            Dim strCompleteFileName As String
            Call Load_theGrid(DataGrid_Events, MyAppSettings.Glob.KeyFileEvents, True, 1, Nothing)
            Call Load_theGrid(DataGrid_Analog_Fast, MyAppSettings.Glob.KeyFileAnalogFast, True, 0, Nothing)
            Call Load_theGrid(DataGrid_Analog_Slow, MyAppSettings.Glob.KeyFileAnalogSlow, True, 0, Nothing)
            Call Load_theGrid(DataGrid_Analog_OnEvent, MyAppSettings.Glob.KeyFileAnalogOnEvent, True, 1, DataGrid_Events)

            Try
                strCompleteFileName = System.IO.Path.Combine(strDataFolder, ListBox_Boards.Items(iSelectedBoard).ToString)
                strCompleteFileName = System.IO.Path.Combine(strCompleteFileName, MyAppSettings.Glob.KeyFilePretrigger)
                If System.IO.File.Exists(strCompleteFileName) Then
                    Call Load_theGrid(DataGrid_Analog_Slow, MyAppSettings.Glob.KeyFilePretrigger, True, 0, Nothing)
                End If
            Catch ex As Exception
                Call LibErrorLogToDiskNet2.Log(ex.Message & "- Load_Board - " & "Pretrigger", True, "")
            End Try
            btFilterExclude.Enabled = True
        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "- Load_Historic_Grids - ", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the notes box over the notes file in the current board folder and disables the save
    ''' button until TextChanged enables it again; a failed write is logged and leaves the button
    ''' enabled.
    ''' </summary>
    Private Sub Save_Board_Notes()
        Try
            Dim strCompleteFileName As String
            strCompleteFileName = Path.Combine(strBoardFolder, strFile_NOTES)
            System.IO.File.WriteAllText(strCompleteFileName, txtBoardNotes.Text)
            btSaveNotes.Enabled = False
        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "- Save_Board_Notes - ", True, "")
        End Try
    End Sub
    ''' <summary>
    ''' Setting txtBoardNotes.Text raises TextChanged, which enables btSaveNotes. The button is
    ''' therefore disabled after the text is set, not before; otherwise every freshly loaded board
    ''' would show unsaved notes.
    ''' </summary>
    Sub Load_Board_Notes()
        Try
            Dim strCompleteFileName As String
            strCompleteFileName = Path.Combine(strBoardFolder, strFile_NOTES)
            If File.Exists(strCompleteFileName) Then
                txtBoardNotes.Text = System.IO.File.ReadAllText(strCompleteFileName)
            Else
                txtBoardNotes.Text = String.Empty
            End If
            btSaveNotes.Enabled = False
        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "- Load_Board_Notes - ", True, "")
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites the firmware file in strBoardFolder with strFirmware; txtFirmware is not updated
    ''' here, and a write failure is only logged.
    ''' </summary>
    Sub Save_Board_Firmware(ByVal strFirmware As String)
        Try
            Dim strCompleteFileName As String
            strCompleteFileName = Path.Combine(strBoardFolder, strFile_FIRMWARE)
            System.IO.File.WriteAllText(strCompleteFileName, strFirmware)
        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "- Save_Board_Firmware - ", True, "")
        End Try
    End Sub

    Sub Load_Board_Firmware()
        Try
            Dim strCompleteFileName As String
            strCompleteFileName = Path.Combine(strBoardFolder, strFile_FIRMWARE)
            If File.Exists(strCompleteFileName) Then
                txtFirmware.Text = System.IO.File.ReadAllText(strCompleteFileName)
            Else
                txtFirmware.Text = String.Empty
            End If
        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "- Load_Board_Firmware - ", True, "")
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites the plant-name file in strBoardFolder with strPlantName; txtPlantName is not
    ''' updated here, and a write failure is only logged.
    ''' </summary>
    Sub Save_Board_PlantName(ByVal strPlantName As String)
        Try
            Dim strCompleteFileName As String
            strCompleteFileName = Path.Combine(strBoardFolder, strFile_PLANTNAME)
            System.IO.File.WriteAllText(strCompleteFileName, strPlantName)
        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "- Save_Board_PlantName - ", True, "")
        End Try
    End Sub
    Sub Load_Board_PlantName()
        Try
            Dim strCompleteFileName As String
            strCompleteFileName = Path.Combine(strBoardFolder, strFile_PLANTNAME)
            If File.Exists(strCompleteFileName) Then
                txtPlantName.Text = System.IO.File.ReadAllText(strCompleteFileName)
            Else
                txtPlantName.Text = String.Empty
            End If
        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "- Load_Board_PlantName - ", True, "")
        End Try
    End Sub
    Private Sub btSaveNotes_Click(sender As Object, e As EventArgs) Handles btSaveNotes.Click
        Call Save_Board_Notes()
    End Sub

    Private Sub txtBoardNotes_TextChanged(sender As Object, e As EventArgs) Handles txtBoardNotes.TextChanged
        btSaveNotes.Enabled = True
    End Sub

    ''' <summary>
    ''' A click on column 0 of the on-event grid, where Load_theGrid's linking pass writes its
    ''' caption, finds the first events row with the same column 1 timestamp. It selects that row's
    ''' column 2 cell and switches to tab 0; with no match nothing changes.
    ''' </summary>
    Private Sub DataGrid_Analog_OnEvent_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid_Analog_OnEvent.CellContentClick
        Try
            Dim i32Event_Index As Integer
            Dim i32Event_TimeStamp As Long
            Dim strTimeStamp As String
            Dim i32Analog_Index As Integer
            Dim i32Analog_TimeStamp As Long

            'Initialize to [None].
            Dim i32Event_SelectedIndex As Integer = -1

            If DataGrid_Analog_OnEvent.CurrentCell.ColumnIndex = 0 Then
                i32Analog_Index = DataGrid_Analog_OnEvent.CurrentRow.Index
                strTimeStamp = DataGrid_Analog_OnEvent.Rows(i32Analog_Index).Cells(1).Value.ToString

                If IsNumeric(strTimeStamp) Then
                    i32Analog_TimeStamp = strTimeStamp
                    For i32Event_Index = 0 To DataGrid_Events.Rows.Count - 1
                        strTimeStamp = DataGrid_Events.Rows(i32Event_Index).Cells(1).Value.ToString

                        If IsNumeric(strTimeStamp) Then
                            i32Event_TimeStamp = CLng(strTimeStamp)
                            If i32Event_TimeStamp = i32Analog_TimeStamp Then
                                i32Event_SelectedIndex = i32Event_Index
                                Exit For
                            End If
                        End If
                    Next
                End If

                If i32Event_SelectedIndex >= 0 Then
                    DataGrid_Events.CurrentCell = DataGrid_Events.Item(2, i32Event_SelectedIndex)

                    TCS.SelectTab(0)
                End If
            End If

        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "- DataGrid_Analog_OnEvent_CellContentClick - ", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the current row of DataGrid_Actual, with column 0 current, has a numeric
    ''' timestamp that some linked row shares, and switches to tab i32LinkedTabPage on the first
    ''' match. Unlike the click handlers it selects no row in the linked grid. False is returned for
    ''' an empty grid, another current column, no match or a logged exception.
    ''' </summary>
    Function GoToLinkedTimeStamp(ByRef DataGrid_Actual As DataGridView, ByRef DataGrid_toLink As DataGridView, ByRef i32LinkedTabPage As Integer) As Boolean
        Dim returnValue As Boolean = False
        Try
            Dim i32ToLink_Index As Integer
            Dim i32ToLink_TimeStamp As Long
            Dim strTimeStamp As String
            Dim i32Actual_TimeStamp As Long

            ' The search always runs against DataGrid_Events; because the parameter is ByRef, the
            ' caller's variable also ends up pointing at that grid.
            DataGrid_toLink = DataGrid_Events
            Dim iRows As Integer = DataGrid_Actual.RowCount

            If iRows > 0 Then
                Dim iCell_RowIndex As Integer = DataGrid_Actual.CurrentCell.RowIndex
                Dim iCell_ColIndex As Integer = DataGrid_Actual.CurrentCell.ColumnIndex

                If iCell_ColIndex = 0 Then
                    strTimeStamp = DataGrid_Actual.Rows(iCell_RowIndex).Cells(1).Value.ToString

                    If IsNumeric(strTimeStamp) Then
                        Dim iRowsToLink As Integer
                        iRowsToLink = DataGrid_toLink.Rows.Count
                        If iRowsToLink > 0 Then
                            i32Actual_TimeStamp = strTimeStamp

                            For i32ToLink_Index = 0 To iRowsToLink - 1
                                strTimeStamp = DataGrid_toLink.Rows(i32ToLink_Index).Cells(1).Value.ToString

                                If IsNumeric(strTimeStamp) Then
                                    i32ToLink_TimeStamp = strTimeStamp
                                    If i32ToLink_TimeStamp = i32Actual_TimeStamp Then
                                        TCS.SelectTab(i32LinkedTabPage)
                                        returnValue = True
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "- GoToLinkedTimeStamp - ", True, "")
        End Try
        Return returnValue
    End Function
    Private Sub btFilterExecute_Click(sender As Object, e As EventArgs) Handles btFilterExecute.Click
        Call Load_Historic_Grids()
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist when frmMain.lang.LoadFormStrings
    ''' sets their captions; a failure there is logged and the form still opens with its designer
    ''' texts.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        Try
            'LOAD "captions" from current language XML file.
            Call frmMain.lang.LoadFormStrings(Me)
        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "frmSavedData - New - Loading language - ", True, "")
        End Try
    End Sub
    Private Sub btTry_Click(sender As Object, e As EventArgs)
        DataGrid_Analog_OnEvent.Rows(1).Cells(0).Value = "Evento"
    End Sub

    Private Sub btRelatedEvent_Click(sender As Object, e As EventArgs)
        DataGrid_Analog_OnEvent.Rows(1).Cells(0).Value = String.Empty
    End Sub

    ''' <summary>
    ''' Mirrors the on-event handler: a column 0 click in the events grid selects column 2 of the
    ''' first on-event row with the same column 1 timestamp and switches to tab 3.
    ''' </summary>
    Private Sub DataGrid_Events_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid_Events.CellContentClick
        Try
            Dim i32Analog_Index As Integer
            Dim i32Analog_TimeStamp As Long
            Dim strTimeStamp As String
            Dim i32Event_Index As Integer
            Dim i32Event_TimeStamp As Long

            'Initialize to [None].
            Dim i32Analog_SelectedIndex As Integer = -1

            If DataGrid_Events.CurrentCell.ColumnIndex = 0 Then
                i32Event_Index = DataGrid_Events.CurrentRow.Index
                strTimeStamp = DataGrid_Events.Rows(i32Event_Index).Cells(1).Value.ToString
                If IsNumeric(strTimeStamp) Then
                    i32Event_TimeStamp = strTimeStamp
                    For i32Analog_Index = 0 To DataGrid_Analog_OnEvent.Rows.Count - 1
                        strTimeStamp = DataGrid_Analog_OnEvent.Rows(i32Analog_Index).Cells(1).Value.ToString
                        If IsNumeric(strTimeStamp) Then
                            i32Analog_TimeStamp = CLng(strTimeStamp)
                            If i32Analog_TimeStamp = i32Event_TimeStamp Then
                                i32Analog_SelectedIndex = i32Analog_Index
                                Exit For
                            End If
                        End If
                    Next
                End If

                If i32Analog_SelectedIndex >= 0 Then
                    DataGrid_Analog_OnEvent.CurrentCell = DataGrid_Analog_OnEvent.Item(2, i32Analog_SelectedIndex)

                    TCS.SelectTab(3)
                End If
            End If
        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "DataGrid_Events_CellContentClick.", True, "")
        End Try

    End Sub

    'Pressing this button removes the filtering.
    Private Sub btFilterExclude_Click(sender As Object, e As EventArgs) Handles btFilterExclude.Click
        ' Reloads every grid without the date filter, in the same order as Load_Historic_Grids, so
        ' the events grid is filled before the on-event grid links to it. The pretrigger file,
        ' when present, again replaces the slow analog rows. Unlike Load_Board, this reloads the
        ' on-event grid even when a pretrigger file exists.
        Try
            Call Load_theGrid(DataGrid_Events, MyAppSettings.Glob.KeyFileEvents, False, 1, Nothing)
            Call Load_theGrid(DataGrid_Analog_Fast, MyAppSettings.Glob.KeyFileAnalogFast, False, 0, Nothing)
            Call Load_theGrid(DataGrid_Analog_Slow, MyAppSettings.Glob.KeyFileAnalogSlow, False, 0, Nothing)
            Call Load_theGrid(DataGrid_Analog_OnEvent, MyAppSettings.Glob.KeyFileAnalogOnEvent, False, 1, DataGrid_Events)
            If File.Exists(Path.Combine(strBoardFolder, MyAppSettings.Glob.KeyFilePretrigger)) Then
                Call Load_theGrid(DataGrid_Analog_Slow, MyAppSettings.Glob.KeyFilePretrigger, False, 0, Nothing)
            End If

            btFilterExclude.Enabled = False
        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message & "btFilterExclude_Click.", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Parses the first line of strCompleteFileName as tab-separated Int16 values into logSeq,
    ''' trimming each, so "3\t 7\t12" gives {3, 7, 12}. A missing file, an empty file or a value
    ''' CShort rejects logs the cause and returns R_ERROR_GENERIC with logSeq untouched. An empty
    ''' first line is rejected too, because it splits into one empty string. On success errRet is
    ''' never assigned, so the enum's default zero value is returned.
    ''' </summary>
    Function ReadArchiveConfFromFile(ByVal strCompleteFileName As String, ByRef logSeq() As Int16) As EnumMessageErrors
        Dim errRet As EnumMessageErrors
        Try
            If File.Exists(strCompleteFileName) Then

                Using sr As StreamReader = New StreamReader(strCompleteFileName)

                'first row contains processing status 
                Dim line As String = sr.ReadLine

                If Not line Is Nothing Then
                    Dim temp() As String = line.Split(vbTab)
                    Dim tempInt16() As Int16 = New Int16(temp.Length - 1) {}
                    For i = 0 To tempInt16.Length - 1
                        tempInt16(i) = CShort(temp(i).Trim)
                    Next
                    logSeq = tempInt16
                Else
                    Call LibErrorLogToDiskNet2.Log("File " & strCompleteFileName & " is Empty.", False, "")
                    errRet = EnumMessageErrors.R_ERROR_GENERIC
                    ' Exit Try also leaves the Using block, so the reader is disposed before the
                    ' error value is returned.
                    Exit Try
                End If

                End Using
            Else
                Call LibErrorLogToDiskNet2.Log("File " & strCompleteFileName & " Not Found.", False, "")
                errRet = EnumMessageErrors.R_ERROR_GENERIC
                Exit Try
            End If

        Catch ex As Exception
            Call LibErrorLogToDiskNet2.Log(ex.Message, False, "")
            errRet = EnumMessageErrors.R_ERROR_GENERIC
        End Try

        Return errRet
    End Function

End Class
