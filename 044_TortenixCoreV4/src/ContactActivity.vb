Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class ContactActivity
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IContactActivity)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    'If you need to add service, go into app.config and web.config and add endpoint and binding config.
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("ContactActivity", "Dashboard"))
    End Function


    Public Sub LogContactActivity(ContactID As Guid, RecipientID As Guid, Email As String, CCMail As String, BCCMail As String, Subject As String, Notes As String, Attachments As List(Of ContactActivityAttachment), SharedAttachments As List(Of ContactActivitySharedAttachment), ContactActivityType As ContactActivityTypeEnum)

        'Set up the DO and then add it.
        Dim tblContactActivity = New tblContactActivity

        With tblContactActivity
            .ContactID = ContactID
            If RecipientID = Guid.Empty Then
                .Recipient = Nothing
            Else
                .Recipient = New Guid?(RecipientID)
            End If
            .DateStamp = Now
            .Notes = Notes
            .UserID = CurrenttblUser.UserID
            .Annotation = ""
            .ContactActivityType = CByte(ContactActivityType)
            .Subject = Subject
            .BCCMail = BCCMail
            .CCMail = CCMail
            .Email = Email

        End With

        Using Provider As New Tortenix.CoreV4.ContactActivity(Me.ConnectionKey)
            If SharedAttachments IsNot Nothing Then

                tblContactActivity.Attachment = True
                'Shared Attachments
                For Each sAttachment In SharedAttachments

                    'Always add new 
                    Dim tblContactActivityAttachment = New tblContactActivityAttachment


                    Dim tblContactActivitySharedAttachment = Provider.GetContactActivitySharedAttachment(sAttachment.SharedAttachmentID)

                    tblContactActivityAttachment.ContactActivityID = tblContactActivity.ContactActivityID

                    'If the does not exists in the cloud, create a new one else add the existing one.
                    If tblContactActivitySharedAttachment Is Nothing Then
                        tblContactActivitySharedAttachment = New tblContactActivitySharedAttachment
                        tblContactActivitySharedAttachment.AttachmentZippedImage = sAttachment.Attachment
                        tblContactActivitySharedAttachment.AttachmentName = sAttachment.AttachmentName
                        tblContactActivitySharedAttachment.AttachmentType = sAttachment.AttachmentType
                        tblContactActivitySharedAttachment.SharedAttachmentID = sAttachment.SharedAttachmentID
                    End If

                    tblContactActivityAttachment.tblContactActivitySharedAttachment = tblContactActivitySharedAttachment
                    'Add the attachment to the master list.
                    tblContactActivity.tblContactActivityAttachments.Add(tblContactActivityAttachment)

                Next

            End If
            'Normal Attachments
            If SharedAttachments Is Nothing AndAlso Attachments IsNot Nothing Then

                tblContactActivity.Attachment = True

                For Each iAttachment In Attachments

                    'Always add a new attachment.
                    Dim tblContactActivityAttachment = New tblContactActivityAttachment

                    tblContactActivityAttachment.ContactActivityID = tblContactActivity.ContactActivityID
                    tblContactActivityAttachment.ZippedImage = iAttachment.Attachment
                    tblContactActivityAttachment.isZipped = iAttachment.isZipped
                    tblContactActivityAttachment.AttachmentName = iAttachment.AttachmentName
                    tblContactActivityAttachment.AttachmentType = iAttachment.AttachmentType

                    'Add the attachment to the master list.
                    tblContactActivity.tblContactActivityAttachments.Add(tblContactActivityAttachment)

                Next

            End If


            Dim m_ActivityList As List(Of Models.tblContactActivity) = New List(Of Models.tblContactActivity)
            m_ActivityList.Add(tblContactActivity)

            Dim UpdateContext As UpdateContext = New Tortenix.DataObject.UpdateContext(CurrenttblUser.UserID, "")


            Provider.UpdateContactActivity(UpdateContext, m_ActivityList)
        End Using

    End Sub

    Public Function GetContactActivity(ContactID As Guid) As List(Of Models.tblContactActivity)


        Dim m_ContactActivity As List(Of Models.tblContactActivity) = New List(Of Models.tblContactActivity)
        m_ContactActivity = Client.GetContactActivity(Me.ConnectionKey, ContactID)

        'Return the activity found for the contact.
        Return m_ContactActivity
    End Function

    Public Sub UpdateContactActivity(UpdateContext As UpdateContext, tblContactActivitys As List(Of Models.tblContactActivity))

        'We only want to update what has changed.
        Dim changed As List(Of tblContactActivity) = (From _tblContactActivity As tblContactActivity In tblContactActivitys
                                                      Where _tblContactActivity.HasChanges()
                                                      Select _tblContactActivity).ToList

        'Send the changes to the webservice.
        Client.UpdateContactActivity(Me.ConnectionKey, UpdateContext, changed)

        'If we did not get an error, set all the objects to accept the change so they are no longer flagged as modified.
        For Each tCA In changed
            tCA.AcceptAllChanges()
        Next

    End Sub

    Public Function GetContactActivityAttachments(tblContactActivity As tblContactActivity) As tblContactActivity

        'Stop tracking the tblContactActivity
        tblContactActivity.StopTrackingAll()

        'Get the attachments
        Dim attachments As List(Of tblContactActivityAttachment) = New List(Of tblContactActivityAttachment)(Client.GetContactActivityAttachments(Me.ConnectionKey, tblContactActivity.ContactActivityID))

        'Set the attachments as not change tracking enabled, otherwise the async calls will not work.
        For Each att In attachments

            att.StopTrackingAll()
            tblContactActivity.tblContactActivityAttachments.Add(att)


        Next

        tblContactActivity.StartTrackingAll()

        'Return the Contact activity object. During the DB hit we will lose all the record card objects, so we want to record them to come back.
        Return tblContactActivity
    End Function

    Public Function GetContactActivitySharedAttachment(SharedAttachmentID As Guid) As tblContactActivitySharedAttachment

        Return Client.GetContactActivitySharedAttachment(Me.ConnectionKey, SharedAttachmentID)

    End Function

    Public Function GetContactActivityList(UserID As Guid) As List(Of tblContactActivity)
        Return Client.GetContactActivityList(ConnectionKey, UserID)
    End Function


#Region "Local Caching"

    Public Function LoadContactActivityCache() As dtoContactActivityList
        Try
            Dim fp As String = getdtoContactActivityCacheFilePath()
            If System.IO.File.Exists(fp) Then

                Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                Dim ds As dtoContactActivityList
                Using fs As New System.IO.FileStream(fp, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    ds = bf.Deserialize(fs)
                    fs.Flush()
                End Using
                Return ds
            End If
        Catch ex As System.Exception
            'lets not report this error, because its the same as the cache file not being found.
        End Try

        Return Nothing
    End Function

    Public Sub SaveContactActivityCache(dtoContactActivityList As dtoContactActivityList)
        Try
            Dim fp As String = getdtoContactActivityCacheFilePath()
            Using fs As New System.IO.FileStream(fp, System.IO.FileMode.OpenOrCreate)
                Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                bf.Serialize(fs, dtoContactActivityList)
                fs.Flush()
            End Using
        Catch ex As System.Exception
            ShowErrorMessage("Failed to Write ContactActivity Cache - " & ex.Message, "Save ContactActivity Cache")
        End Try
    End Sub

    Private Function getdtoContactActivityCacheFilePath() As String
        Dim sDir As New System.IO.DirectoryInfo(System.IO.Path.Combine(System.IO.Path.Combine(TortenixUserSettings.GetUserSettingsDirectory, "LocalCache"), String.Format("Cloud_{0}", Tortenix.Connector.ConnectorSharedData.curConnection.TortenixCustomerNo)))
        If Not sDir.Exists Then
            sDir.Create()
        End If
        Return System.IO.Path.Combine(sDir.FullName, "ContactActivity")
    End Function

#End Region


    Public Sub LogInvalidPublish(SendToContactID As Guid, ToEmail As String, CCEmail As String, BCCMail As String, MailSubject As String, UserEmail As String, UserID As Guid, ErrorMessage As String)
        Client.LogInvalidPublish(Me.ConnectionKey, SendToContactID, ToEmail, CCEmail, BCCMail, MailSubject, UserEmail, UserID, ErrorMessage)
    End Sub

End Class
