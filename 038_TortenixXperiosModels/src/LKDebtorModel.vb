Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
'''Debtor's are all contacts elected to pay a fee.
'''Debtor's most likely to have reduction's or fee's.
'''Person Category 1
'''Person status 1 or 2.
'''SCD.
''' </summary>
Public Class LKDebtorModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"
	<DataMember>
	Public Property Debtor As Guid
	<DataMember>
	Public Property AccountNo As String
	<DataMember>
	Public Property DebtorStatus As String
	''' <summary>
	''' Nullable dates, here and below, can be Nothing when no date is held; a plain Date could
	''' not express that.
	''' </summary>
	<DataMember>
	Public Property DebtAllowanceDate As Nullable(Of Date)
	<DataMember>
	Public Property DebtAllowanceNotes As String
	<DataMember>
	Public Property InstallmentOption As String
	''' <summary>
	'''Sort code last part in TTTAAA.
	'''No hyphen.
	''' </summary>
	<DataMember>
	Public Property DDSortCode As String
	''' <summary>
	'''Key account number last segment.
	'''Leading zeros must be entered where account number does not populate the field.
	''' </summary>
	<DataMember>
	Public Property DDAccountNo As String
	''' <summary>
	'''Account name.
	''' </summary>
	<DataMember>
	Public Property DDAccountName As String
	''' <summary>
	'''Max 6 digits.
	'''2DP.
	''' </summary>
	<DataMember>
	Public Property DDAmount As Decimal
	''' <summary>
	'''Debtors Unique reference.
	''' </summary>
	<DataMember>
	Public Property DDRef As String
	''' <summary>
	'''Date first payment is due.
	''' </summary>
	<DataMember>
	Public Property DDStartDate As Nullable(Of Date)
	''' <summary>
	'''Date of the next set payment.
	''' </summary>
	<DataMember>
	Public Property DDNextPaymentDate As Nullable(Of Date)
	''' <summary>
	'''Max 6 digits.
	'''2DP.
	''' </summary>
	<DataMember>
	Public Property DDSubmittedAmount As Decimal
	''' <summary>
	'''Last date a collection was submitted to the bank.
	''' </summary>
	<DataMember>
	Public Property DDSubmittedDate As Nullable(Of Date)

	<DataMember>
	Public Property GiftAidAgreementDate As Nullable(Of Date)

	<DataMember>
	Public Property LastPaymentReminder As Nullable(Of Date)

	''' <summary>
	''' Decimal keeps money values exact. An unset balance reads as 0, not as missing, unlike
	''' the nullable dates.
	''' </summary>
	<DataMember>
	Public Property OutstandingBalance As Decimal
	<DataMember>
	Public Property ScheduledPayments As Decimal
	<DataMember>
	Public Property LastInvoiceDate As Nullable(Of Date)
	<DataMember>
	Public Property LastPaymentDate As Nullable(Of Date)
	<DataMember>
	Public Property LastCardPaymentStatus As String

	<DataMember>
	Public Property ContactName As String
	<DataMember>
	Public Property Individual As Boolean
	<DataMember>
	Public Property ContactCategory As Integer
	<DataMember>
	Public Property Title As String
	<DataMember>
	Public Property FirstName As String
	<DataMember>
	Public Property LastName As String

	<DataMember>
	Public Property AddressLine1 As String
	<DataMember>
	Public Property AddressLine2 As String
	<DataMember>
	Public Property Town As String
	<DataMember>
	Public Property County As String
	<DataMember>
	Public Property PostCode As String

	<DataMember>
	Public Property Email As String
	<DataMember>
	Public Property FinanceEmail As String

	<DataMember>
	Public Property Mobile1 As String
	<DataMember>
	Public Property LandLine1 As String

	''' <summary>
	''' Nullable, so a debtor may have no linked ZendevioContactID.
	''' </summary>
	<DataMember>
	Public Property ZendevioContactID As Nullable(Of Guid)

	<DataMember>
	Public Property BlockAllCommunication As Boolean

    ''' <summary>
    ''' Archive carries no DataMember attribute, unlike the other properties here.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID has no setter and mirrors Debtor, so assigning Debtor is the only way to change the
    ''' key. An unset Debtor gives Guid.Empty.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
	    Get
		    Return Me.Debtor
	    End Get
    End Property
#End Region

End Class
