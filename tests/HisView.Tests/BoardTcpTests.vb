''' <summary>
''' Starts the board stand-in (stubs/modbus_board.py, a DST4601, or the board of another data file in
''' stubs/) on a port of its own, and stops it.
''' </summary>
Public Class BoardStandIn
    Implements IDisposable

    Public Const Port As Integer = 15020
    Private ReadOnly proc As Process

    Public Sub New()
        Me.New("DST4601.json", Port)
    End Sub

    ''' <summary>
    ''' Starts the script with the given board data file and TCP port, and appends options
    ''' unchanged. ReadLine blocks until the script prints that it listens.
    ''' </summary>
    Protected Sub New(boardFile As String, tcpPort As Integer, Optional options As String = "")
        Dim stubs As String = StubsDir()
        Dim psi As New ProcessStartInfo("python3", """" & Path.Combine(stubs, "modbus_board.py") & """ --port " & tcpPort &
                                        " --board """ & Path.Combine(stubs, boardFile) & """ " & options) With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        proc = Process.Start(psi)
        proc.StandardOutput.ReadLine()      ' one line once it listens
    End Sub

    ''' <summary>The stubs folder of the repository.</summary>
    Friend Shared Function StubsDir() As String
        Dim dir As String = Path.GetDirectoryName(GetType(BoardStandIn).Assembly.Location)
        Do Until File.Exists(Path.Combine(dir, "stubs", "modbus_board.py"))
            dir = Path.GetDirectoryName(dir)
        Loop
        Return Path.Combine(dir, "stubs")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        proc.Kill()
        proc.WaitForExit()
    End Sub

End Class

''' <summary>The DST4601 stand-in sending each reply in two pieces.</summary>
Public Class SplitBoardStandIn
    Inherits BoardStandIn

    ''' <summary>
    ''' Shadows gives this class its own Port. BoardStandIn.Port still names 15020.
    ''' </summary>
    Public Shadows Const Port As Integer = 15021

    Public Sub New()
        MyBase.New("DST4601.json", Port, "--split")
    End Sub

End Class

Public Class BoardTcpTests
    Implements IClassFixture(Of BoardStandIn)

    Friend Const Serial As String = "00A1B2C3D4E5"

    ''' <summary>Ethernet tab, 127.0.0.1 and the port, Communication / Connect.</summary>
    Friend Shared Sub Connect(port As Integer)
        Run(Sub()
                Main.TabControlInterface.SelectedIndex = 1
                Main.txt_IPAddress.Text = "127.0.0.1"
                Main.txt_TcpPort.Text = port.ToString
                Main.ConnettiToolStripMenuItem.PerformClick()
            End Sub)
    End Sub

    Friend Shared Sub Disconnect()
        Run(Sub() Main.DisconnectToolStripMenuItem.PerformClick())
    End Sub

    ''' <summary>
    ''' All Data or Only New Data, then Download Data as a click does it (the button takes the focus
    ''' first); returns the message that ends the download.
    ''' </summary>
    Friend Shared Function Download(allData As Boolean, Optional timeoutMs As Integer = 60000) As String
        ' Picks the radio button first, because the button click reads it to choose between all
        ' records and only new ones.
        Run(Sub() If allData Then Main.RB_Dn_All.Checked = True Else Main.RB_Dn_Only_New.Checked = True)
        ' The click goes through Start rather than Run, which leaves this thread free to take the
        ' message ending the download with Answer within timeoutMs. Wait then joins the click
        ' before that text is returned.
        Dim job As IAsyncResult = Start(Sub()
                                            Main.btDownload.Select()
                                            Main.btDownload.PerformClick()
                                        End Sub)
        Dim msg As String = Answer("OK", timeoutMs)
        Wait(job)
        Return msg
    End Function

    ''' <summary>
    ''' Prepares the environment and shows Main. The log text returned is the baseline for NewLog.
    ''' </summary>
    Friend Shared Function ShowMain() As String
        TestEnv.Prepare()
        Run(Sub() Main.Show())
        Return TestEnv.ErrorLogText()
    End Function

    ''' <summary>What the error log gained: the program logs its errors with their stack (at HisView...).</summary>
    Friend Shared Function NewLog(logBefore As String) As String
        Return TestEnv.ErrorLogText().Substring(logBefore.Length)
    End Function

    <Fact>
    Public Sub Connect_IdentifiesTheBoard_AndPollsIt()
        Dim logBefore As String = ShowMain()
        Try
            Connect(BoardStandIn.Port)
            Assert.Equal("DST4601", Run(Function() Main.txtBoardType.Text))
            Assert.Contains("FW03-0040-V1.07", Run(Function() Main.txtBoardCode.Text))
            Assert.Equal(Serial, Run(Function() Main.txtIdCode.Text))
            Assert.Equal("NORTH PLANT 2", Run(Function() Main.txtBoardPlantName.Text))
            Assert.NotNull(Run(Function() Main.PicBoard.Image))
            ' The counter text is two numbers split by a slash. Waiting until the first reaches 3
            ' shows that polling went on after identification, and the next line checks that the
            ' second number stayed 0.
            WaitUntil(Function() CInt(Main.StripRxCounter.Text.Split("/"c)(0)) >= 3)
            Assert.EndsWith("/0", Run(Function() Main.StripRxCounter.Text))
        Finally
            Disconnect()
        End Try
        Assert.DoesNotContain("at HisView.", NewLog(logBefore))
    End Sub

    <Fact>
    Public Sub Download_AllData_SavesTheDecodedRecords_ThenOnlyNewDataAddsNone()
        Dim logBefore As String = ShowMain()
        Dim folder As String = Path.Combine(TestEnv.DataFolder, "Data", "DST4601_" & Serial)
        ' The board's data folder is removed first, so the line counts below come from this
        ' download alone.
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Dim files As String() = {"Events.txt", "An_Fast.txt", "An_Slow.txt", "An_OnEve.txt"}
        Dim ok As String = Run(Function() Main.MsgRetrieve("frmMain.ExecutedOk", "Executed successfully"))
        Try
            Connect(BoardStandIn.Port)
            Assert.Equal(ok, Download(True))

            Assert.Equal({5, 3, 2, 2}, files.Select(Function(f) File.ReadAllLines(Path.Combine(folder, f)).Length).ToArray())
            Assert.Equal("FW03-0040-V1.07", File.ReadAllText(Path.Combine(folder, "Firmware.txt")))
            Assert.Equal("NORTH PLANT 2", File.ReadAllText(Path.Combine(folder, "PlantName.txt")))
            ' Oldest first, in the grid as in the file.
            Dim ev As String() = Run(Function() Main.DataGrid_Events.Rows.Cast(Of DataGridViewRow).Select(
                                     Function(r) CStr(r.Cells(5).Value & "|" & r.Cells(4).Value & "|" & r.Cells(6).Value)).ToArray())
            Assert.Equal({"Mains failure| |", "Engine start| |", "Low oil pressure|A005|", "Configurable alarm|U010|Pump room flooded",
                          "Engine stop| |"}, ev)
            ' Compares the third tab-separated field of the first and last lines of Events.txt.
            ' The grid is oldest first, and so is the file.
            Assert.Equal({"3", "2"}, {File.ReadAllLines(Path.Combine(folder, "Events.txt")).First().Split(CChar(vbTab))(2),
                                      File.ReadAllLines(Path.Combine(folder, "Events.txt")).Last().Split(CChar(vbTab))(2)})
            ' Reads cells 3 through 23 (Range(3, 21)) of the first fast-analog row. Format builds
            ' the expected decimals with the current culture's separator.
            Dim fast As String() = Run(Function() Enumerable.Range(3, 21).Select(Function(c) CStr(Main.DataGrid_Analog_Fast.Rows(0).Cells(c).Value)).ToArray())
            Assert.Equal({"400 V", "401 V", "399 V", Format(50.0, "0.0") & " Hz"}, fast.Take(4).ToArray())
            ' Skip(12).Take(5) picks cells 15 to 19. The load type text comes through MsgRetrieve,
            ' so the check follows the chosen language.
            Assert.Equal({Format(20.0, "0.0") & " kvar", "82 kVA", Format(0.85, "0.00"), Run(Function() Main.MsgRetrieve("AnalogGrid.LoadType.Inductive", "Lagging")),
                          Format(24.5, "0.0") & " V"}, fast.Skip(12).Take(5).ToArray())
            Assert.Equal({5, 3, 2, 2}, Run(Function() {Main.DataGrid_Events.Rows.Count, Main.DataGrid_Analog_Fast.Rows.Count,
                                                       Main.DataGrid_Analog_Slow.Rows.Count, Main.DataGrid_Analog_OnEvent.Rows.Count}))

            ' A second download of only new data must leave every file at the same line count and
            ' report 0 new records.
            Assert.Equal(ok, Download(False))
            Assert.Equal({5, 3, 2, 2}, files.Select(Function(f) File.ReadAllLines(Path.Combine(folder, f)).Length).ToArray())
            Assert.Equal("0", Run(Function() Main.txt_N_TotalRecords_New.Text))
            Run(Sub() Main.ShowSlowAnalogToolStripMenuItem.PerformClick())
            Assert.Equal("Tab_Analog_Slow", Run(Function() Main.TC1.SelectedTab.Name))
        Finally
            Disconnect()
        End Try
        Assert.DoesNotContain("at HisView.", NewLog(logBefore))
    End Sub

    <Fact>
    Public Sub Download_InFrench_ShowsTheFrenchEventTexts()
        ShowMain()
        Try
            LanguageSettingsTests.ChooseLanguage(Function(f) f.Lang4_ToolStripMenuItem)
            Connect(BoardStandIn.Port)
            Download(True)
            Assert.Equal("Demarrage moteur", Run(Function() Main.DataGrid_Events.Rows(1).Cells(5).Value))
        Finally
            Disconnect()
            ' The Finally block switches back to the Lang2 item, so later tests in this process
            ' don't start with French texts.
            LanguageSettingsTests.ChooseLanguage(Function(f) f.Lang2_ToolStripMenuItem)
        End Try
    End Sub

    <Fact>
    Public Sub Connect_RepliesInTwoPieces_IdentifiesTheBoard()
        ShowMain()
        Using New SplitBoardStandIn()
            Try
                Connect(SplitBoardStandIn.Port)
                Assert.Equal(Serial, Run(Function() Main.txtIdCode.Text))
            Finally
                Disconnect()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Connect_WhereNoBoardListens_ShowsTheConnectionError()
        Dim logBefore As String = ShowMain()
        Connect(BoardStandIn.Port + 9)
        Assert.Equal(Run(Function() Main.MsgRetrieve("frmMain.ConnectionError", "Connection error !")), Run(Function() Main.lblMessage.Text))
        Assert.False(Run(Function() Main.btDownload.Enabled))
        ' A failed connection must not leave an error from OpenBoardConnection in the log.
        Assert.DoesNotContain("- OpenBoardConnection -", NewLog(logBefore))
    End Sub

End Class
