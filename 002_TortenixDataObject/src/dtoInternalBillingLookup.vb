' Represents one internal billing export row for lookup lists. Implementing IComparable lets
' arrays and lists of these rows sort by export date.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel

<Serializable(), Runtime.Serialization.DataContract()> Public Class dtoInternalBillingLookup
    Inherits DataObjectLookupRowBase
    Implements IComparable

    <Runtime.Serialization.DataMember()>
    Public Overrides Property ID As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property ExportDate As Date

    <Runtime.Serialization.DataMember()>
    Public Property Header As String

#Region " Sort Function "
    ''' <summary>
    ''' Orders rows by ExportDate, with earlier dates first. Another type in obj throws
    ''' InvalidCastException, and Nothing throws NullReferenceException.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        Return Me.ExportDate.CompareTo(CType(obj, dtoInternalBillingLookup).ExportDate)
    End Function
#End Region

End Class
