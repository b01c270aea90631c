''' <summary>
''' tblDebtor.Classification, as the payer forms and imports set it: 1 for a school's account,
''' 3 for an individual payer and 4 for an organisation.
''' </summary>
Public Enum EnumContactClassification
    SchoolContact = 1
    Individual = 3
    Organisation = 4
End Enum
