''' <summary>
''' Holds a rendered document as an ordered list of InsightRenderPage objects, plus a starting page
''' number and a source description.
''' </summary>
Public Class InsightRenderDocument

  Private m_Pages As List(Of InsightRenderPage)
  Private m_ReportSourceDescription As String
  Private m_FirstPageNo As Integer

  ''' <summary>
  ''' Being read-only only stops the list from being replaced; callers add pages to this same
  ''' instance.
  ''' </summary>
  Public ReadOnly Property Pages() As List(Of InsightRenderPage)
    Get
      Return m_Pages
    End Get
  End Property

  Protected Friend Property ReportSourceDescription() As String
    Get
      Return m_ReportSourceDescription
    End Get
    Set(ByVal value As String)
      m_ReportSourceDescription = value
    End Set
  End Property

  Public Property FirstPageNo() As Integer
    Get
      Return m_FirstPageNo
    End Get
    Set(ByVal value As Integer)
      m_FirstPageNo = value
    End Set
  End Property

  Public Sub New()
    m_Pages = New List(Of InsightRenderPage)
    ' Page numbering starts at 1 unless a caller sets another value.
    m_FirstPageNo = 1
  End Sub

End Class
