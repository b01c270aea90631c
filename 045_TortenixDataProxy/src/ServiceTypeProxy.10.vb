' Reads service-type lookup lists and pending change-request tasks from the local SQLite database
' and wraps each result in a reply context instead of throwing. The two lookup methods share one
' flow. They validate the local table first, then pick the normal or Master table and build the
' query from LookupSQL plus their own filter and the lookup sort order. Finally they map each row
' through ReadLookup. The change-request method runs one fixed four-way UNION query instead. Once
' the command exists, failures are caught, marked unsuccessful with the command text attached, and
' the command is disposed in Finally.
#Region " Imports "

Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

#End Region

Partial Public Class ServiceTypeProxy
    Inherits Tortenix.DataProxy.TortenixBaseProxy

#Region " Service Type List Lookups "

    ''' <summary>
    ''' Returns the non-deleted service types whose Manager column matches the given Guid, sorted by
    ''' the lookup sort order or by description by default.
    ''' </summary>
    Public Async Function ServiceTypeLookupByManagerAsync(ByVal Manager As System.Guid,
                                                          Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.LKServiceTypeModel))

        Dim SRC As New Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.LKServiceTypeModel)
        Dim VSR As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean)
        Dim TableName As String
        Dim CmdStr As String
        Dim OrderBy As String
        Dim Cmd As SqliteCommand

#Region " Parameter Validation "

        'No parameter validation implemented

#End Region

#Region " Call local database "

        ' The table check runs before any command is built, so a failed check returns its own
        ' error context and no SQL is executed.
        VSR = ValidateLocalTable(UseMasterDatabase)
        If VSR.Success = False Then
            SRC.Success = False
            SRC.ErrorContext = VSR.ErrorContext
            Return SRC
        End If

        TableName = "tblServiceType"
        ' With UseMasterDatabase the table becomes tblServiceTypeMaster; this name must match the
        ' table that LookupSQL selects from for the RecordDeleted filter below to resolve.
        If UseMasterDatabase = True Then TableName = TableName & "Master"

        CmdStr = ""

        OrderBy = GetLookupListSortOrder()
        ' An empty sort setting falls back to ordering by ServiceTypeDsc, so OrderBy always holds
        ' a complete ORDER BY clause.
        If OrderBy = "" Then OrderBy = "order by ServiceTypeDsc"

        CmdStr = LookupSQL(UseMasterDatabase)
        ' The WHERE clause is appended to whatever LookupSQL returns, so that text must end at its
        ' FROM/JOIN part with no WHERE or ORDER BY of its own.
        CmdStr = CmdStr & " where Manager = @Manager and " & TableName & ".RecordDeleted=0 " & OrderBy
        Cmd = New SqliteCommand(CmdStr, LocalDatabase.LocalDatabaseConnection)
        ' The Guid is bound as its hyphenated text form, so matches depend on the column storing
        ' Manager in that same text format.
        Cmd.Parameters.AddWithValue("@Manager", Manager.ToString())

        Try

            Cmd.CommandType = System.Data.CommandType.Text
            ' Each row is mapped by ReadLookup in reader order, so the list keeps the ORDER BY
            ' sequence; no rows yields an empty list that still reports success.
            Using DR As SqliteDataReader = Await Cmd.ExecuteReaderAsync
                Do While DR.Read
                    SRC.ModelList.Add(ReadLookup(DR))
                Loop
            End Using

            Return SRC

        Catch ex As System.Exception
            SRC.Success = False
            ' The error context is tagged with this method's signature, and the command text with
            ' its parameters is added so the failing query can be reproduced.
            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
            Return SRC
        Finally
            ' Finally runs after either Return above, so the command is disposed on success and
            ' failure alike.
            Cmd.Dispose()
        End Try

#End Region

    End Function

    ''' <summary>
    ''' Same flow as the Manager lookup, but filters on the AssistantManager column instead.
    ''' </summary>
    Public Async Function ServiceTypeLookupByAssistantManagerAsync(ByVal AssistantManager As System.Guid,
                                                                   Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.LKServiceTypeModel))

        Dim SRC As New Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.LKServiceTypeModel)
        Dim VSR As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean)
        Dim TableName As String
        Dim CmdStr As String
        Dim OrderBy As String
        Dim Cmd As SqliteCommand

#Region " Parameter Validation "

        'No parameter validation implemented

#End Region

#Region " Call local database "

        VSR = ValidateLocalTable(UseMasterDatabase)
        If VSR.Success = False Then
            SRC.Success = False
            SRC.ErrorContext = VSR.ErrorContext
            Return SRC
        End If

        TableName = "tblServiceType"
        If UseMasterDatabase = True Then TableName = TableName & "Master"

        CmdStr = ""

        OrderBy = GetLookupListSortOrder()
        If OrderBy = "" Then OrderBy = "order by ServiceTypeDsc"

        CmdStr = LookupSQL(UseMasterDatabase)
        ' Only the filter column and parameter name differ from the Manager version;
        ' deleted-record and sort handling are identical.
        CmdStr = CmdStr & " where AssistantManager = @AssistantManager and " & TableName & ".RecordDeleted=0 " & OrderBy
        Cmd = New SqliteCommand(CmdStr, LocalDatabase.LocalDatabaseConnection)
        Cmd.Parameters.AddWithValue("@AssistantManager", AssistantManager.ToString())

        Try

            Cmd.CommandType = System.Data.CommandType.Text
            Using DR As SqliteDataReader = Await Cmd.ExecuteReaderAsync
                Do While DR.Read
                    SRC.ModelList.Add(ReadLookup(DR))
                Loop
            End Using

            Return SRC

        Catch ex As System.Exception
            SRC.Success = False
            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
            Return SRC
        Finally
            Cmd.Dispose()
        End Try

#End Region

    End Function

#End Region

#Region " Change Request Events "

    ''' <summary>
    ''' Lists change requests with Status 'M' across four activity kinds whose service type has the
    ''' given user as Manager or AssistantManager.
    ''' </summary>
    Public Async Function SelectChangeRequestTaskAsync(ByVal UserID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.ServiceType_ChangeRequestTaskModel))

        Dim SRC As New Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.ServiceType_ChangeRequestTaskModel)
        Dim CmdStr As String
        Dim Cmd As SqliteCommand

        ' Each UNION branch tags its rows with a fixed ServiceTypeCategory constant (5, 2, 7, 9)
        ' so callers can tell which source table ID refers to. Later branches inherit column names
        ' from the first SELECT by position. UNION also drops exact duplicate rows.
        CmdStr = "Select" & vbTab & "5 as ServiceTypeCategory, " & vbTab & vbTab &
                "tblAudition.ServiceType, " & vbTab & vbTab &
                "tblAuditionApplicant.AuditionApplicant as ID, " & vbTab & vbTab &
                "AuditionDsc as ActivityDsc, " & vbTab & vbTab &
                "ChangeRequestDate, " & vbTab & vbTab &
                "ChangeRequestInfo, " & vbTab & vbTab &
                "FirstName, " & vbTab & vbTab &
                "LastName " & vbTab &
                "from tblAuditionApplicant " & vbTab &
                "inner join tblAudition on tblAudition.Audition=tblAuditionApplicant.Audition " & vbTab &
                "Inner join tblContact on tblContact.ContactID=tblAuditionApplicant.PupilId " & vbTab &
                "where tblAuditionApplicant.Status='M' and tblAudition.ServiceType in (select ServiceType from tblServiceType where Manager = @UserID or AssistantManager = @UserID) union " & vbTab &
                "Select" & vbTab & "2, " & vbTab & vbTab &
                "tblEvent.ServiceType, " & vbTab & vbTab &
                "tblEventDelegate.EventDelegate as ID, " & vbTab & vbTab &
                "EventDsc as ActivityDsc, " & vbTab & vbTab &
                "ChangeRequestDate, " & vbTab & vbTab &
                "ChangeRequestInfo, " & vbTab & vbTab &
                "FirstName, " & vbTab & vbTab &
                "LastName " & vbTab &
                "from tblEventDelegate " & vbTab &
                "inner join tblEvent on tblEvent.EventID=tblEventDelegate.EventID " & vbTab &
                "Inner join tblContact on tblContact.ContactID=tblEventDelegate.PupilId " & vbTab &
                "where tblEventDelegate.Status='M' and tblEvent.ServiceType in (select ServiceType from tblServiceType where Manager = @UserID or AssistantManager = @UserID) union " & vbTab &
                "Select" & vbTab & "7, " & vbTab & vbTab &
                "tblExamSession.ServiceType, " & vbTab & vbTab &
                "tblExamSessionApplicant.ExamSessionApplicant as ID, " & vbTab & vbTab &
                "ExamSessionDsc as ActivityDsc, " & vbTab & vbTab &
                "ChangeRequestDate, " & vbTab & vbTab &
                "ChangeRequestInfo, " & vbTab & vbTab &
                "FirstName, " & vbTab & vbTab &
                "LastName " & vbTab &
                "from tblExamSessionApplicant " & vbTab &
                "inner join tblExamSession on tblExamSession.ExamSession=tblExamSessionApplicant.ExamSession " & vbTab &
                "Inner join tblContact on tblContact.ContactID=tblExamSessionApplicant.PupilId " & vbTab &
                "where tblExamSessionApplicant.Status='M' and tblExamSession.ServiceType in (select ServiceType from tblServiceType where Manager = @UserID or AssistantManager = @UserID) union " & vbTab &
                "Select" & vbTab & "9, " & vbTab & vbTab &
                "tblStudy.ServiceType, " & vbTab & vbTab &
                "tblStudyMember.StudyMember as ID, " & vbTab & vbTab &
                "StudyDsc as ActivityDsc, " & vbTab & vbTab &
                "ChangeRequestDate, " & vbTab & vbTab &
                "ChangeRequestInfo, " & vbTab & vbTab &
                "FirstName, " & vbTab & vbTab &
                "LastName " & vbTab &
                "from tblStudyMember " & vbTab &
                "inner join tblStudy on tblStudy.Study=tblStudyMember.Study " & vbTab &
                "Inner join tblContact on tblContact.ContactID=tblStudyMember.PupilId " & vbTab &
                "where tblStudyMember.Status='M' and tblStudy.ServiceType in (select ServiceType from tblServiceType where Manager = @UserID or AssistantManager = @UserID) "

        Cmd = New SqliteCommand(CmdStr, LocalDatabase.LocalDatabaseConnection)
        ' The single @UserID binding serves every occurrence in all four subqueries, since SQLite
        ' reuses a named parameter wherever it appears.
        Cmd.Parameters.AddWithValue("@UserID", UserID.ToString())

        Try

            Cmd.CommandType = System.Data.CommandType.Text
            Using DR As SqliteDataReader = Await Cmd.ExecuteReaderAsync
                Do While DR.Read

                    Dim SR As New Tortenix.Models.ServiceType_ChangeRequestTaskModel

                    SR.ServiceTypeCategory = DR.Item("ServiceTypeCategory")
                    ' ServiceType and ID are stored as text and parsed here; a value that is not a
                    ' valid Guid throws and fails the whole call through the Catch.
                    SR.ServiceType = System.Guid.Parse(DR.Item("ServiceType"))
                    SR.ID = System.Guid.Parse(DR.Item("ID"))
                    SR.ActivityDsc = DR.Item("ActivityDsc")
                    ' Only ChangeRequestDate is null-checked; a NULL date becomes Nothing rather
                    ' than being read with GetDateTime, which would throw.
                    If DR.Item("ChangeRequestDate") Is DBNull.Value Then
                        SR.ChangeRequestDate = Nothing
                    Else
                        SR.ChangeRequestDate = DR.GetDateTime(DR.GetOrdinal("ChangeRequestDate"))
                    End If
                    ' These columns are assigned without a DBNull check, so a NULL in any of them
                    ' throws and the call returns failure with no partial list.
                    SR.ChangeRequestInfo = DR.Item("ChangeRequestInfo")
                    SR.FirstName = DR.Item("FirstName")
                    SR.LastName = DR.Item("LastName")

                    SRC.ModelList.Add(SR)

                Loop
            End Using

            Return SRC

        Catch ex As System.Exception
            ' On failure the list may already hold rows added before the exception, so callers
            ' should check Success before using ModelList.
            SRC.Success = False
            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
            Return SRC
        Finally
            ' Disposal sits in Finally because both the success and error paths return from inside
            ' the Try.
            Cmd.Dispose()
        End Try

    End Function

#End Region

End Class
