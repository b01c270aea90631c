' Wraps the CustomerAssociation service routes for callers. Each method builds a query string or
' takes models from its arguments and hands them, with a route, to a base-class helper that makes
' the call and returns a reply context. Read methods yield single or list replies. The update
' methods send models and, only on success, call AcceptAllChanges so the models' change tracking
' is cleared. UseMaster is passed straight through, except in EnsureExistsAsync, which passes True
' in that position.
Imports Tortenix
Imports Tortenix.Core
Imports Tortenix.Models
Public Class CustomerAssociationProxy
	Inherits TortenixBaseProxy
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' In Visual Basic this constructor still runs the parameterless base constructor implicitly
	''' before the key is assigned.
	''' </summary>
	Public Sub New(ByVal APIKey As String)
		Me.APIKey = APIKey
	End Sub

	Public Async Function SelectDetailedAssociationsAsync(ByVal ZendevioID As Guid, Optional UseMaster As Boolean = false) As Task(Of ServerModelListReplyContext(Of CustomerAssociation_SelectDetailedAssociationsModel))
		dim uriCmd as String = String.Format("ZendevioID={0}", ZendevioID)
		Return Await GetListAsync(Of CustomerAssociation_SelectDetailedAssociationsModel)("CustomerAssociation/SelectDetailedAssociationsAsync", uriCmd, UseMaster).ConfigureAwait(false)
	End Function
	Public Async Function GetCustomerAssociationListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = false) As Task(Of ServerModelListReplyContext(Of CustomerAssociationModel))
		dim uriCmd as String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		Return Await GetListAsync(Of CustomerAssociationModel)("CustomerAssociation/GetCustomerAssociationListAsync", uriCmd, UseMaster).ConfigureAwait(false)
	End Function
	Public Async Function GetCustomerAssociationAsync(ByVal CustomerAssociation As Guid, Optional UseMaster As Boolean = false) As Task(Of ServerModelReplyContext(Of CustomerAssociationModel))
		dim uriCmd as String = String.Format("CustomerAssociation={0}", CustomerAssociation)
		' The single-item read uses the bare "CustomerAssociation" route, while the list reads
		' append a method name to it.
		Return Await GetAsync(Of CustomerAssociationModel)("CustomerAssociation", uriCmd, UseMaster).ConfigureAwait(false)
	End Function
	Public Async Function GetCustomerAssociationByCustomerIDAsync(ByVal CustomerID As Guid, Optional UseMaster As Boolean = false) As Task(Of ServerModelListReplyContext(Of CustomerAssociationModel))
		dim uriCmd as String = String.Format("CustomerID={0}", CustomerID)
		Return Await GetListAsync(Of CustomerAssociationModel)("CustomerAssociation/GetCustomerAssociationByCustomerIDAsync", uriCmd, UseMaster).ConfigureAwait(false)
	End Function
	Public Async Function GetCustomerAssociationByZendevioIDAsync(ByVal ZendevioID As Guid, Optional UseMaster As Boolean = false) As Task(Of ServerModelListReplyContext(Of CustomerAssociationModel))
		dim uriCmd as String = String.Format("ZendevioID={0}", ZendevioID)
		Return Await GetListAsync(Of CustomerAssociationModel)("CustomerAssociation/GetCustomerAssociationByZendevioIDAsync", uriCmd, UseMaster).ConfigureAwait(false)
	End Function
	Public Async Function UpdateCustomerAssociationAsync(ByVal CustomerAssociationModel As CustomerAssociationModel, Optional UseMaster As Boolean = false) As Task(Of ServerReplyContext)
		Dim cmd as ServerReplyContext = Await UpdateAsync(Of CustomerAssociationModel)("CustomerAssociation", CustomerAssociationModel, UseMaster).ConfigureAwait(false)
		' Changes are accepted only after a successful reply, so a failed update leaves the
		' model's pending changes in place for a retry.
		If cmd.Success Then CustomerAssociationModel.AcceptAllChanges()
		Return cmd
	End Function
	Public Async Function UpdateCustomerAssociationListAsync(ByVal CustomerAssociationModels As List(Of CustomerAssociationModel), Optional UseMaster As Boolean = false) As Task(Of ServerReplyContext)
		' An empty list returns a new ServerReplyContext without calling the server.
		If CustomerAssociationModels.Count > 0 Then
			' Unchanged models are left out. For example, with five models of which two are
			' modified and one is deleted, three are sent.
			Dim updates As List(Of CustomerAssociationModel) = CustomerAssociationModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted()).ToList
			Dim cmd As ServerReplyContext = Await UpdateListAsync(Of CustomerAssociationModel)("CustomerAssociation", updates, UseMaster).ConfigureAwait(false)
			' Only the models that were sent have their changes accepted, and only when the call
			' succeeds.
			If cmd.Success Then For Each m As CustomerAssociationModel In updates : m.AcceptAllChanges() : Next
			Return cmd
		Else
			Return New ServerReplyContext
		End If
	End Function
	Public Async Function EnsureExistsAsync(ByVal ZendevioID As Guid, CustomerID As Guid) As Task(Of ServerReplyContext)
		Dim uriCmd As String = String.Format("&ZendevioID={0}&CustomerID={1}", ZendevioID.ToString, CustomerID.ToString)
		' Unlike the other calls, this one takes no UseMaster parameter and always passes True.
		Return Await PostAsync("CustomerAssociation/EnsureExistsAsync", uriCmd, True).ConfigureAwait(false)
	End Function
End Class
