' Pairs a nullable contact Guid with an integer action type and a nullable action count, and the
' properties only store and return their fields.
Imports System.Runtime.Serialization


Public Class Contact_SelectDashBoardSummaryByContact_ActionTypeModel
    Inherits Xperios.Core.BaseModel

    Public Sub New()


    End Sub

#Region "Public Properties"
    Private _ContactID As Guid? = Nothing
    <DataMember>
    Public Property ContactID() As Guid?
        Get
            Return _ContactID
        End Get
        Set(ByVal value As Guid?)
            _ContactID = value
        End Set
    End Property


    Private _ActionType As Integer = Nothing
    <DataMember>
    Public Property ActionType() As Integer
        Get
            Return _ActionType
        End Get
        Set(ByVal value As Integer)
            _ActionType = value
        End Set
    End Property


    ''' <summary>
    ''' Integer? keeps a missing count (no value) apart from a count of 0, so callers should check
    ''' HasValue before reading Value.
    ''' </summary>
    Private _ActionCount As Integer? = Nothing
    <DataMember>
    Public Property ActionCount() As Integer?
        Get
            Return _ActionCount
        End Get
        Set(ByVal value As Integer?)
            _ActionCount = value
        End Set
    End Property


#End Region


End Class
