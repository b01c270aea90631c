''' <summary>
''' The connections file (Tortenix.config): a Database row for each database the user has set up,
''' read and written as XML by mdlShare. Every column is text, as in the file.
''' </summary>
Public Class dsConfigFile
    Inherits DataSet

    Public Sub New()
        MyBase.New("dsConfigFile")
        Me.Tables.Add(New DatabaseDataTable)
    End Sub

    Public ReadOnly Property Database As DatabaseDataTable
        Get
            Return CType(Me.Tables("Database"), DatabaseDataTable)
        End Get
    End Property

    Public Class DatabaseDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("Database")
            For Each ColumnName As String In {"Description", "TortenixCustomerNo", "TortenixPassword", "TortenixEncryptedPassword", "TortenixConnectionID", "IsCloudDatabase", "ServerName", "DatabaseName", "LoginID", "Password", "EncryptedPassword", "ManagerServer"}
                Me.Columns.Add(ColumnName, GetType(String))
            Next
        End Sub

        Public Function NewDatabaseRow() As DatabaseRow
            Return CType(Me.NewRow(), DatabaseRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New DatabaseRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(DatabaseRow)
        End Function

    End Class

    Public Class DatabaseRow
        Inherits DataRow

        Friend Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Description As String
            Get
                Return CStr(Me("Description"))
            End Get
            Set(value As String)
                Me("Description") = value
            End Set
        End Property

        Public Function IsDescriptionNull() As Boolean
            Return IsNull("Description")
        End Function

        Public Property TortenixCustomerNo As String
            Get
                Return CStr(Me("TortenixCustomerNo"))
            End Get
            Set(value As String)
                Me("TortenixCustomerNo") = value
            End Set
        End Property

        Public Function IsTortenixCustomerNoNull() As Boolean
            Return IsNull("TortenixCustomerNo")
        End Function

        Public Property TortenixPassword As String
            Get
                Return CStr(Me("TortenixPassword"))
            End Get
            Set(value As String)
                Me("TortenixPassword") = value
            End Set
        End Property

        Public Function IsTortenixPasswordNull() As Boolean
            Return IsNull("TortenixPassword")
        End Function

        Public Property TortenixEncryptedPassword As String
            Get
                Return CStr(Me("TortenixEncryptedPassword"))
            End Get
            Set(value As String)
                Me("TortenixEncryptedPassword") = value
            End Set
        End Property

        Public Function IsTortenixEncryptedPasswordNull() As Boolean
            Return IsNull("TortenixEncryptedPassword")
        End Function

        Public Property TortenixConnectionID As String
            Get
                Return CStr(Me("TortenixConnectionID"))
            End Get
            Set(value As String)
                Me("TortenixConnectionID") = value
            End Set
        End Property

        Public Function IsTortenixConnectionIDNull() As Boolean
            Return IsNull("TortenixConnectionID")
        End Function

        Public Property IsCloudDatabase As String
            Get
                Return CStr(Me("IsCloudDatabase"))
            End Get
            Set(value As String)
                Me("IsCloudDatabase") = value
            End Set
        End Property

        Public Function IsIsCloudDatabaseNull() As Boolean
            Return IsNull("IsCloudDatabase")
        End Function

        Public Property ServerName As String
            Get
                Return CStr(Me("ServerName"))
            End Get
            Set(value As String)
                Me("ServerName") = value
            End Set
        End Property

        Public Function IsServerNameNull() As Boolean
            Return IsNull("ServerName")
        End Function

        Public Property DatabaseName As String
            Get
                Return CStr(Me("DatabaseName"))
            End Get
            Set(value As String)
                Me("DatabaseName") = value
            End Set
        End Property

        Public Function IsDatabaseNameNull() As Boolean
            Return IsNull("DatabaseName")
        End Function

        Public Property LoginID As String
            Get
                Return CStr(Me("LoginID"))
            End Get
            Set(value As String)
                Me("LoginID") = value
            End Set
        End Property

        Public Function IsLoginIDNull() As Boolean
            Return IsNull("LoginID")
        End Function

        Public Property Password As String
            Get
                Return CStr(Me("Password"))
            End Get
            Set(value As String)
                Me("Password") = value
            End Set
        End Property

        Public Function IsPasswordNull() As Boolean
            Return IsNull("Password")
        End Function

        Public Property EncryptedPassword As String
            Get
                Return CStr(Me("EncryptedPassword"))
            End Get
            Set(value As String)
                Me("EncryptedPassword") = value
            End Set
        End Property

        Public Function IsEncryptedPasswordNull() As Boolean
            Return IsNull("EncryptedPassword")
        End Function

        Public Property ManagerServer As String
            Get
                Return CStr(Me("ManagerServer"))
            End Get
            Set(value As String)
                Me("ManagerServer") = value
            End Set
        End Property

        Public Function IsManagerServerNull() As Boolean
            Return IsNull("ManagerServer")
        End Function

    End Class

End Class
