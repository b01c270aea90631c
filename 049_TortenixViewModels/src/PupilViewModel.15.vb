' Pushes a pupil record's changes to a sync store and loads the lookup lists the pupil card binds
' to. UpdateLKData looks at the underlying model's state. It copies this view model's fields into
' a sync model and sends an update, or sends a delete by ID. LoadLookups runs its three fetches
' (disability, relationship type, ethnic group) in sequence. Each fetch wraps the returned models
' in view models, replaces the stored list, and raises change notifications so dependent bindings
' re-read. A flag makes the loading happen once per instance.
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Partial Public Class PupilViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.PupilModel)
    Implements IContactTypeViewModel

    ''' <summary>
    ''' Does nothing when the model is neither added/modified nor deleted. Because the
    ''' added/modified test comes first, it takes precedence if both states were reported.
    ''' </summary>
    Public Async Function UpdateLKData(PupilProxy As PupilProxy) As Task
        If ItemModel.WasAddedOrModified Then
            ' The sync model is filled from this view model's own properties rather than from
            ' ItemModel directly, so any logic in those property getters applies to the values
            ' sent.
            Dim thisPupilModel As New syncPupilModel
            With Me
                thisPupilModel.PupilID = .PupilID
                thisPupilModel.PupilNo = .PupilNo
                thisPupilModel.DietaryNeeds = .DietaryNeeds
                thisPupilModel.MedicalNotes = .MedicalNotes
                thisPupilModel.MedicalInformationXML = .MedicalInformationXML
                thisPupilModel.UPID = .UPID
                thisPupilModel.FreeSchoolMeals = .FreeSchoolMeals
                thisPupilModel.SEN = .SEN
                thisPupilModel.LookedAfterChild = .LookedAfterChild
                thisPupilModel.Adult = .Adult
                thisPupilModel.EducationEstablishment = .EducationEstablishment
                thisPupilModel.DisabilityNote = .DisabilityNote
                thisPupilModel.Disability1 = .Disability1
                thisPupilModel.Disability2 = .Disability2
                thisPupilModel.Disability3 = .Disability3
                thisPupilModel.Disability4 = .Disability4
                thisPupilModel.Disability5 = .Disability5
                thisPupilModel.Disability6 = .Disability6
                thisPupilModel.Disability7 = .Disability7
                thisPupilModel.Disability8 = .Disability8
                thisPupilModel.SchoolYearOffset = .SchoolYearOffset
                thisPupilModel.BeenInCare = .BeenInCare
                thisPupilModel.TimeInCare = .TimeInCare
                thisPupilModel.YoungCarer = .YoungCarer
                thisPupilModel.Contact1ID = .Contact1ID
                thisPupilModel.Contact2ID = .Contact2ID
                thisPupilModel.Contact1RelationshipType = .Contact1RelationshipType
                thisPupilModel.Contact2RelationshipType = .Contact2RelationshipType
                thisPupilModel.ContactShareInfoQuestionDate = .ContactShareInfoQuestionDate
                thisPupilModel.Contact1ShareInfoAllowed = .Contact1ShareInfoAllowed
                thisPupilModel.Contact2ShareInfoAllowed = .Contact2ShareInfoAllowed
                thisPupilModel.NationalityCode = .NationalityCode
                thisPupilModel.EthnicGroup = .EthnicGroup
                thisPupilModel.DOB = .DOB
                thisPupilModel.Gender = .Gender
                thisPupilModel.Archive = .Archive
                thisPupilModel.ArchivedDate = .ArchivedDate
            End With

            ' The whole field set is sent on every update, not only the fields that changed.
            Await PupilProxy.UpdatePupilToSyncAsync(True, thisPupilModel, False)

        ElseIf ItemModel.WasDeleted Then
            ' A delete needs only the pupil's ID, so no sync model is built on this path.
            Await PupilProxy.DeletePupilToSyncAsync(True, PupilID, False)
        End If
    End Function

    ''' <summary>
    ''' Fetches each lookup from its proxy and stores it. Always returns True, including when a
    ''' fetch reports failure.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not LookupsLoaded Then
            ' The flag is set before any await. A second call made while loading is still in
            ' progress returns True at once without waiting. A failed fetch is not retried later,
            ' because the flag stays set.
            Me.LookupsLoaded = True

            'Disability LK
            Dim DisabilityProxy As New DisabilityProxy
            ' ConfigureAwait(False) means the code after this await is not required to resume on
            ' the calling context.
            Dim disabilityLKContext = Await DisabilityProxy.DisabilityLookupAsync("", False).ConfigureAwait(False)
            Dim newDisabilityLK As New List(Of LKDisabilityViewModel)
            ' On failure an empty list is stored instead of keeping the old one, so bindings see
            ' an empty list and never Nothing.
            If disabilityLKContext.Success Then
                For Each DisabilityModel As LKDisabilityModel In disabilityLKContext.ModelList
                    Dim aLKDisability As New LKDisabilityViewModel
                    aLKDisability.LKDisabilityModel = DisabilityModel
                    newDisabilityLK.Add(aLKDisability)
                Next
                DisabilityLK = newDisabilityLK
            Else
                DisabilityLK = New List(Of LKDisabilityViewModel)
            End If

            ' The list reference was replaced, so the Available list and each disability
            ' display-name property are announced again for bindings to re-read them.
            RaisePropertyChanged("AvailableDisabilityLK")
            RaisePropertyChanged("Disability_DisplayName")
            RaisePropertyChanged("Disability1_DisplayName")
            RaisePropertyChanged("Disability2_DisplayName")
            RaisePropertyChanged("Disability3_DisplayName")
            RaisePropertyChanged("Disability4_DisplayName")
            RaisePropertyChanged("Disability5_DisplayName")
            RaisePropertyChanged("Disability6_DisplayName")
            RaisePropertyChanged("Disability7_DisplayName")
            RaisePropertyChanged("Disability8_DisplayName")

            'Relationship Type LK
            Dim thisRelationshipTypeProxy As New RelationshipTypeProxy
            Dim relationshipTypeLKContext = Await thisRelationshipTypeProxy.RelationshipTypeLookupAsync("", False).ConfigureAwait(False)
            Dim newRelationshipTypeLK As New List(Of LKRelationshipTypeViewModel)
            ' Follows the same pattern as the disability lookup: wrap each model, replace the
            ' list, and fall back to an empty list on failure.
            If relationshipTypeLKContext.Success Then
                For Each relationshipTypeModel As LKRelationshipTypeModel In relationshipTypeLKContext.ModelList
                    Dim aLKRelationshipType As New LKRelationshipTypeViewModel
                    aLKRelationshipType.LKRelationshipTypeModel = relationshipTypeModel
                    newRelationshipTypeLK.Add(aLKRelationshipType)
                Next
                RelationshipTypeLK = newRelationshipTypeLK
            Else
                RelationshipTypeLK = New List(Of LKRelationshipTypeViewModel)
            End If

            ' Refreshes both contacts' relationship display names, since both read from the same
            ' lookup list.
            RaisePropertyChanged("AvailableRelationshipTypeLK")
            RaisePropertyChanged("RelationshipType_DisplayName")
            RaisePropertyChanged("Contact1RelationshipType_DisplayName")
            RaisePropertyChanged("Contact2RelationshipType_DisplayName")

            'EthnicGroup LK
            Dim EthnicGroupProxy As New EthnicGroupProxy
            Dim ethnicgroupLKContext = Await EthnicGroupProxy.EthnicGroupLookupAsync("", False).ConfigureAwait(False)
            Dim newEthnicGroupLK As New List(Of LKEthnicGroupViewModel)
            ' Follows the same wrap-or-empty pattern for ethnic groups.
            If ethnicgroupLKContext.Success Then
                For Each ethnicgroupModel As LKEthnicGroupModel In ethnicgroupLKContext.ModelList
                    Dim aLKEthnicGroup As New LKEthnicGroupViewModel
                    aLKEthnicGroup.LKEthnicGroupModel = ethnicgroupModel
                    newEthnicGroupLK.Add(aLKEthnicGroup)
                Next
                EthnicGroupLK = newEthnicGroupLK
            Else
                EthnicGroupLK = New List(Of LKEthnicGroupViewModel)
            End If
            RaisePropertyChanged("AvailableEthnicGroupLK")
            RaisePropertyChanged("EthnicGroup_DisplayName")
            RaisePropertyChanged("EthnicGroup_DisplayName")

        End If
        ' The Boolean result does not report whether the lookups loaded successfully.
        Return True

    End Function

End Class
