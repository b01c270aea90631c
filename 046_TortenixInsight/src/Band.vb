''' <summary>
''' Represents one grouping level of a report: a segment bound to a data column, with its own
''' Header, list of Detail areas and Footer, flags for a page break and for keeping children
''' together, and GroupBy and OrderBy formulas edited in the property grid through a BooleanFormula
''' editor. Properties marked Browsable(False) hold per-run values and are hidden from the designer
''' grid: the current group value, a description, publish contact, e-mail and SMS values, and a data
''' object. Both constructors end in SetDefaults, Clone copies design settings into another Band,
''' and BandNameExists searches the chain of bands by name.
''' </summary>
Public Class Band
    Inherits SegmentBase

    Private m_BandDataColumn As String
    Private m_NewPage As Boolean
    Private m_KeepTogether As Boolean
    Private m_BandValue As Object
    ' bandvalue is the value of the column below which "this band" is grouped
    Private m_Parent As SegmentBase
    ' is the band that created this band duilt 
    Private m_ReportBand As Band
    Private m_SectionBandDescriptionColumnValue As String

    Private m_PublishContactIDValue As System.Guid
    Private m_PublishEmailColumnValue As String
    Private m_PublishSMSColumnValue As String

    Private m_OrderBy As BooleanFormula
    Private m_GroupBy As BooleanFormula

    Private m_DataObject As Object

    <System.ComponentModel.Category("Design")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("Set to true if the band is to be included in the grouping of the report ")>
    <System.ComponentModel.Editor(GetType(Tortenix.Insight.PropertyEditorBooleanFormula),
    GetType(System.Drawing.Design.UITypeEditor))>
    Public Property GroupBy As BooleanFormula
        Get
            Return m_GroupBy
        End Get
        Set(value As BooleanFormula)
            m_GroupBy = value
        End Set
    End Property

    <System.ComponentModel.Category("Design")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("Set to true if the band is to be included in the sort order of the report ")>
    <System.ComponentModel.Editor(GetType(Tortenix.Insight.PropertyEditorBooleanFormula),
    GetType(System.Drawing.Design.UITypeEditor))>
    Public Property OrderBy As BooleanFormula
        Get
            Return m_OrderBy
        End Get
        Set(value As BooleanFormula)
            m_OrderBy = value
        End Set
    End Property

    <System.ComponentModel.Category("Design")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("The data column bound to this band")>
    Public Property BandDataColumn As String
        Get
            Return m_BandDataColumn
        End Get
        Set(Value As String)
            m_BandDataColumn = Value
        End Set
    End Property

    <System.ComponentModel.Category("Design")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("Set to true is a new page is require for this band")>
    Public Property NewPage As Boolean
        Get
            Return m_NewPage
        End Get
        Set(value As Boolean)
            m_NewPage = value
        End Set
    End Property

    <System.ComponentModel.Category("Design")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("Set to true if all children of this band are to be kept together on one page where possible")>
    Public Property KeepTogether As Boolean
        Get
            Return m_KeepTogether
        End Get
        Set(value As Boolean)
            m_KeepTogether = value
        End Set
    End Property


    <System.ComponentModel.Browsable(False)>
    Public Property BandValue As Object
        Get
            Return m_BandValue
        End Get
        Set(Value As Object)
            m_BandValue = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property ReportBand() As Band
        Get
            Return m_ReportBand
        End Get
        Set(ByVal Value As Band)
            m_ReportBand = Value
        End Set
    End Property

    ''' <summary>
    ''' The property is typed Object but the value is stored through CType to String, so a value
    ''' that cannot convert to a String makes the setter throw.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property SectionBandDescriptionColumnValue() As Object
        Get
            Return m_SectionBandDescriptionColumnValue
        End Get
        Set(ByVal Value As Object)
            m_SectionBandDescriptionColumnValue = CType(Value, String)
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property PublishContactIDValue() As System.Guid
        Get
            Return m_PublishContactIDValue
        End Get
        Set(ByVal Value As System.Guid)
            m_PublishContactIDValue = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property PublishEmailColumnValue() As String
        Get
            Return m_PublishEmailColumnValue
        End Get
        Set(ByVal Value As String)
            m_PublishEmailColumnValue = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property PublishSMSColumnValue() As String
        Get
            Return m_PublishSMSColumnValue
        End Get
        Set(ByVal Value As String)
            m_PublishSMSColumnValue = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property DataObject() As Object
        Get
            Return m_DataObject
        End Get
        Set(Value As Object)
            m_DataObject = Value
        End Set
    End Property

    ''' <summary>
    ''' Leaves Parent and Name unset, so anything that reads Report through this band needs Parent
    ''' assigned first.
    ''' </summary>
    Public Sub New()
        m_BandValue = Nothing
        SetDefaults()
    End Sub

    Public Sub New(Name As String, Parent As SegmentBase)
        m_BandValue = Nothing
        ' Parent must be assigned before Name because the Name setter reads Report, which climbs
        ' the Parent chain to the owning report; in the other order that climb would start from an
        ' unset Parent.
        Me.Parent = Parent
        Me.Name = Name
        BandDataColumn = ""
        SetDefaults()
    End Sub

    ''' <summary>
    ''' Copies this band's design settings into ClonedObject, which must be a Band; the base Clone
    ''' chain runs first and copies Name and TemplateElement.
    ''' </summary>
    Public Overrides Sub Clone(ClonedObject As Object)
        MyBase.Clone(ClonedObject)
        Dim m_ClonedObject As Band
        m_ClonedObject = CType(ClonedObject, Band)
        ' The copy gets a new Header, Details list and Footer, each created with the copy as
        ' owner, so the source areas are never handed over; the Details list starts empty and is
        ' not filled here.
        m_ClonedObject.Header = New Header(ClonedObject)
        m_ClonedObject.Details = New System.Collections.Generic.List(Of Detail)
        m_ClonedObject.Footer = New Footer(ClonedObject)
        m_ClonedObject.NewPage = NewPage
        m_ClonedObject.m_KeepTogether = KeepTogether
        ' OrderBy, GroupBy and DataObject are assigned as they stand, with no Clone call, unlike
        ' Header and Footer.
        m_ClonedObject.OrderBy = OrderBy
        m_ClonedObject.GroupBy = GroupBy
        m_ClonedObject.DataObject = DataObject
        ' Header and Footer content is copied only after the copy's own areas exist, because Clone
        ' writes into a target that is already built.
        Header.Clone(m_ClonedObject.Header)
        Footer.Clone(m_ClonedObject.Footer)
        m_ClonedObject = Nothing
    End Sub

    ''' <summary>
    ''' Shared by both constructors: gives the band areas owned by itself, empty strings for the
    ''' description and publish columns, and GroupBy and OrderBy formulas bound to this band under
    ''' their own property names.
    ''' </summary>
    Private Sub SetDefaults()
        m_Header = New Header(Me)
        m_Details = New System.Collections.Generic.List(Of Detail)
        m_Footer = New Footer(Me)
        SectionBandDescriptionColumnValue = ""
        PublishContactIDValue = Nothing
        PublishEmailColumnValue = ""
        PublishSMSColumnValue = ""
        DataObject = Nothing
        OrderBy = New BooleanFormula(Me, "OrderBy", True)
        GroupBy = New BooleanFormula(Me, "GroupBy", True)
    End Sub

    ''' <summary>
    ''' Case-insensitive search that starts at the report's first child band and follows only the
    ''' first child of each band downward, so bands after index 0 at any level are not examined;
    ''' returns False when the report has no child bands.
    ''' </summary>
    Private Function BandNameExists(BandName As String) As Boolean
        If Report.ChildBands.Count <> 0 Then
            Dim m_ChildBand As Band
            m_ChildBand = Report.ChildBands(0)
            Do Until m_ChildBand Is Nothing
                If m_ChildBand.Name.ToLower = BandName.ToLower Then Return True
                If m_ChildBand.ChildBands.Count <> 0 Then
                    m_ChildBand = m_ChildBand.ChildBands(0)
                Else
                    m_ChildBand = Nothing
                End If
            Loop
        End If
        Return False
    End Function

End Class
