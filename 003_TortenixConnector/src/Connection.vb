' Describes one data source the connector can open, with the settings each kind needs: a SQL
' Server database, an Access file, a delimited text file, an Excel sheet or a cloud connection.
' Every constructor first runs SetDefaults and then fills the fields for one kind, or reads them
' from the attributes of an XML element. WriteConnection writes those same attributes back, so a
' list of connections can be saved and loaded again. ConnectionString builds a provider string
' from the parts unless a string was set directly. isSame tells whether two entries point at the
' same source, and CompareTo sorts entries by name.
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Xml
Imports System.Reflection.Assembly
Imports Tortenix.Connector.My

Imports System.Data.Odbc

Public Class Connection
    Implements IComparable
    ''' <summary>
    ''' Only the six values 3 to 8 are distinct, and every other name is an alias for one of them.
    ''' So a test for AccessDatabase also matches ODBC or Label, and a test for Cloud also matches
    ''' CloudConnected and DatabaseInfoOnLinux.
    ''' </summary>
    Enum ConnectionTypeEnum
        SQLServer = 3
        AccessDatabase = 4
        DelimitedFile = 5
        Excel = 6
        Cloud = 7
        None = 8
        ' Names that the Insight designer (046) uses for the same kinds.
        SQL = SQLServer
        SQLAccessServer = SQLServer
        TortenixEnterprise = SQLServer
        DMO = SQLServer
        SQLQuery = SQLServer
        ExternalFile = SQLServer
        insightrecord = SQLServer
        insightonlinetransaction = SQLServer
        insightqueryprofile = SQLServer
        Access = AccessDatabase
        MSAccess = AccessDatabase
        MicrosoftEmbedded = AccessDatabase
        SQLCE = AccessDatabase
        ODBC = AccessDatabase
        Label = AccessDatabase
        Text = DelimitedFile
        TextFile = DelimitedFile
        FlatFile = DelimitedFile
        MkViewer = DelimitedFile
        avRecord = DelimitedFile
        ExcelFile = Excel
        SimplifiedExcel = Excel
        CoreDynamic = Excel
        Description = Excel
        avinfo = Excel
        Insight = None
        ' Names that the Dashboard (006) uses: a SQL Server connection and a cloud one.
        SQLConnected = SQLServer
        CloudConnected = Cloud
        DatabaseInfoOnLinux = Cloud
    End Enum

    Private m_ConnectionID As String
    Private m_ConnectionName As String
    Private m_ConnectionType As ConnectionTypeEnum
    Private m_FileName As String
    Private m_SQLServerName As String
    Private m_SQLDatabaseName As String
    Private m_SQLLogin As String
    ''' <summary>
    ''' Stored in plain form. For an Access file it serves as the database password.
    ''' SQLEncryptedPassword converts it on the way in and out.
    ''' </summary>
    Private m_SQLPassword As String
    Private m_SQLIntegratedSecurity As Boolean
    ''' <summary>
    ''' When this is empty, ConnectionString builds a string from the other fields instead of
    ''' returning this one.
    ''' </summary>
    Private m_ConnectionString As String
    ''' <summary>
    ''' A Byte holds 0 to 255, so a larger sheet number read from XML makes CByte throw.
    ''' </summary>
    Private m_ExcelSheet As Byte
    Private m_FirstRowContainsColumnNames As Boolean
    Private m_Delimiter As String
    Private m_TortenixCustomerNo As Integer
    Private m_TortenixPassword As String

    Public Property ConnectionID() As String
        Get
            Return m_ConnectionID
        End Get
        Set(ByVal value As String)
            m_ConnectionID = value
        End Set
    End Property
    Public Property TortenixCustomerNo() As Integer
        Get
            Return m_TortenixCustomerNo
        End Get
        Set(ByVal value As Integer)
            m_TortenixCustomerNo = value
        End Set
    End Property
    Public Property TortenixPassword() As String
        Get
            Return m_TortenixPassword
        End Get
        Set(ByVal value As String)
            m_TortenixPassword = value
        End Set
    End Property
    ''' <summary>
    ''' The field keeps plain text. This property scrambles it on read and unscrambles on write with
    ''' SimpleCrypt, which undoes itself on ordinary text. Setting the scrambled form and then
    ''' reading TortenixPassword gives back the plain password.
    ''' </summary>
    Public Property TortenixEncryptedPassword() As String
        Get
            Return ConnectionSettings.SimpleCrypt(m_TortenixPassword)
        End Get
        Set(ByVal value As String)
            m_TortenixPassword = ConnectionSettings.SimpleCrypt(value)
        End Set
    End Property
    Public Property ConnectionName() As String
        Get
            Return m_ConnectionName
        End Get
        Set(ByVal value As String)
            m_ConnectionName = value
        End Set
    End Property
    Public Property ConnectionType() As ConnectionTypeEnum
        Get
            Return m_ConnectionType
        End Get
        Set(ByVal value As ConnectionTypeEnum)
            m_ConnectionType = value
        End Set
    End Property
    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal value As String)
            m_FileName = value
        End Set
    End Property
    Public Property ExcelSheet() As Byte
        Get
            Return m_ExcelSheet
        End Get
        Set(ByVal value As Byte)
            m_ExcelSheet = value
        End Set
    End Property
    Public Property SQLServerName() As String
        Get
            Return m_SQLServerName
        End Get
        Set(ByVal value As String)
            m_SQLServerName = value
        End Set
    End Property
    Public Property SQLDatabaseName() As String
        Get
            Return m_SQLDatabaseName
        End Get
        Set(ByVal value As String)
            m_SQLDatabaseName = value
        End Set
    End Property
    Public Property SQLLogin() As String
        Get
            Return m_SQLLogin
        End Get
        Set(ByVal value As String)
            m_SQLLogin = value
        End Set
    End Property
    Public Property SQLPassword() As String
        Get
            Return m_SQLPassword
        End Get
        Set(ByVal value As String)
            m_SQLPassword = value
        End Set
    End Property
    ''' <summary>
    ''' The XML constructor reads the userencryptedpassword attribute through this setter, so
    ''' m_SQLPassword ends up holding plain text.
    ''' </summary>
    Public Property SQLEncryptedPassword() As String
        Get
            Return ConnectionSettings.SimpleCrypt(m_SQLPassword)
        End Get
        Set(ByVal value As String)
            m_SQLPassword = ConnectionSettings.SimpleCrypt(value)
        End Set
    End Property


    Public Property SQLIntegratedSecurity() As Boolean
        Get
            Return m_SQLIntegratedSecurity
        End Get
        Set(ByVal value As Boolean)
            m_SQLIntegratedSecurity = value
        End Set
    End Property
    Public Property FirstRowContainsColumnNames() As Boolean
        Get
            Return m_FirstRowContainsColumnNames
        End Get
        Set(ByVal value As Boolean)
            m_FirstRowContainsColumnNames = value
        End Set
    End Property
    Public Property Delimiter() As String
        Get
            Return m_Delimiter
        End Get
        Set(ByVal value As String)
            m_Delimiter = value
        End Set
    End Property
    ''' <summary>
    ''' A string set directly always wins. Otherwise one is built from the parts. For example, with
    ''' server "srv", database "db" and integrated security, the result is "Initial
    ''' Catalog=db;Connect Timeout=120;Data Source=srv;Integrated Security=SSPI".
    ''' </summary>
    Public Property ConnectionString() As String
        Get
            ' VB treats Nothing as equal to "", so a string that was never set also takes the
            ' build path.
            If m_ConnectionString = "" Then
                Select Case ConnectionType
                    Case ConnectionTypeEnum.SQLServer
                        If SQLIntegratedSecurity = True Then
                            Return String.Format("Initial Catalog={0};Connect Timeout=120;Data Source={1};Integrated Security=SSPI", SQLDatabaseName, SQLServerName)
                        Else
                            Return String.Format("Initial Catalog={0};Connect Timeout=120;Data Source={1};user id={2};password={3}", _
                                    SQLDatabaseName, SQLServerName, SQLLogin, SQLPassword)
                        End If
                    Case ConnectionTypeEnum.AccessDatabase
                        ' For Access files SQLPassword is the database password, and an empty one
                        ' leaves the password clause out.
                        If SQLPassword = "" Then
                            ' ToLower lets ".ACCDB" match as well. A file ending in .accdb gets
                            ' the ACE 12.0 provider, and any other name, such as a .mdb file, gets
                            ' Jet 4.0.
                            If FileName.ToLower.EndsWith(".accdb") Then
                                Return String.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Persist Security Info=False", FileName)
                            Else
                                Return String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0}", FileName)
                            End If
                        Else
                            If FileName.ToLower.EndsWith(".accdb") Then
                                Return String.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Jet OLEDB:Database Password={1}", FileName, SQLPassword)
                            Else
                                Return String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};Jet OLEDB:Database Password={1}", FileName, SQLPassword)
                            End If
                        End If
                    ' Delimited, Excel, Cloud and None types have no built form, so they give ""
                    ' unless a string was set.
                    Case Else
                        Return ""
                End Select
            Else
                Return m_ConnectionString
            End If
        End Get
        Set(ByVal value As String)
            m_ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Each constructor calls SetDefaults before anything else, so fields it doesn't touch still
    ''' hold their defaults.
    ''' </summary>
    Public Sub New()
        SetDefaults()
    End Sub
    ''' <summary>
    ''' The given string is returned as is by ConnectionString. The type is set to SQL Server
    ''' whatever provider the string names.
    ''' </summary>
    Public Sub New(ByVal ConnectionName As String, ByVal ConnectionString As String)
        SetDefaults()
        Me.ConnectionName = ConnectionName
        Me.ConnectionType = ConnectionTypeEnum.SQLServer
        Me.ConnectionString = ConnectionString
    End Sub
    Public Sub New(ByVal ConnectionName As String, ByVal ConnectionType As ConnectionTypeEnum, ByVal ConnectionString As String)
        SetDefaults()
        Me.ConnectionName = ConnectionName
        Me.ConnectionType = ConnectionType
        Me.ConnectionString = ConnectionString
    End Sub
    Public Sub New(ByVal ConnectionName As String, ByVal ConnectionType As ConnectionTypeEnum)
        SetDefaults()
        Me.ConnectionName = ConnectionName
        Me.ConnectionType = ConnectionType
    End Sub
    ''' <summary>
    ''' This overload differs from the Excel one only in the type of its last argument. A String
    ''' delimiter picks this one, and a Byte sheet number picks the next.
    ''' </summary>
    Public Sub New(ByVal ConnectionName As String, ByVal FileName As String, ByVal FirstRowContainsColumnNames As Boolean, ByVal Delimiter As String)
        SetDefaults()
        Me.ConnectionName = ConnectionName
        Me.ConnectionType = ConnectionTypeEnum.DelimitedFile
        Me.FirstRowContainsColumnNames = FirstRowContainsColumnNames
        Me.Delimiter = Delimiter
        Me.FileName = FileName
    End Sub
    Public Sub New(ByVal ConnectionName As String, ByVal FileName As String, ByVal FirstRowContainsColumnNames As Boolean, ByVal ExcelSheet As Byte)
        SetDefaults()
        Me.ConnectionName = ConnectionName
        Me.ConnectionType = ConnectionTypeEnum.Excel
        Me.FirstRowContainsColumnNames = FirstRowContainsColumnNames
        Me.ExcelSheet = ExcelSheet
        Me.FileName = FileName
    End Sub
    ''' <summary>
    ''' Login and password default to empty for use with integrated security.
    ''' </summary>
    Public Sub New(ByVal ConnectionName As String, ByVal TortenixCustomerNo As Integer, ByVal TortenixPassword As String, ByVal SQLServerName As String, ByVal SQLDatabaseName As String, ByVal IntegratedSecurity As Boolean, Optional ByVal SQLLogin As String = "", Optional ByVal SQLPassword As String = "")
        SetDefaults()
        Me.ConnectionName = ConnectionName
        Me.ConnectionType = ConnectionTypeEnum.SQLServer
        Me.TortenixCustomerNo = TortenixCustomerNo
        Me.TortenixPassword = TortenixPassword
        Me.SQLServerName = SQLServerName
        Me.SQLDatabaseName = SQLDatabaseName
        Me.SQLIntegratedSecurity = IntegratedSecurity
        Me.SQLLogin = SQLLogin
        Me.SQLPassword = SQLPassword
    End Sub
    ''' <summary>
    ''' The given id replaces the GUID that SetDefaults created.
    ''' </summary>
    Public Sub New(ByVal ConnectionName As String, ByVal TortenixCustomerNo As Integer, ByVal TortenixPassword As String, ByVal CloudConnectionID As String, ByVal SQLServerName As String)
        SetDefaults()
        Me.ConnectionName = ConnectionName
        Me.ConnectionType = ConnectionTypeEnum.Cloud
        Me.ConnectionID = CloudConnectionID
        Me.TortenixCustomerNo = TortenixCustomerNo
        Me.TortenixPassword = TortenixPassword
        Me.SQLServerName = SQLServerName
    End Sub
    ''' <summary>
    ''' Reads the attributes of the element the reader is on. Attribute names are matched without
    ''' regard to case, and unknown ones are skipped.
    ''' </summary>
    Public Sub New(ByVal Reader As XmlReader)
        SetDefaults()
        Do While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "connectionid" : Me.ConnectionID = Reader.Value
                Case "connectionname" : Me.ConnectionName = Reader.Value
                Case "connectiontype"
                    ' The four main names are matched here. Any other name, such as an alias
                    ' written by ToString, is parsed by Enum.TryParse with case ignored.
                    Select Case Reader.Value.ToLower
                        Case "accessdatabase" : Me.ConnectionType = ConnectionTypeEnum.AccessDatabase
                        Case "sqlserver" : Me.ConnectionType = ConnectionTypeEnum.SQLServer
                        Case "delimitedfile" : Me.ConnectionType = ConnectionTypeEnum.DelimitedFile
                        Case "excel" : Me.ConnectionType = ConnectionTypeEnum.Excel
                        ' ToString may write any of a kind's names (see the enum), so the others read back too.
                        Case Else : [Enum].TryParse(Reader.Value, True, Me.ConnectionType)
                    End Select
                Case "filename" : Me.FileName = Reader.Value
                ' CByte throws if the value is not a number from 0 to 255.
                Case "excelsheet" : Me.ExcelSheet = CByte(Reader.Value)
                Case "servername" : Me.SQLServerName = Reader.Value
                Case "databasename" : Me.SQLDatabaseName = Reader.Value
                Case "username" : Me.SQLLogin = Reader.Value
                Case "userpassword" : Me.SQLPassword = Reader.Value
                ' When both userpassword and userencryptedpassword are present, whichever comes
                ' later in the element wins.
                Case "userencryptedpassword" : Me.SQLEncryptedPassword = Reader.Value
                ' Only "true", in any case, gives True. Any other value gives False.
                Case "integratedsecurity" : If Reader.Value.ToLower = "true" Then Me.SQLIntegratedSecurity = True Else Me.SQLIntegratedSecurity = False
                Case "delimiter" : Me.Delimiter = Reader.Value
                ' CBool accepts the "True" and "False" that Boolean.ToString writes in
                ' WriteConnection.
                Case "firstrowcontainscolumnnames" : Me.FirstRowContainsColumnNames = CBool(Reader.Value)
            End Select
        Loop
        ' Puts the reader back on the element itself, so the caller can go on reading from there.
        Reader.MoveToElement()
    End Sub

    ''' <summary>
    ''' Delimiter and the Tortenix fields are not set here and stay Nothing until assigned.
    ''' </summary>
    Private Sub SetDefaults()
        ' A fresh GUID each time gives every new connection its own ID unless XML or the cloud
        ' constructor replaces it.
        Me.ConnectionID = System.Guid.NewGuid.ToString
        Me.ConnectionName = "New Connection"
        Me.ConnectionType = ConnectionTypeEnum.SQLServer

        Me.FileName = ""
        Me.SQLServerName = ""
        Me.SQLLogin = ""
        Me.SQLPassword = ""
        ' This default of True matters on reload, because IntegratedSecurity is written only when
        ' a server name is set.
        Me.SQLIntegratedSecurity = True
        Me.SQLDatabaseName = ""
        Me.ExcelSheet = 0
    End Sub

    ''' <summary>
    ''' Writes one Connection element. Empty values are left out, and the XML constructor then keeps
    ''' its defaults for them.
    ''' </summary>
    Public Sub WriteConnection(ByVal writer As XmlWriter)
        writer.WriteStartElement("Connection")
        writer.WriteAttributeString("ConnectionID", Me.ConnectionID)
        writer.WriteAttributeString("ConnectionName", Me.ConnectionName)
        ' For a value with several names, ToString may write an alias such as SQL instead of
        ' SQLServer. The XML constructor reads these names back through TryParse.
        writer.WriteAttributeString("ConnectionType", Me.ConnectionType.ToString)
        If Me.FileName <> "" Then writer.WriteAttributeString("FileName", Me.FileName)
        If Me.ConnectionType = ConnectionTypeEnum.Excel Then writer.WriteAttributeString("ExcelSheet", CStr(Me.ExcelSheet))
        If Me.SQLServerName <> "" Then
            writer.WriteAttributeString("ServerName", Me.SQLServerName)
            writer.WriteAttributeString("IntegratedSecurity", Me.SQLIntegratedSecurity.ToString)
        End If
        If Me.SQLDatabaseName <> "" Then writer.WriteAttributeString("DatabaseName", Me.SQLDatabaseName)

        If Me.SQLLogin <> "" Then writer.WriteAttributeString("UserName", Me.SQLLogin)
        ' Only the scrambled form goes to XML. The reader restores the plain form through
        ' SQLEncryptedPassword.
        If Me.SQLPassword <> "" Then writer.WriteAttributeString("UserEncryptedPassword", ConnectionSettings.SimpleCrypt(Me.SQLPassword))
        If Me.ConnectionType = ConnectionTypeEnum.DelimitedFile Or Me.ConnectionType = ConnectionTypeEnum.Excel Then writer.WriteAttributeString("FirstRowContainsColumnNames", Me.FirstRowContainsColumnNames.ToString)
        ' A Delimiter left as Nothing compares equal to "" here, so no attribute is written.
        If Me.Delimiter <> "" Then writer.WriteAttributeString("Delimiter", Me.Delimiter)
        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Identity depends on the kind. Access files compare by file name, delimited files also by
    ''' header flag and delimiter, Excel by header flag and sheet, and SQL Server by server and
    ''' database. The two sides must be the same kind.
    ''' </summary>
    Public Function isSame(ByVal Connection As Tortenix.Connector.Connection) As Boolean
        Select Case Me.ConnectionType
            Case ConnectionTypeEnum.AccessDatabase
                If Connection.ConnectionType = ConnectionTypeEnum.AccessDatabase Then
                    If Me.FileName = Connection.FileName Then Return True
                End If
                Return False
            Case ConnectionTypeEnum.DelimitedFile
                If Connection.ConnectionType = ConnectionTypeEnum.DelimitedFile Then
                    If Me.FileName = Connection.FileName _
                        AndAlso Me.FirstRowContainsColumnNames = Connection.FirstRowContainsColumnNames _
                        AndAlso Me.Delimiter = Connection.Delimiter Then Return True
                End If
                Return False
            Case ConnectionTypeEnum.Excel
                If Connection.ConnectionType = ConnectionTypeEnum.Excel Then
                    If Me.FileName = Connection.FileName AndAlso _
                        Me.FirstRowContainsColumnNames = Connection.FirstRowContainsColumnNames AndAlso _
                        Me.ExcelSheet = Connection.ExcelSheet Then Return True
                End If
                Return False
            Case ConnectionTypeEnum.SQLServer
                If Connection.ConnectionType = ConnectionTypeEnum.SQLServer Then
                    If Me.SQLServerName = Connection.SQLServerName AndAlso Me.SQLDatabaseName = Connection.SQLDatabaseName Then Return True
                End If
                Return False
            ' Cloud and None connections never count as the same, not even when compared with
            ' themselves.
            Case Else : Return False
        End Select
    End Function
    Public Overrides Function ToString() As String
        Return ConnectionName
    End Function
    ''' <summary>
    ''' Sorts by ConnectionName with String.CompareTo. DirectCast throws if obj is not a Connection.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Return Me.ConnectionName.CompareTo(DirectCast(obj, Tortenix.Connector.Connection).ConnectionName)
    End Function
End Class
