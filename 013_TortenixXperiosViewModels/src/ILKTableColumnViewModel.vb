' Exposes a settable LKTableColumnModel, plus read-only accessors for the owning table's Guid, the
' column name, two Byte type codes, a format string, a label and tooltip text.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Interface ILKTableColumnViewModel
    Inherits ILKBaseViewModel

    Property LKTableColumnModel() As LKTableColumnModel

    ReadOnly Property TableID() As System.Guid

    ReadOnly Property ColumnName() As String

    ReadOnly Property ColumnFormatType() As Byte

    ReadOnly Property ColumnDisplayType() As Byte

    ReadOnly Property FormatString() As String

    ReadOnly Property ColumnLabel() As String

    ReadOnly Property ToolTipText() As String

End Interface
