' Exposes read-only values from the member's group lookup (GroupID_GroupLK) and pupil lookup, so a
' view can bind to them without loading those records itself. Group fields come as a value
' property, usually with companion _Label and _Visible properties and sometimes a _Formatted one.
' Value properties return fixed values in design mode; otherwise they read the lookup through a
' null-conditional, so a missing lookup yields Nothing or a typed fallback. Label, formatted and
' visibility properties ask the user-code hooks first and compute a default only when a hook
' declines or reports Empty. The pupil lookup is loaded on a background task from its getter, and
' its setter writes back PupilID and the modified flag.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region " Declarations "

#End Region
#Region " Properties "

    ''' <summary>
    ''' UserGetLabelDsc is keyed by the full property name, and its text wins when it returns True.
    ''' Otherwise the text comes from EnsembleViewModel.GetTextString, keyed by the bare column name
    ''' with the English literal as the default. The full name keeps group and pupil overrides
    ''' apart. The bare key is shared by any field with the same column name. Every _Label property
    ''' below uses this two-step order.
    ''' </summary>
    Public ReadOnly Property GroupID_ActivityRate_Label As String
        Get
            ' Whatever lDsc holds after the hook reports True is returned as-is, so the initial
            ' empty string only shows if a hook returns True without supplying text.
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_ActivityRate", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
            End If
            Return lDsc
        End Get
    End Property

    ''' <summary>
    ''' The user-code hook decides first: Hidden gives False, Visible gives True, and only Empty
    ''' falls through to the default rule below. Any other enum value leaves the Select without a
    ''' Return, and a VB property getter then yields False, which hides the field.
    ''' </summary>
    Public ReadOnly Property GroupID_ActivityRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    ' In View mode an empty field is hidden. In any other mode it is shown
                    ' whatever its value.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Nothing covers both a missing group lookup and a null rate on a loaded
                        ' one.
                        Return Me.GroupID_ActivityRate IsNot Nothing
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs this read-only projection with the tblGroup table and its EnrolmentFee
    ''' column.
    ''' </summary>
    <VSEditor("tblGroup", "EnrolmentFee")>
    Public ReadOnly Property GroupID_EnrolmentFee As Decimal
        Get
            ' In design mode the lookup is never touched and the fee is 1.
            If Bootstrapper.isDesignMode Then Return 1
            ' With no group lookup, ?. produces a null Decimal? and If substitutes 0D, so callers
            ' cannot tell a missing group from a zero fee.
            Return If(GroupID_GroupLK?.EnrolmentFee, 0D)
        End Get
    End Property

    ''' <summary>
    ''' A non-empty override from UserGetFormattedValue is used verbatim. Otherwise the fee is
    ''' rendered with the "c" currency format of the current culture: under en-US, 12.5 becomes
    ''' "$12.50" and a missing group's 0 becomes "$0.00".
    ''' </summary>
    Public ReadOnly Property GroupID_EnrolmentFee_Formatted As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetFormattedValue("GroupID_EnrolmentFee", lDsc) Then
                lDsc = String.Format("{0:c}", Me.GroupID_EnrolmentFee)
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_EnrolmentFee_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_EnrolmentFee", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("EnrolmentFee", "Enrolment Fee")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_EnrolmentFee_Visible As Boolean
        Get
            ' Same hook-first rule as the other _Visible properties. The Empty branch is the only
            ' part that differs per field.
            Select Case Me.UserCodeCheckVisibility("GroupID_EnrolmentFee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode a zero fee is hidden. Because of the 0D fallback, this also
                        ' hides the field when no group lookup is loaded.
                        Return Me.GroupID_EnrolmentFee <> 0
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The type is nullable, so a missing lookup surfaces as Nothing rather than as a fallback
    ''' value.
    ''' </summary>
    <VSEditor("tblGroup", "VATCode")>
    Public ReadOnly Property GroupID_VATCode As Guid?
        Get
            ' In design mode this returns a fixed non-null Guid, so the View-mode Nothing test
            ' below always shows the field there.
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing both when GroupID_GroupLK is Nothing and when its VATCode is null.
            Return GroupID_GroupLK?.VATCode
        End Get
    End Property

    Public ReadOnly Property GroupID_VATCode_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_VATCode", lDsc) Then
                ' The fallback key and the default text are the same string here, so without a
                ' translation the label reads exactly "VATCode".
                lDsc = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Hidden in View mode only while no VAT code is available.
                        Return Me.GroupID_VATCode IsNot Nothing
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Boolean with no nullable form: a missing lookup reads as False, the same as a group with the
    ''' flag off.
    ''' </summary>
    <VSEditor("tblGroup", "GAEnabled")>
    Public ReadOnly Property GroupID_GAEnabled As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' If substitutes False when ?. yields a null Boolean? because GroupID_GroupLK is
            ' Nothing.
            Return If(GroupID_GroupLK?.GAEnabled, False)
        End Get
    End Property

    Public ReadOnly Property GroupID_GAEnabled_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_GAEnabled", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("GAEnabled", "GAEnabled")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_GAEnabled_Visible As Boolean
        Get
            ' A flag always has a value here, so the Empty branch below has nothing to test.
            Select Case Me.UserCodeCheckVisibility("GroupID_GAEnabled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    ' Both branches return True, so under Empty the field shows in every mode.
                    ' Unlike EnrolmentFee, no zero or false test hides it.
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Nullable like VATCode: Nothing when there is no lookup or the teacher is unset.
    ''' </summary>
    <VSEditor("tblGroup", "TeacherID")>
    Public ReadOnly Property GroupID_TeacherID As Guid?
        Get
            ' Same design-mode behaviour as the other Guid? properties, so this field is visible
            ' in the designer.
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return GroupID_GroupLK?.TeacherID
        End Get
    End Property

    Public ReadOnly Property GroupID_TeacherID_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_TeacherID", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("TeacherID", "Teacher ID")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_TeacherID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode, shown only when a teacher id is present.
                        Return Me.GroupID_TeacherID IsNot Nothing
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read straight from the lookup, with no fallback.
    ''' </summary>
    <VSEditor("tblGroup", "Department")>
    Public ReadOnly Property GroupID_Department As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return GroupID_GroupLK?.Department
        End Get
    End Property

    Public ReadOnly Property GroupID_Department_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_Department", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("Department", "Department")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_Department_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Hidden in View mode when there is no department, including when the
                        ' lookup is missing.
                        Return Me.GroupID_Department IsNot Nothing
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the lookup. Nothing means no lookup or no ledger code.
    ''' </summary>
    <VSEditor("tblGroup", "LedgerCode")>
    Public ReadOnly Property GroupID_LedgerCode As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return GroupID_GroupLK?.LedgerCode
        End Get
    End Property

    Public ReadOnly Property GroupID_LedgerCode_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_LedgerCode", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_LedgerCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' View-mode visibility follows presence of the ledger code, like the other
                        ' Guid? fields.
                        Return Me.GroupID_LedgerCode IsNot Nothing
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid, unlike VATCode or TeacherID, so callers never receive Nothing.
    ''' </summary>
    <VSEditor("tblGroup", "CentreID")>
    Public ReadOnly Property GroupID_CentreID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            ' A missing lookup yields Guid.Empty through If, so code testing for no centre must
            ' compare against Guid.Empty, not Nothing.
            Return If(GroupID_GroupLK?.CentreID, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property GroupID_CentreID_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_CentreID", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("CentreID", "Centre ID")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_CentreID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    ' Both branches return True, so under Empty the centre id shows even when it
                    ' is the Guid.Empty fallback.
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Non-nullable, with the same Guid.Empty fallback as CentreID.
    ''' </summary>
    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property GroupID_ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            ' If turns the null from ?. into Guid.Empty when GroupID_GroupLK is Nothing.
            Return If(GroupID_GroupLK?.ServiceType, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property GroupID_ServiceType_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_ServiceType", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A small numeric code. Its meaning is decoded only by GroupID_StartDateOption_Formatted
    ''' below.
    ''' </summary>
    <VSEditor("tblGroup", "StartDateOption")>
    Public ReadOnly Property GroupID_StartDateOption As Byte
        Get
            ' The design-mode value 1 formats as "Start anytime".
            If Bootstrapper.isDesignMode Then Return 1
            ' CByte keeps both If operands Byte, so the result fits the Byte return type without a
            ' narrowing conversion. A missing lookup gives 0.
            Return If(GroupID_GroupLK?.StartDateOption, CByte(0))
        End Get
    End Property

    ''' <summary>
    ''' A UserGetFormattedValue override returning True replaces the built-in code-to-text mapping
    ''' entirely.
    ''' </summary>
    Public ReadOnly Property GroupID_StartDateOption_Formatted As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetFormattedValue("GroupID_StartDateOption", lDsc) Then
                ' 1 gives "Start anytime" and 2 gives "Start of Term". 0, which includes a missing
                ' lookup, and any other byte fall to Case Else and give empty text. These literals
                ' are returned untranslated, unlike the labels.
                Select Case Me.GroupID_StartDateOption
                    Case 1
                        lDsc = "Start anytime"
                    Case 2
                        lDsc = "Start of Term"
                    Case Else
                        lDsc = ""
                End Select
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_StartDateOption_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_StartDateOption", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("StartDateOption", "Start Date Option")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_StartDateOption_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    ' Both branches are True, so a 0 option still shows under Empty, with blank
                    ' formatted text.
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Byte with a 0 fallback when no lookup exists. In design mode it returns 1.
    ''' </summary>
    <VSEditor("tblGroup", "AgeFrom")>
    Public ReadOnly Property GroupID_AgeFrom As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' CByte(0) keeps the If result Byte, as in GroupID_StartDateOption.
            Return If(GroupID_GroupLK?.AgeFrom, CByte(0))
        End Get
    End Property

    Public ReadOnly Property GroupID_AgeFrom_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_AgeFrom", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("AgeFrom", "Age From")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_AgeFrom_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Read independently of AgeFrom. No ordering between the two is checked here.
    ''' </summary>
    <VSEditor("tblGroup", "AgeTo")>
    Public ReadOnly Property GroupID_AgeTo As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' A missing lookup gives 0, the same as AgeFrom, so both read 0 together when the
            ' group is not loaded.
            Return If(GroupID_GroupLK?.AgeTo, CByte(0))
        End Get
    End Property

    Public ReadOnly Property GroupID_AgeTo_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_AgeTo", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("AgeTo", "Age To")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_AgeTo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A missing lookup reads as False through the If fallback.
    ''' </summary>
    <VSEditor("tblGroup", "IncludeInCatalog")>
    Public ReadOnly Property GroupID_IncludeInCatalog As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(GroupID_GroupLK?.IncludeInCatalog, False)
        End Get
    End Property

    Public ReadOnly Property GroupID_IncludeInCatalog_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_IncludeInCatalog", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("IncludeInCatalog", "Include In Catalog")
            End If
            Return lDsc
        End Get
    End Property

    ''' <summary>
    ''' Under Empty the flag is always shown, in View mode as well as in edit.
    ''' </summary>
    Public ReadOnly Property GroupID_IncludeInCatalog_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_IncludeInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid. Nothing means no lookup or no section.
    ''' </summary>
    <VSEditor("tblGroup", "ActivitySection")>
    Public ReadOnly Property GroupID_ActivitySection As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return GroupID_GroupLK?.ActivitySection
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivitySection_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_ActivitySection", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivitySection_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Hidden in View mode when no section is set.
                        Return Me.GroupID_ActivitySection IsNot Nothing
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read straight from the lookup, with no fallback.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityLevel")>
    Public ReadOnly Property GroupID_ActivityLevel As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return GroupID_GroupLK?.ActivityLevel
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivityLevel_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_ActivityLevel", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivityLevel_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Hidden in View mode when no level is set.
                        Return Me.GroupID_ActivityLevel IsNot Nothing
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A one-character code; the attribute carries MaxLength:=1 for tblGroup.InstallmentOption.
    ''' </summary>
    <VSEditor("tblGroup", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property GroupID_InstallmentOption As String
        Get
            ' The design-mode value "F" formats as "Payment in Full".
            If Bootstrapper.isDesignMode Then Return "F"
            ' A reference type with no fallback: a missing lookup gives Nothing, which the
            ' formatted and visibility properties below both handle.
            Return GroupID_GroupLK?.InstallmentOption
        End Get
    End Property

    ''' <summary>
    ''' Hook output wins. Otherwise a Nothing code gives empty text, and a present code is mapped
    ''' through the Select below.
    ''' </summary>
    Public ReadOnly Property GroupID_InstallmentOption_Formatted As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetFormattedValue("GroupID_InstallmentOption", lDsc) Then
                If Me.GroupID_InstallmentOption Is Nothing Then
                    lDsc = ""

                Else
                    ' "F", "M" and "T" map to the three payment descriptions. Any other code, such
                    ' as "X" or "", gives empty text. The descriptions are untranslated literals.
                    Select Case Me.GroupID_InstallmentOption
                        Case "F"
                            lDsc = "Payment in Full"
                        Case "M"
                            lDsc = "Payment over 10 Months"
                        Case "T"
                            lDsc = "Payment per Term"
                        Case Else
                            lDsc = ""
                    End Select
                End If
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_InstallmentOption_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_InstallmentOption", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("InstallmentOption", "Installment Option")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_InstallmentOption_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' VB string <> treats Nothing as equal to "". So a missing lookup and an
                        ' empty code both return False and hide the field in View mode.
                        Return Me.GroupID_InstallmentOption <> ""
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A missing lookup reads as False through the If fallback.
    ''' </summary>
    <VSEditor("tblGroup", "ImageExists")>
    Public ReadOnly Property GroupID_ImageExists As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(GroupID_GroupLK?.ImageExists, False)
        End Get
    End Property

    Public ReadOnly Property GroupID_ImageExists_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_ImageExists", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("ImageExists", "Image Exists")
            End If
            Return lDsc
        End Get
    End Property

    ''' <summary>
    ''' Always shown under Empty, whatever the flag's value or the view mode.
    ''' </summary>
    Public ReadOnly Property GroupID_ImageExists_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same Boolean pattern: the lookup's UsePart, or False when there is no lookup.
    ''' </summary>
    <VSEditor("tblGroup", "UsePart")>
    Public ReadOnly Property GroupID_UsePart As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(GroupID_GroupLK?.UsePart, False)
        End Get
    End Property

    Public ReadOnly Property GroupID_UsePart_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_UsePart", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("UsePart", "Use Part")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_UsePart_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_UsePart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The lookup's UseMemberNo, or False when GroupID_GroupLK is Nothing.
    ''' </summary>
    <VSEditor("tblGroup", "UseMemberNo")>
    Public ReadOnly Property GroupID_UseMemberNo As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(GroupID_GroupLK?.UseMemberNo, False)
        End Get
    End Property

    Public ReadOnly Property GroupID_UseMemberNo_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_UseMemberNo", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("UseMemberNo", "Use Member No")
            End If
            Return lDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_UseMemberNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_UseMemberNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A missing lookup reads as not archived (False), the same as a loaded group with Archive off.
    ''' </summary>
    <VSEditor("tblGroup", "Archive")>
    Public ReadOnly Property GroupID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(GroupID_GroupLK?.Archive, False)
        End Get
    End Property

    Public ReadOnly Property GroupID_Archive_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("GroupID_Archive", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lDsc
        End Get
    End Property

    ''' <summary>
    ''' Archived and non-archived groups alike are shown under Empty, in every view mode.
    ''' </summary>
    Public ReadOnly Property GroupID_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Empty
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Caches the pupil lookup in m_PupilID_PupilLK. The getter starts a background load when the
    ''' cache does not match PupilID, and the setter pushes a chosen pupil's ID back into PupilID.
    ''' </summary>
    Public Property PupilID_PupilLK As LKPupilViewModel
        Get
            ' PupilID is compared with Nothing, its type's default, so an unset pupil never
            ' triggers a load and the getter returns whatever is cached.
            If Me.PupilID <> Nothing Then
                ' A reload is needed when nothing is cached or the cached lookup belongs to
                ' another pupil, for example after PupilID was assigned directly.
                If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID Then
                    ' Task.Run is not awaited, so the getter does not block. Reads made before
                    ' EnsurePupilID_PupilLKLoaded finishes see the old field and pass this check
                    ' again.
                    Task.Run(Function() Me.EnsurePupilID_PupilLKLoaded())
                End If
            End If
            ' May be Nothing or a previous pupil's lookup while a load is still running.
            Return m_PupilID_PupilLK
        End Get
        Set(value As LKPupilViewModel)
            ' Stored first, so the cache always reflects the last assignment. Assigning Nothing
            ' clears the cache but leaves PupilID untouched.
            m_PupilID_PupilLK = value
            ' Only a non-null lookup with a different ID changes PupilID. Re-assigning the same
            ' pupil does not mark anything modified.
            If m_PupilID_PupilLK IsNot Nothing AndAlso Me.PupilID <> m_PupilID_PupilLK.ID Then
                Me.PupilID = m_PupilID_PupilLK.ID
                ' An attached member flags its ParentCollection as modified. A detached one flags
                ' itself.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads the display name through PupilID_PupilLK. The first read can start the background load
    ''' and returns Nothing until the lookup arrives.
    ''' </summary>
    Public ReadOnly Property PupilID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Nothing when no pupil is set or the lookup has not loaded yet.
            Return Me.PupilID_PupilLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs this projection with tblPupil.PupilNo.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' A missing pupil lookup gives 0. Reading this can also start the background load
            ' through PupilID_PupilLK.
            Return If(Me.PupilID_PupilLK?.PupilNo, 0)
        End Get
    End Property

    ''' <summary>
    ''' Same label pattern as the group fields, with user-code key "PupilID_PupilNo" and fallback
    ''' key "PupilNo".
    ''' </summary>
    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            Dim lDsc = ""
            If Not Me.UserGetLabelDsc("PupilID_PupilNo", lDsc) Then
                lDsc = EnsembleViewModel.GetTextString("PupilNo", "Pupil No")
            End If
            Return lDsc
        End Get
    End Property

#End Region
End Class
