' Backs the centre screen: it exposes the manager's address and contact fields, their labels and
' visibility, the activity collections it borrows from its root view model, and the toolbar rules
' for its tabs. Manager values are read from Manager_TeacherLK, and in design mode fixed
' placeholders are returned instead. Each label can be overridden through UserGetLabelDsc and
' otherwise comes from the language strings. Visibility combines UserCodeCheckVisibility with the
' view mode and whether the value is empty. ShowToolBarTool, called back by the items that
' DefineMenuToolBar adds, decides each button from SelectedTabIndex and passes some decisions on
' to child collections.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class CentreViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

#Region "Manager"
    Public ReadOnly Property Manager_Town_Visible() As Boolean
        Get
            ' Hide and Show from user code decide outright. Notspecified hides an empty value only
            ' in view mode and shows it in any other mode, and any other enum value hides the
            ' field. For example, in view mode with Manager_Town set to "", the result is False.
            Select Case UserCodeCheckVisibility("Manager_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside view mode the field shows whatever its content, so an empty town can
                    ' still be seen there.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If String.IsNullOrEmpty(Manager_Town) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute binds this to the County column of tblContact with a 50-character
    ''' limit. At run time the value comes from the manager lookup, and it is Nothing when no lookup
    ''' is loaded.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Manager_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If
            ' The null-conditional gives Nothing when there is no manager lookup, and
            ' String.IsNullOrEmpty in the visibility check treats that as empty.
            Return Manager_TeacherLK?.County
        End Get
    End Property

    Public ReadOnly Property Manager_County_Label As String
        Get
            Dim DscTxt As String = ""
            ' When UserGetLabelDsc reports True, the override text it placed in DscTxt is
            ' returned. Otherwise the localized "County" string is used, with "County" as its
            ' default text.
            If UserGetLabelDsc(NameOf(Manager_County), DscTxt) = False Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return DscTxt
        End Get
    End Property
    Public ReadOnly Property Manager_County_Visible() As Boolean
        Get
            ' Same rules as Manager_Town_Visible, applied to the county value.
            Select Case UserCodeCheckVisibility("Manager_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If String.IsNullOrEmpty(Manager_County) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Bound to the PostCode column of tblContact with a 10-character limit, and read from the
    ''' manager lookup like the county.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Manager_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If
            Return Manager_TeacherLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Manager_PostCode_Label As String
        Get
            Dim DscTxt As String = ""
            ' Falls back to the "PostCode" language key, whose default text is "Post Code", when
            ' no user label is supplied.
            If UserGetLabelDsc(NameOf(Manager_PostCode), DscTxt) = False Then
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return DscTxt
        End Get
    End Property
    Public ReadOnly Property Manager_PostCode_Visible() As Boolean
        Get
            ' Same rules as the other manager fields: an empty post code is hidden only in view
            ' mode.
            Select Case UserCodeCheckVisibility("Manager_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If String.IsNullOrEmpty(Manager_PostCode) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid rather than a string, so the visibility check below tests HasValue instead
    ''' of emptiness.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Manager_ZendevioContactID As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode a fixed non-null value is returned, so the field counts as set at
                ' design time.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when there is no manager lookup, and the visibility check then hides the
            ' field in view mode.
            Return Manager_TeacherLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Manager_ZendevioContactID_Label As String
        Get
            Dim DscTxt As String = ""
            If UserGetLabelDsc(NameOf(Manager_ZendevioContactID), DscTxt) = False Then
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return DscTxt
        End Get
    End Property
    ''' <summary>
    ''' In view mode the field is hidden when no Zendevio contact ID is set.
    ''' </summary>
    Public ReadOnly Property Manager_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Manager_ZendevioContactID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Manager_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The If coalesces a missing lookup to False, so the property never returns Nothing.
            Return If(Manager_TeacherLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property Manager_BlockAllCommunication_Label As String
        Get
            Dim DscTxt As String = ""
            If UserGetLabelDsc(NameOf(Manager_BlockAllCommunication), DscTxt) = False Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return DscTxt
        End Get
    End Property

    Public ReadOnly Property Manager_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so under Notspecified the checkbox always shows:
                    ' a False value is not treated as empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityServicesViewModel"
    ''' <summary>
    ''' Each property in this region reads from RootViewModel only when it implements
    ''' IActivityServiceViewModel. When RootViewModel is Nothing, GetType is not called,
    ''' IsAssignableFrom receives Nothing and returns False, so the error path runs. Callers must
    ''' cope with the Nothing that is returned then.
    ''' </summary>
    Public ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).ContactLedgerViewModelCollection
            Else
                ' The error message is shown and Nothing is returned, so no exception reaches the
                ' binding.
                BaseViewModel.DisplayErrorMessage("Ref to DLInvoiceViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Fulfils IActivityClientViewModel.DiaryViewModelCollection by handing out the root's shared
    ''' diary collection.
    ''' </summary>
    Public ReadOnly Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityClientViewModel.DiaryViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).DiaryViewModelCollection
            Else
                BaseViewModel.DisplayErrorMessage("Ref to DiaryViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fulfils IActivityClientViewModel.ContactActivityViewModelCollection from the root in the
    ''' same way.
    ''' </summary>
    Public ReadOnly Property ContactActivityViewModelCollection() As ContactActivityViewModelCollection Implements IActivityClientViewModel.ContactActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).ContactActivityViewModelCollection
            Else
                BaseViewModel.DisplayErrorMessage("Ref to ContactActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' ShowToolBarTool, BeforeGetItem and ViewModeChanged all use this collection. BeforeGetItem
    ''' dereferences it without a check, while ViewModeChanged tests it for Nothing first.
    ''' </summary>
    Public ReadOnly Property ActivityPlanViewModelCollection() As ActivityPlanViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).ActivityPlanViewModelCollection
            Else
                BaseViewModel.DisplayErrorMessage("Ref to ActivityPlanViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reports the root's IsChildOnScheduleView as this model's IsParentOnScheduleView. On the
    ''' error path Nothing converts to False for a Boolean.
    ''' </summary>
    Public ReadOnly Property IsParentOnScheduleView As Boolean Implements IActivityClientViewModel.IsParentOnScheduleView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).IsChildOnScheduleView
            Else
                BaseViewModel.DisplayErrorMessage("Ref to IsOnScheduleView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Taken from the root like the other collections, and Nothing when the root does not implement
    ''' the interface.
    ''' </summary>
    Public ReadOnly Property PupilActivityViewModelCollection() As PupilActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).PupilActivityViewModelCollection
            Else
                BaseViewModel.DisplayErrorMessage("Ref to PupilActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the root's IsChildOnDiaryView, and is False on the error path because Nothing
    ''' converts to False.
    ''' </summary>
    Public ReadOnly Property IsParentOnDiaryView As Boolean Implements IActivityClientViewModel.IsParentOnDiaryView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).IsChildOnDiaryView
            Else
                BaseViewModel.DisplayErrorMessage("Ref to IsOnDiaryView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Tab index 1 is the schedule tab. ShowToolBarTool relies on the same index.
    ''' </summary>
    Public ReadOnly Property IsOnScheduleView As Boolean Implements IActivityClientViewModel.IsOnScheduleView
        Get
            Return SelectedTabIndex = 1
        End Get
    End Property

    ''' <summary>
    ''' Tab index 2 is the diary tab, matching the tab 2 case in ShowToolBarTool.
    ''' </summary>
    Public ReadOnly Property IsOnDiaryView As Boolean Implements IActivityClientViewModel.IsOnDiaryView
        Get
            Return SelectedTabIndex = 2
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Passed straight through to ContactViewModel, with no check for Nothing.
    ''' </summary>
    Public ReadOnly Property NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection
        Get
            Return ContactViewModel.NonWorkingTimeViewModelCollection
        End Get
    End Property

    Public Property ProspectusItemViewModelCollection As ProspectusItemViewModelCollection
        Get
            Return m_ProspectusItemViewModelCollection
        End Get
        Set(value As ProspectusItemViewModelCollection)
            ' The change notification is raised only when ChangePropertyValue reports True.
            If ChangePropertyValue(m_ProspectusItemViewModelCollection, value, "") Then
                RaisePropertyChanged("ProspectusItemViewModelCollection")
            End If
        End Set
    End Property
    Public Property ShowContactInfomation As Boolean
        Get
            Return m_ShowContactInfomation
        End Get
        Set(value As Boolean)
            ' Same pattern: the notification is raised only when ChangePropertyValue reports True.
            If ChangePropertyValue(m_ShowContactInfomation, value, "") Then
                RaisePropertyChanged("ShowContactInfomation")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A fixed Centre category. AfterUpdateUserCodeAsync clears this flag from the parent contact
    ''' when the centre is deleted.
    ''' </summary>
    Public ReadOnly Property ContactCategory As XperiosEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
        Get
            Return XperiosEnums.ContactCategoryEnum.Centre
        End Get
    End Property
    Public ReadOnly Property SummaryText_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SummaryText_Label", "This area will contain some summary area regarding tuition at the school")
        End Get
    End Property

    ''' <summary>
    ''' Every branch, including the explicit "Area" and "Funding" cases, returns Notspecified. The
    ''' manager _Visible properties therefore depend only on the view mode and on whether the value
    ''' is empty.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "Area"
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Case "Funding"
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Select
        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
    End Function

    ''' <summary>
    ''' Runs before an item is fetched and clears the list of activity plan IDs already loaded and
    ''' the prospectus-loaded flag.
    ''' </summary>
    Public Overrides Sub BeforeGetItem()
        ActivityPlanViewModelCollection.ActivityPlansLoaded = New List(Of Guid)
        ProspectusLoaded = False
    End Sub

    Public Overrides Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' Only a deletion changes the parent contact. Other updates go straight to the base
        ' implementation.
        If ItemModel.WasDeleted Then
            If TypeOf RootViewModel Is ContactViewModel Then
                ' A bitwise And Not that clears only the Centre flag from the parent contact's
                ' category. If the category combined Centre with another flag, only the other flag
                ' remains.
                DirectCast(RootViewModel, ContactViewModel).LKContactViewModel.LKContactModel.ContactCategory = DirectCast(RootViewModel, ContactViewModel).LKContactViewModel.ContactCategory And Not ContactCategory
            End If
        End If
        ' The base task is returned as-is, so callers await the base update logic after the
        ' category change.
        Return MyBase.AfterUpdateUserCodeAsync()
    End Function
#Region "ToolBarStuff"
    ''' <summary>
    ''' The current view mode is pushed down to the prospectus and activity plan collections, which
    ''' are skipped when they are Nothing.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        If Me.ProspectusItemViewModelCollection IsNot Nothing Then
            Me.ProspectusItemViewModelCollection.ViewMode = Me.ViewMode
        End If
        If ActivityPlanViewModelCollection IsNot Nothing Then
            ActivityPlanViewModelCollection.ViewMode = ViewMode
        End If
        ' Dragging is allowed only in edit mode. The base handler runs last, after the children
        ' have been updated.
        Me.AllowDrag = Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
        MyBase.ViewModeChanged()
    End Sub


    ''' <summary>
    ''' Only the "Prospectus" lookup is filtered, keeping items whose Assignable is True. Every item
    ''' must be castable to ILKProspectusViewModel, or DirectCast throws. All other lookups use the
    ''' base filter.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(ByVal LKName As String, ByVal LKList As List(Of T)) As List(Of T)

        Select Case LKName
            Case "Prospectus"
                Return LKList.Where(Function(x) DirectCast(x, ILKProspectusViewModel).Assignable).ToList
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select

    End Function


#Region "ToolBar"
    ''' <summary>
    ''' The items are appended to the existing ToolBarItems list, which is then returned. Each
    ''' button's visibility is a lambda that calls ShowToolBarTool with that button's key whenever
    ''' the toolbar re-evaluates.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "SepProspectus", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "AddProspectus", .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddProspectus", "Add Prospectus"), .ButtonPath = "ItemAdd", .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddProspectus")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "RemoveProspectus", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RemoveProspectus", "Remove Prospectus"), .ButtonPath = "ItemDelete", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveProspectus")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "RestoreProspectus", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RestoreProspectus", "Restore Prospectus"), .ButtonPath = "RestoreItem", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RestoreProspectus")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Sep3", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "OverrideTranslation", .ToolBarToolTip = XperiosLanguage.GetLanguageString("OverrideTranslation", "Override Translation"), .ButtonPath = "ReplaceItem", .ToolBarItemVisibleAction = Function() ShowToolBarTool("OverrideTranslation")})
        ' The item key is "RefreshTranslation", and ShowToolBarTool receives that key, while the
        ' tooltip reads the "RefreshTranslations" language string.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "RefreshTranslation", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RefreshTranslations", "RefreshAsync Translations"), .ButtonPath = "Refresh", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RefreshTranslation")})

        Return ToolBarItems

    End Function
    ''' <summary>
    ''' Answers in two passes. The first Select gives a definite answer for the record buttons and
    ''' jumps to ShowBool. Every other key falls through to TabBoolVal, where the current tab
    ''' decides. A result of Nothing means no decision was made here.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Dim boolVal As Nullable(Of Boolean)

        boolVal = Nothing
        Select Case SelectedTabIndex
            Case 1
                Select Case ToolBarItemKey
                    ' On the schedule tab the record add, edit, delete and undo buttons are always
                    ' hidden.
                    Case "EditRecord", "AddRecord", "DeleteRecord", "UndoRecord"
                        boolVal = False
                        GoTo ShowBool
                    Case "ViewRecord"
                        ' Jumping to TabBoolVal here has the same effect as falling out of the
                        ' Select. On tab 1 it leads to the activity plan collection's decision.
                        GoTo TabBoolVal
                End Select
            Case 2
                Select Case ToolBarItemKey
                    Case "EditRecord", "AddRecord", "DeleteRecord", "UndoRecord"
                        boolVal = False
                        GoTo ShowBool
                    Case "ViewRecord"
                        ' On tab 2, ViewRecord reaches TabBoolVal, where tab 2 falls to Case Else
                        ' and becomes False, so View stays hidden on the diary tab.
                        GoTo TabBoolVal
                End Select
            Case 3
                Select Case ToolBarItemKey
                    Case "ViewRecord"
                        ' View is offered only while editing with no unsaved changes. For example,
                        ' in EditMode with Modified True the result is False.
                        boolVal = Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Not Me.Modified
                        GoTo ShowBool
                    Case "EditRecord"
                        ' Edit is offered only while in view mode, so View and Edit never show
                        ' together.
                        boolVal = Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
                        GoTo ShowBool
                    Case "AddRecord", "DeleteRecord", "UndoRecord"
                        boolVal = False
                        GoTo ShowBool
                End Select
            Case Else
                Select Case ToolBarItemKey
                    Case "AddRecord", "DeleteRecord", "UndoRecord"
                        boolVal = False
                        GoTo ShowBool
                    Case "EditRecord"
                        boolVal = Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
                        GoTo ShowBool
                    Case "ViewRecord"
                        boolVal = Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Not Me.Modified
                        GoTo ShowBool
                End Select
        End Select

TabBoolVal:
        ' Only keys that the first Select left undecided reach here with boolVal still Nothing.
        If Not boolVal.HasValue Then
            Select Case Me.SelectedTabIndex
                Case 1
                    ' On tab 1 the activity plan collection decides. If it has no opinion, the
                    ' button is hidden rather than left undecided.
                    boolVal = ActivityPlanViewModelCollection.ShowTuitionApplicantToolBarTool(ToolBarItemKey)
                    If boolVal.HasValue = False Then
                        boolVal = False
                    End If
                Case 3
                    Select Case ToolBarItemKey
                        Case "AddProspectus"
                            ' Adding a prospectus needs a mode other than view mode and the parent
                            ' contact on its tab 4. For example, in EditMode with the contact on
                            ' tab 2 the result is False.
                            boolVal = Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.ViewMode AndAlso Me.ContactViewModel.SelectedTabIndex = 4
                        Case "RemoveProspectus"
                            ' Remove is offered only when the current prospectus item is not
                            ' archived. The cast assumes the current list item is a
                            ' ProspectusItemViewModel.
                            If Me.ProspectusItemViewModelCollection IsNot Nothing AndAlso Me.ProspectusItemViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso Not DirectCast(Me.ProspectusItemViewModelCollection.CurrentListViewModel, ProspectusItemViewModel).Archive Then
                                boolVal = Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.ViewMode AndAlso Me.ContactViewModel.SelectedTabIndex = 4
                            Else
                                boolVal = False
                            End If
                        Case "RestoreProspectus"
                            ' Restore is the mirror of Remove and is offered only for an archived
                            ' current item, so at most one of the two shows.
                            If Me.ProspectusItemViewModelCollection IsNot Nothing AndAlso Me.ProspectusItemViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso DirectCast(Me.ProspectusItemViewModelCollection.CurrentListViewModel, ProspectusItemViewModel).Archive Then
                                boolVal = Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.ViewMode AndAlso Me.ContactViewModel.SelectedTabIndex = 4
                            Else
                                boolVal = False
                            End If
                        Case Else
                            ' Other keys go to the prospectus collection, and a null answer
                            ' becomes False. When the collection itself is Nothing, boolVal stays
                            ' Nothing and is returned as such.
                            If Me.ProspectusItemViewModelCollection IsNot Nothing Then
                                boolVal = Me.ProspectusItemViewModelCollection.ShowToolBarTool(ToolBarItemKey)
                                If boolVal.HasValue = False Then
                                    boolVal = False
                                End If
                            End If
                    End Select
                Case Else
                    ' Any tab other than 1 or 3, including the diary tab, hides every key that
                    ' reaches this point.
                    boolVal = False
            End Select
        End If
ShowBool:
        Return boolVal
    End Function
    ''' <summary>
    ''' Decides the communication buttons from the contact's details. Nothing is returned for keys
    ''' this class does not handle.
    ''' </summary>
    Public Overrides Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "SendMail"
                ' In Visual Basic a Nothing string compares equal to "", so a missing address
                ' counts as empty. The Or evaluates both email checks before OrElse reaches the
                ' associations.
                Return ContactViewModel.Email <> "" Or ContactViewModel.WorkEmail <> "" OrElse ContactViewModel.AssociationsHaveEmail
            Case "SendSMS"
                ' Same test for the two mobile numbers, falling back to the associations having a
                ' mobile.
                Return ContactViewModel.Mobile1 <> "" Or ContactViewModel.Mobile2 <> "" OrElse ContactViewModel.AssociationsHaveMobile
            Case "Messaging"
                ' Messaging needs both a Zendevio contact ID and messaging being available, while
                ' SecureMessage needs only the ID.
                Return ContactViewModel.ZendevioContactID.HasValue AndAlso XperiosViewModel.IsMessagingAvailable
            Case "SecureMessage"
                Return ContactViewModel.ZendevioContactID.HasValue
            Case "AddJournalEntry"
                ' Journal entries are offered only when the contact is an individual.
                Return ContactViewModel.Individual
            Case Else
                Return Nothing
        End Select
    End Function
#End Region

#End Region
End Class
