' Wires an Infragistics FieldChooser to a XamDataGrid when the attached ShowFieldChooser property
' changes, building one filter per column category and one per source-table prefix. The change
' callback finds the chooser by walking up from the grid to the nearest Grid and taking its first
' FieldChooser child. It reads the columns from the grid's ExtractDataViewModel, sorts column
' names into lists keyed by category, hides some fields, and gives each non-empty list a
' FieldChooserFilter whose predicate checks membership. All exceptions are swallowed.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Infragistics.Windows.DataPresenter
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels

Public Class FieldChooserBehavior
    ''' <summary>
    ''' The callback casts the target to XamDataGrid and passes both values as Booleans; a non-grid
    ''' target arrives as Nothing and the resulting exception ends in the handler below.
    ''' </summary>
    Public Shared ReadOnly ShowFieldChooserProperty As DependencyProperty = DependencyProperty.RegisterAttached("ShowFieldChooser", GetType(Boolean), GetType(FieldChooserBehavior), New PropertyMetadata(False, Sub(o As DependencyObject, e As DependencyPropertyChangedEventArgs) OnFieldChooserChanged(TryCast(o, XamDataGrid), CBool(e.OldValue), CBool(e.NewValue))))
    Public Shared Function GetShowFieldChooser(target As DependencyObject) As Boolean
        ' GetValue returns Object, so this relies on implicit conversion to Boolean.
        Return target.GetValue(ShowFieldChooserProperty)
    End Function
    Public Shared Sub SetShowFieldChooser(target As DependencyObject, value As Object)
        target.SetValue(ShowFieldChooserProperty, value)
    End Sub

    Private Shared Sub OnFieldChooserChanged(DataGrid As XamDataGrid, oldVal As Boolean, newVal As Boolean)
        Try

            ' Starts at the grid's logical parent, then climbs visual parents until a Grid is
            ' found; the FieldChooser must be a direct child of that Grid, and if no Grid exists
            ' the cast yields Nothing and the next line throws into the handler below.
            Dim parent = CType(DataGrid, FrameworkElement).Parent
            While parent IsNot Nothing AndAlso TypeOf parent IsNot Grid
                parent = VisualTreeHelper.GetParent(parent)
            End While
            Dim FieldChooser = CType(parent, Grid).Children.OfType(Of FieldChooser).FirstOrDefault
            If FieldChooser IsNot Nothing Then
                ' Filters are built only while the chooser has none, so once they exist any later
                ' change of the property, to either value, does nothing.
                If FieldChooser.FieldFilters.Count = 0 Then
                    FieldChooser.CurrentFieldGroup.FieldLayout.Description = "All Columns"


                    ' The grid's DataContext must be an ExtractDataViewModel, since its table
                    ' supplies the columns.
                    Dim viewModel = CType(CType(DataGrid, FrameworkElement).DataContext, ExtractDataViewModel)


                    ' Holds seven fixed category keys plus one key per table-prefix description;
                    ' each list stores column names that the matching filter predicate tests
                    ' against.
                    Dim FilterLists = New Dictionary(Of String, List(Of String))
                    Dim IDFilter = New FieldChooserFilter With {.Description = "ID Fields", .ToolTip = "Displays ID fields"}
                    FilterLists.Add("IDs", New List(Of String))
                    Dim NameFilter = New FieldChooserFilter With {.Description = "Name Fields", .ToolTip = "Displays Name fields"}
                    FilterLists.Add("Names", New List(Of String))
                    Dim CommsFilter = New FieldChooserFilter With {.Description = "Comms Fields", .ToolTip = "Displays Communication fields"}
                    FilterLists.Add("Comms", New List(Of String))
                    Dim NumericFilter = New FieldChooserFilter With {.Description = "Numeric Fields", .ToolTip = "Displays Numeric fields"}
                    FilterLists.Add("Numeric", New List(Of String))
                    Dim DateFilter = New FieldChooserFilter With {.Description = "Date Fields", .ToolTip = "Displays Date fields"}
                    FilterLists.Add("Date", New List(Of String))
                    Dim YesFilter = New FieldChooserFilter With {.Description = "Yes/No Fields", .ToolTip = "Displays Yes/No fields"}
                    FilterLists.Add("Bool", New List(Of String))
                    Dim TextFilter = New FieldChooserFilter With {.Description = "Text Fields", .ToolTip = "Displays Text fields"}
                    FilterLists.Add("Text", New List(Of String))

                    For Each col As DataColumn In viewModel.ExtractDataTable.Columns


                        ' Matches by name in the first field layout only.
                        Dim field = DataGrid.FieldLayouts.Item(0).Fields.Where(Function(x) x.Name = col.ColumnName).FirstOrDefault

                        ' Guid columns are always hidden, and when BaseTableName is set so is any
                        ' column whose Prefix differs from it; hidden fields can still be shown
                        ' through the chooser.
                        If (viewModel.BaseTableName IsNot Nothing AndAlso col.Prefix <> viewModel.BaseTableName) OrElse col.DataType Is GetType(Guid) Then
                            field.Visibility = Visibility.Collapsed
                        End If


                        ' Type buckets are exclusive and checked in order; types not listed here,
                        ' such as Long or Short, land in no type bucket. For example, a Decimal
                        ' column goes only to Numeric.
                        If col.DataType Is GetType(Guid) Then
                            FilterLists("IDs").Add(col.ColumnName)
                        ElseIf col.DataType Is GetType(Decimal) OrElse col.DataType Is GetType(Single) OrElse col.DataType Is GetType(Double) OrElse col.DataType Is GetType(Integer) OrElse col.DataType Is GetType(Byte) Then
                            FilterLists("Numeric").Add(col.ColumnName)
                        ElseIf col.DataType Is GetType(Date) Then
                            FilterLists("Date").Add(col.ColumnName)
                        ElseIf col.DataType Is GetType(Boolean) Then
                            FilterLists("Bool").Add(col.ColumnName)
                        ElseIf col.DataType Is GetType(String) Then
                            FilterLists("Text").Add(col.ColumnName)
                        End If
                        ' Name tests are independent of type, so one column can sit in several
                        ' lists: "CustomerDsc" and "CustomerName" go to Names, "CustomerFullDsc"
                        ' does not.
                        If (col.ColumnName.EndsWith("Dsc") AndAlso Not col.ColumnName.EndsWith("FullDsc")) OrElse col.ColumnName.EndsWith("Name") Then
                            FilterLists("Names").Add(col.ColumnName)
                        End If
                        ' For example, "HomeTelNo" and "EmailAddress" both count as Comms fields.
                        If col.ColumnName.Contains("Mobile") OrElse col.ColumnName.EndsWith("TelNo") OrElse col.ColumnName.EndsWith("LandLine") OrElse col.ColumnName.Contains("Email") Then
                            FilterLists("Comms").Add(col.ColumnName)
                        End If

                        If col.Prefix <> "" Then
                            ' The first three characters of the prefix are dropped before
                            ' GetLabel, so the prefix needs at least three characters or Substring
                            ' throws. The " Fields" suffix keeps these keys distinct from the
                            ' seven fixed keys.
                            Dim description As String = CoreFunctions.GetLabel(col.Prefix.Substring(3)) & " Fields"
                            ' Prefixes yielding the same label share one filter, which keeps the
                            ' first prefix's tooltip.
                            If Not FilterLists.ContainsKey(description) Then
                                Dim prefixfilter = New FieldChooserFilter With {.Description = description, .ToolTip = "Fields from table " & col.Prefix}
                                ' Prefix filters are added during the loop, so they come before
                                ' the fixed category filters in the chooser's list.
                                FieldChooser.FieldFilters.Add(prefixfilter)
                                FilterLists.Add(prefixfilter.Description, New List(Of String))
                            End If
                            FilterLists(description).Add(col.ColumnName)
                        End If
                    Next


                    ' A non-zero Count converts to True, so empty categories get no filter. Fixed
                    ' filters are added in this order: Names, IDs, Comms, Numeric, Date, Bool,
                    ' Text.
                    If FilterLists("Names").Count Then
                        ' Each predicate captures the dictionary and looks the list up every time
                        ' it runs.
                        NameFilter.Filter = Function(x) FilterLists("Names").Contains(x.Name)
                        FieldChooser.FieldFilters.Add(NameFilter)
                    End If
                    If FilterLists("IDs").Count Then
                        IDFilter.Filter = Function(x) FilterLists("IDs").Contains(x.Name)
                        FieldChooser.FieldFilters.Add(IDFilter)
                    End If
                    If FilterLists("Comms").Count Then
                        CommsFilter.Filter = Function(x) FilterLists("Comms").Contains(x.Name)
                        FieldChooser.FieldFilters.Add(CommsFilter)
                    End If
                    If FilterLists("Numeric").Count Then
                        NumericFilter.Filter = Function(x) FilterLists("Numeric").Contains(x.Name)
                        FieldChooser.FieldFilters.Add(NumericFilter)
                    End If
                    If FilterLists("Date").Count Then
                        DateFilter.Filter = Function(x) FilterLists("Date").Contains(x.Name)
                        FieldChooser.FieldFilters.Add(DateFilter)
                    End If
                    If FilterLists("Bool").Count Then
                        YesFilter.Filter = Function(x) FilterLists("Bool").Contains(x.Name)
                        FieldChooser.FieldFilters.Add(YesFilter)
                    End If
                    If FilterLists("Text").Count Then
                        TextFilter.Filter = Function(x) FilterLists("Text").Contains(x.Name)
                        FieldChooser.FieldFilters.Add(TextFilter)
                    End If

                    ' Keeps only the prefix entries by excluding the seven fixed keys.
                    For Each kvp In From x In FilterLists Where x.Key <> "Names" AndAlso x.Key <> "IDs" AndAlso
                        x.Key <> "Comms" AndAlso x.Key <> "Numeric" AndAlso x.Key <> "Date" AndAlso
                        x.Key <> "Bool" AndAlso x.Key <> "Text"
                        ' Finds the filter added in the loop by matching its description to the
                        ' key.
                        Dim bespokefilter As FieldChooserFilter = (From y In FieldChooser.FieldFilters Where y.Description = kvp.Key Select y).FirstOrDefault
                        bespokefilter.Filter = (Function(x) kvp.Value.Contains(x.Name))
                    Next


                    ' Switches to the second field group; "All Columns" was set on the group that
                    ' was current beforehand.
                    FieldChooser.CurrentFieldGroup = FieldChooser.FieldGroups(1)

                End If
            End If
        Catch ex As Exception
            ' Errors are swallowed, pausing only when a debugger is attached.
            If Debugger.IsAttached Then Debugger.Break()
        End Try
    End Sub
End Class
