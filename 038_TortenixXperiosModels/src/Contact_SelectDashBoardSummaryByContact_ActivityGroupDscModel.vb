' Carries one row of a contact's dashboard summary grouped by activity group: identifiers,
' descriptive text, age bounds, six term flags with matching term descriptions, and scheduling
' values. Each property is marked as a data member for serialization. The class holds no logic;
' its constructor only sets a starting value for every property.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Contact_SelectDashBoardSummaryByContact_ActivityGroupDscModel
    Inherits BaseModel

    <DataMember()>
    Public Property ContactID As Guid?

    <DataMember()>
    Public Property ActivityGroupDsc As String

    <DataMember()>
    Public Property ActivityGroup As Guid?

    <DataMember()>
    Public Property Title As String

    <DataMember()>
    Public Property DescriptionDetail As String

    <DataMember()>
    Public Property ProspectusItem As Guid

    ''' <summary>
    ''' Byte, so ages are whole numbers from 0 to 255; AgeFrom and AgeTo are separate values and
    ''' nothing here keeps AgeFrom at or below AgeTo.
    ''' </summary>
    <DataMember()>
    Public Property AgeFrom As Byte

    <DataMember()>
    Public Property AgeTo As Byte

    <DataMember()>
    Public Property TeacherID As Guid?

    <DataMember()>
    Public Property Frequency As Byte

    <DataMember()>
    Public Property AcademicYear As Guid

    ''' <summary>
    ''' First of six term flags; each TermRequiredN pairs by number with TermDscN further down, so
    ''' adding another term means adding both a flag and a description.
    ''' </summary>
    <DataMember()>
    Public Property TermRequired1 As Boolean

    <DataMember()>
    Public Property TermRequired2 As Boolean

    <DataMember()>
    Public Property TermRequired3 As Boolean

    <DataMember()>
    Public Property TermRequired4 As Boolean

    <DataMember()>
    Public Property TermRequired5 As Boolean

    <DataMember()>
    Public Property TermRequired6 As Boolean

    <DataMember()>
    Public Property TermDsc1 As String

    <DataMember()>
    Public Property TermDsc2 As String

    <DataMember()>
    Public Property TermDsc3 As String

    <DataMember()>
    Public Property TermDsc4 As String

    <DataMember()>
    Public Property TermDsc5 As String

    <DataMember()>
    Public Property TermDsc6 As String

    <DataMember()>
    Public Property FromDate As DateTime?

    <DataMember()>
    Public Property Quantity As Integer

    <DataMember()>
    Public Property Duration As Integer

    <DataMember()>
    Public Property ServiceRequest As Guid

    <DataMember()>
    Public Property Prospectus As Guid?

    <DataMember()>
    Public Property ProspectusDsc As String

    <DataMember()>
    Public Property StartDateOption As Byte

    <DataMember()>
    Public Property ActivityDsc As String

    <DataMember()>
    Public Property Activity As Guid

    <DataMember()>
    Public Property ServiceType As Guid

    <DataMember()>
    Public Property ContactName As String

    ''' <summary>
    ''' Non-nullable Guid properties start at Guid.Empty and the Guid? ones start without a value,
    ''' so testing for an unset identifier differs: HasValue for the nullable ones, comparison with
    ''' Guid.Empty for the rest.
    ''' </summary>
    Public Sub New()

        ContactID = Nothing
        ActivityGroupDsc = Nothing
        ActivityGroup = Nothing
        ' Title, ActivityDsc and ContactName start as empty strings, while the other strings start
        ' as Nothing, so a fresh instance gives "" for these three but Nothing for the others.
        Title = ""
        DescriptionDetail = Nothing
        ProspectusItem = Guid.Empty
        AgeFrom = 0
        AgeTo = 0
        TeacherID = Nothing
        Frequency = 0
        AcademicYear = Guid.Empty
        ' Assigning Nothing to a non-nullable Boolean in Visual Basic yields its default, so all
        ' six term flags start as False.
        TermRequired1 = Nothing
        TermRequired2 = Nothing
        TermRequired3 = Nothing
        TermRequired4 = Nothing
        TermRequired5 = Nothing
        TermRequired6 = Nothing
        TermDsc1 = Nothing
        TermDsc2 = Nothing
        TermDsc3 = Nothing
        TermDsc4 = Nothing
        TermDsc5 = Nothing
        TermDsc6 = Nothing
        FromDate = Nothing
        Quantity = 0
        Duration = 0
        ServiceRequest = Guid.Empty
        Prospectus = Nothing
        ProspectusDsc = Nothing
        StartDateOption = 0
        ActivityDsc = ""
        Activity = Guid.Empty
        ServiceType = Guid.Empty
        ContactName = ""
    End Sub

End Class
