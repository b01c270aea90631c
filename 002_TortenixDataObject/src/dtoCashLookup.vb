' Describes one cash lookup row; only the DataMember-marked ID, name and archive flag travel in
' the serialized contract.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable()>
<DataContract()>
Public Class dtoCashLookup
    Inherits DataObjectLookupRowBase

#Region "Constructor"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"

    <DataMember()>
    Overrides Property [ID] As Guid?

    <DataMember()>
    Property [CashName] As String

    <DataMember()>
    Property [Archive] As Boolean

#End Region

End Class
