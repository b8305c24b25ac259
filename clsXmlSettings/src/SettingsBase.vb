Imports System.IO
Imports System.Reflection
Imports System.Xml.Serialization
Imports LibErrorLoggerNet2

''' <summary>
''' Base class for application configuration settings based on the XML format.
''' </summary>
Public MustInherit Class SettingsBase
    Implements ICloneable

#Region "Fields"

    Public Const DefaultExtension As String = ".xml"

    Private OldSettings As Object

    Private m_FileName As String
    Private m_AutoSave As Boolean

#End Region

    ''' <summary>
    ''' Initializes a new instance of the SettingsBase class.
    ''' </summary>
    Protected Sub New()
        ' Each instance subscribes here, so the handler keeps it reachable until the process
        ' ends. MemberwiseClone runs no constructor, so the snapshot copies never subscribe, and
        ' Load and HasChanges unsubscribe the temporary instances they create.
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf ProcessExit
    End Sub

    ''' <summary>
    ''' Helper method which saves the settings on process exit.
    ''' </summary>
    Private Sub ProcessExit(sender As Object, e As EventArgs)
        ' The FileName checks come first because Save(fileName) throws on a null or empty
        ' name. HasChanges, which uses reflection, only runs when a save is possible.
        If AutoSave AndAlso
           FileName IsNot Nothing AndAlso
           FileName.Length > 0 AndAlso
           HasChanges() Then

            Save()
        End If
    End Sub

    ''' <summary>
    ''' Gets or sets the name of the XML file used to store the settings.
    ''' </summary>
    <XmlIgnore()>
    Public Property FileName As String
        Get
            Return m_FileName
        End Get
        Set(value As String)
            ' Derived constructors set the path through SetFileName, which skips this check.
            ' The Service and MAC types are not listed, so their FileName can still be
            ' changed.
            If TypeOf Me Is UserSettingsBase OrElse
               TypeOf Me Is ApplicationSettingsBase Then

                Throw New NotSupportedException("FileName is readonly for Application and User settings.")
            End If
            m_FileName = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether the application configuration 
    ''' settings should be saved automatically when the process exits.
    ''' </summary>
    <XmlIgnore()>
    Public Property AutoSave As Boolean
        Get
            Return m_AutoSave
        End Get
        Set(value As Boolean)
            m_AutoSave = value
        End Set
    End Property

    ''' <summary>
    ''' Loads the application configuration settings from the default XML file.
    ''' </summary>
    Public Sub Load()
        Load(FileName)
    End Sub

    ''' <summary>
    ''' Loads the application configuration settings from the specified XML file.
    ''' </summary>
    ''' <param name="fileName">The name of the XML file containing the application settings.</param>
    Public Sub Load(fileName As String)
        ' The check sits outside the Try, so this ArgumentException reaches the caller instead
        ' of the log.
        If fileName Is Nothing OrElse fileName.Length = 0 Then
            Throw New ArgumentException("FileName can't be an " & " empty string.")
        End If

        Dim stream As FileStream = Nothing

        Try
            stream = New FileStream(fileName, FileMode.Open, FileAccess.Read)
            Load(stream)

            ' The path is assigned only when it differs. Reloading or saving to the default
            ' path therefore never reaches the read-only check in the setter.
            If Me.FileName <> fileName Then
                Me.FileName = fileName
            End If
        Catch ex As Exception
            ' A missing or unreadable file is only logged. The current values and the snapshot
            ' stay as they were.
            Dim sErrorMessage As String = ex.Message + "- clsXmlSettings - Load (FileName)."
            LibErrorLogToDiskNet2.Log(sErrorMessage, True, "")
        Finally
            If stream IsNot Nothing Then
                stream.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the application configuration settings from the given stream.
    ''' </summary>
    ''' <param name="stream">Stream pointing to a XML file containing the application settings.</param>
    Public Sub Load(stream As Stream)
        Try
            ' XmlSerializer needs a public parameterless constructor on the derived type.
            ' Deserializing runs that constructor and these base constructors again.
            Dim serializer As New XmlSerializer(Me.GetType())
            ' The values are copied into this instance rather than replacing it, so existing
            ' references to it stay valid.
            Dim loaded As SettingsBase = DirectCast(serializer.Deserialize(stream), SettingsBase)
            RemoveHandler AppDomain.CurrentDomain.ProcessExit, AddressOf loaded.ProcessExit
            CopyValues(loaded, Me)

            ' The snapshot is taken after the copy, so HasChanges returns False right after a
            ' successful load.
            ClearChanges()
        Catch ex As Exception
            Dim sErrorMessage As String = ex.Message + "- clsXmlSettings - Load (stream)."
            LibErrorLogToDiskNet2.Log(sErrorMessage, True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the application configuration settings to the default XML file.
    ''' </summary>
    Public Sub Save()
        Save(FileName)
    End Sub

    ''' <summary>
    ''' Saves the application configuration settings to the given XML file.
    ''' </summary>
    ''' <param name="fileName">The name of the XML file where the application 
    ''' settings are stored.</param>
    Public Sub Save(fileName As String)
        If fileName Is Nothing OrElse fileName.Length = 0 Then
            Throw New ArgumentException("FileName can't be an " & " empty string.")
        End If

        Dim stream As FileStream = Nothing

        Try
            ' FileMode.Create truncates an existing file before serializing.
            stream = New FileStream(fileName, FileMode.Create)
            Save(stream)

            ' For user and application settings, saving to a different path writes the file
            ' first and then throws NotSupportedException here.
            If Me.FileName <> fileName Then
                Me.FileName = fileName
            End If
        Finally
            If stream IsNot Nothing Then
                stream.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the application configuration settings to the given stream.
    ''' </summary>
    ''' <param name="stream">Stream pointing to a XML file containing the application settings.</param>
    Public Sub Save(stream As Stream)
        Dim serializer As New XmlSerializer(Me.GetType())
        serializer.Serialize(stream, Me)

        ' The snapshot is refreshed only if Serialize did not throw, so a failed save still
        ' counts as unsaved.
        ClearChanges()
    End Sub

    ''' <summary>
    ''' Restores the last saved or loaded settings if they have been changed.
    ''' </summary>
    Public Sub Refresh()
        If HasChanges() Then
            ' HasChanges has just filled OldSettings when it was Nothing. The else branch runs
            ' only when creating a default instance failed there.
            If OldSettings IsNot Nothing Then
                CopyValues(OldSettings, Me)
            Else
                CopyValues(Me.GetType().InvokeMember(
                   "", Reflection.BindingFlags.CreateInstance, Nothing,
                   Nothing, Nothing), Me)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns a value indicating whether the application settings 
    ''' have been changed and not saved yet.
    ''' </summary>
    Public Function HasChanges() As Boolean
        ' With no snapshot yet, the values are compared against a newly constructed instance,
        ' meaning the defaults.
        If OldSettings Is Nothing Then
            Try
                OldSettings = Me.GetType().InvokeMember(
                   "", Reflection.BindingFlags.CreateInstance, Nothing,
                   Nothing, Nothing)
                RemoveHandler AppDomain.CurrentDomain.ProcessExit, AddressOf DirectCast(OldSettings, SettingsBase).ProcessExit
            Catch
                ' If no instance can be created, this reports changes, so AutoSave still
                ' attempts a save.
                Return True
            End Try
        End If

        'NB: cannot use the Override Object.Equals because
        'it would shadows the DataRow(s) values

        Dim members() As MemberInfo = Me.GetType().GetMembers(Reflection.BindingFlags.Instance _
                                                  Or Reflection.BindingFlags.Public)
        Dim member As MemberInfo

        For Each member In members
            If member.MemberType = MemberTypes.Field OrElse
               member.MemberType = MemberTypes.Property Then

                'skip members marked with the XmlIgnoreAttribute
                If member.IsDefined(GetType(XmlIgnoreAttribute), True) Then
                    Continue For
                End If

                Dim value As Object = GetValue(member, Me)
                Dim oldvalue As Object = GetValue(member, OldSettings)

                ' The snapshot is a shallow copy and AreEqual uses Equals. A list or other
                ' object shared with the snapshot counts as equal even after in-place edits.
                ' Such edits are not detected and not rolled back.
                If Not AreEqual(value, oldvalue) Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Initializes the old values copy.
    ''' </summary>
    Public Sub ClearChanges()
        OldSettings = Clone()
    End Sub

    ''' <summary>
    ''' Creates a clone object.
    ''' </summary>
    ''' <returns>A clone object.</returns>
    Public Overloads Function Clone() As Object Implements System.ICloneable.Clone
        ' This is a shallow copy. Reference-type members point to the same objects as the
        ' original.
        Return MemberwiseClone()
    End Function

    ''' <summary>
    ''' Helper method to set the FileName
    ''' </summary>
    Protected Sub SetFileName(fileName As String)
        m_FileName = fileName
    End Sub

    ''' <summary>
    ''' Gets the value of a member.
    ''' </summary>
    ''' <param name="mi">Member information.</param>
    ''' <param name="obj">Object to retrieve the value from.</param>
    ''' <returns>The value of the member.</returns>
    Private Shared Function GetValue(mi As MemberInfo, obj As Object) As Object
        ' Callers pass only field or property members, so any member that is not a field is
        ' treated as a property.
        If TypeOf mi Is FieldInfo Then
            Return DirectCast(mi, FieldInfo).GetValue(obj)
        Else
            Return DirectCast(mi, PropertyInfo).GetValue(obj, Nothing)
        End If
    End Function

    ''' <summary>
    ''' Sets the value of a member.
    ''' </summary>
    ''' <param name="mi">Member information.</param>
    ''' <param name="obj">Object to set the value.</param>
    ''' <param name="value">Value of set to.</param>
    Private Shared Sub SetValue(mi As MemberInfo, obj As Object, value As Object)
        If TypeOf mi Is FieldInfo Then
            DirectCast(mi, FieldInfo).SetValue(obj, value)
        Else
            DirectCast(mi, PropertyInfo).SetValue(obj, value, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Checks the equality of two objects.
    ''' </summary>
    Private Shared Function AreEqual(value1 As Object,
                                     value2 As Object) As Boolean

        If value1 IsNot Nothing Then
            Return value1.Equals(value2)
        Else
            Return (value2 Is Nothing)
        End If
    End Function

    ''' <summary>
    ''' Copies the values from one object to another.
    ''' </summary>
    Private Shared Sub CopyValues(source As Object, dest As Object)
        ' Members are read from the source type and applied to dest, so both must be of the
        ' same type.
        Dim members() As MemberInfo = source.GetType().GetMembers(Reflection.BindingFlags.Instance _
                                                  Or Reflection.BindingFlags.Public)

        Dim member As MemberInfo
        For Each member In members
            If member.MemberType = MemberTypes.Field OrElse
               member.MemberType = MemberTypes.Property Then

                'skip members marked with the XmlIgnoreAttribute
                If member.IsDefined(GetType(XmlIgnoreAttribute), True) Then
                    Continue For
                End If
                Dim value As Object = GetValue(member, source)

                ' A setter runs only when the value actually differs, so setters with side
                ' effects are not triggered for unchanged values.
                If AreEqual(GetValue(member, dest), value) Then
                    Continue For
                End If

                SetValue(member, dest, value)
            End If
        Next

    End Sub

End Class

#Region "'User' types"

''' <summary>
''' Base class for classes that store and retrieve user settings.
''' </summary>
Public MustInherit Class UserSettingsBase
    Inherits SettingsBase

    Public Sub New()
        Dim strFolder As String = Environment.GetFolderPath(
            System.Environment.SpecialFolder.LocalApplicationData)

        ' The file is named after the program, so two programs keep their own user settings:
        ' "My.App" gives "My.App_ini.xml".
        Dim strName As String = System.Reflection.Assembly.GetEntryAssembly().GetName().Name
        strName = strName + "_ini"

        SetFileName(Path.Combine(strFolder, strName + DefaultExtension))

    End Sub

End Class

#End Region

#Region "'Application' types"

''' <summary>
''' Base class for classes that store and retrieve application settings.
''' </summary>
Public MustInherit Class ApplicationSettingsBase
    Inherits SettingsBase

    ''' <summary>
    ''' Initializes a new instance of the ApplicationSettingsBase class.
    ''' </summary>
    Public Sub New()
        ' The resulting path is
        ' CommonApplicationData\DalveRo\<ProductName>\<ProductName>_ini.xml.
        Dim strPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DalveRo")
        Dim strCompanysData As String

        Dim strApplicationName As String = System.Windows.Forms.Application.ProductName.Trim

        strCompanysData = System.IO.Path.Combine(strPath, strApplicationName)

        ' A failure to create the folder is ignored. A later Save then throws when opening the
        ' file, and a later Load only logs the error.
        Try

            If Not Directory.Exists(strCompanysData) Then
                Directory.CreateDirectory(strCompanysData)
            End If

        Catch ex As Exception

        End Try

        Dim strname As String = System.Windows.Forms.Application.ProductName.Trim
        strname = strname + "_ini"

        SetFileName(Path.Combine(strCompanysData, Path.ChangeExtension(strname, DefaultExtension)))
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the ApplicationSettingsBase class.
    ''' </summary>
    Public Sub New(strIniFileName As String)
        ' The name is stored as given. No folder is created, and an empty name makes Load and
        ' Save throw ArgumentException.
        SetFileName(strIniFileName)
    End Sub

End Class

Public MustInherit Class ServiceSettingsBase
    Inherits SettingsBase

    ''' <summary>
    ''' Initializes a new instance of the ServiceSettingsBase class.
    ''' </summary>
    Public Sub New()
        Dim strPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DalveRo")
        Dim strApplicationName As String
        Dim strCompanysData As String

        strApplicationName = System.Windows.Forms.Application.ProductName.Trim
        strCompanysData = System.IO.Path.Combine(strPath, strApplicationName)
        Try
            If Not Directory.Exists(strCompanysData) Then
                Directory.CreateDirectory(strCompanysData)
            End If
        Catch ex As Exception

        End Try
        Dim strname As String = System.Windows.Forms.Application.ProductName.Trim
        strname = strname + "_ini"
        SetFileName(Path.Combine(strCompanysData, Path.ChangeExtension(strname, DefaultExtension)))
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the ServiceSettingsBase class.
    ''' </summary>
    Public Sub New(strIniFileName As String)
        SetFileName(strIniFileName)
    End Sub


End Class

''' <summary>
''' Base class for classes that store and retrieve application settings.
''' </summary>
Public MustInherit Class MACSettingsBase
    Inherits SettingsBase

    ''' <summary>
    ''' Initializes a new instance of the MACSettingsBase class.
    ''' </summary>
    Public Sub New()

        ' The file is kept in the application's base folder, named MAC_ini.xml.
        Dim strFolder As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase

        Dim strName As String = "MAC_ini"
        SetFileName(Path.Combine(strFolder, Path.ChangeExtension(strName, DefaultExtension)))
    End Sub


    ''' <summary>
    ''' Initializes a new instance of the MACSettingsBase class.
    ''' </summary>
    Public Sub New(strIniFileName As String)
        SetFileName(strIniFileName)
    End Sub
End Class

#End Region
