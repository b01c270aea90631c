''' <summary>
''' Shows one or more report elements in a property grid and passes edits back out. Each single-item
''' Display wraps its argument in a one-element array, so the grid always works from
''' SelectedObjects. Every value change raises PropertyModified.
''' </summary>
Public Class DesignUIElementPropertyGrid

    Public Event PropertyModified(ByVal sender As Object, ByVal e As UIElementPropertyGrid_Modified_EventArgs)


    Public Sub Display(ByVal ReportElement As Object)
        Dim ReportElements(0) As Object
        ReportElements(0) = ReportElement
        Me.PropertyGrid.SelectedObjects = ReportElements
    End Sub

    Public Sub Display(ByVal ReportElement As ReportElement)
        Dim ReportElements(0) As ReportElement
        ReportElements(0) = ReportElement
        Me.PropertyGrid.SelectedObjects = ReportElements
    End Sub

    Public Sub Display(ByVal ReportElements() As ReportElement)
        Me.PropertyGrid.SelectedObjects = ReportElements
    End Sub

    Public Sub Clear()
        Me.PropertyGrid.SelectedObject = Nothing
        Me.PropertyGrid.SelectedObjects = Nothing
    End Sub

    Public Sub RefreshPropertyGrid()
        Me.PropertyGrid.Refresh()
    End Sub

    Private Sub PropertyGrid_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid.PropertyValueChanged
        ' OfType keeps only the selected ReportElement objects, so an item shown through the
        ' Object overload that is not a ReportElement yields an empty array here.
        RaiseEvent PropertyModified(Me, New UIElementPropertyGrid_Modified_EventArgs(Me.PropertyGrid.SelectedObjects.OfType(Of ReportElement)().ToArray(), e.ChangedItem.PropertyDescriptor.Name, e.ChangedItem.Value))
    End Sub

End Class
