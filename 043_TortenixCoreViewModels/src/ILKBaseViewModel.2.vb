Imports Tortenix.Xperios.Core.DataEnums

'Root Interface for NonDB LookupViewModels
Partial Public Interface ILKBaseViewModel
    Inherits IBaseViewModel

    ReadOnly Property IsCurrent As Boolean 'Used to mark current lookup item

End Interface
