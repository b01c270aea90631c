' Describes one credit reason lookup row; DisplayName gives bound views the caption for the
' description, and the archive flag is serialized alongside it.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable()>
<DataContract()>
Public Class dtoCreditReasonLookup
    Inherits DataObjectLookupRowBase

#Region "Constructor"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"

    <DataMember()>
    Overrides Property [ID] As Guid?

    <DataMember()>
    <DisplayName("Credit Reason")>
    Property [CreditReasonDsc] As String

    <DataMember()>
    Property [Archive] As Boolean

#End Region

End Class
