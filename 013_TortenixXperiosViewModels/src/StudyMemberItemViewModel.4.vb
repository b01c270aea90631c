' Exposes read-only display fields copied from four lookup records: an activity plan, two
' bursaries and a remission. Most fields come with a caption and a visibility flag, and the
' remission type and value also have display text. Each value is read again from its lookup on
' every get through ?., so a missing lookup gives Nothing, False or 0, and design mode returns
' fixed placeholders instead. Captions take a user-code override when UserGetLabelDsc returns True
' and otherwise fall back to XperiosLanguage with an English default. Visibility asks
' UserCodeCheckVisibility first, and the ViewMode and the field's value matter only when that
' returns Notspecified.
Option Strict On
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Text.Json
Imports System.ComponentModel
Imports VelneNor.SDK


Partial Public Class StudyMemberItemViewModel
    Inherits ListModifyItemBaseViewModel


#Region "ActivityPlanLK Fields"
    ''' <summary>
    ''' Resolves visibility in a fixed order. A user-code decision for the key
    ''' ActivityPlan_DebtorAddressLin2 settles it outright. Only Notspecified falls through to the
    ''' mode rule: outside View mode the field is always shown, and in View mode it is shown only
    ''' when it holds text.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorAddressLin2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        ' The VB string = operator treats Nothing as equal to "", so a missing
                        ' activity plan lookup hides the line in View mode instead of failing.
                        If ActivityPlan_DebtorAddressLin2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an enum value other than the three handled above, and such a value
            ' hides the field.
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "DebtorTown", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorTown As String
        Get
            ' Design mode returns a fixed placeholder so a designer shows text without any lookup
            ' loaded. At run time the value is read afresh from ActivityPlan_ActivityPlanLK on
            ' each get, and nothing is cached here.
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                ' ?. yields Nothing when there is no activity plan lookup, which
                ' ActivityPlan_DebtorTown_Visible absorbs through its = "" test.
                Return Me.ActivityPlan_ActivityPlanLK?.DebtorTown
            End If
        End Get
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns True, paramLabel is returned as the caption. Otherwise the
    ''' language string under the key DebtorTown is returned, with "Debtor Town" given as the
    ''' default text.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorTown_Label As String
        Get
            ' Starts as an empty string, so a True result that leaves it untouched yields an empty
            ' caption rather than Nothing.
            Dim paramLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorTown", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("DebtorTown", "Debtor Town")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Example: user code gives Notspecified, ViewMode is View and the town is "", so the result is
    ''' False. The same data in any mode other than View gives True.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorTown_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorTown")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        If ActivityPlan_DebtorTown = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "DebtorPostCode", MaxLength:=10)>
    Public ReadOnly Property ActivityPlan_DebtorPostCode As String
        Get
            ' Placeholder for design mode only. The real value never replaces it there, whatever
            ' lookup is set.
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                ' Nothing when the activity plan lookup is absent. The 10-character limit sits in
                ' the attribute above and is not enforced by this getter.
                Return Me.ActivityPlan_ActivityPlanLK?.DebtorPostCode
            End If
        End Get
    End Property
    ''' <summary>
    ''' The user-code key ActivityPlan_DebtorPostCode is tried first, and the language key
    ''' DebtorPostCode only after it.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorPostCode_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorPostCode", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("DebtorPostCode", "Debtor Post Code")
            End If

        End Get
    End Property
    ''' <summary>
    ''' A user-code Show keeps an empty post code visible even in View mode, because the emptiness
    ''' test is reached only under Notspecified.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorPostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorPostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        ' An empty post code and a missing lookup both count as empty here.
                        If ActivityPlan_DebtorPostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "DebtorLandLine1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_DebtorLandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                ' Read straight from the lookup with no formatting of the number.
                Return Me.ActivityPlan_ActivityPlanLK?.DebtorLandLine1
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorLandLine1_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorLandLine1", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("DebtorLandLine1", "Debtor Land Line 1")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Same decision order as the other activity plan fields, keyed on
    ''' ActivityPlan_DebtorLandLine1.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorLandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorLandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        ' In View mode a blank landline is hidden, so the row does not show a
                        ' caption with no value beside it.
                        If ActivityPlan_DebtorLandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "DebtorMobile1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_DebtorMobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                ' Nothing when the activity plan lookup is missing.
                Return Me.ActivityPlan_ActivityPlanLK?.DebtorMobile1
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorMobile1_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorMobile1", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("DebtorMobile1", "Debtor Mobile 1")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Example: Hide from user code returns False even in edit mode with a number present, because
    ''' that branch never reads the value.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorMobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorMobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        If ActivityPlan_DebtorMobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute gives the email column the widest limit of the contact fields, 100.
    ''' </summary>
    <VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                ' The address text is passed through unchanged.
                Return Me.ActivityPlan_ActivityPlanLK?.DebtorEmail
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorEmail_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorEmail", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visible in edit mode even when empty. In View mode it is shown only if the lookup supplies a
    ''' non-empty address.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        If ActivityPlan_DebtorEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "VenueName", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_VenueName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design placeholder for the venue name.
                Return "(ContactName Value)"
            Else
                ' Comes from the same activity plan lookup as the debtor fields, so one missing
                ' lookup blanks all of them together.
                Return Me.ActivityPlan_ActivityPlanLK?.VenueName
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_VenueName_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_VenueName", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            End If

        End Get
    End Property
    ''' <summary>
    ''' An empty venue name is hidden in View mode like the debtor fields.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_VenueName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        If ActivityPlan_VenueName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region


#Region "Bursary1LK Fields"
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            ' A single-line If…Else returns the placeholder in design mode and otherwise the
            ' description from Bursary1_BursaryLK, or Nothing when that lookup is missing.
            If Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)" Else Return Me.Bursary1_BursaryLK?.BursaryDsc


        End Get

    End Property

    ''' <summary>
    ''' Uses its own user-code key Bursary1_BursaryDsc but the shared language key BursaryDsc. A
    ''' user-code caption therefore changes only this bursary, while a language entry changes both
    ''' bursary captions.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("Bursary1_BursaryDsc", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Hides an empty or missing first-bursary description in View mode.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        If Bursary1_BursaryDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Caption for the first bursary's archive flag, overridable under the user-code key
    ''' Bursary1_Archive.
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("Bursary1_Archive", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Both ViewMode branches return True, so under Notspecified the archive field always shows,
    ''' whatever its value. Only Hide, or an enum value outside the three cases, hides it.
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Bursary2LK Fields"
    ''' <summary>
    ''' Mirrors Bursary1_BursaryDsc but reads Bursary2_BursaryLK, so each bursary slot stands alone:
    ''' one lookup can be missing while the other still shows.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)" Else Return Me.Bursary2_BursaryLK?.BursaryDsc


        End Get

    End Property

    ''' <summary>
    ''' The user-code key Bursary2_BursaryDsc keeps this caption apart from the first bursary's. The
    ''' language fallback is the same "Bursary" text.
    ''' </summary>
    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("Bursary2_BursaryDsc", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Decided only by the second bursary's own description and the shared ViewMode.
    ''' </summary>
    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        If Bursary2_BursaryDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("Bursary2_Archive", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Always shown under Notspecified, as with the first bursary's archive flag.
    ''' </summary>
    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "RemissionLK Fields"
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property Remission_RemissionDsc As String
        Get
            ' Short description from Remission_RemissionLK, or Nothing when there is no remission
            ' lookup.
            If Bootstrapper.IsDesignMode Then Return "(RemissionDsc Value)" Else Return Me.Remission_RemissionLK?.RemissionDsc


        End Get

    End Property

    Public ReadOnly Property Remission_RemissionDsc_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("Remission_RemissionDsc", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If

        End Get
    End Property
    ''' <summary>
    ''' In View mode the short description is hidden when empty, and so is a remission with no
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        If Remission_RemissionDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public ReadOnly Property Remission_RemissionFullDsc As String
        Get
            ' Long description, limited to 500 characters by the attribute. It is read without
            ' trimming.
            If Bootstrapper.IsDesignMode Then Return "(RemissionFullDsc Value)" Else Return Me.Remission_RemissionLK?.RemissionFullDsc


        End Get

    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("Remission_RemissionFullDsc", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Decided apart from the short description, so one can show while the other is hidden.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        If Remission_RemissionFullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property Remission_RemissionType As String
        Get
            ' Design mode returns "P", so the formatted text on a designer reads "Percentage
            ' Remission".
            If Bootstrapper.IsDesignMode Then Return "P" Else Return Me.Remission_RemissionLK?.RemissionType


        End Get

    End Property
    ''' <summary>
    ''' A user-code formatted value wins when UserGetFormattedValue returns True. Otherwise the
    ''' one-letter code is mapped to display text: "P" becomes "Percentage Remission", "V" becomes
    ''' "Value Remission", and any other code, or none, becomes "".
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_Formatted As String
        Get
            Dim paramLabel As String = ""
            If UserGetFormattedValue("Remission_RemissionType", paramLabel) Then Return paramLabel

            ' Not x Is Nothing binds as Not (x Is Nothing). A missing remission lookup therefore
            ' skips the Select and ends at the empty return below.
            If Not (Remission_RemissionType) Is Nothing Then
                Select Case Remission_RemissionType
                    Case "P"
                        Return "Percentage Remission"
                    Case "V"
                        Return "Value Remission"
                    Case Else
                        ' An unknown code shows blank text instead of the raw letter.
                        Return ""
                End Select
            End If

            Return ""
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("Remission_RemissionType", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Tests the raw code, not the formatted text. An unknown code such as "X" is non-empty, so the
    ''' row stays visible in View mode even though its formatted text is "".
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        If Remission_RemissionType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the percentage option of the type. Under Notspecified it returns True in
    ''' every mode and whatever the current RemissionType, so only user code under the key
    ''' Remission_RemissionType_PercentageRemission can hide it.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the value option, with its own user-code key, so each option can be hidden on
    ''' its own.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property Remission_RemissionValue As Single
        Get
            ' If(…, 0.0F) turns a missing lookup into 0, because a Single cannot hold Nothing.
            ' Design mode shows 1.
            If Bootstrapper.IsDesignMode Then Return 1 Else Return If(Me.Remission_RemissionLK?.RemissionValue, 0.0F)


        End Get

    End Property
    ''' <summary>
    ''' Without a user-code format, the value is printed with String.Format under the current
    ''' culture, so 12.5 may read "12.5" or "12,5". No unit or percent sign is added, so percentage
    ''' and value remissions look alike here.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionValue_Formatted As String
        Get
            Dim paramLabel As String = ""
            If UserGetFormattedValue("Remission_RemissionValue", paramLabel) Then Return paramLabel
            Return String.Format("{0}", Me.Remission_RemissionValue)

        End Get
    End Property
    Public ReadOnly Property Remission_RemissionValue_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("Remission_RemissionValue", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Zero counts as empty. A remission value of 0 and a missing lookup (coalesced to 0 above) are
    ''' both hidden in View mode, since the two cannot be told apart.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        If Remission_RemissionValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblRemission", "AvailableOnline")>
    Public ReadOnly Property Remission_AvailableOnline As Boolean
        Get
            ' Return Nothing from a Boolean property yields False, so the flag reads unchecked in
            ' design mode. At run time a missing lookup also gives False through If.
            If Bootstrapper.IsDesignMode Then Return Nothing Else Return If(Me.Remission_RemissionLK?.AvailableOnline, False)


        End Get

    End Property
    ''' <summary>
    ''' Caption for the online flag under the user-code key Remission_AvailableOnline.
    ''' </summary>
    Public ReadOnly Property Remission_AvailableOnline_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("Remission_AvailableOnline", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If

        End Get
    End Property
    ''' <summary>
    ''' A Boolean has no empty state here, so under Notspecified the flag is shown in both modes and
    ''' an unchecked flag still appears in View mode.
    ''' </summary>
    Public ReadOnly Property Remission_AvailableOnline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal As Boolean
        Get
            ' False both when the remission says so and when there is no remission lookup.
            If Bootstrapper.IsDesignMode Then Return Nothing Else Return If(Me.Remission_RemissionLK?.AvailableForSchoolsPortal, False)


        End Get

    End Property
    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("Remission_AvailableForSchoolsPortal", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Shown in every mode unless user code returns Hide for Remission_AvailableForSchoolsPortal.
    ''' </summary>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_AvailableForSchoolsPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblRemission", "RequestEvidence")>
    Public ReadOnly Property Remission_RequestEvidence As Boolean
        Get
            ' Coalesced to False when the remission lookup is missing.
            If Bootstrapper.IsDesignMode Then Return Nothing Else Return If(Me.Remission_RemissionLK?.RequestEvidence, False)


        End Get

    End Property
    Public ReadOnly Property Remission_RequestEvidence_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("Remission_RequestEvidence", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            End If

        End Get
    End Property
    ''' <summary>
    ''' The evidence flag follows the same always-shown rule as the other remission flags.
    ''' </summary>
    Public ReadOnly Property Remission_RequestEvidence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RequestEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Returned as Nullable(Of Guid) without coalescing, so a missing lookup or an unset funding
    ''' reference both arrive as Nothing.
    ''' </summary>
    <VSEditor("tblRemission", "Funding")>
    Public ReadOnly Property Remission_Funding As Nullable(Of Guid)
        Get
            ' Design mode returns a parsed Guid rather than Nothing, so the visibility check below
            ' treats funding as present there.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return Me.Remission_RemissionLK?.Funding


        End Get

    End Property
    Public ReadOnly Property Remission_Funding_Label As String
        Get
            Dim paramLabel As String = ""
            If UserGetLabelDsc("Remission_Funding", paramLabel) Then
                Return paramLabel
            Else
                Return XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Only this remission field uses Is Nothing as its emptiness test, because a Guid has no empty
    ''' string or zero to compare against.
    ''' </summary>
    Public ReadOnly Property Remission_Funding_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        ' Is Nothing on the Nullable is True when it has no value. In View mode, a
                        ' remission without funding or a missing remission lookup hides the field.
                        If Remission_Funding Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup As Integer
        Get
            ' Coalesced to 0 when there is no remission lookup. Design mode gives 1.
            If Bootstrapper.IsDesignMode Then Return 1 Else Return If(Me.Remission_RemissionLK?.ServiceTypeCategoryGroup, 0)


        End Get

    End Property

#End Region


End Class
