' Contract exposing a view model's contact category as a read-only enum value.
Imports Tortenix.Xperios.Models

Public Interface IContactTypeViewModel

    ReadOnly Property ContactCategory As XperiosEnums.ContactCategoryEnum

End Interface
