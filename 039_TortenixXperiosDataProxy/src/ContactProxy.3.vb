' Loads lists of contact-related records in two ways. Two methods pass a server route and a
' ContactID query string to the inherited GetModelListAsync. The other two query a local SQLite
' database through DatabaseConnection and SqliteCommand. The local methods create a
' ServerModelListReplyContext first and add one model to its ModelList for each row read. If any
' exception occurs, they set Success to False, attach an error context and a description of the
' command, and return the reply instead of throwing. Guids are sent to SQLite as strings and read
' back with Guid.Parse.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Net.Http.Json
Imports System.Text.Json


Partial Public Class ContactProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Asks the server route Contact/SelectOrganisationDetail for this contact and returns whatever
    ''' reply context GetModelListAsync builds.
    ''' </summary>
    Public Async Function SelectOrganisationDetailAsync(ByVal ContactID As Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.Contact_SelectOrganisationDetailModel))


        '* ** STEP 1 ** PREPARE QUERY STRING
        Dim qs As String = String.Format("ContactID={0}", ContactID)
        ' String.Format writes the Guid in its default hyphenated form, so the query string reads
        ' ContactID= followed by 36 characters. ConfigureAwait(False) lets the code after the
        ' await run without returning to the caller's context.
        Return Await GetModelListAsync(Of Models.Contact_SelectOrganisationDetailModel)("Contact/SelectOrganisationDetail", qs).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same pattern as the method above, using the route Contact/SelectRelatedPupils.
    ''' </summary>
    Public Async Function SelectRelatedPupilsAsync(ByVal ContactID As Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.Contact_SelectRelatedPupilsModel))

        '* ** STEP 1 ** PREPARE QUERY STRING
        Dim qs As String = String.Format("ContactID={0}", ContactID)
        Return Await GetModelListAsync(Of Models.Contact_SelectRelatedPupilsModel)("Contact/SelectRelatedPupils", qs).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Reads the pupils related to a contact from the local database and returns the same model
    ''' type as SelectRelatedPupilsAsync.
    ''' </summary>
    Public Async Function SelectLookupRelatedPupilsAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Contact_SelectRelatedPupilsModel))

        ' Created before the Try block so the Catch can return it, along with any rows added
        ' before the failure.
        Dim mdl As New ServerModelListReplyContext(Of Contact_SelectRelatedPupilsModel)

        ' The first select finds pupils whose first contact is this contact, and the second finds
        ' those whose second contact is. Each select takes its relationship from the matching
        ' relationship-type column. Pupil names come from the pupil's own tblContact row, joined
        ' on PupilID = ContactID. UNION drops identical rows, so a pupil listed as both contacts
        ' with the same relationship appears once; with two different relationships the pupil
        ' appears twice.
        Dim SQL As String =
            vbTab & "select PupilID,FirstName,LastName,RelationShipTypeDsc" & vbCrLf &
            "    " & vbTab & vbTab & "    from tblContact" & vbCrLf &
            "    " & vbTab & vbTab & "    inner join tblPupil on tblPupil.PupilID=tblContact.ContactID" & vbCrLf &
            "    " & vbTab & vbTab & "    inner join tblRelationshipType on tblRelationshipType.RelationshipType=tblPupil.Contact1RelationshipType" & vbCrLf &
            "    " & vbTab & vbTab & "    where tblPupil.Contact1ID=@ContactID" & vbCrLf &
            "    " & vbTab & "    union" & vbCrLf &
            "    " & vbTab & "    select PupilID,FirstName,LastName,RelationShipTypeDsc" & vbCrLf &
            "    " & vbTab & vbTab & "    from tblContact" & vbCrLf &
            "    " & vbTab & vbTab & "    inner join tblPupil on tblPupil.PupilID=tblContact.ContactID" & vbCrLf &
            "    " & vbTab & vbTab & "    inner join tblRelationshipType on tblRelationshipType.RelationshipType=tblPupil.Contact2RelationshipType" & vbCrLf &
            "    " & vbTab & vbTab & "    where tblPupil.Contact2ID=@ContactID"

        ' The Using blocks dispose the command and the connection on every exit, including the
        ' Return statements inside Try and Catch.
        Using db As New DatabaseConnection


            Using cmd As New SqliteCommand(SQL, db.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    ' The Guid is bound as hyphenated text, so it matches only where the key
                    ' columns hold the same text form.
                    cmd.Parameters.AddWithValue("@ContactID", ContactID.ToString)

                    Using rd = Await cmd.ExecuteReaderAsync
                        While rd.Read
                            Dim obj As New Contact_SelectRelatedPupilsModel

                            ' Guid.Parse throws on a malformed value, which sends control to the
                            ' Catch. Rows already added stay in ModelList, even though Success is
                            ' then False.
                            obj.PupilID = Guid.Parse(rd("PupilID"))
                            obj.FirstName = rd("FirstName")
                            obj.LastName = rd("LastName")
                            obj.RelationshipTypeDsc = rd("RelationshipTypeDsc")

                            mdl.ModelList.Add(obj)

                        End While
                    End Using

                    Return mdl

                Catch ex As Exception
                    mdl.Success = False
                    ' The error context records the exception and the current method, and
                    ' AdditionalInformation carries ProxyHelper's description of the command that
                    ' failed.
                    mdl.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    mdl.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return mdl
                End Try
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reads a contact's activity journal from the local database using the SQL in
    ''' sql_Contact_ActivityJournal. The contact, date range, link, Offset and Take are all bound as
    ''' parameters.
    ''' </summary>
    Public Async Function LookupActivityJournalAsync(ByVal LinkID As Guid, ByVal ContactID As Guid, ByVal FromDate As Date, ByVal ToDate As Date, ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerModelListReplyContext(Of Contact_ActivityJournalModel))

        Dim mdl As New ServerModelListReplyContext(Of Contact_ActivityJournalModel)

        Dim SQL As String = sql_Contact_ActivityJournal

        Using db As New DatabaseConnection


            Using cmd As New SqliteCommand(SQL, db.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.AddWithValue("@ContactID", ContactID.ToString)
                    ' Both dates are sent as yyyy-MM-dd text, so any time of day is dropped before
                    ' the SQL compares them.
                    cmd.Parameters.AddWithValue("@FromDate", FromDate.ToString("yyyy-MM-dd"))
                    cmd.Parameters.AddWithValue("@ToDate", ToDate.ToString("yyyy-MM-dd"))
                    cmd.Parameters.AddWithValue("@LinkID", LinkID.ToString)
                    ' Offset and Take are bound as integers, unlike the string-bound Guids and
                    ' dates.
                    cmd.Parameters.AddWithValue("@Offset", Offset)
                    cmd.Parameters.AddWithValue("@Take", Take)

                    Using rd = Await cmd.ExecuteReaderAsync
                        While rd.Read
                            Dim obj As New Contact_ActivityJournalModel

                            obj.ContactActivityItem = Guid.Parse(rd("ContactActivityItem"))
                            obj.ContactActivity = Guid.Parse(rd("ContactActivity"))
                            obj.ContactID = Guid.Parse(rd("ContactID"))
                            obj.LinkType = rd("LinkType")
                            ' LinkID, ViewedDate, Completed, RecpiantName, EmailTemplate and
                            ' NonDeliveryAcknowledged go through ReadSQLiteNullable with a type
                            ' name. The remaining columns are assigned directly or parsed with
                            ' Guid.Parse.
                            obj.LinkID = CoreFunctions.ReadSQLiteNullable(Of Guid)(rd("LinkID"), "Guid")
                            obj.ViewedDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(rd("ViewedDate"), "DateTime")
                            obj.Subject = rd("Subject")
                            obj.UserID = Guid.Parse(rd("UserID"))
                            obj.FromUserName = rd("FromUserName")
                            obj.DateStamp = rd("DateStamp")
                            obj.Completed = CoreFunctions.ReadSQLiteNullable(Of DateTime)(rd("Completed"), "DateTime")
                            obj.ContactActivityType = rd("ContactActivityType")
                            obj.FromAddress = rd("FromAddress")
                            obj.ToAddress = rd("ToAddress")
                            obj.HTMLContent = rd("HTMLContent")
                            obj.PlainContent = rd("PlainContent")
                            obj.SubstitutionTags = rd("SubstitutionTags")
                            obj.SubstitutionValues = rd("SubstitutionValues")
                            obj.PrimaryContactName = rd("PrimaryContactName")
                            obj.RecpiantName = CoreFunctions.ReadSQLiteNullable(Of String)(rd("RecpiantName"), "String")
                            obj.Annotation = rd("Annotation")
                            obj.ProviderMessageID = rd("ProviderMessageID")
                            obj.NoOfMessageCredits = rd("NoOfMessageCredits")
                            obj.EmailTemplateType = rd("EmailTemplateType")
                            obj.EmailTemplate = CoreFunctions.ReadSQLiteNullable(Of Guid)(rd("EmailTemplate"), "Guid")
                            obj.NonDelivery = rd("NonDelivery")
                            obj.NonDeliveryAcknowledged = CoreFunctions.ReadSQLiteNullable(Of DateTime)(rd("NonDeliveryAcknowledged"), "DateTime")
                            obj.NonDeliveryNotes = rd("NonDeliveryNotes")

                            mdl.ModelList.Add(obj)

                        End While
                    End Using

                    Return mdl

                Catch ex As Exception
                    ' Same failure handling as SelectLookupRelatedPupilsAsync: rows read before
                    ' the error stay in the list, and the reply reports failure with a description
                    ' of the command.
                    mdl.Success = False
                    mdl.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    mdl.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return mdl
                End Try
            End Using
        End Using

    End Function

End Class
