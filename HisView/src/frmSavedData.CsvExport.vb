' Saves and exports the form's data grids as delimited text files. LoadConfigurableGrid builds a
' grid's columns from a sequence of description IDs and gives each column a width based on its ID.
' ButtonSave_Click writes the grid of the selected tab with tab separators. bt_Export_Click asks
' for confirmation and then runs Export_General, which turns one chosen file name into several
' semicolon-separated files, one per grid, with suffixes. Export_Grid_Linked, like
' Export_Analog_events, writes each row of one grid followed by the values of the matching row of
' a second grid, found through a key column.
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing.Drawing2D

Partial Public Class frmSavedData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Joins the descriptions of logSeq's IDs into one tab-separated header, then splits it so that
    ''' each piece becomes a column name. A description that contains a tab therefore produces two
    ''' columns. An ID missing from colDescr does not stop the loop: it becomes a "?ID n" column and
    ''' is logged. Returns R_ERROR_GENERIC when logSeq is empty or an exception escapes, and
    ''' R_ERROR_NONE otherwise. Example: IDs {0, 2, 512}, where ID 2's description is "A"+Tab+"B",
    ''' give 4 columns with iSeq {0, 2, 2, 512}.
    ''' </summary>
    Public Shared Function LoadConfigurableGrid(logSeq As Int16(), colDescr As Dictionary(Of Integer, String), ByRef DataGrid As DataGridView) As EnumMessageErrors

        Dim I32_Value As Int16
        Dim I16_Width As Int16
        Dim strDescr As String
        Dim strMessage As String

        Try
            Dim header As String = Nothing

            ' Records, for each resulting column in order, the ID that produced it, so the width
            ' loop can find a column's ID by its column index. The array has 101 slots (indexes 0
            ' to 100).
            Dim iSeq(100) As Int16
            Dim iIndx_Real As Int16 = 0


            'creo le header
            For i = 0 To logSeq.Length - 1

                ' A tab goes before every entry except the first, so splitting later gives one
                ' piece per entry.
                If i > 0 Then
                    header = header + ControlChars.Tab
                End If

                Try
                    ' The ID is stored before the lookup so the Catch can put the ID that failed
                    ' into the placeholder text.
                    I32_Value = logSeq(i)
                    ' Dictionary.Item throws KeyNotFoundException for an absent key, which sends
                    ' control to the Catch below.
                    strDescr = colDescr.Item(I32_Value)
                    header += strDescr

                    iSeq(iIndx_Real) = I32_Value
                    iIndx_Real += 1
                    ' The embedded tab will split this description into an extra column, so the ID
                    ' is recorded a second time to keep iSeq aligned with the column indexes.
                    If strDescr.Contains(ControlChars.Tab) Then
                        iSeq(iIndx_Real) = I32_Value
                        iIndx_Real += 1
                    End If
                Catch ex As Exception        'ERR_18
                    'porto il seguente errore in inglese perchè la traduzione andrà in errore
                    header = header + "?ID " & I32_Value.ToString
                    ' Fetches a localized message, with the English text as its fallback, for the
                    ' log entry.
                    strMessage = frmMain.MsgRetrieve("frmMain.ColumnDescriptionNotFound", "Column description not found.")
                    LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & " - " & strMessage & " index=[" & i & "] logSeq(index)=[" & logSeq(i) & "]", False, "")
                End Try
            Next

            ' The first loop pass always assigns header, with either a description or a
            ' placeholder, so Nothing here means logSeq was empty.
            If Not IsNothing(header) Then
                Dim strArray() As String = Nothing

                strArray = header.Split(vbTab)

                With DataGrid
                    .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
                    .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                    ' Setting ColumnCount adds or removes columns so the grid has exactly one
                    ' column per header piece.
                    .ColumnCount = strArray.Length
                    ' Starts at 9999, a value that matches none of the IDs in the Select below, so
                    ' the first column is never treated as a repeat of the column before it.
                    Dim lastHeader As Int16 = 9999


                    For iI As Integer = 0 To strArray.Length - 1

                        .Columns(iI).Name = strArray(iI)

                        ' Default width, used when the column has no iSeq entry or the width
                        ' lookup throws.
                        I16_Width = 50

                        Try
                            'applico il width se diverso dallo stadard
                            If iI < iSeq.Length Then
                                ' Example from the header above: iSeq {0, 2, 2, 512} gives widths
                                ' 120, 50, 180 and 200. The second ID-2 column gets 180 because
                                ' lastHeader already holds 2. Any ID not listed gets 60.
                                Select Case iSeq(iI)
                                    Case 0 : I16_Width = 120 'ID
                                    Case 1 : I16_Width = 50
                                    Case 2
                                        If lastHeader = iSeq(iI) Then
                                            I16_Width = 180 'name
                                        Else
                                            I16_Width = 50 'idBoard
                                        End If

                                    Case 512 : I16_Width = 200 'date time
                                    Case 513 : I16_Width = 200 'date time
                                    Case Else : I16_Width = 60
                                End Select
                            End If

                            ' lastHeader is updated for every column, so the repeat test for ID 2
                            ' compares only with the column immediately to the left.
                            lastHeader = iSeq(iI)

                        Catch ex As Exception
                            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message, False, "")
                        End Try
                        ' The width is applied even when the Try failed, in which case the default
                        ' of 50 is kept.
                        .Columns(iI).Width = I16_Width
                    Next
                End With
            Else                             'ERR_19
                Return EnumMessageErrors.R_ERROR_GENERIC
            End If

        Catch ex As Exception
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message, False, "")
            Return EnumMessageErrors.R_ERROR_GENERIC
        End Try

        Return EnumMessageErrors.R_ERROR_NONE
    End Function

    ''' <summary>
    ''' Writes the grid of the selected tab to a file the user picks, with the header row first and
    ''' then one line per row, all tab-separated. The first substring test that matches the tab name
    ''' decides the grid. If no test matches, DataGrid stays the new empty grid, and the file gets
    ''' only an empty header line.
    ''' </summary>
    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click

        Dim strTabName As String = TCS.SelectedTab.Name
        Dim DataGrid As DataGridView = New DataGridView
        Dim strPathDest As String
        ' The board name comes from the list entry at iSelectedBoard. When that name is empty,
        ' nothing is saved.
        Dim strBoardName = ListBox_Boards.Items(iSelectedBoard).ToString

        If Not String.IsNullOrEmpty(strBoardName) Then

            strPathDest = IO.Path.Combine(strDataFolder, ListBox_Boards.Items(iSelectedBoard).ToString)

            If strTabName.Contains("Events") Then
                strPathDest = System.IO.Path.Combine(strPathDest, MyAppSettings.Glob.KeyFileEvents)
                DataGrid = DataGrid_Events
            ElseIf strTabName.Contains("Fast") Then
                strPathDest = System.IO.Path.Combine(strPathDest, MyAppSettings.Glob.KeyFileAnalogFast)
                DataGrid = DataGrid_Analog_Fast
            ElseIf strTabName.Contains("Slow") Then
                strPathDest = System.IO.Path.Combine(strPathDest, MyAppSettings.Glob.KeyFileAnalogSlow)
                DataGrid = DataGrid_Analog_Slow
            ElseIf strTabName.Contains("OnEvent") Then
                strPathDest = System.IO.Path.Combine(strPathDest, MyAppSettings.Glob.KeyFileAnalogOnEvent)
                DataGrid = DataGrid_Analog_OnEvent
            End If

            Dim saveFileDialog1 As New SaveFileDialog()
            saveFileDialog1.Filter = "Text Files (*.txt)|*.txt"
            saveFileDialog1.Title = "Save grid in file"
            saveFileDialog1.FileName = strTabName + "_" + ListBox_Boards.Items(iSelectedBoard).ToString + ".csv"
            ' A cancelled dialog clears FileName, and the test below then skips writing.
            If saveFileDialog1.ShowDialog() <> DialogResult.OK Then saveFileDialog1.FileName = ""

            ' If the file name is not an empty string open it for saving.
            If saveFileDialog1.FileName <> "" Then
                Dim intJ As Integer = 0
                Dim intK As Integer = 0
                Dim StrValue As String
                Dim strRow As String = String.Empty
                Try

                    ' The second argument True opens the file in append mode, so saving onto an
                    ' existing file adds the new lines after its current content.
                    Dim SaveFile As New StreamWriter(saveFileDialog1.FileName, True)

                    For intK = 0 To DataGrid.Columns.Count - 1
                        If intK > 0 Then
                            strRow = strRow + ControlChars.Tab
                        End If
                        strRow = strRow + DataGrid.Columns(intK).Name
                    Next
                    ' Scrive una linea di testo nel file
                    SaveFile.WriteLine(strRow)
                    strRow = String.Empty

                    For intJ = 0 To DataGrid.Rows.Count - 1

                        'di ogni singola riga creo la stringa con tutte le sue colonne
                        For intK = 0 To DataGrid.Columns.Count - 1
                            If intK > 0 Then
                                strRow = strRow + ControlChars.Tab
                            End If
                            ' DBNull cells are written as empty text. Other values are converted
                            ' to String through late binding, and a Nothing value concatenates as
                            ' empty.
                            If Not (TypeOf (DataGrid(intK, intJ).Value) Is DBNull) Then
                                StrValue = DataGrid(intK, intJ).Value
                            Else
                                StrValue = ""
                            End If
                            strRow = strRow + StrValue
                        Next
                        ' Scrive una linea di testo nel file
                        SaveFile.WriteLine(strRow)
                        strRow = String.Empty
                    Next

                    'Chiude il file.
                    SaveFile.Close()
                    MsgBox("Text written to file")
                Catch ex As Exception
                    ' Any failure while opening or writing is logged with the full exception text.
                    ' The message box is then not shown.
                    LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log("Error occured while writing to the file." + ex.ToString, True, "")
                Finally
                    FileClose(1)
                End Try

            End If
        End If
    End Sub


    ''' <summary>
    ''' Shows a localized yes/no question and runs the multi-file export only on Yes. Exceptions are
    ''' logged with the handler name appended.
    ''' </summary>
    Private Sub bt_Export_Click(sender As Object, e As EventArgs) Handles bt_Export.Click
        Try

            Dim strMessage = frmMain.MsgRetrieve("frmSavedData.ExportConfirm", "Do you want to export Data in csv format ?")

            If MsgBox(strMessage, MsgBoxStyle.YesNo) = (MsgBoxResult.Yes) Then

                Export_General()
            End If

        Catch ex As Exception
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & "bt_Export_Click.", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Derives every output path from the single file chosen in the dialog by adding a suffix
    ''' before the extension. bln_Configurable selects which set of grids is exported. After the
    ''' last export it shows how many files reported success. Every export call passes False for its
    ''' last argument, so no per-file confirmation is shown. Exceptions are logged with the method
    ''' name.
    ''' </summary>
    Private Sub Export_General()

        Try

            Dim strSeparator = ";"

            Dim saveFileDialog1 As New SaveFileDialog()
            saveFileDialog1.Filter = "CSV (*.csv)|*.csv"
            saveFileDialog1.Title = "Export in file CSV"
            saveFileDialog1.FileName = ListBox_Boards.Items(iSelectedBoard).ToString + ".csv"
            ' A cancelled dialog leaves FileName empty, so nothing is exported and no count is
            ' shown.
            If saveFileDialog1.ShowDialog() <> DialogResult.OK Then saveFileDialog1.FileName = ""

            ' Incremented only for calls that return True, so the final count leaves out exports
            ' that failed or were skipped.
            Dim i32_Exported As Integer = 0

            If saveFileDialog1.FileName <> "" Then

                Dim strPathDest = saveFileDialog1.FileName
                Dim strFileNameCommon = System.IO.Path.GetFileNameWithoutExtension(strPathDest)
                Dim strExtension = System.IO.Path.GetExtension(strPathDest)
                Dim strDirectory = System.IO.Path.GetDirectoryName(strPathDest)
                Dim strFullPath = System.IO.Path.Combine(strDirectory, strFileNameCommon & "_AnFast" & strExtension)
                Dim blnWritten As Boolean

                ' The fast analog grid is written first in both branches, with the arguments 0 and
                ' -1 as its column range.
                blnWritten = Export_Grid(DataGrid_Analog_Fast, strFullPath, strSeparator, 0, -1, False)
                If blnWritten Then
                    i32_Exported += 1
                End If

                If bln_Configurable Then

                    strFullPath = System.IO.Path.Combine(strDirectory, strFileNameCommon & "_Events" & strExtension)

                    blnWritten = Export_Grid(DataGrid_Events, strFullPath, strSeparator, 1, -1, False)

                    If blnWritten Then
                        i32_Exported += 1
                    End If


                    strFullPath = System.IO.Path.Combine(strDirectory, strFileNameCommon & "_EventsLinked" & strExtension)

                    ' Joins each events row with the fast analog row whose column 0 holds the same
                    ' text, taking every column of both grids. The -1 values mean "up to the last
                    ' column" once Export_Grid_Linked normalizes them.
                    blnWritten = Export_Grid_Linked(DataGrid_Events, DataGrid_Analog_Fast, strFullPath, strSeparator, 0, -1, 0, -1, 0, 0, False)

                    If blnWritten Then
                        i32_Exported += 1
                    End If

                    ' This inner Try means a failure in the pre-trigger export is logged on its
                    ' own, and the count message below is still shown.
                    Try
                        If bln_PreTrigger Then
                            strFullPath = System.IO.Path.Combine(strDirectory, strFileNameCommon & "_PreTrigger" & strExtension)
                            blnWritten = Export_Grid(DataGrid_Analog_Slow, strFullPath, strSeparator, 1, -1, False)
                            If blnWritten Then
                                i32_Exported += 1
                            End If

                        End If
                    Catch ex As Exception
                        LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & "Export_General - PreTrigger", True, "")
                    End Try

                    Dim strMessage = frmMain.MsgRetrieve("frmSavedData.ExportCsv_CntExported", "Exported files :")
                    MsgBox(strMessage & " " & i32_Exported.ToString)
                Else

                    strFullPath = System.IO.Path.Combine(strDirectory, strFileNameCommon & "_AnSlow" & strExtension)
                    ' In the non-configurable branch, the slow analog grid is written with all its
                    ' columns.
                    blnWritten = Export_Grid(DataGrid_Analog_Slow, strFullPath, strSeparator, 0, -1, False)
                    If blnWritten Then
                        i32_Exported += 1
                    End If

                    strFullPath = System.IO.Path.Combine(strDirectory, strFileNameCommon & "_Events" & strExtension)

                    ' Column 1 is the key in both grids, and both column ranges start at 1, so
                    ' column 0 of each grid is left out of the joined file.
                    blnWritten = Export_Grid_Linked(DataGrid_Events, DataGrid_Analog_OnEvent, strFullPath, strSeparator, 1, -1, 1, -1, 1, 1, False)

                    If blnWritten Then
                        i32_Exported += 1
                    End If
                    Dim strMessage = frmMain.MsgRetrieve("frmSavedData.ExportCsv_CntExported", "Exported files : ")
                    MsgBox(strMessage & " " & i32_Exported.ToString)
                End If
            End If
        Catch ex As Exception
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & "Export_General.", True, "")
        End Try
    End Sub


    ''' <summary>
    ''' Writes DataGrid_Events to a user-chosen file with ";" separators, as a header row and then
    ''' one line per row. Cells are converted the same way as in ButtonSave_Click. The file is
    ''' opened in append mode, so an existing file grows rather than being replaced. On success it
    ''' shows a localized message with the file path. Failures are logged.
    ''' </summary>
    Private Sub Export_Data()

        Try

            ' The grid created here is replaced at once by DataGrid_Events.
            Dim DataGrid As DataGridView = New DataGridView
            Dim strSeparator = ";"

            DataGrid = DataGrid_Events

            Dim saveFileDialog1 As New SaveFileDialog()
            saveFileDialog1.Filter = "CSV (*.csv)|*.csv"
            saveFileDialog1.Title = "Save grid in file"
            saveFileDialog1.FileName = ListBox_Boards.Items(iSelectedBoard).ToString + ".csv"
            If saveFileDialog1.ShowDialog() <> DialogResult.OK Then saveFileDialog1.FileName = ""

            ' If the file name is not an empty string open it for saving.
            If saveFileDialog1.FileName <> "" Then
                Dim intJ As Integer = 0
                Dim intK As Integer = 0
                Dim StrValue As String
                Dim strRow As String = String.Empty
                Try

                    Dim SaveFile As New StreamWriter(saveFileDialog1.FileName, True)

                    For intK = 0 To DataGrid.Columns.Count - 1
                        If intK > 0 Then
                            strRow = strRow + strSeparator
                        End If
                        strRow = strRow + DataGrid.Columns(intK).Name
                    Next
                    ' Scrive una linea di testo nel file
                    SaveFile.WriteLine(strRow)
                    strRow = String.Empty

                    For intJ = 0 To DataGrid.Rows.Count - 1

                        'di ogni singola riga creo la stringa con tutte le sue colonne
                        For intK = 0 To DataGrid.Columns.Count - 1
                            If intK > 0 Then
                                strRow = strRow + strSeparator
                            End If
                            If Not (TypeOf (DataGrid(intK, intJ).Value) Is DBNull) Then
                                StrValue = DataGrid(intK, intJ).Value
                            Else
                                StrValue = ""
                            End If
                            strRow = strRow + StrValue
                        Next
                        ' Scrive una linea di testo nel file
                        SaveFile.WriteLine(strRow)
                        strRow = String.Empty
                    Next

                    'Chiude il file.
                    SaveFile.Close()
                    Dim strMessage = frmMain.MsgRetrieve("frmSavedData.ExportCsv_OK", "OK, CSV written to file")
                    MsgBox(strMessage & ": [" & saveFileDialog1.FileName & "]")
                Catch ex As Exception
                    LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log("Error occured while writing to the file." + ex.ToString, True, "")
                Finally
                    FileClose(1)
                End Try
            End If
        Catch ex As Exception
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & "Export_Data", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes each events row (from column 1 onward) followed by the values of the on-event analog
    ''' row whose column 1 holds the same text. The analog values start at column 3. The header
    ''' lists only the event column names. When several analog rows match, the last one wins,
    ''' because each match rebuilds strAnalog_Row. An event key that is DBNull or not numeric gets
    ''' no analog values.
    ''' </summary>
    Private Sub Export_Analog_events()

        Try

            Dim dataGrid_Event As DataGridView = New DataGridView

            Dim dataGrid_Anlg As DataGridView = New DataGridView

            Dim strSeparator = ";"

            dataGrid_Event = DataGrid_Events
            Dim i16_EvCnt As Integer = dataGrid_Event.Columns.Count

            dataGrid_Anlg = DataGrid_Analog_OnEvent
            ' The analog column count is used later to pad rows that have no match to the same
            ' number of fields.
            Dim i16_AnOnEvCnt As Integer = dataGrid_Anlg.Columns.Count

            Dim saveFileDialog1 As New SaveFileDialog()
            saveFileDialog1.Filter = "CSV (*.csv)|*.csv"
            saveFileDialog1.Title = "Save grid in file"
            saveFileDialog1.FileName = ListBox_Boards.Items(iSelectedBoard).ToString + ".csv"
            If saveFileDialog1.ShowDialog() <> DialogResult.OK Then saveFileDialog1.FileName = ""

            ' If the file name is not an empty string open it for saving.
            If saveFileDialog1.FileName <> "" Then
                Dim intJ As Integer = 0
                Dim intK As Integer = 0
                Dim strValue As String
                Dim strAnalog_Value As String
                Dim strAnalog_Row As String
                Dim intI_AnalogField As Integer
                Dim intI_EventField As Integer
                Dim strRow As String = String.Empty
                Try

                    Dim SaveFile As New StreamWriter(saveFileDialog1.FileName, True)

                    ' The header starts at column 1, matching the data rows, which also leave out
                    ' column 0 of the events grid.
                    For intK = 1 To dataGrid_Event.Columns.Count - 1
                        If intK > 1 Then
                            strRow = strRow + strSeparator
                        End If

                        strRow = strRow + dataGrid_Event.Columns(intK).Name

                    Next
                    ' Scrive una linea di testo nel file
                    SaveFile.WriteLine(strRow)

                    strRow = String.Empty

                    Dim intColPointId As Integer
                    Dim intColIdBoardName As Integer

                    Dim strId_Event As String

                    Dim strId_Analog As String

                    Dim intCol As Integer
                    Dim intRowDel_Analog As Integer

                    For intJ = 0 To dataGrid_Event.Rows.Count - 1

                        strRow = String.Empty

                        ' Column 1 is the join key in both grids. The row buffers are reset for
                        ' each event row so nothing carries over from the previous row.
                        intColPointId = 1
                        intColIdBoardName = 1
                        strAnalog_Row = String.Empty
                        strId_Event = String.Empty

                        'di ogni singola riga creo la stringa con tutte le sue colonne
                        'PER OGNI RIGA PRENDO IL VALORE "COSTANTE" ID E ID BOARD NAME
                        If Not (TypeOf (dataGrid_Event(intColPointId, intJ).Value) Is DBNull) Then
                            strId_Event = dataGrid_Event(intColPointId, intJ).Value
                            If IsNumeric(strId_Event) Then
                                If dataGrid_Anlg.Rows.Count > 0 Then
                                    For intRowDel_Analog = 0 To dataGrid_Anlg.Rows.Count - 1
                                        If Not (TypeOf (dataGrid_Anlg(intColIdBoardName, intRowDel_Analog).Value) Is DBNull) Then
                                            strId_Analog = dataGrid_Anlg(intColIdBoardName, intRowDel_Analog).Value
                                            ' The two keys are compared as strings after
                                            ' conversion from the cell values, so values that are
                                            ' numerically equal but written differently do not
                                            ' match.
                                            If strId_Event = strId_Analog Then
                                                strAnalog_Row = String.Empty
                                                ' The analog values copied into the row start at
                                                ' column 3. The guard below skips the copy when the
                                                ' grid has no column at that index.
                                                intI_AnalogField = 3
                                                If dataGrid_Anlg.Columns.Count > intI_AnalogField Then
                                                    For intCol = intI_AnalogField To dataGrid_Anlg.Columns.Count - 1
                                                        If intCol > intI_AnalogField Then
                                                            strAnalog_Row = strAnalog_Row & strSeparator
                                                        End If

                                                        strAnalog_Value = String.Empty
                                                        If Not (TypeOf (dataGrid_Anlg(intCol, intRowDel_Analog).Value) Is DBNull) Then
                                                            strAnalog_Value = dataGrid_Anlg(intCol, intRowDel_Analog).Value

                                                        End If
                                                        strAnalog_Row = strAnalog_Row & strAnalog_Value
                                                    Next
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If

                        intI_EventField = 1
                        For intK = intI_EventField To dataGrid_Event.Columns.Count - 1

                            If intK > intI_EventField Then
                                strRow = strRow + strSeparator
                            End If
                            If Not (TypeOf (dataGrid_Event(intK, intJ).Value) Is DBNull) Then
                                strValue = dataGrid_Event(intK, intJ).Value

                            Else
                                strValue = ""
                            End If
                            strRow = strRow + strValue
                        Next

                        ' Both branches add the same number of separators. Example: with 6 analog
                        ' columns, a match appends ";" plus three values joined by two ";" (three
                        ' separators in total), and no match appends ";;;".
                        If strAnalog_Row <> String.Empty Then
                            strRow = strRow & strSeparator & strAnalog_Row
                        Else
                            strAnalog_Row = StrDup(i16_AnOnEvCnt - 3, strSeparator)
                            strRow = strRow & strAnalog_Row
                        End If

                        ' Scrive una linea di testo nel file
                        SaveFile.WriteLine(strRow)

                    Next

                    'Chiude il file.
                    SaveFile.Close()
                    Dim strMessage = frmMain.MsgRetrieve("frmSavedData.ExportCsv_OK", "OK, CSV written to file")
                    MsgBox(strMessage & ": [" & saveFileDialog1.FileName & "]")
                Catch ex As Exception
                    LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log("Export_Analog_events - Error occured while writing to the file." + ex.ToString, True, "")
                Finally
                    FileClose(1)
                End Try
            End If
        Catch ex As Exception
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & "Export_Analog_events", True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes a fresh file in which each row of dataGrid_Obj (columns i32_FirstCol to i32_LastCol)
    ''' is followed by the i32_Lnk_FirstCol to i32_Lnk_LastCol values of the dataGrid_Linked row
    ''' whose key column holds the same text as the object row's key column. Returns True only after
    ''' the file has been written and closed. It returns False when strFileName is empty, when the
    ''' object grid has at most one column or no rows, or when writing throws.
    ''' </summary>
    Private Function Export_Grid_Linked(ByRef dataGrid_Obj As DataGridView, ByRef dataGrid_Linked As DataGridView, strFileName As String, strSeparator As String, i32_FirstCol As Integer, i32_LastCol As Integer, i32_Lnk_FirstCol As Integer, i32_Lnk_LastCol As Integer, i32_LnkField_IndexCol_Obj As Integer, i32_LnkField_IndexCol_Lnk As Integer, blnMessageOk As Boolean) As Boolean

        Dim blnExported As Boolean = False

        Try
            Dim iI, iJ, iJ_Lnk, iNrRows_Obj, iNrCol_Obj, iNrRows_Lnk, iNrCol_Lnk, iRowDel_Lnk As Integer
            Dim strMessageOk, strRow_Obj, strLnk_Value, strLnk_Row, strCell_Value, strLnkFieldValue_Obj, strLnkFieldValue_Lnk As String

            If strFileName <> String.Empty Then

                'righe dataGrid_Obj
                iNrRows_Obj = dataGrid_Obj.Rows.Count

                'colonne dataGrid_Obj
                iNrCol_Obj = dataGrid_Obj.Columns.Count

                'righe dataGrid_Linked
                iNrRows_Lnk = dataGrid_Linked.Rows.Count

                'colonne dataGrid_Linked
                iNrCol_Lnk = dataGrid_Linked.Columns.Count

                ' Grids with one column or no rows produce no file, and the result stays False.
                If iNrCol_Obj > 1 And iNrRows_Obj > 0 Then

                    Try
                        ' The old file is deleted first because the StreamWriter below appends. If
                        ' the delete fails, the failure is logged and writing still goes ahead.
                        If File.Exists(strFileName) Then
                            File.Delete(strFileName)
                        End If
                    Catch ex As Exception
                        LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & "Export_Grid - Grid name = [" & dataGrid_Obj.Name & "] - erasing old file.", True, "")
                    End Try

                    Try

                        Dim SaveFile As New StreamWriter(strFileName, True)

                        ' A negative first column becomes 0. A last column that is negative or
                        ' past the end becomes the last index. Example: a 5-column grid with -1
                        ' gives the range 0 to 4.
                        If i32_FirstCol < 0 Then i32_FirstCol = 0
                        If i32_LastCol < 0 Then i32_LastCol = iNrCol_Obj - 1
                        If Not (i32_LastCol < iNrCol_Obj) Then i32_LastCol = iNrCol_Obj - 1

                        If i32_Lnk_FirstCol < 0 Then i32_Lnk_FirstCol = 0
                        If i32_Lnk_LastCol < 0 Then i32_Lnk_LastCol = iNrCol_Lnk - 1
                        If Not (i32_Lnk_LastCol < iNrCol_Lnk) Then i32_Lnk_LastCol = iNrCol_Lnk - 1

                        'se fast anlg lnk con event metto lo slow anlg dopo (objFirstCol e objLastCol) senza nessuno dei lnk
                        'se slow anlg lnk con event allora metto gli event e basta
                        'so dove iniziare dataGrid_Anlg e dataGrid_Event

                        strRow_Obj = String.Empty

                        For iJ = i32_FirstCol To i32_LastCol
                            If iJ > i32_FirstCol Then
                                strRow_Obj += strSeparator
                            End If
                            strRow_Obj += dataGrid_Obj.Columns(iJ).Name
                        Next

                        'quindi scrive il linked
                        For iJ_Lnk = i32_Lnk_FirstCol To i32_Lnk_LastCol
                            ' Every linked column name gets a separator in front of it, the first
                            ' one included, because the object header comes before it on the same
                            ' line.
                            strRow_Obj += strSeparator
                            strRow_Obj += dataGrid_Linked.Columns(iJ_Lnk).Name
                        Next

                        ' Scrive una linea di testo nel file
                        SaveFile.WriteLine(strRow_Obj)

                        strRow_Obj = String.Empty

                        'scorro son iI tutte le righe dell'oggetto
                        'scorro columnLinked tutte le righe di linked e cerco quella giusta
                        'appena riga linked con uguali columnObj e columnLinked trovo l'esco la scrivo su file e passo alla successiva
                        For iI = 0 To iNrRows_Obj - 1
                            strRow_Obj = String.Empty
                            strLnk_Row = String.Empty
                            'recupero l'informazione da cercare su oggetto linked
                            strLnkFieldValue_Obj = String.Empty

                            ' A DBNull key skips the search, so the row gets the padding
                            ' separators described below.
                            If Not (TypeOf (dataGrid_Obj(i32_LnkField_IndexCol_Obj, iI).Value) Is DBNull) Then
                                strLnkFieldValue_Obj = dataGrid_Obj(i32_LnkField_IndexCol_Obj, iI).Value

                                If dataGrid_Linked.Rows.Count > 0 Then
                                    For iRowDel_Lnk = 0 To dataGrid_Linked.Rows.Count - 1
                                        If Not (TypeOf (dataGrid_Linked(i32_LnkField_IndexCol_Lnk, iRowDel_Lnk).Value) Is DBNull) Then
                                            strLnkFieldValue_Lnk = dataGrid_Linked(i32_LnkField_IndexCol_Lnk, iRowDel_Lnk).Value
                                            ' Both keys are strings converted from the cell
                                            ' values, so the match is by text. Each match rebuilds
                                            ' strLnk_Row, which means the last matching linked row
                                            ' is the one used.
                                            If strLnkFieldValue_Obj = strLnkFieldValue_Lnk Then
                                                'snippetcode analog con c dinamico -inizio-
                                                strLnk_Row = String.Empty
                                                ' This guard skips the copy when the first linked
                                                ' column lies beyond the linked grid's columns.
                                                If dataGrid_Linked.Columns.Count > i32_Lnk_FirstCol Then
                                                    For iJ_Lnk = i32_Lnk_FirstCol To i32_Lnk_LastCol
                                                        If iJ_Lnk > i32_Lnk_FirstCol Then
                                                            strLnk_Row = strLnk_Row & strSeparator
                                                        End If

                                                        strLnk_Value = String.Empty
                                                        If Not (TypeOf (dataGrid_Linked(iJ_Lnk, iRowDel_Lnk).Value) Is DBNull) Then
                                                            strLnk_Value = dataGrid_Linked(iJ_Lnk, iRowDel_Lnk).Value

                                                        End If
                                                        strLnk_Row = strLnk_Row & strLnk_Value
                                                    Next
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            End If

                            ' The object cells are written in the normalized range. DBNull values
                            ' become empty fields, so every row has the same number of separators
                            ' as the header.
                            For iJ = i32_FirstCol To i32_LastCol

                                If iJ > i32_FirstCol Then
                                    strRow_Obj += strSeparator
                                End If

                                If Not (TypeOf (dataGrid_Obj(iJ, iI).Value) Is DBNull) Then
                                    strCell_Value = dataGrid_Obj(iJ, iI).Value

                                Else
                                    strCell_Value = ""
                                End If
                                strRow_Obj += strCell_Value
                            Next

                            ' Example: linked columns 1 to 4 give ";v1;v2;v3;v4" on a match and
                            ' ";;;;" otherwise. Both add four separators.
                            If strLnk_Row <> String.Empty Then
                                strRow_Obj = strRow_Obj & strSeparator & strLnk_Row
                            Else
                                ' With no matching linked row, separators are appended in place of
                                ' the linked values, one for each linked column of the header.
                                strLnk_Row = StrDup(Math.Max(i32_Lnk_LastCol - i32_Lnk_FirstCol + 1, 0), strSeparator)
                                strRow_Obj += strLnk_Row
                            End If

                            ' Scrive una linea di testo nel file
                            SaveFile.WriteLine(strRow_Obj)

                        Next

                        'Chiude il file.
                        SaveFile.Close()

                        ' This is set only after Close succeeds, so an exception anywhere while
                        ' writing leaves the result False.
                        blnExported = True

                        ' A per-file confirmation is shown only on request.
                        If blnMessageOk Then
                            strMessageOk = frmMain.MsgRetrieve("frmSavedData.ExportCsv_OK", "OK, CSV written to file")
                            MsgBox(strMessageOk & ": [" & strFileName & "]")
                        End If

                    Catch ex As Exception
                        LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log("Export_Grid_Linked - Error occured while writing to the file " + strFileName & "]" + ex.ToString, True, "")
                    Finally
                        FileClose(1)
                    End Try
                End If
            End If

        Catch ex As Exception
            ' This outer handler logs both grid names, which covers failures raised before the
            ' file is opened.
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & "Export_Grid_Linked - Grid name = [" & dataGrid_Obj.Name & "] - Grid Linked name = [" & dataGrid_Linked.Name & "] - general", True, "")
        End Try

        Return blnExported

    End Function

End Class
