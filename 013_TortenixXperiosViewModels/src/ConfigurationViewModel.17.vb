' Exposes the fifth and sixth pupil consent settings to a bound view, each backed by a field on
' ItemModel and paired with _Label, _Visible and _ToolTip properties. Value setters write through
' ChangePropertyValue and raise notifications for the value, and for any property that depends on
' it, only when something actually changed. They then always report the edit through
' PropertyModified with the prior value. Labels, tooltips, formatted text and visibility first ask
' the user hooks (UserGetLabelDsc, UserDefinedToolTip, UserGetFormattedValue,
' UserCodeCheckVisibility) and fall back to XperiosLanguage strings or built-in rules only when
' those hooks supply nothing. Service-type lookups pair a nullable Guid with an _IsChecked flag
' derived from it, and the category group is an Integer of bit flags rendered as joined names.
Imports System
Imports System.Linq

Imports Microsoft.VisualBasic
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class ConfigurationViewModel

#Region " Configuration Fields "

#Region " PupilConsent5Question "

    ''' <summary>
    ''' A user-defined tooltip wins here. Only when UserDefinedToolTip yields an empty string is the
    ''' localized text looked up, keyed by the property name plus "_ToolTip", with the English
    ''' literal passed to GetLanguageString as its default. Every _ToolTip property below repeats
    ''' this pattern.
    ''' </summary>
    Public ReadOnly Property PupilConsent5Question_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("PupilConsent5Question")
            ' In Visual Basic, comparing a String to "" with = is also True for Nothing, so a null
            ' result from UserDefinedToolTip falls back just like an empty one.
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("PupilConsent5Question_ToolTip", "Enter Pupil Consent 5 Question")
            End If
            Return Result
        End Get
    End Property

#End Region

#Region " PupilConsent5ServiceType (Lookup + CheckBox) "

    ''' <summary>
    ''' Nullable Guid of the service type this consent is tied to. Nothing means no service type,
    ''' which is exactly what PupilConsent5ServiceType_IsChecked reports as unchecked.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent5ServiceType")>
    Public Property PupilConsent5ServiceType() As Guid?
        Get
            ' Design mode returns a non-null Guid without touching ItemModel, so in the designer
            ' the checkbox reads as ticked and the field as visible.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no ItemModel, or no stored value, the getter returns Nothing.
            If ItemModel IsNot Nothing AndAlso ItemModel.PupilConsent5ServiceType.HasValue Then Return ItemModel.PupilConsent5ServiceType Else Return Nothing
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue runs, so that
                ' PropertyModified is given what the field held before this assignment.
                Dim oldValue = ItemModel.PupilConsent5ServiceType
                Dim bChanged = ChangePropertyValue(ItemModel.PupilConsent5ServiceType, value, "PupilConsent5ServiceType")
                ' Notifications go out only on a real change. _Visible reads HasValue of this
                ' value, and _ServiceTypeLK is raised alongside it so bound lookups refresh
                ' together with the Guid.
                If bChanged Then
                    RaisePropertyChanged("PupilConsent5ServiceType")
                    RaisePropertyChanged("PupilConsent5ServiceType_Visible")
                    RaisePropertyChanged("PupilConsent5ServiceType_ServiceTypeLK")
                End If
                ' PropertyModified runs even when bChanged is False, so assigning the same value
                ' still reports a modification, with an old value equal to the new one.
                PropertyModified("PupilConsent5ServiceType", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property PupilConsent5ServiceType_Label As String
        Get
            Dim Result As String = ""
            ' A label supplied by UserGetLabelDsc takes precedence. When that call returns False,
            ' the localized string keyed by the bare property name is used, defaulting to the
            ' English text. This label also titles the message shown by the _IsChecked setter.
            If Not UserGetLabelDsc("PupilConsent5ServiceType", Result) Then Result = XperiosLanguage.GetLanguageString("PupilConsent5ServiceType", "Pupil Consent 5 Service Type")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of PupilConsent5ServiceType. It holds no state of its own and reads True
    ''' exactly when a service type Guid is stored.
    ''' </summary>
    Public Property [PupilConsent5ServiceType_IsChecked] As Boolean
        Get
            Return PupilConsent5ServiceType.HasValue
        End Get
        Set
            ' LastValue is the checked state before this assignment, taken from HasValue, and is
            ' what PropertyModified receives at the end.
            Dim LastValue As Boolean
            Dim CurrentValue As Guid? = PupilConsent5ServiceType
            LastValue = CurrentValue.HasValue
            ' Unticking clears the Guid through the PupilConsent5ServiceType setter, so that
            ' setter's own change notifications and PropertyModified call also run.
            If Not value Then
                CurrentValue = Nothing
                PupilConsent5ServiceType = CurrentValue
            Else
                ' Ticking needs at least one entry in AvailableServiceTypeLK. When the list is
                ' empty, only a message is shown and the stored Guid is left as it was. If the box
                ' was unticked, the getter therefore still reads False, and raising _IsChecked
                ' below makes a bound checkbox read that back and untick.
                If AvailableServiceTypeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & PupilConsent5ServiceType_Label, "No 'Service Types' found. Please close this form and define at least one 'Service Type' in order to select this option")
                Else
                    ' Otherwise the first available entry is selected through
                    ' PupilConsent5ServiceType_ServiceTypeLK. This happens on every True
                    ' assignment, so re-ticking an already ticked box replaces the current choice
                    ' with AvailableServiceTypeLK(0).
                    PupilConsent5ServiceType_ServiceTypeLK = AvailableServiceTypeLK(0)
                    RaisePropertyChanged("PupilConsent5ServiceType_ServiceTypeLK")
                End If
            End If
            ' These notifications are raised on every assignment, whichever branch ran, so the
            ' view always re-reads the checked state and the visibility.
            RaisePropertyChanged("PupilConsent5ServiceType_IsChecked")
            RaisePropertyChanged("PupilConsent5ServiceType_Visible")
            PropertyModified("PupilConsent5ServiceType_IsChecked", LastValue, True)
        End Set
    End Property

    Public ReadOnly Property [PupilConsent5ServiceType_Visible] As Boolean
        Get
            ' This visibility rule is shared by the _Visible properties. A user-code verdict of
            ' Hide or Show is final, any value outside the three handled members hides the field,
            ' and Notspecified falls back to a per-field rule.
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In the Details view an unset service type is hidden rather than shown blank.
                    ' In every other view mode the field is shown.
                    If ViewMode = ViewModeEnum.Details Then
                        If Not PupilConsent5ServiceType.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("PupilConsent5ServiceType")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("PupilConsent5ServiceType_ToolTip", "Enter Pupil Consent 5 Service Type")
            End If
            Return Result
        End Get
    End Property

#End Region

#Region " PupilConsent5ServiceTypeCategoryGroup "

    ''' <summary>
    ''' Renders the category bit flags as names joined with " And ", unless UserGetFormattedValue
    ''' supplies the text. Names are appended in the fixed order of the checks below, not in bit
    ''' order. For example, 130 = 128 + 2 gives "Exams And School Tuition", and 0 gives an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("PupilConsent5ServiceTypeCategoryGroup", Result) Then
                ' And with a single-bit mask leaves either 0 or that bit, and CBool turns any
                ' nonzero result into True. Each check therefore tests one flag, independently of
                ' the others.
                If CBool(PupilConsent5ServiceTypeCategoryGroup And 1) Then
                    ' The separator is added only once Result already holds a name, so a single
                    ' flag such as 4 yields just "HomeTuition" with no leading " And ".
                    If Result <> "" Then Result &= " And "
                    Result &= "Centre Tuition"
                End If
                If CBool(PupilConsent5ServiceTypeCategoryGroup And 128) Then
                    If Result <> "" Then Result &= " And "
                    Result &= "Exams"
                End If
                If CBool(PupilConsent5ServiceTypeCategoryGroup And 16) Then
                    If Result <> "" Then Result &= " And "
                    Result &= "Resource Hire"
                End If
                If CBool(PupilConsent5ServiceTypeCategoryGroup And 2) Then
                    If Result <> "" Then Result &= " And "
                    Result &= "School Tuition"
                End If
                If CBool(PupilConsent5ServiceTypeCategoryGroup And 256) Then
                    If Result <> "" Then Result &= " And "
                    Result &= "Studies"
                End If
                If CBool(PupilConsent5ServiceTypeCategoryGroup And 32) Then
                    If Result <> "" Then Result &= " And "
                    Result &= "Auditions"
                End If
                If CBool(PupilConsent5ServiceTypeCategoryGroup And 4) Then
                    If Result <> "" Then Result &= " And "
                    Result &= "HomeTuition"
                End If
                If CBool(PupilConsent5ServiceTypeCategoryGroup And 64) Then
                    If Result <> "" Then Result &= " And "
                    Result &= "Events"
                End If
                ' Only the nine bits from 1 through 256 are recognised and higher bits are
                ' ignored, so a value of 512 formats as an empty string.
                If CBool(PupilConsent5ServiceTypeCategoryGroup And 8) Then
                    If Result <> "" Then Result &= " And "
                    Result &= "Group Membership"
                End If
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Integer bit set of the service type categories that require this consent. The flag values
    ''' are the ones tested in PupilConsent5ServiceTypeCategoryGroup_Formatted, and 0 means no
    ''' category.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent5ServiceTypeCategoryGroup")>
    Public Property PupilConsent5ServiceTypeCategoryGroup() As Integer
        Get
            ' Design mode returns 1, which formats as "Centre Tuition".
            If Bootstrapper.IsDesignMode Then Return 1
            ' Without an ItemModel the group reads as 0, which the Details view treats as hidden.
            If ItemModel IsNot Nothing Then Return ItemModel.PupilConsent5ServiceTypeCategoryGroup Else Return 0
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PupilConsent5ServiceTypeCategoryGroup
                Dim bChanged = ChangePropertyValue(ItemModel.PupilConsent5ServiceTypeCategoryGroup, value, "PupilConsent5ServiceTypeCategoryGroup")
                ' _Formatted is derived from this integer, so it is raised together with the value
                ' whenever the value changes.
                If bChanged Then
                    RaisePropertyChanged("PupilConsent5ServiceTypeCategoryGroup")
                    RaisePropertyChanged("PupilConsent5ServiceTypeCategoryGroup_Formatted")
                End If
                PropertyModified("PupilConsent5ServiceTypeCategoryGroup", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceTypeCategoryGroup", Result) Then Result = XperiosLanguage.GetLanguageString("PupilConsent5ServiceTypeCategoryGroup", "Service Type Category Group")
            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Details Then
                        ' In Details an empty group (0) is hidden, while any nonzero combination
                        ' of flags is shown.
                        If PupilConsent5ServiceTypeCategoryGroup = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Centre Tuition flag's own option. Only the user-code verdict matters here,
    ''' and Notspecified shows it in every view mode, whether or not the bit is set. The other
    ''' per-flag _Visible properties below follow the same rule with their own keys.
    ''' </summary>
    Public ReadOnly Property [PupilConsent5ServiceTypeCategoryGroup_CentreTuition_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [PupilConsent5ServiceTypeCategoryGroup_Exams_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [PupilConsent5ServiceTypeCategoryGroup_ResourceHire_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [PupilConsent5ServiceTypeCategoryGroup_SchoolTuition_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [PupilConsent5ServiceTypeCategoryGroup_Studies_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [PupilConsent5ServiceTypeCategoryGroup_Auditions_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [PupilConsent5ServiceTypeCategoryGroup_HomeTuition_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [PupilConsent5ServiceTypeCategoryGroup_Events_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Group Membership is the flag with value 8 in the formatter. Its key follows the same
    ''' PupilConsent5ServiceTypeCategoryGroup_&lt;Name&gt; pattern as the other flags.
    ''' </summary>
    Public ReadOnly Property [PupilConsent5ServiceTypeCategoryGroup_GroupMembership_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceTypeCategoryGroup_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroup_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("PupilConsent5ServiceTypeCategoryGroup")
            If Result = "" Then
                ' The fallback tooltip describes the whole bit set; the individual flags have no
                ' tooltip properties of their own.
                Result = XperiosLanguage.GetLanguageString("PupilConsent5ServiceTypeCategoryGroup_ToolTip", "Select the Service types which require this consent")
            End If
            Return Result
        End Get
    End Property

#End Region

#Region " PupilConsent6 (CheckBox) "

    ''' <summary>
    ''' Plain Boolean consent flag. No other property here depends on it, so only its own change
    ''' notification is raised.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent6")>
    Public Property PupilConsent6() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Return Nothing in a Boolean property yields False in Visual Basic, so an absent
            ' ItemModel reads as unticked.
            If ItemModel IsNot Nothing Then Return ItemModel.PupilConsent6 Else Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PupilConsent6
                Dim bChanged = ChangePropertyValue(ItemModel.PupilConsent6, value, "PupilConsent6")
                If bChanged Then
                    RaisePropertyChanged("PupilConsent6")
                End If
                PropertyModified("PupilConsent6", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilConsent6_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilConsent6", Result) Then Result = XperiosLanguage.GetLanguageString("PupilConsent6", "Pupil Consent 6")
            Return Result
        End Get
    End Property

    Public ReadOnly Property [PupilConsent6_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so under Notspecified the checkbox is
                    ' shown in every view mode. That includes Details when the flag is False,
                    ' unlike the text and lookup fields, which hide empty values there.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilConsent6_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("PupilConsent6")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("PupilConsent6_ToolTip", "Enter Pupil Consent 6")
            End If
            Return Result
        End Get
    End Property

    'PupilConsent6IncludeAdult CheckBox
    <VSEditor("tblConfiguration", "PupilConsent6IncludeAdult")>
    Public Property PupilConsent6IncludeAdult() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' As with PupilConsent6, Nothing converts to False here when no ItemModel is loaded.
            If ItemModel IsNot Nothing Then Return ItemModel.PupilConsent6IncludeAdult Else Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PupilConsent6IncludeAdult
                Dim bChanged = ChangePropertyValue(ItemModel.PupilConsent6IncludeAdult, value, "PupilConsent6IncludeAdult")
                If bChanged Then
                    RaisePropertyChanged("PupilConsent6IncludeAdult")
                End If
                ' Called even when the value did not change, matching every other setter in this
                ' class.
                PropertyModified("PupilConsent6IncludeAdult", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilConsent6IncludeAdult_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilConsent6IncludeAdult", Result) Then Result = XperiosLanguage.GetLanguageString("PupilConsent6IncludeAdult", "Pupil Consent 6 Include Adult")
            Return Result
        End Get
    End Property

    Public ReadOnly Property [PupilConsent6IncludeAdult_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6IncludeAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilConsent6IncludeAdult_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("PupilConsent6IncludeAdult")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("PupilConsent6IncludeAdult_ToolTip", "Enter Pupil Consent 6 Include Adult")
            End If
            Return Result
        End Get
    End Property

#End Region

#Region " PupilConsent6Label (Text) "

    ''' <summary>
    ''' Text fields carry a MaxLength in the VSEditor attribute, but the setter itself does not
    ''' check or trim the length.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent6Label", MaxLength:=50)>
    Public Property PupilConsent6Label() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilConsent6Label Value)"
            ' Returns Nothing, not an empty string, when no ItemModel is loaded. Callers comparing
            ' with = "" still treat that as empty.
            If ItemModel IsNot Nothing Then Return ItemModel.PupilConsent6Label Else Return Nothing
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored entirely: nothing is stored and PropertyModified is
            ' not called. Clearing the label therefore requires assigning an empty string.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PupilConsent6Label
                Dim bChanged = ChangePropertyValue(ItemModel.PupilConsent6Label, value, "PupilConsent6Label")
                If bChanged Then
                    RaisePropertyChanged("PupilConsent6Label")
                End If
                PropertyModified("PupilConsent6Label", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilConsent6Label_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilConsent6Label", Result) Then Result = XperiosLanguage.GetLanguageString("PupilConsent6Label", "Pupil Consent 6 Label")
            Return Result
        End Get
    End Property

    Public ReadOnly Property [PupilConsent6Label_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6Label")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Details Then
                        ' In Details an empty or Nothing label hides the field, since Visual
                        ' Basic's = "" is True for both.
                        If PupilConsent6Label = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilConsent6Label_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("PupilConsent6Label")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("PupilConsent6Label_ToolTip", "Enter Pupil Consent 6 Label")
            End If
            Return Result
        End Get
    End Property

#End Region

#Region " PupilConsent6Question (Text) "

    <VSEditor("tblConfiguration", "PupilConsent6Question", MaxLength:=500)>
    Public Property PupilConsent6Question() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilConsent6Question Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.PupilConsent6Question Else Return Nothing
        End Get
        Set(ByVal value As String)
            ' Same Nothing guard as PupilConsent6Label. As far as this setter goes, the MaxLength
            ' of 500 on the attribute is only metadata.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PupilConsent6Question
                Dim bChanged = ChangePropertyValue(ItemModel.PupilConsent6Question, value, "PupilConsent6Question")
                If bChanged Then
                    RaisePropertyChanged("PupilConsent6Question")
                End If
                PropertyModified("PupilConsent6Question", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilConsent6Question_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilConsent6Question", Result) Then Result = XperiosLanguage.GetLanguageString("PupilConsent6Question", "Pupil Consent 6 Question")
            Return Result
        End Get
    End Property

    Public ReadOnly Property [PupilConsent6Question_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6Question")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Details Then
                        ' Details hides an unset question, while the other modes show it so it can
                        ' be entered.
                        If PupilConsent6Question = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilConsent6Question_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("PupilConsent6Question")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("PupilConsent6Question_ToolTip", "Enter Pupil Consent 6 Question")
            End If
            Return Result
        End Get
    End Property

#End Region

#Region " PupilConsent6ServiceType (Lookup + CheckBox) "

    ''' <summary>
    ''' A second service-type lookup, built like PupilConsent5ServiceType. Both draw their first
    ''' choice from the same AvailableServiceTypeLK list but store separate Guids on ItemModel.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent6ServiceType")>
    Public Property PupilConsent6ServiceType() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing AndAlso ItemModel.PupilConsent6ServiceType.HasValue Then Return ItemModel.PupilConsent6ServiceType Else Return Nothing
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PupilConsent6ServiceType
                Dim bChanged = ChangePropertyValue(ItemModel.PupilConsent6ServiceType, value, "PupilConsent6ServiceType")
                ' As for consent 5, _Visible and _ServiceTypeLK are raised only on a real change,
                ' while PropertyModified below always runs.
                If bChanged Then
                    RaisePropertyChanged("PupilConsent6ServiceType")
                    RaisePropertyChanged("PupilConsent6ServiceType_Visible")
                    RaisePropertyChanged("PupilConsent6ServiceType_ServiceTypeLK")
                End If
                PropertyModified("PupilConsent6ServiceType", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property PupilConsent6ServiceType_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType", Result) Then Result = XperiosLanguage.GetLanguageString("PupilConsent6ServiceType", "Pupil Consent 6 Service Type")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Derived checkbox for consent 6's service type. Ticking, unticking and the empty-list case
    ''' follow the same flow as PupilConsent5ServiceType_IsChecked.
    ''' </summary>
    Public Property [PupilConsent6ServiceType_IsChecked] As Boolean
        Get
            Return PupilConsent6ServiceType.HasValue
        End Get
        Set
            Dim LastValue As Boolean
            Dim CurrentValue As Guid? = PupilConsent6ServiceType
            LastValue = CurrentValue.HasValue
            If Not value Then
                CurrentValue = Nothing
                PupilConsent6ServiceType = CurrentValue
            Else
                ' With no service types defined, ticking only shows a message titled from
                ' PupilConsent6ServiceType_Label. The re-raised _IsChecked then lets a bound
                ' checkbox revert to the stored state.
                If AvailableServiceTypeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & PupilConsent6ServiceType_Label, "No 'Service Types' found. Please close this form and define at least one 'Service Type' in order to select this option")
                Else
                    PupilConsent6ServiceType_ServiceTypeLK = AvailableServiceTypeLK(0)
                    RaisePropertyChanged("PupilConsent6ServiceType_ServiceTypeLK")
                End If
            End If
            RaisePropertyChanged("PupilConsent6ServiceType_IsChecked")
            RaisePropertyChanged("PupilConsent6ServiceType_Visible")
            PropertyModified("PupilConsent6ServiceType_IsChecked", LastValue, True)
        End Set
    End Property

    Public ReadOnly Property [PupilConsent6ServiceType_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Details hides consent 6's lookup when no Guid is stored.
                    If ViewMode = ViewModeEnum.Details Then
                        If Not PupilConsent6ServiceType.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilConsent6ServiceType_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("PupilConsent6ServiceType")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("PupilConsent6ServiceType_ToolTip", "Enter Pupil Consent 6 Service Type")
            End If
            Return Result
        End Get
    End Property

#End Region

#End Region

End Class
