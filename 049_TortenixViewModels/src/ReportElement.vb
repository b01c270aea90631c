''' <summary>
'''  This class is the base class from which all controls used to display various properties of 
'''  the Insight Report Base Class.
'''  It is inherited by other objects.
''' </summary>
Public MustInherit Class ReportElement
    Inherits Tortenix.Core.ViewModels.BaseViewModel
    Private m_Name As String = ""
    Private m_Parent As ReportElement
    Private m_Visible As BooleanFormula
    Private m_Selected As Boolean
    Private m_TemplateElement As Boolean
    ''' <summary>
    ''' Cache for ParentReport, filled on first successful lookup and never cleared afterwards.
    ''' </summary>
    Private m_ParentReport As InsightReportBase

#Region "Properties"
    ''' <summary>
    ''' Gets or Sets whether the object is visible.
    ''' </summary>
    <System.ComponentModel.Category("Design")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("Is Object Visible")>
    Public Property Visible As BooleanFormula
        Get
            Return m_Visible
        End Get
        Set(value As BooleanFormula)
            ' An identical formula object returns here before ChangePropertyValue, so no
            ' notification is raised and the document is not marked modified.
            If m_Visible Is value Then Return
            ' ChangePropertyValue reports whether the stored value changed. Only then is the
            ' change announced and the owning document flagged through SetModified.
            If ChangePropertyValue(m_Visible, value, "") Then
                RaisePropertyChanged("Visible")
                SetModified()
            End If
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property Selected As Boolean
        Get
            Return m_Selected
        End Get
        Set(value As Boolean)
            ' Selection raises a notification but does not call SetModified, so selecting an
            ' element does not mark the document as changed.
            If ChangePropertyValue(m_Selected, value, "") Then
                RaisePropertyChanged("Selected")
            End If
        End Set
    End Property
    <System.ComponentModel.Category("Design")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(True)>
    <System.ComponentModel.Description("Object belongs to Template")>
    Public Property TemplateElement As Boolean
        Get
            Return m_TemplateElement
        End Get
        Set(value As Boolean)
            If m_TemplateElement = value Then Return
            If ChangePropertyValue(m_TemplateElement, value, "") Then
                RaisePropertyChanged("TemplateElement")
                SetModified()
            End If
        End Set
    End Property


    ''' <summary>
    '''  Gets or Sets the direct parent container for the element.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property Parent As ReportElement
        Get
            Return m_Parent
        End Get
        Set(value As ReportElement)
            ' Re-parenting raises a notification but does not mark the document modified.
            If ChangePropertyValue(m_Parent, value, "") Then
                RaisePropertyChanged("Parent")
            End If
        End Set
    End Property

    ''' <summary>
    '''  Gets or Sets the name of the object. The name is used to identify the object in the ObjectCollection.
    ''' </summary>
    <System.ComponentModel.Category("(Name)")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <System.ComponentModel.Description("The Object Name")>
    Public Property Name As String
        Get
            Return m_Name
        End Get
        Set(value As String)
            ' "*" always enters this block, even if the current name is already "*", which forces
            ' a new generated name. Any other value enters only when it differs from the current
            ' name.
            If m_Name <> value Or value = "*" Then
                ' Generation and de-duplication happen only in Designer mode; in other modes the
                ' value is stored exactly as given.
                If Report.ReportMode = ReportModeEnum.Designer Then
                    ' An empty or "*" name is replaced by a generated one. The element's kind
                    ' picks the stem, and the count of that kind across the whole report plus one
                    ' picks the number. Example: with 3 display objects in a non-template report,
                    ' a DisplayObject becomes "Field_4", or "Field_5" if "Field_4" is already
                    ' taken.
                    If value = "" Or value = "*" Then
                        Dim Prefix As String = ""
                        ' Elements of a template report get the "Template" prefix, giving names
                        ' like "TemplateField_4".
                        If Report.isTemplate Then
                            Prefix = "Template"
                        End If

                        Dim i As Integer
                        If TypeOf Me Is DisplayObject Then
                            i = ObjectCount(Report, GetType(DisplayObject)) + 1
                            value = Prefix & "Field_" & CStr(i)
                            Do While ObjectNameExists(value)
                                i += 1
                                value = Prefix & "Field_" & CStr(i)
                            Loop
                        ElseIf TypeOf Me Is SubArea Then
                            i = ObjectCount(Report, GetType(SubArea)) + 1
                            value = Prefix & "SubArea_" & CStr(i)
                            Do While ObjectNameExists(value)
                                i += 1
                                value = Prefix & "SubArea_" & CStr(i)
                            Loop
                        Else
                            ' Any element that is neither a DisplayObject nor a SubArea is
                            ' numbered against the count of areas and named "GroupArea_n".
                            i = ObjectCount(Report, GetType(AreaBase)) + 1
                            value = Prefix & "GroupArea_" & CStr(i)
                            Do While ObjectNameExists(value)
                                i += 1
                                value = Prefix & "GroupArea_" & CStr(i)
                            Loop
                        End If
                    Else
                        ' An explicit name that clashes with another object is given a numeric
                        ' suffix. Example: "Price_2" exists, so the part after the last "_" parses
                        ' as 2, the stem becomes "Price", and i starts at 3.
                        ' IncrementSuffixForObjectWithName may raise i further, giving "Price_3"
                        ' or higher, and the loop repeats until the name is free.
                        Dim i As Integer = 0
                        ' Comparing against the element's own current name stops an element from
                        ' clashing with itself when it is re-assigned the same name in different
                        ' casing.
                        Do While ObjectNameExists(value) AndAlso value.ToLower <> m_Name.ToLower
                            Dim NewValue As String = value
                            Dim j As Int16 = NewValue.LastIndexOf("_")
                            If j >= 0 Then
                                Dim k As Integer
                                ' A name without "_", or with a non-numeric tail such as "Total",
                                ' keeps its full text as the stem and i stays at 0, so the suffix
                                ' comes only from the scan below.
                                If Integer.TryParse(NewValue.Substring(j + 1), k) Then
                                    NewValue = NewValue.Substring(0, j)
                                    i = k + 1
                                End If
                            End If
                            ' Only display objects are scanned here, although ObjectNameExists
                            ' also matches sub-area names.
                            IncrementSuffixForObjectWithName(Report, NewValue, i)
                            value = NewValue & "_" & CStr(i)
                        Loop
                    End If
                End If

                ' Runs in every mode, storing either the caller's value or the one generated or
                ' de-duplicated above.
                If ChangePropertyValue(m_Name, value, "") Then
                    RaisePropertyChanged("Name")
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Walks up Parent links until it reaches an InsightReportBase, returning the element itself if
    ''' it is one. The element must be attached to a report, or the walk reaches Nothing and the
    ''' next Parent access throws a NullReferenceException.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Report As InsightReportBase
        Get
            Dim e As ReportElement = Me
            Do Until TypeOf e Is InsightReportBase
                e = e.Parent
            Loop
            Return e
        End Get
    End Property

    ''' <summary>
    ''' Unlike Report, starts from Parent rather than the element itself and stops only at the exact
    ''' type InsightReport. It returns Nothing while the element has no parent. The first result is
    ''' cached and is not refreshed if the element later moves to another report.
    ''' </summary>
    Private ReadOnly Property ParentReport() As InsightReportBase
        Get
            If m_ParentReport Is Nothing AndAlso Parent IsNot Nothing Then
                Dim e As ReportElement = Parent
                Do Until e.GetType Is GetType(InsightReport)
                    e = e.Parent
                Loop
                m_ParentReport = e
            End If
            Return m_ParentReport
        End Get
    End Property

#End Region

#Region "Methods"
    Public Sub New()

    End Sub


    ''' <summary>
    ''' Only a top-level report (one whose Parent is Nothing) pushes the flag to its document view
    ''' model; elements of a nested report, or elements not yet attached, change nothing here.
    ''' </summary>
    Protected Sub SetModified()
        If ParentReport IsNot Nothing AndAlso ParentReport.Parent Is Nothing Then
            CType(ParentReport, InsightReportShared).ParentInsightDocumentReportViewModel.Modified = True
        End If
    End Sub
    ''' <summary>
    '''  Method to copy the values of the Name, Sizing, Visible properties to the object passed as a parameter
    '''  This method is inherited by all inheriting classes and is overridden to extend to inheriting classes.
    '''  When extending, the base method should normally be called first.
    '''  To improve performance, the CopyObject should be checked to ensure a copy is actually required.
    '''  Example of extending follows.
    '''  <code>Public Overrides Sub Clone(ByVal ClonedObject As Object)
    ''' If not NameAreaDisabled
    ''' Dim Area As SubArea = CType(ClonedObject, SubArea )
    ''' MyBase.Clone(Area)
    ''' Area.Header = New Header(CType(ClonedObject, SegmentBase))
    ''' End Sub 
    '''</code>
    ''' </summary>
    ''' <param name="ClonedObject">The object to which to copy the values to</param>
    Public Overridable Sub Clone(ByVal ClonedObject As Object)
        'Note we copy to ClonedObject, from the current Object 
        'in which the Clone method is called
        Dim tmp As ReportElement = ClonedObject
        ' Goes through the target's Name setter. In Designer mode the copy may therefore receive a
        ' generated or suffixed name, and it must already reach a report through its Parent chain.
        tmp.Name = Name
        tmp.TemplateElement = TemplateElement
        tmp = Nothing
    End Sub

    ''' <summary>
    ''' Samples all areas in the Report Base Class looking for specified Name
    ''' </summary>
    Public Function ObjectNameExists(ByVal ObjectName As String) As Boolean
        ' Page header and footer are searched only when the root is a report. Then the report
        ' header, footer, first detail area and each band along the first-child chain are
        ' searched. Sub-area names and display-object names both count, compared without regard to
        ' case.
        If Report.isReport Then
            If ObjectNameExistsInArea(CType(Report, InsightReport).PageHeader, ObjectName) Then Return True
            If ObjectNameExistsInArea(CType(Report, InsightReport).PageFooter, ObjectName) Then Return True
        End If
        If ObjectNameExistsInArea(Report.Header, ObjectName) Then Return True
        If ObjectNameExistsInArea(Report.Footer, ObjectName) Then Return True
        ' At every level only Details(0) is inspected; any further detail areas are not searched.
        If Report.Details.Count <> 0 Then
            If ObjectNameExistsInArea(Report.Details(0), ObjectName) Then Return True
        End If
        If Report.ChildBands.Count <> 0 Then

            Dim ChildBand = Report.ChildBands(0)
            Do While ChildBand IsNot Nothing
                If ObjectNameExistsInArea(ChildBand.Header, ObjectName) Then Return True
                If ObjectNameExistsInArea(ChildBand.Footer, ObjectName) Then Return True
                If ChildBand.Details.Count <> 0 Then
                    If ObjectNameExistsInArea(ChildBand.Details(0), ObjectName) Then Return True
                End If
                If ChildBand.ChildBands.Count <> 0 Then
                    ChildBand = ChildBand.ChildBands(0)
                Else
                    ChildBand = Nothing
                End If
            Loop
        End If
        Return False
    End Function


    ''' <summary>
    ''' Uses the same traversal as ObjectNameExists, but matches only image display objects by their
    ''' ImageKey, ignoring case.
    ''' </summary>
    Public Function ImageKeyExists(ByVal ImageKey As String) As Boolean
        If Report.isReport Then
            If ImageKeyExistsInArea(CType(Report, InsightReport).PageHeader, ImageKey) Then Return True
            If ImageKeyExistsInArea(CType(Report, InsightReport).PageFooter, ImageKey) Then Return True
        End If
        If ImageKeyExistsInArea(Report.Header, ImageKey) Then Return True
        If ImageKeyExistsInArea(Report.Footer, ImageKey) Then Return True
        If Report.Details.Count <> 0 Then
            If ImageKeyExistsInArea(Report.Details(0), ImageKey) Then Return True
        End If
        If Report.ChildBands.Count <> 0 Then

            Dim ChildBand = Report.ChildBands(0)
            Do While ChildBand IsNot Nothing
                If ImageKeyExistsInArea(ChildBand.Header, ImageKey) Then Return True
                If ImageKeyExistsInArea(ChildBand.Footer, ImageKey) Then Return True
                If ChildBand.Details.Count <> 0 Then
                    If ImageKeyExistsInArea(ChildBand.Details(0), ImageKey) Then Return True
                End If
                If ChildBand.ChildBands.Count <> 0 Then
                    ChildBand = ChildBand.ChildBands(0)
                Else
                    ChildBand = Nothing
                End If
            Loop
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns on the first case-insensitive match among the area's sub-areas and their display
    ''' objects.
    ''' </summary>
    Private Function ObjectNameExistsInArea(ByVal Area As AreaBase, ByVal ObjectName As String) As Boolean
        For Each SubArea As SubArea In Area.SubAreas
            If SubArea.Name.ToLower = ObjectName.ToLower Then Return True
            For Each DisplayObject As DisplayObject In SubArea.DisplayObjects
                If DisplayObject.Name.ToLower = ObjectName.ToLower Then Return True
            Next
        Next
        Return False
    End Function

    Private Function ImageKeyExistsInArea(ByVal Area As AreaBase, ByVal ImageKey As String) As Boolean
        For Each SubArea As SubArea In Area.SubAreas
            For Each DisplayObject As DisplayObject In SubArea.DisplayObjects
                If DisplayObject.DisplayObjectType = DisplayObjectTypeEnum.Image Then
                    ' The cast relies on a DisplayObjectType of Image meaning the object is an
                    ' ImageDisplay.
                    If CType(DisplayObject, ImageDisplay).ImageKey.ToLower = ImageKey.ToLower Then Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Counts recursively. At each band it adds the page header and footer (for an
    ''' InsightReportShared), then the header and footer, then either recurses into the first child
    ''' band or, at the last band, adds the first detail area. Detail areas of bands that have
    ''' children are therefore not counted. Example for AreaBase: a report with page header, page
    ''' footer, header, footer, no child bands and one detail area gives 5.
    ''' </summary>
    Protected Friend Function ObjectCount(ByVal Band As SegmentBase, ByVal ObjectType As Type) As Integer
        ' Returns the total number of fields contained in the entire document
        Dim Total As Integer = 0

        If ObjectType Is GetType(DisplayObject) Then
            If TypeOf Band Is InsightReportShared Then
                If CType(Band, InsightReportShared).PageHeader IsNot Nothing Then
                    For Each SubArea As SubArea In CType(Band, InsightReportShared).PageHeader.SubAreas
                        Total += SubArea.DisplayObjects.Count
                    Next
                End If
                If CType(Band, InsightReportShared).PageFooter IsNot Nothing Then
                    For Each SubArea As SubArea In CType(Band, InsightReportShared).PageFooter.SubAreas
                        Total += SubArea.DisplayObjects.Count
                    Next
                End If
            End If
            If Band.Header IsNot Nothing Then
                For Each SubArea As SubArea In Band.Header.SubAreas
                    Total += SubArea.DisplayObjects.Count
                Next
            End If
            If Band.Footer IsNot Nothing Then
                For Each SubArea As SubArea In Band.Footer.SubAreas
                    Total += SubArea.DisplayObjects.Count
                Next
            End If
            ' Only the first child band is followed, matching the chain walked by
            ' ObjectNameExists.
            If Band.ChildBands.Count <> 0 Then
                Total += ObjectCount(Band.ChildBands(0), ObjectType)
            ElseIf Band.Details IsNot Nothing Then
                If Band.Details.Count <> 0 Then
                    For Each Area As SubArea In Band.Details(0).SubAreas
                        Total += Area.DisplayObjects.Count
                    Next
                End If
            End If
            Return Total
        ElseIf ObjectType Is GetType(SubArea) Then
            'Sub Areas
            If TypeOf Band Is InsightReportShared Then
                If CType(Band, InsightReportShared).PageHeader IsNot Nothing Then
                    Total += CType(Band, InsightReportShared).PageHeader.SubAreas.Count
                End If

                If CType(Band, InsightReportShared).PageFooter IsNot Nothing Then
                    Total += CType(Band, InsightReportShared).PageFooter.SubAreas.Count
                End If
            End If
            If Band.Header IsNot Nothing Then
                Total += Band.Header.SubAreas.Count
            End If
            If Band.Footer IsNot Nothing Then
                Total += Band.Footer.SubAreas.Count
            End If
            If Band.ChildBands.Count <> 0 Then
                Total += ObjectCount(Band.ChildBands(0), ObjectType)
            ElseIf Band.Details IsNot Nothing Then
                If Band.Details.Count <> 0 Then Total += Band.Details(0).SubAreas.Count
            End If
            Return Total
        ElseIf ObjectType Is GetType(AreaBase) Then
            If TypeOf Band Is InsightReportShared Then
                If CType(Band, InsightReportShared).PageHeader IsNot Nothing Then
                    Total += 1
                End If
                If CType(Band, InsightReportShared).PageFooter IsNot Nothing Then
                    Total += 1
                End If
            End If
            If Band.Header IsNot Nothing Then
                Total += 1
            End If
            If Band.Footer IsNot Nothing Then
                Total += 1
            End If
            If Band.ChildBands.Count <> 0 Then
                Total += ObjectCount(Band.ChildBands(0), ObjectType)
            ElseIf Band.Details IsNot Nothing Then
                ' This branch adds every detail area, whereas the DisplayObject and SubArea
                ' branches look only at Details(0).
                If Band.Details.Count <> 0 Then Total += Band.Details.Count
            End If
            Return Total
        End If

        ' Any type other than DisplayObject, SubArea or AreaBase yields 0.
        Return 0
    End Function


    ''' <summary>
    ''' Uses the same first-child traversal as ObjectCount, but takes page areas only from an
    ''' InsightReport. Each matching display object can raise the ByRef suffix.
    ''' </summary>
    Protected Friend Sub IncrementSuffixForObjectWithName(ByVal Band As SegmentBase, ByVal ObjectName As String, ByRef suffix As Integer)
        If TypeOf Band Is InsightReport Then
            CountMatchingDisplayObjectsInArea(CType(Band, InsightReport).PageHeader, ObjectName, suffix)
            CountMatchingDisplayObjectsInArea(CType(Band, InsightReport).PageFooter, ObjectName, suffix)
        End If
        CountMatchingDisplayObjectsInArea(Band.Header, ObjectName, suffix)
        CountMatchingDisplayObjectsInArea(Band.Footer, ObjectName, suffix)
        If Band.ChildBands.Count <> 0 Then
            IncrementSuffixForObjectWithName(Band.ChildBands(0), ObjectName, suffix)
        Else
            If Band.Details.Count <> 0 Then CountMatchingDisplayObjectsInArea(Band.Details(0), ObjectName, suffix)
        End If
    End Sub

    Private Sub CountMatchingDisplayObjectsInArea(ByVal Area As AreaBase, ByVal ObjectName As String, ByRef Suffix As Integer)
        For Each SubArea As SubArea In Area.SubAreas
            For Each DisplayObject As DisplayObject In SubArea.DisplayObjects
                DisplayObjectEqualsName(DisplayObject, ObjectName, Suffix)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Adjusts Suffix for one display object. An exact name match turns 0 into 1. A name of the
    ''' form stem_n with a numeric n either jumps Suffix to n+1 when n exceeds it, or else adds 1.
    ''' The result depends on visiting order. Example: starting at 0, "Price_4" gives 5, then
    ''' "Price_2" gives 6.
    ''' </summary>
    Private Sub DisplayObjectEqualsName(ByVal DisplayObject As DisplayObject, ByVal ObjectName As String, ByRef Suffix As Integer)
        If DisplayObject.Name.ToLower = ObjectName.ToLower Then
            ' An exact match only guarantees a suffix of at least 1; a suffix already above 0 is
            ' left as it is.
            If Suffix = 0 Then Suffix = 1
            Exit Sub
        End If
        Dim i As Int16
        i = DisplayObject.Name.LastIndexOf("_")
        If i < 0 Then Exit Sub
        ' The stem must equal ObjectName ignoring case, and the text after the last "_" must pass
        ' the core numeric check before CInt is applied.
        If DisplayObject.Name.Substring(0, i).ToLower = ObjectName.ToLower AndAlso Tortenix.Core.CoreFunctions.isNumeric(DisplayObject.Name.Substring(i + 1)) Then
            If CInt(DisplayObject.Name.Substring(i + 1)) > Suffix Then
                Suffix = CInt(DisplayObject.Name.Substring(i + 1)) + 1
                Exit Sub
            End If
            Suffix += 1
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Samples all areas looking for the maximum height for specified image
    ''' </summary>
    ''' <param name="ImageKey">Image key to search for</param>
    ''' <returns>The maximum height of the specified Image key</returns>
    Public Function ImageMaxHeight(ByVal ImageKey As String) As Integer
        ' The function name serves as the running maximum; it stays 0 when no image uses the key.
        ImageMaxHeight = 0
        Dim tmp As Integer = 0
        If Report.isReport Then
            tmp = ImageAreaMaxHeight(CType(Report, InsightReport).PageHeader, ImageKey)
            If tmp > ImageMaxHeight Then ImageMaxHeight = tmp
            tmp = ImageAreaMaxHeight(CType(Report, InsightReport).PageFooter, ImageKey)
            If tmp > ImageMaxHeight Then ImageMaxHeight = tmp
        End If
        tmp = ImageAreaMaxHeight(Report.Header, ImageKey)
        If tmp > ImageMaxHeight Then ImageMaxHeight = tmp
        tmp = ImageAreaMaxHeight(Report.Footer, ImageKey)
        If tmp > ImageMaxHeight Then ImageMaxHeight = tmp
        If Report.Details.Count <> 0 Then
            tmp = ImageAreaMaxHeight(Report.Details(0), ImageKey)
            If tmp > ImageMaxHeight Then ImageMaxHeight = tmp
        End If
        If Report.ChildBands.Count <> 0 Then
            Dim RCB As Band = Report.ChildBands(0)
            Do While RCB IsNot Nothing
                tmp = ImageAreaMaxHeight(RCB.Header, ImageKey)
                If tmp > ImageMaxHeight Then ImageMaxHeight = tmp
                tmp = ImageAreaMaxHeight(RCB.Footer, ImageKey)
                If tmp > ImageMaxHeight Then ImageMaxHeight = tmp
                If RCB.Details.Count <> 0 Then
                    tmp = ImageAreaMaxHeight(RCB.Details(0), ImageKey)
                    If tmp > ImageMaxHeight Then ImageMaxHeight = tmp
                End If
                If RCB.ChildBands.Count <> 0 Then
                    RCB = RCB.ChildBands(0)
                Else
                    RCB = Nothing
                End If
            Loop
        End If
    End Function

    ''' <summary>
    ''' Returns the tallest ImageDisplay height for the key within one area, or 0 if none matches.
    ''' </summary>
    Private Function ImageAreaMaxHeight(ByVal Area As AreaBase, ByVal ImageKey As String) As Integer
        Dim MaxHeight As Integer = 0
        For Each SubArea As SubArea In Area.SubAreas
            For Each DisplayObject As DisplayObject In SubArea.DisplayObjects
                If DisplayObject.DisplayObjectType = DisplayObjectTypeEnum.Image Then
                    If CType(DisplayObject, ImageDisplay).ImageKey.ToLower = ImageKey.ToLower Then
                        If CType(DisplayObject, ImageDisplay).Height > MaxHeight Then
                            MaxHeight = CType(DisplayObject, ImageDisplay).Height
                        End If
                    End If
                End If
            Next
        Next
        Return MaxHeight
    End Function

    ''' <summary>
    ''' Raises Height on this element, then on each ancestor in turn up to the root, so every
    ''' container re-reads its height.
    ''' </summary>
    Public Sub RefeshHeight()
        RaisePropertyChanged("Height")
        If Parent IsNot Nothing Then Parent.RefeshHeight()
    End Sub

#End Region


End Class
