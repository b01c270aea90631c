' Describes one contact classification lookup row; its ID, description and archive flag are the
' serialized members, and none has a DisplayName, so views show property names.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable()>
<DataContract()>
Public Class dtoContactClassificationLookup
    Inherits DataObjectLookupRowBase

#Region "Constructor"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"

    <DataMember()>
    Overrides Property [ID] As Guid?

    <DataMember()>
    Property [ContactClassificationDsc] As String

    <DataMember()>
    Property [Archive] As Boolean

#End Region

End Class
