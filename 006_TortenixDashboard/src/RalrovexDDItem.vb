' A plain data holder with no behaviour: it pairs a debtor's name parts and account number with
' the DD bank fields, an amount and an optional start date.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject.Enums
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.DataObject
Imports System.Runtime.CompilerServices
Imports Tortenix.DataObject.tvps
Imports Tortenix.Connector.ConnectorSharedData

Public Class RalrovexDDItem

    Public Property DebtorTitle As String
    Public Property DebtorFirstName As String
    Public Property DebtorLastName As String
    Public Property AccountNo As String
    Public Property DDRef As String
    Public Property DDSortCode As String
    Public Property DDAccountNo As String
    Public Property DDAccountName As String
    ''' <summary>
    ''' Decimal keeps the amount exact, with no binary rounding.
    ''' </summary>
    Public Property DDAmount As Decimal
    ''' <summary>
    ''' Nullable, so a row can carry no start date. Check HasValue before reading Value.
    ''' </summary>
    Public Property DDStartDate As Nullable(Of Date)


End Class
