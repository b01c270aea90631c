' Adds audition-applicant queries of two kinds: local SQLite reads that fill a reply context
' directly, and remote fetches that format a query string for the inherited GetModelAsync and
' GetModelListAsync helpers. Each local read opens its own DatabaseConnection, runs one text
' command and, on any exception, returns the reply marked unsuccessful, with an error context that
' also describes the command. The lookup method only builds a filter clause and hands it to
' AuditionApplicantLookupAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantProxy
    Inherits TortenixBaseProxy

    Public Async Function AuditionApplicantLookupByInvoiceTransIDAuditionAsync(ByVal InvoiceTransID As System.Guid, ByVal Audition As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        ' The table prefix follows UseMasterDatabase, so with it True the filter reads
        ' "tblAuditionApplicantMaster.InvoiceTransID = '<guid>' And
        ' tblAuditionApplicantMaster.Audition = '<guid>'", each Guid formatted in its default
        ' hyphenated form.
        Dim prefix As String = If(Me.UseMasterDatabase = True, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        Return Await Me.AuditionApplicantLookupAsync(String.Format(prefix & ".InvoiceTransID = '{0}' And " & prefix & ".Audition = '{1}'", InvoiceTransID, Audition))
    End Function

    Public Async Function SelectWithdrawalRequestsCountAsync() As Task(Of ServerObjectReplyContext(Of Integer))
        Dim localDBin As New ServerObjectReplyContext(Of Integer)
        ' The vbTab pieces are only whitespace between SQL tokens, and this count reads
        ' tblAuditionApplicant whatever UseMasterDatabase holds.
        Dim command As String = "Select" & vbTab & "Count(*) " &
                                vbTab & "from tblAuditionApplicant " &
                                vbTab & "where Status = 'R' "

        Using DB As New DatabaseConnection
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(command, DB.Connection)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    Dim ob = Await cmd.ExecuteScalarAsync
                    ' The scalar is converted with CInt, so a value that cannot convert to Integer
                    ' throws and is reported through the catch block.
                    localDBin.ReplyObject = CInt(ob)
                    Return localDBin
                Catch ex As Exception
                    localDBin.Success = False
                    localDBin.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' The command text is attached after the error context is created, because
                    ' GetErrorContext produces the object being annotated.
                    localDBin.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return localDBin
                End Try
            End Using
        End Using
    End Function

    Public Async Function SelectWithdrawalRequestTasksAsync() As Task(Of ServerModelListReplyContext(Of WithdrawalRequest_TaskModel))
        Dim localDBin As New ServerModelListReplyContext(Of WithdrawalRequest_TaskModel)
        ' The inner joins drop any applicant whose Audition or PupilID has no matching tblAudition
        ' or tblContact row, so such applicants are neither listed here nor matched to a contact.
        Dim command As String = "Select" & vbTab & "tblAuditionApplicant.AuditionApplicant, " &
                                "       LeaveRequestDate, " &
                                vbTab & vbTab & "FirstName, " &
                                "       LastName, " &
                                "       AuditionDsc, " &
                                "       tblAudition.Audition " &
                                vbTab & "from tblAuditionApplicant " &
                                vbTab & "inner join tblAudition on tblAuditionApplicant.Audition = tblAudition.Audition " &
                                "   inner join tblContact on tblAuditionApplicant.PupilID = tblContact.ContactID " &
                                vbTab & "where Status = 'R' "

        Using DB As New DatabaseConnection
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(command, DB.Connection)
                Try
                    cmd.CommandType = Data.CommandType.Text

                    Using rdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While rdr.Read
                            ' Every row becomes one task tagged with the Audition activity type,
                            ' and its ID is the applicant key while PupilActivityID is the
                            ' audition key.
                            Dim Item As New WithdrawalRequest_TaskModel With {.PupilActivityType = WithdrawalRequest_TaskModel.PupilActivityTypeEnum.Audition}
                            ' Keys are read as text and parsed, so a null or malformed value
                            ' throws; the catch then returns Success False, yet the items already
                            ' added stay in ModelList.
                            Item.ID = System.Guid.Parse(CStr(rdr("AuditionApplicant")))
                            ' CDate relies on the stored value being convertible to a date, and a
                            ' null value throws into the catch block.
                            Item.LeaveRequestDate = CDate(rdr("LeaveRequestDate"))

                            Item.PupilFirstName = CStr(rdr("FirstName"))
                            Item.PupilLastName = CStr(rdr("LastName"))
                            Item.PupilActivityDsc = CStr(rdr("AuditionDsc"))
                            Item.PupilActivityID = System.Guid.Parse(CStr(rdr("Audition")))
                            localDBin.ModelList.Add(Item)
                        Loop
                    End Using

                    Return localDBin
                Catch ex As Exception
                    localDBin.Success = False
                    localDBin.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    localDBin.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return localDBin
                End Try
            End Using
        End Using
    End Function

    Public Async Function GetAuditionApplicantModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        ' With the defaults the query string is "IncludeArchive=False&Offset=0&Take=10000",
        ' because a Boolean formats as True or False.
        Dim url As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelList", url).ConfigureAwait(False)
    End Function
    Public Async Function GetAuditionApplicantModelAsync(ByVal AuditionApplicant As System.Guid, ByVal AuditionApplicantDependantsMask As Integer) As System.Threading.Tasks.Task(Of ServerModelReplyContext(Of AuditionApplicantModel))
        Dim url As String = String.Format("AuditionApplicant={0}&AuditionApplicantDependantsMask={1}", AuditionApplicant, AuditionApplicantDependantsMask)
        ' The dependants mask is sent as a plain integer and the reply comes back unchanged from
        ' GetModelAsync; ConfigureAwait(False) lets the continuation run off the caller's context.
        Return Await Me.GetModelAsync(Of AuditionApplicantModel)("AuditionApplicant", url).ConfigureAwait(False)
    End Function
    Public Async Function GetAuditionApplicantModelListByAuditionAsync(ByVal Audition As System.Guid, ByVal AuditionApplicantDependantsMask As Integer) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        ' The list is filtered on the server by audition, and the mask applies to every returned
        ' model.
        Dim url As String = String.Format("Audition={0}&AuditionApplicantDependantsMask={1}", Audition, AuditionApplicantDependantsMask)
        Return Await Me.GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListByAudition", url).ConfigureAwait(False)
    End Function

End Class
