''' <summary>
''' Returns the outcome of switching to a new debtor as three nullable members (an error number, an
''' error message and a debtor GUID), each exposed through a DataMember get/set property.
''' </summary>
Public Class Debtor_SwitchToNewDebtorModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' All three start as Nothing, so an unassigned member stays distinguishable from zero, an
    ''' empty string or Guid.Empty.
    ''' </summary>
    Private _ErrorNumber As Integer? = Nothing
    Private _ErrorMessage As String = Nothing
    Private _Debtor As Guid? = Nothing

    <Runtime.Serialization.DataMember()> _
    Public Property ErrorNumber As Integer?
        Get
            Return _ErrorNumber
        End Get
        Set(value As Integer?)
            _ErrorNumber = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property ErrorMessage As String
        Get
            Return _ErrorMessage
        End Get
        Set(value As String)
            _ErrorMessage = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Debtor As Guid?
        Get
            Return _Debtor
        End Get
        Set(value As Guid?)
            _Debtor = value
        End Set
    End Property

End Class
