Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' One applicant to an audition (tblAuditionApplicant), as the AuditionApplicant proxy reads it
''' and AuditionApplicantViewModel edits it. The items the applicant chose are held in
''' AuditionApplicantItemModels and should be created through AddAuditionApplicantItem.
''' </summary>
Public Class AuditionApplicantModel : Inherits ListBaseModel

    <DataMember()>
    Public Property AuditionApplicant As Guid = Guid.NewGuid
    <DataMember()>
    Public Property Audition As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property PupilID As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property Debtor As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property Booker As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property InvoiceTransID As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property Status As String = ""
    <DataMember()>
    Public Property Experience As String = ""
    <DataMember()>
    Public Property Experience_Read As Boolean = False
    <DataMember()>
    Public Property Experience_Reading As Boolean = False
    <DataMember()>
    Public Property Reason As String = ""
    <DataMember()>
    Public Property Reason_Read As Boolean = False
    <DataMember()>
    Public Property Reason_Reading As Boolean = False
    <DataMember()>
    Public Property ApplicationDateTime As Date = Date.Now
    <DataMember()>
    Public Property ApplicationRef As String = ""
    <DataMember()>
    Public Property Fee As Decimal = 0
    <DataMember()>
    Public Property DiscountCodeID As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property DiscountCodeAmt As Decimal = 0
    <DataMember()>
    Public Property Bursary1 As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property Bursary2 As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property Bursary1Amt As Decimal = 0
    <DataMember()>
    Public Property Bursary2Amt As Decimal = 0
    <DataMember()>
    Public Property VATCode As Guid = Guid.Empty
    <DataMember()>
    Public Property VATRate As Single = 0
    <DataMember()>
    Public Property GoodsValue As Decimal = 0
    <DataMember()>
    Public Property VATValue As Decimal = 0
    <DataMember()>
    Public Property InterestSource As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property AdditionalInformationForm As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property AdditionalInformationXML As String = ""
    ''' <summary>
    ''' The _Modified, _Read and _Reading flags are data members too, so their state travels with
    ''' the record alongside the XML.
    ''' </summary>
    <DataMember()>
    Public Property AdditionalInformationXML_Modified As Boolean = False
    <DataMember()>
    Public Property AdditionalInformationXML_Read As Boolean = False
    <DataMember()>
    Public Property AdditionalInformationXML_Reading As Boolean = False
    <DataMember()>
    Public Property AuditionResultXML As String = ""
    <DataMember()>
    Public Property AuditionResultXML_Modified As Boolean = False
    <DataMember()>
    Public Property AuditionResultXML_Read As Boolean = False
    <DataMember()>
    Public Property AuditionResultXML_Reading As Boolean = False
    <DataMember()>
    Public Property LeaveRequestDate As Nullable(Of Date) = Nothing
    <DataMember()>
    Public Property LeaveRequestInfo As String = ""
    <DataMember()>
    Public Property LeaveReason As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property LeaveReasonInfo As String = ""
    <DataMember()>
    Public Property FinishDate As Nullable(Of Date) = Nothing
    <DataMember()>
    Public Property ChangeRequestDate As Nullable(Of Date) = Nothing
    <DataMember()>
    Public Property ChangeRequestInfo As String = ""
    <DataMember()>
    Public Property Tags As String = ""
    ''' <summary>
    ''' The applicant's first and second study as the application form asks for them.
    ''' </summary>
    <DataMember()>
    Public Property Study1_ExamDate As Nullable(Of Date) = Nothing
    <DataMember()>
    Public Property Study1_Months As Integer = 0
    <DataMember()>
    Public Property Study1_ExamGrade As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property Study1_EstimatedCurrentGrade As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property Study1_CurrentTeacherName As String = ""
    <DataMember()>
    Public Property Study1_CurrentlyLearningAt As String = ""
    <DataMember()>
    Public Property Study2_Months As Integer = 0
    <DataMember()>
    Public Property Study2_ExamGrade As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property Study2_EstimatedCurrentGrade As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property Study2_CurrentTeacherName As String = ""
    <DataMember()>
    Public Property Study2_CurrentlyLearningAt As String = ""
    <DataMember()>
    Public Property AuditionApplicantItemModels As List(Of AuditionApplicantItemModel) = New List(Of AuditionApplicantItemModel)

    ''' <summary>
    ''' Adds an item linked to this applicant to AuditionApplicantItemModels.
    ''' </summary>
    Public Function AddAuditionApplicantItem() As AuditionApplicantItemModel
        Dim NewAuditionApplicantItem As New AuditionApplicantItemModel
        NewAuditionApplicantItem.AuditionApplicant = AuditionApplicant
        AuditionApplicantItemModels.Add(NewAuditionApplicantItem)
        Return NewAuditionApplicantItem
    End Function

End Class
