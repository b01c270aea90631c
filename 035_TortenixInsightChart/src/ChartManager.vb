' Holds a fixed catalogue of chart styles and uses it to fill an Infragistics ribbon
' PopupGalleryTool. The constructor builds two dictionaries. ChartGroups maps 13 group keys to
' captions, and SupportedCharts maps 40 chart keys to ChartDefinition objects, each naming one of
' those groups and a ChartType. InitialiseRibbonTool reads both: it adds the groups, then one item
' per chart placed in its group by key, and last ten filters that list group keys. Group keys are
' repeated as plain strings in the constructor and the filter arrays, so adding or renaming a
' group means editing every place that names it.
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' Fixed catalogue of chart styles and their gallery groups, copied into a ribbon gallery. Keys
''' link the layers: each chart's ChartGroup must be a ChartGroups key, and the filters list
''' ChartGroups keys, not chart keys.
''' </summary>
Public Class ChartManager

    ''' <summary>
    ''' Expects a gallery that does not yet hold these keys, because every call adds all groups,
    ''' items and filters again. Groups come first so items can be placed in them, and filters
    ''' come last because they name groups.
    ''' </summary>
    Public Sub InitialiseRibbonTool(ChartGalleryTool As PopupGalleryTool)

        'Setup the general display of the gallery
        ChartGalleryTool.ItemSettings.Appearance.BorderColor = Color.Gray
        ' Only Bottom and Right padding are set here, one pixel each. Left and Top keep whatever
        ' values the gallery's ItemPadding already holds.
        ChartGalleryTool.ItemPadding.Bottom = 1
        ' One pixel against a 300-pixel dropdown item is about 0.3% of its width. Against a
        ' 64-pixel preview item it is about 1.6%.
        ChartGalleryTool.ItemPadding.Right = 1
        ' ImageAboveText puts the Chart.ChartIcon image, assigned in the loop below, above the
        ' item's text. The item sizes set below therefore have to hold both.
        ChartGalleryTool.ItemStyle = ItemStyle.ImageAboveText
        ' Equal min and max pin the ribbon preview at exactly 4 items of 64 × 64, so its
        ' column count does not vary.
        ChartGalleryTool.MinPreviewColumns = 4
        ' The maximum is set equal to the minimum just above. Change the two together, or the
        ' preview count could vary between them.
        ChartGalleryTool.MaxPreviewColumns = 4
        ' The dropdown is likewise fixed at 3 columns. At 300 pixels each, that is 900 pixels
        ' of item width before padding and borders.
        ChartGalleryTool.MinDropDownColumns = 3
        ' Kept equal to the minimum above for the same reason. A larger maximum would let a
        ' dropdown row grow past 3 × 300 pixels of items.
        ChartGalleryTool.MaxDropDownColumns = 3
        ' Four square 64-pixel preview items make a row of 4 × 64 = 256 pixels of item width
        ' before padding, far narrower than the 900-pixel dropdown row.
        ChartGalleryTool.ItemSizeInPreview = New Size(64, 64)
        ' Against the preview size, each dropdown item is about 4.7 times as wide (300 / 64) and
        ' about twice as tall (130 / 64). Both views show the same ChartIcon and item.
        ChartGalleryTool.ItemSizeInDropDown = New Size(300, 130)

        'Add the list of possible groups
        For Each GroupKey In ChartGroups.Keys
            ' The key is the internal name used by chart definitions and filters. The value is
            ' the caption the user sees.
            ChartGalleryTool.Groups.Add(New GalleryToolItemGroup(GroupKey, ChartGroups(GroupKey)))
        Next

        'Add the charts
        For Each Chart As ChartDefinition In SupportedCharts.Values

            'Create the Chart Element
            Dim ChartImage As New GalleryToolItem(Chart.ChartKey)
            ' The item joins the gallery's Items collection here, and the group entry added
            ' below refers to it by the same key.
            ChartGalleryTool.Items.Add(ChartImage)

            'Setup the image
            ChartImage.Settings.Appearance.Image = Chart.ChartIcon
            ' ChartIcon may be Nothing when its resource is missing, and then the item shows
            ' no image.
            ChartImage.Description = Chart.ChartDescription
            ' The description carries <p> markup. ToolTipTextFormatted takes formatted text,
            ' so those tags act as markup there.
            ChartImage.ToolTipTextFormatted = Chart.ChartDescription

            ' Chart.ChartGroup must be one of the ChartGroups keys added above. The group
            ' lists the item by key, which is why the item was added to Items first.
            ChartGalleryTool.Groups.Item(Chart.ChartGroup).Items.Add(Chart.ChartKey)

        Next

        'Create the filters
        Dim ChartFilters() As GalleryToolItemGroupFilter =
            {
                New GalleryToolItemGroupFilter("AllCharts", "All Charts", _
                New String() {"3DBarAndColumn", _
                 "3DPieAndDoughnut", _
                 "3DLineAndSpline", _
                 "3DArea", _
                 "3DHeatMap", _
                 "3DScatterAndBubble", _
                 "3DFunnelConeAndPyramid", _
                 "2DBarAndColumn", _
                 "2DPieAndDoughnut", _
                 "2DLineAndSpline", _
                 "2DArea", _
                 "2DScatterAndBubble", _
                 "2DFunnelAndPyramid"}),
                New GalleryToolItemGroupFilter("3DCharts", "3D Charts", _
                New String() {"3DBarAndColumn", _
                 "3DPieAndDoughnut", _
                 "3DLineAndSpline", _
                 "3DArea", _
                 "3DHeatMap", _
                 "3DScatterAndBubble", _
                 "3DFunnelConeAndPyramid"}),
                New GalleryToolItemGroupFilter("2DCharts", "2D Charts", _
                New String() {"2DBarAndColumn", _
                 "2DPieAndDoughnut", _
                 "2DLineAndSpline", _
                 "2DArea", _
                 "2DScatterAndBubble", _
                 "2DFunnelAndPyramid"}),
                New GalleryToolItemGroupFilter("BarAndColumn", "Bar And Column Charts", _
                New String() {"3DBarAndColumn", _
                 "2DBarAndColumn"}),
                New GalleryToolItemGroupFilter("PieAndDoughnut", "Pie And Doughnut Charts", _
                New String() {"3DPieAndDoughnut", _
                 "2DPieAndDoughnut"}),
                New GalleryToolItemGroupFilter("LineAndSpline", "Line And Spline Charts", _
                New String() {"3DLineAndSpline", _
                 "2DLineAndSpline"}),
                New GalleryToolItemGroupFilter("Area", "Area Charts", _
                New String() {"3DArea", _
                         "2DArea"}),
                New GalleryToolItemGroupFilter("HeatMap", "Heat Map Charts", _
                New String() {"3DHeatMap"}),
                New GalleryToolItemGroupFilter("ScatterAndBubble", "Scatter And Bubble Charts", _
                New String() {"3DScatterAndBubble", _
                                      "2DScatterAndBubble"}),
                New GalleryToolItemGroupFilter("FunnelConeAndPyramid", "Funnel, Cone And Pyramid Charts", _
                New String() {"3DFunnelConeAndPyramid", _
                             "2DFunnelAndPyramid"})
            }

        ' Filters select whole groups, so a chart added to an existing group appears in the
        ' right filters without editing this list. A new group must be named here, or it is
        ' missing from All Charts. With the current catalogue, the filters show these item
        ' counts: All Charts 40, 3D Charts 21, 2D Charts 19, Bar And Column 12, Pie And
        ' Doughnut 6, Line And Spline 7, Area 5, Heat Map 1, Scatter And Bubble 4, and Funnel,
        ' Cone And Pyramid 5. Every string in the arrays must match a ChartGroups key exactly,
        ' including the differing spellings 3DFunnelConeAndPyramid and 2DFunnelAndPyramid.
        ChartGalleryTool.GroupFilters.AddRange(ChartFilters)

    End Sub

    ''' <summary>
    ''' Keyed by the same string as each definition's ChartKey. The gallery uses ChartKey, so
    ''' looking up a gallery item key here works only while the two agree. The field is public
    ''' and writable, so entries added before InitialiseRibbonTool also reach the gallery,
    ''' provided their ChartGroup exists.
    ''' </summary>
    Public SupportedCharts As New Dictionary(Of String, ChartDefinition)

    ''' <summary>
    ''' Maps group key to caption. Only the constructor adds to it, so the groups are the
    ''' thirteen listed there.
    ''' </summary>
    Private ChartGroups As New Dictionary(Of String, String)

    ''' <summary>
    ''' Builds 13 groups (7 for 3D, 6 for 2D) and 40 chart definitions. Dictionary.Add throws
    ''' ArgumentException on a repeated key, so a duplicate in either list makes construction
    ''' fail.
    ''' </summary>
    Public Sub New()

        ' The 3D groups. Only the heat map has no 2D counterpart, which is why the HeatMap
        ' filter names a single group.
        ChartGroups.Add("3DBarAndColumn", "3D Bar And Column")
        ' Dictionary(Of String, String) created with no comparer matches keys by exact,
        ' case-sensitive string. The group argument of the 3D pie entries and the filter arrays
        ' must spell this key the same way.
        ChartGroups.Add("3DPieAndDoughnut", "3D Pie And Doughnut")
        ' This group holds the two 3D line entries. The constructor never checks a chart's group
        ' against this dictionary, so a misspelt group surfaces only when InitialiseRibbonTool
        ' looks it up in Groups.
        ChartGroups.Add("3DLineAndSpline", "3D Line And Spline")
        ' This key is reused as the key of a chart entry below. ChartGroups and SupportedCharts
        ' are separate dictionaries, so the shared string does not collide here.
        ChartGroups.Add("3DArea", "3D Area")
        ' The constructor does not check whether a group has any charts. A group key with no
        ' matching entries would still be added to the gallery as an empty group.
        ChartGroups.Add("3DHeatMap", "3D Heat Map")
        ' This group holds 3DPoint and 3DBubble. Their ChartTypes differ, so this group, unlike
        ' the doughnut groups, holds no two entries with the same ChartType.
        ChartGroups.Add("3DScatterAndBubble", "3D Scatter And Bubble")
        ' This is the last of the seven 3D groups. The 3D Charts and All Charts filter arrays each
        ' list all seven, so an eighth 3D group added here must be added to both arrays.
        ChartGroups.Add("3DFunnelConeAndPyramid", "3D Funnel Cone And Pyramid ")

        ' The 2D groups. The funnel key drops "Cone", so it differs from its 3D counterpart by
        ' more than the prefix.
        ChartGroups.Add("2DBarAndColumn", "2D Bar And Column")
        ' This 2D group lists the four flat bar and column charts. Their keys lack a 2D prefix, so
        ' the group key is the only place "2D" appears for them.
        ChartGroups.Add("2DPieAndDoughnut", "2D Pie And Doughnut")
        ' This group holds three entries, two of which share ChartType.DoughnutChart. A lookup by
        ' ChartType cannot tell those two apart, but a lookup by group and key can.
        ChartGroups.Add("2DLineAndSpline", "2D Line And Spline")
        ' The flat area group key differs from the chart key "Area" and from the filter key
        ' "Area". Only the filter arrays' use of "2DArea" ties the filters to this group.
        ChartGroups.Add("2DArea", "2D Area")
        ' This group holds Scatter and Bubble. Together with the two 3D entries, the Scatter And
        ' Bubble filter reaches four items from two groups.
        ChartGroups.Add("2DScatterAndBubble", "2D Scatter And Bubble")
        ' This is the last of the six 2D groups. The 2D Charts and All Charts arrays list all six,
        ' which gives the 13 keys in All Charts, and 7 + 6 = 13 groups in total.
        ChartGroups.Add("2DFunnelAndPyramid", "2D Funnel And Pyramid")

        ' First of eight entries in 3DBarAndColumn, the largest group, shown under All Charts,
        ' 3D Charts and Bar And Column. The dictionary key must equal the ChartKey argument,
        ' which also names the icon ".3DBar.png".
        SupportedCharts.Add("3DBar", New ChartDefinition("3DBar",
                                                         "3DBarAndColumn",
                                                         "3D Bar Chart",
                                                         ChartType.BarChart3D,
                                                         "<p>A Bar Chart shows the changes in a data series " &
                                                         "over time or compares multiple items. Types of items are" &
                                                         " arranged vertically and data values are plotted horizontally" &
                                                         " to emphasize variation over time</p>"))

        ' Same group and filters as 3DBar, with the icon ".3DColumn.png".
        SupportedCharts.Add("3DColumn", New ChartDefinition("3DColumn",
                                                            "3DBarAndColumn",
                                                            "3D Column Chart",
                                                             ChartType.ColumnChart3D,
                                                             "<p>A Column Chart shows the changes in a data series " &
                                                             "over time or compares multiple items. Types of items are" &
                                                             " arranged horizontally and data values are plotted vertically" &
                                                             " to emphasize variation over time</p>"))

        ' VB allows an implicit line continuation after &, so lines ending in & and in & _ join
        ' the same way. The string literals fold into one constant description.
        SupportedCharts.Add("3DStackedBar", New ChartDefinition("3DStackedBar",
                                                           "3DBarAndColumn",
                                                           "3D Stacked Bar Chart",
                                                           ChartType.Stack3DBarChart,
                                                           "<p>A Bar Chart shows the changes in a data series " &
                                                                 "over time or compares multiple items. Types of items are" &
                                                                 " arranged vertically and data values are plotted horizontally" &
                                                                 " to emphasize variation over time." & _
                                                          "In a stacked 100% bar chart, the bars reach a total of 100% of the axis range at " & _
                                                             "each point</p>"))

        ' This is the fourth 3DBarAndColumn entry. Its enum value Stack3DColumnChart puts "Stack"
        ' before "3D", while the key puts "3D" first, so neither key nor enum name can be derived
        ' from the other.
        SupportedCharts.Add("3DStackedColumn", New ChartDefinition("3DStackedColumn",
                                                              "3DBarAndColumn",
                                                              "3D Stacked Column Chart",
                                                              ChartType.Stack3DColumnChart,
                                                              "<p>A Column Chart shows the changes in a data series " &
                                                                    "over time or compares multiple items. Types of items are" &
                                                                    " arranged horizontally and data values are plotted vertically" &
                                                                    " to emphasize variation over time." & _
                                                             "In a stacked 100% line chart, the columns reach a total of 100% of " & _
                                                               "the axis range at each point</p>"))

        ' The cylinder entries stay in 3DBarAndColumn, so the cylinder shape has no filter of
        ' its own and is reached through Bar And Column.
        SupportedCharts.Add("3DCylinderBar", New ChartDefinition("3DCylinderBar",
                                                           "3DBarAndColumn",
                                                           "3D Cylinder Bar Chart",
                                                           ChartType.CylinderBarChart3D,
                                                           "<p>A Cylindar Bar Chart shows the changes in a data series " &
                                                                 "over time or compares multiple items. Types of items are" &
                                                                 " arranged vertically and data values are plotted horizontally" &
                                                                 " to emphasize variation over time." & _
                                                          "Note: You can rotate the 3D charts by holding your Alt key down " & _
                                                             "and dragging the chart with your mouse</p>"))

        ' The rotation note is description text only. Nothing in this class sets up rotation, so
        ' whether Alt-drag works depends on whatever chart control later uses the ChartType.
        SupportedCharts.Add("3DCylinderColumn", New ChartDefinition("3DCylinderColumn",
                                                              "3DBarAndColumn",
                                                              "3D Cylinder Column Chart",
                                                              ChartType.CylinderColumnChart3D,
                                                              "<p>A Cylindar Column Chart shows the changes in a data series " &
                                                                    "over time or compares multiple items. Types of items are" &
                                                                    " arranged horizontally and data values are plotted vertically" &
                                                                    " to emphasize variation over time." & _
                                                             "Note: You can rotate the 3D charts by holding your Alt key down " & _
                                                               "and dragging the chart with your mouse</p>"))

        ' The key reads Stacked then Cylinder, while ChartType.CylinderStackBarChart3D reads
        ' Cylinder then Stack. Code that maps keys to types must use this dictionary, not string
        ' rules.
        SupportedCharts.Add("3DStackedCylinderBar", New ChartDefinition("3DStackedCylinderBar",
                                                           "3DBarAndColumn",
                                                           "3D Stacked Cylinder Bar Chart",
                                                           ChartType.CylinderStackBarChart3D,
                                                           "<p>A Bar Chart shows the changes in a data series " &
                                                                 "over time or compares multiple items. Types of items are" &
                                                                 " arranged vertically and data values are plotted horizontally" &
                                                                 " to emphasize variation over time. In a stacked 100% bar or column chart, " & _
                                                                 "the columns or bars reach a total of 100% of the axis range at each point." & _
                                                          "Note: You can rotate the 3D charts by holding your Alt key down " & _
                                                             "and dragging the chart with your mouse</p>"))

        ' This is the eighth and last 3DBarAndColumn entry. The eight here and the four in
        ' 2DBarAndColumn give the Bar And Column filter its 12 items.
        SupportedCharts.Add("3DStackedCylinderColumn", New ChartDefinition("3DStackedCylinderColumn",
                                                              "3DBarAndColumn",
                                                              "3D Stacked Cylinder Column Chart",
                                                              ChartType.CylinderStackColumnChart3D,
                                                              "<p>A Column Chart shows the changes in a data series " &
                                                                    "over time or compares multiple items. Types of items are" &
                                                                    " arranged horizontally and data values are plotted vertically" &
                                                                    " to emphasize variation over time." & _
                                                             "In a stacked 100% bar or column chart, the columns or bars reach a total of 100% " & _
                                                             "of the axis range at each point." & _
                                                             "Note: You can rotate the 3D charts by holding your Alt key down " & _
                                                               "and dragging the chart with your mouse</p>"))

        ' First of three entries in 3DPieAndDoughnut, shown under All Charts, 3D Charts and
        ' Pie And Doughnut.
        SupportedCharts.Add("3DPie", New ChartDefinition("3DPie",
                                                         "3DPieAndDoughnut",
                                                         "3D Pie Chart",
                                                         ChartType.PieChart3D,
                                                         "<p>A Pie Chart shows the size of items that make up a data series " &
                                                         "proportional to the total of the items in the series. A pie chart " &
                                                         "always shows a single data series, and is useful for determining " &
                                                         "which item or items in the series is (are) most significant</p>"))

        ' This is the second of three 3DPieAndDoughnut entries. With the three 2D pie and doughnut
        ' entries, the Pie And Doughnut filter shows 3 + 3 = 6 items.
        SupportedCharts.Add("3DDoughnut", New ChartDefinition("3DDoughnut",
                                                              "3DPieAndDoughnut",
                                                              "3D Doughnut Chart",
                                                              ChartType.DoughnutChart3D,
                                                              "<p>A 3D Doughnut Chart is a form of pie chart. Like a pie chart, a 3D Doughnut chart shows " &
                                                                     "the size of items that make up a data series proportional to the total of the items in " &
                                                                     "the series</p>"))

        ' Shares ChartType.DoughnutChart3D with 3DDoughnut, so ChartType alone cannot tell the
        ' two apart. Only the key, name and description differ.
        SupportedCharts.Add("3DConcentricDoughnut", New ChartDefinition("3DConcentricDoughnut",
                                                              "3DPieAndDoughnut",
                                                              "3D ConcentricDoughnut Doughnut Chart",
                                                              ChartType.DoughnutChart3D,
                                                              "<p>The Concentric property of the Doughnut chart allows you to specify " &
                                                                     "if the chart should display concentric doughnut charts in the doughnut " &
                                                                     "chart</p>"))


        ' 3DLineAndSpline holds only this entry and 3DSpline. With the five 2D line entries,
        ' Line And Spline shows 7.
        SupportedCharts.Add("3DLine", New ChartDefinition("3DLine",
                                                          "3DLineAndSpline",
                                                          "3D Line Chart",
                                                          ChartType.LineChart3D,
                                                          "<p>A 3D Line Chart emphasizes the amount of change over a period " &
                                                          "of time or compares multiple items. Data points are plotted in " &
                                                          "series using evenly-spaced intervals and connected with a line to " &
                                                          "emphasize the relationships between the points</p>"))

        ' This is the second and last 3DLineAndSpline entry, so the 3D line group holds 2 of the
        ' 21 3D items.
        SupportedCharts.Add("3DSpline", New ChartDefinition("3DSpline",
                                                    "3DLineAndSpline",
                                                    "3D Spline Chart",
                                                    ChartType.SplineChart3D,
                                                    "<p>A 3D Spline Chart is a form of line chart. It has all the features " &
                                                           "and characteristics of a line chart, with the added feature of " &
                                                           "spline interpolation and smoothing for improved presentation of dat</p>"))

        ' This chart key equals its group key. Items and groups are separate keyed collections
        ' of the gallery, so the same string can key both.
        SupportedCharts.Add("3DArea", New ChartDefinition("3DArea",
                                                  "3DArea",
                                                  "3D Area Chart",
                                                  ChartType.AreaChart3D,
                                                  "<p>An Area Chart emphasizes the amount of change over a period of " &
                                                         "time or compares multiple items. An area chart also shows the relationship " &
                                                         "of parts to a whole by displaying the total of the plotted values." & _
                                                    "An area chart is a form of line chart, but the area between the " & _
                                                    "horizontal (X) axis and the line connecting the data markers is " & _
                                                    "filled with color. This makes it easy to see where the points " & _
                                                    "encompassed by the different data series overlap." & _
                                                "The 3-D area chart provides an extra dimension for plotting data " & _
                                                "by comparing values along two axes</p>"))

        ' This is the second 3DArea entry. The two here and the three in 2DArea give the Area
        ' filter its 5 items.
        SupportedCharts.Add("3DSplineArea", New ChartDefinition("3DSplineArea",
                                              "3DArea",
                                              "3D Spline Area Chart",
                                              ChartType.SplineAreaChart3D,
                                              "<p>A 3D Spline Area Chart is a form of area chart. It has all the " & _
                                              "features and characteristics of an area chart, with the added feature " & _
                                              "of spline interpolation and smoothing for improved presentation of data." & _
                                              "The 3D Spline Area Chart combines the color fill of the Area Chart " & _
                                              "with the spline interpolation and smoothing of the Spline Chart</p>"))

        ' The only entry in 3DHeatMap, which is the only group in the HeatMap filter, so that
        ' filter shows just this chart. Its key also equals its group key.
        SupportedCharts.Add("3DHeatMap", New ChartDefinition("3DHeatMap",
                                                 "3DHeatMap",
                                                 "3D Heat Map Chart",
                                                 ChartType.HeatMapChart3D,
                                                 "<p>A 3D Heat Map Chart shows the relationship between data items by " & _
                                                 "using gradually changing shades of color. 3D Heat map charts are " & _
                                                 "commonly used in financial analysis to show which stocks are rising, which " & _
                                                 "are falling, and the amount and rate of change between them</p>"))

        ' 3DScatterAndBubble holds this entry and 3DBubble. With the two 2D entries, Scatter
        ' And Bubble shows 4.
        SupportedCharts.Add("3DPoint", New ChartDefinition("3DPoint",
                                                "3DScatterAndBubble",
                                                "3D Point Chart",
                                                ChartType.PointChart3D,
                                                "<p>A 3D Point Chart is a type of Scatter Chart used to show the " & _
                                                "relationship among points in three numeric dimensions (X, Y, and Z).  This type " & _
                                                "of chart draws attention to patterns and anomalies in whatever three " & _
                                                "numeric dimensions are being plotted.</p>"))

        ' This is the second and last 3DScatterAndBubble entry. Its description contrasts it with
        ' 3DPoint, which sits in the same group just above.
        SupportedCharts.Add("3DBubble", New ChartDefinition("3DBubble",
                                                    "3DScatterAndBubble",
                                                    "3D Bubble Chart",
                                                    ChartType.BubbleChart3D,
                                                    "<p>A 3D Bubble Chart enhances the functionality of a 3D Point Chart " & _
                                                    "by adding a fourth numeric dimension; that being the radius of each bubble.  " & _
                                                    "This additional dimension is typically, but not always, used to express the " & _
                                                    "magnitude or importance of a data point.</p>"))
        ' First of three entries in 3DFunnelConeAndPyramid. With the two 2D entries, the
        ' Funnel, Cone And Pyramid filter shows 5.
        SupportedCharts.Add("3DFunnel", New ChartDefinition("3DFunnel",
                                        "3DFunnelConeAndPyramid",
                                        "3D Funnel Chart",
                                        ChartType.FunnelChart3D,
                                        "<p>A 3D Funnel Chart is a type of Funnel Chart with an enhanced 3D " & _
                                        "look; the 3D Funnel Chart is functionally equivalent to its 2-Dimensional " & _
                                        "counterpart</p>"))

        ' This is the only cone entry in the catalogue. The 2D funnel group has no cone, so one of
        ' the five items under the Funnel, Cone And Pyramid filter is a cone.
        SupportedCharts.Add("3DCone", New ChartDefinition("3DCone",
                                                        "3DFunnelConeAndPyramid",
                                                        "3D Cone Chart",
                                                        ChartType.ConeChart3D,
                                                        "<p>A 3D Cone Chart is a type of Pyramid Chart with an enhanced 3D " & _
                                                        "look; the 3D Cone Chart is functionally equivalent to its 2-Dimensional " & _
                                                        "counterpart</p>"))
        ' This is the last 3D entry. The 3D groups now hold 8 + 3 + 2 + 2 + 1 + 2 + 3 = 21 items,
        ' the 3D Charts filter count.
        SupportedCharts.Add("3DPyramid", New ChartDefinition("3DPyramid",
                                        "3DFunnelConeAndPyramid",
                                        "3D Pyramid Chart",
                                        ChartType.PyramidChart3D,
                                        "<p>A 3D Pyramid Chart is a type of Pyramid Chart with an enhanced 3D " & _
                                        "look; the 3D Pyramid Chart is functionally equivalent to its 2-Dimensional " & _
                                        "counterpart</p>"))

        ' 2D chart keys carry no "2D" prefix. The group argument alone places them in the 2D
        ' groups and the 2D Charts filter, and this icon resource ends ".Bar.png".
        SupportedCharts.Add("Bar", New ChartDefinition("Bar",
                                                       "2DBarAndColumn",
                                                       "Bar Chart",
                                                       ChartType.BarChart,
                                                       "<p>A Bar Chart shows the changes in a data series " &
                                                            "over time or compares multiple items. Types of items are" &
                                                            " arranged vertically and data values are plotted horizontally" &
                                                            " to emphasize variation over time</p>"))

        ' This is the second 2DBarAndColumn entry. Its description text matches 3DColumn, so the
        ' tooltip alone does not say whether an item is 2D or 3D.
        SupportedCharts.Add("Column", New ChartDefinition("Column",
                                                          "2DBarAndColumn",
                                                          "Column Chart",
                                                          ChartType.ColumnChart,
                                                          "<p>A Column Chart shows the changes in a data series " &
                                                                "over time or compares multiple items. Types of items are" &
                                                                " arranged horizontally and data values are plotted vertically" &
                                                                " to emphasize variation over time</p>"))

        ' The enum name StackBarChart has no "3D" and no "Stack3D". The group argument, not the
        ' enum name, is what places this entry under 2D Charts.
        SupportedCharts.Add("StackedBar", New ChartDefinition("StackedBar",
                                                              "2DBarAndColumn",
                                                              "Stacked Bar Chart",
                                                              ChartType.StackBarChart,
                                                              "<p>A Bar Chart shows the changes in a data series " &
                                                                       "over time or compares multiple items. Types of items are" &
                                                                       " arranged vertically and data values are plotted horizontally" &
                                                                       " to emphasize variation over time." & _
                                                                     "In a stacked 100% bar chart, the bars reach a total of 100% of the axis range at " & _
                                                                "each point</p>"))

        ' This is the fourth and last 2DBarAndColumn entry, bringing the 2D bar group to 4.
        SupportedCharts.Add("StackedColumn", New ChartDefinition("StackedColumn",
                                                                 "2DBarAndColumn",
                                                                 "Stacked Column Chart",
                                                                 ChartType.StackColumnChart,
                                                                 "<p>A Column Chart shows the changes in a data series " &
                                                                          "over time or compares multiple items. Types of items are" &
                                                                          " arranged horizontally and data values are plotted vertically" &
                                                                          " to emphasize variation over time." & _
                                                                 "In a stacked 100% line chart, the columns reach a total of 100% of the axis range at " & _
                                                         "each point</p>"))

        ' Same description as 3DPie. Only the key, name, group and ChartType differ.
        SupportedCharts.Add("Pie", New ChartDefinition("Pie",
                                                        "2DPieAndDoughnut",
                                                        "Pie Chart",
                                                        ChartType.PieChart,
                                                        "<p>A Pie Chart shows the size of items that make up a data series " &
                                                        "proportional to the total of the items in the series. A pie chart " &
                                                        "always shows a single data series, and is useful for determining " &
                                                        "which item or items in the series is (are) most significant</p>"))

        ' This is the second 2DPieAndDoughnut entry. Its ChartType, DoughnutChart, is shared with
        ' ConcentricDoughnut below, so the key alone identifies which one the user picked.
        SupportedCharts.Add("Doughnut", New ChartDefinition("Doughnut",
                                                             "2DPieAndDoughnut",
                                                             "Doughnut Chart",
                                                             ChartType.DoughnutChart,
                                                             "<p>A Doughnut Chart is a form of pie chart. Like a pie chart, a doughnut chart shows " &
                                                                    "the size of items that make up a data series proportional to the total of the items in " &
                                                                    "the series</p>"))

        ' Like 3DConcentricDoughnut, shares ChartType.DoughnutChart with Doughnut, so the key
        ' is what tells it apart.
        SupportedCharts.Add("ConcentricDoughnut", New ChartDefinition("ConcentricDoughnut",
                                                                      "2DPieAndDoughnut",
                                                                      "Concentric Doughnut Chart",
                                                                      ChartType.DoughnutChart,
                                                                      "<p>The Concentric property of the Doughnut chart allows you to specify " &
                                                                             "if the chart should display concentric doughnut charts in the doughnut " &
                                                                             "chart</p>"))

        ' First of five entries in 2DLineAndSpline, the largest 2D group.
        SupportedCharts.Add("Line", New ChartDefinition("Line",
                                                        "2DLineAndSpline",
                                                        "Line Chart",
                                                        ChartType.LineChart,
                                                        "<p>A Line Chart emphasizes the amount of change over a period " &
                                                        "of time or compares multiple items. Data points are plotted in " &
                                                        "series using evenly-spaced intervals and connected with a line to " &
                                                        "emphasize the relationships between the points</p>"))

        ' This is the second of five 2DLineAndSpline entries. The spline description matches
        ' 3DSpline apart from its opening words.
        SupportedCharts.Add("Spline", New ChartDefinition("Spline",
                                                 "2DLineAndSpline",
                                                 "Spline Chart",
                                                 ChartType.SplineChart,
                                                 "<p>A spline chart is a form of line chart. It has all the features " &
                                                        "and characteristics of a line chart, with the added feature of " &
                                                        "spline interpolation and smoothing for improved presentation of dat</p>"))

        ' No 3D stacked line entry exists, so this item appears only under All Charts, 2D Charts
        ' and Line And Spline.
        SupportedCharts.Add("StackedLine", New ChartDefinition("StackedLine",
                                                   "2DLineAndSpline",
                                                   "Stacked Line Chart",
                                                   ChartType.StackLineChart,
                                                   "<p>A Stacked Line Chart is a line chart in which lines do not " & _
                                                   "intersect, because they are cumulative at each point. In a stacked " & _
                                                   "100% line chart, the lines reach a total of 100% of the axis range " & _
                                                   "at each point</p>"))

        ' This is the fourth 2DLineAndSpline entry. Its description repeats the stacked line text
        ' and then adds one sentence, all joined into one constant by &.
        SupportedCharts.Add("StackedSpline", New ChartDefinition("StackedSpline",
                                                    "2DLineAndSpline",
                                                    "Stacked Spline Chart",
                                                    ChartType.StackSplineChart,
                                                    "<p>A Stacked Line Chart is a line chart in which lines do not " & _
                                                    "intersect, because they are cumulative at each point. In a stacked " & _
                                                    "100% line chart, the lines reach a total of 100% of the axis range " & _
                                                    "at each point." & _
                                                    "A Stacked Spline Chart is different from a stacked line chart " & _
                                                    "because it uses spline tension to connect points in each line</p>"))

        ' Step line has no 3D entry, so it appears only under All Charts, 2D Charts and Line
        ' And Spline.
        SupportedCharts.Add("StepLine", New ChartDefinition("StepLine",
                                                    "2DLineAndSpline",
                                                    "Step Line Chart",
                                                    ChartType.StepLineChart,
                                                    "<p>A Step Line Chart is a special form of Line Chart which is useful " & _
                                                    "for displaying changing numeric values over a period of time. The " & _
                                                    "(horizontal) X-axis in a Step Line Chart represents a period of time, " & _
                                                    "and values are plotted on the (vertical) Y-axis at constant or " & _
                                                    "irregular time intervals." & _
                                                    "Step Line charts are useful for plotting figures which change " & _
                                                    "periodically or at unknown intervals, such as bank balances or " & _
                                                    "mortgage rates</p>"))

        ' "Area" is now a chart key, and it is also a filter key in InitialiseRibbonTool. Items
        ' and group filters are separate keyed collections of the gallery, so the same string can
        ' key both.
        SupportedCharts.Add("Area", New ChartDefinition("Area",
                                                      "2DArea",
                                                      "Area Chart",
                                                      ChartType.AreaChart,
                                                      "<p>An Area Chart emphasizes the amount of change over a period of " &
                                                             "time or compares multiple items. An area chart also shows the relationship " &
                                                             "of parts to a whole by displaying the total of the plotted values." & _
                                                        "An area chart is a form of line chart, but the area between the " & _
                                                        "horizontal (X) axis and the line connecting the data markers is " & _
                                                        "filled with color. This makes it easy to see where the points " & _
                                                        "encompassed by the different data series overlap</p>"))

        ' This is the second of three 2DArea entries. It has no 3D stacked area counterpart, so it
        ' appears in the Area filter only through 2DArea.
        SupportedCharts.Add("StackedArea", New ChartDefinition("StackedArea",
                                                "2DArea",
                                                "Stacked Area Chart",
                                                ChartType.StackAreaChart,
                                                "<p>A Stacked Area Chart is an area chart in which areas do not " & _
                                                "overlap, because they are cumulative at each point. In a stacked 100% " & _
                                                "area chart, the areas reach a total of 100% of the axis range at each " & _
                                                   "point." & _
                                                   "An area chart is a form of line chart, but the area between the " & _
                                                   "horizontal (X) axis and the line connecting the data markers is " & _
                                                   "filled with color. This makes it easy to see where the points " & _
                                                   "encompassed by the different data series overlap</p>"))

        ' This is the last 2DArea entry, bringing the group to three. Its ChartType,
        ' SplineAreaChart, is the flat counterpart of SplineAreaChart3D used by 3DSplineArea.
        SupportedCharts.Add("SplineArea", New ChartDefinition("SplineArea",
                                   "2DArea",
                                   "Spline Area Chart",
                                   ChartType.SplineAreaChart,
                                   "<p>A Spline Chart is a form of area chart. It has all the features " & _
                                   "and characteristics of an area chart, with the added feature of " & _
                                   "spline interpolation and smoothing for improved presentation of data." & _
                                   "The Spline/Area chart combines the color fill of the Area Chart " & _
                                   "with the spline interpolation and smoothing of the Spline Chart</p>"))

        ' 2DScatterAndBubble holds this entry and Bubble.
        SupportedCharts.Add("Scatter", New ChartDefinition("Scatter",
                       "2DScatterAndBubble",
                       "Scatter Chart",
                       ChartType.ScatterChart,
                       "<p>A Scatter Chart is used either to show the relationship among " & _
                       "the items in several distinct series of data, or to plot two sets " & _
                       "of values as one series of x/y coordinates. A scatter chart draws attention " & _
                       "to uneven intervals or clusters of data. This type of chart is often used to plot " & _
                       "scientific data, and can highlight the deviation of collected data from predicted results</p>"))

        ' This is the second and last 2DScatterAndBubble entry. Its group shares the Scatter And
        ' Bubble filter with the 3D group, for four items.
        SupportedCharts.Add("Bubble", New ChartDefinition("Bubble",
           "2DScatterAndBubble",
           "Bubble Chart",
           ChartType.BubbleChart,
           "<p>A Bubble Chart is actually a type of scatter chart. The x and " & _
           "y coordinates of the data marker (the bubble) are determined by " & _
           "two data values. The size of the data marker indicates the value " & _
           "of a third variable</p>"))

        ' 2DFunnelAndPyramid has no cone entry, unlike its 3D counterpart, and its group key
        ' omits "Cone" to match.
        SupportedCharts.Add("Funnel", New ChartDefinition("Funnel",
       "2DFunnelAndPyramid",
       "Funnel Chart",
       ChartType.FunnelChart,
       "<p>A Funnel Chart is a type of chart which displays quantities as " & _
       "percentages of a whole, much like a Pie Chart. Funnel Charts are " & _
       "commonly used to display quantitative data in relation to stages of " & _
       "a process; for example, one funnel chart might display expenses on" & _
       " a product from the manufacturing stage to the actual sale of that product</p>"))

        ' This is the last entry. The 2D groups now hold 4 + 3 + 5 + 3 + 2 + 2 = 19 items, and
        ' with the 21 3D items the catalogue holds the 40 shown under All Charts.
        SupportedCharts.Add("Pyramid", New ChartDefinition("Pyramid",
       "2DFunnelAndPyramid",
       "Pyramid Chart",
       ChartType.PyramidChart,
       "<p>A Pyramid Chart is a type of chart which displays quantities as " & _
       "percentages of a whole, much like a Pie Chart. Pyramid Charts are " & _
       "commonly used to display quantitative data in relation to stages of " & _
       "a process; for example, one pyramid chart might display expenses on" & _
       " a product from the manufacturing stage to the actual sale of that product</p>"))

    End Sub

End Class
