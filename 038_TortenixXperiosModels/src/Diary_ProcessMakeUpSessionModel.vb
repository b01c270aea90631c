''' <summary>
''' Holds a single serializable integer, LinesUpdated, on Core.ListBaseModel; a new instance reports
''' zero until a caller sets it.
''' </summary>
Public Class Diary_ProcessMakeUpSessionModel
    Inherits Core.ListBaseModel
    Private _LinesUpdated As Integer = 0

    <Runtime.Serialization.DataMember()> _
    Public Property LinesUpdated() As Integer
        Get
            Return _LinesUpdated
        End Get
        Set(value As Integer)
            _LinesUpdated = value
        End Set
    End Property

End Class
