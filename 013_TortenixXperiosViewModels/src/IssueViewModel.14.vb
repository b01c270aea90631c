' Supplies the display name of the contact an issue is allocated to, fetched in the background and
' cached against the contact ID it belongs to. A read after the ID changes returns an empty string
' and starts a proxy lookup. When the lookup finishes, it stores the joined first and last name
' and raises a property change so bindings read the name from the cache. The parent collection's
' operation mode picks either a contact lookup or a full contact model from the master database.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Fields"
#End Region

#Region "Properties"
    Public ReadOnly Property AllocatedToContactID_Name As String
        Get
            If AllocatedToContactID IsNot Nothing Then
                ' A matching cached ID means the stored name is current or its lookup is already
                ' running, so no second request starts.
                If m_AllocatedToContactID = AllocatedToContactID Then
                    Return m_AllocatedToContactID_Name
                Else
                    m_AllocatedToContactID_Name = "" 'blank it off in case it's not been found
                    m_AllocatedToContactID = AllocatedToContactID
                    ' The ID is copied to a local so the task requests the contact selected now,
                    ' even if the property changes before it runs.
                    Dim tRequestedID = m_AllocatedToContactID
                    Task.Run(
                    Async Function()
                        Using tContactProxy As New ContactProxy
                            If ParentCollection.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager Then
                                Dim tObjectModelReply As ServerLKModelReplyContext(Of LKContactModel) = Await tContactProxy.ContactLookupItemAsync(tRequestedID.Value)
                                If tObjectModelReply.Success = False Then
                                    DisplayErrorMessage("Lookup Contact", tObjectModelReply.ErrorContext, True, Nothing)
                                Else
                                    ' This stops a slow reply for an earlier selection from
                                    ' overwriting the name after another contact has been chosen.
                                    If tObjectModelReply.Model IsNot Nothing AndAlso m_AllocatedToContactID = tRequestedID Then
                                        m_AllocatedToContactID_Name = StringExtensions.CombineWithSpace(tObjectModelReply.Model.FirstName, tObjectModelReply.Model.LastName)
                                    End If
                                End If
                            Else
                                tContactProxy.UseMasterDatabase = True
                                Dim tObjectModelReply As ServerModelReplyContext(Of ContactModel) = Await tContactProxy.GetContactModelAsync(tRequestedID.Value)
                                If tObjectModelReply.Success = False Then
                                    DisplayErrorMessage("Get Contact", tObjectModelReply.ErrorContext, True, Nothing)
                                Else
                                    If tObjectModelReply.Model IsNot Nothing AndAlso m_AllocatedToContactID = tRequestedID Then
                                        m_AllocatedToContactID_Name = StringExtensions.CombineWithSpace(tObjectModelReply.Model.FirstName, tObjectModelReply.Model.LastName)
                                    End If
                                End If
                            End If
                        End Using
                        ' This is raised on every outcome, including failure. The re-read finds
                        ' matching IDs and returns the cached name, so it starts no further
                        ' lookup.
                        RaisePropertyChanged(NameOf(AllocatedToContactID_Name))
                    End Function)
                    Return "" 'empty while it loads
                End If
            Else
                ' Clearing the cached ID means that choosing the same contact again after a null
                ' fetches its name again.
                m_AllocatedToContactID = Nothing
                Return ""
            End If
        End Get
    End Property
#End Region

#Region "Commands"
#End Region

#Region "Methods"
#End Region

#Region "Subclasses"
    Public Enum AllocatedModeEnum As Integer
        Unallocated = 0
        Team = 1
        TeamUser = 2
        UserOrTeacher = 3
    End Enum

    Public Enum IssueDetailTabIndexEnum As Integer
        Events = 0
        NewEvent = 1
        AllocateIssue = 2
    End Enum

    Public Enum SelectedTabIndexEnum As Integer
        Team = 0
        UserTeacher = 1
    End Enum
#End Region
End Class
