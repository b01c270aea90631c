' Sets up the screen for one exam session. It creates child collections for pupil activities,
' contact ledger, contact activities, diary, grades, subjects and attendee statistics. It then
' decides which tabs, fields, lookups and toolbar buttons appear, based on ViewMode,
' SelectedTabIndex and the session's request and checkbox flags. InitialiseViewModel must run
' before DefineMenuToolBar, ShowToolBarTool and InitialiseDataloadAsync, because those use the
' collections without checking for Nothing. Toolbar visibility asks the base class first, then
' this class's time-slot keys, and in view mode on tab 1 the pupil activity and contact ledger
' collections.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class ExamSessionViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

    Public Overrides Sub InitialiseViewModel()

        ' Only the pupil activity collection is built with True as its third argument. Its grid
        ' shows finance, pupil details and debtor columns but hides the activity description and
        ' type columns.
        Me.PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me, True) With {.ShowActivityDscInGrid = False, .ShowActivityTypeInGrid = False, .ShowFinanceInGrid = True, .ShowPupilDetailsInGrid = True, .ShowPupil = True, .ShowDebtor = True}
        Me.ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)
        Me.ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)
        Me.DiaryViewModelCollection = New DiaryViewModelCollection(Me, Me, False)

        Me.ExamSessionGradeViewModelCollection = New ExamSessionGradeViewModelCollection(Me, Me, False)
        Me.ExamSessionSubjectViewModelCollection = New ExamSessionSubjectViewModelCollection(Me, Me, False)
        ' The statistics view model gets the pupil activity collection created above, so this line
        ' must stay after it.
        Me.AttendeesStatisticsViewModel = New AttendeesStatisticsViewModel With {.PupilActivityViewModelCollection = Me.PupilActivityViewModelCollection}

        ' The base initialisation runs last, after every child collection exists.
        MyBase.InitialiseViewModel()
    End Sub


    Public Overrides Sub ViewModeChanged()

        ' Pushes the current view mode into the pupil activity grid, then raises a change for
        ' CurrentListViewModel so bound views refresh their selection.
        If Me.PupilActivityViewModelCollection IsNot Nothing Then Me.PupilActivityViewModelCollection.ViewMode = Me.ViewMode
        PupilActivityViewModelCollection.RaisePropertychanged("CurrentListViewModel")

        ' Dragging is enabled only while editing.
        Me.AllowDrag = Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
        MyBase.ViewModeChanged()
    End Sub


    Public Overrides Sub AfterViewModeChanged()

        ' In edit mode, the image description becomes the session description and FullDsc joined
        ' by ". ".
        If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
            Me.SetImageDescription(Me.ExamSessionDsc + ". " + FullDsc)
        End If

    End Sub

    Public Overrides Function GetTabVisible(Param As Object) As Boolean
        ' Applicants and Statistics show only in view mode. Grades, Subjects and TimeSlots follow
        ' their request flags. Any other tab key is visible.
        Select Case CType(Param, String)
            Case "Applicants", "Statistics"
                Return Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
            Case "Grades"
                Return Me.RequestGrade
            Case "Subjects"
                Return Me.RequestSubject
            Case "TimeSlots"
                Return Me.RequestTimeSlot
            Case Else
                Return True
        End Select
    End Function

    Public Overrides Sub BeforeGetItem()
        MyBase.BeforeGetItem()
        ' Set after the base call so this mask value is the one in effect when the item is
        ' fetched.
        Me.IncludeDependantsMask = 1
    End Sub


    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        ' Prerequisite fields become Mandatory, not just Visible, when RequestPrerequisite is set.
        ' For example, RequestPrerequisite = False hides both. Unlisted properties return
        ' Notspecified, which leaves the decision to other logic.
        Select Case PropertyName
            Case NameOf(ActivityLevel)
                Return If(Me.ActivitySection_IsChecked, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Hidden)
            Case NameOf(PrerequisiteQuestion), NameOf(RequestPrerequisiteDate)
                Return If(Me.RequestPrerequisite, TortenixCoreEnums.CheckVisibilityEnum.Mandatory, TortenixCoreEnums.CheckVisibilityEnum.Hidden)
            Case NameOf(RequestTeacherText)
                Return If(Me.RequestTeacherPermission, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Hidden)
            Case NameOf(CertificateCost)
                Return If(Me.CertificateOffered, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Hidden)
            Case Else
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Select
    End Function


    'Filters
    Public Overrides Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As IEnumerable(Of ListType)

        ' Only the service type lookup is supplied here. Any other list type, or a missing
        ' ServiceTypeLK, gives Nothing. The Where test does not depend on x, so every item passes.
        If GetType(ListType) Is GetType(LKServiceTypeViewModel) Then
            If Me.ServiceTypeLK IsNot Nothing Then Return Me.ServiceTypeLK.Where(Function(x) GetType(ListType) Is GetType(LKServiceTypeViewModel))
        End If

        Return Nothing
    End Function

    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        ' Only the RequestGrade label is replaced. For other properties the function ends without
        ' a Return, so it gives False and FormattedValue is left as it was.
        Select Case PropertyName
            Case NameOf(RequestGrade)
                FormattedValue = XperiosLanguage.GetLanguageString("RequestGrades_Label", "Request Multiple Grades")
                Return True
        End Select
    End Function


    Public Overrides Function ShowFilterOnTool() As Boolean
        ' The filter-on and filter-off tools are mutually exclusive and appear only on tab 1. For
        ' example, FilterOn = False on tab 1 shows only the filter-on tool.
        Return Not Me.FilterOn AndAlso Me.SelectedTabIndex = 1 AndAlso Me.PupilActivityViewModelCollection IsNot Nothing

    End Function

    Public Overrides Function ShowFilterOffTool() As Boolean
        Return Me.FilterOn AndAlso Me.SelectedTabIndex = 1 AndAlso Me.PupilActivityViewModelCollection IsNot Nothing
    End Function

    Public Overrides Function ShowSelectCheckBoxTool() As Boolean
        Return Me.SelectedTabIndex = 1 AndAlso Me.PupilActivityViewModelCollection IsNot Nothing
    End Function

    Public Overrides Sub SetFilter(Value As Boolean)
        Me.FilterOn = Value
    End Sub


    Public Overloads Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)

        ' The form lookup keeps non-archived exam application forms. The service type lookup keeps
        ' non-archived Examinations-category types. Every other lookup goes to the base filter.
        Select Case LKName

            Case "TortenixForm"
                Return (From R In LKList Where TypeOf R Is ILKTortenixFormViewModel AndAlso Not CType(R, ILKTortenixFormViewModel).Archive AndAlso CType(R, ILKTortenixFormViewModel).TortenixFormType = TortenixFormModel.TortenixFormTypeEnum.ExamApplication).ToList

            Case NameOf(PupilActivityViewModel.ServiceType)
                Return (From R In LKList Where TypeOf R Is ILKServiceTypeViewModel AndAlso Not CType(R, ILKServiceTypeViewModel).Archive AndAlso CType(R, ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Examinations).ToList
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select

    End Function

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        Dim Sep3 As ToolBarItem

        ' The base call fills ToolBarItems. This method then appends a separator and the time-slot
        ' buttons, and merges in the pupil activity and contact ledger toolbars.
        MyBase.DefineMenuToolBar()

        Sep3 = New ToolBarItem
        With Sep3
            .ToolBarItemKey = "Sep3"
            .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator
        End With
        ToolBarItems.Add(Sep3)


        ' The visibility lambda is evaluated each time the toolbar is refreshed, not when the
        ' button is created.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddTimeSlot", .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddTimeSlot_ToolTip", "Add Time Slot"), .ButtonPath = "AddTimeSlot", .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddTimeSlot")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RemoveTimeSlot", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RemoveTimeSlot_ToolTip", "Remove Time Slot"), .ButtonPath = "RemoveTimeSlot", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveTimeSlot")})

        XperiosViewModel.MergeToolbars(Me.ToolBarItems, Me.PupilActivityViewModelCollection.DefinePupilActivityMenuToolBar(ServiceTypeModel.ServiceTypeCategorySetEnum.Examination, True))
        XperiosViewModel.MergeToolbars(Me.ToolBarItems, Me.ContactLedgerViewModelCollection.DefineMenuToolBar)

        Return ToolBarItems

    End Function


    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        ' Add and Edit are hidden on tabs 1 and 4 before any other rule is consulted.
        If (ToolBarItemKey = "EditRecord" Or ToolBarItemKey = "AddRecord") AndAlso (Me.SelectedTabIndex = 1 Or Me.SelectedTabIndex = 4) Then Return False

        ' Nothing from the base means it has no opinion, so later checks may decide.
        Dim VisibleStatus As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
        If VisibleStatus Is Nothing Then
            Select Case ToolBarItemKey
                Case "AddTimeSlot"
                    VisibleStatus = Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
                Case "RemoveTimeSlot"
                    ' Removal also needs a time slot to be selected in its list.
                    VisibleStatus = Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.ExamSessionTimeSlotViewModelCollection.CurrentListViewModel IsNot Nothing
            End Select
        End If


        ' Example: in view mode on tab 1, a key unknown to the base and this class is passed to
        ' the pupil activity collection, then to the contact ledger. The result may still be
        ' Nothing.
        If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.ViewMode AndAlso VisibleStatus Is Nothing AndAlso Me.SelectedTabIndex = 1 Then
            VisibleStatus = Me.PupilActivityViewModelCollection.ShowToolBarTool(ToolBarItemKey)
            If VisibleStatus Is Nothing Then
                VisibleStatus = Me.ContactLedgerViewModelCollection.ShowToolBarTool(ToolBarItemKey)
            End If
        End If

        Return VisibleStatus
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        ' The child loads are awaited one after another. The grade and subject collections also
        ' load their lookups after their data.
        Await Me.PupilActivityViewModelCollection.InitialiseDataloadAsync()
        Await Me.ContactLedgerViewModelCollection.InitialiseDataloadAsync()
        Await Me.ContactActivityViewModelCollection.InitialiseDataloadAsync()

        Await Me.ExamSessionGradeViewModelCollection.InitialiseDataloadAsync()
        Await Me.ExamSessionGradeViewModelCollection.LoadLookupsAsync()

        Await Me.ExamSessionSubjectViewModelCollection.InitialiseDataloadAsync()
        Await Me.ExamSessionSubjectViewModelCollection.LoadLookupsAsync()

        ' The image manager is added before the base load, and the base load's reply is what this
        ' method returns.
        Me.AddImageManager(DefaultImageModel.DefaultImageTypeEnum.ExamSession)

        Return Await MyBase.InitialiseDataloadAsync()
    End Function

End Class
