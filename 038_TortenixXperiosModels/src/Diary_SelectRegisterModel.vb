' Holds one register row for a diary list: an activity plan year key, a starting session number,
' up to twenty session dates and the applicants attached to the row. Every value is a DataMember
' property, and the class builds on ListBaseModel. The applicant list is the only nested
' collection; every other member is a nullable scalar that starts as Nothing.
Imports System.Runtime.Serialization

Public Class Diary_SelectRegisterModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember()>
    Public Property ActivityPlanYear As Guid? = Nothing

    ''' <summary>
    ''' Session1 to Session20 are twenty fixed slots rather than a collection, so a row holds at
    ''' most twenty dates, and unused slots stay Nothing.
    ''' </summary>
    <DataMember()>
    Public Property FirstSessionNo As Integer? = Nothing
    <DataMember()>
    Public Property Session1 As Date? = Nothing
    <DataMember()>
    Public Property Session2 As Date? = Nothing
    <DataMember()>
    Public Property Session3 As Date? = Nothing
    <DataMember()>
    Public Property Session4 As Date? = Nothing
    <DataMember()>
    Public Property Session5 As Date? = Nothing
    <DataMember()>
    Public Property Session6 As Date? = Nothing
    <DataMember()>
    Public Property Session7 As Date? = Nothing
    <DataMember()>
    Public Property Session8 As Date? = Nothing
    <DataMember()>
    Public Property Session9 As Date? = Nothing
    <DataMember()>
    Public Property Session10 As Date? = Nothing
    <DataMember()>
    Public Property Session11 As Date? = Nothing
    <DataMember()>
    Public Property Session12 As Date? = Nothing
    <DataMember()>
    Public Property Session13 As Date? = Nothing
    <DataMember()>
    Public Property Session14 As Date? = Nothing
    <DataMember()>
    Public Property Session15 As Date? = Nothing
    <DataMember()>
    Public Property Session16 As Date? = Nothing
    <DataMember()>
    Public Property Session17 As Date? = Nothing
    <DataMember()>
    Public Property Session18 As Date? = Nothing
    <DataMember()>
    Public Property Session19 As Date? = Nothing
    <DataMember()>
    Public Property Session20 As Date? = Nothing

    ''' <summary>
    ''' Created with New, so a freshly constructed row has an empty list that callers can add
    ''' applicants to directly, without a null check.
    ''' </summary>
    <DataMember()>
    Public Property Diary_SelectRegister_TuitionApplicantModelList As New List(Of Diary_SelectRegister_TuitionApplicantModel)

End Class
