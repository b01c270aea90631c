' Presents one pupil record to a form as groups of bindable properties, one group per database
' field: a value property plus a label, a visibility flag, a tooltip and, for some fields,
' formatted text and a checkbox toggle. Reads come from the loaded ItemModel when there is one,
' otherwise from LKPupilViewModel by column name, and design mode returns fixed sample values.
' Writes go only to ItemModel through ChangePropertyValue, then raise change notifications for the
' value and its dependent display properties, then call PropertyModified with the prior value.
' Labels, tooltips, formatted text and visibility each consult the user override helpers first,
' then fall back to language strings or built-in rules.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Culture
Imports Tortenix.Xperios.Models

Partial Public Class PupilViewModel
    Inherits RecordCardBaseViewModel(Of PupilModel)
    Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

#Region "Private Members"
    Private _ContactViewModel As ContactViewModel

    Private _IncludeContact As Boolean
    ''' <summary>
    ''' Typed as this same class, so one pupil view model can hold a reference to another.
    ''' </summary>
    Private _ParentExtractViewModel As PupilViewModel

    ''' <summary>
    ''' Lists of LK view models, one list per category, each list holding items of the matching LK
    ''' view model type.
    ''' </summary>
    Private _DisabilityLK As List(Of LKDisabilityViewModel)
    Private _EthnicGroupLK As List(Of LKEthnicGroupViewModel)
    Private _GenderLK As List(Of LKGenderViewModel)
    Private _RelationshipTypeLK As List(Of LKRelationshipTypeViewModel)
    Private _ExamBoardLK As List(Of LKExamBoardViewModel)
    Private _LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Private _DiscountCodeLK As List(Of LKDiscountCodeViewModel)
    Private _LearningDurationLK As List(Of LKLearningDurationViewModel)
    Private _GenreLK As List(Of LKGenreViewModel)
    Private _SubjectLK As List(Of LKSubjectViewModel)
    Private _VATCodeLK As List(Of LKVATCodeViewModel)
    Private _LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Private _ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Private _BursaryLK As List(Of LKBursaryViewModel)

    ''' <summary>
    ''' Currently selected LK items for the record's coded fields. There are two contact slots with
    ''' matching relationship type fields below, and eight numbered disability slots.
    ''' </summary>
    Private m_Contact1ID_ContactLK As LKContactViewModel
    Private m_Contact2ID_ContactLK As LKContactViewModel
    Private m_Disability1_DisabilityLK As LKDisabilityViewModel
    Private m_Disability2_DisabilityLK As LKDisabilityViewModel
    Private m_Disability3_DisabilityLK As LKDisabilityViewModel
    Private m_Disability4_DisabilityLK As LKDisabilityViewModel
    Private m_Disability5_DisabilityLK As LKDisabilityViewModel
    Private m_Disability6_DisabilityLK As LKDisabilityViewModel
    Private m_Disability7_DisabilityLK As LKDisabilityViewModel
    Private m_Disability8_DisabilityLK As LKDisabilityViewModel
    Private m_EthnicGroup_EthnicGroupLK As LKEthnicGroupViewModel
    Private m_Gender_GenderLK As LKGenderViewModel
    Private m_Contact1RelationshipType_RelationshipTypeLK As LKRelationshipTypeViewModel
    Private m_Contact2RelationshipType_RelationshipTypeLK As LKRelationshipTypeViewModel
    ' Simply tell us if the last reads were read in from the database.  Prevents
    ' a reload from occuring.
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection

    Private m_PupilActivityLoaded As Boolean
    Private m_ApplicantsLoaded As Boolean

    ''' <summary>
    ''' Typed as a Nationality from the Zendevio culture models rather than an LK view model like
    ''' the other selected items.
    ''' </summary>
    Private m_NationalityCode_NationalityCodeLK As Zendevio.Models.Culture.Nationality
    ''' <summary>
    ''' Related child collections for this pupil, each of its own collection type.
    ''' </summary>
    Private m_AuditionApplicantViewModelCollection As AuditionApplicantViewModelCollection
    Private m_EventDelegateViewModelCollection As EventDelegateViewModelCollection
    Private m_ExamSessionApplicantViewModelCollection As ExamSessionApplicantViewModelCollection
    Private m_StudyMemberViewModelCollection As StudyMemberViewModelCollection
    Private m_GroupMemberViewModelCollection As GroupMemberViewModelCollection

    ''' <summary>
    ''' Expanded-state flags, one per named form section.
    ''' </summary>
    Private m_DietaryNeeds_Expanded As Boolean
    Private m_Medical_Expanded As Boolean
    Private m_PupilConsentDetails_Expanded As Boolean
    Private m_PupilContactDetails_Expanded As Boolean

    ' for label listbox
    Private m_Contact1RelationshipTypeDsc As String
    Private m_Contact2RelationshipTypeDsc As String

    ' contacts viewmodels
    Private m_Contact1ID_ContactViewModel As ContactViewModel
    Private m_Contact2ID_ContactViewModel As ContactViewModel

    Private m_PupilSchoolViewModelCollection As PupilSchoolViewModelCollection

    ''' <summary>
    ''' Exam records are paired with their own loaded flag, kept apart from the activity and
    ''' applicant flags above.
    ''' </summary>
    Private m_ExamRecordViewModelCollection As ExamRecordViewModelCollection
    Private m_ExamRecordLoaded As Boolean

    'View Labels
    ' consent label values to show on the consent checkboxes

    'Actions for Find More contacts

    Private m_LKContactViewModelCollection As LKContactViewModelCollection
#End Region

#Region "Public Properties"

#Region "Basic Properties"

#Region "Virtual properties for form"

#Region "Adult"

    ''' <summary>
    ''' The VSEditor attribute ties this property to table tblPupil and column Adult; the same
    ''' pairing appears on each stored field below.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public Property Adult As Boolean
        Get
            ' Design mode returns a fixed value before any model is touched, so a designer can
            ' render the form with no record loaded.
            If Bootstrapper.IsDesignMode Then Return False
            ' ItemModel takes priority. The LK row is read only when no full model is loaded, and
            ' the string passed to GetValue must match the column name exactly.
            If Not ItemModel Is Nothing Then
                Return ItemModel.Adult
            ElseIf LKPupilViewModel IsNot Nothing Then
                Return LKPupilViewModel.GetValue(Of Boolean)("Adult")
            End If
            ' With neither source available the field reads as False, not as an error.
            Return False
        End Get
        Set(value As Boolean)
            ' With no ItemModel the setter does nothing, so a value read from the LK row cannot be
            ' edited through this property.
            If Not ItemModel Is Nothing Then
                ' prev is read before ChangePropertyValue writes the model, so PropertyModified
                ' gets the old value. PropertyModified runs even when ChangePropertyValue reports
                ' no change.
                Dim prev = ItemModel.Adult

                ' set the value in the model and check if it has been changed
                If ChangePropertyValue(ItemModel.Adult, value, "Adult") Then
                    ' raise property changed events for this viewmodel
                    RaisePropertyChanged("Adult")
                End If

                ' call the model changed function to check if the flag has changed
                PropertyModified("Adult", prev, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Labels come from a user override when UserGetLabelDsc returns True; otherwise from the
    ''' language table under the field name, with the English text as fallback.
    ''' </summary>
    Public ReadOnly Property Adult_Label() As String
        Get
            Dim strLabel = ""
            If Not UserGetLabelDsc("Adult", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Adult", "Adult")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in order: an explicit user Hide or Show wins; Notspecified shows the
    ''' field.
    ''' </summary>
    Public ReadOnly Property Adult_Visible As Boolean
        Get
            'First check if the user has changed visibility
            Select Case UserCodeCheckVisibility("Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both ViewMode branches fall through to Return True, so an unspecified
                    ' setting shows Adult in every mode whatever its value.
                    Select Case ViewMode
                        Case ViewModeEnum.Editing

                        Case Else

                    End Select
                    Return True
            End Select
            ' Any CheckVisibilityEnum result other than the three handled cases hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property Adult_ToolTip As String
        Get
            ' An empty string from UserDefinedToolTip means no override, so the language string is
            ' used instead.
            Dim strTip = UserDefinedToolTip("Adult")
            If strTip = "" Then
                strTip = XperiosLanguage.GetLanguageString("Adult_ToolTip", "Enter Adult")
            End If
            Return strTip
        End Get
    End Property
#End Region

#Region "AssistedPurchaseDate"
    ''' <summary>
    ''' A user-supplied format wins. Otherwise the date is written as a two-digit day, the UI
    ''' culture's abbreviated month name and a two-digit year, joined by hyphens. A null date gives
    ''' an empty string.
    ''' </summary>
    Public ReadOnly Property AssistedPurchaseDate_Formatted() As String
        Get
            Dim strValue = ""
            If Not Me.UserGetFormattedValue("AssistedPurchaseDate", strValue) Then
                If Me.AssistedPurchaseDate IsNot Nothing Then
                    strValue = String.Format(
                        System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AssistedPurchaseDate)
                End If
            End If
            Return strValue
        End Get
    End Property

    <VSEditor("tblPupil", "AssistedPurchaseDate")>
    Public Property AssistedPurchaseDate As DateTime?
        Get
            ' CDate parses this fixed string using the current culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Not ItemModel Is Nothing Then
                Return If(ItemModel.AssistedPurchaseDate, Nothing)
            ElseIf LKPupilViewModel IsNot Nothing Then
                Return LKPupilViewModel.GetValue(Of DateTime?)("AssistedPurchaseDate")
            End If
            Return Nothing
        End Get
        Set(value As DateTime?)
            ' Same write path as Adult. The Formatted and Visible notifications are added because
            ' both are computed from this date.
            If Not ItemModel Is Nothing Then
                Dim prev = ItemModel.AssistedPurchaseDate

                ' set the value in the model and check if it has been changed
                If ChangePropertyValue(ItemModel.AssistedPurchaseDate, value, "AssistedPurchaseDate") Then
                    ' raise property changed events for this viewmodel
                    RaisePropertyChanged("AssistedPurchaseDate")
                    RaisePropertyChanged("AssistedPurchaseDate_Formatted")
                    RaisePropertyChanged("AssistedPurchaseDate_Visible")
                End If

                ' call the model changed function to check if the flag has changed
                PropertyModified("AssistedPurchaseDate", prev, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AssistedPurchaseDate_Label() As String
        Get
            Dim strLabel = ""
            If Not UserGetLabelDsc("AssistedPurchaseDate", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The checkbox reflects only whether a date exists. Setting it goes through the
    ''' AssistedPurchaseDate setter, so without an ItemModel the date stays unchanged. Ticking it
    ''' when a date is already set overwrites that date with today.
    ''' </summary>
    Public Property AssistedPurchaseDate_IsChecked() As Boolean
        Get
            Return Not (AssistedPurchaseDate Is Nothing)
        End Get
        Set(value As Boolean)
            ' prev is the old checked state as a Boolean, not the old date, so PropertyModified
            ' for this toggle compares true or false.
            Dim prev = Not (AssistedPurchaseDate Is Nothing)

            'if true set to today if false set to nothing
            If value = True Then
                ' .Date drops the time of day, so the stored value is midnight of the current
                ' local day.
                AssistedPurchaseDate = DateTime.Now.Date
            Else
                AssistedPurchaseDate = Nothing
            End If
            ' Raised here because the AssistedPurchaseDate setter does not notify IsChecked. These
            ' events fire even when nothing changed.
            RaisePropertyChanged("AssistedPurchaseDate_IsChecked")
            RaisePropertyChanged("AssistedPurchaseDate_Visible")
            PropertyModified("AssistedPurchaseDate_IsChecked", prev, True)
        End Set
    End Property

    ''' <summary>
    ''' When Notspecified, Viewing mode hides an empty date. Every other mode shows the field so a
    ''' date can be entered.
    ''' </summary>
    Public ReadOnly Property AssistedPurchaseDate_Visible As Boolean
        Get
            'First check if the user has changed visibility
            Select Case UserCodeCheckVisibility("AssistedPurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Viewing Then
                        If AssistedPurchaseDate Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AssistedPurchaseDate_ToolTip As String
        Get
            Dim strTip = UserDefinedToolTip("AssistedPurchaseDate")
            If strTip = "" Then
                strTip = XperiosLanguage.GetLanguageString("AssistedPurchaseDate_ToolTip", "Enter Assisted Purchase Date")
            End If
            Return strTip
        End Get
    End Property
#End Region

#Region "BeenInCare"
    ''' <summary>
    ''' Maps the one-letter stored code to display text: "N" gives "No", "P" gives "Prefer not to
    ''' say", "Y" gives "Yes". Nothing or any other code gives an empty string. These texts are
    ''' fixed and not taken from the language table.
    ''' </summary>
    Public ReadOnly Property BeenInCare_Formatted() As String
        Get
            Dim strValue = ""
            If Not Me.UserGetFormattedValue("BeenInCare", strValue) Then
                If BeenInCare Is Nothing Then
                    strValue = ""
                Else
                    Select Case BeenInCare
                        Case "N"
                            strValue = "No"
                        Case "P"
                            strValue = "Prefer not to say"
                        Case "Y"
                            strValue = "Yes"
                        Case Else
                            strValue = ""
                    End Select
                End If
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' MaxLength of one matches the single-letter codes handled by BeenInCare_Formatted.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public Property BeenInCare As String
        Get
            If Bootstrapper.IsDesignMode Then Return "N"
            If Not ItemModel Is Nothing Then
                Return ItemModel.BeenInCare
            ElseIf LKPupilViewModel IsNot Nothing Then
                Return LKPupilViewModel.GetValue(Of String)("BeenInCare")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so the field cannot be cleared back to Nothing
            ' through this setter. An empty string is still written.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim prev = ItemModel.BeenInCare

                    ' set the value in the model and check if it has been changed
                    If ChangePropertyValue(ItemModel.BeenInCare, value, "BeenInCare") Then
                        ' raise property changed events for this viewmodel
                        RaisePropertyChanged("BeenInCare")
                        RaisePropertyChanged("BeenInCare_Formatted")
                    End If

                    ' call the model changed function to check if the flag has changed
                    PropertyModified("BeenInCare", prev, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property BeenInCare_Label() As String
        Get
            Dim strLabel = ""
            If Not UserGetLabelDsc("BeenInCare", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property BeenInCare_Visible As Boolean
        Get
            'First check if the user has changed visibility
            Select Case UserCodeCheckVisibility("BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Viewing Then
                        ' VB string equality treats Nothing as equal to "", so both an unset and
                        ' an empty code hide the field in Viewing mode.
                        If BeenInCare = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each answer option has its own visibility key, and user code must use these exact key
    ''' strings, including the spelling "PerferNotToSay". When Notspecified, each option shows in
    ''' every mode.
    ''' </summary>
    Public ReadOnly Property BeenInCare_No_Visible As Boolean
        Get
            'First check if the user has changed visibility
            Select Case UserCodeCheckVisibility("BeenInCare_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            'First check if the user has changed visibility
            Select Case UserCodeCheckVisibility("BeenInCare_PerferNotToSay")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property BeenInCare_Yes_Visible As Boolean
        Get
            'First check if the user has changed visibility
            Select Case UserCodeCheckVisibility("BeenInCare_Yes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The fallback tooltip is phrased as a question rather than the "Enter ..." form used by the
    ''' other fields.
    ''' </summary>
    Public ReadOnly Property BeenInCare_ToolTip As String
        Get
            Dim strTip = UserDefinedToolTip("BeenInCare")
            If strTip = "" Then
                strTip = XperiosLanguage.GetLanguageString("BeenInCare_ToolTip", "Has the Pupil ever been in care")
            End If
            Return strTip
        End Get
    End Property
#End Region

#Region "ConsentDate1"
    ''' <summary>
    ''' Same formatting rule as AssistedPurchaseDate_Formatted, with its own override key
    ''' "ConsentDate1".
    ''' </summary>
    Public ReadOnly Property ConsentDate1_Formatted() As String
        Get
            Dim strValue = ""
            If Not Me.UserGetFormattedValue("ConsentDate1", strValue) Then
                If Me.ConsentDate1 IsNot Nothing Then
                    strValue = String.Format(
                        System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate1)
                End If
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Same read order as the other date fields: design-mode sample, then ItemModel, then the LK
    ''' row, else Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate1")>
    Public Property ConsentDate1 As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Not ItemModel Is Nothing Then
                Return If(ItemModel.ConsentDate1, Nothing)
            ElseIf LKPupilViewModel IsNot Nothing Then
                Return LKPupilViewModel.GetValue(Of DateTime?)("ConsentDate1")
            End If
            Return Nothing
        End Get
        Set(value As DateTime?)
            If Not ItemModel Is Nothing Then
                Dim prev = ItemModel.ConsentDate1

                ' set the value in the model and check if it has been changed
                If ChangePropertyValue(ItemModel.ConsentDate1, value, "ConsentDate1") Then
                    ' raise property changed events for this viewmodel
                    RaisePropertyChanged("ConsentDate1")
                    ' Formatted and Visible both depend on this date, so they are notified
                    ' alongside it. Otherwise a bound view would keep showing the old text and
                    ' visibility.
                    RaisePropertyChanged("ConsentDate1_Formatted")
                    RaisePropertyChanged("ConsentDate1_Visible")
                End If

                ' call the model changed function to check if the flag has changed
                PropertyModified("ConsentDate1", prev, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsentDate1_Label() As String
        Get
            Dim strLabel = ""
            If Not UserGetLabelDsc("ConsentDate1", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Checked means a date is present. Ticking stores today's date with no time part, and
    ''' unticking clears it, both through the ConsentDate1 setter.
    ''' </summary>
    Public Property ConsentDate1_IsChecked() As Boolean
        Get
            Return Not (ConsentDate1 Is Nothing)
        End Get
        Set(value As Boolean)
            Dim prev = Not (ConsentDate1 Is Nothing)

            'if true set to today if false set to nothing
            If value = True Then
                ConsentDate1 = DateTime.Now.Date
            Else
                ConsentDate1 = Nothing
            End If
            RaisePropertyChanged("ConsentDate1_IsChecked")
            RaisePropertyChanged("ConsentDate1_Visible")
            PropertyModified("ConsentDate1_IsChecked", prev, True)
        End Set
    End Property

    ''' <summary>
    ''' When the user has not set visibility, Viewing mode shows ConsentDate1 only when a date
    ''' exists; editing modes always show it.
    ''' </summary>
    Public ReadOnly Property ConsentDate1_Visible As Boolean
        Get
            'First check if the user has changed visibility
            Select Case UserCodeCheckVisibility("ConsentDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Viewing Then
                        If ConsentDate1 Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ConsentDate1_ToolTip As String
        Get
            Dim strTip = UserDefinedToolTip("ConsentDate1")
            If strTip = "" Then
                strTip = XperiosLanguage.GetLanguageString("ConsentDate1_ToolTip", "Enter Consent Date 1")
            End If
            Return strTip
        End Get
    End Property
#End Region

#Region "ConsentDate2"
    ''' <summary>
    ''' Formats ConsentDate2 the same way, using the override key "ConsentDate2".
    ''' </summary>
    Public ReadOnly Property ConsentDate2_Formatted() As String
        Get
            Dim strValue = ""
            If Not Me.UserGetFormattedValue("ConsentDate2", strValue) Then
                If Me.ConsentDate2 IsNot Nothing Then
                    strValue = String.Format(
                        System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate2)
                End If
            End If
            Return strValue
        End Get
    End Property

    <VSEditor("tblPupil", "ConsentDate2")>
    Public Property ConsentDate2 As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Not ItemModel Is Nothing Then
                Return If(ItemModel.ConsentDate2, Nothing)
            ElseIf LKPupilViewModel IsNot Nothing Then
                Return LKPupilViewModel.GetValue(Of DateTime?)("ConsentDate2")
            End If
            Return Nothing
        End Get
        Set(value As DateTime?)
            If Not ItemModel Is Nothing Then
                Dim prev = ItemModel.ConsentDate2

                ' set the value in the model and check if it has been changed
                If ChangePropertyValue(ItemModel.ConsentDate2, value, "ConsentDate2") Then
                    ' raise property changed events for this viewmodel
                    RaisePropertyChanged("ConsentDate2")
                    RaisePropertyChanged("ConsentDate2_Formatted")
                    RaisePropertyChanged("ConsentDate2_Visible")
                End If

                ' call the model changed function to check if the flag has changed
                PropertyModified("ConsentDate2", prev, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsentDate2_Label() As String
        Get
            Dim strLabel = ""
            If Not UserGetLabelDsc("ConsentDate2", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Toggles ConsentDate2 exactly as ConsentDate1_IsChecked toggles ConsentDate1, and reports the
    ''' old checked state to PropertyModified.
    ''' </summary>
    Public Property ConsentDate2_IsChecked() As Boolean
        Get
            Return Not (ConsentDate2 Is Nothing)
        End Get
        Set(value As Boolean)
            Dim prev = Not (ConsentDate2 Is Nothing)

            'if true set to today if false set to nothing
            If value = True Then
                ConsentDate2 = DateTime.Now.Date
            Else
                ConsentDate2 = Nothing
            End If
            RaisePropertyChanged("ConsentDate2_IsChecked")
            RaisePropertyChanged("ConsentDate2_Visible")
            PropertyModified("ConsentDate2_IsChecked", prev, True)
        End Set
    End Property

    ''' <summary>
    ''' Hidden in Viewing mode only when no date is set and no user override applies.
    ''' </summary>
    Public ReadOnly Property ConsentDate2_Visible As Boolean
        Get
            'First check if the user has changed visibility
            Select Case UserCodeCheckVisibility("ConsentDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Viewing Then
                        If ConsentDate2 Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ConsentDate2_ToolTip As String
        Get
            Dim strTip = UserDefinedToolTip("ConsentDate2")
            If strTip = "" Then
                strTip = XperiosLanguage.GetLanguageString("ConsentDate2_ToolTip", "Enter Consent Date 2")
            End If
            Return strTip
        End Get
    End Property
#End Region

#Region "ConsentDate3"
    ''' <summary>
    ''' ConsentDate3 uses the same pattern and override key "ConsentDate3".
    ''' </summary>
    Public ReadOnly Property ConsentDate3_Formatted() As String
        Get
            Dim strValue = ""
            If Not Me.UserGetFormattedValue("ConsentDate3", strValue) Then
                If Me.ConsentDate3 IsNot Nothing Then
                    strValue = String.Format(
                        System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate3)
                End If
            End If
            Return strValue
        End Get
    End Property

    <VSEditor("tblPupil", "ConsentDate3")>
    Public Property ConsentDate3 As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Not ItemModel Is Nothing Then
                Return If(ItemModel.ConsentDate3, Nothing)
            ElseIf LKPupilViewModel IsNot Nothing Then
                Return LKPupilViewModel.GetValue(Of DateTime?)("ConsentDate3")
            End If
            Return Nothing
        End Get
        Set(value As DateTime?)
            If Not ItemModel Is Nothing Then
                Dim prev = ItemModel.ConsentDate3

                ' set the value in the model and check if it has been changed
                If ChangePropertyValue(ItemModel.ConsentDate3, value, "ConsentDate3") Then
                    ' raise property changed events for this viewmodel
                    RaisePropertyChanged("ConsentDate3")
                    RaisePropertyChanged("ConsentDate3_Formatted")
                    RaisePropertyChanged("ConsentDate3_Visible")
                End If

                ' call the model changed function to check if the flag has changed
                PropertyModified("ConsentDate3", prev, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsentDate3_Label() As String
        Get
            Dim strLabel = ""
            If Not UserGetLabelDsc("ConsentDate3", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Unticking sets ConsentDate3 to Nothing; with no ItemModel loaded, neither ticking nor
    ''' unticking changes the stored date.
    ''' </summary>
    Public Property ConsentDate3_IsChecked() As Boolean
        Get
            Return Not (ConsentDate3 Is Nothing)
        End Get
        Set(value As Boolean)
            Dim prev = Not (ConsentDate3 Is Nothing)

            'if true set to today if false set to nothing
            If value = True Then
                ConsentDate3 = DateTime.Now.Date
            Else
                ConsentDate3 = Nothing
            End If
            RaisePropertyChanged("ConsentDate3_IsChecked")
            RaisePropertyChanged("ConsentDate3_Visible")
            PropertyModified("ConsentDate3_IsChecked", prev, True)
        End Set
    End Property

    ''' <summary>
    ''' Same rule as the other consent dates: a user Hide or Show decides first, then an empty date
    ''' hides only in Viewing mode.
    ''' </summary>
    Public ReadOnly Property ConsentDate3_Visible As Boolean
        Get
            'First check if the user has changed visibility
            Select Case UserCodeCheckVisibility("ConsentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Viewing Then
                        If ConsentDate3 Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ConsentDate3_ToolTip As String
        Get
            Dim strTip = UserDefinedToolTip("ConsentDate3")
            If strTip = "" Then
                strTip = XperiosLanguage.GetLanguageString("ConsentDate3_ToolTip", "Enter Consent Date 3")
            End If
            Return strTip
        End Get
    End Property
#End Region

#Region "ConsentDate4"
    ''' <summary>
    ''' Returns the user-formatted value when one exists. Otherwise it formats ConsentDate4 with the
    ''' same day, month and year pattern, and returns an empty string when no date is set.
    ''' </summary>
    Public ReadOnly Property ConsentDate4_Formatted() As String
        Get
            Dim strValue = ""
            If Not Me.UserGetFormattedValue("ConsentDate4", strValue) Then
                If Me.ConsentDate4 IsNot Nothing Then
                    ' The format uses CurrentUICulture, not CurrentCulture, so month abbreviations
                    ' follow the interface language.
                    strValue = String.Format(
                        System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate4)
                End If
            End If
            Return strValue
        End Get
    End Property
#End Region

#End Region

#End Region

#End Region

End Class
