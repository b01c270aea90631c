Option Explicit On
Option Infer Off
Option Strict On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class HireViewModelCollection

#Region "GetLookupByX Functions"

	''' <summary>
	''' Fetches hires for one invoice line and initialises a view model for each. Returns the
	''' server's failure reply, or a new empty reply on success.
	''' </summary>
	Public Async Function GetLookupByTerm6InvoiceLineIDAsync(Term6InvoiceLineID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    
    		' Clearing happens before the server call, so a failed lookup with ClearList True
    		' leaves the list empty rather than restoring the old items.
    		If ClearList = True Then
    			Me.VmList.Clear()
    		End If
    
    		' Using disposes the proxy on every exit, including the early failure return.
    		Using AccProxy As New HireProxy(Me.UseMaster, False)
    
    			Dim replyContext As ServerLKModelListReplyContext(Of LKHireModel)
    			replyContext = Await AccProxy.HireLookupByTerm6InvoiceLineIDAsync(Term6InvoiceLineID)
    			' Stop at the first failed reply. With ClearList False, the existing items are
    			' left untouched.
    			If replyContext.Success = False Then
    				Return replyContext.ToServerReplyContext
    			End If
    
    			For Each Model As LKHireModel In replyContext.ModelList
    
    				'Important: If ClearList is set to False, we need to check and see if this DTL line is already present in the ViewModelCollection.  If it is, just skip adding a new VM for it.
    				If ClearList = False AndAlso Me.VmList.Any(Function(x) x.ID = Model.ID) Then Continue For
    
    
    				'Take the model and convert to a new HireViewModel (which sets IsLink to True)
    				Dim LookupVM As ListItemBaseViewModel = New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = Model}, False)
    
    				'Go get the details for the rest (lookups are already loaded when looking them up)
    				Await LookupVM.InitialiseDataloadAsync()
    
    			Next
    
    		End Using
    
    		' The success reply is a fresh context rather than the proxy's reply.
    		Return New ServerReplyContext
    	End Function
	''' <summary>
	''' Same steps as the invoice line lookup, keyed by the record these hires progressed from.
	''' </summary>
	Public Async Function GetLookupByProgressedFromAsync(ProgressedFrom As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    
    		' Cleared before the fetch, so a failed fetch still leaves the list empty.
    		If ClearList = True Then
    			Me.VmList.Clear()
    		End If
    
    		Using AccProxy As New HireProxy(Me.UseMaster, False)
    
    			Dim replyContext As ServerLKModelListReplyContext(Of LKHireModel)
    			replyContext = Await AccProxy.HireLookupByProgressedFromAsync(ProgressedFrom)
    			If replyContext.Success = False Then
    				Return replyContext.ToServerReplyContext
    			End If
    
    			For Each Model As LKHireModel In replyContext.ModelList
    
    				'Important: If ClearList is set to False, we need to check and see if this DTL line is already present in the ViewModelCollection.  If it is, just skip adding a new VM for it.
    				If ClearList = False AndAlso Me.VmList.Any(Function(x) x.ID = Model.ID) Then Continue For
    
    
    				'Take the model and convert to a new HireViewModel (which sets IsLink to True)
    				Dim LookupVM As ListItemBaseViewModel = New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = Model}, False)
    
    				'Go get the details for the rest (lookups are already loaded when looking them up)
    				Await LookupVM.InitialiseDataloadAsync()
    
    			Next
    
    		End Using
    
    		Return New ServerReplyContext
    	End Function
	''' <summary>
	''' Same steps as the invoice line lookup, keyed by leave reason.
	''' </summary>
	Public Async Function GetLookupByLeaveReasonAsync(LeaveReason As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    
    		' Cleared before the fetch, so a failed fetch still leaves the list empty.
    		If ClearList = True Then
    			Me.VmList.Clear()
    		End If
    
    		Using AccProxy As New HireProxy(Me.UseMaster, False)
    
    			Dim replyContext As ServerLKModelListReplyContext(Of LKHireModel)
    			replyContext = Await AccProxy.HireLookupByLeaveReasonAsync(LeaveReason)
    			If replyContext.Success = False Then
    				Return replyContext.ToServerReplyContext
    			End If
    
    			For Each Model As LKHireModel In replyContext.ModelList
    
    				'Important: If ClearList is set to False, we need to check and see if this DTL line is already present in the ViewModelCollection.  If it is, just skip adding a new VM for it.
    				If ClearList = False AndAlso Me.VmList.Any(Function(x) x.ID = Model.ID) Then Continue For
    
    
    				'Take the model and convert to a new HireViewModel (which sets IsLink to True)
    				Dim LookupVM As ListItemBaseViewModel = New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = Model}, False)
    
    				'Go get the details for the rest (lookups are already loaded when looking them up)
    				Await LookupVM.InitialiseDataloadAsync()
    
    			Next
    
    		End Using
    
    		Return New ServerReplyContext
    	End Function
	''' <summary>
	''' Same steps as the invoice line lookup, keyed by additional information form.
	''' </summary>
	Public Async Function GetLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    
    		' Cleared before the fetch, so a failed fetch still leaves the list empty.
    		If ClearList = True Then
    			Me.VmList.Clear()
    		End If
    
    		Using AccProxy As New HireProxy(Me.UseMaster, False)
    
    			Dim replyContext As ServerLKModelListReplyContext(Of LKHireModel)
    			replyContext = Await AccProxy.HireLookupByAdditionalInformationFormAsync(AdditionalInformationForm)
    			If replyContext.Success = False Then
    				Return replyContext.ToServerReplyContext
    			End If
    
    			For Each Model As LKHireModel In replyContext.ModelList
    
    				'Important: If ClearList is set to False, we need to check and see if this DTL line is already present in the ViewModelCollection.  If it is, just skip adding a new VM for it.
    				If ClearList = False AndAlso Me.VmList.Any(Function(x) x.ID = Model.ID) Then Continue For
    
    
    				'Take the model and convert to a new HireViewModel (which sets IsLink to True)
    				Dim LookupVM As ListItemBaseViewModel = New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = Model}, False)
    
    				'Go get the details for the rest (lookups are already loaded when looking them up)
    				Await LookupVM.InitialiseDataloadAsync()
    
    			Next
    
    		End Using
    
    		Return New ServerReplyContext
    	End Function


#End Region

End Class
