' Links an event extra to an event delegate as a serializable row keyed by EventDelegateExtra,
' carrying its cost, VAT code and notes.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKEventDelegateExtraModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property EventDelegateExtra As Guid

    <DataMember>
    Public Property EventExtra As Guid

    <DataMember>
    Public Property EventDelegate As Guid

    ''' <summary>
    ''' Cost is a Decimal, so amounts keep exact decimal fractions and avoid binary rounding.
    ''' </summary>
    <DataMember>
    Public Property Cost As Decimal

    <DataMember>
    Public Property VATCode As Guid

    <DataMember>
    Public Property Notes As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return EventDelegateExtra
        End Get
    End Property

End Class
