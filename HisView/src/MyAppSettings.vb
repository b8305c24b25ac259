' Holds the program's persisted settings as public fields with default values, shared through the
' single instance in Glob. The settings cover device connection, language, data file names and
' update options. The shared constructor fills that instance from its settings file when the class
' is first used.
Imports System.IO
Imports clsCheckForUpdates
Imports clsLanguages
Imports clsXmlSettings

Public Class MyAppSettings
    Inherits ApplicationSettingsBase
    Public Version As String
    Public Key_DiagnosticFlag As Int16 = 0
    Public KeyIdLanguage As Int16 = EnumLanguages.LANG_ENG
    Public KeyDev1_IP As String = "192.168.1.130"
    Public KeyDev1_GatewayTcpPort As Integer = 502
    Public KeyDev1_SerialPort_COM As String = "COM1"
    Public KeyDev1_SerialPort_Baud As String = "9600"
    Public KeyDev1_SerialPort_Parity_Index As Integer = 0
    Public KeyDev1_SerialPort_NBit As String = "8"
    Public KeyDev1_SerialPort_StopBit_Index As Integer = 1
    Public KeyDev1_SerialPort_HandShake_index As Integer = 0
    Public KeyDev1_DeviceBusAddress As String = "1"
    Public KeyInterface As Int16 = 1
    Public KeyFileIdentificationBoard As String = "IdentiBoard.txt"
    Public KeyFileEvents As String = "Events.txt"
    Public KeyFileAnalogFast As String = "An_Fast.txt"
    Public KeyFileAnalogSlow As String = "An_Slow.txt"
    Public KeyFileAnalogOnEvent As String = "An_OnEve.txt"
    Public KeyFilePretrigger As String = "Pretrigger.txt"
    Public KeyFileType As Integer
    Public KeyWeb_ServerWeb As String = "updates.example"
    Public KeyWeb_HttpFilePath As String = "http://updates.example/HisView/"
    Public Key_ConfData_UpdateSite As String = "updates.example"
    Public Key_ConfData_VeldedorMode As Integer = 0
    Public Key_WebUpdates_Automatic As Boolean = True
    Public Key_ProtectionNumber As String = ""

    ' Singleton
    Public Shared Glob As New MyAppSettings

    ''' <summary>
    ''' XmlIgnore keeps this counter out of the XML settings, so it is never saved or reloaded.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public FormCount As Integer      ' serve per sapere se tutte le finestre aperte sono chiuse. FormCount++ al load, FormCount-- al closing

    Shared Sub New()
        ' Load runs only if the file exists. Otherwise, such as on first run, every field keeps
        ' its initializer default.
        If IO.File.Exists(Glob.FileName) Then Glob.Load()
    End Sub
End Class
