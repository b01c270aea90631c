Option Explicit On
Option Infer Off
Option Strict On

Imports System.ComponentModel
Imports System.IO

#Region " Insight Report Template "

''' <summary>
''' Intentionally left bank and exists so that when a customer is given a report template from us to use as a basis for their own Insight Report
''' we can change the 'bases' class suffix from 'Shared' to 'Template' and ensure that the underlying base class differences don't break their
''' ability to open the report design under client deployment.
''' </summary>
Public Class InsightReportTemplate
    Inherits InsightReportShared

End Class

#End Region

#Region " Insight Report Shared Base "

''' <summary>
''' A Management of data that is processed or stored whilst faciliating the producing of reports.
''' </summary>
''' <remarks>
''' The Insight Report contains number of items and objects used by both the designer and report extraction engine to facilitate the conversion of
''' one or more input data sources into a single report document file with one or more pages containing information in many different forms that
''' is available all stages of the report process
'''</remarks>
Public Class InsightReportShared
    Inherits InsightReportBase

#Region " Instance Variables "

    Private m_PageOrientation As TortenixCoreEnums.PageOrientationEnum
    Private m_PageHeader As Header
    Private m_PageFooter As Footer
    Private m_Watermark As String
    Private m_PageSizeName As String
    Private m_ReportLayoutType As ReportLayoutTypeEnum
    Private m_VersionMinor As Integer
    Private m_VersionMajor As Integer
    Private m_AvailableImages As Dictionary(Of String, ReportImage)
    Private m_CustomPageWidth As Integer
    Private m_CustomPageHeight As Integer
    Public ParentInsightDocumentReportViewModel As InsightDocumentReportViewModel

#End Region

#Region " Report Design Properties "

    ''' <summary>
    ''' Report Layout Type
    ''' </summary>
    <Category("Design"), Browsable(True), [ReadOnly](False), Description("The Layout Report Type")>
    Public Property ReportLayoutType() As ReportLayoutTypeEnum
        Get
            Return m_ReportLayoutType
        End Get
        Set(value As ReportLayoutTypeEnum)
            m_ReportLayoutType = value
        End Set
    End Property

    ''' <summary>
    ''' Page Orientation
    ''' </summary>
    <Category("Design"), Browsable(True), [ReadOnly](False), Description("The Page Orientation")>
    Public Property PageOrientation() As TortenixCoreEnums.PageOrientationEnum
        Get
            Return m_PageOrientation
        End Get
        Set(ByVal vPageOrientation As TortenixCoreEnums.PageOrientationEnum)
            m_PageOrientation = vPageOrientation
        End Set
    End Property

    <Browsable(False)>
    Public Property PageHeader() As Header
        Get
            Return m_PageHeader
        End Get
        Set(value As Header)
            m_PageHeader = value
        End Set
    End Property

    <Browsable(False)>
    Public Property PageFooter() As Footer
        Get
            Return m_PageFooter
        End Get
        Set(value As Footer)
            m_PageFooter = value
        End Set
    End Property

    ''' <summary>
    ''' Page Background
    ''' </summary>
    <Category("Design"), Browsable(True), [ReadOnly](False), Description("The Page Watermark")>
    Public Property Watermark() As String
        Get
            Return m_Watermark
        End Get
        Set(ByVal value As String)
            m_Watermark = value
        End Set
    End Property

    ''' <summary>
    ''' Page Size
    ''' </summary>
    <Category("Design"), Browsable(True), [ReadOnly](True), Description("The Page Size")>
    Public Property PageSizeName() As String
        Get
            Return m_PageSizeName
        End Get
        Set(ByVal value As String)
            m_PageSizeName = value
        End Set
    End Property

    ''' <summary>
    ''' Custom Page Width (only if page size is custom)
    ''' </summary>
    <Category("Design"), Browsable(True), [ReadOnly](True), Description("The Report Custom Page Width")>
    Public Property CustomPageWidth() As Integer
        Get
            Return m_CustomPageWidth
        End Get
        Set(ByVal value As Integer)
            m_CustomPageWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Custom Page Height (only if page size is custom)
    ''' </summary>
    <Category("Design"), Browsable(True), [ReadOnly](True), Description("The Report Custom Page Height")>
    Public Property CustomPageHeight() As Integer
        Get
            Return m_CustomPageHeight
        End Get
        Set(ByVal value As Integer)
            m_CustomPageHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Version Major
    ''' </summary>
    <Category("Design"), Browsable(True), [ReadOnly](False), Description("The Report Major Version")>
    Public Property VersionMajor() As Integer
        Get
            Return m_VersionMajor
        End Get
        Set(ByVal value As Integer)
            m_VersionMajor = value
        End Set
    End Property

    ''' <summary>
    ''' Version Minor
    ''' </summary>
    <Category("Design"), Browsable(True), [ReadOnly](False), Description("The Report Monor Version")>
    Public Property VersionMinor() As Integer
        Get
            Return m_VersionMinor
        End Get
        Set(ByVal value As Integer)
            m_VersionMinor = value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property AvailableImages As Dictionary(Of String, ReportImage)
        Get
            ' The dictionary is created on first read, so callers never get Nothing. Keys use
            ' the default string comparer, which is case-sensitive.
            If m_AvailableImages Is Nothing Then
                m_AvailableImages = New Dictionary(Of String, ReportImage)
            End If
            Return m_AvailableImages
        End Get
    End Property

#End Region

#Region " Additional Properties "

    ''' <summary>
    ''' Report page width in TWIPS
    ''' </summary>
    <Category("Design"), Browsable(True), [ReadOnly](True), Description("The width of the report page including any margins")>
    Public Overrides Property PageWidth() As Short
        Get
            ' The width swaps with orientation. Portrait takes the size definition's width,
            ' and any other orientation takes its height. A definition of 11906 by 16838 gives
            ' 11906 in portrait and 16838 in landscape. Any failure in the lookup or in the
            ' Short conversion is replaced by a plain exception naming PageSizeName, and the
            ' original exception is dropped. Assigning this property has no effect because the
            ' value is always derived.
            Try
                If PageOrientation = TortenixCoreEnums.PageOrientationEnum.Portrait Then
                    Return CShort(PageSizes.PageSizeDefinitions(PageSizeName).PageWidth)
                Else
                    Return CShort(PageSizes.PageSizeDefinitions(PageSizeName).PageHeight)
                End If
            Catch ex As Exception
                Throw New Exception("Page Size of " & PageSizeName & " not supported")
            End Try
        End Get
        Set(ByVal value As Short)

        End Set
    End Property

    ''' <summary>
    ''' Report page height in TWIPS
    ''' </summary>
    <Category("Design"), Browsable(True), [ReadOnly](True), Description("The height of the report page including any margins")>
    Public Overrides Property PageHeight() As Short
        Get
            ' This mirrors PageWidth. Portrait takes the definition's height, and any other
            ' orientation takes its width. Short limits a side to 32767 twips, about 22.75
            ' inches at 1440 twips per inch. Failures are reported the same way as in
            ' PageWidth, and assignments are ignored.
            Try
                If PageOrientation = TortenixCoreEnums.PageOrientationEnum.Portrait Then
                    Return CShort(PageSizes.PageSizeDefinitions(PageSizeName).PageHeight)
                Else
                    Return CShort(PageSizes.PageSizeDefinitions(PageSizeName).PageWidth)
                End If
            Catch ex As Exception
                Throw New Exception("Page Size of " & PageSizeName & " not supported")
            End Try
        End Get
        Set(ByVal value As Short)

        End Set
    End Property

    <Browsable(False)>
    Overrides ReadOnly Property isBand As Boolean
        Get
            Return False
        End Get
    End Property

#End Region

#Region " Subs & Functions "

    ''' <summary>
    ''' Defaults are applied first, then a new page header and footer are built with this report
    ''' passed in. A new report never shares them with another report.
    ''' </summary>
    Public Sub New()
        Call Me.SetDefaults()

        ' Add a default page header and footer to the report
        Me.m_PageHeader = New Header(Me)
        Me.m_PageFooter = New Footer(Me)
    End Sub

    ''' <summary>
    ''' This is the same setup as the parameterless constructor, followed by the given name.
    ''' </summary>
    Public Sub New(ReportName As String)
        Call Me.SetDefaults()

        ' Add a default page header and footer to the report
        Me.m_PageHeader = New Header(Me)
        Me.m_PageFooter = New Footer(Me)
        Me.Name = ReportName
    End Sub

    ''' <summary>
    ''' New report definition created from a current DataIdeas report design
    ''' </summary>
    Public Sub New(ReportDesign As InsightReport)
        ' The base constructor runs first. SetDefaults then overwrites mode, margins and page
        ' settings and empties AvailableImages, so only the values assigned below come from
        ' ReportDesign. The margins stay at the defaults.
        MyBase.New(ReportDesign)
        Call Me.SetDefaults()
        ' This must follow SetDefaults, which sets ReportMode back to Designer.
        Me.ReportMode = ReportModeEnum.Production

        ' Add a default page header and footer to the report
        PageHeader = New Header(Me)
        PageFooter = New Footer(Me)

        ' Transfer DataIdeas report definition properties to report template
        Name = ReportDesign.Name
        PageOrientation = ReportDesign.PageOrientation
        PageSizeName = ReportDesign.PageSizeName
        ReportLayoutType = ReportDesign.ReportLayoutType
        VersionMajor = ReportDesign.VersionMajor
        VersionMinor = ReportDesign.VersionMinor

        ' Clone copies the source into the object passed in, so the page header and footer
        ' created above must exist before these calls.
        ReportDesign.PageHeader.Clone(PageHeader)
        ReportDesign.PageFooter.Clone(PageFooter)

        ' Report Design properties are defined at the report level and not the segment level in V8+
        ReportDesign.Header.Clone(Header)
        ReportDesign.Footer.Clone(Footer)
    End Sub

    ''' <summary>
    ''' Returns the VISIBLE usable report height (any THICKNESS may have caused the height of the control to be reduced)
    ''' </summary>
    Public Overrides Function UseableHeight() As Short
        ' In Designer mode the height comes from MinDesignHeight, not the page, so the same
        ' report can give different results in design and production. In production, a page
        ' 16838 high with the default margins of 20 and 40 gives 16778. The result is not
        ' clamped and goes negative when the margins exceed the height.
        If ReportMode = ReportModeEnum.Designer Then
            Return CShort(Me.MinDesignHeight() - TopMargin - BottomMargin)
        Else
            Return CShort((PageHeight - TopMargin) - BottomMargin)
        End If
    End Function

    ''' <summary>
    ''' Returns the VISIBLE usable report width (any THICKNESS may have caused the width of the control to be reduced)
    ''' </summary>
    Public Overrides Function UseableWidth() As Short
        ' The width does not depend on ReportMode. An 11906 wide page with the default margins
        ' of 20 on each side gives 11866.
        Return CShort((PageWidth - LeftMargin) - RightMargin)
    End Function

    ''' <summary>
    ''' The base reset runs first, then the defaults are reapplied. The page header and footer
    ''' are replaced by new instances rather than cleared in place.
    ''' </summary>
    Public Overrides Sub Clear()
        MyBase.Clear()
        Call SetDefaults()

        ' Add a empty page header and footer to the report
        m_PageHeader = New Header(Me)
        m_PageFooter = New Footer(Me)

    End Sub

    ''' <summary>
    ''' Every constructor and Clear call this. AvailableImages builds its dictionary on first
    ''' read, so clearing it is valid even during construction. "PageSize_A4" must be a key of
    ''' PageSizes.PageSizeDefinitions, or PageWidth and PageHeight throw. Margins are subtracted
    ''' from the page size, so they share its unit.
    ''' </summary>
    Private Sub SetDefaults()

        ' reports created as templates then as reports and then cleared
        AvailableImages.Clear()

        ' Defaults
        ReportMode = ReportModeEnum.Designer
        PageOrientation = TortenixCoreEnums.PageOrientationEnum.Portrait
        PageSizeName = "PageSize_A4"
        VersionMajor = 1
        VersionMinor = 1
        ReportLayoutType = ReportLayoutTypeEnum.Listing
        TopMargin = 20
        BottomMargin = 40
        LeftMargin = 20
        RightMargin = 20

    End Sub


#End Region


End Class


''' <summary>
''' Holds image data for the report. The constructor stores the caller's array itself, not a
''' copy, so later changes to that array show here.
''' </summary>
Public Class ReportImage
    Public ImageType As ImageTypeEnum
    Public ImageName As String
    Public ImageFromTemplate As Boolean
    Public ImageArray() As Byte
    Public Sub New(ImageType As ImageTypeEnum, ImageName As String, ImageFromTemplate As Boolean, ImageArray() As Byte)
        Me.ImageType = ImageType
        Me.ImageName = ImageName
        Me.ImageFromTemplate = ImageFromTemplate
        Me.ImageArray = ImageArray
    End Sub

    Public Sub Save()

    End Sub

    Public Sub Resize(MaxHeight As Integer)

    End Sub
End Class

Public Class InsightSubReport
    Inherits InsightReportBase

#Region " Instance Variables "

    Private m_PageWidth As Short
    Private m_PageHeight As Short
    Private m_DynamicHeight As Boolean
    Private m_DisplayIfNoData As Boolean
    Private m_LinkFilter As String

#End Region

#Region " Editor Methods "

    ''' <summary>
    '''     A page width property.
    ''' </summary>
    <Category("Design"), Browsable(True), [ReadOnly](False), Description("The Page Width")>
    Public Overrides Property PageWidth() As Short
        Get
            Return m_PageWidth
        End Get
        Set(ByVal value As Short)
            m_PageWidth = value
        End Set
    End Property

    ''' <summary>
    '''     A page height property.
    ''' </summary>
    <Category("Design"), Browsable(True), [ReadOnly](False), Description("The Page Height")>
    Public Overrides Property PageHeight() As Short
        Get
            Return m_PageHeight
        End Get
        Set(ByVal value As Short)
            m_PageHeight = value
        End Set
    End Property

    ''' <summary>
    '''     A dynamic height property.
    ''' </summary>
    <Category("Design"), Browsable(True), [ReadOnly](False), Description("Dynamic Height")>
    Public Property DynamicHeight() As Boolean
        Get
            Return m_DynamicHeight
        End Get
        Set(ByVal value As Boolean)
            m_DynamicHeight = value
        End Set
    End Property

    ''' <summary>
    '''     A property to allow the report control to display even if no data.
    ''' </summary>
    <Category("Design"), Browsable(True), [ReadOnly](False), Description("Display the sub report even if no data")>
    Public Property DisplayIfNoData() As Boolean
        Get
            Return m_DisplayIfNoData
        End Get
        Set(ByVal value As Boolean)
            m_DisplayIfNoData = value
        End Set
    End Property

    ''' <summary>
    ''' A property to hold the data link
    ''' </summary>
    <Category("Data"), Browsable(True), [ReadOnly](False), Description("SQL to link the subreport data to its parent data e.g SubReportDataColumnName={ParentReportDataColumn}")>
    Public Property LinkFilter() As String
        Get
            Return m_LinkFilter
        End Get
        Set(ByVal value As String)
            m_LinkFilter = value
        End Set
    End Property

    <Browsable(False)>
    Overrides ReadOnly Property isBand As Boolean
        Get
            Return False
        End Get
    End Property

#End Region

#Region " Subs & Functions "

    ''' <summary>
    ''' Parent must be set before SetDefaults because SetDefaults reads the parent's PageWidth.
    ''' A Nothing parent fails there.
    ''' </summary>
    Public Sub New(ParentReport As InsightReportBase)
        Me.Parent = ParentReport
        Me.SetDefaults()


    End Sub
    ''' <summary>
    ''' New sub report definition created from a current DataIdeas sub report design as used in a report
    ''' </summary>
    Public Sub New(ParentReport As InsightReportBase, ReportDesign As InsightSubReport)
        ' SetDefaults runs after the base constructor, so the design values it resets, save the
        ' margins and width, are copied again below. ReportMode is set afterwards because
        ' SetDefaults resets it to Designer.
        MyBase.New(ReportDesign)
        Me.Parent = ParentReport
        Call Me.SetDefaults()
        Me.ReportMode = ReportModeEnum.Production

        ' Transfer Insight report properties to report controller view object
        Me.Name = ReportDesign.Name
        Me.Background = ReportDesign.Background
        Me.PageBorder = ReportDesign.PageBorder
        Me.PageBorderStroke = ReportDesign.PageBorderStroke
        Me.PageHeight = ReportDesign.PageHeight
        Me.DisplayIfNoData = ReportDesign.DisplayIfNoData
        Me.LinkFilter = ReportDesign.LinkFilter
    End Sub

    ''' <summary>
    ''' Returns the VISIBLE usable report height (any THICKNESS may have caused the height of the control to be reduced)
    ''' </summary>
    Public Overrides Function UseableHeight() As Short
        ' Uses this sub report's own size. The default height of 50 with zero margins gives
        ' 50.
        Return CShort((Me.PageHeight - Me.TopMargin) - Me.BottomMargin)
    End Function

    ''' <summary>
    ''' Returns the VISIBLE usable report width (any THICKNESS may have caused the width of the control to be reduced)
    ''' </summary>
    Public Overrides Function UseableWidth() As Short
        Return CShort((Me.PageWidth - Me.LeftMargin) - Me.RightMargin)
    End Function

    ''' <summary>
    ''' ClonedObject must be an InsightSubReport, or the cast fails. After the base copy, the
    ''' clone gets a new header and footer built around itself and an empty Details list, so
    ''' details are never carried over. This header and footer are then copied into the new
    ''' ones, which is why those are created first.
    ''' </summary>
    Public Overrides Sub Clone(ClonedObject As Object)
        ' Copy Properties
        MyBase.Clone(ClonedObject)

        ' Set defaults for the new object
        Dim SubReportClone As InsightSubReport = CType(ClonedObject, InsightSubReport)
        SubReportClone.Header = New Header(CType(ClonedObject, SegmentBase))
        SubReportClone.Details = New List(Of Detail)
        SubReportClone.Footer = New Footer(CType(ClonedObject, SegmentBase))
        SubReportClone.PageWidth = Me.PageWidth
        SubReportClone.PageHeight = Me.PageHeight
        SubReportClone.DynamicHeight = Me.DynamicHeight
        SubReportClone.DisplayIfNoData = Me.DisplayIfNoData

        ' Copy properties which are not Browsable and therefore not cloned using cloneFromObject
        SubReportClone.EvaluateClassInstance = Me.EvaluateClassInstance ' This property is not Browsable and therefore not cloned using cloneFromObject

        ' Clone segment child objects
        Me.Header.Clone(SubReportClone.Header)
        Me.Footer.Clone(SubReportClone.Footer)

        SubReportClone = Nothing

    End Sub

    Private Sub SetDefaults()
        Me.ReportMode = ReportModeEnum.Designer
        Me.Background = "Transparent"
        Me.PageBorder = PageBorderTypeEnum.None
        Me.PageBorderStroke = "Black"
        Me.PageHeight = 50
        ' The width is copied from the parent once. Later changes to the parent's page size or
        ' orientation do not reach this sub report.
        Me.PageWidth = DirectCast(Parent, InsightReportBase).PageWidth
        ' With zero margins the usable area equals the page, which is 50 high by default.
        Me.TopMargin = 0
        Me.BottomMargin = 0
        Me.LeftMargin = 0
        Me.RightMargin = 0
        Me.DisplayIfNoData = False
        Me.LinkFilter = ""
    End Sub

#End Region

End Class



#End Region

#Region " Insight Segment Base "

Public MustInherit Class SegmentBase
    Inherits ReportElement

    ' The header
    Protected Friend m_Header As Header
    ' The details
    Protected Friend m_Details As List(Of Detail)
    ' The footer
    Protected Friend m_Footer As Footer

#Region " Instance Variables "

    Private m_ChildBands As List(Of Band)

#End Region

#Region " Interfaces "

    Public MustOverride ReadOnly Property isBand As Boolean

    <Browsable(False)>
    Public ReadOnly Property DesignBand As Band
        Get
            ' The first band is the design band. Nothing is returned when there are no bands.
            If ChildBands.Count = 0 Then
                Return Nothing
            Else
                Return ChildBands(0)
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property ChildBands() As List(Of Band)
        Get
            If m_ChildBands Is Nothing Then
                m_ChildBands = New List(Of Band)
            End If
            Return m_ChildBands
        End Get
    End Property

    <Browsable(False)>
    Public Property Header() As Header
        Get
            Return m_Header
        End Get
        Set(ByVal vHeader As Header)
            m_Header = vHeader
        End Set
    End Property
    <Browsable(False)>
    Public ReadOnly Property DesignDetail() As Detail
        Get
            ' The first detail is the design detail, and an empty list gives Nothing. Details
            ' must already be assigned, since m_Details stays Nothing until Clear or the
            ' setter fills it.
            If Details.Count = 0 Then
                Return Nothing
            Else
                Return Details(0)
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property HasDetail As Boolean
        Get
            ' Details must already be assigned. An empty list gives False.
            If Details.Count = 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    <Browsable(False)>
    Public Property Details() As List(Of Detail)
        Get
            Return m_Details
        End Get
        Set(ByVal vDetails As List(Of Detail))
            m_Details = vDetails
        End Set
    End Property

    <Browsable(False)>
    Public Property Footer() As Footer
        Get
            Return m_Footer
        End Get
        Set(ByVal vFooter As Footer)
            m_Footer = vFooter
        End Set
    End Property

    ''' <summary>
    ''' Measure the height based on if the area is visible and the calculated ht
    ''' </summary>
    ''' <remarks>only used in design, render uses render controller</remarks>
    <Browsable(False)>
    Public ReadOnly Property Height As Short
        Get
            ' Sums the bands, every detail's sub areas, the header and the footer, plus the
            ' page header and footer for a report. The totals are held in Short, so they
            ' cannot represent more than 32767. Details must not be Nothing, but Header and
            ' Footer may be.
            Dim DetailHeight As Short
            Dim HeaderHeight As Short
            Dim FooterHeight As Short

            Dim BandsHeight As Short

            For Each Band As Band In ChildBands
                BandsHeight += Band.Height
            Next

            ' Get all the details
            For Each Detail As Detail In Me.Details
                For Each SubArea As SubArea In Detail.SubAreas
                    DetailHeight += SubArea.Height
                Next
            Next

            ' Get all the headers
            If Me.Header IsNot Nothing Then
                For Each SubArea As SubArea In Me.Header.SubAreas
                    HeaderHeight += SubArea.Height
                Next
            End If

            ' Get all the footers
            If Me.Footer IsNot Nothing Then
                For Each SubArea As SubArea In Me.Footer.SubAreas
                    FooterHeight += SubArea.Height
                Next
            End If

            ' Get all the report headers and footers
            If GetType(InsightReport) Is Me.GetType Then
                For Each SubArea As SubArea In DirectCast(Me, InsightReport).PageHeader.SubAreas
                    HeaderHeight += SubArea.Height
                Next
                For Each SubArea As SubArea In DirectCast(Me, InsightReport).PageFooter.SubAreas
                    FooterHeight += SubArea.Height
                Next
            End If

            Return CShort(BandsHeight + DetailHeight + HeaderHeight + FooterHeight)
        End Get
    End Property

#End Region

#Region " SubsAndFunctions "

    Public Sub AddBand(Band As Band)
        ChildBands.Add(Band)
    End Sub

    ' Reset the report definition area to a blank report.
    Public Sub Clear()
        ' The header and footer must exist. Details and bands get new empty lists, so lists
        ' held elsewhere keep their old items.
        m_Header.Clear()
        m_Footer.Clear()
        m_Details = New List(Of Detail)
        m_ChildBands = New List(Of Band)
    End Sub

#End Region

End Class

#End Region

#Region " GenerateReport_EventArgs "

Public Class GenerateReport_EventArgs
    Inherits EventArgs 'if we have special needs make yo'own EventArgs derived class.
    Public AnalysisDocumentData As InsightDocumentData

#Region " Subs & Functions "

    Public Sub New(AnalysisDocumentData As InsightDocumentData)
        Me.AnalysisDocumentData = AnalysisDocumentData
    End Sub       ' Sub New

#End Region

End Class

#End Region

#Region " GetPublishData_EventArgs "

Public Class InsightGetPublishData_EventArgs
    Inherits EventArgs 'if we have special needs make yo'own EventArgs derived class.

    Private _PublishContactID As Guid
    Public Property PublishContactID As Guid
        Get
            Return _PublishContactID
        End Get
        Set(value As Guid)
            _PublishContactID = value
        End Set
    End Property

    Private _DataObject As Object
    Public Property DataObject As Object
        Get
            Return _DataObject
        End Get
        Set(value As Object)
            _DataObject = value
        End Set
    End Property

    Public Sub New(PublishContactID As Guid, DataObject As Object)
        Me.PublishContactID = PublishContactID
        Me.DataObject = DataObject
    End Sub       ' Sub New
End Class

#End Region

#Region " PrintDocument_EventArgs "

Public Class PrintDocument_EventArgs
    Inherits EventArgs 'if we have special needs make yo'own EventArgs derived class.


    Public DocumentPrintName As String

    Public DocumentProgress As Integer

    Public Sub New(ByVal DocumentPrintName As String, ByVal DocumentProgress As Integer)
        Me.DocumentPrintName = DocumentPrintName
        Me.DocumentProgress = DocumentProgress
    End Sub

End Class

#End Region

#Region " ReadReportData_EventArgs "

Public Class ReadReportData_EventArgs
    Inherits EventArgs 'if we have special needs make yo'own EventArgs derived class.

    Public Success As Boolean
    Public ErrorMessage As String

    Public Sub New(Success As Boolean, ErrorMessage As String)
        Me.Success = Success
        Me.ErrorMessage = ErrorMessage
    End Sub

End Class


#End Region

#Region " ProcessReportObject_EventArgs "

Public Class ProcessReportObject_EventArgs
    Inherits EventArgs 'if we have special needs make yo'own EventArgs derived class.

    Public Enum ProcessReportObjectStageEnum
        OpenDesign
        WritePages
    End Enum


    Public ReportElement As ReportElement
    Public Report As InsightReport
    Public ProcessReportObjectStage As ProcessReportObjectStageEnum

    Public Sub New(ReportElement As ReportElement, Report As InsightReport, ProcessReportObjectStage As ProcessReportObjectStageEnum)
        Me.ReportElement = ReportElement
        Me.Report = Report
        Me.ProcessReportObjectStage = ProcessReportObjectStage
    End Sub

End Class

#End Region

#Region " ProgressReport_EventArgs "

Public Class ProgressReport_EventArgs
    Inherits EventArgs 'if we have special needs make yo'own EventArgs derived class.

    Public Stage As Integer
    Public StagePercentage As Integer

    Public Sub New(Stage As Integer, StagePercentage As Integer)
        Me.Stage = Stage
        ' Only values above 100 are capped, so 150 becomes 100. Negative values pass through
        ' unchanged.
        If StagePercentage > 100 Then
            StagePercentage = 100
        End If
        Me.StagePercentage = StagePercentage
    End Sub

End Class

#End Region
