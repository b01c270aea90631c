' Describes one item in a prospectus, pointing back to its prospectus by Guid, with optional form
' and teacher links left Nothing when unset.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class ProspectusItemModel
    Inherits ListBaseModel

    <DataMember()> Public Property ProspectusItem As Guid = Guid.NewGuid
    ''' <summary>
    ''' Empty until set; ProspectusModel.AddProspectusItem fills it from the parent's key.
    ''' </summary>
    <DataMember()> Public Property Prospectus As Guid = Guid.Empty
    <DataMember()> Public Property StartDateOption As Byte = 0
    <DataMember()> Public Property HireAvailable As Boolean = False
    <DataMember()> Public Property AdditionalInformationForm As Guid? = Nothing
    <DataMember()> Public Property InstrumentInformationForm As Guid? = Nothing
    <DataMember()> Public Property RequestCurrentLevel As Boolean = False
    <DataMember()> Public Property TeacherID As Guid? = Nothing
    <DataMember()> Public Property Archive As Boolean = False

End Class
