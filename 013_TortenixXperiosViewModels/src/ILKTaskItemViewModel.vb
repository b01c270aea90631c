' View-model contract over a settable LKTaskItemModel. The raiser and raised date always hold
' values, while the related, assigned and completing contacts and the completed date are nullable
' and may be Nothing.
Imports Tortenix.Xperios.Models
Public Interface ILKTaskItemViewModel
    Inherits ILKBaseViewModel


    Property LKTaskItemModel As LKTaskItemModel

    ReadOnly Property RaisedByContactID As Guid
    ReadOnly Property RaisedDate As Date
    ReadOnly Property RelatesToContactID As Guid?
    ReadOnly Property CompletedByContactID As Guid?
    ReadOnly Property CompletedDate As Date?
    ReadOnly Property AssignedToContactID As Guid?
    ReadOnly Property TaskType As Integer
    ReadOnly Property TaskDsc As String
    ReadOnly Property Notes As String

End Interface
