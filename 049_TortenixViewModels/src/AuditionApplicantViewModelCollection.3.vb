Option Strict On
Option Explicit On

Imports System
Imports System.Threading.Tasks
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy

Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class AuditionApplicantViewModelCollection
    Inherits PupilActivityViewModelCollection

#Region " Methods "

    ''' <summary>
    ''' Loads a collection of PupilActivity objects, based on the given InterestSource.
    ''' </summary>
    ''' <param name="InterestSource">The InterestSource on which to base the load operation.</param>
    Public Async Function GetItemsByInterestSource(ByVal InterestSource As Guid, ByVal IncludeAuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        ' A new proxy is made on every call, so nothing carries over between loads.
        Dim pxy As AuditionApplicantProxy = New AuditionApplicantProxy()
        ' The mask is passed on unchanged and chooses which related records the server sends
        ' with each applicant.
        Dim prc As ServerModelListReplyContext(Of AuditionApplicantModel) = Await pxy.GetAuditionApplicantByInterestSourceAsync(InterestSource, IncludeAuditionApplicantDependantsMask, False)

        ' The list is filled from the reply before lookups are awaited, so the items are
        ' present while the lookups are still loading.
        Me.LoadList(prc)
        ' Lookups are filled only when this collection is used on its own. When it is a
        ' dependancy view model, LookupsLoaded keeps whatever value it already had.
        If (Me.IsDependancyViewModel = False) Then
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If

        ' The whole reply is returned, not just the items, so the caller can inspect it after
        ' the list has been loaded.
        Return prc

    End Function

    ''' <summary>
    ''' Loads a collection of PupilActivity objects, based on the given LeaveReason.
    ''' </summary>
    ''' <param name="LeaveReason">The LeaveReason on which to base the load operation.</param>
    Public Async Function GetItemsByLeaveReason(ByVal LeaveReason As Guid, ByVal IncludeAuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        Dim pxy As AuditionApplicantProxy = New AuditionApplicantProxy()
        Dim prc As ServerModelListReplyContext(Of AuditionApplicantModel) = Await pxy.GetAuditionApplicantByLeaveReasonAsync(LeaveReason, IncludeAuditionApplicantDependantsMask, False)

        Me.LoadList(prc)
        ' Same order as GetItemsByInterestSource: the list first, then lookups only when not a
        ' dependancy view model.
        If (Me.IsDependancyViewModel = False) Then
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If

        Return prc

    End Function

    ''' <summary>
    ''' Loads a collection of PupilActivity objects, based on the given VATCode.
    ''' </summary>
    ''' <param name="VATCode">The VATCode on which to base the load operation.</param>
    Public Async Function GetItemsByVATCode(ByVal VATCode As Guid, ByVal IncludeAuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        Dim pxy As AuditionApplicantProxy = New AuditionApplicantProxy()
        Dim prc As ServerModelListReplyContext(Of AuditionApplicantModel) = Await pxy.GetAuditionApplicantByVATCodeAsync(VATCode, IncludeAuditionApplicantDependantsMask, False)

        Me.LoadList(prc)
        ' Same order as GetItemsByInterestSource: the list first, then lookups only when not a
        ' dependancy view model.
        If (Me.IsDependancyViewModel = False) Then
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If

        Return prc

    End Function

    ''' <summary>
    ''' Loads a collection of PupilActivity objects, based on the given DiscountCodeID.
    ''' </summary>
    ''' <param name="DiscountCodeID">The DiscountCodeID on which to base the load operation.</param>
    Public Async Function GetItemsByDiscountCodeID(ByVal DiscountCodeID As Guid, ByVal IncludeAuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        Dim pxy As AuditionApplicantProxy = New AuditionApplicantProxy()
        Dim prc As ServerModelListReplyContext(Of AuditionApplicantModel) = Await pxy.GetAuditionApplicantByDiscountCodeIDAsync(DiscountCodeID, IncludeAuditionApplicantDependantsMask, False)

        Me.LoadList(prc)
        ' Same order as GetItemsByInterestSource: the list first, then lookups only when not a
        ' dependancy view model.
        If (Me.IsDependancyViewModel = False) Then
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If

        Return prc

    End Function

    ''' <summary>
    ''' Loads a collection of PupilActivity objects, based on the given Bursary1.
    ''' </summary>
    ''' <param name="Bursary1">The Bursary1 on which to base the load operation.</param>
    Public Async Function GetItemsByBursary1(ByVal Bursary1 As Guid, ByVal IncludeAuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        Dim pxy As AuditionApplicantProxy = New AuditionApplicantProxy()
        Dim prc As ServerModelListReplyContext(Of AuditionApplicantModel) = Await pxy.GetAuditionApplicantByBursary1Async(Bursary1, IncludeAuditionApplicantDependantsMask, False)

        Me.LoadList(prc)
        ' Same order as GetItemsByInterestSource: the list first, then lookups only when not a
        ' dependancy view model.
        If (Me.IsDependancyViewModel = False) Then
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If

        Return prc

    End Function

#End Region

End Class
