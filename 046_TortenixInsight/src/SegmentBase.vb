' Base for report parts made of a header, a list of detail areas and a footer, plus a list of
' child bands. Height adds up the heights of every sub-area in all three parts.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinChart

Public MustInherit Class SegmentBase
  Inherits ReportElement

#Region "Variables and constructors"

  Protected Friend m_Header As Header
  Protected Friend m_Details As List(Of Detail)
  Protected Friend m_Footer As Footer
  Private m_ChildBands As List(Of Band)

  Protected Sub New()
  End Sub

#End Region

#Region "Properties"

  <Browsable(False)>
  Public ReadOnly Property ChildBands As List(Of Band)
    Get
      ' Created on first use so AddBand never meets Nothing.
      If m_ChildBands Is Nothing Then m_ChildBands = New List(Of Band)
      Return m_ChildBands
    End Get
  End Property
  <Browsable(False)>
  Public Property Header As Header
    Get
      Return m_Header
    End Get
    Set(value As Header)
      m_Header = value
    End Set
  End Property
  <Browsable(False)>
  Public Property Details As List(Of Detail)
    Get
      Return m_Details
    End Get
    Set(value As List(Of Detail))
      m_Details = value
    End Set
  End Property

  <Browsable(False)>
  Public Property Footer As Footer
    Get
      Return m_Footer
    End Get
    Set(value As Footer)
      m_Footer = value
    End Set
  End Property

  <Browsable(False)>
  Public ReadOnly Property Height As Short
    Get
      ' Details, Header and Footer must all be set. The sum is kept in Short, so totals above
      ' 32767 overflow. For example, a header of 30, one detail of 20 and 20, and a footer of 10
      ' give 80.
      Dim DetailsHeight As Short = 0
      For Each Detail As Detail In Details
        For Each SubArea As SubArea In Detail.SubAreas
          DetailsHeight += SubArea.Height
        Next
      Next
      Dim HeaderHeight As Short = 0
      For Each SubArea As SubArea In Header.SubAreas
        HeaderHeight += SubArea.Height
      Next
      Dim FooterHeight As Short = 0
      For Each SubArea As SubArea In Footer.SubAreas
        FooterHeight += SubArea.Height
      Next
      Return DetailsHeight + HeaderHeight + FooterHeight
    End Get
  End Property

#End Region

#Region "Public routines"

  Public Sub AddBand(Band As Band)
    ChildBands.Add(Band)
  End Sub

  ''' <summary>
  ''' The header and footer objects are emptied in place, while the details and bands lists are
  ''' replaced with new ones.
  ''' </summary>
  Public Sub Clear()
    m_Header.Clear()
    m_Footer.Clear()
    m_Details = New List(Of Detail)
    m_ChildBands = New List(Of Band)
  End Sub

#End Region

End Class
