' Exposes the fields of a linked contact record to a list item as read-only properties, for
' display alongside an activity. Every field follows one pattern: the value getter reads from
' ContactID_ContactLK through a null-conditional access and returns a fixed placeholder in design
' mode. The label getter lets UserGetLabelDsc override a localized caption, and the visibility
' getter asks UserCodeCheckVisibility first, hiding empty values by default only in Form view
' mode. Date fields add a formatted string with its own override hook, UserGetFormattedValue. The
' hooks receive the property name as a plain string, so those keys must stay in step with the
' property names.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ContactActivityItemViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

    ''' <summary>
    ''' Each _Visible getter in this class uses the same three-way rule as this one. The user hook
    ''' decides first, and only UseDefault falls through to the view-mode and emptiness check.
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile1_Visible As Boolean
        Get
            ' The key passed is the property's own name. Keep the two in step when renaming,
            ' because the hook receives this string, not the property.
            Select Case Me.UserCodeCheckVisibility("ContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    ' In Form view an empty field is hidden, but in every other view mode the
                    ' field stays visible even when empty. For example, Form with "" gives False,
                    ' while a non-Form mode with the same value gives True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' VB string equality treats Nothing as equal to "", so a Nothing value
                        ' hides the field just as an empty string does.
                        If ContactID_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
                ' Any enum value other than the three handled above hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VSEditor names the source table, the column and a MaxLength of 20. The getter does not check
    ''' that length; it returns whatever the lookup holds.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2 As String
        Get
            ' Design mode returns fixed placeholder text so a designer has something to lay out.
            ' At run time ?. yields Nothing instead of throwing when ContactID_ContactLK is
            ' Nothing.
            Return If(Bootstrapper.isDesignMode,
                "(Mobile2 Value)",
                Me.ContactID_ContactLK?.Mobile2)
        End Get
    End Property
    ''' <summary>
    ''' Labels resolve in two steps: a per-field user override, then a text resource.
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile2_Label As String
        Get
            ' s starts empty and goes to the hook. A True result returns whatever s then holds;
            ' otherwise the text resource is fetched.
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Mobile2", s) Then
                ' The resource key is the bare column name, not the ContactID_-prefixed key given
                ' to the hook, so the two lookups name the same field differently.
                s = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Same rule as Mobile1, applied to the Mobile2 value above.
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' With no linked contact, ContactID_Mobile2 is Nothing, and Nothing = ""
                        ' is True in VB. The field is therefore hidden in Form view exactly as for
                        ' a blank number.
                        If ContactID_Mobile2 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength here is 50, against 20 for the mobile numbers, because each attribute carries its
    ''' own column's limit.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1 As String
        Get
            ' This uses the same design-mode placeholder and null-conditional read as Mobile2;
            ' only the column and placeholder text differ.
            Return If(Bootstrapper.isDesignMode,
                "(AddressLine1 Value)",
                Me.ContactID_ContactLK?.AddressLine1)
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine1_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_AddressLine1", s) Then
                s = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Visibility keys on the prefixed name "ContactID_AddressLine1", matching the property.
    ''' </summary>
    Public ReadOnly Property ContactID_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' This is hidden in Form view when the line is empty or no contact is
                        ' linked; other view modes show the empty field.
                        If ContactID_AddressLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second address line mirrors the first, with the same 50-character attribute limit.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2 As String
        Get
            ' This returns Nothing when ContactID_ContactLK is Nothing, which the visibility
            ' getter below treats as empty.
            Return If(Bootstrapper.isDesignMode,
                "(AddressLine2 Value)",
                Me.ContactID_ContactLK?.AddressLine2)
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine2_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_AddressLine2", s) Then
                s = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Like AddressLine1, an empty second line only disappears in Form view.
    ''' </summary>
    Public ReadOnly Property ContactID_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If ContactID_AddressLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town, County and PostCode follow the same value, label and visibility pattern; only the
    ''' column, MaxLength and caption change.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town As String
        Get
            ' The design-mode placeholder names the column so it is recognisable in a designer.
            Return If(Bootstrapper.isDesignMode,
                "(Town Value)",
                Me.ContactID_ContactLK?.Town)
        End Get
    End Property
    Public ReadOnly Property ContactID_Town_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Town", s) Then
                ' Key and caption are both "Town" here, so the fallback caption reads the same as
                ' the key.
                s = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' A Nothing or empty town is hidden in Form view only.
    ''' </summary>
    Public ReadOnly Property ContactID_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If ContactID_Town = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County has a 50-character attribute limit, the same as Town.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County As String
        Get
            Return If(Bootstrapper.isDesignMode,
                "(County Value)",
                Me.ContactID_ContactLK?.County)
        End Get
    End Property
    Public ReadOnly Property ContactID_County_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_County", s) Then
                s = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' A county left blank on the contact is hidden in Form view, as with the other text fields.
    ''' </summary>
    Public ReadOnly Property ContactID_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If ContactID_County = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PostCode is limited to 10 characters by its attribute.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode As String
        Get
            ' As with the other text columns, a missing lookup gives Nothing here rather than "".
            Return If(Bootstrapper.isDesignMode,
                "(PostCode Value)",
                Me.ContactID_ContactLK?.PostCode)
        End Get
    End Property
    Public ReadOnly Property ContactID_PostCode_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_PostCode", s) Then
                s = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Emptiness is tested with = "", which also catches Nothing from a missing lookup.
    ''' </summary>
    Public ReadOnly Property ContactID_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If ContactID_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CountryCode is limited to 3 characters by its attribute.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode As String
        Get
            Return If(Bootstrapper.isDesignMode,
                "(CountryCode Value)",
                Me.ContactID_ContactLK?.CountryCode)
        End Get
    End Property
    Public ReadOnly Property ContactID_CountryCode_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_CountryCode", s) Then
                s = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' The hook key "ContactID_CountryCode" must match this property's name for overrides to be
    ''' found by it.
    ''' </summary>
    Public ReadOnly Property ContactID_CountryCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' An absent lookup yields Nothing, which compares equal to "" and hides
                        ' the code in Form view.
                        If ContactID_CountryCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate As Date
        Get
            ' CreatedDate is a plain Date, so ?. produces a Date? that If(...) collapses to
            ' Date.MinValue when there is no lookup. MinValue then stands for "no value" in the
            ' visibility and formatting getters.
            Return If(Bootstrapper.isDesignMode,
                CDate("01-Jan-2000"),
                If(Me.ContactID_ContactLK?.CreatedDate, Date.MinValue))
        End Get
    End Property
    ''' <summary>
    ''' Date fields add a display string next to the raw value.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Formatted As String
        Get
            Dim s As String = ""
            ' UserGetFormattedValue gets the first say on the text, and the default pattern is
            ' used only when it returns False.
            If Not Me.UserGetFormattedValue("ContactID_CreatedDate", s) Then
                ' Formatting uses the current UI culture, so the month abbreviation follows the
                ' display language. dd-MMM-yy gives a two-digit day, an abbreviated month and a
                ' two-digit year; for example, day 5 prints as 05. There is no HasValue check
                ' because the value is a plain Date, so without a lookup the MinValue from
                ' ContactID_CreatedDate is what gets formatted.
                s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_CreatedDate)
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' The caption falls back to "Created Date" under the resource key "CreatedDate".
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_CreatedDate", s) Then
                s = EnsembleViewModel.GetTextString("CreatedDate", "Created Date")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_CreatedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' MinValue is what the value getter returns for a missing lookup.
                        ' Comparing against it therefore hides the field in Form view when no
                        ' contact is linked.
                        If ContactID_CreatedDate = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate As Date?
        Get
            ' No default is substituted for this nullable date, so Nothing reaches the caller both
            ' when there is no lookup and when the date itself is absent.
            Return If(Bootstrapper.isDesignMode,
                New Date?(CDate("01-Jan-2000")),
                Me.ContactID_ContactLK?.ActiveToDate)
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Formatted As String
        Get
            Dim s As String = ""
            ' If the hook returns False and there is no date, s stays "". A blank is then shown
            ' rather than a formatted MinValue.
            If Not Me.UserGetFormattedValue("ContactID_ActiveToDate", s) Then
                If Me.ContactID_ActiveToDate.HasValue Then
                    ' The Date? is boxed to its underlying Date when passed to String.Format, so
                    ' the dd-MMM-yy pattern applies just as for a plain Date.
                    s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_ActiveToDate)
                End If
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' The label follows the same hook-then-resource order as every other field here.
    ''' </summary>
    Public ReadOnly Property ContactID_ActiveToDate_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_ActiveToDate", s) Then
                s = EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' Nullable dates use HasValue as their emptiness test. This matches the
                        ' Formatted getter, which also prints nothing when HasValue is False.
                        If Not ContactID_ActiveToDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory As Integer
        Get
            ' ContactCategory falls back to 0 when there is no lookup. Design mode uses 1, so the
            ' placeholder passes the non-zero visibility test below.
            Return If(Bootstrapper.isDesignMode,
                1,
                If(Me.ContactID_ContactLK?.ContactCategory, 0))
        End Get
    End Property
    ''' <summary>
    ''' There is no Formatted getter for this integer, so the label and the raw number are what the
    ''' view receives.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_ContactCategory", s) Then
                s = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' 0 doubles as "no category": a category stored as 0 is hidden in Form
                        ' view just like a missing lookup.
                        If ContactID_ContactCategory = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Notes allows up to 10000 characters by its attribute, and the whole string is returned
    ''' without truncation.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes As String
        Get
            Return If(Bootstrapper.isDesignMode,
                "(Notes Value)",
                Me.ContactID_ContactLK?.Notes)
        End Get
    End Property
    Public ReadOnly Property ContactID_Notes_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Notes", s) Then
                s = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Notes follows the text rule, so empty or missing notes are hidden in Form view only.
    ''' </summary>
    Public ReadOnly Property ContactID_Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If ContactID_Notes = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID As Guid?
        Get
            ' For Guid? columns the design-mode placeholder is a non-null Guid?, so HasValue is
            ' True and the field shows in a designer.
            Return If(Bootstrapper.isDesignMode,
                New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000")),
                Me.ContactID_ContactLK?.ZendevioContactID)
        End Get
    End Property
    ''' <summary>
    ''' The hook key carries the ContactID_ prefix, while the resource key "ZendevioContactID" does
    ''' not.
    ''' </summary>
    Public ReadOnly Property ContactID_ZendevioContactID_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_ZendevioContactID", s) Then
                s = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' A missing lookup and a null column value both give HasValue False, and
                        ' either one hides the field in Form view.
                        If Not ContactID_ZendevioContactID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType As Guid?
        Get
            ' This is read the same way as ZendevioContactID: Nothing when there is no lookup, and
            ' a non-null placeholder in design mode.
            Return If(Bootstrapper.isDesignMode,
                New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000")),
                Me.ContactID_ContactLK?.BusinessType)
        End Get
    End Property
    ''' <summary>
    ''' The caption fallback is "Business Type" under the resource key "BusinessType".
    ''' </summary>
    Public ReadOnly Property ContactID_BusinessType_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_BusinessType", s) Then
                s = EnsembleViewModel.GetTextString("BusinessType", "Business Type")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' BusinessType uses the same HasValue rule as ZendevioContactID.
                        If Not ContactID_BusinessType.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude As Single
        Get
            ' Longitude is a Single, and a missing lookup becomes 0.0F. Design mode uses 1.0F so
            ' the placeholder passes the non-zero visibility test.
            Return If(Bootstrapper.isDesignMode,
                1.0F,
                If(Me.ContactID_ContactLK?.Longitude, 0.0F))
        End Get
    End Property
    Public ReadOnly Property ContactID_Longitude_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Longitude", s) Then
                s = EnsembleViewModel.GetTextString("Longitude", "Longitude")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_Longitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' 0.0F counts as empty, so a contact whose stored longitude is exactly 0
                        ' is hidden in Form view, the same as one with no lookup.
                        If ContactID_Longitude = 0.0F Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude As Single
        Get
            ' Latitude mirrors Longitude: 0.0F without a lookup and 1.0F in design mode.
            Return If(Bootstrapper.isDesignMode,
                1.0F,
                If(Me.ContactID_ContactLK?.Latitude, 0.0F))
        End Get
    End Property
    Public ReadOnly Property ContactID_Latitude_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Latitude", s) Then
                s = EnsembleViewModel.GetTextString("Latitude", "Latitude")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_Latitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' As with Longitude, a stored latitude of exactly 0 is indistinguishable
                        ' from a missing one and is hidden in Form view.
                        If ContactID_Latitude = 0.0F Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
        Get
            ' Design mode and a missing lookup both give False.
            Return If(Bootstrapper.isDesignMode,
                False,
                If(Me.ContactID_ContactLK?.BlockAllCommunication, False))
        End Get
    End Property
    Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_BlockAllCommunication", s) Then
                s = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Unlike the text, number and date fields, this flag has no emptiness test.
    ''' </summary>
    Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    ' A Boolean has no empty state, so under UseDefault the field shows in every
                    ' view mode, False included; both branches return True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags As String
        Get
            ' Tags allows 4000 characters, and the value is returned as one string with no
            ' splitting.
            Return If(Bootstrapper.isDesignMode,
                "(Tags Value)",
                Me.ContactID_ContactLK?.Tags)
        End Get
    End Property
    Public ReadOnly Property ContactID_Tags_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Tags", s) Then
                s = EnsembleViewModel.GetTextString("Tags", "Tags")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_Tags_Visible As Boolean
        Get
            ' Tags visibility uses the text rule: blank or Nothing hides it in Form view.
            Select Case Me.UserCodeCheckVisibility("ContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If ContactID_Tags = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Archive")>
    Public ReadOnly Property ContactID_Archive As Boolean
        Get
            ' Like BlockAllCommunication, this gives False when there is no lookup and False in
            ' design mode.
            Return If(Bootstrapper.isDesignMode,
                False,
                If(Me.ContactID_ContactLK?.Archive, False))
        End Get
    End Property
    Public ReadOnly Property ContactID_Archive_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Archive", s) Then
                s = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    ' Like BlockAllCommunication, Archive is visible under UseDefault whether it
                    ' is True or False.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property ContactID_ArchivedDate As Date?
        Get
            ' This date is nullable like ActiveToDate, so its Formatted and Visible getters test
            ' HasValue rather than comparing with MinValue.
            Return If(Bootstrapper.isDesignMode,
                New Date?(CDate("01-Jan-2000")),
                Me.ContactID_ContactLK?.ArchivedDate)
        End Get
    End Property
    Public ReadOnly Property ContactID_ArchivedDate_Formatted As String
        Get
            Dim s As String = ""
            If Not Me.UserGetFormattedValue("ContactID_ArchivedDate", s) Then
                ' Only a present date is formatted, and Nothing leaves the empty string s started
                ' with.
                If Me.ContactID_ArchivedDate.HasValue Then
                    s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_ArchivedDate)
                End If
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' The caption fallback is "Archived Date" under the resource key "ArchivedDate".
    ''' </summary>
    Public ReadOnly Property ContactID_ArchivedDate_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_ArchivedDate", s) Then
                s = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_ArchivedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ArchivedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault  'Let the default rules apply
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' Missing lookup or no archived date gives HasValue False, which hides the
                        ' field in Form view.
                        If Not ContactID_ArchivedDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate As Date?
        Get
            ' This is nullable like ArchivedDate, and design mode supplies a date so the formatted
            ' text is non-empty in a designer.
            Return If(Bootstrapper.isDesignMode,
                New Date?(CDate("01-Jan-2000")),
                Me.ContactID_ContactLK?.AnonymisedDate)
        End Get
    End Property
    Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
        Get
            Dim s As String = ""
            ' The hook is consulted first, then dd-MMM-yy in the UI culture, with an empty string
            ' when no date is present.
            If Not Me.UserGetFormattedValue("ContactID_AnonymisedDate", s) Then
                If Me.ContactID_AnonymisedDate.HasValue Then
                    s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_AnonymisedDate)
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_AnonymisedDate_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_AnonymisedDate", s) Then
                ' The caption "Anonymised Date" is used under the resource key "AnonymisedDate"
                ' when the label hook returns False.
                s = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
            End If
            Return s
        End Get
    End Property

#End Region

End Class
