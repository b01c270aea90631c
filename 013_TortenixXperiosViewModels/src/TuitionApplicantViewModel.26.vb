' Exposes the fields of the record held in ProspectusItem_ProspectusItemLK to a view as read-only
' properties. Most fields come as a value getter, a Label getter and a Visible getter, and
' Frequency also has a Formatted getter and per-option visibility. Label, Formatted and Visible
' first ask user code (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility). Only when
' user code gives no answer do they fall back to XperiosLanguage text or to built-in rules based
' on ViewMode and on whether the value is empty. Value getters return fixed values when
' Bootstrapper.IsDesignMode is set, and the Visible getters read those same values, so design mode
' also changes what is shown. Nothing is cached, and every getter recomputes from the lookup
' record and ViewMode each time it is read.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Linq.Expressions
Imports System.Reflection.Metadata.Ecma335
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel

#Region "Default Visibility Options"

#Region "Prospectus Item"
    ''' <summary>
    ''' Label text is resolved in two steps. If UserGetLabelDsc returns True, the text it passed
    ''' back through res is used. Otherwise XperiosLanguage is asked for the key ToSchoolYear, with
    ''' an English text supplied alongside. Every Label getter in this region follows this order and
    ''' differs only in its override key and language key.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ToSchoolYear_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem_ToSchoolYear", res) = False Then
                Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            Else
                Return res
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility is resolved in three tiers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright. Notspecified hands over to the built-in rule: hide in List view when the
    ''' field is empty, show in every other view mode. Any other result hides the field.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' This uses = Nothing rather than Is Nothing. VB then compares the
                            ' value with the default value of ProspectusItem_ToSchoolYear's type
                            ' instead of testing for a missing reference, so a field holding that
                            ' default is hidden in List view.
                            If Me.ProspectusItem_ToSchoolYear = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads TeacherID from the lookup record through ?., so a missing record yields Nothing
    ''' instead of throwing. In design mode a Guid parsed from a literal is returned and the record
    ''' is never read. The nullable result is what ProspectusItem_TeacherID_Visible tests.
    ''' </summary>
    <VSEditor("tblProspectusItem", "TeacherID")>
    Public ReadOnly Property ProspectusItem_TeacherID As Guid?
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                ' The parsed Guid is never Nothing, so in design mode the List-view test in
                ' ProspectusItem_TeacherID_Visible finds a value and shows the field.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ProspectusItem_ProspectusItemLK?.TeacherID
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ProspectusItem_TeacherID is the same key the visibility getter passes to
    ''' user code. The language key is the same name without the ProspectusItem_ prefix.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_TeacherID_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem_TeacherID", res) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            Else
                Return res
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same three tiers as ToSchoolYear, but the List-view test is Is Nothing on a
    ''' Guid?. Only a missing TeacherID, or a missing lookup record, hides it, and any Guid value
    ''' counts as present.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Example: in List view with ProspectusItem_ProspectusItemLK set to
                            ' Nothing, ProspectusItem_TeacherID is Nothing through ?. and this
                            ' branch hides the field. In Create or Update view the same state
                            ' falls to Case Else and shows it.
                            If Me.ProspectusItem_TeacherID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as TeacherID, reading Activity from the lookup record. The visibility getter
    ''' reads this property by name, so renaming it or changing it to a non-nullable type also
    ''' changes how the Is Nothing test behaves there.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Activity")>
    Public ReadOnly Property ProspectusItem_Activity As Guid?
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ProspectusItem_ProspectusItemLK?.Activity
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key is ProspectusItem_Activity and the language key is Activity. The English
    ''' text passed in is the same word.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Activity_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem_Activity", res) = False Then
                Return XperiosLanguage.GetLanguageString("Activity", "Activity")
            Else
                Return res
            End If
        End Get
    End Property

    ''' <summary>
    ''' The empty-in-List rule uses Is Nothing. An unresolved lookup record hides the field in List
    ''' view as well, because ?. carries Nothing through to ProspectusItem_Activity.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.ProspectusItem_Activity Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads ResourceGroup from the lookup record. It returns Nothing when the record is missing,
    ''' and the parsed Guid in design mode.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ResourceGroup")>
    Public ReadOnly Property ProspectusItem_ResourceGroup As Guid?
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ProspectusItem_ProspectusItemLK?.ResourceGroup
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override key ProspectusItem_ResourceGroup, language key ResourceGroup.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ResourceGroup_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem_ResourceGroup", res) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            Else
                Return res
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hidden in List view only when ProspectusItem_ResourceGroup is Nothing. Every other view mode
    ''' shows it unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.ProspectusItem_ResourceGroup Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The four ActivityRate getters are identical apart from the column they read. The VSEditor
    ''' column name, the record member, the override keys and the language key all end in the same
    ''' digit and must stay in step when one is added or renamed.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate1")>
    Public ReadOnly Property ProspectusItem_ActivityRate1 As Guid?
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ProspectusItem_ProspectusItemLK?.ActivityRate1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override key ProspectusItem_ActivityRate1, language key ActivityRate1. The English text adds
    ''' spaces and keeps the digit.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ActivityRate1_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem_ActivityRate1", res) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRate1", "Activity Rate 1")
            Else
                Return res
            End If
        End Get
    End Property

    ''' <summary>
    ''' A missing rate hides the field in List view only. Create, Update and any other non-List mode
    ''' show it under Notspecified.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ActivityRate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_ActivityRate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.ProspectusItem_ActivityRate1 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second rate, read from ActivityRate2 with the same Nothing propagation and design-mode Guid
    ''' as ActivityRate1.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate2")>
    Public ReadOnly Property ProspectusItem_ActivityRate2 As Guid?
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ProspectusItem_ProspectusItemLK?.ActivityRate2
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ActivityRate2_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem_ActivityRate2", res) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRate2", "Activity Rate 2")
            Else
                Return res
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as ActivityRate1, keyed ProspectusItem_ActivityRate2.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ActivityRate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_ActivityRate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.ProspectusItem_ActivityRate2 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third rate, read from ActivityRate3 in the same way.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate3")>
    Public ReadOnly Property ProspectusItem_ActivityRate3 As Guid?
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ProspectusItem_ProspectusItemLK?.ActivityRate3
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ActivityRate3_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem_ActivityRate3", res) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRate3", "Activity Rate 3")
            Else
                Return res
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule, keyed ProspectusItem_ActivityRate3.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ActivityRate3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_ActivityRate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.ProspectusItem_ActivityRate3 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fourth rate, read from ActivityRate4 in the same way.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate4")>
    Public ReadOnly Property ProspectusItem_ActivityRate4 As Guid?
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ProspectusItem_ProspectusItemLK?.ActivityRate4
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ActivityRate4_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem_ActivityRate4", res) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRate4", "Activity Rate 4")
            Else
                Return res
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule, keyed ProspectusItem_ActivityRate4.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ActivityRate4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_ActivityRate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.ProspectusItem_ActivityRate4 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Guid? fields above, this returns a non-nullable Guid. A missing lookup record, or
    ''' a Nothing VATCode on it, is turned into Guid.Empty by If(...), so callers never receive
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblProspectusItem", "VATCode")>
    Public ReadOnly Property ProspectusItem_VATCode As Guid
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' If(...) with two arguments returns its first argument unless that is Nothing.
                ' This removes the nullability that ?. introduces.
                Return If(ProspectusItem_ProspectusItemLK?.VATCode, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_VATCode_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem_VATCode", res) = False Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return res
            End If
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the field always shows, in every view mode. No empty-value test is made,
    ''' so the Guid.Empty produced for a missing record still displays in List view.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns Nothing, which converts to the Byte default of 0. Outside design mode a
    ''' missing record also gives 0 through If(...). Either way ProspectusItem_Frequency_Formatted
    ''' then matches that number against the FrequencyEnum values.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Frequency")>
    Public ReadOnly Property ProspectusItem_Frequency As Byte
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Return If(ProspectusItem_ProspectusItemLK?.Frequency, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' A UserGetFormattedValue override takes precedence. Only when it returns False is the text
    ''' chosen from the stored Byte. Example: a Frequency equal to the numeric value of
    ''' FrequencyEnum.Termly returns Termly.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Frequency_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("ProspectusItem_Frequency", value) = False Then
                ' The Byte is matched against the FrequencyEnum values. Any value matching none of the
                ' three falls to Case Else and shows as an empty string.
                Select Case Me.ProspectusItem_Frequency
                    Case ProspectusItemModel.FrequencyEnum.None
                        ' These three texts are fixed English strings and do not pass through
                        ' XperiosLanguage, unlike the Label getters. Changing them changes the
                        ' displayed value in every language.
                        Return "None"
                    Case ProspectusItemModel.FrequencyEnum.Daily
                        Return "Daily"
                    Case ProspectusItemModel.FrequencyEnum.Termly
                        Return "Termly"
                    Case Else
                        Return ""
                End Select
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override key ProspectusItem_Frequency, language key Frequency. The English text is the same
    ''' word.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Frequency_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem_Frequency", res) = False Then
                Return XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            Else
                Return res
            End If
        End Get
    End Property

    ''' <summary>
    ''' This built-in rule is stricter than for the other fields. Under Notspecified the field is
    ''' hidden in List view whatever its value, shown only in Create and Update, and hidden in any
    ''' other view mode. An explicit Show from user code is the only way it appears in List view.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Frequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Frequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return False
                        Case TortenixCoreEnums.ViewModeEnum.Create,
                             TortenixCoreEnums.ViewModeEnum.Update
                            'If form is on edit or create, show
                            Return True
                        ' For most fields above, the Case Else after List shows the field. Here
                        ' any view mode other than Create or Update hides it.
                        Case Else
                            'default to not showing in case of error
                            Return False
                    End Select
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each Frequency option has its own visibility, keyed ProspectusItem_Frequency_ plus the
    ''' option name. Under Notspecified the option shows whatever the ViewMode and whether or not
    ''' the parent Frequency field is visible.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Frequency_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Frequency_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the None option, keyed ProspectusItem_Frequency_Daily. User code can hide this
    ''' one option while keeping the others.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Frequency_Daily_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Frequency_Daily")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the None option, keyed ProspectusItem_Frequency_Termly.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Frequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Frequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1 rather than 0, so the nonzero test in the visibility getter shows the
    ''' field in design mode. At run time a missing record gives 0.
    ''' </summary>
    <VSEditor("tblProspectusItem", "MinimumFrequencyUnit")>
    Public ReadOnly Property ProspectusItem_MinimumFrequencyUnit As Integer
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(ProspectusItem_ProspectusItemLK?.MinimumFrequencyUnit, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for ProspectusItem_MinimumFrequencyUnit
    ''' </summary>
    ''' <returns>ProspectusItem_MinimumFrequencyUnit Label</returns>
    Public ReadOnly Property ProspectusItem_MinimumFrequencyUnit_Label As String
        Get
            ' Override key ProspectusItem_MinimumFrequencyUnit, language key MinimumFrequencyUnit.
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem_MinimumFrequencyUnit", res) = False Then
                Return XperiosLanguage.GetLanguageString("MinimumFrequencyUnit", "Minimum Frequency Unit")
            Else
                Return res
            End If
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the field is hidden whenever the value is 0, in every view mode including
    ''' Create and Update, not just List. Example: a unit of 0 hides it on an edit form, while a
    ''' unit of 2 shows it in any mode.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_MinimumFrequencyUnit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_MinimumFrequencyUnit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ProspectusItem_MinimumFrequencyUnit = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors MinimumFrequencyUnit. It returns 1 in design mode and otherwise the record value, or
    ''' 0 when the record is missing.
    ''' </summary>
    <VSEditor("tblProspectusItem", "MaximumFrequencyUnit")>
    Public ReadOnly Property ProspectusItem_MaximumFrequencyUnit As Integer
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(ProspectusItem_ProspectusItemLK?.MaximumFrequencyUnit, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for ProspectusItem_MaximumFrequencyUnit
    ''' </summary>
    ''' <returns>ProspectusItem_MaximumFrequencyUnit Label</returns>
    Public ReadOnly Property ProspectusItem_MaximumFrequencyUnit_Label As String
        Get
            Dim res As String = ""
            ' Override key ProspectusItem_MaximumFrequencyUnit, language key MaximumFrequencyUnit.
            If UserGetLabelDsc("ProspectusItem_MaximumFrequencyUnit", res) = False Then
                Return XperiosLanguage.GetLanguageString("MaximumFrequencyUnit", "Maximum Frequency Unit")
            Else
                Return res
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same zero-hides rule as the minimum, applied in every view mode. A missing record therefore
    ''' hides it everywhere unless user code returns Show.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_MaximumFrequencyUnit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_MaximumFrequencyUnit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ProspectusItem_MaximumFrequencyUnit = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads ActivityPlan as a Guid?, so a missing record or a missing plan yields Nothing. The
    ''' design-mode Guid is never Nothing.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityPlan")>
    Public ReadOnly Property ProspectusItem_ActivityPlan As Guid?
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ProspectusItem_ProspectusItemLK?.ActivityPlan
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for ProspectusItem_ActivityPlan
    ''' </summary>
    ''' <returns>ProspectusItem_ActivityPlan Label</returns>
    Public ReadOnly Property ProspectusItem_ActivityPlan_Label As String
        Get
            Dim res As String = ""
            ' Override key ProspectusItem_ActivityPlan, language key ActivityPlan.
            If UserGetLabelDsc("ProspectusItem_ActivityPlan", res) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            Else
                Return res
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hidden in List view only when ProspectusItem_ActivityPlan is Nothing. Other view modes show
    ''' it under Notspecified.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.ProspectusItem_ActivityPlan Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returning Nothing from a Boolean getter yields False. That is the same value the run-time
    ''' fallback gives for a missing record, so design mode and an unresolved lookup read alike.
    ''' </summary>
    <VSEditor("tblProspectusItem", "TeacherApprovalRequired")>
    Public ReadOnly Property ProspectusItem_TeacherApprovalRequired As Boolean
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Return If(ProspectusItem_ProspectusItemLK?.TeacherApprovalRequired, False)
            End If
        End Get
    End Property

    'Not formatted
    'Not Needed

    'Label
    Public ReadOnly Property ProspectusItem_TeacherApprovalRequired_Label As String
        Get
            Dim res As String = ""
            ' Override key ProspectusItem_TeacherApprovalRequired, language key
            ' TeacherApprovalRequired.
            If UserGetLabelDsc("ProspectusItem_TeacherApprovalRequired", res) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherApprovalRequired", "Teacher Approval Required")
            Else
                Return res
            End If
        End Get
    End Property

    'Visible
    Public ReadOnly Property ProspectusItem_TeacherApprovalRequired_Visible As Boolean
        Get
            ' Under Notspecified the field shows in every view mode and a False value still
            ' displays, because no value test is made.
            Select Case UserCodeCheckVisibility("ProspectusItem_TeacherApprovalRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean pattern as TeacherApprovalRequired: Nothing in design mode converts to False,
    ''' and a missing record is coalesced to False by If(...).
    ''' </summary>
    <VSEditor("tblProspectusItem", "LinkedToTerms")>
    Public ReadOnly Property ProspectusItem_LinkedToTerms As Boolean
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Return If(ProspectusItem_ProspectusItemLK?.LinkedToTerms, False)
            End If
        End Get
    End Property

    'Not formatted
    'Not Needed

    'Label
    Public ReadOnly Property ProspectusItem_LinkedToTerms_Label As String
        Get
            Dim res As String = ""
            ' Override key ProspectusItem_LinkedToTerms, language key LinkedToTerms.
            If UserGetLabelDsc("ProspectusItem_LinkedToTerms", res) = False Then
                Return XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
            Else
                Return res
            End If
        End Get
    End Property

    'Visible
    Public ReadOnly Property ProspectusItem_LinkedToTerms_Visible As Boolean
        Get
            ' Shown in every view mode under Notspecified, whether the flag is True or False.
            Select Case UserCodeCheckVisibility("ProspectusItem_LinkedToTerms")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1, so the List-view test in ProspectusItem_Term1Sessions_Visible, which
    ''' treats 0 as empty, shows the field in design mode. A missing record gives 0.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Term1Sessions")>
    Public ReadOnly Property ProspectusItem_Term1Sessions As Integer
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(ProspectusItem_ProspectusItemLK?.Term1Sessions, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Term1Sessions_Label As String
        Get
            Dim res As String = ""
            ' Override key ProspectusItem_Term1Sessions, language key Term1Sessions.
            If UserGetLabelDsc("ProspectusItem_Term1Sessions", res) = False Then
                Return XperiosLanguage.GetLanguageString("Term1Sessions", "Term 1 Sessions")
            Else
                Return res
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Term1Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Term1Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' On an Integer, = Nothing compares with 0. In List view a term with 0
                            ' sessions is therefore hidden exactly like a missing record. Example:
                            ' Term1Sessions 0 hides and 3 shows in List view, while in Create view
                            ' both show.
                            If Me.ProspectusItem_Term1Sessions = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same as Term1Sessions for the second term: 1 in design mode, otherwise the record value or
    ''' 0.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Term2Sessions")>
    Public ReadOnly Property ProspectusItem_Term2Sessions As Integer
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(ProspectusItem_ProspectusItemLK?.Term2Sessions, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Term2Sessions_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem_Term2Sessions", res) = False Then
                Return XperiosLanguage.GetLanguageString("Term2Sessions", "Term 2 Sessions")
            Else
                Return res
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Term2Sessions_Visible As Boolean
        Get
            ' A Term2Sessions of 0 hides the field in List view only. Every other view mode shows
            ' it under Notspecified.
            Select Case UserCodeCheckVisibility("ProspectusItem_Term2Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.ProspectusItem_Term2Sessions = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same as Term1Sessions for the third term.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Term3Sessions")>
    Public ReadOnly Property ProspectusItem_Term3Sessions As Integer
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(ProspectusItem_ProspectusItemLK?.Term3Sessions, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Term3Sessions_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem_Term3Sessions", res) = False Then
                Return XperiosLanguage.GetLanguageString("Term3Sessions", "Term 3 Sessions")
            Else
                Return res
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Term3Sessions_Visible As Boolean
        Get
            ' A Term3Sessions of 0 hides the field in List view only. Create, Update and other
            ' modes show it under Notspecified.
            Select Case UserCodeCheckVisibility("ProspectusItem_Term3Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.ProspectusItem_Term3Sessions = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same as Term1Sessions for the fourth term. The Term getters together must keep their
    ''' VSEditor column, record member and keys numbered in step.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Term4Sessions")>
    Public ReadOnly Property ProspectusItem_Term4Sessions As Integer
        Get
            'Need to handle if design mode
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(ProspectusItem_ProspectusItemLK?.Term4Sessions, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Term4Sessions_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem_Term4Sessions", res) = False Then
                Return XperiosLanguage.GetLanguageString("Term4Sessions", "Term 4 Sessions")
            Else
                Return res
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Term4Sessions_Visible As Boolean
        Get
            ' A Term4Sessions of 0 hides the field in List view only. An explicit Show from user
            ' code displays it even when it is 0.
            Select Case UserCodeCheckVisibility("ProspectusItem_Term4Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Me.ProspectusItem_Term4Sessions = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    'default to not showing in case of error
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region ''Default Visibility Options"
End Class
