''' <summary>
''' Represents a report band: a segment that owns one header, a list of detail areas and one footer.
''' It also carries design settings (bound data column, page break, keep-together, and the OrderBy
''' and GroupBy formulas) and several values hidden from the property grid. Both constructors end in
''' SetDefaults, which gives the band a fresh header and footer owned by itself, an empty detail
''' list, empty publish and description values, and new OrderBy and GroupBy formulas. Clone copies
''' the base element values and rebuilds the target's header, footer and details so they belong to
''' the target, then has this band's header and footer copy themselves into the new ones.
''' BandNameExists follows the first-child chain of bands starting from the owning report.
''' </summary>
Public Class Band
    Inherits SegmentBase

    Private m_BandDataColumn As String
    Private m_NewPage As Boolean
    Private m_KeepTogether As Boolean
    Private m_BandValue As Object = Nothing
    Private m_Parent As SegmentBase
    Private m_ReportBand As Band
    ''' <summary>
    ''' Stored as a String even though the matching property is typed Object, so whatever is
    ''' assigned through the property is converted to String on the way in.
    ''' </summary>
    Private m_SectionBandDescriptionColumnValue As String
    Private m_PublishContactIDValue As Guid
    Private m_PublishEmailColumnValue As String
    Private m_PublishSMSColumnValue As String
    Private m_OrderBy As BooleanFormula
    Private m_GroupBy As BooleanFormula
    Private m_DataObject As Object

#Region "Properties"
    ''' <summary>
    ''' Gets or Sets the formula deciding whether the band is included in the grouping of the report
    ''' </summary>
    <System.ComponentModel.Category("Design")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("Set to true if the band is to be included in the grouping of the report ")>
    Public Property GroupBy As BooleanFormula
        Get
            Return m_GroupBy
        End Get
        Set(value As BooleanFormula)
            m_GroupBy = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the formula deciding whether the band is included in the sort order of the report
    ''' </summary>
    <System.ComponentModel.Category("Design")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("Set to true if the band is to be included in the sort order of the report ")>
    Public Property OrderBy As BooleanFormula
        Get
            Return m_OrderBy
        End Get
        Set(value As BooleanFormula)
            m_OrderBy = value
        End Set
    End Property


    ''' <summary>
    ''' Gets or Sets the data column bound to this band
    ''' </summary>
    <System.ComponentModel.Category("Design")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("The data column bound to this band")>
    Public Property BandDataColumn As String
        Get
            Return m_BandDataColumn
        End Get
        Set(value As String)
            m_BandDataColumn = value
        End Set
    End Property


    ''' <summary>
    ''' Gets or Sets whether a new page is required for this band
    ''' </summary>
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


    ''' <summary>
    ''' A plain flag; nothing in this class reads it, so any keep-together behaviour lives with
    ''' whoever consumes the band.
    ''' </summary>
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

    ''' <summary>
    ''' Specifies the value of the files in the band - used by the 
    ''' designer tool to provide context for the designers.
    ''' This provides a good way of previewing a band in the Designer and also a 
    ''' good way to handle situations where the data column is linked from a sub table 
    ''' which does not contain a value relating to the current row of data
    ''' </summary>

    <System.ComponentModel.Browsable(False)>
    Public Property BandValue As Object
        Get
            Return m_BandValue
        End Get
        Set(value As Object)
            m_BandValue = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property ReportBand As Band
        Get
            Return m_ReportBand
        End Get
        Set(value As Band)
            m_ReportBand = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property SectionBandDescriptionColumnValue As Object
        Get
            Return m_SectionBandDescriptionColumnValue
        End Get
        Set(value As Object)
            m_SectionBandDescriptionColumnValue = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property PublishContactIDValue As Guid
        Get
            Return m_PublishContactIDValue
        End Get
        Set(value As Guid)
            m_PublishContactIDValue = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property PublishEmailColumnValue As String
        Get
            Return m_PublishEmailColumnValue
        End Get
        Set(value As String)
            m_PublishEmailColumnValue = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property PublishSMSColumnValue As String
        Get
            Return m_PublishSMSColumnValue
        End Get
        Set(value As String)
            m_PublishSMSColumnValue = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property DataObject As Object
        Get
            Return m_DataObject
        End Get
        Set(value As Object)
            m_DataObject = value
        End Set
    End Property

    ''' <summary>
    ''' Overridden to return True so code holding a SegmentBase can tell a band apart without a type
    ''' test.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Overrides ReadOnly Property isBand As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Leaves Name, Parent and BandDataColumn at their defaults; only the header, details, footer
    ''' and formulas are built.
    ''' </summary>
    Public Sub New()
        SetDefaults()
    End Sub

    ''' <summary>
    ''' Parent is set before Name so that the Name assignment can reach the owning report through
    ''' the parent chain when it checks or generates names.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal Parent As SegmentBase)
        Me.Parent = Parent
        Me.Name = Name
        ' Only this constructor sets the data column to an empty string; the parameterless one
        ' leaves it Nothing.
        BandDataColumn = ""
        SetDefaults()
    End Sub

    Public Overrides Sub Clone(ByVal ClonedObject As Object)
        MyBase.Clone(ClonedObject)
        Dim Band As Band = CType(ClonedObject, Band)
        ' The new header and footer are constructed with the clone as their owner, and Details
        ' becomes an empty list, so detail areas are not carried over to the copy.
        Band.Header = New Header(CType(ClonedObject, SegmentBase))
        Band.Details = New List(Of Detail)
        Band.Footer = New Footer(CType(ClonedObject, SegmentBase))
        Band.NewPage = NewPage
        ' Writes the field directly rather than the property; the setter only assigns, so the
        ' effect is the same.
        Band.m_KeepTogether = KeepTogether
        ' The formulas and the data object are assigned as they are, not rebuilt for the clone,
        ' unlike the header and footer above.
        Band.OrderBy = OrderBy
        Band.GroupBy = GroupBy
        Band.DataObject = DataObject

        ' Copy Header/Footer
        Me.Header.Clone(Band.Header)
        ' Must run after the target's header and footer have been created above, because Clone
        ' writes into the object it is given.
        Me.Footer.Clone(Band.Footer)
        ' Clears only the local variable; the clone passed in by the caller is unaffected.
        Band = Nothing
    End Sub

    ''' <summary>
    ''' In the two-argument constructor this runs after Parent and Name are set, so the header,
    ''' footer and formulas are created with a band that is already attached.
    ''' </summary>
    Private Sub SetDefaults()
        Me.m_Header = New Header(Me)
        Me.m_Details = New List(Of Detail)
        Me.m_Footer = New Footer(Me)
        SectionBandDescriptionColumnValue = ""
        PublishContactIDValue = Guid.Empty
        PublishEmailColumnValue = ""
        PublishSMSColumnValue = ""
        DataObject = Nothing
        ' Each formula receives this band as its owner and its own property name, and is
        ' constructed with True.
        OrderBy = New BooleanFormula(Me, "OrderBy", True)
        GroupBy = New BooleanFormula(Me, "GroupBy", True)
    End Sub

    ''' <summary>
    ''' Compares names without regard to case. It starts at the report's first child band and, at
    ''' each level, moves only to ChildBands(0), so sibling bands and the report itself are never
    ''' compared. Example: with the chain Report -&gt; A -&gt; B, "b" returns True and any other
    ''' name returns False.
    ''' </summary>
    Private Function BandNameExists(ByVal BandName As String) As Boolean
        If Report.ChildBands.Count <> 0 Then
            Dim ChildBand = Report.ChildBands(0)
            Do While ChildBand IsNot Nothing
                If ChildBand.Name.ToLower = BandName.ToLower Then Return True
                ' When a band has no children, the chain ends and the loop exits.
                If ChildBand.ChildBands.Count <> 0 Then
                    ChildBand = ChildBand.ChildBands(0)
                Else
                    ChildBand = Nothing
                End If
            Loop
        End If
        Return False
    End Function


#End Region

End Class
