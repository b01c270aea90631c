' Wraps one ProspectusItem_SelectByServiceTypeVenueModel as a row in a list of view models, giving
' a binding surface for each model field. Each field gets a pass-through property plus _Label,
' _Visible and _ToolTip companions, and the nullable Guid fields also get an _IsChecked property.
' Every setter follows the same path: it captures the old value, writes through
' ChangePropertyValue, raises change notifications only when that reports a change, then marks the
' model, the parent collection (when attached) and this row as modified and reports the change to
' PropertyModified. In design mode the getters return fixed constants and never touch ItemModel,
' so a designer can render the row without a model or parent. The constructor links the row to its
' collection, attaching it when asked, before the base initialisation runs.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.XperiosLanguage

''' <summary>
''' A list row view model whose state lives in ItemModelBase and ParentListCollection, both held by
''' ListItemBaseViewModel; the typed properties below only cast and forward to them.
''' </summary>
Public Class ProspectusItem_SelectByServiceTypeVenueViewModel
    Inherits ListItemBaseViewModel

#Region " View Model Properties "

    ''' <summary>
    ''' Casts the base ParentListCollection to this row's collection type; yields Nothing when no
    ''' collection was set, as happens for rows built in design mode, and throws if a collection of
    ''' another type was stored.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ProspectusItem_SelectByServiceTypeVenueViewModelCollection
        Get
            Return CType(ParentListCollection, ProspectusItem_SelectByServiceTypeVenueViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase; every field property reads and writes through this cast, so a
    ''' model of any other type in ItemModelBase makes each field getter throw rather than return
    ''' Nothing.
    ''' </summary>
    Public Overloads Property ItemModel() As ProspectusItem_SelectByServiceTypeVenueModel
        Get
            Return (CType(ItemModelBase, ProspectusItem_SelectByServiceTypeVenueModel))
        End Get
        Set(ByVal value As ProspectusItem_SelectByServiceTypeVenueModel)
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region " Model View Model Properties "

    ' Instance property supporting: ItemModel.Activity     
    <VSEditor("tblActivity", "Activity")>
    Public Property Activity() As Guid
        Get
            ' The design-mode branch returns a constant and never reads ItemModel, so a designer
            ' can render the row before any model has been assigned.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.Activity
                Else
                    ' With no model the Guid return type turns Nothing into the type's default
                    ' value, so callers cannot tell a missing model from a stored default Guid.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' Without a model the whole setter is skipped silently: no notification, no modified
            ' flags and no PropertyModified call.
            If (ItemModel IsNot Nothing) Then
                ' The old value is taken before ChangePropertyValue runs so PropertyModified can
                ' be handed the value that was in place before this write.
                Dim OldValue As Guid = ItemModel.Activity

                ' The Boolean result from ChangePropertyValue gates only the PropertyChanged
                ' notification; the bookkeeping below runs on every call while a model exists,
                ' even when the value is unchanged.
                If ChangePropertyValue(ItemModel.Activity, value, "Activity") = True Then
                    RaisePropertyChanged("Activity")
                End If
                ' The model is marked modified even if ChangePropertyValue reported no change, so
                ' writing the same value back still flags the row for saving.
                ItemModel.MarkAsModified()
                ' Only an attached row propagates the dirty state to its collection; a detached
                ' row still sets its own Modified flag below.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The field name passed here must match the property name exactly, because the
                ' same string is used for labels, visibility and tooltips of this field.
                PropertyModified("Activity", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup order is a user-defined label first, then the language table keyed by the field
    ''' name with the English text as its default.
    ''' </summary>
    ReadOnly Property Activity_Label() As String
        Get
            Dim sLabel As String = ""
            ' When UserGetLabelDsc reports True, sLabel is returned exactly as it stands after
            ' that call and the language table is not consulted.
            If UserGetLabelDsc("Activity", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("Activity", "Activity")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility comes from UserCodeCheckVisibility: Hidden gives False, Visible gives True,
    ''' UserLogic falls to the view-mode rules, and any other result gives False.
    ''' </summary>
    ReadOnly Property Activity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    ' For this field the UserLogic branch has only Case Else, so the view mode
                    ' never changes the answer and the field is shown in every mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                ' Any visibility result other than the three handled values hides the field, so a
                ' new enum member defaults to hidden until it is added here.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip comes from UserDefinedToolTip when that yields text, otherwise a fixed English
    ''' prompt built from the field name.
    ''' </summary>
    ReadOnly Property Activity_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("Activity")
            ' The VB "=" string comparison treats Nothing as equal to "", so a Nothing from
            ' UserDefinedToolTip also falls through to the default prompt.
            If ReturnValue = "" Then
                Return "Enter Activity"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.ActivityDsc     
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.ActivityDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored entirely for string fields, so a binding that pushes
            ' Nothing leaves the model unchanged and raises nothing; an empty string is accepted
            ' and written.
            If value IsNot Nothing Then
                If (ItemModel IsNot Nothing) Then
                    Dim OldValue As String = ItemModel.ActivityDsc

                    If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") = True Then
                        RaisePropertyChanged("ActivityDsc")
                        ' ActivityDsc_Visible depends on this value in View mode, so its
                        ' notification is raised alongside the value's own to let bound visibility
                        ' refresh.
                        RaisePropertyChanged("ActivityDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("ActivityDsc", OldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' This label falls back to the same English text as Activity_Label, so both columns show the
    ''' same caption unless the language table or user labels differ by key.
    ''' </summary>
    ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityDsc", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("ActivityDsc", "Activity")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property ActivityDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty or Nothing description hides the field, for
                            ' example ActivityDsc = "" gives False while "Swimming" gives True; in
                            ' any other view mode it stays visible.
                            If ActivityDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property ActivityDsc_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("ActivityDsc")
            If ReturnValue = "" Then
                Return "Enter ActivityDsc"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.ActivityGroup     
    <VSEditor("tblActivityGroup", "ActivityGroup")>
    Public Property ActivityGroup() As Guid?
        Get
            ' ActivityGroup is a nullable Guid, unlike Activity, so a model can carry no group at
            ' all and the IsChecked and View-mode rules below test for that.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (ItemModel IsNot Nothing) Then

                    ' Both branches return the model's own value or Nothing, so the getter reports
                    ' Nothing whenever the model has no group.
                    If (ItemModel.ActivityGroup IsNot Nothing) Then
                        Return ItemModel.ActivityGroup
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As Guid? = ItemModel.ActivityGroup

                ' Nothing is a valid value here, unlike the string setters, so assigning Nothing
                ' clears the group on the model and goes through the full modified bookkeeping.
                If ChangePropertyValue(ItemModel.ActivityGroup, value, "ActivityGroup") = True Then
                    RaisePropertyChanged("ActivityGroup")
                    ' ActivityGroup_Visible tests for Nothing in View mode, so it is re-announced
                    ' whenever the group value changes.
                    RaisePropertyChanged("ActivityGroup_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ActivityGroup", OldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property ActivityGroup_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityGroup", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("ActivityGroup", "Activity Group")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Checked state is derived, not stored: it is True exactly when ActivityGroup currently holds
    ''' a value.
    ''' </summary>
    Property ActivityGroup_IsChecked() As Boolean
        Get
            ' Reads through the ActivityGroup property, so in design mode this reports True
            ' because the design-mode getter returns a constant Guid.
            Return ActivityGroup IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' The previous checked state is captured before the assignment below, which goes
            ' through the ActivityGroup setter and therefore also marks the model, collection and
            ' row modified.
            Dim OldValue As Boolean = ActivityGroup IsNot Nothing

            If value = False Then
                ActivityGroup = Nothing
            Else
                ActivityGroup = Nothing
            End If
            ' These notifications and the PropertyModified call run on every assignment, unlike
            ' the value setters, which raise PropertyChanged only when ChangePropertyValue reports
            ' a change.
            RaisePropertyChanged("ActivityGroup_IsChecked")
            RaisePropertyChanged("ActivityGroup_Visible")
            PropertyModified("ActivityGroup_IsChecked", OldValue, True)
        End Set
    End Property
    ReadOnly Property ActivityGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a row with no group hides this field, for example
                            ' ActivityGroup = Nothing gives False; in edit-like modes it is shown
                            ' whether or not a group is set.
                            If ActivityGroup Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property ActivityGroup_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("ActivityGroup")
            If ReturnValue = "" Then
                Return "Enter ActivityGroup"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.ActivityGroupDsc     
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public Property ActivityGroupDsc() As String
        Get
            ' Design mode returns a literal placeholder text so the field renders with visible
            ' content in a designer.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityGroupDsc Value)"
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.ActivityGroupDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is discarded as for the other text fields; the attribute's MaxLength of 30
            ' is not checked by this setter, which writes any non-Nothing string.
            If value IsNot Nothing Then
                If (ItemModel IsNot Nothing) Then
                    Dim OldValue As String = ItemModel.ActivityGroupDsc

                    If ChangePropertyValue(ItemModel.ActivityGroupDsc, value, "ActivityGroupDsc") = True Then
                        RaisePropertyChanged("ActivityGroupDsc")
                        RaisePropertyChanged("ActivityGroupDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("ActivityGroupDsc", OldValue, True)
                End If
            End If
        End Set
    End Property
    ReadOnly Property ActivityGroupDsc_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityGroupDsc", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("ActivityGroupDsc", "Activity Group")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property ActivityGroupDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing and "" both hide the group description in View mode, because
                            ' VB string equality treats the two as equal.
                            If ActivityGroupDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property ActivityGroupDsc_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("ActivityGroupDsc")
            If ReturnValue = "" Then
                Return "Enter ActivityGroupDsc"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.ActivityRate1     
    <VSEditor("tblProspectusItem", "ActivityRate1")>
    Public Property ActivityRate1() As Guid?
        Get
            ' Same nullable Guid pattern as ActivityGroup, but the attribute ties this column to
            ' tblProspectusItem rather than a lookup table.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (ItemModel IsNot Nothing) Then

                    If (ItemModel.ActivityRate1 IsNot Nothing) Then
                        Return ItemModel.ActivityRate1
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As Guid? = ItemModel.ActivityRate1

                If ChangePropertyValue(ItemModel.ActivityRate1, value, "ActivityRate1") = True Then
                    RaisePropertyChanged("ActivityRate1")
                    RaisePropertyChanged("ActivityRate1_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ActivityRate1", OldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property ActivityRate1_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityRate1", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("ActivityRate1", "Activity Rate 1")
            End If
            Return sLabel
        End Get
    End Property
    Property ActivityRate1_IsChecked() As Boolean
        Get
            ' True when the item carries a rate value; the result follows ActivityRate1 directly
            ' and is never cached.
            Return ActivityRate1 IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' Captured before the assignment so PropertyModified receives the Boolean state that
            ' held before the ActivityRate1 setter runs.
            Dim OldValue As Boolean = ActivityRate1 IsNot Nothing

            If value = False Then
                ActivityRate1 = Nothing
            Else
                ActivityRate1 = Nothing
            End If
            RaisePropertyChanged("ActivityRate1_IsChecked")
            RaisePropertyChanged("ActivityRate1_Visible")
            PropertyModified("ActivityRate1_IsChecked", OldValue, True)
        End Set
    End Property
    ReadOnly Property ActivityRate1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A missing rate hides the field in View mode only; for example, with
                            ' ActivityRate1 = Nothing the result is False in View mode and True in
                            ' any other mode.
                            If ActivityRate1 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property ActivityRate1_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("ActivityRate1")
            If ReturnValue = "" Then
                Return "Enter ActivityRate1"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.ActivityRate1Dsc     
    <VSEditor("", "ActivityRate1Dsc", MaxLength:=500)>
    Public Property ActivityRate1Dsc() As String
        Get
            ' The attribute names no table for this column, only the field name and a MaxLength of
            ' 500.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRate1Dsc Value)"
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.ActivityRate1Dsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' As for every text field here, Nothing is ignored rather than written, so clearing
            ' this description through a binding needs an empty string.
            If value IsNot Nothing Then
                If (ItemModel IsNot Nothing) Then
                    Dim OldValue As String = ItemModel.ActivityRate1Dsc

                    If ChangePropertyValue(ItemModel.ActivityRate1Dsc, value, "ActivityRate1Dsc") = True Then
                        RaisePropertyChanged("ActivityRate1Dsc")
                        RaisePropertyChanged("ActivityRate1Dsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("ActivityRate1Dsc", OldValue, True)
                End If
            End If
        End Set
    End Property
    ReadOnly Property ActivityRate1Dsc_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityRate1Dsc", sLabel) = False Then 'Try Get Label From View Model)
                ' The English default passed to the language lookup is used only when no user
                ' label exists and the language table has no entry for this key.
                sLabel = GetLanguageString("ActivityRate1Dsc", "Activity Rate ")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property ActivityRate1Dsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when the rate description is empty or Nothing;
                            ' any non-empty text keeps it visible.
                            If ActivityRate1Dsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property ActivityRate1Dsc_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("ActivityRate1Dsc")
            If ReturnValue = "" Then
                Return "Enter ActivityRate1Dsc"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.ActivityRateChargeBasis     
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public Property ActivityRateChargeBasis() As String
        Get
            ' The attribute gives MaxLength 1, so the column holds a single-character code; the
            ' setter itself does not check that length.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateChargeBasis Value)"
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.ActivityRateChargeBasis
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Only non-Nothing values reach the model; a one-character code such as "H" or an
            ' empty string is written as given.
            If value IsNot Nothing Then
                If (ItemModel IsNot Nothing) Then
                    Dim OldValue As String = ItemModel.ActivityRateChargeBasis

                    If ChangePropertyValue(ItemModel.ActivityRateChargeBasis, value, "ActivityRateChargeBasis") = True Then
                        RaisePropertyChanged("ActivityRateChargeBasis")
                        RaisePropertyChanged("ActivityRateChargeBasis_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("ActivityRateChargeBasis", OldValue, True)
                End If
            End If
        End Set
    End Property
    ReadOnly Property ActivityRateChargeBasis_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityRateChargeBasis", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property ActivityRateChargeBasis_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty charge basis hides the field in View mode, so a row whose
                            ' code is "" shows no charge basis column while one with a code does.
                            If ActivityRateChargeBasis = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property ActivityRateChargeBasis_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("ActivityRateChargeBasis")
            If ReturnValue = "" Then
                Return "Enter ActivityRateChargeBasis"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.AgeFrom     
    <VSEditor("tblProspectusItem", "AgeFrom")>
    Public Property AgeFrom() As Byte
        Get
            ' Design mode returns 1 for this Byte field so a designer shows a plausible number
            ' without a model.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.AgeFrom
                Else
                    ' With no model the Byte return type turns Nothing into 0, the same value as a
                    ' stored age of 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Byte)
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As Byte = ItemModel.AgeFrom

                ' The Byte type limits values to 0 through 255; wider numbers must be converted by
                ' the caller before reaching this setter.
                If ChangePropertyValue(ItemModel.AgeFrom, value, "AgeFrom") = True Then
                    RaisePropertyChanged("AgeFrom")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("AgeFrom", OldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property AgeFrom_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("AgeFrom", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("AgeFrom", "Age From")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property AgeFrom_Visible() As Boolean
        Get
            ' Age fields are never hidden by view mode under UserLogic, so a value of 0 still
            ' shows in View mode, unlike the text fields.
            Select Case UserCodeCheckVisibility("AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property AgeFrom_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("AgeFrom")
            If ReturnValue = "" Then
                Return "Enter AgeFrom"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.AgeTo     
    <VSEditor("tblProspectusItem", "AgeTo")>
    Public Property AgeTo() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If (ItemModel IsNot Nothing) Then
                    ' Returns the stored upper age; nothing here checks it against AgeFrom, so the
                    ' pair can hold any two Byte values.
                    Return ItemModel.AgeTo
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Byte)
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As Byte = ItemModel.AgeTo

                ' Only this property's own notification is raised on change; there is no
                ' AgeTo_Visible notification because its visibility does not depend on the value.
                If ChangePropertyValue(ItemModel.AgeTo, value, "AgeTo") = True Then
                    RaisePropertyChanged("AgeTo")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("AgeTo", OldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property AgeTo_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("AgeTo", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("AgeTo", "Age To")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property AgeTo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    ' Case Else alone under UserLogic means every view mode shows the field.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property AgeTo_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("AgeTo")
            If ReturnValue = "" Then
                Return "Enter AgeTo"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.DescriptionDetail     
    <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=4000)>
    Public Property DescriptionDetail() As String
        Get
            ' Design mode returns a labelled placeholder so long-text editors have content to lay
            ' out.
            If Bootstrapper.IsDesignMode Then
                Return "(DescriptionDetail Value)"
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.DescriptionDetail
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; the attribute declares MaxLength 4000 and ties the column to
            ' tblProspectusItemLanguage, but no length or language check happens in this setter.
            If value IsNot Nothing Then
                If (ItemModel IsNot Nothing) Then
                    Dim OldValue As String = ItemModel.DescriptionDetail

                    If ChangePropertyValue(ItemModel.DescriptionDetail, value, "DescriptionDetail") = True Then
                        RaisePropertyChanged("DescriptionDetail")
                        RaisePropertyChanged("DescriptionDetail_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("DescriptionDetail", OldValue, True)
                End If
            End If
        End Set
    End Property
    ReadOnly Property DescriptionDetail_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("DescriptionDetail", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("DescriptionDetail", "Description Detail")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property DescriptionDetail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DescriptionDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty detail text hides the field in View mode; in any other mode
                            ' it stays visible so the user can fill it in.
                            If DescriptionDetail = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property DescriptionDetail_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("DescriptionDetail")
            If ReturnValue = "" Then
                Return "Enter DescriptionDetail"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.FirstName     
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName() As String
        Get
            ' Reads the contact first name carried on the row model; the attribute ties it to
            ' tblContact with MaxLength 30.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.FirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing first name is dropped without touching the model, while "" is written and
            ' then hides the field in View mode.
            If value IsNot Nothing Then
                If (ItemModel IsNot Nothing) Then
                    Dim OldValue As String = ItemModel.FirstName

                    If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") = True Then
                        RaisePropertyChanged("FirstName")
                        RaisePropertyChanged("FirstName_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("FirstName", OldValue, True)
                End If
            End If
        End Set
    End Property
    ReadOnly Property FirstName_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("FirstName", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("FirstName", "First Name")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' With FirstName = "" or Nothing the View-mode result is False; with
                            ' any text it is True.
                            If FirstName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property FirstName_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("FirstName")
            If ReturnValue = "" Then
                Return "Enter FirstName"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.Frequency     
    <VSEditor("tblProspectusItem", "Frequency")>
    Public Property Frequency() As Byte
        Get
            ' Design mode returns 1 for Frequency, the same constant the other numeric fields use.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.Frequency
                Else
                    ' No model yields 0 through the Byte default, so callers reading 0 cannot tell
                    ' whether a model exists.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Byte)
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As Byte = ItemModel.Frequency

                ' Frequency changes raise only their own notification; Frequency_Visible does not
                ' depend on the value and is not re-announced.
                If ChangePropertyValue(ItemModel.Frequency, value, "Frequency") = True Then
                    RaisePropertyChanged("Frequency")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Frequency", OldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property Frequency_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Frequency", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("Frequency", "Frequency")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property Frequency_Visible() As Boolean
        Get
            ' Frequency shows in every view mode under UserLogic, even when the value is 0.
            Select Case UserCodeCheckVisibility("Frequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Frequency_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("Frequency")
            If ReturnValue = "" Then
                Return "Enter Frequency"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.LastName     
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                ' Returns the contact last name from the model, or Nothing when no model is
                ' present.
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.LastName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                If (ItemModel IsNot Nothing) Then
                    Dim OldValue As String = ItemModel.LastName

                    ' Both the value and LastName_Visible are announced on change because
                    ' View-mode visibility tests whether the name is empty.
                    If ChangePropertyValue(ItemModel.LastName, value, "LastName") = True Then
                        RaisePropertyChanged("LastName")
                        RaisePropertyChanged("LastName_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("LastName", OldValue, True)
                End If
            End If
        End Set
    End Property
    ReadOnly Property LastName_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("LastName", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("LastName", "Last Name")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty or Nothing last name hides the field in View mode only.
                            If LastName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property LastName_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("LastName")
            If ReturnValue = "" Then
                Return "Enter LastName"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.MaximumFrequencyUnit     
    <VSEditor("tblProspectusItem", "MaximumFrequencyUnit")>
    Public Property MaximumFrequencyUnit() As Integer
        Get
            ' Design mode returns 1; outside it an absent model yields 0 through the Integer
            ' default.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.MaximumFrequencyUnit
                Else
                    ' The Integer default is 0 here, which the View-mode visibility rule below
                    ' treats as no value.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As Integer = ItemModel.MaximumFrequencyUnit

                ' Only the value notification is raised; MaximumFrequencyUnit_Visible depends on
                ' the value but is not re-announced here, so a binding refreshes it through other
                ' means.
                If ChangePropertyValue(ItemModel.MaximumFrequencyUnit, value, "MaximumFrequencyUnit") = True Then
                    RaisePropertyChanged("MaximumFrequencyUnit")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("MaximumFrequencyUnit", OldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property MaximumFrequencyUnit_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("MaximumFrequencyUnit", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("MaximumFrequencyUnit", "Maximum Frequency Unit")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property MaximumFrequencyUnit_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MaximumFrequencyUnit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' For an Integer, "= Nothing" compares against 0, so in View mode a
                            ' unit of 0 hides the field and a unit of 3 shows it.
                            If MaximumFrequencyUnit = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property MaximumFrequencyUnit_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("MaximumFrequencyUnit")
            If ReturnValue = "" Then
                Return "Enter MaximumFrequencyUnit"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.MinimumFrequencyUnit     
    <VSEditor("tblProspectusItem", "MinimumFrequencyUnit")>
    Public Property MinimumFrequencyUnit() As Integer
        Get
            ' Same numeric pattern as the maximum unit: design mode gives 1, a missing model gives
            ' 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.MinimumFrequencyUnit
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As Integer = ItemModel.MinimumFrequencyUnit

                ' A change announces only MinimumFrequencyUnit; nothing here checks it against
                ' MaximumFrequencyUnit, so the two can be set in either order.
                If ChangePropertyValue(ItemModel.MinimumFrequencyUnit, value, "MinimumFrequencyUnit") = True Then
                    RaisePropertyChanged("MinimumFrequencyUnit")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("MinimumFrequencyUnit", OldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property MinimumFrequencyUnit_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("MinimumFrequencyUnit", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("MinimumFrequencyUnit", "Minimum Frequency Unit")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property MinimumFrequencyUnit_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MinimumFrequencyUnit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A minimum unit of 0 hides the field in View mode because the
                            ' comparison with Nothing is a comparison with 0 for Integer.
                            If MinimumFrequencyUnit = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property MinimumFrequencyUnit_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("MinimumFrequencyUnit")
            If ReturnValue = "" Then
                Return "Enter MinimumFrequencyUnit"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.Prospectus     
    <VSEditor("tblProspectus", "Prospectus")>
    Public Property Prospectus() As Guid?
        Get
            ' Prospectus is a nullable Guid; design mode returns a constant Guid, so
            ' Prospectus_IsChecked reports True in a designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (ItemModel IsNot Nothing) Then

                    If (ItemModel.Prospectus IsNot Nothing) Then
                        Return ItemModel.Prospectus
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As Guid? = ItemModel.Prospectus

                ' Nothing is accepted and written, clearing the item's link to a prospectus
                ' through the full modified path.
                If ChangePropertyValue(ItemModel.Prospectus, value, "Prospectus") = True Then
                    RaisePropertyChanged("Prospectus")
                    RaisePropertyChanged("Prospectus_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Prospectus", OldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property Prospectus_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Prospectus", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("Prospectus", "Prospectus")
            End If
            Return sLabel
        End Get
    End Property
    Property Prospectus_IsChecked() As Boolean
        Get
            ' Checked reflects only whether Prospectus currently has a value, read live through
            ' the property.
            Return Prospectus IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' The prior checked state is recorded first because the assignment below runs the
            ' Prospectus setter and changes the model.
            Dim OldValue As Boolean = Prospectus IsNot Nothing

            If value = False Then
                Prospectus = Nothing
            Else
                Prospectus = Nothing
            End If
            RaisePropertyChanged("Prospectus_IsChecked")
            RaisePropertyChanged("Prospectus_Visible")
            PropertyModified("Prospectus_IsChecked", OldValue, True)
        End Set
    End Property
    ReadOnly Property Prospectus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Prospectus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A row with no prospectus hides this field in View mode; with any
                            ' Guid value it is shown.
                            If Prospectus Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Prospectus_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("Prospectus")
            If ReturnValue = "" Then
                Return "Enter Prospectus"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.ProspectusDsc     
    <VSEditor("tblProspectus", "ProspectusDsc", MaxLength:=100)>
    Public Property ProspectusDsc() As String
        Get
            ' Returns the prospectus description carried on the row model; it is not looked up
            ' from the Prospectus Guid here.
            If Bootstrapper.IsDesignMode Then
                Return "(ProspectusDsc Value)"
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.ProspectusDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                If (ItemModel IsNot Nothing) Then
                    Dim OldValue As String = ItemModel.ProspectusDsc

                    If ChangePropertyValue(ItemModel.ProspectusDsc, value, "ProspectusDsc") = True Then
                        RaisePropertyChanged("ProspectusDsc")
                        RaisePropertyChanged("ProspectusDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("ProspectusDsc", OldValue, True)
                End If
            End If
        End Set
    End Property
    ReadOnly Property ProspectusDsc_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ProspectusDsc", sLabel) = False Then 'Try Get Label From View Model)
                ' Shares the English default "Prospectus" with Prospectus_Label, so the two fields
                ' show the same caption unless a user label or language entry distinguishes them.
                sLabel = GetLanguageString("ProspectusDsc", "Prospectus")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property ProspectusDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Empty or Nothing descriptions hide the field in View mode; any text
                            ' keeps it visible.
                            If ProspectusDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property ProspectusDsc_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("ProspectusDsc")
            If ReturnValue = "" Then
                Return "Enter ProspectusDsc"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.ProspectusItem     
    <VSEditor("tblProspectusItem", "ProspectusItem")>
    Public Property ProspectusItem() As Guid
        Get
            ' ProspectusItem is a non-nullable Guid, so there is no IsChecked companion and
            ' View-mode visibility does not test for a missing value.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.ProspectusItem
                Else
                    ' Without a model this returns the Guid default value through Nothing
                    ' conversion.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As Guid = ItemModel.ProspectusItem

                ' Only the value's own notification is raised, since ProspectusItem_Visible does
                ' not read the value.
                If ChangePropertyValue(ItemModel.ProspectusItem, value, "ProspectusItem") = True Then
                    RaisePropertyChanged("ProspectusItem")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ProspectusItem", OldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property ProspectusItem_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ProspectusItem", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("ProspectusItem", "Prospectus Item")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property ProspectusItem_Visible() As Boolean
        Get
            ' Shown in every view mode under UserLogic; only Hidden or an unexpected visibility
            ' result hides it.
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property ProspectusItem_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("ProspectusItem")
            If ReturnValue = "" Then
                Return "Enter ProspectusItem"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.StartDateOption     
    <VSEditor("tblServiceType", "StartDateOption")>
    Public Property StartDateOption() As Byte
        Get
            ' StartDateOption is a Byte code tied by the attribute to tblServiceType; design mode
            ' shows 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.StartDateOption
                Else
                    ' A missing model yields 0, which is also a valid Byte code, so callers must
                    ' check ItemModel to tell the cases apart.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Byte)
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As Byte = ItemModel.StartDateOption

                If ChangePropertyValue(ItemModel.StartDateOption, value, "StartDateOption") = True Then
                    RaisePropertyChanged("StartDateOption")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("StartDateOption", OldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property StartDateOption_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("StartDateOption", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property StartDateOption_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property StartDateOption_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("StartDateOption")
            If ReturnValue = "" Then
                Return "Enter StartDateOption"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.TeacherApprovalRequired     
    <VSEditor("tblProspectusItem", "TeacherApprovalRequired")>
    Public Property TeacherApprovalRequired() As Boolean
        Get
            ' Design mode returns False so a check box renders unticked in a designer.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.TeacherApprovalRequired
                Else
                    ' With no model the Boolean return type turns Nothing into False.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As Boolean = ItemModel.TeacherApprovalRequired

                ' The notification fires only when ChangePropertyValue reports a change, yet
                ' MarkAsModified below runs even when the same Boolean is written again.
                If ChangePropertyValue(ItemModel.TeacherApprovalRequired, value, "TeacherApprovalRequired") = True Then
                    RaisePropertyChanged("TeacherApprovalRequired")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("TeacherApprovalRequired", OldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property TeacherApprovalRequired_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("TeacherApprovalRequired", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("TeacherApprovalRequired", "Teacher Approval Required")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property TeacherApprovalRequired_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherApprovalRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property TeacherApprovalRequired_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("TeacherApprovalRequired")
            If ReturnValue = "" Then
                Return "Enter TeacherApprovalRequired"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.TeacherID     
    <VSEditor("tblProspectusItem", "TeacherID")>
    Public Property TeacherID() As Guid?
        Get
            ' TeacherID is a nullable Guid; no teacher assigned is represented by Nothing, which
            ' the IsChecked and View-mode rules below test.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (ItemModel IsNot Nothing) Then

                    If (ItemModel.TeacherID IsNot Nothing) Then
                        Return ItemModel.TeacherID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As Guid? = ItemModel.TeacherID

                ' Nothing is accepted, so unassigning the teacher clears the model value and still
                ' marks the row modified.
                If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") = True Then
                    RaisePropertyChanged("TeacherID")
                    RaisePropertyChanged("TeacherID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("TeacherID", OldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property TeacherID_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("TeacherID", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return sLabel
        End Get
    End Property
    Property TeacherID_IsChecked() As Boolean
        Get
            ' True whenever a teacher Guid is present, read through TeacherID so design mode also
            ' reports True.
            Return TeacherID IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' Captured before the TeacherID setter runs so PropertyModified gets the checked state
            ' from before this call.
            Dim OldValue As Boolean = TeacherID IsNot Nothing

            If value = False Then
                TeacherID = Nothing
            Else
                TeacherID = Nothing
            End If
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            PropertyModified("TeacherID_IsChecked", OldValue, True)
        End Set
    End Property
    ReadOnly Property TeacherID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a row without a teacher hides the field, for example
                            ' TeacherID = Nothing gives False; other modes always show it.
                            If TeacherID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("TeacherID")
            If ReturnValue = "" Then
                Return "Enter TeacherID"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ' Instance property supporting: ItemModel.Title     
    <VSEditor("", "Title", MaxLength:=200)>
    Public Property Title() As String
        Get
            ' The attribute names no table for Title, only the field name and a MaxLength of 200.
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.Title
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored, so a title can be emptied only by writing "", which then hides
            ' it in View mode.
            If value IsNot Nothing Then
                If (ItemModel IsNot Nothing) Then
                    Dim OldValue As String = ItemModel.Title

                    If ChangePropertyValue(ItemModel.Title, value, "Title") = True Then
                        RaisePropertyChanged("Title")
                        RaisePropertyChanged("Title_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("Title", OldValue, True)
                End If
            End If
        End Set
    End Property
    ReadOnly Property Title_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Title", sLabel) = False Then 'Try Get Label From View Model)
                sLabel = GetLanguageString("Title", "Title")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB treats Nothing and "" as equal here, so a missing or empty title
                            ' gives False in View mode and any text gives True.
                            If Title = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Title_ToolTip As String
        Get
            ' Falls back to "Enter Title" when no user tooltip text exists for this field.
            Dim ReturnValue As String = UserDefinedToolTip("Title")
            If ReturnValue = "" Then
                Return "Enter Title"
            Else
                Return ReturnValue
            End If
        End Get
    End Property

#End Region

#Region " Referenced Properties "

    ''' <summary>
    ''' Forwards to the parent collection's updateable view model; returns Nothing rather than
    ''' throwing when the row has no collection, as for rows built in design mode.
    ''' </summary>
    ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' The guard is needed because ParentCollection is Nothing whenever the constructor
            ' skipped setting ParentListCollection.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    ''' <summary>
    ''' Same null-guarded forwarding as ParentUpdateableViewModel, giving access to the collection's
    ''' container view model.
    ''' </summary>
    ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Links the row to its collection outside design mode and adds it to the collection's VmList
    ''' when Attach is True; a detached row still holds the collection reference, so
    ''' ParentCollection works but its Modified flag is not set by the setters.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ProspectusItem_SelectByServiceTypeVenueViewModelCollection, ByVal Attach As Boolean)

        'Ignore Every thing if loading under design mode
        If Bootstrapper.IsDesignMode = False Then
            'Set Parent Collection
            Me.ParentListCollection = ParentCollection

            'Attach View Model to Parent Collection
            Me.Attached = Attach
            ' Attaching adds this row to VmList with no check for an existing entry, so
            ' constructing with Attach True is the only attach step a caller needs.
            If Attach = True Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        'Other Basic Setup
        Me.ItemTypeDsc = "ProspectusItem_SelectByServiceTypeVenues"

        ' Initialisation runs after the parent link, the Attached flag and ItemTypeDsc are set,
        ' and runs in design mode as well, where no parent was assigned.
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub
    ''' <summary>
    ''' Builds a fresh row and a fresh empty model on every read, so each designer binding gets its
    ''' own instance.
    ''' </summary>
    Public Shared ReadOnly Property ProspectusItem_SelectByServiceTypeVenueViewModel_DesignMode As ProspectusItem_SelectByServiceTypeVenueViewModel
        Get
            ' Passes Attach True with a new collection; in design mode the constructor skips
            ' attachment, so the row is not added to that collection's VmList.
            Dim RtnVal As ProspectusItem_SelectByServiceTypeVenueViewModel = New ProspectusItem_SelectByServiceTypeVenueViewModel(New ProspectusItem_SelectByServiceTypeVenueViewModelCollection, True)
            Dim DesignModeModel As ProspectusItem_SelectByServiceTypeVenueModel = New ProspectusItem_SelectByServiceTypeVenueModel()
            ' Assigned through ItemModelBase directly, which avoids the ItemModel setter and gives
            ' design-time bindings a non-Nothing model of the expected type.
            RtnVal.ItemModelBase = DesignModeModel
            Return RtnVal
        End Get
    End Property

#End Region

End Class
