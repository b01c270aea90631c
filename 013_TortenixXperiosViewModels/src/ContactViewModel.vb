' Exposes a contact record's fields as bindable properties for a record-card screen built on
' RecordCardBaseViewModel(Of ContactModel). Each field getter returns a fixed placeholder in
' design mode. Otherwise it reads from the loaded ItemModel, or from the LKContactViewModel lookup
' row when no ItemModel is loaded. Setters write only into ItemModel through ChangePropertyValue,
' raise change notifications for the field and its dependent properties, and then report the edit
' with PropertyModified, passing the value captured before the write. The companion _Label,
' _ToolTip, _Visible, _Formatted and _IsChecked properties consult user-defined overrides first,
' and fall back to language strings or view-mode rules only when no override applies.
Imports Tortenix.Xperios.Models
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client.Controls
Imports Tortenix.Xperios.Client.Documents.Model
Imports Tortenix.Xperios.Client.Interfaces
Imports Tortenix.Xperios.Client.Xperios
Imports Tortenix.Xperios.Core

Partial Public Class ContactViewModel
    Inherits RecordCardBaseViewModel(Of ContactModel)
    Implements IActivityServiceViewModel


    Private _ParentExtractViewModel As ContactViewModel

    ''' <summary>
    ''' A StaticList Containing All Potential Sibling Business Types LK ViewModels in the ViewModelCollection
    ''' </summary>
    ''' <remarks></remarks>
    Private _BusinessTypeLK As List(Of LKBusinessTypeViewModel)

    ''' <summary>
    ''' Business Type LK ViewModel Reference.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_BusinessType_BusinessTypeLK As LKBusinessTypeViewModel


    ''' <summary>
    ''' Set To True if we need to load When Scheduling Dependants
    ''' </summary>
    Private LoadScheduleDependants As Boolean


    ''' <summary>
    ''' Set To True if we need to load When Activity Dependants
    ''' </summary>
    Private LoadActivityDependants As Boolean

    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection

    Private m_DiaryViewModelCollection As DiaryViewModelCollection

    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection

    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection

    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection

    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection

    Private m_UserLoaded As Boolean

    Private m_DebtorLoaded As Boolean

    Private m_SchoolLoaded As Boolean

    Private m_CentreLoaded As Boolean

    Private m_PupilLoaded As Boolean

    Private m_BookerLoaded As Boolean

    Private m_TeacherLoaded As Boolean

    Private m_ActivityJournalLoaded As Boolean

    Private m_NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection

    Private m_ContactDisplayMode As ContactDisplayModeEnum

    Private m_IsPersion As Boolean

    Private m_UserViewModel As UserViewModel

    Private m_BookerViewModel As BookerViewModel

    Private m_DebtorViewModel As DebtorViewModel

    Private m_PupilViewModel As PupilViewModel

    Private m_TeacherViewModel As TeacherViewModel

    Private m_RepairerViewModel As RepairerViewModel

    Private _CustomerViewModel As CustomerViewModel

    Private m_SchoolViewModel As SchoolViewModel

    Private m_CentreViewModel As CentreViewModel

    Private m_ZendevioAccessViewModel As ZendevioAccessViewModel

    Private m_CountryCode_CountryCodeLK As Culture.Country

    Private m_ConsentDetails_Expanded As Boolean

    Private m_ContactAssociations_Expanded As Boolean

    Private m_Debtor_Expanded As Boolean

    Private m_Pupil_Expanded As Boolean

    Private m_School_Expanded As Boolean

    Private m_Centre_Expanded As Boolean

    Private m_RelatedPupils_Expanded As Boolean

    Private m_Contact_ActivityJournalViewModelCollection As Contact_ActivityJournalViewModelCollection

    Private m_Contact_SelectRelatedPupilsViewModelCollection As Contact_SelectRelatedPupilsViewModelCollection

    Private m_LKContactViewModelCollection As LKContactViewModelCollection

    Private _ContactAssociationViewModelCollection As ContactAssociationViewModelCollection

    Private m_ContactAssociationViewModel As ContactAssociationViewModel

    Private m_ZendevioContactModel As ZendevioContactModel


    ''' <summary>
    ''' This Stores the Selected Contact Category as an Enum.
    ''' </summary>
    Public Property SelectedContactCategory As KeyValuePair(Of ContactModel.ContactCategoryEnum, String)
        Get
            ' Matches the stored ContactCategory against each enum key cast to Integer. When
            ' nothing matches, FirstOrDefault returns a default pair whose key is the enum's zero
            ' value and whose text is Nothing. For example, if ContactCategory holds 3, the pair
            ' whose key has the underlying value 3 is returned.
            Return Me.ContactCategoryEnums.Where(Function(x) CInt(x.Key) = Me.ContactCategory).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of ContactModel.ContactCategoryEnum, String))
            ' Only the enum key is stored. The display text in the pair is discarded, so the
            ' getter rebuilds it from ContactCategoryEnums on every read.
            Me.ContactCategory = value.Key
        End Set
    End Property


    Public ReadOnly Property ContactCategoryEnums As IEnumerable(Of KeyValuePair(Of ContactModel.ContactCategoryEnum, String))
        Get
            ' The pairs are sorted by their display text rather than by numeric value, so a picker
            ' bound to this list shows categories in alphabetical order.
            Return CoreFunctions.GetEnumList(Of ContactModel.ContactCategoryEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property


    Public ReadOnly Property ActiveToDate_Formatted As String
        Get
            Dim Result As String = ""
            ' A user-supplied formatter wins outright. Even an empty result is returned as long as
            ' UserGetFormattedValue reports True.
            If Me.UserGetFormattedValue("ActiveToDate", Result) = True Then Return Result
            If Me.ActiveToDate.HasValue Then
                ' Uses the current UI culture for the month abbreviation. In an English culture,
                ' the 5th of March prints as "05-Mar-" followed by the last two digits of the
                ' year. A missing date leaves the result as the empty string.
                Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ActiveToDate)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Gets Or sets the ActiveToDate field.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public Property ActiveToDate As Date?
        Get
            ' The design-time string is implicitly converted to Date? by Visual Basic, so the
            ' placeholder is only for the designer surface.
            If IsDesignMode Then Return "01-Jan-2000"
            ' When ItemModel exists but has no date, or when neither ItemModel nor
            ' LKContactViewModel is available, execution reaches End Get and the getter returns
            ' Nothing, the default for Date?.
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ActiveToDate.HasValue Then Return Me.ItemModel.ActiveToDate
            Else
                If Me.LKContactViewModel IsNot Nothing Then Return Me.LKContactViewModel.GetValue(Of Date?)("ActiveToDate")
            End If
        End Get
        Set(value As Date?)

            ' Writes are dropped when no ItemModel is loaded. The LKContactViewModel fallback used
            ' by the getter is read-only from this property's point of view.
            If Me.ItemModel IsNot Nothing Then
                Dim Original = Me.ItemModel.ActiveToDate
                ' Notifications fire only when ChangePropertyValue reports a change. _Formatted
                ' and _Visible are raised alongside the field because both are computed from it,
                ' and bound controls would otherwise show stale text or visibility.
                If Me.ChangePropertyValue(Me.ItemModel.ActiveToDate, value, "ActiveToDate") = True Then
                    RaisePropertyChanged("ActiveToDate")
                    RaisePropertyChanged("ActiveToDate_Formatted")
                    RaisePropertyChanged("ActiveToDate_Visible")
                End If
                ' Called whether or not the value actually changed, with the value captured before
                ' ChangePropertyValue ran.
                Me.PropertyModified("ActiveToDate", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActiveToDate_Label As String
        Get
            Dim Result As String = ""
            ' A user-defined label takes priority. Otherwise the language string keyed by the
            ' field name is used, with the English text as the default.
            If Me.UserGetLabelDsc("ActiveToDate", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
        End Get
    End Property

    Public Property ActiveToDate_IsChecked As Boolean
        Get
            Return Me.ActiveToDate.HasValue
        End Get
        Set(value As Boolean)
            ' Original records only whether a date existed, so PropertyModified receives a Boolean
            ' here rather than the previous date.
            Dim Original = Me.ActiveToDate.HasValue
            If value = True Then
                ' Ticking the box stamps today's date with the time stripped. It also replaces any
                ' existing date, because the branch does not check HasValue first.
                Me.ActiveToDate = Date.Now.Date
            Else
                Me.ActiveToDate = Nothing
            End If
            ' The ActiveToDate setter does not raise ActiveToDate_IsChecked, so the checkbox
            ' property raises its own notification after assigning the date.
            Me.RaisePropertyChanged("ActiveToDate_IsChecked")
            Me.RaisePropertyChanged("ActiveToDate_Visible")
            Me.PropertyModified("ActiveToDate_IsChecked", Original, True)
        End Set
    End Property

    Public ReadOnly Property ActiveToDate_Visible As Boolean
        Get
            ' Visibility rule: an explicit Hide or Show from user code decides the result. With
            ' Notspecified, Full view mode hides the field when it has no date, and every other
            ' view mode shows it. Any other result from UserCodeCheckVisibility falls through to
            ' False. Example: Full mode with no date gives False; the same record in another mode
            ' gives True.
            Select Case Me.UserCodeCheckVisibility("ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            If Me.ActiveToDate.HasValue = False Then Return False
                        Case Else

                    End Select

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActiveToDate_ToolTip As String
        Get
            ' A user-defined tooltip is used unless it is empty. In Visual Basic, comparing
            ' Nothing with "" is True, so a Nothing result also falls back to the language string.
            Dim Result As String = Me.UserDefinedToolTip("ActiveToDate")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("ActiveToDate_ToolTip", "Enter Active To Date")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Gets Or sets the AddressLine1 field.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public Property AddressLine1 As String
        Get
            ' Design mode shows the field name in brackets so the designer can see which binding
            ' each control uses.
            If IsDesignMode Then Return "(AddressLine1 Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AddressLine1
            Else
                ' The lookup row's value is read by field name. If neither ItemModel nor
                ' LKContactViewModel is set, the getter returns Nothing.
                If Me.LKContactViewModel IsNot Nothing Then Return Me.LKContactViewModel.GetValue(Of String)("AddressLine1")
            End If
        End Get
        Set(value As String)

            ' A Nothing value is ignored, so the field can only be cleared by assigning an empty
            ' string. The same guard applies to every string field in this class.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim Original = Me.ItemModel.AddressLine1
                ' ChangePropertyValue receives the model field and the new value. Only a reported
                ' change raises AddressLine1; PropertyModified below still runs for every
                ' non-Nothing write.
                If Me.ChangePropertyValue(Me.ItemModel.AddressLine1, value, "AddressLine1") = True Then
                    RaisePropertyChanged("AddressLine1")
                End If
                Me.PropertyModified("AddressLine1", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AddressLine1_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("AddressLine1", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            ' The equality test treats Nothing and an empty string alike, so in
                            ' Full view mode the line is hidden whether the model holds Nothing or
                            ' "".
                            If Me.AddressLine1 = "" Then Return False
                        Case Else

                    End Select

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AddressLine1_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("AddressLine1")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("AddressLine1_ToolTip", "Enter Address Line 1")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Gets Or sets the AddressLine2 field.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public Property AddressLine2 As String
        Get
            ' Same design-time placeholder scheme as AddressLine1, so each bound control shows its
            ' own field name.
            If IsDesignMode Then Return "(AddressLine2 Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AddressLine2
            Else
                If Me.LKContactViewModel IsNot Nothing Then Return Me.LKContactViewModel.GetValue(Of String)("AddressLine2")
            End If
        End Get
        Set(value As String)

            ' Writes are accepted only when the value is not Nothing and an ItemModel is loaded.
            ' Values that fail either check leave the model and the modification tracking
            ' untouched.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim Original = Me.ItemModel.AddressLine2
                If Me.ChangePropertyValue(Me.ItemModel.AddressLine2, value, "AddressLine2") = True Then
                    RaisePropertyChanged("AddressLine2")
                End If
                Me.PropertyModified("AddressLine2", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AddressLine2_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("AddressLine2", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            ' In Full view mode, an empty second address line is hidden rather
                            ' than shown as a blank row; other view modes always show it.
                            If Me.AddressLine2 = "" Then Return False
                        Case Else

                    End Select

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AddressLine2_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("AddressLine2")
            ' Falls back to the language resource keyed by the field name plus "_ToolTip" when no
            ' user tooltip text exists.
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("AddressLine2_ToolTip", "Enter Address Line 2")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AnonymisedDate_Formatted As String
        Get
            Dim Result As String = ""
            ' The same formatting chain as ActiveToDate_Formatted applies: the user formatter
            ' first, then dd-MMM-yy in the current UI culture, then the empty string for no date.
            If Me.UserGetFormattedValue("AnonymisedDate", Result) = True Then Return Result
            If Me.AnonymisedDate.HasValue Then
                Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AnonymisedDate)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Gets Or sets the AnonymisedDate field.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public Property AnonymisedDate As Date?
        Get
            ' The placeholder string goes through the same implicit Date? conversion as
            ' ActiveToDate's design value.
            If IsDesignMode Then Return "01-Jan-2000"
            If Me.ItemModel IsNot Nothing Then
                ' With an ItemModel that has no AnonymisedDate, execution reaches End Get and
                ' returns Nothing. The lookup row is not consulted in that case.
                If Me.ItemModel.AnonymisedDate.HasValue Then Return Me.ItemModel.AnonymisedDate
            Else
                If Me.LKContactViewModel IsNot Nothing Then Return Me.LKContactViewModel.GetValue(Of Date?)("AnonymisedDate")
            End If
        End Get
        Set(value As Date?)

            If Me.ItemModel IsNot Nothing Then
                Dim Original = Me.ItemModel.AnonymisedDate
                ' _Formatted and _Visible are raised with the field because both derive from the
                ' date. _IsChecked is raised by its own setter instead.
                If Me.ChangePropertyValue(Me.ItemModel.AnonymisedDate, value, "AnonymisedDate") = True Then
                    RaisePropertyChanged("AnonymisedDate")
                    RaisePropertyChanged("AnonymisedDate_Formatted")
                    RaisePropertyChanged("AnonymisedDate_Visible")
                End If
                ' Receives the pre-write value even when the date did not change, matching the
                ' other field setters.
                Me.PropertyModified("AnonymisedDate", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AnonymisedDate_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("AnonymisedDate", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
        End Get
    End Property

    Public Property AnonymisedDate_IsChecked As Boolean
        Get
            Return Me.AnonymisedDate.HasValue
        End Get
        Set(value As Boolean)
            ' Ticking sets today's date and overwrites any earlier value. Unticking clears the
            ' date through the AnonymisedDate setter, which does nothing if no ItemModel is
            ' loaded.
            Dim Original = Me.AnonymisedDate.HasValue
            If value = True Then
                Me.AnonymisedDate = Date.Now.Date
            Else
                Me.AnonymisedDate = Nothing
            End If
            Me.RaisePropertyChanged("AnonymisedDate_IsChecked")
            Me.RaisePropertyChanged("AnonymisedDate_Visible")
            ' The change is reported under the checkbox property's own name with the prior
            ' HasValue state, separately from the AnonymisedDate entry the field setter records.
            Me.PropertyModified("AnonymisedDate_IsChecked", Original, True)
        End Set
    End Property

    Public ReadOnly Property AnonymisedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            ' In Full view mode, a contact with no anonymised date hides this
                            ' field; other view modes show it.
                            If Me.AnonymisedDate.HasValue = False Then Return False
                        Case Else

                    End Select

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AnonymisedDate_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("AnonymisedDate")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("AnonymisedDate_ToolTip", "Enter Anonymised Date")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Gets Or sets the BlockAllCommunication field.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public Property BlockAllCommunication As Boolean
        Get
            ' Design mode and a missing data source both yield False. When neither ItemModel nor
            ' LKContactViewModel exists, the getter returns the Boolean default.
            If IsDesignMode Then Return False
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.BlockAllCommunication
            Else
                If Me.LKContactViewModel IsNot Nothing Then Return Me.LKContactViewModel.GetValue(Of Boolean)("BlockAllCommunication")
            End If
        End Get
        Set(value As Boolean)

            ' Unlike the string setters, there is no Nothing guard, because a Boolean value can
            ' always be written to a loaded ItemModel.
            If Me.ItemModel IsNot Nothing Then
                Dim Original = Me.ItemModel.BlockAllCommunication
                ' Only BlockAllCommunication is raised; no other property in this class derives
                ' from it.
                If Me.ChangePropertyValue(Me.ItemModel.BlockAllCommunication, value, "BlockAllCommunication") = True Then
                    RaisePropertyChanged("BlockAllCommunication")
                End If
                Me.PropertyModified("BlockAllCommunication", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("BlockAllCommunication", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so view mode never hides this flag. A
                    ' Boolean always has a value, so Notspecified always yields True.
                    Select Case Me.ViewMode
                        Case Else

                    End Select

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("BlockAllCommunication")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("BlockAllCommunication_ToolTip", "Enter Block All Communication")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Gets Or sets the BusinessType field.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public Property BusinessType As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so the designer has a non-null value to
            ' bind.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                ' A loaded ItemModel with no business type makes the getter reach End Get and
                ' return Nothing; the lookup row is used only when ItemModel itself is missing.
                If Me.ItemModel.BusinessType.HasValue Then Return Me.ItemModel.BusinessType
            Else
                If Me.LKContactViewModel IsNot Nothing Then Return Me.LKContactViewModel.GetValue(Of Guid?)("BusinessType")
            End If
        End Get
        Set(value As Guid?)

            If Me.ItemModel IsNot Nothing Then
                Dim Original = Me.ItemModel.BusinessType
                If Me.ChangePropertyValue(Me.ItemModel.BusinessType, value, "BusinessType") = True Then
                    ' BusinessType_BusinessTypeLK is raised so a bound lookup selector re-reads
                    ' the selected entry after the Guid changes.
                    RaisePropertyChanged("BusinessType")
                    RaisePropertyChanged("BusinessType_Visible")
                    RaisePropertyChanged("BusinessType_BusinessTypeLK")
                End If
                Me.PropertyModified("BusinessType", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property BusinessType_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("BusinessType", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
        End Get
    End Property

    Public Property BusinessType_IsChecked As Boolean
        Get
            Return Me.BusinessType.HasValue
        End Get
        Set(value As Boolean)
            Dim Original = Me.BusinessType.HasValue
            If value = True Then
                ' Ticking with no available business types shows a message and leaves BusinessType
                ' unchanged. The notifications and PropertyModified below still run with the
                ' unchanged state.
                If Me.AvailableBusinessTypeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Me.BusinessType_Label, "No 'Business Types' found. Please close this form and define at least one 'Business Type' in order to select this option")
                Else
                    ' With at least one available type, the first entry of AvailableBusinessTypeLK
                    ' is assigned as the selected lookup. Ticking an already-set field therefore
                    ' replaces the current choice with that first entry.
                    Me.BusinessType_BusinessTypeLK = Me.AvailableBusinessTypeLK(0)
                    Me.RaisePropertyChanged("BusinessType_BusinessTypeLK")
                End If
            Else
                ' Unticking clears the Guid. The BusinessType setter then raises
                ' BusinessType_BusinessTypeLK along with the field.
                Me.BusinessType = Nothing
            End If
            Me.RaisePropertyChanged("BusinessType_IsChecked")
            Me.RaisePropertyChanged("BusinessType_Visible")
            Me.PropertyModified("BusinessType_IsChecked", Original, True)
        End Set
    End Property

    Public ReadOnly Property BusinessType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            ' In Full view mode, a contact without a business type hides the
                            ' selector; other view modes always show it.
                            If Me.BusinessType.HasValue = False Then Return False
                        Case Else

                    End Select

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property BusinessType_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("BusinessType")
            ' An empty or Nothing user tooltip falls back to the language string "Enter Business
            ' Type".
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("BusinessType_ToolTip", "Enter Business Type")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Gets Or sets the CardProviderAccountID field.
    ''' </summary>
    <VSEditor("tblContact", "CardProviderAccountID", MaxLength:=50)>
    Public Property CardProviderAccountID As String
        Get
            ' Design mode shows the field name placeholder instead of reading any model.
            If IsDesignMode Then Return "(CardProviderAccountID Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.CardProviderAccountID
            Else
                If Me.LKContactViewModel IsNot Nothing Then Return Me.LKContactViewModel.GetValue(Of String)("CardProviderAccountID")
            End If
        End Get
        Set(value As String)

            ' Nothing is ignored, as with the other string fields, so the account ID can only be
            ' cleared with an empty string.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim Original = Me.ItemModel.CardProviderAccountID
                If Me.ChangePropertyValue(Me.ItemModel.CardProviderAccountID, value, "CardProviderAccountID") = True Then
                    RaisePropertyChanged("CardProviderAccountID")
                End If
                Me.PropertyModified("CardProviderAccountID", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CardProviderAccountID_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("CardProviderAccountID", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("CardProviderAccountID", "Card Provider Account ID")
        End Get
    End Property

    Public ReadOnly Property CardProviderAccountID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardProviderAccountID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            ' In Full view mode, an empty or Nothing account ID is hidden.
                            If Me.CardProviderAccountID = "" Then Return False
                        Case Else

                    End Select

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CardProviderAccountID_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("CardProviderAccountID")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("CardProviderAccountID_ToolTip", "Enter Card Provider Account ID")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Gets Or sets the CommunicationsToken field.
    ''' </summary>
    <VSEditor("tblContact", "CommunicationsToken", MaxLength:=100)>
    Public Property CommunicationsToken As String
        Get
            ' The design placeholder stays well under the 100-character limit in the VSEditor
            ' attribute, so designer layouts use a realistic length.
            If IsDesignMode Then Return "(CommunicationsToken Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.CommunicationsToken
            Else
                If Me.LKContactViewModel IsNot Nothing Then Return Me.LKContactViewModel.GetValue(Of String)("CommunicationsToken")
            End If
        End Get
        Set(value As String)

            ' Writes need a loaded ItemModel and a non-Nothing value; otherwise the token and its
            ' modification record are left as they were.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim Original = Me.ItemModel.CommunicationsToken
                ' CommunicationsToken is raised only on a real change, while PropertyModified
                ' below runs for every accepted write.
                If Me.ChangePropertyValue(Me.ItemModel.CommunicationsToken, value, "CommunicationsToken") = True Then
                    RaisePropertyChanged("CommunicationsToken")
                End If
                Me.PropertyModified("CommunicationsToken", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CommunicationsToken_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("CommunicationsToken", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("CommunicationsToken", "Communications Token")
        End Get
    End Property

    Public ReadOnly Property CommunicationsToken_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CommunicationsToken")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Full
                            ' In Full view mode, an empty or Nothing token is hidden; other view
                            ' modes always show it.
                            If Me.CommunicationsToken = "" Then Return False
                        Case Else

                    End Select

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CommunicationsToken_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("CommunicationsToken")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("CommunicationsToken_ToolTip", "Enter Communications Token")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Gets Or sets the ConsentToEmailGiven field.
    ''' </summary>
    <VSEditor("tblContact", "ConsentToEmailGiven")>
    Public Property ConsentToEmailGiven As Boolean
        Get
            ' As with BlockAllCommunication, the design mode and no-data-source cases both return
            ' False.
            If IsDesignMode Then Return False
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ConsentToEmailGiven
            Else
                ' When only the lookup row exists, the consent flag is read from it by name as a
                ' Boolean.
                If Me.LKContactViewModel IsNot Nothing Then Return Me.LKContactViewModel.GetValue(Of Boolean)("ConsentToEmailGiven")
            End If
        End Get
        Set(value As Boolean)

            ' The consent flag is changed only on a loaded ItemModel; the lookup fallback cannot
            ' be written through this property.
            If Me.ItemModel IsNot Nothing Then
                Dim Original = Me.ItemModel.ConsentToEmailGiven
                ' ConsentToEmailGiven is raised only when ChangePropertyValue reports a change.
                ' The prior value is still passed to PropertyModified on every write.
                If Me.ChangePropertyValue(Me.ItemModel.ConsentToEmailGiven, value, "ConsentToEmailGiven") = True Then
                    RaisePropertyChanged("ConsentToEmailGiven")
                End If
                Me.PropertyModified("ConsentToEmailGiven", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsentToEmailGiven_Label As String
        Get
            Dim Result As String = ""
            ' A user-defined label overrides the language string "Consent To Email Given".
            If Me.UserGetLabelDsc("ConsentToEmailGiven", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("ConsentToEmailGiven", "Consent To Email Given")
        End Get
    End Property

End Class
