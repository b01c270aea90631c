''' <summary>
''' Every member is nullable and has no initializer, so a new instance holds Nothing throughout.
''' Nothing in a session member means no value and is distinct from Guid.Empty.
''' </summary>
Public Class Diary_SelectRegister_TuitionApplicantModel
    Inherits Tortenix.Xperios.Core.BaseModel

    ''' <summary>
    ''' Get or set the attribute ActivityPlanYear
    ''' </summary>
    ''' <value>Returns the ActivityPlanYear element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityPlanYear As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute TuitionApplicant
    ''' </summary>
    ''' <value>Returns the TuitionApplicant element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property TuitionApplicant As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute FirstName
    ''' </summary>
    ''' <value>Returns the FirstName element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property FirstName As String

    ''' <summary>
    ''' Get or set the attribute LastName
    ''' </summary>
    ''' <value>Returns the LastName element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property LastName As String

    ''' <summary>
    ''' Get or set the attribute StartDate
    ''' </summary>
    ''' <value>Returns the StartDate element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property StartDate As System.Nullable(Of System.DateTime)

    ''' <summary>
    ''' Get or set the attribute FinishDate
    ''' </summary>
    ''' <value>Returns the FinishDate element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property FinishDate As System.Nullable(Of System.DateTime)

    ''' <summary>
    ''' Get or set the attribute Session1
    ''' </summary>
    ''' <value>Returns the Session1 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session1 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session2
    ''' </summary>
    ''' <value>Returns the Session2 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session2 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session3
    ''' </summary>
    ''' <value>Returns the Session3 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session3 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session4
    ''' </summary>
    ''' <value>Returns the Session4 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session4 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session5
    ''' </summary>
    ''' <value>Returns the Session5 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session5 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session6
    ''' </summary>
    ''' <value>Returns the Session6 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session6 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session7
    ''' </summary>
    ''' <value>Returns the Session7 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session7 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session8
    ''' </summary>
    ''' <value>Returns the Session8 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session8 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session9
    ''' </summary>
    ''' <value>Returns the Session9 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session9 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session10
    ''' </summary>
    ''' <value>Returns the Session10 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session10 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session11
    ''' </summary>
    ''' <value>Returns the Session11 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session11 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session12
    ''' </summary>
    ''' <value>Returns the Session12 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session12 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session13
    ''' </summary>
    ''' <value>Returns the Session13 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session13 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session14
    ''' </summary>
    ''' <value>Returns the Session14 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session14 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session15
    ''' </summary>
    ''' <value>Returns the Session15 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session15 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session16
    ''' </summary>
    ''' <value>Returns the Session16 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session16 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session17
    ''' </summary>
    ''' <value>Returns the Session17 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session17 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session18
    ''' </summary>
    ''' <value>Returns the Session18 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session18 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session19
    ''' </summary>
    ''' <value>Returns the Session19 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session19 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Get or set the attribute Session20
    ''' </summary>
    ''' <value>Returns the Session20 element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Session20 As System.Nullable(Of System.Guid)

End Class
