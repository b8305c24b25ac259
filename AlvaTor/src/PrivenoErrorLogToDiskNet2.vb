' Appends a timestamped error message, optionally followed by a trimmed call stack, to a log file
' named after the running executable under the common application data folder. A single shared Log
' method does all the work inside a shared lock, so concurrent callers in the process write one
' entry at a time. It builds the entry text first, then resolves and creates the directory, then
' appends and closes the file. Path or write failures surface as ApplicationException.
Imports System.Windows.Forms
Imports System.IO
Imports System.Text

Public Class PrivenoErrorLogToDiskNet2

    ''' <summary>
    ''' Shared lock object that serializes every Log call in the process.
    ''' </summary>
    Private Shared ErrorLogLock As New Object()

    'this has to be stateless ans SHARED (access minimal)
    Public Shared Sub Log(ByVal [Message] As String, Optional ByVal [FlagStack] As Boolean = True)
        SyncLock ErrorLogLock
            Dim sMsg, sApplicationName, sApplicationPath, sErrorFile As String
            Dim idxApp, idxLine As Integer
            Dim bufSb As Text.StringBuilder
            Dim stackTrace As String = Environment.StackTrace
            Try
                sApplicationName = Application.ProductName
                ' Cuts at the line break after this Log frame, so the trace starts at the caller's
                ' frame. If the marker is not found, the full trace is kept.
                idxApp = stackTrace.LastIndexOf(".PrivenoErrorLogToDiskNet2.Log")
                If idxApp >= 0 Then
                    idxApp = stackTrace.IndexOf(vbNewLine, idxApp)
                    If idxApp >= 0 Then
                        stackTrace = stackTrace.Substring(idxApp)
                        ' Then cuts after the last line mentioning the product name, dropping the
                        ' outer frames that come after it.
                        idxLine = stackTrace.LastIndexOf(sApplicationName)
                        If idxLine > 0 Then
                            idxLine = stackTrace.IndexOf(vbNewLine, idxLine)
                            If idxLine > 0 Then stackTrace = stackTrace.Substring(0, idxLine)
                        End If
                    End If
                End If
            Finally
            End Try
            bufSb = New StringBuilder(20000)
            Try
                ' The leading line break separates entries. A trimmed trace also begins with its
                ' own line break, so it starts below the message.
                bufSb.Append(vbNewLine)
                bufSb.Append(DateTime.Now.ToShortDateString & " ")
                bufSb.Append(DateTime.Now.ToLongTimeString & " - ")
                bufSb.Append([Message])
                If FlagStack Then bufSb.Append(stackTrace)
            Finally
                sMsg = bufSb.ToString
                bufSb = Nothing
            End Try
            sApplicationPath = String.Empty
            sErrorFile = String.Empty
            Try
                sApplicationPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
                sApplicationPath = Path.Combine(sApplicationPath, "Priveno")
                sApplicationName = Application.ProductName.Trim
                sApplicationPath = Path.Combine(sApplicationPath, sApplicationName)
                If Not (Directory.Exists(sApplicationPath)) Then
                    Directory.CreateDirectory(sApplicationPath)
                End If
                ' For example, App.exe with product "Tool" logs to
                ' CommonApplicationData\Priveno\Tool\App.exe.log.
                sErrorFile = Path.Combine(sApplicationPath, Path.GetFileName(Application.ExecutablePath))
                sErrorFile = sErrorFile & ".log"

            Catch ex As Exception
                ' Any failure while finding or creating the directory becomes an
                ' ApplicationException naming the path.
                Throw New ApplicationException("Cannot write into directory '" & sApplicationPath & "'")
            End Try
            Try
                If sErrorFile <> String.Empty Then
                    ' AppendText creates the file if it is missing, so entries accumulate across
                    ' runs.
                    Dim ReportStream As StreamWriter = File.AppendText(sErrorFile)
                    Try
                        ReportStream.WriteLine(sMsg)
                    Catch ex As Exception
                        Throw New ApplicationException("Cannot write to error file '" & sErrorFile & "'")
                    Finally
                        ' Runs before a write failure propagates, so the file handle is released
                        ' either way.
                        ReportStream.Close()
                        ReportStream = Nothing
                    End Try
                End If
            Finally
            End Try
        End SyncLock
    End Sub


End Class
