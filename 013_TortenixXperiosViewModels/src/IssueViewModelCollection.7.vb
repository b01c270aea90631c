' Loads issues from the server through IssueProxy and passes this collection to each new
' IssueViewModel, which is then initialised. The three lookup loaders filter by team, raiser ID or
' status, and GetItemAsync fetches one full issue. Each lookup loader can clear VmList first,
' returns the proxy's failure context as it is, and otherwise returns a new ServerReplyContext.
' Only GetItemAsync loads lookups and raises change notifications.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class IssueViewModelCollection

#Region "LookupLoader"
	#Region "Issue Team"
	Public Async Function GetLookupByIssueTeamAsync(ByVal IssueTeam As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
		' Clearing happens before the request, so a failed load still leaves the list empty when
		' ClearList is True.
		If ClearList = True Then Me.VmList.Clear()

		'ATTEMPT LOAD
		Using Proxy As New IssueProxy(Me.UseMaster, False)
			Dim replydata = Await Proxy.IssueLookupByIssueTeamAsync(IssueTeam)

			'CHECK SUCCESS
			If replydata.Success = False Then Return replydata.ToServerReplyContext()

			'ADD TO COLLECTION
			For Each Model In replydata.ModelList
				' When appending, models whose ID is already in VmList are skipped; the status and
				' raiser loaders make no such check.
				If ClearList = False AndAlso Me.VmList.Any(Function(x) x.ID = Model.ID) Then Continue For
				' Each view model is awaited in turn, so items initialise one after another in
				' reply order.
				Await (New IssueViewModel(Me, True, Nothing, New LKIssueViewModel() With {.LKIssueModel = Model}, False)).InitialiseDataloadAsync()
			Next

		End Using

		' A default ServerReplyContext signals success rather than the proxy's reply.
		Return New ServerReplyContext()
	End Function

	#End Region

	#Region "Raised By Zendevio"
	Public Async Function GetLookupByRaisedByZendevioIDAsync(ByVal RaisedByZendevioID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList = True Then Me.VmList.Clear()

		'ATTEMPT LOAD
		Using Proxy As New IssueProxy(Me.UseMaster, False)
			Dim replydata = Await Proxy.IssueLookupByRaisedByZendevioIDAsync(RaisedByZendevioID)

			'CHECK SUCCESS
			If replydata.Success = False Then Return replydata.ToServerReplyContext()

			'ADD TO COLLECTION
			For Each Model In replydata.ModelList
				Await (New IssueViewModel(Me, True, Nothing, New LKIssueViewModel() With {.LKIssueModel = Model}, False)).InitialiseDataloadAsync()
			Next

		End Using

		Return New ServerReplyContext()
	End Function

	#End Region

	#Region "Issue Status"
   Public Async Function GetLookupByIssueStatusAsync(ByVal IssueStatus As String, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
      If ClearList = True Then Me.VmList.Clear()

      'ATTEMPT LOAD
      Using Proxy As New IssueProxy(Me.UseMaster, False)
         Dim replydata = Await Proxy.IssueLookupByIssueStatusAsync(IssueStatus)

         'CHECK SUCCESS
         If replydata.Success = False Then Return replydata.ToServerReplyContext()

         'ADD TO COLLECTION
         For Each Model In replydata.ModelList
            Await (New IssueViewModel(Me, True, Nothing, New LKIssueViewModel() With {.LKIssueModel = Model}, False)).InitialiseDataloadAsync()
         Next

      End Using

      Return New ServerReplyContext()
   End Function

#End Region

#End Region

   Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
      ' The issue is fetched before anything is cleared, so a failed or empty reply leaves VmList
      ' untouched.
      Dim ReplyContext As ServerModelReplyContext(Of IssueModel) = Await New IssueProxy(Me.UseMaster, False).GetIssueModelAsync(ID)

      If ReplyContext.Success = True AndAlso ReplyContext.Model IsNot Nothing Then

         'CLEAR EXISTING VMS FROM COLLECTION
         Me.VmList.Clear()

         'CREATE VM
         Dim VModel As New IssueViewModel(Me, True, ReplyContext.Model, Nothing, False)
         Await VModel.InitialiseDataloadAsync()

         'LOAD LOOKUPS
         If Me.IsDependancyViewModel = False Then
            ' Dependency view models skip this step, and the result records whether lookups
            ' loaded.
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
         End If

         'TRIGGER Observable Binding Updates
         Me.RaisePropertyChanged(NameOf(Me.VmList))
         Me.RaisePropertyChanged(NameOf(Me.VmFilteredList))
      End If
      ' The proxy reply is returned in every case, including success with no model.
      Return CType(ReplyContext, ServerReplyContext)
   End Function

End Class
