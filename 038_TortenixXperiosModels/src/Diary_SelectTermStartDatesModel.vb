' Holds one term's date range together with session counts and start dates for terms one to six,
' all serialized as flat numbered properties.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_SelectTermStartDatesModel
    Inherits ListBaseModel

#Region "Properties"
    <DataMember>
    Public Property ActivityPlanYear As Guid? = Nothing

    ''' <summary>
    ''' Assigning Nothing to a non-nullable Guid gives Guid.Empty, unlike the nullable
    ''' ActivityPlanYear above, which stays without a value.
    ''' </summary>
    <DataMember>
    Public Property AcademicYearTerm As Guid = Nothing

    <DataMember>
    Public Property AcademicYearTermDsc As String = ""

    <DataMember>
    Public Property TermNo As Integer? = Nothing

    ''' <summary>
    ''' DateTime.Now is read when each instance is built, so both dates default to that creation
    ''' moment in local time.
    ''' </summary>
    <DataMember>
    Public Property FromDate As DateTime = DateTime.Now

    <DataMember>
    Public Property ToDate As DateTime = DateTime.Now

    ''' <summary>
    ''' Nothing on an Integer means 0, so an unset session count cannot be told apart from zero
    ''' sessions.
    ''' </summary>
    <DataMember>
    Public Property Term1Sessions As Integer = Nothing

    <DataMember>
    Public Property Term2Sessions As Integer = Nothing

    <DataMember>
    Public Property Term3Sessions As Integer = Nothing

    <DataMember>
    Public Property Term4Sessions As Integer = Nothing

    <DataMember>
    Public Property Term5Sessions As Integer = Nothing

    <DataMember>
    Public Property Term6Sessions As Integer = Nothing

    <DataMember>
    Public Property Term1StartDate As DateTime? = Nothing

    <DataMember>
    Public Property Term2StartDate As DateTime? = Nothing

    <DataMember>
    Public Property Term3StartDate As DateTime? = Nothing

    <DataMember>
    Public Property Term4StartDate As DateTime? = Nothing

    <DataMember>
    Public Property Term5StartDate As DateTime? = Nothing

    <DataMember>
    Public Property Term6StartDate As DateTime? = Nothing

    <DataMember>
    Public Property TermStarted As Integer? = Nothing

#End Region

End Class
