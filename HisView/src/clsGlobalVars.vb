Imports System.Collections.Generic
#Region " Info strutture utilizzate negli algoritmi (modBoardProcessing.vb) "
''' <summary>
''' Structure fields start as False, zero or Nothing, so a new value reads as an unidentified board
''' until blnIdentified is set.
''' </summary>
Public Structure Struct_IdentiBoard 'Dati scheda
    Dim blnIdentified As Boolean    'Tipo scheda identificato (TRUE/FALSE)

    Dim iHistory_Type As EnumHistoryType    'Tipo sorgente storia
    Dim strBoardName As String      'Nome Scheda
    Dim strBoardImg As String       'Nome immagine Scheda
    Dim strFileEvents As String     'Nome file eventi Scheda
    Dim blnEveHoldingReg As Boolean 'Presenza eventi memorizzati in holding register (TRUE/FALSE)
    ''' <summary>
    ''' Short holds at most 32767, so register addresses and counts above that cannot be stored
    ''' here.
    ''' </summary>
    Dim sEveFirstReg As Short       'Primo holding register del'area eventi
    Dim sEveNRegs As Short          'Numero di holding register supportati dall'area eventi
    Dim blnAnaHoldingReg As Boolean 'Presenza analogiche memorizzati in holding register (TRUE/FALSE)
    Dim sAnaFirstReg As Short       'Primo holding register del'area analogiche
    Dim sAnaNRegs As Short          'Numero di holding register supportati dall'area analogiche
End Structure

Public Structure Struct_ColInGrid
    Dim iType As Integer        'Tipo (ICONA O TESTO)
    Dim iSpiazReg As Integer      'Indirizzo in holding register
    Dim strFormat As String     'Formato di presentazione
    Dim strUM As String         'Unita di misura
End Structure

Public Structure LogsCodeInformation
    Dim codeID As Integer
    Dim toCodeID As String
    Dim sizeByte As Integer
    Dim unitMeasure As String
    Dim scale As Integer
    Dim sign As Boolean
    Dim format As String
    Dim notValidVal As String
    Dim round As Integer
    Dim description As Integer
End Structure

Public Structure Struct_Logs
    Dim recNumber As Integer
    Dim countRecord As Integer
    Dim maxRecord As Integer
    Dim sizeRecord As Integer
    Dim fieldNumb As Integer  'Field significativi
    Dim FlagPretrigger As Integer
    ''' <summary>
    ''' Bit masks tested against FlagPretrigger: run = 1, end = 2, AWD_RES = 4, USE_FL = 128; run
    ''' and end together give 3.
    ''' </summary>
    Public Const BIT_HIST_TRIGGER_RUN As Integer = 1 << 0
    Public Const BIT_HIST_TRIGGER_END As Integer = 1 << 1
    Public Const BIT_HIST_TRIGGER_AWD_RES As Integer = 1 << 2
    Public Const BIT_HIST_TRIGGER_USE_FL As Integer = 1 << 7
    Dim logDefinition() As Short
End Structure
#End Region

''' <summary>
''' This is a Structure, so copying it copies the fields, but both copies still share the same
''' dictionaries and StreamWriter.
''' </summary>
Public Structure boardProperties
    Dim deviceBusAddress As Short
    ''' <summary>
    ''' Dictionaries are Nothing until assigned, so they must be created before use.
    ''' </summary>
    Dim historyLogs_CodeInformationList As Dictionary(Of Integer, LogsCodeInformation)
    Dim eventDescription As Dictionary(Of Integer, String)
    Dim alarmDescription As Dictionary(Of Integer, String)
    Dim logDescription As Dictionary(Of integer, string)
    Dim logStructure As Struct_Logs
    Dim offSet As Integer
    Dim logFile As System.IO.StreamWriter
    Dim lastLine As String
    Dim boardName As String
End Structure
