' Holds one subject lookup row with ID, description and two flags, archive and online
' availability, all written by a DataContractSerializer.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoSubjectLookup
    Inherits Manager.DataObject.DataObjectLookupRowBase

    <DataMember>
    Public Overrides Property ID As Nullable(Of Guid)
    <DataMember, DisplayName("Subject Description")>
    Public Property SubjectDsc As String
    <DataMember>
    Public Property Archive As Boolean
    ''' <summary>
    ''' Being a Boolean, it reads False until set, as Archive does.
    ''' </summary>
    <DataMember>
    Public Property AvailableOnLine As Boolean

End Class
