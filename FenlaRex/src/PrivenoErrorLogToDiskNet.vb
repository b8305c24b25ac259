' Appends a timestamped message, followed by the current call stack, to a file in the startup
' folder named after the executable plus ".error".
Imports System.IO
Imports System.Windows.Forms

Public Class PrivenoErrorLogToDiskNet

  Shared Sub Log(ByVal Message As String)

    Dim ErrorFileName As String = _
        Path.Combine(Application.StartupPath, _
            Path.GetFileName((Application.ExecutablePath)))

    ErrorFileName &= ".error"

    Dim trace As String = System.Environment.StackTrace

    Try
      ' Cuts the trace just after the line for this method's own frame, so the logged stack starts
      ' at the caller; if that frame or a following line break is not found, the full trace is
      ' kept.
      Dim f As Integer = trace.LastIndexOf("FenlaRex.PrivenoErrorLogToDiskNet.Log")

      If f >= 0 Then
        f = trace.IndexOf(vbNewLine, f)

        If f >= 0 Then
          trace = trace.Substring(f)
        End If
      End If

    Finally

    End Try

    Dim msgBuffer As New System.Text.StringBuilder(20000)

    Dim ErrorMessage As String

    Try

      msgBuffer.Append(vbNewLine)

      msgBuffer.Append(DateTime.Now.ToShortDateString() & " ")

      msgBuffer.Append(DateTime.Now.ToLongTimeString() & " - ")

      msgBuffer.Append(Message)

      msgBuffer.Append(trace)

    Finally

      ErrorMessage = msgBuffer.ToString()

      msgBuffer = Nothing

    End Try

    ' A failed write is rethrown as ApplicationException naming the file, and the writer is closed
    ' either way.
    With File.AppendText(ErrorFileName)

      Try
        .WriteLine(ErrorMessage)
      Catch ex As Exception
        Throw New ApplicationException("Cannot write to error file '" & ErrorFileName & "'")
      Finally
        .Close()
      End Try

    End With

  End Sub

End Class
