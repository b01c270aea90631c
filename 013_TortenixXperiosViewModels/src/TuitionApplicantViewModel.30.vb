' Exposes read-only display data for a linked remission record and its service type, so a tuition
' applicant screen can show those fields. Most fields come as a group of properties: a value, a
' label and a visibility flag. Values are read through the Remission_RemissionLK and
' ServiceType_ServiceTypeLK lookups, and design mode returns fixed sample values before either
' lookup is touched. Labels and visibility first ask the user hooks UserGetLabelDsc and
' UserCodeCheckVisibility. Only when a hook leaves the decision open does the code fall back to
' XperiosLanguage text or to a rule based on ViewMode and the current value.
Imports System
Imports System.ComponentModel
Imports System.Linq
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Gets the visibility of the service type category group.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            ' Group visibility ignores the data and the view mode. Show and Notspecified both give
            ' True, so the group is visible unless the hook returns Hide.
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' A result outside the three named enum members hides the group. A member added to
                ' CheckVisibilityEnum later would hide the group here until a case is added for
                ' it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the service type category group.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            ' Follows the same rule as the HomeTuition group; only the key passed to the hook
            ' differs. The key string must match whatever name the hook checks, or the hook cannot
            ' single out this group.
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")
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
    ''' Gets the visibility of the service type category group.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            ' This is the third group with the same Hide/Show/Notspecified mapping. A change to
            ' the mapping should be made in all three so the groups behave alike.
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_GroupMembership")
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
    ''' The attribute pairs this value with the ServiceType column of tblRemission. The property has
    ''' only a getter, so nothing written here flows back to the record.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceType")>
    Public ReadOnly Property Remission_ServiceType As System.Guid?
        Get
            ' Design mode returns a constant before the lookup is read, so the designer can render
            ' without a loaded remission record.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional read gives Nothing when the lookup is absent. Because the type
            ' is Guid?, a missing record and an empty column look the same to callers and to the
            ' visibility rule below.
            Return Remission_RemissionLK?.ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the serviceType property.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceType_Label As String
        Get
            ' The label comes from whatever lblDsc holds after the hook call. The empty start
            ' value matters only if the hook returns True without assigning it.
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Remission_ServiceType", lblDsc) Then
                ' The hook key carries the "Remission_" prefix, but the language key is the bare
                ' column name with an English default as the second argument. A translation for
                ' "ServiceType" therefore applies to every view using that key.
                lblDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get
            ' Unlike the school-year fields, this field is hidden in read-only view when it has no
            ' value, and shown in any other view mode so it can be filled. Example: ViewMode
            ' ReadOnly with no remission lookup gives HasValue False, so the property returns
            ' False.
            Select Case UserCodeCheckVisibility("Remission_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' This reads the Remission_ServiceType property rather than the lookup
                        ' directly. In design mode it therefore has a value and the field stays
                        ' visible.
                        If Remission_ServiceType.HasValue Then
                            Return True
                        Else
                            Return False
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
    ''' Byte is non-nullable, so this value cannot signal that it is absent.
    ''' </summary>
    <VSEditor("tblRemission", "FromSchoolYear")>
    Public ReadOnly Property Remission_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' GetValueOrDefault turns a missing lookup or a null column into 0. Example: when
            ' Remission_RemissionLK is Nothing, the nullable result has no value and 0 is
            ' returned, which looks the same as a stored 0.
            Return (Remission_RemissionLK?.FromSchoolYear).GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the fromSchoolYear property.
    ''' </summary>
    Public ReadOnly Property Remission_FromSchoolYear_Label As String
        Get
            Dim lblDsc As String = ""
            ' The override key and the language key both follow the pattern used by every label in
            ' this class: a prefixed name for the hook and the bare column name for the
            ' translation.
            If Not UserGetLabelDsc("Remission_FromSchoolYear", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Remission_FromSchoolYear_Visible As Boolean
        Get
            ' Under Notspecified this field is always shown, even in read-only view and even when
            ' the value is the 0 that a missing lookup produces.
            Select Case UserCodeCheckVisibility("Remission_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so every ViewMode returns True. Adding
                    ' a ReadOnly case here is where an empty-value rule would go.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRemission", "ToSchoolYear")>
    Public ReadOnly Property Remission_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Uses the same defaulting as FromSchoolYear: no lookup yields 0, and design mode
            ' yields 1.
            Return (Remission_RemissionLK?.ToSchoolYear).GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the toSchoolYear property.
    ''' </summary>
    Public ReadOnly Property Remission_ToSchoolYear_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Remission_ToSchoolYear", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Remission_ToSchoolYear_Visible As Boolean
        Get
            ' Mirrors FromSchoolYear visibility, so a read-only form with no remission record
            ' shows both school years as 0 rather than hiding them.
            Select Case UserCodeCheckVisibility("Remission_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the archive property.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Label As String
        Get
            ' The translation key and the English default are both "Archive". The label appears as
            ' "Archive" unless a translation or the hook overrides it.
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Remission_Archive", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get
            ' Visibility here depends only on the hook. Notspecified shows the field in every view
            ' mode.
            Select Case UserCodeCheckVisibility("Remission_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 100 for this column. The value itself is read from the
    ''' service type lookup, not from the remission record.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            ' The design-time placeholder shows the column name in parentheses, so each field can
            ' be recognised in the designer.
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            ' Returns Nothing when there is no service type lookup. The read-only visibility rule
            ' below treats that the same as an empty text.
            Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the serviceTypeDsc property.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeDsc", lblDsc) Then
                ' The translation key is "ServiceTypeDsc", but the English default "Service Type"
                ' matches the default for Remission_ServiceType. Without a translation or
                ' override, both labels read the same.
                lblDsc = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            ' String fields use the data-aware rule: in read-only view they are hidden when blank,
            ' and in other view modes they are always shown.
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In VB, comparing a string with "" using = is also True for Nothing.
                            ' Example: a missing lookup gives Nothing, so the test is True and the
                            ' field is hidden.
                            If ServiceType_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This follows the same value, label and visibility pattern as ServiceTypeDsc, with a
    ''' MaxLength of 100 recorded in the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeTitle As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeTitle Value)"
            Return ServiceType_ServiceTypeLK?.ServiceTypeTitle
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the serviceTypeTitle property.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeTitle_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeTitle", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A title that is Nothing or empty hides the field only in read-only
                            ' view. Edit modes still show it.
                            If ServiceType_ServiceTypeTitle = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
        Get
            ' Design mode returns placeholder text, so the read-only blank check below never hides
            ' this field in the designer.
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeSubTitle Value)"
            Return ServiceType_ServiceTypeLK?.ServiceTypeSubTitle
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the serviceTypeSubTitle property.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' This is the same blank test as the title. Both Nothing and "" count
                            ' as blank.
                            If ServiceType_ServiceTypeSubTitle = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The category is stored as a Byte. A missing lookup or null column gives 0, and design mode
    ''' gives 1.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return (ServiceType_ServiceTypeLK?.ServiceTypeCategory).GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Gets the description of the serviceTypeCategory of the ServiceType_ServiceTypeCategory property.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            ' A non-empty formatted value from the UserGetFormattedValue hook wins. Otherwise the
            ' text comes from the enum list for ServiceTypeCategoryEnum.
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("ServiceType_ServiceTypeCategory", formattedValue) Then
                ' The enum list is sorted by Value, filtered to the pair whose Key equals the
                ' category, and its Value is returned. Example: a category of 2 returns the Value
                ' paired with Key 2. Sorting first matters only if several pairs share a key; then
                ' the one with the lowest Value wins.
                Return (CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)().OrderBy(Function(x) x.Value).Where(Function(x) x.Key = ServiceType_ServiceTypeCategory).FirstOrDefault).Value
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the serviceTypeCategory property.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeCategory", lblDsc) Then
                ' This label uses the bare "ServiceTypeCategory" key. Both the raw value and the
                ' formatted text share this single label.
                lblDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            ' The category is always shown under Notspecified, including the 0 produced by a
            ' missing lookup.
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 10000, the same as TermsAndConditions, compared with
    ''' 100 for the shorter text columns.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeFullDsc Value)"
            Return ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the serviceTypeFullDsc property.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", lblDsc) Then
                ' The English default drops "Dsc" and reads "Service Type Full", unlike
                ' ServiceTypeDsc, whose default is "Service Type".
                lblDsc = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Long descriptions follow the same blank-hides-in-read-only rule as
                            ' the short texts.
                            If ServiceType_ServiceTypeFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LedgerCode is a non-nullable Guid, so a missing lookup yields Guid's default value rather
    ''' than Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Because the result is not nullable, the visibility rule below cannot test for
            ' absence. It shows the field in every view mode.
            Return (ServiceType_ServiceTypeLK?.LedgerCode).GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the ledgerCode property.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_LedgerCode", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return lblDsc
        End Get
    End Property

    ''' <summary>
    ''' Shown under Notspecified whatever the view mode or value.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike LedgerCode, Department stays nullable, so an absent lookup or unset column remains
    ''' visible to callers as Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.Department
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the department property.
    ''' </summary>
    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_Department", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' An Is Nothing test is used instead of the string comparison because
                            ' the type is Guid?. A missing lookup or a null column hides the field
                            ' in read-only view.
                            If ServiceType_Department Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 200. The value is returned as stored, with no
    ''' formatting or validation here.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TermsAndConditionsURL Value)"
            Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the termsAndConditionsURL property.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditionsURL", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A Nothing or empty URL hides the field in read-only view, so a
                            ' service type without terms shows no empty URL row.
                            If ServiceType_TermsAndConditionsURL = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The terms text shares the 10000 MaxLength of the full description and the same design-time
    ''' placeholder pattern.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TermsAndConditions Value)"
            Return ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the termsAndConditions property.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditions", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Terms are hidden in read-only view when blank, independently of
                            ' TermsAndConditionsURL. Either, both or neither may show.
                            If ServiceType_TermsAndConditions = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 128 for this email address, the same as ReplyEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FromEmail Value)"
            Return ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the fromEmail property.
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_FromEmail", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A blank sender address hides the field only in read-only view.
                            If ServiceType_FromEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ReplyEmail is read from the same lookup as FromEmail. The two are separate columns and may
    ''' differ or be blank on their own.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReplyEmail Value)"
            Return ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the replyEmail property.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_ReplyEmail", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Follows the same read-only blank check as FromEmail.
                            If ServiceType_ReplyEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 30 for the telephone number. The text is returned
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EnquiryTelNo Value)"
            Return ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the enquiryTelNo property.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_EnquiryTelNo", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A blank number, or no lookup at all, hides the field in read-only
                            ' view.
                            If ServiceType_EnquiryTelNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no blank state, so design mode, a missing lookup and a stored False all give
    ''' False.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' GetValueOrDefault turns the nullable result of the null-conditional read into False
            ' when there is no service type lookup.
            Return (ServiceType_ServiceTypeLK?.OfferDiscountCodes).GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the offerDiscountCodes property.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return lblDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility never depends on the flag, so False is displayed rather than hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Byte limits the stored count to 0–255. A missing lookup gives 0, and design mode gives 1.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The nullable result of the lookup read is collapsed to 0, so no lookup and a stored
            ' 0 read the same.
            Return (ServiceType_ServiceTypeLK?.DaysOffersOpen).GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the daysOffersOpen property.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysOffersOpen", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return lblDsc
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the count is shown in every view mode, including a 0 from a missing
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
