Imports Tortenix.Xperios.Core

''' <summary>
''' One row per applicant placed in one audition time slot.
''' </summary>
Public Class LKAuditionApplicantTimeSlotModel : Inherits BaseModel : Implements ILKRowBaseModel

    Public Sub New()
        'default parameterless constructor for deserialisation
    End Sub

    'this NEEDS to be implemented with the individual ID field for the row when the interface Is implemented.
Public Overloads ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' Returns the link row key, not AuditionTimeSlot or AuditionApplicant. Unset, it is
            ' Guid.Empty.
            Return AuditionApplicantTimeSlot
        End Get
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionApplicantTimeSlot As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionTimeSlot As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionApplicant As Guid
    ''' <summary>
    ''' Not marked DataMember, so it is not part of any data contract.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
End Class
