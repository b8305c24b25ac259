Imports System.Reflection

''' <summary>
''' The saved data window (View Saved Data) on board folders written in the formats of the download
''' code: tab-separated rows that start with the packed board time and its date, analog rows and
''' event rows ending with a tab (frmMain.ComposeAnalogString / ComposeEventString), configurable
''' files whose first line holds the field codes (HistoryLogConfigurable.createFile).
''' </summary>
Public Class SavedDataTests

    Private Shared ReadOnly Days As Date() = {New Date(2024, 3, 10, 8, 0, 0), New Date(2024, 3, 15, 12, 30, 0), New Date(2024, 3, 20, 23, 59, 59)}

    ''' <summary>The board time as the boards pack it: years from 2000, month, day, hour, minute, second.</summary>
    Private Shared Function Ts(d As Date) As Long
        Return (CLng(d.Year - 2000) << 26) Or (CLng(d.Month) << 22) Or (CLng(d.Day) << 17) Or (CLng(d.Hour) << 12) Or (CLng(d.Minute) << 6) Or d.Second
    End Function

    Private Shared Function Row(d As Date, values As IEnumerable(Of String)) As String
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
        Dim analog = Function(d As Date) Row(d, Enumerable.Range(1, 21).Select(Function(i) (i * 10 + d.Day).ToString()))
        File.WriteAllLines(Path.Combine(dir, "Events.txt"), Days.Select(Function(d, i) Row(d, {CStr(i + 1), " ", "Generator", "Event " & i, "AUTO", "Running", "On", "On", "0", "1", "0", "0", "0000", "0", "", "", "", ""})))
        File.WriteAllLines(Path.Combine(dir, "An_Fast.txt"), Days.Select(analog))
        File.WriteAllLines(Path.Combine(dir, "An_Slow.txt"), Days.Select(analog))
        File.WriteAllLines(Path.Combine(dir, "An_OnEve.txt"), {analog(Days(1))})
        File.WriteAllText(Path.Combine(dir, "Firmware.txt"), "4601.12")
        File.WriteAllText(Path.Combine(dir, "PlantName.txt"), "North plant")
        File.WriteAllText(Path.Combine(dir, "Notes.txt"), "")
        Return dir
    End Function

    ''' <summary>Opens View Saved Data as the user does and clicks the board in the list.</summary>
    Private Shared Function OpenBoard(name As String) As frmSavedData
        TestEnv.Prepare()
        ' frmMain reads Brd/configurableBoard.ini when it is made, the list of configurable models.
        Dim ini As String = Path.Combine(TestEnv.DataFolder, "Brd", HistoryLogConfigurable.iniFile)
        If Not File.Exists(ini) Then File.WriteAllText(ini, "[MC400]" & vbCrLf)
        Return Run(Function()
                       Main.Show()
                       If HistoryLogConfigurable.boardConfigured Is Nothing Then Dim h As New HistoryLogConfigurable()
                       Main.btSavedData.PerformClick()
                       Dim f As frmSavedData = HisView.My.MyProject.Forms.frmSavedData
                       f.ListBox_Boards.SelectedIndex = f.ListBox_Boards.Items.IndexOf(name)
                       Application.DoEvents()
                       Return f
                   End Function)
    End Function

    Private Shared Sub Close(f As frmSavedData)
        Run(Sub() If Not f.IsDisposed Then f.btExit.PerformClick())
    End Sub

    Private Shared Function Cells(g As DataGridView, col As Integer) As String()
        Return Run(Function() g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(col).Value)).ToArray())
    End Function

    ''' <summary>Waits for the open or save file dialog, types the name and clicks Open / Save.</summary>
    Private Shared Sub AnswerFileDialog(fileName As String)
        Dim owner As Object = Nothing
        WaitUntil(Function()
                      For Each f As Form In Application.OpenForms
                          Dim fi As FieldInfo = f.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic)
                          If fi IsNot Nothing AndAlso TypeOf fi.GetValue(f) Is FileDialog AndAlso f.Visible Then owner = fi.GetValue(f)
                      Next
                      Return owner IsNot Nothing
                  End Function)
        Run(Sub()
                Dim field = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(owner)
                CType(field("fileNameComboBox"), ComboBox).Text = fileName
                CType(field("openSaveButton"), Button).PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub Load_ModbusAndConfigurableBoards_FillTheirGridsAndInfo()
        MakeBoard("DST4601_T100")
        ' A configurable board: the first line of each file holds its field codes, MC400_Column.txt
        ' (Brd) their captions: code, then one column per language.
        Dim dir As String = BoardDir("MC400_0042")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        File.WriteAllLines(Path.Combine(dir, "Events.txt"), {"0" & vbTab & "512" & vbTab & "5", "17" & vbTab & Days(1).ToString() & vbTab & "230" & vbTab})
        File.WriteAllLines(Path.Combine(dir, "An_Fast.txt"), {"0" & vbTab & "512" & vbTab & "6", "18" & vbTab & Days(2).ToString() & vbTab & "50" & vbTab})
        File.WriteAllText(Path.Combine(dir, "Firmware.txt"), "400.3")
        Dim columnFile As String = Path.Combine(TestEnv.DataFolder, "Brd", "MC400_Column.txt")
        Dim f As frmSavedData = OpenBoard("DST4601_T100")
        File.WriteAllLines(columnFile, {"0" & vbTab & "ID" & vbTab & "ID", "512" & vbTab & "Data" & vbTab & "Date", "5" & vbTab & "Tensione" & vbTab & "Voltage", "6" & vbTab & "Frequenza" & vbTab & "Frequency"})
        Try
            Assert.Equal({"Tab_Events", "Tab_Analog_Fast", "Tab_Analog_Slow", "Tab_Analog_OnEvent"}, Run(Function() f.TCS.TabPages.Cast(Of TabPage).Select(Function(t) t.Name).ToArray()))
            Assert.Equal(Days.Select(Function(d) Ts(d).ToString()), Cells(f.DataGrid_Events, 1))
            Assert.Equal({"Event 0", "Event 1", "Event 2"}, Cells(f.DataGrid_Events, 6))
            Assert.Equal({"30", "35", "40"}, Cells(f.DataGrid_Analog_Fast, 3))
            Assert.Equal(3, Run(Function() f.DataGrid_Analog_Slow.Rows.Count))
            Assert.Equal({Ts(Days(1)).ToString()}, Cells(f.DataGrid_Analog_OnEvent, 1))
            Assert.Equal({"4601.12", "North plant", ""}, Run(Function() {f.txtFirmware.Text, f.txtPlantName.Text, f.txtBoardNotes.Text}))

            Run(Sub() f.ListBox_Boards.SelectedIndex = f.ListBox_Boards.Items.IndexOf("MC400_0042"))
            Assert.Equal({"Tab_Events", "Tab_Analog_Fast"}, Run(Function() f.TCS.TabPages.Cast(Of TabPage).Select(Function(t) t.Name).ToArray()))
            Assert.Equal({"ID", "Date", "Voltage"}, Run(Function() f.DataGrid_Events.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name).ToArray()))
            Assert.Equal({"17", Days(1).ToString(), "230"}, Enumerable.Range(0, 3).Select(Function(c) Cells(f.DataGrid_Events, c).Single()))
            Assert.Equal({"ID", "Date", "Frequency"}, Run(Function() f.DataGrid_Analog_Fast.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name).ToArray()))
            Assert.Equal({"50"}, Cells(f.DataGrid_Analog_Fast, 2))
            Assert.Equal({"400.3", "", ""}, Run(Function() {f.txtFirmware.Text, f.txtPlantName.Text, f.txtBoardNotes.Text}))
        Finally
            Close(f)
            File.Delete(columnFile)
            TestEnv.Prepare()
        End Try
    End Sub

End Class
