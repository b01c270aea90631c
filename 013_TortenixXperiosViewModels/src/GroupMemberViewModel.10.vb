' Exposes, for one view model, read-only fields of an audition applicant record reached through
' InviteAuditionApplicant_AuditionApplicantLK. Each field comes as a family of members: a raw
' value, an optional _Formatted string, a _Label and a _Visible flag. Outside design mode the raw
' value is read from the lookup object. Label, formatted and visibility getters first ask
' user-code hooks (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and use
' built-in defaults only when the hook declines. In view mode, visibility also hides fields whose
' value is empty. Every getter is computed on each read, and no state is kept in this part of the
' class.
Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel


#Region "tblAuditionApplicant"

    '---Start Property Group:tblAuditionApplicant
    Public ReadOnly Property InviteAuditionApplicant_Debtor_Label As String
        Get
            ' The hook receives this empty local and may fill it; the local is returned only when
            ' the hook answers True.
            Dim InviteAuditionApplicant_Debtor_LabelVal As String = ""
            ' When the hook answers False, any text it wrote into the local is ignored and the
            ' language lookup below takes over.
            If UserGetLabelDsc("InviteAuditionApplicant_Debtor", InviteAuditionApplicant_Debtor_LabelVal) = True Then Return InviteAuditionApplicant_Debtor_LabelVal
            ' The first argument is the bare column name used as the translation key, so every
            ' label keyed "Debtor" shares one translation; the second argument is the English text
            ' used when no translation exists.
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property

    ''' <summary>
    ''' Read order for this and every field-level _Visible getter below: the user-code verdict wins,
    ''' and only Notspecified leads on to the value check. An unknown enum value hides the field.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Debtor_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is called on every read of the property, so a binding that
            ' re-reads it sees current hook decisions.
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' This Case has no body, so Notspecified simply leaves the Select and execution
                ' continues to the view-mode check. Merging it into Case Else would hide every
                ' field that has no explicit hook decision.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' Any enum value other than the three listed hides the field outright.
                Case Else
                    Return False
            End Select

            ' Only in read-only view mode are empty fields hidden; in other modes the field stays
            ' visible so it can still be shown while empty.
            If Me.ViewMode = TortenixViewModel.ModeEnum.View Then
                ' InviteAuditionApplicant_Debtor is not declared in this part of the class, and
                ' its Nothing check follows the same rule as the other Guid? fields.
                If Me.InviteAuditionApplicant_Debtor Is Nothing Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute records the source table and column, "tblAuditionApplicant"/"Booker".
    ''' Raw-value getters in this region follow one shape: a fixed placeholder in design mode,
    ''' otherwise the column read through the lookup.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Booker")>
    Public ReadOnly Property InviteAuditionApplicant_Booker As Guid?
        Get
            ' Bootstrapper.IsDesignMode lets a visual designer render the view without a loaded
            ' record, so the lookup object is never touched there.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional operator yields Nothing when the lookup object itself is
                ' Nothing, so a missing applicant reads the same as a missing Booker value.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.Booker
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same label pattern as the Debtor label: a user-code override first, then translation key
    ''' "Booker" with an English default.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Booker_Label As String
        Get
            Dim InviteAuditionApplicant_Booker_LabelVal As String = ""
            If UserGetLabelDsc("InviteAuditionApplicant_Booker", InviteAuditionApplicant_Booker_LabelVal) = True Then Return InviteAuditionApplicant_Booker_LabelVal
            Return XperiosLanguage.GetLanguageString("Booker", "Booker")
        End Get
    End Property

    ''' <summary>
    ''' Hides Booker in view mode when the lookup is missing or its Booker is Nothing, unless the
    ''' hook answers Show or Hide.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Booker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            If Me.ViewMode = TortenixViewModel.ModeEnum.View Then
                ' A Nothing Guid? covers both cases: no applicant record and an applicant whose
                ' Booker column is empty.
                If Me.InviteAuditionApplicant_Booker Is Nothing Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Another Guid? column, InvoiceTransID, read through the same lookup with the same design-time
    ''' placeholder.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "InvoiceTransID")>
    Public ReadOnly Property InviteAuditionApplicant_InvoiceTransID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Yields Nothing if the lookup object is absent, which the matching _Visible
                ' getter treats as empty.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.InvoiceTransID
            End If
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_InvoiceTransID_Label As String
        Get
            Dim InviteAuditionApplicant_InvoiceTransID_LabelVal As String = ""
            If UserGetLabelDsc("InviteAuditionApplicant_InvoiceTransID", InviteAuditionApplicant_InvoiceTransID_LabelVal) = True Then Return InviteAuditionApplicant_InvoiceTransID_LabelVal
            ' The default English text spells the key out as "Invoice Trans ID"; a translation
            ' stored under "InvoiceTransID" replaces it.
            Return XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rules as Booker, applied to InvoiceTransID.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_InvoiceTransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            If Me.ViewMode = TortenixViewModel.ModeEnum.View Then
                If Me.InviteAuditionApplicant_InvoiceTransID Is Nothing Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Status is a one-character code (MaxLength:=1). Its decoded text comes from _Formatted, and
    ''' each known code also has its own _Visible flag below.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property InviteAuditionApplicant_Status As String
        Get
            ' The design-time placeholder "A" is one of the codes _Formatted decodes, so the
            ' designer shows "Active".
            If Bootstrapper.IsDesignMode Then
                Return "A"
            Else
                ' A String result, so a missing lookup gives Nothing here rather than an empty
                ' string.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.Status
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the status code into display text; a formatted-value hook, when it answers True,
    ''' replaces the whole mapping.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_Formatted As String
        Get
            Dim InviteAuditionApplicant_Status_FormattedVal As String = ""
            ' The hook is consulted before the Nothing check, so it can supply text even when
            ' there is no status.
            If UserGetFormattedValue("InviteAuditionApplicant_Status", InviteAuditionApplicant_Status_FormattedVal) = True Then
                Return InviteAuditionApplicant_Status_FormattedVal
            End If
            ' Guards the Select so a missing status returns "" rather than falling into Case Else;
            ' both paths give the same empty result.
            If InviteAuditionApplicant_Status Is Nothing Then
                Return ""
            End If
            ' Maps each known code to fixed English text, e.g. "G" returns "Transferred to Group"
            ' and "R" returns "Requested Cancellation". These strings do not pass through
            ' XperiosLanguage, unlike the labels.
            Select Case InviteAuditionApplicant_Status
                Case "A"
                    Return "Active"
                Case "C"
                    Return "Cancelled"
                Case "E"
                    Return "Transferred to Event"
                Case "G"
                    Return "Transferred to Group"
                Case "I"
                    Return "Invited"
                Case "M"
                    Return "Modification Requested"
                Case "R"
                    Return "Requested Cancellation"
                Case "S"
                    Return "Transferred to Study"
                ' Any code not listed above is shown as an empty string instead of the raw code.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Status_Label As String
        Get
            Dim InviteAuditionApplicant_Status_LabelVal As String = ""
            If UserGetLabelDsc("InviteAuditionApplicant_Status", InviteAuditionApplicant_Status_LabelVal) = True Then Return InviteAuditionApplicant_Status_LabelVal
            ' The translation key is the bare "Status", so this label shares its translation with
            ' any other label keyed "Status".
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property

    ''' <summary>
    ''' Same Hide/Show/Notspecified order as the other fields, but emptiness is tested by string
    ''' comparison rather than Is Nothing.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            If Me.ViewMode = TortenixViewModel.ModeEnum.View Then
                ' VB's "=" string comparison treats Nothing as equal to "", so this hides the
                ' field both when the lookup is missing and when the status is blank. An unknown
                ' code such as "X" stays visible even though _Formatted gives "".
                If InviteAuditionApplicant_Status = "" Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property


    ''' <summary>
    ''' Per-status flags like this one have no view-mode step: Notspecified falls through to True.
    ''' Only an explicit Hide, or an unrecognised enum value, hides the option.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_Active_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            ' Reached only from the empty Notspecified case; nothing here depends on the current
            ' status value.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Flag for the "C" status entry, keyed "InviteAuditionApplicant_Status_Cancelled" for the
    ''' hook. Show, Hide and Notspecified behave exactly as for the Active flag.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_Cancelled_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' The hook key uses "TransferEvent" while _Formatted shows "Transferred to Event" for code
    ''' "E"; hook authors must use this key spelling.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_TransferEvent_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Status_TransferEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Flag for code "G", keyed "TransferGroup"; visible unless the hook answers Hide or an
    ''' unrecognised value.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_TransferGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Status_TransferGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Flag for code "I"; defaults to visible when the hook gives no verdict.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_Invited_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Status_Invited")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Flag for code "M", keyed "ModificationRequested"; same Hide/Show/Notspecified handling.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Flag for code "R", keyed "RequestedCancellation"; same default-visible rule.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Flag for code "S", keyed "TransferStudy", matching the "Transferred to Study" text in
    ''' _Formatted.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_TransferStudy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Status_TransferStudy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Declared as non-nullable Date while the lookup read below produces a Date?, so the value is
    ''' converted on return.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property InviteAuditionApplicant_ApplicationDateTime As Date
        Get
            ' The string literal is converted to Date by VB's implicit conversion, so the designer
            ' shows a fixed sample date.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' The null-conditional read yields a Date? that is narrowed to this property's
                ' Date type.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.ApplicationDateTime
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook can replace the text; otherwise the date is formatted as two-digit day, abbreviated
    ''' month and two-digit year, joined by hyphens.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_ApplicationDateTime_Formatted As String
        Get
            Dim InviteAuditionApplicant_ApplicationDateTime_FormattedVal As String = ""
            If UserGetFormattedValue("InviteAuditionApplicant_ApplicationDateTime", InviteAuditionApplicant_ApplicationDateTime_FormattedVal) = True Then
                Return InviteAuditionApplicant_ApplicationDateTime_FormattedVal
            End If
            ' CurrentUICulture supplies the month abbreviation, so the same date renders with
            ' different month names under different UI languages. The time of day is dropped by
            ' this pattern.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteAuditionApplicant_ApplicationDateTime)
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_ApplicationDateTime_Label As String
        Get
            Dim InviteAuditionApplicant_ApplicationDateTime_LabelVal As String = ""
            If UserGetLabelDsc("InviteAuditionApplicant_ApplicationDateTime", InviteAuditionApplicant_ApplicationDateTime_LabelVal) = True Then Return InviteAuditionApplicant_ApplicationDateTime_LabelVal
            ' Default English text "Application Date Time"; the translation key is the bare column
            ' name.
            Return XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
        End Get
    End Property

    ''' <summary>
    ''' In view mode the date is hidden when it equals Nothing, which for a VB Date means its
    ''' default value.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_ApplicationDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            If Me.ViewMode = TortenixViewModel.ModeEnum.View Then
                ' Comparing a Date with "= Nothing" compares against Date's default value, so an
                ' unset date hides the field.
                If InviteAuditionApplicant_ApplicationDateTime = Nothing Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Reference column of up to 20 characters (MaxLength:=20), read as String through the lookup.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property InviteAuditionApplicant_ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' A readable placeholder so the designer shows which field sits where.
                Return "(ApplicationRef Value)"
            Else
                ' Nothing when the lookup is absent; the visibility check below treats that as
                ' blank.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.ApplicationRef
            End If
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_ApplicationRef_Label As String
        Get
            Dim InviteAuditionApplicant_ApplicationRef_LabelVal As String = ""
            If UserGetLabelDsc("InviteAuditionApplicant_ApplicationRef", InviteAuditionApplicant_ApplicationRef_LabelVal) = True Then Return InviteAuditionApplicant_ApplicationRef_LabelVal
            ' Default English text "Application Ref", keyed by the bare column name.
            Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
        End Get
    End Property

    ''' <summary>
    ''' Uses the same string test as Status, so both Nothing and "" hide the reference in view mode.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_ApplicationRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            If Me.ViewMode = TortenixViewModel.ModeEnum.View Then
                ' VB string equality makes a Nothing reference match "", so one comparison covers
                ' both empty forms.
                If InviteAuditionApplicant_ApplicationRef = "" Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' A Guid? column for the discount code, exposed raw without a formatted member.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "DiscountCodeID")>
    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.DiscountCodeID
            End If
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeID_Label As String
        Get
            Dim InviteAuditionApplicant_DiscountCodeID_LabelVal As String = ""
            If UserGetLabelDsc("InviteAuditionApplicant_DiscountCodeID", InviteAuditionApplicant_DiscountCodeID_LabelVal) = True Then Return InviteAuditionApplicant_DiscountCodeID_LabelVal
            ' Default English text "Discount Code ID"; a translation under "DiscountCodeID"
            ' replaces it.
            Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
        End Get
    End Property

    ''' <summary>
    ''' Hidden in view mode when no discount code is set or the lookup is missing, unless the hook
    ''' decides first.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            If Me.ViewMode = TortenixViewModel.ModeEnum.View Then
                If Me.InviteAuditionApplicant_DiscountCodeID Is Nothing Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' The first of two parallel Guid? columns, Bursary1 and Bursary2; each has matching label,
    ''' visibility and amount members.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary1")>
    Public ReadOnly Property InviteAuditionApplicant_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.Bursary1
            End If
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Bursary1_Label As String
        Get
            Dim InviteAuditionApplicant_Bursary1_LabelVal As String = ""
            If UserGetLabelDsc("InviteAuditionApplicant_Bursary1", InviteAuditionApplicant_Bursary1_LabelVal) = True Then Return InviteAuditionApplicant_Bursary1_LabelVal
            Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
        End Get
    End Property

    ''' <summary>
    ''' Same Is Nothing emptiness rule as the other Guid? fields.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Bursary1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            If Me.ViewMode = TortenixViewModel.ModeEnum.View Then
                If Me.InviteAuditionApplicant_Bursary1 Is Nothing Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Bursary1 for the second column.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary2")>
    Public ReadOnly Property InviteAuditionApplicant_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.Bursary2
            End If
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Bursary2_Label As String
        Get
            Dim InviteAuditionApplicant_Bursary2_LabelVal As String = ""
            If UserGetLabelDsc("InviteAuditionApplicant_Bursary2", InviteAuditionApplicant_Bursary2_LabelVal) = True Then Return InviteAuditionApplicant_Bursary2_LabelVal
            Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rules as Bursary1, applied to Bursary2.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Bursary2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            If Me.ViewMode = TortenixViewModel.ModeEnum.View Then
                If Me.InviteAuditionApplicant_Bursary2 Is Nothing Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Amount paired with Bursary1, declared as non-nullable Decimal; the design-time sample is 1
    ''' so formatted output is visible in the designer.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary1Amt")>
    Public ReadOnly Property InviteAuditionApplicant_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The null-conditional read gives a Decimal? that is converted to this property's
                ' Decimal type on return.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.Bursary1Amt
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook text wins; otherwise the amount is shown as currency.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Bursary1Amt_Formatted As String
        Get
            Dim InviteAuditionApplicant_Bursary1Amt_FormattedVal As String = ""
            If UserGetFormattedValue("InviteAuditionApplicant_Bursary1Amt", InviteAuditionApplicant_Bursary1Amt_FormattedVal) = True Then
                Return InviteAuditionApplicant_Bursary1Amt_FormattedVal
            End If
            ' "{0:c}" with no provider uses the thread's CurrentCulture, not the UI culture used
            ' for the date, e.g. 1250.5 under en-GB renders "£1,250.50".
            Return String.Format("{0:c}", InviteAuditionApplicant_Bursary1Amt)
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Bursary1Amt_Label As String
        Get
            Dim InviteAuditionApplicant_Bursary1Amt_LabelVal As String = ""
            If UserGetLabelDsc("InviteAuditionApplicant_Bursary1Amt", InviteAuditionApplicant_Bursary1Amt_LabelVal) = True Then Return InviteAuditionApplicant_Bursary1Amt_LabelVal
            Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
        End Get
    End Property

    ''' <summary>
    ''' A zero amount counts as empty, so in view mode a bursary amount of 0 is hidden while any
    ''' non-zero value, including a negative one, stays visible.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Bursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            If Me.ViewMode = TortenixViewModel.ModeEnum.View Then
                ' Numeric equality with 0, so 0.00 also hides the field.
                If InviteAuditionApplicant_Bursary1Amt = 0 Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Second bursary amount, built the same way as Bursary1Amt.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary2Amt")>
    Public ReadOnly Property InviteAuditionApplicant_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.Bursary2Amt
            End If
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Bursary2Amt_Formatted As String
        Get
            Dim InviteAuditionApplicant_Bursary2Amt_FormattedVal As String = ""
            If UserGetFormattedValue("InviteAuditionApplicant_Bursary2Amt", InviteAuditionApplicant_Bursary2Amt_FormattedVal) = True Then
                Return InviteAuditionApplicant_Bursary2Amt_FormattedVal
            End If
            ' Formatted with CurrentCulture currency, the same as Bursary1Amt.
            Return String.Format("{0:c}", InviteAuditionApplicant_Bursary2Amt)
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Bursary2Amt_Label As String
        Get
            Dim InviteAuditionApplicant_Bursary2Amt_LabelVal As String = ""
            If UserGetLabelDsc("InviteAuditionApplicant_Bursary2Amt", InviteAuditionApplicant_Bursary2Amt_LabelVal) = True Then Return InviteAuditionApplicant_Bursary2Amt_LabelVal
            Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Bursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            If Me.ViewMode = TortenixViewModel.ModeEnum.View Then
                ' Same zero-means-empty rule as Bursary1Amt.
                If InviteAuditionApplicant_Bursary2Amt = 0 Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' A Guid? column exposed with label and visibility members only, read through the same lookup.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "InterestSource")>
    Public ReadOnly Property InviteAuditionApplicant_InterestSource As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.InterestSource
            End If
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_InterestSource_Label As String
        Get
            Dim InviteAuditionApplicant_InterestSource_LabelVal As String = ""
            If UserGetLabelDsc("InviteAuditionApplicant_InterestSource", InviteAuditionApplicant_InterestSource_LabelVal) = True Then Return InviteAuditionApplicant_InterestSource_LabelVal
            Return XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
        End Get
    End Property

    ''' <summary>
    ''' Hidden in view mode when the value is Nothing, unless the hook answers Show.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_InterestSource_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            If Me.ViewMode = TortenixViewModel.ModeEnum.View Then
                If Me.InviteAuditionApplicant_InterestSource Is Nothing Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Another Guid? reference column, following the same design-time and lookup pattern.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "AdditionalInformationForm")>
    Public ReadOnly Property InviteAuditionApplicant_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.AdditionalInformationForm
            End If
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_AdditionalInformationForm_Label As String
        Get
            Dim InviteAuditionApplicant_AdditionalInformationForm_LabelVal As String = ""
            If UserGetLabelDsc("InviteAuditionApplicant_AdditionalInformationForm", InviteAuditionApplicant_AdditionalInformationForm_LabelVal) = True Then Return InviteAuditionApplicant_AdditionalInformationForm_LabelVal
            Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
        End Get
    End Property

    ''' <summary>
    ''' Same Is Nothing view-mode rule as the other Guid? fields.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            If Me.ViewMode = TortenixViewModel.ModeEnum.View Then
                If Me.InviteAuditionApplicant_AdditionalInformationForm Is Nothing Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Unlike ApplicationDateTime, this date is declared nullable, so a missing lookup or an unset
    ''' column stays Nothing rather than becoming a default date.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property InviteAuditionApplicant_LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The string literal is implicitly converted to a Date? sample for the designer.
                Return "01-Jan-2000"
            Else
                ' Passes the Date? straight through with no narrowing conversion.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.LeaveRequestDate
            End If
        End Get
    End Property

#End Region


End Class
