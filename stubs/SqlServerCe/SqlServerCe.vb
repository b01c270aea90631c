' Stand-in for SQL Server Compact's ADO.NET provider (System.Data.SqlServerCe), which can't be had:
' connection, command, parameters, reader, engine and the updatable result set of a table, running the
' statements on a local SQLite database file. Values of uniqueidentifier columns come back as Guid.

Imports Microsoft.Data.Sqlite

Namespace System.Data.SqlServerCe

    <Flags>
    Public Enum ResultSetOptions
        None = 0
        Updatable = 1
        Scrollable = 2
        Sensitive = 4
        Insensitive = 8
    End Enum

    Friend Module SqlCeShared
        ''' <summary>The file a "Data Source=..." connection string names.</summary>
        Friend Function DataSourceOf(connectionString As String) As String
            For Each part In If(connectionString, "").Split(";"c)
                Dim kv = part.Split(New Char() {"="c}, 2)
                If kv.Length = 2 AndAlso kv(0).Trim().Replace(" ", "").Equals("DataSource", StringComparison.OrdinalIgnoreCase) Then
                    Return kv(1).Trim().Trim(""""c)
                End If
            Next
            Return ""
        End Function
        Friend Function SqliteConnectionString(connectionString As String) As String
            Return New SqliteConnectionStringBuilder() With {.DataSource = DataSourceOf(connectionString)}.ToString()
        End Function
        ''' <summary>A Guid stored as 16 bytes in a uniqueidentifier column comes back as a Guid.</summary>
        Friend Function FromStore(value As Object, declaredType As String) As Object
            If TypeOf value Is Byte() AndAlso CType(value, Byte()).Length = 16 AndAlso
                String.Equals(declaredType, "uniqueidentifier", StringComparison.OrdinalIgnoreCase) Then
                Return New Guid(CType(value, Byte()))
            End If
            If TypeOf value Is String AndAlso String.Equals(declaredType, "datetime", StringComparison.OrdinalIgnoreCase) Then
                Dim d As Date
                If Date.TryParse(CStr(value), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
            End If
            Return value
        End Function
        Friend Function ToStore(value As Object) As Object
            If value Is Nothing Then Return DBNull.Value
            If TypeOf value Is Guid Then Return CType(value, Guid).ToByteArray()
            Return value
        End Function
    End Module

    ''' <summary>Makes the database file.</summary>
    Public Class SqlCeEngine
        Implements IDisposable
        Public Sub New()
        End Sub
        Public Sub New(connectionString As String)
            Me.LocalConnectionString = connectionString
        End Sub
        Public Property LocalConnectionString As String
        ''' <summary>Creates an empty database file; fails when the file already exists.</summary>
        Public Sub CreateDatabase()
            Dim path = DataSourceOf(LocalConnectionString)
            If IO.File.Exists(path) Then Throw New SqlCeException("The database file already exists: " & path)
            Using cnn As New SqliteConnection(SqliteConnectionString(LocalConnectionString))
                cnn.Open()
            End Using
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeException
        Inherits Data.Common.DbException
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public Class SqlCeConnection
        Implements IDisposable
        Friend ReadOnly Inner As SqliteConnection
        Public Sub New()
            Inner = New SqliteConnection()
        End Sub
        Public Sub New(connectionString As String)
            Me.New()
            Me.ConnectionString = connectionString
        End Sub
        Private m_ConnectionString As String
        Public Property ConnectionString As String
            Get
                Return m_ConnectionString
            End Get
            Set(value As String)
                m_ConnectionString = value
                Inner.ConnectionString = SqliteConnectionString(value)
            End Set
        End Property
        Public ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property
        Public Sub Open()
            Inner.Open()
        End Sub
        Public Sub Close()
            Inner.Close()
        End Sub
        Public Function CreateCommand() As SqlCeCommand
            Return New SqlCeCommand() With {.Connection = Me}
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class SqlCeParameter
        Public Sub New(name As String, type As SqlDbType, size As Integer)
            ParameterName = name
            SqlDbType = type
            Me.Size = size
        End Sub
        Public Property ParameterName As String
        Public Property SqlDbType As SqlDbType
        Public Property Size As Integer
        Public Property Value As Object
    End Class

    Public Class SqlCeParameterCollection
        Inherits Global.System.Collections.ObjectModel.Collection(Of SqlCeParameter)
        Public Overloads Function Add(name As String, type As SqlDbType) As SqlCeParameter
            Return Add(name, type, 0)
        End Function
        Public Overloads Function Add(name As String, type As SqlDbType, size As Integer) As SqlCeParameter
            Dim p As New SqlCeParameter(name, type, size)
            Add(p)
            Return p
        End Function
        Public Overloads Function Add(name As String, value As Object) As SqlCeParameter
            Return AddWithValue(name, value)
        End Function
        Public Function AddWithValue(name As String, value As Object) As SqlCeParameter
            Dim p As New SqlCeParameter(name, SqlDbType.Variant, 0) With {.Value = value}
            Add(p)
            Return p
        End Function
        Default Public Overloads ReadOnly Property Item(name As String) As SqlCeParameter
            Get
                Return Me.First(Function(p) String.Equals(p.ParameterName, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class SqlCeCommand
        Implements IDisposable
        Public Sub New()
        End Sub
        Public Sub New(commandText As String)
            Me.CommandText = commandText
        End Sub
        Public Sub New(commandText As String, connection As SqlCeConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub
        Public Property CommandText As String
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Connection As SqlCeConnection
        Public ReadOnly Property Parameters As New SqlCeParameterCollection()

        ''' <summary>The SQLite command for this text and these parameters (a TableDirect command reads the whole table).</summary>
        Friend Function Build() As SqliteCommand
            Dim cmd = Connection.Inner.CreateCommand()
            cmd.CommandText = If(CommandType = CommandType.TableDirect, "SELECT * FROM [" & CommandText & "]", CommandText)
            For Each p In Parameters
                cmd.Parameters.AddWithValue(p.ParameterName, ToStore(p.Value))
            Next
            Return cmd
        End Function
        ''' <summary>Nothing to compile ahead: SQLite prepares on first run.</summary>
        Public Sub Prepare()
        End Sub
        Public Function ExecuteNonQuery() As Integer
            Using cmd = Build()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
        Public Function ExecuteScalar() As Object
            Using cmd = Build()
                Return cmd.ExecuteScalar()
            End Using
        End Function
        Public Function ExecuteReader() As SqlCeDataReader
            Return New SqlCeDataReader(Build())
        End Function
        ''' <summary>The rows of a TableDirect command's table, to which new records are inserted.</summary>
        Public Function ExecuteResultSet(options As ResultSetOptions) As SqlCeResultSet
            Return New SqlCeResultSet(Connection, CommandText)
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeDataReader
        Implements IDisposable
        Private ReadOnly m_Command As SqliteCommand
        Private ReadOnly m_Reader As SqliteDataReader
        Friend Sub New(command As SqliteCommand)
            m_Command = command
            m_Reader = command.ExecuteReader()
        End Sub
        Public Function Read() As Boolean
            Return m_Reader.Read()
        End Function
        Public ReadOnly Property FieldCount As Integer
            Get
                Return m_Reader.FieldCount
            End Get
        End Property
        Public Function GetOrdinal(name As String) As Integer
            Return m_Reader.GetOrdinal(name)
        End Function
        Public Function GetName(ordinal As Integer) As String
            Return m_Reader.GetName(ordinal)
        End Function
        Public Function IsDBNull(ordinal As Integer) As Boolean
            Return m_Reader.IsDBNull(ordinal)
        End Function
        Public Function GetValue(ordinal As Integer) As Object
            Return FromStore(m_Reader.GetValue(ordinal), m_Reader.GetDataTypeName(ordinal))
        End Function
        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(m_Reader.GetOrdinal(name))
            End Get
        End Property
        Default Public ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property
        Public Sub Close()
            m_Reader.Close()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            m_Reader.Dispose()
            m_Command.Dispose()
        End Sub
    End Class

    ''' <summary>A new row of a table, its values set by column ordinal.</summary>
    Public Class SqlCeUpdatableRecord
        Friend ReadOnly Values As Object()
        Friend Sub New(fieldCount As Integer)
            Values = New Object(fieldCount - 1) {}
        End Sub
        Public ReadOnly Property FieldCount As Integer
            Get
                Return Values.Length
            End Get
        End Property
        Public Sub SetValue(ordinal As Integer, value As Object)
            Values(ordinal) = value
        End Sub
        Public Sub SetString(ordinal As Integer, value As String)
            Values(ordinal) = value
        End Sub
        Public Sub SetGuid(ordinal As Integer, value As Guid)
            Values(ordinal) = value
        End Sub
        Public Sub SetDateTime(ordinal As Integer, value As Date)
            Values(ordinal) = value
        End Sub
        Public Sub SetInt32(ordinal As Integer, value As Integer)
            Values(ordinal) = value
        End Sub
        Public Sub SetInt(ordinal As Integer, value As Integer)
            Values(ordinal) = value
        End Sub
        Public Sub SetSqlInt32(ordinal As Integer, value As Object)
            Values(ordinal) = value
        End Sub
        Public Sub SetDecimal(ordinal As Integer, value As Decimal)
            Values(ordinal) = value
        End Sub
        Public Sub SetBoolean(ordinal As Integer, value As Boolean)
            Values(ordinal) = value
        End Sub
    End Class

    ''' <summary>A table opened directly: CreateRecord gives a row of its columns, Insert adds it.</summary>
    Public Class SqlCeResultSet
        Implements IDisposable
        Private ReadOnly m_Connection As SqlCeConnection
        Private ReadOnly m_Table As String
        Private ReadOnly m_Columns As New List(Of String)
        Friend Sub New(connection As SqlCeConnection, table As String)
            m_Connection = connection
            m_Table = table
            Using cmd = connection.Inner.CreateCommand()
                cmd.CommandText = "PRAGMA table_info([" & table & "])"
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        m_Columns.Add(r.GetString(1))
                    End While
                End Using
            End Using
            If m_Columns.Count = 0 Then Throw New SqlCeException("The table does not exist: " & table)
        End Sub
        Public Function CreateRecord() As SqlCeUpdatableRecord
            Return New SqlCeUpdatableRecord(m_Columns.Count)
        End Function
        Public Sub Insert(record As SqlCeUpdatableRecord)
            Using cmd = m_Connection.Inner.CreateCommand()
                Dim names = m_Columns.Select(Function(c) "[" & c & "]")
                Dim params = Enumerable.Range(0, m_Columns.Count).Select(Function(i) "@p" & i)
                cmd.CommandText = String.Format("INSERT INTO [{0}] ({1}) VALUES ({2})", m_Table, String.Join(",", names), String.Join(",", params))
                For i = 0 To m_Columns.Count - 1
                    cmd.Parameters.AddWithValue("@p" & i, ToStore(record.Values(i)))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace

Namespace Microsoft.SqlServerCe.Client

    ''' <summary>The device's engine: the same as the desktop one, on the file the connection string names.</summary>
    Public Class SqlCeEngine
        Inherits Global.System.Data.SqlServerCe.SqlCeEngine
        Public Sub New(connectionString As String)
            MyBase.New(connectionString)
        End Sub
    End Class

    Public Class SqlCeConnection
        Inherits Global.System.Data.SqlServerCe.SqlCeConnection
        Public Sub New()
        End Sub
        Public Sub New(connectionString As String)
            MyBase.New(connectionString)
        End Sub
    End Class

    Public Class SqlCeCommand
        Inherits Global.System.Data.SqlServerCe.SqlCeCommand
        Public Sub New()
        End Sub
        Public Sub New(commandText As String)
            MyBase.New(commandText)
        End Sub
        Public Sub New(commandText As String, connection As Global.System.Data.SqlServerCe.SqlCeConnection)
            MyBase.New(commandText, connection)
        End Sub
        Public Shadows Function ExecuteReader() As SqlCeDataReader
            Return New SqlCeDataReader(Build())
        End Function
    End Class

    Public Class SqlCeDataReader
        Inherits Global.System.Data.SqlServerCe.SqlCeDataReader
        Friend Sub New(command As Global.Microsoft.Data.Sqlite.SqliteCommand)
            MyBase.New(command)
        End Sub
    End Class

End Namespace
