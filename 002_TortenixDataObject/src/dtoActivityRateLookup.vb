' Describes one activity rate row for lookup lists as a serializable data contract.
' ActivityRateType holds a one-letter code, and ActivityRateTypeDsc turns that code into readable
' text each time it is read.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class dtoActivityRateLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase
    <DataMember()>
    Public Overrides Property ID As Guid?
    <DataMember()>
    <DisplayName("Activity Rate Description")>
    Public Property ActivityRateDsc As String

    <DataMember()>
    <DisplayName("Activity Rate Type")>
    Public Property ActivityRateType As String

    <DataMember()>
    <DisplayName("Lesson Type")>
    Public Property LessonType As String

    <DataMember()>
    Public Property PupilDuration As Int16

    <DataMember()>
    Public Property CreditBased As Boolean

    <DataMember()>
    Public Property LedgerCodeID As Guid

    <DataMember()>
    Public Property Archive As Boolean

    ''' <summary>
    ''' Has no DataMember attribute and no setter, so it is left out of the data contract. A
    ''' receiver rebuilds it from ActivityRateType.
    ''' </summary>
    <DisplayName("Activity Rate Type Dsc")>
    Public ReadOnly Property ActivityRateTypeDsc As String
        Get
            ' Maps the code to its label; for example, "P" gives "Lesson Charge per Pupil". Any
            ' other code, including Nothing, falls through to an empty string.
            Select Case ActivityRateType
                Case "T"
                    Return "School Lessons Charged by Time"
                Case "P"
                    Return "Lesson Charge per Pupil"
                Case "G"
                    Return "Group Membership Fees"
                Case "H"
                    Return "Resource Hire Charges"
                Case "S"
                    Return "Subscription"
                Case "C"
                    Return "Coach Fee"
            End Select
            Return ""
        End Get
    End Property
End Class
