' Holds one record as public properties, each marked DataMember and given a default, with no logic
' of its own, on top of Core.BaseModel. Optional identifiers are Guid? starting at Nothing, and
' required ones are Guid starting at Guid.Empty, except ContactID. Text properties start as either
' Nothing or an empty string, so readers must handle both.
Imports System.Runtime.Serialization

Public Class Contact_SelectSchoolDashboardActions_ActivityGroupDscModel
    Inherits Core.BaseModel

    <DataMember()>
    Public Property ContactID As Guid = Guid.NewGuid

    <DataMember()>
    Public Property ActivityGroupDsc As String = Nothing

    <DataMember()>
    Public Property ActivityGroup As Guid? = Nothing

    <DataMember()>
    Public Property Title As String = ""

    <DataMember()>
    Public Property DescriptionDetail As String = Nothing

    <DataMember()>
    Public Property ProspectusItem As Guid = Guid.Empty

    <DataMember()>
    Public Property MaximumFrequencyUnit As Integer = 0

    <DataMember()>
    Public Property MinimumFrequencyUnit As Integer = 0

    ''' <summary>
    ''' Byte limits AgeFrom and AgeTo to 0 through 255, and both default to 0.
    ''' </summary>
    <DataMember()>
    Public Property AgeFrom As Byte = 0

    <DataMember()>
    Public Property AgeTo As Byte = 0

    <DataMember()>
    Public Property TeacherID As Guid? = Nothing

    <DataMember()>
    Public Property Frequency As Byte = 0

    <DataMember()>
    Public Property Status As String = ""

    <DataMember()>
    Public Property Notes As String = ""

    <DataMember()>
    Public Property AcademicYear As Guid = Guid.Empty

    <DataMember()>
    Public Property ActivityRate As Guid = Guid.Empty

    ''' <summary>
    ''' The six TermRequired flags are independent Booleans that all start False; nothing here ties
    ''' them to one another.
    ''' </summary>
    <DataMember()>
    Public Property TermRequired1 As Boolean = False

    <DataMember()>
    Public Property TermRequired2 As Boolean = False

    <DataMember()>
    Public Property TermRequired3 As Boolean = False

    <DataMember()>
    Public Property TermRequired4 As Boolean = False

    <DataMember()>
    Public Property TermRequired5 As Boolean = False

    <DataMember()>
    Public Property TermRequired6 As Boolean = False

    <DataMember()>
    Public Property FromDate As Date? = Nothing

    <DataMember()>
    Public Property Quantity As Integer = 0

    <DataMember()>
    Public Property Duration As Integer = 0

    <DataMember()>
    Public Property ServiceRequest As Guid = Guid.Empty

    <DataMember()>
    Public Property DateApprovedByTeacher As Date? = Nothing

    <DataMember()>
    Public Property Prospectus As Guid? = Nothing

    <DataMember()>
    Public Property ProspectusDsc As String = Nothing

    <DataMember()>
    Public Property StartDateOption As Byte = 0

    <DataMember()>
    Public Property ActivityDsc As String = ""

    <DataMember()>
    Public Property Activity As Guid = Guid.Empty

    ''' <summary>
    ''' ActivityRate1 to ActivityRate4 are nullable and start as Nothing, unlike ActivityRate, which
    ''' is a plain Guid defaulting to Guid.Empty.
    ''' </summary>
    <DataMember()>
    Public Property ActivityRate1 As Guid? = Nothing

    <DataMember()>
    Public Property ActivityRate2 As Guid? = Nothing

    <DataMember()>
    Public Property ActivityRate3 As Guid? = Nothing

    <DataMember()>
    Public Property ActivityRate4 As Guid? = Nothing

    <DataMember()>
    Public Property ActivityRateCharge As Guid? = Nothing

    ''' <summary>
    ''' Charge and the Band charges are Decimal?, so Nothing means no value, which is distinct from
    ''' a zero charge; there are four charge properties but only three upper limits below.
    ''' </summary>
    <DataMember()>
    Public Property Charge As Decimal? = Nothing

    <DataMember()>
    Public Property Band2Charge As Decimal? = Nothing

    <DataMember()>
    Public Property Band3Charge As Decimal? = Nothing

    <DataMember()>
    Public Property Band4Charge As Decimal? = Nothing

    <DataMember()>
    Public Property Band1UpperLimit As Integer? = Nothing

    <DataMember()>
    Public Property Band2UpperLimit As Integer? = Nothing

    <DataMember()>
    Public Property Band3UpperLimit As Integer? = Nothing

    <DataMember()>
    Public Property ActivityRateChargeBasis As String = Nothing

    <DataMember()>
    Public Property FirstName As String = Nothing

    <DataMember()>
    Public Property LastName As String = Nothing

    <DataMember()>
    Public Property BookerFirstName As String = Nothing

    <DataMember()>
    Public Property BookerLastName As String = Nothing

    <DataMember()>
    Public Property ServiceType As Guid = Guid.Empty

    <DataMember()>
    Public Property ActivityRate1Dsc As String = Nothing
End Class
