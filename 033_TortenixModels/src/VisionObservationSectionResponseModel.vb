' Holds the outcome of one section for one vision assignment item, with free-text Target and CPD
' fields; category responses refer back to it.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class VisionObservationSectionResponseModel
    Inherits ListBaseModel

    <DataMember> Public Property VisionObservationSectionResponse As Guid
    ''' <summary>
    ''' Guid.Empty until the response is linked to an assignment item.
    ''' </summary>
    <DataMember> Public Property VisionAssignmentItem As Guid
    <DataMember> Public Property VisionObservationSection As Guid
    <DataMember> Public Property Target As String
    <DataMember> Public Property CPD As String

    Sub New()
        VisionObservationSectionResponse = Guid.NewGuid
        VisionAssignmentItem = Guid.Empty
        VisionObservationSection = Guid.Empty
        Target = ""
        CPD = ""
    End Sub

End Class
