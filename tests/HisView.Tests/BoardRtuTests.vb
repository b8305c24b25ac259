''' <summary>
''' The cable: a socat pty pair in a folder of its own under the temp folder, with the board stand-in
''' (stubs/modbus_board.py, a DST4601 at address 1) on one end; the program opens the other end, Port.
''' Opening a pty needs LD_PRELOAD=libptyshim.so in the test process (tests/run.sh sets it).
''' </summary>
Public Class SerialCable
    Implements IDisposable

    Public ReadOnly Port As String
    Private ReadOnly ptys As String
    Private ReadOnly socat, board As Process

    Public Sub New()
        Dim dir As String = Path.GetDirectoryName(GetType(SerialCable).Assembly.Location)
        Do Until File.Exists(Path.Combine(dir, "stubs", "modbus_board.py"))
            dir = Path.GetDirectoryName(dir)
        Loop
        ' The current process id in the folder name gives each test run its own pty folder, so two
        ' runs at once never share link names.
        ptys = Path.Combine(Path.GetTempPath(), "hisview-rtu-" & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(ptys)
        Port = Path.Combine(ptys, "ttyA")
        Dim boardEnd As String = Path.Combine(ptys, "ttyB")
        socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & Port & " pty,raw,echo=0,link=" & boardEnd) With {.UseShellExecute = False})
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until File.Exists(boardEnd) OrElse sw.ElapsedMilliseconds > 10000
            Thread.Sleep(50)
        Loop
        board = Process.Start(New ProcessStartInfo("python3", """" & Path.Combine(dir, "stubs", "modbus_board.py") & """ --rtu " & boardEnd & " --address 1") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        board.StandardOutput.ReadLine()      ' one line once it listens
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The board is stopped before socat, so the script is gone before its pty vanishes. Each
        ' process is waited on before the folder and its links are deleted recursively.
        For Each p As Process In {board, socat}
            p.Kill()
            p.WaitForExit()
        Next
        Directory.Delete(ptys, True)
    End Sub

End Class

Public Class BoardRtuTests
    Implements IClassFixture(Of SerialCable)

    Private ReadOnly cable As SerialCable

    Public Sub New(cable As SerialCable)
        Me.cable = cable
    End Sub

    ''' <summary>Serial Port tab: the pty, 9600, None, 8, 1, the address; Communication / Connect.</summary>
    Private Function Connect(address As String) As String
        TestEnv.Prepare()
        Dim logBefore As String = TestEnv.ErrorLogText()
        Run(Sub()
                Main.Show()
                Main.TabControlInterface.SelectedIndex = 0
                Main.cboCOMPorts.Text = cable.Port
                Main.cboBaud.Text = "9600"
                Main.cboParity.Text = "None"
                Main.cboNBit.Text = "8"
                Main.cboStopBit.Text = "1"
                Main.txtMBAddr.Text = address
                Main.ConnettiToolStripMenuItem.PerformClick()
            End Sub)
        Return logBefore
    End Function

    Private Shared Sub Disconnect()
        Run(Sub() Main.DisconnectToolStripMenuItem.PerformClick())
    End Sub

    <Fact>
    Public Sub Connect_OverRtu_IdentifiesTheBoard()
        Dim logBefore As String = Connect("1")
        Try
            Assert.Equal("DST4601", Run(Function() Main.txtBoardType.Text))
            Assert.Contains("FW03-0040-V1.07", Run(Function() Main.txtBoardCode.Text))
            Assert.Equal("00A1B2C3D4E5", Run(Function() Main.txtIdCode.Text))
            Assert.Equal("NORTH PLANT 2", Run(Function() Main.txtBoardPlantName.Text))
        Finally
            Disconnect()
        End Try
        ' Substring(logBefore.Length) keeps only what the log gained during this test. A stack
        ' line starting "at HisView." there means the program logged an error.
        Assert.DoesNotContain("at HisView.", TestEnv.ErrorLogText().Substring(logBefore.Length))
    End Sub

    <Fact>
    Public Sub Download_OverRtu_FillsTheGridsAndTheFiles()
        Dim folder As String = Path.Combine(TestEnv.DataFolder, "Data", "DST4601_00A1B2C3D4E5")
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Dim logBefore As String = Connect("1")
        Try
            ' The 300000 ms timeout is five times the 60000 ms default in Download, because every
            ' record crosses the 9600 baud line. The expected text comes from MsgRetrieve, so the
            ' check holds in any language.
            Assert.Equal(Run(Function() Main.MsgRetrieve("frmMain.ExecutedOk", "Executed successfully")), BoardTcpTests.Download(True, 300000))
            Assert.Equal({5, 3, 2, 2}, {"Events.txt", "An_Fast.txt", "An_Slow.txt", "An_OnEve.txt"}.Select(
                         Function(f) File.ReadAllLines(Path.Combine(folder, f)).Length).ToArray())
            Assert.Equal({5, 3, 2, 2}, Run(Function() {Main.DataGrid_Events.Rows.Count, Main.DataGrid_Analog_Fast.Rows.Count,
                                                       Main.DataGrid_Analog_Slow.Rows.Count, Main.DataGrid_Analog_OnEvent.Rows.Count}))
            ' Row 3 is the fourth event, and cell 6 holds the text typed in for its configurable
            ' alarm.
            Assert.Equal("Pump room flooded", Run(Function() CStr(Main.DataGrid_Events.Rows(3).Cells(6).Value)))
        Finally
            Disconnect()
        End Try
        Assert.DoesNotContain("at HisView.", TestEnv.ErrorLogText().Substring(logBefore.Length))
    End Sub

    <Fact>
    Public Sub Connect_ToAnotherAddress_ShowsTheConnectionError()
        Connect("2")
        Assert.Equal(Run(Function() Main.MsgRetrieve("frmMain.ConnectionError", "Connection error !")), Run(Function() Main.lblMessage.Text))
        Assert.False(Run(Function() Main.btDownload.Enabled))
    End Sub

End Class
