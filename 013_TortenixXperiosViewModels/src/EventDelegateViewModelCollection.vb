' Supplies localisable column captions for event delegate lists and loads EventDelegateViewModel
' items into the collection from the server. Every caption getter prefers a user-defined label and
' otherwise takes a translated default keyed by the same field name. Both async loaders call
' EventDelegateProxy and stop on an unsuccessful reply. Otherwise they build
' EventDelegateViewModel items with Me as their collection and await each item's
' InitialiseDataloadAsync. IncrementUpdateStages inspects the loaded items' pending-change flags
' and advances the root view model's stage counter. The members share state through VmList,
' RootViewModel, UseMaster, IsDependancyViewModel and LookupsLoaded.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.Runtime.CompilerServices
Imports System.ComponentModel

Partial Public Class EventDelegateViewModelCollection

#Region "User Defined Field Captions"
    ''' <summary>
    ''' Each caption first asks UserGetLabelDsc for a user-renamed label. Only when that returns
    ''' False is the translated default used, looked up by the same field name with the second
    ''' argument as the fallback text.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_ColLabel As String
        Get
            ' Each getter does its two lookups fresh on every read and caches nothing, so a label
            ' renamed while the view is open shows on the next read of the property.
            Dim response As String = ""
            ' When UserGetLabelDsc returns True, GetLanguageString is never called, so a user's
            ' label wins over any translation.
            If UserGetLabelDsc("AdditionalInformationForm", response) = False Then
                ' The first argument is the literal field key, not the property name. For a field
                ' with no user label, the translation stored under "AdditionalInformationForm" is
                ' used, or "Additional Information Form" if there is none.
                response = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            ' Whichever branch ran, the value in response is returned unchanged, with no trimming
            ' or further formatting.
            Return response
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationXML_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("AdditionalInformationXML", response) = False Then
                response = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ApplicationDateTime", response) = False Then
                response = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property ApplicationRef_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ApplicationRef", response) = False Then
                response = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property Booker_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("Booker", response) = False Then
                response = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return response
        End Get
    End Property
    ''' <summary>
    ''' Bursary1 and Bursary1Amt use separate keys, so a user can rename the bursary column without
    ''' renaming its amount column, and the reverse.
    ''' </summary>
    Public ReadOnly Property Bursary1_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("Bursary1", response) = False Then
                response = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("Bursary1Amt", response) = False Then
                response = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property Bursary2_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("Bursary2", response) = False Then
                response = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("Bursary2Amt", response) = False Then
                response = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property ChangeRequestDate_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ChangeRequestDate", response) = False Then
                response = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property ChangeRequestInfo_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ChangeRequestInfo", response) = False Then
                response = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property Debtor_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("Debtor", response) = False Then
                response = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property DelegateQty_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("DelegateQty", response) = False Then
                response = XperiosLanguage.GetLanguageString("DelegateQty", "Delegate Qty")
            End If
            Return response
        End Get
    End Property
    ''' <summary>
    ''' DelegateType1Qty to DelegateType4Qty each have their own key, so every delegate type column
    ''' is renamed or translated on its own.
    ''' </summary>
    Public ReadOnly Property DelegateType1Qty_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("DelegateType1Qty", response) = False Then
                response = XperiosLanguage.GetLanguageString("DelegateType1Qty", "Delegate Type 1 Qty")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property DelegateType2Qty_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("DelegateType2Qty", response) = False Then
                response = XperiosLanguage.GetLanguageString("DelegateType2Qty", "Delegate Type 2 Qty")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property DelegateType3Qty_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("DelegateType3Qty", response) = False Then
                response = XperiosLanguage.GetLanguageString("DelegateType3Qty", "Delegate Type 3 Qty")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property DelegateType4Qty_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("DelegateType4Qty", response) = False Then
                response = XperiosLanguage.GetLanguageString("DelegateType4Qty", "Delegate Type 4 Qty")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_ColLabel As String
        Get
            Dim response As String = ""
            ' Worked case: with no user label and no translation under "DepositInvoiceTransID",
            ' the caption reads "Deposit Invoice Trans ID". The fallback text is the key split
            ' into words.
            If UserGetLabelDsc("DepositInvoiceTransID", response) = False Then
                response = XperiosLanguage.GetLanguageString("DepositInvoiceTransID", "Deposit Invoice Trans ID")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property Discount_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("Discount", response) = False Then
                response = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("DiscountCodeID", response) = False Then
                response = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property DiscountDsc_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("DiscountDsc", response) = False Then
                ' The default text matches Discount_ColLabel, so both columns read "Discount"
                ' unless a user renames one of them.
                response = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("EventDelegate", response) = False Then
                response = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
            End If
            Return response
        End Get
    End Property
    ''' <summary>
    ''' The ID columns follow the same two-step lookup as the others. A user label for "EventID"
    ''' therefore replaces the "Event ID" default in every view that binds this property.
    ''' </summary>
    Public ReadOnly Property EventID_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("EventID", response) = False Then
                response = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property Experience_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("Experience", response) = False Then
                response = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property FinishDate_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("FinishDate", response) = False Then
                response = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property InterestSource_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("InterestSource", response) = False Then
                response = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property InviteDate_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("InviteDate", response) = False Then
                response = XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("InvoiceTransID", response) = False Then
                response = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property LeadDelegateQty_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("LeadDelegateQty", response) = False Then
                response = XperiosLanguage.GetLanguageString("LeadDelegateQty", "Lead Delegate Qty")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("LeaveReason", response) = False Then
                response = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property LeaveReasonInfo_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("LeaveReasonInfo", response) = False Then
                response = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property LeaveRequestDate_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("LeaveRequestDate", response) = False Then
                response = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property LeaveRequestInfo_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("LeaveRequestInfo", response) = False Then
                response = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property Narrative_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("Narrative", response) = False Then
                response = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property OfferDate_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("OfferDate", response) = False Then
                response = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property PupilID_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("PupilID", response) = False Then
                response = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property Reason_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("Reason", response) = False Then
                response = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property StartDate_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("StartDate", response) = False Then
                response = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property Subsidy_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("Subsidy", response) = False Then
                response = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property Tags_ColLabel As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("Tags", response) = False Then
                response = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return response
        End Get
    End Property
    Public ReadOnly Property VATCode_ColLabel As String
        Get
            Dim response As String = ""
            ' Here the fallback text is the key itself with no added spacing, so the untranslated
            ' caption reads exactly as the key does.
            If UserGetLabelDsc("VATCode", response) = False Then
                response = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return response
        End Get
    End Property
#End Region

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, which makes GetItemAsync skip loading lookups.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        ' The three arguments go to the base constructor in the same order. The flag is later read
        ' back as IsDependancyViewModel by GetItemAsync.
        MyBase.New(RootViewModel, ParentViewModel, IsDependancyViewModel)
    End Sub


    ''' <summary>
    ''' The pending-change test runs against VmList as it stands at the moment of the call. Calling
    ''' this twice while items are still pending therefore adds two to the stage count.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        ' With no root view model there is nowhere to record a stage, so the call does nothing.
        If IsNothing(RootViewModel) = False Then
            ' Count is an Integer converted to Boolean, so any non-zero count passes. The stage
            ' rises by exactly one per call however many items changed, and items whose
            ' ItemModelBase is Nothing are never counted.
            If VmList.Where(Function(x) IsNothing(x.ItemModelBase) = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count Then
                ' The counter lives on the root, so every collection built with the same root view
                ' model adds to this one shared count.
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exposes the base's current item under the EventDelegateViewModel type, so callers get the
    ''' typed booking without casting it themselves.
    ''' </summary>
    Public ReadOnly Property CurrentEventDelegateViewModel As EventDelegateViewModel
        Get
            Return CurrentListViewModel
        End Get
    End Property

    Public ReadOnly Property ParentViewIsEvent As Boolean
        Get
            ' This is an exact type comparison, so a root whose type derives from EventViewModel
            ' gives False. RootViewModel must be set here, unlike in IncrementUpdateStages, which
            ' checks for Nothing.
            Return RootViewModel.GetType Is GetType(EventViewModel)
        End Get
    End Property


    Private Property TransferEventDelegateViewModelCollection As EventDelegateViewModelCollection

    ''' <summary>
    ''' Loads every booking that matches both the invoice transaction and the event. ClearList
    ''' decides whether the results replace the list or are loaded alongside what is already there.
    ''' </summary>
    Public Async Function GetLookupByInvoiceTransIDEventIDAsync(ByVal InvoiceTransID As Guid, ByVal EventID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the server call, so a failed fetch leaves it empty. Passing
        ' False keeps the items already in the list.
        If ClearList = True Then VmList.Clear() 'this clears the list for you by default
        ' UseMaster selects the proxy's data source, the same flag GetItemAsync passes, so both
        ' loaders read from the same place.
        Using proxy As New EventDelegateProxy(UseMaster)
            ' The whole lookup set arrives in one reply. No view model is created until the server
            ' call has completed.
            Dim fetchedEventDelegateModels As ServerLKModelListReplyContext(Of LKEventDelegateModel) = Await proxy.EventDelegateLookupByInvoiceTransIDEventIDAsync(InvoiceTransID, EventID)
            ' On failure the reply is converted and returned before any view model is built. The
            ' Using block still disposes the proxy on this early return.
            If fetchedEventDelegateModels.Success = False Then
                ' ToServerReplyContext turns the typed list reply into the plain context this
                ' function returns, so callers see the failure without the model list.
                Return fetchedEventDelegateModels.ToServerReplyContext
            End If
            ' Worked case: a reply holding three lookup models produces three
            ' EventDelegateViewModel instances. Each is built and fully initialised before the
            ' next one begins.
            For Each fetchedEventDelegateLKModel As LKEventDelegateModel In fetchedEventDelegateModels.ModelList
                ' Each booking is wrapped in an LKEventDelegateViewModel, with Me as the owning
                ' collection. No full EventDelegateModel is passed here, only the lookup model.
                Dim delegateViewModel As New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {.LKEventDelegateModel = fetchedEventDelegateLKModel})
                ' Items are initialised one at a time, each awaited before the next is built, so
                ' initialisation follows the order of ModelList.
                Await delegateViewModel.InitialiseDataloadAsync
            Next
        End Using
        ' A new default reply is returned on success. An empty ModelList also ends here, with
        ' nothing loaded.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Replaces the list's contents with the single booking whose ID is given, loads lookups for a
    ''' non-dependency collection, and then notifies bound views.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As New EventDelegateProxy(UseMaster)
        ' The reply carries the full EventDelegateModel, not the lookup model used by
        ' GetLookupByInvoiceTransIDEventIDAsync.
        Dim response As ServerModelReplyContext(Of EventDelegateModel) = Await proxy.GetEventDelegateModelAsync(ID)
        ' The failed reply is returned as it is, so callers receive the server's own error context
        ' and the list keeps its earlier items.
        If response.Success = False Then Return response
        ' Success with no model also returns early, before the property-change notices. A caller
        ' seeing Success True cannot assume an item was loaded or that the view was refreshed.
        If IsNothing(response.Model) = True Then Return response 'a not found would be provided here without an error context result.
        ' The list is cleared only once a model has arrived, so a failed or not-found fetch leaves
        ' the previous items in place.
        VmList.Clear()
        ' The single booking is initialised with Me as its collection, after the list was emptied,
        ' so it is the only item loaded by this call.
        Await New EventDelegateViewModel(Me, True, response.Model).InitialiseDataloadAsync
        ' Only a collection built with IsDependancyViewModel False loads its own lookups. The
        ' constructor default of True skips this step, and LookupsLoaded is left as it was.
        If IsDependancyViewModel = False Then
            ' Lookups load only after the booking has been initialised. LookupsLoaded holds the
            ' Boolean that LoadLookupsAsync returns, so a failed lookup load is recorded here
            ' rather than raised.
            LookupsLoaded = Await LoadLookupsAsync
        End If
        ' Both names are raised so that views bound to either the full or the filtered list
        ' refresh after the clear and reload.
        RaisePropertyChanged("VmList")
        ' This notice runs on every successful load, including one where lookups were skipped
        ' because the collection is a dependency.
        RaisePropertyChanged("VmFilteredList")
        ' The original typed reply, still holding its Model, is returned under the
        ' ServerReplyContext type rather than a new default context.
        Return response
    End Function


End Class
