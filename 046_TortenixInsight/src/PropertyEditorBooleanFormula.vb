' Edits BooleanFormula properties from a drop-down list of True, False and Formula. The current
' value's ToString picks the starting row. A click closes the drop-down, and picking Formula opens
' the formula editor to capture new text. GetEditedValue then builds a fresh BooleanFormula for
' the same report element and property name.
Imports Tortenix.Insight.Chart

Public Class PropertyEditorBooleanFormula
    Inherits PropertyEditorBase

    WithEvents ListBox As New ListBox
    Dim NewFormula As String
    Dim CurBooleanFormula As BooleanFormula

    Protected Overrides Function GetEditControl(ByVal PropertyName As String, ByVal CurrentValue As Object) As System.Windows.Forms.Control
        ListBox.BorderStyle = BorderStyle.None
        ListBox.Items.Clear()
        ListBox.Items.Add("True")
        ListBox.Items.Add("False")
        ListBox.Items.Add("Formula")
        CurBooleanFormula = CurrentValue
        ' NewFormula starts as the existing text, so Formula keeps its old text when no new text
        ' is entered.
        NewFormula = CurBooleanFormula.FormulaText
        ' Any ToString result other than exactly "True" or "False" counts as a formula.
        If CurBooleanFormula.ToString = "True" Then
            ListBox.SelectedIndex = 0
        ElseIf CurBooleanFormula.ToString = "False" Then
            ListBox.SelectedIndex = 1
        Else
            ListBox.SelectedIndex = 2
        End If
        ListBox.Height = ListBox.PreferredHeight
        Return ListBox
    End Function

    Protected Overrides Function GetEditedValue(ByVal EditControl As System.Windows.Forms.Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object
        If ListBox.SelectedIndex = 0 Then
            Return New BooleanFormula(OldValue.ReportElement, OldValue.PropertyName, True)
        ElseIf ListBox.SelectedIndex = 1 Then
            Return New BooleanFormula(OldValue.ReportElement, OldValue.PropertyName, False)
        Else
            ' The formula case passes True together with the formula text.
            Return New BooleanFormula(OldValue.ReportElement, OldValue.PropertyName, True, NewFormula)
        End If
    End Function

    Private Sub ListBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox.Click

        ' The drop-down closes before the modal formula editor opens.
        CloseDropDownWindow()

        If ListBox.SelectedIndex = 2 Then
            Dim frmFormulaEditor As New frmFormulaEditor
            frmFormulaEditor.Display(CurBooleanFormula.ReportElement.Name, CurBooleanFormula.PropertyName, GetType(Boolean), CurBooleanFormula.FormulaText, Datasource(), ReportBase())
            ' The result is read from FormulaText after Display returns.
            NewFormula = frmFormulaEditor.FormulaText
        End If

    End Sub

End Class
