Imports Tortenix.Xperios.Core.DataEnums

'Root Interface for NonDB LookupViewModels
Partial Public Interface ILKBaseViewModel
    Inherits IBaseViewModel

    ReadOnly Property IsCurrent As Boolean 'Used to mark current lookup item

    ''' <summary>
    ''' The lookup row the view model shows (GroupMemberViewModel.6 UpdateLKDataAsync).
    ''' </summary>
    ReadOnly Property Model As ILKRowBaseModel

End Interface
