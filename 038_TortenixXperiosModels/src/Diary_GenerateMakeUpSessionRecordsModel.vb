''' <summary>
''' Reports the result of generating make-up session records: a count of lines updated plus an error
''' number and message, each a DataMember get/set property.
''' </summary>
Public Class Diary_GenerateMakeUpSessionRecordsModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    Private _LinesUpdated As Integer = 0
    ''' <summary>
    ''' ErrorNumber starts at 0 and ErrorMessage as an empty string rather than Nothing, so an
    ''' unassigned result reads as zero with no text.
    ''' </summary>
    Private _ErrorNumber As Int32 = 0
    Private _ErrorMessage As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property LinesUpdated As Integer
        Get
            Return _LinesUpdated
        End Get
        Set(value As Integer)
            _LinesUpdated = value
        End Set
    End Property
    <Runtime.Serialization.DataMember()> _
    Public Property ErrorNumber As Int32
        Get
            Return _ErrorNumber
        End Get
        Set(value As Int32)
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
End Class
