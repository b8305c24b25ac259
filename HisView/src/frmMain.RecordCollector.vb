' Reads and appends tab-separated record lines in a plain text file for the form's record
' collector. Retrieve_Last_TimeStamp scans the whole file to find its last non-empty line, and
' returns that line's leading numeric field plus its third field. Save_and_Reverse_Records appends
' a batch of records in reverse array order, so the record at index 0 ends up as the file's final
' line. Both methods log exceptions and return their default result instead of throwing.
Imports System.IO
Imports System.IO.Ports
Imports System.Net.Sockets
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Record Collector"

#Region "Functions of the Record Collector"

    Public Function Retrieve_Last_TimeStamp(ByVal strCompleteFileName As String, ByRef strFieldID As String) As Long
        Retrieve_Last_TimeStamp = 0
        Try
            Dim strModel As String = vbTab
            Dim delimitator() As Char = strModel.ToCharArray()
            Dim I32TokenPosition As Integer
            Dim strFieldArray() As String = Nothing
            Dim strFromFile As System.IO.StreamReader
            Dim strCurrentRecord As String
            Dim nOfToken As Integer
            Dim strPrevRecord As String
            Dim strLast As String
            strCurrentRecord = String.Empty
            strLast = String.Empty
            strPrevRecord = String.Empty
            strFieldID = String.Empty
            If File.Exists(strCompleteFileName) = True Then
                strFromFile = New System.IO.StreamReader(strCompleteFileName)
                ' After this loop strPrevRecord holds the last non-empty line, because
                ' strCurrentRecord ends as Nothing and blank lines never overwrite strPrevRecord.
                Do
                    If strCurrentRecord.Length > 0 Then
                        strPrevRecord = strCurrentRecord
                    End If
                    strCurrentRecord = strFromFile.ReadLine()
                Loop Until strCurrentRecord Is Nothing
                strFromFile.Close()
                If strPrevRecord.Length > 0 Then
                    I32TokenPosition = strPrevRecord.IndexOf(ControlChars.Tab)
                    ' When there is no tab (-1) or the line starts with a tab (0), the result
                    ' stays 0 and strFieldID stays empty.
                    If I32TokenPosition > 0 Then
                        strLast = strPrevRecord.Substring(0, I32TokenPosition)
                        ' A non-numeric first field throws, and the method returns 0 after
                        ' logging.
                        Retrieve_Last_TimeStamp = CType(strLast, Long)
                        nOfToken = 4
                        ' The limit of four keeps any later tabs inside the last field, so
                        ' "100\tA\tID7\tx\ty" gives strFieldID "ID7". With fewer than three
                        ' fields, index 2 throws, but the timestamp already assigned is still
                        ' returned.
                        strFieldArray = strPrevRecord.Split(delimitator, nOfToken)
                        strFieldID = strFieldArray(2)
                    End If
                End If
            End If
        Catch ex As Exception
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & "- Retrieve_Last_TimeStamp - ", True, "")
        End Try
        Return Retrieve_Last_TimeStamp
    End Function

    Public Function Save_and_Reverse_Records(ByVal strCompleteFileName As String, ByRef strRecordArray() As String, ByVal i32NRecTosave As Int32) As Boolean
        Save_and_Reverse_Records = False
        Dim iIndex As Int32
        Try
            If i32NRecTosave > 0 Then
                Dim sw As System.IO.StreamWriter = File.AppendText(strCompleteFileName)
                ' With i32NRecTosave = 3 this writes elements 2, 1 and 0 in that order. The final
                ' line is therefore element 0, which Retrieve_Last_TimeStamp reads back.
                For iIndex = i32NRecTosave - 1 To 0 Step -1
                    sw.WriteLine(strRecordArray(iIndex))
                Next
                sw.Flush()
                sw.Close()
                sw = Nothing
            End If
            ' The method also returns True when i32NRecTosave <= 0 and nothing is written. It
            ' returns False only after a logged exception.
            Save_and_Reverse_Records = True
        Catch ex As Exception
            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(ex.Message & "- Save_and_Reverse_Records - ", True, "")
        End Try
        Return Save_and_Reverse_Records
    End Function

#End Region

#End Region

End Class
