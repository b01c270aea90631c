' Holds one serializable record linking an applicant item to an audition item time slot, with its
' own identifier.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class AuditionApplicantItemTimeSlotModel
    Inherits ListBaseModel

    <DataMember>
    Public Property AuditionApplicantItemTimeSlot As Guid

    <DataMember>
    Public Property AuditionItemTimeSlot As Guid

    <DataMember>
    Public Property AuditionApplicantItem As Guid

    Public Sub New()

        ' Each new instance gets a fresh random identity, so records can be told apart before
        ' either link is set.
        AuditionApplicantItemTimeSlot = Guid.NewGuid

        ' Both links start as Guid.Empty; AddAuditionApplicantItemTimeSlot fills in only
        ' AuditionApplicantItem.
        AuditionItemTimeSlot = Guid.Empty

        AuditionApplicantItem = Guid.Empty

    End Sub

End Class
