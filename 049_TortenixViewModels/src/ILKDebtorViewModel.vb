Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The Debtor interface for the associated view model.
''' </summary>
Public Interface ILKDebtorViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKDebtorModel As LKDebtorModel

	''' <summary>
	''' Gets the AccountNo value
	''' </summary>
	ReadOnly Property AccountNo As String

	''' <summary>
	''' Gets the DebtorStatus value
	''' </summary>
	ReadOnly Property DebtorStatus As String

	''' <summary>
	''' Gets the DebtAllowance value
	''' </summary>
	ReadOnly Property DebtAllowance As Boolean

	''' <summary>
	''' Gets the DebtAllowanceDate value
	''' </summary>
	ReadOnly Property DebtAllowanceDate As DateTime?

	''' <summary>
	''' Gets the DebtAllowanceNotes value
	''' </summary>
	ReadOnly Property DebtAllowanceNotes As String

	''' <summary>
	''' Gets the DDSortCode value
	''' </summary>
	ReadOnly Property DDSortCode As String

	''' <summary>
	''' Gets the DDAccountNo value
	''' </summary>
	ReadOnly Property DDAccountNo As String

	''' <summary>
	''' Gets the DDAccountName value
	''' </summary>
	ReadOnly Property DDAccountName As String

	''' <summary>
	''' Gets the DDAmount value
	''' </summary>
	ReadOnly Property DDAmount As Decimal

	''' <summary>
	''' Gets the DDRef value
	''' </summary>
	ReadOnly Property DDRef As String

	''' <summary>
	''' Gets the DDStartDate value
	''' </summary>
	ReadOnly Property DDStartDate As DateTime?

	''' <summary>
	''' Gets the GiftAidAgreementDate value
	''' </summary>
	ReadOnly Property GiftAidAgreementDate As DateTime?

	''' <summary>
	''' Gets the ContactName value
	''' </summary>
	ReadOnly Property ContactName As String

	''' <summary>
	''' Gets the Individual value
	''' </summary>
	ReadOnly Property Individual As Boolean

	''' <summary>
	''' Gets the ContactCategory value
	''' </summary>
	ReadOnly Property ContactCategory As Integer

	''' <summary>
	''' Gets the Title value
	''' </summary>
	ReadOnly Property Title As String

	''' <summary>
	''' Gets the FirstName value
	''' </summary>
	ReadOnly Property FirstName As String

	''' <summary>
	''' Gets the LastName value
	''' </summary>
	ReadOnly Property LastName As String

	''' <summary>
	''' Gets the AddressLine1 value
	''' </summary>
	ReadOnly Property AddressLine1 As String

	''' <summary>
	''' Gets the AddressLine2 value
	''' </summary>
	ReadOnly Property AddressLine2 As String

	''' <summary>
	''' Gets the Town value
	''' </summary>
	ReadOnly Property Town As String

	''' <summary>
	''' Gets the County value
	''' </summary>
	ReadOnly Property County As String

	''' <summary>
	''' Gets the PostCode value
	''' </summary>
	ReadOnly Property PostCode As String

	''' <summary>
	''' Gets the Email value
	''' </summary>
	ReadOnly Property Email As String

	''' <summary>
	''' Gets the Mobile1 value
	''' </summary>
	ReadOnly Property Mobile1 As String

	''' <summary>
	''' Gets the LandLine1 value
	''' </summary>
	ReadOnly Property LandLine1 As String

	''' <summary>
	''' Gets the ZendevioContactID value
	''' </summary>
	ReadOnly Property ZendevioContactID As Guid?

	''' <summary>
	''' Gets the BlockAllCommunication value
	''' </summary>
	ReadOnly Property BlockAllCommunication As Boolean

End Interface
