''' <summary>
''' Enrolment row that carries display text for an activity plan, pupil, venue, rate and cost, plus
''' a group flag, as data-contract members on a shared row base class. Cost is a string, so no
''' arithmetic is done on it here.
''' </summary>
<Runtime.Serialization.DataContract()> _
Public Class dtoEnrolmentItem
    Inherits Manager.DataObject.DataObjectRowBase

    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivityPlanDsc As String

    <System.Runtime.Serialization.DataMember()> _
     Public Property PupilName As String

    <System.Runtime.Serialization.DataMember()> _
    Public Property VenueName As String

    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivityRateDsc As String

    <System.Runtime.Serialization.DataMember()> _
        Public Property Cost As String

    <System.Runtime.Serialization.DataMember()> _
        Public Property isGroup As Boolean

End Class
