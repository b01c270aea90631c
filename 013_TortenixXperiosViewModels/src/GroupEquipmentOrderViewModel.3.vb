' Exposes read-only, display-ready fields from two related lookup records to the view: one
' group-equipment record (GroupEquipment_GroupEquipmentLK) and one group-member record
' (GroupMemberID_GroupMemberLK). Most fields come as a family of properties: the raw value, a
' Label, a Visible flag, and sometimes a Formatted string. Label, Visible and Formatted each ask a
' user hook first (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and fall back
' to built-in rules only when the hook gives no answer. Nothing is cached, so each getter re-reads
' the lookup records, and Visible and Formatted getters call their value getter. In design mode
' every value getter returns a fixed placeholder instead of touching the lookups.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupEquipmentOrderViewModel


    ''' <summary>
    ''' Visibility is decided in three steps: the user hook's Hide or Show wins outright; on
    ''' Notspecified the current ViewMode decides; any other enum value hides the field. In View
    ''' mode this field is also hidden when the description is empty.
    ''' </summary>
    Public ReadOnly Property GroupEquipment_GroupEquipmentDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupEquipment_GroupEquipmentDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "", so a missing
                            ' lookup record or a Nothing description hides the field just as an
                            ' empty one does, while any non-empty text shows it.
                            Return If(Me.GroupEquipment_GroupEquipmentDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
                ' Reached only for a CheckVisibilityEnum value other than Hide, Show and
                ' Notspecified; such values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' VSEditor names the source table and column for the editor. In design mode a fixed Guid
    ''' parsed from a literal is returned so designers never need a loaded record; otherwise GroupID
    ''' is read from the equipment lookup through a null-conditional access.
    ''' </summary>
    <VSEditor("tblGroupEquipment", "GroupID")>
    Public ReadOnly Property GroupEquipment_GroupID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupEquipment_GroupEquipmentLK?.GroupID
        End Get
    End Property


    ''' <summary>
    ''' The hook is asked with the prefixed key "GroupEquipment_GroupID", but the language fallback
    ''' uses the bare resource key "GroupID" with the default "Group ID", so this label shares its
    ''' resource with GroupMemberID_GroupID_Label.
    ''' </summary>
    Public ReadOnly Property GroupEquipment_GroupID_Label As String
        Get
            Dim labelValue As String = ""
            ' When UserGetLabelDsc reports True, whatever it left in labelValue is returned
            ' unchanged, even an empty string; only a False result triggers the language lookup.
            If Not Me.UserGetLabelDsc("GroupEquipment_GroupID", labelValue) Then labelValue = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike the description, the ID is not tested for content: every ViewMode branch returns
    ''' True, so only a Hide from the hook, or an unlisted enum value, hides it.
    ''' </summary>
    Public ReadOnly Property GroupEquipment_GroupID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupEquipment_GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' All three branches return True; they are kept separate so that one mode's
                    ' rule can be changed without touching the others.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Boolean column; the design-mode placeholder is False.
    ''' </summary>
    <VSEditor("tblGroupEquipment", "SizeRequired")>
    Public ReadOnly Property GroupEquipment_SizeRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The null-conditional read yields Nothing rather than an exception at the member
            ' access when no equipment lookup record is loaded.
            Return GroupEquipment_GroupEquipmentLK?.SizeRequired
        End Get
    End Property


    ''' <summary>
    ''' Falls back to resource key "SizeRequired" with default "Size Required" when the hook
    ''' supplies no label.
    ''' </summary>
    Public ReadOnly Property GroupEquipment_SizeRequired_Label As String
        Get
            Dim labelValue As String = ""
            If Not Me.UserGetLabelDsc("GroupEquipment_SizeRequired", labelValue) Then labelValue = XperiosLanguage.GetLanguageString("SizeRequired", "Size Required")
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' A False flag is still shown in View mode; only the cost and the text, Guid? and Date? fields
    ''' here are hidden for lacking a value.
    ''' </summary>
    Public ReadOnly Property GroupEquipment_SizeRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupEquipment_SizeRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 50 on the attribute bounds the editor input. The design-mode placeholder text lets
    ''' designers see how a filled field lays out.
    ''' </summary>
    <VSEditor("tblGroupEquipment", "SizeExample", MaxLength:=50)>
    Public ReadOnly Property GroupEquipment_SizeExample As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SizeExample Value)"
            ' With no equipment lookup record this returns Nothing, which the Visible check treats
            ' the same as "".
            Return GroupEquipment_GroupEquipmentLK?.SizeExample
        End Get
    End Property


    ''' <summary>
    ''' Resource key "SizeExample", default text "Size Example".
    ''' </summary>
    Public ReadOnly Property GroupEquipment_SizeExample_Label As String
        Get
            Dim labelValue As String = ""
            If Not Me.UserGetLabelDsc("GroupEquipment_SizeExample", labelValue) Then labelValue = XperiosLanguage.GetLanguageString("SizeExample", "Size Example")
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Same three-step rule as the description: in View mode the field shows only when the example
    ''' text is non-empty.
    ''' </summary>
    Public ReadOnly Property GroupEquipment_SizeExample_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupEquipment_SizeExample")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.View
                            ' For example, SizeExample "S, M, L" shows the field, while "" or
                            ' Nothing hides it in View mode.
                            Return If(Me.GroupEquipment_SizeExample = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Boolean column; the design-mode placeholder is False.
    ''' </summary>
    <VSEditor("tblGroupEquipment", "Mandatory")>
    Public ReadOnly Property GroupEquipment_Mandatory As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return GroupEquipment_GroupEquipmentLK?.Mandatory
        End Get
    End Property


    ''' <summary>
    ''' The resource key and the default text are both "Mandatory".
    ''' </summary>
    Public ReadOnly Property GroupEquipment_Mandatory_Label As String
        Get
            Dim labelValue As String = ""
            If Not Me.UserGetLabelDsc("GroupEquipment_Mandatory", labelValue) Then labelValue = XperiosLanguage.GetLanguageString("Mandatory", "Mandatory")
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Always visible unless the hook hides it, whether the flag is True or False.
    ''' </summary>
    Public ReadOnly Property GroupEquipment_Mandatory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupEquipment_Mandatory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The design-mode placeholder is 1 rather than 0, so Cost_Formatted and Cost_Visible take
    ''' their non-zero paths in the designer.
    ''' </summary>
    <VSEditor("tblGroupEquipment", "Cost")>
    Public ReadOnly Property GroupEquipment_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return GroupEquipment_GroupEquipmentLK?.Cost
        End Get
    End Property

    ''' <summary>
    ''' A hook-supplied string wins. Otherwise the value is formatted with the "c" currency
    ''' specifier under the thread's current culture, because no format provider is passed. For
    ''' example, 12.5 renders as "$12.50" under en-US and "£12.50" under en-GB.
    ''' </summary>
    Public ReadOnly Property GroupEquipment_Cost_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' When the hook returns True, its text is returned as is and no currency formatting is
            ' applied.
            If UserGetFormattedValue("GroupEquipment_Cost", formattedValue) Then Return formattedValue
            Return String.Format("{0:c}", Me.GroupEquipment_Cost)
        End Get
    End Property

    ''' <summary>
    ''' Resource key "Cost", default "Cost".
    ''' </summary>
    Public ReadOnly Property GroupEquipment_Cost_Label As String
        Get
            Dim labelValue As String = ""
            If Not Me.UserGetLabelDsc("GroupEquipment_Cost", labelValue) Then labelValue = XperiosLanguage.GetLanguageString("Cost", "Cost")
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' In View mode a zero cost hides the field; other modes always show it unless the hook says
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property GroupEquipment_Cost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupEquipment_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.View
                            ' For example, Cost 0 gives False (hidden) and Cost 12.5 gives True.
                            ' Negative amounts are non-zero and so are shown.
                            Return If(Me.GroupEquipment_Cost = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same table and column pair as GroupEquipment_GroupID, but this value comes from the
    ''' group-member lookup record instead.
    ''' </summary>
    <VSEditor("tblGroupMember", "GroupID")>
    Public ReadOnly Property GroupMemberID_GroupID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupMemberID_GroupMemberLK?.GroupID
        End Get
    End Property


    ''' <summary>
    ''' The hook key is "GroupMemberID_GroupID", but the fallback resource "GroupID" / "Group ID" is
    ''' the same one the equipment GroupID label uses.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_GroupID_Label As String
        Get
            Dim labelValue As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_GroupID", labelValue) Then labelValue = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Visible in every view mode unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_GroupID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid, so a member with no pupil, or a missing member lookup, yields Nothing. In
    ''' design mode the parsed placeholder is widened to Guid?.
    ''' </summary>
    <VSEditor("tblGroupMember", "PupilID")>
    Public ReadOnly Property GroupMemberID_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupMemberID_GroupMemberLK?.PupilID
        End Get
    End Property


    ''' <summary>
    ''' Resource key "PupilID", default "Pupil ID".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_PupilID_Label As String
        Get
            Dim labelValue As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_PupilID", labelValue) Then labelValue = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Because the value is Guid?, View mode tests for Nothing rather than for an empty string.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.View
                            ' A member record whose PupilID has no value hides the field in View
                            ' mode; any Guid value, including the placeholder, shows it.
                            Return If(Me.GroupMemberID_PupilID Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes decoded by GroupMemberID_Status_Formatted. The
    ''' design-mode placeholder "A" renders there as "Active".
    ''' </summary>
    <VSEditor("tblGroupMember", "Status", MaxLength:=1)>
    Public ReadOnly Property GroupMemberID_Status As String
        Get
            If Bootstrapper.IsDesignMode Then Return "A"
            Return GroupMemberID_GroupMemberLK?.Status
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter status code into display text. The hook is asked first; a Nothing code
    ''' gives "". Otherwise one of twelve listed codes maps to its text, and any other code, such as
    ''' "X" or "", gives "".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("GroupMemberID_Status", formattedValue) Then Return formattedValue
            ' Returns early for Nothing; the Select Case below would also reach Case Else and give
            ' "" for Nothing, so the result is the same either way.
            If Me.GroupMemberID_Status Is Nothing Then Return ""
            Select Case Me.GroupMemberID_Status
                Case "A"
                    Return "Active"
                Case "C"
                    Return "Cancelled Application"
                Case "D"
                    Return "Offer Declined"
                Case "E"
                    Return "Evaluating"
                Case "L"
                    Return "Considering"
                Case "M"
                    Return "Modification Requested"
                Case "O"
                    Return "Offered"
                Case "R"
                    Return "Requested Cancellation"
                Case "S"
                    Return "Submitted For Audition"
                Case "V"
                    Return "Validation Required"
                Case "W"
                    Return "Waiting List"
                Case "Z"
                    Return "Progressing"
                Case Else
                    Return ""
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Resource key "Status", default "Status".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Label As String
        Get
            Dim labelValue As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Status", labelValue) Then labelValue = XperiosLanguage.GetLanguageString("Status", "Status")
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' The test is on the raw code, not the formatted text, so an unrecognised code such as "X"
    ''' keeps the field visible in View mode even though Status_Formatted renders it as "".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.View
                            Return If(Me.GroupMemberID_Status = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A per-option visibility flag whose hook key is the property name without "_Visible". Unlike
    ''' the field-level flags, it ignores ViewMode and record content entirely: Notspecified means
    ''' shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Active_Visible As Boolean
        Get
            ' GroupMemberID_Status_Formatted never reads these per-option flags, so hiding an
            ' option here does not change how a stored code is rendered.
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Status_Active")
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
    ''' Hook key "GroupMemberID_Status_Cancelled"; with no hook answer the option is shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Cancelled_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Status_Cancelled")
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
    ''' Hook key "GroupMemberID_Status_OfferDeclined"; with no hook answer the option is shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Status_OfferDeclined")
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
    ''' Hook key "GroupMemberID_Status_Evaluating"; with no hook answer the option is shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Evaluating_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Status_Evaluating")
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
    ''' Hook key "GroupMemberID_Status_Considering"; with no hook answer the option is shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Considering_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Status_Considering")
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
    ''' Hook key "GroupMemberID_Status_ModificationRequested"; with no hook answer the option is
    ''' shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Status_ModificationRequested")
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
    ''' Hook key "GroupMemberID_Status_Offered"; with no hook answer the option is shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Offered_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Status_Offered")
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
    ''' Hook key "GroupMemberID_Status_RequestedCancellation"; with no hook answer the option is
    ''' shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Status_RequestedCancellation")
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
    ''' Hook key "GroupMemberID_Status_SubmittedAudition"; with no hook answer the option is shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_SubmittedAudition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Status_SubmittedAudition")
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
    ''' Hook key "GroupMemberID_Status_ValidationRequired"; with no hook answer the option is shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Status_ValidationRequired")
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
    ''' Hook key "GroupMemberID_Status_Waiting"; with no hook answer the option is shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Waiting_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Status_Waiting")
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
    ''' Hook key "GroupMemberID_Status_Progressing"; an unlisted enum value hides the option, as in
    ''' every flag here.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Progressing_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Status_Progressing")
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
    ''' Nullable date from the member lookup. The design-mode string literal is turned into a Date
    ''' by VB's implicit string-to-date conversion.
    ''' </summary>
    <VSEditor("tblGroupMember", "StartDate")>
    Public ReadOnly Property GroupMemberID_StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return GroupMemberID_GroupMemberLK?.StartDate
        End Get
    End Property

    ''' <summary>
    ''' A hook-supplied string wins. Otherwise a missing date yields formattedValue as the hook left
    ''' it, which starts as "", and a present date is formatted.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_StartDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("GroupMemberID_StartDate", formattedValue) Then Return formattedValue
            If Me.GroupMemberID_StartDate Is Nothing Then Return formattedValue
            ' Uses the UI culture rather than the formatting culture, so the abbreviated month
            ' name follows the user's display language. The result is a two-digit day, a month
            ' abbreviation and a two-digit year, such as "07-Sep-21" under an English UI culture.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.GroupMemberID_StartDate)
        End Get
    End Property


    ''' <summary>
    ''' Resource key "StartDate", default "Start Date".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_StartDate_Label As String
        Get
            Dim labelValue As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_StartDate", labelValue) Then labelValue = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' In View mode a member without a start date has this field hidden; List and other modes
    ''' always show it unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_StartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.View
                            Return If(Me.GroupMemberID_StartDate Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Read from the member lookup the same way as StartDate; Nothing when either the record or its
    ''' finish date is absent.
    ''' </summary>
    <VSEditor("tblGroupMember", "FinishDate")>
    Public ReadOnly Property GroupMemberID_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return GroupMemberID_GroupMemberLK?.FinishDate
        End Get
    End Property

    ''' <summary>
    ''' Follows the same path as StartDate_Formatted: hook first, then a Nothing check, then the
    ''' dd-MMM-yy pattern under the current UI culture.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_FinishDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("GroupMemberID_FinishDate", formattedValue) Then Return formattedValue
            If Me.GroupMemberID_FinishDate Is Nothing Then Return formattedValue
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.GroupMemberID_FinishDate)
        End Get
    End Property


    ''' <summary>
    ''' Resource key "FinishDate", default "Finish Date".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_FinishDate_Label As String
        Get
            Dim labelValue As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_FinishDate", labelValue) Then labelValue = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' In View mode an open-ended membership with no finish date has this field hidden.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_FinishDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.View
                            Return If(Me.GroupMemberID_FinishDate Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Subject is a nullable Guid, not text, so View-mode visibility checks for Nothing.
    ''' </summary>
    <VSEditor("tblGroupMember", "Subject")>
    Public ReadOnly Property GroupMemberID_Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupMemberID_GroupMemberLK?.Subject
        End Get
    End Property


    ''' <summary>
    ''' Resource key "Subject", default "Subject".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Subject_Label As String
        Get
            Dim labelValue As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Subject", labelValue) Then labelValue = XperiosLanguage.GetLanguageString("Subject", "Subject")
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Shown in View mode only when the member record carries a Subject value.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Subject_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.View
                            Return If(Me.GroupMemberID_Subject Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Free text limited to 50 characters by the editor attribute.
    ''' </summary>
    <VSEditor("tblGroupMember", "Part", MaxLength:=50)>
    Public ReadOnly Property GroupMemberID_Part As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Part Value)"
            Return GroupMemberID_GroupMemberLK?.Part
        End Get
    End Property


    ''' <summary>
    ''' Resource key "Part", default "Part".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Part_Label As String
        Get
            Dim labelValue As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Part", labelValue) Then labelValue = XperiosLanguage.GetLanguageString("Part", "Part")
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' In View mode an empty or Nothing Part hides the field, using the same string test as
    ''' SizeExample.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Part_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Part")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.View
                            Return If(Me.GroupMemberID_Part = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Member number text limited to 20 characters by the editor attribute. The design-mode
    ''' placeholder shows the field name in parentheses.
    ''' </summary>
    <VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
    Public ReadOnly Property GroupMemberID_MemberNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MemberNo Value)"
            ' Yields Nothing when no member lookup record is loaded.
            Return GroupMemberID_GroupMemberLK?.MemberNo
        End Get
    End Property


End Class
