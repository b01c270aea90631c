' Ties a contact to its associations and Zendevio account, works out display values from them, and
' decides which role tabs are shown and how their icons are coloured. Setting ZendevioContactModel
' raises change notices for the sign-in, its visibility and TabVisible, because those read from
' it. InitialiseViewModel builds the child collections only when the contact is its own root view
' model, then hands on to the base. Tab visibility and colour come from bits of ContactCategory
' and the per-role archive flags on LKContactViewModel. ViewModeChanged pushes a view mode change
' down to every role view model and to the association collection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums


Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel

#Region "Child Collection/Object Properties"

    ''' <summary>
    ''' Notifies only when ChangePropertyValue reports that the stored value changed, so assigning
    ''' the same view model again raises nothing.
    ''' </summary>
    Public Property ContactAssociationViewModel() As ContactAssociationViewModel
        Get
            Return m_ContactAssociationViewModel
        End Get
        Set(ByVal value As ContactAssociationViewModel)
            If ChangePropertyValue(m_ContactAssociationViewModel, value, "") Then
                RaisePropertyChanged("ContactAssociationViewModel")
            End If
        End Set
    End Property

    Public Property ZendevioContactModel() As ZendevioContactModel
        Get
            Return m_ZendevioContactModel
        End Get
        Set(ByVal value As ZendevioContactModel)
            ' ZendevioSignIn, its visibility and TabVisible all read from this model, so they
            ' are raised whenever it is replaced.
            If ChangePropertyValue(m_ZendevioContactModel, value) Then
                RaisePropertyChanged("ZendevioContactModel")
                RaisePropertyChanged("ZendevioSignIn")
                RaisePropertyChanged("ZendevioSignIn_Visible")
                RaisePropertyChanged("TabVisible")
            End If
        End Set
    End Property

#End Region

#Region "Calculated Properties"

    Public Property ZendevioSignIn() As String
        Get
            ' With no Zendevio model, the sign-in shows as an empty string.
            If ZendevioContactModel IsNot Nothing Then
                Return ZendevioContactModel.Email
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            ' With no Zendevio model the assignment is dropped and nothing is raised. Otherwise
            ' the value goes to the model's Email through ChangePropertyValue, and visibility is
            ' raised together with the sign-in.
            If ZendevioContactModel IsNot Nothing AndAlso ChangePropertyValue(ZendevioContactModel.Email, value) Then
                RaisePropertyChanged("ZendevioSignIn")
                RaisePropertyChanged("ZendevioSignIn_Visible")
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioSignIn_Visible As Boolean
        Get
            ' Visibility depends on ZendevioContactID, not on whether ZendevioContactModel is
            ' loaded.
            Return (ZendevioContactID IsNot Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Text comes from XperiosLanguage under the key ZendevioSignIn_Label, with the English text
    ''' passed along with the key.
    ''' </summary>
    Public ReadOnly Property ZendevioSignIn_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ZendevioSignIn_Label", "Zendevio Sign In")
        End Get
    End Property

    ''' <summary>
    ''' True only when Individual is False and an association collection exists. It scans the
    ''' filtered associations and stops at the first one whose Email is non-empty. In VB a Nothing
    ''' string compares equal to "", so an association with no email at all counts as empty. An
    ''' individual, or a missing collection, gives False.
    ''' </summary>
    Public ReadOnly Property AssociationsHaveEmail As String
        Get
            If Individual = False AndAlso Me.ContactAssociationViewModelCollection IsNot Nothing Then
                Dim t_hasAssocEmail As Boolean = False
                For Each t_CAVM As ContactAssociationViewModel In Me.ContactAssociationViewModelCollection.VmFilteredList
                    If t_CAVM.Email <> "" Then
                        t_hasAssocEmail = True
                        Exit For
                    End If
                Next
                Return t_hasAssocEmail
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as AssociationsHaveEmail, but an association counts when either of its
    ''' two mobile fields is non-empty. ToList copies the filtered list first, so the loop walks a
    ''' snapshot rather than the live filtered list.
    ''' </summary>
    Public ReadOnly Property AssociationsHaveMobile As String
        Get
            If Individual = False AndAlso Me.ContactAssociationViewModelCollection IsNot Nothing Then
                Dim t_hasMobile As Boolean = False
                For Each t_CAVM As ContactAssociationViewModel In Me.ContactAssociationViewModelCollection.VmFilteredList.ToList
                    If t_CAVM.ChildContactID_Mobile1 <> "" OrElse t_CAVM.ChildContactID_Mobile2 <> "" Then
                        t_hasMobile = True
                        Exit For
                    End If
                Next
                Return t_hasMobile
            Else
                Return False
            End If
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' IsPerson is copied from Individual before anything else. Child collections are built only
    ''' when this instance is its own root view model, so a contact held inside another view model
    ''' gets none of them. Base initialisation runs last in both cases, so it sees whatever was
    ''' created.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        IsPerson = Individual

        If Me.RootViewModel Is Me Then
            ' The root contact starts with no association collection, and none is created here.
            Me.ContactAssociationViewModelCollection = Nothing

            Me.DiaryViewModelCollection = New DiaryViewModelCollection(Me, Me, False) With {.RefreshToolBarOnSelectionChanged = False}
            ' ScheduleOwnerName is set from DisplayName here, but it is replaced further down once
            ' the proper name is worked out.
            Me.ActivityPlanViewModelCollection = New ActivityPlanViewModelCollection(Me, Me, False) With {.ScheduleOwnerName = DisplayName, .ScheduleOwnerID = ContactID}
            ' The owner type is picked from ContactCategory bits in the order 8, 16, 32, and the
            ' first set bit wins. For example, a category of 24 (8 + 16) gives School, not Centre.
            ' With none of these bits set, the owner type is left as the collection created it.
            If (ContactCategory And 0008) Then 'School
                ActivityPlanViewModelCollection.ScheduleOwnerType = ScheduleOwnerTypeEnum.School
            ElseIf (ContactCategory And 0016) Then 'Centre
                ActivityPlanViewModelCollection.ScheduleOwnerType = ScheduleOwnerTypeEnum.Centre
            ElseIf (ContactCategory And 0032) Then 'Teacher
                ActivityPlanViewModelCollection.ScheduleOwnerType = ScheduleOwnerTypeEnum.Teacher
            End If

            ' Individuals get first and last name joined with a space. Other contacts use
            ' ContactName.
            ActivityPlanViewModelCollection.ScheduleOwnerName = If(Individual, FirstName.CombineWithSpace(LastName), ContactName)
            Me.ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)
            Me.PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me, False)

            Me.ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)
            Me.Contact_ActivityJournalViewModelCollection = New Contact_ActivityJournalViewModelCollection(Me, Me)

            Me.ResourceAssignmentViewModelCollection = New ResourceAssignmentViewModelCollection(Me, Me, False)
            Me.NonWorkingTimeViewModelCollection = New NonWorkingTimeViewModelCollection(Me, Me, False)

            ' Only the pupil activity collection is initialised straight away; the other
            ' collections are just constructed.
            PupilActivityViewModelCollection.InitialiseViewModel()

            ' The Zendevio access view model is created last and given a back-reference to this
            ' contact. The Zendevio tab stays hidden while it is Nothing.
            Me.ZendevioAccessViewModel = New ZendevioAccessViewModel(Me, Me) With {.ContactViewModel = Me}
        End If
        MyBase.InitialiseViewModel()
    End Sub

    Public Overrides Function GetAddInfoMessage() As String
        Return XperiosLanguage.GetLanguageString("AddInfoMessage", "To add a new record click on the Add Record Icon.  Start typing search information such as email, phone number or name to find an existing Contact or click on the filter button to select specific types of contect.")
    End Function

    ''' <summary>
    ''' In AssociateContactMode the Select is skipped and the function falls through to its default,
    ''' so every tab reports False.
    ''' </summary>
    Public Overrides Function GetTabVisible(parameter As Object) As Boolean
        If ContactDisplayMode <> ContactDisplayModeEnum.AssociateContactMode Then
            ' Each role tab is shown when its ContactCategory bit is set and the role is not
            ' archived, unless archived records are included or there is no LKContactViewModel.
            ' The bits are User 1, Debtor 2, School 8, Centre 16, Teacher 32, Booker 64, Pupil
            ' 512, Repairer 16384 and Customer 32768. For example, a category of 66 (64 + 2) shows
            ' Booker and Debtor but not User. GetValueOrDefault turns a Nothing result into False.
            Select Case CStr(parameter)
                Case "User"
                    Return ((ContactCategory And 0001) <> 0 AndAlso (XperiosViewModel.IncludeArchive OrElse LKContactViewModel Is Nothing OrElse LKContactViewModel.UserArchive = False)).GetValueOrDefault()
                Case "Booker"
                    Return ((ContactCategory And 0064) <> 0 AndAlso (XperiosViewModel.IncludeArchive OrElse LKContactViewModel Is Nothing OrElse LKContactViewModel.BookerArchive = False)).GetValueOrDefault()
                Case "Debtor"
                    Return ((ContactCategory And 0002) <> 0 AndAlso (XperiosViewModel.IncludeArchive OrElse LKContactViewModel Is Nothing OrElse LKContactViewModel.DebtorArchive = False)).GetValueOrDefault()
                Case "Pupil"
                    Return ((ContactCategory And 0512) <> 0 AndAlso (XperiosViewModel.IncludeArchive OrElse LKContactViewModel Is Nothing OrElse LKContactViewModel.PupilArchive = False)).GetValueOrDefault()
                Case "Teacher"
                    Return ((ContactCategory And 0032) <> 0 AndAlso (XperiosViewModel.IncludeArchive OrElse LKContactViewModel Is Nothing OrElse LKContactViewModel.TeacherArchive = False)).GetValueOrDefault()
                Case "Repairer"
                    Return ((ContactCategory And 16384) <> 0 AndAlso (XperiosViewModel.IncludeArchive OrElse LKContactViewModel Is Nothing OrElse LKContactViewModel.RepairerArchive = False)).GetValueOrDefault()
                Case "Customer"
                    Return ((ContactCategory And 32768) <> 0 AndAlso (XperiosViewModel.IncludeArchive OrElse LKContactViewModel Is Nothing OrElse LKContactViewModel.CustomerArchive = False)).GetValueOrDefault()
                Case "School"
                    Return ((ContactCategory And 0008) <> 0 AndAlso (XperiosViewModel.IncludeArchive OrElse LKContactViewModel Is Nothing OrElse LKContactViewModel.SchoolArchive = False)).GetValueOrDefault()
                Case "Centre"
                    Return ((ContactCategory And 0016) <> 0 AndAlso (XperiosViewModel.IncludeArchive OrElse LKContactViewModel Is Nothing OrElse LKContactViewModel.CentreArchive = False)).GetValueOrDefault()
                Case "Zendevio"
                    ' Zendevio needs an access view model, plain view mode and an individual
                    ' contact; if any is missing it is hidden. When all three hold, it is shown if
                    ' there is no ItemModel, or if the ItemModel's ObjectState is anything other
                    ' than Undeleted.
                    Return If(ZendevioAccessViewModel Is Nothing OrElse ViewMode <> TortenixCoreEnums.ViewModeEnum.ViewMode OrElse Individual = False, False, If(ItemModel Is Nothing, True, If(ItemModel IsNot Nothing, If(ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Undeleted, True, False), False)))
                ' Journal is shown whatever the category, as long as the mode is not
                ' AssociateContactMode.
                Case "Journal"
                    Return True
                Case Else
                    Return False
            End Select
        End If
    End Function

    ''' <summary>
    ''' The tab named by parameter is drawn in full colour when it is the selected tab and pale
    ''' otherwise. For Contact the archive variants follow Archive. For each role they follow that
    ''' role's archive flag on LKContactViewModel, and a missing LKContactViewModel counts as not
    ''' archived. For example, with Debtor selected and DebtorArchive True the result is
    ''' ForegroundArchive; the same contact on another tab gives ForegroundArchivePale.
    ''' </summary>
    Public Overrides Function GetTabIconColour(parameter As Object) As TortenixCoreEnums.StandardColoursEnum
        Select Case CStr(parameter)
            Case "Contact"
                ' SelectedTabIndex is compared as a TabIndexEnum value, so each case matches only
                ' when the selected index equals that role's enum value.
                Select Case CType(SelectedTabIndex, ContactViewModel.TabIndexEnum)
                    Case ContactViewModel.TabIndexEnum.Contact : Return If(Archive = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchive, TortenixCoreEnums.StandardColoursEnum.ForegroundSTD)
                    Case Else : Return If(Archive = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchivePale, TortenixCoreEnums.StandardColoursEnum.ForegroundPale)
                End Select
            Case "User"
                Select Case CType(SelectedTabIndex, ContactViewModel.TabIndexEnum)
                    Case ContactViewModel.TabIndexEnum.User : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.UserArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchive, TortenixCoreEnums.StandardColoursEnum.ForegroundSTD)
                    Case Else : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.UserArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchivePale, TortenixCoreEnums.StandardColoursEnum.ForegroundPale)
                End Select
            Case "Booker"
                Select Case CType(SelectedTabIndex, ContactViewModel.TabIndexEnum)
                    Case ContactViewModel.TabIndexEnum.Booker : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.BookerArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchive, TortenixCoreEnums.StandardColoursEnum.ForegroundSTD)
                    Case Else : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.BookerArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchivePale, TortenixCoreEnums.StandardColoursEnum.ForegroundPale)
                End Select
            Case "Debtor"
                Select Case CType(SelectedTabIndex, ContactViewModel.TabIndexEnum)
                    Case ContactViewModel.TabIndexEnum.Debtor : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.DebtorArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchive, TortenixCoreEnums.StandardColoursEnum.ForegroundSTD)
                    Case Else : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.DebtorArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchivePale, TortenixCoreEnums.StandardColoursEnum.ForegroundPale)
                End Select
            Case "Pupil"
                Select Case CType(SelectedTabIndex, ContactViewModel.TabIndexEnum)
                    Case ContactViewModel.TabIndexEnum.Pupil : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.PupilArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchive, TortenixCoreEnums.StandardColoursEnum.ForegroundSTD)
                    Case Else : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.PupilArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchivePale, TortenixCoreEnums.StandardColoursEnum.ForegroundPale)
                End Select
            Case "Teacher"
                Select Case CType(SelectedTabIndex, ContactViewModel.TabIndexEnum)
                    Case ContactViewModel.TabIndexEnum.Teacher : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.TeacherArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchive, TortenixCoreEnums.StandardColoursEnum.ForegroundSTD)
                    Case Else : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.TeacherArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchivePale, TortenixCoreEnums.StandardColoursEnum.ForegroundPale)
                End Select
            Case "Repairer"
                Select Case CType(SelectedTabIndex, ContactViewModel.TabIndexEnum)
                    Case ContactViewModel.TabIndexEnum.Repairer : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.RepairerArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchive, TortenixCoreEnums.StandardColoursEnum.ForegroundSTD)
                    Case Else : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.RepairerArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchivePale, TortenixCoreEnums.StandardColoursEnum.ForegroundPale)
                End Select
            Case "Customer"
                Select Case CType(SelectedTabIndex, ContactViewModel.TabIndexEnum)
                    Case ContactViewModel.TabIndexEnum.Customer : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.CustomerArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchive, TortenixCoreEnums.StandardColoursEnum.ForegroundSTD)
                    Case Else : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.CustomerArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchivePale, TortenixCoreEnums.StandardColoursEnum.ForegroundPale)
                End Select
            Case "School"
                Select Case CType(SelectedTabIndex, ContactViewModel.TabIndexEnum)
                    Case ContactViewModel.TabIndexEnum.School : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.SchoolArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchive, TortenixCoreEnums.StandardColoursEnum.ForegroundSTD)
                    Case Else : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.SchoolArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchivePale, TortenixCoreEnums.StandardColoursEnum.ForegroundPale)
                End Select
            Case "Centre"
                Select Case CType(SelectedTabIndex, ContactViewModel.TabIndexEnum)
                    Case ContactViewModel.TabIndexEnum.Centre : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.CentreArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchive, TortenixCoreEnums.StandardColoursEnum.ForegroundSTD)
                    Case Else : Return If(If(LKContactViewModel Is Nothing, False, LKContactViewModel.CentreArchive) = True, TortenixCoreEnums.StandardColoursEnum.ForegroundArchivePale, TortenixCoreEnums.StandardColoursEnum.ForegroundPale)
                End Select
            Case "Zendevio"
                Select Case CType(SelectedTabIndex, ContactViewModel.TabIndexEnum)
                    ' Zendevio has no archive state, so only selection changes its colour.
                    Case ContactViewModel.TabIndexEnum.Zendevio : Return TortenixCoreEnums.StandardColoursEnum.ForegroundSTD
                    Case Else : Return TortenixCoreEnums.StandardColoursEnum.ForegroundPale
                End Select
        End Select
        ' Any other parameter ends here. It gets the standard colour when the first tab (index 0)
        ' is selected and pale otherwise, with no archive variant.
        Return If(SelectedTabIndex = 0, TortenixCoreEnums.StandardColoursEnum.ForegroundSTD, TortenixCoreEnums.StandardColoursEnum.ForegroundPale)
    End Function

    ''' <summary>
    ''' The base handling runs first. Then the current ViewMode is copied to each role view model
    ''' that exists; role view models that are Nothing are skipped, not created.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        ' Every change below, including the toolbar refresh request at the end, happens inside one
        ' ToolbarCoordinator scope. The Using block disposes that scope when it ends, even if a
        ' step throws.
        Using ToolbarCoordinator.BeginScope
            MyBase.ViewModeChanged()

            If UserViewModel IsNot Nothing Then UserViewModel.ViewMode = ViewMode
            If BookerViewModel IsNot Nothing Then BookerViewModel.ViewMode = ViewMode
            If DebtorViewModel IsNot Nothing Then DebtorViewModel.ViewMode = ViewMode
            If PupilViewModel IsNot Nothing Then PupilViewModel.ViewMode = ViewMode
            If TeacherViewModel IsNot Nothing Then TeacherViewModel.ViewMode = ViewMode
            If RepairerViewModel IsNot Nothing Then RepairerViewModel.ViewMode = ViewMode
            If CustomerViewModel IsNot Nothing Then CustomerViewModel.ViewMode = ViewMode
            If SchoolViewModel IsNot Nothing Then SchoolViewModel.ViewMode = ViewMode
            If CentreViewModel IsNot Nothing Then CentreViewModel.ViewMode = ViewMode

            ' Only the plain view mode maps to ContactDisplayModeEnum.ViewMode; every other view
            ' mode maps to EditMode. The association collection, if present, gets the matching
            ' mode.
            If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                ContactDisplayMode = ContactDisplayModeEnum.ViewMode
                If Me.ContactAssociationViewModelCollection IsNot Nothing Then
                    Me.ContactAssociationViewModelCollection.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
                End If
            Else
                ContactDisplayMode = ContactDisplayModeEnum.EditMode
                If Me.ContactAssociationViewModelCollection IsNot Nothing Then
                    Me.ContactAssociationViewModelCollection.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
                End If
            End If

            ' Dragging is allowed only in EditMode. Any other view mode turns it off, including
            ' one that mapped ContactDisplayMode to EditMode above.
            AllowDrag = (ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode)

            ToolbarCoordinator.RequestToolbarRefresh()
        End Using
    End Sub

    Public Sub PrepareVirtualLessonViewModel(RoomID As Guid)

    End Sub

#End Region

End Class
