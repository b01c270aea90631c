''' <summary>
''' Holds a single integer count, LinesUpdated, which starts at 0 and is exposed through a
''' DataMember get/set property with no checks.
''' </summary>
Public Class Debtor_UpdateLastPaymentReminderModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    Private _LinesUpdated As Integer = 0
    <Runtime.Serialization.DataMember()> _
    Public Property LinesUpdated As Integer
        Get
            Return _LinesUpdated
        End Get
        Set(value As Integer)
            _LinesUpdated = value
        End Set
    End Property

End Class
