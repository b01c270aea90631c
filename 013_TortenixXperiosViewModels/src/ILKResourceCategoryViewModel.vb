' Declares a read-only view of a resource category over an LKResourceCategoryModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKResourceCategoryViewModel
    Inherits ILKBaseViewModel

    Property LKResourceCategoryModel As LKResourceCategoryModel

    ReadOnly Property ResourceCategoryDsc As String
    ''' <summary>
    ''' A free string, so the interface does not restrict it to fixed values.
    ''' </summary>
    ReadOnly Property ResourceCategoryType As String

End Interface
