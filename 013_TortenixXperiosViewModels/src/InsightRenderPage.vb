' Holds the layout of one rendered page: its size, page numbering, vertical offsets, the area and
' subarea it expands, and the ordered render objects placed on it. The properties are plain fields
' with no change notification, so views bound to them are not refreshed when a value is assigned.
Option Explicit On
Option Strict On

Public Class InsightRenderPage
    Inherits InsightRenderObject

    ''' <summary>
    ''' Created once with the page and exposed read-only, so callers fill this same list in place
    ''' and cannot replace it with another one.
    ''' </summary>
    Private m_Children As New List(Of InsightRenderObject)
    ''' <summary>
    ''' Int16 caps sizes and offsets at 32767. Under Option Strict a larger Integer needs an
    ''' explicit CShort, which throws OverflowException.
    ''' </summary>
    Private m_Height As Int16
    Private m_Width As Int16
    ''' <summary>
    ''' PageNo and SectionPageNo are stored independently, and nothing here keeps them consistent
    ''' with each other.
    ''' </summary>
    Private m_PageNo As Int32
    Private m_SectionPageNo As Int32
    Private m_ExpandedVOffset As Int16
    Private m_HeaderVOffset As Int16
    Private m_ExpandedArea As AreaBase
    Private m_ExpandedSubArea As SubArea

    Public Property PageNo() As Int32
        Get
            Return m_PageNo
        End Get
        Set(ByVal value As Int32)
            m_PageNo = value
        End Set
    End Property
    Public Property SectionPageNo() As Int32
        Get
            Return m_SectionPageNo
        End Get
        Set(ByVal value As Int32)
            m_SectionPageNo = value
        End Set
    End Property

    Public Property Height() As Int16
        Get
            Return m_Height
        End Get
        Set(ByVal value As Int16)
            m_Height = value
        End Set
    End Property

    Public Property Width() As Int16
        Get
            Return m_Width
        End Get
        Set(ByVal value As Int16)
            m_Width = value
        End Set
    End Property

    Public Property ExpandedVOffset() As Int16
        Get
            Return m_ExpandedVOffset
        End Get
        Set(ByVal value As Int16)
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

    Public Property HeaderVOffset() As Int16
        Get
            Return m_HeaderVOffset
        End Get
        Set(ByVal value As Int16)
            m_HeaderVOffset = value
        End Set
    End Property

    Public ReadOnly Property Children() As List(Of InsightRenderObject)
        Get
            Return m_Children
        End Get
    End Property

End Class
