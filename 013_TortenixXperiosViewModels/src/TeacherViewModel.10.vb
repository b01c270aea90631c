' Adds save validation, tab-driven loading and command follow-up to the teacher record view model.
' Saving depends on the contract collection's own check. Each tab switch loads only the lookups or
' child collections that tab shows, so data is fetched when first needed. After a successful
' command the tabs go back to a start position and activity plan lookups are fetched again for the
' current ID. Qualifications load into a collection that is created once and then reused, with its
' view mode copied from this record.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.DataTypeEnum
Imports Tortenix.Xperios.Core.ViewEnums
Imports Tortenix.Xperios.Core.ViewModels
Imports Tortenix.Xperios.Core.ViewModels.DataListViewModels.NonRecordModelViewModels
Imports Tortenix.Xperios.Models

Partial Public Class TeacherViewModel

    ''' <summary>
    ''' Performs validation that we have all required information to be able to save.
    ''' </summary>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

        Dim ReplyContext = New ServerReplyContext

        ' A deleted record skips every check, and the newly created context is returned unchanged.
        If ItemModel.IsDeleted() Then Return ReplyContext
        'Save ITT Trainee details
        If TeacherContractViewModelCollection IsNot Nothing Then
            ' The contract collection's reply replaces the local one, so a failure and its error
            ' details go straight back to the caller.
            ReplyContext = Await TeacherContractViewModelCollection.OKToSaveAsync()
            If Not ReplyContext.Success Then Return ReplyContext
        End If

        Return ReplyContext
    End Function

#Region "ILoadViewModelAsync"

    ''' <summary>
    ''' Gets the tab index changed.
    ''' </summary>
    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task

        ' Tabs not listed here load nothing, but they still reach the profile and toolbar reset at
        ' the end.
        Select Case NewTabIndex

            Case 2
                Dim ReplyContext = Await ActivityPlanViewModelCollection.GetActivityPlanLookupsForTeacherAsync(ID)
                If Not ReplyContext.Success Then
                    ' Failures are shown to the user rather than returned, so the tab switch still
                    ' completes.
                    BaseViewModel.DisplayErrorMessage("Get Activity Plans", ReplyContext.ErrorContext, True, Nothing)
                End If

            Case 3
                Dim ReplyContext = Await ActivityPlanViewModelCollection.DiaryPreLoadAsync()
                If Not ReplyContext.Success Then
                    BaseViewModel.DisplayErrorMessage("LoadAsync Activities", ReplyContext.ErrorContext, True, Nothing)
                End If

            Case 4
                Await LoadListLookupsAsync(VMTeacherListLookupEnum.PayScale)
                Await LoadListLookupsAsync(VMTeacherListLookupEnum.AcademicYear)
                Await LoadListLookupsAsync(VMTeacherListLookupEnum.AcademicYearTerm)

                ' If no contract is current, the first one is selected so the pay scale rows below
                ' have a parent.
                If TeacherContractViewModelCollection.CurrentListViewModel Is Nothing Then
                    Await TeacherContractViewModelCollection.SetCurrentListItemAsync(SetCurrentRecordEnum.FirstRecord, True)
                End If

                If TeacherContractViewModelCollection.CurrentListViewModel IsNot Nothing Then
                    If TeacherContractViewModelCollection.CurrentListViewModel.TeacherPayScaleViewModelCollection IsNot Nothing Then
                        For Each vmTeacherCurrentSalary As TeacherPayScaleViewModel In TeacherContractViewModelCollection.CurrentListViewModel.TeacherPayScaleViewModelCollection.VmList
                            ' Raising a change on each row's description makes bound views read it
                            ' again now that the pay scale lookups above are loaded.
                            vmTeacherCurrentSalary.RaisePropertyChanged(NameOf(vmTeacherCurrentSalary.PayScale_PayScaleDsc))
                        Next
                    End If
                End If
            Case 6
                ' This is copied on every visit, so the collection follows any change to the
                ' current academic year.
                NonWorkingTimeViewModelCollection.AcademicYearNo = CurrentAcademicYearNo
            Case 7
                'instantiating Teacher pay claim viewmodel on Allowance tab.
                If TeacherPayClaimViewModelCollection Is Nothing Then
                    ' Created only on the first visit; later visits reuse it without reloading pay
                    ' claim dates or lookups.
                    TeacherPayClaimViewModelCollection = New TeacherPayClaimViewModelCollection(RootViewModel, Me, False) With {.ComplexViewModel = False}
                    Await TeacherPayClaimViewModelCollection.LoadPayClaimDatesAsync(TeacherID)
                    Await TeacherPayClaimViewModelCollection.LoadLookupsAsync()
                    ' Raised after loading so bindings pick up a collection that is already
                    ' filled.
                    RaisePropertyChanged(NameOf(TeacherPayClaimViewModelCollection))
                End If
        End Select

        ' Runs for every tab number, including those with no case above.
        Me.TabProfileIndex = 0
        Me.ToolbarCoordinator.RefreshToolbarOnce()

    End Function

#End Region


#Region "IRecordCardViewModel"

    ''' <summary>
    ''' Process the command (provided by ProcessCommand Method) adding common checks and response to secure access and invalid
    ''' </summary>
    ''' <param name="Param">represents the command and any parameter coded as {command} {parameter}</param>
    ''' <returns></returns>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Dim ReplyContext = Await MyBase.ProcessCommandAsync(Param)
        If ReplyContext.Success = True Then
            ' The tabs are reset only when the base command succeeded.
            Await ResetTabIndex()
        End If
        Return ReplyContext

    End Function


    Public Async Function ResetTabIndex() As Task
        ' A new record opens on tab 1 and an existing one on tab 0.
        If Me.ObjectState = ObjectStateEnum.NewRecord Then
            Me.SelectedTabIndex = 1
        Else
            Me.SelectedTabIndex = 0
        End If

        Me.TabProfileIndex = 0

        ' This is the same lookup that tab 2 loads.
        Dim Reply = Await Me.ActivityPlanViewModelCollection.GetActivityPlanLookupsForTeacherAsync(Me.ID)
        If Not Reply.Success Then
            BaseViewModel.DisplayErrorMessage("Get Activity Plans", Reply.ErrorContext, True, Nothing)
        End If
    End Function
    Public Async Function LoadTeacherQualificationsAsync() As Task(Of ServerReplyContext)

        If Me.TeacherQualificationViewModelCollection Is Nothing Then
            Me.TeacherQualificationViewModelCollection = New TeacherQualificationViewModelCollection(RootViewModel, Me, True)
        End If
        ' Set Access Rights so not exceeded for user as able to Lock one change to another by simply loading
        Me.TeacherQualificationViewModelCollection.ViewMode = Me.ViewMode

        Dim replyContext As ServerModelListReplyContext(Of TeacherQualificationModel) = Await Me.TeacherQualificationViewModelCollection.GetItemsByTeacherIDAsync(Me.TeacherID, True)

        ' The first record is made current whether or not the fetch succeeded.
        Me.TeacherQualificationViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)
        ' A failed fetch leaves the loaded flag False.
        Me.TeacherQualificationLoaded = replyContext.Success

        Return replyContext.ToServerReplyContext

    End Function

#End Region


End Class
