' Carries serializable audition analysis values on top of the shared BI query base model: text
' descriptions and codes, a date range, and integer delegate counts.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class BIQuery_AuditionPupilAnalysisModel
    Inherits BIQueryBaseModel

    <DataMember>
    Public Property AuditionDsc As String = ""

    <DataMember>
    Public Property AuditionCode As String = ""

    ''' <summary>
    ''' Initializers capture the current time when the instance is built, so unset dates give a
    ''' near-zero range rather than an empty value.
    ''' </summary>
    <DataMember>
    Public Property StartDate As DateTime = DateTime.Now


    <DataMember>
    Public Property EndDate As DateTime = DateTime.Now


    <DataMember>
    Public Property LedgerCodeDsc As String = ""

    <DataMember>
    Public Property LedgerCodeRef As String = ""

    ''' <summary>
    ''' Every count starts at zero.
    ''' </summary>
    <DataMember>
    Public Property NoOfDelegates As Integer = 0

    <DataMember>
    Public Property NoOfDelegatesCancelled As Integer = 0

    <DataMember>
    Public Property NoOfDelegatesTransferedToGroup As Integer = 0

    <DataMember>
    Public Property NoOfDelegatesModificationRequested As Integer = 0

    <DataMember>
    Public Property NoOfDelegatesCancelRequested As Integer = 0

    <DataMember>
    Public Property NoOfDelegatesTransferedToStudy As Integer = 0

End Class
