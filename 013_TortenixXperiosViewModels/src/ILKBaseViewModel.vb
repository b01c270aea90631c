Imports Tortenix.Xperios.Core.DataEnums

'Root Interface for NonDB LookupViewModels
Public Interface ILKBaseViewModel
    Inherits IBaseViewModel

    Property ModifyProperties() As Boolean
    ReadOnly Property ShowItem As Boolean 'This will make the item appear in the collection
    ReadOnly Property IsCurrent As Boolean 'Used to mark current lookup item
    Property ObjectState As ObjectStateEnum 'Object State

    ''' <summary>
    ''' LookupChanged takes the property name as a string, so renaming a property means updating the
    ''' name passed in.
    ''' </summary>
    Sub LookupChanged(ByVal PropertyName As String)
    Sub ItemClicked()
End Interface
