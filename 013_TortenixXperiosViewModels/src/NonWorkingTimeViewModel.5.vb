' Presents fields of three related lookup records (contact, leave type and service type) on the
' non-working-time view model as read-only, display-ready properties, most of them in a value,
' label and visibility group. Each value getter returns a fixed sample under the designer and
' otherwise reads the field through a null-conditional access on ContactID_ContactLK,
' LeaveType_LeaveTypeLK or ServiceType_ServiceTypeLK. Each label getter first asks UserGetLabelDsc
' for a user-defined caption and falls back to XperiosLanguage. Each visibility getter first asks
' UserCodeCheckVisibility, where an explicit Hide or Show wins. Only Notspecified hands the
' decision to ViewMode, and in View mode some fields are hidden when their value is empty, missing
' or zero. Nothing here writes state; every getter recomputes its result from the lookups and user
' settings each time it is read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class NonWorkingTimeViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Contact"

    ''' <summary>
    ''' Decides whether the contact's account number is shown. A user-code rule under
    ''' "ContactID_AccountNo" is checked first; the view mode and the value only count when that
    ''' rule is Notspecified.
    ''' </summary>
    Public ReadOnly Property ContactID_AccountNo_Visible As Boolean
        Get
            ' The key is the property name minus its _Visible suffix, the same convention the
            ' label getters use with UserGetLabelDsc. The string is not tied to the property by
            ' the compiler, so renaming a property means updating this literal by hand.
            Select Case UserCodeCheckVisibility("ContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, read-only View mode is the only mode that can hide the
                    ' field; every other ViewModeEnum value falls to Case Else and shows it.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "", so a missing
                            ' contact lookup and a blank account number both hide the field in
                            ' View mode.
                            If Me.ContactID_AccountNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the check returns a value outside the three handled members; the
            ' field is then hidden.
            Return False
        End Get
    End Property

    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo As Integer
        Get
            ' Under the designer the getter returns the fixed sample 1 and never touches the
            ' lookup object.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.ContactID_ContactLK?.CustomerNo
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerNo_Label As String
        Get
            Dim retStr As String = ""
            ' UserGetLabelDsc fills retStr and returns True when a user-defined caption exists for
            ' "ContactID_CustomerNo". Otherwise the caption comes from XperiosLanguage under the
            ' key "CustomerNo", with "Customer No" passed as the English text.
            If Me.UserGetLabelDsc("ContactID_CustomerNo", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A customer number of 0 is treated as absent. For example, a contact
                            ' with CustomerNo 0 has this field hidden in View mode, but shown in
                            ' any other mode or when a user rule says Show.
                            If Me.ContactID_CustomerNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea As Nullable(Of Guid)
        Get
            ' The design-time sample is a Nullable that has a value, so while designing, the field
            ' counts as present and stays visible in View mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Yields Nothing when the contact lookup is missing or its SchoolArea has no
                ' value; the Nullable return type keeps that case apart from any real Guid.
                Return Me.ContactID_ContactLK?.SchoolArea
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArea_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("ContactID_SchoolArea", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Is Nothing on a Nullable(Of Guid) tests for the absence of a value,
                            ' so only an unset school area hides the field in View mode.
                            If Me.ContactID_SchoolArea Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Like the school area, this is Nothing either when ContactID_ContactLK is Nothing
                ' or when the record has no centre area; callers cannot tell the two apart from
                ' this property.
                Return Me.ContactID_ContactLK?.CentreArea
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArea_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("ContactID_CentreArea", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArea_Visible As Boolean
        Get
            ' Same three-step decision as the other visibility getters: an explicit Hide or Show
            ' first, then the view mode, then whether the value exists.
            Select Case UserCodeCheckVisibility("ContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ContactID_CentreArea Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reads through the null-conditional operator, so a contact that has not been
                ' loaded gives Nothing rather than an exception from a member access.
                Return Me.ContactID_ContactLK?.TeacherArea
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("ContactID_TeacherArea", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An unset teacher area hides the field only in View mode; in other
                            ' modes an empty area is still offered.
                            If Me.ContactID_TeacherArea Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            Else
                ' Returned exactly as stored; the MaxLength of 100 on the attribute is not
                ' enforced by this read-only getter.
                Return Me.ContactID_ContactLK?.SchoolName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("ContactID_SchoolName", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A blank name, a Nothing name and a missing contact all compare equal
                            ' to "" here, so each of them hides the school name in View mode.
                            If Me.ContactID_SchoolName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "LeaveType"

    ''' <summary>
    ''' The leave-type fields below read from LeaveType_LeaveTypeLK and follow the same value, label
    ''' and visibility pattern as the contact fields.
    ''' </summary>
    <VSEditor("tblLeaveType", "LeaveTypeDsc", MaxLength:=50)>
    Public ReadOnly Property LeaveType_LeaveTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveTypeDsc Value)"
            Else
                ' Yields Nothing when no leave-type lookup is present. The visibility getter then
                ' hides the description in View mode through its "" comparison.
                Return Me.LeaveType_LeaveTypeLK?.LeaveTypeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveType_LeaveTypeDsc_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("LeaveType_LeaveTypeDsc", retStr) = False Then
                ' Falls back to the language key "LeaveTypeDsc" with "Leave Type" as the English
                ' text; the user-caption key keeps the LeaveType_ prefix, so the two keys differ.
                Return XperiosLanguage.GetLanguageString("LeaveTypeDsc", "Leave Type")
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveType_LeaveTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveType_LeaveTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.LeaveType_LeaveTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblLeaveType", "ColourHex", MaxLength:=9)>
    Public ReadOnly Property LeaveType_ColourHex As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ColourHex Value)"
            Else
                ' The text is returned as stored, with no parsing or validation. The design-time
                ' sample is descriptive text rather than a colour, so anything that converts this
                ' value must cope with non-colour strings.
                Return Me.LeaveType_LeaveTypeLK?.ColourHex
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveType_ColourHex_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("LeaveType_ColourHex", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveType_ColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveType_ColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A blank or missing colour value hides the field in View mode, like
                            ' the other text fields.
                            If Me.LeaveType_ColourHex = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblLeaveType", "Icon", MaxLength:=20)>
    Public ReadOnly Property LeaveType_Icon As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Icon Value)"
            Else
                Return Me.LeaveType_LeaveTypeLK?.Icon
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveType_Icon_Label As String
        Get
            Dim retStr As String = ""
            ' The user-caption key "LeaveType_Icon" is looked up first; only when it returns False
            ' does the shared "Icon" language key supply the caption.
            If Me.UserGetLabelDsc("LeaveType_Icon", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("Icon", "Icon")
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveType_Icon_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveType_Icon")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.LeaveType_Icon = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblLeaveType", "TakeFromAllowance")>
    Public ReadOnly Property LeaveType_TakeFromAllowance As Boolean
        Get
            ' Under the designer the flag is always False. At run time it comes from the
            ' leave-type lookup's TakeFromAllowance.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Me.LeaveType_LeaveTypeLK?.TakeFromAllowance
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveType_TakeFromAllowance_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("LeaveType_TakeFromAllowance", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("TakeFromAllowance", "Take From Allowance")
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveType_TakeFromAllowance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveType_TakeFromAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Both branches return True, so with no user rule this flag is shown
                            ' in every mode, even in View mode when it is False. A Boolean has no
                            ' empty state for the getter to test.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblLeaveType", "NeedsApproval")>
    Public ReadOnly Property LeaveType_NeedsApproval As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Read through the null-conditional operator like the text fields, but the
                ' property's type is Boolean, not Boolean?.
                Return Me.LeaveType_LeaveTypeLK?.NeedsApproval
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveType_NeedsApproval_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("LeaveType_NeedsApproval", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("NeedsApproval", "Needs Approval")
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveType_NeedsApproval_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveType_NeedsApproval")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' As with TakeFromAllowance, the mode makes no difference here: only
                            ' an explicit user rule of Hide can remove this flag.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike its neighbours, LeaveType_Archive has only a caption and a visibility getter, both
    ''' keyed by the same "LeaveType_Archive" string.
    ''' </summary>
    Public ReadOnly Property LeaveType_Archive_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("LeaveType_Archive", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' With no user rule, the archive field is shown in every view mode.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "ServiceType"

    ''' <summary>
    ''' The service-type fields below read from ServiceType_ServiceTypeLK. The category field also
    ''' has a Formatted getter that turns its stored number into display text.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            Else
                Return Me.ServiceType_ServiceTypeLK?.ServiceTypeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("ServiceType_ServiceTypeDsc", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty or missing description hides the field in View mode; in any
                            ' other mode it stays visible, so it can still be seen while editing.
                            If Me.ServiceType_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeTitle As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeTitle Value)"
            Else
                ' Returns Nothing when the service-type lookup is missing, which the matching
                ' visibility getter treats the same as an empty title.
                Return Me.ServiceType_ServiceTypeLK?.ServiceTypeTitle
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeTitle_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("ServiceType_ServiceTypeTitle", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            Else
                Return retStr
            End If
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
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A blank title hides the field in View mode, independently of whether
                            ' the description or subtitle are set.
                            If Me.ServiceType_ServiceTypeTitle = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeSubTitle Value)"
            Else
                Return Me.ServiceType_ServiceTypeLK?.ServiceTypeSubTitle
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            Else
                Return retStr
            End If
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
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The subtitle uses the same blank check, so each service-type text
                            ' field is hidden or shown on its own.
                            If Me.ServiceType_ServiceTypeSubTitle = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            ' The design-time sample category is the number 1, so the Formatted getter under the
            ' designer resolves the enum entry whose key is 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.ServiceType_ServiceTypeLK?.ServiceTypeCategory
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim retStr As String = ""
            ' UserGetFormattedValue is asked first for a user-supplied display text. Only when it
            ' returns False is the text looked up from the enum list.
            If Me.UserGetFormattedValue("ServiceType_ServiceTypeCategory", retStr) = False Then
                ' GetEnumList is generic over ServiceTypeModel.ServiceTypeCategoryEnum and gives
                ' entries whose Key is the enum value and whose Value is the text returned below.
                Dim allEnums = Core.CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)
                ' Each entry's Key is cast to the enum and compared with the stored Byte category.
                ' For example, a stored category of 2 selects the entry keyed 2 and returns its
                ' text. The OrderBy on Value only matters if several entries share a key; the
                ' lowest-sorting text is then returned.
                Return allEnums.OrderBy(Function(x) x.Value).Where(Function(x) CType(x.Key, ServiceTypeModel.ServiceTypeCategoryEnum) = Me.ServiceType_ServiceTypeCategory).FirstOrDefault().Value
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("ServiceType_ServiceTypeCategory", retStr) = False Then
                ' The caption uses the language key "ServiceTypeCategory", while the Formatted
                ' getter supplies the value text; a user override for one does not affect the
                ' other.
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A category is a number with no empty state tested here, so with no
                            ' user rule it is shown in every mode.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeFullDsc Value)"
            Else
                ' This text can be far longer than the other service-type fields (MaxLength 10000
                ' on the attribute), but it is returned whole, with no trimming.
                Return Me.ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            Else
                Return retStr
            End If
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
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A blank or missing full description hides the field in View mode.
                            If Me.ServiceType_ServiceTypeFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The property type is a plain Guid, so there is no Nothing result for the
                ' visibility getter to test.
                Return Me.ServiceType_ServiceTypeLK?.LedgerCode
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("ServiceType_LedgerCode", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Else
                Return retStr
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Both branches return True, so with no user rule the ledger code
                            ' shows in every mode, with no emptiness check on the Guid.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns Nothing when the service-type lookup is missing or no department is set;
                ' Department_Visible relies on that to hide the field in View mode.
                Return Me.ServiceType_ServiceTypeLK?.Department
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("ServiceType_Department", retStr) = False Then
                Return XperiosLanguage.GetLanguageString("Department", "Department")
            Else
                Return retStr
            End If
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
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Is Nothing tests the Nullable for a missing value, so only an unset
                            ' department hides the field in View mode.
                            If Me.ServiceType_Department Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditionsURL Value)"
            Else
                ' The address is returned as stored text, with no checking of its form, and a
                ' missing lookup gives Nothing.
                Return Me.ServiceType_ServiceTypeLK?.TermsAndConditionsURL
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only a value and a caption are defined for this field, with no matching _Visible getter.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim retStr As String = ""
            If Me.UserGetLabelDsc("ServiceType_TermsAndConditionsURL", retStr) = False Then
                ' As with the other captions, a user-defined label under
                ' "ServiceType_TermsAndConditionsURL" wins over the language string keyed
                ' "TermsAndConditionsURL".
                Return XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            Else
                Return retStr
            End If
        End Get
    End Property

#End Region

End Class
