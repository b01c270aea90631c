' Binds a configuration record's pupil-consent settings to a UI: the PupilConsent2 category-group
' flags, the PupilConsent3 fields and PupilConsent4. Each stored field reads from and writes to
' ItemModel, with fixed values in design mode. Each has _Label, _Visible and _ToolTip companions
' that first ask a user-defined hook and otherwise fall back to XperiosLanguage strings. Setters
' hand the model property to ChangePropertyValue, raise change notices for the property and any
' values derived from it, and then report the prior value through PropertyModified. The category
' group is an Int32 of ORed ServiceTypeCategoryGroupEnum flags, with one visibility check per flag
' and a joined text form.
Imports System.Dynamic
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Azure.Core

Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Visibility of the SchoolTuition choice in the PupilConsent2 category group. The key given to
    ''' UserCodeCheckVisibility is the group's property name, an underscore and the flag name, so
    ''' here "PupilConsent2ServiceTypeCategoryGroup_SchoolTuition". Hide and any value outside the
    ''' three named members give False, and Show and Notspecified give True.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            ' Show and Notspecified have empty bodies. VB Select Case does not fall through, so
            ' those branches leave the Select and reach the final Return True, while Case Else
            ' catches any other enum value.
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent2ServiceTypeCategoryGroup) & "_" & "SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the SchoolTuition flag, with the key ending in "_Studies". Unlike the
    ''' field-level _Visible properties, neither ViewMode nor the group's current value plays any
    ''' part here.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent2ServiceTypeCategoryGroup) & "_" & "Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Auditions flag of the PupilConsent2 group, checked under the key ending "_Auditions". Hide
    ''' or an unlisted result hides it, and anything else shows it.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent2ServiceTypeCategoryGroup) & "_" & "Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' HomeTuition flag of the PupilConsent2 group, with the key ending "_HomeTuition" and the same
    ''' three-way outcome as its siblings.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent2ServiceTypeCategoryGroup) & "_" & "HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Events flag of the PupilConsent2 group. It follows the same rule, keyed
    ''' "PupilConsent2ServiceTypeCategoryGroup_Events".
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent2ServiceTypeCategoryGroup) & "_" & "Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' GroupMembership flag, the last per-flag check for the PupilConsent2 group. It is keyed with
    ''' the "_GroupMembership" suffix.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent2ServiceTypeCategoryGroup) & "_" & "GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Tooltip for the whole PupilConsent2 category group. A user-defined tooltip wins; otherwise
    ''' the language string under "PupilConsent2ServiceTypeCategoryGroup_ToolTip" is used, with the
    ''' English text as its default.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip(NameOf(PupilConsent2ServiceTypeCategoryGroup))
            ' In VB, comparing a String with "" is also True when the string is Nothing, so both a
            ' missing and an empty user tooltip fall back to the language lookup.
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("PupilConsent2ServiceTypeCategoryGroup_ToolTip", "Select the Service types which require this consent")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Boolean consent flag stored in ItemModel.PupilConsent3. The VSEditor attribute ties it to
    ''' the PupilConsent3 column of tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent3")>
    Public Property PupilConsent3 As Boolean
        Get
            ' In design mode the getter returns True without touching ItemModel, so a designer can
            ' render the control with no model loaded.
            If Bootstrapper.IsDesignMode Then
                Return True
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilConsent3
                Else
                    ' Returning Nothing from a Boolean getter yields False, so a view model with
                    ' no ItemModel reads as unchecked.
                    Return Nothing
                End If

            End If
        End Get
        Set(value As Boolean)
            ' A write with no ItemModel attached does nothing: no notice is raised and
            ' PropertyModified is not called.
            If ItemModel IsNot Nothing Then
                ' The prior value is read first because ChangePropertyValue is handed the model
                ' property itself and may change it before PropertyModified needs the old value.
                Dim valueBefore As Boolean = ItemModel.PupilConsent3
                ' The change notice goes out only when ChangePropertyValue returns True.
                ' PropertyModified below runs either way.
                If ChangePropertyValue(ItemModel.PupilConsent3, value, NameOf(PupilConsent3)) Then
                    RaisePropertyChanged(NameOf(PupilConsent3))

                End If
                PropertyModified(NameOf(PupilConsent3), valueBefore, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, it has already filled displayValue with a user-defined
    ''' caption. When it returns False, the language string keyed by the property name is used,
    ''' defaulting to "Pupil Consent 3".
    ''' </summary>
    Public ReadOnly Property PupilConsent3_Label As String
        Get
            Dim displayValue As String = ""
            If Not UserGetLabelDsc(NameOf(PupilConsent3), displayValue) Then
                displayValue = XperiosLanguage.GetLanguageString(NameOf(PupilConsent3), "Pupil Consent 3")
            End If
            Return displayValue
        End Get
    End Property

    ''' <summary>
    ''' Hide or any unlisted result hides the field, and Show or Notspecified shows it. The
    ''' read-only test under Notspecified has no body, so for this Boolean field the result does not
    ''' depend on ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilConsent3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same tooltip fallback as the other fields: first the user tooltip, then the key
    ''' "PupilConsent3_ToolTip" with an English default.
    ''' </summary>
    Public ReadOnly Property PupilConsent3_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip(NameOf(PupilConsent3))
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("PupilConsent3_ToolTip", "Enter Pupil Consent 3")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Second Boolean of the PupilConsent3 block, mapped to the PupilConsent3IncludeAdult column.
    ''' Its getter, setter and companions follow the PupilConsent3 pattern.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent3IncludeAdult")>
    Public Property PupilConsent3IncludeAdult As Boolean
        Get
            ' The design-mode placeholder is True, as for the other Boolean fields.
            If Bootstrapper.IsDesignMode Then
                Return True
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilConsent3IncludeAdult
                Else
                    ' With no model this returns False, because Nothing converts to the Boolean
                    ' default.
                    Return Nothing
                End If

            End If
        End Get
        Set(value As Boolean)
            ' As with PupilConsent3, the write is skipped entirely without a model.
            If ItemModel IsNot Nothing Then
                Dim valueBefore As Boolean = ItemModel.PupilConsent3IncludeAdult
                ' Only a reported change raises the notice. The prior value captured above is
                ' still passed to PropertyModified in both cases.
                If ChangePropertyValue(ItemModel.PupilConsent3IncludeAdult, value, NameOf(PupilConsent3IncludeAdult)) Then
                    RaisePropertyChanged(NameOf(PupilConsent3IncludeAdult))

                End If
                PropertyModified(NameOf(PupilConsent3IncludeAdult), valueBefore, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption lookup for IncludeAdult, with "Pupil Consent 3 Include Adult" as the language
    ''' default when no user label exists.
    ''' </summary>
    Public ReadOnly Property PupilConsent3IncludeAdult_Label As String
        Get
            Dim displayValue As String = ""
            If Not UserGetLabelDsc(NameOf(PupilConsent3IncludeAdult), displayValue) Then
                displayValue = XperiosLanguage.GetLanguageString(NameOf(PupilConsent3IncludeAdult), "Pupil Consent 3 Include Adult")
            End If
            Return displayValue
        End Get
    End Property

    ''' <summary>
    ''' Same outcome as PupilConsent3_Visible. Hide or an unknown result gives False, and any other
    ''' result gives True whatever the ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilConsent3IncludeAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3IncludeAdult))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' A user tooltip or, when that is empty, the "PupilConsent3IncludeAdult_ToolTip" language
    ''' string.
    ''' </summary>
    Public ReadOnly Property PupilConsent3IncludeAdult_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip(NameOf(PupilConsent3IncludeAdult))
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("PupilConsent3IncludeAdult_ToolTip", "Enter Pupil Consent 3 Include Adult")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Free-text caption for consent 3, mapped to tblConfiguration.PupilConsent3Label with a
    ''' MaxLength of 50 declared in the attribute.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent3Label", MaxLength:=50)>
    Public Property PupilConsent3Label As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows the placeholder text "(PupilConsent3Label Value)" built from
                ' the property name.
                Return "(" & NameOf(PupilConsent3Label) & " Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilConsent3Label
                Else
                    ' Without a model the getter returns Nothing rather than an empty string.
                    Return Nothing
                End If

            End If
        End Get
        Set(value As String)
            ' Unlike the Boolean setters, this one also rejects Nothing. Assigning Nothing leaves
            ' the stored text unchanged and records nothing, while an empty string still passes
            ' through.
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                Dim valueBefore As String = ItemModel.PupilConsent3Label
                If ChangePropertyValue(ItemModel.PupilConsent3Label, value, NameOf(PupilConsent3Label)) Then
                    RaisePropertyChanged(NameOf(PupilConsent3Label))

                End If
                ' PropertyModified receives the text as it was before ChangePropertyValue ran.
                PropertyModified(NameOf(PupilConsent3Label), valueBefore, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the label field itself, defaulting to "Pupil Consent 3 Label".
    ''' </summary>
    Public ReadOnly Property PupilConsent3Label_Label As String
        Get
            Dim displayValue As String = ""
            If Not UserGetLabelDsc(NameOf(PupilConsent3Label), displayValue) Then
                displayValue = XperiosLanguage.GetLanguageString(NameOf(PupilConsent3Label), "Pupil Consent 3 Label")
            End If
            Return displayValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean fields, when the result is Notspecified and the view is read-only, this
    ''' field hides itself if it holds no text.
    ''' </summary>
    Public ReadOnly Property PupilConsent3Label_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3Label))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' A VB String compared with Nothing is True for both Nothing and "". So in
                        ' read-only mode a stored "" hides the field, while "Photo consent" keeps
                        ' it shown.
                        If PupilConsent3Label = Nothing Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' A user tooltip or, when that is empty, the "PupilConsent3Label_ToolTip" language string.
    ''' </summary>
    Public ReadOnly Property PupilConsent3Label_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip(NameOf(PupilConsent3Label))
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("PupilConsent3Label_ToolTip", "Enter Pupil Consent 3 Label")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Longer text for consent 3, mapped to PupilConsent3Question with a MaxLength of 500. It
    ''' follows the same null-rejecting setter rule as PupilConsent3Label.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent3Question", MaxLength:=500)>
    Public Property PupilConsent3Question As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder "(PupilConsent3Question Value)".
                Return "(" & NameOf(PupilConsent3Question) & " Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilConsent3Question
                Else
                    Return Nothing
                End If

            End If
        End Get
        Set(value As String)
            ' A Nothing value or a missing ItemModel skips the whole write, including
            ' PropertyModified.
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                Dim valueBefore As String = ItemModel.PupilConsent3Question
                ' The notice is raised only on a real change, and the old text captured above is
                ' reported afterwards.
                If ChangePropertyValue(ItemModel.PupilConsent3Question, value, NameOf(PupilConsent3Question)) Then
                    RaisePropertyChanged(NameOf(PupilConsent3Question))

                End If
                PropertyModified(NameOf(PupilConsent3Question), valueBefore, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption lookup, defaulting to "Pupil Consent 3 Question".
    ''' </summary>
    Public ReadOnly Property PupilConsent3Question_Label As String
        Get
            Dim displayValue As String = ""
            If Not UserGetLabelDsc(NameOf(PupilConsent3Question), displayValue) Then
                displayValue = XperiosLanguage.GetLanguageString(NameOf(PupilConsent3Question), "Pupil Consent 3 Question")
            End If
            Return displayValue
        End Get
    End Property

    ''' <summary>
    ''' The read-only empty-text rule is the same as for PupilConsent3Label.
    ''' </summary>
    Public ReadOnly Property PupilConsent3Question_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3Question))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' In read-only mode, Nothing and "" both hide the question.
                        If PupilConsent3Question = Nothing Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "PupilConsent3Question_ToolTip" language string when no user tooltip is
    ''' set.
    ''' </summary>
    Public ReadOnly Property PupilConsent3Question_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip(NameOf(PupilConsent3Question))
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("PupilConsent3Question_ToolTip", "Enter Pupil Consent 3 Question")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Optional service type for consent 3, held as a nullable Guid in
    ''' ItemModel.PupilConsent3ServiceType.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent3ServiceType")>
    Public Property PupilConsent3ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed Guid parsed from text, so the designer has a value
                ' to show.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Both branches return the model's nullable value as it is, so an unset type
                    ' comes back as Nothing.
                    Dim value As Guid? = ItemModel.PupilConsent3ServiceType
                    If value.HasValue Then
                        Return value
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If

            End If
        End Get
        Set(value As Guid?)
            ' Unlike the string setters, Nothing is accepted here and clears the service type. The
            ' IsChecked setter relies on this.
            If ItemModel IsNot Nothing Then
                Dim valueBefore As Guid? = ItemModel.PupilConsent3ServiceType
                ' On a change, three notices go out: the value, _Visible (read-only visibility
                ' depends on HasValue) and the lookup property
                ' "PupilConsent3ServiceType_ServiceTypeLK", which is named by a literal string.
                If ChangePropertyValue(ItemModel.PupilConsent3ServiceType, value, NameOf(PupilConsent3ServiceType)) Then
                    RaisePropertyChanged(NameOf(PupilConsent3ServiceType))
                    RaisePropertyChanged(NameOf(PupilConsent3ServiceType_Visible))
                    RaisePropertyChanged("PupilConsent3ServiceType_ServiceTypeLK")
                End If
                PropertyModified(NameOf(PupilConsent3ServiceType), valueBefore, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption lookup for the service type, defaulting to "Pupil Consent 3 Service Type".
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_Label As String
        Get
            Dim displayValue As String = ""
            If Not UserGetLabelDsc(NameOf(PupilConsent3ServiceType), displayValue) Then
                displayValue = XperiosLanguage.GetLanguageString(NameOf(PupilConsent3ServiceType), "Pupil Consent 3 Service Type")
            End If
            Return displayValue
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the service type. It is checked exactly when PupilConsent3ServiceType has a
    ''' value, and there is no separate stored flag.
    ''' </summary>
    Public Property PupilConsent3ServiceType_IsChecked As Boolean
        Get
            Return PupilConsent3ServiceType.HasValue
        End Get
        Set(value As Boolean)
            ' The prior state is taken from HasValue before any change, for the PropertyModified
            ' call at the end.
            Dim valueBefore As Boolean
            valueBefore = PupilConsent3ServiceType.HasValue
            ' Unchecking clears the type through the PupilConsent3ServiceType setter, which raises
            ' its own notices and calls PropertyModified for the type.
            If Not value Then
                PupilConsent3ServiceType = Nothing
            Else
                ' Checking when AvailableServiceTypeLK is empty only shows a message. Nothing is
                ' assigned, so the getter still returns False.
                If AvailableServiceTypeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & PupilConsent3ServiceType_Label, "No 'Service Types' found. Please close this form and define at least one 'Service Type' in order to select this option")

                Else
                    ' Otherwise the entry at index 0 is chosen, even if a service type was already
                    ' set. For example, with three available entries, ticking the box always picks
                    ' the first.
                    PupilConsent3ServiceType_ServiceTypeLK = AvailableServiceTypeLK(0)
                    RaisePropertyChanged(NameOf(PupilConsent3ServiceType_ServiceTypeLK))
                End If
            End If
            ' These notices are raised on every path. So after a tick with an empty list, anything
            ' bound to IsChecked re-reads it and gets False again.
            RaisePropertyChanged(NameOf(PupilConsent3ServiceType_IsChecked))
            RaisePropertyChanged(NameOf(PupilConsent3ServiceType_Visible))
            ' The IsChecked change is recorded with the HasValue state captured before the change.
            PropertyModified(NameOf(PupilConsent3ServiceType_IsChecked), valueBefore, True)
        End Set
    End Property

    ''' <summary>
    ''' With Notspecified in read-only mode, the field hides when no service type is set. The
    ''' setters above raise this property so that the result is refreshed.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        If Not PupilConsent3ServiceType.HasValue Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' A user tooltip or, when that is empty, the "PupilConsent3ServiceType_ToolTip" language
    ''' string.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip(NameOf(PupilConsent3ServiceType))
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("PupilConsent3ServiceType_ToolTip", "Enter Pupil Consent 3 Service Type")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Text form of the category-group bitmask. Unless UserGetFormattedValue supplies the text,
    ''' each flag is tested with a bitwise And in fixed enum order, and its display name is
    ''' appended.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim l_value As String = ""
            If Not UserGetFormattedValue(NameOf(PupilConsent3ServiceTypeCategoryGroup), l_value) Then
                ' For example, a value with only the Exams and Studies bits set yields "Exams And
                ' Studies", and a value of 0 yields "".
                If (PupilConsent3ServiceTypeCategoryGroup And CType(RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition, Int32)) > 0 Then
                    ' " And " is added only when l_value already holds a name, so the first name
                    ' gets no leading separator.
                    If l_value <> "" Then l_value = l_value & " And "
                    l_value = l_value & "Centre Tuition"
                End If
                If (PupilConsent3ServiceTypeCategoryGroup And CType(RemissionModel.ServiceTypeCategoryGroupEnum.Exams, Int32)) > 0 Then
                    If l_value <> "" Then l_value = l_value & " And "
                    l_value = l_value & "Exams"
                End If
                If (PupilConsent3ServiceTypeCategoryGroup And CType(RemissionModel.ServiceTypeCategoryGroupEnum.ResourceHire, Int32)) > 0 Then
                    If l_value <> "" Then l_value = l_value & " And "
                    l_value = l_value & "Resource Hire"
                End If
                If (PupilConsent3ServiceTypeCategoryGroup And CType(RemissionModel.ServiceTypeCategoryGroupEnum.SchoolTuition, Int32)) > 0 Then
                    If l_value <> "" Then l_value = l_value & " And "
                    l_value = l_value & "School Tuition"
                End If
                If (PupilConsent3ServiceTypeCategoryGroup And CType(RemissionModel.ServiceTypeCategoryGroupEnum.Studies, Int32)) > 0 Then
                    If l_value <> "" Then l_value = l_value & " And "
                    l_value = l_value & "Studies"
                End If
                If (PupilConsent3ServiceTypeCategoryGroup And CType(RemissionModel.ServiceTypeCategoryGroupEnum.Auditions, Int32)) > 0 Then
                    If l_value <> "" Then l_value = l_value & " And "
                    l_value = l_value & "Auditions"
                End If
                If (PupilConsent3ServiceTypeCategoryGroup And CType(RemissionModel.ServiceTypeCategoryGroupEnum.HomeTuition, Int32)) > 0 Then
                    If l_value <> "" Then l_value = l_value & " And "
                    l_value = l_value & "HomeTuition"
                End If
                ' The order of these tests fixes the order of the output, so reordering them
                ' changes the displayed text.
                If (PupilConsent3ServiceTypeCategoryGroup And CType(RemissionModel.ServiceTypeCategoryGroupEnum.Events, Int32)) > 0 Then
                    If l_value <> "" Then l_value = l_value & " And "
                    l_value = l_value & "Events"
                End If
                If (PupilConsent3ServiceTypeCategoryGroup And CType(RemissionModel.ServiceTypeCategoryGroupEnum.GroupMembership, Int32)) > 0 Then
                    If l_value <> "" Then l_value = l_value & " And "
                    l_value = l_value & "Group Membership"
                End If
            End If
            ' Returns either the text from UserGetFormattedValue or the joined names built above.
            Return l_value
        End Get
    End Property

    ''' <summary>
    ''' Int32 holding ORed ServiceTypeCategoryGroupEnum flags, stored in
    ''' ItemModel.PupilConsent3ServiceTypeCategoryGroup.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent3ServiceTypeCategoryGroup")>
    Public Property PupilConsent3ServiceTypeCategoryGroup As Int32
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns the CentreTuition flag, so the formatted text in a designer
                ' reads "Centre Tuition".
                Return RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilConsent3ServiceTypeCategoryGroup
                Else
                    ' Nothing converts to 0 for Int32, so with no model no flag is set.
                    Return Nothing
                End If

            End If
        End Get
        Set(value As Int32)
            ' Without a model the write is skipped; with one, the prior mask is captured before
            ' ChangePropertyValue.
            If ItemModel IsNot Nothing Then
                Dim valueBefore As Int32 = ItemModel.PupilConsent3ServiceTypeCategoryGroup
                If ChangePropertyValue(ItemModel.PupilConsent3ServiceTypeCategoryGroup, value, NameOf(PupilConsent3ServiceTypeCategoryGroup)) Then
                    ' The _Formatted text is derived from this value, so it is re-announced
                    ' together with it.
                    RaisePropertyChanged(NameOf(PupilConsent3ServiceTypeCategoryGroup))
                    RaisePropertyChanged(NameOf(PupilConsent3ServiceTypeCategoryGroup_Formatted))

                End If
                PropertyModified(NameOf(PupilConsent3ServiceTypeCategoryGroup), valueBefore, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The caption's language default is the generic "Service Type Category Group", not a consent-3
    ''' specific text.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_Label As String
        Get
            Dim displayValue As String = ""
            If Not UserGetLabelDsc(NameOf(PupilConsent3ServiceTypeCategoryGroup), displayValue) Then
                displayValue = XperiosLanguage.GetLanguageString(NameOf(PupilConsent3ServiceTypeCategoryGroup), "Service Type Category Group")
            End If
            Return displayValue
        End Get
    End Property

    ''' <summary>
    ''' With Notspecified in read-only mode, the field hides when no flag is set.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceTypeCategoryGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' Int32 compared with Nothing compares against 0, so only an empty mask
                        ' hides the field. Any single flag keeps it visible.
                        If PupilConsent3ServiceTypeCategoryGroup = Nothing Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the CentreTuition choice in the PupilConsent3 group, keyed
    ''' "PupilConsent3ServiceTypeCategoryGroup_CentreTuition". It follows the same three-way rule as
    ''' the PupilConsent2 flag checks.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceTypeCategoryGroup) & "_" & "CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Exams flag check for the PupilConsent3 group. Hide or an unknown result hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceTypeCategoryGroup) & "_" & "Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' ResourceHire flag check. Like the others, it ignores ViewMode and the current mask.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceTypeCategoryGroup) & "_" & "ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' SchoolTuition flag check for the PupilConsent3 group.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceTypeCategoryGroup) & "_" & "SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Studies flag check for the PupilConsent3 group.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceTypeCategoryGroup) & "_" & "Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Auditions flag check for the PupilConsent3 group.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceTypeCategoryGroup) & "_" & "Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' HomeTuition flag check for the PupilConsent3 group.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceTypeCategoryGroup) & "_" & "HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Events flag check for the PupilConsent3 group.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceTypeCategoryGroup) & "_" & "Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' GroupMembership flag check, the last per-flag property for the PupilConsent3 group.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceTypeCategoryGroup) & "_" & "GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Uses the same English default as the PupilConsent2 group tooltip, under its own language
    ''' key.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroup_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip(NameOf(PupilConsent3ServiceTypeCategoryGroup))
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("PupilConsent3ServiceTypeCategoryGroup_ToolTip", "Select the Service types which require this consent")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Boolean consent flag mapped to tblConfiguration.PupilConsent4. It repeats the PupilConsent3
    ''' pattern.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent4")>
    Public Property PupilConsent4 As Boolean
        Get
            ' The design-mode placeholder is True.
            If Bootstrapper.IsDesignMode Then
                Return True
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilConsent4
                Else
                    ' With no ItemModel this reads as False.
                    Return Nothing
                End If

            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue may change the model
                ' property.
                Dim valueBefore As Boolean = ItemModel.PupilConsent4
                If ChangePropertyValue(ItemModel.PupilConsent4, value, NameOf(PupilConsent4)) Then
                    RaisePropertyChanged(NameOf(PupilConsent4))

                End If
                ' Called whether or not ChangePropertyValue reported a change.
                PropertyModified(NameOf(PupilConsent4), valueBefore, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption lookup, defaulting to "Pupil Consent 4".
    ''' </summary>
    Public ReadOnly Property PupilConsent4_Label As String
        Get
            Dim displayValue As String = ""
            If Not UserGetLabelDsc(NameOf(PupilConsent4), displayValue) Then
                displayValue = XperiosLanguage.GetLanguageString(NameOf(PupilConsent4), "Pupil Consent 4")
            End If
            Return displayValue
        End Get
    End Property

    ''' <summary>
    ''' Hide or an unlisted result hides the field, and Show or Notspecified shows it. ViewMode has
    ''' no effect on the outcome.
    ''' </summary>
    Public ReadOnly Property PupilConsent4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent4))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' A user tooltip or, when that is empty, the "PupilConsent4_ToolTip" language string.
    ''' </summary>
    Public ReadOnly Property PupilConsent4_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip(NameOf(PupilConsent4))
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("PupilConsent4_ToolTip", "Enter Pupil Consent 4")
            End If
            Return toolTip
        End Get
    End Property

End Class
