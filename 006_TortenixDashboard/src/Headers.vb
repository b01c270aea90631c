''' <summary>
''' Holds a list of header strings and a validation flag.
''' </summary>
Public Class Headers

#Region "Public Properties"

    Public HeadersList As List(Of String)
    Public HeadersValidated As Boolean
#Region "Constructor"

    Public Sub New()
        HeadersList = New List(Of String)
        ' An empty list still starts out validated.
        HeadersValidated = True
    End Sub

#End Region
#End Region

End Class
