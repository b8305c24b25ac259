''' <summary>The board stand-in playing an MC400 (stubs/MC400.json), a board of configurableBoard.ini.</summary>
Public Class MC400StandIn
    Inherits BoardStandIn

    Public Shadows Const Port As Integer = 15040

    Public Sub New()
        MyBase.New("MC400.json", Port)
    End Sub

End Class

''' <summary>The MC400 stand-in answering the first three record reads busy.</summary>
Public Class BusyMC400StandIn
    Inherits BoardStandIn

    Public Shadows Const Port As Integer = 15041

    Public Sub New()
        MyBase.New("MC400.json", Port, "--busy 3")
    End Sub

End Class

''' <summary>
''' The MC400 stand-in with an alarm flags word (bit 15: the board's own text) in register 12400, two
''' before the alarm text, and a text for alarm 12 that fills all 20 text registers.
''' </summary>
Public Class AlarmFlagsMC400StandIn
    Inherits BoardStandIn

    Public Shadows Const Port As Integer = 15042
    Public Const AlarmText As String = "Fuel leak in the day tank of generator 2"

    Public Sub New()
        MyBase.New(BoardFile(), Port)
    End Sub

    Private Shared Function BoardFile() As String
        Dim f As String = Path.Combine(TestEnv.DataFolder, "MC400_AlarmFlags.json")
        File.WriteAllText(f, File.ReadAllText(Path.Combine(StubsDir(), "MC400.json")).Replace(
                          """serial"":", """registers"": {""holding"": {""12400"": 32768}}, ""serial"":").Replace(
                          """Fuel leak""", """" & AlarmText & """"))
        Return f
    End Function

End Class

''' <summary>
''' A board of configurableBoard.ini downloaded through HistoryLogConfigurable: each archive's field
''' codes come from the board, their decoding from the shipped MC400_*.txt files.
''' </summary>
Public Class ConfigurableBoardTests
    Implements IClassFixture(Of MC400StandIn), IClassFixture(Of BoardStandIn)

    Private Const Serial As String = "0012AB34CD56"

    Private Shared Function Cells(g As DataGridView, row As Integer) As String()
        Return Run(Function() g.Rows(row).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)).ToArray())
    End Function

    <Fact>
    Public Sub Download_MC400_WritesTheDecodedArchives_ThenOnlyNewDataAddsNone()
        Dim logBefore As String = BoardTcpTests.ShowMain()
        Dim folder As String = Path.Combine(TestEnv.DataFolder, "Data", "MC400_" & Serial)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Dim files As String() = {"Events.txt", "An_Fast.txt", "Pretrigger.txt"}
        Dim ok As String = Run(Function() Main.MsgRetrieve("frmMain.ExecutedOk", "Executed successfully"))
        Try
            BoardTcpTests.Connect(MC400StandIn.Port)
            Assert.Equal({"MC400", Serial, "HARBOUR PUMPS"}, Run(Function() {Main.txtBoardType.Text, Main.txtIdCode.Text, Main.txtBoardPlantName.Text}))
            Assert.Equal(ok, BoardTcpTests.Download(True))

            ' Each file starts with the archive's field codes (the fast analog archive without its event code).
            Dim saved = Function() files.Select(Function(f) File.ReadAllLines(Path.Combine(folder, f))).ToArray()
            Assert.Equal({"0 1 2 3 50", "0 1 10 20 30 40", "0 1 2 10 20 30"}, saved().Select(Function(l) l(0).Replace(vbTab, " ")))
            Assert.Equal({6, 4, 3}, saved().Select(Function(l) l.Length))
            Assert.Equal("HARBOUR PUMPS", File.ReadAllText(Path.Combine(folder, "PlantName.txt")))

            ' Oldest first; event codes with the text of MC400_Event.txt, alarms with that of
            ' MC400_Alarm.txt or, missing there, of the board.
            Dim ev As String() = Run(Function() Main.DataGrid_Events.Rows.Cast(Of DataGridViewRow).Select(
                                     Function(r) CStr(r.Cells(1).Value & "|" & r.Cells(2).Value & "|" & r.Cells(3).Value)).ToArray())
            Assert.Equal({"41|003|Mains failure", "42|001|Engine start", "43|A005|Low oil pressure", "44|A012|Fuel leak", "45|002|Engine stop"}, ev)
            Assert.Equal({New Date(2024, 5, 2, 7, 0, 20).ToString(), "2-AUTO", "2-Running", "2-Present", "0-Absent",
                          "1", "0", "0", "0", "0", "10100000"}, Cells(Main.DataGrid_Events, 2).Take(14).Where(Function(c, i) i = 0 OrElse i > 3))
            Assert.Equal({New Date(2024, 5, 2, 7, 2, 0).ToString(), "8", "401 V", Format(50.1, "0.0") & " Hz", Format(-3.5, "0.0") & " kW", "123470 kWh"},
                         Cells(Main.DataGrid_Analog_Fast, 1).Take(6))
            Assert.Equal({"3", "A005", "Low oil pressure", "398 V", Format(49.8, "0.0") & " Hz", Format(124.0, "0.0") & " kW"},
                         Cells(Main.DataGrid_Analog_Slow, 0).Skip(1).Take(6))
            Assert.Equal({5, 3, 2}, Run(Function() {Main.DataGrid_Events.Rows.Count, Main.DataGrid_Analog_Fast.Rows.Count, Main.DataGrid_Analog_Slow.Rows.Count}))

            Assert.Equal(ok, BoardTcpTests.Download(False))
            Assert.Equal({6, 4, 3}, saved().Select(Function(l) l.Length))
            Assert.Equal({0, 0, 0}, Run(Function() {Main.DataGrid_Events.Rows.Count, Main.DataGrid_Analog_Fast.Rows.Count, Main.DataGrid_Analog_Slow.Rows.Count}))
        Finally
            BoardTcpTests.Disconnect()
        End Try
        Assert.DoesNotContain("at HisView.", BoardTcpTests.NewLog(logBefore))
        ' The board files are closed after use, so an update can replace them.
        TestEnv.Prepare()
    End Sub

    <Fact>
    Public Sub Download_RecordReadOnlyAtTheLastTry_TheOlderRecordsAreSavedToo()
        BoardTcpTests.ShowMain()
        Dim folder As String = Path.Combine(TestEnv.DataFolder, "Data", "MC400_" & Serial)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Using New BusyMC400StandIn()
            Try
                BoardTcpTests.Connect(BusyMC400StandIn.Port)
                BoardTcpTests.Download(True)
                Assert.Equal(6, File.ReadAllLines(Path.Combine(folder, "Events.txt")).Length)
            Finally
                BoardTcpTests.Disconnect()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Download_AlarmTextAfterTheFlagsRegister_IsReadWhole()
        BoardTcpTests.ShowMain()
        Dim ini As String = Path.Combine(TestEnv.DataFolder, "Brd", "configurableBoard.ini")
        File.WriteAllText(ini, File.ReadAllText(ini).Replace("[MC400]", "[MC400]" & vbLf & "ALARMDesFlagsFormat=1" & vbLf & "ALARMDesFlagsRegister=12400"))
        Run(Sub() HisView.My.MyProject.Forms.frmMain = Nothing)
        Run(Sub() Main.Show())
        Using New AlarmFlagsMC400StandIn()
            Try
                BoardTcpTests.Connect(AlarmFlagsMC400StandIn.Port)
                BoardTcpTests.Download(True)
                Assert.Equal(AlarmFlagsMC400StandIn.AlarmText, Cells(Main.DataGrid_Events, 3)(3))
            Finally
                BoardTcpTests.Disconnect()
                TestEnv.Prepare()
                Run(Sub() HisView.My.MyProject.Forms.frmMain = Nothing)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Download_OfAnotherBoardAfterTheMC400_GivesBoardMemoryItsOnEventTabBack_ConnectionSavesNoPlantName()
        ' A fresh main window, as at the program's start: no board folder is set yet.
        File.Delete("PlantName.txt")
        Run(Sub() HisView.My.MyProject.Forms.frmMain = Nothing)
        BoardTcpTests.ShowMain()
        Try
            BoardTcpTests.Connect(MC400StandIn.Port)
            Assert.False(File.Exists("PlantName.txt"))
            BoardTcpTests.Download(True)
            Assert.False(Run(Function() Main.ShowAnalofOnEventToolStripMenuItem.Enabled))
            BoardTcpTests.Disconnect()
            BoardTcpTests.Connect(BoardStandIn.Port)
            BoardTcpTests.Download(True)
            Run(Sub() Main.ShowAnalofOnEventToolStripMenuItem.PerformClick())
            Assert.Equal("Tab_Analog_OnEvent", Run(Function() Main.TC1.SelectedTab.Name))
            ' Connecting the MC400 shows its plant name and leaves the DST4601's saved one alone.
            BoardTcpTests.Disconnect()
            BoardTcpTests.Connect(MC400StandIn.Port)
            Assert.Equal("HARBOUR PUMPS", Run(Function() Main.txtBoardPlantName.Text))
            Assert.Equal("NORTH PLANT 2", File.ReadAllText(Path.Combine(TestEnv.DataFolder, "Data", "DST4601_" & BoardTcpTests.Serial, "PlantName.txt")))
        Finally
            BoardTcpTests.Disconnect()
        End Try
    End Sub

End Class
