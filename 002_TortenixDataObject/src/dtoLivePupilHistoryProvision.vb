' Provision lookup row within a pupil's tuition history, pairing the inherited nullable Guid ID
' with a description.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<DataContract()>
Public Class dtoLivePupilHistoryProvision
    Inherits DataObjectLookupRowBase

#Region "DTO Properties"
    <DataMember()> Public Overrides Property ID As Guid?
    <DataMember()> Public Property ProvisionDsc As String
#End Region

End Class
