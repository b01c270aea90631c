' Contract for reading and writing a database's three-part version number and checking it against
' the version the application requires, raising progress text as it works.
Imports System.Data.SqlClient

Public Interface IDatabaseVersionControl

	Event ProgressMessage(ByVal Progress As String)

	ReadOnly Property CurDatabaseMajor() As Integer
	ReadOnly Property CurDatabaseMinor() As Integer
	ReadOnly Property CurDatabaseRevision() As Integer

	''' <summary>
	''' The Req properties hold the version the application needs, set against the Cur properties
	''' read from the database.
	''' </summary>
	ReadOnly Property ReqDatabaseMajor() As Integer
	ReadOnly Property ReqDatabaseMinor() As Integer
	ReadOnly Property ReqDatabaseRevision() As Integer

	ReadOnly Property DatabaseUpdateInstance() As Object


	''' <summary>
	''' Set and Get take the caller's connection and transaction, so the version can be read or
	''' written inside a transaction the caller already holds.
	''' </summary>
	Function SetDatabaseMajor(ByVal cn As SqlConnection, ByVal trans As SqlTransaction, ByVal DatabaseMajor As Integer) As Boolean
	Function SetDatabaseMinor(ByVal cn As SqlConnection, ByVal trans As SqlTransaction, ByVal DatabaseMinor As Integer) As Boolean
	Function SetDatabaseRevision(ByVal cn As SqlConnection, ByVal trans As SqlTransaction, ByVal DatabaseRevision As Integer) As Boolean

	Function GetDatabaseMajor(ByVal cn As SqlConnection, ByVal trans As SqlTransaction) As Integer
	Function GetDatabaseMinor(ByVal cn As SqlConnection, ByVal trans As SqlTransaction) As Integer
	Function GetDatabaseRevision(ByVal cn As SqlConnection, ByVal trans As SqlTransaction) As Integer

	Function ValidateApplicationVersion() As Boolean

End Interface
