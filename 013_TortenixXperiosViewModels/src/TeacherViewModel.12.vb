Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeacherViewModel
    Implements IContactTypeViewModel, IActivityClientViewModel

#Region " Save Data "

    ''' <summary>
    '''     Update all changes to the database. Calls the correct Insert/Update functions.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' TSR always holds the latest reply. When the model has no changes, the save branch is
        ' skipped and the pre-process reply reaches the final check unchanged. The
        ' post-process reply is returned as it is, without a further check.
        Dim TSR As ServerReplyContext

        ' Call Pre Process Function
        TSR = Await BeforeUpdateProcessUserCodeAsync()

        ' Check reply
        If TSR.Success = False Then Return TSR

        ' ###################################################

        ' Pre user processing

        ' Declare and initialise the proxy
        Dim MyTeacherProxy As TeacherProxy

        ' Create a new proxy object, updating in Master if required
        MyTeacherProxy = New TeacherProxy(UseMaster, False)

        ' ###################################################

        ' If data has been added, modified or deleted
        If ItemModel.IsAddedOrModifiedOrDeleted = True Then

            ' Call user code function
            TSR = Await BeforeUpdateUserCodeAsync()

            ' A stage is counted before the proxy call, but progress is counted only after the
            ' call returns. If the call throws, progress stays one behind stages. For example,
            ' with UpdateStages = 1 and UpdateProgress = 0, a completed call brings progress
            ' to 1.
            UpdateStages += 1

            ' If this reply fails, the function returns before the after-update hook, the
            ' Modified reset, the lookup and child refreshes, and AcceptAllChanges. The model
            ' therefore keeps its added, modified or deleted flags.
            TSR = Await MyTeacherProxy.UpdateTeacherModelAsync(ItemModel)

            ' Progress is advanced whether the reply succeeded or failed, so a failed save
            ' still counts as a finished step.
            UpdateProgress += 1

            ' Check reply
            If TSR.Success = False Then Return TSR

            ' Handle post update
            TSR = Await AfterUpdateUserCodeAsync()

            ' Check reply
            If TSR.Success = False Then Return TSR

            ' ###################################################

            ' Post user processing

            Modified = False

            ' Declare the LK Collection
            Dim MyLKTeacherViewModelCollection As LKTeacherViewModelCollection = Nothing

            ' Check the static property for a valid reference
            If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKTeacherViewModelCollection Then

                ' Get a typed reference to the LKViewModelCollection
                MyLKTeacherViewModelCollection = DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKTeacherViewModelCollection)

            End If

            ' Update the LK collection with the new/updated/deleted data
            Await UpdateLKDataAsync(MyTeacherProxy, MyLKTeacherViewModelCollection)

            ' Check for a valid collection
            If MyLKTeacherViewModelCollection IsNot Nothing Then

                ' Refresh the lookup list for the sub collection to reflect the changes
                MyLKTeacherViewModelCollection.RefreshLookupList()

            End If

            ' ###################################################


            ' NO USER PROCESSING THIS SECTION

            ' ###################################################

            ' Refresh any lookup lists that may rely on the changes being saved

            ' NO USER PROCESSING THIS SECTION

            ' Create a new proxy object
            Dim MyTeacherContractProxy As TeacherContractProxy

            ' Create a new proxy object, updating in Master if required
            MyTeacherContractProxy = New TeacherContractProxy(UseMaster, False)

            ' Validate the data for saving
            For Each MyViewModel As TeacherContractViewModel In TeacherContractViewModelCollection.VmFilteredList

                ' Check if the view model is not for a new contact
                If MyViewModel.ItemModel Is Nothing = False Then

                    ' Save the view model
                    Await MyViewModel.UpdateLKDataAsync(MyTeacherContractProxy)

                End If

            Next

            ' Update any collection or sub collection view models here
            TeacherContractViewModelCollection.RefreshDependantList()

            ' ###################################################

            ' Declare the proxy for each collection type
            Dim MyTeacherActivityProxy As TeacherActivityProxy

            ' Create a new proxy object, updating in Master if required
            MyTeacherActivityProxy = New TeacherActivityProxy(UseMaster, False)

            ' Validate the data for saving
            For Each MyViewModel As TeacherActivityViewModel In TeacherActivityViewModelCollection.VmFilteredList

                ' Check if the view model is not for a new contact
                If MyViewModel.ItemModel Is Nothing = False Then

                    ' Save the view model
                    Await MyViewModel.UpdateLKDataAsync(MyTeacherActivityProxy)

                End If

            Next

            ' Update any collection or sub collection view models here
            TeacherActivityViewModelCollection.RefreshDependantList()

            ' ###################################################


            ' ###################################################

            ' Update the ViewModel LK Properties
            RaisePropertyChanged("LKViewModel")

            ' Calling AcceptChanges on the model confirms the current validation
            ' state and values are confirmed and correct for this moment. This 
            ' clears any IsDirty flag and must be called last in the save function
            ItemModel.AcceptAllChanges()

        End If

        ' Check reply
        If TSR.Success = False Then Return TSR

        ' Call Post Process Function
        TSR = Await AfterUpdateProcessUserCodeAsync()

        ' ###################################################

        ' Everything is ok so return the success reply
        Return TSR

    End Function

#End Region

#Region " Update LK Data "

    ''' <summary>
    ''' This reads ItemModel.WasAddedOrModified and WasDeleted, so it must run before
    ''' AcceptAllChanges clears those flags. The collection may be Nothing. In that case the
    ''' sync table is still written and only the on-screen lookup list is left alone.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(TeacherProxy As TeacherProxy, LKTeacherViewModelCollection As LKTeacherViewModelCollection) As Task

        ' Declare reply variable
        Dim SR As ServerReplyContext

        ' Check for new added
        If ItemModel.WasAddedOrModified = True Then

            ' Insert/Update the lookup database as required
            Dim MyModel As New TeacherModel With {.TeacherID = TeacherID,
                                                      .DateStarted = DateStarted,
                                                      .DateFinished = DateFinished,
                                                      .PayReference = PayReference,
                                                      .DOB = DOB,
                                                      .QualifiedTeacher = QualifiedTeacher,
                                                      .DfEENo = DfEENo,
                                                      .TravelBase = TravelBase,
                                                      .Area = Area,
                                                      .Faculty = Faculty,
                                                      .LineManager = LineManager,
                                                      .TeacherQualification = TeacherQualification,
                                                      .BioText = BioText,
                                                      .VisionModerator = VisionModerator,
                                                      .VisionAdministrator = VisionAdministrator,
                                                      .DBSCheck = DBSCheck,
                                                      .DBSCheckSubmit = DBSCheckSubmit,
                                                      .DBSCheckRef = DBSCheckRef,
                                                      .DBSFormSentToContactDate = DBSFormSentToContactDate,
                                                      .DBSFormReturnedFromContactDate = DBSFormReturnedFromContactDate,
                                                      .DBSCheckNotes = DBSCheckNotes,
                                                      .EWCRegistrationExpires = EWCRegistrationExpires,
                                                      .EWCRegistrationCategory = EWCRegistrationCategory,
                                                      .SafeguardingTraining = SafeguardingTraining,
                                                      .LastObservation = LastObservation,
                                                      .NINumber = NINumber,
                                                      .JobRole = JobRole,
                                                      .LastObservation1 = LastObservation1,
                                                      .SafeguardingNotes = SafeguardingNotes,
                                                      .ObservationNotes = ObservationNotes,
                                                      .PLIExpires = PLIExpires,
                                                      .PLINotes = PLINotes,
                                                      .EmergencyContactName = EmergencyContactName,
                                                      .EmergencyContactTelNo = EmergencyContactTelNo,
                                                      .EmergencyContactEmail = EmergencyContactEmail,
                                                      .Preferences = Preferences,
                                                      .FacultyManager = FacultyManager
                                                  }

            ' Archive is copied onto the sync copy as well, so the sync record carries the
            ' archive state along with the other fields.
            MyModel.Archive = Archive

            ' The sync write receives the copy built above from this view model's property
            ' values, not ItemModel itself.
            SR = Await TeacherProxy.UpdateTeacherToSyncAsync(True, MyModel)

            ' Check for a valid collection
            If LKTeacherViewModelCollection IsNot Nothing Then

                ' The lookup item is fetched again from the server after the sync write, so
                ' the list shows the server's lookup form of the record. If the reply fails or
                ' has no model, the lookup list is left as it was.
                Dim MyServerLKModelReplyContext As ServerLKModelReplyContext(Of LKTeacherModel)

                ' Get the LKItem
                MyServerLKModelReplyContext = Await TeacherProxy.TeacherLookupItemAsync(TeacherID)

                ' Reply has a valid model
                If MyServerLKModelReplyContext.Success = True AndAlso MyServerLKModelReplyContext.Model IsNot Nothing Then

                    ' An added record gets a new lookup view model that becomes the current
                    ' item. A modified record only has its existing entry's model replaced. In
                    ' both cases nothing happens while VMLK is Nothing.
                    Dim MyLKTeacherModel As LKTeacherModel

                    ' Get the LKTeacherModel into a local variable
                    MyLKTeacherModel = MyServerLKModelReplyContext.Model

                    ' Check for newly created
                    If ItemModel.WasAdded = True Then

                        ' Check for initalized VMLK 
                        If LKTeacherViewModelCollection.VMLK IsNot Nothing Then

                            ' Create a new client list lookup view model
                            Dim MyLKTeacherViewModel As New LKTeacherViewModel With {.LKTeacherModel = MyLKTeacherModel}

                            ' Add the view model to the view model collection
                            LKTeacherViewModelCollection.VMLK.Add(MyLKTeacherViewModel)

                            ' Set this to the currently selected LK Item
                            Await LKTeacherViewModelCollection.SetCurrentLKViewModelAsync(MyLKTeacherViewModel)

                        End If

                    Else

                        ' If no entry with this TeacherID is in VMLK, the modified record is
                        ' not inserted, and the lookup list simply stays without it.
                        If LKTeacherViewModelCollection.VMLK IsNot Nothing Then

                            ' Get the lookup item from the collection
                            Dim MyLKTeacherViewModel As LKTeacherViewModel

                            ' Get the viewmodel that matches this item
                            MyLKTeacherViewModel = LKTeacherViewModelCollection.VMLK.Where(Function(x) x.ID = TeacherID).FirstOrDefault

                            ' Check for not found (probably filtered)
                            If MyLKTeacherViewModel IsNot Nothing Then

                                ' Update the teacher model
                                MyLKTeacherViewModel.LKTeacherModel = MyLKTeacherModel

                            End If

                        End If

                    End If

                End If

            End If

        Else

            ' Check for deleted
            If ItemModel.WasDeleted = True Then

                ' Declare a link table view model
                Dim MyLKTeacherViewModel As LKTeacherViewModel = Nothing

                ' Check for not nothing
                If LKTeacherViewModelCollection IsNot Nothing Then

                    ' Find it in the list
                    MyLKTeacherViewModel = LKTeacherViewModelCollection.VMLK.Where(Function(x) x.ID = TeacherID).FirstOrDefault

                    ' Check for a valid view model
                    If MyLKTeacherViewModel IsNot Nothing Then

                        ' Remove the model from the view model collection
                        LKTeacherViewModelCollection.VMLK.Remove(MyLKTeacherViewModel)

                    End If

                    ' Check for empty collection
                    If LKTeacherViewModelCollection.VMFilteredLK.Count = 0 Then

                        ' Clear the current selection
                        Await LKTeacherViewModelCollection.SetCurrentLKViewModelAsync(Nothing)

                    Else

                        ' Clear the current selection
                        Await LKTeacherViewModelCollection.SetSelectedAsync(-1)

                    End If

                End If

                ' ###################################################

                ' Delete from the LK table
                SR = Await TeacherProxy.DeleteTeacherToSyncAsync(True, TeacherID)

            End If

        End If

    End Function

#End Region


End Class
