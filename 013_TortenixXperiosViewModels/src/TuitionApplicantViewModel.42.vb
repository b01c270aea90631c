' Exposes read-only fields of the lookup view model returned by ProgressedFrom_TuitionApplicantLK,
' each with companion Label and Visible properties and, for numbers and the date, a Formatted one.
' A value getter returns a fixed placeholder when Bootstrapper.IsDesignMode is set, Nothing (or 0
' for the Byte field) when there is no lookup, and otherwise the lookup's member of the same name.
' Label getters let UserGetLabelDsc supply the text first and otherwise ask XperiosLanguage using
' the field name without its ProgressedFrom_ prefix. Visible getters defer to
' UserCodeCheckVisibility, and only when it answers Notspecified do they apply a default that
' depends on ViewMode and on whether the value is empty. No value is cached and no setter exists,
' so each read re-evaluates against the current lookup, ViewMode and user hooks.
Imports SkiaSharp
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Microsoft.CodeAnalysis
Imports System.Net.NetworkInformation
Imports Microsoft.SqlServer.Management.SqlParser.SqlCodeDom

Partial Public Class TuitionApplicantViewModel

#Region "Fields and Properties"

    ''' <summary>
    ''' Label lookup: result starts as "" and is returned as it stands after UserGetLabelDsc
    ''' whenever that call returns True, so a user label reported as found wins even when it is
    ''' empty. Otherwise the language lookup is asked for PupilDOB with "Pupil DOB" as the second
    ''' argument; the override key keeps the ProgressedFrom_ prefix while the language key drops it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_PupilDOB_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_PupilDOB", result) Then
                result = XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility decision order: an explicit Hide or Show from UserCodeCheckVisibility wins, and
    ''' any enum value other than the three listed falls to Case Else and hides the field. With
    ''' Notspecified, ViewMode 0 shows the field only when the value is present, and every other
    ''' ViewMode shows it even when empty.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_PupilDOB_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_PupilDOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' HasValue is tested directly on the nullable date, so a missing lookup
                        ' and a null date on an existing lookup both hide the field in ViewMode 0.
                        If Not ProgressedFrom_PupilDOB.HasValue Then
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
    ''' Value getter: design mode returns a constant Guid parsed from text so bindings have
    ''' something to show without data. At runtime the lookup is read once into lk, so the null test
    ''' and the member read use the same object; a missing lookup yields Nothing instead of a
    ''' null-reference error.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VATCode")>
    Public ReadOnly Property ProgressedFrom_VATCode As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Every value getter below repeats this read-once, null-check, then pass-through
                ' sequence against the same lookup property; none of them transforms the value.
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.VATCode
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Both GetLanguageString arguments are the same text here, unlike the spaced second arguments
    ''' used by most other labels, so the raw key text is what is passed as the default.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_VATCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_VATCode", result) Then
                result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same decision order as the other Visible getters; the emptiness test is HasValue on the
    ''' nullable Guid, so in ViewMode 0 an absent lookup hides this field.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_VATCode_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Example: lookup present with VATCode set gives HasValue True and the
                        ' field shows; lookup absent makes ProgressedFrom_VATCode Nothing and the
                        ' field hides.
                        If Not ProgressedFrom_VATCode.HasValue Then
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
    ''' Design mode returns a bracketed placeholder naming the column; at runtime lk.RemissionDsc is
    ''' returned unchanged, with no trimming or truncation to the attribute's MaxLength of 50 done
    ''' in this getter.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property ProgressedFrom_RemissionDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(RemissionDsc Value)"
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.RemissionDsc
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' When the hook finds no user label, the result is whatever the language lookup returns for
    ''' RemissionDsc with "Remission" as the second argument; the shorter default differs from the
    ''' field's own name.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_RemissionDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_RemissionDsc", result) Then
                result = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the remission description follows the shared Hide/Show/Notspecified order;
    ''' the ViewMode 0 test below is a string emptiness check rather than HasValue.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_RemissionDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' VB's = operator on strings treats Nothing as equal to "", so a missing
                        ' lookup (value Nothing) and an empty description both hide the field in
                        ' ViewMode 0 without a separate null check.
                        If ProgressedFrom_RemissionDsc = "" Then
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
    ''' Returns the lookup's RemissionType code as it stands; no mapping from the code to
    ''' descriptive text happens in this getter, so bindings receive the raw character.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_RemissionType As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(RemissionType Value)"
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.RemissionType
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The override key carries the ProgressedFrom_ prefix so a user label can differ from the one
    ''' given to the unprefixed RemissionType field, while the language key is shared with it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_RemissionType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_RemissionType", result) Then
                result = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the remission type code: Hide and Show from the user hook are final,
    ''' Notspecified falls through to the ViewMode rule.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_RemissionType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Example: a RemissionType of " " (one space) is not equal to "", so the
                        ' field stays visible in ViewMode 0; only Nothing or "" hide it.
                        If ProgressedFrom_RemissionType = "" Then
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
    ''' Nullable Single: design mode gives 1.0, a missing lookup gives Nothing, otherwise
    ''' lk.RemissionValue; Nothing is kept distinct from zero, which the Visible test below depends
    ''' on.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property ProgressedFrom_RemissionValue As Single?
        Get
            Dim result As Single?
            If Bootstrapper.IsDesignMode Then
                result = 1.0F
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.RemissionValue
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the text; otherwise String.Format with "{0}" and no
    ''' provider uses the current culture, so 2.5 shows as "2.5" under a culture with a dot decimal
    ''' separator and "2,5" under one with a comma. A null value boxes to Nothing, which
    ''' String.Format renders as an empty string.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_RemissionValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("ProgressedFrom_RemissionValue", result) Then
                result = String.Format("{0}", ProgressedFrom_RemissionValue)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label resolution mirrors the other labels: user override under the prefixed key, else the
    ''' language text for RemissionValue with "Remission Value" as default.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_RemissionValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_RemissionValue", result) Then
                result = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the remission value: the explicit user rule first, then for Notspecified a
    ''' ViewMode 0 check that compares the value with zero.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_RemissionValue_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' This is a lifted nullable comparison: when the value is Nothing, Nothing
                        ' = 0 yields Nothing, which If treats as False, so the Else branch runs
                        ' and the field shows. Example: 0 gives hidden, 12.5 gives shown, Nothing
                        ' gives shown; only an actual zero hides it.
                        If ProgressedFrom_RemissionValue = 0 Then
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
    ''' Subsidy description from the lookup, passed through unchanged; design mode substitutes a
    ''' bracketed placeholder so layouts show a non-empty string.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property ProgressedFrom_SubsidyDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(SubsidyDsc Value)"
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.SubsidyDsc
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language text for SubsidyDsc with "Subsidy" as default only when
    ''' UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_SubsidyDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_SubsidyDsc", result) Then
                result = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same Hide/Show/Notspecified order as the remission fields; the paired remission and subsidy
    ''' properties share identical visibility logic and differ only in the key and value read.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_SubsidyDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing compares equal to "" here as well, so in ViewMode 0 the field
                        ' hides both when there is no lookup and when the description is empty.
                        If ProgressedFrom_SubsidyDsc = "" Then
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
    ''' One-character subsidy type code, returned raw from the lookup or Nothing when there is none;
    ''' the attribute's MaxLength of 1 is not checked in this getter.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_SubsidyType As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(SubsidyType Value)"
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.SubsidyType
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override key ProgressedFrom_SubsidyType, language key SubsidyType; an override reported as
    ''' found is returned even if it left result as "".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_SubsidyType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_SubsidyType", result) Then
                result = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Subsidy type visibility: user rule first; in any ViewMode other than 0 an unspecified rule
    ''' shows the field even when the code is empty.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_SubsidyType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Example: SubsidyType "A" shows the field in ViewMode 0, "" or Nothing
                        ' hides it.
                        If ProgressedFrom_SubsidyType = "" Then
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
    ''' Nullable Single pass-through mirroring RemissionValue: 1.0 in design mode, Nothing without a
    ''' lookup, else lk.SubsidyValue.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property ProgressedFrom_SubsidyValue As Single?
        Get
            Dim result As Single?
            If Bootstrapper.IsDesignMode Then
                result = 1.0F
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.SubsidyValue
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Fallback formatting is culture-sensitive through String.Format's default provider; a null
    ''' SubsidyValue produces "" and a value of 0 produces "0", so the formatted text still
    ''' distinguishes the two.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_SubsidyValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("ProgressedFrom_SubsidyValue", result) Then
                result = String.Format("{0}", ProgressedFrom_SubsidyValue)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User label first, else the language text for SubsidyValue with "Subsidy Value" as default.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_SubsidyValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_SubsidyValue", result) Then
                result = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Subsidy value visibility resolves the user rule first and only then the ViewMode 0 zero
    ''' test.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_SubsidyValue_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The nullable comparison yields Nothing for a null SubsidyValue, and If
                        ' treats that as False, so a missing value leaves the field shown while a
                        ' stored 0 hides it in ViewMode 0.
                        If ProgressedFrom_SubsidyValue = 0 Then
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
    ''' Activity plan description from the lookup, up to the attribute's MaxLength of 100; returned
    ''' unchanged, Nothing when there is no lookup.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property ProgressedFrom_ActivityPlanDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(ActivityPlanDsc Value)"
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.ActivityPlanDsc
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The language default "Activity Plan" drops the Dsc suffix that the key keeps.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ActivityPlanDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_ActivityPlanDsc", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Activity plan visibility follows the shared order; explicit Show keeps the field visible
    ''' even when the description is empty.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ActivityPlanDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Empty-string comparison treats Nothing as "", so no lookup means hidden
                        ' in ViewMode 0.
                        If ProgressedFrom_ActivityPlanDsc = "" Then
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
    ''' Unlike the table-qualified attributes above, this one passes "" as its first argument; the
    ''' getter itself still reads lk.FirstName the same way.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_FirstName As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(FirstName Value)"
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.FirstName
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User label for ProgressedFrom_FirstName if the hook reports one, otherwise the language text
    ''' for FirstName with "First Name" as default.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_FirstName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_FirstName", result) Then
                result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' First name visibility: Hide or Show from the hook is final; Notspecified shows in any
    ''' ViewMode except 0, where an empty name hides it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_FirstName_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Example: FirstName "Sam" shows, "" or a missing lookup hides, in
                        ' ViewMode 0.
                        If ProgressedFrom_FirstName = "" Then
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
    ''' Last name pass-through with the same empty first attribute argument and MaxLength of 30 as
    ''' FirstName; a bracketed placeholder is returned in design mode.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_LastName As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(LastName Value)"
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.LastName
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Resolved like the first-name label: user override, then language text for LastName with
    ''' "Last Name" as default.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LastName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_LastName", result) Then
                result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Last name visibility matches first name visibility, so the two can hide independently when
    ''' only one is empty.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LastName_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing = "" is True in VB, which is why no lookup hides the field here
                        ' too.
                        If ProgressedFrom_LastName = "" Then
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
    ''' Nullable Boolean: design mode gives False, a missing lookup gives Nothing, otherwise
    ''' lk.BlockAllCommunication; Nothing, False and True stay distinct.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ProgressedFrom_BlockAllCommunication As Boolean?
        Get
            Dim result As Boolean?
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.BlockAllCommunication
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default label text "Block All Communication" is used only when the user hook supplies none.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_BlockAllCommunication_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_BlockAllCommunication", result) Then
                result = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' For this field the Notspecified case applies no emptiness test: both ViewMode branches set
    ''' True, so only an explicit Hide or an unlisted enum value hides it, even when the value is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_BlockAllCommunication_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_BlockAllCommunication")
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
    ''' Venue contact name from the lookup, MaxLength 100 in the attribute, Nothing without a
    ''' lookup; design mode returns a bracketed placeholder.
    ''' </summary>
    <VSEditor("tblContact", "VenueContactName", MaxLength:=100)>
    Public ReadOnly Property ProgressedFrom_VenueContactName As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(ContactName Value)"
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.VenueContactName
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User label first, else language text for VenueContactName with "Venue Contact Name" as
    ''' default.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_VenueContactName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_VenueContactName", result) Then
                result = XperiosLanguage.GetLanguageString("VenueContactName", "Venue Contact Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Venue contact name visibility uses the shared order; in ViewMode 0 an empty or missing name
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_VenueContactName_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_VenueContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Empty string and Nothing both satisfy this test, so the two cases are
                        ' not told apart.
                        If ProgressedFrom_VenueContactName = "" Then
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
    ''' Non-nullable Byte: a missing lookup returns 0 instead of Nothing, so callers cannot tell an
    ''' absent lookup from a stored 0; design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = 0
                Else
                    result = lk.ServiceTypeCategory
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the service type category: user override, else language text with "Service Type
    ''' Category" as default.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_ServiceTypeCategory", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' As with BlockAllCommunication, Notspecified yields True in every ViewMode, so a 0 category,
    ''' including the 0 returned without a lookup, stays visible unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_ServiceTypeCategory")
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
    ''' Nullable date: design mode returns a fixed date converted by CDate, a missing lookup returns
    ''' Nothing, otherwise lk.DOB.
    ''' </summary>
    <VSEditor("", "DOB")>
    Public ReadOnly Property ProgressedFrom_DOB As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.DOB
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Formatting: a user-formatted value wins; otherwise a date is rendered as two-digit day,
    ''' abbreviated month name and two-digit year using CurrentUICulture, not CurrentCulture, so
    ''' month names follow the UI language. A null date leaves result as "".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DOB_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("ProgressedFrom_DOB", result) Then
                If ProgressedFrom_DOB.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_DOB)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Both language arguments are "DOB", so the default text equals the key.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DOB_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_DOB", result) Then
                result = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Date-of-birth visibility: user rule first; with Notspecified, ViewMode 0 hides a null date
    ''' and any other ViewMode shows it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DOB_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' HasValue is used because a date cannot be compared with "" or 0; a
                        ' missing lookup gives Nothing and so hides the field.
                        If Not ProgressedFrom_DOB.HasValue Then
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
    ''' Nullable Integer pass-through: 1 in design mode, Nothing without a lookup, else
    ''' lk.SchoolYearOffset; negative values pass through unchanged.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property ProgressedFrom_SchoolYearOffset As Integer?
        Get
            Dim result As Integer?
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.SchoolYearOffset
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User label first, else language text for SchoolYearOffset with "School Year Offset" as
    ''' default.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_SchoolYearOffset_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_SchoolYearOffset", result) Then
                result = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' School year offset visibility: explicit user rule, then the ViewMode 0 zero test.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_SchoolYearOffset_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Lifted comparison again: Nothing = 0 is Nothing, treated as False by If,
                        ' so a null offset shows. Example: -1 shows, 0 hides, Nothing shows, in
                        ' ViewMode 0.
                        If ProgressedFrom_SchoolYearOffset = 0 Then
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
    ''' Teacher first name from the lookup, with the empty first attribute argument and MaxLength of
    ''' 30 like the applicant name fields.
    ''' </summary>
    <VSEditor("", "TeacherFirstName", MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_TeacherFirstName As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(TeacherFirstName Value)"
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.TeacherFirstName
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User label first, else language text for TeacherFirstName with "Teacher First Name" as
    ''' default.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TeacherFirstName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_TeacherFirstName", result) Then
                result = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Teacher first name visibility: Hide, Show, then the ViewMode rule; unlisted enum values
    ''' hide.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TeacherFirstName_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing equals "" under VB string comparison, so no lookup hides the
                        ' field in ViewMode 0.
                        If ProgressedFrom_TeacherFirstName = "" Then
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
    ''' Teacher last name pass-through; design mode returns a bracketed placeholder, a missing
    ''' lookup returns Nothing.
    ''' </summary>
    <VSEditor("", "TeacherLastName", MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_TeacherLastName As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(TeacherLastName Value)"
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.TeacherLastName
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User label first, else language text for TeacherLastName with "Teacher Last Name" as
    ''' default.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TeacherLastName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_TeacherLastName", result) Then
                result = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Teacher last name visibility follows the same order as teacher first name, evaluated
    ''' separately.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TeacherLastName_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedFrom_TeacherLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Example: TeacherLastName "Lee" shows in ViewMode 0; "" or a missing
                        ' lookup hides it.
                        If ProgressedFrom_TeacherLastName = "" Then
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
    ''' Activity rate description, the longest text here with MaxLength 500 in the attribute;
    ''' returned unchanged from the lookup, Nothing when there is none.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ProgressedFrom_ActivityRateDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(ActivityRateDsc Value)"
            Else
                Dim lk As LKTuitionApplicantViewModel = ProgressedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    result = Nothing
                Else
                    result = lk.ActivityRateDsc
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User label first, else language text for ActivityRateDsc with "Activity Rate" as default;
    ''' unlike the other fields, no Visible companion for this one appears alongside it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ActivityRateDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_ActivityRateDsc", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return result
        End Get
    End Property

#End Region

End Class
