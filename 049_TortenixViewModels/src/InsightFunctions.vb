' Shared helpers for report designs: they flatten exception messages, measure text through a
' visual factory resolved at call time, check and clean up names, test for numeric types, and find
' areas, sub-areas and display objects by name. Each lookup searches a fixed sequence: page header
' and footer, the design's own header and footer, its details, and then a chain of bands. The
' chain is followed by taking only the first child band at each level. The first match is
' returned, so when names are duplicated, the area searched earliest wins.
Imports Tortenix.Core.ViewModels
Imports TortenixCoreViewModels = Tortenix.Core.ViewModels

Public Class InsightFunctions
    ''' <summary>
    ''' Walks the InnerException chain from the outermost exception inward and joins each Message
    ''' with a single space. For example, "Load failed" wrapping "File missing" gives "Load failed
    ''' File missing". Reassigning ex only changes the local copy of the reference.
    ''' </summary>
    Public Shared Function GetCompleteErrorText(ex As Exception) As String

        Dim rtn As String = ex.Message
        While ex.InnerException IsNot Nothing
            ex = ex.InnerException
            rtn &= " " & ex.Message
        End While
        Return rtn

    End Function
    Public Shared Function GetTextSize(Text As String, FontFamilyName As String, Fontsize As Int16, FontStyle As TortenixCoreEnums.FontStyleEnum, FontWeight As TortenixCoreEnums.FontWeightEnum) As TortenixCoreViewModels.VisualSize

        ' The factory is resolved again on every call and never cached, so all measuring is
        ' delegated to whatever the Bootstrapper currently supplies for IVisualFactory.
        With DirectCast(TortenixCoreViewModels.Bootstrapper.Resolve(GetType(TortenixCoreViewModels.IVisualFactory)), TortenixCoreViewModels.IVisualFactory)
            Return .GetTextSize(Text, FontFamilyName, Fontsize, FontStyle, FontWeight)
        End With

    End Function
    Friend Shared Function QuotedText(Text As String) As String

        ' Text is placed between two quote characters exactly as given, so Name becomes "Name".
        Return """" & Text & """"

    End Function
    ''' <summary>
    ''' Shows an error message headed by VariableTypeDescription and returns False at the first
    ''' character that is not a letter, digit or underscore. An empty Value or one with a leading
    ''' digit such as "1abc" returns True. Char.IsLetter also accepts non-ASCII letters such as é.
    ''' </summary>
    Friend Shared Function ValidVariableName(VariableTypeDescription As String, Value As String) As Boolean

        For Each item In Value
            If Char.IsLetter(item) = False And Char.IsNumber(item) = False And item <> "_" Then
                TortenixCoreViewModels.BaseViewModel.DisplayErrorMessage(VariableTypeDescription, "Invalid " & VariableTypeDescription & " - Name may only contain letters, numbers and underscores")
                Return False
            End If
        Next

        Return True

    End Function
    ''' <summary>
    ''' Removes disallowed characters instead of replacing them, so "Total Sales-2" becomes
    ''' "TotalSales2". The result can be empty when Value has no valid characters.
    ''' </summary>
    Friend Shared Function MakeValidVariableName(Value As String) As String

        Dim rtn As String = ""
        For Each item In Value
            If Char.IsLetter(item) = True OrElse Char.IsNumber(item) = True OrElse item = "_" Then
                rtn &= item
            End If
        Next

        Return rtn

    End Function
    Friend Shared Function isNumericColumn(Column As DataColumn) As Boolean

        ' Matches on the lowercased full type name, so Int32 becomes "system.int32" and returns
        ' True. Types not in the list, such as UInt32 or SByte, fall to Case Else and return
        ' False.
        Select Case Column.DataType.ToString.ToLower
            Case "system.byte", "system.int16", "system.int32", "system.int64", "system.bigint", "system.double", "system.decimal", "system.single"
                Return True
            Case Else
                Return False
        End Select

    End Function
    Friend Shared Function isNumericDataType(DataType As Type) As Boolean

        ' Uses the same type list as isNumericColumn but takes a Type directly; the two lists need
        ' to be changed together.
        Select Case DataType.ToString.ToLower
            Case "system.byte", "system.int16", "system.int32", "system.int64", "system.bigint", "system.double", "system.decimal", "system.single"
                Return True
            Case Else
                Return False
        End Select

    End Function
    ''' <summary>
    ''' Returns the first area whose Name equals AreaName using =, unlike FindDisplayObjectInArea,
    ''' which lowercases both names. Templates and reports check page header and footer first. Every
    ''' design kind then checks its own header and footer, then details, then the band chain.
    ''' Returns Nothing when there is no match.
    ''' </summary>
    Friend Shared Function FindArea(Design As InsightReportBase, AreaName As String) As AreaBase

        If Design.isTemplate Then '- template design
            If Design.asReportShared.PageHeader.Name = AreaName Then Return Design.asReportShared.PageHeader
            If Design.asReportShared.PageFooter.Name = AreaName Then Return Design.asReportShared.PageFooter
            If Design.Header.Name = AreaName Then Return Design.Header
            If Design.Footer.Name = AreaName Then Return Design.Footer
        ElseIf Design.isReport Then 'report design...check primary report
            If Design.asReportShared.PageHeader.Name = AreaName Then Return Design.asReportShared.PageHeader
            If Design.asReportShared.PageFooter.Name = AreaName Then Return Design.asReportShared.PageFooter
            If Design.Header.Name = AreaName Then Return Design.Header
            If Design.Footer.Name = AreaName Then Return Design.Footer
        End If

        ' For templates and reports these two checks repeat ones already made above. They matter
        ' only for designs that are neither kind.
        If Design.Header.Name = AreaName Then Return Design.Header
        If Design.Footer.Name = AreaName Then Return Design.Footer

        ' With no child bands, only the first Details entry is considered; any later entries are
        ' never searched.
        If Design.ChildBands.Count = 0 Then
            If Design.Details.Count <> 0 AndAlso Design.Details(0).Name = AreaName Then Return Design.Details(0)
            Return Nothing
        End If

        'Else if...we work through the bands looking for a match...
        Dim currBand As Band = Design.ChildBands(0)
        ' Only the first child band is followed at each level, so sibling bands are never
        ' searched. Details are checked only at the deepest band. For a design with band A
        ' containing band B, the order is A header, A footer, B header, B footer, then B's first
        ' detail.
        While currBand IsNot Nothing
            If currBand.Header.Name = AreaName Then Return currBand.Header
            If currBand.Footer.Name = AreaName Then Return currBand.Footer

            If currBand.ChildBands.Count <> 0 Then
                currBand = currBand.ChildBands(0)
            Else
                If currBand.Details.Count <> 0 AndAlso currBand.Details(0).Name = AreaName Then Return currBand.Details(0)
                currBand = Nothing
            End If
        End While

        Return Nothing

    End Function
    ''' <summary>
    ''' Like FindArea, but it searches sub-areas. For a report, it also searches the template's page
    ''' areas, header and footer before its own, so a template sub-area wins a name clash. It then
    ''' checks the design's header and footer, every Details entry, and the first-child band chain.
    ''' </summary>
    Friend Shared Function FindSubArea(Design As InsightReportBase, SubAreaName As String) As SubArea

        If Design.isTemplate Then
            For Each area In Design.asReportShared.PageHeader.SubAreas
                If area.Name = SubAreaName Then Return area
            Next
            For Each area In Design.asReportShared.PageFooter.SubAreas
                If area.Name = SubAreaName Then Return area
            Next
            For Each area In Design.Header.SubAreas
                If area.Name = SubAreaName Then Return area
            Next
            For Each area In Design.Footer.SubAreas
                If area.Name = SubAreaName Then Return area
            Next
        ElseIf Design.isReport Then 'report design - check primary design...
            ' A report with no TemplateDesign is treated as primary, so its own page header and
            ' footer are searched instead of a template's.
            If Design.asReport.TemplateDesign Is Nothing Then 'is primary
                For Each area In Design.asReportShared.PageHeader.SubAreas
                    If area.Name = SubAreaName Then Return area
                Next
                For Each area In Design.asReportShared.PageFooter.SubAreas
                    If area.Name = SubAreaName Then Return area
                Next
                For Each area In Design.Header.SubAreas
                    If area.Name = SubAreaName Then Return area
                Next
                For Each area In Design.Footer.SubAreas
                    If area.Name = SubAreaName Then Return area
                Next
            Else 'not primary
                For Each area In Design.asReport.TemplateDesign.PageHeader.SubAreas
                    If area.Name = SubAreaName Then Return area
                Next
                For Each area In Design.asReport.TemplateDesign.PageFooter.SubAreas
                    If area.Name = SubAreaName Then Return area
                Next
                For Each area In Design.asReport.TemplateDesign.Header.SubAreas
                    If area.Name = SubAreaName Then Return area
                Next
                For Each area In Design.asReport.TemplateDesign.Footer.SubAreas
                    If area.Name = SubAreaName Then Return area
                Next

                For Each area In Design.asReportShared.PageHeader.SubAreas
                    If area.Name = SubAreaName Then Return area
                Next
                For Each area In Design.asReportShared.PageFooter.SubAreas
                    If area.Name = SubAreaName Then Return area
                Next
                For Each area In Design.Header.SubAreas
                    If area.Name = SubAreaName Then Return area
                Next
                For Each area In Design.Footer.SubAreas
                    If area.Name = SubAreaName Then Return area
                Next


            End If
        End If


        For Each area In Design.Header.SubAreas
            If area.Name = SubAreaName Then Return area
        Next

        For Each area In Design.Footer.SubAreas
            If area.Name = SubAreaName Then Return area
        Next

        ' Every Details entry is searched here, not just the first as in FindArea and
        ' FindDisplayObject.
        For Each detail In Design.Details
            For Each SubArea In detail.SubAreas
                If SubArea.Name = SubAreaName Then Return SubArea
            Next
        Next

        If Design.ChildBands.Count = 0 Then Return Nothing

        Dim currBand As Band = Design.ChildBands(0)
        While currBand IsNot Nothing
            For Each area In currBand.Header.SubAreas
                If area.Name = SubAreaName Then Return area
            Next

            For Each area In currBand.Footer.SubAreas
                If area.Name = SubAreaName Then Return area
            Next

            ' The walk stops at the first band without children. Both branches below end it after
            ' checking that band's first detail, if it has one.
            If currBand.ChildBands.Count <> 0 Then
                currBand = currBand.ChildBands(0)
            Else
                If currBand.Details.Count <> 0 Then
                    For Each SubArea In currBand.Details(0).SubAreas
                        If SubArea.Name = SubAreaName Then Return SubArea
                    Next
                    currBand = Nothing
                Else
                    currBand = Nothing
                End If
            End If
        End While

        Return Nothing

    End Function
    ''' <summary>
    ''' For reports, the page header and footer are taken from PrimaryReport. Templates skip the
    ''' page areas entirely and start at their own header. Unlike FindArea, each band on the chain
    ''' has its first detail checked, not only the deepest band.
    ''' </summary>
    Friend Shared Function FindDisplayObject(Design As InsightReportBase, DisplayObjectName As String) As DisplayObject

        Dim Display As DisplayObject

        If Design.isReport Then 'report design...
            Display = FindDisplayObjectInArea(Design.PrimaryReport.PageHeader, DisplayObjectName)
            If Display IsNot Nothing Then Return Display

            Display = FindDisplayObjectInArea(Design.PrimaryReport.PageFooter, DisplayObjectName)
            If Display IsNot Nothing Then Return Display
        End If
        Display = FindDisplayObjectInArea(Design.Header, DisplayObjectName)
        If Display IsNot Nothing Then Return Display

        Display = FindDisplayObjectInArea(Design.Footer, DisplayObjectName)
        If Display IsNot Nothing Then Return Display

        If Design.Details.Count <> 0 Then
            Display = FindDisplayObjectInArea(Design.Details(0), DisplayObjectName)
            If Display IsNot Nothing Then Return Display
        End If

        If Design.ChildBands.Count <> 0 Then
            Dim currBand As Band = Design.ChildBands(0)
            While currBand IsNot Nothing
                Display = FindDisplayObjectInArea(currBand.Header, DisplayObjectName)
                If Display IsNot Nothing Then Return Display

                Display = FindDisplayObjectInArea(currBand.Footer, DisplayObjectName)
                If Display IsNot Nothing Then Return Display

                If currBand.Details.Count <> 0 Then
                    Display = FindDisplayObjectInArea(currBand.Details(0), DisplayObjectName)
                    If Display IsNot Nothing Then Return Display
                End If

                If currBand.ChildBands.Count <> 0 Then
                    currBand = currBand.ChildBands(0)
                Else
                    currBand = Nothing
                End If
            End While
        End If

        Return Nothing

    End Function
    ''' <summary>
    ''' Searches every sub-area of Area in order and returns the first display object whose name
    ''' matches, ignoring case. For example, "Title" matches "TITLE". Returns Nothing when no name
    ''' matches.
    ''' </summary>
    Friend Shared Function FindDisplayObjectInArea(Area As AreaBase, DisplayObjectName As String) As DisplayObject

        For Each subArea In Area.SubAreas
            For Each item In subArea.DisplayObjects
                If item.Name.ToLower = DisplayObjectName.ToLower Then Return item
            Next
        Next

        Return Nothing

    End Function
End Class
