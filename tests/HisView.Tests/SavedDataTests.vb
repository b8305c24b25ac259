Imports System.Reflection

''' <summary>
''' The saved data window (View Saved Data) on board folders written in the formats of the download
''' code: tab-separated rows that start with the packed board time and its date, analog rows and
''' event rows ending with a tab (frmMain.ComposeAnalogString / ComposeEventString), configurable
''' files whose first line holds the field codes (HistoryLogConfigurable.createFile).
''' </summary>
Public Class SavedDataTests

    ''' <summary>
    ''' Three times in one month, on days 10, 15 and 20. The last is at 23:59:59, so a date filter
    ''' that ends on that day must still keep it.
    ''' </summary>
    Private Shared ReadOnly Days As Date() = {New Date(2024, 3, 10, 8, 0, 0), New Date(2024, 3, 15, 12, 30, 0), New Date(2024, 3, 20, 23, 59, 59)}

    ''' <summary>The board time as the boards pack it: years from 2000, month, day, hour, minute, second.</summary>
    Private Shared Function Ts(d As Date) As Long
        ' Seconds fill bits 0-5, minutes 6-11, hour 12-16, day 17-21, month 22-25 and years since
        ' 2000 start at bit 26. For 2024-03-10 08:00:00: 24<<26 = 1610612736, 3<<22 = 12582912,
        ' 10<<17 = 1310720, 8<<12 = 32768, which gives 1624539136.
        Return (CLng(d.Year - 2000) << 26) Or (CLng(d.Month) << 22) Or (CLng(d.Day) << 17) Or (CLng(d.Hour) << 12) Or (CLng(d.Minute) << 6) Or d.Second
    End Function

    Private Shared Function Row(d As Date, values As IEnumerable(Of String)) As String
        ' Packed time, the date as text in the current culture, the values, and a closing tab, so
        ' a split on tabs ends with an empty field.
        Return Ts(d) & vbTab & d.ToString() & vbTab & String.Join(vbTab, values) & vbTab
    End Function

    Private Shared Function BoardDir(name As String) As String
        Return Path.Combine(TestEnv.DataFolder, "Data", name)
    End Function

    ''' <summary>A DST4601 folder: three events, three fast and slow analogs, one analog on the middle event.</summary>
    Private Shared Function MakeBoard(name As String) As String
        Dim dir As String = BoardDir(name)
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        ' 21 values, the i-th being i*10 plus the day of the month. For day 10 they are 20, 30 ...
        ' 220, so each day's row can be told apart by its values.
        Dim analog = Function(d As Date) Row(d, Enumerable.Range(1, 21).Select(Function(i) (i * 10 + d.Day).ToString()))
        ' Each event row carries its progressive (i + 1) and the text "Event i" as fields of the
        ' event layout.
        File.WriteAllLines(Path.Combine(dir, "Events.txt"), Days.Select(Function(d, i) Row(d, {CStr(i + 1), " ", "Generator", "Event " & i, "AUTO", "Running", "On", "On", "0", "1", "0", "0", "0000", "0", "", "", "", ""})))
        File.WriteAllLines(Path.Combine(dir, "An_Fast.txt"), Days.Select(analog))
        File.WriteAllLines(Path.Combine(dir, "An_Slow.txt"), Days.Select(analog))
        ' Only the middle day has an analog row on its event, so only the event at that same time
        ' gets a link.
        File.WriteAllLines(Path.Combine(dir, "An_OnEve.txt"), {analog(Days(1))})
        File.WriteAllText(Path.Combine(dir, "Firmware.txt"), "4601.12")
        File.WriteAllText(Path.Combine(dir, "PlantName.txt"), "North plant")
        ' An empty Notes.txt gives the gz test an archive entry of length 0.
        File.WriteAllText(Path.Combine(dir, "Notes.txt"), "")
        Return dir
    End Function

    ''' <summary>Opens View Saved Data as the user does and clicks the board in the list.</summary>
    Private Shared Function OpenBoard(name As String) As frmSavedData
        ' Prepare runs before the window opens, so each board is loaded against the same data
        ' folder and settings.
        TestEnv.Prepare()
        Return Run(Function()
                       Main.Show()
                       Main.btSavedData.PerformClick()
                       Dim f As frmSavedData = HisView.My.MyProject.Forms.frmSavedData
                       ' IndexOf gives -1 for a name that is not listed, which leaves no board
                       ' selected; DoEvents handles the messages queued by the click and the
                       ' selection before the form is returned.
                       f.ListBox_Boards.SelectedIndex = f.ListBox_Boards.Items.IndexOf(name)
                       Application.DoEvents()
                       Return f
                   End Function)
    End Function

    Private Shared Sub Close(f As frmSavedData)
        ' IsDisposed is checked so the Finally of each test also works when the window has already
        ' closed.
        Run(Sub() If Not f.IsDisposed Then f.btExit.PerformClick())
    End Sub

    Private Shared Function Cells(g As DataGridView, col As Integer) As String()
        ' Reads one column across all rows; CStr turns each cell value into the string that the
        ' assertions compare.
        Return Run(Function() g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(col).Value)).ToArray())
    End Function

    ''' <summary>Waits for the open or save file dialog, types the name and clicks Open / Save.</summary>
    Private Shared Sub AnswerFileDialog(fileName As String)
        ' Mono's file dialog falls back to the desktop folder, which a fresh machine lacks.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        ' Set inside the polling lambda and read afterwards, so it carries the dialog object found
        ' out of WaitUntil.
        Dim owner As Object = Nothing
        WaitUntil(Function()
                      For Each f As Form In Application.OpenForms
                          Dim fi As FieldInfo = f.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic)
                          ' A form counts as the file dialog's window when its non-public "owner"
                          ' field holds a FileDialog and the form is visible. Polling is needed
                          ' because the dialog opens from a job the caller started.
                          If fi IsNot Nothing AndAlso TypeOf fi.GetValue(f) Is FileDialog AndAlso f.Visible Then owner = fi.GetValue(f)
                      Next
                      Return owner IsNot Nothing
                  End Function)
        Run(Sub()
                ' Reads non-public FileDialog fields by name; the file name box is filled before
                ' the open/save button is clicked, so the click takes the typed name.
                Dim field = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(owner)
                CType(field("fileNameComboBox"), ComboBox).Text = fileName
                CType(field("openSaveButton"), Button).PerformClick()
            End Sub)
    End Sub

    ''' <summary>Clicks the cell's content with the mouse, as the user clicks a link.</summary>
    Private Shared Sub ClickCell(g As DataGridView, col As Integer, row As Integer)
        Run(Sub()
                Dim r As Drawing.Rectangle = g.GetCellDisplayRectangle(col, row, False)
                ' ContentBounds is relative to the cell, so it is offset by the cell's display
                ' position and clipped to the visible part. A cell at (100, 40) with content at
                ' (5, 3, 50, 14) gives (105, 43, 50, 14) and a click at (130, 50).
                Dim c As Drawing.Rectangle = g(col, row).ContentBounds
                c.Offset(r.Location)
                c.Intersect(r)
                Dim e As New MouseEventArgs(MouseButtons.Left, 1, c.X + c.Width \ 2, c.Y + c.Height \ 2, 0)
                For Each m As String In {"OnMouseDown", "OnMouseClick", "OnMouseUp"}
                    ' The protected mouse handlers are invoked by reflection in the order down,
                    ' click, up, which is how a real click on a cell's content arrives.
                    GetType(DataGridView).GetMethod(m, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {e})
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub Load_ModbusAndConfigurableBoards_FillTheirGridsAndInfo()
        ' The list then holds a board of each kind, so switching between them is tested in both
        ' directions.
        MakeBoard("DST4601_T100")
        ' A configurable board: the first line of each file holds its field codes, the shipped
        ' MC400_Column.txt (Brd) their captions.
        Dim dir As String = BoardDir("MC400_0042")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        ' The first line holds the field codes 0, 1 and 10. The data row holds the date,
        ' progressive 17 and "230 V", then a closing tab like the rows the download writes.
        File.WriteAllLines(Path.Combine(dir, "Events.txt"), {"0" & vbTab & "1" & vbTab & "10", Days(1).ToString() & vbTab & "17" & vbTab & "230 V" & vbTab})
        File.WriteAllLines(Path.Combine(dir, "An_Fast.txt"), {"0" & vbTab & "1" & vbTab & "20", Days(2).ToString() & vbTab & "18" & vbTab & "50.0 Hz" & vbTab})
        ' Only the code line, with no data rows: the Pretrigger tab must still appear.
        File.WriteAllLines(Path.Combine(dir, "Pretrigger.txt"), {"0" & vbTab & "1" & vbTab & "20"})
        File.WriteAllText(Path.Combine(dir, "Firmware.txt"), "400.3")
        Dim f As frmSavedData = OpenBoard("DST4601_T100")
        Try
            Assert.Equal({"Tab_Events", "Tab_Analog_Fast", "Tab_Analog_Slow", "Tab_Analog_OnEvent"}, Run(Function() f.TCS.TabPages.Cast(Of TabPage).Select(Function(t) t.Name).ToArray()))
            Assert.Equal(Days.Select(Function(d) Ts(d).ToString()), Cells(f.DataGrid_Events, 1))
            Assert.Equal({"Event 0", "Event 1", "Event 2"}, Cells(f.DataGrid_Events, 6))
            ' Column 3 holds the second value, 2*10 plus the day: 30, 35 and 40.
            Assert.Equal({"30", "35", "40"}, Cells(f.DataGrid_Analog_Fast, 3))
            Assert.Equal(3, Run(Function() f.DataGrid_Analog_Slow.Rows.Count))
            Assert.Equal({Ts(Days(1)).ToString()}, Cells(f.DataGrid_Analog_OnEvent, 1))
            Assert.Equal({"4601.12", "North plant", ""}, Run(Function() {f.txtFirmware.Text, f.txtPlantName.Text, f.txtBoardNotes.Text}))

            Run(Sub() f.ListBox_Boards.SelectedIndex = f.ListBox_Boards.Items.IndexOf("MC400_0042"))
            ' On the configurable board the third page keeps its name Tab_Analog_Slow but shows
            ' the caption "Pretrigger", which the lambda reads in its place; there is no on-event
            ' page.
            Assert.Equal({"Tab_Events", "Tab_Analog_Fast", "Pretrigger"}, Run(Function() f.TCS.TabPages.Cast(Of TabPage).Select(Function(t) If(t.Name = "Tab_Analog_Slow", t.Text, t.Name)).ToArray()))
            ' The column names are the captions that MC400_Column.txt gives to codes 0, 1 and 10.
            Assert.Equal({"Date time", "Progressive", "Generator voltage L1-L2"}, Run(Function() f.DataGrid_Events.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name).ToArray()))
            Assert.Equal({Days(1).ToString(), "17", "230 V"}, Enumerable.Range(0, 3).Select(Function(c) Cells(f.DataGrid_Events, c).Single()))
            Assert.Equal({"Date time", "Progressive", "Generator frequency"}, Run(Function() f.DataGrid_Analog_Fast.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name).ToArray()))
            Assert.Equal({"50.0 Hz"}, Cells(f.DataGrid_Analog_Fast, 2))
            ' This folder has no PlantName.txt or Notes.txt, so those boxes are empty rather than
            ' keeping the previous board's text.
            Assert.Equal({"400.3", "", ""}, Run(Function() {f.txtFirmware.Text, f.txtPlantName.Text, f.txtBoardNotes.Text}))

            ' Back on the DST4601, the third tab holds its slow analogs again.
            Run(Sub() f.ListBox_Boards.SelectedIndex = f.ListBox_Boards.Items.IndexOf("DST4601_T100"))
            Assert.Equal("Slow Analog", Run(Function() f.TCS.TabPages(2).Text))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub Load_ConfigurableBoardWithoutEventsFile_StillShowsItsFastAnalogs()
        Dim dir As String = BoardDir("MC400_0043")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        File.WriteAllLines(Path.Combine(dir, "An_Fast.txt"), {"0" & vbTab & "1" & vbTab & "20", Days(2).ToString() & vbTab & "18" & vbTab & "50.0 Hz" & vbTab})
        Dim f As frmSavedData = OpenBoard("MC400_0043")
        Try
            ' Column 2 holds the value of code 20, loaded although Events.txt is absent.
            Assert.Equal({"50.0 Hz"}, Cells(f.DataGrid_Analog_Fast, 2))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub Notes_EditedAndSaved_WriteNotesTxt()
        Dim dir As String = MakeBoard("DST4601_T200")
        Dim f As frmSavedData = OpenBoard("DST4601_T200")
        Try
            Run(Sub()
                    f.txtBoardNotes.Text = "Oil changed"
                    f.btSaveNotes.PerformClick()
                End Sub)
            Assert.Equal("Oil changed", File.ReadAllText(Path.Combine(dir, "Notes.txt")))
            Assert.False(Run(Function() f.btSaveNotes.Enabled))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub DateFilter_KeepsTheRowsOfItsDays_RemoveFilterShowsAllAgain()
        MakeBoard("DST4601_T300")
        Dim f As frmSavedData = OpenBoard("DST4601_T300")
        Try
            Run(Sub()
                    ' The bounds are whole dates. The result keeps Days(1) and Days(2), the latter
                    ' at 23:59:59, and drops Days(0).
                    f.DtPick_From.Value = Days(1).Date
                    f.DtPick_To.Value = Days(2).Date
                    f.btFilterExecute.PerformClick()
                End Sub)
            ' The packed time is column 1 in the event and on-event grids, after their link
            ' column, and column 0 in the slow analog grid.
            Assert.Equal({Ts(Days(1)).ToString(), Ts(Days(2)).ToString()}, Cells(f.DataGrid_Events, 1))
            Assert.Equal({Ts(Days(1)).ToString(), Ts(Days(2)).ToString()}, Cells(f.DataGrid_Analog_Slow, 0))
            Assert.Equal({Ts(Days(1)).ToString()}, Cells(f.DataGrid_Analog_OnEvent, 1))

            ' Removing the filter reloads every row and disables its own button.
            Run(Sub() f.btFilterExclude.PerformClick())
            Assert.Equal(Days.Select(Function(d) Ts(d).ToString()), Cells(f.DataGrid_Events, 1))
            Assert.Equal(3, Run(Function() f.DataGrid_Analog_Fast.Rows.Count))
            Assert.False(Run(Function() f.btFilterExclude.Enabled))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub Links_EventAndItsAnalogRow_JumpToEachOther()
        MakeBoard("DST4601_T400")
        Dim f As frmSavedData = OpenBoard("DST4601_T400")
        Try
            ' Only the middle event has a non-empty link cell.
            Assert.Equal({False, True, False}, Cells(f.DataGrid_Events, 0).Select(Function(v) v <> ""))
            Assert.NotEqual("", Cells(f.DataGrid_Analog_OnEvent, 0).Single())

            ClickCell(f.DataGrid_Events, 0, 1)
            ' The event's link selects tab index 3 (analog on event) and that grid's only row.
            Assert.Equal({3, 0}, Run(Function() {f.TCS.SelectedIndex, f.DataGrid_Analog_OnEvent.CurrentCell.RowIndex}))

            ' Moving the current event row to 2 first makes the jump back to row 1 visible as a
            ' change.
            Run(Sub() f.DataGrid_Events.CurrentCell = f.DataGrid_Events(2, 2))
            ClickCell(f.DataGrid_Analog_OnEvent, 0, 0)
            Assert.Equal({0, 1}, Run(Function() {f.TCS.SelectedIndex, f.DataGrid_Events.CurrentCell.RowIndex}))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub SaveInFile_OnTheAnalogOnEventTab_WritesThatGrid()
        MakeBoard("DST4601_T500")
        Dim outFile As String = Path.Combine(TestEnv.DataFolder, "Out", "onevent.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(outFile))
        File.Delete(outFile)
        Dim f As frmSavedData = OpenBoard("DST4601_T500")
        Try
            ' The designer hides the button (Visible = False); it is shown here to be clicked.
            Run(Sub()
                    f.TCS.SelectedTab = f.Tab_Analog_OnEvent
                    f.ButtonSave.Visible = True
                End Sub)
            ' The click runs as a job because it opens a file dialog and then a message, which are
            ' answered while it waits.
            Dim job = Start(Sub() f.ButtonSave.PerformClick())
            AnswerFileDialog(outFile)
            Assert.Equal("Text written to file", Answer("OK"))
            Wait(job)
            Dim lines As String() = File.ReadAllLines(outFile)
            Assert.StartsWith("Col_Flag_Event" & vbTab & "AE_Col_TimeStamp" & vbTab, lines(0))
            ' The single data row's second field is its packed time; the first belongs to the flag
            ' column.
            Assert.Equal(Ts(Days(1)).ToString(), lines.Skip(1).Single().Split(CChar(vbTab))(1))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub ExportCsv_WritesFastSlowAndLinkedEventsBesideTheChosenName()
        MakeBoard("DST4601_T600")
        Dim outDir As String = Path.Combine(TestEnv.DataFolder, "Out")
        Directory.CreateDirectory(outDir)
        ' Files left over from an earlier run are deleted, so the name check sees only this run's
        ' output.
        For Each x As String In Directory.GetFiles(outDir, "t600*")
            File.Delete(x)
        Next
        Dim f As frmSavedData = OpenBoard("DST4601_T600")
        Try
            Dim job = Start(Sub() f.bt_Export.PerformClick())
            ' The "Yes" goes to the question asked before the file dialog opens.
            Answer("Yes")
            AnswerFileDialog(Path.Combine(outDir, "t600.csv"))
            Assert.EndsWith(" 3", Answer("OK"))
            Wait(job)
            ' Three files are named from the chosen base "t600" with suffixes; no file named
            ' t600.csv is written, and the final message ends with " 3".
            Assert.Equal({"t600_AnFast.csv", "t600_AnSlow.csv", "t600_Events.csv"}, Directory.GetFiles(outDir, "t600*").Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x))
            Dim fast As String() = File.ReadAllLines(Path.Combine(outDir, "t600_AnFast.csv"))
            Assert.StartsWith("AF_Col_TimeStamp;AF_Col_DateTime;", fast(0))
            ' One semicolon-separated row per day, led by the packed time.
            Assert.Equal(Days.Select(Function(d) Ts(d).ToString()), fast.Skip(1).Select(Function(l) l.Split(";"c)(0)))
            ' An event row carries the analog row of its time; the others have empty fields in its place.
            Dim events As String() = File.ReadAllLines(Path.Combine(outDir, "t600_Events.csv"))
            Assert.StartsWith("Col_TimeStamp;Col_DateTime;Col_EID;", events(0))
            ' The second data row is Days(1)'s event; it repeats the analog row of that time,
            ' whose first two values for day 15 are 25 and 35.
            Assert.StartsWith(Ts(Days(1)) & ";", events(2))
            Assert.Contains(";" & Ts(Days(1)) & ";" & Days(1).ToString() & ";25;35;", events(2))
            ' The first event has no analog row, so its analog fields stay empty.
            Assert.EndsWith(";;;;;", events(1))
            ' Every row, filled or not, has as many fields as the header.
            Assert.All(events, Sub(l) Assert.Equal(events(0).Split(";"c).Length, l.Split(";"c).Length))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub GzExportThenImport_GivesTheSameFiles_AnExistingFolderIsReplacedAfterAsking()
        Dim dir As String = MakeBoard("DST4601_T700")
        ' Its Notes.txt is empty: an entry of length 0 in the archive.
        Dim copy As String = BoardDir("DST4601_T701")
        If Directory.Exists(copy) Then Directory.Delete(copy, True)
        Directory.CreateDirectory(copy)
        ' Stale.txt exists only in the target. Since the name lists must match afterwards, the
        ' overwrite replaces the folder instead of merging into it.
        File.WriteAllText(Path.Combine(copy, "Stale.txt"), "old")
        Dim gz As String = Path.Combine(TestEnv.DataFolder, "Out", "t700.gz")
        Directory.CreateDirectory(Path.GetDirectoryName(gz))
        File.Delete(gz)
        Dim f As frmSavedData = OpenBoard("DST4601_T700")
        Try
            Dim job = Start(Sub() f.bt_Export_Zip.PerformClick())
            ' The question names the folder in brackets, and the report counts the seven files
            ' MakeBoard writes.
            Assert.Contains("[DST4601_T700]", Answer("Yes"))
            AnswerFileDialog(gz)
            Assert.Contains("[7]", Answer("OK"))
            Wait(job)

            job = Start(Sub() f.bt_Import_Zip.PerformClick())
            Answer("Yes")
            AnswerFileDialog(gz)
            WaitUntil(Function() Application.OpenForms.OfType(Of frmFolderName).Any(Function(x) x.Visible))
            Run(Sub()
                    Dim ask As frmFolderName = Application.OpenForms.OfType(Of frmFolderName).Single()
                    ' The proposed name is the gz file name without its extension. It is replaced
                    ' with an existing folder to bring up the overwrite question.
                    Assert.Equal("t700", ask.txtFolderName.Text)
                    ask.txtFolderName.Text = "DST4601_T701"
                    ask.bt_OK.PerformClick()
                End Sub)
            Answer("Yes") ' overwrite the folder
            Assert.Contains("[7]", Answer("OK"))
            Wait(job)
            Dim names = Function(d As String) Directory.GetFiles(d).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x).ToArray()
            ' The names and the bytes must match, the zero-length Notes.txt included.
            Assert.Equal(names(dir), names(copy))
            For Each n As String In names(dir)
                Assert.Equal(File.ReadAllBytes(Path.Combine(dir, n)), File.ReadAllBytes(Path.Combine(copy, n)))
            Next
            ' After an import, the list selects the imported folder.
            Assert.Equal("DST4601_T701", Run(Function() CStr(f.ListBox_Boards.SelectedItem)))
            ' Dots alone name the data folder or its parent, which an overwrite would delete.
            Assert.False(frmSavedData.FileOrFolderNameIsOk(".."))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub GzExport_AFileThatCannotBeRead_IsLeftOut_TheOthersImportWhole()
        Dim dir As String = MakeBoard("DST4601_T710")
        Dim copy As String = BoardDir("DST4601_T711")
        If Directory.Exists(copy) Then Directory.Delete(copy, True)
        Dim gz As String = Path.Combine(TestEnv.DataFolder, "Out", "t710.gz")
        Directory.CreateDirectory(Path.GetDirectoryName(gz))
        Dim f As frmSavedData = Run(Function() New frmSavedData())
        ' The exclusive lock makes An_Fast.txt unreadable; compression goes on and packs the other
        ' 6 files rather than failing.
        Using New FileStream(Path.Combine(dir, "An_Fast.txt"), FileMode.Open, FileAccess.Read, FileShare.None)
            Assert.Equal(6, f.CompressDirectory(New DirectoryInfo(dir), gz))
        End Using
        ' The 6 packed files come back with their exact bytes; An_Fast.txt is left out of the
        ' comparison.
        Assert.Equal(6, f.DecompressToDirectory(gz, copy))
        For Each n As String In Directory.GetFiles(dir).Select(Function(x) Path.GetFileName(x)).Where(Function(x) x <> "An_Fast.txt")
            Assert.Equal(File.ReadAllBytes(Path.Combine(dir, n)), File.ReadAllBytes(Path.Combine(copy, n)))
        Next
        Run(Sub() f.Dispose())
    End Sub

    <Fact>
    Public Sub Delete_SelectedFolder_IsGoneFromDiskAndList()
        Dim dir As String = MakeBoard("DST4601_T800")
        MakeBoard("DST4601_T801")
        Dim f As frmSavedData = OpenBoard("DST4601_T800")
        Try
            Dim job = Start(Sub() f.bt_DeleteFolder.PerformClick())
            ' The question names the selected folder, and only that folder leaves the disk and the
            ' list.
            Assert.Contains("[DST4601_T800]", Answer("Yes"))
            Wait(job)
            Assert.False(Directory.Exists(dir))
            Dim items As String() = Run(Function() f.ListBox_Boards.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray())
            Assert.DoesNotContain("DST4601_T800", items)
            Assert.Contains("DST4601_T801", items)
        Finally
            Close(f)
        End Try
    End Sub

End Class
