' Partial declaration of the main form that holds its controls, shared fields and constants, with
' no methods of its own. The WithEvents controls are grid columns for generator and engine
' readings, download pictures, pretrigger text boxes and update menu and status items, so handlers
' elsewhere in the class can bind to them with Handles clauses. Public path and identification
' fields are open to other code, while private flags, counters and the Modbus opcode and status
' fields hold the state of serial Modbus RTU and Modbus TCP exchanges. Constants fix value limits,
' file field positions, language names, file names and automatic update settings.
Imports clsLanguages
Imports System.IO.Ports
Imports LibTcpNet
Imports LibErrorLoggerNet2
Imports clsCheckForUpdates
Imports clsXmlSettings

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents on each column lets methods with a Handles clause attach to its events without
    ''' wiring them at run time.
    ''' </summary>
    Friend WithEvents AE_Col_G_Hz As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_L1_A As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_L2_A As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_L3_A As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_ActPow As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_ReaPow As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_AppPow As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_PowFact As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_LoadType As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_BattV As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_OilPress As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_CoolTemp As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_FuelLev As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_EngSpeed As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_Aux_A As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_ActPowBB As DataGridViewTextBoxColumn
    Friend WithEvents AE_Col_G_ReaPowBB As DataGridViewTextBoxColumn
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents LicenseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Pic_Download_PC As PictureBox
    Friend WithEvents Pic_Download_Arrow As PictureBox
    Friend WithEvents Pic_Download_Board As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents txt_N_Pretrigger_DL As TextBox
    Friend WithEvents txt_N_Pretrigger_New As TextBox
    Friend WithEvents txt_N_Pretrigger As TextBox
    Friend WithEvents lblRecord_Pretrigger As Label
    Friend WithEvents ToolStripUpdatesStatus As ToolStripStatusLabel
    Friend WithEvents AutomaticUpdatesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripComboBox_AutomaticUpdatesEnable As ToolStripComboBox
    Friend WithEvents ToolStripProgressBar_WebUpdates As ToolStripProgressBar

    ''' <summary>
    ''' Public so other forms and modules can read and set these paths and the language number
    ''' directly.
    ''' </summary>
    Public strDataPath As String
    Public NumLang As Short

    Public strBoardFolder As String

    Public strBoardDirName As String
    Public strApplicationFilesPath As String
    Public strPathWhereToDownload As String
    Public strPathBoardData As String

    Public strPathBoardDef As String
    Public strBoardFirmwareCode As String

    Public byFlagDiagLev As Byte


#Region "ECB MODBUS - Serial Port Interface"
    'ECB - ModbusRTU VARIABLES
    Private Const RXBUF_MAXBYTES As Integer = 300
    '********************************************************
    'LIBRARY VARIABLES**************************************
    Private strSerialRx As String
    Private iSerialRxCnt As Integer
    Private blnExceptionReceived As Boolean
    Private blnConnectionActive As Boolean
    Public blnCommunicationCommitted As Boolean
    Private blnWaitingResponse As Boolean
    Private blnDownloading As Boolean
    Private i32LedChangeCount As Integer

    Private i32WebFileToDownload As Integer
    ''' <summary>
    ''' Integer bound of 100 for the web download file index kept in i32WebFileToDownload.
    ''' </summary>
    Private Const MAX_FILES_TO_DOWNLOAD As Integer = 100

#Region "ModbusRTU Vbes"
    Private iSerialTimeOut As Integer
    Private byModbus_Address As Byte
    ''' <summary>
    ''' Typed as EnumModbusOpcodes, so only that enum's opcodes can be stored here.
    ''' </summary>
    Private MBfunRequested As EnumModbusOpcodes
    Private blnModbusRTU As Boolean
    Private iMB_StartMessage As Integer
    Private iMB_LenMessage As Integer
#End Region 'MODBUS Variables

#End Region 'ECB - ModbusRTU VARIABLES
    Public IdentiBoard As Struct_IdentiBoard
    Private strFileIdentificationBoard As String
    Private ModbusRTU_Status As EnumModbusStatus

    Private PublicModbusTcpSock As LibModbusTCP

    Private i32RxOk As Integer
    Private i32RxEr As Integer

#Region "CONSTANTS"
    '********************************************************
    Private Const US_UNAV As Double = 65534
    ''' <summary>
    ''' 32766 and 32767 are the two highest signed 16-bit values, 32767 being Int16.MaxValue.
    ''' </summary>
    Private Const SS_UNAV_1 As Double = 32766
    Private Const SS_UNAV_2 As Double = 32767
    ''' <summary>
    ''' 32256 is &amp;H7E00 in hex, matching the name; its pair SS_UNAV_7E00_2 again uses 32767.
    ''' </summary>
    Private Const SS_UNAV_7E00_1 As Double = 32256
    Private Const SS_UNAV_7E00_2 As Double = 32767
    ''' <summary>
    ''' 2147483647 is Int32.MaxValue.
    ''' </summary>
    Private Const SL_UNAV As Double = 2147483647
    ''' <summary>
    ''' -1 cannot match an unsigned value held as a positive Double; it only matches a value read as
    ''' signed, where it means all bits set.
    ''' </summary>
    Private Const UL_UNAV As Double = -1
    Private Const SERIAL_TIMEOUT As Integer = 40
    ''' <summary>
    ''' &amp;HA001 is the bit-reversed form of polynomial &amp;H8005 used by the Modbus RTU CRC-16,
    ''' which processes bytes with right shifts.
    ''' </summary>
    Private Const CRCCONST As Integer = &HA001
#End Region

#Region "Constant"
    Private Const N_FIELDS_FILE_EVENT_DES As Integer = 12
    Private Const N_FIELDS_FILE_IDENTI_BOARD As Integer = 105

    Public Const N_FIELDS_IN_ANALOG_GRID As Integer = 21

    ''' <summary>
    ''' Zero-based positions of the key fields in an event description record.
    ''' </summary>
    Private Const KEY_EVENT_ID As Integer = 0
    Private Const KEY_ALARM_INDEX As Integer = 1
    Private Const KEY_ALARM_CODE As Integer = 2

    ''' <summary>
    ''' Seven consecutive field indexes, one per entry in NUM_LANGUAGES, in the same order as
    ''' STR_LANG_ITA through STR_LANG_GRE; index equals 6 plus the language's zero-based position,
    ''' e.g. Spanish at position 5 gives 11.
    ''' </summary>
    Private Const FIELD_LANG_ITA As Integer = 6
    Private Const FIELD_LANG_ENG As Integer = 7
    Private Const FIELD_LANG_GER As Integer = 8
    Private Const FIELD_LANG_FRE As Integer = 9
    Private Const FIELD_LANG_POR As Integer = 10
    Private Const FIELD_LANG_SPA As Integer = 11
    Private Const FIELD_LANG_GRE As Integer = 12

    'Lingue supportate
    Private Const NUM_LANGUAGES As Integer = 7
    Private Const STR_LANG_ITA As String = "Italiano"
    Private Const STR_LANG_ENG As String = "English"
    Private Const STR_LANG_GER As String = "Deutsch"
    Private Const STR_LANG_FRE As String = "Français"
    Private Const STR_LANG_POR As String = "Português"
    Private Const STR_LANG_SPA As String = "Español"
    Private Const STR_LANG_GRE As String = "ΕΛΛΗΝΙΚΑ"

    ''' <summary>
    ''' Same seven language names as above, keyed by number from 1 to 7 in place of language code.
    ''' </summary>
    Private Const STR_LANG_1 As String = "Italiano"
    Private Const STR_LANG_2 As String = "English"
    Private Const STR_LANG_3 As String = "Deutsch"
    Private Const STR_LANG_4 As String = "Français"
    Private Const STR_LANG_5 As String = "Português"
    Private Const STR_LANG_6 As String = "Español"
    Private Const STR_LANG_7 As String = "ΕΛΛΗΝΙΚΑ"

    ''' <summary>
    ''' Public constant file names, so every caller builds paths with the same names.
    ''' </summary>
    Public Const strFile_NOTES As String = "Notes.txt"
    Public Const strFile_FIRMWARE As String = "Firmware.txt"
    Public Const strFile_PLANTNAME As String = "PlantName.txt"

#End Region

    Public Const STR_FILELEVEL As String = "FileLevel"

    Private i32_NumUpdatedFiles As Integer
    Private i32_NumUpdatedPrograms As Integer
    ''' <summary>
    ''' Integer status kept beside the typed enum status on the next line.
    ''' </summary>
    Private i32_CheckUpdate_Status As Integer
    Private En_CheckUpdate_Status As clsCheckForUpdates.EnumCheckStatus
    Private i32_WebUpdate_Value As Integer
    Private bln_WebUpdate_Finished As Boolean
    Private bln_WebUpdate_DisplayUpdate As Boolean
    Private bln_WebUpdate_NewVerNotInstalled As Boolean

    Public Const FTP_USERNAME As String = "ftp-update"
    Public Const FTP_PASSWORD As String = "YOUR_FTP_PASSWORD"

    ''' <summary>
    ''' Flag read by the automatic updates combo box logic; its use is not shown in this partial
    ''' declaration.
    ''' </summary>
    Public bln_Accept_AutomaticUpdate_Change As Boolean

End Class
