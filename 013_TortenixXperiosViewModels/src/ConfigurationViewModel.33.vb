' Builds read-only display properties on ConfigurationViewModel for two service-type lookups,
' PupilConsent2ServiceType and PupilConsent3ServiceType, each reached through its
' LKServiceTypeViewModel lookup property. For most fields a value property reads the lookup, or
' returns a fixed placeholder in design mode. Every field has a _Label property that asks
' UserGetLabelDsc first and falls back to a language string. Every field also has a _Visible
' property that asks UserCodeCheckVisibility first and falls back to a rule based on ViewMode, and
' two fields have a _Formatted property that lets UserGetFormattedValue override the default text.
' The label, visibility and formatting properties call the value properties on each read, so every
' result comes from the current lookup and this part of the class stores nothing.
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports System.ComponentModel
Imports System.Threading


Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Visibility for SendServiceRequestAndChangeEmail, which reads no value in this part of the
    ''' class. Hide gives False and Show gives True. Notspecified gives True for every ViewMode,
    ''' because the inner Select has no cases and control falls through to the Return True after it.
    ''' Any other result from UserCodeCheckVisibility gives False.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_SendServiceRequestAndChangeEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the tblServiceType table and its AllowRequestWithdrawal column for this
    ''' property; every value property below carries the same kind of attribute for its own column.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property PupilConsent2ServiceType_AllowRequestWithdrawal As Boolean
        Get
            ' Design mode returns before the lookup property is read, so the designer gets a fixed
            ' False with no data loaded.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim [LK] As LKServiceTypeViewModel = PupilConsent2ServiceType_ServiceTypeLK
            ' With no PupilConsent2 service type available, the flag reads as False rather than
            ' raising a null reference on the next line.
            If [LK] Is Nothing Then Return False
            Return [LK].AllowRequestWithdrawal
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim Label As String = ""
            ' The field key passed here matches the property name without its suffix. When
            ' UserGetLabelDsc returns False, the language lookup below supplies the text;
            ' otherwise Label is returned as that call left it.
            If UserGetLabelDsc("PupilConsent2ServiceType_AllowRequestWithdrawal", Label) = False Then
                ' The first argument is the language key and the second is the fallback text, so a
                ' missing translation still yields "Allow Request Withdrawal".
                Label = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Same resolution as the other plain visibility properties: Show and Notspecified give True,
    ''' while Hide and any unlisted result give False.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_AllowRequestWithdrawal")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "AllowRequestModification")>
    Public ReadOnly Property PupilConsent2ServiceType_AllowRequestModification As Boolean
        Get
            ' Same design-mode short-circuit as AllowRequestWithdrawal: a constant False, with the
            ' lookup untouched.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim [LK] As LKServiceTypeViewModel = PupilConsent2ServiceType_ServiceTypeLK
            ' A missing lookup makes the modification flag read False, so both request flags agree
            ' when nothing is loaded.
            If [LK] Is Nothing Then Return False
            Return [LK].AllowRequestModification
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_AllowRequestModification_Label As String
        Get
            Dim Label As String = ""
            ' Override first, language string second; the key string must stay in step with the
            ' property name for any user label to match.
            If UserGetLabelDsc("PupilConsent2ServiceType_AllowRequestModification", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_AllowRequestModification_Visible As Boolean
        Get
            ' The inner ViewMode Select is empty, so under Notspecified this field is shown in
            ' every mode, including EditMode_New.
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_AllowRequestModification")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property PupilConsent2ServiceType_SLABased As Boolean
        Get
            ' Design mode skips the lookup and reports False for SLABased.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim [LK] As LKServiceTypeViewModel = PupilConsent2ServiceType_ServiceTypeLK
            If [LK] Is Nothing Then Return False
            Return [LK].SLABased
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_SLABased_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent2ServiceType_SLABased", Label) = False Then
                ' The language key and the default text are both "SLABased", so an untranslated
                ' label shows the column name exactly.
                Label = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_SLABased_Visible As Boolean
        Get
            ' Visibility does not test the SLABased value, so an unloaded lookup still leaves the
            ' field visible under Notspecified.
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_SLABased")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property PupilConsent2ServiceType_Area As Guid?
        Get
            ' Design mode returns a parsed Guid rather than Nothing, so Area_Visible sees a
            ' non-null value there.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim [LK] As LKServiceTypeViewModel = PupilConsent2ServiceType_ServiceTypeLK
            ' Because the property type is Guid?, Nothing here is a real null, which Area_Visible
            ' tests with Is Nothing.
            If [LK] Is Nothing Then Return Nothing
            Return [LK].Area
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_Area_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent2ServiceType_Area", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_Area_Visible As Boolean
        Get
            ' Unlike the flags above, this field's Notspecified branch depends on both ViewMode
            ' and the current Area value.
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_Area")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' In EditMode_New a null Area hides the field. A non-null Area leaves the
                    ' inner Select and reaches the Return True after it, and every other ViewMode
                    ' returns True at once. Example: EditMode_New with no PupilConsent2 lookup
                    ' gives Area Nothing, so the result is False; the same state in any other mode
                    ' gives True.
                    Select Case Me.ViewMode
                        Case BaseViewMode.EditMode_New
                            If PupilConsent2ServiceType_Area Is Nothing Then Return False
                        Case Else
                            Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property PupilConsent2ServiceType_InvoiceFrom As Date?
        Get
            ' Design mode returns a fixed date, so InvoiceFrom_Formatted and InvoiceFrom_Visible
            ' have a non-null value to work with.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim [LK] As LKServiceTypeViewModel = PupilConsent2ServiceType_ServiceTypeLK
            ' Nothing becomes a null Date? here, which InvoiceFrom_Formatted turns into an empty
            ' string.
            If [LK] Is Nothing Then Return Nothing
            Return [LK].InvoiceFrom
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim Formatted As String = ""
            ' UserGetFormattedValue gets the first chance to supply the text. The date pattern
            ' below is used only when it returns False.
            If UserGetFormattedValue("PupilConsent2ServiceType_InvoiceFrom", Formatted) = False Then
                ' A null date gives an empty string instead of reaching String.Format.
                If PupilConsent2ServiceType_InvoiceFrom Is Nothing Then
                    Formatted = ""
                Else
                    ' The pattern is built as "{0:dd-MMM-yy}" and formatted with CurrentUICulture,
                    ' not CurrentCulture, so the month abbreviation follows the UI language.
                    ' Example: the design-mode value CDate("01-Jan-2000") gives "01-Jan-00" under
                    ' an English UI culture.
                    Formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", PupilConsent2ServiceType_InvoiceFrom)
                End If
            End If
            Return Formatted
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_InvoiceFrom_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent2ServiceType_InvoiceFrom", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility reads InvoiceFrom again, so it shares the null-in-new-mode rule used for Area.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_InvoiceFrom")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case BaseViewMode.EditMode_New
                            ' Hidden only when creating a new record with no InvoiceFrom. A
                            ' non-null date falls through to the Return True below, and other
                            ' modes return True directly.
                            If PupilConsent2ServiceType_InvoiceFrom Is Nothing Then Return False
                        Case Else
                            Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesToNewActivityPlan As Boolean
        Get
            ' Design mode reports False without touching the lookup.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim [LK] As LKServiceTypeViewModel = PupilConsent2ServiceType_ServiceTypeLK
            ' A missing lookup makes ProgressActivitiesToNewActivityPlan read as False.
            If [LK] Is Nothing Then Return False
            Return [LK].ProgressActivitiesToNewActivityPlan
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesToNewActivityPlan_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent2ServiceType_ProgressActivitiesToNewActivityPlan", Label) = False Then
                ' The fallback text splits the key into words; a user label returned by
                ' UserGetLabelDsc replaces it entirely.
                Label = XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesToNewActivityPlan_Visible As Boolean
        Get
            ' Shown under Notspecified in every ViewMode, since no mode case is listed.
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_ProgressActivitiesToNewActivityPlan")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Archive has only label and visibility properties here, so neither property reads any
    ''' service-type data.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_Archive_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent2ServiceType_Archive", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' With no value to test, the Notspecified branch cannot hide Archive in any ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' From here on, the properties read PupilConsent3ServiceType_ServiceTypeLK instead of the
    ''' PupilConsent2 lookup. The attribute also records a MaxLength of 100 for the ServiceTypeDsc
    ''' column.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeDsc As String
        Get
            ' The design-mode placeholder is non-empty, so ServiceTypeDsc_Visible keeps the field
            ' shown in the designer even in EditMode_New.
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeDsc Value)"
            Dim [LK] As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
            ' A missing PupilConsent3 lookup returns a Nothing string rather than an empty one.
            If [LK] Is Nothing Then Return Nothing
            Return [LK].ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_ServiceTypeDsc", Label) = False Then
                ' The key is "ServiceTypeDsc" but the fallback text is "Service Type", so an
                ' untranslated label drops the abbreviation.
                Label = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ServiceTypeDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case BaseViewMode.EditMode_New
                            ' In Visual Basic, comparing a Nothing string with "" gives True. So
                            ' in EditMode_New the field is hidden both when the lookup is missing
                            ' and when the description is empty.
                            If PupilConsent3ServiceType_ServiceTypeDsc = "" Then Return False
                        Case Else
                            Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeTitle As String
        Get
            ' Design mode returns the placeholder text "(ServiceTypeTitle Value)".
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeTitle Value)"
            Dim [LK] As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
            If [LK] Is Nothing Then Return Nothing
            Return [LK].ServiceTypeTitle
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeTitle_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_ServiceTypeTitle", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ServiceTypeTitle")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case BaseViewMode.EditMode_New
                            ' Same string rule as ServiceTypeDsc: a missing lookup or an empty
                            ' title hides the field when creating a new record, and any other mode
                            ' shows it.
                            If PupilConsent3ServiceType_ServiceTypeTitle = "" Then Return False
                        Case Else
                            Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeSubTitle As String
        Get
            ' Design mode returns a non-empty placeholder, which keeps the sub title visible under
            ' the new-record rule.
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeSubTitle Value)"
            Dim [LK] As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
            If [LK] Is Nothing Then Return Nothing
            Return [LK].ServiceTypeSubTitle
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_ServiceTypeSubTitle", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeSubTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ServiceTypeSubTitle")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case BaseViewMode.EditMode_New
                            ' A Nothing or empty sub title hides the field in EditMode_New only.
                            If PupilConsent3ServiceType_ServiceTypeSubTitle = "" Then Return False
                        Case Else
                            Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeCategory As Byte
        Get
            ' Design mode returns category 1, which ServiceTypeCategory_Formatted maps through the
            ' enum list.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim [LK] As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
            ' Returning Nothing from a Byte property yields 0, so a missing lookup reads as
            ' category 0 and cannot be told apart from a stored 0.
            If [LK] Is Nothing Then Return Nothing
            Return [LK].ServiceTypeCategory
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim Formatted As String = ""
            ' The user formatter can supply the category text; otherwise the numeric category is
            ' translated through the enum list.
            If UserGetFormattedValue("PupilConsent3ServiceType_ServiceTypeCategory", Formatted) = False Then
                ' CoreFunctions.GetEnumList yields key/value pairs for ServiceTypeCategoryEnum,
                ' and the query keeps the pair whose Key equals the category byte and takes its
                ' Value as the text. Order By Value runs before the filter, so if several pairs
                ' matched, the one with the lowest Value would be chosen. Example: design-mode
                ' category 1 yields the Value paired with key 1.
                Formatted = (From x In Xperios.Core.CoreFunctions.GetEnumList(Of Models.ServiceTypeModel.ServiceTypeCategoryEnum) Order By x.Value Where
                            x.Key = PupilConsent3ServiceType_ServiceTypeCategory).FirstOrDefault.Value
            End If
            Return Formatted
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_ServiceTypeCategory", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            ' Category visibility ignores the category value, so category 0 from a missing lookup
            ' is still shown under Notspecified.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ServiceTypeCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 10000 for the full description column, much larger than
    ''' the 100 allowed for the short texts.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeFullDsc As String
        Get
            ' Design mode returns the placeholder text "(ServiceTypeFullDsc Value)".
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeFullDsc Value)"
            Dim [LK] As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
            If [LK] Is Nothing Then Return Nothing
            Return [LK].ServiceTypeFullDsc
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_ServiceTypeFullDsc", Label) = False Then
                ' The fallback text is "Service Type Full", shortened from the key.
                Label = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ServiceTypeFullDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case BaseViewMode.EditMode_New
                            ' The full description follows the same Nothing-or-empty rule, so a
                            ' new record without it hides the field.
                            If PupilConsent3ServiceType_ServiceTypeFullDsc = "" Then Return False
                        Case Else
                            Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property PupilConsent3ServiceType_LedgerCode As Guid
        Get
            ' Design mode returns a parsed Guid, like the other Guid fields.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim [LK] As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
            ' LedgerCode is typed Guid, not Guid?, so Return Nothing yields the structure's
            ' default value rather than a null.
            If [LK] Is Nothing Then Return Nothing
            Return [LK].LedgerCode
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_LedgerCode_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_LedgerCode", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_LedgerCode_Visible As Boolean
        Get
            ' LedgerCode visibility never inspects the value, so under Notspecified the field is
            ' shown in every mode.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_LedgerCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property PupilConsent3ServiceType_Department As Guid?
        Get
            ' Design mode returns a parsed Guid, so Department_Visible sees a non-null value in
            ' the designer.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim [LK] As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
            ' Department is Guid?, so a missing lookup gives a real null here, unlike LedgerCode.
            If [LK] Is Nothing Then Return Nothing
            Return [LK].Department
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_Department_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_Department", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_Department")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case BaseViewMode.EditMode_New
                            ' In EditMode_New a null Department hides the field. A non-null value
                            ' falls through to the Return True after the inner Select, and any
                            ' other ViewMode returns True at once.
                            If PupilConsent3ServiceType_Department Is Nothing Then Return False
                        Case Else
                            Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 200 for the TermsAndConditionsURL column.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property PupilConsent3ServiceType_TermsAndConditionsURL As String
        Get
            ' Design mode returns the placeholder text "(TermsAndConditionsURL Value)".
            If Bootstrapper.IsDesignMode = True Then Return "(TermsAndConditionsURL Value)"
            Dim [LK] As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
            If [LK] Is Nothing Then Return Nothing
            Return [LK].TermsAndConditionsURL
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_TermsAndConditionsURL", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_TermsAndConditionsURL")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case BaseViewMode.EditMode_New
                            ' An empty or Nothing URL hides the field only in EditMode_New.
                            If PupilConsent3ServiceType_TermsAndConditionsURL = "" Then Return False
                        Case Else
                            Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 10000 for the TermsAndConditions column, matching the
    ''' full description.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property PupilConsent3ServiceType_TermsAndConditions As String
        Get
            ' Design mode returns the placeholder text "(TermsAndConditions Value)".
            If Bootstrapper.IsDesignMode = True Then Return "(TermsAndConditions Value)"
            Dim [LK] As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
            If [LK] Is Nothing Then Return Nothing
            Return [LK].TermsAndConditions
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_TermsAndConditions_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_TermsAndConditions", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_TermsAndConditions")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case BaseViewMode.EditMode_New
                            ' The same string rule applies: a Nothing or empty TermsAndConditions
                            ' hides the field when creating a new record.
                            If PupilConsent3ServiceType_TermsAndConditions = "" Then Return False
                        Case Else
                            Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 128 for the FromEmail column.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property PupilConsent3ServiceType_FromEmail As String
        Get
            ' Design mode returns the placeholder text "(FromEmail Value)".
            If Bootstrapper.IsDesignMode = True Then Return "(FromEmail Value)"
            Dim [LK] As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
            ' A missing PupilConsent3 lookup returns a Nothing string, which FromEmail_Visible
            ' treats as empty.
            If [LK] Is Nothing Then Return Nothing
            Return [LK].FromEmail
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_FromEmail_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_FromEmail", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_FromEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case BaseViewMode.EditMode_New
                            ' In EditMode_New the field is hidden when FromEmail is Nothing or "";
                            ' a non-empty address falls through to Return True, and other modes
                            ' show the field directly.
                            If PupilConsent3ServiceType_FromEmail = "" Then Return False
                        Case Else
                            Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

End Class
