' Defines the row shape for a study pupil list summary, built on BIQueryBaseModel, with every
' column exposed as a property marked DataMember. String columns start as empty strings, so an
' unset text field reads as "" rather than Nothing.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class BIQuery_StudyPupilListSummaryModel
    Inherits BIQueryBaseModel

#Region "Columns"

    <DataMember>
    Public Property StudyDsc As String = ""

    <DataMember>
    Public Property StudyCode As String = ""

    ''' <summary>
    ''' Defaults to the clock time when the row object is created, so a row whose end date is never
    ''' assigned shows that creation time rather than a missing value.
    ''' </summary>
    <DataMember>
    Public Property EndDate As Date = Date.Now

    <DataMember>
    Public Property FirstName As String = ""

    <DataMember>
    Public Property LastName As String = ""

    ''' <summary>
    ''' Nullable, unlike EndDate, so an unknown date of birth stays Nothing instead of taking a
    ''' default date.
    ''' </summary>
    <DataMember>
    Public Property DOB As Date? = Nothing

    <DataMember>
    Public Property AddressLine1 As String = ""

    <DataMember>
    Public Property AddressLine2 As String = ""

    <DataMember>
    Public Property Town As String = ""

    <DataMember>
    Public Property County As String = ""

    <DataMember>
    Public Property PostCode As String = ""

    <DataMember>
    Public Property Email As String = ""

    <DataMember>
    Public Property DebtorTitle As String = ""

    <DataMember>
    Public Property DebtorFirstName As String = ""

    <DataMember>
    Public Property DebtorLastName As String = ""

    <DataMember>
    Public Property DebtorEmail As String = ""

#End Region

End Class
