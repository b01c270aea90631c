' Presents the message content template's fields to a bound view. Each field has a value property
' and label, tooltip and visibility companions, and some also have a formatted text or checkbox
' companion. Value getters read from the editable ItemModel when one is loaded, fall back to the
' read-only LKMessageContentTemplateViewModel by column name, and otherwise return a default.
' Setters write only to ItemModel, raise change notices for the value and for the companions
' derived from it, then report the edit through PropertyModified. Every label, tooltip and
' visibility property asks a user-code hook first and uses its built-in default only when the hook
' supplies nothing. The service type is held as a nullable key, toggled through a checkbox, and
' resolved against a filtered lookup list that supplies its description, title and subtitle.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Interfaces.ViewModels

Partial Public Class MessageContentTemplateViewModel

    'Properties of MessageContentTemplateViewModel
    '---------------------------------------------

    Public ReadOnly Property MessageContentType_XperiosSignUp_Visible As Boolean
        Get
            ' The visibility hook decides first. Hide gives False, Show gives True, Notspecified
            ' falls back to the built-in default, and any other enum value hides the option. For
            ' every MessageContentType option in this group the default is visible, and the
            ' mapping is repeated in each property, so changing that default means editing each
            ' one separately.
            Select Case UserCodeCheckVisibility("MessageContentType_XperiosSignUp")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentType_PupilAbsentWarning1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_PupilAbsentWarning1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentType_PupilAbsentWarning2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_PupilAbsentWarning2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentType_PupilAbsentWarning3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_PupilAbsentWarning3")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentType_PupilLapsedConsent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_PupilLapsedConsent")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentType_NewMessage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_NewMessage")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentType_UserInvite_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_UserInvite")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentType_IndividualInvite_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_IndividualInvite")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentType_OrganisationInvite_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_OrganisationInvite")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentType_Notification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_Notification")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentType_Generic_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_Generic")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentType_ToolTip As String
        Get
            ' VB's = operator treats Nothing as equal to "", so an empty or null result from
            ' UserDefinedToolTip both fall back to the localized string. The second argument to
            ' GetLanguageString is the English fallback text. Every tooltip property below follows
            ' this same pattern.
            Dim ToolTip = UserDefinedToolTip("MessageContentType")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("MessageContentType_ToolTip", "Enter Message Content Type")
            Else
                Return ToolTip
            End If
        End Get
    End Property

    'Properties of OverrideType_
    '----------------------------------

    Public ReadOnly Property OverrideType_Formatted As String
        Get
            ' UserGetFormattedValue fills Str by reference and returns True when user code
            ' supplied its own text, and only a False result reaches the built-in mapping. For
            ' example, OverrideType 2 gives "Override Service Type", while 5 or a null gives ""
            ' because neither matches a listed case.
            Dim Str As String = ""
            If UserGetFormattedValue("OverrideType", Str) = False Then
                Select Case OverrideType
                    Case 0
                        Return "None"
                    Case 1
                        Return "Override System"
                    Case 2
                        Return "Override Service Type"
                    Case Else
                        Return ""
                End Select
            Else
                Return Str
            End If
        End Get
    End Property

    <VSEditor("tblMessageContentTemplate", "OverrideType")>
    Public Property OverrideType As Integer?
        Get
            ' Design mode returns a fixed 0 so the view can render without data. Otherwise the
            ' read order is ItemModel, then the LK view model's value for the "OverrideType"
            ' column, then 0 when neither source exists.
            If IsDesignMode Then Return 0
            If ItemModel IsNot Nothing Then
                Return ItemModel.OverrideType
            Else
                If LKMessageContentTemplateViewModel IsNot Nothing Then
                    Return LKMessageContentTemplateViewModel.GetValue(Of Integer?)("OverrideType")
                Else
                    Return 0
                End If
            End If
        End Get
        Set(ByVal Value As Integer?)
            ' A null assignment is ignored, so this setter cannot clear the value, unlike
            ' ServiceType. With no ItemModel the assignment is dropped as well, because the LK
            ' source is only ever read.
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OriginalValue As Integer? = ItemModel.OverrideType
                ' ChangePropertyValue receives the unwrapped integer. Notices are raised only when
                ' it returns True, and OverrideType_Formatted is included because its text is
                ' derived from this value.
                If ChangePropertyValue(ItemModel.OverrideType, Value.Value, "OverrideType") Then
                    RaisePropertyChanged("OverrideType")
                    RaisePropertyChanged("OverrideType_Formatted")
                End If
                ' Called even when ChangePropertyValue reported no change, always with the value
                ' captured before the assignment.
                PropertyModified("OverrideType", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OverrideType_Label As String
        Get
            Dim Str As String = ""
            ' UserGetLabelDsc fills Str by reference and returns True when user code overrides the
            ' caption, and a False result falls back to the localized default. Every _Label
            ' property in this class uses the same pattern.
            If UserGetLabelDsc("OverrideType", Str) = False Then
                Return XperiosLanguage.GetLanguageString("OverrideType", "Override Type")
            Else
                Return Str
            End If
        End Get
    End Property

    Public ReadOnly Property OverrideType_Visible As Boolean
        Get
            ' An explicit Hide or Show from the hook wins over any view-mode rule.
            Select Case UserCodeCheckVisibility("OverrideType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With no hook decision, View mode hides the field when it holds 0 ("None"),
                    ' and any other mode always shows it. For example, View with 1 is visible,
                    ' View with 0 is hidden, and any other mode with 0 is visible. A null does not
                    ' match Case 0, so in View mode it is shown.
                    Select Case ViewMode

                        Case ViewModeEnum.View
                            Select Case OverrideType
                                Case 0
                                    Return False
                                Case Else
                                    Return True
                            End Select

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OverrideType_None_Visible As Boolean
        Get
            ' The three OverrideType option flags are governed only by their own hook keys and
            ' default to shown, whatever the current OverrideType value.
            Select Case UserCodeCheckVisibility("OverrideType_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OverrideType_OverrideSystem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OverrideType_OverrideSystem")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OverrideType_OverrideServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OverrideType_OverrideServiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OverrideType_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("OverrideType")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("OverrideType_ToolTip", "Enter Override Type")
            Else
                Return ToolTip
            End If
        End Get
    End Property

    'Properties of ServiceType_
    '-----------------------------

    <VSEditor("tblMessageContentTemplate", "ServiceType")>
    Public Property ServiceType As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A null key on ItemModel is passed through as Nothing. Without an ItemModel the value
            ' comes from the LK view model's "ServiceType" column, and Nothing is returned when
            ' there is no LK view model either.
            If ItemModel IsNot Nothing Then
                If ItemModel.ServiceType Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ServiceType
                End If
            Else
                If LKMessageContentTemplateViewModel IsNot Nothing Then
                    Return LKMessageContentTemplateViewModel.GetValue(Of Guid?)("ServiceType")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid?)
            ' Unlike OverrideType, a null is written through, which is how ServiceType_IsChecked
            ' clears the selection. The notices cover ServiceType_Visible, whose View-mode result
            ' depends on whether a key is set, and ServiceType_ServiceTypeLK, which resolves the
            ' key to a lookup item.
            If ItemModel IsNot Nothing Then
                Dim OriginalValue = ItemModel.ServiceType
                If ChangePropertyValue(ItemModel.ServiceType, Value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                    RaisePropertyChanged("ServiceType_Visible")
                    RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If
                ' Reported even when the key did not change, always with the key held before the
                ' assignment.
                PropertyModified("ServiceType", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim Str As String = ""
            If UserGetLabelDsc("ServiceType", Str) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Else
                Return Str
            End If
        End Get
    End Property

    Public Property ServiceType_IsChecked As Boolean
        Get
            ' The checkbox state has no storage of its own. It is True exactly when a service type
            ' key is set.
            Return (ServiceType IsNot Nothing)
        End Get
        Set(value As Boolean)
            ' The checked state before the change is captured here, because the branches below may
            ' alter ServiceType.
            Dim OriginalValue As Boolean = (ServiceType IsNot Nothing)
            If value = False Then
                ' Unchecking clears the key through the ServiceType setter, which raises that
                ' property's own notices.
                ServiceType = Nothing
            Else
                ' When the filtered list is empty a message is shown and the key stays null, so
                ' reading IsChecked again still gives False and the box reverts once the notice
                ' below is raised.
                If AvailableServiceTypeLK.Count = 0 Then
                    DisplayMessage("Select " & ServiceType_Label, "No 'Service Types' found. Please close this form and define at least one 'Service Type' in order to select this option")
                Else
                    ' Otherwise the first entry of the filtered list becomes the selection, so
                    ' checking the box picks a default instead of leaving the choice empty.
                    ServiceType_ServiceTypeLK = AvailableServiceTypeLK(0)
                    RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If
            End If
            ' Raised on every path, including a failed check, so bound controls re-read the
            ' derived checkbox and visibility state.
            RaisePropertyChanged("ServiceType_IsChecked")
            RaisePropertyChanged("ServiceType_Visible")
            PropertyModified("ServiceType_IsChecked", OriginalValue, True)
        End Set
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            ' Follows the same view-mode rule as the other optional fields: in View mode the
            ' service type is hidden when no key is set, and in any other mode it is shown.
            Select Case UserCodeCheckVisibility("ServiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case ViewModeEnum.View
                            If ServiceType Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("ServiceType")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            Else
                Return ToolTip
            End If
        End Get
    End Property

    <VSEditor("tblMessageContentTemplate", "Share")>
    Public Property Share As Boolean
        Get
            ' Share is a plain Boolean, so the design-time value, the final fallback and an unset
            ' LK value all read as False. The setter has no null guard because a Boolean cannot
            ' hold one.
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.Share
            Else
                If LKMessageContentTemplateViewModel IsNot Nothing Then
                    Return LKMessageContentTemplateViewModel.GetValue(Of Boolean)("Share")
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal Value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OriginalValue = ItemModel.Share
                If ChangePropertyValue(ItemModel.Share, Value, "Share") Then
                    RaisePropertyChanged("Share")
                End If
                ' Reported even when ChangePropertyValue found the value unchanged.
                PropertyModified("Share", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Share_Label As String
        Get
            Dim Str As String = ""
            If UserGetLabelDsc("Share", Str) = False Then
                Return XperiosLanguage.GetLanguageString("Share", "Share")
            Else
                Return Str
            End If
        End Get
    End Property

    Public ReadOnly Property Share_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Share")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' This ViewMode selection has no cases, so Notspecified yields True in every
                    ' mode. Share is never hidden by default, even when it is False in View mode.
                    Select Case ViewMode

                    End Select
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Share_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("Share")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("Share_ToolTip", "Enter Share")
            Else
                Return ToolTip
            End If
        End Get
    End Property

    'Properties of SubstitutionTags_
    '-------------------------------

    <VSEditor("tblMessageContentTemplate", "SubstitutionTags", MaxLength:=4000)>
    Public Property SubstitutionTags As String
        Get
            ' The design-time placeholder text lets the layout show the field without a loaded
            ' record.
            If IsDesignMode Then Return "(SubstitutionTags Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.SubstitutionTags
            Else
                If LKMessageContentTemplateViewModel IsNot Nothing Then
                    Return LKMessageContentTemplateViewModel.GetValue(Of String)("SubstitutionTags")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As String)
            ' A null is ignored while an empty string is accepted, so clearing the tags must be
            ' done by assigning "".
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OriginalValue = ItemModel.SubstitutionTags
                If ChangePropertyValue(ItemModel.SubstitutionTags, Value, "SubstitutionTags") Then
                    RaisePropertyChanged("SubstitutionTags")
                End If
                PropertyModified("SubstitutionTags", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SubstitutionTags_Label As String
        Get
            Dim Str As String = ""
            If UserGetLabelDsc("SubstitutionTags", Str) = False Then
                Return XperiosLanguage.GetLanguageString("SubstitutionTags", "Substitution Tags")
            Else
                Return Str
            End If
        End Get
    End Property

    Public ReadOnly Property SubstitutionTags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubstitutionTags")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case ViewModeEnum.View
                            ' VB's = operator treats Nothing as equal to "", so null tags and
                            ' empty tags both hide the field in View mode.
                            If SubstitutionTags = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubstitutionTags_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("SubstitutionTags")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("SubstitutionTags_ToolTip", "Enter Substitution Tags")
            Else
                Return ToolTip
            End If
        End Get
    End Property

    'Properties of SubstitutionValues_
    '---------------------------------

    <VSEditor("tblMessageContentTemplate", "SubstitutionValues", MaxLength:=4000)>
    Public Property SubstitutionValues As String
        Get
            If IsDesignMode Then Return "(SubstitutionValues Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.SubstitutionValues
            Else
                If LKMessageContentTemplateViewModel IsNot Nothing Then
                    Return LKMessageContentTemplateViewModel.GetValue(Of String)("SubstitutionValues")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As String)
            ' As with SubstitutionTags, a null is ignored and "" is the way to clear the values,
            ' and nothing happens without an ItemModel.
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OriginalValue = ItemModel.SubstitutionValues
                If ChangePropertyValue(ItemModel.SubstitutionValues, Value, "SubstitutionValues") Then
                    RaisePropertyChanged("SubstitutionValues")
                End If
                PropertyModified("SubstitutionValues", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SubstitutionValues_Label As String
        Get
            Dim Str As String = ""
            If UserGetLabelDsc("SubstitutionValues", Str) = False Then
                Return XperiosLanguage.GetLanguageString("SubstitutionValues", "Substitution Values")
            Else
                Return Str
            End If
        End Get
    End Property

    Public ReadOnly Property SubstitutionValues_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubstitutionValues")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case ViewModeEnum.View
                            ' Null and empty values both compare equal to "" here, so either hides
                            ' the field in View mode.
                            If SubstitutionValues = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubstitutionValues_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("SubstitutionValues")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("SubstitutionValues_ToolTip", "Enter Substitution Values")
            Else
                Return ToolTip
            End If
        End Get
    End Property

    'ViewModel Properties
    '====================

    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode Then Return "AB"

            ' A non-empty result from GetAbbrv wins. Otherwise the LK view model's abbreviation is
            ' used when there is one, or else an abbreviation generated from DisplayName.
            Dim Str As String = GetAbbrv()
            If Str = "" Then
                If Me.LKViewModel Is Nothing Then
                    Str = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    Str = LKViewModel.AbbrvDsc
                End If
            End If
            Return Str
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A custom name from GetDisplayName wins. Without one and with no LK view model, the
            ' template description is used. If that is empty and the record is newly added, the
            ' name is "Adding New Record", while an existing record with no description gives "".
            ' With an LK view model the name is delegated to it.
            Dim Str As String = GetDisplayName()

            If Str = "" Then
                If Me.LKViewModel Is Nothing Then
                    ' Nothing is mapped to "" first, so the emptiness test and the returned value
                    ' are never null on this path.
                    Str = If(Me.MessageContentTemplateDsc Is Nothing, "", Me.MessageContentTemplateDsc)
                    If Str = "" Then
                        If ItemModel IsNot Nothing Then
                            If ItemModel.IsAdded Then Str = "Adding New Record"
                        End If
                    End If
                    Return Str
                Else
                    Return Me.LKViewModel.DisplayName
                End If
            Else
                Return Str
            End If
        End Get
    End Property

    Public ReadOnly Property LKMessageContentTemplateViewModel As LKMessageContentTemplateViewModel
        Get
            ' Typed access to LKViewModel. Every value getter above uses it as the fallback source
            ' when no ItemModel is loaded.
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Holds the extract view model handed in through SetParentExtractViewModel, and nothing shown
    ''' here reads it.
    ''' </summary>
    Private Property ParentExtractViewModel As MessageContentTemplateViewModel

    Public Sub New()
        ' The parameterless form sets no root or parent view model and does not call
        ' InitialiseViewModel.
        MyBase.New()
    End Sub

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        ' Root, parent and the complex flag are assigned before InitialiseViewModel, so they are
        ' already in place when it runs.
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

    Protected Overrides Function SetLookupValues() As Boolean
        ' Reports success without loading anything. ServiceTypeLK must be assigned from outside
        ' before AvailableServiceTypeLK can return a list.
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()
    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' The generic record ID is stored as this template's MessageContentTemplateID.
        Me.MessageContentTemplateID = ID
    End Sub

    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            ' The raw lookup list is filtered under the "ServiceType" key. When no list has been
            ' assigned, the result is Nothing rather than an empty list.
            If Me.ServiceTypeLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKServiceTypeViewModel)("ServiceType", Me.ServiceTypeLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            ' Description, title and subtitle are read from the resolved lookup item. Each gives
            ' Nothing when no service type is selected or the key does not resolve, and a
            ' placeholder in design mode.
            If IsDesignMode Then Return "(ServiceTypeDsc Value)"
            Dim ServiceTypeLKItem As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If ServiceTypeLKItem IsNot Nothing Then
                Return ServiceTypeLKItem.ServiceTypeDsc
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim Str As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeDsc", Str) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            Else
                Return Str
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            ' In View mode the description is hidden when it is null or empty, which includes the
            ' case where no service type is selected. Other modes always show it.
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case ViewModeEnum.View
                            If ServiceType_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeTitle As String
        Get
            If IsDesignMode Then Return "(ServiceTypeTitle Value)"
            ' Same lookup path as the description: the value comes from ServiceType_ServiceTypeLK,
            ' and Nothing is returned when no item resolves.
            Dim ServiceTypeLKItem As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If ServiceTypeLKItem IsNot Nothing Then
                Return ServiceTypeLKItem.ServiceTypeTitle
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeTitle_Label As String
        Get
            Dim Str As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeTitle", Str) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            Else
                Return Str
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case ViewModeEnum.View
                            ' In View mode the title is hidden when it is null or "", and it
                            ' follows the description's rule in every other mode.
                            If ServiceType_ServiceTypeTitle = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
        Get
            If IsDesignMode Then Return "(ServiceTypeSubTitle Value)"
            ' Subtitle is read through the same resolved lookup item as the description and title.
            Dim ServiceTypeLKItem As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If ServiceTypeLKItem IsNot Nothing Then
                Return ServiceTypeLKItem.ServiceTypeSubTitle
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim Str As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", Str) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            Else
                Return Str
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case ViewModeEnum.View
                            ' A missing service type and an empty subtitle both hide the field in
                            ' View mode, and other modes always show it.
                            If ServiceType_ServiceTypeSubTitle = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
