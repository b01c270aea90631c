' Exposes read-only display properties for pupil, remission and service-type fields on the
' adjustment view model, most of them reading through a lookup view model that is held elsewhere
' in the partial class. Each field follows the same chain. A value getter returns fixed samples in
' design mode, a default when the lookup is Nothing, and otherwise the lookup's own value.
' Optional _Formatted and _Label getters first offer the work to a user hook, then fall back to
' built-in formatting or a language string. A _Visible getter asks UserCodeCheckVisibility first
' and decides for itself, from ViewMode and whether the value is empty, only when the hook answers
' Notspecified.
#Region " Imports "

Imports System.Threading
Imports Tortenix.Xperios.Client

#End Region

Partial Public Class DLAdjustmentViewModel

#Region " ViewModel Load Logic "

#End Region

#Region " Tortenix Specific - Conditional Rendering "

    ''' <summary>
    ''' Gives True when the hook says Show, or when it says Notspecified and either ViewMode is not
    ''' 0 or the phone number is non-empty. Hide and any enum value outside the three named give
    ''' False.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_DoctorsTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' Notspecified hands the decision to this getter: in ViewMode 0 an empty value
                ' hides the field, and in every other ViewMode the field is shown even when empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The Visual Basic string = operator treats Nothing as equal to "", so a
                        ' missing number hides the field here just as an empty one does.
                        If PupilID_DoctorsTelNo = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Covers enum values beyond Hide, Show and Notspecified, and returns hidden for
                ' them rather than shown.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to column AssistedPurchaseDate of tblPupil; the date itself
    ''' is read from the pupil lookup on every call rather than being stored here.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "AssistedPurchaseDate")>
    Public ReadOnly Property PupilID_AssistedPurchaseDate As Date?
        Get
            Dim result As Date?
            ' Design mode returns a fixed sample date and never touches PupilID_PupilLK.
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                ' The lookup is read once into a local, so the Nothing check and the field read
                ' below use the same instance.
                Dim lookup As LKPupilViewModel = PupilID_PupilLK
                If lookup Is Nothing Then
                    ' With no pupil lookup the date is Nothing, which _Formatted renders as "" and
                    ' _Visible treats as empty.
                    result = Nothing
                Else
                    result = lookup.AssistedPurchaseDate
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted As String
        Get
            Dim result As String = ""
            ' When UserGetFormattedValue returns True, the built-in format is skipped and result
            ' is returned as that call left it; otherwise the date is formatted below.
            If Not UserGetFormattedValue("PupilID_AssistedPurchaseDate", result) Then
                ' A date without a value keeps the initial "", so the format call is never made
                ' for Nothing.
                If PupilID_AssistedPurchaseDate.HasValue Then
                    ' Uses CurrentUICulture, so the abbreviated month name follows the user's
                    ' display language. The pattern gives a two-digit day, the month abbreviation
                    ' and a two-digit year, joined by hyphens. Each call reads the date getter
                    ' again, and so the lookup again.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_AssistedPurchaseDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc gets first say on the caption under the prefixed name
            ' PupilID_AssistedPurchaseDate. The language lookup is passed the bare key
            ' AssistedPurchaseDate together with the literal caption.
            If Not UserGetLabelDsc("PupilID_AssistedPurchaseDate", result) Then
                result = XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A nullable date counts as empty only when HasValue is False, so any
                        ' stored date shows the field in ViewMode 0.
                        If Not PupilID_AssistedPurchaseDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 50 is declared on the attribute only; the getter returns whatever text the lookup
    ''' holds, without trimming or checking its length.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property Remission_RemissionDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a literal placeholder that names the column, so no lookup is
                ' needed.
                result = "(RemissionDsc Value)"
            Else
                ' Remission_RemissionLK feeds every Remission_ value getter in this file, so all
                ' of them fall back to their defaults together when no remission lookup is set.
                Dim lookup As LKRemissionViewModel = Remission_RemissionLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.RemissionDsc
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Label As String
        Get
            Dim result As String = ""
            ' The language key RemissionDsc is paired with the shorter caption Remission, not with
            ' the column name spelled out.
            If Not UserGetLabelDsc("Remission_RemissionDsc", result) Then
                result = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing and "" both hide the description in ViewMode 0, because the VB
                        ' string comparison treats them as equal.
                        If Remission_RemissionDsc = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reads the same remission lookup as RemissionDsc, but the attribute declares MaxLength 500;
    ''' longer text is still returned unchanged.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public ReadOnly Property Remission_RemissionFullDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(RemissionFullDsc Value)"
            Else
                Dim lookup As LKRemissionViewModel = Remission_RemissionLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.RemissionFullDsc
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Label As String
        Get
            Dim result As String = ""
            ' The hook name Remission_RemissionFullDsc and the language key RemissionFullDsc
            ' differ only by the prefix, which the language lookup never sees.
            If Not UserGetLabelDsc("Remission_RemissionFullDsc", result) Then
                result = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Same empty test as the short description; a full description of spaces
                        ' is not "" and therefore shows.
                        If Remission_RemissionFullDsc = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Declared with MaxLength 1. The formatting below recognises only the single letters P and V.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property Remission_RemissionType As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns P, so the formatted text in design mode reads Percentage
                ' Remission.
                result = "P"
            Else
                Dim lookup As LKRemissionViewModel = Remission_RemissionLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.RemissionType
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Remission_RemissionType", result) Then
                ' The explicit Nothing check returns "" for a missing type before Select Case is
                ' reached.
                If Remission_RemissionType Is Nothing Then
                    result = ""
                Else
                    ' Maps the code to a caption: P gives Percentage Remission and V gives Value
                    ' Remission. Any other code, including "", gives "".
                    Select Case Remission_RemissionType
                        Case "P"
                            result = "Percentage Remission"
                        Case "V"
                            result = "Value Remission"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
            Dim result As String = ""
            ' Only the caption of the field is localised here; the two option captions in
            ' _Formatted are fixed English strings.
            If Not UserGetLabelDsc("Remission_RemissionType", result) Then
                result = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Compares the raw code, not the formatted text. An unrecognised code such
                        ' as X therefore still shows the field in ViewMode 0, even though
                        ' _Formatted renders it as "".
                        If Remission_RemissionType = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the P option alone. Unlike the field itself, it ignores ViewMode and the
    ''' current type, so Notspecified always shows it and only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the percentage option, under the hook name
    ''' Remission_RemissionType_ValueRemission; the two options are controlled independently.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A Single that falls back to 0.0F when no lookup exists. Readers of this property cannot tell
    ''' that fallback from a real zero.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property Remission_RemissionValue As Single
        Get
            Dim result As Single
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1.0F, a non-zero value, so the field passes the ViewMode 0
                ' empty test below.
                result = 1.0F
            Else
                Dim lookup As LKRemissionViewModel = Remission_RemissionLK
                If lookup Is Nothing Then
                    result = 0.0F
                Else
                    result = lookup.RemissionValue
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Remission_RemissionValue", result) Then
                ' String.Format without a provider uses CurrentCulture, while the date above uses
                ' the UI culture. For example, 12.5 becomes "12.5" or "12,5" depending on the
                ' decimal separator, and a missing lookup shows "0".
                result = String.Format("{0}", Remission_RemissionValue)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_RemissionValue", result) Then
                ' Key RemissionValue with caption Remission Value; the hook sees the prefixed name
                ' Remission_RemissionValue.
                result = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Exact float comparison: only a value of exactly zero hides the field, so
                        ' 0.001 still shows in ViewMode 0. A missing lookup also lands here,
                        ' because the getter returns 0.0F for it.
                        If Remission_RemissionValue = 0.0F Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Design mode and a missing lookup both give False, the same as a stored False.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblRemission", "AvailableOnline")>
    Public ReadOnly Property Remission_AvailableOnline As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKRemissionViewModel = Remission_RemissionLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.AvailableOnline
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableOnline_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_AvailableOnline", result) Then
                result = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' For this Boolean field no value counts as empty: under Notspecified both ViewMode branches
    ''' give True, so only a Hide from the hook removes it.
    ''' </summary>
    Public ReadOnly Property Remission_AvailableOnline_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The ViewMode test has no effect on the result here; both branches give True.
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same fallback as AvailableOnline: False in design mode, False with no lookup, otherwise the
    ''' lookup's flag.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKRemissionViewModel = Remission_RemissionLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.AvailableForSchoolsPortal
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_AvailableForSchoolsPortal", result) Then
                result = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown under Notspecified whatever the flag holds, matching AvailableOnline.
    ''' </summary>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_AvailableForSchoolsPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A third Boolean from the remission lookup, with the same False fallbacks as the two above.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblRemission", "RequestEvidence")>
    Public ReadOnly Property Remission_RequestEvidence As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKRemissionViewModel = Remission_RemissionLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.RequestEvidence
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RequestEvidence_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_RequestEvidence", result) Then
                result = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the other Boolean fields: never hidden for being False, only through the hook.
    ''' </summary>
    Public ReadOnly Property Remission_RequestEvidence_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_RequestEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A Guid? that stays Nothing when no remission lookup exists, so _Visible can tell a missing
    ''' value from a present one.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblRemission", "Funding")>
    Public ReadOnly Property Remission_Funding As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKRemissionViewModel = Remission_RemissionLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Funding
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_Funding_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_Funding", result) Then
                result = XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_Funding_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Unlike the Boolean fields, a Guid with no value hides in ViewMode 0.
                        If Not Remission_Funding.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Holds a bit set that _Formatted names flag by flag. A value of 0 means no bit is set, and it
    ''' is also what a missing lookup returns.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, which _Formatted renders as Centre Tuition.
                result = 1
            Else
                Dim lookup As LKRemissionViewModel = Remission_RemissionLK
                If lookup Is Nothing Then
                    result = 0
                Else
                    result = lookup.ServiceTypeCategoryGroup
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim result As String = ""
            ' Builds the caption by testing nine single bits and joining each matched name with "
            ' And ". A value with none of those bits, including 0, yields "".
            If Not UserGetFormattedValue("Remission_ServiceTypeCategoryGroup", result) Then
                ' Bits are tested in the order 1, 128, 16, 2, 256, 32, 4, 64, 8, and that order,
                ' not numeric order, sets the order of names in the output. For example, 130 (128
                ' + 2) gives "Exams And School Tuition", and 5 (1 + 4) gives "Centre Tuition And
                ' HomeTuition".
                If (Remission_ServiceTypeCategoryGroup And 1) <> 0 Then
                    ' A separator is added only once result is non-empty, so the first matched
                    ' name gets no leading " And ". This relies on result still being "" after a
                    ' hook call that returned False.
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Centre Tuition"
                End If
                If (Remission_ServiceTypeCategoryGroup And 128) <> 0 Then
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Exams"
                End If
                If (Remission_ServiceTypeCategoryGroup And 16) <> 0 Then
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Resource Hire"
                End If
                If (Remission_ServiceTypeCategoryGroup And 2) <> 0 Then
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "School Tuition"
                End If
                If (Remission_ServiceTypeCategoryGroup And 256) <> 0 Then
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Studies"
                End If
                If (Remission_ServiceTypeCategoryGroup And 32) <> 0 Then
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Auditions"
                End If
                If (Remission_ServiceTypeCategoryGroup And 4) <> 0 Then
                    If result <> "" Then
                        result &= " And "
                    End If
                    ' Written as HomeTuition without a space, unlike the other names; anything
                    ' that matches on this output text must use that exact spelling.
                    result &= "HomeTuition"
                End If
                If (Remission_ServiceTypeCategoryGroup And 64) <> 0 Then
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Events"
                End If
                ' Bits other than the nine tested, for example 512, add nothing, so 512 alone
                ' formats as "".
                If (Remission_ServiceTypeCategoryGroup And 8) <> 0 Then
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Group Membership"
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_ServiceTypeCategoryGroup", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Hidden in ViewMode 0 only when no bit at all is set. A value such as
                        ' 512, with no named bit, still shows the field even though its formatted
                        ' text is empty.
                        If Remission_ServiceTypeCategoryGroup = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The nine per-flag visibility getters that follow share this shape. Each asks the hook under
    ''' its own name and defaults to shown, whatever bits the current value holds.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Exams is tested second in _Formatted, yet its visibility is decided on its own, with no link
    ''' to that order.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Another nullable Guid from the remission lookup. It is not what ServiceType_ServiceTypeDsc
    ''' reads; that getter goes through ServiceType_ServiceTypeLK.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblRemission", "ServiceType")>
    Public ReadOnly Property Remission_ServiceType As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKRemissionViewModel = Remission_RemissionLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.ServiceType
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Key ServiceType and caption Service Type; the hook is asked first under
    ''' Remission_ServiceType.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_ServiceType", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' As with Funding, a missing Guid hides the field in ViewMode 0, and any
                        ' value shows it.
                        If Not Remission_ServiceType.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A Byte, so values run from 0 to 255; a missing lookup gives 0.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblRemission", "FromSchoolYear")>
    Public ReadOnly Property Remission_FromSchoolYear As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim lookup As LKRemissionViewModel = Remission_RemissionLK
                If lookup Is Nothing Then
                    result = 0
                Else
                    result = lookup.FromSchoolYear
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_FromSchoolYear_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_FromSchoolYear", result) Then
                result = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown in both ViewModes under Notspecified, so a 0 year from a missing lookup is still
    ''' displayed. ServiceTypeCategoryGroup differs here: a 0 there hides in ViewMode 0.
    ''' </summary>
    Public ReadOnly Property Remission_FromSchoolYear_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Mirrors FromSchoolYear, with the same Byte range and the same 0 and 1 fallbacks. Nothing
    ''' here checks how the two years relate to each other.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblRemission", "ToSchoolYear")>
    Public ReadOnly Property Remission_ToSchoolYear As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim lookup As LKRemissionViewModel = Remission_RemissionLK
                If lookup Is Nothing Then
                    result = 0
                Else
                    result = lookup.ToSchoolYear
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_ToSchoolYear_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_ToSchoolYear", result) Then
                result = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same always-shown rule as FromSchoolYear under Notspecified.
    ''' </summary>
    Public ReadOnly Property Remission_ToSchoolYear_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Only a caption and a visibility rule exist here for Archive, keyed under Remission_Archive
    ''' with the bare language key Archive.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown in either ViewMode unless the hook says Hide or returns an unlisted enum value.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Remission_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reads the service-type lookup rather than Remission_RemissionLK, so its value is filled or
    ''' Nothing independently of the remission fields.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(ServiceTypeDsc Value)"
            Else
                ' As with the other lookups, the instance is read once so the Nothing check and
                ' the field read see the same object; no lookup yields Nothing.
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.ServiceTypeDsc
                End If
            End If
            Return result
        End Get
    End Property

#End Region

End Class
