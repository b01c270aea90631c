' Exposes one Remission record to data-bound UI. Each field has a value property plus companion
' _Label, _Visible, _ToolTip and sometimes _Formatted properties. Value getters return a
' placeholder in design mode, then read from ItemModel, then fall back to LKRemissionViewModel,
' and finally to a default. Setters write only into ItemModel through ChangePropertyValue, raise
' change notifications, and then call PropertyModified. Label, tooltip, visibility and formatting
' each consult a user-code hook first and only use the built-in default when the hook gives
' nothing. Funding and service-type lookup lists are filtered into Available lists, and the
' descriptive ServiceType_ and Funding_ properties read through the currently selected lookup
' item.
Imports System.Runtime.CompilerServices
Imports System.Text.Json.Serialization
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy.WebDataProxy
Imports Tortenix.Xperios.Models
Imports System.Text.Json

Partial Public Class RemissionViewModel

#Region "Data Fields"

    ''' <summary>
    ''' When UserGetLabelDsc returns True, the text it placed in LabelText is used as is. Otherwise
    ''' the localised string for key "ServiceType" is returned, with "Service Type" as the fallback.
    ''' Every _Label property in this class follows this same two-step rule with its own key and
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ServiceType", LabelText) Then
                Return LabelText
            End If
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property

    ''' <summary>
    ''' The checkbox state has no backing field of its own. It is derived from whether ServiceType
    ''' currently holds a value, so it is True exactly when ServiceType.HasValue is True.
    ''' </summary>
    Public Property ServiceType_IsChecked As Boolean
        Get
            Return ServiceType.HasValue
        End Get
        Set(value As Boolean)
            ' The prior checked state is captured before any branch runs, so PropertyModified
            ' receives the value from before this set.
            Dim OldValue As Boolean = ServiceType.HasValue
            If Not value Then
                ' Unchecking clears ServiceType, so the getter reads False afterwards.
                ServiceType = Nothing
            ElseIf AvailableServiceTypeLK Is Nothing OrElse AvailableServiceTypeLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ServiceType_Label, "No 'Service Types' found. Please close this form and define at least one 'Service Type' in order to select this option")
            Else
                ' Checking the box defaults the selection to the first entry of the filtered list,
                ' AvailableServiceTypeLK(0). The emptiness test above guarantees that index 0
                ' exists.
                ServiceType_ServiceTypeLK = AvailableServiceTypeLK(0)
                RaisePropertyChanged("ServiceType_ServiceTypeLK")
            End If
            ' These notifications are raised on every path, including the message path. A bound
            ' checkbox or panel therefore re-reads the real state from the getters instead of
            ' keeping the value the user clicked.
            RaisePropertyChanged("ServiceType_IsChecked")
            RaisePropertyChanged("ServiceType_Visible")
            ' PropertyModified is called on every set, even when the checked state did not change.
            ' It is always passed True as its third argument.
            Me.PropertyModified("ServiceType_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A Hide or Show result from user code decides visibility outright. With Notspecified, add
    ''' mode hides the field until ServiceType has a value, and every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceType")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.AddMode Then
                        If Not ServiceType.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' This is reached only when UserCodeCheckVisibility returns a value outside the three
            ' handled cases; such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Because VB treats Nothing as equal to "", a hook that returns either Nothing or an empty
    ''' string falls back to the localised default tooltip. All _ToolTip properties here share this
    ''' rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("ServiceType")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' When the UserGetFormattedValue hook returns True, its text in Formatted is returned
    ''' unchanged. Otherwise the text is built from the bit flags of ServiceTypeCategoryGroup,
    ''' joined with " And ". The output order follows the order of the checks (1, 128, 16, 2, 256,
    ''' 32, 4, 64, 8), not the bit order. For example, 3 gives "Centre Tuition And School Tuition",
    ''' 129 gives "Centre Tuition And Exams", and 0 gives "". Bits outside these nine are ignored.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim Formatted As String = ""
            If Not UserGetFormattedValue("ServiceTypeCategoryGroup", Formatted) Then
                If (ServiceTypeCategoryGroup And 1) <> 0 Then
                    ' The separator is added only once some text has been appended, so the result
                    ' never starts with " And ". The same guard repeats before each label below.
                    If Formatted <> "" Then
                        Formatted &= " And "
                    End If
                    Formatted &= "Centre Tuition"
                End If
                If (ServiceTypeCategoryGroup And 128) <> 0 Then
                    If Formatted <> "" Then
                        Formatted &= " And "
                    End If
                    Formatted &= "Exams"
                End If
                If (ServiceTypeCategoryGroup And 16) <> 0 Then
                    If Formatted <> "" Then
                        Formatted &= " And "
                    End If
                    Formatted &= "Resource Hire"
                End If
                If (ServiceTypeCategoryGroup And 2) <> 0 Then
                    If Formatted <> "" Then
                        Formatted &= " And "
                    End If
                    Formatted &= "School Tuition"
                End If
                If (ServiceTypeCategoryGroup And 256) <> 0 Then
                    If Formatted <> "" Then
                        Formatted &= " And "
                    End If
                    Formatted &= "Studies"
                End If
                If (ServiceTypeCategoryGroup And 32) <> 0 Then
                    If Formatted <> "" Then
                        Formatted &= " And "
                    End If
                    Formatted &= "Auditions"
                End If
                If (ServiceTypeCategoryGroup And 4) <> 0 Then
                    If Formatted <> "" Then
                        Formatted &= " And "
                    End If
                    Formatted &= "HomeTuition"
                End If
                If (ServiceTypeCategoryGroup And 64) <> 0 Then
                    If Formatted <> "" Then
                        Formatted &= " And "
                    End If
                    Formatted &= "Events"
                End If
                If (ServiceTypeCategoryGroup And 8) <> 0 Then
                    If Formatted <> "" Then
                        Formatted &= " And "
                    End If
                    Formatted &= "Group Membership"
                End If
            End If
            Return Formatted
        End Get
    End Property

    ''' <summary>
    ''' The getter tries these sources in order: design mode returns 1, then ItemModel, then the
    ''' lookup view model, and finally 0. The setter acts only when ItemModel exists. With only a
    ''' lookup view model, or with neither, the assignment is ignored and no notification is raised.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public Property ServiceTypeCategoryGroup As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeCategoryGroup
            End If
            If LKRemissionViewModel IsNot Nothing Then
                Return LKRemissionViewModel.GetValue(Of Integer)("ServiceTypeCategoryGroup")
            End If
            Return 0
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.ServiceTypeCategoryGroup
                ' Notifications fire only when ChangePropertyValue reports a change. _Formatted is
                ' raised as well because its text is derived from this value.
                If Me.ChangePropertyValue(ItemModel.ServiceTypeCategoryGroup, value, "ServiceTypeCategoryGroup") Then
                    RaisePropertyChanged("ServiceTypeCategoryGroup")
                    RaisePropertyChanged("ServiceTypeCategoryGroup_Formatted")
                End If
                ' This call sits outside the If, so it runs on every assignment while ItemModel
                ' exists, even when the value is unchanged.
                Me.PropertyModified("ServiceTypeCategoryGroup", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ServiceTypeCategoryGroup", LabelText) Then
                Return LabelText
            End If
            Return XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
        End Get
    End Property

    ''' <summary>
    ''' With Notspecified in add mode, the group stays hidden while no flag is set (value 0). It
    ''' appears once any bit is set; for example, a value of 1 shows it.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceTypeCategoryGroup")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.AddMode Then
                        If ServiceTypeCategoryGroup = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The nine per-flag visibility properties below share one rule. Only user code can hide a
    ''' flag's control; Notspecified shows it in every view mode, including add mode.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceTypeCategoryGroup_CentreTuition")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceTypeCategoryGroup_Exams")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceTypeCategoryGroup_ResourceHire")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceTypeCategoryGroup_SchoolTuition")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceTypeCategoryGroup_Studies")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceTypeCategoryGroup_Auditions")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceTypeCategoryGroup_HomeTuition")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceTypeCategoryGroup_Events")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceTypeCategoryGroup_GroupMembership")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("ServiceTypeCategoryGroup")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup_ToolTip", "Select Service Type Categories")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' This follows the same read order as ServiceTypeCategoryGroup and has the same setter rule of
    ''' acting only when ItemModel exists. Being a Byte, the value can only range from 0 to 255.
    ''' </summary>
    <VSEditor("tblRemission", "ToSchoolYear")>
    Public Property ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ToSchoolYear
            End If
            If LKRemissionViewModel IsNot Nothing Then
                Return LKRemissionViewModel.GetValue(Of Byte)("ToSchoolYear")
            End If
            Return 0
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Byte = ItemModel.ToSchoolYear
                ' Only ToSchoolYear itself is notified, because no other property here is derived
                ' from it.
                If Me.ChangePropertyValue(ItemModel.ToSchoolYear, value, "ToSchoolYear") Then
                    RaisePropertyChanged("ToSchoolYear")
                End If
                Me.PropertyModified("ToSchoolYear", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ToSchoolYear_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ToSchoolYear", LabelText) Then
                Return LabelText
            End If
            Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
        End Get
    End Property

    ''' <summary>
    ''' Both branches under Notspecified return True, so this field is shown in every view mode
    ''' unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ToSchoolYear_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ToSchoolYear")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.AddMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ToSchoolYear_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("ToSchoolYear")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("ToSchoolYear_ToolTip", "Enter To School Year")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns "AB". Otherwise GetAbbrv is tried first. If it yields empty text, the
    ''' lookup view model's own AbbrvDsc is used when one exists; without one, the abbreviation is
    ''' computed from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            End If
            Dim AbbrvText As String = GetAbbrv()
            If AbbrvText = "" Then
                If LKViewModel Is Nothing Then
                    AbbrvText = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    AbbrvText = LKViewModel.AbbrvDsc
                End If
            End If
            Return AbbrvText
        End Get
    End Property

    ''' <summary>
    ''' GetDisplayName takes priority. If it returns empty, a lookup view model supplies the name
    ''' when one is present. Otherwise RemissionDsc is used, with Nothing treated as empty. A newly
    ''' added item that still has no description shows "Adding New Record", while an existing item
    ''' with no description shows "".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim NameText As String = GetDisplayName()
            If NameText = "" Then
                If LKViewModel Is Nothing Then
                    NameText = If(RemissionDsc, "")
                    If NameText = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
                        NameText = "Adding New Record"
                    End If
                Else
                    NameText = LKViewModel.DisplayName
                End If
            End If
            Return NameText
        End Get
    End Property

    Public ReadOnly Property LKRemissionViewModel As LKRemissionViewModel
        Get
            ' CType on a reference returns Nothing when LKViewModel is Nothing, which is why
            ' callers test IsNot Nothing. It throws InvalidCastException when LKViewModel holds a
            ' different type.
            Return CType(LKViewModel, LKRemissionViewModel)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Assigned only through SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As RemissionViewModel

    ''' <summary>
    ''' This constructor sets no root or parent and does not call InitialiseViewModel.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The root, the parent and the ComplexViewModel flag are all assigned before
    ''' InitialiseViewModel runs, and initialisation is the final step.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel

        Me.ComplexViewModel = ComplexViewModel

        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Lookup Data Loader 
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        ' Returns True without loading anything. FundingLK and ServiceTypeLK are not filled by
        ' this method.
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' The interface reference is converted to RemissionViewModel during assignment. Any other
        ' type implementing IRecordCardBaseViewModel fails this conversion at run time.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    ''' <summary>
    ''' Clear Dependency Lists (used for Lookup Views)
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' Sets The record ID 
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        ' The Guid is stored through the Remission property, making it the record's identifier.
        Remission = ID
    End Sub

#Region "Data Field Lists"
    ''' <summary>
    '''     Funding Lookup List
    ''' </summary>
    Public Property FundingLK As List(Of LKFundingViewModel)

    ''' <summary>
    ''' Returns Nothing when FundingLK has not been set. Otherwise it returns the result of
    ''' FilterLookup for the "Funding" key, recomputed on each read.
    ''' </summary>
    Public ReadOnly Property AvailableFundingLK As List(Of LKFundingViewModel)
        Get
            If Not FundingLK Is Nothing Then
                Return FilterLookup(Of LKFundingViewModel)("Funding", FundingLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    '''     ServiceType Lookup List
    ''' </summary>
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)

    ''' <summary>
    ''' This is the list ServiceType_IsChecked checks and takes its default from. Nothing here and
    ''' an empty result both lead to the "No 'Service Types' found" message.
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If Not ServiceTypeLK Is Nothing Then
                Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region "Lookup View Model Properties"

    ''' <summary>
    ''' Design mode shows a placeholder. The null-conditional operator returns Nothing when no
    ''' funding item is selected, instead of throwing. The MaxLength of 30 is declared in the
    ''' VSEditor attribute.
    ''' </summary>
    <VSEditor("tblFunding", "FundingDsc", MaxLength:=30)>
    Public ReadOnly Property Funding_FundingDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FundingDsc Value)"
            End If
            Return Funding_FundingLK?.FundingDsc
        End Get
    End Property

    Public ReadOnly Property Funding_FundingDsc_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("Funding_FundingDsc", LabelText) Then
                Return LabelText
            End If
            Return XperiosLanguage.GetLanguageString("FundingDsc", "Funding")
        End Get
    End Property

    ''' <summary>
    ''' Because Nothing equals "" in VB, add mode hides this field both when no funding is selected
    ''' and when the selected item has an empty description.
    ''' </summary>
    Public ReadOnly Property Funding_FundingDsc_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("Funding_FundingDsc")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.AddMode Then
                        If Funding_FundingDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Funding_Archive_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("Funding_Archive", LabelText) Then
                Return LabelText
            End If
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Both Notspecified branches return True, so the archive field is shown in every view mode
    ''' unless user code hides it.
    ''' </summary>
    Public ReadOnly Property Funding_Archive_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("Funding_Archive")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.AddMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            End If
            ' Returns Nothing when no service type is selected, so the dependent _Visible check
            ' treats it as empty.
            Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeDsc", LabelText) Then
                Return LabelText
            End If
            Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
        End Get
    End Property

    ''' <summary>
    ''' In add mode, this stays hidden until the selected service type has a non-empty description.
    ''' In every other view mode it is shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.AddMode Then
                        If ServiceType_ServiceTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeTitle As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeTitle Value)"
            End If
            Return ServiceType_ServiceTypeLK?.ServiceTypeTitle
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeTitle_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeTitle", LabelText) Then
                Return LabelText
            End If
            Return XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
        End Get
    End Property

    ''' <summary>
    ''' This uses the same add-mode rule as the description, applied to the selected service type's
    ''' title.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.AddMode Then
                        If ServiceType_ServiceTypeTitle = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeSubTitle Value)"
            End If
            Return ServiceType_ServiceTypeLK?.ServiceTypeSubTitle
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", LabelText) Then
                Return LabelText
            End If
            Return XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
        End Get
    End Property

    ''' <summary>
    ''' This uses the same add-mode rule, applied to the sub title. A missing selection and an empty
    ''' sub title both hide it in add mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.AddMode Then
                        If ServiceType_ServiceTypeSubTitle = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The If(...) operator turns a missing selection into 0. The resulting Byte is what
            ' the _Formatted lookup below matches against.
            Return If(ServiceType_ServiceTypeLK?.ServiceTypeCategory, 0)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim Formatted As String = ""
            ' A True result from the hook returns its text directly and skips the enum lookup.
            If UserGetFormattedValue("ServiceType_ServiceTypeCategory", Formatted) Then
                Return Formatted
            End If
            ' The entries come from ServiceTypeModel.ServiceTypeCategoryEnum. The code orders them
            ' by Value and returns the Value of the first entry whose Key equals the selected
            ' category.
            Dim DictList = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)()
            Return DictList.OrderBy(Function(x) x.Value).Where(Function(x) x.Key = ServiceType_ServiceTypeCategory).FirstOrDefault.Value
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeCategory", LabelText) Then
                Return LabelText
            End If
            Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
        End Get
    End Property

    ''' <summary>
    ''' Both Notspecified branches return True, so the category is shown in every view mode, even
    ''' when nothing is selected and it reads 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.AddMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute allows up to 10000 characters, far more than the 100 declared for the
    ''' other service-type texts.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeFullDsc Value)"
            End If
            Return ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", LabelText) Then
                Return LabelText
            End If
            Return XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
        End Get
    End Property

    ''' <summary>
    ''' In add mode, this is hidden while the selected service type's full description is Nothing or
    ''' empty. In other view modes it is shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Dim VisibleResult = UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
            Select Case VisibleResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.AddMode Then
                        If ServiceType_ServiceTypeFullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

End Class
