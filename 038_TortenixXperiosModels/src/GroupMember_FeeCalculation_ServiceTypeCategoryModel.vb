' Holds a count of activities per service type category for a debtor in a group member's fee
' calculation, as plain serializable properties.
#Region " Namespaces "

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#End Region

Public Class GroupMember_FeeCalculation_ServiceTypeCategoryModel
    Inherits BaseModel

#Region " Properties "
#Region " Data "
    Private _Debtor As Guid? = Nothing
    <DataMember()>
    Public Property Debtor() As Guid?
        Get
            Return Me._Debtor
        End Get
        Set(value As Guid?)
            Me._Debtor = value
        End Set
    End Property

    ''' <summary>
    ''' Byte, so only 0 to 255 fit; converting a larger number to Byte throws OverflowException.
    ''' </summary>
    Private _ServiceTypeCategory As Byte = 0
    <DataMember()>
    Public Property ServiceTypeCategory() As Byte
        Get
            Return Me._ServiceTypeCategory
        End Get
        Set(value As Byte)
            Me._ServiceTypeCategory = value
        End Set
    End Property

    ''' <summary>
    ''' Zero until set, which looks the same as an explicit count of none.
    ''' </summary>
    Private _NoOfActivity As Integer = 0
    <DataMember()>
    Public Property NoOfActivity() As Integer
        Get
            Return Me._NoOfActivity
        End Get
        Set(ByVal value As Integer)
            Me._NoOfActivity = value
        End Set
    End Property

#End Region
#End Region
End Class
