''' <summary>
''' A contact's part in a record that lists its contacts (LKContactModel.ContactTypeID): a diary
''' entry's owner is the creator responsible for it.
''' </summary>
Public Enum CORE_CONTACTTYPEENUM
    CREATOR = 1
    RESPONSIBLECREATOR = 2
End Enum
