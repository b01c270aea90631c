' Holds one tuition activity rate row for lookup lists as a serializable data contract, with a
' nullable key, a description and an archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class dtoActivityRateByTuitionLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase
    <DataMember()>
    Public Overrides Property ID As Guid?
    <DataMember()>
    <DisplayName("Activity Rate Description")>
    Public Property ActivityRateDsc As String


    <DataMember()>
    Public Property Archive As Boolean

End Class
