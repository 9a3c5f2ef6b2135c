Imports System.ComponentModel
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' The program's settings. They are loaded when the program starts and kept in the registry
''' (HKEY_CURRENT_USER\Software\WhatsGoingOnInMyPC), one value per setting.
''' </summary>
Module AppSettings

    Public Enum FilesPathSettings
        AppFolder = 0
        MyDocuments = 1
    End Enum

    ''' <summary>
    ''' What one kind of event does: whether it is shown, the names it ignores, its sound and its
    ''' mail.
    ''' </summary>
    Public Class EventSettings
        Public Enabled As Boolean = True
        Public Exclude As String = ""
        Public Sound As String = ""
        Public SoundEnabled As Boolean = False
        Public MailEnabled As Boolean = False
        Public MailServer As String = ""
        Public MailFrom As String = ""
        Public MailTo As String = ""
        Public MailSubject As String = ""

        Public Function Clone() As EventSettings
            Return CType(MemberwiseClone(), EventSettings)
        End Function
    End Class

    Public EvntProcessStart As New EventSettings
    Public EvntProcessExit As New EventSettings
    Public EvntServiceState As New EventSettings
    Public EvntShareOpen As New EventSettings
    Public EvntShareClose As New EventSettings
    Public EvntNetworkOpen As New EventSettings
    Public EvntNetworkClose As New EventSettings
    Public EvntLowMemory As New EventSettings

    Public EvntMemoryLimit As Integer = 64
    Public EvntWindowDisappear As Integer = 10
    Public EvntWindowInitialOpacity As Integer = 90
    Public Eventsfont As Font = New Font("Tahoma", 8.25!)
    Public Eventsforecolor As Color = Color.Black
    Public Eventsbkcolor As Color = Color.LightYellow
    Public EventsWindowXLocation As Integer = 420
    Public EventsWindowYLocation As Integer = 240
    Public EventsWindowWidth As Integer = 340
    Public EventsWindowHeight As Integer = 160

    Public CheckResponding As Boolean = False
    Public ResolveDNS As Boolean = False
    Public ShowSnapshot As Boolean = False
    Public MusicPlayerDeleteFiles As Boolean = False
    Public DateTimeFormat As String = ""
    Public FilesPath As FilesPathSettings = FilesPathSettings.AppFolder

    Friend KeyPath As String = "Software\WhatsGoingOnInMyPC"

    Friend Sub Load()
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(KeyPath)
            If key IsNot Nothing Then Walk(key, False)
        End Using
    End Sub

    Friend Sub Save()
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(KeyPath)
            Walk(key, True)
        End Using
    End Sub

    ''' <summary>
    ''' Writes or reads every public setting under its own name, and each event setting as
    ''' "EvntKind.Member", as text from the setting type's converter.
    ''' </summary>
    Private Sub Walk(ByVal key As RegistryKey, ByVal save As Boolean)
        For Each f As FieldInfo In GetType(AppSettings).GetFields(BindingFlags.Public Or BindingFlags.Static)
            If f.FieldType Is GetType(EventSettings) Then
                For Each m As FieldInfo In GetType(EventSettings).GetFields()
                    Keep(key, save, f.Name & "." & m.Name, m, f.GetValue(Nothing))
                Next
            Else
                Keep(key, save, f.Name, f, Nothing)
            End If
        Next
    End Sub

    Private Sub Keep(ByVal key As RegistryKey, ByVal save As Boolean, ByVal name As String, ByVal f As FieldInfo, ByVal owner As Object)
        Dim conv As TypeConverter = TypeDescriptor.GetConverter(f.FieldType)
        If save Then
            key.SetValue(name, conv.ConvertToInvariantString(f.GetValue(owner)))
        ElseIf key.GetValue(name) IsNot Nothing Then
            f.SetValue(owner, conv.ConvertFromInvariantString(CStr(key.GetValue(name))))
        End If
    End Sub

End Module
