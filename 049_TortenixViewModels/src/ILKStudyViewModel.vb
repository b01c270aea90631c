' Declares a study view-model: a settable LKStudyModel and read-only study details, including its
' ServiceType and VATCode Guids and its StartDate, EndDate and PaymentDueBy dates.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKStudyViewModel
    Inherits ILKBaseViewModel

    Property LKStudyModel As LKStudyModel
    ReadOnly Property StudyDsc As String
    ReadOnly Property StudyCode As String
    ReadOnly Property ServiceType As Guid
    ''' <summary>
    ''' These three dates are non-nullable Date values.
    ''' </summary>
    ReadOnly Property StartDate As Date
    ReadOnly Property EndDate As Date
    ReadOnly Property Instructions As String
    ReadOnly Property StudyStatus As String
    ReadOnly Property VATCode As Guid
    ReadOnly Property PaymentDueBy As Date
    ReadOnly Property OfferInstallments As Boolean
End Interface
