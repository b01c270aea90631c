''' <summary>
''' Holds a rendered report as an ordered list of pages, a text description of the report's source
''' and the number given to the first page.
''' </summary>
Public Class InsightRenderDocument

    ''' <summary>
    ''' The list is created with the instance and exposed only through the read-only Pages property,
    ''' so it is never Nothing and callers add or remove pages in place.
    ''' </summary>
    Private m_Pages As New List(Of InsightRenderPage)
    Private m_ReportSourceDescription As String
    ''' <summary>
    ''' Starts at 1 rather than the Int32 default of 0.
    ''' </summary>
    Private m_FirstPageNo As Int32 = 1

    Protected Friend ReadOnly Property Pages As List(Of InsightRenderPage)
        Get
            Return m_Pages
        End Get
    End Property

    Protected Friend Property ReportSourceDescription As String
        Get
            Return m_ReportSourceDescription
        End Get
        Set(ByVal value As String)
            m_ReportSourceDescription = value
        End Set
    End Property
    Protected Friend Property FirstPageNo As Int32
        Get
            Return m_FirstPageNo
        End Get
        Set(ByVal value As Int32)
            m_FirstPageNo = value
        End Set
    End Property
End Class
