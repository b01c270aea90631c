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

End Class
