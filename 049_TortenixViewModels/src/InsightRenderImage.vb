' Describes an image element on a rendered page, adding a Short size and an image name to the
' position, angle and opacity inherited from InsightRenderObject.
Imports Microsoft.VisualBasic

Public Class InsightRenderImage
  Inherits InsightRenderObject

  Private m_Height As Short
  Private m_Width As Short
  Private m_ImageName As String

  ''' <summary>
  ''' These members are Protected Friend, so only this assembly or subclasses can reach them.
  ''' </summary>
  Protected Friend Property Height() As Short
    Get
      Return m_Height
    End Get
    Set(ByVal value As Short)
      m_Height = value
    End Set
  End Property

  Protected Friend Property Width() As Short
    Get
      Return m_Width
    End Get
    Set(ByVal value As Short)
      m_Width = value
    End Set
  End Property

  Protected Friend Property ImageName() As String
    Get
      Return m_ImageName
    End Get
    Set(ByVal value As String)
      m_ImageName = value
    End Set
  End Property

  Public Sub New()
    MyBase.New()
  End Sub
End Class
