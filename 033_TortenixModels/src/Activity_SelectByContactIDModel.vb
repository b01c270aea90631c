Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Newtonsoft.Json
Imports System.Runtime.Serialization

'=====================================================================================================================
''' <summary>
''' A model representing the return results for the Activity_SelectByContactID action/Proc.
''' </summary>
Public Class Activity_SelectByContactIDModel
    Inherits ListBaseModel

#Region "Properties"

    ''' <summary>
    ''' Data Column: This is a calculated value.
    ''' </summary>
    <DataMember()>
    Public Property ServiceTypeCategory As Integer

    <DataMember()>
    Public Property Booker As Guid?

    <DataMember()>
    Public Property Debtor As Guid?

    <DataMember()>
    Public Property ServiceType As Guid

    <DataMember()>
    Public Property ActivityID As Guid

    <DataMember()>
    Public Property ApplicationDateTime As Date?

    <DataMember()>
    Public Property ApplicationRef As String

    <DataMember()>
    Public Property ActivityStatus As String

    <DataMember()>
    Public Property LeaveReasonInfo As String

    <DataMember()>
    Public Property PupilFirstName As String

    <DataMember()>
    Public Property PupilLastName As String

    <DataMember()>
    Public Property PupilID As Guid

    <DataMember()>
    Public Property InvoiceTransID As Guid?

    <DataMember()>
    Public Property ActivityDsc As String

    <DataMember()>
    Public Property ParentStatus As String

    ''' <summary>
    ''' Data Column: Returned only if required by the @ReturnStartDate parameter being set to 1..
    ''' </summary>
    <DataMember()>
    Public Property StartDate As Date?

    ''' <summary>
    ''' These are Integer, so with Option Strict On a test needs an explicit comparison such as = 1
    ''' rather than use as a Boolean.
    ''' </summary>
    <DataMember()>
    Public Property ParentArchive As Integer

    <DataMember()>
    Public Property ApplicantsRequireApproval As Integer

#End Region

    ''' <summary>
    ''' Strings start as "" and Guids as Guid.Empty, so an unfilled row reads as empty instead of
    ''' Nothing.
    ''' </summary>
    Sub New()
        MyBase.New()
        ' The value comes from the proc; 0 is only the default before the row is filled.
        ServiceTypeCategory = 0 'This is a calculated value.
        ' Booker, Debtor and InvoiceTransID are nullable; Nothing means the row has no value.
        Booker = Nothing
        Debtor = Nothing
        ServiceType = Guid.Empty
        ActivityID = Guid.Empty
        ApplicationDateTime = Nothing
        ApplicationRef = ""
        ActivityStatus = ""
        LeaveReasonInfo = ""
        PupilFirstName = ""
        PupilLastName = ""
        PupilID = Guid.Empty
        InvoiceTransID = Nothing
        ActivityDsc = ""
        ParentStatus = ""
        ' Nothing here does not mean the activity has no start date; the column is only returned
        ' when @ReturnStartDate is 1.
        StartDate = Nothing 'Returned only if required by the @ReturnStartDate parameter being set to 1.
        ParentArchive = 0
        ApplicantsRequireApproval = 0
    End Sub

End Class
