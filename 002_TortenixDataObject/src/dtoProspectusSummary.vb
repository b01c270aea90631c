' A serializable summary row joining a prospectus and one of its activity rates with a cost,
' teacher name, rate number and active flag. Setters forward the property name, backing field and
' new value to SetDataValue from DataObjectRowBase, and getters read the fields directly.
Imports Tortenix.Manager.DataObject

<Runtime.Serialization.DataContract()>
Public Class dtoProspectusSummary
    Inherits DataObjectRowBase
    ''' <summary>
    ''' There is no constructor or initializer, so on a new instance the three string fields read as
    ''' Nothing, not an empty string.
    ''' </summary>
    Private m_ProspectusDsc As String
    Private m_ActivityRateDsc As String
    ''' <summary>
    ''' Cost starts at 0D, Prospectus at Guid.Empty, ActivityRateNo at 0 and Active at False, the
    ''' defaults of their types.
    ''' </summary>
    Private m_Cost As Decimal
    Private m_TeacherName As String
    Private m_Prospectus As Guid
    Private m_ActivityRateNo As Integer
    Private m_Active As Boolean


    <Runtime.Serialization.DataMemberAttribute()>
    Public Property ProspectusDsc() As String
        Get
            Return m_ProspectusDsc
        End Get
        Set(ByVal value As String)
            ' The literal passed matches the property name, and a rename would not update it.
            SetDataValue("ProspectusDsc", m_ProspectusDsc, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property ActivityRateDsc() As String
        Get
            Return m_ActivityRateDsc
        End Get
        Set(ByVal value As String)
            SetDataValue("ActivityRateDsc", m_ActivityRateDsc, value)

        End Set
    End Property

    ''' <summary>
    ''' Cost is a Decimal here, while dtoActivityRateResolvedCharge carries its resolved cost as a
    ''' Double.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Cost() As Decimal
        Get
            Return m_Cost
        End Get
        Set(ByVal value As Decimal)
            SetDataValue("Cost", m_Cost, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TeacherName() As String
        Get
            Return m_TeacherName
        End Get
        Set(ByVal value As String)
            SetDataValue("TeacherName", m_TeacherName, value)

        End Set
    End Property
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Prospectus() As Guid
        Get
            Return m_Prospectus
        End Get
        Set(ByVal value As Guid)
            SetDataValue("Prospectus", m_Prospectus, value)

        End Set
    End Property
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property ActivityRateNo() As Integer
        Get
            Return m_ActivityRateNo
        End Get
        Set(ByVal value As Integer)
            SetDataValue("ActivityRateNo", m_ActivityRateNo, value)

        End Set
    End Property
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Active() As Boolean
        Get
            Return m_Active
        End Get
        Set(ByVal value As Boolean)
            SetDataValue("Active", m_Active, value)

        End Set
    End Property
End Class
