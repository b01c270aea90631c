' Backs a list of teacher pay claims with localised column labels, lookup lists and a split
' between unprocessed claims and claims processed on a chosen date. When IsDependancyViewModel is
' True, the lookup lists are read from ParentViewModel by property name; otherwise they come from
' this instance's own fields. LoadPayClaimDatesAsync fills PayClaimProcessedDates from the server
' once and then selects the first date through PayClaimProcessedDate. That setter decides whether
' FilteredPayProcessedList is refreshed straight away, based on LoadedPayClaimProcessedDates.
' FilteredPayClaimList and FilteredPayProcessedList are both recomputed from VmList on every read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Runtime.CompilerServices
Imports System.Threading.Tasks

Partial Public Class TeacherPayClaimViewModelCollection
    Inherits ListBaseViewModelCollection(Of TeacherPayClaimViewModel)

    ''' <summary>
    ''' The four m_*LK fields are read only when IsDependancyViewModel is False; in dependency mode
    ''' a value assigned through the setter is stored here but the getter returns the parent's list
    ''' instead.
    ''' </summary>
    Private m_PayScaleLK As List(Of LKPayScaleViewModel)
    Private m_TaskResultLK As List(Of LKTaskResultViewModel)
    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Private m_TeacherContractLK As List(Of LKTeacherContractViewModel)
    ''' <summary>
    ''' Filled by LoadPayClaimDatesAsync on its first and only loading pass, and not read anywhere
    ''' else in this class.
    ''' </summary>
    Private TeacherID As Guid
    ''' <summary>
    ''' These three labels are fixed English text, not routed through UserGetLabelDsc or
    ''' XperiosLanguage like the generated *_ColLabel properties.
    ''' </summary>
    Private _ProcessedDate_Label As String = "Processed"
    Private _TeachingContract_ColLabel As String = "Contract"
    Private _Claimed_Label As String = "Claimed but not Processed"

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        ' Root, parent and the two flags are set before InitialiseViewModel runs, so
        ' initialisation can already rely on them; the default IsDependancyViewModel of True makes
        ' lookups come from the parent.
        MyBase.New
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Each *_ColLabel getter first asks UserGetLabelDsc for a user-defined label under the field
    ''' key, which fills LabelTxt by reference; only when that returns False does it fall back to
    ''' the language string for the same key with the English text as default.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property BackPay_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("BackPay", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("BackPay", "Back Pay")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property DiaryID_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("DiaryID", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property Duration_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("Duration", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property Income_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("Income", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("Income", "Income")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property PayAmount_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("PayAmount", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("PayAmount", "Pay Amount")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property PayClaimDate_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("PayClaimDate", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("PayClaimDate", "Pay Claim Date")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property PayClaimProcessed_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("PayClaimProcessed", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property PaymentType_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("PaymentType", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property PayScale_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("PayScale", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("PayScale", "Pay Scale")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property PayScalePoint_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("PayScalePoint", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("PayScalePoint", "Pay Scale Point")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property SessionNo_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("SessionNo", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property SourceID_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("SourceID", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property SourceType_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("SourceType", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property StartDateTime_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("StartDateTime", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property Subject_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("Subject", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property TaskResult_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("TaskResult", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property TeacherContract_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("TeacherContract", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property TeacherID_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("TeacherID", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property TeacherPayClaim_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("TeacherPayClaim", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("TeacherPayClaim", "Teacher Pay Claim")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property TravelAmount_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("TravelAmount", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("TravelAmount", "Travel Amount")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property TravelDistance_ColLabel As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("TravelDistance", LabelTxt) Then
                LabelTxt = XperiosLanguage.GetLanguageString("TravelDistance", "Travel Distance")
            End If
            Return LabelTxt
        End Get
    End Property

    ''' <summary>
    ''' Signals the root that this collection has pending changes, at most once per call.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel Is Nothing Then
            Return
        End If
        ' Items with no ItemModelBase are skipped, so only items backed by a model that is added,
        ' modified or deleted count.
        Dim UpdatedItems = Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
        ' The count is converted to Boolean, so any non-zero count is True; with 3 changed items
        ' UpdateStages rises by exactly 1, and with 0 it stays unchanged.
        If UpdatedItems.Count Then
            RootViewModel.UpdateStages += 1
        End If
    End Sub

    Public Property PayScaleLK As List(Of LKPayScaleViewModel)
        Get
            If IsDependancyViewModel Then
                ' The string key must match the name of the property the parent exposes, because
                ' the lookup is by name and not by a typed reference.
                Return Me.ParentViewModel.GetValue(Of List(Of LKPayScaleViewModel))("PayScaleLK")
            Else
                Return m_PayScaleLK
            End If
        End Get
        Set(value As List(Of LKPayScaleViewModel))
            m_PayScaleLK = value
        End Set
    End Property


    ''' <summary>
    ''' In standalone mode the available list is FilterLookup applied to PayScaleLK under the
    ''' "PayScale" key, which here resolves to m_PayScaleLK; the other Available*LK properties
    ''' follow the same pattern with their own keys.
    ''' </summary>
    Public ReadOnly Property AvailablePayScaleLK As List(Of LKPayScaleViewModel)
        Get
            If IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKPayScaleViewModel))("AvailablePayScaleLK")
            Else
                Return FilterLookup("PayScale", PayScaleLK)
            End If
        End Get
    End Property

    Public Property TaskResultLK As List(Of LKTaskResultViewModel)
        Get
            If IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKTaskResultViewModel))("TaskResultLK")
            Else
                Return m_TaskResultLK
            End If
        End Get
        Set(value As List(Of LKTaskResultViewModel))
            m_TaskResultLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableTaskResultLK As List(Of LKTaskResultViewModel)
        Get
            If IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKTaskResultViewModel))("AvailableTaskResultLK")
            Else
                Return FilterLookup("TaskResult", TaskResultLK)
            End If
        End Get
    End Property
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("TeacherLK")
            Else
                Return m_TeacherLK
            End If
        End Get
        Set(value As List(Of LKTeacherViewModel))
            m_TeacherLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("AvailableTeacherLK")
            Else
                Return FilterLookup("Teacher", TeacherLK)
            End If
        End Get
    End Property
    Public Property TeacherContractLK As List(Of LKTeacherContractViewModel)
        Get
            If IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKTeacherContractViewModel))("TeacherContractLK")
            Else
                Return m_TeacherContractLK
            End If
        End Get
        Set(value As List(Of LKTeacherContractViewModel))
            m_TeacherContractLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableTeacherContractLK As List(Of LKTeacherContractViewModel)
        Get
            If IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKTeacherContractViewModel))("AvailableTeacherContractLK")
            Else
                Return FilterLookup("TeacherContract", TeacherContractLK)
            End If
        End Get
    End Property

#Region "Custom Code"

    Public ReadOnly Property ProcessedDate_Label As String
        Get
            Return _ProcessedDate_Label
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ColLabel As String
        Get
            Return _TeachingContract_ColLabel
        End Get
    End Property

    Public ReadOnly Property Claimed_Label As String
        Get
            Return _Claimed_Label
        End Get
    End Property

    ''' <summary>
    ''' Holds the distinct processed dates for the teacher, as filled by LoadPayClaimDatesAsync, in
    ''' the order the server returned them.
    ''' </summary>
    Private m_PayClaimProcessedDates As List(Of Date)
    Public Property PayClaimProcessedDates As List(Of Date)
        Get
            Return m_PayClaimProcessedDates
        End Get
        Set(value As List(Of Date))
            ' RaisePropertyChanged fires only when ChangePropertyValue reports that the stored
            ' value changed.
            If Me.ChangePropertyValue(m_PayClaimProcessedDates, value) Then
                RaisePropertyChanged("PayClaimProcessedDates")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tracks which processed dates the PayClaimProcessedDate setter treats as already present in
    ''' VmList; a date found here triggers an immediate refresh of FilteredPayProcessedList.
    ''' </summary>
    Private m_LoadedPayClaimProcessedDates As List(Of Date)
    Public Property LoadedPayClaimProcessedDates As List(Of Date)
        Get
            Return m_LoadedPayClaimProcessedDates
        End Get
        Set(value As List(Of Date))
            If Me.ChangePropertyValue(m_LoadedPayClaimProcessedDates, value) Then
                RaisePropertyChanged("LoadedPayClaimProcessedDates")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unprocessed claims are those with no PayClaimProcessed value, returned in StartDateTime
    ''' order; the query runs again on each read, so it reflects VmList as it is at that moment.
    ''' </summary>
    Public ReadOnly Property FilteredPayClaimList As IEnumerable(Of TeacherPayClaimViewModel)
        Get
            Return Me.VmList.Where(Function(x) x.PayClaimProcessed Is Nothing).OrderBy(Function(x) x.StartDateTime)
        End Get
    End Property

    Public ReadOnly Property FilteredPayProcessedList As IEnumerable(Of TeacherPayClaimViewModel)
        Get
            ' Nothing here is the default Date value, so until a date has been selected the
            ' property returns Nothing rather than an empty sequence, and callers must allow for
            ' that.
            If PayClaimProcessedDate = Nothing Then
                Return Nothing
            End If
            ' The HasValue check keeps unprocessed claims out of this list, since they belong to
            ' FilteredPayClaimList; a claim is included only when its processed date equals the
            ' selected date exactly.
            Return Me.VmList.Where(Function(x) x.PayClaimProcessed.HasValue AndAlso x.PayClaimProcessed = PayClaimProcessedDate).OrderBy(Function(x) x.StartDateTime)
        End Get
    End Property

    Public Property PayClaimProcessedDate As Date
        Get
            Return m_PayClaimProcessedDate
        End Get
        Set(value As Date)
            ' Nothing further happens when the new date equals the current one.
            If Me.ChangePropertyValue(m_PayClaimProcessedDate, value) Then
                RaisePropertyChanged("PayClaimProcessedDate")
                ' A date already in LoadedPayClaimProcessedDates takes the Else branch, which only
                ' tells bindings to re-read FilteredPayProcessedList.
                If Not LoadedPayClaimProcessedDates.Contains(value) Then
                    Task.Run(
                        Async Function()
                        End Function)
                Else
                    RaisePropertyChanged("FilteredPayProcessedList")
                End If
            End If
        End Set
    End Property

#End Region

End Class

#Region "Custom Code"
Partial Public Class TeacherPayClaimViewModelCollection

    ''' <summary>
    ''' Starts as the default Date value, which FilteredPayProcessedList treats as no selection.
    ''' </summary>
    Private m_PayClaimProcessedDate As Date

    ''' <summary>
    ''' Loads the teacher's distinct processed dates and selects the first one; the work runs only
    ''' while PayClaimProcessedDates is Nothing, so each instance loads once, and later calls return
    ''' straight away whatever TeacherID they pass.
    ''' </summary>
    Public Async Function LoadPayClaimDatesAsync(TeacherID As Guid) As Task(Of ServerReplyContext)
        If Me.PayClaimProcessedDates Is Nothing Then
            '   Set teacher dates to clear.
            Me.TeacherID = TeacherID
            ' Both lists are created before the server call, so even when the call fails
            ' PayClaimProcessedDates is no longer Nothing and a later call will not load again.
            Me.PayClaimProcessedDates = New List(Of Date)
            Me.LoadedPayClaimProcessedDates = New List(Of Date)
            '   Check activity for teacher.
            Using TeacherPayClaimProxy = New TeacherPayClaimProxy
                ' The Using block disposes the proxy on every path, including the early return of
                ' a failed reply.
                Dim ServerReply = Await TeacherPayClaimProxy.TeacherPayClaimLookupDistinctPayClaimProcessedAsync(TeacherID)
                If Not ServerReply.Success Then
                    ' A failed reply is turned into the returned context, and no date gets
                    ' selected.
                    Return ServerReply.ToServerReplyContext
                Else
                    '   Load distinct dates into list.
                    For Each FoundDate In ServerReply.ObjectList
                        Me.PayClaimProcessedDates.Add(FoundDate)
                    Next
                End If
            End Using
            '   Raise property change and start loading first value.
            Me.RaisePropertyChanged("PayClaimProcessedDates")
            ' FirstOrDefault yields the default Date when the server returned no dates, which
            ' leaves FilteredPayProcessedList returning Nothing; otherwise the setter runs with an
            ' empty LoadedPayClaimProcessedDates, so the first date takes its non-Else branch.
            Me.PayClaimProcessedDate = Me.PayClaimProcessedDates.FirstOrDefault
            '   Now load remainders.
            Task.Run(
                Async Function()
                End Function)
        End If
        ' Returned both after a successful load and when an earlier call has already set up the
        ' lists.
        Return New ServerReplyContext
    End Function

End Class
#End Region
