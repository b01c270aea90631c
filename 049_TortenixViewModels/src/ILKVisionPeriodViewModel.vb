' Read-only view of a vision period: description, non-nullable from and to dates, and focus text;
' nothing in the contract requires FromDate to come before ToDate.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKVisionPeriodViewModel "

Public Interface ILKVisionPeriodViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKVisionPeriodModel As LKVisionPeriodModel

    Overloads ReadOnly Property VisionPeriodDsc As String
    Overloads ReadOnly Property FromDate As Date
    Overloads ReadOnly Property ToDate As Date
    Overloads ReadOnly Property Focus As String

#End Region


End Interface

#End Region
