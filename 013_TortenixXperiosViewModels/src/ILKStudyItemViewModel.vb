Imports Tortenix.Xperios.Models
Public Interface ILKStudyItemViewModel
    Inherits ILKBaseViewModel


    Property LKStudyItemModel As LKStudyItemModel

    ReadOnly Property StudyItemDsc As String
    ReadOnly Property Study As Guid
    ''' <summary>
    ''' Cost is Decimal, so sums of money stay exact, unlike the Single rates used elsewhere.
    ''' </summary>
    ReadOnly Property Cost As Decimal
    ReadOnly Property StudyItemType As String
    ReadOnly Property LedgerCode As Guid

End Interface
