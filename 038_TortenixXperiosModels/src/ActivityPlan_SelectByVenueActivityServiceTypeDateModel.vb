' Pairs a Guid key with a description string as DataMember properties. The constructor gives the
' key a newly generated Guid and the description an empty string.
Imports System.Runtime.Serialization

Public Class ActivityPlan_SelectByVenueActivityServiceTypeDateModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Constructor(s)"

    Public Sub New()
        ' Guid.NewGuid makes this value differ between instances created by New, and assigning
        ' ActivityPlan replaces it.
        _ActivityPlan = Guid.NewGuid
        _ActivityPlanDsc = ""
    End Sub

#End Region

#Region "Property Declarations"

    Private _ActivityPlan As Guid
    <DataMember()>
    Public Property ActivityPlan As Guid
        Get
            Return Me._ActivityPlan
        End Get
        Set(ByVal value As Guid)
            Me._ActivityPlan = value
        End Set
    End Property

    Private _ActivityPlanDsc As String
    <DataMember()>
    Public Property ActivityPlanDsc As String
        Get
            Return Me._ActivityPlanDsc
        End Get
        Set(ByVal value As String)
            Me._ActivityPlanDsc = value
        End Set
    End Property

#End Region

End Class
