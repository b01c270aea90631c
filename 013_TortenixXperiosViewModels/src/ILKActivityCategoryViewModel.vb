' Lookup contract for an activity category: backing model and read-only description.
Imports Tortenix.Xperios.Models

Public Interface ILKActivityCategoryViewModel
    Inherits ILKBaseViewModel

    Property LKActivityCategoryModel As LKActivityCategoryModel
    ReadOnly Property ActivityCategoryDsc As String

End Interface
