' Fills DatabaseConnections with a named entry for each non-archived customer database whose minor
' version is above 10 and that the current user can reach. Administrators get the customer list
' and keep a customer only if a contact lookup by its CustomerID succeeds and that contact is not
' archived. Other users walk their own customer associations instead. For each one the code sets
' the shared ProxyHelper.CustomerAPIKey and keeps the customer if the first user found for their
' ZendevioID is not archived. A failure to fetch the starting list shows an error and returns that
' failure; otherwise the context passed in is returned.
Imports System.Threading.Tasks

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


''' <summary>
''' Manages interaction with customer databases.
''' </summary>
Partial Public Class DatabaseManagerViewModel
	Inherits BaseViewModel
	Implements IHelpPopup

#Region "Customer Verification Task"


	''' <summary>
	''' Establishes if the environment is a Multitenant / Singletenant. Will also verify that current user is associated with the related customer.
	''' </summary>
	Protected Async Function VerifyCustomerAssociationAsync(ServerReplyContext As ServerReplyContext) As Task(Of ServerReplyContext)

		' Administrators start from the customer list, while other users start from only their own
		' associations.
		If XperiosViewModel.ZendevioContactViewModel.ZendevioRole_Administrator Then

			Using CustomerProxy As New CustomerProxy(True, False)
				Dim CustomerList As ServerModelListReplyContext(Of CustomerModel) = Await CustomerProxy.GetCustomerModelListAsync(False, 0, DefaultTake)
				If Not CustomerList.Success Then
					DisplayErrorMessage("Can't get Customers ", CustomerList.ErrorContext, False, Nothing)
					' This returns early, so no connections are added and the caller gets the
					' list's failure instead of the context it passed in.
					Return CustomerList.ToServerReplyContext()
				End If

				Dim CustomerModel As CustomerModel
				For Each CustomerModel In CustomerList.ModelList
					If CustomerModel.Archive Then Continue For
					' Example: a customer at minor version 10 is skipped, and one at 11 goes on to
					' the contact check.
					If CustomerModel.DatabaseMinorVersion <= 10 Then Continue For

					Using ContactProxy As New ContactProxy(True, False)
						' Test database by getting a contact
						Dim ContactResponce As ServerModelReplyContext(Of ContactModel) = Await ContactProxy.GetContactModelAsync(CustomerModel.CustomerID)
						' A failed contact lookup just leaves the customer out, without showing an
						' error.
						If ContactResponce.Success Then
							Dim ContactModel As ContactModel = ContactResponce.Model

							If Not ContactModel.Archive Then
								' The entry is named from the contact and the customer number,
								' e.g. contact "Main Office" with CustomerNo 42 gives "Main Office
								' (42)".
								DatabaseConnections.Add(
									New DataConnection With {
									.CustomerNo = CustomerModel.CustomerNo,
									.ConnectionName = ContactModel.ContactName & " (" & CustomerModel.CustomerNo.ToString & ")"
								 }
								)
							End If

						End If
					End Using

				Next
			End Using

		Else

			' establish client connections left on association list if this is a singles user
			Dim CustomerAssociationProxy As New CustomerAssociationProxy(True, False)

			Dim CustomerProxy As New CustomerProxy(True, False)
			Dim UserProxy As New UserProxy

			Dim CustomerAssociationList As ServerModelListReplyContext(Of CustomerAssociationModel) = Await CustomerAssociationProxy.GetCustomerAssociationModelListByZendevioIDAsync(XperiosViewModel.ZendevioContactViewModel.ZendevioID)

			If Not CustomerAssociationList.Success Then

				DisplayErrorMessage("Can't get Associations ", CustomerAssociationList.ErrorContext, True, Nothing)
				Return CustomerAssociationList.ToServerReplyContext()

			End If

			Dim sw As New Stopwatch
			sw.Start()

			For Each CustomerAssociation As CustomerAssociationModel In CustomerAssociationList.ModelList

				sw.Restart()
				Dim CustomerReply As ServerModelReplyContext(Of CustomerModel) = Await CustomerProxy.GetCustomerModelAsync(CustomerAssociation.CustomerID, True)
				If CustomerReply.Success Then

					Dim CustomerModel As CustomerModel = CustomerReply.Model
					If CustomerModel.Archive Then Continue For
					If CustomerModel.DatabaseMinorVersion <= 10 Then Continue For

					' The key is set before the user lookup so that lookup runs against this
					' customer, and it stays set to the last customer that reached this line.
					ProxyHelper.CustomerAPIKey = CustomerModel.APIKey0.ToString.ToUpper

					Dim UserListResponce As ServerModelListReplyContext(Of UserModel) = Await UserProxy.GetUserModelListByZendevioContactIDAsync(XperiosViewModel.ZendevioContactViewModel.ZendevioID, 0)

					If UserListResponce.Success Then
						If UserListResponce.ModelList.Count > 0 Then

							' Only the first user returned decides whether the customer is added.
							If Not UserListResponce.ModelList(0).Archive Then

								DatabaseConnections.Add(
									New DataConnection With {
										.CustomerNo = CustomerModel.CustomerNo,
										.ConnectionName = CustomerModel.ContactModel.ContactName & " (" & CustomerModel.CustomerNo.ToString & ")"
									}
										)

							End If
						End If
					End If

				End If

			Next

		End If

		Return ServerReplyContext

	End Function

#End Region

End Class
