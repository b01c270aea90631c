''' <summary>
''' The suffixes of a view model's per-field properties (Area_IsChecked, Area_Visible): a record
''' card raises PropertyChanged for FieldName &amp; "_" &amp; the member's name.
''' </summary>
Public Enum TortenixViewModelProperties
    IsChecked
    Visible
End Enum
