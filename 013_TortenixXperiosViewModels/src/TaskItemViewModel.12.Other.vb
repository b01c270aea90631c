Imports Tortenix.Xperios.Core
Imports System.Threading.Tasks
Imports System.ComponentModel
Imports Tortenix.Xperios.Models

Partial Public Class TaskItemViewModel
    Public Async Function EnsureAssignedToContactID_ContactLKLoadedAsync() As Task
        ' Loading the contact lookup is delegated entirely to the task item loader, so
        ' AssignedToContactID_ContactLK is filled there and not here.
        Await LKTaskItemLoaderAsync()
    End Function

End Class
