''' <summary>
''' Lookup row with a BusinessTypeDsc string and an integer category.
''' </summary>
Public Interface ILKBusinessTypeViewModel
    Inherits ILKBaseViewModel
    Property LKBusinessTypeModel() As Models.LKBusinessTypeModel
    ReadOnly Property BusinessTypeDsc() As String
    ReadOnly Property BusinessTypeCategory() As Integer
End Interface
