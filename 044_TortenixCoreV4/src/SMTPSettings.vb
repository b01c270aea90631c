Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Tortenix.Connector

''' <summary>
''' The user's mail settings: either the Tortenix mail router, with a reply-to address, or an own
''' SMTP server with its credentials. They are kept in the user's settings folder; the password is
''' held scrambled and read back with getPlainTextPassword.
''' </summary>
<Serializable()> _
Public Class SMTPSettings
    Private m_SMTPServer As String = ""
    Private m_SMTPPortNo As Integer = 25
    Private m_SMTPUsername As String = ""
    Private m_SMTPPassword As String = ""
    Private m_SMTPDomainName As String = ""
    Private m_SMTPUserEmail As String = ""
    Private m_SMTPEnableSSl As Boolean = False
    Private m_UseTortenixMailRouter As Boolean = False

    Private Const SettingsFileName As String = "SMTPSettings.dat"

    Public Property SMTPServer() As String
        Get
            Return m_SMTPServer
        End Get
        Set(ByVal value As String)
            m_SMTPServer = value
        End Set
    End Property
    Public Property SMTPPortNo() As Integer
        Get
            Return m_SMTPPortNo
        End Get
        Set(ByVal value As Integer)
            m_SMTPPortNo = value
        End Set
    End Property
    Public Property SMTPUsername() As String
        Get
            Return m_SMTPUsername
        End Get
        Set(ByVal value As String)
            m_SMTPUsername = value
        End Set
    End Property
    Public Property SMTPPassword() As String
        Get
            Return m_SMTPPassword
        End Get
        Set(ByVal value As String)
            m_SMTPPassword = ConnectionSettings.SimpleCrypt(value)
        End Set
    End Property
    Public Property SMTPDomainName() As String
        Get
            Return m_SMTPDomainName
        End Get
        Set(ByVal value As String)
            m_SMTPDomainName = value
        End Set
    End Property
    Public Property SMTPUserEmail() As String
        Get
            Return m_SMTPUserEmail
        End Get
        Set(ByVal value As String)
            m_SMTPUserEmail = value
        End Set
    End Property
    Public Property SMTPEnableSSl() As Boolean
        Get
            Return m_SMTPEnableSSl
        End Get
        Set(ByVal value As Boolean)
            m_SMTPEnableSSl = value
        End Set
    End Property
    Public Property UseTortenixMailRouter() As Boolean
        Get
            Return m_UseTortenixMailRouter
        End Get
        Set(ByVal value As Boolean)
            m_UseTortenixMailRouter = value
        End Set
    End Property

    Public Function getPlainTextPassword() As String
        Return ConnectionSettings.SimpleCrypt(m_SMTPPassword)
    End Function

    ''' <summary>
    ''' Loads the saved settings. Where they give no way to send (no server and no router) or no
    ''' sender address, the settings dialog is shown; the result tells whether usable settings
    ''' were confirmed there. The dialog edits curSMTPSettings, so callers set it to this instance
    ''' first.
    ''' </summary>
    Public Function GetSettings() As Boolean
        LoadSettings()
        If (SMTPServer = "" And UseTortenixMailRouter = False) OrElse SMTPUserEmail = "" Then
            Using frm As New frmSMTPSettings
                Return frm.ShowDialog() = DialogResult.OK
            End Using
        End If
        Return True
    End Function

    ''' <summary>
    ''' Loads the saved settings as they are, without asking for missing ones.
    ''' </summary>
    Public Sub GetSettingsNoValidation()
        LoadSettings()
    End Sub

    ''' <summary>
    ''' Writes the settings to the user's settings folder.
    ''' </summary>
    Public Sub SaveSettings()
        Using fs As New FileStream(SettingsFile(), FileMode.Create, FileAccess.Write)
            Dim bf As New BinaryFormatter
            bf.Serialize(fs, Me)
        End Using
    End Sub

    ''' <summary>
    ''' Reads the saved settings into this instance; with no saved file the defaults stay.
    ''' </summary>
    Private Sub LoadSettings()
        Dim FileName As String = SettingsFile()
        If Not File.Exists(FileName) Then Exit Sub
        Dim Saved As SMTPSettings
        Using fs As New FileStream(FileName, FileMode.Open, FileAccess.Read)
            Dim bf As New BinaryFormatter
            Saved = CType(bf.Deserialize(fs), SMTPSettings)
        End Using
        m_SMTPServer = Saved.m_SMTPServer
        m_SMTPPortNo = Saved.m_SMTPPortNo
        m_SMTPUsername = Saved.m_SMTPUsername
        m_SMTPPassword = Saved.m_SMTPPassword
        m_SMTPDomainName = Saved.m_SMTPDomainName
        m_SMTPUserEmail = Saved.m_SMTPUserEmail
        m_SMTPEnableSSl = Saved.m_SMTPEnableSSl
        m_UseTortenixMailRouter = Saved.m_UseTortenixMailRouter
    End Sub

    Private Shared Function SettingsFile() As String
        Return Path.Combine(TortenixUserSettings.GetUserSettingsDirectory(), SettingsFileName)
    End Function
End Class
