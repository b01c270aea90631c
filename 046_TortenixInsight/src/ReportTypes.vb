''' <summary>
''' Two drop-down property grid editors built on PropertyEditorBase, each showing a ListBox in the
''' drop-down. The image editor lists the report's available images and returns the chosen image
''' key. The property formula editor offers a blank entry or a formula entry; picking the formula
''' entry opens the formula editor, and the edited text goes into the PropertyFormula that is
''' returned.
''' </summary>
Public Class PropertyEditorImage
    Inherits PropertyEditorBase
    Private WithEvents ListBox As New System.Windows.Forms.ListBox
    ''' <summary>
    ''' List item holding an image key and name; ToString shows both.
    ''' </summary>
    Private Class ImageList
        Public Overrides Function ToString() As String
            Return Me.ImageKey & " (" & Me.ImageName & ")"
        End Function
        Friend ImageKey As String
        Friend ImageName As String
    End Class

    Protected Overrides Function GetEditControl(ByVal PropertyName As String, ByVal CurrentValue As Object) As System.Windows.Forms.Control
        Dim key As String
        Dim item As ImageList

        ListBox.BorderStyle = BorderStyle.None
        ListBox.Items.Clear()
        ' Items are rebuilt from the shared image table each time the editor opens.
        For Each key In ReportBase.asReportShared.AvailableImages.Keys
            item = New ImageList
            item.ImageKey = key
            item.ImageName = ReportBase.asReportShared.AvailableImages(key).ImageName
            ListBox.Items.Add(item)
        Next
        ListBox.DisplayMember = "ImageName"
        ListBox.ValueMember = "ImageKey"
        ' The current image is preselected; with no match or an empty list nothing is selected.
        ListBox.SelectedIndex = -1
        For i As Integer = 0 To ListBox.Items.Count - 1
            If CType(ListBox.Items(i), ImageList).ImageKey = CStr(CurrentValue) Then ListBox.SelectedIndex = i
        Next
        ListBox.Height = ListBox.PreferredHeight
        Return ListBox
    End Function
    Protected Overrides Function GetEditedValue(ByVal EditControl As System.Windows.Forms.Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object
        ' With nothing selected the property keeps its old value.
        If ListBox.SelectedItem Is Nothing Then Return OldValue
        Return CType(ListBox.SelectedItem, ImageList).ImageKey
    End Function

    ''' <summary>
    ''' Closing on click makes a single click commit the choice.
    ''' </summary>
    Private Sub ListBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox.Click
        MyBase.CloseDropDownWindow()
    End Sub
End Class
Public Class PropertyEditorPropertyFormula
    Inherits PropertyEditorBase
    Private WithEvents ListBox As New System.Windows.Forms.ListBox
    Private NewFormula As String
    Private CurPropertyFormula As PropertyFormula

    Protected Overrides Function GetEditControl(ByVal PropertyName As String, ByVal CurrentValue As Object) As System.Windows.Forms.Control

        ListBox.BorderStyle = BorderStyle.None
        ListBox.Items.Clear()
        ListBox.Items.Add("")
        ListBox.Items.Add("Formula")
        ' CurrentValue must be a PropertyFormula.
        CurPropertyFormula = CurrentValue
        ' Seeded with the current text, so choosing Formula without editing keeps it.
        Me.NewFormula = CurPropertyFormula.FormulaText
        If CurPropertyFormula.ToString = "" Then
            ListBox.SelectedIndex = 0
        Else
            ListBox.SelectedIndex = 1
        End If
        ListBox.Height = ListBox.PreferredHeight

        Return ListBox
    End Function

    Protected Overrides Function GetEditedValue(ByVal EditControl As System.Windows.Forms.Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object
        ' The blank entry gives a formula with no text. Otherwise the current text, or the text
        ' captured by ListBox_Click, is used.
        If ListBox.SelectedIndex = 0 Then
            Return New PropertyFormula(OldValue.ReportElement, OldValue.PropertyName, "")
        Else
            Return New PropertyFormula(OldValue.ReportElement, OldValue.PropertyName, "", Me.NewFormula)
        End If
    End Function


    Private Sub ListBox_Click(sender As Object, e As EventArgs) Handles ListBox.Click
        MyBase.CloseDropDownWindow()
        ' The drop-down closes before the editor opens. NewFormula takes the edited text here.
        If ListBox.SelectedIndex = 1 Then
            Dim frm As New frmFormulaEditor
            ' The editor is opened for a Boolean result, with the element name and property name
            ' of the formula being edited.
            frm.Display(CurPropertyFormula.ReportElement.Name, CurPropertyFormula.PropertyName, GetType(Boolean), CurPropertyFormula.FormulaText, Datasource, ReportBase)
            Me.NewFormula = frm.FormulaText
        End If
    End Sub
End Class
