' Decides what the contact record card's toolbar shows for the selected tab, and builds the
' per-category child view models that those tabs display. SelectedTabIndex is the shared key. Tab
' 0 is the contact itself, and tabs 1 to 8 and 10 each map to one contact category and one child
' view model. Tab 9 is treated like tab 0, but only for communication tools. Tooltip, filter and
' communication-tool queries either answer for the contact directly or pass the question to the
' child view model of the current tab. Those children come from
' CreateContactCategoryTypeViewModels, which needs ContactCategory, MenuItem and ContactID set
' first.
Imports HtmlAgilityPack
Imports Tortenix.Xperios.ClientServiceConnector
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Email
Imports Tortenix.Xperios.Models.XperiosDataModel
Imports Tortenix.Xperios.Models.XperiosEnums
Imports Tortenix.Xperios.DataProxy
Imports VelneNorSDK.SDK


Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel

    Public Overrides Function SetToolBarToolTip(ToolBarItemKey As String) As String

        Dim ToolTip As String = MyBase.SetToolBarToolTip(ToolBarItemKey)

        If ToolTip IsNot Nothing Then Return Nothing

        ' Only the DeleteRecord key gets a tooltip, and its text names the record kind of the
        ' selected tab; for example, tab 3 gives the DeleteSchool language string. Tabs 0 to 8 and
        ' 10 have text, while tab 9 or any other index leaves TabName as Nothing. Any other key
        ' falls through to Nothing.
        Select Case ToolBarItemKey
            Case "DeleteRecord"
                Dim TabName As String = Nothing


                Select Case SelectedTabIndex
                    Case 0
                        TabName = XperiosLanguage.GetLanguageString("DeleteContact", "Delete or Archive this Contact")
                    Case 1
                        TabName = XperiosLanguage.GetLanguageString("DeleteUser", "Delete or Archive this User")
                    Case 2
                        TabName = XperiosLanguage.GetLanguageString("DeleteDebtor", "Delete or Archive this Debtor")
                    Case 3
                        TabName = XperiosLanguage.GetLanguageString("DeleteSchool", "Delete or Archive this School")
                    Case 4
                        TabName = XperiosLanguage.GetLanguageString("DeleteCentre", "Delete or Archive this Centre")
                    Case 5
                        TabName = XperiosLanguage.GetLanguageString("DeleteTeacher", "Delete or Archive this Teacher")
                    Case 6
                        TabName = XperiosLanguage.GetLanguageString("DeleteBooker", "Delete or Archive this Booker")
                    Case 7
                        TabName = XperiosLanguage.GetLanguageString("DeletePupil", "Delete or Archive this Pupil")
                    Case 8
                        TabName = XperiosLanguage.GetLanguageString("DeleteRepairer", "Delete or Archive this Repairer")
                    Case 10
                        TabName = XperiosLanguage.GetLanguageString("DeleteCustomer", "Delete or Archive this Customer")
                End Select

                Return TabName
        End Select

        Return Nothing

    End Function

    ''' <summary>
    ''' The filter-on tool shows only while the filter is off and the child of the selected tab is
    ''' on its activity sub tab with a loaded PupilActivityViewModelCollection. That means Pupil
    ''' (tab 7) on sub tab 1, Debtor (tab 2) on sub tab 1, or School (tab 3) on sub tab 3. Example:
    ''' tab 2, FilterOn False, Debtor sub tab 1 and collection set give Not(False Or False Or
    ''' False), which is True.
    ''' </summary>
    Public Overrides Function ShowFilterOnTool() As Boolean

        If SelectedTabIndex = 7 Then
            Return Not FilterOn _
                AndAlso PupilViewModel.SelectedTabIndex = 1 _
                AndAlso PupilViewModel.PupilActivityViewModelCollection IsNot Nothing

        ElseIf SelectedTabIndex = 2 Then
            ' This is the De Morgan form of the tab 7 test: Not(a Or b Or c) equals Not a And Not
            ' b And Not c.
            Return Not (FilterOn Or
                        DebtorViewModel.SelectedTabIndex <> 1 Or
                        DebtorViewModel.PupilActivityViewModelCollection Is Nothing)


        End If

        If SelectedTabIndex = 3 Then
            Return Not (FilterOn Or
                        SchoolViewModel.SelectedTabIndex <> 3 Or
                        SchoolViewModel.PupilActivityViewModelCollection Is Nothing)
        End If

        Return False

    End Function

    ''' <summary>
    ''' Mirrors ShowFilterOnTool with FilterOn in place of Not FilterOn, so for the same tab state
    ''' at most one of the two tools shows. Example: tab 7, Pupil sub tab 1, collection loaded and
    ''' FilterOn True show only the filter-off tool.
    ''' </summary>
    Public Overrides Function ShowFilterOffTool() As Boolean

        If SelectedTabIndex = 7 Then
            Return FilterOn _
                AndAlso PupilViewModel.SelectedTabIndex = 1 _
                AndAlso PupilViewModel.PupilActivityViewModelCollection IsNot Nothing

        ElseIf SelectedTabIndex = 2 Then
            Return FilterOn _
                AndAlso DebtorViewModel.SelectedTabIndex = 1 _
                AndAlso DebtorViewModel.PupilActivityViewModelCollection IsNot Nothing

        ElseIf SelectedTabIndex = 3 Then
            Return FilterOn _
                AndAlso SchoolViewModel.SelectedTabIndex = 3 _
                AndAlso SchoolViewModel.PupilActivityViewModelCollection IsNot Nothing
        End If

        Return False

    End Function

    ''' <summary>
    ''' Sets the flag that both filter-tool checks test, so for an unchanged tab state their two
    ''' answers swap after this call.
    ''' </summary>
    Public Overrides Sub SetFilter(Value As Boolean)
        FilterOn = Value
    End Sub


    ''' <summary>
    ''' In edit mode every key returns False. On tabs 0 and 9, known keys return True or False and
    ''' unknown keys return Nothing, and tabs with no branch (6, 10 and others) also return Nothing.
    ''' Tabs 3, 4 and 5 delegate only when the child is on sub tab 0, 0 and 1 respectively, and
    ''' otherwise return False rather than Nothing.
    ''' </summary>
    Public Overrides Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?

        If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
            Return False
        End If

        Select Case SelectedTabIndex

            Case 0, 9

                Select Case ToolBarItemKey

                    Case "SendMail"

                        ' Mail is offered if the contact has either address or an association has
                        ' one. In VB a Nothing string compares equal to "", so both count as
                        ' missing.
                        Return Email <> "" Or WorkEmail <> "" OrElse AssociationsHaveEmail

                    Case "SendSMS"

                        ' Uses the same rule as mail, applied to the two mobile numbers.
                        Return Mobile1 <> "" Or Mobile2 <> "" OrElse AssociationsHaveMobile

                    Case "Messaging"

                        ' Messaging needs both a ZendevioContactID and messaging availability.
                        ' SecureMessage below needs only the ID.
                        Return ZendevioContactID.HasValue AndAlso XperiosViewModel.IsMessagingAvailable

                    Case "SecureMessage"

                        Return ZendevioContactID.HasValue

                    Case "AddJournalEntry"

                        Return True

                End Select

            Case 1

                Return UserViewModel.ShowCommunicationTools(ToolBarItemKey)

            Case 2

                Return DebtorViewModel.ShowCommunicationTools(ToolBarItemKey)

            Case 3

                If SchoolViewModel.SelectedTabIndex = 0 Then
                    Return SchoolViewModel.ShowCommunicationTools(ToolBarItemKey)
                End If

                Return False

            Case 4

                If CentreViewModel.SelectedTabIndex = 0 Then
                    Return CentreViewModel.ShowCommunicationTools(ToolBarItemKey)
                End If

                Return False

            Case 5

                If TeacherViewModel.SelectedTabIndex = 1 Then
                    Return TeacherViewModel.ShowCommunicationTools(ToolBarItemKey)
                End If

                Return False

            Case 7

                Return PupilViewModel.ShowCommunicationTools(ToolBarItemKey)

            Case 8

                Return RepairerViewModel.ShowCommunicationTools(ToolBarItemKey)

        End Select

        Return Nothing

    End Function


    Private Sub CreateContactCategoryTypeViewModels()

        ' And with a flag leaves only that flag's bits, and any non-zero result converts to True.
        ' A contact with several categories therefore gets several child view models, created in
        ' this order. Each With initialiser sets the parent reference, MenuItem and ID before
        ' InitialiseViewModel runs.
        If ContactCategory And ContactCategoryEnum.User Then

            UserViewModel = New UserViewModel(False, Me, Me, False) With {.ContactViewModel = Me, .MenuItem = MenuItem, .ID = ContactID}
            UserViewModel.InitialiseViewModel()

        End If

        If ContactCategory And ContactCategoryEnum.Debtor Then

            DebtorViewModel = New DebtorViewModel(False, Me, Me, False) With {.ContactViewModel = Me, .MenuItem = MenuItem, .ID = ContactID}
            DebtorViewModel.InitialiseViewModel()

        End If

        If ContactCategory And ContactCategoryEnum.Pupil Then

            ' Only the Pupil and School children are created with ShowContactInfomation set to
            ' False.
            PupilViewModel = New PupilViewModel(False, Me, Me, False) With {.ContactViewModel = Me, .ShowContactInfomation = False, .MenuItem = MenuItem, .ID = ContactID}
            PupilViewModel.InitialiseViewModel()

        End If

        If ContactCategory And ContactCategoryEnum.Teacher Then

            TeacherViewModel = New TeacherViewModel(False, Me, Me, False) With {.ContactViewModel = Me, .MenuItem = MenuItem, .ID = ContactID}
            TeacherViewModel.InitialiseViewModel()

        End If

        If ContactCategory And ContactCategoryEnum.Booker Then

            BookerViewModel = New BookerViewModel(False, Me, Me, False) With {.ContactViewModel = Me, .MenuItem = MenuItem, .ID = ContactID}
            BookerViewModel.InitialiseViewModel()

        End If


        If ContactCategory And ContactCategoryEnum.School Then

            SchoolViewModel = New SchoolViewModel(False, Me, Me, False) With {.ContactViewModel = Me, .ShowContactInfomation = False, .MenuItem = MenuItem, .ID = ContactID}
            SchoolViewModel.InitialiseViewModel()

        End If

        If ContactCategory And ContactCategoryEnum.Centre Then

            CentreViewModel = New CentreViewModel(False, Me, Me, False) With {.ContactViewModel = Me, .MenuItem = MenuItem, .ID = ContactID}
            CentreViewModel.InitialiseViewModel()

        End If

        If ContactCategory And ContactCategoryEnum.Repairer Then

            RepairerViewModel = New RepairerViewModel(False, Me, Me, False) With {.ContactViewModel = Me, .MenuItem = MenuItem, .ID = ContactID}
            RepairerViewModel.InitialiseViewModel()

        End If

        If ContactCategory And ContactCategoryEnum.Customer Then

            CustomerViewModel = New CustomerViewModel(False, Me, Me, False) With {.ContactViewModel = Me, .MenuItem = MenuItem, .ID = ContactID}
            CustomerViewModel.InitialiseViewModel()

        End If


    End Sub

    ''' <summary>
    ''' Maps tabs with the same index scheme as the tooltip. Tab 9 and unknown indexes give Nothing,
    ''' and so does a child field that is still unset, for example when the contact lacks that
    ''' category.
    ''' </summary>
    Private Function CurrentTabViewModel() As IRecordCardBaseViewModel

        Dim CurrentViewModel As IRecordCardBaseViewModel = Nothing

        Select Case SelectedTabIndex

            Case 0
                CurrentViewModel = Me

            Case 1
                CurrentViewModel = UserViewModel

            Case 2
                CurrentViewModel = DebtorViewModel

            Case 3
                CurrentViewModel = SchoolViewModel

            Case 4
                CurrentViewModel = CentreViewModel

            Case 5
                CurrentViewModel = TeacherViewModel

            Case 6
                CurrentViewModel = BookerViewModel

            Case 7
                CurrentViewModel = PupilViewModel

            Case 8
                CurrentViewModel = RepairerViewModel

            Case 10
                CurrentViewModel = CustomerViewModel

        End Select

        Return CurrentViewModel

    End Function

    ''' <summary>
    ''' Returns 0, meaning no category, for tab 0, tab 9 and any unmapped index. The non-zero values
    ''' match the tab-to-view-model mapping in CurrentTabViewModel.
    ''' </summary>
    Public Function CurrentTabContactCategory() As XperiosEnums.ContactCategoryEnum
        Dim CurrentContactCategory As XperiosEnums.ContactCategoryEnum = 0
        Select Case SelectedTabIndex

            Case 1
                CurrentContactCategory = ContactCategoryEnum.User

            Case 2
                CurrentContactCategory = ContactCategoryEnum.Debtor

            Case 3
                CurrentContactCategory = ContactCategoryEnum.School

            Case 4
                CurrentContactCategory = ContactCategoryEnum.Centre

            Case 5
                CurrentContactCategory = ContactCategoryEnum.Teacher

            Case 6
                CurrentContactCategory = ContactCategoryEnum.Booker

            Case 7
                CurrentContactCategory = ContactCategoryEnum.Pupil

            Case 8
                CurrentContactCategory = ContactCategoryEnum.Repairer

            Case 10
                CurrentContactCategory = ContactCategoryEnum.Customer

        End Select

        Return CurrentContactCategory
    End Function


    ''' <summary>
    ''' Expects a single category value, because Select Case compares whole values. A combined flag
    ''' such as User Or Debtor matches no case and raises nothing.
    ''' </summary>
    Private Sub RaiseVisibilityPropertyChanged(ContactCategory As XperiosEnums.ContactCategoryEnum)

        Select Case ContactCategory

            Case ContactCategoryEnum.User

                RaisePropertyChanged(NameOf(ContactViewModel.IsUser))
                Return

            Case ContactCategoryEnum.Debtor

                RaisePropertyChanged(NameOf(ContactViewModel.IsDebtor))
                Return

            Case ContactCategoryEnum.School

                RaisePropertyChanged(NameOf(ContactViewModel.IsSchool))
                Return

            Case ContactCategoryEnum.Centre

                RaisePropertyChanged(NameOf(ContactViewModel.IsCentre))
                Return

            Case ContactCategoryEnum.Teacher

                RaisePropertyChanged(NameOf(ContactViewModel.IsTeacher))
                Return

            Case ContactCategoryEnum.Booker

                RaisePropertyChanged(NameOf(ContactViewModel.IsBooker))
                Return

            Case ContactCategoryEnum.Pupil

                RaisePropertyChanged(NameOf(ContactViewModel.IsPupil))
                Return

            Case ContactCategoryEnum.Repairer

                RaisePropertyChanged(NameOf(ContactViewModel.IsRepairer))
                Return

            Case ContactCategoryEnum.Customer

                RaisePropertyChanged("isCustomer")
                Return

        End Select

    End Sub


    ''' <summary>
    ''' Builds a preselected recipient entry from this contact for the given communications view
    ''' model. Its RemoveFromListAction points at that view model's RemoveRecipiant, so the entry
    ''' can remove itself from the recipient list.
    ''' </summary>
    Private Function GetCommunicationInfo(CommunicationsViewModel As CommunicationsViewModel) As CommunicationInfoViewModel

        Dim CommunicationInfoViewModel As New CommunicationInfoViewModel With {
            .ZendevioID = ZendevioContactID,
            .ContactID = ContactID,
            .Email = Email,
            .Individual = Individual,
            .Title = Title,
            .FirstName = FirstName,
            .IsSelected = True,
            .ParentCommunicationsViewModel = CommunicationsViewModel,
            .RemoveFromListAction = AddressOf CommunicationsViewModel.RemoveRecipiant
        }

        ' Individuals are listed under LastName and carry Mobile1. Other contacts use ContactName
        ' and leave Mobile unset.
        If Individual Then

            CommunicationInfoViewModel.ContactName = LastName
            CommunicationInfoViewModel.Email = Email
            CommunicationInfoViewModel.Mobile = Mobile1

        Else

            CommunicationInfoViewModel.ContactName = ContactName
            CommunicationInfoViewModel.Email = Email

        End If

        Return CommunicationInfoViewModel

    End Function

    ''' <summary>
    ''' Holds one e-mail recipient with an include flag and the recipient's Guid. Protected Friend
    ''' fields are reachable from anywhere in the assembly and from derived types.
    ''' </summary>
    Public Class ContactEmail

        Protected Friend Email As String
        Protected Friend Include As Boolean
        Protected Friend Title As String
        Protected Friend FirstName As String
        Protected Friend LastName As String
        Protected Friend Recipient As Guid

        Public Sub New(Email As String, Include As Boolean, Title As String, FirstName As String, LastName As String, Recipient As Guid)
            Me.Email = Email
            Me.Include = Include
            Me.Title = Title
            Me.FirstName = FirstName
            Me.LastName = LastName
            Me.Recipient = Recipient
        End Sub
    End Class

    ''' <summary>
    ''' Each wrapper from here down passes its own key string unchanged to ShowToolBarTool, so
    ''' editing a key changes which tool's visibility is asked for.
    ''' </summary>
    Private Function ShowMakeUserTool() As Boolean?

        Return ShowToolBarTool("MakeUser")

    End Function

    Private Function ShowMakeTeacherTool() As Boolean?

        Return ShowToolBarTool("MakeTeacher")

    End Function

    Private Function ShowMakeDebtorTool() As Boolean?

        Return ShowToolBarTool("MakeDebtor")

    End Function

    Private Function ShowMakePupilTool() As Boolean?

        Return ShowToolBarTool("MakePupil")

    End Function

    Private Function ShowMakeRepairerTool() As Boolean?

        Return ShowToolBarTool("MakeRepairer")

    End Function

    Private Function ShowMakeSchoolTool() As Boolean?

        Return ShowToolBarTool("MakeSchool")

    End Function

    Private Function ShowMakeCentreTool() As Boolean?

        Return ShowToolBarTool("MakeCentre")

    End Function

    Private Function ShowSplitPupilTool() As Boolean?

        Return ShowToolBarTool("SplitPupil")

    End Function

    Private Function ShowSwapDebtorTool() As Boolean?

        Return ShowToolBarTool("SwapDebtor")

    End Function

    Private Function ShowAssociateTool() As Boolean?

        Return ShowToolBarTool("AssociateContact")

    End Function

    Private Function ShowReturnToEditTool() As Boolean?

        Return ShowToolBarTool("ReturnToEdit")

    End Function

    Private Function ShowAddAssociation() As Boolean?

        Return ShowToolBarTool("AddAssociation")

    End Function

    Private Function ShowDeleteAssociation() As Boolean?

        Return ShowToolBarTool("DeleteAssociation")

    End Function

    ''' <summary>
    ''' Works as a predicate for list searches: it is true when the candidate's ContactID equals
    ''' that of the current ContactAssociationViewModel.
    ''' </summary>
    Private Function ContactAssociationCompare(x As ContactAssociationViewModel) As Boolean

        Return x.ContactID = ContactAssociationViewModel.ContactID

    End Function
    ''' <summary>
    ''' Same predicate shape as above, but it matches on ChildContactID.
    ''' </summary>
    Private Function ChildContactAssociationCompare(x As ContactAssociationViewModel) As Boolean
        Return x.ChildContactID = ContactAssociationViewModel.ChildContactID
    End Function

    ''' <summary>
    ''' Asks ToolbarCoordinator to refresh the toolbar inline, for example after state read by the
    ''' Show functions, such as FilterOn, has changed.
    ''' </summary>
    Private Sub RefreshToolbar()


        ToolbarCoordinator.RefreshToolbarInline()

    End Sub


End Class
