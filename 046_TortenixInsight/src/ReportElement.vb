' Base for every element placed in a report: it holds a name, a parent link, the design-time UI
' element and a template flag, and finds its owning report by climbing Parent links. The Name
' setter does most of the work. In designer mode it replaces a blank or "*" name with a generated
' Field_, SubArea_ or GroupArea_ name, and it gives a name already in use a higher numeric suffix.
' ObjectNameExists, ImageKeyExists and ImageMaxHeight walk the report's page areas, header,
' footer, first detail and then the chain of first child bands. ObjectCount and
' IncrementSuffixForObjectWithName make the same walk recursively to count objects and choose
' suffixes.
Imports System.Windows

Public MustInherit Class ReportElement

    Private m_Name As String = ""
    Private m_Parent As ReportElement
    Private m_DesignUIElement As UIElement
    Private m_TemplateElement As Boolean

    ''' <summary>
    ''' Marked read-only for the property grid only; code can still set it, as Clone does.
    ''' </summary>
    <System.ComponentModel.Category("Design")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(True)> _
    <System.ComponentModel.Description("Object belongs to Template")> _
    Public Property TemplateElement() As Boolean
        Get
            Return m_TemplateElement
        End Get
        Set(ByVal Value As Boolean)
            m_TemplateElement = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property DesignUIElement() As UIElement
        Get
            Return m_DesignUIElement
        End Get
        Set(ByVal Value As UIElement)
            m_DesignUIElement = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property Parent() As ReportElement
        Get
            Return m_Parent
        End Get
        Set(ByVal Value As ReportElement)
            m_Parent = Value
        End Set
    End Property

    <System.ComponentModel.Category("(Name)")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.ReadOnly(False)> _
    <System.ComponentModel.Description("The Object Name")>
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            ' Work happens only when the name changes or "*" is given, so "*" forces a freshly
            ' generated name even when the current name is already "*".
            If m_Name <> Value Or Value = "*" Then
                ' Outside designer mode the value is stored exactly as given, including "" or "*",
                ' with no uniqueness check.
                If Report.ReportMode = ReportTypes.ReportModeEnum.Designer Then
                    If Value = "" Or Value = "*" Then
                        Dim Prefix As String = ""
                        ' Elements of a template report get "Template" in front of generated
                        ' names, for example "TemplateField_4".
                        If Report.isTemplate = True Then Prefix = "Template"
                        If TypeOf Me Is DisplayObject Then
                            ' Starts from the number of display objects in the report plus one and
                            ' probes upward until a name is unused; with 3 display objects and no
                            ' "Field_4", the name becomes "Field_4", and if "Field_4" is taken it
                            ' tries "Field_5".
                            Dim fieldSuffix As Integer = ObjectCount(Report, GetType(DisplayObject)) + 1
                            Value = Prefix & "Field_" & fieldSuffix
                            Do While ObjectNameExists(Value) = True
                                fieldSuffix = fieldSuffix + 1
                                Value = Prefix & "Field_" & fieldSuffix
                            Loop
                        Else
                            If TypeOf Me Is SubArea Then
                                Dim subAreaSuffix As Integer = ObjectCount(Report, GetType(SubArea)) + 1
                                Value = Prefix & "SubArea_" & subAreaSuffix
                                Do While ObjectNameExists(Value)
                                    subAreaSuffix = subAreaSuffix + 1
                                    Value = Prefix & "SubArea_" & subAreaSuffix
                                Loop
                            Else
                                ' Any element that is neither a DisplayObject nor a SubArea is
                                ' named from the count of areas, as GroupArea_N.
                                Dim groupSuffix As Integer = ObjectCount(Report, GetType(AreaBase)) + 1
                                Value = Prefix & "GroupArea_" & groupSuffix
                                Do While ObjectNameExists(Value)
                                    groupSuffix = groupSuffix + 1
                                    Value = Prefix & "GroupArea_" & groupSuffix
                                Loop
                            End If
                        End If
                    Else
                        ' A chosen name is kept unless another element already has it; the
                        ' comparison with m_Name ignores case, so renaming an element to another
                        ' casing of its own name adds no suffix.
                        Dim objectSuffix As Integer = 0
                        Do While m_Name.ToLower <> Value.ToLower AndAlso ObjectNameExists(Value)
                            Dim s1 As String = Value
                            ' LastIndexOf gives a zero-based position while Mid is one-based, so
                            ' Mid(s1, S2 + 2) is the text after the last underscore and Mid(Value,
                            ' 1, S2) is the text before it; for "Total_3", S2 is 5, the tail is
                            ' "3", s1 becomes "Total" and objectSuffix becomes 4.
                            Dim S2 As Int16 = s1.LastIndexOf("_")
                            If S2 > -1 Then
                                If IsNumeric(Mid(s1, S2 + 2)) Then
                                    s1 = Mid(Value, 1, S2)
                                    objectSuffix = Mid(Value, S2 + 2) + 1
                                End If
                            End If
                            ' Raises objectSuffix past numbered display objects that share the
                            ' base name. If the name is "Amount" and a display object "Amount"
                            ' exists, the suffix goes from 0 to 1 and the loop retries with
                            ' "Amount_1". If the clash is only with a SubArea name, the suffix can
                            ' stay 0, giving "Amount_0", which the loop checks again.
                            IncrementSuffixForObjectWithName(Report, s1, objectSuffix)
                            Value = s1 & "_" & objectSuffix
                        Loop
                    End If
                End If
                m_Name = Value
            End If
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Report() As InsightReportBase
        Get
            ' Climbs Parent links from this element until one is an InsightReportBase, and a
            ' report returns itself. The chain must end at a report, because a Nothing parent
            ' makes the next Parent read throw a NullReferenceException.
            Dim m_Band As ReportElement
            m_Band = Me
            Do Until TypeOf m_Band Is InsightReportBase
                m_Band = m_Band.Parent
            Loop
            Return m_Band
        End Get
    End Property

    Public Overridable Sub Clone(ClonedObject As Object)
        Dim m_ClonedObject As ReportElement
        m_ClonedObject = CType(ClonedObject, ReportElement)
        ' Goes through the Name property, so the copy's Parent chain must already reach a report,
        ' and in designer mode a name already used there is given a new suffix rather than
        ' duplicated.
        m_ClonedObject.Name = Name
        m_ClonedObject.TemplateElement = TemplateElement
        m_ClonedObject = Nothing
    End Sub

    'public functions
    Public Function ObjectNameExists(ObjectName As String) As Boolean
        ' Page header and footer are checked only when isReport is set, through a cast to
        ' InsightReport.
        If Report.isReport = True Then
            If ObjectNameExistsInArea(DirectCast(Report, InsightReport).PageHeader, ObjectName) = True Then Return True
            If ObjectNameExistsInArea(DirectCast(Report, InsightReport).PageFooter, ObjectName) = True Then Return True
        End If
        If ObjectNameExistsInArea(Report.Header, ObjectName) = True Then Return True
        If ObjectNameExistsInArea(Report.Footer, ObjectName) = True Then Return True
        ' Only the first detail area of each segment is searched, here and in the other walks of
        ' this class.
        If Report.Details.Count <> 0 Then
            If ObjectNameExistsInArea(Report.Details(0), ObjectName) = True Then Return True
        End If
        ' Follows ChildBands(0) of each band downward until a band has no children; later siblings
        ' at any level are not visited.
        If Report.ChildBands.Count <> 0 Then
            Dim m_ChildBand As Band
            m_ChildBand = Report.ChildBands(0)
            Do Until m_ChildBand Is Nothing
                If ObjectNameExistsInArea(m_ChildBand.Header, ObjectName) = True Then Return True
                If ObjectNameExistsInArea(m_ChildBand.Footer, ObjectName) = True Then Return True
                If m_ChildBand.Details.Count <> 0 Then
                    If ObjectNameExistsInArea(m_ChildBand.Details(0), ObjectName) = True Then Return True
                End If
                If m_ChildBand.ChildBands.Count <> 0 Then
                    m_ChildBand = m_ChildBand.ChildBands(0)
                Else
                    m_ChildBand = Nothing
                End If
            Loop
        End If
        Return False
    End Function

    Public Function ImageKeyExists(ImageKey As String) As Boolean
        If Report.isReport = True Then
            If ImageKeyExistsInArea(DirectCast(Report, InsightReport).PageHeader, ImageKey) = True Then Return True
            If ImageKeyExistsInArea(DirectCast(Report, InsightReport).PageFooter, ImageKey) = True Then Return True
        End If
        If ImageKeyExistsInArea(Report.Header, ImageKey) = True Then Return True
        If ImageKeyExistsInArea(Report.Footer, ImageKey) = True Then Return True
        If Report.Details.Count <> 0 Then
            If ImageKeyExistsInArea(Report.Details(0), ImageKey) = True Then Return True
        End If
        If Report.ChildBands.Count <> 0 Then
            Dim m_ChildBand As Band
            m_ChildBand = Report.ChildBands(0)
            Do Until m_ChildBand Is Nothing
                If ImageKeyExistsInArea(m_ChildBand.Header, ImageKey) = True Then Return True
                If ImageKeyExistsInArea(m_ChildBand.Footer, ImageKey) = True Then Return True
                If m_ChildBand.Details.Count <> 0 Then
                    If ImageKeyExistsInArea(m_ChildBand.Details(0), ImageKey) = True Then Return True
                End If
                If m_ChildBand.ChildBands.Count <> 0 Then
                    m_ChildBand = m_ChildBand.ChildBands(0)
                Else
                    m_ChildBand = Nothing
                End If
            Loop
        End If
        Return False
    End Function


    'Private and protected functions
    Private Function ObjectNameExistsInArea(Area As AreaBase, ObjectName As String) As Boolean
        For Each m_SubArea As SubArea In Area.SubAreas
            If m_SubArea.Name.ToLower = ObjectName.ToLower Then Return True
            For Each m_Object As DisplayObject In m_SubArea.DisplayObjects
                If m_Object.Name.ToLower = ObjectName.ToLower Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Only display objects whose type is Image are cast to ImageDisplay, so other kinds never
    ''' reach the cast.
    ''' </summary>
    Private Function ImageKeyExistsInArea(Area As AreaBase, ImageKey As String) As Boolean
        For Each m_SubArea As SubArea In Area.SubAreas
            For Each m_Object As DisplayObject In m_SubArea.DisplayObjects
                If m_Object.DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.Image Then
                    If DirectCast(m_Object, ImageDisplay).ImageKey.ToLower = ImageKey.ToLower Then Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Counts display objects, sub-areas or areas, chosen by ObjectType, from Band downward by
    ''' recursing into the first child band. A segment's own details are counted only when it has no
    ''' child bands, and any other type returns 0. Take a report with a header and footer and one
    ''' child band that has a header, a footer and 2 details: leaving page areas aside, the AreaBase
    ''' count is 2 + 2 + 2 = 6.
    ''' </summary>
    Protected Friend Function ObjectCount(Band As SegmentBase, ObjectType As System.Type) As Integer
        Dim m_ObjectCount As Integer = 0
        If ObjectType Is GetType(DisplayObject) Then
            ' Page areas are counted when Band is an InsightReportShared, and each is checked for
            ' Nothing, whereas the walks above use isReport and InsightReport.
            If TypeOf (Band) Is InsightReportShared Then
                If CType(Band, InsightReportShared).PageHeader IsNot Nothing Then
                    For Each m_SubArea As SubArea In CType(Band, InsightReportShared).PageHeader.SubAreas
                        m_ObjectCount = m_ObjectCount + m_SubArea.DisplayObjects.Count
                    Next
                End If
                If CType(Band, InsightReportShared).PageFooter IsNot Nothing Then
                    For Each m_SubArea As SubArea In CType(Band, InsightReportShared).PageFooter.SubAreas
                        m_ObjectCount = m_ObjectCount + m_SubArea.DisplayObjects.Count
                    Next
                End If
            End If
            If Band.Header IsNot Nothing Then
                For Each m_SubArea As SubArea In Band.Header.SubAreas
                    m_ObjectCount = m_ObjectCount + m_SubArea.DisplayObjects.Count
                Next
            End If
            If Band.Footer IsNot Nothing Then
                For Each m_SubArea As SubArea In Band.Footer.SubAreas
                    m_ObjectCount = m_ObjectCount + m_SubArea.DisplayObjects.Count
                Next
            End If
            If Band.ChildBands.Count <> 0 Then
                m_ObjectCount = m_ObjectCount + ObjectCount(Band.ChildBands(0), ObjectType)
            ElseIf Band.Details IsNot Nothing AndAlso Band.Details.Count <> 0 Then
                For Each m_SubArea As SubArea In Band.Details(0).SubAreas
                    m_ObjectCount = m_ObjectCount + m_SubArea.DisplayObjects.Count
                Next
            End If
            Return m_ObjectCount
        Else
            If ObjectType Is GetType(SubArea) Then
                If TypeOf (Band) Is InsightReportShared Then
                    If CType(Band, InsightReportShared).PageHeader IsNot Nothing Then m_ObjectCount = m_ObjectCount + CType(Band, InsightReportShared).PageHeader.SubAreas.Count
                    If CType(Band, InsightReportShared).PageFooter IsNot Nothing Then m_ObjectCount = m_ObjectCount + CType(Band, InsightReportShared).PageFooter.SubAreas.Count
                End If
                If Band.Header IsNot Nothing Then m_ObjectCount = m_ObjectCount + Band.Header.SubAreas.Count
                If Band.Footer IsNot Nothing Then m_ObjectCount = m_ObjectCount + Band.Footer.SubAreas.Count
                If Band.ChildBands.Count <> 0 Then
                    m_ObjectCount = m_ObjectCount + ObjectCount(Band.ChildBands(0), ObjectType)
                ElseIf Band.Details IsNot Nothing AndAlso Band.Details.Count <> 0 Then
                    m_ObjectCount = m_ObjectCount + Band.Details(0).SubAreas.Count
                End If
                Return m_ObjectCount
            Else
                If ObjectType Is GetType(AreaBase) Then
                    If TypeOf (Band) Is InsightReportShared Then
                        If CType(Band, InsightReportShared).PageHeader IsNot Nothing Then m_ObjectCount = m_ObjectCount + 1
                        If CType(Band, InsightReportShared).PageFooter IsNot Nothing Then m_ObjectCount = m_ObjectCount + 1
                    End If
                    If Band.Header IsNot Nothing Then m_ObjectCount = m_ObjectCount + 1
                    If Band.Footer IsNot Nothing Then m_ObjectCount = m_ObjectCount + 1
                    If Band.ChildBands.Count <> 0 Then
                        m_ObjectCount = m_ObjectCount + ObjectCount(Band.ChildBands(0), ObjectType)
                    ElseIf Band.Details IsNot Nothing AndAlso Band.Details.Count <> 0 Then
                        ' Unlike the other two counts, this one counts every detail area of the
                        ' innermost band, not just the first.
                        m_ObjectCount = m_ObjectCount + Band.Details.Count
                    End If
                    Return m_ObjectCount
                Else
                    Return 0
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Walks the same first-child chain as ObjectCount and lets each display object adjust suffix
    ''' in place through ByRef; the areas are passed on without a Nothing check, so each must exist.
    ''' </summary>
    Protected Friend Sub IncrementSuffixForObjectWithName(Band As SegmentBase, ObjectName As String, ByRef suffix As Integer)
        If TypeOf (Band) Is InsightReport Then
            CountMatchingDisplayObjectsInArea(CType(Band, InsightReport).PageHeader, ObjectName, suffix)
            CountMatchingDisplayObjectsInArea(CType(Band, InsightReport).PageFooter, ObjectName, suffix)
        End If
        CountMatchingDisplayObjectsInArea(Band.Header, ObjectName, suffix)
        CountMatchingDisplayObjectsInArea(Band.Footer, ObjectName, suffix)
        If Band.ChildBands.Count <> 0 Then
            IncrementSuffixForObjectWithName(Band.ChildBands(0), ObjectName, suffix)
        Else
            If Band.Details.Count <> 0 Then
                CountMatchingDisplayObjectsInArea(Band.Details(0), ObjectName, suffix)
            End If
        End If
    End Sub

    Private Sub CountMatchingDisplayObjectsInArea(ByVal Area As AreaBase, ObjectName As String, ByRef Suffix As Integer)
        For Each m_Subarea As SubArea In Area.SubAreas
            For Each m_DisplayObject As DisplayObject In m_Subarea.DisplayObjects
                DisplayObjectEqualsName(m_DisplayObject, ObjectName, Suffix)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Adjusts suffix for one display object against the base name ObjectName. An exact match lifts
    ''' 0 to 1. A name of the form base_number lifts suffix to number + 1 when the number is larger,
    ''' and otherwise adds one. Starting at 0 with "Total", "Total_1" and "Total_5" visited in that
    ''' order gives 1, then 2, then 6, so the result depends on visiting order.
    ''' </summary>
    Private Sub DisplayObjectEqualsName(ByVal DisplayObject As DisplayObject, ObjectName As String, ByRef suffix As Integer)
        If DisplayObject.Name.ToLower = ObjectName.ToLower Then
            If suffix = 0 Then suffix = 1
        Else
            ' Uses the same zero-based to one-based split as the Name setter: the text before the
            ' last underscore is compared case-insensitively and the text after it must be
            ' numeric.
            Dim LenOfMatch As Int16 = DisplayObject.Name.LastIndexOf("_")
            If LenOfMatch > -1 Then
                If Mid(DisplayObject.Name, 1, LenOfMatch).ToLower = ObjectName.ToLower Then
                    If IsNumeric(Mid(DisplayObject.Name, LenOfMatch + 2)) = True Then
                        If CType(Mid(DisplayObject.Name, LenOfMatch + 2), Integer) > suffix Then
                            suffix = CType(Mid(DisplayObject.Name, LenOfMatch + 2), Integer) + 1
                        Else
                            suffix = suffix + 1
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the largest Height of any image display with this key, compared case-insensitively,
    ''' across the same areas ObjectNameExists searches, or 0 when none matches; with heights 40 in
    ''' the report header and 120 in a child band's detail, the result is 120.
    ''' </summary>
    Public Function ImageMaxHeight(ImageKey As String) As Integer
        Dim m_TotalHeight As Integer = 0
        Dim m_MaxHeight As Integer = 0
        If Report.isReport = True Then
            m_MaxHeight = ImageAreaMaxHeight(DirectCast(Report, InsightReport).PageHeader, ImageKey)
            If m_MaxHeight > m_TotalHeight Then m_TotalHeight = m_MaxHeight
            m_MaxHeight = ImageAreaMaxHeight(DirectCast(Report, InsightReport).PageFooter, ImageKey)
            If m_MaxHeight > m_TotalHeight Then m_TotalHeight = m_MaxHeight
        End If
        m_MaxHeight = ImageAreaMaxHeight(Report.Header, ImageKey)
        If m_MaxHeight > m_TotalHeight Then m_TotalHeight = m_MaxHeight
        m_MaxHeight = ImageAreaMaxHeight(Report.Footer, ImageKey)
        If m_MaxHeight > m_TotalHeight Then m_TotalHeight = m_MaxHeight
        If Report.Details.Count <> 0 Then
            m_MaxHeight = ImageAreaMaxHeight(Report.Details(0), ImageKey)
            If m_MaxHeight > m_TotalHeight Then m_TotalHeight = m_MaxHeight
        End If
        If Report.ChildBands.Count <> 0 Then
            Dim m_ChildBand As Band
            m_ChildBand = Report.ChildBands(0)
            Do Until m_ChildBand Is Nothing
                m_MaxHeight = ImageAreaMaxHeight(m_ChildBand.Header, ImageKey)
                If m_MaxHeight > m_TotalHeight Then m_TotalHeight = m_MaxHeight
                m_MaxHeight = ImageAreaMaxHeight(m_ChildBand.Footer, ImageKey)
                If m_MaxHeight > m_TotalHeight Then m_TotalHeight = m_MaxHeight
                If m_ChildBand.Details.Count <> 0 Then
                    m_MaxHeight = ImageAreaMaxHeight(m_ChildBand.Details(0), ImageKey)
                    If m_MaxHeight > m_TotalHeight Then m_TotalHeight = m_MaxHeight
                End If
                If m_ChildBand.ChildBands.Count <> 0 Then
                    m_ChildBand = m_ChildBand.ChildBands(0)
                Else
                    m_ChildBand = Nothing
                End If
            Loop
        End If
        Return m_TotalHeight
    End Function

    ''' <summary>
    ''' Maximum Height among Image display objects in one area whose ImageKey matches, or 0 when
    ''' there are none.
    ''' </summary>
    Private Function ImageAreaMaxHeight(ByVal Area As AreaBase, ImageKey As String) As Integer
        Dim m_MaxHeight As Integer = 0
        For Each m_Subarea As SubArea In Area.SubAreas
            For Each m_DisplayObject As DisplayObject In m_Subarea.DisplayObjects
                If m_DisplayObject.DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.Image Then
                    If CType(m_DisplayObject, ImageDisplay).ImageKey.ToLower = ImageKey.ToLower Then
                        If CType(m_DisplayObject, ImageDisplay).Height > m_MaxHeight Then
                            m_MaxHeight = CType(m_DisplayObject, ImageDisplay).Height
                        End If
                    End If
                End If
            Next
        Next
        Return m_MaxHeight
    End Function
End Class
