' Supplies a booking-line list view model with column header labels, lookup lists for the line's
' coded fields, and loading from the server. Each label getter tries a user-defined label first
' and otherwise falls back to a language string keyed by the same field name. Each lookup pair has
' a plain list, read from the parent view model when IsDependancyViewModel is True and from a
' local field otherwise, and an "Available" list that comes from the parent or from FilterLookup
' applied to the plain list. GetItemAsync replaces the contents with one line fetched by ID, while
' GetListAsync loads a page through LoadListAsync. IncrementUpdateStages lets the root view model
' count a save stage when any line has pending changes.
Imports System
Imports System.Collections.Generic
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.ViewModelExtensions
Partial Public Class BookingLineViewModelCollection
    Inherits ListBaseViewModelCollection(Of BookingLineViewModel)


#Region "Column Label"
    ''' <summary>
    ''' Every label below follows one pattern: UserGetLabelDsc is asked for a user label under the
    ''' field key, and only when it returns False is GetLanguageString called with the same key plus
    ''' a readable text such as "Source Type".
    ''' </summary>
    Public ReadOnly Property SourceType_ColLabel As String
        Get
            ' Starts as an empty string and is filled by UserGetLabelDsc when that call returns
            ' True; the fallback overwrites it otherwise.
            Dim Result As String = ""
            If Not UserGetLabelDsc("SourceType", Result) Then
                Result = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' The key must equal the field name used elsewhere for this column, because both the user
    ''' label and the language string are looked up by it.
    ''' </summary>
    Public ReadOnly Property StartDate_ColLabel As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("StartDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Subject_ColLabel As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Subject", Result) Then
                Result = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Submitted_ColLabel As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Submitted", Result) Then
                Result = XperiosLanguage.GetLanguageString("Submitted", "Submitted")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Subsidy_ColLabel As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Subsidy", Result) Then
                Result = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property SubsidyAmt_ColLabel As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("SubsidyAmt", Result) Then
                Result = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherGivenPermission_ColLabel As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("TeacherGivenPermission", Result) Then
                Result = XperiosLanguage.GetLanguageString("TeacherGivenPermission", "Teacher Given Permission")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' The key is used exactly as spelled here; changing it would stop existing user labels and
    ''' language strings under this key from matching.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ColLabel As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("TransferedFrom", Result) Then
                Result = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property UnavailableDates_ColLabel As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("UnavailableDates", Result) Then
                Result = XperiosLanguage.GetLanguageString("UnavailableDates", "Unavailable Dates")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' The readable text here has no space, so it is the same as the key.
    ''' </summary>
    Public ReadOnly Property VATCode_ColLabel As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("VATCode", Result) Then
                Result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property VATRate_ColLabel As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("VATRate", Result) Then
                Result = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property VATValue_ColLabel As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("VATValue", Result) Then
                Result = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property VenueContactID_ColLabel As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("VenueContactID", Result) Then
                Result = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property VenueName_ColLabel As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("VenueName", Result) Then
                Result = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            End If
            Return Result
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Exits without effect when there is no root view model to update.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Me.RootViewModel Is Nothing Then
            Exit Sub
        End If
        ' Items whose ItemModelBase is Nothing are skipped. The counter rises by one for the whole
        ' list, not per item: three lines with one modified and one deleted still add just 1 to
        ' UpdateStages. A list with no pending changes, or an empty list, leaves it unchanged.
        If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
            Me.RootViewModel.UpdateStages += 1
        End If
    End Sub

    ''' <summary>
    ''' In a dependency view model the getter asks the parent for a value under this property's
    ''' name, so the parent must expose a member with the same name. The setter always writes the
    ''' local field, but that value is not returned while IsDependancyViewModel is True.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))(NameOf(AcademicYearLK))
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(ByVal value As List(Of LKAcademicYearViewModel))
            m_AcademicYearLK = value
        End Set
    End Property

    ''' <summary>
    ''' Not cached: each read outside a dependency view model calls FilterLookup on the current full
    ''' list, so a new AcademicYearLK value shows up on the next read.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))(NameOf(AvailableAcademicYearLK))
            Else
                ' "AcademicYear" is the key FilterLookup filters by; it matches the column name,
                ' not the property name.
                Return Me.FilterLookup("AcademicYear", Me.AcademicYearLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same delegation rule as AcademicYearLK: the parent answers by property name when this is a
    ''' dependency view model.
    ''' </summary>
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))(NameOf(ActivityRateLK))
            Else
                Return m_ActivityRateLK
            End If
        End Get
        Set(ByVal value As List(Of LKActivityRateViewModel))
            m_ActivityRateLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))(NameOf(AvailableActivityRateLK))
            Else
                ' If ActivityRateLK was never set, FilterLookup receives Nothing here, and the
                ' result depends on how it treats that.
                Return Me.FilterLookup("ActivityRate", Me.ActivityRateLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Bursary lookups follow the same local-field-or-parent rule as the other lookup lists.
    ''' </summary>
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))(NameOf(BursaryLK))
            Else
                Return m_BursaryLK
            End If
        End Get
        Set(ByVal value As List(Of LKBursaryViewModel))
            m_BursaryLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))(NameOf(AvailableBursaryLK))
            Else
                Return Me.FilterLookup("Bursary", Me.BursaryLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Exam board centre lookups keep their own field and likewise defer to the parent in a
    ''' dependency view model.
    ''' </summary>
    Public Property ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardCentreViewModel))(NameOf(ExamBoardCentreLK))
            Else
                Return m_ExamBoardCentreLK
            End If
        End Get
        Set(ByVal value As List(Of LKExamBoardCentreViewModel))
            m_ExamBoardCentreLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardCentreViewModel))(NameOf(AvailableExamBoardCentreLK))
            Else
                Return Me.FilterLookup("ExamBoardCentre", Me.ExamBoardCentreLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Exam board grade lookups use the same pattern, with "ExamBoardGrade" as the filter key
    ''' below.
    ''' </summary>
    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))(NameOf(ExamBoardGradeLK))
            Else
                Return m_ExamBoardGradeLK
            End If
        End Get
        Set(ByVal value As List(Of LKExamBoardGradeViewModel))
            m_ExamBoardGradeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))(NameOf(AvailableExamBoardGradeLK))
            Else
                Return Me.FilterLookup("ExamBoardGrade", Me.ExamBoardGradeLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The parent is asked by property name here as well, so a renamed property needs the parent's
    ''' member renamed with it.
    ''' </summary>
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))(NameOf(TortenixFormLK))
            Else
                Return m_TortenixFormLK
            End If
        End Get
        Set(ByVal value As List(Of LKTortenixFormViewModel))
            m_TortenixFormLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))(NameOf(AvailableTortenixFormLK))
            Else
                ' The key is "TortenixForm", matching the property name rather than a
                ' shortened form.
                Return Me.FilterLookup("TortenixForm", Me.TortenixFormLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resource group lookups follow the same local-field-or-parent rule.
    ''' </summary>
    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))(NameOf(ResourceGroupLK))
            Else
                Return m_ResourceGroupLK
            End If
        End Get
        Set(ByVal value As List(Of LKResourceGroupViewModel))
            m_ResourceGroupLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))(NameOf(AvailableResourceGroupLK))
            Else
                Return Me.FilterLookup("ResourceGroup", Me.ResourceGroupLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Service type lookups follow the same local-field-or-parent rule.
    ''' </summary>
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))(NameOf(ServiceTypeLK))
            Else
                Return m_ServiceTypeLK
            End If
        End Get
        Set(ByVal value As List(Of LKServiceTypeViewModel))
            m_ServiceTypeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))(NameOf(AvailableServiceTypeLK))
            Else
                Return Me.FilterLookup("ServiceType", Me.ServiceTypeLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Subject lookups follow the same rule; the filter key below, "Subject", is also the key used
    ''' by the Subject column label.
    ''' </summary>
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))(NameOf(SubjectLK))
            Else
                Return m_SubjectLK
            End If
        End Get
        Set(ByVal value As List(Of LKSubjectViewModel))
            m_SubjectLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))(NameOf(AvailableSubjectLK))
            Else
                Return Me.FilterLookup("Subject", Me.SubjectLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' VAT code lookups follow the same rule; "VATCode" is shared with the VATCode column label
    ''' key.
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))(NameOf(VATCodeLK))
            Else
                Return m_VATCodeLK
            End If
        End Get
        Set(ByVal value As List(Of LKVATCodeViewModel))
            m_VATCodeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))(NameOf(AvailableVATCodeLK))
            Else
                Return Me.FilterLookup("VATCode", Me.VATCodeLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fetches one booking line by ID. Only when the reply reports success and carries a model is
    ''' the current list cleared and rebuilt. On failure, or when Model is Nothing, the list is left
    ''' as it was and the reply is returned for the caller to inspect.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim ListProxyReply = Await New BookingLineProxy(UseMaster, False).GetBookingLineModelAsync(ID)
        If ListProxyReply.Success AndAlso ListProxyReply.Model IsNot Nothing Then
            ' Clearing before the new item is built leaves room for only the fetched line, not a
            ' mix with the previous page.
            Me.VmList.Clear()
            ' The new view model gets this collection as its first argument and is not stored in a
            ' variable here; its data-load initialisation is awaited before lookups or change
            ' notifications run.
            Await New BookingLineViewModel(Me, True, ListProxyReply.Model, Nothing, False).InitialiseDataloadAsync()
            ' A dependency view model reads its lookups from the parent, so only a standalone
            ' collection loads its own and records the outcome in LookupsLoaded.
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            ' Both the full and the filtered list are announced, so views bound to either refresh
            ' after the swap.
            Me.RaisePropertyChanged(NameOf(VmList))
            Me.RaisePropertyChanged(NameOf(VmFilteredList))
        End If

        Return ListProxyReply
    End Function

    ''' <summary>
    ''' Requests Take lines starting at Offset, with IncludeArchive passed to the server call. The
    ''' awaited LoadListAsync finishes before the reply is converted and returned, all while the
    ''' proxy is still open inside the Using block.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Using ListProxy As New BookingLineProxy(UseMaster, False)
            Dim ListProxyReply = Await ListProxy.GetBookingLineModelListAsync(IncludeArchive, Offset, Take)
            ' The second argument is True only for the first page: Offset 0 passes True, while a
            ' later page such as Offset 50 passes False.
            Await Me.LoadListAsync(ListProxyReply, Offset = 0)
            Return ListProxyReply.ToServerReplyContext
        End Using
    End Function

End Class
