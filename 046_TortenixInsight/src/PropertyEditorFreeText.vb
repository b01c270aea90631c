' Edits text properties in a borderless, multiline TextBox that is 100 pixels high and accepts
' Return. GetEditControl loads the current value into it, and GetEditedValue returns the typed
' text as is.
Imports Tortenix.Insight.Chart

Public Class PropertyEditorFreeText
    Inherits PropertyEditorBase

    WithEvents TextBox As New TextBox
    Dim NewFormula As String
    Dim CurBooleanFormula As BooleanFormula

    Protected Overrides Function GetEditControl(ByVal PropertyName As String, ByVal CurrentValue As Object) As System.Windows.Forms.Control
        TextBox.BorderStyle = BorderStyle.None
        TextBox.Height = 100
        TextBox.AcceptsReturn = True
        TextBox.Multiline = True
        TextBox.Text = CurrentValue
        Return TextBox
    End Function

    Protected Overrides Function GetEditedValue(ByVal EditControl As System.Windows.Forms.Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object
        Return TextBox.Text
    End Function

End Class
