''' <summary>
''' Represents one output page: its number, its size and the render objects placed on it, with pages
''' collected in a document's Pages list.
''' </summary>
Public Class InsightRenderPage
    Inherits InsightRenderObject

    ''' <summary>
    ''' Typed as the base class, so any render object, including another InsightRenderPage, can be
    ''' added; the list exists from construction and cannot be replaced through the read-only
    ''' Children property.
    ''' </summary>
    Private m_Children As New List(Of InsightRenderObject)
    Private m_Height As Int16
    Private m_Width As Int16
    Private m_PageNo As Int32

    Protected Friend Property PageNo() As Int32
        Get
            Return m_PageNo
        End Get
        Set(ByVal Value As Int32)
            m_PageNo = Value
        End Set
    End Property

    Protected Friend Property Height As Int16
        Get
            Return m_Height
        End Get
        Set(ByVal value As Int16)
            m_Height = value
        End Set
    End Property
    Protected Friend Property Width As Int16
        Get
            Return m_Width
        End Get
        Set(ByVal value As Int16)
            m_Width = value
        End Set
    End Property
    Protected Friend ReadOnly Property Children As List(Of InsightRenderObject)
        Get
            Return m_Children
        End Get
    End Property

End Class
