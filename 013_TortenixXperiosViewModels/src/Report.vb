' Provides the shared base for report designer elements and the Band segment type. Each element
' finds its report by walking Parent links upward, and design-time edits use that link to flag the
' owning document as modified. In Design mode, the Name setter makes names unique: it counts
' existing objects to propose a numbered name, then probes ObjectNameExists until the name is
' free. Lookups for names, image keys and image heights all use the same route: page header and
' footer, report header, footer and first detail, then down the chain of each band's first child
' band. Band adds grouping, sorting and paging options plus runtime-only values, and its
' constructors give it an empty header, detail list and footer.
Imports Tortenix.Xperios.Core

Public MustInherit Class ReportElement
    Inherits BaseViewModel

#Region " Property Definitions "

    ''' <summary>
    ''' Starts as an empty string so name comparisons and lookups see "" rather than Nothing before
    ''' the first assignment.
    ''' </summary>
    Private m_Name As String = ""
    ''' <summary>
    ''' IsNot compares references, so assigning the same BooleanFormula instance again does nothing;
    ''' only a real change raises the notification and marks the document modified.
    ''' </summary>
    <System.ComponentModel.Category("Design")> <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)> <System.ComponentModel.Description("Is Object Visible")>
    Public Property Visible() As BooleanFormula
        Get
            Return m_Visible
        End Get
        Set(ByVal value As BooleanFormula)
            If m_Visible IsNot value Then
                If Me.ChangePropertyValue(m_Visible, value) Then
                    RaisePropertyChanged("Visible")
                    SetModified()
                End If
            End If
        End Set
    End Property
    Private m_Visible As BooleanFormula

    ''' <summary>
    ''' Selection changes raise PropertyChanged but never call SetModified, so selecting an element
    ''' does not mark the document as changed.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property Selected() As Boolean
        Get
            Return m_Selected
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(m_Selected, value) Then
                RaisePropertyChanged("Selected")
            End If
        End Set
    End Property
    Private m_Selected As Boolean

    ''' <summary>
    ''' Shown read-only in the property grid, but code can still set it; Clone copies it through
    ''' this setter.
    ''' </summary>
    <System.ComponentModel.Category("Design")> <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(True)> <System.ComponentModel.Description("Object belongs to Template")>
    Public Property TemplateElement() As Boolean
        Get
            Return m_TemplateElement
        End Get
        Set(ByVal value As Boolean)
            If m_TemplateElement <> value Then
                If Me.ChangePropertyValue(m_TemplateElement, value) Then
                    RaisePropertyChanged("TemplateElement")
                    SetModified()
                End If
            End If
        End Set
    End Property
    Private m_TemplateElement As Boolean

    ''' <summary>
    ''' This link forms the chain that Report, ParentReport and RefeshHeight walk; changing it does
    ''' not mark the document modified.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property Parent() As ReportElement
        Get
            Return m_Parent
        End Get
        Set(ByVal value As ReportElement)
            If Me.ChangePropertyValue(m_Parent, value) Then
                RaisePropertyChanged("Parent")
            End If
        End Set
    End Property
    Private m_Parent As ReportElement

    <System.ComponentModel.Category("(Name)")> <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)> <System.ComponentModel.Description("The Object Name")>
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            ' Passing "*" forces the generation branch even when the current name is already "*";
            ' any other value equal to the current name skips the setter entirely.
            If (Not m_Name = value) Or (value = "*") Then
                ' Only Design mode rewrites the proposed name; in other modes the value is stored
                ' as given. Report must be reachable through the Parent chain for this check to
                ' run.
                If (Report.ReportMode = TortenixCoreEnums.ViewModeEnum.Design) Then
                    ' An empty name or "*" asks for a generated name; in a template report it is
                    ' prefixed with "Template", e.g. "TemplateField_4".
                    If (value = "") Or (value = "*") Then
                        Dim s As String = ""

                        If Report.isTemplate Then
                            s = "Template"
                        End If

                        If TypeOf Me Is DisplayObject Then
                            ' The count only seeds the number. For example, with 3 display objects
                            ' the first candidate is "Field_4"; if that name is already taken, the
                            ' loop tries "Field_5", and so on, until ObjectNameExists returns
                            ' False.
                            Dim c As Integer = ObjectCount(Report, GetType(DisplayObject)) + 1
                            value = s & "Field_" & c

                            'Increment Field Count if name exists 
                            While (ObjectNameExists(value))
                                c = c + 1
                                value = s & "Field_" & c
                            End While
                        ElseIf TypeOf Me Is SubArea Then
                            Dim c As Integer = ObjectCount(Report, GetType(SubArea)) + 1
                            value = s & "SubArea_" & c

                            'Increment Field Count if name exists 
                            While (ObjectNameExists(value))
                                c = c + 1
                                value = s & "SubArea_" & c
                            End While
                        Else
                            ' Any element that is neither a DisplayObject nor a SubArea is
                            ' numbered from the count of areas (page header/footer, headers,
                            ' footers, details) and gets the "GroupArea_" prefix.
                            Dim c As Integer = ObjectCount(Report, GetType(AreaBase)) + 1
                            value = s & "GroupArea_" & c

                            'Increment Field Count if name exists 
                            While (ObjectNameExists(value))
                                c = c + 1
                                value = s & "GroupArea_" & c
                            End While
                        End If
                    Else
                        'Increment Suffix if name exists. (Need to extract from proposed name.) 
                        Dim suffix As Integer = 0
                        While (ObjectNameExists(value))
                            Dim base As String = value
                            Dim suffix_pos As Int16 = base.LastIndexOf("_")
                            Dim suffix_temp As Integer

                            ' Only a trailing "_<integer>" is stripped. For example, "Amount_3"
                            ' becomes base "Amount" with suffix 4, while "Amount_x" keeps its full
                            ' text as the base.
                            If ((suffix_pos >= 0) AndAlso Integer.TryParse(base.Substring(suffix_pos + 1), suffix_temp)) Then
                                base = base.Substring(0, suffix_pos)
                                suffix = suffix_temp + 1
                            End If
                            IncrementSuffixForObjectWithName(Report, base, suffix)
                            value = base & "_" & suffix
                        End While
                    End If
                End If

                ' Runs in every mode and after any renaming above; Name changes raise
                ' PropertyChanged but do not call SetModified.
                If Me.ChangePropertyValue(m_Name, value) Then
                    RaisePropertyChanged("Name")
                End If
            End If
        End Set
    End Property

#End Region

#Region " Functions "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Starts at Me, so a report returns itself, and walks Parent links until it meets an
    ''' InsightReportBase. The result is recomputed on each call. If the chain ends first, R.Parent
    ''' is read on Nothing and throws.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Report() As InsightReportBase
        Get
            Dim R As ReportElement = Me

            While (Not TypeOf R Is InsightReportBase)
                R = R.Parent
            End While
            Return R
        End Get
    End Property

    Private m_ParentReport As InsightReportBase
    ''' <summary>
    ''' Starts from Parent rather than Me and stops only on the exact type InsightReport, because
    ''' GetType Is ignores subclasses. An element with no Parent gets Nothing. The first non-Nothing
    ''' result is cached and not reset when Parent changes later.
    ''' </summary>
    Private ReadOnly Property ParentReport() As InsightReportBase
        Get
            If (m_ParentReport Is Nothing) AndAlso (Not Me.Parent Is Nothing) Then

                Dim R As ReportElement = Me.Parent
                While (Not R.GetType Is GetType(InsightReport))
                    R = R.Parent
                End While
                m_ParentReport = R
            End If
            Return m_ParentReport
        End Get
    End Property

    ''' <summary>
    ''' Only a top-level report (one whose own Parent is Nothing) flags its document view model as
    ''' modified; elements of a report that has a Parent change nothing. The cast requires that
    ''' report to be an InsightReportShared.
    ''' </summary>
    Protected Sub SetModified()
        If (Not Me.ParentReport Is Nothing) AndAlso (Me.ParentReport.Parent Is Nothing) Then
            CType(Me.ParentReport, InsightReportShared).ParentInsightDocumentReportViewModel.Modified = True
        End If
    End Sub

    ''' <summary>
    ''' Copies only Name and TemplateElement; Visible, Selected and Parent are not copied. Name is
    ''' set through its setter, so in Design mode a clone whose report already holds that name
    ''' receives a suffixed variant instead.
    ''' </summary>
    Public Overridable Sub Clone(ByVal ClonedObject As Object)
        Dim ClonedReportElement As ReportElement
        ClonedReportElement = ClonedObject

        ClonedReportElement.Name = Me.Name
        ClonedReportElement.TemplateElement = Me.TemplateElement

    End Sub

    ''' <summary>
    ''' Matching ignores case and covers both SubArea and DisplayObject names. Only the first Detail
    ''' of each segment is searched, and only the first child band at each level, so sibling bands
    ''' are never visited. Page header and footer are checked only when isReport is true, via a cast
    ''' to InsightReport.
    ''' </summary>
    Public Function ObjectNameExists(ByVal ObjectName As String) As Boolean

        'Report Level

        If Report.isReport Then


            ' Unlike ObjectCount, this path does not check areas for Nothing; each area passed
            ' here must exist.
            If ObjectNameExistsInArea(CType(Report, InsightReport).PageHeader, ObjectName) Then
                Return True
            End If
            If ObjectNameExistsInArea(CType(Report, InsightReport).PageFooter, ObjectName) Then
                Return True
            End If

        End If
        'Header
        If ObjectNameExistsInArea(Report.Header, ObjectName) Then
            Return True
        End If

        'Footer
        If ObjectNameExistsInArea(Report.Footer, ObjectName) Then
            Return True
        End If

        ' Detail (First One)
        If Report.Details.Count <> 0 Then
            If ObjectNameExistsInArea(Report.Details.Item(0), ObjectName) Then
                Return True
            End If
        End If

        If Report.ChildBands.Count <> 0 Then
            Dim BBand As Band

            BBand = Report.ChildBands.Item(0)
            While BBand IsNot Nothing
                'header
                If ObjectNameExistsInArea(BBand.Header, ObjectName) Then
                    Return True
                End If
                'footer
                If ObjectNameExistsInArea(BBand.Footer, ObjectName) Then
                    Return True
                End If

                'details
                If (BBand.Details.Count <> 0) Then
                    If ObjectNameExistsInArea(BBand.Details.Item(0), ObjectName) Then
                        Return True
                    End If
                End If

                If BBand.ChildBands.Count <> 0 Then
                    BBand = BBand.ChildBands.Item(0)
                Else
                    BBand = Nothing
                End If
            End While
        End If
        Return False
    End Function

    ''' <summary>
    ''' Uses the same route as ObjectNameExists but matches image keys, ignoring case, instead of
    ''' names.
    ''' </summary>
    Public Function ImageKeyExists(ByVal ImageKey As String) As Boolean

        'Report Level
        If Report.isReport Then


            If ImageKeyExistsInArea(CType(Report, InsightReport).PageHeader, ImageKey) Then
                Return True
            End If
            If ImageKeyExistsInArea(CType(Report, InsightReport).PageFooter, ImageKey) Then
                Return True
            End If

        End If
        'Header
        If ImageKeyExistsInArea(Report.Header, ImageKey) Then
            Return True
        End If

        'Footer
        If ImageKeyExistsInArea(Report.Footer, ImageKey) Then
            Return True
        End If

        ' Detail (First One)
        If Report.Details.Count <> 0 Then
            If ImageKeyExistsInArea(Report.Details.Item(0), ImageKey) Then
                Return True
            End If
        End If

        If Report.ChildBands.Count <> 0 Then
            Dim BBand As Band

            BBand = Report.ChildBands.Item(0)
            While BBand IsNot Nothing
                'header
                If ImageKeyExistsInArea(BBand.Header, ImageKey) Then
                    Return True
                End If
                'footer
                If ImageKeyExistsInArea(BBand.Footer, ImageKey) Then
                    Return True
                End If

                'details
                If (BBand.Details.Count <> 0) Then
                    If ImageKeyExistsInArea(BBand.Details.Item(0), ImageKey) Then
                        Return True
                    End If
                End If

                If BBand.ChildBands.Count <> 0 Then
                    BBand = BBand.ChildBands.Item(0)
                Else
                    BBand = Nothing
                End If
            End While
        End If
        Return False
    End Function


    ''' <summary>
    ''' Checks each SubArea's own name before its display objects and returns on the first match.
    ''' </summary>
    Private Function ObjectNameExistsInArea(ByVal Area As AreaBase, ByVal ObjectName As String) As Boolean
        For Each SubArea As SubArea In Area.SubAreas
            If SubArea.Name.ToLower = ObjectName.ToLower Then
                ' FIeld name exists
                Return True
            End If

            For Each DisplayObject As DisplayObject In SubArea.DisplayObjects
                If DisplayObject.Name.ToLower = ObjectName.ToLower Then
                    ' FIeld name exists
                    Return True
                End If
            Next
        Next
        Return False

    End Function

    ''' <summary>
    ''' Relies on every display object whose DisplayObjectType is Image being an ImageDisplay,
    ''' because the DirectCast that follows would fail otherwise.
    ''' </summary>
    Private Function ImageKeyExistsInArea(ByVal Area As AreaBase, ByVal ImageKey As String) As Boolean
        For Each SubArea As SubArea In Area.SubAreas
            For Each DisplayObject As DisplayObject In SubArea.DisplayObjects
                If (DisplayObject.DisplayObjectType = DisplayObjectTypeEnum.Image) AndAlso (DirectCast(DisplayObject, ImageDisplay).ImageKey.ToLower = ImageKey.ToLower) Then
                    'image key exists
                    Return True
                End If
            Next
        Next
        Return False
    End Function


    ''' <summary>
    ''' Returns Number of Areas in Band
    ''' </summary>
    ''' <param name="Band"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Function ObjectCount(ByVal Band As SegmentBase, ObjectType As Type) As Integer
        Dim Cnt As Integer = 0

        If ObjectType Is GetType(DisplayObject) Then
            If TypeOf Band Is InsightReportShared Then
                ' Page Header
                If CType(Band, InsightReportShared).PageHeader IsNot Nothing Then
                    For Each SubArea As SubArea In CType(Band, InsightReportShared).PageHeader.SubAreas
                        Cnt = Cnt + SubArea.DisplayObjects.Count
                    Next
                End If
                ' Page Footer
                If CType(Band, InsightReportShared).PageFooter IsNot Nothing Then
                    For Each SubArea As SubArea In CType(Band, InsightReportShared).PageFooter.SubAreas
                        Cnt = Cnt + SubArea.DisplayObjects.Count
                    Next
                End If
            End If
            If Band.Header IsNot Nothing Then
                For Each SubArea As SubArea In Band.Header.SubAreas
                    Cnt = Cnt + SubArea.DisplayObjects.Count
                Next
            End If
            ' Footer
            If Band.Footer IsNot Nothing Then
                For Each SubArea As SubArea In Band.Footer.SubAreas
                    Cnt = Cnt + SubArea.DisplayObjects.Count
                Next
            End If
            If Band.ChildBands.Count <> 0 Then
                ' Example: a page header with 2 objects, an empty page footer, a report header
                ' with 1 and a child band whose header has 3 and whose first detail has 2 give
                ' 2+1+3+2 = 8. The report's own details are skipped here.
                Cnt = Cnt + ObjectCount(Band.ChildBands.Item(0), ObjectType)
            ElseIf (Band.Details IsNot Nothing) AndAlso (Band.Details.Count <> 0) Then
                For Each SubArea As SubArea In Band.Details.Item(0).SubAreas
                    Cnt = Cnt + SubArea.DisplayObjects.Count
                Next
            End If
            Return Cnt
        End If
        If ObjectType Is GetType(SubArea) Then
            If TypeOf Band Is InsightReportShared Then
                ' Page Header
                If CType(Band, InsightReportShared).PageHeader IsNot Nothing Then
                    Cnt = Cnt + CType(Band, InsightReportShared).PageHeader.SubAreas.Count
                End If
                ' Page Footer
                If CType(Band, InsightReportShared).PageFooter IsNot Nothing Then
                    Cnt = Cnt + CType(Band, InsightReportShared).PageFooter.SubAreas.Count
                End If
            End If
            If Band.Header IsNot Nothing Then
                Cnt = Cnt + Band.Header.SubAreas.Count
            End If
            ' Footer
            If Band.Footer IsNot Nothing Then
                Cnt = Cnt + Band.Footer.SubAreas.Count
            End If
            If Band.ChildBands.Count <> 0 Then
                Cnt = Cnt + ObjectCount(Band.ChildBands.Item(0), ObjectType)
            ElseIf (Band.Details IsNot Nothing) AndAlso (Band.Details.Count <> 0) Then
                Cnt = Cnt + Band.Details.Item(0).SubAreas.Count
            End If
            Return Cnt
        End If


        If ObjectType Is GetType(AreaBase) Then

            If TypeOf Band Is InsightReportShared Then
                ' Page Header
                If CType(Band, InsightReportShared).PageHeader IsNot Nothing Then
                    Cnt = Cnt + 1
                End If
                ' Page Footer
                If CType(Band, InsightReportShared).PageFooter IsNot Nothing Then
                    Cnt = Cnt + 1
                End If
            End If
            If Band.Header IsNot Nothing Then
                Cnt = Cnt + 1
            End If
            ' Footer
            If Band.Footer IsNot Nothing Then
                Cnt = Cnt + 1
            End If
            If Band.ChildBands.Count <> 0 Then
                Cnt = Cnt + ObjectCount(Band.ChildBands.Item(0), ObjectType)
            ElseIf (Band.Details IsNot Nothing) AndAlso (Band.Details.Count <> 0) Then
                ' Counts every Detail area at the deepest band. For DisplayObject and SubArea,
                ' only the first Detail's contents are counted.
                Cnt = Cnt + Band.Details.Count
            End If

            Return Cnt
        End If


        Return 0

    End Function

    ''' <summary>
    ''' Counts the number of DisplayObjects that have an Equal Name to objectname
    ''' </summary>
    ''' <param name="Band"></param>
    ''' <param name="ObjectName"></param>
    ''' <param name="Suffix"></param>
    ''' <remarks></remarks>
    Protected Friend Sub IncrementSuffixForObjectWithName(ByVal Band As SegmentBase, ByVal ObjectName As String, ByRef suffix As Integer)
        ' Page Header
        If TypeOf Band Is InsightReport Then
            ' TypeOf also accepts subclasses of InsightReport, unlike the exact type test in
            ' ParentReport.
            CountMatchingDisplayObjectsInArea(CType(Band, InsightReport).PageHeader, ObjectName, suffix)
            ' Page Footer
            CountMatchingDisplayObjectsInArea(CType(Band, InsightReport).PageFooter, ObjectName, suffix)
        End If
        ' Header
        CountMatchingDisplayObjectsInArea(Band.Header, ObjectName, suffix)
        ' Footer
        CountMatchingDisplayObjectsInArea(Band.Footer, ObjectName, suffix)
        ' Detail 
        If (Band.ChildBands.Count <> 0) Then
            IncrementSuffixForObjectWithName(Band.ChildBands.Item(0), ObjectName, suffix)
        ElseIf (Band.Details.Count <> 0) Then
            CountMatchingDisplayObjectsInArea(Band.Details.Item(0), ObjectName, suffix)
        End If
    End Sub

    ''' <summary>
    ''' Suffix can only grow here, because DisplayObjectEqualsName never lowers it.
    ''' </summary>
    Private Sub CountMatchingDisplayObjectsInArea(ByVal Area As AreaBase, ByVal ObjectName As String, ByRef Suffix As Integer)

        For Each SubArea As SubArea In Area.SubAreas
            For Each DisplayObject As DisplayObject In SubArea.DisplayObjects
                DisplayObjectEqualsName(DisplayObject, ObjectName, Suffix)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Checks if the display objects' suffix number needs to be incremented
    ''' </summary>
    ''' <param name="DisplayObject"></param>
    ''' <param name="ObjectName"></param>
    ''' <param name="Suffix"></param>
    ''' <remarks></remarks>
    Private Sub DisplayObjectEqualsName(ByVal DisplayObject As DisplayObject, ByVal ObjectName As String, ByRef Suffix As Integer)
        'Check exact name match 
        If (DisplayObject.Name.ToLower() = ObjectName.ToLower()) Then
            ' An exact match means the bare base is taken, so at least suffix 1 is needed; a
            ' suffix already raised by other matches is kept.
            If (Suffix = 0) Then
                Suffix = 1
            End If
            Return
        End If

        'See if the object name follows the 'base* + suffix' pattern 
        Dim suffix_pos As Int16 = DisplayObject.Name.LastIndexOf("_")
        ' LastIndexOf splits at the final underscore, so "Amount_A_2" has base "Amount_A" and is
        ' ignored when the base is "Amount".
        If ((suffix_pos >= 0) AndAlso (DisplayObject.Name.Substring(0, suffix_pos).ToLower() = ObjectName.ToLower())) Then
            If CoreFunctions.IsNumeric(DisplayObject.Name.Substring(suffix_pos + 1)) Then
                ' A larger number jumps past it. A smaller or equal number still adds one, so the
                ' result also grows with the number of matches. For example, with suffix 4 and an
                ' object "Amount_2", suffix becomes 5.
                If (CInt(DisplayObject.Name.Substring(suffix_pos + 1)) > Suffix) Then
                    Suffix = CInt(DisplayObject.Name.Substring(suffix_pos + 1)) + 1
                Else
                    Suffix = Suffix + 1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the tallest Height among image displays whose key matches, ignoring case, or 0 when
    ''' none does. It follows the same route as ImageKeyExists, so images in sibling bands or later
    ''' details are ignored. For example, matching images of heights 40 and 55 give 55.
    ''' </summary>
    Public Function ImageMaxHeight(ByVal ImageKey As String) As Integer
        Dim MaxHeight As Integer = 0
        Dim AreaMaxHeight As Integer = 0

        ' Page Header/Footer
        If Report.isReport Then
            AreaMaxHeight = ImageAreaMaxHeight(CType(Report, InsightReport).PageHeader, ImageKey)
            If AreaMaxHeight > MaxHeight Then MaxHeight = AreaMaxHeight
            AreaMaxHeight = ImageAreaMaxHeight(CType(Report, InsightReport).PageFooter, ImageKey)
            If AreaMaxHeight > MaxHeight Then MaxHeight = AreaMaxHeight
        End If
        'Header
        AreaMaxHeight = ImageAreaMaxHeight(Report.Header, ImageKey)
        If AreaMaxHeight > MaxHeight Then MaxHeight = AreaMaxHeight

        'Footer
        AreaMaxHeight = ImageAreaMaxHeight(Report.Footer, ImageKey)
        If AreaMaxHeight > MaxHeight Then MaxHeight = AreaMaxHeight

        ' Detail (First One)
        If Report.Details.Count <> 0 Then
            AreaMaxHeight = ImageAreaMaxHeight(Report.Details.Item(0), ImageKey)
            If AreaMaxHeight > MaxHeight Then MaxHeight = AreaMaxHeight
        End If

        If Report.ChildBands.Count <> 0 Then
            Dim CBand As Band = Report.ChildBands.Item(0)

            While Not CBand Is Nothing
                'header
                AreaMaxHeight = ImageAreaMaxHeight(CBand.Header, ImageKey)
                If AreaMaxHeight > MaxHeight Then MaxHeight = AreaMaxHeight
                'footer
                AreaMaxHeight = ImageAreaMaxHeight(CBand.Footer, ImageKey)
                If AreaMaxHeight > MaxHeight Then MaxHeight = AreaMaxHeight

                'details
                If CBand.Details.Count <> 0 Then
                    AreaMaxHeight = ImageAreaMaxHeight(CBand.Details.Item(0), ImageKey)
                    If AreaMaxHeight > MaxHeight Then MaxHeight = AreaMaxHeight
                End If

                If CBand.ChildBands.Count <> 0 Then
                    CBand = CBand.ChildBands.Item(0)
                Else
                    CBand = Nothing
                End If
            End While
        End If

        Return MaxHeight
    End Function

    ''' <summary>
    ''' Starts from 0, so an area without a matching image adds nothing to the running maximum.
    ''' </summary>
    Private Function ImageAreaMaxHeight(ByVal Area As AreaBase, ByVal ImageKey As String) As Integer
        Dim MaxHeight As Integer = 0

        For Each SubArea As SubArea In Area.SubAreas
            For Each DisplayObject As DisplayObject In SubArea.DisplayObjects
                If (DisplayObject.DisplayObjectType = DisplayObjectTypeEnum.Image) AndAlso (DirectCast(DisplayObject, ImageDisplay).ImageKey.ToLower = ImageKey.ToLower) Then
                    'image key exists
                    If DirectCast(DisplayObject, ImageDisplay).Height > MaxHeight Then MaxHeight = DirectCast(DisplayObject, ImageDisplay).Height
                End If
            Next
        Next
        Return MaxHeight
    End Function

    ''' <summary>
    ''' Raises the Height notification on this element and then on each ancestor, so containers
    ''' bound to Height re-read it; the recursion ends at the element whose Parent is Nothing.
    ''' </summary>
    Public Sub RefeshHeight()
        Me.RaisePropertyChanged("Height")
        If Me.Parent IsNot Nothing Then
            Me.Parent.RefeshHeight()
        End If
    End Sub

#End Region


End Class

''' <summary>
''' The Band properties below are plain fields; setting them raises no PropertyChanged and does not
''' call SetModified.
''' </summary>
Public Class Band
    Inherits SegmentBase

#Region " Property Definitions "


    ''' <summary>
    ''' SetDefaults sets a BooleanFormula built with True, so a new band starts with this formula
    ''' rather than Nothing.
    ''' </summary>
    <System.ComponentModel.Category("Design")> _
    <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("Set to true if the band is to be included in the grouping of the report ")> _
    Public Property GroupBy As BooleanFormula
        Get
            Return m_GroupBy
        End Get
        Set(ByVal value As BooleanFormula)
            m_GroupBy = value
        End Set
    End Property
    Private m_GroupBy As BooleanFormula


    <System.ComponentModel.Category("Design")> _
    <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("Set to true if the band is to be included in the sort order of the report ")> _
    Public Property OrderBy As BooleanFormula
        Get
            Return m_OrderBy
        End Get
        Set(ByVal value As BooleanFormula)
            m_OrderBy = value
        End Set
    End Property
    Private m_OrderBy As BooleanFormula


    <System.ComponentModel.Category("Design")> _
    <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The data column bound to this band")> _
    Public Property BandDataColumn() As String
        Get
            Return m_BandDataColumn
        End Get
        Set(ByVal value As String)
            m_BandDataColumn = value
        End Set
    End Property
    Private m_BandDataColumn As String
    <System.ComponentModel.Category("Design")> _
    <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("Set to true is a new page is require for this band")> _
    Public Property NewPage() As Boolean
        Get
            Return m_NewPage
        End Get
        Set(ByVal value As Boolean)
            m_NewPage = value
        End Set
    End Property
    Private m_NewPage As Boolean

    <System.ComponentModel.Category("Design")> _
    <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("Set to true if all children of this band are to be kept together on one page where possible")> _
    Public Property KeepTogether() As Boolean
        Get
            Return m_KeepTogether
        End Get
        Set(ByVal Value As Boolean)
            m_KeepTogether = Value
        End Set
    End Property
    Private m_KeepTogether As Boolean

    <System.ComponentModel.Browsable(False)> _
    Public Property BandValue() As Object
        Get
            Return m_BandValue
        End Get
        Set(ByVal Value As Object)
            m_BandValue = Value
        End Set
    End Property
    Private m_BandValue As Object = Nothing

    Private m_Parent As SegmentBase

    ''' <summary>
    ''' Runtime only instance of report banddefinition passed from Insight client
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property ReportBand() As Band
        Get
            Return m_ReportBand
        End Get
        Set(ByVal Value As Band)
            m_ReportBand = Value
        End Set
    End Property
    Private m_ReportBand As Band

    ''' <summary>
    ''' Runtime only value saved to database based on the bands SectionBandDescriptionColumn
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property SectionBandDescriptionColumnValue() As Object
        Get
            Return m_SectionBandDescriptionColumnValue
        End Get
        Set(ByVal Value As Object)
            m_SectionBandDescriptionColumnValue = Value
        End Set
    End Property
    Private m_SectionBandDescriptionColumnValue As String

    ''' <summary>
    ''' Runtime only value saved to database based on the bands PublishContactIDValue property in reportsection
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property PublishContactIDValue() As Guid
        Get
            Return m_PublishContactIDValue
        End Get
        Set(ByVal Value As Guid)
            m_PublishContactIDValue = Value
        End Set
    End Property
    Private m_PublishContactIDValue As Guid

    ''' <summary>
    ''' Runtime only value saved to database based on the bands PublishEmailColumn property in reportsection
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property PublishEmailColumnValue() As String
        Get
            Return m_PublishEmailColumnValue
        End Get
        Set(ByVal Value As String)
            m_PublishEmailColumnValue = Value
        End Set
    End Property
    Private m_PublishEmailColumnValue As String

    ''' <summary>
    ''' Runtime only value saved to database based on the bands PublishSLMColumn property in reportsection
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property PublishSMSColumnValue() As String
        Get
            Return m_PublishSMSColumnValue
        End Get
        Set(ByVal Value As String)
            m_PublishSMSColumnValue = Value
        End Set
    End Property
    Private m_PublishSMSColumnValue As String

    ''' <summary>
    ''' Passed from Insight client and available to all client expressions
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property DataObject() As Object
        Get
            Return m_DataObject
        End Get
        Set(ByVal Value As Object)
            m_DataObject = Value
        End Set
    End Property
    Private m_DataObject As Object

    ''' <summary>
    ''' Lets callers tell a band apart through a property instead of a type test.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
 Public Overrides ReadOnly Property isBand() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region " Functions "

    ''' <summary>
    ''' Leaves Name, Parent and BandDataColumn unset, so BandDataColumn stays Nothing here, unlike
    ''' the named constructor, which sets it to "".
    ''' </summary>
    Public Sub New()
        SetDefaults()
    End Sub
    ''' <summary>
    ''' Parent is assigned before Name so that a name setter resolving the report through the Parent
    ''' chain can reach it. SetDefaults runs last and replaces the header, details and footer.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal Parent As SegmentBase)
        MyBase.New()
        Me.Parent = Parent
        Me.Name = Name
        BandDataColumn = ""
        SetDefaults()
    End Sub
    ''' <summary>
    ''' The clone gets its own new Header and Footer, owned by the clone, before this band's
    ''' contents are cloned into them; reversing that order would write into the old areas. Details
    ''' start empty and ChildBands are not touched. OrderBy, GroupBy and DataObject are assigned by
    ''' reference, so the clone shares those instances with this band. BandDataColumn and the
    ''' runtime-only values are not copied.
    ''' </summary>
    Public Overrides Sub Clone(ByVal ClonedObject As Object)

        MyBase.Clone(ClonedObject)
        Dim ClonedBand As Band
        ClonedBand = CType(ClonedObject, Band)
        ClonedBand.Header = New Header(CType(ClonedObject, SegmentBase))
        ClonedBand.Details = New List(Of Detail)
        ClonedBand.Footer = New Footer(CType(ClonedObject, SegmentBase))
        ClonedBand.NewPage = NewPage
        ClonedBand.m_KeepTogether = Me.KeepTogether
        ClonedBand.OrderBy = Me.OrderBy
        ClonedBand.GroupBy = Me.GroupBy
        ClonedBand.DataObject = Me.DataObject
        Me.Header.Clone(ClonedBand.Header)
        Me.Footer.Clone(ClonedBand.Footer)

        ClonedBand = Nothing
    End Sub

    ''' <summary>
    ''' Writes the header, details and footer fields directly, each new and owned by Me. Runtime
    ''' values are reset to "", Guid.Empty and Nothing, and OrderBy and GroupBy each get a new
    ''' BooleanFormula built with True.
    ''' </summary>
    Private Sub SetDefaults()
        Me.m_Header = New Header(Me)
        Me.m_Details = New List(Of Detail)
        Me.m_Footer = New Footer(Me)

        Me.SectionBandDescriptionColumnValue = ""
        Me.PublishContactIDValue = System.Guid.Empty
        Me.PublishEmailColumnValue = ""
        Me.PublishSMSColumnValue = ""
        Me.DataObject = Nothing
        Me.OrderBy = New BooleanFormula(Me, "OrderBy", True)
        Me.GroupBy = New BooleanFormula(Me, "GroupBy", True)

    End Sub

    ''' <summary>
    ''' Compares names ignoring case along the chain of first child bands only, starting below the
    ''' report; sibling bands are never checked.
    ''' </summary>
    Private Function BandNameExists(ByVal BandName As String) As Boolean
        If Report.ChildBands.Count <> 0 Then
            Dim BBand As Band

            BBand = Report.ChildBands.Item(0)
            While BBand IsNot Nothing
                If BBand.Name.ToLower = BandName.ToLower Then
                    Return True
                End If
                If BBand.ChildBands.Count <> 0 Then
                    BBand = BBand.ChildBands.Item(0)
                Else
                    BBand = Nothing
                End If
            End While
        End If
        Return False
    End Function
#End Region

End Class
