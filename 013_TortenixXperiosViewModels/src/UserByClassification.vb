''' <summary>
''' Holds a text label paired with a numeric value, exposed as read-write properties over private
''' fields with no validation or change notification.
''' </summary>
Public Class UserByClassification

#Region "Fields"
    Private _Label As String
    Private _Value As Double
#End Region

#Region "Properties"
    Public Property Label() As String
        Get
            Return _Label
        End Get
        Set
            _Label = Value
        End Set
    End Property

    Public Property Value() As Double
        Get
            Return _Value
        End Get
        Set
            _Value = Value
        End Set
    End Property
#End Region

#Region "Commands"
#End Region

#Region "Methods"
#End Region

#Region "Subclasses"
#End Region
End Class
