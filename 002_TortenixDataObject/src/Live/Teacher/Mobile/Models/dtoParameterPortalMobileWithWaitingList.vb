' Repeats the two flags of dtoParameterPortalMobile and adds a waiting-list flag; the classes
' share no base type, so each must be edited separately.
Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
<DataContract()>
Public Class dtoParameterPortalMobileWithWaitingList
    <DataMember()>
    Public Property CanAddPupils As Boolean

    <DataMember()>
    Public Property CanChangeSessionDuration As Boolean

    <DataMember()>
    Public Property CanAddPupilsFromWaitingList As Boolean
End Class
End Namespace
