' Holds one Ofsted grade row for lookup lists as a serializable data contract. It has the
' overriding nullable key, a grade description labelled through DisplayName, and an archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class dtoOfstedGradeLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase
    ''' <summary>
    ''' OfstedGrade Primary key
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?
    <DataMember()>
    <DisplayName("Ofsted Grade Description")>
    Public Property OfstedGradeDsc As String

    ''' <summary>
    ''' Archive
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean

End Class
