' Drives an audition record card on top of the generic record-card base: it decides which toolbar
' tools are visible, narrows lookup lists, loads child collections and validates before saving.
' Each toolbar item built in DefineMenuToolBar calls back into ShowToolBarTool with its key. That
' method decides only when the base class returns Nothing, and on tab 1 in view mode it then asks
' the applicant and contact ledger collections. Child collections are loaded before the base load
' runs, and OKToSaveAsync hands over to the base check only after its own checks pass.
Imports Tortenix.Xperios.ViewModels
Imports System.Text.RegularExpressions
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class AuditionViewModel
    Inherits RecordCardBaseViewModel(Of AuditionModel)
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' The filter-off tool needs an active filter, tab 1 (the applicants tab) and an existing
    ''' applicant collection.
    ''' </summary>
    Public Overrides Function ShowFilterOffTool() As Boolean
        Return FilterOn AndAlso SelectedTabIndex = 1 AndAlso Me.AuditionApplicantViewModelCollection IsNot Nothing
    End Function
    ''' <summary>
    ''' Same tab and collection test as ShowFilterOffTool, but it ignores the filter state.
    ''' </summary>
    Public Overrides Function ShowSelectCheckBoxTool() As Boolean
        Return SelectedTabIndex = 1 AndAlso Me.AuditionApplicantViewModelCollection IsNot Nothing
    End Function
    ''' <summary>
    ''' Stores the flag only; ShowFilterOffTool reads it when visibility is re-evaluated.
    ''' </summary>
    Public Overrides Sub SetFilter(Value As Boolean)
        FilterOn = Value
    End Sub


    ''' <summary>
    ''' The null-conditional skips the stage increment when no applicant collection exists, and the
    ''' method always completes synchronously with a new reply context.
    ''' </summary>
    Public Overrides Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        AuditionApplicantViewModelCollection?.IncrementUpdatePupilActivityStages()

        Return Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Only two lookup names are narrowed, to non-archived entries of the audition-specific type;
    ''' every other name goes to the base filter.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)


        Select Case LKName

            Case Is = "TortenixForm"
                ' The lambda types each element as ILKTortenixFormViewModel, so the list passed
                ' under this name must hold items of that interface.
                Return LKList.Where(Function(x As ILKTortenixFormViewModel) Not x.Archive AndAlso x.TortenixFormType = TortenixFormModel.TortenixFormTypeEnum.AuditionApplication).ToList

            Case Is = "ServiceType"
                Return LKList.Where(Function(x As ILKServiceTypeViewModel) Not x.Archive AndAlso x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategorySetEnum.Audition).ToList

            Case Else
                Return MyBase.FilterLookup(LKName, LKList)

        End Select

    End Function

    ''' <summary>
    ''' The base call fills the shared ToolBarItems list and its return value is ignored; this
    ''' method appends to that same list.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep2", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ' Visibility is evaluated lazily through ShowToolBarTool, so each key here must match a
        ' Case label there.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddItem", .ToolBarToolTip = GalsaniaLanguage.GetLanguageString("AddItem", "Add Audition Item"), .ButtonPath = "ItemAdd", .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddItem")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RemoveItem", .ToolBarToolTip = GalsaniaLanguage.GetLanguageString("RemoveItem", "Remove Audition Item"), .ButtonPath = "ItemDelete", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveItem")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "MoveUp", .ToolBarToolTip = GalsaniaLanguage.GetLanguageString("MoveUp", "Move Item Position Up"), .ButtonPath = "UpArrow", .ToolBarItemVisibleAction = Function() ShowToolBarTool("MoveUp")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "MoveDown", .ToolBarToolTip = GalsaniaLanguage.GetLanguageString("MoveDown", "Move Item Position Down"), .ButtonPath = "DownArrow", .ToolBarItemVisibleAction = Function() ShowToolBarTool("MoveDown")})

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep3", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddTimeSlot", .ToolBarToolTip = GalsaniaLanguage.GetLanguageString("AddTimeSlot_ToolTip", "Add Time Slot"), .ButtonPath = "AddTimeSlot", .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddTimeSlot")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RemoveTimeSlot", .ToolBarToolTip = GalsaniaLanguage.GetLanguageString("RemoveTimeSlot_ToolTip", "Remove Time Slot"), .ButtonPath = "RemoveTimeSlot", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveTimeSlot")})

        ' Both collections are dereferenced without a null check, so they must exist before the
        ' toolbar is defined.
        MergeToolbars(ToolBarItems, AuditionApplicantViewModelCollection.DefinePupilActivityMenuToolBar(ServiceTypeModel.ServiceTypeCategorySetEnum.AuditionApplicant, True))
        MergeToolbars(ToolBarItems, ContactLedgerViewModelCollection.DefineMenuToolBar())

        Return ToolBarItems
    End Function

    ''' <summary>
    ''' Returns Nothing when no layer decides, leaving the caller's default in force.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        ' Edit and Add are forced off on tabs 1 and 7, before the base class is consulted.
        If (ToolBarItemKey = "EditRecord" Or ToolBarItemKey = "AddRecord") AndAlso (SelectedTabIndex = 1 Or SelectedTabIndex = 7) Then Return False

        Dim LocShowToolBarTool = MyBase.ShowToolBarTool(ToolBarItemKey)

        If LocShowToolBarTool Is Nothing Then
            Select Case ToolBarItemKey
                Case "AddItem" : LocShowToolBarTool = ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.SelectedTabIndex = 3
                Case "RemoveItem" : LocShowToolBarTool = ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.SelectedTabIndex = 3 AndAlso AuditionItemViewModelCollection.CurrentListViewModel IsNot Nothing
                ' For a filtered list A, B, C with B current, both MoveUp and MoveDown show; with
                ' A current only MoveDown shows. Unlike AddItem, neither checks the tab.
                Case "MoveUp" : LocShowToolBarTool = ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso AuditionItemViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso AuditionItemViewModelCollection.CurrentListViewModel IsNot [Enumerable].First(AuditionItemViewModelCollection.VmFilteredList)
                Case "MoveDown" : LocShowToolBarTool = ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso AuditionItemViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso AuditionItemViewModelCollection.CurrentListViewModel IsNot [Enumerable].Last(AuditionItemViewModelCollection.VmFilteredList)

                ' Time-slot tools appear only in edit mode on options sub-tab 3 of tab 2; removal
                ' also needs a selected slot.
                Case "RemoveTimeSlot" : LocShowToolBarTool = ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.SelectedTabIndex = 2 And Me.OptionsSelectedTabIndex = 3 AndAlso AuditionTimeSlotViewModelCollection.CurrentListViewModel IsNot Nothing
                Case "AddTimeSlot" : LocShowToolBarTool = ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.SelectedTabIndex = 2 And Me.OptionsSelectedTabIndex = 3

            End Select
        End If

        ' The fallback applies only in view mode on tab 1. The applicant collection answers first
        ' and the contact ledger answers only if the applicant collection returns Nothing.
        If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode AndAlso LocShowToolBarTool Is Nothing Then
            Select Case SelectedTabIndex
                Case Is = 1 'Applicants

                    LocShowToolBarTool = AuditionApplicantViewModelCollection.ShowToolBarTool(ToolBarItemKey)

                    If LocShowToolBarTool Is Nothing Then LocShowToolBarTool = ContactLedgerViewModelCollection.ShowToolBarTool(ToolBarItemKey)

            End Select
        End If

        Return LocShowToolBarTool

    End Function

    ''' <summary>
    ''' The child collections are awaited one after another, and the image manager is registered
    ''' before the base load runs.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        Await AuditionApplicantViewModelCollection.InitialiseDataloadAsync()
        Await ContactLedgerViewModelCollection.InitialiseDataloadAsync()
        Await ContactActivityViewModelCollection.InitialiseDataloadAsync()

        AddImageManager(DefaultImageModel.DefaultImageTypeEnum.Audition)

        Return Await MyBase.InitialiseDataloadAsync()

    End Function

    ''' <summary>
    ''' The checks run in order and the first failure returns a single error at once.
    ''' </summary>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

        Dim ReplyContext As New ServerReplyContext

        ' In VB a Nothing string compares equal to "", so a missing name also fails here.
        If AuditionDsc = "" Then
            ReplyContext.SetError("Save Audition", "Please assign the Audition a name", "")
            Return ReplyContext
        End If

        ' "AB-12" passes, while "AB 12" (space) and "AB_12" (underscore) fail; hyphens are
        ' accepted as well as letters and digits.
        If String.IsNullOrWhiteSpace(AuditionCode) OrElse Not Regex.IsMatch(AuditionCode, "^[a-zA-Z0-9-]+$") Then
            ReplyContext.SetError("Save Audition", "Audition Code may only contain alphanumeric characters with no spaces.", "")
            Return ReplyContext
        End If

        ' Equal start and end dates pass; only an end date before the start date is rejected.
        If EndDate < StartDate Then
            ReplyContext.SetError("Save Audition", "Please ensure the Audition date range is correct", "")
            Return ReplyContext
        End If

        ' The base validation is reached only when all three local checks pass.
        Return Await MyBase.OKToSaveAsync()

    End Function

End Class
End Namespace
