''' <summary>
''' Pairs a nullable debtor with a service type category and a count of activities, exposed through
''' unvalidated pass-through properties marked DataMember for serialization.
''' </summary>
Public Class Hire_FeeCalculation_ServiceTypeCategoryModel
    Inherits Tortenix.Xperios.Core.BaseModel

    Private _Debtor As Nullable(Of Guid) = Nothing
    ''' <summary>
    ''' Held as a Byte, so a category outside 0 to 255 cannot be represented.
    ''' </summary>
    Private _ServiceTypeCategory As Byte = 0
    Private _NoOfActivity As Integer = 0

    <System.Runtime.Serialization.DataMember()>
    Public Property Debtor As Nullable(Of Guid)
        Get
            Return _Debtor
        End Get
        Set(value As Nullable(Of Guid))
            _Debtor = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property ServiceTypeCategory As Byte
        Get
            Return _ServiceTypeCategory
        End Get
        Set(value As Byte)
            _ServiceTypeCategory = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property NoOfActivity As Integer
        Get
            Return _NoOfActivity
        End Get
        Set(value As Integer)
            _NoOfActivity = value
        End Set
    End Property
End Class
