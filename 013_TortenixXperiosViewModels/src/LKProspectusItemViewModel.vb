Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' View model over a single LKProspectusItemModel, in the pattern of the other lookup view models: every
''' value property falls back to a placeholder in design mode or when no model is loaded.
''' </summary>
Public Class LKProspectusItemViewModel
  Inherits LKBaseViewModel
  Implements ILKProspectusItemViewModel

  ''' <summary>
  ''' The model is stored in the base class's LKBaseModel, so this property and LKBaseModel always
  ''' refer to the same object.
  ''' </summary>
  Public Property LKProspectusItemModel As LKProspectusItemModel Implements ILKProspectusItemViewModel.LKProspectusItemModel
    Get
      Return Me.LKBaseModel
    End Get
    Set(value As LKProspectusItemModel)
      Me.LKBaseModel = value
      RaisePropertyChanged("LKProspectusItemModel")
    End Set
  End Property

  Public Overrides ReadOnly Property ID As Guid
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.LKProspectusItemModel.ID
      End If
    End Get
  End Property

  Public ReadOnly Property Prospectus() As Guid? Implements ILKProspectusItemViewModel.Prospectus
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Nothing
      Else
        Return Me.LKProspectusItemModel.Prospectus
      End If
    End Get
  End Property

  Public ReadOnly Property VenueID() As Guid? Implements ILKProspectusItemViewModel.VenueID
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Nothing
      Else
        Return Me.LKProspectusItemModel.VenueID
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType() As Guid Implements ILKProspectusItemViewModel.ServiceType
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.LKProspectusItemModel.ServiceType
      End If
    End Get
  End Property

  Public ReadOnly Property HireAvailable() As Boolean Implements ILKProspectusItemViewModel.HireAvailable
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return False
      Else
        Return Me.LKProspectusItemModel.HireAvailable
      End If
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm() As Guid? Implements ILKProspectusItemViewModel.AdditionalInformationForm
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Nothing
      Else
        Return Me.LKProspectusItemModel.AdditionalInformationForm
      End If
    End Get
  End Property

  Public ReadOnly Property HireInformationForm() As Guid? Implements ILKProspectusItemViewModel.HireInformationForm
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Nothing
      Else
        Return Me.LKProspectusItemModel.HireInformationForm
      End If
    End Get
  End Property

  Public ReadOnly Property RequestCurrentLevel() As Boolean Implements ILKProspectusItemViewModel.RequestCurrentLevel
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return False
      Else
        Return Me.LKProspectusItemModel.RequestCurrentLevel
      End If
    End Get
  End Property

  Public ReadOnly Property AgeFrom() As Byte Implements ILKProspectusItemViewModel.AgeFrom
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return 0
      Else
        Return Me.LKProspectusItemModel.AgeFrom
      End If
    End Get
  End Property

  Public ReadOnly Property AgeTo() As Byte Implements ILKProspectusItemViewModel.AgeTo
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return 0
      Else
        Return Me.LKProspectusItemModel.AgeTo
      End If
    End Get
  End Property

  Public ReadOnly Property FromSchoolYear() As Integer Implements ILKProspectusItemViewModel.FromSchoolYear
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return 0
      Else
        Return Me.LKProspectusItemModel.FromSchoolYear
      End If
    End Get
  End Property

  Public ReadOnly Property ToSchoolYear() As Integer Implements ILKProspectusItemViewModel.ToSchoolYear
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return 0
      Else
        Return Me.LKProspectusItemModel.ToSchoolYear
      End If
    End Get
  End Property

  Public ReadOnly Property TeacherID() As Guid? Implements ILKProspectusItemViewModel.TeacherID
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Nothing
      Else
        Return Me.LKProspectusItemModel.TeacherID
      End If
    End Get
  End Property

  Public ReadOnly Property Activity() As Guid? Implements ILKProspectusItemViewModel.Activity
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Nothing
      Else
        Return Me.LKProspectusItemModel.Activity
      End If
    End Get
  End Property

  Public ReadOnly Property ResourceGroup() As Guid? Implements ILKProspectusItemViewModel.ResourceGroup
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Nothing
      Else
        Return Me.LKProspectusItemModel.ResourceGroup
      End If
    End Get
  End Property

  Public ReadOnly Property ActivityRate1() As Guid? Implements ILKProspectusItemViewModel.ActivityRate1
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Nothing
      Else
        Return Me.LKProspectusItemModel.ActivityRate1
      End If
    End Get
  End Property

  Public ReadOnly Property ActivityRate2() As Guid? Implements ILKProspectusItemViewModel.ActivityRate2
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Nothing
      Else
        Return Me.LKProspectusItemModel.ActivityRate2
      End If
    End Get
  End Property

  Public ReadOnly Property ActivityRate3() As Guid? Implements ILKProspectusItemViewModel.ActivityRate3
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Nothing
      Else
        Return Me.LKProspectusItemModel.ActivityRate3
      End If
    End Get
  End Property

  Public ReadOnly Property ActivityRate4() As Guid? Implements ILKProspectusItemViewModel.ActivityRate4
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Nothing
      Else
        Return Me.LKProspectusItemModel.ActivityRate4
      End If
    End Get
  End Property

  Public ReadOnly Property VATCode() As Guid Implements ILKProspectusItemViewModel.VATCode
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.LKProspectusItemModel.VATCode
      End If
    End Get
  End Property

  Public ReadOnly Property Frequency() As Byte Implements ILKProspectusItemViewModel.Frequency
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return 0
      Else
        Return Me.LKProspectusItemModel.Frequency
      End If
    End Get
  End Property

  Public ReadOnly Property MinimumFrequencyUnit() As Integer Implements ILKProspectusItemViewModel.MinimumFrequencyUnit
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return 0
      Else
        Return Me.LKProspectusItemModel.MinimumFrequencyUnit
      End If
    End Get
  End Property

  Public ReadOnly Property MaximumFrequencyUnit() As Integer Implements ILKProspectusItemViewModel.MaximumFrequencyUnit
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return 0
      Else
        Return Me.LKProspectusItemModel.MaximumFrequencyUnit
      End If
    End Get
  End Property

  Public ReadOnly Property ActivityPlan() As Guid? Implements ILKProspectusItemViewModel.ActivityPlan
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Nothing
      Else
        Return Me.LKProspectusItemModel.ActivityPlan
      End If
    End Get
  End Property

  Public ReadOnly Property TeacherApprovalRequired() As Boolean Implements ILKProspectusItemViewModel.TeacherApprovalRequired
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return False
      Else
        Return Me.LKProspectusItemModel.TeacherApprovalRequired
      End If
    End Get
  End Property

  Public ReadOnly Property LinkedToTerms() As Boolean Implements ILKProspectusItemViewModel.LinkedToTerms
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return False
      Else
        Return Me.LKProspectusItemModel.LinkedToTerms
      End If
    End Get
  End Property

  Public ReadOnly Property Term1Sessions() As Integer Implements ILKProspectusItemViewModel.Term1Sessions
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return 0
      Else
        Return Me.LKProspectusItemModel.Term1Sessions
      End If
    End Get
  End Property

  Public ReadOnly Property Term2Sessions() As Integer Implements ILKProspectusItemViewModel.Term2Sessions
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return 0
      Else
        Return Me.LKProspectusItemModel.Term2Sessions
      End If
    End Get
  End Property

  Public ReadOnly Property Term3Sessions() As Integer Implements ILKProspectusItemViewModel.Term3Sessions
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return 0
      Else
        Return Me.LKProspectusItemModel.Term3Sessions
      End If
    End Get
  End Property

  Public ReadOnly Property Term4Sessions() As Integer Implements ILKProspectusItemViewModel.Term4Sessions
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return 0
      Else
        Return Me.LKProspectusItemModel.Term4Sessions
      End If
    End Get
  End Property

  Public ReadOnly Property Term5Sessions() As Integer Implements ILKProspectusItemViewModel.Term5Sessions
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return 0
      Else
        Return Me.LKProspectusItemModel.Term5Sessions
      End If
    End Get
  End Property

  Public ReadOnly Property Term6Sessions() As Integer Implements ILKProspectusItemViewModel.Term6Sessions
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return 0
      Else
        Return Me.LKProspectusItemModel.Term6Sessions
      End If
    End Get
  End Property

  Public ReadOnly Property MoreInfoURL() As String Implements ILKProspectusItemViewModel.MoreInfoURL
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return ""
      Else
        Return Me.LKProspectusItemModel.MoreInfoURL
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceTypeDsc() As String Implements ILKProspectusItemViewModel.ServiceTypeDsc
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return ""
      Else
        Return Me.LKProspectusItemModel.ServiceTypeDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceTypeCategory() As Byte Implements ILKProspectusItemViewModel.ServiceTypeCategory
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return 0
      Else
        Return Me.LKProspectusItemModel.ServiceTypeCategory
      End If
    End Get
  End Property

  Public ReadOnly Property ProspectusItemLanguage() As Guid Implements ILKProspectusItemViewModel.ProspectusItemLanguage
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.LKProspectusItemModel.ProspectusItemLanguage
      End If
    End Get
  End Property

  Public ReadOnly Property Language() As Guid Implements ILKProspectusItemViewModel.Language
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Me.LKProspectusItemModel.Language
      End If
    End Get
  End Property

  Public ReadOnly Property Title() As String Implements ILKProspectusItemViewModel.Title
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return ""
      Else
        Return Me.LKProspectusItemModel.Title
      End If
    End Get
  End Property

  Public ReadOnly Property DescriptionDetail() As String Implements ILKProspectusItemViewModel.DescriptionDetail
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return ""
      Else
        Return Me.LKProspectusItemModel.DescriptionDetail
      End If
    End Get
  End Property

  Public ReadOnly Property FirstName() As String Implements ILKProspectusItemViewModel.FirstName
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return ""
      Else
        Return Me.LKProspectusItemModel.FirstName
      End If
    End Get
  End Property

  Public ReadOnly Property LastName() As String Implements ILKProspectusItemViewModel.LastName
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return ""
      Else
        Return Me.LKProspectusItemModel.LastName
      End If
    End Get
  End Property

  Public ReadOnly Property AdditionalInfoFormDsc() As String Implements ILKProspectusItemViewModel.AdditionalInfoFormDsc
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return ""
      Else
        Return Me.LKProspectusItemModel.AdditionalInfoFormDsc
      End If
    End Get
  End Property

  Public ReadOnly Property HireInfoFormDsc() As String Implements ILKProspectusItemViewModel.HireInfoFormDsc
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return ""
      Else
        Return Me.LKProspectusItemModel.HireInfoFormDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ActivityPlanDsc() As String Implements ILKProspectusItemViewModel.ActivityPlanDsc
    Get
      If Bootstrapper.IsDesignMode OrElse (Me.LKProspectusItemModel Is Nothing) Then
        Return ""
      Else
        Return Me.LKProspectusItemModel.ActivityPlanDsc
      End If
    End Get
  End Property

End Class
