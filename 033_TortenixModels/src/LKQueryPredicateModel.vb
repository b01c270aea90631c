Imports Tortenix.Core

''' <summary>
''' Lookup row of QueryPredicate as the data proxy's local table holds it; the field names match
''' syncQueryPredicateModel.
''' </summary>
Public Class LKQueryPredicateModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property QueryPredicateID As Guid

    Public Property QueryPredicateDsc As String

    Public Property QueryPredicate As String

    Public Property QueryID As Guid

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return QueryPredicateID
        End Get
    End Property

End Class
