Imports System.Runtime.Serialization

<DataContract>
Public Class ServerLKModelReplyContext(Of T As ILKRowBaseModel)

    Inherits ServerReplyContext

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Model stays Nothing until assigned; the constructor does not set it.
    ''' </summary>
    <DataMember>
    Public Property Model As T

    ''' <summary>
    ''' The rows of a lookup list keyed by each row's ID, for a reply that carries the rows a
    ''' view model chooses from rather than one Model (DiaryViewModel's Get*LKAsync).
    ''' </summary>
    Public Property ItemCollection As SortedList(Of String, T)

End Class
