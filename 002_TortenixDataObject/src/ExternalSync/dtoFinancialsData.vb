' Defines data contracts for exchanging financial records through external sync: credits with
' their lines, and debtors in full or minimal form. A dtoCredit holds its dtoDebtor and a list of
' dtoCreditLine, each of which may hold a dtoPupil, so serializing a credit carries that whole
' graph. Only DataMember properties are serialized.
Imports System.Runtime.Serialization

Namespace ExternalSync

    ''' <summary>
    ''' No constructor creates dtoCreditLineList, so it stays Nothing until the caller assigns a
    ''' list.
    ''' </summary>
    <DataContract()>
    Public Class dtoCredit
        <DataMember()> Public Property TransId As Guid
        <DataMember()> Public Property CreditNo As Integer
        <DataMember()> Public Property dtoDebtor As dtoDebtor
        <DataMember()> Public Property InvoiceNo As Integer
        <DataMember()> Public Property CreditHeading As String
        <DataMember()> Public Property TransDate As DateTime
        <DataMember()> Public Property dtoCreditLineList As List(Of dtoCreditLine)

    End Class
    ''' <summary>
    ''' LineValue is Decimal, which keeps money amounts free of binary rounding; AccountType and
    ''' SourceType are narrow numeric codes.
    ''' </summary>
    <DataContract()>
    Public Class dtoCreditLine
        <DataMember()> Public Property TransId As Guid
        <DataMember()> Public Property TransLineNo As Integer
        <DataMember()> Public Property AccountType As Short
        <DataMember()> Public Property AccountNo As Guid
        <DataMember()> Public Property Narrative As String
        <DataMember()> Public Property LineValue As Decimal
        <DataMember()> Public Property SourceType As Byte
        <DataMember()> Public Property SourceID As Guid
        <DataMember()> Public Property LedgerCodeID As Guid
        <DataMember()> Public Property dtoPupil As dtoPupil

    End Class


#Region "Debtor Data Object"

    <DataContract()>
    Public Class dtoDebtor
        ''' <summary>
        ''' The values of Classification: 1 a school's account, 3 an individual payer (an immediate
        ''' family), 4 an organisation.
        ''' </summary>
        Public Enum eClassificationType
            School = 1
            Immediate_Family = 3
            Organisation = 4
        End Enum

        <DataMember()> Public Property Debtor As Guid
        <DataMember()> Public Property AccountNo As String
        <DataMember()> Public Property ContactName As String
        <DataMember()> Public Property Title As String
        <DataMember()> Public Property FirstName As String
        <DataMember()> Public Property MiddleName As String
        <DataMember()> Public Property LastName As String
        <DataMember()> Public Property AddressLine1 As String
        <DataMember()> Public Property AddressLine2 As String
        <DataMember()> Public Property County As String
        <DataMember()> Public Property Town As String
        <DataMember()> Public Property PostCode As String
        <DataMember()> Public Property Country As String
        <DataMember()> Public Property Email As String
        <DataMember()> Public Property FaxNo As String
        <DataMember()> Public Property LandLine1 As String
        <DataMember()> Public Property LandLine2 As String
        <DataMember()> Public Property Mobile1 As String
        <DataMember()> Public Property SchoolDFESNo As String
        <DataMember()> Public Property SchoolFinancialCode As String
        ''' <summary>
        ''' Classification is a plain Integer, not eClassificationType, so values other than 1, 3
        ''' and 4 are accepted unchanged; only 3 alters DebtorName.
        ''' </summary>
        <DataMember()> Public Property Classification As Integer
        <DataMember()> Public Property DebtAllowance As Integer
        <DataMember()> Public Property DDAccountNo As String
        <DataMember()> Public Property DDSortCode As String
        <DataMember()> Public Property DDAccountName As String
        <DataMember()> Public Property DDEnabled As Boolean
        <DataMember()> Public Property LastExportDate As DateTime?
        <DataMember()> Public Property IsArchived As Boolean

        ''' <summary>
        ''' Rebuilt on each read, not serialized. Classification 3 with Title Dr, FirstName Ann and
        ''' LastName Cole gives "Dr Ann Cole"; a missing Title leaves a leading space. Other
        ''' classifications return ContactName.
        ''' </summary>
        Public ReadOnly Property DebtorName As String
            Get
                If Me.Classification = 3 Then
                    Return String.Format("{0} {1} {2}", Me.Title, Me.FirstName, Me.LastName)
                Else
                    Return Me.ContactName
                End If
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Carries only a debtor's key and account number, without contact or bank details.
    ''' </summary>
    <DataContract()>
    Public Class dtoDebtorSimple
        <DataMember()> Public Property Debtor As Guid
        <DataMember()> Public Property AccountNo As String

    End Class

#End Region

End Namespace
