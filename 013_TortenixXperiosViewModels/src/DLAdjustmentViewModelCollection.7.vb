' Loads adjustment lookup records from a DLAdjustmentProxy by one Guid key (pupil, remission,
' service type or subsidy) and turns each returned model into a DLAdjustmentViewModel owned by
' this collection. All four methods follow the same path: optionally clear VmList, query the
' proxy, stop on a failed reply, then build and initialise one view model per returned model in
' reply order. With ClearList False, models whose TransID already appears in VmList are skipped,
' so repeated calls can merge several lookups.
#Region "Imports"
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
#End Region

Partial Public Class DLAdjustmentViewModelCollection

   ''' <summary>
   ''' ClearList empties VmList before the server call, so a failed reply still leaves the list
   ''' empty; with False, an existing TransID 5 and a reply holding 5 and 7 yields a new view model
   ''' only for 7.
   ''' </summary>
   Public Async Function GetLookupByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

      If ClearList Then
         Me.VmList.Clear()
      End If

      ' The Using block disposes the proxy on every exit, including the early return of a failed
      ' reply.
      Using proxy As DLAdjustmentProxy = New DLAdjustmentProxy(Me.UseMaster, False)
         Dim reply As ServerLKModelListReplyContext(Of LKDLAdjustmentModel) = Await proxy.DLAdjustmentLookupByPupilIDAsync(PupilID)
         ' A failed reply is converted and returned before any model is processed.
         If reply.Success = False Then Return reply.ToServerReplyContext()

         For Each model In reply.ModelList
            If ClearList = False Then
               ' This scans VmList once per model, so merging n models into m entries costs about
               ' n times m comparisons.
               If Me.VmList.Any(Function(p) p.TransID = model.TransID) Then Continue For
            End If
            ' Each view model's initialisation is awaited before the next is created, so loads run
            ' one at a time.
            Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = model}, False).InitialiseDataloadAsync()
         Next
      End Using

      ' This is reached only after a successful reply and carries none of its data.
      Return New ServerReplyContext
   End Function

   ''' <summary>
   ''' Same flow as the pupil lookup, keyed by remission.
   ''' </summary>
   Public Async Function GetLookupByRemissionAsync(ByVal Remission As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

      If ClearList Then
         Me.VmList.Clear()
      End If

      Using proxy As DLAdjustmentProxy = New DLAdjustmentProxy(Me.UseMaster, False)
         Dim reply As ServerLKModelListReplyContext(Of LKDLAdjustmentModel) = Await proxy.DLAdjustmentLookupByRemissionAsync(Remission)
         If reply.Success = False Then Return reply.ToServerReplyContext()

         For Each model In reply.ModelList
            If ClearList = False Then
               If Me.VmList.Any(Function(p) p.TransID = model.TransID) Then Continue For
            End If
            Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = model}, False).InitialiseDataloadAsync()
         Next
      End Using

      Return New ServerReplyContext
   End Function

   ''' <summary>
   ''' Same flow as the pupil lookup, keyed by service type.
   ''' </summary>
   Public Async Function GetLookupByServiceTypeAsync(ByVal ServiceType As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

      If ClearList Then
         Me.VmList.Clear()
      End If

      Using proxy As DLAdjustmentProxy = New DLAdjustmentProxy(Me.UseMaster, False)
         Dim reply As ServerLKModelListReplyContext(Of LKDLAdjustmentModel) = Await proxy.DLAdjustmentLookupByServiceTypeAsync(ServiceType)
         If reply.Success = False Then Return reply.ToServerReplyContext()

         For Each model In reply.ModelList
            If ClearList = False Then
               If Me.VmList.Any(Function(p) p.TransID = model.TransID) Then Continue For
            End If
            Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = model}, False).InitialiseDataloadAsync()
         Next
      End Using

      Return New ServerReplyContext
   End Function

   ''' <summary>
   ''' Same flow as the pupil lookup, keyed by subsidy.
   ''' </summary>
   Public Async Function GetLookupBySubsidyAsync(ByVal Subsidy As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

      If ClearList Then
         Me.VmList.Clear()
      End If

      Using proxy As DLAdjustmentProxy = New DLAdjustmentProxy(Me.UseMaster, False)
         Dim reply As ServerLKModelListReplyContext(Of LKDLAdjustmentModel) = Await proxy.DLAdjustmentLookupBySubsidyAsync(Subsidy)
         If reply.Success = False Then Return reply.ToServerReplyContext()

         For Each model In reply.ModelList
            If ClearList = False Then
               If Me.VmList.Any(Function(p) p.TransID = model.TransID) Then Continue For
            End If
            Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = model}, False).InitialiseDataloadAsync()
         Next
      End Using

      Return New ServerReplyContext
   End Function
End Class
