' Holds one journal entry's values as a BaseModel and satisfies ILKRowBaseModel by returning
' TransID as ID and storing Archive directly.
Imports Tortenix.Core

Public Class LKDLJournalModel : Inherits BaseModel : Implements ILKRowBaseModel
    Public Property TransID As Guid
    Public Property TransDate As Date
    Public Property TransNo As Integer
    ''' <summary>
    ''' Boolean, so it is False until set.
    ''' </summary>
    Public Property RequiresFinanceSync As Boolean
    Public Property TransValue As Decimal
    Public Property Narrative As String
    Public Property Debtor As Guid
    Public Property InvoiceTransID As Guid
    Public Property CreatedBy As Guid
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Has no setter: ID always mirrors whatever TransID currently holds.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TransID
        End Get
    End Property
End Class
