' Carries the same disability fields as LKDisabilityModel, each marked DataMember, but implements
' no ILKRowBaseModel and has no ID property.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncDisabilityModel
    Inherits BaseModel

    <DataMember>
    Public Property Disability As Guid
    <DataMember>
    Public Property DisabilityDsc As String
    <DataMember>
    Public Property RequiresAdditionalNotes As Boolean
    <DataMember>
    Public Property Archive As Boolean

End Class
