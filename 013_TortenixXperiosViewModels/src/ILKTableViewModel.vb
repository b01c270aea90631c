' Exposes a settable LKTableModel, plus read-only accessors for the table's name and type and its
' large and shared Boolean flags.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Interface ILKTableViewModel
    Inherits ILKBaseViewModel

    Property LKTableModel() As LKTableModel

    ReadOnly Property TableName() As String

    ReadOnly Property TableType() As String

    ReadOnly Property LargeTable() As Boolean

    ReadOnly Property SharedTable() As Boolean

End Interface
