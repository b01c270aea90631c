' Fetches vision assignment models from the server filtered by a single Guid key and loads them
' into this collection. For a collection that is not a dependency collection, it then loads
' lookups. Each loader follows the same order: query through a short-lived proxy, fill the list,
' refresh lookups, and hand the raw reply back to the caller.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class VisionAssignmentViewModelCollection
	Inherits ListBaseViewModelCollection(Of VisionAssignmentViewModel)
#Region "Model Loaders"
	''' <summary>
	''' The mask defaults to Nothing, which for an Integer is 0, and is passed to the proxy
	''' unchanged; ClearList is only forwarded to LoadListAsync.
	''' </summary>
	Public Async Function GetItemsByModeratorAsync(Moderator As Guid, Optional IncludeVisionAssignmentDependantsMask As Integer = Nothing, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim l As ServerModelListReplyContext(Of VisionAssignmentModel)
		' The proxy is disposed as soon as the reply arrives, so the list and lookup loading below
		' run after it is gone.
		Using p As New VisionAssignmentProxy(Me.UseMaster, False)
			l = Await p.GetVisionAssignmentModelListByModeratorAsync(Moderator, IncludeVisionAssignmentDependantsMask)
		End Using
		Await Me.LoadListAsync(l, ClearList)
		' LookupsLoaded is assigned only here, so a dependency collection keeps whatever value it
		' already had.
		If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		Return l
	End Function
	''' <summary>
	''' Same sequence as the moderator loader, keyed by partner instead.
	''' </summary>
	Public Async Function GetItemsByPartnerAsync(Partner As Guid, Optional IncludeVisionAssignmentDependantsMask As Integer = Nothing, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim l As ServerModelListReplyContext(Of VisionAssignmentModel)
		Using p As New VisionAssignmentProxy(Me.UseMaster, False)
			l = Await p.GetVisionAssignmentModelListByPartnerAsync(Partner, IncludeVisionAssignmentDependantsMask)
		End Using
		Await Me.LoadListAsync(l, ClearList)
		If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		Return l
	End Function
	Public Async Function GetItemsByVisionPeriodAsync(VisionPeriod As Guid, Optional IncludeVisionAssignmentDependantsMask As Integer = Nothing, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim l As ServerModelListReplyContext(Of VisionAssignmentModel)
		Using p As New VisionAssignmentProxy(Me.UseMaster, False)
			l = Await p.GetVisionAssignmentModelListByVisionPeriodAsync(VisionPeriod, IncludeVisionAssignmentDependantsMask)
		End Using
		Await Me.LoadListAsync(l, ClearList)
		If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		Return l
	End Function
	''' <summary>
	''' Same sequence again, keyed by vision workflow; the returned reply is the same one that was
	''' loaded into the list.
	''' </summary>
	Public Async Function GetItemsByVisionWorkflowAsync(VisionWorkflow As Guid, Optional IncludeVisionAssignmentDependantsMask As Integer = Nothing, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim l As ServerModelListReplyContext(Of VisionAssignmentModel)
		Using p As New VisionAssignmentProxy(Me.UseMaster, False)
			l = Await p.GetVisionAssignmentModelListByVisionWorkflowAsync(VisionWorkflow, IncludeVisionAssignmentDependantsMask)
		End Using
		Await Me.LoadListAsync(l, ClearList)
		If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		Return l
	End Function
#End Region
End Class
