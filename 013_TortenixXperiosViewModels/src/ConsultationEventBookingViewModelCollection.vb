Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class ConsultationEventBookingViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEventBookingViewModel)

    Private m_ConsultationEventSessionLK As List(Of LKConsultationEventSessionViewModel)


#Region "Labels Section"
    ''' <summary>
    ''' COL LABEL: Comment
    ''' </summary>
    Public ReadOnly Property Comment_ColLabel() As String
        Get
            ' A label set by the user wins. Otherwise the resource string is looked up under the
            ' same key, with the literal text as the fallback. The key must match in both calls,
            ' and every label below follows this pattern.
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Comment", strDsc) Then
                'get default from resources
                strDsc = XperiosLanguage.GetLanguageString("Comment", "Comment")
            End If
            Return strDsc
        End Get
    End Property
    ''' <summary>
    ''' COL LABEL: Consultation Event Booking
    ''' </summary>
    Public ReadOnly Property ConsultationEventBooking_ColLabel() As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("ConsultationEventBooking", strDsc) Then
                'get default from resources
                strDsc = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
            End If
            Return strDsc
        End Get
    End Property
    ''' <summary>
    ''' COL LABEL: Consultation Event Session
    ''' </summary>
    Public ReadOnly Property ConsultationEventSession_ColLabel() As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("ConsultationEventSession", strDsc) Then
                'get default from resources
                strDsc = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            End If
            Return strDsc
        End Get
    End Property
    ''' <summary>
    ''' COL LABEL: Contact ID
    ''' </summary>
    Public ReadOnly Property ContactID_ColLabel() As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("ContactID", strDsc) Then
                'get default from resources
                strDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return strDsc
        End Get
    End Property
    ''' <summary>
    ''' COL LABEL: Contact Joined
    ''' </summary>
    Public ReadOnly Property ContactJoined_ColLabel() As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("ContactJoined", strDsc) Then
                'get default from resources
                strDsc = XperiosLanguage.GetLanguageString("ContactJoined", "Contact Joined")
            End If
            Return strDsc
        End Get
    End Property
    ''' <summary>
    ''' COL LABEL: Date Booked
    ''' </summary>
    Public ReadOnly Property DateBooked_ColLabel() As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("DateBooked", strDsc) Then
                'get default from resources
                strDsc = XperiosLanguage.GetLanguageString("DateBooked", "Date Booked")
            End If
            Return strDsc
        End Get
    End Property
    ''' <summary>
    ''' COL LABEL: Notes
    ''' </summary>
    Public ReadOnly Property Notes_ColLabel() As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Notes", strDsc) Then
                'get default from resources
                strDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return strDsc
        End Get
    End Property
    ''' <summary>
    ''' COL LABEL: Notification Sent
    ''' </summary>
    Public ReadOnly Property NotificationSent_ColLabel() As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("NotificationSent", strDsc) Then
                'get default from resources
                strDsc = XperiosLanguage.GetLanguageString("NotificationSent", "Notification Sent")
            End If
            Return strDsc
        End Get
    End Property
    ''' <summary>
    ''' COL LABEL: Rating
    ''' </summary>
    Public ReadOnly Property Rating_ColLabel() As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Rating", strDsc) Then
                'get default from resources
                strDsc = XperiosLanguage.GetLanguageString("Rating", "Rating")
            End If
            Return strDsc
        End Get
    End Property
    ''' <summary>
    ''' COL LABEL: Reminder Sent
    ''' </summary>
    Public ReadOnly Property ReminderSent_ColLabel() As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("ReminderSent", strDsc) Then
                'get default from resources
                strDsc = XperiosLanguage.GetLanguageString("ReminderSent", "Reminder Sent")
            End If
            Return strDsc
        End Get
    End Property
    ''' <summary>
    ''' COL LABEL: Session No
    ''' </summary>
    Public ReadOnly Property SessionNo_ColLabel() As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("SessionNo", strDsc) Then
                'get default from resources
                strDsc = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return strDsc
        End Get
    End Property
    ''' <summary>
    ''' COL LABEL: Teacher Present At Start
    ''' </summary>
    Public ReadOnly Property TeacherPresentAtStart_ColLabel() As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("TeacherPresentAtStart", strDsc) Then
                'get default from resources
                strDsc = XperiosLanguage.GetLanguageString("TeacherPresentAtStart", "Teacher Present At Start")
            End If
            Return strDsc
        End Get
    End Property
    ''' <summary>
    ''' COL LABEL: Tuition Applicant
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ColLabel() As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant", strDsc) Then
                'get default from resources
                strDsc = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return strDsc
        End Get
    End Property
#End Region

#Region "Update Stages Section"
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            ' One stage is counted only when some item with a model is added, modified or deleted,
            ' and nothing is counted without a root. UpdateListAsync raises UpdateProgress once
            ' when it sends items, so stages and progress stay in step only while both select the
            ' same items.
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count > 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub
#End Region


#Region "vmLookups Section"
    ''' <summary>
    ''' HASONE vmLookup: local copies of vmLookups to populate Has Reference combo 
    ''' </summary>
    Public Property ConsultationEventSessionLK As List(Of LKConsultationEventSessionViewModel)
        Get
            ' A dependency collection shares its parent's list, read by property name through
            ' GetValue, so the name string must match the parent's property.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKConsultationEventSessionViewModel))("ConsultationEventSessionLK")
            Else
                Return m_ConsultationEventSessionLK
            End If
        End Get
        Set(value As List(Of LKConsultationEventSessionViewModel))
            ' The setter always writes the local field, which the getter does not read on a
            ' dependency collection.
            m_ConsultationEventSessionLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableConsultationEventSessionLK As List(Of LKConsultationEventSessionViewModel)
        Get
            ' This delegates to the parent in the same way. Otherwise the full list is filtered
            ' for the "ConsultationEventSession" column.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKConsultationEventSessionViewModel))("AvailableConsultationEventSessionLK")
            Else
                Return FilterLookup(Of LKConsultationEventSessionViewModel)("ConsultationEventSession", ConsultationEventSessionLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the lookup lists used by the collection
    ''' </summary>
    ''' <returns>True when lookups are loaded</returns>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' This runs at most once per instance. A dependency collection makes no server call but is
        ' still marked loaded, relying on its parent's lists.
        If Not LookupsLoaded Then
            If Not IsDependancyViewModel Then
                Dim lkReplyObj = Await (New ConsultationEventSessionProxy(UseMaster, False).ConsultationEventSessionLookupAsync(""))
                Dim lkList As New List(Of LKConsultationEventSessionViewModel)
                ' A failed lookup yields an empty list rather than leaving the old value, so bound
                ' combos still get a list to show.
                If lkReplyObj.Success Then
                    For Each modelItem In lkReplyObj.ModelList
                        lkList.Add(New LKConsultationEventSessionViewModel With {.LKConsultationEventSessionModel = modelItem})
                    Next
                    ConsultationEventSessionLK = lkList
                Else
                    ConsultationEventSessionLK = New List(Of LKConsultationEventSessionViewModel)
                End If
                ' Bindings are told about the filtered list and the display name, since both
                ' depend on the list just replaced.
                RaisePropertyChanged("AvailableConsultationEventSessionLK")
                RaisePropertyChanged("ConsultationEventSession_DisplayName")
            End If
            LookupsLoaded = True
        End If
        ' True is returned even when the server call failed, so callers that store this in
        ' LookupsLoaded will not retry.
        Return True
    End Function

#End Region


#Region "Constructor Section"
    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so a standalone collection that loads its own
    ''' lookups must pass False.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, _
                   ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = true)
        MyBase.New()
        MyBase.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        'Mark as Simple viewModelCollection
        ComplexViewModel = False
        ' The root, parent and dependency flags are set first, so InitialiseViewModel runs with
        ' them already in place.
        InitialiseViewModel()
    End Sub
#End Region 'Constructor Section


#Region "LKModel Getters"
    ''' <summary>
    ''' This builds a single item from the lookup model only, with no full model, and makes it the
    ''' current item. On failure the error context is copied and ReplyObject is left unset.
    ''' </summary>
    Public Overloads Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of ConsultationEventBookingViewModel))
        Dim replyContext As New ServerObjectReplyContext(Of ConsultationEventBookingViewModel)
        Using proxy As New ConsultationEventBookingProxy(UseMaster, False)
            Dim lkReplyObj = Await proxy.ConsultationEventBookingLookupItemAsync(ID)
            If lkReplyObj.Success Then
                Dim item As New ConsultationEventBookingViewModel(Me, True, Nothing, New LKConsultationEventBookingViewModel() With {.LKConsultationEventBookingModel = lkReplyObj.Model}, False)
                Await item.InitialiseDataloadAsync()
                replyContext.ReplyObject = item
                Await SetCurrentListItemAsync(item)
            Else
                replyContext.SetError(lkReplyObj.ErrorContext, "")
            End If
        End Using
        Return replyContext
    End Function

    ''' <summary>
    ''' CUSTOMLOAD: populates ConsultationEventBooking LK: Consultation Event Booking - ConsultationEventBookings
    ''' </summary>
    ''' <returns>ServerReplyContext object, with Success flag set</returns>
    Public Overloads Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Populates _ConsultationEventBookingList object
        If ClearList Then VmList.Clear()
        ' The list is cleared before the server call, so a failed lookup leaves it empty and
        ' returns before the collection refresh.
        Using Proxy As New ConsultationEventBookingProxy(UseMaster, False)
            Dim lkReplyObj = Await Proxy.ConsultationEventBookingLookupAsync(Predicate)
            If Not lkReplyObj.Success Then Return lkReplyObj.ToServerReplyContext()
            ' Unlike the FK loaders, nothing here is checked against bookings already in the list
            ' when ClearList is False.
            For Each modelItem In lkReplyObj.ModelList
                Await (New ConsultationEventBookingViewModel(Me, True, Nothing, New LKConsultationEventBookingViewModel With {.LKConsultationEventBookingModel = modelItem}, False)).InitialiseDataloadAsync
            Next
        End Using
        'Tell The root object, the current object ha new data in it
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Current)
        Return New ServerReplyContext
    End Function
#End Region

#Region "Dataloader Getters"

    ''' <summary>
    ''' FKLOAD:  Retrieves ConsultationEventBooking objects: Consultation Event Booking - ConsultationEventBookings
    ''' </summary>
    ''' <param name="ConsultationEventSession">Consultation Event Session</param>
    ''' <param name="ClearList">Clear List before populating list</param>
    ''' <returns>ServerReplyContext object, with Success flag set</returns>
    Public Async Function GetLookupByConsultationEventSessionAsync(ByVal ConsultationEventSession As Guid, _
                                                  Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        'Falg to check if first time loading
        If ClearList Then
            ' Clearing happens before the server call, so a failed request leaves the list empty.
            ' With ClearList False the current items are kept, whatever the outcome.
            VmList.Clear()
        End If
        Using Proxy As New ConsultationEventBookingProxy(UseMaster, False)
            Dim lkReplyObj = Await Proxy.ConsultationEventBookingLookupByConsultationEventSessionAsync(ConsultationEventSession)
            If Not lkReplyObj.Success Then Return lkReplyObj.ToServerReplyContext()
            'Process each item
            For Each modelItem In lkReplyObj.ModelList
                'Add to collection
                If Not ClearList AndAlso (VmList.Any(Function(x) x.ConsultationEventBooking = modelItem.ConsultationEventBooking)) Then
                    ' With ClearList False, a booking already in the list, matched by its ID, is
                    ' skipped. This lets loads for several keys be combined without repeating a
                    ' booking.
                    Continue For
                End If
                Await (New ConsultationEventBookingViewModel(Me, True, Nothing, New LKConsultationEventBookingViewModel With {.LKConsultationEventBookingModel = modelItem}, False)).InitialiseDataloadAsync
            Next
        End Using
        ' Unlike GetLookupListAsync, no RefreshCollectionList call is made, and lookups are not
        ' loaded here.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' FKLOAD:  Retrieves ConsultationEventBooking objects: Consultation Event Booking - ConsultationEventBookings
    ''' </summary>
    ''' <param name="ContactID">Contact ID</param>
    ''' <param name="ClearList">Clear List before populating list</param>
    ''' <returns>ServerReplyContext object, with Success flag set</returns>
    Public Async Function GetLookupByContactIDAsync(ByVal ContactID As Guid, _
                                                  Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        'Falg to check if first time loading
        If ClearList Then
            ' The same clear-then-load and skip rules as the session loader apply, keyed by
            ' contact.
            VmList.Clear()
        End If
        Using Proxy As New ConsultationEventBookingProxy(UseMaster, False)
            Dim lkReplyObj = Await Proxy.ConsultationEventBookingLookupByContactIDAsync(ContactID)
            If Not lkReplyObj.Success Then Return lkReplyObj.ToServerReplyContext()
            'Process each item
            For Each modelItem In lkReplyObj.ModelList
                'Add to collection
                If Not ClearList AndAlso (VmList.Any(Function(x) x.ConsultationEventBooking = modelItem.ConsultationEventBooking)) Then
                    Continue For
                End If
                Await (New ConsultationEventBookingViewModel(Me, True, Nothing, New LKConsultationEventBookingViewModel With {.LKConsultationEventBookingModel = modelItem}, False)).InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' FKLOAD:  Retrieves ConsultationEventBooking objects: Consultation Event Booking - ConsultationEventBookings
    ''' </summary>
    ''' <param name="TuitionApplicant">Tuition Applicant</param>
    ''' <param name="ClearList">Clear List before populating list</param>
    ''' <returns>ServerReplyContext object, with Success flag set</returns>
    Public Async Function GetLookupByTuitionApplicantAsync(ByVal TuitionApplicant As Guid, _
                                                  Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        'Falg to check if first time loading
        If ClearList Then
            ' The same rules apply again, keyed by tuition applicant.
            VmList.Clear()
        End If
        Using Proxy As New ConsultationEventBookingProxy(UseMaster, False)
            Dim lkReplyObj = Await Proxy.ConsultationEventBookingLookupByTuitionApplicantAsync(TuitionApplicant)
            If Not lkReplyObj.Success Then Return lkReplyObj.ToServerReplyContext()
            'Process each item
            For Each modelItem In lkReplyObj.ModelList
                'Add to collection
                If Not ClearList AndAlso (VmList.Any(Function(x) x.ConsultationEventBooking = modelItem.ConsultationEventBooking)) Then
                    Continue For
                End If
                Await (New ConsultationEventBookingViewModel(Me, True, Nothing, New LKConsultationEventBookingViewModel With {.LKConsultationEventBookingModel = modelItem}, False)).InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function

#End Region

End Class
