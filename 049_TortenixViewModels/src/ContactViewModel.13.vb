' Handles tab switching on the contact record card by loading each tab's role view model the first
' time its tab is opened, and loads the contact consent lookups at most once. A tab change stores
' the index and hides the access menu, which only tab 9 turns back on. For tabs 1, 3, 4, 5, 6 and
' 8 a new LK view model is created and loaded by ContactID. In expanded view an item is also
' fetched and linked back to this contact. The toolbar is refreshed after every tab change.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models

Partial Public Class ContactViewModel
    Inherits RecordCardBaseViewModel(Of ContactModel)

#Region "Event Handlers"

    ''' <summary>
    ''' Async Sub, so the caller does not wait for it; RefreshToolBar runs only after the awaited
    ''' loads for the chosen tab have finished.
    ''' </summary>
    Public Overrides Async Sub TabIndexChanged(TabIndex As Integer)

        SelectedTabIndex = TabIndex

        ' Reset on every change so the menu stays visible only while tab 9 is selected.
        ZendevioAccessViewModel.DisplayMenu = False

        Select Case SelectedTabIndex
            Case 1
                ' Only tab 1 notifies ToolBarItems before it starts loading.
                RaisePropertyChanged("ToolBarItems")

                ' The Nothing check on LKViewModel guards the first visit. The new instance is
                ' assigned before the awaits, so switching back to this tab while a load is
                ' pending skips the block instead of loading twice.
                If UserViewModel.LKViewModel Is Nothing Then
                    UserViewModel.LKViewModel = New LKUserViewModel
                    UserViewModel.ID = ContactID
                    Await UserViewModel.LKUserViewModel.GetItem(ContactID)
                    Await UserViewModel.UserRightViewModelCollection.LoadUserRightByUserIDAsync(ContactID)
                    ' An empty property name tells bindings that every property of UserViewModel
                    ' has changed.
                    UserViewModel.RaisePropertyChanged("")
                End If

                ' Runs only in expanded view and only while no item is loaded yet. Setting
                ' ContactViewModel lets the child view model reach back to this contact.
                If ExpandView AndAlso UserViewModel.ItemModel Is Nothing Then
                    Await UserViewModel.GetItem(-1)
                    UserViewModel.ContactViewModel = Me
                    UserViewModel.ExpandView = True
                End If

            Case 2
                ' Unlike the other tabs, there is no guard here, so debtor activity is reloaded on
                ' every visit to tab 2.
                Dim Response = Await DebtorViewModel.LoadDebtorActivityAsync()

            ' Tabs 3, 4, 5, 6 and 8 follow the same two-step pattern as tab 1, without the
            ' ToolBarItems notification.
            Case 3
                If SchoolViewModel.LKViewModel Is Nothing Then
                    SchoolViewModel.LKViewModel = New LKSchoolViewModel
                    SchoolViewModel.ID = ContactID
                    Await SchoolViewModel.LKSchoolViewModel.GetItem(ContactID)
                    SchoolViewModel.RaisePropertyChanged("")
                End If

                If ExpandView AndAlso SchoolViewModel.ItemModel Is Nothing Then
                    Await SchoolViewModel.GetItem(-1)
                    SchoolViewModel.ContactViewModel = Me
                    SchoolViewModel.ExpandView = True
                End If

            Case 4
                If CentreViewModel.LKViewModel Is Nothing Then
                    CentreViewModel.LKViewModel = New LKCentreViewModel
                    CentreViewModel.ID = ContactID
                    Await CentreViewModel.LKCentreViewModel.GetItem(ContactID)
                    CentreViewModel.RaisePropertyChanged("")
                End If

                If ExpandView AndAlso CentreViewModel.ItemModel Is Nothing Then
                    Await CentreViewModel.GetItem(-1)
                    CentreViewModel.ContactViewModel = Me
                    CentreViewModel.ExpandView = True
                End If

            Case 5
                If TeacherViewModel.LKViewModel Is Nothing Then
                    TeacherViewModel.LKViewModel = New LKTeacherViewModel
                    TeacherViewModel.ID = ContactID
                    Await TeacherViewModel.LKTeacherViewModel.GetItem(ContactID)
                    TeacherViewModel.RaisePropertyChanged("")
                End If

                If ExpandView AndAlso TeacherViewModel.ItemModel Is Nothing Then
                    Await TeacherViewModel.GetItem(-1)
                    TeacherViewModel.ContactViewModel = Me
                    TeacherViewModel.ExpandView = True
                End If

            Case 6
                If BookerViewModel.LKViewModel Is Nothing Then
                    BookerViewModel.LKViewModel = New LKBookerViewModel
                    BookerViewModel.ID = ContactID
                    Await BookerViewModel.LKBookerViewModel.GetItem(ContactID)
                    BookerViewModel.RaisePropertyChanged("")
                End If

                If ExpandView AndAlso BookerViewModel.ItemModel Is Nothing Then
                    Await BookerViewModel.GetItem(-1)
                    BookerViewModel.ContactViewModel = Me
                    BookerViewModel.ExpandView = True
                End If

            Case 7

            Case 8
                If RepairerViewModel.LKViewModel Is Nothing Then
                    RepairerViewModel.LKViewModel = New LKRepairerViewModel
                    RepairerViewModel.ID = ContactID
                    Await RepairerViewModel.LKRepairerViewModel.GetItem(ContactID)
                    RepairerViewModel.RaisePropertyChanged("")
                End If

                If ExpandView AndAlso RepairerViewModel.ItemModel Is Nothing Then
                    Await RepairerViewModel.GetItem(-1)
                    RepairerViewModel.ContactViewModel = Me
                    RepairerViewModel.ExpandView = True
                End If

            Case 9

                ZendevioAccessViewModel.DisplayMenu = True
        End Select

        RefreshToolBar()
    End Sub

    ''' <summary>
    ''' Creates the collection and loads the lookups on the first call only. Later calls make no
    ''' server request.
    ''' </summary>
    Private Async Function LoadContactConsentLookupsAsync() As Task(Of ServerReplyContext)

        If ContactConsentViewModelCollection Is Nothing Then
            ContactConsentViewModelCollection = New ContactConsentViewModelCollection()
            Dim Response = Await ContactConsentViewModelCollection.LoadContactConsentLookupsForContactAsync(ID, 0)
            ' Notified after the lookups arrive, because the visibility of the pupil consent
            ' details depends on them.
            RaisePropertyChanged("PupilConsentDetails_Visible")
            Return Response
        Else
            ' Returns a new reply object, so callers always receive a non-null result.
            Return New ServerReplyContext()

        End If

    End Function

#End Region

End Class
