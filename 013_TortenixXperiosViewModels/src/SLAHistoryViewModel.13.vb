' Fills the lookup lists for an SLA history record and resolves single lookup items for its
' activity plan and hire. LoadLookupsAsync fetches academic year terms, purchases and SLAs one
' after another through their proxies. It wraps each returned model in a lookup view model and
' raises change notifications for the matching Available and DisplayName properties so bound views
' refresh. The shared LookupsLoaded flag limits these fetches to the first call, but
' LoadLookupsCompletedAsync runs on every call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Partial Public Class SLAHistoryViewModel
    Inherits ListModifyItemBaseViewModel
#Region "LoadLookupsAsync"
    Public Overrides Async Function LoadLookupsAsync() As System.Threading.Tasks.Task(Of Boolean)
        If Not LookupsLoaded Then
            ' The flag is set before the first await, so a second call made while fetches are
            ' pending skips them. If a fetch throws, the flag stays True and later calls do not
            ' retry.
            LookupsLoaded = True
            ' ConfigureAwait(False) lets the rest of this method, including the
            ' RaisePropertyChanged calls, continue without returning to the caller's context. The
            ' empty string is passed as the lookup argument.
            Dim listReply As ServerLKModelListReplyContext(Of LKAcademicYearTermModel) = Await (New AcademicYearTermProxy(UseMaster, False)).AcademicYearTermLookupAsync("").ConfigureAwait(False)
            Dim list As New List(Of LKAcademicYearTermViewModel)()
            If listReply.Success Then
                For Each model In listReply.ModelList
                    list.Add(New LKAcademicYearTermViewModel() With {.LKAcademicYearTermModel = model})
                Next
                Me.AcademicYearTermLK = list
            Else
                ' A failed reply leaves an empty list rather than Nothing, so bindings still see a
                ' usable collection.
                Me.AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)()
            End If
            ' Both names are raised because the available list and the display name both depend on
            ' AcademicYearTermLK.
            RaisePropertyChanged("AvailableAcademicYearTermLK")
            RaisePropertyChanged("AcademicYearTerm_DisplayName")
            Dim listReply2 As ServerLKModelListReplyContext(Of LKPurchaseModel) = Await (New PurchaseProxy(UseMaster, False)).PurchaseLookupAsync("").ConfigureAwait(False)
            Dim list2 As New List(Of LKPurchaseViewModel)()
            If listReply2.Success Then
                For Each model In listReply2.ModelList
                    list2.Add(New LKPurchaseViewModel() With {.LKPurchaseModel = model})
                Next
                Me.PurchaseLK = list2
            Else
                Me.PurchaseLK = New List(Of LKPurchaseViewModel)()
            End If
            RaisePropertyChanged("AvailablePurchaseLK")
            RaisePropertyChanged("PurchaseID_DisplayName")
            Dim listReply3 As ServerLKModelListReplyContext(Of LKSLAModel) = Await (New SLAProxy(UseMaster, False)).SLALookupAsync("").ConfigureAwait(False)
            Dim list3 As New List(Of LKSLAViewModel)()
            If listReply3.Success Then
                For Each model In listReply3.ModelList
                    list3.Add(New LKSLAViewModel() With {.LKSLAModel = model})
                Next
                Me.SLALK = list3
            Else
                Me.SLALK = New List(Of LKSLAViewModel)()
            End If
            RaisePropertyChanged("AvailableSLALK")
            RaisePropertyChanged("SLA_DisplayName")
        End If
        ' This runs whether or not the lookups were fetched on this call.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function
#End Region
#Region "EnsureActivityPlan_ActivityPlanLKLoadedAsync"
    Public Async Function EnsureActivityPlan_ActivityPlanLKLoadedAsync() As System.Threading.Tasks.Task
        If Me.ActivityPlan IsNot Nothing Then
            ' Without ConfigureAwait, this resumes on the caller's context. On a failed reply,
            ' ActivityPlan_ActivityPlanLK keeps its previous value.
            Dim replyContext As ServerLKModelReplyContext(Of LKActivityPlanModel) = Await (New ActivityPlanProxy(UseMaster, False)).ActivityPlanLookupItemAsync(Me.ActivityPlan)
            If replyContext.Success Then
                Me.ActivityPlan_ActivityPlanLK = New LKActivityPlanViewModel() With {.LKActivityPlanModel = replyContext.Model}
            End If
        End If
    End Function
#End Region
#Region "EnsureHireID_HireLKLoadedAsync"
    Public Async Function EnsureHireID_HireLKLoadedAsync() As System.Threading.Tasks.Task
        ' When HireID is Nothing, no request is made and HireID_HireLK keeps whatever it held.
        If Me.HireID IsNot Nothing Then
            Dim replyContext As ServerLKModelReplyContext(Of LKHireModel) = Await (New HireProxy(UseMaster, False)).HireLookupItemAsync(Me.HireID)
            If replyContext.Success Then
                Me.HireID_HireLK = New LKHireViewModel() With {.LKHireModel = replyContext.Model}
            End If
        End If
    End Function
#End Region

End Class
