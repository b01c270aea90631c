''' <summary>
''' The Add Pupil into an Activity wizard (AddPupilToActivityViewModel), which a pupil's card opens
''' through ViewLoader.LoadWindow: its steps by SelectedTabIndex (the activity, the debtor, the
''' summary) and its toolbar; the view model closes the window through its CloseAction.
''' </summary>
Public Class winAddPupilToActivity

    Private Sub Window_DataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
        Dim Wizard = TryCast(DataContext, IDialogWindowBaseViewModel)
        If Wizard IsNot Nothing Then Wizard.CloseAction = AddressOf Close
    End Sub

End Class
