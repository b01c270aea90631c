' Loads, saves and synchronises one pupil record card through a PupilProxy. GetLookupItem fetches
' the pupil's lookup entry once and then loads the lookups. Save validates the record, runs the
' before-update user code, sends the item model to the server and runs the after-update user code.
' It then hands the same proxy and the console's lookup collection to UpdateLKData. UpdateLKData
' writes the pupil's fields to the sync table and adds, replaces or removes the matching entry in
' the in-memory lookup list. AcceptAllChanges runs only after UpdateLKData, because that method
' branches on the model's added, modified and deleted flags.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy

Partial Public Class PupilViewModel
    Inherits RecordCardBaseViewModel(Of PupilModel)
    Implements IContactTypeViewModel


    ''' <summary>
    ''' The proxy's reply is returned only when LKViewModel is still Nothing; once it is set, a new
    ''' ServerReplyContext is returned with no server call.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Threading.Tasks.Task(Of ServerReplyContext)
        If Me.LKViewModel Is Nothing Then

            Using _DataProxy As New PupilProxy()
                Dim _ServerReplyContext = Await _DataProxy.PupilLookupByPupilIDAsync(Me.ID, False)
                If _ServerReplyContext.Success Then
                    ' Only the first model in the list is used; an empty list leaves LKViewModel
                    ' as Nothing, so the next call queries the server again.
                    If _ServerReplyContext.ModelList.Count > 0 Then
                        Me.LKViewModel = New LKPupilViewModel With {.LKPupilModel = _ServerReplyContext.ModelList(0)}


                        ' Lookups are loaded only once a lookup model has been found.
                        Await Me.LoadLookups()

                    End If

                End If
                Return _ServerReplyContext
            End Using

        End If

        Return New ServerReplyContext

    End Function

    Public Overrides Async Function Save() As Threading.Tasks.Task(Of ServerReplyContext)
        Dim _ServerReplyContext As ServerReplyContext
        ' If OKToSave fails, its reply is returned as is, and no screen update is started or
        ' ended.
        _ServerReplyContext = Me.OKToSave()
        If _ServerReplyContext.Success Then
            ' Paired with EndScreenUpdate below, which is reached whether or not the later steps
            ' succeed.
            Me.StartScreenUpdate("Updating " & Me.DisplayName, 0)

            _ServerReplyContext = Await Me.BeforeUpdateUserCode
            If _ServerReplyContext.Success Then

                '############ Update Pupil
                Using _PupilProxy As New PupilProxy()

                ' With no pending change there is no server call, and the reply from
                ' BeforeUpdateUserCode is returned.
                If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' UpdateStages is raised before the call and UpdateProgress after it, so this
                    ' save counts as one stage.
                    Me.UpdateStages += 1
                    _ServerReplyContext = Await _PupilProxy.UpdatePupilAsync(Me.ItemModel, False)

                    Me.UpdateProgress += 1


                    If _ServerReplyContext.Success Then

                        ' Stays Nothing when the console shows another kind of lookup collection;
                        ' UpdateLKData then still writes the sync table but leaves every lookup
                        ' list alone.
                        Dim oPupilLKPupilViewModelCollection As LKPupilViewModelCollection = Nothing
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKPupilViewModelCollection Then
                            oPupilLKPupilViewModelCollection = DirectCast(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKPupilViewModelCollection)
                        End If

                        'Something after Update see PostPupilAttExcPeriod for Example
                        _ServerReplyContext = Await Me.AfterUpdateUserCode

                        If _ServerReplyContext.Success Then
                            ' Modified is cleared only after both the server update and the
                            ' after-update user code succeed.
                            Me.Modified = False
                            'Update Lookup Data
                            Await Me.UpdateLKData(_PupilProxy, oPupilLKPupilViewModelCollection)

                            If Not oPupilLKPupilViewModelCollection Is Nothing Then
                                oPupilLKPupilViewModelCollection.RefreshLookupList()
                            End If

                            Me.RaisePropertyChanged("LKViewModel")

                            ' Must stay after UpdateLKData, which reads WasAdded,
                            ' WasAddedOrModified and WasDeleted before they are reset.
                            Me.ItemModel.AcceptAllChanges()
                        End If

                    End If

                End If
                End Using

            End If

            Me.EndScreenUpdate()
        End If

        Return _ServerReplyContext
    End Function

    ''' <summary>
    ''' Receives Save's open proxy, so all sync and lookup calls share that proxy instance.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal PupilProxy As PupilProxy, ByVal LKPupilViewModelCollection As LKPupilViewModelCollection) As Threading.Tasks.Task
        If Me.ItemModel.WasAddedOrModified Then
            ' The sync model is built field by field from this view model's properties, so a new
            ' pupil field reaches the sync table only if it is copied here.
            Dim _syncPupilModel As New syncPupilModel

            _syncPupilModel.PupilID = Me.PupilID
            _syncPupilModel.PupilNo = Me.PupilNo
            _syncPupilModel.DietaryNeeds = Me.DietaryNeeds
            _syncPupilModel.MedicalNotes = Me.MedicalNotes
            _syncPupilModel.MedicalInformationXML = Me.MedicalInformationXML
            _syncPupilModel.UPID = Me.UPID
            _syncPupilModel.FreeSchoolMeals = Me.FreeSchoolMeals
            _syncPupilModel.SEN = Me.SEN
            _syncPupilModel.LookedAfterChild = Me.LookedAfterChild

            _syncPupilModel.Adult = Me.Adult
            _syncPupilModel.EducationEstablishment = Me.EducationEstablishment


            _syncPupilModel.DisabilityNote = Me.DisabilityNote
            _syncPupilModel.Disability1 = Me.Disability1
            _syncPupilModel.Disability2 = Me.Disability2
            _syncPupilModel.Disability3 = Me.Disability3
            _syncPupilModel.Disability4 = Me.Disability4
            _syncPupilModel.Disability5 = Me.Disability5
            _syncPupilModel.Disability6 = Me.Disability6
            _syncPupilModel.Disability7 = Me.Disability7
            _syncPupilModel.Disability8 = Me.Disability8

            _syncPupilModel.SchoolYearOffset = Me.SchoolYearOffset

            '// Date in care info
            _syncPupilModel.BeenInCare = Me.BeenInCare
            _syncPupilModel.TimeInCare = Me.TimeInCare

            _syncPupilModel.YoungCarer = Me.YoungCarer

            _syncPupilModel.Contact1ID = Me.Contact1ID
            _syncPupilModel.Contact2ID = Me.Contact2ID
            _syncPupilModel.Contact1RelationshipType = Me.Contact1RelationshipType
            _syncPupilModel.Contact2RelationshipType = Me.Contact2RelationshipType
            _syncPupilModel.ContactShareInfoQuestionDate = Me.ContactShareInfoQuestionDate
            _syncPupilModel.Contact1ShareInfoAllowed = Me.Contact1ShareInfoAllowed
            _syncPupilModel.Contact2ShareInfoAllowed = Me.Contact2ShareInfoAllowed


            _syncPupilModel.NationalityCode = Me.NationalityCode
            _syncPupilModel.EthnicGroup = Me.EthnicGroup
            _syncPupilModel.DOB = Me.DOB
            _syncPupilModel.Gender = Me.Gender
            _syncPupilModel.Archive = Me.Archive
            _syncPupilModel.ArchivedDate = Me.ArchivedDate

            '// Update Pupil to Sync table
            Await PupilProxy.UpdatePupilToSyncAsync(True, _syncPupilModel, False)


            ' The sync update's reply is not inspected; the lookup refresh runs regardless.
            If Not LKPupilViewModelCollection Is Nothing Then
                '// Ok lets Update the Look up Table
                'Make a service call to get the Lookup Information For the Pupil just updated 
                Dim _ServerLKModelReplyContext As ServerLKModelReplyContext(Of LKPupilModel) = Await PupilProxy.PupilLookupItemAsync(Me.PupilID, False)

                'did we get a lookup item object back and did it Succeed
                If _ServerLKModelReplyContext.Success AndAlso _ServerLKModelReplyContext.Model IsNot Nothing Then
                    ' The lookup row comes from the server rather than being built locally, so its
                    ' fields match what the server now holds.
                    Dim _LKPupilModel As LKPupilModel = _ServerLKModelReplyContext.Model
                    'Did we Add a Pupil Then we need to add it to the lookup table collection
                    If Me.ItemModel.WasAdded Then
                        ' For an added pupil the fresh entry is appended; a modified pupil has its
                        ' existing entry's model replaced instead.
                        If LKPupilViewModelCollection.vmLK IsNot Nothing Then
                            LKPupilViewModelCollection.vmLK.Add(New LKPupilViewModel With {.LKPupilModel = _LKPupilModel})
                        End If
                    ElseIf LKPupilViewModelCollection.vmLK IsNot Nothing Then
                        ' FirstOrDefault gives Nothing when the pupil is not in the loaded list,
                        ' and then nothing is changed.
                        Dim _LKPupilViewModel As LKPupilViewModel = LKPupilViewModelCollection.vmLK.Where(Function(Item) Item.ID = Me.PupilID).FirstOrDefault
                        If _LKPupilViewModel IsNot Nothing Then
                            _LKPupilViewModel.LKPupilModel = _LKPupilModel
                        End If
                    End If
                End If

            End If

        ElseIf Me.ItemModel.WasDeleted Then
            ' For a deletion the entry is removed from the list first, and the sync row is deleted
            ' even when no lookup collection was passed.
            Dim _LKPupilViewModel As LKPupilViewModel = Nothing
            Dim _LKPupilModel As LKPupilModel

            If Not LKPupilViewModelCollection Is Nothing AndAlso LKPupilViewModelCollection.vmLK IsNot Nothing Then
                _LKPupilViewModel = LKPupilViewModelCollection.vmLK.Where(Function(Item) Item.ID = Me.PupilID).FirstOrDefault
                If _LKPupilViewModel IsNot Nothing Then
                    _LKPupilModel = _LKPupilViewModel.LKPupilModel
                    LKPupilViewModelCollection.vmLK.Remove(_LKPupilViewModel)
                End If
            End If

            ' Only the PupilID is needed to remove the pupil from the sync table.
            Await PupilProxy.DeletePupilToSyncAsync(True, Me.PupilID, False)

        End If

    End Function

End Class
