' Extends PupilViewModel with its tab, mode and lookup enums, on-demand loading of the two contact
' lookups and the pupil's school list, and the passing of view-mode changes to child collections.
' Server calls go through a ContactProxy built with UseMaster. Results reach bindings by raising
' PropertyChanged with the property name. Background loads started with Task.Run are not awaited,
' so callers see new values only when that notification arrives.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Extensions
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilViewModel
    Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

#Region "Type Definitions"
    ''' <summary>
    ''' Explicit values pin each tab to a fixed position, 0 through 2.
    ''' </summary>
    Public Enum TabIndexEnum
        tabDetail = 0
        tabActivity = 1
        tabExamRecord = 2
    End Enum
#End Region

#Region "Public Enums"

    Public Enum ViewModelModeEnum
        MaintainPupil
        FindContact
    End Enum


    Enum VMPupilListLookupEnum
        ExamBoard
        LeaveReason
        DiscountCode
        LearningDuration
        Genre
        Subject
        VATCode
        LedgerCode
        ServiceType
        Bursary
    End Enum

#End Region

#Region "Construction"

#End Region

#Region "Member Variables"

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Fetches the lookup for Contact1ID from the server and wraps the returned model in an
    ''' LKContactViewModel for binding.
    ''' </summary>
    Public Async Function EnsureContact1ID_ContactLKLoadedAsync() As Task

        ' Looks up only the single contact in Contact1ID.
        Dim serverReply =
            Await (New ContactProxy(Me.UseMaster)).ContactLookupItemAsync(CType(Contact1ID, Guid))

        ' A failed reply leaves Contact1ID_ContactLK unchanged and raises no notification.
        If Not serverReply.Success Then

        Else
            Contact1ID_ContactLK = New LKContactViewModel With {.LKContactModel = serverReply.Model}
            RaisePropertyChanged("Contact1ID_ContactLK")
        End If

    End Function

    ''' <summary>
    ''' Mirrors the Contact1ID loader for Contact2ID, and handles a failed reply the same way.
    ''' </summary>
    Public Async Function EnsureContact2ID_ContactLKLoadedAsync() As Task

        Dim serverReply =
            Await (New ContactProxy(Me.UseMaster)).ContactLookupItemAsync(CType(Contact2ID, Guid))

        If Not serverReply.Success Then

        Else
            Contact2ID_ContactLK = New LKContactViewModel With {.LKContactModel = serverReply.Model}
            RaisePropertyChanged("Contact2ID_ContactLK")
        End If

    End Function

    Public Property PupilContactDetails_Expanded As Boolean
        Get
            Return m_PupilContactDetails_Expanded
        End Get
        Set(value As Boolean)
            ' Notification and the background processing happen only when ChangePropertyValue
            ' reports a changed value, so setting the same value again does nothing.
            If ChangePropertyValue(m_PupilContactDetails_Expanded, value) Then
                RaisePropertyChanged("PupilContactDetails_Expanded")
                Task.Run(Async Function()
                             Await ProcessContactDetailsExpandedAsync()
                         End Function)
            End If
        End Set
    End Property

    Public Property PupilSchoolViewModelCollection As PupilSchoolViewModelCollection
        Get
            ' The first read starts a background load and returns the current field, which stays
            ' Nothing until the load completes; the change notification then makes bindings read
            ' the property again.
            If (m_PupilSchoolViewModelCollection Is Nothing) Then
                Task.Run(Async Function()
                             Dim serverReply = Await LoadPupilSchoolsAsync()
                             RaisePropertyChanged("PupilSchoolViewModelCollection")
                         End Function)
            End If
            Return m_PupilSchoolViewModelCollection
        End Get
        Set(value As PupilSchoolViewModelCollection)
            If ChangePropertyValue(m_PupilSchoolViewModelCollection, value) Then
                RaisePropertyChanged("PupilSchoolViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Pushes the new view mode into the child collections before the base handler runs.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        If AuditionApplicantViewModelCollection IsNot Nothing Then
            AuditionApplicantViewModelCollection.ViewMode = ViewMode
        End If

        If PupilSchoolViewModelCollection IsNot Nothing Then
            PupilSchoolViewModelCollection.RaisePropertyChanged("EditItemVisible")


            ' The selected school item is loaded only in edit mode, so that its school lookup is
            ' available while editing.
            If EditModeVisible AndAlso PupilSchoolViewModelCollection.CurrentListViewModel IsNot Nothing Then

                Task.Run(Async Function()
                             Await PupilSchoolViewModelCollection.CurrentListViewModel.EnsureItemLoadedAsync()

                         End Function)
                ' Raised straight after the load is started, without waiting for it to finish.
                PupilSchoolViewModelCollection.CurrentListViewModel.RaisePropertyChanged("SchoolID_SchoolLK")

            End If
        End If
        If ExamRecordViewModelCollection IsNot Nothing Then
            ExamRecordViewModelCollection.ViewMode = ViewMode
        End If
        RaisePropertyChanged("DOB_IsChecked")
        MyBase.ViewModeChanged()
    End Sub

#End Region

#Region "Public Methods"

#End Region

End Class
