' Exposes a list of booking view models together with the column captions and lookup lists that
' views bind to, and loads, refreshes and saves those bookings through the booking data proxy.
' Every lookup has two modes set by IsDependancyViewModel: a dependant collection reads its lists
' by name from ParentViewModel, and a standalone one fetches its own lists once in
' LoadLookupsAsync. The load functions fill VmList and then raise change events for VmList and
' VmFilteredList. UpdateListAsync sends pending changes in one batch, runs per-item after-update
' code, then accepts changes and drops deleted items, stopping at the first failed reply.
Imports Tortenix.Xperios.Core.Utilities
Imports Tortenix.Xperios.Core

Public Class BookingViewModelCollection
    Inherits ListBaseViewModelCollection(Of BookingViewModel)

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so a collection built without that argument takes
    ''' every lookup from ParentViewModel and never fetches lookups itself.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        ' Root, parent and the flags are assigned first so that InitialiseViewModel runs with them
        ' already in place.
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Each caption property asks UserGetLabelDsc for a label under the field key and, when that
    ''' returns False, falls back to GetLanguageString with the same key and an English default, so
    ''' "BookerEmail" shows as "Booker Email" when no other label exists.
    ''' </summary>
    Public ReadOnly Property Booker_ColLabel As String
        Get
            Dim RetStr As String = ""
            ' RetStr starts empty and is passed to UserGetLabelDsc; the result is used only when
            ' that call returns True, otherwise the language string replaces it.
            If Not UserGetLabelDsc("Booker", RetStr) Then
                RetStr = GetLanguageString("Booker", "Booker")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property BookerEmail_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("BookerEmail", RetStr) Then
                RetStr = GetLanguageString("BookerEmail", "Booker Email")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property BookingDateTime_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("BookingDateTime", RetStr) Then
                RetStr = GetLanguageString("BookingDateTime", "Booking Date Time")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property BookingID_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("BookingID", RetStr) Then
                RetStr = GetLanguageString("BookingID", "Booking ID")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property BookingNo_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("BookingNo", RetStr) Then
                RetStr = GetLanguageString("BookingNo", "Booking No")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property BookingRef_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("BookingRef", RetStr) Then
                RetStr = GetLanguageString("BookingRef", "Booking Ref")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property BookingStatus_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("BookingStatus", RetStr) Then
                RetStr = GetLanguageString("BookingStatus", "Booking Status")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property BookingType_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("BookingType", RetStr) Then
                RetStr = GetLanguageString("BookingType", "Booking Type")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property CreditAccount_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("CreditAccount", RetStr) Then
                RetStr = GetLanguageString("CreditAccount", "Credit Account")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property Debtor_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("Debtor", RetStr) Then
                RetStr = GetLanguageString("Debtor", "Debtor")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property GAAgreed_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("GAAgreed", RetStr) Then
                ' Here, as for GAAsked and IPAddress, the fallback text is the key itself
                ' unchanged.
                RetStr = GetLanguageString("GAAgreed", "GAAgreed")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property GAAsked_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("GAAsked", RetStr) Then
                RetStr = GetLanguageString("GAAsked", "GAAsked")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property InterestSource_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("InterestSource", RetStr) Then
                RetStr = GetLanguageString("InterestSource", "Interest Source")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property IPAddress_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("IPAddress", RetStr) Then
                RetStr = GetLanguageString("IPAddress", "IPAddress")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property PaidAmount_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("PaidAmount", RetStr) Then
                RetStr = GetLanguageString("PaidAmount", "Paid Amount")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property PaymentOptionNo_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("PaymentOptionNo", RetStr) Then
                RetStr = GetLanguageString("PaymentOptionNo", "Payment Option No")
            End If
            Return RetStr
        End Get
    End Property

    Public ReadOnly Property ZendevioContactID_ColLabel As String
        Get
            Dim RetStr As String = ""
            If Not UserGetLabelDsc("ZendevioContactID", RetStr) Then
                RetStr = GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return RetStr
        End Get
    End Property

    ''' <summary>
    ''' Raises the root's UpdateStages by exactly 1 for this whole collection, not once per item,
    ''' and only when there is a root and at least one item is pending add, modify or delete;
    ''' UpdateListAsync raises UpdateProgress by 1 when it sends a batch.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Me.RootViewModel IsNot Nothing Then
            ' With three items of which one is modified, the count is 1 and the stage count goes
            ' up by 1; with none pending it stays unchanged. Items whose ItemModelBase is Nothing
            ' are skipped.
            If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count > 0 Then
                Me.RootViewModel.UpdateStages += 1.0#
            End If
        End If
    End Sub

#Region "Lookups"

    ''' <summary>
    ''' Backing list for standalone mode; stays Nothing until LoadLookupsAsync or a caller sets it.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)

    ''' <summary>
    ''' In dependant mode the getter ignores the backing field and asks the parent for a value under
    ''' the literal name "AcademicYearLK", so the parent must expose a value under that exact name;
    ''' every other lookup below follows this same pattern with its own name.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            ' The setter always writes the backing field, even in dependant mode where the getter
            ' never reads it.
            m_AcademicYearLK = value
        End Set
    End Property

    ''' <summary>
    ''' The filtered list follows the same two modes: the parent's "AvailableAcademicYearLK" in
    ''' dependant mode, otherwise FilterLookup applied to this collection's own full list.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
            Else
                ' FilterLookup receives the lookup key and the full list; if the list has not been
                ' loaded yet it receives Nothing.
                Return Me.FilterLookup("AcademicYear", AcademicYearLK)
            End If
        End Get
    End Property

    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)

    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("ActivityRateLK")
            Else
                Return m_ActivityRateLK
            End If
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            m_ActivityRateLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("AvailableActivityRateLK")
            Else
                Return Me.FilterLookup("ActivityRate", ActivityRateLK)
            End If
        End Get
    End Property

    Private m_BursaryLK As List(Of LKBursaryViewModel)

    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("BursaryLK")
            Else
                Return m_BursaryLK
            End If
        End Get
        Set(value As List(Of LKBursaryViewModel))
            m_BursaryLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("AvailableBursaryLK")
            Else
                Return Me.FilterLookup("Bursary", BursaryLK)
            End If
        End Get
    End Property

    Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)

    Public Property ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKExamBoardCentreViewModel))("ExamBoardCentreLK")
            Else
                Return m_ExamBoardCentreLK
            End If
        End Get
        Set(value As List(Of LKExamBoardCentreViewModel))
            m_ExamBoardCentreLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKExamBoardCentreViewModel))("AvailableExamBoardCentreLK")
            Else
                Return Me.FilterLookup("ExamBoardCentre", ExamBoardCentreLK)
            End If
        End Get
    End Property

    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)

    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK")
            Else
                Return m_ExamBoardGradeLK
            End If
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            m_ExamBoardGradeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")
            Else
                Return Me.FilterLookup("ExamBoardGrade", ExamBoardGradeLK)
            End If
        End Get
    End Property

    Private m_GenderLK As List(Of LKGenderViewModel)

    Public Property GenderLK As List(Of LKGenderViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKGenderViewModel))("GenderLK")
            Else
                Return m_GenderLK
            End If
        End Get
        Set(value As List(Of LKGenderViewModel))
            m_GenderLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableGenderLK As List(Of LKGenderViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKGenderViewModel))("AvailableGenderLK")
            Else
                Return Me.FilterLookup("Gender", GenderLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' InterestSource is the one lookup that also has a caption here, and LoadLookupsAsync raises
    ''' an extra display-name change after loading it.
    ''' </summary>
    Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)

    Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))("InterestSourceLK")
            Else
                Return m_InterestSourceLK
            End If
        End Get
        Set(value As List(Of LKInterestSourceViewModel))
            m_InterestSourceLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableInterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))("AvailableInterestSourceLK")
            Else
                Return Me.FilterLookup("InterestSource", InterestSourceLK)
            End If
        End Get
    End Property

    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)

    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK")
            Else
                Return m_TortenixFormLK
            End If
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            m_TortenixFormLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")
            Else
                Return Me.FilterLookup("TortenixForm", TortenixFormLK)
            End If
        End Get
    End Property

    Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)

    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))("ResourceGroupLK")
            Else
                Return m_ResourceGroupLK
            End If
        End Get
        Set(value As List(Of LKResourceGroupViewModel))
            m_ResourceGroupLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))("AvailableResourceGroupLK")
            Else
                Return Me.FilterLookup("ResourceGroup", ResourceGroupLK)
            End If
        End Get
    End Property

    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)

    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("ServiceTypeLK")
            Else
                Return m_ServiceTypeLK
            End If
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            m_ServiceTypeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("AvailableServiceTypeLK")
            Else
                Return Me.FilterLookup("ServiceType", ServiceTypeLK)
            End If
        End Get
    End Property

    Private m_SubjectLK As List(Of LKSubjectViewModel)

    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
            Else
                Return m_SubjectLK
            End If
        End Get
        Set(value As List(Of LKSubjectViewModel))
            m_SubjectLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
            Else
                Return Me.FilterLookup("Subject", SubjectLK)
            End If
        End Get
    End Property

    Private m_VATCodeLK As List(Of LKVATCodeViewModel)

    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
            Else
                Return m_VATCodeLK
            End If
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            m_VATCodeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
            Else
                Return Me.FilterLookup("VATCode", VATCodeLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads all twelve lookup lists, one awaited proxy call after another in a fixed order, each
    ''' with an empty string argument; a failed reply for one list leaves that list empty and the
    ''' loop moves on to the next.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        Try
            ' LookupsLoaded makes repeat calls cheap: once set, later calls return True without
            ' touching the proxies.
            If Me.LookupsLoaded = False Then

                ' A dependant collection fetches nothing because its getters read the parent's
                ' lists; it still marks LookupsLoaded below.
                If Me.IsDependancyViewModel = False Then

                    'Load AcademicYear View Lookups
                    Dim ReplyAcademicYear = Await (New DataProxy.AcademicYearProxy(Me.UseMaster, False).AcademicYearLookupAsync(""))
                    Dim AcademicYearLookupList As New List(Of LKAcademicYearViewModel)
                    ' On success each returned model is wrapped in its own lookup view model,
                    ' keeping the server's order.
                    If ReplyAcademicYear.Success Then
                        For Each Model As Models.LKAcademicYearModel In ReplyAcademicYear.ModelList
                            Dim vm As New LKAcademicYearViewModel With {.LKAcademicYearModel = Model}
                            AcademicYearLookupList.Add(vm)
                        Next
                        Me.AcademicYearLK = AcademicYearLookupList
                    Else
                        ' A failed reply yields an empty list rather than Nothing, so bindings and
                        ' FilterLookup receive a list in both cases.
                        Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
                    End If
                    ' Only the Available name is raised, since that filtered list is what the
                    ' views bind to.
                    Me.RaisePropertyChanged("AvailableAcademicYearLK")

                    'Load ActivityRate View Lookups
                    Dim ReplyActivityRate = Await (New DataProxy.ActivityRateProxy(Me.UseMaster, False).ActivityRateLookupAsync(""))
                    Dim ActivityRateLookupList As New List(Of LKActivityRateViewModel)
                    If ReplyActivityRate.Success Then
                        For Each Model As Models.LKActivityRateModel In ReplyActivityRate.ModelList
                            Dim vm As New LKActivityRateViewModel With {.LKActivityRateModel = Model}
                            ActivityRateLookupList.Add(vm)
                        Next
                        Me.ActivityRateLK = ActivityRateLookupList
                    Else
                        Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
                    End If
                    Me.RaisePropertyChanged("AvailableActivityRateLK")

                    'Load Bursary View Lookups
                    Dim ReplyBursary = Await (New DataProxy.BursaryProxy(Me.UseMaster, False).BursaryLookupAsync(""))
                    Dim BursaryLookupList As New List(Of LKBursaryViewModel)
                    If ReplyBursary.Success Then
                        For Each Model As Models.LKBursaryModel In ReplyBursary.ModelList
                            Dim vm As New LKBursaryViewModel With {.LKBursaryModel = Model}
                            BursaryLookupList.Add(vm)
                        Next
                        Me.BursaryLK = BursaryLookupList
                    Else
                        Me.BursaryLK = New List(Of LKBursaryViewModel)
                    End If
                    Me.RaisePropertyChanged("AvailableBursaryLK")

                    'Load ExamBoardCentre View Lookups
                    Dim ReplyExamBoardCentre = Await (New DataProxy.ExamBoardCentreProxy(Me.UseMaster, False).ExamBoardCentreLookupAsync(""))
                    Dim ExamBoardCentreLookupList As New List(Of LKExamBoardCentreViewModel)
                    If ReplyExamBoardCentre.Success Then
                        For Each Model As Models.LKExamBoardCentreModel In ReplyExamBoardCentre.ModelList
                            Dim vm As New LKExamBoardCentreViewModel With {.LKExamBoardCentreModel = Model}
                            ExamBoardCentreLookupList.Add(vm)
                        Next
                        Me.ExamBoardCentreLK = ExamBoardCentreLookupList
                    Else
                        Me.ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel)
                    End If
                    Me.RaisePropertyChanged("AvailableExamBoardCentreLK")

                    'Load ExamBoardGrade View Lookups
                    Dim ReplyExamBoardGrade = Await (New DataProxy.ExamBoardGradeProxy(Me.UseMaster, False).ExamBoardGradeLookupAsync(""))
                    Dim ExamBoardGradeLookupList As New List(Of LKExamBoardGradeViewModel)
                    If ReplyExamBoardGrade.Success Then
                        For Each Model As Models.LKExamBoardGradeModel In ReplyExamBoardGrade.ModelList
                            Dim vm As New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = Model}
                            ExamBoardGradeLookupList.Add(vm)
                        Next
                        Me.ExamBoardGradeLK = ExamBoardGradeLookupList
                    Else
                        Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
                    End If
                    Me.RaisePropertyChanged("AvailableExamBoardGradeLK")

                    'Load Gender View Lookups
                    Dim ReplyGender = Await (New DataProxy.GenderProxy(Me.UseMaster, False).GenderLookupAsync(""))
                    Dim GenderLookupList As New List(Of LKGenderViewModel)
                    If ReplyGender.Success Then
                        For Each Model As Models.LKGenderModel In ReplyGender.ModelList
                            Dim vm As New LKGenderViewModel With {.LKGenderModel = Model}
                            GenderLookupList.Add(vm)
                        Next
                        Me.GenderLK = GenderLookupList
                    Else
                        Me.GenderLK = New List(Of LKGenderViewModel)
                    End If
                    Me.RaisePropertyChanged("AvailableGenderLK")

                    'Load InterestSource View Lookups
                    Dim ReplyInterestSource = Await (New DataProxy.InterestSourceProxy(Me.UseMaster, False).InterestSourceLookupAsync(""))
                    Dim InterestSourceLookupList As New List(Of LKInterestSourceViewModel)
                    If ReplyInterestSource.Success Then
                        For Each Model As Models.LKInterestSourceModel In ReplyInterestSource.ModelList
                            Dim vm As New LKInterestSourceViewModel With {.LKInterestSourceModel = Model}
                            InterestSourceLookupList.Add(vm)
                        Next
                        Me.InterestSourceLK = InterestSourceLookupList
                    Else
                        Me.InterestSourceLK = New List(Of LKInterestSourceViewModel)
                    End If
                    Me.RaisePropertyChanged("AvailableInterestSourceLK")
                    ' The display name of the selected interest source depends on this list, so it
                    ' is refreshed as soon as the list changes.
                    Me.RaisePropertyChanged("InterestSource_DisplayName")

                    'Load TortenixForm View Lookups
                    Dim ReplyTortenixForm = Await (New DataProxy.TortenixFormProxy(Me.UseMaster, False).TortenixFormLookupAsync(""))
                    Dim TortenixFormLookupList As New List(Of LKTortenixFormViewModel)
                    If ReplyTortenixForm.Success Then
                        For Each Model As Models.LKTortenixFormModel In ReplyTortenixForm.ModelList
                            Dim vm As New LKTortenixFormViewModel With {.LKTortenixFormModel = Model}
                            TortenixFormLookupList.Add(vm)
                        Next
                        Me.TortenixFormLK = TortenixFormLookupList
                    Else
                        Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
                    End If
                    Me.RaisePropertyChanged("AvailableTortenixFormLK")

                    'Load ResourceGroup View Lookups
                    Dim ReplyResourceGroup = Await (New DataProxy.ResourceGroupProxy(Me.UseMaster, False).ResourceGroupLookupAsync(""))
                    Dim ResourceGroupLookupList As New List(Of LKResourceGroupViewModel)
                    If ReplyResourceGroup.Success Then
                        For Each Model As Models.LKResourceGroupModel In ReplyResourceGroup.ModelList
                            Dim vm As New LKResourceGroupViewModel With {.LKResourceGroupModel = Model}
                            ResourceGroupLookupList.Add(vm)
                        Next
                        Me.ResourceGroupLK = ResourceGroupLookupList
                    Else
                        Me.ResourceGroupLK = New List(Of LKResourceGroupViewModel)
                    End If
                    Me.RaisePropertyChanged("AvailableResourceGroupLK")

                    'Load ServiceType View Lookups
                    Dim ReplyServiceType = Await (New DataProxy.ServiceTypeProxy(Me.UseMaster, False).ServiceTypeLookupAsync(""))
                    Dim ServiceTypeLookupList As New List(Of LKServiceTypeViewModel)
                    If ReplyServiceType.Success Then
                        For Each Model As Models.LKServiceTypeModel In ReplyServiceType.ModelList
                            Dim vm As New LKServiceTypeViewModel With {.LKServiceTypeModel = Model}
                            ServiceTypeLookupList.Add(vm)
                        Next
                        Me.ServiceTypeLK = ServiceTypeLookupList
                    Else
                        Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
                    End If
                    Me.RaisePropertyChanged("AvailableServiceTypeLK")

                    'Load Subject View Lookups
                    Dim ReplySubject = Await (New DataProxy.SubjectProxy(Me.UseMaster, False).SubjectLookupAsync(""))
                    Dim SubjectLookupList As New List(Of LKSubjectViewModel)
                    If ReplySubject.Success Then
                        For Each Model As Models.LKSubjectModel In ReplySubject.ModelList
                            Dim vm As New LKSubjectViewModel With {.LKSubjectModel = Model}
                            SubjectLookupList.Add(vm)
                        Next
                        Me.SubjectLK = SubjectLookupList
                    Else
                        Me.SubjectLK = New List(Of LKSubjectViewModel)
                    End If
                    Me.RaisePropertyChanged("AvailableSubjectLK")

                    'Load VATCode View Lookups
                    Dim ReplyVATCode = Await (New DataProxy.VATCodeProxy(Me.UseMaster, False).VATCodeLookupAsync(""))
                    Dim VATCodeLookupList As New List(Of LKVATCodeViewModel)
                    If ReplyVATCode.Success Then
                        For Each Model As Models.LKVATCodeModel In ReplyVATCode.ModelList
                            Dim vm As New LKVATCodeViewModel With {.LKVATCodeModel = Model}
                            VATCodeLookupList.Add(vm)
                        Next
                        Me.VATCodeLK = VATCodeLookupList
                    Else
                        Me.VATCodeLK = New List(Of LKVATCodeViewModel)
                    End If
                    ' VATCode is the last of the twelve; any exception thrown by an earlier call
                    ' skips it and every later list.
                    Me.RaisePropertyChanged("AvailableVATCodeLK")

                End If

                ' Set only after the whole sequence finishes, so an exception part way leaves it
                ' False and the next call starts again from the first lookup.
                Me.LookupsLoaded = True

            End If
            ' True is returned whenever no exception occurs, including when some replies failed
            ' and produced empty lists.
            Return True

        Catch ex As Exception
            ' The exception is rethrown unchanged with its stack intact, so callers such as
            ' GetItemAsync see it from their awaited call.
            Throw

        End Try

    End Function

#End Region

#Region "Load Data Lists"

    ''' <summary>
    ''' Loads one booking by ID as the only item in VmList, then loads the child collections
    ''' selected by the dependants flag.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid, BookingDependantsFlag As Models.BookingDependantEnum) As Task(Of ServerReplyContext)

        ' The reply is returned to the caller in every case, so Success must be checked there.
        Dim ServerReply = Await (New DataProxy.BookingProxy(Me.UseMaster, False).GetBookingModelAsync(ID, BookingDependantsFlag))
        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then

            ' The list is cleared only after a successful reply with a model; on failure or a
            ' missing model the current items stay as they were.
            Me.VmList.Clear()

            ' The second argument is True, as in every construction of a booking view model in
            ' this collection.
            Dim NewViewModel As New BookingViewModel(Me, True, ServerReply.Model, Nothing, False)
            ' Initialisation runs before the child lists are loaded into the new view model's
            ' collections.
            Await NewViewModel.InitialiseDataloadAsync()


            ' The flag is tested bit by bit: with both the line and pupil bits set, both child
            ' lists load; with only the pupil bit, the lines are skipped.
            If (BookingDependantsFlag And Models.BookingDependantEnum.BookingLineModel) = Models.BookingDependantEnum.BookingLineModel Then
                Await NewViewModel.BookingLineViewModelCollection.LoadDependantListAsync(ServerReply.Model.BookingLineModels)
            End If
            If (BookingDependantsFlag And Models.BookingDependantEnum.BookingPupilModel) = Models.BookingDependantEnum.BookingPupilModel Then
                Await NewViewModel.BookingPupilViewModelCollection.LoadDependantListAsync(ServerReply.Model.BookingPupilModels)
            End If

            ' Lookups come last and only in standalone mode; after the first successful load this
            ' returns at once.
            If Me.IsDependancyViewModel = False Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync
            End If

            ' Both names are raised because the filtered list derives from VmList.
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If

        ' Returned even when nothing was loaded, so callers can read the failure from it.
        Return ServerReply

    End Function

    ''' <summary>
    ''' Loads one page of bookings; the archive setting comes from XperiosViewModel, not from a
    ''' parameter.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        ' The Using block keeps the proxy alive through both awaits and disposes it once the reply
        ' has been converted.
        Using AccessProxy = New DataProxy.BookingProxy(Me.UseMaster, False)

            Dim ServerReply = Await (AccessProxy.GetBookingModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take))
            ' Offset 0 clears the list before loading, so Offset 0 with Take 50 starts fresh with
            ' up to 50 items, and a following call with Offset 50 appends up to 50 more instead of
            ' replacing them.
            Await Me.LoadListAsync(ServerReply, Offset = 0)

            ' Lookups are not loaded here, unlike in GetItemAsync and
            ' GetItemsByInterestSourceAsync.
            Return ServerReply.ToServerReplyContext
        End Using

    End Function

#End Region

#Region "Load Dependant Data Lists"

    ''' <summary>
    ''' Loads the bookings for one interest source, passing the dependants mask on to the proxy
    ''' unchanged; 0 is sent when no mask is given.
    ''' </summary>
    Public Async Function GetItemsByInterestSourceAsync(InterestSource As Guid, Optional IncludeBookingDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.BookingModel))

        Dim ServerReply = Await (New DataProxy.BookingProxy(Me.UseMaster, False).GetBookingModelListByInterestSourceAsync(InterestSource, IncludeBookingDependantsMask))
        ' ClearList defaults to False here, so repeated calls add to VmList unless the caller asks
        ' for a clear.
        Await Me.LoadListAsync(ServerReply, ClearList)

        ' Lookups are loaded even when the reply failed, because LoadListAsync does not report
        ' failure back.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        ' The typed reply is returned as is so the caller keeps access to the model list.
        Return ServerReply

    End Function

#End Region

#Region "Load ViewModelData Graph"

    ''' <summary>
    ''' Shared by the page and interest source loads; ClearList defaults to True here, but both
    ''' callers pass their own value.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of Models.BookingModel), Optional ClearList As Boolean = True) As Task

        ' On a failed reply nothing is cleared, no item is created and no change event is raised.
        If ServerReply.Success Then

            ' With ClearList False, new view models are added alongside the existing ones without
            ' any check against existing BookingIDs.
            If ClearList Then
                Me.VmList.Clear()
            End If

            For Each Model As Models.BookingModel In ServerReply.ModelList
                ' A new view model is built for every model and its data load awaited one at a
                ' time, so items are ready in the server's order.
                Await (New BookingViewModel(Me, True, Model, Nothing, False).InitialiseDataloadAsync)
            Next

            ' Raised once after the loop rather than per item, so views refresh once for the whole
            ' batch.
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")

        End If

    End Function

    ''' <summary>
    ''' Merges a booking list supplied by a parent into this collection, reusing view models by
    ''' BookingID instead of clearing the list.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of Models.BookingModel)) As Task

        For Each Model In ItemList
            ' With items A and B present and incoming A and C, A's view model takes the new model,
            ' C gets a new view model and B is left in place.
            Dim vm = Me.VmList.Where(Function(x) x.BookingID = Model.BookingID).FirstOrDefault
            If vm Is Nothing Then
                vm = New BookingViewModel(Me, True, Model, Nothing, False)
            Else
                ' Replacing ItemModel keeps the existing view model object, so anything already
                ' bound to it stays attached.
                vm.ItemModel = Model
            End If
            ' Each item, reused or new, is initialised and then has its linked tables loaded
            ' before the next model is processed; no change event is raised here.
            Await vm.InitialiseDataloadAsync()
            Await vm.GetLinkedTablesAsync
        Next

    End Function

#End Region

#Region "UpdateDataGraph"

    ''' <summary>
    ''' Saves pending bookings in one batch and then runs after-update code; the first failed reply
    ''' ends the method and is returned, leaving any later steps unrun.
    ''' </summary>
    Public Overloads Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.AllFlagged) As Task(Of Core.ServerReplyContext)

        Dim ServerReply As New Core.ServerReplyContext

        ' The proxy is created even when there turns out to be nothing to send.
        Dim AccessProxy As New DataProxy.BookingProxy(Me.UseMaster, False)
        ' Only models whose state matches ObjectStateAction are sent; with the default AllFlagged
        ' that is whatever IsUpdateRequired treats as flagged.
        Dim UpdateModelList = (From BookingViewModel In Me.VmList Where BookingViewModel.ItemModelBase IsNot Nothing AndAlso BookingViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select BookingViewModel.ItemModel).ToList

        ' With no pending models the save and the after-update user code are skipped, but the
        ' post-process loop below still runs for every item.
        If UpdateModelList.Count > 0 Then

            'Now update the ModelList
            ServerReply = Await AccessProxy.UpdateBookingModelListAsync(UpdateModelList)

            'Check Success response
            If ServerReply.Success = False Then
                ' Returning here skips every after-update step and AcceptAllChanges, so the items
                ' stay flagged and a later call sends them again.
                Return ServerReply
            End If

            'Load the updated Models back into the savebase list
            For Each ItemViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)

                ' Runs only for items whose models report a completed add, modify or delete, and
                ' stops at the first failure.
                ServerReply = Await ItemViewModel.AfterUpdateUserCodeAsync

                'Check Success response
                If ServerReply.Success = False Then
                    ' Changes are not yet accepted at this point, so every item keeps its pending
                    ' state.
                    Return ServerReply
                End If

            Next

            ' One progress step per saved batch, in line with the single stage
            ' IncrementUpdateStages adds for this collection.
            If Me.RootViewModel IsNot Nothing Then
                Me.RootViewModel.UpdateProgress += 1.0#
            End If

        End If

        'Now run post process code on each item in list (regardless of whether it has been updated)
        For Each ItemViewModel In Me.VmList

            ' Runs for every item, saved or not, and its reply becomes the method's result when
            ' everything succeeds.
            ServerReply = Await ItemViewModel.AfterUpdateProcessUserCodeAsync

            'Check Success response
            If ServerReply.Success = False Then
                'If there has been an error then flag the item as notModified to prevent the client being updated
                ItemViewModel.Modified = False
                ' Items after the failing one are not processed and no changes are accepted.
                Return ServerReply
            End If

        Next

        'Accept changes 
        For Each ItemViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' Each item still matching ObjectStateAction is accepted and then checked for
            ' deletion; the loop walks a ToList snapshot, so removing items from VmList does not
            ' alter the sequence being looped over.
            ItemViewModel.ItemModel.AcceptAllChanges()
            ' An item whose state is Deleted after acceptance is removed from VmList; other items
            ' stay with their accepted state.
            If ItemViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                Me.VmList.Remove(ItemViewModel)
            End If
        Next

        ' This is the last reply assigned: the final post-process reply, the save reply when
        ' VmList is empty after a save, or the new empty context when nothing ran at all.
        Return ServerReply

    End Function

#End Region

End Class
