' Describes one coach route lookup row with a description and an archive flag, exposed to
' serialization through DataMember and to bound views through DisplayName.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable()>
<DataContract()>
Public Class dtoCoachRouteLookup
    Inherits DataObjectLookupRowBase

#Region "Constructor"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"

    <DataMember()>
    Overrides Property [ID] As Guid?

    <DataMember()>
    <DisplayName("Coach Route Description")>
    Property [CoachRouteDsc] As String

    <DataMember()>
    Property [Archive] As Boolean

#End Region

End Class
