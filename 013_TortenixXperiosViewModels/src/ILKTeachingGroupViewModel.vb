' View-model contract over a settable LKTeachingGroupModel, exposing only its description.
Imports Tortenix.Xperios.Models
Public Interface ILKTeachingGroupViewModel
    Inherits ILKBaseViewModel


    Property LKTeachingGroupModel As LKTeachingGroupModel

    ReadOnly Property TeachingGroupDsc As String

End Interface
