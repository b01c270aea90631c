''' <summary>
''' Exposes the read-only contact category of a contact type view model.
''' </summary>
Public Interface IContactTypeViewModel

	ReadOnly Property ContactCategory As TortenixEnums.ContactCategoryEnum

End Interface
