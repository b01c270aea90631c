' Exposes part of the configuration record as bindable view-model properties, each backed by the
' field of the same name on ItemModel. Each field follows one flow: the main property reads from
' ItemModel, or a fixed value in design mode. Writes go through ChangePropertyValue, raise change
' notifications when it reports a change, and then call PropertyModified with the prior value. The
' _Label, _Visible and _ToolTip companions ask user code first (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip) and otherwise fall back to XperiosLanguage text or
' a default rule. ItemModel must be set before writes take effect; until then reads return type
' defaults and writes are dropped.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class ConfigurationViewModel

#Region "Property: PupilConsent6ServiceTypeCategoryGroup"

    ''' <summary>
    ''' Builds display text from the integer bit set by joining the name of each set bit with " And
    ''' ". Names are appended in the order the checks appear, not in bit order: 1, 128, 16, 2, 256,
    ''' 32, 4, 64, 8. For example, 131 (1+2+128) gives "Centre Tuition And Exams And School
    ''' Tuition". A value of 0, or one whose bits all lie outside these nine, gives an empty string.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim strReply As String = ""

            ' A user-code formatter gets first say. When it returns True, strReply is returned as
            ' that call left it, and none of the bit checks below run.
            If UserGetFormattedValue("PupilConsent6ServiceTypeCategoryGroup", strReply) = False Then
                ' The masked Integer is converted to Boolean, so any nonzero result counts as set.
                ' The same applies to each check below.
                If (Me.PupilConsent6ServiceTypeCategoryGroup And 1) Then
                    ' The separator is added only after something has already been appended. A
                    ' single set bit therefore yields just its name, with no leading " And ".
                    If strReply <> "" Then strReply += " And "
                    strReply += "Centre Tuition"
                End If
                ' The Exams check (128) comes second, ahead of bits 16 and 2. With value 130, the
                ' text reads "Exams And School Tuition", although 2 is the lower bit.
                If (Me.PupilConsent6ServiceTypeCategoryGroup And 128) Then
                    If strReply <> "" Then strReply += " And "
                    strReply += "Exams"
                End If

                If (Me.PupilConsent6ServiceTypeCategoryGroup And 16) Then
                    If strReply <> "" Then strReply += " And "
                    strReply += "Resource Hire"
                End If
                If (Me.PupilConsent6ServiceTypeCategoryGroup And 2) Then
                    If strReply <> "" Then strReply += " And "
                    strReply += "School Tuition"
                End If
                If (Me.PupilConsent6ServiceTypeCategoryGroup And 256) Then
                    If strReply <> "" Then strReply += " And "
                    strReply += "Studies"
                End If
                If (Me.PupilConsent6ServiceTypeCategoryGroup And 32) Then
                    If strReply <> "" Then strReply += " And "
                    strReply += "Auditions"
                End If
                If (Me.PupilConsent6ServiceTypeCategoryGroup And 4) Then
                    If strReply <> "" Then strReply += " And "
                    strReply += "HomeTuition"
                End If
                If (Me.PupilConsent6ServiceTypeCategoryGroup And 64) Then
                    If strReply <> "" Then strReply += " And "
                    strReply += "Events"
                End If
                If (Me.PupilConsent6ServiceTypeCategoryGroup And 8) Then
                    If strReply <> "" Then strReply += " And "
                    strReply += "Group Membership"
                End If
            End If

            ' Returns "" rather than Nothing when no bit matches and user code supplied nothing,
            ' so callers can compare the result with "" directly.
            Return strReply

        End Get
    End Property

    ''' <summary>
    ''' Integer bit set stored in the tblConfiguration column of the same name. _Formatted and
    ''' _Visible both read it through this property; the per-category _Visible switches do not read
    ''' it.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent6ServiceTypeCategoryGroup")>
    Public Property PupilConsent6ServiceTypeCategoryGroup As Integer
        Get
            ' The designer has no model, so a fixed 1 is shown. That is the bit the fallback
            ' formatting names Centre Tuition.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Nothing converted to Integer is 0, so a missing model reads as an empty bit set, and
            ' _Visible treats it as empty in Standard view.
            If (Me.ItemModel Is Nothing) Then Return Nothing

            Return Me.ItemModel.PupilConsent6ServiceTypeCategoryGroup

        End Get

        Set(value As Integer)
            ' Without a model the assignment is dropped silently: no change notification is raised
            ' and PropertyModified is not called.
            If (Me.ItemModel Is Nothing) Then return

            ' Captured before ChangePropertyValue runs, so PropertyModified receives the value as
            ' it stood before this assignment.
            Dim origVal As Integer = Me.ItemModel.PupilConsent6ServiceTypeCategoryGroup
            ' ChangePropertyValue receives the model field, the new value and the property name.
            ' Its Boolean result decides whether the notifications below are raised.
            Dim changed As Boolean = Me.ChangePropertyValue(Of Integer)(Me.ItemModel.PupilConsent6ServiceTypeCategoryGroup, value, "PupilConsent6ServiceTypeCategoryGroup")

            If changed Then
                  RaisePropertyChanged("PupilConsent6ServiceTypeCategoryGroup")
                  ' _Formatted is computed from this value and has no setter of its own. It must
                  ' be raised here, or bound text would keep showing the old category names after
                  ' the bits change.
                  RaisePropertyChanged("PupilConsent6ServiceTypeCategoryGroup_Formatted")
            End If
            ' Runs whether or not the value changed, always with the pre-assignment value.
            ' Assigning the same value again still reaches PropertyModified.
            Call Me.PropertyModified(Of Integer)("PupilConsent6ServiceTypeCategoryGroup", origVal)
        End Set
    End Property

    ''' <summary>
    ''' A label supplied by UserGetLabelDsc wins. Otherwise the language string keyed by the bare
    ''' property name is used, with "Service Type Category Group" as its default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroup_Label As String
        Get
            Dim strReply As String = ""

            If UserGetLabelDsc("PupilConsent6ServiceTypeCategoryGroup", strReply) = False Then
                strReply = XperiosLanguage.GetLanguageString("PupilConsent6ServiceTypeCategoryGroup", "Service Type Category Group")
            End If

            Return strReply
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two stages. A user-code answer of Hide or Show is final, and any
    ''' answer other than those two and Notspecified also hides the field. Only Notspecified reaches
    ''' the default rule below.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilConsent6ServiceTypeCategoryGroup")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            ' The default rule applies only in Standard view, where an empty bit set is hidden.
            ' For example, IsStandard with value 0 gives False, and value 4 gives True. In any
            ' other view mode the field shows even when no category is chosen.
            If (Me.ViewMode = TortenixEnums.ViewModeEnum.IsStandard) Then
                If (Me.PupilConsent6ServiceTypeCategoryGroup = 0) Then Return False
            End If

            Return True

        End Get
    End Property

    ''' <summary>
    ''' Each per-category switch uses its own user-code key: the property name followed by the
    ''' category suffix. These switches have no default rule and never check whether the category's
    ''' bit is set. They return True unless user code answers Hide or something other than Show and
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilConsent6ServiceTypeCategoryGroup_CentreTuition")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            Return True

        End Get
    End Property
    ''' <summary>
    ''' The Exams switch uses the same three-way check, keyed with the _Exams suffix. The matching
    ''' bit in the formatting above is 128.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilConsent6ServiceTypeCategoryGroup_Exams")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            Return True

        End Get
    End Property
    ''' <summary>
    ''' Resource Hire is bit 16 in _Formatted. This switch decides only whether that option is
    ''' offered, whatever the current value holds.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilConsent6ServiceTypeCategoryGroup_ResourceHire")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            Return True

        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilConsent6ServiceTypeCategoryGroup_SchoolTuition")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            Return True

        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilConsent6ServiceTypeCategoryGroup_Studies")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            Return True

        End Get
    End Property
    ''' <summary>
    ''' Auditions (bit 32) can be hidden here even while the bit is set, in which case _Formatted
    ''' still lists it.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilConsent6ServiceTypeCategoryGroup_Auditions")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            Return True

        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilConsent6ServiceTypeCategoryGroup_HomeTuition")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            Return True

        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilConsent6ServiceTypeCategoryGroup_Events")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            Return True

        End Get
    End Property
    ''' <summary>
    ''' Group Membership is bit 8, the last name appended by _Formatted. Its switch is keyed with
    ''' the _GroupMembership suffix.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilConsent6ServiceTypeCategoryGroup_GroupMembership")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            Return True

        End Get
    End Property

''' <summary>
''' A user-defined tooltip wins. When it comes back empty, the language string keyed with the
''' _ToolTip suffix is used, which keeps it apart from the label key.
''' </summary>
Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroup_ToolTip As String

    Get
            Dim tooltip As String = Me.UserDefinedToolTip("PupilConsent6ServiceTypeCategoryGroup")
            ' VB string equality treats Nothing as equal to "", so a Nothing result from
            ' UserDefinedToolTip also falls through to the language default.
            If (tooltip = "") Then
                tooltip = XperiosLanguage.GetLanguageString("PupilConsent6ServiceTypeCategoryGroup_ToolTip", "Select the Service types which require this consent")
            End If

            Return tooltip

End Get

End Property


#End Region

#Region "Property: PupilDsc"

    ''' <summary>
    ''' String field of tblConfiguration. The 20-character MaxLength is declared only on the
    ''' attribute; nothing in the setter below refers to it.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilDsc", MaxLength:=20)>
    Public Property PupilDsc As String
        Get
            ' A design-time placeholder, so the bound control shows text in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(PupilDsc Value)"
            End If
            ' Returns a Nothing string, not "", when there is no model. VB string equality treats
            ' the two alike, so PupilDsc_Visible still sees the value as empty.
            If (Me.ItemModel Is Nothing) Then Return Nothing

            Return Me.ItemModel.PupilDsc

        End Get

        Set(value As String)
            If (Me.ItemModel Is Nothing) Then return
            ' Assigning Nothing is ignored outright, and origVal and PropertyModified are skipped
            ' as well. The stored text can be cleared only by assigning "".
            If value Is Nothing Then Return

            Dim origVal As String = Me.ItemModel.PupilDsc
            Dim changed As Boolean = Me.ChangePropertyValue(Of String)(Me.ItemModel.PupilDsc, value, "PupilDsc")

            If changed Then
                  RaisePropertyChanged("PupilDsc")
            End If
            ' Unlike the change notification above, this call is made even when
            ' ChangePropertyValue reports no change.
            Call Me.PropertyModified(Of String)("PupilDsc", origVal)
        End Set
    End Property

    ''' <summary>
    ''' Keyed by the bare name "PupilDsc", so a translation entry of that name replaces the default
    ''' caption "Pupil".
    ''' </summary>
    Public ReadOnly Property PupilDsc_Label As String
        Get
            Dim strReply As String = ""

            If UserGetLabelDsc("PupilDsc", strReply) = False Then
                strReply = XperiosLanguage.GetLanguageString("PupilDsc", "Pupil")
            End If

            Return strReply
        End Get
    End Property

    Public ReadOnly Property PupilDsc_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilDsc")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            ' In Standard view, an empty or missing description hides the field. In every other
            ' view mode it stays visible whatever its value.
            If (Me.ViewMode = TortenixEnums.ViewModeEnum.IsStandard) Then
                If Me.PupilDsc = "" Then Return False
            End If

            Return True

        End Get
    End Property

Public ReadOnly Property PupilDsc_ToolTip As String

    Get
            ' The user-code key is the plain property name, while the language fallback uses
            ' PupilDsc_ToolTip.
            Dim tooltip As String = Me.UserDefinedToolTip("PupilDsc")
            If (tooltip = "") Then
                tooltip = XperiosLanguage.GetLanguageString("PupilDsc_ToolTip", "Enter Pupil")
            End If

            Return tooltip

End Get

End Property

#End Region

#Region "Property: RegionOrState"

    ''' <summary>
    ''' Text of up to 50 characters, per the attribute. Reads and writes follow the same flow as
    ''' PupilDsc, including ignoring Nothing on assignment.
    ''' </summary>
    <VSEditor("tblConfiguration", "RegionOrState", MaxLength:=50)>
    Public Property RegionOrState As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RegionOrState Value)"
            End If
            ' Returns Nothing with no model. RegionOrState_Visible compares this with "", so a
            ' missing model hides the field in Standard view.
            If (Me.ItemModel Is Nothing) Then Return Nothing

            Return Me.ItemModel.RegionOrState

        End Get

        Set(value As String)
            If (Me.ItemModel Is Nothing) Then return
            ' A Nothing value leaves the stored region unchanged rather than clearing it.
            If value Is Nothing Then Return

            Dim origVal As String = Me.ItemModel.RegionOrState
            Dim changed As Boolean = Me.ChangePropertyValue(Of String)(Me.ItemModel.RegionOrState, value, "RegionOrState")

            If changed Then
                  RaisePropertyChanged("RegionOrState")
            End If
            Call Me.PropertyModified(Of String)("RegionOrState", origVal)
        End Set
    End Property

    Public ReadOnly Property RegionOrState_Label As String
        Get
            Dim strReply As String = ""

            If UserGetLabelDsc("RegionOrState", strReply) = False Then
                strReply = XperiosLanguage.GetLanguageString("RegionOrState", "Region Or State")
            End If

            Return strReply
        End Get
    End Property

    Public ReadOnly Property RegionOrState_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("RegionOrState")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            ' For example, Standard view with "" or Nothing gives False, and "North" gives True.
            ' Any other ViewMode gives True either way.
            If (Me.ViewMode = TortenixEnums.ViewModeEnum.IsStandard) Then
                If Me.RegionOrState = "" Then Return False
            End If

            Return True

        End Get
    End Property

Public ReadOnly Property RegionOrState_ToolTip As String

    Get
            Dim tooltip As String = Me.UserDefinedToolTip("RegionOrState")
            If (tooltip = "") Then
                ' Used only when UserDefinedToolTip has nothing for "RegionOrState".
                tooltip = XperiosLanguage.GetLanguageString("RegionOrState_ToolTip", "Enter Region Or State")
            End If

            Return tooltip

End Get

End Property

#End Region

#Region "Property: ReplyEmail"

    ''' <summary>
    ''' Reply address text; the attribute declares a 128-character limit for the editor.
    ''' </summary>
    <VSEditor("tblConfiguration", "ReplyEmail", MaxLength:=128)>
    Public Property ReplyEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReplyEmail Value)"
            End If
            If (Me.ItemModel Is Nothing) Then Return Nothing

            Return Me.ItemModel.ReplyEmail

        End Get

        Set(value As String)
            If (Me.ItemModel Is Nothing) Then return
            ' A Nothing assignment leaves the stored address untouched. Only "" clears it, and
            ' that still goes through ChangePropertyValue and PropertyModified.
            If value Is Nothing Then Return

            Dim origVal As String = Me.ItemModel.ReplyEmail
            Dim changed As Boolean = Me.ChangePropertyValue(Of String)(Me.ItemModel.ReplyEmail, value, "ReplyEmail")

            If changed Then
                  RaisePropertyChanged("ReplyEmail")
            End If
            Call Me.PropertyModified(Of String)("ReplyEmail", origVal)
        End Set
    End Property

    Public ReadOnly Property ReplyEmail_Label As String
        Get
            Dim strReply As String = ""

            If UserGetLabelDsc("ReplyEmail", strReply) = False Then
                strReply = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If

            Return strReply
        End Get
    End Property

    Public ReadOnly Property ReplyEmail_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ReplyEmail")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            If (Me.ViewMode = TortenixEnums.ViewModeEnum.IsStandard) Then
                ' In Standard view only, an unset reply address hides the field.
                If Me.ReplyEmail = "" Then Return False
            End If

            Return True

        End Get
    End Property

Public ReadOnly Property ReplyEmail_ToolTip As String

    Get
            Dim tooltip As String = Me.UserDefinedToolTip("ReplyEmail")
            If (tooltip = "") Then
                tooltip = XperiosLanguage.GetLanguageString("ReplyEmail_ToolTip", "Enter Reply Email")
            End If

            Return tooltip

End Get

End Property

#End Region

#Region "Property: RequestBookerIsJnrPupil"

    ''' <summary>
    ''' Boolean flag stored in tblConfiguration. Both design mode and a missing model read False,
    ''' because Nothing converted to Boolean is False, so the two cases look the same through this
    ''' property.
    ''' </summary>
    <VSEditor("tblConfiguration", "RequestBookerIsJnrPupil")>
    Public Property RequestBookerIsJnrPupil As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If (Me.ItemModel Is Nothing) Then Return Nothing

            Return Me.ItemModel.RequestBookerIsJnrPupil

        End Get

        Set(value As Boolean)
            ' There is no Nothing guard on value here. A Boolean parameter holds only True or
            ' False, so only the missing-model check is needed.
            If (Me.ItemModel Is Nothing) Then return

            Dim origVal As Boolean = Me.ItemModel.RequestBookerIsJnrPupil
            Dim changed As Boolean = Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.RequestBookerIsJnrPupil, value, "RequestBookerIsJnrPupil")

            If changed Then
                  RaisePropertyChanged("RequestBookerIsJnrPupil")
            End If
            ' The type argument matches the field, here Boolean, and the value passed is the one
            ' read before the change.
            Call Me.PropertyModified(Of Boolean)("RequestBookerIsJnrPupil", origVal)
        End Set
    End Property

    Public ReadOnly Property RequestBookerIsJnrPupil_Label As String
        Get
            Dim strReply As String = ""

            If UserGetLabelDsc("RequestBookerIsJnrPupil", strReply) = False Then
                strReply = XperiosLanguage.GetLanguageString("RequestBookerIsJnrPupil", "Request Booker Is Jnr Pupil")
            End If

            Return strReply
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state. Once user code leaves visibility Notspecified, the flag is
    ''' shown in every view mode.
    ''' </summary>
    Public ReadOnly Property RequestBookerIsJnrPupil_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("RequestBookerIsJnrPupil")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            If (Me.ViewMode = TortenixEnums.ViewModeEnum.IsStandard) Then
            End If

            Return True

        End Get
    End Property

Public ReadOnly Property RequestBookerIsJnrPupil_ToolTip As String

    Get
            Dim tooltip As String = Me.UserDefinedToolTip("RequestBookerIsJnrPupil")
            If (tooltip = "") Then
                ' The default text "Enter Request Booker Is Jnr Pupil" applies only when no
                ' user-defined tooltip exists for this key.
                tooltip = XperiosLanguage.GetLanguageString("RequestBookerIsJnrPupil_ToolTip", "Enter Request Booker Is Jnr Pupil")
            End If

            Return tooltip

End Get

End Property

#End Region

#Region "Property: RequestConsentToEmailGiven"

    ''' <summary>
    ''' Stored in the tblConfiguration column of the same name. It uses the same Boolean read and
    ''' write flow as RequestBookerIsJnrPupil.
    ''' </summary>
    <VSEditor("tblConfiguration", "RequestConsentToEmailGiven")>
    Public Property RequestConsentToEmailGiven As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' With no model this returns False, so bound check boxes show unticked rather than
            ' failing.
            If (Me.ItemModel Is Nothing) Then Return Nothing

            Return Me.ItemModel.RequestConsentToEmailGiven

        End Get

        Set(value As Boolean)
            If (Me.ItemModel Is Nothing) Then return

            Dim origVal As Boolean = Me.ItemModel.RequestConsentToEmailGiven
            Dim changed As Boolean = Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.RequestConsentToEmailGiven, value, "RequestConsentToEmailGiven")

            If changed Then
                  RaisePropertyChanged("RequestConsentToEmailGiven")
            End If
            Call Me.PropertyModified(Of Boolean)("RequestConsentToEmailGiven", origVal)
        End Set
    End Property

    Public ReadOnly Property RequestConsentToEmailGiven_Label As String
        Get
            Dim strReply As String = ""

            ' The label lookup and its language fallback share the key
            ' "RequestConsentToEmailGiven"; the tooltip adds the _ToolTip suffix.
            If UserGetLabelDsc("RequestConsentToEmailGiven", strReply) = False Then
                strReply = XperiosLanguage.GetLanguageString("RequestConsentToEmailGiven", "Request Consent To Email Given")
            End If

            Return strReply
        End Get
    End Property

    ''' <summary>
    ''' Only user code can hide this flag, with Hide or an unrecognised answer. A Notspecified
    ''' answer gives True in any view mode.
    ''' </summary>
    Public ReadOnly Property RequestConsentToEmailGiven_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("RequestConsentToEmailGiven")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            If (Me.ViewMode = TortenixEnums.ViewModeEnum.IsStandard) Then
            End If

            Return True

        End Get
    End Property

Public ReadOnly Property RequestConsentToEmailGiven_ToolTip As String

    Get
            Dim tooltip As String = Me.UserDefinedToolTip("RequestConsentToEmailGiven")
            If (tooltip = "") Then
                tooltip = XperiosLanguage.GetLanguageString("RequestConsentToEmailGiven_ToolTip", "Enter Request Consent To Email Given")
            End If

            Return tooltip

End Get

End Property

#End Region

#Region "Property: RequestConsentToMailGiven"

    ''' <summary>
    ''' Mail consent flag. Like the other consent flags in this class, a write with no model is
    ''' discarded and a repeated value still reaches PropertyModified.
    ''' </summary>
    <VSEditor("tblConfiguration", "RequestConsentToMailGiven")>
    Public Property RequestConsentToMailGiven As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If (Me.ItemModel Is Nothing) Then Return Nothing

            Return Me.ItemModel.RequestConsentToMailGiven

        End Get

        Set(value As Boolean)
            If (Me.ItemModel Is Nothing) Then return

            Dim origVal As Boolean = Me.ItemModel.RequestConsentToMailGiven
            ' The field name string passed here must match the property name, since the same text
            ' is used for RaisePropertyChanged and PropertyModified below.
            Dim changed As Boolean = Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.RequestConsentToMailGiven, value, "RequestConsentToMailGiven")

            If changed Then
                  RaisePropertyChanged("RequestConsentToMailGiven")
            End If
            Call Me.PropertyModified(Of Boolean)("RequestConsentToMailGiven", origVal)
        End Set
    End Property

    Public ReadOnly Property RequestConsentToMailGiven_Label As String
        Get
            Dim strReply As String = ""

            If UserGetLabelDsc("RequestConsentToMailGiven", strReply) = False Then
                strReply = XperiosLanguage.GetLanguageString("RequestConsentToMailGiven", "Request Consent To Mail Given")
            End If

            Return strReply
        End Get
    End Property

    Public ReadOnly Property RequestConsentToMailGiven_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("RequestConsentToMailGiven")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            If (Me.ViewMode = TortenixEnums.ViewModeEnum.IsStandard) Then
            End If

            Return True

        End Get
    End Property

Public ReadOnly Property RequestConsentToMailGiven_ToolTip As String

    Get
            Dim tooltip As String = Me.UserDefinedToolTip("RequestConsentToMailGiven")
            If (tooltip = "") Then
                tooltip = XperiosLanguage.GetLanguageString("RequestConsentToMailGiven_ToolTip", "Enter Request Consent To Mail Given")
            End If

            Return tooltip

End Get

End Property

#End Region

#Region "Property: RequestConsentToPhoneGiven"

    ''' <summary>
    ''' Phone consent flag stored in the tblConfiguration column of the same name. In design mode it
    ''' reads False.
    ''' </summary>
    <VSEditor("tblConfiguration", "RequestConsentToPhoneGiven")>
    Public Property RequestConsentToPhoneGiven As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If (Me.ItemModel Is Nothing) Then Return Nothing

            Return Me.ItemModel.RequestConsentToPhoneGiven

        End Get

        Set(value As Boolean)
            If (Me.ItemModel Is Nothing) Then return

            Dim origVal As Boolean = Me.ItemModel.RequestConsentToPhoneGiven
            Dim changed As Boolean = Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.RequestConsentToPhoneGiven, value, "RequestConsentToPhoneGiven")

            If changed Then
                  RaisePropertyChanged("RequestConsentToPhoneGiven")
            End If
            Call Me.PropertyModified(Of Boolean)("RequestConsentToPhoneGiven", origVal)
        End Set
    End Property

    Public ReadOnly Property RequestConsentToPhoneGiven_Label As String
        Get
            Dim strReply As String = ""

            If UserGetLabelDsc("RequestConsentToPhoneGiven", strReply) = False Then
                strReply = XperiosLanguage.GetLanguageString("RequestConsentToPhoneGiven", "Request Consent To Phone Given")
            End If

            Return strReply
        End Get
    End Property

    Public ReadOnly Property RequestConsentToPhoneGiven_Visible As Boolean
        Get
            ' Keyed on "RequestConsentToPhoneGiven". Show and Notspecified both give True; Hide
            ' and any other answer give False.
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("RequestConsentToPhoneGiven")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            If (Me.ViewMode = TortenixEnums.ViewModeEnum.IsStandard) Then
            End If

            Return True

        End Get
    End Property

Public ReadOnly Property RequestConsentToPhoneGiven_ToolTip As String

    Get
            Dim tooltip As String = Me.UserDefinedToolTip("RequestConsentToPhoneGiven")
            If (tooltip = "") Then
                tooltip = XperiosLanguage.GetLanguageString("RequestConsentToPhoneGiven_ToolTip", "Enter Request Consent To Phone Given")
            End If

            Return tooltip

End Get

End Property

#End Region

#Region "Property: RequestConsentToShareToPartners"

    ''' <summary>
    ''' Partner-sharing consent flag. It follows the same Boolean read and write flow as the other
    ''' consent flags.
    ''' </summary>
    <VSEditor("tblConfiguration", "RequestConsentToShareToPartners")>
    Public Property RequestConsentToShareToPartners As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If (Me.ItemModel Is Nothing) Then Return Nothing

            Return Me.ItemModel.RequestConsentToShareToPartners

        End Get

        Set(value As Boolean)
            If (Me.ItemModel Is Nothing) Then return

            Dim origVal As Boolean = Me.ItemModel.RequestConsentToShareToPartners
            Dim changed As Boolean = Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.RequestConsentToShareToPartners, value, "RequestConsentToShareToPartners")

            If changed Then
                  RaisePropertyChanged("RequestConsentToShareToPartners")
            End If
            ' Receives the value from before ChangePropertyValue, whether the flag flipped or was
            ' set to its current value.
            Call Me.PropertyModified(Of Boolean)("RequestConsentToShareToPartners", origVal)
        End Set
    End Property

    Public ReadOnly Property RequestConsentToShareToPartners_Label As String
        Get
            Dim strReply As String = ""

            If UserGetLabelDsc("RequestConsentToShareToPartners", strReply) = False Then
                strReply = XperiosLanguage.GetLanguageString("RequestConsentToShareToPartners", "Request Consent To Share To Partners")
            End If

            Return strReply
        End Get
    End Property

    Public ReadOnly Property RequestConsentToShareToPartners_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("RequestConsentToShareToPartners")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            If (Me.ViewMode = TortenixEnums.ViewModeEnum.IsStandard) Then
            End If

            Return True

        End Get
    End Property

Public ReadOnly Property RequestConsentToShareToPartners_ToolTip As String

    Get
            Dim tooltip As String = Me.UserDefinedToolTip("RequestConsentToShareToPartners")
            If (tooltip = "") Then
                tooltip = XperiosLanguage.GetLanguageString("RequestConsentToShareToPartners_ToolTip", "Enter Request Consent To Share To Partners")
            End If

            Return tooltip

End Get

End Property

#End Region

#Region "Property: RequestConsentToSMSGiven"

    ''' <summary>
    ''' SMS consent flag, the last property in this part of the class. It follows the same Boolean
    ''' read and write flow.
    ''' </summary>
    <VSEditor("tblConfiguration", "RequestConsentToSMSGiven")>
    Public Property RequestConsentToSMSGiven As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If (Me.ItemModel Is Nothing) Then Return Nothing

            Return Me.ItemModel.RequestConsentToSMSGiven

        End Get

        Set(value As Boolean)
            If (Me.ItemModel Is Nothing) Then return

            Dim origVal As Boolean = Me.ItemModel.RequestConsentToSMSGiven
            Dim changed As Boolean = Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.RequestConsentToSMSGiven, value, "RequestConsentToSMSGiven")

            If changed Then
                  RaisePropertyChanged("RequestConsentToSMSGiven")
            End If
            Call Me.PropertyModified(Of Boolean)("RequestConsentToSMSGiven", origVal)
        End Set
    End Property

    Public ReadOnly Property RequestConsentToSMSGiven_Label As String
        Get
            Dim strReply As String = ""

            If UserGetLabelDsc("RequestConsentToSMSGiven", strReply) = False Then
                ' Without a user-code label, the text comes from the language string keyed
                ' "RequestConsentToSMSGiven", with the literal shown as its default.
                strReply = XperiosLanguage.GetLanguageString("RequestConsentToSMSGiven", "Request Consent To SMSGiven")
            End If

            Return strReply
        End Get
    End Property

    ''' <summary>
    ''' Decided entirely by user code. Notspecified or Show gives True, and Hide or any other answer
    ''' gives False.
    ''' </summary>
    Public ReadOnly Property RequestConsentToSMSGiven_Visible As Boolean
        Get
            Dim curVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("RequestConsentToSMSGiven")
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If curVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If curVis <> TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return False

            If (Me.ViewMode = TortenixEnums.ViewModeEnum.IsStandard) Then
            End If

            Return True

        End Get
    End Property

#End Region

End Class
