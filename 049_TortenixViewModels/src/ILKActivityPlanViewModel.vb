' Declares the view-model contract for an activity plan. One settable property holds the plan
' model, and every other member declared here is read-only. Consumers read plan, debtor and pupil
' values through this interface and change them only by assigning a new model. The interface also
' inherits the shared base view-model contract, so implementers must satisfy those members as
' well.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels

Public Interface ILKActivityPlanViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "

  Property LKActivityPlanModel As LKActivityPlanModel

  ReadOnly Property ActivityPlanDsc As String
  ReadOnly Property ActivityPlanType As String
  ''' <summary>
  ''' ServiceType and the other Guid? members are nullable, so a plan may have no service type,
  ''' debtor, venue, activity, pupil or group. Check HasValue before reading Value, which throws
  ''' when no value is present.
  ''' </summary>
  ReadOnly Property ServiceType() As Guid?
  ReadOnly Property Debtor As Guid?
  ReadOnly Property VenueID As Guid?
  ''' <summary>
  ''' StartDate is a plain Date and always has a value, while EndDate is Date? and may have none, so
  ''' any code comparing the two must handle the empty case.
  ''' </summary>
  ReadOnly Property StartDate As Date
  ReadOnly Property EndDate As Date?
  ReadOnly Property Activity As Guid?
  ReadOnly Property PupilID As Guid?
  ReadOnly Property GroupID As Guid?
  ReadOnly Property ProgressPupils As Boolean
  ReadOnly Property LinkedToTerms As Boolean
  ReadOnly Property ActivityDsc As String
  ReadOnly Property ActivityGroupDsc As String
  ReadOnly Property ServiceTypeDsc As String
  ReadOnly Property ServiceTypeCategory As Byte
  ReadOnly Property DebtorIndividual As Boolean
  ReadOnly Property DebtorFirstName As String
  ReadOnly Property DebtorLastName As String
  ReadOnly Property DebtorContactName As String
  ReadOnly Property DebtorAddressLine1 As String
  ReadOnly Property DebtorAddressLin2 As String
  ReadOnly Property DebtorTown As String
  ReadOnly Property DebtorPostCode As String
  ReadOnly Property DebtorLandLine1 As String
  ReadOnly Property DebtorMobile1 As String
  ReadOnly Property DebtorEmail As String
  ReadOnly Property PupilFirstName As String
  ReadOnly Property PupilLastName As String
  ReadOnly Property PupilEmail As String
  ReadOnly Property PupilMobile1 As String
  ReadOnly Property PupilLandLine1 As String
#End Region

End Interface
