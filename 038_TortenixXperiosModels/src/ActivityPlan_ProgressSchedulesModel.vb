' Holds a single integer count that the constructor starts at 0 and the property stores and
' returns unchanged. Nothing here keeps it non-negative.
Imports System.Runtime.Serialization

Public Class ActivityPlan_ProgressSchedulesModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Constructor(s)"

    Public Sub New()
        _RecordsCreated = 0
    End Sub

#End Region

#Region "Property Declarations"

    Private _RecordsCreated As Integer
    <DataMember()>
    Public Property RecordsCreated As Integer
        Get
            Return Me._RecordsCreated
        End Get
        Set(ByVal value As Integer)
            Me._RecordsCreated = value
        End Set
    End Property

#End Region

End Class
