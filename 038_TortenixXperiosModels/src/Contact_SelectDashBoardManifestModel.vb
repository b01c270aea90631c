' Holds a nullable contact Guid together with two integer values, Count and Type, as plain get/set
' properties with no logic of their own.
Imports System.Runtime.Serialization


Public Class Contact_SelectDashBoardManifestModel
    Inherits Xperios.Core.ListBaseModel

    Public Sub New()


    End Sub

#Region "Public Properties"
    ''' <summary>
    ''' Guid? starts with no value, so HasValue is False until a contact is assigned.
    ''' </summary>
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


    ''' <summary>
    ''' Starts at 0, as does Type below.
    ''' </summary>
    Private _Count As Integer = Nothing
    <DataMember>
    Public Property Count() As Integer
        Get
            Return _Count
        End Get
        Set(ByVal value As Integer)
            _Count = value
        End Set
    End Property


    Private _Type As Integer = Nothing
    <DataMember>
    Public Property Type() As Integer
        Get
            Return _Type
        End Get
        Set(ByVal value As Integer)
            _Type = value
        End Set
    End Property


#End Region


End Class
