' Customises the view model behind a service type editing screen by overriding base hooks for
' loading, validation, tab visibility, lookup filtering and toolbar state. Most of these decisions
' branch on ServiceTypeCategory. Toolbar buttons are added in DefineMenuToolBar. Their visibility
' lambdas call back into ShowToolBarTool, which hands keys it does not handle to the embedded
' MessageContentManagerViewModel. OKToSaveAsync runs its checks in a fixed order and returns the
' first failure. AfterGetItemAsync points the non-working time collection at the loaded service
' type before the base post-load step runs.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy.ServiceTypeService
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.NonWorkingTimeViewModelCollection


Partial Public Class ServiceTypeViewModel

    ''' <summary>
    ''' The mask is assigned, not combined, so it replaces any earlier value and only area
    ''' dependants are requested when the base retrieves the item.
    ''' </summary>
    Public Overrides Sub BeforeGetItem()
        IncludeDependantsMask = ModelIncludesEnum.AreaIncluded
        MyBase.BeforeGetItem()
    End Sub

    ''' <summary>
    ''' Only in edit mode does a focus change ask the coordinator to refresh the toolbar. In edit
    ''' mode, Save, Undo and View depend on Modified, which can change as focus moves between
    ''' fields.
    ''' </summary>
    Public Overrides Sub FocusedControlChanged()
        If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then ToolbarCoordinator.RefreshToolbarOnce()
    End Sub

    ''' <summary>
    ''' Tab visibility is looked up by caption, and an unrecognised caption is always visible. For
    ''' example, a LoanArea service type hides Email Templates, Terms and Conditions and Report
    ''' Periods, but shows Date and Description.
    ''' </summary>
    Public Overrides Function GetTabVisible(param As Object) As Boolean
        Select Case CStr(param)
            Case "Email Templates"
                Select Case ServiceTypeCategory
                    ' NotSet is grouped with the hidden categories, so an uncategorised service
                    ' type shows no Email Templates tab.
                    Case ServiceTypeCategoryEnum.EmailArea, ServiceTypeCategoryEnum.LoanArea,
                         ServiceTypeCategoryEnum.NotSet
                        Return False
                    Case Else
                        Return True
                End Select
            Case "Terms and Conditions"
                Select Case ServiceTypeCategory
                    Case ServiceTypeCategoryEnum.TuitionArea, ServiceTypeCategoryEnum.LessonArea,
                        ServiceTypeCategoryEnum.InviteArea, ServiceTypeCategoryEnum.ImageArea
                        Return True
                    Case Else
                        Return False
                End Select
            Case "Report Periods"
                Select Case ServiceTypeCategory
                    Case ServiceTypeCategoryEnum.FinanceArea, ServiceTypeCategoryEnum.SubjectArea, ServiceTypeCategoryEnum.ExamArea,
                         ServiceTypeCategoryEnum.OfferArea, ServiceTypeCategoryEnum.ProgressionArea, ServiceTypeCategoryEnum.EventArea
                        Return True
                    Case Else
                        Return False
                End Select
            Case "Date"
                Select Case ServiceTypeCategory
                    Case ServiceTypeCategoryEnum.ApplicationArea, ServiceTypeCategoryEnum.ReportsArea, ServiceTypeCategoryEnum.EmailArea, ServiceTypeCategoryEnum.NotSet
                        Return False
                    Case Else
                        Return True
                End Select
            Case "Description"
                Select Case ServiceTypeCategory
                    Case ServiceTypeCategoryEnum.EmailArea
                        Return False
                    Case Else
                        Return True
                End Select

            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' For the "ServiceType" lookup, only entries that are not archived and are in ApplicationArea
    ''' are kept. The lambda treats each item as ILKServiceTypeViewModel. Every other lookup name
    ''' goes to the base filter unchanged.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case "ServiceType"
                Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.ApplicationArea).ToList
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function

    ''' <summary>
    ''' The base fills ToolBarItems first, and this method then appends to the same list. The
    ''' separator and report period buttons come before the message content manager's own buttons.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1",
            .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ' The visibility lambda runs each time the toolbar is evaluated, so it reflects the
        ' current tab and mode rather than the state at definition time.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddPeriod",
                .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddPeriod_ToolTip", "Add Report Period"),
                .ButtonPath = "AddPeriod",
                .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddPeriod")})

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "DeletePeriod",
                .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeletePeriod_ToolTip", "Delete Report Period"),
                .ButtonPath = "DeletePeriod",
                .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeletePeriod")})

        ToolBarItems.AddRange(MessageContentManagerViewModel.DefineMenuToolBar)

        Return ToolBarItems
    End Function

    ''' <summary>
    ''' On tab index 2, the base is never consulted. Record buttons are answered here, and every
    ''' other key is answered by the message content manager.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        If SelectedTabIndex = 2 Then
            Select Case ToolBarItemKey

                Case "Popout"
                    Return True

                Case "SaveRecord"
                    Return Modified
                Case "EditRecord"
                    Return ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
                Case "ViewRecord"
                    ' View is offered only when editing with no unsaved changes, so leaving edit
                    ' mode cannot discard edits.
                    Return ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Modified = False
                Case "UndoRecord"
                    Return Modified
                Case Else
                    Return MessageContentManagerViewModel.ShowToolBarTool(ToolBarItemKey)

            End Select
        Else

            ' Away from tab 2, the base decides first. The rules below apply only when the base
            ' returns Nothing for the key.
            Dim Response = MyBase.ShowToolBarTool(ToolBarItemKey)

            If Response Is Nothing Then
                Select Case ToolBarItemKey

                    Case "AddPeriod"
                        ' For example, in edit mode with SelectedTabIndex 4 this returns True, and
                        ' on tab 3 it returns False.
                        Return ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso SelectedTabIndex = 4
                    Case "DeletePeriod"
                        ' Delete also requires a current report period, so there is always a row
                        ' to remove.
                        Return ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso SelectedTabIndex = 4 AndAlso ReportPeriodViewModelCollection.CurrentListViewModel IsNot Nothing
                    Case Else
                        ' A Nothing answer from the manager is passed through unchanged.
                        Response = MessageContentManagerViewModel.ShowToolBarTool(ToolBarItemKey)
                End Select

            End If

            Return Response
        End If


    End Function

    ''' <summary>
    ''' Raises change notifications for the heading and subheading visibility of eight areas, so
    ''' bound controls re-read them.
    ''' </summary>
    Protected Overrides Sub UserRefreshVisibility()
        Me.RaisePropertyChanged("FinanceArea_Heading_Visible")
        Me.RaisePropertyChanged("TuitionArea_Heading_Visible")
        Me.RaisePropertyChanged("ApplicationArea_Heading_Visible")
        Me.RaisePropertyChanged("OfferArea_Heading_Visible")
        Me.RaisePropertyChanged("InviteArea_Heading_Visible")
        Me.RaisePropertyChanged("ProgressionArea_Heading_Visible")
        Me.RaisePropertyChanged("EmailArea_Heading_Visible")
        Me.RaisePropertyChanged("ImageArea_Heading_Visible")

        Me.RaisePropertyChanged("FinanceArea_SubHeading_Visible")
        Me.RaisePropertyChanged("TuitionArea_SubHeading_Visible")
        Me.RaisePropertyChanged("ApplicationArea_SubHeading_Visible")
        Me.RaisePropertyChanged("OfferArea_SubHeading_Visible")
        Me.RaisePropertyChanged("InviteArea_SubHeading_Visible")
        Me.RaisePropertyChanged("ProgressionArea_SubHeading_Visible")
        Me.RaisePropertyChanged("EmailArea_SubHeading_Visible")
        Me.RaisePropertyChanged("ImageArea_SubHeading_Visible")

    End Sub

    ''' <summary>
    ''' Non-working time lookups are loaded and the service type image manager is added before the
    ''' base load runs.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        Await NonWorkingTimeViewModelCollection.LoadLookupsAsync

        AddImageManager(DefaultImageModel.DefaultImageTypeEnum.ServiceTypeImage)

        Dim Reply = Await MyBase.InitialiseDataloadAsync

        Return Reply

    End Function

    ''' <summary>
    ''' Each check returns at its first failure, so the base OKToSaveAsync runs only when all checks
    ''' here pass.
    ''' </summary>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

        Dim Reply As New ServerReplyContext

        If ServiceTypeDsc = "" Then
            Reply.ErrorContext = New ErrorContext("Save Service Type", "Please enter a Service Type Description", "")
            Reply.Success = False
            Return Reply
        End If

        ' Every category except EmailArea must have both a From and a Reply address.
        If Not ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.EmailArea Then
            If FromEmail = "" Then
                Reply.ErrorContext = New ErrorContext(XperiosLanguage.GetLanguageString("STFromEmailError", "Please provide a valid 'From Email' to be used when sending automated emails for this Service Type"), "", "")
                Reply.Success = False
                Return Reply
            End If

            If ReplyEmail = "" Then
                Reply.ErrorContext = New ErrorContext(XperiosLanguage.GetLanguageString("STReplyEmailError", "Please provide a valid 'Reply Email' to be used when sending automated emails for this Service Type"), "", "")
                Reply.Success = False
                Return Reply
            End If

            ' This check also writes data: an empty full description is filled from ServiceTypeDsc
            ' even if a later check rejects the save.
            If ServiceTypeFullDsc = "" Then
                ServiceTypeFullDsc = ServiceTypeDsc
            End If
        End If

        ' The accepted range is 0 to 31 inclusive, so 32 or -1 is rejected.
        If ProgressActivitiesReminderPeriod < 0 Or ProgressActivitiesReminderPeriod > 31 Then
            Reply.SetError("ValidateAsync Service Type", "The Progress Pupils Reminder Period must be between 0 and 31", "")
            Return Reply
        End If

        ' A trigger of 0 or less skips the absent-session checks entirely. For example, a trigger
        ' of 5 with a max of 4 fails on the max rule.
        If PupilAbsentSessionsEmailsTrigger > 0 Then
            If PupilAbsentSessionsEmailsTrigger > 10 Then
                Reply.SetError("Pupil Absent Sessions Trigger", "Pupil Absent Sessions Trigger must be between 1 and 10", "")
                Return Reply
            End If

            If PupilAbsentSessionsMax < 1 Or PupilAbsentSessionsMax > 3 Then
                Reply.SetError("Pupil Absent Sessions Max", "Pupil Absent Sessions Max must be between  1 and 3", "")
                Return Reply
            End If

        End If

        If MessageContentManagerViewModel IsNot Nothing Then
            ' Reply is replaced by the manager's result. A successful result is later overwritten
            ' by the base result.
            Reply = MessageContentManagerViewModel.ValidateList
            If Reply.Success = False Then Return Reply
        End If

        Reply = Await MyBase.OKToSaveAsync

        Return Reply

    End Function

    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)

        ' The collection is bound to this record's ServiceType before the base post-load step
        ' runs.
        NonWorkingTimeViewModelCollection.NonWorkingTimeType = NonWorkingTimeTypeEnum.ServiceType
        NonWorkingTimeViewModelCollection.ServiceType = ServiceType

        Select Case ServiceTypeCategory
            ' EmailArea and ImageArea service types hide the image, and every other category shows
            ' it.
            Case ServiceTypeCategoryEnum.EmailArea, ServiceTypeCategoryEnum.ImageArea
                SetImageVisible(False)
            Case Else
                SetImageVisible(True)
        End Select

        Dim Reply = Await MyBase.AfterGetItemAsync()

        Return Reply

    End Function

    ''' <summary>
    ''' Only forwards to the base implementation and adds no behaviour of its own.
    ''' </summary>
    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        Dim Reply = Await MyBase.BeforeUpdateUserCodeAsync

        Return Reply

    End Function

End Class
