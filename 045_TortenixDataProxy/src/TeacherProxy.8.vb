' Runs five asynchronous lookups against the teacher table in the local SQLite database. Each one
' filters rows that are not deleted by one or two columns and returns LKTeacherModel entries.
' Every method follows the same steps: check the table with ValidateLocalTable, choose the plain
' or Master table name, add a parameterised where clause and sort order to the select text from
' LookupSQL, then map each row through ReadLookup into the reply's ModelList. Exceptions from
' running the query are caught and returned as Success = False with an ErrorContext that also
' carries the text from DocumentSQLiteCommand. The methods use
' LocalDatabase.LocalDatabaseConnection as given and neither open nor close it.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class TeacherProxy
    Inherits TortenixBaseProxy

#Region "Lookup Methods"

    ''' <summary>
    ''' Matches only rows where both the name and the ID are equal to the arguments. A row with the
    ''' right ID but a different name is not returned.
    ''' </summary>
    Public Async Function TeacherLookupByContactNameContactIDAsync(ContactName As String, ContactID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTeacherModel))
        Dim ReplyContext As New ServerModelListReplyContext(Of LKTeacherModel)
        ' Validation runs before any SQL is built. If it fails, the caller gets an empty list with
        ' the validation error, and no command is created.
        Dim ValidationReplyContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidationReplyContext.Success Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ValidationReplyContext.ErrorContext
            Return ReplyContext
        End If

        ' The table name is used only to qualify RecordDeleted, and it follows the same flag
        ' passed to LookupSQL. For example, UseMasterDatabase = True gives
        ' "tblTeacherMaster.RecordDeleted=0".
        Dim tn As String = "tblTeacher"
        If UseMasterDatabase Then
            tn = tn & "Master"
        End If

        Dim SQ As String = ""

        ' The sort text is appended directly after the filter, so it must contain its own "order
        ' by" keyword. An empty value falls back to ordering by DateStarted.
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by DateStarted"
        End If

        SQ = LookupSQL(UseMasterDatabase)
        ' The result has the form LookupSQL text + " where (...) and tblTeacher.RecordDeleted=0
        ' order by ...". Only the table name and sort order are joined in as text; the search
        ' values are sent as parameters.
        SQ &= " where (ContactName = @ContactName and ContactID = @ContactID) and " & tn & ".RecordDeleted=0 " & SortOrder
        Using clsCommand As New SqliteCommand(SQ, LocalDatabase.LocalDatabaseConnection)
            Try
                clsCommand.CommandType = CommandType.Text
                ' A Nothing name is sent as an empty string. In SQL, "=" never matches NULL, so
                ' this finds only rows whose name is stored as an empty string.
                clsCommand.Parameters.AddWithValue("@ContactName", If(ContactName, String.Empty))
                ' The Guid is compared as text in its default hyphenated form, for example
                ' "xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx". A match therefore depends on the column
                ' holding the ID in that same text format.
                clsCommand.Parameters.AddWithValue("@ContactID", ContactID.ToString())
                Using dbd As SqliteDataReader = Await clsCommand.ExecuteReaderAsync()
                    While dbd.Read
                        ' Each row becomes one model, in the order set by the sort. When no row
                        ' matches, Success keeps its initial value and the list is empty.
                        ReplyContext.ModelList.Add(ReadLookup(dbd))
                    End While
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ' The current method's signature is passed so the error context names which lookup
                ' failed.
                ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                ' The command text and parameters are attached for diagnosis. Models read before
                ' the failure stay in ModelList, so a failed reply can still hold a partial list.
                ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(clsCommand)
            End Try
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Finds rows whose PostCode equals the argument exactly, using the same steps as the contact
    ''' lookup above.
    ''' </summary>
    Public Async Function TeacherLookupByPostCodeAsync(PostCode As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTeacherModel))
        Dim ReplyContext As New ServerModelListReplyContext(Of LKTeacherModel)
        Dim ValidationReplyContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidationReplyContext.Success Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ValidationReplyContext.ErrorContext
            Return ReplyContext
        End If

        Dim tn As String = "tblTeacher"
        If UseMasterDatabase Then
            tn = tn & "Master"
        End If

        Dim SQ As String = ""

        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by DateStarted"
        End If

        SQ = LookupSQL(UseMasterDatabase)
        ' This is plain equality, so a postcode stored with different spacing or letter case does
        ' not match.
        SQ &= " where (PostCode = @PostCode) and " & tn & ".RecordDeleted=0 " & SortOrder
        Using clsCommand As New SqliteCommand(SQ, LocalDatabase.LocalDatabaseConnection)
            Try
                clsCommand.CommandType = CommandType.Text
                ' A Nothing postcode becomes an empty string, which matches only rows stored with
                ' an empty postcode.
                clsCommand.Parameters.AddWithValue("@PostCode", If(PostCode, String.Empty))
                Using dbd As SqliteDataReader = Await clsCommand.ExecuteReaderAsync()
                    While dbd.Read
                        ReplyContext.ModelList.Add(ReadLookup(dbd))
                    End While
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(clsCommand)
            End Try
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Finds live teacher rows whose PayReference equals the given text exactly; the spreadsheet
    ''' imports find a teacher by it.
    ''' </summary>
    Public Async Function TeacherLookupByPayReferenceAsync(PayReference As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTeacherModel))
        ' Follows the same validate, build, read and report sequence as the other lookups here.
        ' Only the where clause and its single parameter differ.
        Dim ReplyContext As New ServerModelListReplyContext(Of LKTeacherModel)
        Dim ValidationReplyContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidationReplyContext.Success Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ValidationReplyContext.ErrorContext
            Return ReplyContext
        End If

        Dim tn As String = "tblTeacher"
        If UseMasterDatabase Then
            tn = tn & "Master"
        End If

        Dim SQ As String = ""

        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by DateStarted"
        End If

        SQ = LookupSQL(UseMasterDatabase)
        ' PayReference is compared with "=" against the parameter, so surrounding spaces or
        ' different letter case in the stored value prevent a match.
        SQ &= " where (PayReference = @PayReference) and " & tn & ".RecordDeleted=0 " & SortOrder
        Using clsCommand As New SqliteCommand(SQ, LocalDatabase.LocalDatabaseConnection)
            Try
                clsCommand.CommandType = CommandType.Text
                clsCommand.Parameters.AddWithValue("@PayReference", If(PayReference, String.Empty))
                Using dbd As SqliteDataReader = Await clsCommand.ExecuteReaderAsync()
                    While dbd.Read
                        ReplyContext.ModelList.Add(ReadLookup(dbd))
                    End While
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(clsCommand)
            End Try
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' The single Guid argument is compared against ZendevioContactID as text. A match depends on
    ''' the stored value using the same format as Guid.ToString().
    ''' </summary>
    Public Async Function TeacherLookupByZendevioContactIDAsync(ZendevioContactID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTeacherModel))
        Dim ReplyContext As New ServerModelListReplyContext(Of LKTeacherModel)
        Dim ValidationReplyContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidationReplyContext.Success Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ValidationReplyContext.ErrorContext
            Return ReplyContext
        End If

        Dim tn As String = "tblTeacher"
        If UseMasterDatabase Then
            tn = tn & "Master"
        End If

        Dim SQ As String = ""

        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by DateStarted"
        End If

        SQ = LookupSQL(UseMasterDatabase)
        SQ &= " where (ZendevioContactID = @ZendevioContactID) and " & tn & ".RecordDeleted=0 " & SortOrder
        Using clsCommand As New SqliteCommand(SQ, LocalDatabase.LocalDatabaseConnection)
            Try
                clsCommand.CommandType = CommandType.Text
                ' Guid is a value type and cannot be Nothing, so no empty-string fallback is
                ' applied here. Guid.Empty is sent as its all-zero text form.
                clsCommand.Parameters.AddWithValue("@ZendevioContactID", ZendevioContactID.ToString())
                Using dbd As SqliteDataReader = Await clsCommand.ExecuteReaderAsync()
                    While dbd.Read
                        ReplyContext.ModelList.Add(ReadLookup(dbd))
                    End While
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(clsCommand)
            End Try
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Finds rows whose Town equals the argument exactly. It returns every teacher in that town,
    ''' sorted by the configured lookup order or by DateStarted.
    ''' </summary>
    Public Async Function TeacherLookupByTownAsync(Town As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTeacherModel))
        Dim ReplyContext As New ServerModelListReplyContext(Of LKTeacherModel)
        Dim ValidationReplyContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidationReplyContext.Success Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ValidationReplyContext.ErrorContext
            Return ReplyContext
        End If

        Dim tn As String = "tblTeacher"
        If UseMasterDatabase Then
            tn = tn & "Master"
        End If

        Dim SQ As String = ""

        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by DateStarted"
        End If

        SQ = LookupSQL(UseMasterDatabase)
        SQ &= " where (Town = @Town) and " & tn & ".RecordDeleted=0 " & SortOrder
        Using clsCommand As New SqliteCommand(SQ, LocalDatabase.LocalDatabaseConnection)
            Try
                clsCommand.CommandType = CommandType.Text
                ' A Nothing town becomes an empty string, so a missing value matches empty towns
                ' rather than failing on a null parameter value.
                clsCommand.Parameters.AddWithValue("@Town", If(Town, String.Empty))
                Using dbd As SqliteDataReader = Await clsCommand.ExecuteReaderAsync()
                    While dbd.Read
                        ReplyContext.ModelList.Add(ReadLookup(dbd))
                    End While
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(clsCommand)
            End Try
        End Using
        ' The reply is returned whether the query succeeded or failed. Callers should check
        ' Success before relying on ModelList.
        Return ReplyContext
    End Function

#End Region

End Class
