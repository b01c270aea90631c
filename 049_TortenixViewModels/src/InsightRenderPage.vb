''' <summary>
''' Represents one rendered page. It inherits position and opacity from InsightRenderObject, stores
''' its own size and page number, and owns a list of child render objects placed on it. It also
''' records a header offset, an expanded offset and references to an expanded AreaBase and SubArea,
''' all as plain settable values with no logic attached.
''' </summary>
Public Class InsightRenderPage
  Inherits InsightRenderObject

  ''' <summary>
  ''' Children can hold any InsightRenderObject, including labels, lines, images or other pages.
  ''' </summary>
  Private m_Children As List(Of InsightRenderObject)

  Private m_Height As Short
  Private m_Width As Short
  Private m_PageNo As Integer
  Private m_ExpandedVOffset As Short
  Private m_HeaderVOffset As Short
  Private m_ExpandedArea As AreaBase
  Private m_ExpandedSubArea As SubArea

  Public Property PageNo() As Integer
    Get
      Return m_PageNo
    End Get
    Set(ByVal value As Integer)
      m_PageNo = value
    End Set
  End Property

  Public Property Height() As Short
    Get
      Return m_Height
    End Get
    Set(ByVal value As Short)
      m_Height = value
    End Set
  End Property

  Public Property Width() As Short
    Get
      Return m_Width
    End Get
    Set(ByVal value As Short)
      m_Width = value
    End Set
  End Property

  Public Property ExpandedVOffset() As Short
    Get
      Return m_ExpandedVOffset
    End Get
    Set(ByVal value As Short)
      m_ExpandedVOffset = value
    End Set
  End Property

  Public Property ExpandedSubArea() As SubArea
    Get
      Return m_ExpandedSubArea
    End Get
    Set(ByVal value As SubArea)
      m_ExpandedSubArea = value
    End Set
  End Property

  Public Property ExpandedArea() As AreaBase
    Get
      Return m_ExpandedArea
    End Get
    Set(ByVal value As AreaBase)
      m_ExpandedArea = value
    End Set
  End Property

  Public Property HeaderVOffset() As Short
    Get
      Return m_HeaderVOffset
    End Get
    Set(ByVal value As Short)
      m_HeaderVOffset = value
    End Set
  End Property


  Public ReadOnly Property Children() As List(Of InsightRenderObject)
    Get
      Return m_Children
    End Get
  End Property

  Public Sub New()
    MyBase.New()

    ' Created once here; the Children property never replaces it, so callers add elements to this
    ' list directly.
    m_Children = New List(Of InsightRenderObject)

  End Sub


End Class
