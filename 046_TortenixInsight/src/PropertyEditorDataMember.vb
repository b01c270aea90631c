''' <summary>
''' Offers table names from the data source in a drop-down list. It lists every table of a DataSet;
''' any other data source is cast to DataView, and that view's single table is listed. The current
''' value is preselected by matching item. A click closes the drop-down, and the selected name, or
''' Nothing when no row is selected, becomes the new value.
''' </summary>
Public Class PropertyEditorDataMember
    Inherits PropertyEditorBase

    WithEvents ListBox As New ListBox

    Protected Overrides Function GetEditControl(ByVal PropertyName As String, ByVal CurrentValue As Object) As System.Windows.Forms.Control
        ListBox.BorderStyle = BorderStyle.None
        ListBox.Items.Clear()
        If TypeOf (Datasource()) Is System.Data.DataSet Then
            For Each dt As System.Data.DataTable In CType(Datasource(), System.Data.DataSet).Tables
                ListBox.Items.Add(dt.TableName)
            Next
        Else
            ListBox.Items.Add(CType(Datasource, System.Data.DataView).Table.TableName)
        End If
        ListBox.SelectedItem = CurrentValue
        ListBox.Height = ListBox.PreferredHeight
        Return ListBox
    End Function

    Protected Overrides Function GetEditedValue(ByVal EditControl As System.Windows.Forms.Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object
        Return ListBox.SelectedItem
    End Function

    Private Sub ListBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox.Click
        CloseDropDownWindow()
    End Sub


End Class
