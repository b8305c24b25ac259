' Exports a grid to delimited text, packs the top-level files of a board folder under
' frmMain.strPathBoardData into one GZip file and unpacks such a file back into a folder, deletes
' board folders, and gzips strings or bytes in memory. Button handlers ask for confirmation with
' texts from frmMain.MsgRetrieve, whose "[]" placeholder is filled with a board name or a count.
' On export, CompressDirectory calls CompressFile once per file on one shared GZipStream. On
' import, DecompressToDirectory calls DecompressFile on its shared stream until it returns False,
' so the reader must consume exactly the length-prefixed layout the writer produces. Errors are
' logged through LibErrorLogToDiskNet2 and turned into False, zero or default results rather than
' thrown.
Imports System.IO
Imports System.Windows.Forms.DataGridView
Imports LibErrorLoggerNet2
Imports System.IO.Compression
Imports System.Text

Partial Public Class frmSavedData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' write grid content to a csv comma separated values
    ''' </summary>
    Private Function Export_Grid(ByRef dataGrid_Obj As DataGridView, strFileName As String, _
                                                                     strSeparator As String, _
                                                                     i32_FirstCol As Integer, _
                                                                     i32_LastCol As Integer, _
                                                                     blnMessageOk As Boolean) As Boolean
        ' Stays False unless every line is written and the writer closed; an empty file name, a
        ' grid with a single column or a grid with no rows returns False without touching the
        ' disk.
        Export_Grid = False
        Try
            If strFileName <> String.Empty Then
                Dim rowCount As Integer = dataGrid_Obj.Rows.Count
                Dim colCount As Integer = dataGrid_Obj.Columns.Count
                If colCount > 1 And rowCount > 0 Then
                    Try
                        ' The old file is removed first because the writer below opens in append
                        ' mode; if the delete fails, the error is logged and the new lines are
                        ' added after the old content.
                        If File.Exists(strFileName) Then File.Delete(strFileName)
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log(ex.Message & "Export_Grid - Grid name = [" & dataGrid_Obj.Name & "] - erasing old file.", True)
                    End Try
                    Try
                        Dim swFile As New StreamWriter(strFileName, True)
                        ' Out-of-range bounds are clamped, for example with 5 columns, first -1
                        ' and last 9 become 0 and 4, so every column is written.
                        If i32_FirstCol < 0 Then i32_FirstCol = 0
                        If i32_LastCol < 0 Then i32_LastCol = colCount - 1
                        If i32_LastCol >= colCount Then i32_LastCol = colCount - 1
                        Dim sLine As String
                        Dim sRow As String
                        Dim row As Integer, col As Integer
                        ' first line : headers text
                        sLine = String.Empty
                        ' The header uses each column's Name, not its display text, with the
                        ' separator only between fields, e.g. columns A, B, C and ";" give
                        ' "A;B;C".
                        For col = i32_FirstCol To i32_LastCol
                            If col > i32_FirstCol Then
                                sLine = sLine & strSeparator
                            End If
                            sLine = sLine & dataGrid_Obj.Columns(col).Name
                        Next
                        swFile.WriteLine(sLine)
                        ' cella per cella
                        sLine = String.Empty
                        For row = 0 To rowCount - 1
                            sLine = String.Empty
                            For col = i32_FirstCol To i32_LastCol
                                If col > i32_FirstCol Then
                                    sLine = sLine & strSeparator
                                End If
                                ' DBNull cells give an empty field; every other value goes through
                                ' CType to String, and no quoting is added around the field.
                                If Not (TypeOf (dataGrid_Obj.Item(col, row).Value) Is DBNull) Then
                                    sRow = CType(dataGrid_Obj.Item(col, row).Value, String)
                                Else
                                    sRow = ""
                                End If
                                sLine = sLine & sRow
                            Next
                            swFile.WriteLine(sLine)
                        Next
                        swFile.Close()
                        ' Set only after Close succeeds, so an exception while writing leaves the
                        ' result False.
                        Export_Grid = True
                        If blnMessageOk Then
                            Dim sText As String = frmMain.MsgRetrieve("frmSavedData.ExportCsv_OK", "OK, CSV written to file")
                            MsgBox(sText & ": [" & strFileName & "]")
                        End If
                    Catch ex As Exception
                        LibErrorLogToDiskNet2.Log("Export_Grid - Grid name = [" & dataGrid_Obj.Name & "] - Error occured while writing to the file." & ex.ToString(), True)
                    Finally
                        FileClose(1)
                    End Try
                End If
            Else
                ' nessun filename
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "Export_Grid - Grid name = [" & dataGrid_Obj.Name & "] - general", True)
        End Try
    End Function

    Private Sub bt_Export_Zip_Click(sender As Object, e As EventArgs) Handles bt_Export_Zip.Click
        ' ask for confirmation
        Dim sQuestion As String = frmMain.MsgRetrieve("frmSavedData.ZipExportConfirm", "Do you want to export all data in [] ?")
        ' The text up to and including the first "[" is kept, the board name is inserted, and the
        ' rest follows, e.g. "export all data in [] ?" with board "B1" becomes "export all data in
        ' [B1] ?".
        If sQuestion.Contains("[]") Then
            Dim strPrefix As String
            Dim strSuffix As String
            Dim pos As Integer = sQuestion.IndexOf("[")
            strPrefix = sQuestion.Substring(0, pos + 1)
            strSuffix = sQuestion.Substring(pos + 1, sQuestion.Length - pos - 1)
            sQuestion = strPrefix & ListBox_Boards.Items(iSelectedBoard).ToString & strSuffix
        End If

        ' Only Yes starts the export; No leaves everything untouched.
        If MsgBox(sQuestion, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Export_Folder_Zip()
        End If
    End Sub

    Private Sub bt_Import_Zip_Click(sender As Object, e As EventArgs) Handles bt_Import_Zip.Click
        Dim sQuestion As String = frmMain.MsgRetrieve("frmSavedData.ZipImportConfirm", "Do you want to Import Folder ?")
        If MsgBox(sQuestion, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Import_Folder_Zip()
        End If
    End Sub


    ''' <summary>
    ''' Exports the folder of the board at iSelectedBoard in ListBox_Boards; the proposed file name
    ''' is the board name plus ".gz".
    ''' </summary>
    Sub Export_Folder_Zip()
        Try
            Dim dlgSaveAs As New SaveFileDialog
            Dim sFolderName As String = ListBox_Boards.Items(iSelectedBoard).ToString
            Dim strFolderName As String = IO.Path.Combine(frmMain.strPathBoardData, sFolderName)
            Dim di As New IO.DirectoryInfo(strFolderName)
            Dim sText As String = frmMain.MsgRetrieve("frmSavedData.ExportFolderSave.CompressedFile", "compressed file")
            dlgSaveAs.Filter = sText & " (*.gz)|*.gz"
            sText = frmMain.MsgRetrieve("frmSavedData.ExportFolderSave.saveFileDialog1.Title", "Save all data Folder in file GZip Format")
            dlgSaveAs.Title = sText
            dlgSaveAs.FileName = ListBox_Boards.Items(iSelectedBoard).ToString & ".gz"
            ' Cancelling the dialog ends silently with nothing written.
            If dlgSaveAs.ShowDialog() <> DialogResult.OK Then Exit Sub
            Dim bOkToSave As Boolean = False
            If dlgSaveAs.FileName <> "" Then
                ' An existing file is deleted only on Yes; No or Cancel leaves bOkToSave False and
                ' the method returns without a message.
                If IO.File.Exists(dlgSaveAs.FileName) Then
                    sText = frmMain.MsgRetrieve("frmSavedData.ExportFolderSave.FileExists", "File Already Exists. Do you want to overwrite ?")
                    If MsgBox(sText, MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                        IO.File.Delete(dlgSaveAs.FileName)
                        bOkToSave = True
                    End If
                Else
                    bOkToSave = True
                End If
                If bOkToSave Then
                    ' CompressDirectory creates the output file even when no file is added, so a
                    ' zero count still leaves a file on disk while the error message is shown.
                    Dim n32FilesCompressed As Integer = CompressDirectory(di, dlgSaveAs.FileName)
                    If n32FilesCompressed > 0 Then
                        sText = frmMain.MsgRetrieve("frmSavedData.ExportFolder.ExportOK", "Ok, n. [] Files exported from Folder")
                        ' Same "[]" substitution as the confirmation, here with the file count,
                        ' and the folder name is appended in brackets.
                        If sText.Contains("[]") Then
                            Dim strPrefix As String
                            Dim strSuffix As String
                            Dim pos As Integer = sText.IndexOf("[")
                            strPrefix = sText.Substring(0, pos + 1)
                            strSuffix = sText.Substring(pos + 1, sText.Length - pos - 1)
                            sText = strPrefix & n32FilesCompressed.ToString & strSuffix
                        End If
                        MsgBox(sText & " [" & sFolderName & "]")
                    Else
                        sText = frmMain.MsgRetrieve("frmSavedData.ExportFolder.NoFilesCompressed", "No Files are exported. Export Error !")
                        MsgBox(sText, MsgBoxStyle.Exclamation)
                    End If
                End If
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "Export_Folder_Zip", True)
        End Try
    End Sub

    ''' <summary>
    ''' Import flow: pick a .gz file, confirm or edit the target folder name, validate it,
    ''' optionally replace an existing folder, unpack, then reload the board list and load the
    ''' imported board.
    ''' </summary>
    Sub Import_Folder_Zip()
        Try
            Dim dlgLoad As New OpenFileDialog
            Dim sText As String = frmMain.MsgRetrieve("frmSavedData.ImportFolder.CompressedFile", "compressed file")
            dlgLoad.Filter = sText & " (*.gz)|*.gz"
            sText = frmMain.MsgRetrieve("frmSavedData.ImportFolder.loadFileDialog1.Title", "Import data Folder from GZip format file")
            dlgLoad.Title = sText
            dlgLoad.FileName = String.Empty
            ' The dialog result is not checked; cancelling leaves FileName empty, which reaches
            ' the "no file selected" branch below.
            dlgLoad.ShowDialog()
            If dlgLoad.FileName <> "" Then
                ' The proposed folder name is the archive name without extension, e.g. "Board1.gz"
                ' gives "Board1", and the user may edit it.
                Dim sLastFolderName As String = Path.GetFileNameWithoutExtension(dlgLoad.FileName)
                Dim frmBoardName As New frmFolderName
                frmBoardName.txtFolderName.Text = sLastFolderName
                Dim sFolderName As String = String.Empty
                If frmBoardName.ShowDialog = DialogResult.OK Then
                    sFolderName = frmBoardName.txtFolderName.Text
                    If Not String.IsNullOrEmpty(sFolderName) Then
                        ' Names with invalid file-name characters or made only of dots and spaces
                        ' are refused before any folder is touched.
                        If FileOrFolderNameIsOk(sFolderName) Then
                            Dim strFolderNameCreate As String = Path.Combine(frmMain.strPathBoardData, sFolderName)
                            Dim bOkToSave As Boolean = False
                            ' An existing folder is removed recursively only on Yes, before
                            ' unpacking, so old files do not mix with imported ones; No or Cancel
                            ' ends without a message.
                            If Directory.Exists(strFolderNameCreate) Then
                                sText = frmMain.MsgRetrieve("frmSavedData.ImportFolder.FolderAlreadyExists", "Folder already Exists. Do you want to Overwrite ?")
                                If MsgBox(sText, MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                                    bOkToSave = True
                                    Directory.Delete(strFolderNameCreate, True)
                                End If
                            Else
                                bOkToSave = True
                            End If
                            If bOkToSave Then
                                ' The target folder is created by DecompressFile as entries are
                                ' written; zero means the archive had no readable entry or the
                                ' first one failed.
                                Dim n32FilesDecompressed As Integer = DecompressToDirectory(dlgLoad.FileName, strFolderNameCreate)
                                If n32FilesDecompressed = 0 Then
                                    sText = frmMain.MsgRetrieve("frmSavedData.ImportFolder.NoFilesDecompressed", "No Files in the compressed file. Import Error !")
                                    MsgBox(sText, MsgBoxStyle.Exclamation)
                                Else
                                    ' load folder
                                    Try
                                        ' get saved boards, i32 and names are stored in listbox_Boards
                                        Retrieve_Saved_Boards()
                                        ' The list is reloaded so the new folder appears; each
                                        ' item whose trimmed text equals the entered name is
                                        ' selected and passed to Load_Board.
                                        Dim n32BoardCount As Integer = ListBox_Boards.Items.Count
                                        If n32BoardCount > 0 Then
                                            For n32BoardIndex = 0 To n32BoardCount - 1
                                                Dim strBoardName As String = ListBox_Boards.Items(n32BoardIndex).ToString
                                                strBoardName = strBoardName.Trim
                                                If strBoardName = sFolderName Then
                                                    ' load board thru its name
                                                    ListBox_Boards.SelectedIndex = n32BoardIndex
                                                    Load_Board(n32BoardIndex)
                                                End If
                                            Next
                                        End If
                                    Catch ex As Exception
                                        LibErrorLogToDiskNet2.Log(ex.Message & "Export_Folder_Zip - select imported folder.", True)
                                    End Try
                                    ' The success message is shown even if selecting or loading
                                    ' the board failed, since that failure is only logged.
                                    sText = frmMain.MsgRetrieve("frmSavedData.ImportFolder.ImportOK", "Ok, n. [] Files imported in Folder")
                                    If sText.Contains("[]") Then
                                        Dim strPrefix As String
                                        Dim strSuffix As String
                                        Dim pos As Integer = sText.IndexOf("[")
                                        strPrefix = sText.Substring(0, pos + 1)
                                        strSuffix = sText.Substring(pos + 1, sText.Length - pos - 1)
                                        sText = strPrefix & n32FilesDecompressed.ToString & strSuffix
                                    End If
                                    MsgBox(sText & " [" & sFolderName & "]")
                                End If
                            End If
                        Else
                            ' folder name not valid
                            sText = frmMain.MsgRetrieve("frmSavedData.ImportFolder.FolderNameNotValid", "Folder name Not Valid (there are some character not valid). Import not possible")
                            MsgBox(sText, MsgBoxStyle.Exclamation)
                        End If
                    Else
                        ' folder name null or empty
                        sText = frmMain.MsgRetrieve("frmSavedData.ImportFolder.FolderNameIsNullorEmpty", "Folder name null or empty. Import not possible")
                        MsgBox(sText, MsgBoxStyle.Exclamation)
                    End If
                End If
            Else
                ' no file selected
                sText = frmMain.MsgRetrieve("frmSavedData.ImportFolder.NofileSelected", "No file selected. Import aborted")
                MsgBox(sText, MsgBoxStyle.Exclamation)
            End If

        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "Export_Folder_Zip", True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False for null, empty, any character that is invalid in a file name, or a name of
    ''' dots and spaces only, which names the folder itself or its parent. An exception is logged
    ''' and also gives False.
    ''' </summary>
    Public Shared Function FileOrFolderNameIsOk(strFileNameOrFolder As String) As Boolean
        ' Starts False, so an exception caught below also yields False.
        Dim bIsOk As Boolean = False
        Try
            If Not String.IsNullOrEmpty(strFileNameOrFolder) Then
                For Each invalidChar As Char In Path.GetInvalidFileNameChars()
                    If strFileNameOrFolder.Contains(invalidChar) Then
                        bIsOk = False
                        Return bIsOk
                    End If
                Next
                ' Trimming dots and spaces catches "." , ".." or " . ", which become empty and
                ' give False; "a." trims to "a" and gives True.
                bIsOk = strFileNameOrFolder.Trim("."c, " "c) <> String.Empty
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "FileOrFolderNameIsOk", True)
        End Try
        Return bIsOk
    End Function

    ''' <summary>
    ''' Only files directly inside the folder are packed, not subfolders, in the order GetFiles
    ''' returns them; the result counts only files whose CompressFile returned True.
    ''' </summary>
    Public Function CompressDirectory(directoryToCompress As DirectoryInfo, strOutFile As String) As Integer
        Dim n32FilesToCompress As Integer = 0
        Try
            ' FileMode.Create truncates an existing file, and FileShare.None keeps other handles
            ' out while writing.
            Using compressedFileStream As FileStream = New FileStream(strOutFile, FileMode.Create, FileAccess.Write, FileShare.None)
                Using zipStream As GZipStream = New GZipStream(compressedFileStream, CompressionMode.Compress)
                    For Each fileToCompress As FileInfo In directoryToCompress.GetFiles()
                        If CompressFile(directoryToCompress.FullName, fileToCompress.Name, zipStream) Then
                            n32FilesToCompress += 1
                        End If
                    Next
                End Using
            End Using
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "CompressDirectory", True)
        End Try
        ' After an exception the count reached so far is returned and the output file may hold
        ' only part of the entries.
        Return n32FilesToCompress
    End Function

    ''' <summary>
    ''' Writes one entry: a 4-byte name length in machine byte order, the name in ASCII, a 4-byte
    ''' content length, then the content; e.g. "a.txt" with 3 bytes gives 4+5+4+3 = 16 bytes before
    ''' compression.
    ''' </summary>
    Public Function CompressFile(strDir As String, strRelativePath As String, zipStream As GZipStream) As Boolean
        Dim bCompressed As Boolean = False
        Try
            ' The content is read first, so a file that cannot be read writes no part of its
            ' entry.
            Dim bytes As Byte() = File.ReadAllBytes(Path.Combine(strDir, strRelativePath))

            'Compress file name
            Dim lenString As Int32 = strRelativePath.Length
            ' The length counts characters; ASCII encoding writes one byte per character, so the
            ' prefix matches the name bytes, and characters outside ASCII are written as "?".
            zipStream.Write(BitConverter.GetBytes(lenString), 0, 4)
            Dim pathBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(strRelativePath)
            zipStream.Write(pathBytes, 0, pathBytes.Length)

            'Compress file content
            lenString = bytes.Length
            ' The content length is stored as Int32, the same width the reader expects.
            zipStream.Write(BitConverter.GetBytes(lenString), 0, 4)
            zipStream.Write(bytes, 0, bytes.Length)
            bCompressed = True
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "CompressFile", True)
        End Try
        Return bCompressed
    End Function

    ''' <summary>
    ''' Returns the number of files written; the folder is created only when the first entry is
    ''' written.
    ''' </summary>
    Public Function DecompressToDirectory(strCompressedFile As String, strDir As String) As Integer
        Dim n32FilesToDecompress As Integer = 0
        Try
            Using compressedFileStream = New FileStream(strCompressedFile, FileMode.Open, FileAccess.Read, FileShare.None)
                ' leaveOpen is True, so disposing the GZipStream leaves the file stream to the
                ' outer Using, which closes it.
                Using zipStream As GZipStream = New GZipStream(compressedFileStream, CompressionMode.Decompress, True)
                    'Decompress each file in the compressed file
                    While (DecompressFile(strDir, zipStream))
                        n32FilesToDecompress += 1
                    End While
                End Using
            End Using
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "DecompressToDirectory", True)
        End Try
        Return n32FilesToDecompress
    End Function

    ''' <summary>
    ''' Reads count bytes into the start of buffer, or fewer where the stream ends first, and
    ''' returns the number read. One Read may return fewer bytes than asked for.
    ''' </summary>
    Private Shared Function ReadFully(zipStream As GZipStream, buffer As Byte(), count As Integer) As Integer
        Dim n32Read As Integer = 0
        Dim n32Last As Integer
        Do
            n32Last = zipStream.Read(buffer, n32Read, count - n32Read)
            n32Read += n32Last
        Loop While n32Last > 0 AndAlso n32Read < count
        Return n32Read
    End Function

    ''' <summary>
    ''' Reads one entry in the layout CompressFile writes and writes it as a file under strDir;
    ''' returns True only when the file is written.
    ''' </summary>
    Public Function DecompressFile(strDir As String, ByRef zipStream As GZipStream) As Boolean
        Dim bDecompressed As Boolean = False
        Try
            'Read the file name length
            Dim bytesToDecompress = New Byte(4) {}
            Dim n32BytesRead As Integer = ReadFully(zipStream, bytesToDecompress, 4)
            ' Fewer than 4 bytes is the normal end of the archive, since entries are read back to
            ' back with no count in front.
            If n32BytesRead < 4 Then
                'Either nothing more to decompress or something is wrong so stop.
                Return bDecompressed
            End If

            'Convert read bytes to file name length
            Dim n32NameSize As Int32 = BitConverter.ToInt32(bytesToDecompress, 0)

            'Read the filename bytes and convert to string
            Dim sb As New StringBuilder
            ' The name is read one byte per character, in the count given by the prefix, matching
            ' the one-byte-per-character ASCII name the writer stores.
            For i32 As Integer = 0 To n32NameSize - 1
                zipStream.Read(bytesToDecompress, 0, 1)
                Dim c As Char = BitConverter.ToChar(bytesToDecompress, 0)
                sb.Append(c)
            Next
            Dim strRelativePath = sb.ToString()

            'Read the file content length
            ReadFully(zipStream, bytesToDecompress, 4)
            Dim n32ContentSize As Int32 = BitConverter.ToInt32(bytesToDecompress, 0)

            ' A negative content length writes nothing and returns False, which ends the loop in
            ' DecompressToDirectory. A length of zero writes an empty file.
            If n32ContentSize >= 0 Then
                ' Refill the bytes array to handle the varying file sizes
                ReDim bytesToDecompress(0 To n32ContentSize)
                ' ReDim 0 To n gives n+1 elements; only the first n are filled and written, so a
                ' zero length leaves one unused element and writes an empty file.
                ReadFully(zipStream, bytesToDecompress, n32ContentSize)

                ' Create the full path from the combined folder and filename
                Dim strBaseFull As String = Path.GetFullPath(strDir)
                If Not strBaseFull.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                    strBaseFull &= Path.DirectorySeparatorChar
                End If
                Dim strPath As String = Path.GetFullPath(IO.Path.Combine(strDir, strRelativePath))
                ' A refused name returns False, which also ends the loop in DecompressToDirectory.
                If Not strPath.StartsWith(strBaseFull, StringComparison.OrdinalIgnoreCase) Then
                    LibErrorLogToDiskNet2.Log("DecompressFile - file name outside of folder: [" & strRelativePath & "]", True)
                    Return bDecompressed
                End If

                ' Ensure the directories exist, otherwise create them
                Dim directoryPath As String = Path.GetDirectoryName(strPath)
                ' Names containing subfolder parts get those folders created before the file is
                ' opened.
                If Not Directory.Exists(directoryPath) Then
                    Directory.CreateDirectory(directoryPath)
                End If

                ' Write the content of the file to the location under the specified path
                Using newFileStream As FileStream = New FileStream(strPath, FileMode.Create, FileAccess.Write, FileShare.None)
                    newFileStream.Write(bytesToDecompress, 0, n32ContentSize)
                End Using

                bDecompressed = True
            End If
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & "DecompressFile", True)
        End Try
        Return bDecompressed
    End Function

    ''' <summary>
    ''' GZip Compress
    ''' </summary>
    Public Function CompressGZip(strInput As String, Optional encoding As Encoding = Nothing) As Byte()
        ' Two zero bytes are returned when compression fails.
        Dim compressed = {CByte(0), CByte(0)}
        Try
            ' Without an encoding argument the string is encoded as UTF-16 little-endian
            ' (Encoding.Unicode), so the decoder must use the same encoding.
            encoding = If(encoding, System.Text.Encoding.Unicode)
            Dim bytes As Byte() = encoding.GetBytes(strInput)

            Using ms = New MemoryStream()
                Using sw As GZipStream = New GZipStream(ms, System.IO.Compression.CompressionMode.Compress)
                    sw.Write(bytes, 0, bytes.Length)
                End Using
                ' ToArray runs after the GZipStream is disposed so its final block and trailer are
                ' already in the MemoryStream; ToArray still works on a closed MemoryStream.
                compressed = ms.ToArray()
            End Using
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - CompressGZip", True)
        End Try
        Return compressed
    End Function

    Private Sub bt_DeleteFolder_Click(sender As Object, e As EventArgs) Handles bt_DeleteFolder.Click
        ' ask for confirmation
        Dim sQuestion As String = frmMain.MsgRetrieve("frmSavedData.DeleteConfirm", "Do you want to delete all data in [] ?")
        ' Same "[]" substitution as the export confirmation, using the selected board name.
        If sQuestion.Contains("[]") Then
            Dim strPrefix As String
            Dim strSuffix As String
            Dim pos As Integer = sQuestion.IndexOf("[")
            strPrefix = sQuestion.Substring(0, pos + 1)
            strSuffix = sQuestion.Substring(pos + 1, sQuestion.Length - pos - 1)
            sQuestion = strPrefix & ListBox_Boards.Items(iSelectedBoard).ToString & strSuffix
        End If

        If MsgBox(sQuestion, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Delete_Selected_Folder()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected board folder and everything in it, then reloads the board list; if the
    ''' delete throws, the list is not reloaded.
    ''' </summary>
    Public Sub Delete_Selected_Folder()
        Try
            Dim sFolderName As String = ListBox_Boards.Items(iSelectedBoard).ToString
            Dim strFolderName As String = IO.Path.Combine(frmMain.strPathBoardData, sFolderName)
            Directory.Delete(strFolderName, True)
            Retrieve_Saved_Boards()
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - Delete_Selected_Folder", True)
        End Try
    End Sub


    ''' <summary>
    ''' GZip Decompress
    ''' </summary>
    Public Function DecompressGZip(bytesToDecompress As Byte()) As Byte()
        ' Two zero bytes are returned when the input is not valid GZip data or reading fails.
        Dim decompressed = {CByte(0), CByte(0)}
        Try
            Using sr As GZipStream = New GZipStream(New MemoryStream(bytesToDecompress), CompressionMode.Decompress)
                Dim buffer As Byte() = New Byte(4095) {}

                Using ms = New MemoryStream()
                    Dim read As Integer

                    Do
                        ' Reads in 4096-byte chunks until Read returns 0, writing only the bytes
                        ' actually read from each chunk.
                        read = sr.Read(buffer, 0, 4096)

                        If read > 0 Then
                            ms.Write(buffer, 0, read)
                        End If
                    Loop While Not read <= 0

                    decompressed = ms.ToArray()
                End Using
            End Using
        Catch ex As Exception
            LibErrorLogToDiskNet2.Log(ex.Message & " - DecompressGZip", True)
        End Try
        Return decompressed
    End Function

End Class
