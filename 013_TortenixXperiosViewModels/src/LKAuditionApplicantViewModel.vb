' Wraps one audition applicant record for data binding. Each field of the record is exposed as a
' value property, a _Label text and a _Visible flag. Values are read through
' LKAuditionApplicantModel, which lives in the base class's LKBaseModel, and fall back to fixed
' sample values in design mode or while no model is set. Labels prefer the user's label override
' over the language string, and visibility follows the user's visibility code. The model is filled
' by EnsureItemLoadedAsync or FetchDataFromID through AuditionApplicantProxy, while SiblingList
' and SubsidyID are only set from outside.
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Public Class LKAuditionApplicantViewModel
	Inherits LKPupilActivityViewModel
       Implements ILKAuditionApplicantViewModel

	''' <summary>
	''' Typed view of the base class's LKBaseModel, so the model has one storage slot shared with
	''' LKPupilActivityViewModel.
	''' </summary>
	Public Property LKAuditionApplicantModel As LKAuditionApplicantModel Implements ILKAuditionApplicantViewModel.LKAuditionApplicantModel
		Get
			' The getter narrows LKBaseModel to LKAuditionApplicantModel, so the base slot must
			' hold this type or Nothing whenever this getter runs.
			Return LKBaseModel
		End Get
		Set(value As LKAuditionApplicantModel)
			LKBaseModel = value
               ' Only this property's name is raised here; the value properties below are computed
               ' from the model on each read and are not announced by this setter.
               RaisePropertyChanged("LKAuditionApplicantModel")
		End Set
	End Property

	Public Overrides ReadOnly Property ID As Guid
		Get
			' OrElse short-circuits, so in design mode the model is never touched, even when one
			' is set.
			If Bootstrapper.IsDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKAuditionApplicantModel.ID
			End If
		End Get
	End Property

	Public ReadOnly Property AuditionApplicant_Label As String
		Get
			Dim ls_dsc As String = ""
			' When UserGetLabelDsc returns True, the text it left in ls_dsc is the label;
			' otherwise the language string keyed "AuditionApplicant" is used, with the English
			' text as its default.
			If UserGetLabelDsc("AuditionApplicant", ls_dsc) = False Then
				Return XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
			End If
			Return ls_dsc
		End Get
	End Property
	Public ReadOnly Property AuditionApplicant_Visible As Boolean
		Get
			' Hide gives False, and Show or Notspecified give True; any other code falls to Case
			' Else and hides the field.
			Select Case UserCodeCheckVisibility("AuditionApplicant")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property


	Public ReadOnly Property Audition As Guid Implements ILKAuditionApplicantViewModel.Audition
		Get
			If Bootstrapper.IsDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Audition is nullable on the model; GetValueOrDefault returns the Guid default
				' rather than Nothing, so callers always get a Guid.
				Return LKAuditionApplicantModel.Audition.GetValueOrDefault()
			End If
		End Get
	End Property
       Public ReadOnly Property Audition_Label As String
           Get
               Dim ls_dsc As String = ""
               If UserGetLabelDsc("Audition", ls_dsc) = False Then
                   Return XperiosLanguage.GetLanguageString("Audition", "Audition")
               End If
               Return ls_dsc
           End Get
       End Property
       Public ReadOnly Property Audition_Visible As Boolean
           Get
               ' Same mapping as AuditionApplicant_Visible: only Show and Notspecified make the
               ' field visible.
               Select Case UserCodeCheckVisibility("Audition")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Return True
                   Case Else
                       Return False
               End Select
           End Get
       End Property


       Public ReadOnly Property Reason As String Implements ILKAuditionApplicantViewModel.Reason
           Get
               If Bootstrapper.IsDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                   Return "(Reason Value)"
               Else
                   Return LKAuditionApplicantModel.Reason
               End If
           End Get
       End Property
       Public ReadOnly Property Reason_Label As String
           Get
               Dim ls_dsc As String = ""
               If UserGetLabelDsc("Reason", ls_dsc) = False Then
                   Return XperiosLanguage.GetLanguageString("Reason", "Reason")
               End If
               Return ls_dsc
           End Get
       End Property
       Public ReadOnly Property Reason_Visible As Boolean
           Get
               ' Unlike the Guid fields, Notspecified here depends on the value: the field shows
               ' only when Reason has text, and an explicit Show displays it even when empty.
               Select Case UserCodeCheckVisibility("Reason")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       ' In Visual Basic, Nothing = "" is True, so a Reason of Nothing is hidden
                       ' just like an empty one; in design mode the sample text keeps the field
                       ' visible.
                       If Reason = "" Then
                           Return False
                       Else
                           Return True
                       End If
                   Case Else
                       Return False
               End Select
           End Get
       End Property
       Public ReadOnly Property Experience As String Implements ILKAuditionApplicantViewModel.Experience
           Get
               If Bootstrapper.IsDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                   Return "(Experience Value)"
               Else
                   Return LKAuditionApplicantModel.Experience
               End If
           End Get
       End Property
       Public ReadOnly Property Experience_Label As String
           Get
               Dim ls_dsc As String = ""
               If UserGetLabelDsc("Experience", ls_dsc) = False Then
                   Return XperiosLanguage.GetLanguageString("Experience", "Experience")
               End If
               Return ls_dsc
           End Get
       End Property
       Public ReadOnly Property Experience_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Experience")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       ' Same empty-text rule as Reason: with no explicit code, a blank or Nothing
                       ' Experience is hidden.
                       If Experience = "" Then
                           Return False
                       Else
                           Return True
                       End If
                   Case Else
                       Return False
               End Select
           End Get
       End Property
       Public ReadOnly Property AuditionDsc As String Implements ILKAuditionApplicantViewModel.AuditionDsc
           Get
               If Bootstrapper.IsDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                   Return "(AuditionDsc Value)"
               Else
                   Return LKAuditionApplicantModel.AuditionDsc
               End If
           End Get
       End Property
       Public ReadOnly Property AuditionDsc_Label As String
           Get
               Dim ls_dsc As String = ""
               If UserGetLabelDsc("AuditionDsc", ls_dsc) = False Then
                   ' The fallback English text matches Audition_Label's, so the two labels read
                   ' alike unless a user override or language string tells them apart.
                   Return XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
               End If
               Return ls_dsc
           End Get
       End Property
       Public ReadOnly Property AuditionDsc_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("AuditionDsc")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       ' Hidden under Notspecified when the model has no description text, for
                       ' example when the audition has none.
                       If AuditionDsc = "" Then
                           Return False
                       Else
                           Return True
                       End If
                   Case Else
                       Return False
               End Select
           End Get
       End Property
       Public ReadOnly Property ServiceTypeDsc As String Implements ILKAuditionApplicantViewModel.ServiceTypeDsc
           Get
               If Bootstrapper.IsDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                   Return "(ServiceTypeDsc Value)"
               Else
                   Return LKAuditionApplicantModel.ServiceTypeDsc
               End If
           End Get
       End Property
       Public ReadOnly Property ServiceTypeDsc_Label As String
           Get
               Dim ls_dsc As String = ""
               If UserGetLabelDsc("ServiceTypeDsc", ls_dsc) = False Then
                   Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
               End If
               Return ls_dsc
           End Get
       End Property
       Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("ServiceTypeDsc")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       ' Same empty-text rule as Reason and Experience.
                       If ServiceTypeDsc = "" Then
                           Return False
                       Else
                           Return True
                       End If
                   Case Else
                       Return False
               End Select
           End Get
       End Property
       Public ReadOnly Property ServiceTypeCategory As Byte Implements ILKAuditionApplicantViewModel.ServiceTypeCategory
           Get
               If Bootstrapper.IsDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                   ' Design mode and a missing model both yield category 1 rather than the Byte
                   ' default of 0.
                   Return 1
               Else
                   Return LKAuditionApplicantModel.ServiceTypeCategory
               End If
           End Get
       End Property
       Public ReadOnly Property ServiceTypeCategory_Label As String
           Get
               Dim ls_dsc As String = ""
               If UserGetLabelDsc("ServiceTypeCategory", ls_dsc) = False Then
                   Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
               End If
               Return ls_dsc
           End Get
       End Property
       Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       ' Notspecified shows the field without looking at the value, unlike the
                       ' text fields above.
                       Return True
                   Case Else
                       Return False
               End Select
           End Get
       End Property
       Public ReadOnly Property AcademicYear As Guid Implements ILKAuditionApplicantViewModel.AcademicYear
           Get
               If Bootstrapper.IsDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               Else
                   ' Read directly with no GetValueOrDefault, unlike Audition, so the model's
                   ' AcademicYear is used as it stands.
                   Return LKAuditionApplicantModel.AcademicYear
               End If
           End Get
       End Property
       Public ReadOnly Property AcademicYear_Label As String
           Get
               Dim ls_dsc As String = ""
               If UserGetLabelDsc("AcademicYear", ls_dsc) = False Then
                   Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
               End If
               Return ls_dsc
           End Get
       End Property
       Public ReadOnly Property AcademicYear_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("AcademicYear")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Return True
                   Case Else
                       Return False
               End Select
           End Get
       End Property

       ''' <summary>
       ''' The applicant's key, under the name the sibling list compares (AuditionApplicantViewModel).
       ''' </summary>
       Public ReadOnly Property AuditionApplicantID As Guid
           Get
               Return ID
           End Get
       End Property

       ''' <summary>
       ''' The sibling group the applicant's pupil belongs to: the pupils of one debtor are siblings
       ''' (as the sibling searches of PupilProxy take them). Nothing without a debtor.
       ''' </summary>
       Public ReadOnly Property SiblingID As Guid?
           Get
               Return Debtor
           End Get
       End Property

       ''' <summary>
       ''' How the applicant shows in a sibling's list: the pupil's name.
       ''' </summary>
       Public ReadOnly Property SiblingDsc As String
           Get
               ' The & operator turns a Nothing name into an empty string, and Trim drops the
               ' joining space when one part is empty; FirstName "Ann" with LastName "" gives
               ' "Ann", and both empty give "".
               Return Trim(FirstName & " " & LastName)
           End Get
       End Property

       ''' <summary>
       ''' The subsidy of the applicant's record, as AuditionApplicantViewModel hands it on once the
       ''' row is read again.
       ''' </summary>
       Public Property SubsidyID As Guid?

       ''' <summary>
       ''' The names of the applicant's siblings among the applicants of the same list.
       ''' </summary>
       Public Property SiblingList As List(Of String)
           Get
               Return m_SiblingList
           End Get
           Set(value As List(Of String))
               m_SiblingList = value
               ' The change is announced so that a bound list of names redraws when a new list is
               ' assigned.
               RaisePropertyChanged("SiblingList")
           End Set
       End Property
       ''' <summary>
       ''' Starts as an empty list, so SiblingList returns a usable list before anyone assigns one.
       ''' </summary>
       Private m_SiblingList As New List(Of String)

       ''' <summary>
       ''' Loads the applicant only while no model is set; an already loaded model is kept whatever
       ''' ID is passed, and the call then succeeds without a server round trip.
       ''' </summary>
       Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

           If LKAuditionApplicantModel Is Nothing Then
               ' A fresh proxy is created for each call; the lookup takes the ID as given.
               Dim result = Await New DataProxy.AuditionApplicantProxy().AuditionApplicantLookupItemAsync(ID)
               If Not result.Success Then
                   ' On failure the proxy's result is converted and returned, and the model stays
                   ' Nothing, so a later call will try the lookup again.
                   Return result.ToServerReplyContext()
               End If

               ' Assigning through the property stores the model in LKBaseModel and raises the
               ' change for LKAuditionApplicantModel.
               LKAuditionApplicantModel = result.Model
           End If

           ' A newly created reply context is returned on success, both after a load and when a
           ' model was already present.
           Return New ServerReplyContext()
       End Function


       ''' <summary>
       ''' Reads the applicant of that ID into this lookup, in place of whatever it held; a failed
       ''' read is shown and leaves the lookup as it was.
       ''' </summary>
       Public Async Function FetchDataFromID(ID As Guid?) As Task
           ' A missing ID returns at once, with no message and no change to the current model.
           If Not ID.HasValue Then Return
           Dim result = Await New DataProxy.AuditionApplicantProxy().AuditionApplicantLookupItemAsync(ID.Value)
           If Not result.Success Then
               ' The error is shown under the caption "Lookup AuditionApplicant", and unlike
               ' EnsureItemLoadedAsync nothing is returned to the caller about the failure.
               BaseViewModel.DisplayErrorMessage("Lookup AuditionApplicant", result.ErrorContext, Nothing)
               Return
           End If
           ' Unlike EnsureItemLoadedAsync, this replaces a model that is already loaded, and the
           ' setter raises the change notification.
           LKAuditionApplicantModel = result.Model
       End Function

   End Class
