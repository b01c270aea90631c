''' <summary>
''' Modal date picker: Display opens it at today and allows no later date, and ApplyChanges, only
''' when a date is set, raises DateSelected with it, clears Modified, then closes.
''' </summary>
Public Class frmAllocateTillDate
    Inherits Tortenix.Dashboard.frmEditBase

    Public Event DateSelected(ByVal SelectedDate As Date)

    Public Sub Display()
        Me.dtpUntilDate.Value = Now.Date
        Me.dtpUntilDate.MaxDate = Now.Date
        Me.Modified = True
        Me.ShowDialog()
    End Sub

    Public Overrides Sub ApplyChanges()
        If (Me.dtpUntilDate.Value IsNot Nothing) Then
            RaiseEvent DateSelected(CDate(Me.dtpUntilDate.Value))
            Me.Modified = False
            Me.Close()
        End If
    End Sub

End Class
