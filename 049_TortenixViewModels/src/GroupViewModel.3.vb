' Exposes eight tblGroup columns to the UI and manages the record's GroupSubject child collection.
' Each column comes with label, visibility and tooltip companions. Getters use a fixed sample
' value in design mode, then the loaded ItemModel, then the matching column of the lookup row in
' LKGroupViewModel, and finally a type default. Setters write only to ItemModel, raise change
' notifications, and pass the previous value to PropertyModified. DefineDependantViewModels must
' run before SetLookupValues, ClearDependencyLists and AddGroupSubject, because those use
' GroupSubjectViewModelCollection without checking it for Nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class GroupViewModel
    Inherits RecordCardBaseViewModel(Of Models.GroupModel)

    ''' <summary>
    ''' The getter falls back in three tiers: 1 in design mode for the designer, the ItemModel value
    ''' when a record is loaded, the "AgeTo" column of the lookup row when only a lookup is bound,
    ''' and 0 when neither exists.
    ''' </summary>
    <VSEditor("tblGroup", "AgeTo")>
    Public Property AgeTo As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AgeTo
                Else
                    If Me.LKGroupViewModel IsNot Nothing Then
                        Return Me.LKGroupViewModel.GetValue(Of Byte)("AgeTo")
                    Else
                        Return 0
                    End If
                End If
            End If
        End Get
        Set(value As Byte)
            ' The old value is captured before ChangePropertyValue updates the model, so
            ' PropertyModified receives the prior value. PropertyModified runs even when no change
            ' is reported, e.g. setting 5 over 5 still reports old value 5. Writing needs a loaded
            ' ItemModel, since the setter has no lookup fallback.
            Dim bytOldValue As Byte = ItemModel.AgeTo
            If ChangePropertyValue(ItemModel.AgeTo, value, "AgeTo") Then RaisePropertyChanged("AgeTo")
            Me.PropertyModified("AgeTo", bytOldValue, True)
        End Set
    End Property

    Public ReadOnly Property AgeTo_Label As String
        Get
            Dim strLabel As String = ""
            ' UserGetLabelDsc supplies a user-defined caption and returns True when one exists;
            ' otherwise the localisable text keyed "AgeTo" is used, with "Age To" as its default.
            If Not UserGetLabelDsc("AgeTo", strLabel) Then strLabel = EnsembleViewModel.GetTextString("AgeTo", "Age To")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AgeTo_Visible As Boolean
        Get
            ' The user code decides visibility. Hidden and any unrecognised result give False, and
            ' Visible gives True.
            Select Case UserCodeCheckVisibility("AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' For AgeTo, CheckViewMode yields True in view mode and in every other mode, so
                ' the field is shown whether or not it holds a value.
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AgeTo_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("AgeTo")
            ' Visual Basic's string = treats Nothing as "", so a Nothing tooltip from
            ' UserDefinedToolTip also falls back to "Enter AgeTo".
            If strToolTip = "" Then strToolTip = "Enter AgeTo"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same three-tier read as AgeTo, defaulting to False in design mode and when there is neither
    ''' a model nor a lookup row.
    ''' </summary>
    <VSEditor("tblGroup", "IncludeInCatalog")>
    Public Property IncludeInCatalog As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IncludeInCatalog
                Else
                    If Me.LKGroupViewModel IsNot Nothing Then
                        Return Me.LKGroupViewModel.GetValue(Of Boolean)("IncludeInCatalog")
                    Else
                        Return False
                    End If
                End If
            End If
        End Get
        Set(value As Boolean)
            ' Captures the old flag first so PropertyModified can report it; requires a loaded
            ' ItemModel.
            Dim blnOldValue As Boolean = ItemModel.IncludeInCatalog
            If ChangePropertyValue(ItemModel.IncludeInCatalog, value, "IncludeInCatalog") Then RaisePropertyChanged("IncludeInCatalog")
            Me.PropertyModified("IncludeInCatalog", blnOldValue, True)
        End Set
    End Property

    Public ReadOnly Property IncludeInCatalog_Label As String
        Get
            Dim strLabel As String = ""
            ' A user caption wins; otherwise the text keyed "IncludeInCatalog" is looked up, with
            ' "Include In Catalog" as the default.
            If Not UserGetLabelDsc("IncludeInCatalog", strLabel) Then strLabel = EnsembleViewModel.GetTextString("IncludeInCatalog", "Include In Catalog")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property IncludeInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IncludeInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' CheckViewMode returns True in both branches here, so a False flag is still shown
                ' in view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IncludeInCatalog_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("IncludeInCatalog")
            ' An empty or Nothing user tooltip gives "Enter IncludeInCatalog".
            If strToolTip = "" Then strToolTip = "Enter IncludeInCatalog"
            Return strToolTip
        End Get
    End Property

    <VSEditor("tblGroup", "ActivitySection")>
    Public Property ActivitySection As Guid?
        Get
            ' The value is held in a nullable local so every branch ends in one Return. Design
            ' mode yields a parsed Guid rather than Nothing, so HasValue is True in the designer.
            Dim gidResult As Guid?
            If Bootstrapper.isDesignMode Then
                gidResult = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' A model with no ActivitySection yields Nothing, which
                    ' ActivitySection_IsChecked and ActivitySection_Visible read as "not set".
                    If ItemModel.ActivitySection.HasValue Then
                        gidResult = ItemModel.ActivitySection
                    Else
                        gidResult = Nothing
                    End If
                Else
                    If Me.LKGroupViewModel IsNot Nothing Then
                        ' With no loaded model, the lookup row's "ActivitySection" column is read
                        ' as a nullable Guid.
                        gidResult = Me.LKGroupViewModel.GetValue(Of Guid?)("ActivitySection")
                    Else
                        gidResult = Nothing
                    End If
                End If
            End If
            Return gidResult
        End Get
        Set(value As Guid?)
            ' Writing Nothing clears the section; ActivitySection_IsChecked relies on this when
            ' unchecked.
            Dim gidOldValue As Guid? = ItemModel.ActivitySection
            If ChangePropertyValue(ItemModel.ActivitySection, value, "ActivitySection") Then RaisePropertyChanged("ActivitySection")
            Me.PropertyModified("ActivitySection", gidOldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim strLabel As String = ""
            ' A user caption wins; otherwise the text keyed "ActivitySection" is used, with
            ' "Activity Section" as the default.
            If Not UserGetLabelDsc("ActivitySection", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Presents the optional section as a checkbox: it is checked exactly when ActivitySection has
    ''' a value.
    ''' </summary>
    Public Property ActivitySection_IsChecked As Boolean
        Get
            Return ActivitySection.HasValue
        End Get
        Set(value As Boolean)
            Dim blnOldValue As Boolean = ActivitySection.HasValue
            ' Unchecking clears the section through the ActivitySection setter, which raises its
            ' own change notification and PropertyModified entry.
            If Not value Then
                ActivitySection = Nothing
            Else
                ' With no lookup entries, the user is told to define one first, and the section
                ' stays unset.
                If AvailableActivitySectionLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & ActivitySection_Label, "No 'Activity Sections' found. Please close this form and define at least one 'Activity Section' in order to select this option")
                Else
                    ' Checking picks the first available entry as a default selection, and the
                    ' notification refreshes the bound selector.
                    ActivitySection_ActivitySectionLK = AvailableActivitySectionLK(0)
                    RaisePropertyChanged("ActivitySection_ActivitySectionLK")
                End If
            End If
            ' Both notifications fire on every path, so the checkbox re-reads HasValue. For
            ' example, when no sections exist, the getter still returns False and the box reverts
            ' to unchecked. Visibility is refreshed because view-mode visibility depends on
            ' HasValue.
            RaisePropertyChanged("ActivitySection_IsChecked")
            RaisePropertyChanged("ActivitySection_Visible")
            ' The old checked state, taken before any change, is logged under the IsChecked name,
            ' separate from the ActivitySection entry.
            Me.PropertyModified("ActivitySection_IsChecked", blnOldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode an empty section is hidden: HasValue False gives False. Any
                        ' other mode shows the field so a value can be chosen.
                        If Not ActivitySection.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ActivitySection")
            ' An empty or Nothing user tooltip gives "Enter ActivitySection".
            If strToolTip = "" Then strToolTip = "Enter ActivitySection"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Mirrors ActivitySection: design-mode parsed Guid, then the model value or Nothing, then the
    ''' lookup row's "ActivityLevel" column.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityLevel")>
    Public Property ActivityLevel As Guid?
        Get
            Dim gidResult As Guid?
            If Bootstrapper.isDesignMode Then
                gidResult = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.ActivityLevel.HasValue Then
                        gidResult = ItemModel.ActivityLevel
                    Else
                        gidResult = Nothing
                    End If
                Else
                    If Me.LKGroupViewModel IsNot Nothing Then
                        gidResult = Me.LKGroupViewModel.GetValue(Of Guid?)("ActivityLevel")
                    Else
                        gidResult = Nothing
                    End If
                End If
            End If
            Return gidResult
        End Get
        Set(value As Guid?)
            ' Captures the previous nullable value before the change so PropertyModified can
            ' report it; needs a loaded ItemModel.
            Dim gidOldValue As Guid? = ItemModel.ActivityLevel
            If ChangePropertyValue(ItemModel.ActivityLevel, value, "ActivityLevel") Then RaisePropertyChanged("ActivityLevel")
            Me.PropertyModified("ActivityLevel", gidOldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim strLabel As String = ""
            ' A user caption wins; otherwise the text keyed "ActivityLevel" is used, with
            ' "Activity Level" as the default.
            If Not UserGetLabelDsc("ActivityLevel", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the optional level: checked exactly when ActivityLevel has a value.
    ''' </summary>
    Public Property ActivityLevel_IsChecked As Boolean
        Get
            Return ActivityLevel.HasValue
        End Get
        Set(value As Boolean)
            Dim blnOldValue As Boolean = ActivityLevel.HasValue
            If Not value Then
                ActivityLevel = Nothing
            Else
                ' With no lookup entries, a message is shown and the level stays Nothing, so the
                ' getter keeps returning False after the notifications below.
                If AvailableActivityLevelLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & ActivityLevel_Label, "No 'Activity Levels' found. Please close this form and define at least one 'Activity Level' in order to select this option")
                Else
                    ' Checking defaults the selection to the first available level and refreshes
                    ' the bound selector.
                    ActivityLevel_ActivityLevelLK = AvailableActivityLevelLK(0)
                    RaisePropertyChanged("ActivityLevel_ActivityLevelLK")
                End If
            End If
            ' Raised on every path so the checkbox and the view-mode visibility re-read HasValue,
            ' including after a failed check.
            RaisePropertyChanged("ActivityLevel_IsChecked")
            RaisePropertyChanged("ActivityLevel_Visible")
            Me.PropertyModified("ActivityLevel_IsChecked", blnOldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode an unset level is hidden; in any other mode the field is
                        ' shown so a level can be picked.
                        If Not ActivityLevel.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ActivityLevel")
            ' An empty or Nothing user tooltip gives "Enter ActivityLevel".
            If strToolTip = "" Then strToolTip = "Enter ActivityLevel"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-character InstallmentOption code into display text, unless
    ''' UserGetFormattedValue supplies its own text and returns True.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("InstallmentOption", strFormatted) Then
                ' No option at all formats as an empty string.
                If InstallmentOption Is Nothing Then
                    strFormatted = ""
                Else
                    Select Case InstallmentOption
                        ' For example, "M" gives "Payment over 10 Months". The match is exact, so
                        ' a lowercase "m" falls to Case Else.
                        Case "F"
                            strFormatted = "Payment in Full"
                        Case "M"
                            strFormatted = "Payment over 10 Months"
                        Case "T"
                            strFormatted = "Payment per Term"
                        ' Any code other than F, M or T, e.g. "X", formats as an empty string.
                        Case Else
                            strFormatted = ""
                    End Select
                End If
            End If
            Return strFormatted
        End Get
    End Property

    ''' <summary>
    ''' The column holds a single-character code, matching the F/M/T cases in
    ''' InstallmentOption_Formatted.
    ''' </summary>
    <VSEditor("tblGroup", "InstallmentOption", MaxLength:=1)>
    Public Property InstallmentOption As String
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode shows "F" so the formatted text "Payment in Full" appears in the
                ' designer.
                Return "F"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.InstallmentOption
                Else
                    If Me.LKGroupViewModel IsNot Nothing Then
                        Return Me.LKGroupViewModel.GetValue(Of String)("InstallmentOption")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored: the model keeps its value, and no notification or
            ' PropertyModified call is made.
            If value IsNot Nothing Then
                Dim strOldValue As String = ItemModel.InstallmentOption
                If ChangePropertyValue(ItemModel.InstallmentOption, value, "InstallmentOption") Then
                    RaisePropertyChanged("InstallmentOption")
                    ' InstallmentOption_Formatted is derived from this value, so it is refreshed
                    ' together with it.
                    RaisePropertyChanged("InstallmentOption_Formatted")
                End If
                Me.PropertyModified("InstallmentOption", strOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InstallmentOption_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("InstallmentOption", strLabel) Then strLabel = EnsembleViewModel.GetTextString("InstallmentOption", "Installment Option")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because Visual Basic's = treats Nothing as "", both a Nothing and an
                        ' empty option hide the field in view mode.
                        If InstallmentOption = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InstallmentOption_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("InstallmentOption")
            ' An empty or Nothing user tooltip gives "Enter InstallmentOption".
            If strToolTip = "" Then strToolTip = "Enter InstallmentOption"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Three-tier read: False in design mode, then ItemModel, then the lookup row's "ImageExists"
    ''' column, and False when neither is available.
    ''' </summary>
    <VSEditor("tblGroup", "ImageExists")>
    Public Property ImageExists As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ImageExists
                Else
                    If Me.LKGroupViewModel IsNot Nothing Then
                        Return Me.LKGroupViewModel.GetValue(Of Boolean)("ImageExists")
                    Else
                        Return False
                    End If
                End If
            End If
        End Get
        Set(value As Boolean)
            ' The previous flag is captured for PropertyModified before ChangePropertyValue runs;
            ' requires a loaded ItemModel.
            Dim blnOldValue As Boolean = ItemModel.ImageExists
            If ChangePropertyValue(ItemModel.ImageExists, value, "ImageExists") Then RaisePropertyChanged("ImageExists")
            Me.PropertyModified("ImageExists", blnOldValue, True)
        End Set
    End Property

    Public ReadOnly Property ImageExists_Label As String
        Get
            Dim strLabel As String = ""
            ' A user caption wins; otherwise the text keyed "ImageExists" is used, with "Image
            ' Exists" as the default.
            If Not UserGetLabelDsc("ImageExists", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ImageExists", "Image Exists")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    ' CheckViewMode returns True in view mode and otherwise, so the flag is always
                    ' shown under that rule.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ImageExists_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ImageExists")
            If strToolTip = "" Then strToolTip = "Enter ImageExists"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Three-tier read: False in design mode, then ItemModel, then the lookup row's "UsePart"
    ''' column, and False when neither is available.
    ''' </summary>
    <VSEditor("tblGroup", "UsePart")>
    Public Property UsePart As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UsePart
                Else
                    If Me.LKGroupViewModel IsNot Nothing Then
                        Return Me.LKGroupViewModel.GetValue(Of Boolean)("UsePart")
                    Else
                        Return False
                    End If
                End If
            End If
        End Get
        Set(value As Boolean)
            ' The previous flag is captured before the change; PropertyModified is called whether
            ' or not the value differed.
            Dim blnOldValue As Boolean = ItemModel.UsePart
            If ChangePropertyValue(ItemModel.UsePart, value, "UsePart") Then RaisePropertyChanged("UsePart")
            Me.PropertyModified("UsePart", blnOldValue, True)
        End Set
    End Property

    Public ReadOnly Property UsePart_Label As String
        Get
            Dim strLabel As String = ""
            ' A user caption wins; otherwise the text keyed "UsePart" is used, with "Use Part" as
            ' the default.
            If Not UserGetLabelDsc("UsePart", strLabel) Then strLabel = EnsembleViewModel.GetTextString("UsePart", "Use Part")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property UsePart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UsePart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UsePart_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("UsePart")
            If strToolTip = "" Then strToolTip = "Enter UsePart"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Three-tier read: False in design mode, then ItemModel, then the lookup row's "UseMemberNo"
    ''' column, and False when neither is available.
    ''' </summary>
    <VSEditor("tblGroup", "UseMemberNo")>
    Public Property UseMemberNo As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseMemberNo
                Else
                    If Me.LKGroupViewModel IsNot Nothing Then
                        Return Me.LKGroupViewModel.GetValue(Of Boolean)("UseMemberNo")
                    Else
                        Return False
                    End If
                End If
            End If
        End Get
        Set(value As Boolean)
            ' The previous flag is captured before the change so PropertyModified can report it;
            ' requires a loaded ItemModel.
            Dim blnOldValue As Boolean = ItemModel.UseMemberNo
            If ChangePropertyValue(ItemModel.UseMemberNo, value, "UseMemberNo") Then RaisePropertyChanged("UseMemberNo")
            Me.PropertyModified("UseMemberNo", blnOldValue, True)
        End Set
    End Property

    Public ReadOnly Property UseMemberNo_Label As String
        Get
            Dim strLabel As String = ""
            ' A user caption wins; otherwise the text keyed "UseMemberNo" is used, with "Use
            ' Member No" as the default.
            If Not UserGetLabelDsc("UseMemberNo", strLabel) Then strLabel = EnsembleViewModel.GetTextString("UseMemberNo", "Use Member No")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property UseMemberNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseMemberNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseMemberNo_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("UseMemberNo")
            ' An empty or Nothing user tooltip gives "Enter UseMemberNo".
            If strToolTip = "" Then strToolTip = "Enter UseMemberNo"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Short form of the record's name. Design mode shows "AB"; otherwise a user-supplied
    ''' abbreviation from GetAbbrv is preferred.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            Else
                Dim strAbbrv As String = GetAbbrv()
                If strAbbrv = "" Then
                    ' With no user abbreviation, a bound lookup row supplies its own; otherwise
                    ' the abbreviation is built from DisplayName.
                    If LKViewModel Is Nothing Then
                        strAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        strAbbrv = LKViewModel.AbbrvDsc
                    End If
                End If
                Return strAbbrv
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolves the record's caption in order: a user-supplied name from GetDisplayName, then the
    ''' lookup row's name if one is bound, then GroupDsc.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Dim strDisplayName As String = GetDisplayName()
            If strDisplayName = "" Then
                If LKViewModel Is Nothing Then
                    ' A missing GroupDsc is mapped to "" so the checks below compare strings only.
                    strDisplayName = CoreFunctions.IIf(GroupDsc Is Nothing, "", GroupDsc)
                    ' A newly added record that has no description yet is captioned "Adding New
                    ' Record" instead of appearing blank.
                    If strDisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then strDisplayName = "Adding New Record"
                Else
                    strDisplayName = LKViewModel.DisplayName
                End If
            End If
            Return strDisplayName
        End Get
    End Property

    ''' <summary>
    ''' The GroupSubject child currently selected in the UI, stored in a backing field and not in
    ''' the model.
    ''' </summary>
    Public Property CurrentGroupSubjectViewModel As GroupSubjectViewModel
        Get
            Return m_CurrentGroupSubjectViewModel
        End Get
        Set(value As GroupSubjectViewModel)
            ' An empty property name is passed to ChangePropertyValue, and the notification is
            ' raised explicitly when it reports a change.
            If ChangePropertyValue(m_CurrentGroupSubjectViewModel, value, "") Then RaisePropertyChanged("CurrentGroupSubjectViewModel")
        End Set
    End Property

    ''' <summary>
    ''' A positive user width wins; zero or a negative value gives the default of 800.
    ''' UserGetFormWidth is called a second time to return the value.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    ''' <summary>
    ''' A positive user height wins; zero or a negative value gives the default of 1040.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 1040
            End If
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKGroupViewModel)

    ''' <summary>
    ''' Typed view of LKViewModel: Nothing stays Nothing, and an LKViewModel of another type makes
    ''' CType throw an InvalidCastException.
    ''' </summary>
    Public ReadOnly Property LKGroupViewModel As LKGroupViewModel
        Get
            Return CType(LKViewModel, LKGroupViewModel)
        End Get
    End Property

    Public Sub New()
        MyBase.New()

        ' Media starts unchanged for a new instance.
        _MediaHasChanged = False

    End Sub
    ''' <summary>
    ''' Builds a card that knows its parent record card and the container it is rendered in.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel, ParentContainerViewModel As Core.ViewModels.IContainerViewModel, Optional ViewModel As Core.ViewModels.ICommonViewModel = Nothing)
        MyBase.New()

        _MediaHasChanged = False

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Without an explicit view model, the parent record card also serves as ParentViewModel.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If

    End Sub


    ''' <summary>
    ''' Set by DefineDependantViewModels; the other members that use it rely on that having run.
    ''' </summary>
    Public Property GroupSubjectViewModelCollection As GroupSubjectViewModelCollection

    Public Overrides Sub DefineDependantViewModels()
        '**************************************************************************************************************************
        '   Class Dependant -   An instance of the dependant table is defined here. It is given a parent record card and its parent container
        '                       control so that it knows where in the tab control system it is to be rendered.
        '**************************************************************************************************************************
        Me.GroupSubjectViewModelCollection = New GroupSubjectViewModelCollection(Me, ParentContainerViewModel, Me, True)
        ' Changes to the child list are routed to LinkedTable_CollectionChanged, so adding or
        ' removing a GroupSubject is seen by this card.
        AddHandler GroupSubjectViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged

    End Sub


    ''' <summary>
    ''' Returns False if either required lookup is empty. Both checks always run, so both errors can
    ''' appear. For example, with centres present and no service types, CentreID gets the first
    ''' centre, one error is shown, and False is returned.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        '**************************************************************************************************************************
        '   Description - Initialises properties of the model with the values from the lookup tables.
        '**************************************************************************************************************************

        Dim blnResult As Boolean = True

        ' Child rows from a previous record are cleared before defaults are applied to the new
        ' one.
        GroupSubjectViewModelCollection.ClearCollection()

        ' The first centre in the lookup becomes the default CentreID.
        If CentreLK.Count > 0 Then
            CentreID = CentreLK.First.ID
        Else
            BaseViewModel.DisplayErrorMessage("Add New Group", "Cannot create Group As no entries In tblCentre list")
            blnResult = False
        End If

        ' The first service type in the lookup becomes the default ServiceType.
        If ServiceTypeLK.Count > 0 Then
            ServiceType = ServiceTypeLK.First.ID
        Else
            BaseViewModel.DisplayErrorMessage("Add New Group", "Cannot create Group As no entries In tblServiceType list")
            blnResult = False
        End If

        Return blnResult

    End Function

    Protected Overrides Sub ClearDependencyLists()
        '**************************************************************************************************************************
        '   Description - Clears all child collections.
        '**************************************************************************************************************************

        GroupSubjectViewModelCollection.ClearCollection()

    End Sub

    ''' <summary>
    ''' Fills the child collection from the model's GroupSubjectModels. Unlike the other members, it
    ''' skips the load when the collection has not been defined.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        '**************************************************************************************************************************
        '   Description - This is where collections of any dependant models (including linkedTables) are populated with data.
        '**************************************************************************************************************************

        If GroupSubjectViewModelCollection IsNot Nothing Then
            '  Load the GroupSubject dependant table
            GroupSubjectViewModelCollection.LoadDependantList(ItemModel.GroupSubjectModels)
        End If

    End Sub


    ''' <summary>
    ''' Creates the child model through ItemModel and wraps it in a view model added to the
    ''' collection, so the model and the UI list stay in step.
    ''' </summary>
    Public Function AddGroupSubject() As GroupSubjectViewModel
        Dim mdlGroupSubject As Models.GroupSubjectModel = ItemModel.AddGroupSubject
        Dim vmGroupSubject As GroupSubjectViewModel = GroupSubjectViewModelCollection.Add(mdlGroupSubject)

        ' Marks the card dirty, because a new child row is an unsaved change even if no field of
        ' this record changed.
        Modified = True

        Return vmGroupSubject
    End Function

    ''' <summary>
    ''' The base class hands the record identifier over here, and it is stored in GroupID.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As System.Guid)
        '**************************************************************************************************************************
        '   Description - Sets the unique identifier of the record.
        '**************************************************************************************************************************

        GroupID = ID
    End Sub

    Public Property GroupLK As List(Of LKGroupViewModel)

    Public Property GenreLK As List(Of LKGenreViewModel)

    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)

End Class
