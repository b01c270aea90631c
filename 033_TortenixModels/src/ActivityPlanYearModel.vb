''' <summary>
''' Serializable record tying one activity plan to one academic year, with an optional rate,
''' frequency, discount, order number, a status code from the nested StatusEnum constants and an
''' optional confirmation date.
''' </summary>
Public Class ActivityPlanYearModel
    Inherits Xperios.Core.ListBaseModel

    Public Sub New()
        MyBase.New()
    End Sub

#Region "Model Properties"

    ''' <summary>
    ''' A new Guid is generated per instance, so every fresh object already carries its own key.
    ''' </summary>
    <System.Runtime.Serialization.DataMember>
    Public Property ActivityPlanYear As System.Guid = Guid.NewGuid

    ''' <summary>
    ''' Starts as Guid.Empty, so an unassigned link is detected by comparing with Guid.Empty rather
    ''' than Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMember>
    Public Property ActivityPlan As System.Guid = Guid.Empty

    <System.Runtime.Serialization.DataMember>
    Public Property AcademicYear As System.Guid = Guid.Empty


    ''' <summary>
    ''' Nullable, unlike the plan and year links, so an entry can exist with no rate.
    ''' </summary>
    <System.Runtime.Serialization.DataMember>
    Public Property ActivityRate As System.Guid? = Nothing

    <System.Runtime.Serialization.DataMember>
    Public Property Frequency As String = ""

    <System.Runtime.Serialization.DataMember>
    Public Property Discount As Decimal = 0

    <System.Runtime.Serialization.DataMember>
    Public Property OrderNo As String = ""

    ''' <summary>
    ''' Holds one of the StatusEnum codes. The empty default matches none of them.
    ''' </summary>
    <System.Runtime.Serialization.DataMember>
    Public Property Status As String = ""

    <System.Runtime.Serialization.DataMember>
    Public Property ConfirmedDate As Date? = Nothing


    Public Class StatusEnum
        Public Const Confirmed As String = "C"
        Public Const Draft As String = "D"
        Public Const Pending As String = "P"
    End Class

#End Region

End Class
