''' <summary>
''' Lookup row carrying only the CreditReasonDsc string beside its model.
''' </summary>
Public Interface ILKCreditReasonViewModel
    Inherits ILKBaseViewModel
    Property LKCreditReasonModel() As Models.LKCreditReasonModel
    ReadOnly Property CreditReasonDsc() As String
End Interface
