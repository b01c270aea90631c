''' <summary>
''' Shared helpers for the report view models: joining exception messages, measuring text through a
''' resolved visual factory, checking and cleaning identifier names, recognising numeric types, and
''' finding areas, subareas and display objects by name in a report design. The three Find functions
''' walk the same tree in a fixed order: page header and footer (for templates and reports), the
''' design's own header and footer, its details, and then a chain of child bands that follows only
''' the first child at each level. Each returns the first match in that order, or Nothing.
''' FindDisplayObject delegates the search inside each area to FindDisplayObjectInArea.
''' </summary>
Public Class InsightFunctions

    ''' <summary>
    ''' Walks down the InnerException chain and appends each message after a single space, so an
    ''' outer "A" wrapping an inner "B" gives "A B". ex is reassigned only locally, so the caller's
    ''' reference is unchanged. ex itself must not be Nothing.
    ''' </summary>
    Public Shared Function GetCompleteErrorText(ex As Exception) As String
        Dim text As String = ex.Message
        While ex.InnerException IsNot Nothing
            ex = ex.InnerException
            text &= " " & ex.Message
        End While
        Return text
    End Function

    Public Shared Function GetTextSize(Text As String, FontFamilyName As String, Fontsize As Short, FontStyle As TortenixCoreEnums.FontStyleEnum, FontWeight As TortenixCoreEnums.FontWeightEnum) As VisualSize
        ' The factory is resolved from Bootstrapper on every call and is not cached. The
        ' measurement comes entirely from the IVisualFactory that is returned.
        Dim VisualFactory As IVisualFactory = CType(Bootstrapper.Resolve(GetType(IVisualFactory)), IVisualFactory)

        Return VisualFactory.GetTextSize(Text, FontFamilyName, Fontsize, FontStyle, FontWeight)

    End Function

    Friend Shared Function QuotedText(Text As String) As String
        ' Places Text between two double-quote characters without escaping it, so abc becomes
        ' "abc".
        Return """" & Text & """"
    End Function

    ''' <summary>
    ''' Stops at the first character that is not a letter, a digit or an underscore. It then shows
    ''' an error titled with VariableTypeDescription and returns False. An empty Value passes
    ''' because the loop never runs. Char.IsLetter and Char.IsNumber accept Unicode letters and
    ''' digits as well as ASCII.
    ''' </summary>
    Friend Shared Function ValidVariableName(VariableTypeDescription As String, Value As String) As Boolean

        For Each c As Char In Value
            If Not Char.IsLetter(c) And Not Char.IsNumber(c) And c <> "_" Then
                BaseViewModel.DisplayErrorMessage(VariableTypeDescription, "Invalid " & VariableTypeDescription & " - Name may only contain letters, numbers and underscores", True)
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Drops disallowed characters instead of replacing them, so "Sales Total-2" becomes
    ''' "SalesTotal2". It uses the same character test as ValidVariableName, so the result passes
    ''' that check. The result can still be empty or start with a digit.
    ''' </summary>
    Friend Shared Function MakeValidVariableName(Value As String) As String
        Dim newValue As String = ""

        For Each c As Char In Value
            If Char.IsLetter(c) OrElse
               Char.IsNumber(c) OrElse
               c = "_" Then
                newValue &= c
            End If
        Next

        Return newValue
    End Function

    Friend Shared Function isNumericColumn(Column As DataColumn) As Boolean
        ' Matches the lowercased full type name against a fixed list. An Integer column gives
        ' "system.int32" and returns True, while System.String or the unsigned types such as
        ' System.UInt32 return False.
        Select Case Column.DataType.ToString.ToLower
            Case "system.single", "system.int16", "system.int32", "system.int64", "system.bigint", "system.byte", "system.decimal", "system.double"
                Return True
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Uses the same list as isNumericColumn but takes a Type directly, so the two lists must stay
    ''' identical for columns and types to be classified alike.
    ''' </summary>
    Friend Shared Function isNumericDataType(DataType As Type) As Boolean
        Select Case DataType.ToString.ToLower
            Case "system.single", "system.int16", "system.int32", "system.int64", "system.bigint", "system.byte", "system.decimal", "system.double"
                Return True
        End Select

        Return False
    End Function

    Friend Shared Function FindArea(Design As InsightReportBase, AreaName As String) As AreaBase
        ' Templates and reports check the shared page header and footer before the design's own
        ' header and footer. Names are compared with plain =, whereas display objects are compared
        ' in lowercase.
        If Design.isTemplate Then
            If Design.asReportShared.PageHeader.Name = AreaName Then Return Design.asReportShared.PageHeader
            If Design.asReportShared.PageFooter.Name = AreaName Then Return Design.asReportShared.PageFooter

            If Design.Header.Name = AreaName Then Return Design.Header
            If Design.Footer.Name = AreaName Then Return Design.Footer
        ElseIf Design.isReport Then
            If Design.asReportShared.PageHeader.Name = AreaName Then Return Design.asReportShared.PageHeader
            If Design.asReportShared.PageFooter.Name = AreaName Then Return Design.asReportShared.PageFooter

            If Design.Header.Name = AreaName Then Return Design.Header
            If Design.Footer.Name = AreaName Then Return Design.Footer
        End If

        If Design.Header.Name = AreaName Then
            Return Design.Header
        ElseIf Design.Footer.Name = AreaName Then
            Return Design.Footer
        Else
            ' Only the first child band at each level is followed, so sibling bands after index 0
            ' are never searched. A detail is checked only on the innermost band, the one with no
            ' children. The design's own details are checked only when it has no child bands.
            If Design.ChildBands.Count > 0 Then
                Dim Band As Band = Design.ChildBands.Item(0)
                Do While Band IsNot Nothing
                    If Band.Header.Name = AreaName Then
                        Return Band.Header
                    ElseIf Band.Footer.Name = AreaName Then
                        Return Band.Footer
                    Else
                        If Band.ChildBands.Count > 0 Then
                            Band = Band.ChildBands.Item(0)
                        Else
                            ' Only the first detail of the innermost band is compared.
                            If Band.Details.Count > 0 AndAlso Band.Details.Item(0).Name = AreaName Then
                                Return Band.Details.Item(0)
                            Else
                                Band = Nothing
                            End If
                        End If
                    End If
                Loop
            ElseIf Design.Details.Count > 0 AndAlso Design.Details.Item(0).Name = AreaName Then
                Return Design.Details.Item(0)
            End If
        End If

        Return Nothing
    End Function

    Friend Shared Function FindSubArea(Design As InsightReportBase, SubAreaName As String) As SubArea
        ' Searches in the same order as FindArea, but for a report with a TemplateDesign the
        ' template's page header, page footer, header and footer are searched before the report's
        ' own areas.
        If Design.isTemplate Then
            For Each subarea As SubArea In Design.asReportShared.PageHeader.SubAreas
                If subarea.Name = SubAreaName Then Return subarea
            Next
            For Each subarea As SubArea In Design.asReportShared.PageFooter.SubAreas
                If subarea.Name = SubAreaName Then Return subarea
            Next

            For Each subarea As SubArea In Design.Header.SubAreas
                If subarea.Name = SubAreaName Then Return subarea
            Next
            For Each subarea As SubArea In Design.Footer.SubAreas
                If subarea.Name = SubAreaName Then Return subarea
            Next
        ElseIf Design.isReport Then
            If Design.asReport.TemplateDesign Is Nothing Then
                For Each subarea As SubArea In Design.asReportShared.PageHeader.SubAreas
                    If subarea.Name = SubAreaName Then Return subarea
                Next
                For Each subarea As SubArea In Design.asReportShared.PageFooter.SubAreas
                    If subarea.Name = SubAreaName Then Return subarea
                Next

                For Each subarea As SubArea In Design.Header.SubAreas
                    If subarea.Name = SubAreaName Then Return subarea
                Next
                For Each subarea As SubArea In Design.Footer.SubAreas
                    If subarea.Name = SubAreaName Then Return subarea
                Next
            Else
                For Each subarea As SubArea In Design.asReport.TemplateDesign.PageHeader.SubAreas
                    If subarea.Name = SubAreaName Then Return subarea
                Next
                For Each subarea As SubArea In Design.asReport.TemplateDesign.PageFooter.SubAreas
                    If subarea.Name = SubAreaName Then Return subarea
                Next

                For Each subarea As SubArea In Design.asReport.TemplateDesign.Header.SubAreas
                    If subarea.Name = SubAreaName Then Return subarea
                Next
                For Each subarea As SubArea In Design.asReport.TemplateDesign.Footer.SubAreas
                    If subarea.Name = SubAreaName Then Return subarea
                Next

                For Each subarea As SubArea In Design.asReportShared.PageHeader.SubAreas
                    If subarea.Name = SubAreaName Then Return subarea
                Next
                For Each subarea As SubArea In Design.asReportShared.PageFooter.SubAreas
                    If subarea.Name = SubAreaName Then Return subarea
                Next
                For Each subarea As SubArea In Design.Header.SubAreas
                    If subarea.Name = SubAreaName Then Return subarea
                Next
                For Each subarea As SubArea In Design.Footer.SubAreas
                    If subarea.Name = SubAreaName Then Return subarea
                Next
            End If
        End If

        For Each subarea As SubArea In Design.Header.SubAreas
            If subarea.Name = SubAreaName Then Return subarea
        Next
        For Each subarea As SubArea In Design.Footer.SubAreas
            If subarea.Name = SubAreaName Then Return subarea
        Next

        ' Unlike FindArea, every detail of the design is searched here, whether or not child bands
        ' exist.
        For Each detail As Detail In Design.Details
            For Each subarea As SubArea In detail.SubAreas
                If subarea.Name = SubAreaName Then Return subarea
            Next
        Next
        ' Follows the first-child band chain. At each band the header and footer subareas are
        ' checked, and at the innermost band only its first detail's subareas are checked. The
        ' loop ends there either way.
        If Design.ChildBands.Count > 0 Then
            Dim Band As Band = Design.ChildBands.Item(0)
            Do While Band IsNot Nothing
                For Each subarea As SubArea In Band.Header.SubAreas
                    If subarea.Name = SubAreaName Then Return subarea
                Next
                For Each subarea As SubArea In Band.Footer.SubAreas
                    If subarea.Name = SubAreaName Then Return subarea
                Next
                If Band.ChildBands.Count > 0 Then
                    Band = Band.ChildBands.Item(0)
                ElseIf Band.Details.Count > 0 Then
                    For Each subarea As SubArea In Band.Details.Item(0).SubAreas
                        If subarea.Name = SubAreaName Then Return subarea
                    Next
                    Band = Nothing
                Else
                    Band = Nothing
                End If
            Loop
        Else
            ' Having no child bands ends the search with Nothing, the same result as falling out
            ' of the loop below.
            Return Nothing
        End If

        Return Nothing

    End Function

    Friend Shared Function FindDisplayObject(Design As InsightReportBase, DisplayObjectName As String) As DisplayObject
        Dim DisplayObject As DisplayObject

        ' Only reports search page areas here, and they take them from PrimaryReport rather than
        ' asReportShared. Templates start at the design's own header.
        If Design.isReport Then
            DisplayObject = FindDisplayObjectInArea(Design.PrimaryReport.PageHeader, DisplayObjectName)
            If DisplayObject IsNot Nothing Then Return DisplayObject

            DisplayObject = FindDisplayObjectInArea(Design.PrimaryReport.PageFooter, DisplayObjectName)
            If DisplayObject IsNot Nothing Then Return DisplayObject
        End If

        DisplayObject = FindDisplayObjectInArea(Design.Header, DisplayObjectName)
        If DisplayObject IsNot Nothing Then
            Return DisplayObject
        Else
            DisplayObject = FindDisplayObjectInArea(Design.Footer, DisplayObjectName)
            If DisplayObject IsNot Nothing Then
                Return DisplayObject
            Else
                ' Only the first detail is searched, and it is searched before any child band.
                If Design.Details.Count > 0 Then
                    DisplayObject = FindDisplayObjectInArea(Design.Details(0), DisplayObjectName)
                    If DisplayObject IsNot Nothing Then Return DisplayObject
                End If
                If Design.ChildBands.Count > 0 Then
                    Dim Band As Band = Design.ChildBands.Item(0)
                    ' Unlike FindArea, each band's first detail is checked at every level of the
                    ' chain, not only on the innermost band. Only the first child band is followed
                    ' at each step.
                    Do While Band IsNot Nothing
                        DisplayObject = FindDisplayObjectInArea(Band.Header, DisplayObjectName)
                        If DisplayObject IsNot Nothing Then Return DisplayObject
                        DisplayObject = FindDisplayObjectInArea(Band.Footer, DisplayObjectName)
                        If DisplayObject IsNot Nothing Then Return DisplayObject

                        If Band.Details.Count > 0 Then
                            DisplayObject = FindDisplayObjectInArea(Band.Details(0), DisplayObjectName)
                            If DisplayObject IsNot Nothing Then Return DisplayObject
                        End If

                        If Band.ChildBands.Count > 0 Then
                            Band = Band.ChildBands.Item(0)
                        Else
                            Band = Nothing
                        End If
                    Loop
                End If

                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Visits subareas in order and then the display objects inside each one, returning the first
    ''' match or Nothing. Both names are lowercased before comparing, so "Total" matches "TOTAL".
    ''' Area must not be Nothing.
    ''' </summary>
    Friend Shared Function FindDisplayObjectInArea(Area As AreaBase, DisplayObjectName As String) As DisplayObject
        For Each subarea As SubArea In Area.SubAreas
            For Each DisplayObject As DisplayObject In subarea.DisplayObjects
                If DisplayObject.Name.ToLower = DisplayObjectName.ToLower Then Return DisplayObject
            Next
        Next

        Return Nothing
    End Function

End Class
