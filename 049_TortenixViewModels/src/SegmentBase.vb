' Abstract base for report segments made of a header, a list of detail sections, a footer and a
' list of child bands; the first band and the first detail act as the design band and design
' detail. Height adds every band height to the sub area heights of all details, the header and the
' footer. When the instance is exactly an InsightReport, it also adds the page header and footer.
' Derived classes must state through isBand whether they are bands.
Imports System.ComponentModel

Public MustInherit Class SegmentBase
    Inherits ReportElement

    ''' <summary>
    ''' These fields are Protected Friend, so derived classes and this assembly can assign the
    ''' sections without going through the properties.
    ''' </summary>
    Protected Friend m_Header As Header
    Protected Friend m_Details As List(Of Detail)
    Protected Friend m_Footer As Footer

    ''' <summary>
    ''' Created lazily by ChildBands; Clear replaces it with a new empty list.
    ''' </summary>
    Private m_ChildBands As List(Of Band)

#Region "Public Properties"
    ''' <summary>
    ''' Returns Nothing for a segment without bands; otherwise it returns the first band added
    ''' through AddBand or ChildBands.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property DesignBand() As Band
        Get
            If ChildBands.Count = 0 Then
                Return Nothing
            Else
                Return Me.ChildBands(0)
            End If
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property ChildBands() As List(Of Band)
        Get
            If m_ChildBands Is Nothing Then
                m_ChildBands = New List(Of Band)
            End If
            Return m_ChildBands
        End Get
    End Property

    <Browsable(False)> _
    Public Property Header() As Header
        Get
            Return m_Header
        End Get
        Set(ByVal value As Header)
            m_Header = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property DesignDetail() As Detail
        Get
            ' Unlike ChildBands, Details is not created lazily, so this and HasDetail expect
            ' Details to have been assigned.
            If Details.Count = 0 Then
                Return Nothing
            Else
                Return Details(0)
            End If
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property HasDetail() As Boolean
        Get
            If Details.Count = 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    <Browsable(False)> _
    Public Property Details() As List(Of Detail)
        Get
            Return m_Details
        End Get
        Set(ByVal value As List(Of Detail))
            m_Details = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property Footer() As Footer
        Get
            Return m_Footer
        End Get
        Set(ByVal value As Footer)
            m_Footer = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property Height() As Short
        Get
            ' Totals are held in Short, so the sum is limited to the Short range.
            Dim TotalBandHeight As Short
            Dim TotalDetailHeight As Short
            Dim TotalHeaderHeight As Short
            Dim TotalFooterHeight As Short

            'Get Total Band Height
            For Each Band As Band In Me.ChildBands
                TotalBandHeight = TotalBandHeight + Band.Height
            Next Band

            'Get Total Detail Height
            For Each Detail As Detail In Me.Details
                For Each Subarea As SubArea In Detail.SubAreas
                    TotalDetailHeight = TotalDetailHeight + Subarea.Height
                Next Subarea
            Next Detail

            'Get Total Header Height
            If Not Me.Header Is Nothing Then
                For Each Subarea As SubArea In Me.Header.SubAreas
                    TotalHeaderHeight = TotalHeaderHeight + Subarea.Height
                Next Subarea
            End If

            'Get Total Footer Height
            If Not Me.Footer Is Nothing Then
                For Each Subarea As SubArea In Me.Footer.SubAreas
                    TotalFooterHeight = TotalFooterHeight + Subarea.Height
                Next Subarea
            End If

            'Get Total Page Header Height
            If Me.GetType Is GetType(InsightReport) Then
                For Each Subarea As SubArea In DirectCast(Me, InsightReport).PageHeader.SubAreas
                    TotalHeaderHeight = TotalHeaderHeight + Subarea.Height
                Next Subarea
            End If


            'Get Total Page Footer Height
            If Me.GetType Is GetType(InsightReport) Then
                For Each Subarea As SubArea In DirectCast(Me, InsightReport).PageFooter.SubAreas
                    TotalFooterHeight = TotalFooterHeight + Subarea.Height
                Next Subarea
            End If


            'Return the aggregated Heights
            Return TotalBandHeight + TotalDetailHeight + TotalHeaderHeight + TotalFooterHeight
        End Get
    End Property

    Public Sub AddBand(ByVal Band As Band)
        Me.ChildBands.Add(Band)
    End Sub

    Public Sub Clear()
        ' Header and footer are cleared in place, so both must be non-Nothing; details and bands
        ' get new empty lists, which drops the old references.
        m_Header.Clear()
        m_Footer.Clear()
        m_Details = New List(Of Detail)
        m_ChildBands = New List(Of Band)
    End Sub

    Public MustOverride ReadOnly Property isBand() As Boolean
#End Region

End Class
