Imports Tortenix.Core

''' <summary>
''' Lookup row of VisionAssignment as the data proxy's local table holds it; the field names match
''' syncVisionAssignmentModel.
''' </summary>
Public Class LKVisionAssignmentModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property VisionAssignment As Guid

    Public Property VisionPeriod As Guid

    Public Property VisionWorkflow As Guid

    Public Property TeacherID As Guid

    Public Property Partner As Guid?

    Public Property PartnerRequested As DateTime?

    Public Property PartnerResponseDate As DateTime?

    Public Property PartnerResponse As Byte?

    Public Property PartnerResponseNote As String

    Public Property Moderator As Guid?

    Public Property ModeratorRequested As DateTime?

    Public Property ModeratorResponseDate As DateTime?

    Public Property ModeratorResponse As Byte

    Public Property ModeratorResponseNote As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionAssignment
        End Get
    End Property

End Class
