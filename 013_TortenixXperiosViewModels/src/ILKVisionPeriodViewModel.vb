' View-model contract over a settable LKVisionPeriodModel, giving a period's description,
' non-nullable from and to dates, and focus text.
Imports Tortenix.Xperios.Models
Public Interface ILKVisionPeriodViewModel
    Inherits ILKBaseViewModel


    Property LKVisionPeriodModel As LKVisionPeriodModel

    ReadOnly Property VisionPeriodDsc As String
    ReadOnly Property FromDate As Date
    ReadOnly Property ToDate As Date
    ReadOnly Property Focus As String

End Interface
