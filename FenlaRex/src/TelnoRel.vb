' Turns database-style values into strings and back using fixed en-US formats, so the text does
' not depend on the local machine's culture. It also offers byte-to-char array helpers and an
' enumeration of numeric request and reply codes. The two conversion functions are meant to be
' used as a pair: the type of the original value has to be supplied again when parsing. Both catch
' every exception, log its message to disk and return an empty string instead of throwing.
Imports System.Globalization
Imports PrivenoErrorLoggerNet

Public Class TelnoRel

    Public Const HEADER As String = "<<"
    Public Const TRAILER As String = ">>"
    Public Const SEP As Char = "~"c

    ''' <summary>
    ''' Dispatches on the runtime type of Source. A Nothing argument fails at the first GetType call
    ''' and therefore ends in the Catch, which returns "".
    ''' </summary>
    Public Shared Function ConvertObjectToString(ByVal Source As Object) As String
        Try
            ' ritorna "" in caso di campo senza valore
            If Source.GetType Is GetType(DBNull) Then
                Return ""
            End If

            ' per i soli valori di tipo Data, in fase di Update, deve essere formattata secondo lo standard US
            ' questo è corretto per Oracle
            If Source.GetType Is GetType(DateTime) Then
                Dim cultInfo As New CultureInfo("en-US")
                ' The "G" pattern in en-US gives month/day/year followed by a 12-hour time with
                ' AM/PM, whatever culture the PC uses.
                Return DirectCast(Source, DateTime).ToString("G", cultInfo.DateTimeFormat)
            End If

            ' per  valori di tipo interi o decimali, un PC italiano li forma con la virgola decimale
            ' mentre il server si aspetta il punto
            If Source.GetType Is GetType(Decimal) Or Source.GetType Is GetType(Double) Or Source.GetType Is GetType(Single) Then
                Dim cultInfo As New CultureInfo("en-US")
                ' Double and Single values are first converted to Decimal. A value outside the
                ' Decimal range raises an exception, and the Catch turns it into "". Example:
                ' 1234.5 becomes "1234.5", not "1234,5".
                Return CDec(Source).ToString("G", cultInfo.NumberFormat)
            End If

            ' il valore Boolean lo passo come 0 oppure 1
            If Source.GetType Is GetType(Boolean) Then
                If DirectCast(Source, Boolean) Then Return "1" Else Return "0"
            End If

            If Source.GetType Is GetType(Char) Or Source.GetType Is GetType(String) Then
                Return CType(Source, String)
            End If

            ' Any type not tested above, such as Int16, Int32, Int64 or Byte, goes through a Long
            ' conversion. A type that cannot be converted to Long ends in the Catch.
            Return CType(Source, Long).ToString()
        Catch ex As Exception
            PrivenoErrorLogToDiskNet.Log(ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The first assignment sets the return value to "". If ObjType matches none of the branches,
    ''' the function falls through and returns that empty string, not Nothing.
    ''' </summary>
    Public Shared Function ConvertStringToObject(ByVal Source As String, ByVal ObjType As Type) As Object
        Try
            ' ritorna "" in caso di campo senza valore
            ConvertStringToObject = ""

            If ObjType Is GetType(DateTime) Then
                Dim cultInfo As New CultureInfo("en-US")
                Return DateTime.Parse(Source, cultInfo.DateTimeFormat)
            End If

            ' per i valori di tipo interi o decimali, vado in conversione invariata
            ' per passare il punto come separatore decimale
            If ObjType Is GetType(Decimal) Then
                Dim cultInfo As New CultureInfo("en-US")
                Return Decimal.Parse(Source, cultInfo.NumberFormat)
            End If
            If ObjType Is GetType(Double) Then
                Dim cultInfo As New CultureInfo("en-US")
                Return Double.Parse(Source, cultInfo.NumberFormat)
            End If
            If ObjType Is GetType(Single) Then
                Dim cultInfo As New CultureInfo("en-US")
                Return Single.Parse(Source, cultInfo.NumberFormat)
            End If
            If ObjType Is GetType(Int64) Then
                Dim cultInfo As New CultureInfo("en-US")
                Return Int64.Parse(Source, cultInfo.NumberFormat)
            End If
            If ObjType Is GetType(Int32) Then
                Dim cultInfo As New CultureInfo("en-US")
                Return Int32.Parse(Source, cultInfo.NumberFormat)
            End If
            If ObjType Is GetType(Int16) Then
                Dim cultInfo As New CultureInfo("en-US")
                Return Int16.Parse(Source, cultInfo.NumberFormat)
            End If

            ' per Byte
            If ObjType Is GetType(Byte) Then
                ' Unlike the branches above, this one passes no en-US format and parses with the
                ' current culture.
                Return Byte.Parse(Source)
            End If

            ' per Boolean
            If ObjType Is GetType(Boolean) Then
                ' Only the exact text "0" becomes False. Any other string, including "" and
                ' "false", becomes True, which mirrors the 0/1 output of ConvertObjectToString.
                If Source = "0" Then
                    Return False
                Else
                    Return True
                End If
            End If

            ' per Char
            If ObjType Is GetType(Char) Then
                ' Keeps only the first character. An empty Source throws an index error, which the
                ' Catch turns into "".
                Return Source.ToCharArray()(0)
            End If

            ' per String
            If ObjType Is GetType(String) Then
                Return Source
            End If
        Catch ex As Exception
            PrivenoErrorLogToDiskNet.Log(ex.Message)
            Return ""
        End Try
    End Function

    Public Shared Function ByteArrayToCharArray(ByVal ByteArray() As Byte) As Char()
        ' For an empty input the upper bound is -1, so the array is empty and the loop body never
        ' runs.
        Dim CharArr(ByteArray.Length - 1) As Char

        For i As Integer = 0 To ByteArray.GetUpperBound(0)
            ' Chr maps codes 0 to 127 as ASCII. Codes above 127 follow the current ANSI code page,
            ' as Asc does in CharArrayToByteArray.
            CharArr(i) = Chr(ByteArray(i))
        Next
        Return CharArr
    End Function

    Public Shared Function CharArrayToByteArray(ByVal CharArray() As Char) As Byte()
        Dim ByteArr(CharArray.Length - 1) As Byte

        For i As Integer = 0 To CharArray.GetUpperBound(0)
            ' CByte throws an overflow error if Asc yields a value outside 0 to 255. This function
            ' has no Catch, so the error reaches the caller.
            ByteArr(i) = CByte(Asc(CharArray(i)))
        Next
        Return ByteArr
    End Function

End Class

''' <summary>
''' Request codes lie below 100 and reply codes from 100 upward, grouped by tens per entity. Each
''' list or read reply is its request code plus 100; for example, OP_Q_PLANT_LIST 30 pairs with
''' OP_A_PLANT_LIST 130.
''' </summary>
Public Enum OpcodeEnum As Integer
    'query
    OP_Q_STATUS = 0
    OP_Q_LOCK_LIST = 10
    OP_Q_LOCK_CREATE = 11
    OP_Q_LOCK_REMOVE = 12
    OP_Q_CONTAINER_LIST = 20
    OP_Q_CONTAINER_READ = 21
    OP_Q_CONTAINER_CREATE = 22
    OP_Q_CONTAINER_REMOVE = 23
    OP_Q_CONTAINER_MODIFY = 24
    OP_Q_CONTAINER_CLONE = 25
    OP_Q_PLANT_LIST = 30
    OP_Q_PLANT_READ = 31
    OP_Q_PLANT_CREATE = 32
    OP_Q_PLANT_REMOVE = 33
    OP_Q_PLANT_MODIFY = 34
    OP_Q_PLANT_CLONE = 35
    OP_Q_BOARD_LIST = 40
    OP_Q_BOARD_READ = 41
    OP_Q_BOARD_CREATE = 42
    OP_Q_BOARD_REMOVE = 43
    OP_Q_BOARD_MODIFY = 44
    OP_Q_BOARD_CLONE = 45
    OP_Q_PARAM_LIST = 50
    OP_Q_PARAM_MODIFY = 51
    OP_Q_MACHINE_LIST = 60
    OP_Q_MACHINE_MODIFY = 61
    OP_Q_SESSIONS_LIST = 70
    OP_Q_SESSIONS_CREATE = 71
    OP_Q_SESSIONS_ADDCAUSE = 72
    OP_Q_SESSIONS_REMOVE = 73
    OP_Q_SESSIONS_MODIFY = 74
    OP_Q_EVENTS_LIST = 80
    OP_Q_TRENDS_LIST = 81
    OP_Q_EVENTS_CREATE = 82
    OP_Q_TRENDS_CREATE = 83
    OP_Q_EVENTS_TRENDS_CLOSE = 84
    OP_Q_PC_LIST = 90
    OP_Q_PC_REMOVE = 91
    'answer
    OP_A_TRUE = 100
    OP_A_FALSE = 101
    OP_A_LOCKED = 102
    OP_A_NOTLOCKED = 103
    OP_A_LOCK_LIST = 110
    OP_A_CONTAINER_LIST = 120
    OP_A_CONTAINER_READ = 121
    OP_A_PLANT_LIST = 130
    OP_A_PLANT_READ = 131
    OP_A_BOARD_LIST = 140
    OP_A_BOARD_READ = 141
    OP_A_PARAM_LIST = 150
    OP_A_MACHINE_LIST = 160
    OP_A_SESSIONS_LIST = 170
    OP_A_SESSIONS_READ = 171
    OP_A_EVENTS_LIST = 180
    OP_A_TRENDS_LIST = 181
    OP_A_PC_LIST = 190
End Enum
