' Saves a school record through its proxy, then brings the school lookup list and the lookup data
' of its child records into line with what was saved. SaveDataAsync runs user-code hooks around
' the proxy update, and each hook returns a ServerReplyContext whose Success decides whether the
' next step runs. After a successful update, UpdateLKDataAsync sends a copy of selected fields to
' the sync store. It also adds, refreshes or removes the matching row in the console's lookup
' collection, but only when that collection is a school one. Contact associations, venue rooms and
' subsidies then update their own lookup data before the model accepts its changes.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SchoolViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

#Region "Methods"

#Region "Save & Update"
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' If this first hook fails, nothing is saved and its context is returned unchanged.
        Dim lSRContext As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If (lSRContext.Success) Then

            'Proxy Declarations
            Dim lSchoolProxy As SchoolProxy = New SchoolProxy(UseMaster, False)

            If ItemModel.IsAddedOrModifiedOrDeleted Then
                lSRContext = Await BeforeUpdateUserCodeAsync()
                ' One stage is counted before the proxy call and one unit of progress after it,
                ' whatever the update returned.
                UpdateStages += 1.0R

                lSRContext = Await lSchoolProxy.UpdateSchoolModelAsync(ItemModel)
                UpdateProgress += 1.0R

                If (lSRContext.Success) Then
                    lSRContext = Await AfterUpdateUserCodeAsync()

                    If (lSRContext.Success) Then
                        Modified = False

                        Dim lLK As LKSchoolViewModelCollection = Nothing

                        ' The lookup list is used only when the display container currently holds
                        ' a school lookup collection; otherwise lLK stays Nothing and
                        ' UpdateLKDataAsync still syncs but leaves the lists alone.
                        If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKSchoolViewModelCollection Then
                            lLK = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                        End If

                        Await UpdateLKDataAsync(lSchoolProxy, lLK)

                        If Not lLK Is Nothing Then
                            lLK.RefreshLookupList()
                        End If


                        Dim lContactAssociationProxy As ContactAssociationProxy = New ContactAssociationProxy(UseMaster, False)

                        ' Each kind of child shares a single proxy across the loop, and children
                        ' without an ItemModel are skipped.
                        For Each ContactAssociation In ContactAssociationViewModelCollection.VmFilteredList
                            If Not ContactAssociation.ItemModel Is Nothing Then
                                Await ContactAssociation.UpdateLKDataAsync(lContactAssociationProxy)
                            End If
                        Next
                        ContactAssociationViewModelCollection.RefreshDependantList()

                        Dim lVenueRoomProxy As VenueRoomProxy = New VenueRoomProxy(UseMaster, False)
                        For Each VenueRoom In VenueRoomViewModelCollection.VmFilteredList
                            If Not VenueRoom.ItemModel Is Nothing Then
                                Await VenueRoom.UpdateLKDataAsync(lVenueRoomProxy)
                            End If
                        Next
                        VenueRoomViewModelCollection.RefreshDependantList()


                        Dim lSubsidyProxy As SubsidyProxy = New SubsidyProxy(UseMaster, False)
                        For Each Subsidy In SubsidyViewModelCollection.VmFilteredList
                            If Not Subsidy.ItemModel Is Nothing Then
                                Await Subsidy.UpdateLKDataAsync(lSubsidyProxy)
                            End If
                        Next
                        SubsidyViewModelCollection.RefreshDependantList()


                        ' Notifies bindings that the lookup view model may have changed after the
                        ' lists were edited.
                        Me.RaisePropertyChanged("LKViewModel")

                        ' Runs after the lookup updates because UpdateLKDataAsync decides between
                        ' add, modify and delete by reading the model's change state.
                        ItemModel.AcceptAllChanges()

                    End If

                End If

            End If

            ' The closing hook also runs when the model had no changes, provided every earlier
            ' step succeeded.
            If (lSRContext.Success) Then
                lSRContext = Await AfterUpdateProcessUserCodeAsync()
            End If

        End If

        Return lSRContext

    End Function

#End Region

#Region "Update Methods & Functions"

    ''' <summary>
    ''' Mirrors the saved school into the sync store and the lookup list; the collection argument
    ''' may be Nothing, in which case only the sync call is made.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal SchoolProxy As SchoolProxy,
                                            ByVal LKSchoolViewModelCollection As LKSchoolViewModelCollection) As Task

        Dim lSRContext As ServerReplyContext


        If ItemModel.WasAddedOrModified Then

            ' Builds a fresh SchoolModel from this view model's current values instead of sending
            ' ItemModel itself.
            Dim lLKItemModel As New SchoolModel With {.SchoolID = SchoolID,
                .DFENumber = DFENumber,
                .BillingMethod = BillingMethod,
                .Area = Area,
                .SchoolType = SchoolType,
                .Funding = Funding,
                .LocalAuthority = LocalAuthority,
                .Ward = Ward,
                .SchoolCategory = SchoolCategory,
                .Prospectus = Prospectus,
                .FinancialCode = FinancialCode,
                .LastSLANotification = LastSLANotification,
                .LastConfirmDiaryNotification = LastConfirmDiaryNotification,
                .Manager = Manager}

            lLKItemModel.Archive = Me.Archive
            lLKItemModel.AlternativeTermBreak = AlternativeTermBreak

            lSRContext = Await SchoolProxy.UpdateSchoolToSyncAsync(True, lLKItemModel)

            If Not LKSchoolViewModelCollection Is Nothing Then

                ' Fetches the lookup row from the server so the list shows the server's version of
                ' the school.
                Dim lSRLKContext As ServerLKModelReplyContext(Of LKSchoolModel) = Await SchoolProxy.SchoolLookupItemAsync(SchoolID)
                If lSRLKContext.Success AndAlso Not lSRLKContext.Model Is Nothing Then

                    Dim lLKModel As LKSchoolModel = lSRLKContext.Model

                    ' A new school is appended and made the current lookup item; an existing
                    ' school replaces the model of the row with the same Id, and nothing is added
                    ' when no row matches.
                    If ItemModel.WasAdded Then
                        If Not LKSchoolViewModelCollection.VMLK Is Nothing Then
                            Dim lVM As LKSchoolViewModel = New LKSchoolViewModel With {.LKSchoolModel = lLKModel}
                            LKSchoolViewModelCollection.VMLK.Add(lVM)
                            Await LKSchoolViewModelCollection.SetCurrentLKViewModelAsync(lVM)
                        End If
                    Else
                        If Not LKSchoolViewModelCollection Is Nothing AndAlso Not LKSchoolViewModelCollection.VMLK Is Nothing Then
                            Dim lVM As LKSchoolViewModel = LKSchoolViewModelCollection.VMLK.Where(Function(items) items.Id = SchoolID).FirstOrDefault
                            If Not lVM Is Nothing Then
                                lVM.LKSchoolModel = lLKModel
                            End If
                        End If
                    End If

                End If

            End If

        ElseIf ItemModel.WasDeleted Then

            Dim lVM As LKSchoolViewModel = Nothing

            If Not LKSchoolViewModelCollection Is Nothing Then
                ' On delete, the row is taken out of the list before the server delete is
                ' requested.
                lVM = LKSchoolViewModelCollection.VMLK.Where(Function(items) items.Id = SchoolID).FirstOrDefault
                Dim lLKModel As LKSchoolModel = lVM?.LKSchoolModel

                LKSchoolViewModelCollection.VMLK.Remove(lVM)

                ' When the filtered list ends up empty the current item is cleared; otherwise the
                ' selection is reset with -1.
                If LKSchoolViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKSchoolViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKSchoolViewModelCollection.SetSelectedAsync(-1)
                End If

            End If

            ' The delete is sent to the sync store even when no lookup collection was supplied.
            lSRContext = Await SchoolProxy.DeleteSchoolToSyncAsync(True, SchoolID)

        End If

    End Function

#End Region

#End Region

End Class
