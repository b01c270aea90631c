' Exposes a settable LKTableColumnEnumValuesModel, plus read-only accessors for its column Guid,
' its enum value and two description strings.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Interface ILKTableColumnEnumValuesViewModel
    Inherits ILKBaseViewModel

    Property LKTableColumnEnumValuesModel() As LKTableColumnEnumValuesModel

    ReadOnly Property ColumnID() As System.Guid

    ReadOnly Property EnumValue() As String

    ReadOnly Property EnumDescription() As String

    ReadOnly Property Description() As String

End Interface
