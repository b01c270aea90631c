' A serializable row holding an activity rate description and its resolved cost as a Double; both
' setters pass the property name, backing field and new value to SetDataValue inherited from
' DataObjectRowBase, and both getters read the field directly.
Imports Tortenix.Manager.DataObject

Public Class dtoActivityRateResolvedCharge
    Inherits DataObjectRowBase

    Private m_ActivityRateDsc As String = ""
    Private m_ActivityRateResolvedCost As Double = 0
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property ActivityRateDsc As String
        Get
            Return Me.m_ActivityRateDsc
        End Get
        Set(value As String)
            SetDataValue("ActivityRateDsc", m_ActivityRateDsc, value)
        End Set
    End Property
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property ActivityRateResolvedCost As Double
        Get
            Return Me.m_ActivityRateResolvedCost
        End Get
        Set(value As Double)
            SetDataValue("ActivityRateResolvedCost", m_ActivityRateResolvedCost, value)
        End Set
    End Property
End Class
