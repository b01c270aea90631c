' Defines a full report with page settings: orientation, a named page size, margins, a watermark,
' version numbers, a page header and footer, and a lazily created image dictionary. Page width and
' height are found by looking the page size name up in PageSizes.PageSizeDefinitions, with the two
' sides swapped for any orientation other than portrait. Every constructor and Clear run
' SetDefaults before building a new page header and footer owned by this report. The constructor
' that takes an InsightReport then copies that design's settings and clones its four header and
' footer sections into this report in production mode.
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels

Public Class InsightReportShared
    Inherits InsightReportBase

    Private m_PageOrientation As TortenixCoreEnums.PageOrientationEnum
    Private m_PageHeader As Header
    Private m_PageFooter As Footer
    Private m_Watermark As String

    'Base Report Definitions
    Private m_PageSizeName As String
    Private m_ReportLayoutType As ReportLayoutTypeEnum

    Private m_VersionMinor As Integer
    Private m_VersionMajor As Integer

    ''' <summary>
    ''' Created on first access through AvailableImages, so the field is Nothing until then.
    ''' </summary>
    Private m_AvailableImages As Dictionary(Of String, ReportImage)

    'Dimensions for Custom Page Size
    Private m_CustomPageWidth As Integer
    Private m_CustomPageHeight As Integer

    Public ParentInsightDocumentReportViewModel As InsightDocumentReportViewModel

    <Category("Design")> _
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <Description("The Layout Report Type")> _
    Public Property ReportLayoutType() As ReportLayoutTypeEnum
        Get
            Return m_ReportLayoutType
        End Get
        Set(ByVal value As ReportLayoutTypeEnum)
            m_ReportLayoutType = value
        End Set
    End Property

    <Category("Design")> _
      <Browsable(True)> _
      <[ReadOnly](False)> _
      <Description("The Page Orientation")> _
    Public Property PageOrientation() As TortenixCoreEnums.PageOrientationEnum
        Get
            Return m_PageOrientation
        End Get
        Set(ByVal value As TortenixCoreEnums.PageOrientationEnum)
            m_PageOrientation = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property PageHeader() As Header
        Get
            Return m_PageHeader
        End Get
        Set(ByVal value As Header)
            m_PageHeader = value
        End Set
    End Property

    <Browsable(False)>
    Public Property PageFooter() As Footer
        Get
            Return m_PageFooter
        End Get
        Set(ByVal value As Footer)
            m_PageFooter = value
        End Set
    End Property

    <Category("Design")> _
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <Description("The Page Watermark")> _
    Public Property Watermark() As String
        Get
            Return m_Watermark
        End Get
        Set(ByVal value As String)
            m_Watermark = value
        End Set
    End Property

    ''' <summary>
    ''' ReadOnly(True) only stops editing in a property grid; code can still set this value.
    ''' </summary>
    <Category("Design")> _
  <Browsable(True)> _
  <[ReadOnly](True)> _
  <Description("The Page Size")> _
    Public Property PageSizeName() As String
        Get
            Return m_PageSizeName
        End Get
        Set(ByVal value As String)
            m_PageSizeName = value
        End Set
    End Property

    <Category("Design")> _
  <Browsable(True)> _
  <[ReadOnly](True)> _
  <Description("The Report Custom Page Width")> _
    Public Property CustomPageWidth() As Integer
        Get
            Return m_CustomPageWidth
        End Get
        Set(ByVal value As Integer)
            m_CustomPageWidth = value
        End Set
    End Property

    <Category("Design")> _
  <Browsable(True)> _
  <[ReadOnly](True)> _
  <Description("The Report Custom Page Height")> _
    Public Property CustomPageHeight() As Integer
        Get
            Return m_CustomPageHeight
        End Get
        Set(ByVal value As Integer)
            m_CustomPageHeight = value
        End Set
    End Property

    <Category("Design")> _
      <Browsable(True)> _
      <[ReadOnly](False)> _
      <Description("The Report Major Version")> _
    Public Property VersionMajor() As Integer
        Get
            Return m_VersionMajor
        End Get
        Set(ByVal value As Integer)
            m_VersionMajor = value
        End Set
    End Property

    <Category("Design")> _
      <Browsable(True)> _
      <[ReadOnly](False)> _
      <Description("The Report Monor Version")> _
    Public Property VersionMinor() As Integer
        Get
            Return m_VersionMinor
        End Get
        Set(ByVal value As Integer)
            m_VersionMinor = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property AvailableImages() As Dictionary(Of String, ReportImage)
        Get
            If m_AvailableImages Is Nothing Then
                m_AvailableImages = New Dictionary(Of String, ReportImage)
            End If
            Return m_AvailableImages
        End Get
    End Property

    ''' <summary>
    ''' Portrait returns the definition's width and any other orientation returns its height. The
    ''' setter discards its value, so the width changes only through PageSizeName and
    ''' PageOrientation.
    ''' </summary>
    <Category("Design")> _
      <Browsable(True)> _
      <[ReadOnly](True)> _
      <Description("The width of the report page including any margins")> _
    Public Overrides Property PageWidth() As Short
        Get
            Try
                If PageOrientation = TortenixCoreEnums.PageOrientationEnum.Portrait Then
                    Return PageSizes.PageSizeDefinitions(PageSizeName).PageWidth
                Else
                    Return PageSizes.PageSizeDefinitions(PageSizeName).PageHeight
                End If
            Catch ex As Exception
                Throw New Exception("Page Size of " & PageSizeName & " not supported")
            End Try
        End Get
        Set(ByVal value As Short)
        End Set
    End Property

    ''' <summary>
    ''' Mirrors PageWidth: portrait returns the definition's height and any other orientation its
    ''' width, and assignments are ignored in the same way.
    ''' </summary>
    <Category("Design")> _
      <Browsable(True)> _
      <[ReadOnly](True)> _
      <Description("The height of the report page including any margins")> _
    Public Overrides Property PageHeight() As Short
        Get
            Try
                If PageOrientation = TortenixCoreEnums.PageOrientationEnum.Portrait Then
                    Return PageSizes.PageSizeDefinitions(PageSizeName).PageHeight
                Else
                    Return PageSizes.PageSizeDefinitions(PageSizeName).PageWidth
                End If
            Catch ex As Exception
                Throw New Exception("Page Size of " & PageSizeName & " not supported")
            End Try
        End Get
        Set(ByVal value As Short)
        End Set
    End Property

    <Browsable(False)> _
    Public Overrides ReadOnly Property isBand() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Header and Footer receive this report as their owner.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        SetDefaults()
        m_PageHeader = New Header(Me)
        m_PageFooter = New Footer(Me)
    End Sub

    Public Sub New(ByVal ReportName As String)
        MyBase.New()
        SetDefaults()
        m_PageHeader = New Header(Me)
        m_PageFooter = New Footer(Me)
        Me.Name = ReportName
    End Sub

    ''' <summary>
    ''' SetDefaults runs after MyBase.New, so mode, page settings, margins and images are reset
    ''' before the design's own values are copied over. Margins are not copied back, so they end up
    ''' at the SetDefaults values.
    ''' </summary>
    Public Sub New(ByVal ReportDesign As InsightReport)
        MyBase.New(ReportDesign)
        SetDefaults()

        ' Production mode makes UseableHeight use the real page height instead of MinDesignHeight.
        Me.ReportMode = ReportModeEnum.Production
        PageHeader = New Header(Me)
        PageFooter = New Footer(Me)

        Me.Name = ReportDesign.Name
        Me.PageOrientation = ReportDesign.PageOrientation
        Me.PageSizeName = ReportDesign.PageSizeName
        Me.Watermark = ReportDesign.Watermark
        Me.ReportLayoutType = ReportDesign.ReportLayoutType
        Me.VersionMajor = ReportDesign.VersionMajor
        Me.VersionMinor = ReportDesign.VersionMinor

        ' Each design section is cloned into the section this report has already created rather
        ' than assigned, so PageHeader and PageFooter stay the objects built above.
        ReportDesign.PageHeader.Clone(Me.PageHeader)
        ReportDesign.PageFooter.Clone(Me.PageFooter)
        ReportDesign.Header.Clone(Me.Header)
        ReportDesign.Footer.Clone(Me.Footer)
    End Sub

    ''' <summary>
    ''' In Designer mode the height comes from MinDesignHeight rather than the page size, and both
    ''' modes subtract the top and bottom margins. With the default margins of 20 and 40, a page
    ''' 1000 high gives 940 in production.
    ''' </summary>
    Public Overrides Function UseableHeight() As Short
        If Me.ReportMode = ReportModeEnum.Designer Then
            Return MinDesignHeight() - Me.TopMargin - Me.BottomMargin
        Else
            Return Me.PageHeight - Me.TopMargin - Me.BottomMargin
        End If
    End Function

    ''' <summary>
    ''' With the default margins of 20 on each side, a page 600 wide leaves 560.
    ''' </summary>
    Public Overrides Function UseableWidth() As Short
        Return Me.PageWidth - Me.LeftMargin - Me.RightMargin
    End Function

    ''' <summary>
    ''' SetDefaults and the new page sections are applied after MyBase.Clear, so they are what
    ''' remains once Clear returns.
    ''' </summary>
    Public Overrides Sub Clear()
        MyBase.Clear()
        SetDefaults()
        m_PageHeader = New Header(Me)
        m_PageFooter = New Footer(Me)
    End Sub

    ''' <summary>
    ''' Reaches the dictionary through AvailableImages rather than the field, so on the first call
    ''' the dictionary is created before Clear runs instead of the field being Nothing.
    ''' </summary>
    Private Sub SetDefaults()
        AvailableImages.Clear()

        'Sets the Defaults Here
        Me.ReportMode = ReportModeEnum.Designer
        Me.PageOrientation = TortenixCoreEnums.PageOrientationEnum.Portrait
        ' This name must exist in PageSizes.PageSizeDefinitions, or PageWidth and PageHeight
        ' throw.
        PageSizeName = "PageSize_A4"
        VersionMajor = 1
        VersionMinor = 1
        ReportLayoutType = ReportLayoutTypeEnum.Listing

        Me.TopMargin = 20
        Me.BottomMargin = 40
        Me.LeftMargin = 20
        Me.RightMargin = 20
    End Sub

End Class
