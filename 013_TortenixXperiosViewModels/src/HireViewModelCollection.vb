' Provides the list-level view model for hire records, built on the general pupil activity
' collection. Column header text for the hire grid comes from read-only label properties, each
' tried first against the user's own label descriptions and then against the language strings. The
' collection also holds display flags and a parent collection reference, and exposes filtered
' views of unassigned hires and hires awaiting provision. When the view mode changes, it refreshes
' bindings on the current item, and it can load hires linked to a bursary asynchronously through a
' HireProxy. Several members DirectCast list items to HireViewModel, so any other item type in
' VmList would make those members throw InvalidCastException.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModelCollection
    Inherits PupilActivityViewModelCollection

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so callers that omit it get a dependency view model;
    ''' the value goes to the base class unchanged.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel,
                   ParentViewModel As IUpdateableViewModel,
                   Optional IsDependancyViewModel As Boolean = True)

        ' Nothing else is set up here, so every shared member used below (VmList, RootViewModel,
        ' CurrentListViewModel, ViewMode, UseMaster) gets its state from the base constructor.
        MyBase.New(RootViewModel, ParentViewModel, IsDependancyViewModel)

    End Sub

#Region "Label Properties"

    ''' <summary>
    ''' Labels are found in two steps: UserGetLabelDsc is tried first with the column key, and the
    ''' language lookup runs only when it reports False, with the English text as the fallback.
    ''' Every _ColLabel property below follows this pattern, so a new column should pass the same
    ''' key to both calls.
    ''' </summary>
    Public ReadOnly Property AcceptedDate_ColLabel As String
        Get
            ' Result starts empty, and whatever the user lookup leaves in it is what is returned
            ' when that lookup reports True.
            Dim Result As String = ""
            If UserGetLabelDsc("AcceptedDate", Result) = False Then
                ' The first argument is the language key and the second is the text used when that
                ' key has no translation.
                Result = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityRate", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("AdditionalInformationForm", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationXML_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("AdditionalInformationXML", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ApplicationDateTime_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ApplicationDateTime", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Booker", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Bursary1_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Bursary1", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Bursary1Amt", Result) = False Then
                ' The key stays abbreviated as Bursary1Amt while the fallback spells the words out
                ' with spaces, so only the displayed text differs from the key.
                Result = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Bursary2_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Bursary2", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Bursary2Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Debtor_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Debtor", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DeliveryOffered_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DeliveryOffered", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DeliveryRequired_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DeliveryRequired", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DepositRequired_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DepositRequired", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DepositRequired", "Deposit Required")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Discount_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Discount", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DiscountCodeID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DiscountDsc", Result) = False Then
                ' DiscountDsc falls back to the same text as Discount_ColLabel, so both columns
                ' show "Discount" unless a user label or a language entry for one of the keys
                ' tells them apart.
                Result = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property FinishDate_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("FinishDate", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property HireID_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("HireID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LeaveReason", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LeaveReasonInfo", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LeaveRequestDate_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LeaveRequestDate", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LeaveRequestInfo", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LeaveRequestNotificationDate_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LeaveRequestNotificationDate", Result) = False Then
                ' The fallback here is just "Notification", which is shorter than the key; a user
                ' label or language entry for LeaveRequestNotificationDate replaces it.
                Result = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LinkedHire_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LinkedHire", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LinkedHire", "Linked Hire")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Narrative_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Narrative", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Notes_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Notes", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property OfferDate_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("OfferDate", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ProgressedFrom", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ProgressedNotification_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ProgressedNotification", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Quantity_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Quantity", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ResourceGroup", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ResourcesAssigned_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ResourcesAssigned", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ResourcesAssigned", "Resources Assigned")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ResourceType_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ResourceType", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property StartDate_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("StartDate", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Subsidy_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Subsidy", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Tags_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Tags", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_ColLabel As String
        Get
            Dim Result As String = ""
            ' Term1 to Term6 invoice line labels each use their own key, so each term column can
            ' be renamed separately.
            If UserGetLabelDsc("Term1InvoiceLineID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TransferedFrom", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property VATCode_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VATCode", Result) = False Then
                ' The fallback text equals the key exactly, with no space added, unlike most other
                ' labels here.
                Result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return Result
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Increment Update Stages.
    ''' </summary>
    Public Shadows Sub IncrementUpdateStages()
        ' Shadows hides the base member rather than overriding it, so a call made through a
        ' PupilActivityViewModelCollection reference runs the base version and not this one. At
        ' most one stage is added for the whole collection, however many items are dirty: three
        ' modified hires and one deleted hire still add 1. Items whose ItemModelBase is Nothing do
        ' not count, and nothing happens when there is no root.
        If Not RootViewModel Is Nothing Then
            'Increment for Entries being Added/Modified/Deleted
            If VmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)).Count > 0 Then
                ' The count goes on the root, not on this collection, so a root that owns several
                ' collections can total the stages across all of them.
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the base class's current item as a HireViewModel, or Nothing when no item is
    ''' current.
    ''' </summary>
    Public ReadOnly Property CurrentHireViewModel As HireViewModel
        Get
            Return Me.CurrentListViewModel
        End Get
    End Property

    Public ReadOnly Property ParentViewIsHire As Boolean
        Get
            ' The check compares exact runtime types, so a root whose type derives from
            ' HireViewModel gives False. It needs RootViewModel to be set, because GetType is
            ' called on it directly.
            Return RootViewModel.GetType Is GetType(HireViewModel)
        End Get
    End Property

#Region "Properties"

    Private m_ShowCentre As Boolean
    Public Property ShowCentre As Boolean
        Get
            Return m_ShowCentre
        End Get
        Set(ByVal value As Boolean)
            ' PropertyChanged is raised only when ChangePropertyValue reports a real change, so
            ' setting the same value again does not refresh bindings.
            If ChangePropertyValue(m_ShowCentre, value) Then
                RaisePropertyChanged(NameOf(ShowCentre))
            End If
        End Set
    End Property

    Private m_ShowGroup As Boolean
    Public Property ShowGroup As Boolean
        Get
            Return m_ShowGroup
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_ShowGroup, value) Then
                RaisePropertyChanged(NameOf(ShowGroup))
            End If
        End Set
    End Property

    Private m_ShowSchool As Boolean
    Public Property ShowSchool As Boolean
        Get
            Return m_ShowSchool
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_ShowSchool, value) Then
                RaisePropertyChanged(NameOf(ShowSchool))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds a reference to another activity collection; this class only stores and announces it
    ''' and reads nothing from it.
    ''' </summary>
    Private m_ParentPupilActivityViewModelCollection As PupilActivityViewModelCollection
    Public Property ParentPupilActivityViewModelCollection As PupilActivityViewModelCollection
        Get
            Return m_ParentPupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If ChangePropertyValue(m_ParentPupilActivityViewModelCollection, value) Then
                RaisePropertyChanged(NameOf(ParentPupilActivityViewModelCollection))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The query is deferred, so it is re-evaluated on each enumeration and reflects item state at
    ''' that moment. It keeps items that are not deleted, are in the activity, and have no resources
    ''' assigned.
    ''' </summary>
    Public ReadOnly Property vmUnassignedHires As IEnumerable(Of IPupilActivityViewModel)
        Get
            Return VmList.Where(Function(x)
                                    Return x.ObjectState <> ObjectStateEnum.Deleted AndAlso
                                           x.IsInActivity AndAlso
                                           DirectCast(x, HireViewModel).ResourcesAssigned = False
                                End Function)
        End Get
    End Property

#Region "Awaiting Provide"
    ''' <summary>
    ''' An item is awaiting provision only when it is not deleted, is in the activity, reports
    ''' IsAwaitingProvide and has resources assigned. The date of the current resource assignment in
    ''' its parent collection must also be on or after ProvidedSelectedDate. With a selected date of
    ''' one day, an assignment dated the day after is included and one dated the day before is left
    ''' out.
    ''' </summary>
    Public ReadOnly Property vmAwaitingProvideList As IEnumerable(Of IPupilActivityViewModel)
        Get
            Return VmList.Where(Function(x)
                                    ' AndAlso short-circuits, so the resource assignment chain is
                                    ' only reached for items that pass the earlier tests.
                                    Return x.ObjectState <> ObjectStateEnum.Deleted AndAlso
                                           x.IsInActivity AndAlso
                                           DirectCast(x, HireViewModel).IsAwaitingProvide _
                                                AndAlso DirectCast(x, HireViewModel).ResourcesAssigned _
                                                AndAlso x.ParentCollection.ResourceAssignmentViewModelCollection.CurrentListViewModel.DateAssigned >= ProvidedSelectedDate
                                End Function)
        End Get
    End Property


#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' This uses the filtered list, not VmList, so hires hidden by the current filter do not count:
    ''' a collection with items but none passing the filter reports False.
    ''' </summary>
    Public Overrides ReadOnly Property HiresVisible As Boolean
        Get
            Return VmFilteredList.Count > 0
        End Get
    End Property

#End Region

#Region "Commands"

    ''' <summary>
    ''' Pushes the collection's view mode down to the current item, then raises change notifications
    ''' for its twelve visibility properties so bound controls query them again. The names are plain
    ''' strings, so renaming one of those properties on HireViewModel needs the matching string
    ''' changed here as well.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        If Not Me.CurrentListViewModel Is Nothing Then
            Me.CurrentListViewModel.ViewMode = Me.ViewMode
            Me.CurrentListViewModel.RaisePropertyChanged("Status_Visible")
            Me.CurrentListViewModel.RaisePropertyChanged("Subject_Visible")
            Me.CurrentListViewModel.RaisePropertyChanged("Part_Visible")
            Me.CurrentListViewModel.RaisePropertyChanged("StartDate_Visible")
            Me.CurrentListViewModel.RaisePropertyChanged("FinishDate_Visible")
            Me.CurrentListViewModel.RaisePropertyChanged("LeaveReason_Visible")
            Me.CurrentListViewModel.RaisePropertyChanged("ChargePeriod_Visible")
            Me.CurrentListViewModel.RaisePropertyChanged("InitialDiscount_Visible")
            Me.CurrentListViewModel.RaisePropertyChanged("Remission_Visible")
            Me.CurrentListViewModel.RaisePropertyChanged("Bursary1_Visible")
            Me.CurrentListViewModel.RaisePropertyChanged("Bursary2_Visible")
            Me.CurrentListViewModel.RaisePropertyChanged("Notes_Visible")
            ' The root must implement IRecordCardBaseViewModel or this DirectCast throws; the
            ' toolbar is refreshed once, after all the visibility notifications.
            DirectCast(RootViewModel, IRecordCardBaseViewModel).ToolbarCoordinator.RefreshToolbarOnce()
        End If
        ' The base handler always runs last, including when there is no current item and the block
        ' above was skipped.
        MyBase.ViewModeChanged()
    End Sub


#End Region

#Region "Functions"

#Region "Data Loading"

    ''' <summary>
    ''' Fetches the hires linked to one bursary and loads each as a HireViewModel. Clearing happens
    ''' before the server call, so with ClearList True a failed reply leaves the list empty. On
    ''' failure the server's reply is converted and returned; on success a new ServerReplyContext is
    ''' returned.
    ''' </summary>
    Public Async Function GetLookupByBursary1Async(Bursary1 As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'Clear ViewModel List if specified
        If ClearList = True Then
            VmList.Clear()
        End If

        ' The Using block disposes the proxy on both return paths, including the early return on
        ' failure.
        Using Proxy As New HireProxy(UseMaster, False)

            'Fetch data using Async Proxy Routine
            Dim ServerReply = Await Proxy.HireLookupByBursary1Async(Bursary1)

            'Reply contains required data so load into List
            If ServerReply.Success Then

                ' With ClearList False, models whose HireID matches an existing item ID are
                ' skipped. If the list holds hire A and the reply holds A and B, only B is loaded.
                ' With ClearList True the check is skipped entirely.
                For Each vmModel In ServerReply.ModelList
                    'Only append if not in list already
                    If ClearList OrElse Not VmList.Any(Function(check) check.ID = vmModel.HireID) Then
                        ' Each model is wrapped in an LKHireViewModel, passed to a new
                        ' HireViewModel together with this collection, and its data load is
                        ' awaited before the next model starts, so items load one at a time in
                        ' reply order.
                        Await (New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = vmModel}, False)).InitialiseDataloadAsync()
                    End If
                Next

            Else

                ' The failure is returned to the caller as a reply context instead of being
                ' thrown; no view models are created in this case.
                Return ServerReply.ToServerReplyContext

            End If

        End Using

        ' The success path returns a freshly built context and not the server's own reply, so any
        ' details in that reply are not passed back to the caller.
        Return New ServerReplyContext

    End Function


#End Region

#End Region

End Class
