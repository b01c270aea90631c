' Describes one inbound row of pupil activity data for import, with the pupil, parent, contact,
' activity and term-week columns as properties. Import attribute arguments mark columns as
' mandatory (outright, by shared group number, or depending on another column), restrict them to
' listed values, map Y/N text to Boolean, or flag them as internal. A private helper splits a list
' into fixed-size chunks.
Imports Tortenix.Xperios.Models.Inbound
Imports System.Collections.Concurrent
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Text

Partial Public Class PupilActivityWB
    Inherits ImportModelBase

    ''' <summary>
    ''' CentreName and SchoolDFENumber share MandatoryGroupNo 2, so they form one group rather than
    ''' each being mandatory alone.
    ''' </summary>
    <Import(MandatoryGroupNo:=2)>
    Public Property CentreName As String

    <Import(MandatoryGroupNo:=2)>
    Public Property SchoolDFENumber As String

    <Import(Mandatory:=True)>
    Public Property ActivityName As String

    <Import(Mandatory:=True)>
    Public Property Term1Weeks As Integer

    <Import(Mandatory:=True)>
    Public Property Term2Weeks As Integer

    <Import(Mandatory:=True)>
    Public Property Term3Weeks As Integer
    Public Property Term4Weeks As Integer
    Public Property Term5Weeks As Integer
    Public Property Term6Weeks As Integer
    Public Property TeacherNo As String

    <Import(Day:=True)>
    Public Property Day As String
    Public Property Time As Date
    Public Property Duration As Integer

    ''' <summary>
    ''' PupilNo and UPID share group number 3, separate from the centre group above.
    ''' </summary>
    <Import(MandatoryGroupNo:=3)>
    Public Property PupilNo As Integer

    <Import(MandatoryGroupNo:=3)>
    Public Property UPID As String

    <Import(Mandatory:=True)>
    Public Property FirstName As String

    <Import(Mandatory:=True)>
    Public Property LastName As String

    ''' <summary>
    ''' MustBeValues lists the only accepted Gender codes, separated by "|".
    ''' </summary>
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="M|F|T|R|U")>
    Public Property Gender As String

    ''' <summary>
    ''' MapValues pairs input text with Boolean results, so "Y" maps to True and "N" to False.
    ''' </summary>
    <Import(Mandatory:=False, MapValues:="Y=True|N=False")>
    Public Property FSM As Boolean
    Public Property SEN As String

    <Import(Mandatory:=False, MapValues:="Y=True|N=False")>
    Public Property Adult As Boolean
    Private m_DOB As Date?
    ''' <summary>
    ''' The setter stores the value before checking it, so an early date is still kept.
    ''' </summary>
    Public Property DOB As Date?
        Set(value As Date?)
            m_DOB = value
            ' The string literal is converted to a Date for the comparison. When value is Nothing,
            ' the nullable comparison gives Nothing, which If treats as False.
            If value < "01-Jan-1900" Then
                ' This pauses only when a debugger is attached. Otherwise nothing happens.
                If Debugger.IsAttached Then Stop
            End If
        End Set
        Get
            Return m_DOB
        End Get
    End Property

    <Import(Mandatory:=False, MapValues:="Y=True|N=False")>
    Public Property Mature As Boolean
    Public Property DietaryNeeds As String
    Public Property MedicalNotes As String
    Public Property AccountNo As String
    Public Property Relationship As String
    Public Property ParentTitle As String

    ''' <summary>
    ''' Mandatory only when the Adult column holds "N", the same column that maps to the Adult
    ''' Boolean.
    ''' </summary>
    <Import(Mandatory:=True, MandatoryConditionColumn:="Adult", MandatoryConditionValues:="N")>
    Public Property ParentFirstName As String

    <Import(Mandatory:=True, MandatoryConditionColumn:="Adult", MandatoryConditionValues:="N")>
    Public Property ParentLastName As String

    ''' <summary>
    ''' PrivateEmail, AddressLine1, PostCode, LandLine and Mobile all carry MandatoryGroupNo 1.
    ''' </summary>
    <Import(MandatoryGroupNo:=1)>
    Public Property PrivateEmail As String

    <Import(MandatoryGroupNo:=1)>
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property Town As String
    Public Property County As String

    <Import(MandatoryGroupNo:=1)>
    Public Property PostCode As String

    <Import(TelNo:=True, MandatoryGroupNo:=1)>
    Public Property LandLine As String

    <Import(TelNo:=True, MandatoryGroupNo:=1)>
    Public Property Mobile As String
    Public Property FromDate As Date?

    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="I|S|G|C")>
    Public Property LessonType As String

    Public Property LessonGroup As String
    Public Property PupilTime As Date?
    Public Property PupilDuration As Integer
    Public Property Assessment As String
    Public Property ChargeName As String
    Public Property RemissionName As String
    Public Property InvoicedThisYear As Decimal
    Public Property OutstandingBalance As Decimal

    <Import(InternalColumn:=True)>
    Public Property ParentID As Guid

    <Import(InternalColumn:=True)>
    Public Property PupilID As Guid

    <Import(InternalColumn:=True)>
    Public Property CentreID As Guid

    <Import(InternalColumn:=True)>
    Public Property ActivityPlan As Guid

    <Import(InternalColumn:=True)>
    Public Property ActivityID As Guid

    <Import(InternalColumn:=True)>
    Public Property ActivityRate As Guid

    <Import(InternalColumn:=True)>
    Public Property Remission As Guid

    <Import(InternalColumn:=True)>
    Public Property TeacherID As Guid

    <Import(InternalColumn:=True)>
    Public Property SchoolID As Guid

    <Import(InternalColumn:=True)>
    Public Property VenueID As Guid

    <Import(InternalColumn:=True)>
    Public Property Debtor As Guid

    <Import(InternalColumn:=True)>
    Public Property RelationshipType As Guid?

    <Import(InternalColumn:=True)>
    Public Property Package As Guid

    <Import(InternalColumn:=True)>
    Public Property InvoiceTransID As Guid

    <Import(InternalColumn:=True)>
    Public Property DayNo As Integer

    <Import(InternalColumn:=True)>
    Public Property ActivityPlanDsc As String

    <Import(InternalColumn:=True)>
    Public Property VenueName As String

    <Import(InternalColumn:=True)>
    Public Property ServiceType As Guid

    <Import(InternalColumn:=True)>
    Public Property OnWaitingList As Boolean

    <Import(InternalColumn:=True)>
    Public Property PupilIsDebtor As Boolean

    ''' <summary>
    ''' Splits List into consecutive chunks of Size items, keeping the original order, with any
    ''' remainder in a final shorter chunk. A Size of zero makes the Mod below throw
    ''' DivideByZeroException.
    ''' </summary>
    Private Function CreateSubLists(Of T)(ByVal List As List(Of T), ByVal Size As Integer) As List(Of List(Of T))
        Dim Result As New List(Of List(Of T))
        Dim Limit As Integer = List.Count
        ' For example, 10 items with Size 4 gives Overflow 2. The loop then takes items 0-3 and
        ' 4-7 and stops at i = 8.
        Dim Overflow As Integer = Limit Mod Size
        Dim i As Integer = 0

        Do While i < Limit - Overflow
            Dim SubList As New List(Of T)
            SubList.AddRange(List.GetRange(i, Size))
            Result.Add(SubList)

            i += Size
        Loop

        ' This final list is always added. With 10 items and Size 4 it holds items 8 and 9. When
        ' Count is an exact multiple of Size, or the list is empty, it is an empty list.
        Dim EndList As New List(Of T)
        EndList.AddRange(List.GetRange(i, Overflow))
        Result.Add(EndList)

        Return Result
    End Function

End Class
