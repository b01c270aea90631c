' Exposes fields of two lookup records, the service type behind
' PupilConsent6ServiceType_ServiceTypeLK and the VAT code behind ExemptVATCode_VATCodeLK, as
' read-only bindable properties, and adds the country, culture and language selection members and
' the fixed captions used by the configuration screens. Each lookup field follows the same
' pattern: a value getter, a label getter, a visibility getter, and for dates and numbers a
' formatted getter. Label, visibility and formatted getters first ask the user hooks
' (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and use built-in defaults only
' when the hook does not decide. Country and culture members all derive from CountryCode and
' CultureCode, so changing those codes changes what the lists and names return.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Culture
Imports Tortenix.Xperios.DataProxy.Data
Imports Tortenix.Xperios.DataProxy.Script
Imports Tortenix.Xperios.DataProxy.Utils
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

#Region " Generated Lookup "
#Region "ServiceType"
#Region "Limits"
    ''' <summary>
    ''' Reads AllowRequestModification from the service type lookup. Returns False in design mode or
    ''' when no lookup record is loaded, so a binding never has to handle a missing record.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestModification")>
    Public ReadOnly Property PupilConsent6ServiceType_AllowRequestModification As Boolean
        Get
            ' In design mode a placeholder value is returned before the lookup is read, so the
            ' designer can render without loaded data.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            ' With no lookup record, False is indistinguishable from a stored False; callers
            ' cannot tell "not loaded" from "not allowed".
            If Me.PupilConsent6ServiceType_ServiceTypeLK Is Nothing Then
                Return False
            End If
            Return Me.PupilConsent6ServiceType_ServiceTypeLK.AllowRequestModification
        End Get
    End Property
    ''' <summary>
    ''' The caption comes from UserGetLabelDsc when that hook returns True for the property name.
    ''' Otherwise the language string keyed "AllowRequestModification" is used, with the English
    ''' text as the fallback.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_AllowRequestModification_Label As String
        Get
            Dim result As String = ""
            ' NameOf keeps the key passed to the hook in step with the property name if the
            ' property is renamed.
            If (Me.UserGetLabelDsc(NameOf(Me.PupilConsent6ServiceType_AllowRequestModification), result)) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two stages. The user hook can force Hide or Show. Only Notspecified
    ''' reaches the ViewMode check below. Any other hook value hides the field.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_AllowRequestModification_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.PupilConsent6ServiceType_AllowRequestModification))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' VB Select Case does not fall through, so this empty case leaves the Select and
                ' continues to the ViewMode check instead of reaching Case Else.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            ' Both branches return True, so once the hook gives Notspecified the field is visible
            ' in every view mode.
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    Return True
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Reads SLABased from the service type lookup. Returns False in design mode or when no lookup
    ''' is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property PupilConsent6ServiceType_SLABased As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            If Me.PupilConsent6ServiceType_ServiceTypeLK Is Nothing Then
                Return False
            End If
            Return Me.PupilConsent6ServiceType_ServiceTypeLK.SLABased
        End Get
    End Property
    ''' <summary>
    ''' The language key and the fallback text are the same, so with no translation the caption
    ''' reads "SLABased".
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_SLABased_Label As String
        Get
            Dim result As String = ""
            If (Me.UserGetLabelDsc(NameOf(Me.PupilConsent6ServiceType_SLABased), result)) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("SLABased", "SLABased")
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_SLABased_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.PupilConsent6ServiceType_SLABased))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    Return True
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Area is nullable, so a missing lookup gives Nothing rather than a default Guid. The
    ''' Search-mode visibility check relies on this.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property PupilConsent6ServiceType_Area As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Returning Nothing here lets the Search-mode check hide Area when no service type is
            ' loaded.
            If Me.PupilConsent6ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If
            Return Me.PupilConsent6ServiceType_ServiceTypeLK.Area
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_Area_Label As String
        Get
            Dim result As String = ""
            If (Me.UserGetLabelDsc(NameOf(Me.PupilConsent6ServiceType_Area), result)) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Area", "Area")
        End Get
    End Property
    ''' <summary>
    ''' Same hook-then-ViewMode scheme as the other fields. In Search mode the field is shown only
    ''' when Area has a value.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_Area_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.PupilConsent6ServiceType_Area))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    ' In Search mode an empty Area (no lookup, or a null column) hides the field.
                    ' In every other mode the field stays visible.
                    If Me.PupilConsent6ServiceType_Area Is Nothing = True Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return True
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Reads the nullable InvoiceFrom date from the lookup. Design mode gets a fixed sample date so
    ''' a formatted value can be previewed.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property PupilConsent6ServiceType_InvoiceFrom As Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' CDate parses this text using the current culture's date rules.
                Return CDate("01-Jan-2000")
            End If
            If Me.PupilConsent6ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If
            Return Me.PupilConsent6ServiceType_ServiceTypeLK.InvoiceFrom
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue can supply the whole text. Otherwise a present date is formatted and
    ''' an absent date gives an empty string.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim result As String = ""
            If (Me.UserGetFormattedValue(NameOf(Me.PupilConsent6ServiceType_InvoiceFrom), result)) Then
                Return result
            End If
            If Me.PupilConsent6ServiceType_InvoiceFrom IsNot Nothing Then
                ' Formatting uses the UI culture, not the thread's formatting culture. Example: 1
                ' Jan 2000 under an English UI culture gives "01-Jan-00", where the month
                ' abbreviation follows the UI culture.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilConsent6ServiceType_InvoiceFrom)
            End If
            ' result is still "" here when the hook declined and the date is Nothing, so a missing
            ' date shows as blank.
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_InvoiceFrom_Label As String
        Get
            Dim result As String = ""
            If (Me.UserGetLabelDsc(NameOf(Me.PupilConsent6ServiceType_InvoiceFrom), result)) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.PupilConsent6ServiceType_InvoiceFrom))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    ' In Search mode an unset InvoiceFrom hides the field, as with Area.
                    If Me.PupilConsent6ServiceType_InvoiceFrom Is Nothing = True Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return True
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Reads ProgressActivitiesToNewActivityPlan from the lookup. Returns False in design mode or
    ''' when no lookup is loaded. Visibility never depends on the value, because both ViewMode
    ''' branches return True.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesToNewActivityPlan As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            If Me.PupilConsent6ServiceType_ServiceTypeLK Is Nothing Then
                Return False
            End If
            Return Me.PupilConsent6ServiceType_ServiceTypeLK.ProgressActivitiesToNewActivityPlan
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesToNewActivityPlan_Label As String
        Get
            Dim result As String = ""
            If (Me.UserGetLabelDsc(NameOf(Me.PupilConsent6ServiceType_ProgressActivitiesToNewActivityPlan), result)) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesToNewActivityPlan_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.PupilConsent6ServiceType_ProgressActivitiesToNewActivityPlan))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    Return True
            End Select

        End Get
    End Property
#End Region
#Region "Record Management"
    ''' <summary>
    ''' There is no Archive value property to take NameOf from, so the hook key is the literal
    ''' "PupilConsent6ServiceType_Archive". That literal must match whatever the hook implementation
    ''' expects.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_Archive_Label As String
        Get
            Dim result As String = ""
            If (Me.UserGetLabelDsc("PupilConsent6ServiceType_Archive", result)) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    ''' <summary>
    ''' Same Hide/Show/Notspecified scheme, using the literal key. After Notspecified, the Archive
    ''' action is visible in every view mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    Return True
            End Select

        End Get
    End Property
#End Region
#End Region
#Region "VATCode"
#Region "Definition"
    ''' <summary>
    ''' The VSEditor attribute records the source table, the column and a 30-character maximum
    ''' length. The getter itself does not truncate the value.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property ExemptVATCode_VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(VATCodeDsc Value)"
            End If
            If Me.ExemptVATCode_VATCodeLK Is Nothing Then
                ' A missing lookup returns Nothing. Nothing compares equal to "" in VB, so the
                ' Search-mode check below treats this the same as an empty description.
                Return Nothing
            End If
            Return Me.ExemptVATCode_VATCodeLK.VATCodeDsc
        End Get
    End Property
    Public ReadOnly Property ExemptVATCode_VATCodeDsc_Label As String
        Get
            Dim result As String = ""
            If (Me.UserGetLabelDsc(NameOf(Me.ExemptVATCode_VATCodeDsc), result)) Then
                Return result
            End If
            ' The fallback caption "VATCode" differs from the key "VATCodeDsc". Translations are
            ' found by the key.
            Return XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
        End Get
    End Property
    Public ReadOnly Property ExemptVATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ExemptVATCode_VATCodeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    ' The VB string "=" treats Nothing and "" as equal, so this hides the field in
                    ' Search mode both when there is no lookup and when the description is empty.
                    If Me.ExemptVATCode_VATCodeDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return True
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The rate is a non-nullable Decimal, so there is no way to tell "no VAT code loaded" apart
    ''' from a stored zero rate.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property ExemptVATCode_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1D
            End If
            If Me.ExemptVATCode_VATCodeLK Is Nothing Then
                ' Returning Nothing from a Decimal property yields 0D.
                Return Nothing
            End If
            Return Me.ExemptVATCode_VATCodeLK.VATRate
        End Get
    End Property
    Public ReadOnly Property ExemptVATCode_VATRate_Formatted As String
        Get
            Dim result As String = ""
            ' A True return from UserGetFormattedValue lets the hook supply the text.
            If (Me.UserGetFormattedValue(NameOf(Me.ExemptVATCode_VATRate), result)) Then
                Return result
            End If
            ' String.Format without a provider uses the current culture. A rate of 0.2 may
            ' therefore show as "0.2" or "0,2", unlike InvoiceFrom, which is formatted with the UI
            ' culture.
            Return String.Format("{0}", Me.ExemptVATCode_VATRate)
        End Get
    End Property
    Public ReadOnly Property ExemptVATCode_VATRate_Label As String
        Get
            Dim result As String = ""
            If (Me.UserGetLabelDsc(NameOf(Me.ExemptVATCode_VATRate), result)) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
        End Get
    End Property
    Public ReadOnly Property ExemptVATCode_VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ExemptVATCode_VATRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    ' In Search mode a zero rate, including the 0D returned when no lookup is
                    ' loaded, hides the field.
                    If Me.ExemptVATCode_VATRate = 0 Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return True
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same pattern as VATCodeDsc: 30-character limit metadata, a design-time placeholder, and
    ''' Nothing when no VAT code lookup is loaded.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public ReadOnly Property ExemptVATCode_VATCodeRef As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(VATCodeRef Value)"
            End If
            If Me.ExemptVATCode_VATCodeLK Is Nothing Then
                Return Nothing
            End If
            Return Me.ExemptVATCode_VATCodeLK.VATCodeRef
        End Get
    End Property
    Public ReadOnly Property ExemptVATCode_VATCodeRef_Label As String
        Get
            Dim result As String = ""
            If (Me.UserGetLabelDsc(NameOf(Me.ExemptVATCode_VATCodeRef), result)) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
        End Get
    End Property
    Public ReadOnly Property ExemptVATCode_VATCodeRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ExemptVATCode_VATCodeRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    ' Nothing or "" hides the reference in Search mode, for the same VB
                    ' string-comparison reason as VATCodeDsc.
                    If Me.ExemptVATCode_VATCodeRef = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return True
            End Select

        End Get
    End Property
#End Region
#Region "Record Management"
    ''' <summary>
    ''' The literal key "ExemptVATCode_Archive" is used because no Archive value property exists to
    ''' name with NameOf.
    ''' </summary>
    Public ReadOnly Property ExemptVATCode_Archive_Label As String
        Get
            Dim result As String = ""
            If (Me.UserGetLabelDsc("ExemptVATCode_Archive", result)) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    ''' <summary>
    ''' After Notspecified, the Archive action for the VAT code is visible in every view mode.
    ''' </summary>
    Public ReadOnly Property ExemptVATCode_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExemptVATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    Return True
            End Select

        End Get
    End Property
#End Region
#End Region
#End Region

#Region "Members"
    ''' <summary>
    ''' The language properties below return Nothing until this collection has been assigned.
    ''' </summary>
    Private Property LanguageViewModelCollection As LanguageViewModelCollection
    ''' <remarks>No Change Handler</remarks>
    Public Property CustomerViewModel() As CustomerViewModel
        Get
            Return Me.m_CustomerViewModel
        End Get
        Set(ByVal value As CustomerViewModel)
            If Me.ChangePropertyValue(Of CustomerViewModel)(Me.m_CustomerViewModel, value, "") Then RaisePropertyChanged(NameOf(CustomerViewModel))
        End Set
    End Property
    ''' <summary>
    ''' Same change-guarded setter as CustomerViewModel, so assigning the current value raises no
    ''' notification.
    ''' </summary>
    Public Property HTMLSave() As Boolean
        Get
            Return Me.m_HTMLSave
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_HTMLSave, value, "") Then RaisePropertyChanged(NameOf(HTMLSave))
        End Set
    End Property

    ''' <summary>
    ''' Each flag of PublishCalendarContactCategory is tested separately and its name is appended.
    ''' Names always appear in the fixed order Teachers, Pupils, Centres, Schools, whatever the
    ''' order the flags were set in.
    ''' </summary>
    Public ReadOnly Property PublishCalendarContactCategory_Formatted() As String
        Get
            Dim ST As String = ""
            ' Teachers is assigned directly because ST is still empty at this point. Later flags
            ' are joined through CombineWithComma. Example: Pupils and Schools set gives "Pupils"
            ' combined with "Schools". No flags set gives "".
            If (PublishCalendarContactCategory() And TortenixCoreEnums.PublishCalendarContactCategoryEnum.Teachers) <> 0 Then ST = "Teachers"
            If (PublishCalendarContactCategory() And TortenixCoreEnums.PublishCalendarContactCategoryEnum.Pupils) <> 0 Then ST = ST.CombineWithComma("Pupils")
            If (PublishCalendarContactCategory() And TortenixCoreEnums.PublishCalendarContactCategoryEnum.Centres) <> 0 Then ST = ST.CombineWithComma("Centres")
            If (PublishCalendarContactCategory() And TortenixCoreEnums.PublishCalendarContactCategoryEnum.Schools) <> 0 Then ST = ST.CombineWithComma("Schools")
            Return ST
        End Get
    End Property

    ''' <summary>
    ''' Maps between the selected Country object and the stored two-letter CountryCode. The getter
    ''' returns Nothing in design mode or when no country in the list has that code.
    ''' </summary>
    Public Property Country As Culture.Country
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return (From X In Culture.ZendevioCountryList Where X.[Country2Code] = Me.CountryCode).FirstOrDefault
        End Get
        Set(value As Culture.Country)
            ' Assigning Nothing is ignored, so the binding cannot clear CountryCode through this
            ' property.
            If value IsNot Nothing Then
                Me.CountryCode = value.Country2Code
                RaisePropertyChanged(NameOf(Country))
                ' CultureDefList filters on CountryCode, so it is re-raised here for bound lists
                ' to reload the cultures of the new country.
                RaisePropertyChanged(NameOf(CultureDefList))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Looks the name up in CountryList by two-letter code. Returns "" when no code is set.
    ''' </summary>
    Public ReadOnly Property CountryName As String
        Get
            If Not Me.CountryCode = "" Then
                Return (From X In CountryList Where X.[Country2Code] = Me.CountryCode).FirstOrDefault().[CountryName]
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The name is shown only when a country code is set.
    ''' </summary>
    Public ReadOnly Property CountryName_Visible As Boolean
        Get
            Return (Not Me.CountryCode = "")
        End Get
    End Property

    Public ReadOnly Property CountryName_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Country", "Country")
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared country list from Culture directly, not a copy.
    ''' </summary>
    Public ReadOnly Property CountryList As List(Of Culture.Country)
        Get
            Return Culture.ZendevioCountryList
        End Get
    End Property

    ''' <summary>
    ''' The LINQ query is deferred, so each enumeration re-reads CountryCode and reflects the
    ''' current selection.
    ''' </summary>
    Public ReadOnly Property CultureDefList As IEnumerable(Of Culture.CultureDef)
        Get
            Return From X In Culture.CultureDefList Where X.[Country2Code] = Me.CountryCode
        End Get
    End Property

    ''' <summary>
    ''' Returns "" when no culture code is set. Otherwise the culture is looked up first among the
    ''' current country's cultures, then across the full culture list.
    ''' </summary>
    Public ReadOnly Property CultureName As String
        Get
            If Me.CultureCode = "" Then
                Return ""
            ElseIf (From X In Me.CultureDefList Where X.CultureCode = Me.CultureCode).Any() Then
                Return (From X In Me.CultureDefList Where X.CultureCode = Me.CultureCode).FirstOrDefault().CultureName
            Else
                ' This fallback covers a CultureCode that belongs to a different country than
                ' CountryCode.
                Return (From X In Culture.CultureDefList Where X.CultureCode = Me.CultureCode).FirstOrDefault().CultureName
            End If
        End Get
    End Property

    Public ReadOnly Property CultureName_Visible As Boolean
        Get
            Return (Not Me.CultureCode = "")
        End Get
    End Property

    Public ReadOnly Property CultureName_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("CultureName_Label", "Culture")
        End Get
    End Property

    Public ReadOnly Property NationalityList As List(Of Culture.Nationality)
        Get
            Return Culture.ZendevioNationalityList
        End Get
    End Property

    ''' <summary>
    ''' Maps between the selected CultureDef and CultureCode by searching the full culture list, not
    ''' the country-filtered one.
    ''' </summary>
    Public Property CultureDef As Culture.CultureDef
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return (From X In Culture.CultureDefList Where X.[CultureCode] = Me.CultureCode).FirstOrDefault
        End Get
        Set(value As Culture.CultureDef)
            ' A Nothing value is ignored. A set raises PropertyChanged only for CultureDef.
            If value IsNot Nothing Then
                Me.CultureCode = value.CultureCode
                RaisePropertyChanged(NameOf(CultureDef))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lists the additional languages: the filtered view models minus the main Language, ordered by
    ''' description. Returns Nothing until LanguageViewModelCollection is assigned.
    ''' </summary>
    Public ReadOnly Property FilteredSelectedLanguagesList() As IEnumerable(Of LanguageViewModel)
        Get
            If Me.LanguageViewModelCollection IsNot Nothing Then
                ' The query is deferred, so it picks up changes to the filtered list and to
                ' Language each time it is enumerated.
                Return (From X In Me.LanguageViewModelCollection.VmFilteredList Where X.Language <> Me.Language Order By X.LanguageDsc)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Change-guarded setter that raises PropertyChanged only when the language view model actually
    ''' changes.
    ''' </summary>
    Public Property CurrentLanguageViewModel() As LanguageViewModel
        Get
            Return Me.m_CurrentLanguageViewModel
        End Get
        Set(ByVal value As LanguageViewModel)
            If Me.ChangePropertyValue(Of LanguageViewModel)(Me.m_CurrentLanguageViewModel, value, "") Then RaisePropertyChanged(NameOf(CurrentLanguageViewModel))
        End Set
    End Property
    Public ReadOnly Property LanguageUnallocatedList() As List(Of Culture.Language)
        Get
            If Me.LanguageViewModelCollection IsNot Nothing Then
                ' A supported language counts as unallocated when it is not the main language
                ' (matched by two-letter code) and has no entry in VmList (matched by code).
                ' VmList is used rather than the filtered list, so languages hidden by a filter
                ' still count as allocated. A new list, sorted by name, is built on each read.
                Return (From x In Culture.ZendevioSupportedLanguageList Where x.Language2Code <> Me.Language_LanguageCode AndAlso Not (From y In Me.LanguageViewModelCollection.VmList Where y.LanguageCode = x.Language2Code).Any Order By x.LanguageName).ToList
            End If
            ' Nothing, rather than an empty list, is returned while the collection is unassigned.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Holds the language picked from the unallocated list. Notification is raised only on an
    ''' actual change.
    ''' </summary>
    Public Property SelectedLanguage() As Culture.Language
        Get
            Return Me.m_SelectedLanguage
        End Get
        Set(ByVal value As Culture.Language)
            If Me.ChangePropertyValue(Of Culture.Language)(Me.m_SelectedLanguage, value, "") Then RaisePropertyChanged(NameOf(SelectedLanguage))
        End Set
    End Property

    ''' <summary>
    ''' The captions below all come from XperiosLanguage by key, with English fallback text. Only
    ''' the key has to match a translation entry.
    ''' </summary>
    Public ReadOnly Property UseAPIKeys_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("UseAPIKeys_Label", "Use the API Keys To connect To your data via third party software.  Use the 'Generate New API keys' button to create your initial pair of keys or to cancel existing keys and create new ones.  Note any thoird party software using the original keys will need to be updated with the new keys")
        End Get
    End Property

    Public ReadOnly Property APIKey_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("APIKey_Label", "API Key 1 : ")
        End Get
    End Property

    Public ReadOnly Property APIKey_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("APIKey_ToolTip", "Copy APIKey1")
        End Get
    End Property


    Public ReadOnly Property APIKey2_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("APIKey2_Label", "API Key 2 : ")
        End Get
    End Property

    Public ReadOnly Property APIKey2_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("APIKey2_ToolTip", "Copy APIKey2")
        End Get
    End Property


    ''' <summary>
    ''' Tab captions each use a "Tab..." language key with a short English fallback.
    ''' </summary>
    Public ReadOnly Property TabDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabDetail", "Detail")
        End Get
    End Property

    Public ReadOnly Property TabSystem_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabSystem", "System")
        End Get
    End Property

    Public ReadOnly Property TabTuition_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabTuition", "Tuition")
        End Get
    End Property


    Public ReadOnly Property TabFinance_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabFinance", "Finance")
        End Get
    End Property

    Public ReadOnly Property TabTemplates_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabTemplates", "Templates")
        End Get
    End Property

    Public ReadOnly Property TabAPI_Keys_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabAPI_Keys", "API Keys")
        End Get
    End Property

    Public ReadOnly Property TabComms_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabComms", "Comms")
        End Get
    End Property

    Public ReadOnly Property TabLanguages_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabLanguages", "Languages")
        End Get
    End Property
    ''' <summary>
    ''' The language key is "TabPayments", not "TabPaymentMethods", so a translation must be stored
    ''' under that key.
    ''' </summary>
    Public ReadOnly Property TabPaymentMethods_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabPayments", "Payments")
        End Get
    End Property

    Public ReadOnly Property TabModules_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabModules", "Modules")
        End Get
    End Property

    Public ReadOnly Property TabConnect_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabConnect", "Connect")
        End Get
    End Property

    Public ReadOnly Property TabTeachers_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabTeachers", "Teachers")
        End Get
    End Property

    Public ReadOnly Property TabPupils_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabPupils", "Pupils")
        End Get
    End Property

    ''' <summary>
    ''' The key "EditModeLanguage_Label" differs from the property name, as do several keys below.
    ''' </summary>
    Public ReadOnly Property EditMode_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("EditModeLanguage_Label", "Drag Language from the Available List")
        End Get
    End Property

    Public ReadOnly Property SelectedLanguages_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectedLanguages_Label", "Selected Language(s)")
        End Get
    End Property

    Public ReadOnly Property AvailableLanguages_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AvailableLanguages_ColLabel", "Available Languages")
        End Get
    End Property

    Public ReadOnly Property AllowDrag_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("AllowDragLanguage_ToolTip", "Drag Languages off or onto this list")
        End Get
    End Property

    Public ReadOnly Property AllowDragTo_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("AllowDragToLanguage_ToolTip", "Drag any Items from here over to the list of selected Languages")
        End Get
    End Property

    Public ReadOnly Property ManageLanguages_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ManageLanguages_Label", "Manage the additional languages available to users")
        End Get
    End Property

    ''' <summary>
    ''' Caption for the option that overrides the standard email template highlight colour.
    ''' </summary>
    Public ReadOnly Property OverrideStandardHighlightColour_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("OverrideStandardHighlightColour_Label", "Override Standard Email Template Highlight Colour")
        End Get
    End Property

    Public ReadOnly Property OverrideStandardForeColour_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("OverrideStandardForeColour_Label", "Override Standard Email Template Fore Colour")
        End Get
    End Property


    Public ReadOnly Property TabT_and_Cs_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabT_and_Cs_Label", "T & C's")
        End Get
    End Property
    ''' <summary>
    ''' Resolves the assembly running this code on the first read and caches it in m_Assembly, so
    ''' later reads return the same object without another reflection call.
    ''' </summary>
    Public ReadOnly Property Assembly As Reflection.Assembly
        Get
            If m_Assembly Is Nothing Then
                m_Assembly = System.Reflection.Assembly.GetExecutingAssembly
            End If
            Return m_Assembly
        End Get
    End Property

#End Region

End Class
