' Exposes read-only fields of the resource group, resource location, resource type and school
' lookups on the resource view model, each paired with a caption and a visibility flag, and for
' two coded school fields a display text. Each value getter reads through its lookup property with
' a null check, so a missing lookup gives Nothing, a zero Byte or the Guid default instead of an
' exception. Captions ask UserGetLabelDsc for an override first, then fall back to XperiosLanguage
' with an English default. Visibility asks UserCodeCheckVisibility first and only applies the
' ViewMode rule when that returns Notspecified. No state is stored here: every property is
' recomputed on each read, and all of them short-circuit in design mode or defer to the same
' override hooks.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ResourceViewModel
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' The attribute ties this value to column ResourceCategoryType of tblResourceCategory with a
    ''' one-character limit, while the getter reads the value from the resource-group lookup rather
    ''' than from a field on this view model.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType() As String
        Get
            ' In design mode a bracketed placeholder is returned before the lookup is read, so a
            ' designer preview shows text without a loaded record.
            If Bootstrapper.IsDesignMode Then Return "(ResourceCategoryType Value)"
            ' The null-conditional makes a missing resource-group lookup return Nothing instead of
            ' throwing; the Visible property below treats that Nothing as an empty value.
            Return ResourceGroup_ResourceGroupLK?.ResourceCategoryType
        End Get
    End Property
    ''' <summary>
    ''' Captions resolve in two steps: a per-field override keyed by the composite name
    ''' "ResourceGroup_ResourceCategoryType", then a language string keyed by the bare column name
    ''' with an English fallback.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Label() As String
        Get
            ' newLabel starts empty and is returned as it stands once the override call reports
            ' True, so an override that reports True without supplying text yields an empty
            ' caption.
            Dim newLabel As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceCategoryType", newLabel) = False Then
                ' The language key is the column name, not the composite field name used for the
                ' override, so every field built on the same column shares one translation.
                Return XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            Else
                Return newLabel
            End If
        End Get
    End Property
    ''' <summary>
    ''' Precedence is fixed: an explicit Hide or Show from the override hook wins outright, and only
    ''' Notspecified falls through to the rule based on ViewMode and the current value.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategoryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty value hides the row; in any other mode it stays
                    ' visible. VB string equality treats Nothing as equal to "", so with no
                    ' resource group loaded the getter returns Nothing, Nothing = "" is True, and
                    ' the field is hidden.
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If ResourceGroup_ResourceCategoryType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as the category type, but bound to tblResourceLocation with a 50-character limit
    ''' and read through the location lookup.
    ''' </summary>
    <VSEditor("tblResourceLocation", "ResourceLocationDsc", MaxLength:=50)>
    Public ReadOnly Property ResourceLocation_ResourceLocationDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceLocationDsc Value)"
            Return ResourceLocation_ResourceLocationLK?.ResourceLocationDsc
        End Get
    End Property
    Public ReadOnly Property ResourceLocation_ResourceLocationDsc_Label() As String
        Get
            Dim newLabel As String = ""
            ' The override key combines the lookup prefix and the column, so this location
            ' description can be relabelled without affecting other fields that use the
            ' "ResourceLocationDsc" language key.
            If UserGetLabelDsc("ResourceLocation_ResourceLocationDsc", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceLocationDsc", "Resource Location")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceLocation_ResourceLocationDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceLocation_ResourceLocationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' A missing location lookup gives Nothing here, which compares equal to ""
                        ' and hides the row in View mode, exactly as a stored empty description
                        ' would.
                        If ResourceLocation_ResourceLocationDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Archive has a caption and a visibility switch here but no value property in this part of the
    ''' class; its language key "Archive" is shared with the type and school archive captions.
    ''' </summary>
    Public ReadOnly Property ResourceLocation_Archive_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("ResourceLocation_Archive", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceLocation_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceLocation_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with no override the location archive field
                    ' shows in every mode regardless of its value; only an explicit Hide removes
                    ' it.
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Bound to tblResourceType with a 100-character limit and read through the resource-type
    ''' lookup.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceType_ResourceTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceTypeDsc Value)"
            ' A missing resource-type lookup yields Nothing via the null-conditional.
            Return ResourceType_ResourceTypeLK?.ResourceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ResourceType_ResourceTypeDsc_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("ResourceType_ResourceTypeDsc", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceType_ResourceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType_ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' Nothing or "" from the getter hides the row in View mode; edit mode
                        ' always shows it.
                        If ResourceType_ResourceTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No MaxLength is given because the column is a Guid rather than text.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceGroup")>
    Public ReadOnly Property ResourceType_ResourceGroup() As Guid
        Get
            ' The design-mode value is a parsed constant rather than a lookup read.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The property type is a non-nullable Guid, so the lookup is copied to a local and
            ' tested explicitly instead of using the null-conditional, whose result would be
            ' nullable.
            Dim resourceType As LKResourceTypeViewModel = ResourceType_ResourceTypeLK
            ' Return Nothing from a Guid property gives the Guid default value, not a null, so
            ' callers see the same value for a missing type lookup as for a stored default.
            If resourceType Is Nothing Then Return Nothing
            Return resourceType.ResourceGroup
        End Get
    End Property
    Public ReadOnly Property ResourceType_ResourceGroup_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("ResourceType_ResourceGroup", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceType_ResourceGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is no emptiness test because a Guid can never be Nothing; with no
                    ' override the group field shows in both modes.
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceType_Archive_Label() As String
        Get
            Dim newLabel As String = ""
            ' Shares the "Archive" language key with the other archive captions; only the override
            ' key "ResourceType_Archive" is distinct.
            If UserGetLabelDsc("ResourceType_Archive", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceType_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the location archive, both branches return True, so ViewMode has no
                    ' effect and only the override can hide the field.
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblContact while the getter reads through the school lookup, with a
    ''' 100-character limit.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property SchoolID_ContactName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            ' A missing school lookup yields Nothing via the null-conditional.
            Return SchoolID_SchoolLK?.ContactName
        End Get
    End Property
    Public ReadOnly Property SchoolID_ContactName_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("SchoolID_ContactName", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' A school without a contact name, or no school lookup at all, hides this
                        ' row in View mode.
                        If SchoolID_ContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Bound to tblSchool with a 20-character limit.
    ''' </summary>
    <VSEditor("tblSchool", "DFENumber", MaxLength:=20)>
    Public ReadOnly Property SchoolID_DFENumber() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DFENumber Value)"
            Return SchoolID_SchoolLK?.DFENumber
        End Get
    End Property
    Public ReadOnly Property SchoolID_DFENumber_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("SchoolID_DFENumber", newLabel) = False Then
                ' The English fallback caption is the column name itself, unspaced, unlike the
                ' spaced captions of the other fields.
                Return XperiosLanguage.GetLanguageString("DFENumber", "DFENumber")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_DFENumber_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_DFENumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If SchoolID_DFENumber = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A one-character code; the Formatted property below turns it into display text.
    ''' </summary>
    <VSEditor("tblSchool", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property SchoolID_BillingMethod() As String
        Get
            ' Design mode returns the real code "E" rather than a bracketed placeholder, so the
            ' Formatted property renders "Invoiced" in a designer.
            If Bootstrapper.IsDesignMode Then Return "E"
            Return SchoolID_SchoolLK?.BillingMethod
        End Get
    End Property
    ''' <summary>
    ''' Display text for the billing code: a non-False result from UserGetFormattedValue returns
    ''' fValue as it stands, otherwise the code is mapped to a fixed English word.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Formatted() As String
        Get
            Dim fValue As String = ""
            If UserGetFormattedValue("SchoolID_BillingMethod", fValue) = False Then
                ' Nothing is handled before the Select, so a missing school lookup renders as an
                ' empty string.
                If SchoolID_BillingMethod Is Nothing Then
                    Return ""
                Else
                    ' CStr leaves a String unchanged; only "E" and "I" map to words, and any other
                    ' code, for example "X", renders as "".
                    Select Case CStr(SchoolID_BillingMethod)
                        Case "E"
                            Return "Invoiced"
                        Case "I"
                            Return "Internal"
                        Case Else
                            Return ""
                    End Select
                End If
            Else
                Return fValue
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_BillingMethod_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("SchoolID_BillingMethod", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_BillingMethod_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If SchoolID_BillingMethod = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the single Invoiced choice under its own key, so one option can be hidden on
    ''' its own; it ignores ViewMode and the current value and shows unless the override returns
    ''' Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Invoiced_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod_Invoiced")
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
    ''' The Internal choice follows the same rule under the key "SchoolID_BillingMethod_Internal".
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Internal_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod_Internal")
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
    ''' A nullable Guid: when the school lookup is missing, the null-conditional returns Nothing
    ''' rather than a default Guid.
    ''' </summary>
    <VSEditor("tblSchool", "Area")>
    Public ReadOnly Property SchoolID_Area() As Nullable(Of Guid)
        Get
            ' The parsed constant converts to Nullable(Of Guid) with a value, so design mode never
            ' reports Nothing here.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return SchoolID_SchoolLK?.Area
        End Get
    End Property
    Public ReadOnly Property SchoolID_Area_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("SchoolID_Area", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("Area", "Area")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_Area_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' Nullable fields are tested with Is Nothing instead of comparing with "",
                        ' so in View mode the row hides whenever the getter returns Nothing.
                        If SchoolID_Area Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable Guid like the resource group: with no school lookup the getter returns the
    ''' Guid default, never Nothing.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolType")>
    Public ReadOnly Property SchoolID_SchoolType() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim school As LKSchoolViewModel = SchoolID_SchoolLK
            ' Return Nothing here becomes the Guid default value because the property type is not
            ' nullable.
            If school Is Nothing Then Return Nothing
            Return school.SchoolType
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolType_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("SchoolID_SchoolType", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("SchoolType", "School Type")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' No value test, because the Guid getter cannot return Nothing; with no
                        ' override the school type shows in both modes.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable like Area, so a missing school lookup yields Nothing.
    ''' </summary>
    <VSEditor("tblSchool", "Funding")>
    Public ReadOnly Property SchoolID_Funding() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return SchoolID_SchoolLK?.Funding
        End Get
    End Property
    Public ReadOnly Property SchoolID_Funding_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("SchoolID_Funding", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("Funding", "Funding")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_Funding_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' Funding hides in View mode only when the getter returns Nothing, for
                        ' example when no school lookup is loaded.
                        If SchoolID_Funding Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same nullable pattern as Area and Funding, read from the school lookup's LocalAuthority.
    ''' </summary>
    <VSEditor("tblSchool", "LocalAuthority")>
    Public ReadOnly Property SchoolID_LocalAuthority() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return SchoolID_SchoolLK?.LocalAuthority
        End Get
    End Property
    Public ReadOnly Property SchoolID_LocalAuthority_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("SchoolID_LocalAuthority", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("LocalAuthority", "Local Authority")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_LocalAuthority_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_LocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' Nothing, from a missing lookup or an unset value, hides the row in View
                        ' mode; edit mode always shows it.
                        If SchoolID_LocalAuthority Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid read from the school lookup's Ward; a missing lookup gives Nothing.
    ''' </summary>
    <VSEditor("tblSchool", "Ward")>
    Public ReadOnly Property SchoolID_Ward() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return SchoolID_SchoolLK?.Ward
        End Get
    End Property
    Public ReadOnly Property SchoolID_Ward_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("SchoolID_Ward", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("Ward", "Ward")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_Ward_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Ward")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' Same Is Nothing rule as the other nullable school fields.
                        If SchoolID_Ward Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid read from the school lookup's SchoolCategory.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolCategory")>
    Public ReadOnly Property SchoolID_SchoolCategory() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return SchoolID_SchoolLK?.SchoolCategory
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolCategory_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("SchoolID_SchoolCategory", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("SchoolCategory", "School Category")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' In View mode a Nothing category hides the row; any value, including the
                        ' design-mode constant, shows it.
                        If SchoolID_SchoolCategory Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable Byte code; design mode and a missing school lookup both return 0.
    ''' </summary>
    <VSEditor("tblSchool", "AlternativeTermBreak")>
    Public ReadOnly Property SchoolID_AlternativeTermBreak() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            Dim school As LKSchoolViewModel = SchoolID_SchoolLK
            ' Returning 0 for a missing lookup means the Formatted text below reads "Standard
            ' Breaks" even when no school is loaded: no school gives 0, CInt(0) is 0, and Case 0
            ' matches.
            If school Is Nothing Then Return 0
            Return school.AlternativeTermBreak
        End Get
    End Property
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Formatted() As String
        Get
            Dim fValue As String = ""
            ' A non-False result from UserGetFormattedValue replaces the built-in wording
            ' entirely.
            If UserGetFormattedValue("SchoolID_AlternativeTermBreak", fValue) = False Then
                ' CInt widens the Byte for the Select; codes 3 through 255 fall to Case Else and
                ' render as an empty string.
                Select Case CInt(SchoolID_AlternativeTermBreak)
                    Case 0
                        Return "Standard Breaks"
                    Case 1
                        Return "Alternative 1"
                    Case 2
                        Return "Alternative 2"
                    Case Else
                        Return ""
                End Select
            Else
                Return fValue
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("SchoolID_AlternativeTermBreak", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("AlternativeTermBreak", "Alternative Term Break")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is no zero test because 0 is a valid code ("Standard Breaks"), so with
                    ' no override the field shows in both modes.
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Standard choice under its own key; like the other per-option switches it
    ''' ignores ViewMode and the current code.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Standard_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Standard")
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
    ''' The Alternative 1 choice, keyed by the field name plus "Alternative1", with the same
    ''' override-only rule.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Alternative1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Alternative1")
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
    ''' The Alternative 2 choice follows the same override-only rule under its own key.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Alternative2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Alternative2")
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
    Public ReadOnly Property SchoolID_Archive_Label() As String
        Get
            Dim newLabel As String = ""
            ' Only the override key "SchoolID_Archive" is specific to the school; the language
            ' fallback is shared with the other archive captions.
            If UserGetLabelDsc("SchoolID_Archive", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so the school archive field shows in every mode
                    ' unless the override hides it.
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblContact with a 50-character limit, while the value comes from the
    ''' school lookup's AddressLine1.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property SchoolID_AddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            ' A missing school lookup yields Nothing via the null-conditional.
            Return SchoolID_SchoolLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property SchoolID_AddressLine1_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("SchoolID_AddressLine1", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' Address lines follow the string rule: a school with only AddressLine1
                        ' filled shows that row in View mode, while an empty AddressLine2 compares
                        ' equal to "" and is hidden.
                        If SchoolID_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same binding as AddressLine1, for the second address line, with the same 50-character limit.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property SchoolID_AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            ' Nothing comes back when the school lookup is missing.
            Return SchoolID_SchoolLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property SchoolID_AddressLine2_Label() As String
        Get
            Dim newLabel As String = ""
            If UserGetLabelDsc("SchoolID_AddressLine2", newLabel) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Else
                Return newLabel
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' Nothing or "" hides the second line in View mode; any other mode shows
                        ' it even when empty.
                        If SchoolID_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
End Class
