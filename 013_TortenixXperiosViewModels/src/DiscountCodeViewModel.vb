' Exposes one discount-code record to data binding, as a record-card view model over
' DiscountCodeModel, and adds label, tooltip, visibility and checkbox properties for each field.
' Each field getter reads from sources in a fixed order: a design-time sample first, then the
' bound ItemModel, then the LKDiscountCodeViewModel lookup row keyed by column name, and otherwise
' Nothing. Setters write only into ItemModel through ChangePropertyValue. On a real change they
' raise PropertyChanged for the field and for the derived properties computed from it, then call
' PropertyModified with the prior value whether or not anything changed. Labels and tooltips
' prefer user-supplied text and fall back to XperiosLanguage strings keyed by field name.
' Visibility lets UserCodeCheckVisibility decide first; otherwise the default rule hides most
' empty fields while editing.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports VelneNor.SDKCore.Util
Imports SkiaSharp

Partial Public Class DiscountCodeViewModel : Inherits RecordCardBaseViewModel(Of DiscountCodeModel)


    Private _ParentExtractViewModel As DiscountCodeViewModel

    ''' <summary>
    ''' Lookup lists for the six foreign-key columns, one list of LK view models per referenced
    ''' table: activity level, activity section, audition, event, exam session and service type.
    ''' </summary>
    Private _ActivityLevelLK As List(Of LKActivityLevelViewModel)
    Private _ActivitySectionLK As List(Of LKActivitySectionViewModel)
    Private _AuditionLK As List(Of LKAuditionViewModel)
    Private _EventLK As List(Of LKEventViewModel)
    Private _ExamSessionLK As List(Of LKExamSessionViewModel)
    Private _ServiceTypeLK As List(Of LKServiceTypeViewModel)

    ''' <summary>
    ''' One selected LK entry per foreign-key column, each named after its column and the lookup
    ''' list it pairs with.
    ''' </summary>
    Private m_ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel
    Private m_ActivitySection_ActivitySectionLK As LKActivitySectionViewModel
    Private m_Audition_AuditionLK As LKAuditionViewModel
    Private m_EventID_EventLK As LKEventViewModel
    Private m_ExamSession_ExamSessionLK As LKExamSessionViewModel
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel

#Region " Scalar Properties "


#Region " Propertiy Activity Level "
    ''' <summary>
    ''' Gets / Sets the field value. NULLABLE.
    ''' </summary>
    ''' <value>Nullable Guid</value>
    ''' <returns>If DBNull, then Nothing. Return debug value when in design-time</returns>
    <VSEditor("tblDiscountCode", "ActivityLevel")>
    Public Property ActivityLevel As Nullable(Of Guid)
        Get
            ' Return design-time sample value
            If Bootstrapper.IsDesignMode = True Then
                ' The design-time sample is a fixed parsed Guid, so in the designer the field has
                ' a value, and the IsChecked and Visible properties behave as they would for a
                ' filled field.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Return Data Model value, if applies
            If Not (ItemModel Is Nothing) Then
                ' Once a model is bound it is the only source: an empty model field returns
                ' Nothing here and never falls through to the lookup row below.
                If ItemModel.ActivityLevel.HasValue = True Then
                    Return ItemModel.ActivityLevel
                Else
                    Return Nothing
                End If
            End If
            ' Return List Of Values value, if applies
            If Not (Me.LKDiscountCodeViewModel Is Nothing) Then
                ' With no model bound, the value is read from the lookup view model's row by the
                ' column name 'ActivityLevel', as a nullable Guid.
                Return Me.LKDiscountCodeViewModel.GetValue(Of Guid?)("ActivityLevel")
            End If
            Return Nothing
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Set value to model. Only update value when both are different
            If Not (ItemModel Is Nothing) Then
                ' The old value is captured before ChangePropertyValue can overwrite the model
                ' field, so PropertyModified can still record what was there.
                Dim oldval = ItemModel.ActivityLevel
                ' Notifications fire only on a real change. ActivityLevel_Visible and the
                ' navigation lookup are raised too because both are computed from ActivityLevel,
                ' so their bindings would otherwise show stale state.
                If ChangePropertyValue(ItemModel.ActivityLevel, value, "ActivityLevel") = True Then
                    RaisePropertyChanged("ActivityLevel")
                    RaisePropertyChanged("ActivityLevel_Visible")
                    RaisePropertyChanged("ActivityLevel_ActivityLevelLK")
                End If
                ' Called whether or not the value changed, with the prior value. When no model is
                ' bound, the whole assignment is dropped without notice.
                PropertyModified(Of Nullable(Of Guid))("ActivityLevel", oldval, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim sLabel As String = ""
            ' UserGetLabelDsc fills sLabel and returns True when a user-defined caption exists.
            ' Otherwise the language table is asked for key 'ActivityLevel', with 'Activity Level'
            ' as the fallback text.
            If UserGetLabelDsc("ActivityLevel", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return sLabel
        End Get
    End Property

    Public Property ActivityLevel_IsChecked As Boolean
        Get
            ' Checked simply means the nullable id has a value, so the checkbox tracks the field
            ' itself rather than a separate flag.
            Return ActivityLevel.HasValue
        End Get
        Set(value As Boolean)
            Dim varCurrentFieldValue = ActivityLevel
            ' The old checked state is taken before any change so PropertyModified logs the
            ' transition, for example False to True when the first entry gets picked.
            Dim oldval As Boolean = varCurrentFieldValue.HasValue
            ' Unchecking clears the id through the ActivityLevel setter, which raises its own
            ' notifications and records its own modification.
            If value = False Then
                varCurrentFieldValue = Nothing
                ActivityLevel = varCurrentFieldValue
            Else
                ' Checking needs something to pick. With an empty lookup list the user is told to
                ' define one and the id stays Nothing, so the IsChecked notification below makes a
                ' bound checkbox read False again.
                If Me.AvailableActivityLevelLK.Count = 0 Then
                    DisplayMessage($"Select {ActivityLevel_Label}", $"No 'Activity Levels' found. Please close this form and define at least one 'Activity Level' in order to select this option")
                Else
                    ' Populates the NAVIGATION object, not the issuing id.
                    Me.ActivityLevel_ActivityLevelLK = Me.AvailableActivityLevelLK.Item(0)
                    RaisePropertyChanged("ActivityLevel_ActivityLevelLK")
                End If
            End If
            ' Raised on every path, including the one where nothing could be selected, so the
            ' checkbox and the field's visibility are re-read from the actual id.
            RaisePropertyChanged("ActivityLevel_IsChecked")
            RaisePropertyChanged("ActivityLevel_Visible")
            PropertyModified(Of Boolean)("ActivityLevel_IsChecked", oldval, True)
        End Set
    End Property

    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            ' User code decides first. Only when it returns Notspecified does the default rule
            ' apply, and any other result hides the field.
            Select Case UserCodeCheckVisibility("ActivityLevel")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default rule: in editing mode an empty field is hidden, and in every other
                    ' mode it is shown. For example, vmEditing with ActivityLevel Nothing gives
                    ' False, while the same Nothing in another mode gives True.
                    If Me.ViewMode = eViewMode.vmEditing Then
                        If Not (Me.ActivityLevel.HasValue) Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            ' Reached only for a CheckVisibilityEnum value outside the three cases handled above.
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_ToolTip As String
        Get
            ' A user tooltip wins. An empty result falls back to the language string
            ' 'ActivityLevel_ToolTip', and VB treats a Nothing string as equal to "" here as well.
            Dim tt As String = UserDefinedToolTip("ActivityLevel")
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("ActivityLevel_ToolTip", "Enter Activity Level")
            Return tt
        End Get
    End Property

#End Region

#Region " Propertiy Activity Section "
    ''' <summary>
    ''' Gets / Sets the field value. NULLABLE.
    ''' </summary>
    ''' <value>Nullable Guid</value>
    ''' <returns>If DBNull, then Nothing. Return debug value when in design-time</returns>
    <VSEditor("tblDiscountCode", "ActivitySection")>
    Public Property ActivitySection As Nullable(Of Guid)
        Get
            ' Return design-time sample value
            If Bootstrapper.IsDesignMode = True Then
                ' Same read order as ActivityLevel: design sample, then bound model, then the
                ' lookup row keyed 'ActivitySection'.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Return Data Model value, if applies
            If Not (ItemModel Is Nothing) Then
                ' A bound model with no ActivitySection yields Nothing; the lookup row is
                ' consulted only when ItemModel itself is Nothing.
                If ItemModel.ActivitySection.HasValue = True Then
                    Return ItemModel.ActivitySection
                Else
                    Return Nothing
                End If
            End If
            ' Return List Of Values value, if applies
            If Not (Me.LKDiscountCodeViewModel Is Nothing) Then
                Return Me.LKDiscountCodeViewModel.GetValue(Of Guid?)("ActivitySection")
            End If
            Return Nothing
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Set value to model. Only update value when both are different
            If Not (ItemModel Is Nothing) Then
                Dim oldval = ItemModel.ActivitySection
                ' On a change, ActivitySection_Visible and ActivitySection_ActivitySectionLK are
                ' raised along with the field because both depend on it.
                If ChangePropertyValue(ItemModel.ActivitySection, value, "ActivitySection") = True Then
                    RaisePropertyChanged("ActivitySection")
                    RaisePropertyChanged("ActivitySection_Visible")
                    RaisePropertyChanged("ActivitySection_ActivitySectionLK")
                End If
                ' Logged with the prior value even when ChangePropertyValue reported no change.
                PropertyModified(Of Nullable(Of Guid))("ActivitySection", oldval, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim sLabel As String = ""
            ' Caption comes from user code when available, otherwise from key 'ActivitySection'
            ' with 'Activity Section' as default.
            If UserGetLabelDsc("ActivitySection", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return sLabel
        End Get
    End Property

    Public Property ActivitySection_IsChecked As Boolean
        Get
            Return ActivitySection.HasValue
        End Get
        Set(value As Boolean)
            Dim varCurrentFieldValue = ActivitySection
            ' Reads through the ActivitySection getter, so the old state reflects whichever source
            ' the getter chose, including the design-time sample.
            Dim oldval As Boolean = varCurrentFieldValue.HasValue
            If value = False Then
                varCurrentFieldValue = Nothing
                ActivitySection = varCurrentFieldValue
            Else
                ' With no activity sections defined, checking the box only shows the message.
                ' ActivitySection stays Nothing, and the IsChecked notification below lets the
                ' checkbox revert.
                If Me.AvailableActivitySectionLK.Count = 0 Then
                    DisplayMessage($"Select {ActivitySection_Label}", $"No 'Activity Sections' found. Please close this form and define at least one 'Activity Section' in order to select this option")
                Else
                    ' Populates the NAVIGATION object, not the issuing id.
                    Me.ActivitySection_ActivitySectionLK = Me.AvailableActivitySectionLK.Item(0)
                    RaisePropertyChanged("ActivitySection_ActivitySectionLK")
                End If
            End If
            RaisePropertyChanged("ActivitySection_IsChecked")
            RaisePropertyChanged("ActivitySection_Visible")
            PropertyModified(Of Boolean)("ActivitySection_IsChecked", oldval, True)
        End Set
    End Property

    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.vmEditing Then
                        ' While editing, an empty ActivitySection hides the field unless user code
                        ' forced Show.
                        If Not (Me.ActivitySection.HasValue) Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("ActivitySection")
            ' Falls back to key 'ActivitySection_ToolTip' with 'Enter Activity Section' as default
            ' text.
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("ActivitySection_ToolTip", "Enter Activity Section")
            Return tt
        End Get
    End Property

#End Region

#Region " Propertiy Audition "
    ''' <summary>
    ''' Gets / Sets the field value. NULLABLE.
    ''' </summary>
    ''' <value>Nullable Guid</value>
    ''' <returns>If DBNull, then Nothing. Return debug value when in design-time</returns>
    <VSEditor("tblDiscountCode", "Audition")>
    Public Property Audition As Nullable(Of Guid)
        Get
            ' Return design-time sample value
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Return Data Model value, if applies
            If Not (ItemModel Is Nothing) Then
                ' A bound model with no Audition returns Nothing; the lookup row keyed 'Audition'
                ' is used only when no model is bound.
                If ItemModel.Audition.HasValue = True Then
                    Return ItemModel.Audition
                Else
                    Return Nothing
                End If
            End If
            ' Return List Of Values value, if applies
            If Not (Me.LKDiscountCodeViewModel Is Nothing) Then
                Return Me.LKDiscountCodeViewModel.GetValue(Of Guid?)("Audition")
            End If
            Return Nothing
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Set value to model. Only update value when both are different
            If Not (ItemModel Is Nothing) Then
                Dim oldval = ItemModel.Audition
                ' Audition_Visible and Audition_AuditionLK are refreshed with the field, since
                ' both read Audition.
                If ChangePropertyValue(ItemModel.Audition, value, "Audition") = True Then
                    RaisePropertyChanged("Audition")
                    RaisePropertyChanged("Audition_Visible")
                    RaisePropertyChanged("Audition_AuditionLK")
                End If
                ' Records the change against the Audition field using the value read before
                ' assignment.
                PropertyModified(Of Nullable(Of Guid))("Audition", oldval, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Audition_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Audition", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return sLabel
        End Get
    End Property

    Public Property Audition_IsChecked As Boolean
        Get
            Return Audition.HasValue
        End Get
        Set(value As Boolean)
            Dim varCurrentFieldValue = Audition
            ' Old state comes from the getter, so in design mode the sample value makes it True.
            Dim oldval As Boolean = varCurrentFieldValue.HasValue
            If value = False Then
                varCurrentFieldValue = Nothing
                ' Unchecking routes Nothing through the Audition setter, which notifies and
                ' records the field change on its own.
                Audition = varCurrentFieldValue
            Else
                ' Checking picks the first available audition by assigning the navigation
                ' property; the Audition id itself is not written in this branch.
                If Me.AvailableAuditionLK.Count = 0 Then
                    DisplayMessage($"Select {Audition_Label}", $"No 'Auditions' found. Please close this form and define at least one 'Audition' in order to select this option")
                Else
                    ' Populates the NAVIGATION object, not the issuing id.
                    Me.Audition_AuditionLK = Me.AvailableAuditionLK.Item(0)
                    RaisePropertyChanged("Audition_AuditionLK")
                End If
            End If
            ' Raised regardless of branch so the checkbox shows whether Audition actually ended up
            ' with a value.
            RaisePropertyChanged("Audition_IsChecked")
            RaisePropertyChanged("Audition_Visible")
            PropertyModified(Of Boolean)("Audition_IsChecked", oldval, True)
        End Set
    End Property

    Public ReadOnly Property Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.vmEditing Then
                        ' While editing, an audition-less record hides this field; in other view
                        ' modes it is shown.
                        If Not (Me.Audition.HasValue) Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Audition_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("Audition")
            ' Falls back to key 'Audition_ToolTip' when user code returns an empty tooltip.
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("Audition_ToolTip", "Enter Audition")
            Return tt
        End Get
    End Property

#End Region

#Region " Propertiy DiscountCode "
    ''' <summary>
    ''' Gets / Sets the field value. REQUIRED.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>If DBNull, then Nothing. Return debug value when in design-time</returns>
    <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
    Public Property DiscountCode As String
        Get
            ' Return design-time sample value
            If Bootstrapper.IsDesignMode = True Then
                ' Placeholder text shown only in the designer.
                Return "(DiscountCode Value)"
            End If
            ' Return Data Model value, if applies
            If Not (ItemModel Is Nothing) Then
                ' With a model bound, its DiscountCode is returned as stored, including Nothing;
                ' the lookup row is not consulted.
                Return ItemModel.DiscountCode
            End If
            ' Return List Of Values value, if applies
            If Not (Me.LKDiscountCodeViewModel Is Nothing) Then
                Return Me.LKDiscountCodeViewModel.GetValue(Of String)("DiscountCode")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Set value to model. Only update value when both are different
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim oldval = ItemModel.DiscountCode
                    ' Only DiscountCode itself is notified on change.
                    If ChangePropertyValue(ItemModel.DiscountCode, value, "DiscountCode") = True Then
                        RaisePropertyChanged("DiscountCode")
                    End If
                    ' Records the prior code, even when the new value equalled it.
                    PropertyModified(Of String)("DiscountCode", oldval, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCode_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("DiscountCode", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property DiscountCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.vmEditing Then
                        ' VB string comparison treats Nothing and "" as equal, so both a missing
                        ' and an empty code hide the field while editing.
                        If Me.DiscountCode = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DiscountCode_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("DiscountCode")
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("DiscountCode_ToolTip", "Enter Discount Code")
            Return tt
        End Get
    End Property

#End Region

#Region " Propertiy DiscountCodeDsc "
    ''' <summary>
    ''' Gets / Sets the field value. REQUIRED.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>If DBNull, then Nothing. Return debug value when in design-time</returns>
    <VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)>
    Public Property DiscountCodeDsc As String
        Get
            ' Return design-time sample value
            If Bootstrapper.IsDesignMode = True Then
                ' Placeholder description shown only in the designer.
                Return "(DiscountCodeDsc Value)"
            End If
            ' Return Data Model value, if applies
            If Not (ItemModel Is Nothing) Then
                Return ItemModel.DiscountCodeDsc
            End If
            ' Return List Of Values value, if applies
            If Not (Me.LKDiscountCodeViewModel Is Nothing) Then
                ' Without a model, the description comes from the lookup row column
                ' 'DiscountCodeDsc'.
                Return Me.LKDiscountCodeViewModel.GetValue(Of String)("DiscountCodeDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Set value to model. Only update value when both are different
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim oldval = ItemModel.DiscountCodeDsc
                    If ChangePropertyValue(ItemModel.DiscountCodeDsc, value, "DiscountCodeDsc") = True Then
                        RaisePropertyChanged("DiscountCodeDsc")
                    End If
                    ' Logged with the old description whenever a model is bound and the value is
                    ' not Nothing.
                    PropertyModified(Of String)("DiscountCodeDsc", oldval, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeDsc_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("DiscountCodeDsc", sLabel) = False Then
                ' Uses its own key 'DiscountCodeDsc', with 'Discount Code' as the fallback text,
                ' so a language entry can give it a distinct caption.
                sLabel = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property DiscountCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.vmEditing Then
                        ' While editing, a missing or empty description hides the field, because
                        ' Nothing compares equal to "".
                        If Me.DiscountCodeDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DiscountCodeDsc_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("DiscountCodeDsc")
            ' Tooltip falls back to key 'DiscountCodeDsc_ToolTip'.
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("DiscountCodeDsc_ToolTip", "Enter Discount Code")
            Return tt
        End Get
    End Property

#End Region

#Region " Propertiy DiscountCodeID "
    ''' <summary>
    ''' Gets / Sets the field value. REQUIRED.
    ''' </summary>
    ''' <value>Guid</value>
    ''' <returns>If DBNull, then Nothing. Return debug value when in design-time</returns>
    <VSEditor("tblDiscountCode", "DiscountCodeID")>
    Public Property DiscountCodeID As Guid
        Get
            ' Return design-time sample value
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Return Data Model value, if applies
            If Not (ItemModel Is Nothing) Then
                ' Non-nullable, so a bound model's id is returned directly with no HasValue check.
                Return ItemModel.DiscountCodeID
            End If
            ' Return List Of Values value, if applies
            If Not (Me.LKDiscountCodeViewModel Is Nothing) Then
                ' The lookup row stores this key under column 'ID', not 'DiscountCodeID'.
                Return Me.LKDiscountCodeViewModel.GetValue(Of Guid)("ID")
            End If
            ' Nothing converts to the default Guid because the property type is not nullable.
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' Set value to model. Only update value when both are different
            If Not (ItemModel Is Nothing) Then
                Dim oldval = ItemModel.DiscountCodeID
                If ChangePropertyValue(ItemModel.DiscountCodeID, value, "DiscountCodeID") = True Then
                    RaisePropertyChanged("DiscountCodeID")
                End If
                ' Records the previous id whenever a model is bound.
                PropertyModified(Of Guid)("DiscountCodeID", oldval, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("DiscountCodeID", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Unlike the other fields, the default rule never hides the id, even while
                ' editing.
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("DiscountCodeID")
            ' Tooltip falls back to key 'DiscountCodeID_ToolTip'.
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("DiscountCodeID_ToolTip", "Enter Discount Code ID")
            Return tt
        End Get
    End Property

#End Region

#Region " Propertiy DiscountCodeType "

    ''' <summary>
    ''' Turns the one-letter type code into display text unless user code supplies its own formatted
    ''' value.
    ''' </summary>
    Public ReadOnly Property DiscountCodeType_Formatted As String
        Get
            Dim sLabel As String = ""
            If UserGetFormattedValue("DiscountCodeType", sLabel) = False Then
                ' A missing code gives an empty label rather than reaching the Select Case.
                If DiscountCodeType Is Nothing Then
                    sLabel = ""
                Else
                    ' 'P' gives 'Percentage' and 'V' gives 'Value'; any other letter yields an
                    ' empty string.
                    Select Case DiscountCodeType
                        Case "P"
                            sLabel = "Percentage"
                        Case "V"
                            sLabel = "Value"
                        Case Else
                            sLabel = ""
                    End Select
                End If
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Gets / Sets the field value. REQUIRED.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>If DBNull, then Nothing. Return debug value when in design-time</returns>
    <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
    Public Property DiscountCodeType As String
        Get
            ' Return design-time sample value
            If Bootstrapper.IsDesignMode = True Then
                ' The design-time sample is 'P', so the designer's formatted text reads
                ' 'Percentage'.
                Return "P"
            End If
            ' Return Data Model value, if applies
            If Not (ItemModel Is Nothing) Then
                Return ItemModel.DiscountCodeType
            End If
            ' Return List Of Values value, if applies
            If Not (Me.LKDiscountCodeViewModel Is Nothing) Then
                ' Without a model, the type letter is read from the lookup row column
                ' 'DiscountCodeType'.
                Return Me.LKDiscountCodeViewModel.GetValue(Of String)("DiscountCodeType")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Set value to model. Only update value when both are different
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim oldval = ItemModel.DiscountCodeType
                    ' DiscountCodeType_Formatted is raised with the field because it is computed
                    ' from it. For example, changing 'P' to 'V' makes a bound label switch from
                    ' 'Percentage' to 'Value'.
                    If ChangePropertyValue(ItemModel.DiscountCodeType, value, "DiscountCodeType") = True Then
                        RaisePropertyChanged("DiscountCodeType")
                        RaisePropertyChanged("DiscountCodeType_Formatted")
                    End If
                    PropertyModified(Of String)("DiscountCodeType", oldval, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeType_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("DiscountCodeType", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property DiscountCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.vmEditing Then
                        ' While editing, a missing or empty type letter hides the field.
                        If Me.DiscountCodeType = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the 'Percentage' choice, controlled by user key 'DiscountCodeType_Percentage'.
    ''' It defaults to shown, with no editing-mode rule.
    ''' </summary>
    Public ReadOnly Property DiscountCodeType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeType_Percentage")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the 'Value' choice under user key 'DiscountCodeType_Value', shown unless user
    ''' code hides it.
    ''' </summary>
    Public ReadOnly Property DiscountCodeType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeType_Value")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DiscountCodeType_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("DiscountCodeType")
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("DiscountCodeType_ToolTip", "Enter Discount Code Type")
            Return tt
        End Get
    End Property

#End Region

#Region " Propertiy DiscountCodeValue "

    ''' <summary>
    ''' Without user formatting, the Single is interpolated with default formatting. For example,
    ''' 12.5 becomes "12.5" under a culture using a dot decimal separator.
    ''' </summary>
    Public ReadOnly Property DiscountCodeValue_Formatted As String
        Get
            Dim sLabel As String = ""
            If UserGetFormattedValue("DiscountCodeValue", sLabel) = False Then
                sLabel = $"{DiscountCodeValue}"
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Gets / Sets the field value. REQUIRED.
    ''' </summary>
    ''' <value>Single</value>
    ''' <returns>If DBNull, then Nothing. Return debug value when in design-time</returns>
    <VSEditor("tblDiscountCode", "DiscountCodeValue")>
    Public Property DiscountCodeValue As Single
        Get
            ' Return design-time sample value
            If Bootstrapper.IsDesignMode = True Then
                ' 1D is a Decimal literal converted to Single on return, so the designer shows 1.
                Return 1D
            End If
            ' Return Data Model value, if applies
            If Not (ItemModel Is Nothing) Then
                Return ItemModel.DiscountCodeValue
            End If
            ' Return List Of Values value, if applies
            If Not (Me.LKDiscountCodeViewModel Is Nothing) Then
                ' Without a model, the value is read from the lookup row column
                ' 'DiscountCodeValue' as a Single.
                Return Me.LKDiscountCodeViewModel.GetValue(Of Single)("DiscountCodeValue")
            End If
            ' Nothing for a Single is 0, so with neither a model nor a lookup row the value reads
            ' as 0.
            Return Nothing
        End Get
        Set(value As System.Single)
            ' Set value to model. Only update value when both are different
            If Not (ItemModel Is Nothing) Then
                Dim oldval = ItemModel.DiscountCodeValue
                ' DiscountCodeValue_Formatted is refreshed alongside the field because it renders
                ' this value.
                If ChangePropertyValue(ItemModel.DiscountCodeValue, value, "DiscountCodeValue") = True Then
                    RaisePropertyChanged("DiscountCodeValue")
                    RaisePropertyChanged("DiscountCodeValue_Formatted")
                End If
                ' Records the previous amount whenever a model is bound.
                PropertyModified(Of Single)("DiscountCodeValue", oldval, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeValue_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("DiscountCodeValue", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.vmEditing Then
                        ' A value of exactly 0 counts as empty: while editing, 0 hides the field,
                        ' while 0.5 keeps it shown.
                        If Me.DiscountCodeValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("DiscountCodeValue")
            ' Tooltip falls back to key 'DiscountCodeValue_ToolTip'.
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("DiscountCodeValue_ToolTip", "Enter Discount Code Value")
            Return tt
        End Get
    End Property

#End Region

#Region " Propertiy Email "
    ''' <summary>
    ''' Gets / Sets the field value. REQUIRED.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>If DBNull, then Nothing. Return debug value when in design-time</returns>
    <VSEditor("tblDiscountCode", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            ' Return design-time sample value
            If Bootstrapper.IsDesignMode = True Then
                Return "(Email Value)"
            End If
            ' Return Data Model value, if applies
            If Not (ItemModel Is Nothing) Then
                ' With a model bound, its Email is returned as stored.
                Return ItemModel.Email
            End If
            ' Return List Of Values value, if applies
            If Not (Me.LKDiscountCodeViewModel Is Nothing) Then
                Return Me.LKDiscountCodeViewModel.GetValue(Of String)("Email")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Set value to model. Only update value when both are different
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim oldval = ItemModel.Email
                    ' Only Email is raised on change; no derived Email property is notified.
                    If ChangePropertyValue(ItemModel.Email, value, "Email") = True Then
                        RaisePropertyChanged("Email")
                    End If
                    PropertyModified(Of String)("Email", oldval, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Email", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.vmEditing Then
                        ' While editing, a missing or empty email hides the field, since VB
                        ' equates Nothing with "".
                        If Me.Email = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Email_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("Email")
            ' Tooltip falls back to key 'Email_ToolTip' with 'Enter Email' as default.
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("Email_ToolTip", "Enter Email")
            Return tt
        End Get
    End Property

#End Region

#Region " Propertiy EventID "
    ''' <summary>
    ''' Gets / Sets the field value. NULLABLE.
    ''' </summary>
    ''' <value>Nullable Guid</value>
    ''' <returns>If DBNull, then Nothing. Return debug value when in design-time</returns>
    <VSEditor("tblDiscountCode", "EventID")>
    Public Property EventID As Nullable(Of Guid)
        Get
            ' Return design-time sample value
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Return Data Model value, if applies
            If Not (ItemModel Is Nothing) Then
                ' A bound model's empty EventID returns Nothing; the lookup row keyed 'EventID' is
                ' used only without a model.
                If ItemModel.EventID.HasValue = True Then
                    Return ItemModel.EventID
                Else
                    Return Nothing
                End If
            End If
            ' Return List Of Values value, if applies
            If Not (Me.LKDiscountCodeViewModel Is Nothing) Then
                Return Me.LKDiscountCodeViewModel.GetValue(Of Guid?)("EventID")
            End If
            Return Nothing
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Set value to model. Only update value when both are different
            If Not (ItemModel Is Nothing) Then
                Dim oldval = ItemModel.EventID
                ' On a change, EventID_Visible and EventID_EventLK are notified too, matching the
                ' pattern of the other foreign-key fields.
                If ChangePropertyValue(ItemModel.EventID, value, "EventID") = True Then
                    RaisePropertyChanged("EventID")
                    RaisePropertyChanged("EventID_Visible")
                    RaisePropertyChanged("EventID_EventLK")
                End If
                ' Logs the earlier EventID with the field name, whether or not it changed.
                PropertyModified(Of Nullable(Of Guid))("EventID", oldval, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EventID_Label As String
        Get
            Dim sLabel As String = ""
            ' Caption from user code, else key 'EventID' with 'Event ID' as fallback.
            If UserGetLabelDsc("EventID", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return sLabel
        End Get
    End Property

#End Region

#End Region


End Class
