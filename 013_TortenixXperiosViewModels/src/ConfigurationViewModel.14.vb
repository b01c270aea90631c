' Presents the pupil-consent settings of a configuration record to data-bound UI as part of the
' partial ConfigurationViewModel. Each setting has a value property that reads and writes
' ItemModel, plus companion _Label, _Visible and _ToolTip properties; the category-group integers
' also have a _Formatted text and one visibility property per category. Companions ask a
' user-defined hook first (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip,
' UserGetFormattedValue) and fall back to XperiosLanguage strings or built-in rules. Setters go
' through ChangePropertyValue, raise change notifications for every property derived from the
' value, and then call PropertyModified with the old value. Getters return placeholders in design
' mode and defaults while ItemModel is Nothing, and setters do nothing until ItemModel is
' assigned.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore


Partial Public Class ConfigurationViewModel

#Region "Service_Parameters Property"

    ''' <summary>
    ''' Turns the category-group bit mask into readable text, such as "Centre Tuition And Exams".
    ''' The setter of PupilConsent1ServiceTypeCategoryGroup raises a notification for this name, so
    ''' bound text refreshes whenever the mask changes.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim result As String = ""
            ' The user hook runs first. When it returns True, its text is returned as it stands
            ' and the bit tests below are skipped.
            If UserGetFormattedValue("PupilConsent1ServiceTypeCategoryGroup", result) = False Then
                ' Each test masks one bit. A nonzero result counts as True, so several flags can
                ' be set together. The names are appended in the order of these checks, not by bit
                ' value: for 129 (1 + 128) the text is "Centre Tuition And Exams", and for 132
                ' (128 + 4) it is "Exams And HomeTuition". A mask of 0 gives an empty string, and
                ' bits above 256 add no text.
                If PupilConsent1ServiceTypeCategoryGroup And 1 Then
                    ' " And " is added only before the second and later names, so the text never
                    ' starts or ends with the separator.
                    If result <> "" Then result = result & " And "
                    result = result & "Centre Tuition"
                End If
                If PupilConsent1ServiceTypeCategoryGroup And 128 Then
                    If result <> "" Then result = result & " And "
                    result = result & "Exams"
                End If
                If PupilConsent1ServiceTypeCategoryGroup And 16 Then
                    If result <> "" Then result = result & " And "
                    result = result & "Resource Hire"
                End If
                If PupilConsent1ServiceTypeCategoryGroup And 2 Then
                    If result <> "" Then result = result & " And "
                    result = result & "School Tuition"
                End If
                If PupilConsent1ServiceTypeCategoryGroup And 256 Then
                    If result <> "" Then result = result & " And "
                    result = result & "Studies"
                End If
                If PupilConsent1ServiceTypeCategoryGroup And 32 Then
                    If result <> "" Then result = result & " And "
                    result = result & "Auditions"
                End If
                If PupilConsent1ServiceTypeCategoryGroup And 4 Then
                    If result <> "" Then result = result & " And "
                    result = result & "HomeTuition"
                End If
                If PupilConsent1ServiceTypeCategoryGroup And 64 Then
                    If result <> "" Then result = result & " And "
                    result = result & "Events"
                End If
                If PupilConsent1ServiceTypeCategoryGroup And 8 Then
                    If result <> "" Then result = result & " And "
                    result = result & "Group Membership"
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' PupilConsent1ServiceTypeCategoryGroup
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent1ServiceTypeCategoryGroup")>
    Public Property PupilConsent1ServiceTypeCategoryGroup As Integer
        Get
            ' In the designer the mask is 1, so design-time previews of _Formatted show "Centre
            ' Tuition".
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilConsent1ServiceTypeCategoryGroup
            Else
                ' Nothing converts to 0 for an Integer. With no model loaded the mask is empty,
                ' _Formatted is blank and, in View mode, _Visible is False.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Writes are dropped while no model is loaded. No notification or modification record
            ' is produced then.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the value from before the write.
                Dim Oldvalue As Integer = ItemModel.PupilConsent1ServiceTypeCategoryGroup
                ' Notifications are raised only when ChangePropertyValue reports a change.
                ' _Formatted is raised with the value because its text is built from this mask and
                ' would otherwise stay stale on screen.
                If ChangePropertyValue(ItemModel.PupilConsent1ServiceTypeCategoryGroup, value, "PupilConsent1ServiceTypeCategoryGroup") Then
                    RaisePropertyChanged("PupilConsent1ServiceTypeCategoryGroup")
                    RaisePropertyChanged("PupilConsent1ServiceTypeCategoryGroup_Formatted")
                End If
                ' PropertyModified is called on every write with a loaded model, even when
                ' ChangePropertyValue reported no change.
                PropertyModified("PupilConsent1ServiceTypeCategoryGroup", Oldvalue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Translation for PupilConsent1ServiceTypeCategoryGroup.Label.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_Label As String
        Get
            Dim result As String = ""
            ' A label supplied by the user hook takes priority. Otherwise the language string
            ' keyed by the property name is used, with the English text as the default.
            If Not UserGetLabelDsc("PupilConsent1ServiceTypeCategoryGroup", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent1ServiceTypeCategoryGroup", "Service Type Category Group")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined property groups control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_Visible As Boolean
        Get
            ' The hook result decides first. Hide and Show are final, and only Notspecified falls
            ' through to the built-in rule. Any other enum value hides the field.
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode the field is shown only when at least one category bit is set.
                    ' In every other view mode it is always shown, so the categories can be
                    ' edited.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If PupilConsent1ServiceTypeCategoryGroup = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                            Exit Property
                        Case Else
                            Return True
                            Exit Property
                    End Select
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined property groups control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            ' The per-category visibility properties differ from the group property: when the hook
            ' says Notspecified they return True in every view mode and whatever the mask holds.
            ' Only the hook can hide a single category.
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    Exit Property
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined property groups control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    Exit Property
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined property groups control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    Exit Property
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined property groups control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    Exit Property
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined property groups control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    Exit Property
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined property groups control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    Exit Property
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined property groups control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    Exit Property
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined property groups control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    Exit Property
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined property groups control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    Exit Property
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A non-empty tooltip from UserDefinedToolTip wins. An empty result falls back to the language
    ''' string and its English default.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("PupilConsent1ServiceTypeCategoryGroup")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("PupilConsent1ServiceTypeCategoryGroup_ToolTip", "Select the Service types which require this consent")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "PupilConsent2"

    ''' <summary>
    ''' PupilConsent2
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent2")>
    Public Property PupilConsent2 As Boolean
        Get
            ' A Boolean setting reads False in design mode and while no model is loaded. An
            ' unloaded form therefore shows the consent as unticked.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilConsent2
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Same write sequence as the integer setting: capture the old value, notify only on a
            ' reported change, then always call PropertyModified. No other property depends on
            ' this value, so only its own name is raised.
            If ItemModel IsNot Nothing Then
                Dim Oldvalue As Boolean = ItemModel.PupilConsent2
                If ChangePropertyValue(ItemModel.PupilConsent2, value, "PupilConsent2") Then
                    RaisePropertyChanged("PupilConsent2")
                End If
                PropertyModified("PupilConsent2", Oldvalue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Translation for PupilConsent2.Label.
    ''' </summary>
    Public ReadOnly Property PupilConsent2_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent2", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent2", "Pupil Consent 2")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined code control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent2_Visible As Boolean
        Get
            ' If the hook returns Notspecified, the inner Select has only Case Else, so the field
            ' shows in every view mode. Unlike the text and group fields, a False value does not
            ' hide it in View mode.
            Select Case UserCodeCheckVisibility("PupilConsent2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                            Exit Property
                    End Select
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property


    Public ReadOnly Property PupilConsent2_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("PupilConsent2")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("PupilConsent2_ToolTip", "Enter Pupil Consent 2")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "PupilConsent2IncludeAdultV1"

    ''' <summary>
    ''' PupilConsent2IncludeAdult
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent2IncludeAdult")>
    Public Property PupilConsent2IncludeAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilConsent2IncludeAdult
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Writes go to ItemModel.PupilConsent2IncludeAdult only while a model is loaded, and
            ' PropertyModified receives the value read just before the write.
            If ItemModel IsNot Nothing Then
                Dim Oldvalue As Boolean = ItemModel.PupilConsent2IncludeAdult
                If ChangePropertyValue(ItemModel.PupilConsent2IncludeAdult, value, "PupilConsent2IncludeAdult") Then
                    RaisePropertyChanged("PupilConsent2IncludeAdult")
                End If
                PropertyModified("PupilConsent2IncludeAdult", Oldvalue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Translation for PupilConsent2IncludeAdult.Label.
    ''' </summary>
    Public ReadOnly Property PupilConsent2IncludeAdult_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent2IncludeAdult", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent2IncludeAdult", "Pupil Consent 2 Include Adult")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined code control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent2IncludeAdult_Visible As Boolean
        Get
            ' Visibility follows the same rule as PupilConsent2: the hook's Hide or Show decides,
            ' and otherwise the field is visible in every view mode whatever its value.
            Select Case UserCodeCheckVisibility("PupilConsent2IncludeAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                            Exit Property
                    End Select
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property


    Public ReadOnly Property PupilConsent2IncludeAdult_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("PupilConsent2IncludeAdult")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("PupilConsent2IncludeAdult_ToolTip", "Enter Pupil Consent 2 Include Adult")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "PupilConsent2Label"

    ''' <summary>
    ''' PupilConsent2Label
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent2Label", MaxLength:=50)>
    Public Property PupilConsent2Label As String
        Get
            ' Design mode returns placeholder text, so bound controls show something in the
            ' designer. With no model the getter returns Nothing.
            If Bootstrapper.IsDesignMode Then
                Return "(PupilConsent2Label Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilConsent2Label
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so this setter cannot store Nothing. An empty
            ' string is accepted and stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim Oldvalue As String = ItemModel.PupilConsent2Label
                If ChangePropertyValue(ItemModel.PupilConsent2Label, value, "PupilConsent2Label") Then
                    RaisePropertyChanged("PupilConsent2Label")
                End If
                ' PropertyModified runs for each accepted write, whether or not
                ' ChangePropertyValue changed anything.
                PropertyModified("PupilConsent2Label", Oldvalue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Translation for PupilConsent2Label.Label.
    ''' </summary>
    Public ReadOnly Property PupilConsent2Label_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent2Label", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent2Label", "Pupil Consent 2 Label")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined code control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent2Label_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2Label")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "". In View mode the
                            ' label is hidden both when it is empty and when no model is loaded.
                            If PupilConsent2Label = "" Then
                                Return False
                            Else
                                Return True
                            End If
                            Exit Property
                        Case Else
                            Return True
                            Exit Property
                    End Select
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The tooltip comes from UserDefinedToolTip when it is non-empty. Otherwise the language
    ''' string "PupilConsent2Label_ToolTip" supplies it.
    ''' </summary>
    Public ReadOnly Property PupilConsent2Label_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("PupilConsent2Label")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("PupilConsent2Label_ToolTip", "Enter Pupil Consent 2 Label")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "PupilConsent2Question"

    ''' <summary>
    ''' PupilConsent2Question
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent2Question", MaxLength:=500)>
    Public Property PupilConsent2Question As String
        Get
            ' Same pattern as PupilConsent2Label: placeholder text in design mode and Nothing when
            ' no model is loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(PupilConsent2Question Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilConsent2Question
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing values are discarded here as well, so clearing the question takes an empty
            ' string, not Nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim Oldvalue As String = ItemModel.PupilConsent2Question
                If ChangePropertyValue(ItemModel.PupilConsent2Question, value, "PupilConsent2Question") Then
                    RaisePropertyChanged("PupilConsent2Question")
                End If
                PropertyModified("PupilConsent2Question", Oldvalue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Translation for PupilConsent2Question.Label.
    ''' </summary>
    Public ReadOnly Property PupilConsent2Question_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent2Question", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent2Question", "Pupil Consent 2 Question")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined code control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent2Question_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2Question")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty or missing question is hidden. In other view
                            ' modes the field shows, so it can be filled in.
                            If PupilConsent2Question = "" Then
                                Return False
                            Else
                                Return True
                            End If
                            Exit Property
                        Case Else
                            Return True
                            Exit Property
                    End Select
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property


    Public ReadOnly Property PupilConsent2Question_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("PupilConsent2Question")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("PupilConsent2Question_ToolTip", "Enter Pupil Consent 2 Question")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "PupilConsent2ServiceType"

    ''' <summary>
    ''' PupilConsent2ServiceType
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent2ServiceType")>
    Public Property PupilConsent2ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed non-null Guid, so in the designer
                ' PupilConsent2ServiceType_IsChecked reads True and the field counts as set.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches give the same result: a null model value is returned as Nothing,
                ' and otherwise the stored Guid is returned.
                If ItemModel.PupilConsent2ServiceType.HasValue Then
                    Return ItemModel.PupilConsent2ServiceType
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim Oldvalue As Guid? = ItemModel.PupilConsent2ServiceType
                ' A real change also refreshes _Visible, because View-mode visibility depends on
                ' whether a value exists, and _ServiceTypeLK, which bound controls read by name.
                ' _IsChecked is not raised here; its setter raises it itself.
                If ChangePropertyValue(ItemModel.PupilConsent2ServiceType, value, "PupilConsent2ServiceType") Then
                    RaisePropertyChanged("PupilConsent2ServiceType")
                    RaisePropertyChanged("PupilConsent2ServiceType_Visible")
                    RaisePropertyChanged("PupilConsent2ServiceType_ServiceTypeLK")
                End If
                PropertyModified("PupilConsent2ServiceType", Oldvalue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Translation for PupilConsent2ServiceType.Label.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent2ServiceType", "Pupil Consent 2 Service Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Works as an on/off switch over the nullable service type. Reading it tests for a stored
    ''' value, and writing it either clears the value or selects a default.
    ''' </summary>
    Public Property PupilConsent2ServiceType_IsChecked As Boolean
        Get
            Return PupilConsent2ServiceType IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The Boolean state before the change is saved for the PropertyModified call at the
            ' end of the setter.
            Dim ov As Nullable(Of Guid) = PupilConsent2ServiceType
            Dim oValue = ov IsNot Nothing

            ' Unchecking clears the service type through the PupilConsent2ServiceType setter, so
            ' that setter's notifications and modification record are produced as well.
            If value = False Then
                'Set Value to "Nothing"
                ov = Nothing
                PupilConsent2ServiceType = ov
            ElseIf AvailableServiceTypeLK.Count = 0 Then
                ' Checking with no service types available only shows a message. Nothing is
                ' stored, so the getter still returns False, and the _IsChecked notification below
                ' makes a bound checkbox read that back and untick itself.
                DisplayMessage($"Select {PupilConsent2ServiceType_Label}", "No 'Service Types' found. Please close this form and define at least one 'Service Type' in order to select this option")
            Else
                ' Otherwise the first available service type is selected through
                ' PupilConsent2ServiceType_ServiceTypeLK. This also happens when a value is
                ' already set, which replaces the current choice with the first entry.
                PupilConsent2ServiceType_ServiceTypeLK = AvailableServiceTypeLK(0)
                RaisePropertyChanged("PupilConsent2ServiceType_ServiceTypeLK")
            End If
            ' These notifications are raised on every path, including the failed one, so bound
            ' controls always re-read the current state.
            RaisePropertyChanged("PupilConsent2ServiceType_IsChecked")
            RaisePropertyChanged("PupilConsent2ServiceType_Visible")
            ' The modification is recorded against the _IsChecked name with the Boolean state from
            ' before the change, not with the Guid.
            PropertyModified("PupilConsent2ServiceType_IsChecked", oValue)
        End Set
    End Property

    ''' <summary>
    ''' Does the UserDefined code control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_Visible As Boolean
        Get
            ' Hook results decide first. When the hook says Notspecified, View mode hides an empty
            ' service type and other modes always show it.
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing here means no Guid is stored, which also covers the case
                            ' with no model loaded.
                            If PupilConsent2ServiceType Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                            Exit Property
                        Case Else
                            Return True
                            Exit Property
                    End Select
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property


    Public ReadOnly Property PupilConsent2ServiceType_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("PupilConsent2ServiceType")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("PupilConsent2ServiceType_ToolTip", "Enter Pupil Consent 2 Service Type")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "PupilConsent2ServiceTypeCategoryGroup"

    ''' <summary>
    ''' Builds the same text for the second consent's category mask, with the same bit order and "
    ''' And " joining as the first consent. For example, 18 (16 + 2) gives "Resource Hire And School
    ''' Tuition".
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim result As String = ""
            ' When the user hook returns True, its text is returned and the bit tests are skipped.
            ' Otherwise the names are built from the bits below.
            If UserGetFormattedValue("PupilConsent2ServiceTypeCategoryGroup", result) = False Then
                If PupilConsent2ServiceTypeCategoryGroup And 1 Then
                    If result <> "" Then result = result & " And "
                    result = result & "Centre Tuition"
                End If
                If PupilConsent2ServiceTypeCategoryGroup And 128 Then
                    If result <> "" Then result = result & " And "
                    result = result & "Exams"
                End If
                If PupilConsent2ServiceTypeCategoryGroup And 16 Then
                    If result <> "" Then result = result & " And "
                    result = result & "Resource Hire"
                End If
                If PupilConsent2ServiceTypeCategoryGroup And 2 Then
                    If result <> "" Then result = result & " And "
                    result = result & "School Tuition"
                End If
                If PupilConsent2ServiceTypeCategoryGroup And 256 Then
                    If result <> "" Then result = result & " And "
                    result = result & "Studies"
                End If
                If PupilConsent2ServiceTypeCategoryGroup And 32 Then
                    If result <> "" Then result = result & " And "
                    result = result & "Auditions"
                End If
                If PupilConsent2ServiceTypeCategoryGroup And 4 Then
                    If result <> "" Then result = result & " And "
                    result = result & "HomeTuition"
                End If
                If PupilConsent2ServiceTypeCategoryGroup And 64 Then
                    If result <> "" Then result = result & " And "
                    result = result & "Events"
                End If
                If PupilConsent2ServiceTypeCategoryGroup And 8 Then
                    If result <> "" Then result = result & " And "
                    result = result & "Group Membership"
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' PupilConsent2ServiceTypeCategoryGroup
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent2ServiceTypeCategoryGroup")>
    Public Property PupilConsent2ServiceTypeCategoryGroup As Integer
        Get
            ' Design mode gives 1, the Centre Tuition bit. With no model loaded, Nothing becomes
            ' 0, which means no categories.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilConsent2ServiceTypeCategoryGroup
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim Oldvalue As Integer = ItemModel.PupilConsent2ServiceTypeCategoryGroup
                ' A reported change refreshes both the mask and its _Formatted text.
                ' PropertyModified below still runs on every write with a loaded model.
                If ChangePropertyValue(ItemModel.PupilConsent2ServiceTypeCategoryGroup, value, "PupilConsent2ServiceTypeCategoryGroup") Then
                    RaisePropertyChanged("PupilConsent2ServiceTypeCategoryGroup")
                    RaisePropertyChanged("PupilConsent2ServiceTypeCategoryGroup_Formatted")
                End If
                PropertyModified("PupilConsent2ServiceTypeCategoryGroup", Oldvalue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Translation for PupilConsent2ServiceTypeCategoryGroup.Label.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceTypeCategoryGroup", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent2ServiceTypeCategoryGroup", "Service Type Category Group")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined property groups control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_Visible As Boolean
        Get
            ' In View mode the group is hidden when the mask is 0. Otherwise it follows the hook,
            ' or is shown when the hook says Notspecified.
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If PupilConsent2ServiceTypeCategoryGroup = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                            Exit Property
                        Case Else
                            Return True
                            Exit Property
                    End Select
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined property groups control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            ' The hook alone can hide this category's control. When it says Notspecified, the
            ' control shows in every view mode and regardless of the mask bits.
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    Exit Property
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined property groups control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            ' Same rule for the Exams category: Hide or Show from the hook decides, Notspecified
            ' shows it, and any other result hides it.
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    Exit Property
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does the UserDefined property groups control visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            ' Same rule for the Resource Hire category. Whether its bit (16) is set in the mask
            ' has no effect on visibility.
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                    Exit Property
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                    Exit Property
                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property


#End Region


End Class
