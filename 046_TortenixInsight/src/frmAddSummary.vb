' Adds summary fields (average, count, maximum, minimum or sum) for a set of selected report
' objects into footer areas the user picks. Display decides which summary options are allowed,
' stores the design and the selected objects in the form's fields, lists the band footers plus the
' page and report footers, and then shows the form modally. The OK handler reads those stored
' fields, so Display must run first. It builds one summary field per selected object for each
' checked area.
Imports Tortenix.Insight.ReportTypes
Imports Tortenix.Insight.ReportDesignControls

Public Class frmAddSummary
    Inherits Tortenix.CoreV4.frmBase
#Region "Private Member Variables"
    ''' <summary>
    ''' Selected objects passed to Display and read again by the OK handler to build one summary per
    ''' object.
    ''' </summary>
    Private m_ReportUIDisplayObjects As List(Of DesignUIBase)
    Private m_Design As InsightReportBase
#End Region
#Region "Constructors"
#End Region
#Region "Functions"
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "InsightAddSummary"
    End Sub
    Public Shadows Function Display(ByVal Design As InsightReportBase, ByVal ReportUIDisplayObjects As List(Of DesignUIBase)) As DialogResult
        Dim areas As ListViewItem

        ' Checking stops at the first non-numeric object. Data fields are tested with
        ' isNumericDataType, formula fields only pass when typed Decimal, and any other object
        ' type fails. For example, two data fields plus a label fails on the label.
        Dim IsNumericField As Boolean = True
        For Each DrawingObject As DesignUIDisplayObject In ReportUIDisplayObjects
            Select Case DrawingObject.DisplayObject.DisplayObjectType
                Case DisplayObjectTypeEnum.DataField
                    If Not ReportShared.isNumericDataType(DrawingObject.Field.DataType) Then
                        IsNumericField = False
                        Exit For
                    End If
                Case DisplayObjectTypeEnum.FormulaField
                    If CType(DrawingObject.Field, FormulaField).DataType IsNot GetType(Decimal) Then
                        IsNumericField = False
                        Exit For
                    End If
                Case Else
                    IsNumericField = False
                    Exit For
            End Select
        Next

        ' Count is never disabled, so it stays usable for text or mixed selections.
        If Not IsNumericField Then
            rdoAverage.Enabled = False
            rdoMaximum.Enabled = False
            rdoMinimum.Enabled = False
            rdoSummary.Enabled = False
        End If

        m_Design = Design
        m_ReportUIDisplayObjects = ReportUIDisplayObjects

        'Populate listview with areas
        If Design.ChildBands.Count Then
            Dim TopBand As Band = Design.ChildBands(0)
            Do While TopBand IsNot Nothing
                areas = lvAreas.Items.Add(TopBand.Name & " - (" & TopBand.BandDataColumn & ")")
                areas.Tag = TopBand.Footer.Name
                areas.Checked = True
                If TopBand.ChildBands.Count Then
                    TopBand = TopBand.ChildBands(0)
                Else
                    TopBand = Nothing
                End If
            Loop
        End If

        ' The double-underscore tags keep these two footers apart from band footer names in the OK
        ' handler. The page footer starts unchecked and the report footer starts checked.
        areas = lvAreas.Items.Add("PageFooter")
        areas.Tag = "__PageFooter"
        areas.Checked = False
        areas = lvAreas.Items.Add("ReportFooter")
        areas.Tag = "__ReportFooter"
        areas.Checked = True

        Return MyBase.ShowDialog
    End Function

#End Region
#Region "Subroutines"
#End Region
#Region "EventHandlers"
    ''' <summary>
    ''' Closes without adding anything to the design.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim BandCode As String

        For Each Area As ListViewItem In lvAreas.Items
            If Area.Checked Then
                'Get the area to put the summaries into
                Dim SummaryArea As AreaBase
                ' BandCode is the scope passed to each summary: "__Report", "__Page", or the name
                ' of the band that owns the footer area.
                Select Case CStr(Area.Tag)
                    Case "__ReportFooter"
                        SummaryArea = m_Design.Footer
                        BandCode = "__Report"
                    Case "__PageFooter"
                        SummaryArea = m_Design.asReport.PageFooter
                        BandCode = "__Page"
                    Case Else
                        SummaryArea = ReportShared.FindArea(m_Design, CStr(Area.Tag))
                        BandCode = SummaryArea.Parent.Name
                End Select

                For Each DrawingUIObject As DesignUIDisplayObject In m_ReportUIDisplayObjects
                    Dim FieldName As String = ""
                    Dim SumField As SummaryField = Nothing
                    ' Names are a prefix plus the source field name, so a sum over Amount becomes
                    ' SumOf_Amount.
                    If rdoAverage.Checked Then
                        FieldName = "AveOf_" & DrawingUIObject.Field.Name
                        SumField = New SummaryField(SummaryArea.SubAreas(0), FieldSummaryTypeEnum.Ave, DrawingUIObject.Field.Name, FieldName, BandCode)
                    ElseIf rdoCount.Checked Then
                        FieldName = "CountOf_" & DrawingUIObject.Field.Name
                        SumField = New SummaryField(SummaryArea.SubAreas(0), FieldSummaryTypeEnum.Count, DrawingUIObject.Field.Name, FieldName, BandCode)
                    ElseIf rdoMaximum.Checked Then
                        FieldName = "MaxOf_" & DrawingUIObject.Field.Name
                        SumField = New SummaryField(SummaryArea.SubAreas(0), FieldSummaryTypeEnum.Max, DrawingUIObject.Field.Name, FieldName, BandCode)
                    ElseIf rdoMinimum.Checked Then
                        FieldName = "MinOf_" & DrawingUIObject.Field.Name
                        SumField = New SummaryField(SummaryArea.SubAreas(0), FieldSummaryTypeEnum.Min, DrawingUIObject.Field.Name, FieldName, BandCode)
                    ElseIf rdoSummary.Checked Then
                        FieldName = "SumOf_" & DrawingUIObject.Field.Name
                        SumField = New SummaryField(SummaryArea.SubAreas(0), FieldSummaryTypeEnum.Sum, DrawingUIObject.Field.Name, FieldName, BandCode)
                    End If
                    ' When no option is checked, no summary is built and this area's object loop
                    ' ends, although the remaining areas are still visited.
                    If SumField Is Nothing Then Exit For
                    ' Puts the summary at the top of the area, directly under its source field
                    ' with the same width.
                    SumField.VertOffset = 0
                    SumField.HorizOffset = DrawingUIObject.Field.HorizOffset
                    SumField.Width = DrawingUIObject.Field.Width

                    ' A value of 1 gives single top and bottom lines, 2 gives a single top line
                    ' and a double bottom line, and other values keep the default borders.
                    Select Case optBorder.Value
                        Case 1
                            SumField.TopBorder = BorderTypeEnum.SingleLine
                            SumField.BottomBorder = BorderTypeEnum.SingleLine
                        Case 2
                            SumField.TopBorder = BorderTypeEnum.SingleLine
                            SumField.BottomBorder = BorderTypeEnum.DoubleLine
                    End Select

                    ' Summaries always go into the first sub-area of the chosen area.
                    SummaryArea.SubAreas(0).DisplayObjects.Add(SumField)
                Next
            End If
        Next

        ' Closes after every checked area has been processed.
        Me.Close()
    End Sub
#End Region
End Class
