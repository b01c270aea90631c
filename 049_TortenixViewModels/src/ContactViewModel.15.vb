' Builds and attaches the per-category child view models (user, debtor, pupil, teacher, booker,
' school, centre, repairer) that sit inside a contact record card.
' CreateContactCategoryTypeViewModels compares the ContactCategory bit flags against
' ContactCategoryLoaded. For each category that is present but not yet built, it creates the
' child, loads it by ContactID, marks it loaded and merges its toolbar items into this card's
' toolbar. CreateNewContactType adds a new child record to an existing contact, links it to the
' contact, switches it to single-record editing and adds its category flag. The enums supply
' display modes and a list lookup key.
Imports Tortenix.Models
Imports Tortenix.Models.TortenixModelEnums
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.Linq.Expressions
Imports Tortenix.DataProxy
Imports Tortenix.ViewModels.TortenixViewModel

Partial Public Class ContactViewModel
    Inherits RecordCardBaseViewModel(Of ContactModel)

#Region "Fields"


#End Region

#Region "Properties"


#Region "Tab Pages"



#End Region

#End Region

#Region "Methods"

    ''' <summary>
    ''' Each block needs its flag set in ContactCategory and clear in ContactCategoryLoaded, so a
    ''' repeat call builds only the children that are still missing. For example, with
    ''' ContactCategory = User Or Pupil and ContactCategoryLoaded = User, only the Pupil block runs.
    ''' The blocks run and await one after another in this fixed order, which is also the order
    ''' their toolbar items are appended.
    ''' </summary>
    Private Async Function CreateContactCategoryTypeViewModels() As Task


        ' A bitwise And that gives a nonzero result means the flag is set. Both tests use the same
        ' TabEnums value, so ContactCategory and ContactCategoryLoaded share one bit layout.
        If ((ContactCategory And TabEnums.User) <> 0) AndAlso ((ContactCategoryLoaded And TabEnums.User) = 0) Then

            ' The child receives this contact as its parent view model and as its ContactViewModel
            ' back-reference. That is how it can reach the owning contact later.
            UserViewModel = New UserViewModel(False, Me, ParentContainerViewModel, Nothing) With {.ContactViewModel = Me}
            ' The record card setup runs before the lookup view model and ID are assigned, and the
            ' other blocks keep the same order of steps.
            UserViewModel.RecordCardViewModelCreate(MenuItem)
            UserViewModel.LKViewModel = New LKUserViewModel
            UserViewModel.ID = ContactID
            ' The child's record is loaded with the contact's key, so each child record shares its
            ' primary key value with the contact.
            Await UserViewModel.LKUserViewModel.GetItem(ContactID)
            ' An empty property name tells INotifyPropertyChanged listeners that every property
            ' changed. Raising it after the awaited load refreshes all bindings with the loaded
            ' data.
            UserViewModel.RaisePropertyChanged("")


            '' indicates Box is created

            ContactCategoryLoaded = ContactCategoryLoaded Or TabEnums.User

            '' append UserViewModel Toolbar Items to the contact's view model menu
            ToolBarItems.Append(UserViewModel.DefineMenuToolBar)


        End If


        If ((ContactCategory And TabEnums.Debtor) <> 0) AndAlso ((ContactCategoryLoaded And TabEnums.Debtor) = 0) Then

            DebtorViewModel = New DebtorViewModel(False, Me, ParentContainerViewModel, Nothing) With {.ContactViewModel = Me}
            DebtorViewModel.RecordCardViewModelCreate(MenuItem)
            DebtorViewModel.LKViewModel = New LKDebtorViewModel
            DebtorViewModel.ID = ContactID
            Await DebtorViewModel.LKDebtorViewModel.GetItem(ContactID)
            DebtorViewModel.RaisePropertyChanged("")


            '' indicates Box is created
            ContactCategoryLoaded = ContactCategoryLoaded Or TabEnums.Debtor

            '' append DebtorViewModel Toolbar Items to the contact's view model menu
            ToolBarItems.Append(DebtorViewModel.DefineMenuToolBar)


        End If

        If ((ContactCategory And TabEnums.Pupil) <> 0) AndAlso ((ContactCategoryLoaded And TabEnums.Pupil) = 0) Then

            ' This is the only block that sets ShowContactInfomation, so the pupil card hides the
            ' contact details that the surrounding contact card already shows.
            PupilViewModel = New PupilViewModel(False, Me, ParentContainerViewModel, Nothing) With {.ContactViewModel = Me, .ShowContactInfomation = False}
            PupilViewModel.RecordCardViewModelCreate(MenuItem)
            PupilViewModel.LKViewModel = New LKPupilViewModel
            PupilViewModel.ID = ContactID
            '** tell Pupil not to display Contact information
            PupilViewModel.ShowContactInfomation = False
            ' The awaited result is kept in a local, while the other blocks discard it.
            Dim replyContext = Await PupilViewModel.LKPupilViewModel.GetItem(ContactID)
            PupilViewModel.RaisePropertyChanged("")


            '' indicates Box is created
            ContactCategoryLoaded = ContactCategoryLoaded Or TabEnums.Pupil

            '' append PupilViewModel Toolbar Items to the contact's view model menu
            ToolBarItems.Append(PupilViewModel.DefineMenuToolBar)


        End If

        If ((ContactCategory And TabEnums.Teacher) <> 0) AndAlso ((ContactCategoryLoaded And TabEnums.Teacher) = 0) Then

            TeacherViewModel = New TeacherViewModel(False, Me, ParentContainerViewModel, Nothing) With {.ContactViewModel = Me}
            TeacherViewModel.RecordCardViewModelCreate(MenuItem)
            TeacherViewModel.LKViewModel = New LKTeacherViewModel
            TeacherViewModel.ID = ContactID
            Await TeacherViewModel.LKTeacherViewModel.GetItem(ContactID)
            TeacherViewModel.RaisePropertyChanged("")

            '' indicates Box is created
            ContactCategoryLoaded = ContactCategoryLoaded Or TabEnums.Teacher

            '' append TeacherViewModel Toolbar Items to the contact's view model menu
            ToolBarItems.Append(TeacherViewModel.DefineMenuToolBar)


        End If

        If ((ContactCategory And TabEnums.Booker) <> 0) AndAlso ((ContactCategoryLoaded And TabEnums.Booker) = 0) Then

            BookerViewModel = New BookerViewModel(False, Me, ParentContainerViewModel, Nothing) With {.ContactViewModel = Me}
            BookerViewModel.RecordCardViewModelCreate(MenuItem)
            BookerViewModel.LKViewModel = New LKBookerViewModel
            BookerViewModel.ID = ContactID
            Await BookerViewModel.LKBookerViewModel.GetItem(ContactID)
            BookerViewModel.RaisePropertyChanged("")

            '' indicates Box is created
            ContactCategoryLoaded = ContactCategoryLoaded Or TabEnums.Booker

            '' append BookerViewModel Toolbar Items to the contact's view model menu
            ToolBarItems.Append(BookerViewModel.DefineMenuToolBar)


        End If

        If ((ContactCategory And TabEnums.School) <> 0) AndAlso ((ContactCategoryLoaded And TabEnums.School) = 0) Then

            SchoolViewModel = New SchoolViewModel(False, Me, ParentContainerViewModel, Nothing) With {.ContactViewModel = Me}
            SchoolViewModel.RecordCardViewModelCreate(MenuItem)
            SchoolViewModel.LKViewModel = New LKSchoolViewModel
            SchoolViewModel.ID = ContactID
            Await SchoolViewModel.LKSchoolViewModel.GetItem(ContactID)
            SchoolViewModel.RaisePropertyChanged("")

            '' indicates Box is created
            ContactCategoryLoaded = ContactCategoryLoaded Or TabEnums.School

            '' append SchoolViewModel Toolbar Items to the contact's view model menu
            ToolBarItems.Append(SchoolViewModel.DefineMenuToolBar)


        End If

        If ((ContactCategory And TabEnums.Centre) <> 0) AndAlso ((ContactCategoryLoaded And TabEnums.Centre) = 0) Then

            CentreViewModel = New CentreViewModel(False, Me, ParentContainerViewModel, Nothing) With {.ContactViewModel = Me}
            CentreViewModel.RecordCardViewModelCreate(MenuItem)
            CentreViewModel.LKViewModel = New LKCentreViewModel
            CentreViewModel.ID = ContactID
            Await CentreViewModel.LKCentreViewModel.GetItem(ContactID)
            CentreViewModel.RaisePropertyChanged("")

            '' indicates Box is created
            ContactCategoryLoaded = ContactCategoryLoaded Or TabEnums.Centre

            '' append CentreViewModel Toolbar Items to the contact's view model menu
            ToolBarItems.Append(CentreViewModel.DefineMenuToolBar)


        End If

        If ((ContactCategory And TabEnums.Repairer) <> 0) AndAlso ((ContactCategoryLoaded And TabEnums.Repairer) = 0) Then

            RepairerViewModel = New RepairerViewModel(False, Me, ParentContainerViewModel, Nothing) With {.ContactViewModel = Me}
            RepairerViewModel.RecordCardViewModelCreate(MenuItem)
            RepairerViewModel.LKViewModel = New LKRepairerViewModel
            RepairerViewModel.ID = ContactID
            Await RepairerViewModel.LKRepairerViewModel.GetItem(ContactID)
            RepairerViewModel.RaisePropertyChanged("")

            '' indicates Box is created
            ContactCategoryLoaded = ContactCategoryLoaded Or TabEnums.Repairer

            '' append RepairerViewModel Toolbar Items to the contact's view model menu
            ToolBarItems.Append(RepairerViewModel.DefineMenuToolBar)


        End If


    End Function

    ''' <summary>
    ''' Being Async Sub, this returns to the caller at the first Await, so callers cannot wait for
    ''' the child to be linked or for the flags to update. Any exception after that point is not
    ''' returned to the caller.
    ''' </summary>
    Private Async Sub CreateNewContactType(ContactTypeViewModel As IRecordCardBaseViewModel)
        ' AddAsync runs before the record ID is set, so whatever the add creates is then pointed
        ' at this contact.
        Await ContactTypeViewModel.AddAsync()

        '' set the Type, RecordID, PrimaryKeyValue of the associated record
        ContactTypeViewModel.SetRecordID(ContactID)
        ' The child takes this card's own ID, while SetRecordID above receives ContactID.
        ContactTypeViewModel.ID = ID

        ' The CObj cast makes ExpandView a late-bound member, resolved at run time on the child's
        ' actual type. A type without that member fails at run time, not at compile time.
        CObj(ContactTypeViewModel).ExpandView = True

        ContactTypeViewModel.ViewMode = ViewModeEnum.EditSingleRecord

        ' The cast throws if the child does not implement IContactTypeViewModel. ORing in its
        ' category makes TabVisible and ContactTypesDsc reflect the new type.
        ' ContactCategoryLoaded is left unchanged here.
        ContactCategory = ContactCategory Or CInt(CType(ContactTypeViewModel, IContactTypeViewModel).ContactCategory)

        ' The toolbar and the two bound properties are refreshed after the category changes, so
        ' the UI reads the updated flags.
        RefreshToolBar()
        RaisePropertyChanged(NameOf(TabVisible))
        RaisePropertyChanged(NameOf(ContactTypesDsc))
    End Sub

#End Region

#Region "Classes"


#End Region

#Region "Enums"


    ''' <summary>
    ''' The members take the default values 0, 1 and 2 in declaration order.
    ''' </summary>
    Public Enum ContactDisplayModeEnum
        ViewMode
        EditMode
        AssociateContactMode
    End Enum


    ''' <summary>
    ''' This enum has a single member, ContactTag, with the value 0.
    ''' </summary>
    Public Enum vmContactListLookupEnum
        ContactTag
    End Enum


#End Region

End Class
