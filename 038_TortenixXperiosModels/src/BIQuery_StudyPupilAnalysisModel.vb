' Holds one study's department, description, code and date range plus nullable per-status
' integers, marked for data-contract serialization on top of the shared BI query base model.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core

Public Class BIQuery_StudyPupilAnalysisModel
    Inherits BIQueryBaseModel

#Region "Properties"
    <DataMember()>
    Public Property DepartmentDsc As String = ""
    <DataMember()>
    Public Property StudyDsc As String = ""
    <DataMember()>
    Public Property StudyCode As String = ""
    <DataMember()>
    Public Property StartDate As DateTime = DateTime.Now
    <DataMember()>
    Public Property EndDate As DateTime = DateTime.Now

    ''' <summary>
    ''' Nullable, so an unset status value stays Nothing rather than reading as zero.
    ''' </summary>
    <DataMember()>
    Public Property Active As Integer?

    <DataMember()>
    Public Property Cancelled As Integer?

    <DataMember()>
    Public Property Evaluating As Integer?

    <DataMember()>
    Public Property ModRequest As Integer?

    <DataMember()>
    Public Property Pending As Integer?

    <DataMember()>
    Public Property CancelRequest As Integer?

#End Region

End Class
