' Holds one debtor row as flat properties covering the account, debt allowance, direct debit, gift
' aid, contact and address details and communication flags. The row is reached through
' ILKRowBaseModel, which takes its key from Debtor and its Archive flag from this class's own
' Archive property.
Imports Tortenix.Core
#Region "Lookup Tables"

Public Class LKDebtorModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property Debtor As Guid
    Public Property AccountNo As String
    Public Property DebtorStatus As String
    Public Property DebtAllowance As Boolean
    ''' <summary>
    ''' Nullable, so Nothing stands for no allowance date, whatever the DebtAllowance flag holds.
    ''' </summary>
    Public Property DebtAllowanceDate As Date?
    Public Property DebtAllowanceNotes As String
    Public Property DDSortCode As String
    Public Property DDAccountNo As String
    Public Property DDAccountName As String
    ''' <summary>
    ''' Not nullable, so a row with no direct debit amount reads 0.
    ''' </summary>
    Public Property DDAmount As Decimal
    Public Property DDRef As String
    Public Property DDStartDate As Date?
    Public Property GiftAidAgreementDate As Date?
    Public Property ContactName As String
    Public Property Individual As Boolean
    Public Property ContactCategory As Integer
    Public Property Title As String
    Public Property FirstName As String
    Public Property LastName As String
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property Town As String
    Public Property County As String
    Public Property PostCode As String
    Public Property Email As String
    Public Property Mobile1 As String
    Public Property LandLine1 As String
    ''' <summary>
    ''' Nullable, unlike Debtor, so a debtor can exist with no linked contact ID.
    ''' </summary>
    Public Property ZendevioContactID As Guid?
    Public Property BlockAllCommunication As Boolean
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


    ''' <summary>
    ''' Has no storage of its own and reads Debtor on every call, so ID and Debtor can never differ.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Debtor
        End Get
    End Property
End Class
#End Region
