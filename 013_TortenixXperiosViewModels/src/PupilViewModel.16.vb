' Part of the pupil view model that fills in missing contact and relationship-type details and
' loads the pupil's schools and exam records through async proxy and collection calls. The contact
' routine fetches only what is still missing, wraps each result for binding and raises
' property-changed notifications so bound views refresh. Each loader builds or reuses a child
' collection, loads it by PupilID and returns a ServerReplyContext. The ID-based GetItemAsync sets
' the current ID and then hands off to the mask-only overload.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilViewModel
    Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

#Region "Methods - Overrides"


#End Region

#Region "Methods - Overloads"

#End Region

#Region "Methods - Lookups"

#End Region

#Region "Methods - Non Shared"

    ''' <summary>
    ''' Each of the four lookups runs only when its key is set and its display value is still
    ''' Nothing, so a repeat call skips finished parts. The lookups are awaited one after another,
    ''' and a failed reply leaves the value Nothing so a later call tries again.
    ''' </summary>
    Private Async Function ProcessContactDetailsExpandedAsync() As Task

        If Contact1ID IsNot Nothing AndAlso Contact1ID_ContactViewModel Is Nothing Then

            Dim pContactProxy As New ContactProxy
            Dim pContact = Await pContactProxy.ContactLookupItemAsync(Contact1ID.Value)

            If pContact.Success Then
                Contact1ID_ContactViewModel = New ContactViewModel With {
                        .LKViewModel = New LKContactViewModel With {
                                .LKContactModel = pContact.Model
                                }
                            }
                ' Both the view model and its visibility property are raised so bound controls
                ' refresh both.
                RaisePropertyChanged("Contact1ID_ContactViewModel")
                RaisePropertyChanged("Contact1ID_Visible")
            End If

        End If

        ' Relationship Type
        If Contact1RelationshipType IsNot Nothing AndAlso Contact1RelationshipTypeDsc Is Nothing Then

            Dim pRelationshipTypeProxy As New RelationshipTypeProxy
            ' Because of the IsNot Nothing check above, reading Value here cannot fail on an empty
            ' key.
            Dim pRelationship = Await pRelationshipTypeProxy.RelationshipTypeLookupItemAsync(Contact1RelationshipType.Value)

            If pRelationship.Success Then
                Contact1RelationshipTypeDsc = pRelationship.Model.RelationshipTypeDsc
                RaisePropertyChanged("Contact1RelationshipTypeDsc")
            End If

        End If

        If Contact2ID IsNot Nothing AndAlso Contact2ID_ContactViewModel Is Nothing Then

            Dim pContactProxy As New ContactProxy
            Dim pContact = Await pContactProxy.ContactLookupItemAsync(Contact2ID.Value)

            If pContact.Success Then
                Contact2ID_ContactViewModel = New ContactViewModel With {
                        .LKViewModel = New LKContactViewModel With {
                                .LKContactModel = pContact.Model
                                }
                            }
                RaisePropertyChanged("Contact2ID_ContactViewModel")
                RaisePropertyChanged("Contact2ID_Visible")
            End If

        End If

        ' Relationship Type
        If Contact2RelationshipType IsNot Nothing AndAlso Contact2RelationshipTypeDsc Is Nothing Then

            Dim pRelationshipTypeProxy As New RelationshipTypeProxy
            Dim pRelationship = Await pRelationshipTypeProxy.RelationshipTypeLookupItemAsync(Contact2RelationshipType.Value)

            If pRelationship.Success Then
                Contact2RelationshipTypeDsc = pRelationship.Model.RelationshipTypeDsc
                RaisePropertyChanged("Contact2RelationshipTypeDsc")
            End If

        End If

    End Function

#End Region

#Region "Methods - Async Loaders"

    Public Async Function LoadPupilSchoolsAsync() As Task(Of ServerReplyContext)

        ' A new collection replaces any earlier one on every call. The school lookup list is
        ' awaited before the pupil's own school rows are loaded.
        PupilSchoolViewModelCollection = New PupilSchoolViewModelCollection(RootViewModel, Me, True)
        Await PupilSchoolViewModelCollection.LoadLookupSchoolsAsync()

        Dim pRetVal = Await PupilSchoolViewModelCollection.LoadLookupPupilSchoolsAsync(PupilID)

        ' The notification is raised after loading because the collection instance itself was
        ' swapped.
        RaisePropertyChanged("PupilSchoolViewModelCollection")

        Return pRetVal

    End Function

    Public Async Function LoadExamRecordsAsync() As Task(Of ServerReplyContext)

        ' Unlike the schools collection, this one is created once and reused on later calls.
        If ExamRecordViewModelCollection Is Nothing Then
            ExamRecordViewModelCollection = New ExamRecordViewModelCollection(RootViewModel, Me, False)
        End If

        ' ViewMode is copied on every call so a reused collection follows the pupil's current
        ' mode.
        ExamRecordViewModelCollection.ViewMode = ViewMode

        Dim pExamRecordCollection = Await ExamRecordViewModelCollection.GetItemsByPupilIDAsync(PupilID, False)

        ' After reloading, the first record is made current.
        ExamRecordViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
        ' A failed fetch sets this to False rather than leaving an earlier True in place.
        ExamRecordLoaded = pExamRecordCollection.Success

        Return pExamRecordCollection.ToServerReplyContext

    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' In case a user is asking for the data from a
        ' differnt Pupil than our currently loaded pupil,
        ' well, lets just redicrect to that pupil.
        Me.ID = ID
        ' Me.ID is assigned first because the mask-only overload loads whatever pupil Me.ID names.
        Return Await Me.GetItemAsync(IncludeDependantsMask)

    End Function

#End Region

#Region "Methods - Event Handlers"

#End Region

End Class
