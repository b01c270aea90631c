''' <summary>
''' What a service type is offered as (LKServiceTypeModel.ContactCategory).
''' </summary>
Public Enum ContactCategories
    Activity = 1
    Resource = 2
End Enum
