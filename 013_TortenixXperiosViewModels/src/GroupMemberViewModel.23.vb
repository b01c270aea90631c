' Compiled only when the PocketPC symbol is not defined, this part of the group member view model
' exposes read-only display properties for columns of two linked invoice lines, reached through
' the Term4 and Term5 invoice-line lookup view models. Each column gets up to four members: a
' value getter that reads the lookup (or a placeholder in design mode), a visibility flag, a label
' and, for SourceType, a formatted text. Visibility, labels and formatting each ask a user-code
' hook first, keyed by the prefixed field name, and fall back to built-in rules only when the hook
' does not decide. No state is stored here, so every getter recomputes its result from the lookup
' and the current ViewMode on each read.
#If Not PocketPC Then

Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel

#Region "Source: tblDLInvoiceLine via LK Term4InvoiceLineID_DLInvoiceLineLK"

#Region "Field: Narrative"

    ''' <summary>
    ''' The user-code hook decides first: Hide gives False and Show gives True. Only Notspecified
    ''' reaches the default rule, where browse mode hides an empty narrative and every other mode
    ''' shows it. Any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Narrative_Visible As Boolean
        Get

            ' The key is the property name without its _Visible suffix, and the label getter below
            ' passes the same key to its own hook, so user code can address both members of this
            ' field with one name.
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_Narrative")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Browse Then
                        ' VB's = on strings treats Nothing as equal to "", so a narrative that is
                        ' Nothing is hidden here as well as an empty one. Example: with no linked
                        ' Term4 invoice line the value getter returns Nothing, and in browse mode
                        ' this returns False.
                        If Me.Term4InvoiceLineID_Narrative = "" Then Return False
                        Return True
                    End If
                    Return True
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The attribute carries the source table, the column name and a MaxLength of 1000 for whatever
    ''' reads VSEditor metadata. The property itself has no setter and enforces no length.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term4InvoiceLineID_Narrative As String
        Get

            ' In design mode a fixed placeholder text is returned without touching the lookup.
            ' Because it is non-empty, the browse-mode check in the visibility getter shows the
            ' field in a designer.
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"

            ' The lookup property is evaluated once into a local, so the null test and the member
            ' read below act on the same object.
            Dim lklookupTerm4 As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            ' A missing linked invoice line yields Nothing rather than an exception, and callers
            ' of this getter must accept Nothing.
            If lklookupTerm4 Is Nothing Then Return Nothing
            Return lklookupTerm4.Narrative

        End Get
    End Property

    ''' <summary>
    ''' Label text comes from the user-code hook when it returns True. Otherwise it comes from the
    ''' language lookup with a fixed key and display text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Narrative_Label As String
        Get

            Dim ret As String = ""
            ' ret starts as "" and the hook fills it through its ByRef argument. It is returned
            ' only when the hook reports True, so a hook that declines leaves the built-in label
            ' in force even if it wrote to ret.
            If Me.UserGetLabelDsc("Term4InvoiceLineID_Narrative", ret) = True Then
                Return ret
            End If

            ' The language key is the bare column name, not the Term4-prefixed property name.
            ' Every label in this part follows that pattern.
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")

        End Get
    End Property

#End Region

#Region "Field: LedgerCode"

    ''' <summary>
    ''' Under Notspecified every branch, including any view mode not listed, returns True. Without a
    ''' user-code override the ledger code is therefore shown in all modes, and only Hide or an
    ''' unhandled enum value hides it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_LedgerCode_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_LedgerCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case eViewMode.Browse
                            Return True
                        Case eViewMode.Edit
                            Return True
                        Case eViewMode.Add
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The attribute names the table and column and, unlike the text fields, gives no MaxLength.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term4InvoiceLineID_LedgerCode As Guid
        Get

            ' The design-mode value is a fixed GUID parsed from a literal, so the designer never
            ' reads the lookup.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim lklookupTerm4 As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            ' In a property typed as Guid, Return Nothing gives the type's default value, not
            ' null. A missing lookup is therefore indistinguishable here from a line whose
            ' LedgerCode holds that same default.
            If lklookupTerm4 Is Nothing Then Return Nothing
            Return lklookupTerm4.LedgerCode

        End Get
    End Property

    ''' <summary>
    ''' This label getter follows the same hook-then-language order as the narrative label.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_LedgerCode_Label As String
        Get

            Dim ret As String = ""
            If Me.UserGetLabelDsc("Term4InvoiceLineID_LedgerCode", ret) = True Then
                Return ret
            End If

            ' The key is "LedgerCode" and the display text adds a space between the words.
            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")

        End Get
    End Property

#End Region

#Region "Field: ServiceType"

    ''' <summary>
    ''' ServiceType uses the same always-visible default as LedgerCode. Only a Hide from user code,
    ''' or an unhandled enum value, hides it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_ServiceType_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_ServiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case eViewMode.Browse
                            Return True
                        Case eViewMode.Edit
                            Return True
                        Case eViewMode.Add
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The attribute names the table and column for ServiceType.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term4InvoiceLineID_ServiceType As Guid
        Get

            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim lklookupTerm4 As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            ' As with LedgerCode, a missing lookup yields the default Guid and not null.
            If lklookupTerm4 Is Nothing Then Return Nothing
            Return lklookupTerm4.ServiceType

        End Get
    End Property

    ''' <summary>
    ''' This label getter uses the hook first, then the language key "ServiceType".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_ServiceType_Label As String
        Get

            Dim ret As String = ""
            If Me.UserGetLabelDsc("Term4InvoiceLineID_ServiceType", ret) = True Then
                Return ret
            End If

            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")

        End Get
    End Property

#End Region

#Region "Field: SourceType"

    ''' <summary>
    ''' SourceType has no emptiness test. Under Notspecified it is visible in every view mode, even
    ''' when the code maps to no name.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case eViewMode.Browse
                            Return True
                        Case eViewMode.Edit
                            Return True
                        Case eViewMode.Add
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The value is a raw byte code. Its display text comes from the _Formatted getter below.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term4InvoiceLineID_SourceType As Byte
        Get

            ' Design mode returns code 0, which the formatted getter shows as "Manual".
            If Bootstrapper.IsDesignMode Then Return 0

            Dim lklookupTerm4 As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            ' Return Nothing in a Byte property gives 0. Example: with no linked Term4 line the
            ' code is 0, and SourceType_Formatted returns "Manual", the same as for a real manual
            ' line.
            If lklookupTerm4 Is Nothing Then Return Nothing
            Return lklookupTerm4.SourceType

        End Get
    End Property

    ''' <summary>
    ''' Formatting asks the user-code hook first through a ByRef result. Only when the hook returns
    ''' False does the built-in code-to-name table below apply. Those names are fixed English text
    ''' and, unlike the labels, are not passed through the language lookup.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Formatted As String
        Get

            Dim ret As String = ""
            If Me.UserGetFormattedValue("Term4InvoiceLineID_SourceType", ret) = True Then
                Return ret
            End If

            ' Select Case matches by numeric value, so the order of the cases, such as 2 after 19,
            ' does not affect the result. Codes 7 to 10, 14 and anything from 22 up have no case.
            ' Example: 16 gives "Group Membership Extra" and 14 gives "".
            Select Case Me.Term4InvoiceLineID_SourceType
                Case 0
                    Return "Manual"
                Case 1
                    Return "Tuition Charge"
                Case 11
                    Return "Audition"
                Case 12
                    Return "Event Charge"
                Case 13
                    Return "Study Charge"
                Case 15
                    Return "Exam Session Charge"
                Case 16
                    Return "Group Membership Extra"
                Case 17
                    Return "Event Extra"
                Case 18
                    Return "Exam Session Accompanist"
                Case 19
                    Return "Delivery Charge"
                Case 2
                    Return "Group Membership"
                Case 20
                    Return "Exam Certificate Cost"
                Case 21
                    Return "Resource Purchase"
                Case 3
                    Return "Hire Charge"
                Case 4
                    Return "School Contract"
                Case 5
                    Return "Tuition Subsidy"
                Case 6
                    Return "Hire Subsidy"
                ' An unmapped code yields an empty string rather than the number. An unknown code
                ' therefore shows as blank text.
                Case Else
                    Return ""
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The label for SourceType follows the same hook-then-language order, with the key
    ''' "SourceType".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Label As String
        Get

            Dim ret As String = ""
            If Me.UserGetLabelDsc("Term4InvoiceLineID_SourceType", ret) = True Then
                Return ret
            End If

            Return XperiosLanguage.GetLanguageString("SourceType", "Source Type")

        End Get
    End Property

#End Region

#Region "Field: SourceType Enum option visibility"

    ''' <summary>
    ''' Each SourceType option has its own flag, keyed by the field key plus the option name in
    ''' words without spaces. Unlike the field flags, Notspecified shows the option in every view
    ''' mode. Manual corresponds to code 0 in the formatted getter, but the link between a flag and
    ''' a code exists only through the names.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get

            ' To hide only this option, user code returns Hide for this exact key. The field-level
            ' key does not affect option flags.
            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_Manual")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This flag covers the option the formatted getter names for code 1, with the same hook-only
    ''' rule.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_TuitionCharge")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Audition, code 11 in the mapping, follows the same rule: visible unless user code hides it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_Audition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' EventCharge corresponds to code 12. It is visible unless the hook returns Hide or an
    ''' unhandled value.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_EventCharge")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' StudyCharge corresponds to code 13.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_StudyCharge")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' ExamSessionCharge corresponds to code 15. Code 14 has neither a name nor an option flag.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_ExamSessionCharge")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' GroupMembershipExtra corresponds to code 16.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_GroupMembershipExtra")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' EventExtra corresponds to code 17.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_EventExtra")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' ExamSessionAccompanist corresponds to code 18.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' DeliveryCharge corresponds to code 19.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_DeliveryCharge")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' GroupMembership corresponds to code 2.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_GroupMembership")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' ExamCertificateCost corresponds to code 20.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_ExamCertificateCost")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' ResourcePurchase corresponds to code 21, the highest code the formatted getter names.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_ResourcePurchase")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' HireCharge corresponds to code 3.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_HireCharge")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' SchoolContract corresponds to code 4.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_SchoolContract")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' TuitionSubsidy corresponds to code 5.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_TuitionSubsidy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' HireSubsidy corresponds to code 6. No option flag covers codes 7 to 10.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_HireSubsidy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "Field: SourceID"

    ''' <summary>
    ''' For this nullable GUID, browse mode hides the field when it has no value, and edit and add
    ''' modes always show it. A missing lookup also makes the value Nothing, so the field is hidden
    ''' in browse in that case.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceID_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_SourceID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Browse Then
                        ' Is Nothing on a Guid? tests for the absence of a value. It does not
                        ' compare against any particular GUID, so any stored GUID counts as
                        ' present.
                        If Me.Term4InvoiceLineID_SourceID Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term4InvoiceLineID_SourceID As Guid?
        Get

            ' The design-mode placeholder has a value, so the field shows as visible in a
            ' designer's browse mode.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim lklookupTerm4 As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            ' Because the property is Guid?, Nothing here is a real null, unlike the non-nullable
            ' Guid getters. A missing lookup and a stored null therefore look the same to callers.
            If lklookupTerm4 Is Nothing Then Return Nothing
            Return lklookupTerm4.SourceID

        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceID_Label As String
        Get

            Dim ret As String = ""
            If Me.UserGetLabelDsc("Term4InvoiceLineID_SourceID", ret) = True Then
                Return ret
            End If

            Return XperiosLanguage.GetLanguageString("SourceID", "Source ID")

        End Get
    End Property

#End Region

#Region "Field: ActivityRate"

    ''' <summary>
    ''' ActivityRate uses the same rule as SourceID: hidden in browse only when the nullable value
    ''' is empty.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_ActivityRate_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_ActivityRate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Browse Then
                        If Me.Term4InvoiceLineID_ActivityRate Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term4InvoiceLineID_ActivityRate As Guid?
        Get

            ' The design-mode placeholder has a value, so the browse check in the visibility
            ' getter shows the field.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim lklookupTerm4 As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            ' A missing Term4 lookup returns a null Guid?, which hides the field in browse mode.
            If lklookupTerm4 Is Nothing Then Return Nothing
            Return lklookupTerm4.ActivityRate

        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_ActivityRate_Label As String
        Get

            Dim ret As String = ""
            If Me.UserGetLabelDsc("Term4InvoiceLineID_ActivityRate", ret) = True Then
                Return ret
            End If

            Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")

        End Get
    End Property

#End Region

#Region "Field: PupilID"

    ''' <summary>
    ''' PupilID follows the nullable-GUID rule: in browse it is hidden when no value is present,
    ''' whether the line stores none or the lookup is missing.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_PupilID_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_PupilID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Browse Then
                        If Me.Term4InvoiceLineID_PupilID Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term4InvoiceLineID_PupilID As Guid?
        Get

            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim lklookupTerm4 As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            ' With no linked line the result is null, so the visibility getter hides the field in
            ' browse.
            If lklookupTerm4 Is Nothing Then Return Nothing
            Return lklookupTerm4.PupilID

        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PupilID_Label As String
        Get

            Dim ret As String = ""
            If Me.UserGetLabelDsc("Term4InvoiceLineID_PupilID", ret) = True Then
                Return ret
            End If

            Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")

        End Get
    End Property

#End Region

#Region "Field: Reference"

    ''' <summary>
    ''' For Reference, Nothing and "" both count as empty under VB string equality, so either one
    ''' hides the field in browse mode.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Reference_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_Reference")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Browse Then
                        If Me.Term4InvoiceLineID_Reference = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 100 is attribute metadata only. Nothing in this getter truncates or checks
    ''' the length.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term4InvoiceLineID_Reference As String
        Get

            ' The non-empty placeholder keeps the field visible in design-time browse mode.
            If Bootstrapper.IsDesignMode Then Return "(Reference Value)"

            Dim lklookupTerm4 As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lklookupTerm4 Is Nothing Then Return Nothing
            Return lklookupTerm4.Reference

        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Reference_Label As String
        Get

            Dim ret As String = ""
            If Me.UserGetLabelDsc("Term4InvoiceLineID_Reference", ret) = True Then
                Return ret
            End If

            Return XperiosLanguage.GetLanguageString("Reference", "Reference")

        End Get
    End Property

#End Region

#Region "Field: CalculationDsc"

    ''' <summary>
    ''' CalculationDsc uses the same empty-string rule as Narrative and Reference in browse mode.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_CalculationDsc_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_CalculationDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Browse Then
                        If Me.Term4InvoiceLineID_CalculationDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' At 10000, this is the largest MaxLength among the text fields here.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term4InvoiceLineID_CalculationDsc As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(CalculationDsc Value)"

            Dim lklookupTerm4 As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lklookupTerm4 Is Nothing Then Return Nothing
            ' A missing lookup returns Nothing, which the visibility getter treats as empty.
            Return lklookupTerm4.CalculationDsc

        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_CalculationDsc_Label As String
        Get

            Dim ret As String = ""
            If Me.UserGetLabelDsc("Term4InvoiceLineID_CalculationDsc", ret) = True Then
                Return ret
            End If

            ' The display text "Calculation" differs from the key "CalculationDsc". A translation
            ' entry must use the key, not the visible text.
            Return XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")

        End Get
    End Property

#End Region

#End Region

#Region "Source: tblDLInvoiceLine via LK Term5InvoiceLineID_DLInvoiceLineLK"

#Region "Field: TransID"

    ''' <summary>
    ''' From here the values come from the separate Term5 invoice-line lookup, using the same
    ''' per-field patterns. TransID is visible in every mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_TransID_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_TransID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case eViewMode.Browse
                            Return True
                        Case eViewMode.Edit
                            Return True
                        Case eViewMode.Add
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term5InvoiceLineID_TransID As Guid
        Get

            ' The design-mode value is a fixed GUID literal, as with the other non-nullable GUID
            ' fields.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The Term5 lookup is read once into a local, so the null check and the member read
            ' use one object.
            Dim lklookupTerm5 As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            ' A missing Term5 lookup yields the default Guid value, not null.
            If lklookupTerm5 Is Nothing Then Return Nothing
            Return lklookupTerm5.TransID

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_TransID_Label As String
        Get

            Dim ret As String = ""
            If Me.UserGetLabelDsc("Term5InvoiceLineID_TransID", ret) = True Then
                Return ret
            End If

            ' The key is "TransID" and the display text is "Trans ID".
            Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")

        End Get
    End Property

#End Region

#Region "Field: TransLineNo"

    ''' <summary>
    ''' In browse mode a line number of 0 hides the field. Edit and add modes always show it.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_TransLineNo_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_TransLineNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Browse Then
                        ' A missing Term5 lookup makes Return Nothing give Integer 0, so in browse
                        ' the field is hidden in that case as well as when the stored number is 0.
                        If Me.Term5InvoiceLineID_TransLineNo = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term5InvoiceLineID_TransLineNo As Integer
        Get

            ' Design mode returns 1 rather than 0, so the field passes the browse-mode zero check
            ' and shows in a designer.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim lklookupTerm5 As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If lklookupTerm5 Is Nothing Then Return Nothing
            Return lklookupTerm5.TransLineNo

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_TransLineNo_Label As String
        Get

            Dim ret As String = ""
            If Me.UserGetLabelDsc("Term5InvoiceLineID_TransLineNo", ret) = True Then
                Return ret
            End If

            ' The key "TransLineNo" maps to the display text "Trans Line No".
            Return XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")

        End Get
    End Property

#End Region

#Region "Field: VATCode"

    ''' <summary>
    ''' VATCode uses the always-visible default under Notspecified, like TransID and LedgerCode.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_VATCode_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_VATCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case eViewMode.Browse
                            Return True
                        Case eViewMode.Edit
                            Return True
                        Case eViewMode.Add
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term5InvoiceLineID_VATCode As Guid
        Get

            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim lklookupTerm5 As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            ' A missing Term5 lookup yields the default Guid rather than null.
            If lklookupTerm5 Is Nothing Then Return Nothing
            Return lklookupTerm5.VATCode

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATCode_Label As String
        Get

            Dim ret As String = ""
            If Me.UserGetLabelDsc("Term5InvoiceLineID_VATCode", ret) = True Then
                Return ret
            End If

            ' Unlike the other labels, the display text here has no space and repeats the key
            ' exactly.
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")

        End Get
    End Property

#End Region

#Region "Field: VATValue"

    ''' <summary>
    ''' The hook key and the value read here both use the Term4 prefix. A user-code override for
    ''' this flag must therefore use "Term4InvoiceLineID_VATValue".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_VATValue_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Term4InvoiceLineID_VATValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Browse Then
                        ' In browse mode a VAT value that compares equal to 0 hides the field, and
                        ' edit and add modes show it regardless of value.
                        If Me.Term4InvoiceLineID_VATValue = 0 Then Return False
                        Return True
                    End If
                    ' Every non-browse view mode shows the field, with no check on the value.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#End Region

End Class

#End If
