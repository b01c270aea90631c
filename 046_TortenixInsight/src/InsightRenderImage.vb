''' <summary>
''' Records a picture's size and the name of its image on top of the inherited position, opacity and
''' angle; the name is only stored here, never loaded or checked, and stays Nothing until set.
''' </summary>
Public Class InsightRenderImage
    Inherits InsightRenderObject

    ''' <summary>
    ''' Both sizes are Int16 and read 0 until assigned.
    ''' </summary>
    Private m_Height As Int16
    Private m_Width As Int16
    Private m_ImageName As String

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
    Protected Friend Property ImageName As String
        Get
            Return m_ImageName
        End Get
        Set(ByVal value As String)
            m_ImageName = value
        End Set
    End Property

End Class
