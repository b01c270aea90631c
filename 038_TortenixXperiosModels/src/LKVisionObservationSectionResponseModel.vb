' Stores one section response for a VisionAssignmentItem, with Target and CPD text. ID returns the
' VisionObservationSectionResponse key to ILKRowBaseModel callers.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKVisionObservationSectionResponseModel : Inherits BaseModel : Implements ILKRowBaseModel
    <DataMember>
    Public Property VisionObservationSectionResponse As Guid

    <DataMember>
    Public Property VisionAssignmentItem As Guid

    <DataMember>
    Public Property VisionObservationSection As Guid

    <DataMember>
    Public Property Target As String

    <DataMember>
    Public Property CPD As String

    ''' <summary>
    ''' Archive is the only property in this class without a DataMember attribute.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionObservationSectionResponse
        End Get
    End Property
End Class
