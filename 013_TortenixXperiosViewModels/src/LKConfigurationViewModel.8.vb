' Exposes service type category flags from LKConfigurationModel to a bound view. Per-category
' visibility is given for consent slot two, the raw Integer, readable text, label and visibility
' for slots three to five, and the raw Integer for slot six. Each raw getter falls back to the
' CentreTuition member in design mode or when no model is attached. The text and visibility
' getters read through that getter, so the fallback reaches them too. Text and labels first offer
' the field's key to a user hook and build a default only when the hook returns False, while every
' visibility getter maps the answer of UserCodeCheckVisibility for a key string to a Boolean.
' Nothing is cached: every get recomputes from the model, so a view sees new data the next time it
' reads.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Runtime.CompilerServices
Imports System.Net.Http
Imports System.IO.Compression
Imports Microsoft.CodeAnalysis

''' <summary> 
''' Partial Class : LKConfigurationViewModel
''' </summary>
Partial Public Class LKConfigurationViewModel
    Inherits LKBaseViewModel : Implements ILKConfigurationViewModel


#Region "Summary"
    ''' <summary>
    ''' Browsable(False) keeps this helper out of designer property grids; it exists for view
    ''' bindings that show or hide the Studies option of consent slot two.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            ' The key is the flag property's name plus "_" and the category name;
            ' UserCodeCheckVisibility is looked up by this exact string, so renaming it silently
            ' detaches any visibility rule stored under the old key.
            Dim vDsc As String = "PupilConsent2ServiceTypeCategoryGroup_Studies"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            ' The answer is one of the CheckVisibilityEnum members; the Select below turns it into
            ' the Boolean the view binds to.
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' For a single category option an unspecified rule means shown, so options appear
                ' by default unless a rule hides them; only the group-level _Visible getters also
                ' look at the stored value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                ' Any enum value other than the three named members hides the option, so a member
                ' added to CheckVisibilityEnum later defaults to hidden here until a case is
                ' written for it.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Same tri-state mapping as the Studies getter above, keyed for the Auditions option of slot
    ''' two.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            ' Key string for slot two's Auditions option; it must match the key the visibility
            ' rules use, character for character.
            Dim vDsc As String = "PupilConsent2ServiceTypeCategoryGroup_Auditions"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Unspecified falls through to shown, as for every per-category option in this
                ' class.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot two's HomeTuition option, with the same Hide, Show and Notspecified
    ''' handling.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            ' The suffix "HomeTuition" is written without a space, matching the enum member name
            ' rather than the display text.
            Dim vDsc As String = "PupilConsent2ServiceTypeCategoryGroup_HomeTuition"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Unspecified means shown, so this option stays visible unless a rule says Hide or
                ' returns an unlisted value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot two's Events option; no model value is read, only the user rule.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            ' Key for the Events option of slot two.
            Dim vDsc As String = "PupilConsent2ServiceTypeCategoryGroup_Events"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no rule given, the Events option is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot two's GroupMembership option, mapped the same way as the other
    ''' per-category getters.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            ' Key for the GroupMembership option of slot two; it uses the enum member name as its
            ' suffix.
            Dim vDsc As String = "PupilConsent2ServiceTypeCategoryGroup_GroupMembership"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                ' Any result outside Hide, Show and Notspecified hides the option.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Service Type Category Group
    ''' </summary>
    ''' <remarks>
    ''' Flag Group : TortenixCoreEnums.ServiceTypeCategoryGroupEnum
    ''' </remarks>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup As Integer Implements ILKConfigurationViewModel.PupilConsent3ServiceTypeCategoryGroup
        Get
            ' In design mode, or before a model is attached, the getter returns the CentreTuition
            ' member converted to Integer so the designer and early bindings get a value instead
            ' of a null reference; OrElse stops before the model is touched when design mode is
            ' already true.
            If (Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing) Then Return RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition
            ' The stored value is a flag combination, so one Integer may hold several categories
            ' at once; the _Formatted, _Visible and per-category getters all read it through this
            ' property.
            Return LKConfigurationModel.PupilConsent3ServiceTypeCategoryGroup
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Service Type Category Group
    ''' </summary>
    ''' <remarks>
    ''' Flag Group : TortenixCoreEnums.ServiceTypeCategoryGroupEnum
    ''' </remarks>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_Formatted As String
        Get
            ' vValue starts empty, and that emptiness is what keeps the first appended name from
            ' getting a leading " And ".
            Dim vValue As String = ""
            ' When the user hook reports True, whatever vValue holds after the call is returned as
            ' is and no default text is built. When it reports False, the names below are appended
            ' to vValue as it then stands.
            If Me.UserGetFormattedValue("PupilConsent3ServiceTypeCategoryGroup", vValue) = False Then
                ' A category counts only when every bit of its flag is set in the value, because
                ' the masked result must equal the whole flag; for a value holding CentreTuition
                ' and Exams this test and the next both pass, giving "Centre Tuition And Exams".
                If (Me.PupilConsent3ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition) = RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition Then
                    ' The separator goes in only after some text exists, so a single category
                    ' yields its name alone and n categories yield n-1 separators.
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Centre Tuition"
                End If
                ' Names are appended in the order of these tests, not in the order of the flag
                ' bits, so the text order is fixed here.
                If (Me.PupilConsent3ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Exams) = RemissionModel.ServiceTypeCategoryGroupEnum.Exams Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Exams"
                End If
                ' ResourceHire adds "Resource Hire", with a space, to the text.
                If (Me.PupilConsent3ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.ResourceHire) = RemissionModel.ServiceTypeCategoryGroupEnum.ResourceHire Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Resource Hire"
                End If
                ' SchoolTuition adds "School Tuition".
                If (Me.PupilConsent3ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.SchoolTuition) = RemissionModel.ServiceTypeCategoryGroupEnum.SchoolTuition Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "School Tuition"
                End If
                ' Studies adds "Studies".
                If (Me.PupilConsent3ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Studies) = RemissionModel.ServiceTypeCategoryGroupEnum.Studies Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Studies"
                End If
                ' Auditions adds "Auditions".
                If (Me.PupilConsent3ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Auditions) = RemissionModel.ServiceTypeCategoryGroupEnum.Auditions Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Auditions"
                End If
                If (Me.PupilConsent3ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.HomeTuition) = RemissionModel.ServiceTypeCategoryGroupEnum.HomeTuition Then
                    If vValue <> "" Then vValue = vValue & " And "
                    ' Appends "HomeTuition" exactly as written, without the space the other
                    ' two-word names carry, so any text comparison against this output must use
                    ' that spelling.
                    vValue = vValue & "HomeTuition"
                End If
                ' Events adds "Events".
                If (Me.PupilConsent3ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Events) = RemissionModel.ServiceTypeCategoryGroupEnum.Events Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Events"
                End If
                ' GroupMembership adds "Group Membership" and is the last name tested, so it
                ' always ends the text when present.
                If (Me.PupilConsent3ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.GroupMembership) = RemissionModel.ServiceTypeCategoryGroupEnum.GroupMembership Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Group Membership"
                End If
            End If
            ' With the hook returning False and no flag fully set, for example a value of zero,
            ' the text comes back empty.
            Return vValue
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Service Type Category Group
    ''' </summary>
    ''' <remarks>
    ''' Flag Group : TortenixCoreEnums.ServiceTypeCategoryGroupEnum
    ''' </remarks>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_Label As String
        Get
            ' Starts empty; the hook may supply a custom label in its place.
            Dim vValue As String = ""
            ' A True answer from UserGetLabelDsc means the user hook chose the label, and the
            ' language lookup is skipped.
            If Me.UserGetLabelDsc("PupilConsent3ServiceTypeCategoryGroup", vValue) = False Then
                ' Otherwise the label is looked up by the property name in the current language,
                ' with "Service Type Category Group" as the default text passed alongside it.
                vValue = XperiosLanguage.GetLanguageString("PupilConsent3ServiceTypeCategoryGroup", "Service Type Category Group")
            End If
            Return vValue
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Service Type Category Group
    ''' </summary>
    ''' <remarks>
    ''' Flag Group : TortenixCoreEnums.ServiceTypeCategoryGroupEnum
    ''' </remarks>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_Visible As Boolean
        Get
            ' Group-level key for slot three, without a category suffix, so one rule can show or
            ' hide the whole flag group.
            Dim vDsc As String = "PupilConsent3ServiceTypeCategoryGroup"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            ' Same tri-state result as the per-category getters, but the unspecified case below
            ' also checks the data.
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Without an explicit rule the group is shown only when at least one flag bit is
                ' set, so a slot holding 0 stays hidden. In design mode the value is the
                ' CentreTuition member, so visibility then depends on that member's numeric value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Me.PupilConsent3ServiceTypeCategoryGroup = 0 Then Return False Else Return True
                ' Unlisted results hide the group, as elsewhere in this class.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot three's CentreTuition option; it reads only the user rule, not whether
    ''' the flag is set.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            ' Key for the CentreTuition option of slot three; the slot number in the key keeps
            ' each slot's rules separate.
            Dim vDsc As String = "PupilConsent3ServiceTypeCategoryGroup_CentreTuition"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Unspecified means shown for this option.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot three's Exams option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            ' Key for the Exams option of slot three.
            Dim vDsc As String = "PupilConsent3ServiceTypeCategoryGroup_Exams"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot three's ResourceHire option, with the same mapping.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            ' Key for the ResourceHire option of slot three.
            Dim vDsc As String = "PupilConsent3ServiceTypeCategoryGroup_ResourceHire"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot three's SchoolTuition option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            ' Key for the SchoolTuition option of slot three.
            Dim vDsc As String = "PupilConsent3ServiceTypeCategoryGroup_SchoolTuition"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot three's Studies option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            ' Key for the Studies option of slot three.
            Dim vDsc As String = "PupilConsent3ServiceTypeCategoryGroup_Studies"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot three's Auditions option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            ' Key for the Auditions option of slot three.
            Dim vDsc As String = "PupilConsent3ServiceTypeCategoryGroup_Auditions"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot three's HomeTuition option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            ' Key for the HomeTuition option of slot three, again with no space in the suffix.
            Dim vDsc As String = "PupilConsent3ServiceTypeCategoryGroup_HomeTuition"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot three's Events option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            ' Key for the Events option of slot three.
            Dim vDsc As String = "PupilConsent3ServiceTypeCategoryGroup_Events"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot three's GroupMembership option, the last per-category getter for this
    ''' slot.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            ' Key for the GroupMembership option of slot three.
            Dim vDsc As String = "PupilConsent3ServiceTypeCategoryGroup_GroupMembership"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                ' An unlisted result hides this option, as in every getter of this shape.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Service Type Category Group
    ''' </summary>
    ''' <remarks>
    ''' Flag Group : TortenixCoreEnums.ServiceTypeCategoryGroupEnum
    ''' </remarks>
    Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup As Integer Implements ILKConfigurationViewModel.PupilConsent4ServiceTypeCategoryGroup
        Get
            ' Same design-mode and missing-model fallback as slot three, so slot four also reports
            ' the CentreTuition member when no real data is available.
            If (Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing) Then Return RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition
            ' Live flag combination for consent slot four, read fresh on every get.
            Return LKConfigurationModel.PupilConsent4ServiceTypeCategoryGroup
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Service Type Category Group
    ''' </summary>
    ''' <remarks>
    ''' Flag Group : TortenixCoreEnums.ServiceTypeCategoryGroupEnum
    ''' </remarks>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_Formatted As String
        Get
            ' Empty start value, so the first matching name gets no separator.
            Dim vValue As String = ""
            ' The user hook may supply the whole text for slot four; only a False answer leads to
            ' the default built below.
            If Me.UserGetFormattedValue("PupilConsent4ServiceTypeCategoryGroup", vValue) = False Then
                ' Each test re-reads the slot four property, so every one of the nine checks goes
                ' through the same design-mode and model fallback.
                If (Me.PupilConsent4ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition) = RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition Then
                    ' Separator rule: " And " only between names, never leading or trailing.
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Centre Tuition"
                End If
                ' Exams is checked second, so with CentreTuition and Exams both set the text reads
                ' "Centre Tuition And Exams".
                If (Me.PupilConsent4ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Exams) = RemissionModel.ServiceTypeCategoryGroupEnum.Exams Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Exams"
                End If
                ' ResourceHire gives "Resource Hire".
                If (Me.PupilConsent4ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.ResourceHire) = RemissionModel.ServiceTypeCategoryGroupEnum.ResourceHire Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Resource Hire"
                End If
                ' SchoolTuition gives "School Tuition".
                If (Me.PupilConsent4ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.SchoolTuition) = RemissionModel.ServiceTypeCategoryGroupEnum.SchoolTuition Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "School Tuition"
                End If
                ' Studies gives "Studies".
                If (Me.PupilConsent4ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Studies) = RemissionModel.ServiceTypeCategoryGroupEnum.Studies Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Studies"
                End If
                ' Auditions gives "Auditions".
                If (Me.PupilConsent4ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Auditions) = RemissionModel.ServiceTypeCategoryGroupEnum.Auditions Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Auditions"
                End If
                ' Appends "HomeTuition" without a space, exactly as in the slot three text.
                If (Me.PupilConsent4ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.HomeTuition) = RemissionModel.ServiceTypeCategoryGroupEnum.HomeTuition Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "HomeTuition"
                End If
                ' Events gives "Events"; with only Events and GroupMembership set the result is
                ' "Events And Group Membership".
                If (Me.PupilConsent4ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Events) = RemissionModel.ServiceTypeCategoryGroupEnum.Events Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Events"
                End If
                ' GroupMembership is tested last and so always appears at the end when set.
                If (Me.PupilConsent4ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.GroupMembership) = RemissionModel.ServiceTypeCategoryGroupEnum.GroupMembership Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Group Membership"
                End If
            End If
            ' An empty string here means the hook declined and no listed flag was fully set.
            Return vValue
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Service Type Category Group
    ''' </summary>
    ''' <remarks>
    ''' Flag Group : TortenixCoreEnums.ServiceTypeCategoryGroupEnum
    ''' </remarks>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_Label As String
        Get
            ' Empty until the hook or the language lookup fills it.
            Dim vValue As String = ""
            ' The user hook's label wins whenever it returns True.
            If Me.UserGetLabelDsc("PupilConsent4ServiceTypeCategoryGroup", vValue) = False Then
                ' Fallback label for slot four: the property name is the lookup key and the
                ' English text is the default passed with it.
                vValue = XperiosLanguage.GetLanguageString("PupilConsent4ServiceTypeCategoryGroup", "Service Type Category Group")
            End If
            Return vValue
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Service Type Category Group
    ''' </summary>
    ''' <remarks>
    ''' Flag Group : TortenixCoreEnums.ServiceTypeCategoryGroupEnum
    ''' </remarks>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_Visible As Boolean
        Get
            ' Group-level visibility key for slot four.
            Dim vDsc As String = "PupilConsent4ServiceTypeCategoryGroup"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            ' Gets the user rule for the whole slot four group.
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no rule, a slot four value of 0 hides the group and any nonzero value shows
                ' it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Me.PupilConsent4ServiceTypeCategoryGroup = 0 Then Return False Else Return True
                ' Any other result hides the group.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot four's CentreTuition option, independent of whether that flag is set.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            ' Key for the CentreTuition option of slot four.
            Dim vDsc As String = "PupilConsent4ServiceTypeCategoryGroup_CentreTuition"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Shown by default when no rule is given.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot four's Exams option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            ' Key for the Exams option of slot four.
            Dim vDsc As String = "PupilConsent4ServiceTypeCategoryGroup_Exams"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot four's ResourceHire option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            ' Key for the ResourceHire option of slot four.
            Dim vDsc As String = "PupilConsent4ServiceTypeCategoryGroup_ResourceHire"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot four's SchoolTuition option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            ' Key for the SchoolTuition option of slot four.
            Dim vDsc As String = "PupilConsent4ServiceTypeCategoryGroup_SchoolTuition"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot four's Studies option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            ' Key for the Studies option of slot four.
            Dim vDsc As String = "PupilConsent4ServiceTypeCategoryGroup_Studies"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot four's Auditions option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            ' Key for the Auditions option of slot four.
            Dim vDsc As String = "PupilConsent4ServiceTypeCategoryGroup_Auditions"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot four's HomeTuition option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            ' Key for the HomeTuition option of slot four.
            Dim vDsc As String = "PupilConsent4ServiceTypeCategoryGroup_HomeTuition"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot four's Events option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            ' Key for the Events option of slot four.
            Dim vDsc As String = "PupilConsent4ServiceTypeCategoryGroup_Events"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot four's GroupMembership option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            ' Key for the GroupMembership option of slot four.
            Dim vDsc As String = "PupilConsent4ServiceTypeCategoryGroup_GroupMembership"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                ' Unlisted results hide the option.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Service Type Category Group
    ''' </summary>
    ''' <remarks>
    ''' Flag Group : TortenixCoreEnums.ServiceTypeCategoryGroupEnum
    ''' </remarks>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup As Integer Implements ILKConfigurationViewModel.PupilConsent5ServiceTypeCategoryGroup
        Get
            ' Slot five uses the same design-mode and missing-model fallback to the CentreTuition
            ' member.
            If (Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing) Then Return RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition
            ' Live flag combination for consent slot five.
            Return LKConfigurationModel.PupilConsent5ServiceTypeCategoryGroup
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Service Type Category Group
    ''' </summary>
    ''' <remarks>
    ''' Flag Group : TortenixCoreEnums.ServiceTypeCategoryGroupEnum
    ''' </remarks>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_Formatted As String
        Get
            ' Empty start value, which governs where the separator goes.
            Dim vValue As String = ""
            ' Only a False answer from the hook leads to the default text built from the flags.
            If Me.UserGetFormattedValue("PupilConsent5ServiceTypeCategoryGroup", vValue) = False Then
                ' The masked value must equal the whole flag, so a multi-bit flag counts only when
                ' all of its bits are present.
                If (Me.PupilConsent5ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition) = RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition Then
                    ' Separator is inserted only once some text exists.
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Centre Tuition"
                End If
                ' Exams gives "Exams".
                If (Me.PupilConsent5ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Exams) = RemissionModel.ServiceTypeCategoryGroupEnum.Exams Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Exams"
                End If
                ' ResourceHire gives "Resource Hire".
                If (Me.PupilConsent5ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.ResourceHire) = RemissionModel.ServiceTypeCategoryGroupEnum.ResourceHire Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Resource Hire"
                End If
                ' SchoolTuition gives "School Tuition".
                If (Me.PupilConsent5ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.SchoolTuition) = RemissionModel.ServiceTypeCategoryGroupEnum.SchoolTuition Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "School Tuition"
                End If
                ' Studies gives "Studies".
                If (Me.PupilConsent5ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Studies) = RemissionModel.ServiceTypeCategoryGroupEnum.Studies Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Studies"
                End If
                ' Auditions gives "Auditions".
                If (Me.PupilConsent5ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Auditions) = RemissionModel.ServiceTypeCategoryGroupEnum.Auditions Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Auditions"
                End If
                ' Appends "HomeTuition" without a space, as in the other slots.
                If (Me.PupilConsent5ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.HomeTuition) = RemissionModel.ServiceTypeCategoryGroupEnum.HomeTuition Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "HomeTuition"
                End If
                ' Events gives "Events".
                If (Me.PupilConsent5ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Events) = RemissionModel.ServiceTypeCategoryGroupEnum.Events Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Events"
                End If
                ' GroupMembership gives "Group Membership" and is always the last name when set.
                If (Me.PupilConsent5ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.GroupMembership) = RemissionModel.ServiceTypeCategoryGroupEnum.GroupMembership Then
                    If vValue <> "" Then vValue = vValue & " And "
                    vValue = vValue & "Group Membership"
                End If
            End If
            ' The result is the hook's text, the joined names, or an empty string.
            Return vValue
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Service Type Category Group
    ''' </summary>
    ''' <remarks>
    ''' Flag Group : TortenixCoreEnums.ServiceTypeCategoryGroupEnum
    ''' </remarks>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_Label As String
        Get
            ' Empty until filled by the hook or the language lookup.
            Dim vValue As String = ""
            ' A custom label from the user hook takes priority.
            If Me.UserGetLabelDsc("PupilConsent5ServiceTypeCategoryGroup", vValue) = False Then
                ' Fallback label for slot five, looked up by property name with the English
                ' default.
                vValue = XperiosLanguage.GetLanguageString("PupilConsent5ServiceTypeCategoryGroup", "Service Type Category Group")
            End If
            Return vValue
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Service Type Category Group
    ''' </summary>
    ''' <remarks>
    ''' Flag Group : TortenixCoreEnums.ServiceTypeCategoryGroupEnum
    ''' </remarks>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_Visible As Boolean
        Get
            ' Group-level key for slot five.
            Dim vDsc As String = "PupilConsent5ServiceTypeCategoryGroup"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            ' Gets the user rule for the whole slot five group.
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Without a rule, slot five is visible only when its value is nonzero.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Me.PupilConsent5ServiceTypeCategoryGroup = 0 Then Return False Else Return True
                ' Any other result hides the group.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot five's CentreTuition option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            ' Key for the CentreTuition option of slot five.
            Dim vDsc As String = "PupilConsent5ServiceTypeCategoryGroup_CentreTuition"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Shown by default when no rule is given.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot five's Exams option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            ' Key for the Exams option of slot five.
            Dim vDsc As String = "PupilConsent5ServiceTypeCategoryGroup_Exams"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot five's ResourceHire option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            ' Key for the ResourceHire option of slot five.
            Dim vDsc As String = "PupilConsent5ServiceTypeCategoryGroup_ResourceHire"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot five's SchoolTuition option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            ' Key for the SchoolTuition option of slot five.
            Dim vDsc As String = "PupilConsent5ServiceTypeCategoryGroup_SchoolTuition"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot five's Studies option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            ' Key for the Studies option of slot five.
            Dim vDsc As String = "PupilConsent5ServiceTypeCategoryGroup_Studies"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot five's Auditions option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            ' Key for the Auditions option of slot five.
            Dim vDsc As String = "PupilConsent5ServiceTypeCategoryGroup_Auditions"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot five's HomeTuition option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            ' Key for the HomeTuition option of slot five.
            Dim vDsc As String = "PupilConsent5ServiceTypeCategoryGroup_HomeTuition"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot five's Events option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            ' Key for the Events option of slot five.
            Dim vDsc As String = "PupilConsent5ServiceTypeCategoryGroup_Events"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Visibility of slot five's GroupMembership option.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            ' Key for the GroupMembership option of slot five.
            Dim vDsc As String = "PupilConsent5ServiceTypeCategoryGroup_GroupMembership"
            Dim vCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum
            vCheckVisibility = UserCodeCheckVisibility(vDsc)
            Select Case vCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                ' Unlisted results hide the option.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Summary"
    ''' <summary>
    ''' Service Type Category Group
    ''' </summary>
    ''' <remarks>
    ''' Flag Group : TortenixCoreEnums.ServiceTypeCategoryGroupEnum
    ''' </remarks>
    Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroup As Integer Implements ILKConfigurationViewModel.PupilConsent6ServiceTypeCategoryGroup
        Get
            ' Slot six follows the same rule: in design mode or with no model, the CentreTuition
            ' member stands in so bindings never touch a missing model.
            If (Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing) Then Return RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition
            ' Live flag combination for consent slot six, read from the model on every get.
            Return LKConfigurationModel.PupilConsent6ServiceTypeCategoryGroup
        End Get
    End Property
#End Region
End Class
