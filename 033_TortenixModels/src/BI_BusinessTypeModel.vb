' Holds one business type as a key and description pair; a new instance gets a fresh Guid and an
' empty description.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class BI_BusinessTypeModel
    Inherits ListBaseModel

    <DataMember()>
    Public Property BusinessType As Guid

    <DataMember()>
    Public Property BusinessTypeDsc As String

    Public Sub New()
        BusinessType = Guid.NewGuid
        BusinessTypeDsc = ""
    End Sub

End Class
