' Gives the configuration view model the item lists and current selections that its enum pickers
' bind to, along with fields for lookup models, section-selection flags and language state. Each
' Enums property takes the pairs CoreFunctions.GetEnumList returns for one ConfigurationModel enum
' and sorts them by their text. The matching Selected property finds the pair whose key equals the
' current setting, so a picker shows that setting, and its setter writes the chosen key back. The
' sorted list is built again on every read, so each Selected getter runs the query again.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Culture
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

    ''' <summary>The card states the field rules test ViewMode against: a locked card is one shown read only.</summary>
    Public Enum RecordCardState
        ''' <summary>
        ''' Locked takes its number from ViewModeEnum.ViewMode, so a card state and a view mode with
        ''' that same underlying value compare equal once both are converted to numbers.
        ''' </summary>
        Locked = TortenixCoreEnums.ViewModeEnum.ViewMode
    End Enum


#Region " Lookup Models "

    ''' <summary>
    ''' Lookup view models, one field per looked-up column, named with the column first and the
    ''' lookup type second.
    ''' </summary>
    Private m_Language_LanguageLK As LKLanguageViewModel
    ''' <summary>
    ''' Each of the six pupil consent slots has its own service-type lookup field, not one field
    ''' shared by all six.
    ''' </summary>
    Private m_PupilConsent1ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_PupilConsent2ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_PupilConsent3ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_PupilConsent4ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_PupilConsent5ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_PupilConsent6ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_ExemptVATCode_VATCodeLK As LKVATCodeViewModel

#End Region

    Private RefreshAPICache As Boolean

#Region "Top Level/Heading Labels"


    ''' <summary>
    ''' One selection flag for each top-level heading.
    ''' </summary>
    Private m_TuitionIsSelected As Boolean
    Private m_GroupIsSelected As Boolean
    Private m_ResourceIsSelected As Boolean

    Private m_ExamsIsSelected As Boolean


    Private m_AuditionIsSelected As Boolean


    Private m_EventsIsSelected As Boolean

    Private m_RapportIsSelected As Boolean

    Private m_VisionIsSelected As Boolean
    Private m_AppraiseIsSelected As Boolean
    Private m_StudiesIsSelected As Boolean
    Private m_ConsultationsIsSelected As Boolean
    Private m_TimeManagerIsSelected As Boolean
    Private m_RoomHireIsSelected As Boolean


#End Region

#Region "Items that Update when Language is Changed"

    Private m_CustomerViewModel As CustomerViewModel

    Private m_HTMLSave As Boolean

    Private m_CurrentLanguageViewModel As LanguageViewModel
    Private m_SelectedLanguage As Culture.Language
    Private m_Assembly As System.Reflection.Assembly

#End Region

#Region " Custom Properties for Enums Values within Edit Page "

    Public ReadOnly Property CalculationOrderEnums As IEnumerable(Of KeyValuePair(Of Models.ConfigurationModel.CalculationOrderEnum, String))
        Get
            ' Sorting by Value puts the picker in order of its displayed text, not the enum's
            ' numeric order, so adding a member can change the positions of others.
            Return CoreFunctions.GetEnumList(Of Models.ConfigurationModel.CalculationOrderEnum).OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedCalculationOrder As KeyValuePair(Of Models.ConfigurationModel.CalculationOrderEnum, String)
        Get
            ' When CalculationOrder matches no listed key, FirstOrDefault returns an empty pair
            ' (key zero, text Nothing), so the picker shows no selection instead of throwing.
            Return Me.CalculationOrderEnums.Where(Function(x) x.Key = Me.CalculationOrder).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of Models.ConfigurationModel.CalculationOrderEnum, String))
            ' Only the key is kept, and the text is looked up again on the next read; a default
            ' pair passed in stores key zero.
            Me.CalculationOrder = value.Key
        End Set
    End Property



    Public ReadOnly Property EducationSystemEnums As IEnumerable(Of KeyValuePair(Of Models.ConfigurationModel.EducationSystemEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of Models.ConfigurationModel.EducationSystemEnum).OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedEducationSystem As KeyValuePair(Of Models.ConfigurationModel.EducationSystemEnum, String)
        Get
            ' Follows the CalculationOrder pattern, and an unmatched EducationSystem gives the
            ' empty default pair.
            Return Me.EducationSystemEnums.Where(Function(x) x.Key = Me.EducationSystem).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of Models.ConfigurationModel.EducationSystemEnum, String))
            Me.EducationSystem = value.Key
        End Set
    End Property

    Public ReadOnly Property EducationModeEnums As IEnumerable(Of KeyValuePair(Of Models.ConfigurationModel.EducationModeEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of Models.ConfigurationModel.EducationModeEnum).OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedEducationMode As KeyValuePair(Of Models.ConfigurationModel.EducationModeEnum, String)
        Get
            ' Same lookup as above, against the current EducationMode.
            Return Me.EducationModeEnums.Where(Function(x) x.Key = Me.EducationMode).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of Models.ConfigurationModel.EducationModeEnum, String))
            Me.EducationMode = value.Key
        End Set
    End Property

    Public ReadOnly Property ModulesEnums As IEnumerable(Of KeyValuePair(Of Models.ConfigurationModel.ModulesEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of Models.ConfigurationModel.ModulesEnum).OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedModules As KeyValuePair(Of Models.ConfigurationModel.ModulesEnum, String)
        Get
            ' Same lookup against Modules; a value with no listed key gives the empty default
            ' pair.
            Return Me.ModulesEnums.Where(Function(x) x.Key = Me.Modules).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of Models.ConfigurationModel.ModulesEnum, String))
            Me.Modules = value.Key
        End Set
    End Property

    Public ReadOnly Property CalculateTeacherTravelEnums As IEnumerable(Of KeyValuePair(Of Models.ConfigurationModel.CalculateTeacherTravelEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of Models.ConfigurationModel.CalculateTeacherTravelEnum).OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public ReadOnly Property SelectedCalculateTeacherTravel As KeyValuePair(Of Models.ConfigurationModel.CalculateTeacherTravelEnum, String)
        Get
            ' Matches on the enum's integer value through CInt, so a stored 2 selects the pair
            ' whose key has underlying value 2. There is no setter, so this pair can only be
            ' displayed and not changed through it.
            Return Me.CalculateTeacherTravelEnums.Where(Function(x) CInt(x.Key) = Me.CalculateTeacherTravel).FirstOrDefault
        End Get
    End Property

    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroupEnums As IEnumerable(Of KeyValuePair(Of Models.ConfigurationModel.PupilConsent1ServiceTypeCategoryGroupEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of Models.ConfigurationModel.PupilConsent1ServiceTypeCategoryGroupEnum).OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedPupilConsent1ServiceTypeCategoryGroup As KeyValuePair(Of Models.ConfigurationModel.PupilConsent1ServiceTypeCategoryGroupEnum, String)
        Get
            ' Matches on consent slot 1's category group; an unmatched value gives the empty
            ' default pair.
            Return Me.PupilConsent1ServiceTypeCategoryGroupEnums.Where(Function(x) x.Key = Me.PupilConsent1ServiceTypeCategoryGroup).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of Models.ConfigurationModel.PupilConsent1ServiceTypeCategoryGroupEnum, String))
            ' Writes back only the chosen key for consent slot 1.
            Me.PupilConsent1ServiceTypeCategoryGroup = value.Key
        End Set
    End Property

#End Region

End Class
