' Exposes the fields of an event record to data binding, and each field gets a value property plus
' companion label, visibility and tooltip properties, and currency fields also get a
' formatted-text property. Value getters read from the loaded ItemModel when there is one and
' otherwise fall back to LKEventViewModel.GetValue, while design mode short-circuits both with
' fixed placeholder values. Value setters write through ChangePropertyValue, raise change
' notifications only when it reports a change, and then always log the edit with PropertyModified
' against the value captured before the write. The two long text fields are loaded lazily through
' ReadMinimumRequirements and ReadInstructions, and the two nullable lookup keys are driven by
' checkbox-style _IsChecked properties that pick the first available lookup entry.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class EventViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.EventModel)

#Region "View Control Properties"

    ''' <summary>
    ''' Caption for the Audience field, resolved in two steps: a user-defined label wins when
    ''' UserGetLabelDsc returns True, otherwise the ensemble text store is asked for key "Audience"
    ''' with "Audience" as the default text.
    ''' </summary>
    Public ReadOnly Property Audience_Label As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc fills result ByRef and its Boolean return decides whether the
            ' fallback runs, so result is only overwritten when no user label exists.
            If Not UserGetLabelDsc("Audience", result) Then
                result = EnsembleViewModel.GetTextString("Audience", "Audience")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the Audience field is shown: user-defined visibility settings override
    ''' everything, and only UseDefault applies the built-in rule.
    ''' </summary>
    Public ReadOnly Property Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audience")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedVisible
                    Return True
                ' Under UseDefault, Normal view mode hides an empty field to keep read-only cards
                ' compact, while any other view mode shows it so it can be filled in.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' VB string equality treats Nothing as equal to "", so a missing Audience
                        ' hides the field exactly like an empty one.
                        If Me.Audience = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any visibility result other than the three handled values hides the field.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Tooltip text: a non-empty user-defined tooltip is used as is, and an empty string from
    ''' UserDefinedToolTip means none is defined.
    ''' </summary>
    Public ReadOnly Property Audience_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Audience")
            If result = "" Then
                ' The fallback uses the raw property name rather than the spaced label text, so
                ' the result is "Enter Audience".
                result = "Enter " & "Audience"
            End If
            Return result
        End Get
    End Property
#End Region

#Region "Direct association to underlying Model"


    ''' <summary>
    ''' Nullable key of the event's activity section, where a null value means no section is
    ''' assigned; the attribute ties it to column ActivitySection of tblEvent.
    ''' </summary>
    <Core.VSEditor("tblEvent", "ActivitySection")>
    Public Property ActivitySection As Guid?
        Get
            ' Design mode returns a fixed placeholder so designers can render the card without any
            ' model or lookup data.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With no ItemModel loaded, the value comes from LKEventViewModel instead, and
                ' with neither source present the result is null.
                If ItemModel Is Nothing Then

                    If LKEventViewModel Is Nothing Then
                        Return Nothing
                    Else
                        Return LKEventViewModel.GetValue(Of Guid?)("ActivitySection")
                    End If
                Else
                    ' The HasValue test only makes the null case explicit; both branches return
                    ' what ItemModel.ActivitySection holds.
                    If ItemModel.ActivitySection.HasValue = True Then
                        Return ItemModel.ActivitySection
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            ' The setter reads and writes ItemModel directly, so it expects a loaded ItemModel,
            ' unlike the getter, which tolerates its absence.
            Dim initial As Guid? = ItemModel.ActivitySection
            ' The field is passed into ChangePropertyValue, which performs the assignment; the
            ' notification is raised only when it returns True.
            If ChangePropertyValue(Of Guid?)(ItemModel.ActivitySection, value, "ActivitySection") Then
                RaisePropertyChanged("ActivitySection")
            End If
            ' PropertyModified runs even when nothing changed, always receiving the value captured
            ' before the write as the initial value.
            PropertyModified(Of Guid?)("ActivitySection", initial, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption for ActivitySection; the default text "Activity Section" is used only when no
    ''' user-defined label exists.
    ''' </summary>
    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivitySection", result) Then
                result = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Checkbox view of whether an activity section is assigned; the getter is simply
    ''' ActivitySection.HasValue, so the box state always follows the key itself.
    ''' </summary>
    Public Property ActivitySection_IsChecked As Boolean
        Get
            Return ActivitySection.HasValue

        End Get

        Set(value As Boolean)
            ' Captured before any change so PropertyModified can log the earlier checked state.
            Dim initial As Boolean = ActivitySection.HasValue()
            ' Unchecking clears the key through the ActivitySection setter, which also raises its
            ' own change notification.
            If value = False Then
                ' Remove FK value from underlying Model property
                ActivitySection = Nothing
            Else
                ' Checking with an empty lookup list cannot assign a section, so the user is told
                ' to define one and the key stays null.
                If AvailableActivitySectionLK.Count = 0 Then
                    ' In that case the IsChecked notification below still fires, so a bound
                    ' checkbox re-reads the getter and falls back to unchecked.
                    BaseViewModel.DisplayMessage("Select " & ActivitySection_Label,
                                             "No 'Activity Sections' found. Please close this form and " &
                                             "define at least one 'Activity Section' in order to select this option")
                Else
                    ' Set Many to One Lookup view model to first item in collection
                    ActivitySection_ActivitySectionLK = AvailableActivitySectionLK(0)
                    ' Checking selects AvailableActivitySectionLK(0) as the default choice, and
                    ' the notification lets bound lookup controls show that entry.
                    RaisePropertyChanged("ActivitySection_ActivitySectionLK")
                End If

            End If

            ' Raise Property Change events
            RaisePropertyChanged("ActivitySection_IsChecked")
            ' ActivitySection_Visible depends on HasValue in Normal view mode, so it must be
            ' re-evaluated whenever the checked state may have changed.
            RaisePropertyChanged("ActivitySection_Visible")
            ' Log Modified Property
            PropertyModified(Of Boolean)("ActivitySection_IsChecked", initial, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for ActivitySection follows the same override-then-default rule as the other
    ''' fields, with "empty" meaning the nullable key has no value.
    ''' </summary>
    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Equivalent to Not ActivitySection.HasValue, because Not binds more
                        ' loosely than =, so in Normal view mode a section-less event hides the
                        ' field.
                        If Not ActivitySection.HasValue = True Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Tooltip for ActivitySection, with "Enter ActivitySection" as the fallback when no user
    ''' tooltip is defined.
    ''' </summary>
    Public ReadOnly Property ActivitySection_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("ActivitySection")
            If result = "" Then
                result = "Enter " & "ActivitySection"
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Nullable key of the event's activity level, mirroring ActivitySection in read, write and
    ''' logging behaviour but bound to column ActivityLevel of tblEvent.
    ''' </summary>
    <Core.VSEditor("tblEvent", "ActivityLevel")>
    Public Property ActivityLevel As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then

                    If LKEventViewModel Is Nothing Then
                        Return Nothing
                    Else
                        ' Without an ItemModel the level is read from LKEventViewModel as a
                        ' nullable Guid, so a missing value arrives as null rather than as an
                        ' empty Guid.
                        Return LKEventViewModel.GetValue(Of Guid?)("ActivityLevel")
                    End If
                Else
                    If ItemModel.ActivityLevel.HasValue = True Then
                        Return ItemModel.ActivityLevel
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Same write path as ActivitySection: the setter needs a loaded ItemModel, notifies
            ' only on a real change and always logs.
            Dim initial As Guid? = ItemModel.ActivityLevel
            If ChangePropertyValue(Of Guid?)(ItemModel.ActivityLevel, value, "ActivityLevel") Then
                RaisePropertyChanged("ActivityLevel")
            End If
            PropertyModified(Of Guid?)("ActivityLevel", initial, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption for ActivityLevel, defaulting to "Activity Level" when no user label is set.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityLevel", result) Then
                result = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Checkbox view of whether an activity level is assigned, with the same check and uncheck flow
    ''' as ActivitySection_IsChecked.
    ''' </summary>
    Public Property ActivityLevel_IsChecked As Boolean
        Get
            Return ActivityLevel.HasValue

        End Get

        Set(value As Boolean)
            Dim initial As Boolean = ActivityLevel.HasValue()
            If value = False Then
                ' Remove FK value from underlying Model property
                ActivityLevel = Nothing
            Else
                ' An empty level lookup list leaves the key null and shows a message; otherwise
                ' the first entry of AvailableActivityLevelLK is chosen.
                If AvailableActivityLevelLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & ActivityLevel_Label,
                                             "No 'Activity Levels' found. Please close this form and " &
                                             "define at least one 'Activity Level' in order to select this option")
                Else
                    ' Set Many to One Lookup view model to first item in collection
                    ActivityLevel_ActivityLevelLK = AvailableActivityLevelLK(0)
                    RaisePropertyChanged("ActivityLevel_ActivityLevelLK")
                End If

            End If

            ' Raise Property Change events
            RaisePropertyChanged("ActivityLevel_IsChecked")
            ' Re-evaluates ActivityLevel_Visible, which depends on whether a level is assigned.
            RaisePropertyChanged("ActivityLevel_Visible")
            ' Log Modified Property
            PropertyModified(Of Boolean)("ActivityLevel_IsChecked", initial, True)
        End Set
    End Property

    ''' <summary>
    ''' In Normal view mode under UseDefault, an unassigned activity level hides the field; other
    ''' view modes always show it.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Not ActivityLevel.HasValue = True Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Tooltip for ActivityLevel, falling back to "Enter ActivityLevel".
    ''' </summary>
    Public ReadOnly Property ActivityLevel_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("ActivityLevel")
            If result = "" Then
                result = "Enter " & "ActivityLevel"
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Event code text, with the attribute giving column EventCode of tblEvent and MaxLength 30 for
    ''' the editor.
    ''' </summary>
    <Core.VSEditor("tblEvent", "EventCode", MaxLength:=30)>
    Public Property EventCode As String
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode shows the literal "(EventCode Value)" so bound controls display
                ' readable sample text.
                Return "(EventCode Value)"
            Else
                If ItemModel Is Nothing Then

                    If LKEventViewModel Is Nothing Then
                        Return Nothing
                    Else
                        Return LKEventViewModel.GetValue(Of String)("EventCode")
                    End If
                Else
                    ' Unlike the long text fields, the event code is returned straight from the
                    ' model with no lazy read.
                    Return ItemModel.EventCode
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored entirely: no write, no notification and no
            ' PropertyModified log; assigning "" is still a normal write.
            If value IsNot Nothing Then
                Dim initial As String = ItemModel.EventCode
                If ChangePropertyValue(Of String)(ItemModel.EventCode, value, "EventCode") Then
                    RaisePropertyChanged("EventCode")
                End If

                ' Logged inside the null check, so only non-null assignments are recorded, whether
                ' or not the value actually changed.
                PropertyModified(Of String)("EventCode", initial, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for EventCode, defaulting to "Event Code".
    ''' </summary>
    Public ReadOnly Property EventCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventCode", result) Then
                result = EnsembleViewModel.GetTextString("EventCode", "Event Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default visibility for EventCode hides it in Normal view mode when the code is empty or
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property EventCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.EventCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Tooltip for EventCode, falling back to "Enter EventCode".
    ''' </summary>
    Public ReadOnly Property EventCode_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("EventCode")
            If result = "" Then
                result = "Enter " & "EventCode"
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Long requirements text, limited by the attribute to 10000 characters, and loaded on demand
    ''' rather than with the rest of the record.
    ''' </summary>
    <Core.VSEditor("tblEvent", "MinimumRequirements", MaxLength:=10000)>
    Public Property MinimumRequirements As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(MinimumRequirements Value)"
            Else
                If ItemModel Is Nothing Then

                    If LKEventViewModel Is Nothing Then
                        Return Nothing
                    Else
                        Return LKEventViewModel.GetValue(Of String)("MinimumRequirements")
                    End If
                Else
                    ' Reading is skipped for a newly Added record, since it has nothing stored
                    ' yet, and when MinimumRequirements_Read or MinimumRequirements_Reading is
                    ' set; VB Or evaluates all three operands.
                    If Not (ItemModel.ObjectState = Tortenix.Xperios.Core.DataEnums.ObjectStateEnum.Added Or ItemModel.MinimumRequirements_Read Or ItemModel.MinimumRequirements_Reading) Then
                        ' ReadMinimumRequirements is called before the model field is returned, so
                        ' the first access to this property in a session can trigger a load.
                        ReadMinimumRequirements()
                    End If
                    ' Returned after any read above, so the caller gets the freshly loaded text on
                    ' that first access.
                    Return ItemModel.MinimumRequirements
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored just as for EventCode, so the long text cannot be cleared to
            ' Nothing through this setter, only to "".
            If value IsNot Nothing Then
                Dim initial As String = ItemModel.MinimumRequirements
                If ChangePropertyValue(Of String)(ItemModel.MinimumRequirements, value, "MinimumRequirements") Then
                    RaisePropertyChanged("MinimumRequirements")
                End If
                ' MinimumRequirements_Modified is set on every non-null assignment, even when
                ' ChangePropertyValue found no change, marking the text as touched.
                ItemModel.MinimumRequirements_Modified = True
                PropertyModified(Of String)("MinimumRequirements", initial, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for MinimumRequirements, defaulting to "Minimum Requirements".
    ''' </summary>
    Public ReadOnly Property MinimumRequirements_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("MinimumRequirements", result) Then
                result = EnsembleViewModel.GetTextString("MinimumRequirements", "Minimum Requirements")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for MinimumRequirements; checking emptiness in Normal view mode goes through the
    ''' value getter and can therefore trigger ReadMinimumRequirements.
    ''' </summary>
    Public ReadOnly Property MinimumRequirements_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MinimumRequirements")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' An unread text is loaded first, so the field is hidden only when the
                        ' stored text really is empty.
                        If Me.MinimumRequirements = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Tooltip for MinimumRequirements, falling back to "Enter MinimumRequirements".
    ''' </summary>
    Public ReadOnly Property MinimumRequirements_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("MinimumRequirements")
            If result = "" Then
                result = "Enter " & "MinimumRequirements"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Long instructions text, limited to 10000 characters by the attribute and lazily loaded
    ''' exactly like MinimumRequirements.
    ''' </summary>
    <Core.VSEditor("tblEvent", "Instructions", MaxLength:=10000)>
    Public Property Instructions As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Instructions Value)"
            Else
                If ItemModel Is Nothing Then

                    If LKEventViewModel Is Nothing Then
                        Return Nothing
                    Else
                        Return LKEventViewModel.GetValue(Of String)("Instructions")
                    End If
                Else
                    ' Skips ReadInstructions for Added records and when Instructions_Read or
                    ' Instructions_Reading is set; otherwise the text is loaded before it is
                    ' returned.
                    If Not (ItemModel.ObjectState = Tortenix.Xperios.Core.DataEnums.ObjectStateEnum.Added Or ItemModel.Instructions_Read Or ItemModel.Instructions_Reading) Then
                        ReadInstructions()
                    End If
                    Return ItemModel.Instructions
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; only non-null values are written, flagged and logged.
            If value IsNot Nothing Then
                Dim initial As String = ItemModel.Instructions
                If ChangePropertyValue(Of String)(ItemModel.Instructions, value, "Instructions") Then
                    RaisePropertyChanged("Instructions")
                End If
                ' Instructions_Modified is raised on every non-null assignment, independent of
                ' whether the value differed.
                ItemModel.Instructions_Modified = True
                PropertyModified(Of String)("Instructions", initial, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for Instructions; the key and the default text are both "Instructions".
    ''' </summary>
    Public ReadOnly Property Instructions_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Instructions", result) Then
                result = EnsembleViewModel.GetTextString("Instructions", "Instructions")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In Normal view mode, empty instructions hide the field, and the emptiness test can cause
    ''' ReadInstructions to run through the getter.
    ''' </summary>
    Public ReadOnly Property Instructions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Instructions")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.Instructions = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Tooltip for Instructions, falling back to "Enter Instructions".
    ''' </summary>
    Public ReadOnly Property Instructions_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("Instructions")
            If result = "" Then
                result = "Enter " & "Instructions"
            End If
            Return result
        End Get
    End Property



    ''' <summary>
    ''' Lower age bound stored as a Byte, so values are limited to 0 to 255 by the type itself.
    ''' </summary>
    <Core.VSEditor("tblEvent", "AgeFrom")>
    Public Property AgeFrom As Byte
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode shows 1 as a sample age.
                Return 1
            Else
                If ItemModel Is Nothing Then

                    If LKEventViewModel Is Nothing Then
                        ' Nothing converts to the Byte default, so with no model and no lookup
                        ' source the getter yields 0.
                        Return Nothing
                    Else
                        Return LKEventViewModel.GetValue(Of Byte)("AgeFrom")
                    End If
                Else
                    Return ItemModel.AgeFrom
                End If
            End If
        End Get
        Set(ByVal value As Byte)
            ' Writes through the loaded ItemModel, logging the previous age even when the value
            ' did not change.
            Dim initial As Byte = ItemModel.AgeFrom
            If ChangePropertyValue(Of Byte)(ItemModel.AgeFrom, value, "AgeFrom") Then
                RaisePropertyChanged("AgeFrom")
            End If
            PropertyModified(Of Byte)("AgeFrom", initial, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption for AgeFrom, defaulting to "Age From".
    ''' </summary>
    Public ReadOnly Property AgeFrom_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AgeFrom", result) Then
                result = EnsembleViewModel.GetTextString("AgeFrom", "Age From")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text and cost fields, the age bound has no emptiness rule, so under UseDefault it
    ''' is shown in every view mode, including when it is 0.
    ''' </summary>
    Public ReadOnly Property AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeFrom")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Both branches return True, so ViewMode has no effect on this field.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Tooltip for AgeFrom, falling back to "Enter AgeFrom".
    ''' </summary>
    Public ReadOnly Property AgeFrom_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("AgeFrom")
            If result = "" Then
                result = "Enter " & "AgeFrom"
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Upper age bound, also a Byte limited to 0 to 255; nothing here compares it with AgeFrom.
    ''' </summary>
    <Core.VSEditor("tblEvent", "AgeTo")>
    Public Property AgeTo As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel Is Nothing Then

                    If LKEventViewModel Is Nothing Then
                        ' With neither data source present, Nothing becomes 0 for the Byte return
                        ' type.
                        Return Nothing
                    Else
                        Return LKEventViewModel.GetValue(Of Byte)("AgeTo")
                    End If
                Else
                    Return ItemModel.AgeTo
                End If
            End If
        End Get
        Set(ByVal value As Byte)
            ' Same write-and-log sequence as AgeFrom, and it needs a loaded ItemModel.
            Dim initial As Byte = ItemModel.AgeTo
            If ChangePropertyValue(Of Byte)(ItemModel.AgeTo, value, "AgeTo") Then
                RaisePropertyChanged("AgeTo")
            End If
            PropertyModified(Of Byte)("AgeTo", initial, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption for AgeTo, defaulting to "Age To".
    ''' </summary>
    Public ReadOnly Property AgeTo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AgeTo", result) Then
                result = EnsembleViewModel.GetTextString("AgeTo", "Age To")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Under UseDefault, AgeTo is always shown, whatever the view mode or value.
    ''' </summary>
    Public ReadOnly Property AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeTo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Tooltip for AgeTo, falling back to "Enter AgeTo".
    ''' </summary>
    Public ReadOnly Property AgeTo_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("AgeTo")
            If result = "" Then
                result = "Enter " & "AgeTo"
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Service type key as a non-nullable Guid, so unlike the activity keys it has no unassigned
    ''' null state and no _IsChecked companion.
    ''' </summary>
    <Core.VSEditor("tblEvent", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then

                    If LKEventViewModel Is Nothing Then
                        ' For a non-nullable Guid, Nothing converts to Guid.Empty, so a missing
                        ' source yields that value rather than null.
                        Return Nothing
                    Else
                        Return LKEventViewModel.GetValue(Of Guid)("ServiceType")
                    End If
                Else
                    Return ItemModel.ServiceType
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' Write path as for the other keys: capture the old value, change it through
            ' ChangePropertyValue, notify on change, then always log.
            Dim initial As Guid = ItemModel.ServiceType
            If ChangePropertyValue(Of Guid)(ItemModel.ServiceType, value, "ServiceType") Then
                RaisePropertyChanged("ServiceType")
            End If
            PropertyModified(Of Guid)("ServiceType", initial, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption for ServiceType, defaulting to "Service Type".
    ''' </summary>
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType", result) Then
                result = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Under UseDefault, ServiceType is always shown; no emptiness test is applied to the key.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Tooltip for ServiceType, falling back to "Enter ServiceType".
    ''' </summary>
    Public ReadOnly Property ServiceType_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("ServiceType")
            If result = "" Then
                result = "Enter " & "ServiceType"
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Display text for Cost: a user-defined formatted value takes priority, otherwise the amount
    ''' is formatted as currency.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Cost", result) Then
                ' The {0:c} currency format follows the current culture, so under en-US a Cost of
                ' 12.5 reads "$12.50".
                result = String.Format("{0:c}", Me.Cost)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Event cost as a Decimal, bound to column Cost of tblEvent.
    ''' </summary>
    <Core.VSEditor("tblEvent", "Cost")>
    Public Property Cost As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel Is Nothing Then

                    If LKEventViewModel Is Nothing Then
                        ' With no data source, Nothing becomes 0 for the Decimal return type,
                        ' which the visibility rule then treats as an empty cost.
                        Return Nothing
                    Else
                        Return LKEventViewModel.GetValue(Of Decimal)("Cost")
                    End If
                Else
                    Return ItemModel.Cost
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            Dim initial As Decimal = ItemModel.Cost
            ' ChangePropertyValue assigns the model field and reports whether the value changed.
            If ChangePropertyValue(Of Decimal)(ItemModel.Cost, value, "Cost") Then
                RaisePropertyChanged("Cost")
                ' Cost_Formatted is derived from Cost, so its notification is raised alongside so
                ' bound currency text refreshes too.
                RaisePropertyChanged("Cost_Formatted")
            End If
            PropertyModified(Of Decimal)("Cost", initial, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption for Cost, defaulting to "Cost".
    ''' </summary>
    Public ReadOnly Property Cost_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Cost", result) Then
                result = EnsembleViewModel.GetTextString("Cost", "Cost")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Cost, where the default rule treats zero as empty.
    ''' </summary>
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A zero cost hides the field in Normal view mode, so free events show no
                        ' cost line; edit modes still show it.
                        If Me.Cost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Tooltip for Cost, falling back to "Enter Cost".
    ''' </summary>
    Public ReadOnly Property Cost_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("Cost")
            If result = "" Then
                result = "Enter " & "Cost"
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Display text for Deposit, using a user-defined format when UserGetFormattedValue supplies
    ''' one and culture currency format otherwise.
    ''' </summary>
    Public ReadOnly Property Deposit_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Deposit", result) Then
                result = String.Format("{0:c}", Me.Deposit)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Deposit amount as a Decimal, read and written in the same way as Cost; no relation to Cost
    ''' is enforced here.
    ''' </summary>
    <Core.VSEditor("tblEvent", "Deposit")>
    Public Property Deposit As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel Is Nothing Then

                    If LKEventViewModel Is Nothing Then
                        Return Nothing
                    Else
                        Return LKEventViewModel.GetValue(Of Decimal)("Deposit")
                    End If
                Else
                    Return ItemModel.Deposit
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            Dim initial As Decimal = ItemModel.Deposit
            If ChangePropertyValue(Of Decimal)(ItemModel.Deposit, value, "Deposit") Then
                RaisePropertyChanged("Deposit")
                ' Refreshes the derived Deposit_Formatted text whenever the deposit actually
                ' changes.
                RaisePropertyChanged("Deposit_Formatted")
            End If
            PropertyModified(Of Decimal)("Deposit", initial, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption for Deposit, defaulting to "Deposit".
    ''' </summary>
    Public ReadOnly Property Deposit_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Deposit", result) Then
                result = EnsembleViewModel.GetTextString("Deposit", "Deposit")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Deposit follows the override rules, then the zero-means-empty default.
    ''' </summary>
    Public ReadOnly Property Deposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Deposit")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A zero deposit hides the field in Normal view mode only.
                        If Me.Deposit = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Tooltip for Deposit, falling back to "Enter Deposit".
    ''' </summary>
    Public ReadOnly Property Deposit_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("Deposit")
            If result = "" Then
                result = "Enter " & "Deposit"
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Display text for LeadDelegateCost, again preferring a user-defined format over the {0:c}
    ''' currency form.
    ''' </summary>
    Public ReadOnly Property LeadDelegateCost_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("LeadDelegateCost", result) Then
                result = String.Format("{0:c}", Me.LeadDelegateCost)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Lead delegate cost as a Decimal, bound to column LeadDelegateCost of tblEvent; with no data
    ''' source it reads as 0.
    ''' </summary>
    <Core.VSEditor("tblEvent", "LeadDelegateCost")>
    Public Property LeadDelegateCost As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel Is Nothing Then

                    If LKEventViewModel Is Nothing Then
                        Return Nothing
                    Else
                        Return LKEventViewModel.GetValue(Of Decimal)("LeadDelegateCost")
                    End If
                Else
                    Return ItemModel.LeadDelegateCost
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            Dim initial As Decimal = ItemModel.LeadDelegateCost
            If ChangePropertyValue(Of Decimal)(ItemModel.LeadDelegateCost, value, "LeadDelegateCost") Then
                RaisePropertyChanged("LeadDelegateCost")
                ' Keeps the formatted text in step with the amount by notifying both names
                ' together.
                RaisePropertyChanged("LeadDelegateCost_Formatted")
            End If
            PropertyModified(Of Decimal)("LeadDelegateCost", initial, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption for LeadDelegateCost, defaulting to "Lead Delegate Cost".
    ''' </summary>
    Public ReadOnly Property LeadDelegateCost_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("LeadDelegateCost", result) Then
                result = EnsembleViewModel.GetTextString("LeadDelegateCost", "Lead Delegate Cost")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for LeadDelegateCost: user settings first, then under UseDefault hidden in Normal
    ''' view mode when the amount is zero.
    ''' </summary>
    Public ReadOnly Property LeadDelegateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeadDelegateCost")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserDefinedVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' The comparison is against Decimal zero, so any nonzero amount, including
                        ' a negative one, keeps the field visible.
                        If Me.LeadDelegateCost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


End Class
