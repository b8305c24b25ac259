''' <summary>
''' The program's data folder in the test process (CommonApplicationData\DalveRo\ProductName), filled
''' with the data files that ship beside the program, and its error log.
''' </summary>
Public Module TestEnv

    Public ReadOnly Property DataFolder As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DalveRo", Application.ProductName)
        End Get
    End Property

    Public ReadOnly Property ErrorLog As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "ExampleVendor", Application.ProductName,
                                Path.GetFileName(Application.ExecutablePath) & Date.Now.ToString("_yyyy_MM_dd") & ".log")
        End Get
    End Property

    Public Function ErrorLogText() As String
        Return If(File.Exists(ErrorLog), File.ReadAllText(ErrorLog), "")
    End Function

    ''' <summary>Copies the shipped Lang.ini and board files into the data folder, as an installation does.</summary>
    Public Sub Prepare()
        Dim here As String = Path.GetDirectoryName(GetType(TestEnv).Assembly.Location)
        Directory.CreateDirectory(Path.Combine(DataFolder, "Brd"))
        If File.Exists(Path.Combine(here, "Lang.ini")) Then File.Copy(Path.Combine(here, "Lang.ini"), Path.Combine(DataFolder, "Lang.ini"), True)
        If Directory.Exists(Path.Combine(here, "Brd")) Then
            For Each f As String In Directory.GetFiles(Path.Combine(here, "Brd"))
                File.Copy(f, Path.Combine(DataFolder, "Brd", Path.GetFileName(f)), True)
            Next
        End If
    End Sub

End Module
