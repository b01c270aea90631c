' Loads the data behind the contact screen's newly selected tab. It first clears flags that belong
' to other tabs, then does the loading inside a toolbar coordinator scope, and ends with one
' toolbar refresh request. Most tabs load their view model only while its ItemModel is still
' Nothing, so returning to a tab reuses what was loaded.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel

    Public Overrides Async Function TabIndexChangedAsync(TabIndex As Integer) As Task
        ' Both flags are cleared on every change, and only tab 9 sets DisplayMenu back on below.
        ZendevioAccessViewModel.DisplayMenu = False
        PupilActivityViewModelCollection.OnPupilActivityListTab = False

        ' Ending the Using block disposes the scope even if a load throws.
        Using ToolbarCoordinator.BeginScope()
            ' The branch is chosen by the SelectedTabIndex property, and any value outside 1 to 10
            ' loads nothing.
            Select Case SelectedTabIndex
                Case 1
                    If UserViewModel.ItemModel Is Nothing Then
                        Await LoadUserAsync()
                    End If
                Case 2
                    ' Unlike the other tabs, the debtor tab reloads on every visit.
                    DebtorViewModel.SelectedTabIndex = 0
                    Await LoadDebtorAsync()
                    Await LoadActivityDependantsAsync()
                Case 3
                    If SchoolViewModel.ItemModel Is Nothing Then
                        Await LoadContactAssociationLookupsAsync()
                        Await LoadSchoolAsync()
                    End If
                    SchoolViewModel.SelectedTabIndex = 0
                Case 4
                    If CentreViewModel.ItemModel Is Nothing Then
                        Await LoadCentreAsync()
                    End If
                    CentreViewModel.SelectedTabIndex = 0
                Case 5
                    If TeacherViewModel.ItemModel Is Nothing Then
                        Await LoadTeacherAsync()
                    End If
                    Await TeacherViewModel.ResetTabIndex()
                Case 6
                    If BookerViewModel.ItemModel Is Nothing Then
                        Await LoadBookerAsync()
                    End If
                Case 7
                    If PupilViewModel.ItemModel Is Nothing Then
                        Await LoadPupilAsync()
                        Await LoadActivityDependantsAsync()
                    End If
                    PupilViewModel.SelectedTabIndex = 0
                Case 8
                    If RepairerViewModel.ItemModel Is Nothing Then
                        Await LoadRepairerAsync()
                    End If
                Case 9
                    ZendevioAccessViewModel.DisplayMenu = True
                    If ZendevioContactModel Is Nothing Then
                        Dim reply = Await GetZendevioDetailsAsync()
                    End If
                Case 10
                    If CustomerViewModel.ItemModel Is Nothing Then
                        Await LoadCustomerAsync()
                    End If
            End Select

            ToolbarCoordinator.RequestToolbarRefresh()
        End Using
    End Function

End Class
