' Manages the study card's lifecycle: loading child collections, checking the study before a save,
' rebuilding study items after a fetch, loading pupil activity when its tab is first opened, and
' preparing members before an update. Save checks go in a set order and stop at the first failure.
' After the study fields pass, each loaded member runs its own check. Pupil activity is loaded
' only once, and the PupilActivityLoaded flag records that it has been done.
Imports Microsoft.SqlServer.Management
Imports Tortenix.Xperios.Client.Extensions.UI
Imports Tortenix.Xperios.Client.Helpers.UI
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class StudyViewModel
    Implements IPupilActivityParentViewModel 'Required for Item Cost at Pupil Activity level
    Implements IActivityServiceViewModel
#Region "View Model"
#Region "Initialisation"

    ''' <summary>
    ''' The three collections load one after another, each awaited before the next starts. The
    ''' item-cost refresh runs last, and only its reply is returned.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Await StudyMemberViewModelCollection.InitialiseDataloadAsync
        Await ContactLedgerViewModelCollection.InitialiseDataloadAsync
        Await ContactActivityViewModelCollection.InitialiseDataloadAsync
        Return Await Me.RefreshItemCostsFromStudyMembersAsync()
    End Function

#End Region
#Region "IBaseCardViewModel"
    ''' <summary>
    ''' There are a lot of things which need to be set before saving a study, but the critical ones need to be set right
    ''' </summary>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
        ' A fresh ServerReplyContext means success, so each check below returns early only when it
        ' fails.
        Dim Reply As New ServerReplyContext

        ' VB string equality treats Nothing as "", so a missing name is rejected here too.
        If Me.StudyDsc = "" Then
            Reply.SetError("Save Study", "Please assign the Study a name", "")
            Return Reply
        End If

        ' The pattern accepts one or more letters, digits or hyphens. For example, "AB-12" passes,
        ' while "AB 12" and "" fail.
        If String.IsNullOrWhiteSpace(Me.StudyCode) OrElse Not System.Text.RegularExpressions.Regex.IsMatch(Me.StudyCode, "^[a-zA-Z0-9-]+$") Then
            Reply.SetError("Save Study", "Study Code may only contain alphanumeric characters with no spaces.", "")
            Return Reply
        End If

        If Me.ServiceType_ServiceTypeCategory <> ServiceTypeCategoryEnum.StudyCategoryType Then
            Reply.SetError("Save Study", "Please select a Service Type with an Study Category Type", "")
            Return Reply
        End If

        ' Equal start and end dates pass, because only an end date before the start is rejected.
        If Me.EndDate < Me.StartDate Then
            Reply.SetError("Save Study", "Please ensure the Study date range is correct", "")
            Return Reply
        End If

        ' Member checks run only after every study-level check has passed.
        Return Await Me.OKToSaveStudyMembersAsync()
    End Function

    ''' <summary>
    ''' Runs each loaded member's own save check and returns the first failure. Members not
    ''' loaded yet are not checked.
    ''' </summary>
    Private Async Function OKToSaveStudyMembersAsync() As Task(Of ServerReplyContext)
        ' A collection that has not been created counts as success. Members are checked in list
        ' order.
        If StudyMemberViewModelCollection IsNot Nothing Then
            For Each Member As StudyMemberViewModel In StudyMemberViewModelCollection.VmList
                Dim Reply As ServerReplyContext = Await Member.OKToSaveAsync()
                If Not Reply.Success Then Return Reply
            Next
        End If
        Return New ServerReplyContext
    End Function

#End Region
#Region "After Get"
    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        ' The collection is replaced on every fetch, so items from an earlier fetch are dropped.
        StudyItemViewModelCollection = New StudyItemViewModelCollection(Me, Me, True)
        ' The filter is built by concatenation. For example, Study 42 gives "Study ='42'".
        Dim StudyItem_Reply = Await New DataProxy.StudyItemProxy().StudyItemLookupAsync("Study ='" & Study.ToString & "'")
        ' If the lookup fails, the collection stays empty and the method still returns success.
        If StudyItem_Reply.Success Then
            For Each lkModel In StudyItem_Reply.ModelList
                Dim newVM As New StudyItemViewModel(StudyItemViewModelCollection, True, Nothing, New LKStudyItemViewModel With {.LKStudyItemModel = lkModel}, False)
            Next
        End If
        ' Raised after filling, so bindings pick up the new collection with its items.
        RaisePropertyChanged("StudyItemViewModelCollection")

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Fetches the relevant Pupil Activity records based on what tab they selected 
    ''' </summary>
    ''' <param name="NewTabIndex"></param>
    ''' <returns></returns>
    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        Select Case NewTabIndex
            Case 1
                ' The flag is set before the awaits, so switching back to this tab while loading
                ' does not start a second load.
                If Not Me.PupilActivityLoaded Then
                    Me.PupilActivityLoaded = True

                    Await LoadListLookupsAsync(VMStudyListLookupEnum.LeaveReason)
                    Await LoadListLookupsAsync(VMStudyListLookupEnum.DiscountCode)
                    Me.StudyMemberViewModelCollection.RaisePropertyChanged("AvailableAcademicYearLK")
                    Me.StudyMemberViewModelCollection.FilterBy = PupilActivityViewModelCollection.FilterByEnum.FilterByStudy
                    Me.StudyMemberViewModelCollection.FilteredKey = Me.Study
                    ' FirstOrDefault gives Nothing when the current academic year is not in the
                    ' available list.
                    Me.StudyMemberViewModelCollection.FilteredAcademicYear = Me.AvailableAcademicYearLK.Where(Function(x) x.AcademicYearNo = CurrentAcademicYearNo).FirstOrDefault
                    Await StudyMemberViewModelCollection.LoadStudyMembersByStudyAsync(Me.Study)
                End If
                ' This is set on every visit to tab 1, not only on the first one.
                StudyMemberViewModelCollection.OnPupilActivityListTab = True
            Case Else
                StudyMemberViewModelCollection.OnPupilActivityListTab = False
        End Select
        ' The toolbar is refreshed after every tab change, whichever tab is chosen.
        Me.ToolbarCoordinator.RefreshToolbarOnce()

    End Function
#End Region
#Region "Contextual Sidepanel Toolbar Methods"
    Public Overrides Async Function SelectCheckBoxAsync() As Task
        ' This toggles the checkbox mode. When it is switched off, the current selected item is
        ' set again.
        StudyMemberViewModelCollection.ShowSelectCheckBox = Not StudyMemberViewModelCollection.ShowSelectCheckBox
        'Tell the Child Collection and all of its child collections and models to show the CheckBox       
        If Not StudyMemberViewModelCollection.ShowSelectCheckBox Then Await StudyMemberViewModelCollection.SetCurrentListItemAsync(StudyMemberViewModelCollection.SelectedDataItem)
    End Function
#End Region
#Region "Before Update/Add"

    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' Item costs are pushed to members before stages are incremented. The ?. skips the
        ' increment when the collection is Nothing.
        Await UpdateDelegatesWithNewItemCostAsync()
        StudyMemberViewModelCollection?.IncrementUpdatePupilActivityStages()
        Return New ServerReplyContext
    End Function
#End Region

#End Region
End Class
