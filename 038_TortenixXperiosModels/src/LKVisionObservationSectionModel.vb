' Describes one section with a description, a Byte number, a parent VisionObservation key, an
' explanation and a colour string. ID returns the VisionObservationSection key to ILKRowBaseModel
' callers.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKVisionObservationSectionModel : Inherits BaseModel : Implements ILKRowBaseModel
    <DataMember>
    Public Property VisionObservationSection As Guid

    <DataMember>
    Public Property VisionObservationSectionDsc As String

    <DataMember>
    Public Property VisionObservationSectionNo As Byte

    <DataMember>
    Public Property VisionObservation As Guid

    <DataMember>
    Public Property SectionExplanation As String

    ''' <summary>
    ''' ColourHex is a plain String, and nothing here checks its format.
    ''' </summary>
    <DataMember>
    Public Property ColourHex As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionObservationSection
        End Get
    End Property
End Class
