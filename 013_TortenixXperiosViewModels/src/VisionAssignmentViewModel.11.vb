' Exposes read-only, form-bound properties that surface fields from three linked records: the
' partner (read through Partner_TeacherLK), the vision period (through
' VisionPeriod_VisionPeriodLK) and the vision workflow (through VisionWorkflow_VisionWorkflowLK).
' Each value getter returns a fixed placeholder when Bootstrapper.IsDesignMode is set. Otherwise
' it reads through the null-conditional operator, so a missing linked record yields Nothing, False
' or Date.MinValue instead of throwing. Each label getter lets a user-defined label take
' precedence over a language-table lookup. Each visibility getter lets a per-field user setting
' take precedence over a default that hides empty values only in list view. No state is kept:
' every getter recomputes from the linked record, ViewMode and the user settings on each read, so
' the getters need no particular call order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client

''' <summary>Visions Assignment View Model - used by forms</summary>
''' <remarks>All public properties of type string, numeric, date etc require 
''' a public property with SAME NAME but with _Xxxx appended to it where the _Xxxx is as follows :-
''' _Formatted for ELK_String or Label classNames e.g. Partner_FirstName_Formatted() which will return the first 30 characters padded to 30
''' _Label for Label classNames or Images e.g. Partner_FirstName_Label() will return the text of the label converted to uppercase
''' _Visible	For Labels, strings etc which control a form Label then return based on data. e.g. Partner_FirstName_Visible() will return true or false</remarks>
Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Table Partner"

    ''' <summary>
    ''' Label getters in this class all follow one pattern. The user override is looked up under the
    ''' full property-style key "Partner_EmergencyContactTelNo". The language fallback is looked up
    ''' under the bare column key "EmergencyContactTelNo", with the second argument as the default
    ''' text. So two tables' fields with the same column name share one translation but can carry
    ''' different user labels.
    ''' </summary>
    Public ReadOnly Property Partner_EmergencyContactTelNo_Label As String
        Get
            ' desc starts empty and is handed to UserGetLabelDsc. The language lookup only runs
            ' when that call returns False, so a user label, when present, wins over any
            ' translation.
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_EmergencyContactTelNo", desc) = False Then desc = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Visibility getters resolve in two stages. An explicit per-field user setting (Hide or Show)
    ''' decides outright. When none is set, list view hides the field if its value is blank, while
    ''' every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property Partner_EmergencyContactTelNo_Visible As Boolean
        Get
            ' The key passed here is this property's name without the _Visible suffix, matching
            ' the key used by the _Label getter. Every getter in this class follows that naming,
            ' so keep the strings in step when renaming a property.
            Select Case UserCodeCheckVisibility("Partner_EmergencyContactTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Blank hiding applies only in list view, so a list row does not show an empty
                    ' label. Detail and edit views keep the field visible even when it has no
                    ' value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If Partner_EmergencyContactTelNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field. A new
                ' visibility value added later would therefore hide every field until it is given
                ' its own Case here.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records the source table, the column and a maximum length of 100 for editor
    ''' use. The property itself is read-only, so any write path goes through whatever consumes this
    ''' attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property Partner_EmergencyContactEmail As String
        Get
            ' In design mode the text "(EmergencyContactEmail Value)" is returned so a form
            ' designer has something to render. At run time the ?. operator returns Nothing when
            ' Partner_TeacherLK is Nothing, rather than raising an exception.
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactEmail Value)" Else Return Partner_TeacherLK?.EmergencyContactEmail
        End Get
    End Property

    Public ReadOnly Property Partner_EmergencyContactEmail_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_EmergencyContactEmail", desc) = False Then desc = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' In list view with no user setting, a Nothing email counts as blank here too. VB string
    ''' equality treats Nothing as equal to "", so no linked partner record and an empty email both
    ''' hide the field.
    ''' </summary>
    Public ReadOnly Property Partner_EmergencyContactEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EmergencyContactEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If Partner_EmergencyContactEmail = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This label uses the bare language key "Archive", the same key as VisionPeriod_Archive_Label.
    ''' Both therefore share one translation, while their user overrides stay separate under
    ''' "Partner_Archive" and "VisionPeriod_Archive".
    ''' </summary>
    Public ReadOnly Property Partner_Archive_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_Archive", desc) = False Then desc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Archive is treated as a check box, so there is no blank state to hide.
    ''' </summary>
    Public ReadOnly Property Partner_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so without a user setting the field is visible in
                    ' every view mode. Only an explicit Hide or an unhandled enum value hides it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank Check Box
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Title is limited to 10 characters in the editor metadata. The getter itself applies no
    ''' length check and returns whatever the linked record holds.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Partner_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)" Else Return Partner_TeacherLK?.Title
        End Get
    End Property

    Public ReadOnly Property Partner_Title_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_Title", desc) = False Then desc = XperiosLanguage.GetLanguageString("Title", "Title")
            Return desc
        End Get
    End Property

    Public ReadOnly Property Partner_Title_Visible As Boolean
        Get
            ' Trace with no user setting, ViewMode List and Partner_TeacherLK Nothing.
            ' Partner_Title evaluates to Nothing, Nothing = "" is True, so the getter returns
            ' False. With ViewMode not List, the same data returns True.
            Select Case UserCodeCheckVisibility("Partner_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If Partner_Title = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FirstName carries a 30-character editor limit. The placeholder returned in design mode is
    ''' the literal text "(FirstName Value)", not a real name.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Partner_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)" Else Return Partner_TeacherLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Partner_FirstName_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_FirstName", desc) = False Then desc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return desc
        End Get
    End Property

    Public ReadOnly Property Partner_FirstName_Visible As Boolean
        Get
            ' Each read of this getter re-evaluates Partner_FirstName, which in turn re-reads
            ' Partner_TeacherLK. Visibility therefore always reflects the current linked record,
            ' with no cached value to invalidate.
            Select Case UserCodeCheckVisibility("Partner_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If Partner_FirstName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LastName follows the same read-through pattern as FirstName, with a 30-character editor
    ''' limit.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Partner_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)" Else Return Partner_TeacherLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Partner_LastName_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_LastName", desc) = False Then desc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return desc
        End Get
    End Property

    Public ReadOnly Property Partner_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If Partner_LastName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email and WorkEmail both allow 100 characters in the editor metadata. They are read
    ''' independently, so one may be blank and hidden in list view while the other shows.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Partner_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)" Else Return Partner_TeacherLK?.Email
        End Get
    End Property

    Public ReadOnly Property Partner_Email_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_Email", desc) = False Then desc = XperiosLanguage.GetLanguageString("Email", "Email")
            Return desc
        End Get
    End Property

    Public ReadOnly Property Partner_Email_Visible As Boolean
        Get
            ' Same two-stage rule as the other text fields. Any empty email string and a missing
            ' partner record are indistinguishable here, because both compare equal to "".
            Select Case UserCodeCheckVisibility("Partner_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If Partner_Email = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' WorkEmail reads a separate column from Email on the same linked partner record.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Partner_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)" Else Return Partner_TeacherLK?.WorkEmail
        End Get
    End Property

    Public ReadOnly Property Partner_WorkEmail_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_WorkEmail", desc) = False Then desc = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return desc
        End Get
    End Property

    Public ReadOnly Property Partner_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If Partner_WorkEmail = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 is held as text, not a number, limited to 20 characters. Leading zeros and
    ''' separators are kept as entered, and blankness is tested as a string.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Partner_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)" Else Return Partner_TeacherLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Partner_Mobile1_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_Mobile1", desc) = False Then desc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return desc
        End Get
    End Property

    Public ReadOnly Property Partner_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If Partner_Mobile1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The address lines, town, county and post code each read one column of the linked partner
    ''' record independently. Each can be hidden on its own in list view when empty.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Partner_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)" Else Return Partner_TeacherLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Partner_AddressLine1_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_AddressLine1", desc) = False Then desc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return desc
        End Get
    End Property

    Public ReadOnly Property Partner_AddressLine1_Visible As Boolean
        Get
            ' For an address line, "Hide if blank" means a list row can show Town without
            ' AddressLine1 when only the latter is empty. Each field decides alone, with no
            ' grouping across the address.
            Select Case UserCodeCheckVisibility("Partner_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If Partner_AddressLine1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AddressLine2 uses the same 50-character limit as AddressLine1.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Partner_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)" Else Return Partner_TeacherLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Partner_AddressLine2_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_AddressLine2", desc) = False Then desc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return desc
        End Get
    End Property

    Public ReadOnly Property Partner_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If Partner_AddressLine2 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town and County both carry 50-character editor limits.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Partner_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)" Else Return Partner_TeacherLK?.Town
        End Get
    End Property

    Public ReadOnly Property Partner_Town_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_Town", desc) = False Then desc = XperiosLanguage.GetLanguageString("Town", "Town")
            Return desc
        End Get
    End Property

    Public ReadOnly Property Partner_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If Partner_Town = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Partner_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)" Else Return Partner_TeacherLK?.County
        End Get
    End Property

    Public ReadOnly Property Partner_County_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_County", desc) = False Then desc = XperiosLanguage.GetLanguageString("County", "County")
            Return desc
        End Get
    End Property

    Public ReadOnly Property Partner_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If Partner_County = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PostCode is limited to 10 characters and is returned exactly as stored, with no formatting
    ''' or case change applied here.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Partner_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)" Else Return Partner_TeacherLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Partner_PostCode_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_PostCode", desc) = False Then desc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return desc
        End Get
    End Property

    Public ReadOnly Property Partner_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If Partner_PostCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This ID is a Nullable(Of Guid), so, unlike the string fields, blankness is expressed as
    ''' Nothing rather than an empty string.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Partner_ZendevioContactID As Guid?
        Get
            ' Outside design mode, ?. on the nullable Guid yields Nothing when Partner_TeacherLK
            ' is Nothing, which the visibility getter below treats as blank.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return Partner_TeacherLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Partner_ZendevioContactID_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_ZendevioContactID", desc) = False Then desc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return desc
        End Get
    End Property

    Public ReadOnly Property Partner_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In list view, a nullable Guid is hidden only when it has no value at all.
                    ' Any Guid that is present keeps the field visible.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If Partner_ZendevioContactID Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no blank state, so a missing partner record is folded into False rather than
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Partner_BlockAllCommunication As Boolean
        Get
            ' Partner_TeacherLK?.BlockAllCommunication produces a Boolean? that is Nothing when
            ' there is no linked record. If(..., False) turns that into False, so callers always
            ' receive a plain Boolean.
            If Bootstrapper.IsDesignMode Then Return False Else Return If(Partner_TeacherLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property Partner_BlockAllCommunication_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("Partner_BlockAllCommunication", desc) = False Then desc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Like Archive, this check box has no blank state, so without a user setting it stays visible
    ''' in list view too.
    ''' </summary>
    Public ReadOnly Property Partner_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so a False value is still shown as an unticked
                    ' box rather than hidden.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank Check Box
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


#End Region


#Region "Table VisionPeriod"

    ''' <summary>
    ''' Period values are read through VisionPeriod_VisionPeriodLK, independently of the partner
    ''' record. One record can be missing while the other is present.
    ''' </summary>
    <VSEditor("tblVisionPeriod", "VisionPeriodDsc", MaxLength:=100)>
    Public ReadOnly Property VisionPeriod_VisionPeriodDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VisionPeriodDsc Value)" Else Return VisionPeriod_VisionPeriodLK?.VisionPeriodDsc
        End Get
    End Property

    ''' <summary>
    ''' The language fallback key is "VisionPeriodDsc" with default text "Vision Period", so the
    ''' default label drops the "Dsc" part of the column name.
    ''' </summary>
    Public ReadOnly Property VisionPeriod_VisionPeriodDsc_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("VisionPeriod_VisionPeriodDsc", desc) = False Then desc = XperiosLanguage.GetLanguageString("VisionPeriodDsc", "Vision Period")
            Return desc
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_VisionPeriodDsc_Visible As Boolean
        Get
            ' A missing period record makes VisionPeriod_VisionPeriodDsc Nothing, which compares
            ' equal to "". It is therefore hidden in list view when no user setting exists.
            Select Case UserCodeCheckVisibility("VisionPeriod_VisionPeriodDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If VisionPeriod_VisionPeriodDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Dates are non-nullable here, so a missing period record is represented by Date.MinValue. The
    ''' visibility getter relies on that value to detect blank dates.
    ''' </summary>
    <VSEditor("tblVisionPeriod", "FromDate")>
    Public ReadOnly Property VisionPeriod_FromDate As Date
        Get
            ' If(..., Date.MinValue) unwraps the Date? produced by ?. and substitutes
            ' Date.MinValue when there is no linked period. The design-mode placeholder is built
            ' with CDate from a fixed string.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000") Else Return If(VisionPeriod_VisionPeriodLK?.FromDate, Date.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Formatting follows the same override pattern as labels. A user-supplied formatted value,
    ''' when available, replaces the default date pattern.
    ''' </summary>
    Public ReadOnly Property VisionPeriod_FromDate_Formatted As String
        Get
            Dim sVal As String = ""
            ' The default uses "dd-MMM-yy" with the current UI culture, so the month abbreviation
            ' follows the UI language. For example, 5 March 2024 under an English UI culture
            ' becomes "05-Mar-24". Date.MinValue, from a missing period, would format as
            ' "01-Jan-01".
            If UserGetFormattedValue("VisionPeriod_FromDate", sVal) = False Then sVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.VisionPeriod_FromDate)
            Return sVal
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_FromDate_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("VisionPeriod_FromDate", desc) = False Then desc = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            Return desc
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionPeriod_FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' #12:00:00 AM# is a VB date literal with no date part, which is midnight on 1
                    ' January of year 1, the same value as Date.MinValue. A missing period's
                    ' FromDate is therefore treated as blank and hidden in list view.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank date
                        If VisionPeriod_FromDate = #12:00:00 AM# Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ToDate mirrors FromDate: same Date.MinValue fallback and the same design-mode placeholder
    ''' date.
    ''' </summary>
    <VSEditor("tblVisionPeriod", "ToDate")>
    Public ReadOnly Property VisionPeriod_ToDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000") Else Return If(VisionPeriod_VisionPeriodLK?.ToDate, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_ToDate_Formatted As String
        Get
            Dim sVal As String = ""
            ' Same default "dd-MMM-yy" pattern and UI culture as FromDate. A user override keyed
            ' "VisionPeriod_ToDate" replaces it independently of FromDate's override.
            If UserGetFormattedValue("VisionPeriod_ToDate", sVal) = False Then sVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.VisionPeriod_ToDate)
            Return sVal
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_ToDate_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("VisionPeriod_ToDate", desc) = False Then desc = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            Return desc
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionPeriod_ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with FromDate, a missing period yields Date.MinValue, which equals this
                    ' literal, so the date is hidden in list view.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank date
                        If VisionPeriod_ToDate = #12:00:00 AM# Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Focus allows up to 255 characters in the editor metadata, the longest text limit in this
    ''' class.
    ''' </summary>
    <VSEditor("tblVisionPeriod", "Focus", MaxLength:=255)>
    Public ReadOnly Property VisionPeriod_Focus As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Focus Value)" Else Return VisionPeriod_VisionPeriodLK?.Focus
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_Focus_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("VisionPeriod_Focus", desc) = False Then desc = XperiosLanguage.GetLanguageString("Focus", "Focus")
            Return desc
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_Focus_Visible As Boolean
        Get
            ' Blank or missing Focus text is hidden only in list view without a user setting,
            ' following the same string rule as the other text fields.
            Select Case UserCodeCheckVisibility("VisionPeriod_Focus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank label
                        If VisionPeriod_Focus = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Shares the language key "Archive" with Partner_Archive_Label, so both default to the same
    ''' translated text. The user override is keyed separately as "VisionPeriod_Archive".
    ''' </summary>
    Public ReadOnly Property VisionPeriod_Archive_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("VisionPeriod_Archive", desc) = False Then desc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Check-box rule again: without a user setting the field is shown in every view mode, since a
    ''' Boolean has no blank value to hide.
    ''' </summary>
    Public ReadOnly Property VisionPeriod_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionPeriod_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        'Hide if its a blank Check Box
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


#End Region


#Region "Table VisionWorkflow"

    ''' <summary>
    ''' Workflow values come from VisionWorkflow_VisionWorkflowLK. A missing workflow record gives
    ''' Nothing through the ?. operator, the same way as the partner and period reads.
    ''' </summary>
    <VSEditor("tblVisionWorkflow", "VisionWorkflowDsc", MaxLength:=100)>
    Public ReadOnly Property VisionWorkflow_VisionWorkflowDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VisionWorkflowDsc Value)" Else Return VisionWorkflow_VisionWorkflowLK?.VisionWorkflowDsc
        End Get
    End Property

    ''' <summary>
    ''' The fallback language key is "VisionWorkflowDsc" with default text "Vision Workflow". A user
    ''' label keyed "VisionWorkflow_VisionWorkflowDsc" takes precedence when UserGetLabelDsc returns
    ''' True.
    ''' </summary>
    Public ReadOnly Property VisionWorkflow_VisionWorkflowDsc_Label As String
        Get
            Dim desc As String = ""
            'Check if the User has set a custom label via mob_fld_lbl
            If UserGetLabelDsc("VisionWorkflow_VisionWorkflowDsc", desc) = False Then desc = XperiosLanguage.GetLanguageString("VisionWorkflowDsc", "Vision Workflow")
            Return desc
        End Get
    End Property


#End Region


End Class
