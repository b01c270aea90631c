' Presents one Prospectus_SelectByPartnerAttributesModel record as an editable list row. Each
' field has a value property that reads and writes the typed ItemModel, plus _Label, _Visible and
' _ToolTip companions that ask user hooks first and otherwise fall back to language strings or a
' Read-mode emptiness test. Every field value setter follows one path: ChangePropertyValue and
' change notifications, MarkAsModified on the record, the row's Modified flag and, for attached
' rows, the parent collection's flag, then PropertyModified with the previous value. In design
' mode the getters return fixed placeholders and the parent wiring is skipped. RefreshVisibility
' re-announces the _Visible names when the mode or a user rule changes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Row view model for one result of Prospectus_SelectByPartnerAttributes. Each field has a value
''' property over ItemModel plus _Label, _Visible and _ToolTip companions. User hooks can override
''' all three by field name.
''' </summary>
Public Class Prospectus_SelectByPartnerAttributesViewModel
    Inherits ListItemBaseViewModel

    #Region "Collection Reference"
    ''' <summary>
    ''' This is Nothing for a design-mode row, because the constructor never assigns
    ''' ParentListCollection there.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Prospectus_SelectByPartnerAttributesViewModelCollection
        Get
            ' Hands back the reference the constructor stored in the base class. Every attached
            ' setter and RootViewModel read the parent through this property, so a row whose
            ' ParentListCollection was never set gets Nothing here.
            Return ParentListCollection
        End Get
    End Property
    #End Region

    #Region "Constructor"
    ''' <summary>
    ''' When Attach is True the row adds itself to the parent's VmList. With Attach False it keeps
    ''' the parent reference but is not listed and never sets ParentCollection.Modified.
    ''' </summary>
    Sub New(ParentCollection As Prospectus_SelectByPartnerAttributesViewModelCollection, Attach As Boolean)
        ' Design mode skips the parent wiring entirely, leaving Attached at its default and
        ' ParentListCollection unset.
        If Not Bootstrapper.IsDesignMode Then
            ' Stored before Attached and before the VmList.Add below, because that Add reaches the
            ' parent through ParentCollection, which reads this very field.
            ParentListCollection = ParentCollection
            ' Attached is the only thing each setter checks before writing
            ' ParentCollection.Modified, so this one flag decides whether edits on this row mark
            ' the list.
            Attached = Attach
            If Attach Then
                ' The row is registered in VmList before ItemTypeDsc and InitialiseViewModel run,
                ' so the parent already lists this row while it is still being initialised.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc and InitialiseViewModel also run in design mode, unlike the parent wiring
        ' above.
        Me.ItemTypeDsc = "Prospectus_SelectByPartnerAttributess"
        ' Called after ItemTypeDsc is assigned, so initialisation sees the type description.
        ' Outside design mode the parent reference and Attached are also in place by then.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Every _Visible property must be raised here, or bindings will not re-read it when ViewMode
    ''' or a user visibility rule changes. Most setters do not raise their own _Visible, so this is
    ''' the only refresh those fields get. UserRefreshVisibility runs last, after the built-in
    ''' notifications.
    ''' </summary>
    Protected Overrides Sub RefreshVisibility()
        ' Each string must match a property name exactly. A misspelt name raises a notification
        ' that no binding listens to, and that field's visibility then stays stale.
        RaisePropertyChanged("Activity_Visible")
        RaisePropertyChanged("ActivityDsc_Visible")
        RaisePropertyChanged("ActivityGroup_Visible")
        RaisePropertyChanged("ActivityGroupDsc_Visible")
        RaisePropertyChanged("ActivityRate1_Visible")
        RaisePropertyChanged("ActivityRate1Dsc_Visible")
        RaisePropertyChanged("ActivityRateChargeBasis_Visible")
        RaisePropertyChanged("AgeFrom_Visible")
        RaisePropertyChanged("AgeTo_Visible")
        RaisePropertyChanged("DescriptionDetail_Visible")
        RaisePropertyChanged("FirstName_Visible")
        RaisePropertyChanged("Frequency_Visible")
        RaisePropertyChanged("LastName_Visible")
        RaisePropertyChanged("LinkedToTerms_Visible")
        RaisePropertyChanged("MaximumFrequencyUnit_Visible")
        RaisePropertyChanged("MinimumFrequencyUnit_Visible")
        RaisePropertyChanged("MoreInfoURL_Visible")
        RaisePropertyChanged("Prospectus_Visible")
        RaisePropertyChanged("ProspectusDsc_Visible")
        RaisePropertyChanged("ProspectusItem_Visible")
        RaisePropertyChanged("PurchaseNotes_Visible")
        RaisePropertyChanged("RequiresQuantity_Visible")
        RaisePropertyChanged("StartDateOption_Visible")
        RaisePropertyChanged("TeacherApprovalRequired_Visible")
        RaisePropertyChanged("TeacherID_Visible")
        RaisePropertyChanged("Term1Sessions_Visible")
        RaisePropertyChanged("Term2Sessions_Visible")
        RaisePropertyChanged("Term3Sessions_Visible")
        RaisePropertyChanged("Term4Sessions_Visible")
        RaisePropertyChanged("Term5Sessions_Visible")
        RaisePropertyChanged("Term6Sessions_Visible")
        RaisePropertyChanged("Title_Visible")
        ' Any other property a user visibility rule depends on must be raised from
        ' UserRefreshVisibility, because only the thirty-two _Visible names are raised above.
        Me.UserRefreshVisibility()
    End Sub
    #End Region

    #Region "Properties"
    ''' <summary>
    ''' Typed view of ItemModelBase; every field getter and setter reads and writes through it.
    ''' </summary>
    Public Property ItemModel As Prospectus_SelectByPartnerAttributesModel
        Get
            ' Returns the storage held in the base class, so a record assigned through
            ' ItemModelBase elsewhere is the same one every field getter reads.
            Return Me.ItemModelBase
        End Get
        Set
            ' This setter raises no field notifications itself. Bindings show the new record's
            ' values only when something else raises those names, such as RefreshVisibility for
            ' the _Visible properties.
            Me.ItemModelBase = Value
        End Set
    End Property

    ''' <summary>
    ''' The second VSEditor argument is the field name. It is the same string that the setter, the
    ''' user hooks and the language lookups for this field use.
    ''' </summary>
    <VSEditor("", "Activity")>
    Public Property Activity As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a fixed placeholder and never touches the model.
            If Bootstrapper.IsDesignMode Then
                ' This placeholder holds a value, so HasValue tests read True in the designer and
                ' Activity_IsChecked shows as checked there.
                return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing is returned both when no model is loaded and when the model holds no value,
            ' so callers cannot tell these apart.
            If ItemModel IsNot Nothing Then
                ' The HasValue test does not change the result. A value is passed through, and an
                ' empty nullable falls to the Nothing return below, which is also empty.
                If ItemModel.Activity.HasValue Then
                    return ItemModel.Activity
                End If
            End If
            ' Nothing here converts to a Nullable(Of Guid) without a value, so callers must test
            ' HasValue rather than compare against a Guid.
            return nothing
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' With no ItemModel the assignment is dropped silently: no event, no modified flag, no
            ' PropertyModified call.
            If ItemModel IsNot Nothing Then
                ' The model value is read before ChangePropertyValue runs, so PropertyModified
                ' receives the value from before the assignment.
                Dim oldValue As System.Nullable(Of System.Guid) = ItemModel.Activity
                ' Activity and Activity_Visible are announced only when ChangePropertyValue
                ' reports a change.
                if ChangePropertyValue(ItemModel.Activity, value, "Activity") Then
                ' The paired _Visible raise matters in Read mode. A change from null to a Guid
                ' turns Activity_Visible from False to True, and a change from a Guid to null
                ' turns it back.
                RaisePropertyChanged("Activity")
                    Me.RaisePropertyChanged("Activity_Visible")
                End If
                ' The steps from here on run even when ChangePropertyValue returned False. So
                ' assigning an unchanged value still marks the record, this row and the parent
                ' list as modified, and still calls PropertyModified.
                ItemModel.MarkAsModified()
                ' A detached row never flags the parent list. Only rows built with Attach set are
                ' in its VmList and change its Modified flag.
                If Me.Attached Then
                ' ParentCollection was assigned in the constructor together with Attached, so
                ' whenever Attached is True there is a parent to flag here.
                ParentCollection.Modified = True
                End If
                ' Marks the row itself, separately from the record's MarkAsModified above and from
                ' the collection flag.
                Me.Modified = True
                ' Runs after the record and the Modified flags are set, so a handler sees the new
                ' Activity on the row while oldValue holds the earlier one. Example: setting a
                ' Guid on a null Activity passes Nothing as oldValue.
                PropertyModified("Activity", oldValue, True)
            End If
        End Set
    End Property

''' <summary>
''' The label comes from UserGetLabelDsc when it returns True. Otherwise it is replaced by the
''' language string keyed "Activity", with "Activity" as the default text.
''' </summary>
Public ReadOnly Property Activity_Label as String
        Get
            ' Because the caption starts as "", a hook that returns True without writing a caption
            ' leaves the label empty instead of falling back to the language text.
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Activity", strLabelDsc) Then
                ' The key and the default text are both Activity, so with no translation the
                ' caption is the field name itself.
                strLabelDsc = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Both accessors go through the Activity property rather than the model, so design mode and a
    ''' missing model behave exactly as they do for Activity.
    ''' </summary>
    Public Property Activity_IsChecked As Boolean
        Get
            ' Checked means Activity holds a value; a missing model reads as unchecked.
            Return Activity.HasValue
        End Get
        Set(value As Boolean)
            ' Read before the assignment so that PropertyModified below can report the checked
            ' state as it was. When a model is loaded, the assignment runs the Activity setter's
            ' full path first, including its own PropertyModified call named Activity.
            Dim oldValue As Boolean = Activity.HasValue
            If Not value Then
                Activity = Nothing
            Else
                Activity = Nothing
            End If
            ' Raised on every set, whatever the assignment did. With no model loaded the Activity
            ' setter drops the value, yet these notifications and the PropertyModified call still
            ' run.
            Me.RaisePropertyChanged("Activity_IsChecked")
            ' Visibility is re-announced because in Read mode Activity_Visible tests the same
            ' HasValue that the checkbox shows.
            Me.RaisePropertyChanged("Activity_Visible")
            ' Logged under the name Activity_IsChecked, with the HasValue state from before the
            ' assignment.
            PropertyModified("Activity_IsChecked", oldValue, True)
        End Set
    End Property

''' <summary>
''' Bindings re-read this when Activity_Visible is raised, which happens in RefreshVisibility and in
''' the Activity and Activity_IsChecked setters.
''' </summary>
Public ReadOnly Property Activity_Visible As Boolean
        Get
            ' This visibility rule is shared by every field. A user rule of Hide or Show wins.
            ' With no rule, Read mode hides an empty field and every other mode shows it. Any
            ' other result from UserCodeCheckVisibility falls through to False.
            Select Case UserCodeCheckVisibility("Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read on every evaluation, but bindings see a mode change only
                    ' once RefreshVisibility raises this name.
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' For a Guid field, empty means no value, so in Read mode a null Activity
                        ' is hidden.
                        If Activity.HasValue Then
                            ' Example: in Read mode with no user rule, a row whose Activity holds
                            ' a Guid shows the field. A row with a null Activity, or with no
                            ' model, hides it.
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The tooltip hook is judged by the text it returns, not by a Boolean as the label hook is, so
    ''' a user hook cannot produce a blank tooltip.
    ''' </summary>
    Public ReadOnly Property Activity_ToolTip As String
        Get
            ' A user tooltip of "" or Nothing falls back to the language string. VB string
            ' equality treats Nothing as equal to "". The language key is the field name plus
            ' _ToolTip.
            Dim strTooltip As String = UserDefinedToolTip("Activity")
            If strTooltip = "" Then
                ' With no hook text and no translation, the tooltip reads Enter Activity.
                strTooltip = XperiosLanguage.GetLanguageString("Activity_ToolTip", "Enter Activity")
            End If
            Return strTooltip
        End Get
    End Property
        ''' <summary>
        ''' MaxLength is carried only by the attribute; the setter stores longer strings without
        ''' checking.
        ''' </summary>
        <VSEditor("", "ActivityDsc", MaxLength:=303)>
    Public Property ActivityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so when no user rule applies the Read-mode
                ' emptiness test in ActivityDsc_Visible treats the description as present in the
                ' designer.
                return "(ActivityDsc Value)"
            End If
            If ItemModel IsNot nothing Then
                ' Can return Nothing when the record holds no description. VB string comparison
                ' with "" still treats that as empty.
                Return ItemModel.ActivityDsc
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored, so this field cannot be set back to Nothing from here, though an
            ' empty string is stored.
            If value Is Nothing Then
            Else
                ' The model check sits inside the Nothing test, so a Nothing value is dropped
                ' before the model is consulted, whether or not one is loaded.
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.ActivityDsc
                    ' Only ActivityDsc is announced on change; ActivityDsc_Visible is re-raised by
                    ' RefreshVisibility.
                    if ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then
                        RaisePropertyChanged("ActivityDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ParentCollection.Modified = true
                    End If
                    Me.Modified = True
                    ' For a first entry on a description that was Nothing, PropertyModified
                    ' receives Nothing as the old value.
                    PropertyModified("ActivityDsc", oldValue, True)
                End If
            End If
        End Set
    End Property

Public ReadOnly Property ActivityDsc_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ActivityDsc", strLabelDsc) Then
                ' Shares the default text "Activity" with the Activity label, but uses its own
                ' language key, so the two can be translated apart.
                strLabelDsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            ' Looked up under ActivityDsc, separately from Activity, so a user rule can show the
            ' description while hiding the id, or the reverse.
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' Nothing compares equal to "" here, so a missing model or a null
                        ' description is also hidden in Read mode.
                        If ActivityDsc = "" Then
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

    Public ReadOnly Property ActivityDsc_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("ActivityDsc")
            If strTooltip = "" Then
                ' Has the same default text as the Activity tooltip, so untranslated both read
                ' Enter Activity. The keys differ, so a translation can tell them apart.
                strTooltip = XperiosLanguage.GetLanguageString("ActivityDsc_ToolTip", "Enter Activity")
            End If
            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid field handled like Activity: the getter filters through HasValue, the setter
    ''' raises the value and its _Visible, and ActivityGroup_IsChecked sits on top.
    ''' </summary>
    <VSEditor("", "ActivityGroup")>
    Public Property ActivityGroup As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode answers before ItemModel is read, so the designer works with no
                ' record assigned.
                return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' A record whose ActivityGroup column is empty skips this return and falls to the
                ' Nothing below.
                If ItemModel.ActivityGroup.HasValue Then
                    return ItemModel.ActivityGroup
                End If
            End If
            return nothing
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Nullable(Of System.Guid) = ItemModel.ActivityGroup
                ' ActivityGroup and ActivityGroup_Visible are raised only on a real change. The
                ' modified flags below are set regardless.
                if ChangePropertyValue(ItemModel.ActivityGroup, value, "ActivityGroup") Then
                ' Example: assigning the same group twice raises nothing the second time. The
                ' record, the row and, for an attached row, the list are still marked modified
                ' below.
                RaisePropertyChanged("ActivityGroup")
                    Me.RaisePropertyChanged("ActivityGroup_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' The collection flag is written before Me.Modified, so at that moment this row's
                ' own flag still holds its earlier state.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reports the group as it stood before this setter ran, under the name
                ' ActivityGroup.
                PropertyModified("ActivityGroup", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property ActivityGroup_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ActivityGroup", strLabelDsc) Then
                ' The default caption spaces the words as Activity Group, while the language key
                ' keeps the property name unchanged.
                strLabelDsc = XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Reads through ActivityGroup, so in design mode the placeholder makes the box read as
    ''' checked, and with no model it reads as unchecked.
    ''' </summary>
    Public Property ActivityGroup_IsChecked As Boolean
        Get
            ' Checked means ActivityGroup holds a value.
            Return ActivityGroup.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment below so PropertyModified reports the earlier checked
            ' state. When a model is loaded, the assignment runs the full ActivityGroup setter
            ' path, including its own PropertyModified call.
            Dim oldValue As Boolean = ActivityGroup.HasValue
            If Not value Then
                ActivityGroup = Nothing
            Else
                ActivityGroup = Nothing
            End If
            ' Raised on each set, even when ActivityGroup was already null and nothing changed.
            Me.RaisePropertyChanged("ActivityGroup_IsChecked")
            Me.RaisePropertyChanged("ActivityGroup_Visible")
            PropertyModified("ActivityGroup_IsChecked", oldValue, True)
        End Set
    End Property

Public ReadOnly Property ActivityGroup_Visible As Boolean
        Get
            ' Looked up under ActivityGroup, apart from ActivityGroupDsc, so the id and the
            ' description can carry different user rules.
            Select Case UserCodeCheckVisibility("ActivityGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' In Read mode a null ActivityGroup is hidden.
                        If ActivityGroup.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Outside Read mode this rule returns True even with a null group or no
                        ' model loaded.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityGroup_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("ActivityGroup")
            If strTooltip = "" Then
                ' Untranslated, this reads Enter Activity Group.
                strTooltip = XperiosLanguage.GetLanguageString("ActivityGroup_ToolTip", "Enter Activity Group")
            End If
            Return strTooltip
        End Get
    End Property
        ''' <summary>
        ''' The 100-character limit lives only in the attribute; the setter does not check it.
        ''' </summary>
        <VSEditor("", "ActivityGroupDsc", MaxLength:=100)>
    Public Property ActivityGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design text keeps the description non-empty, so a Read-mode preview with no
                ' user rule shows it.
                return "(ActivityGroupDsc Value)"
            End If
            If ItemModel IsNot nothing Then
                ' Returns whatever the record holds, Nothing included. This getter does not turn
                ' Nothing into "".
                Return ItemModel.ActivityGroupDsc
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored; use "" to blank the group description.
            If value Is Nothing Then
            Else
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.ActivityGroupDsc
                    ' This setter also raises ActivityGroupDsc_Visible, because an edit can move
                    ' the value between empty and non-empty.
                    if ChangePropertyValue(ItemModel.ActivityGroupDsc, value, "ActivityGroupDsc") Then
                        RaisePropertyChanged("ActivityGroupDsc")
                        ' Example: in Read mode, typing a first description into a blank field
                        ' flips ActivityGroupDsc_Visible from False to True, and clearing it to ""
                        ' flips it back.
                        RaisePropertyChanged("ActivityGroupDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ParentCollection.Modified = true
                    End If
                    Me.Modified = True
                    ' Called with the name ActivityGroupDsc, the same string passed to
                    ' ChangePropertyValue above, so the hook and change tracking agree on the
                    ' field.
                    PropertyModified("ActivityGroupDsc", oldValue, True)
                End If
            End If
        End Set
    End Property

Public ReadOnly Property ActivityGroupDsc_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ActivityGroupDsc", strLabelDsc) Then
                ' Uses the same default caption as ActivityGroup, Activity Group, but under a
                ' separate key.
                strLabelDsc = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property ActivityGroupDsc_Visible As Boolean
        Get
            ' Keyed ActivityGroupDsc, so hiding the group id through a user rule leaves this
            ' description governed by its own rule.
            Select Case UserCodeCheckVisibility("ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' Nothing and "" both count as empty here.
                        If ActivityGroupDsc = "" Then
                            ' Example: in Read mode an ActivityGroupDsc of "Art" is shown, while
                            ' "" or Nothing hides it.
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

    Public ReadOnly Property ActivityGroupDsc_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("ActivityGroupDsc")
            If strTooltip = "" Then
                ' Untranslated, this matches the ActivityGroup tooltip text, Enter Activity Group.
                strTooltip = XperiosLanguage.GetLanguageString("ActivityGroupDsc_ToolTip", "Enter Activity Group")
            End If
            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Third nullable Guid field, with the same getter filtering, setter path and _IsChecked
    ''' companion as Activity.
    ''' </summary>
    <VSEditor("", "ActivityRate1")>
    Public Property ActivityRate1 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder has a value, so ActivityRate1_IsChecked reads True in the
                ' designer.
                return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.ActivityRate1.HasValue Then
                    ' Only a stored value is passed back. An empty column and a missing model both
                    ' end at the Nothing return.
                    return ItemModel.ActivityRate1
                End If
            End If
            return nothing
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Nullable(Of System.Guid) = ItemModel.ActivityRate1
                ' ActivityRate1 and ActivityRate1_Visible are raised only on a real change.
                if ChangePropertyValue(ItemModel.ActivityRate1, value, "ActivityRate1") Then
                ' In Read mode a change between null and a value flips ActivityRate1_Visible, so
                ' the _Visible name is raised together with the value.
                RaisePropertyChanged("ActivityRate1")
                    Me.RaisePropertyChanged("ActivityRate1_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' Reached only for attached rows, whose ParentCollection the constructor set.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Example: replacing one rate id with another passes the first id as oldValue.
                PropertyModified("ActivityRate1", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property ActivityRate1_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ActivityRate1", strLabelDsc) Then
                ' The untranslated caption keeps the digit: Activity Rate 1.
                strLabelDsc = XperiosLanguage.GetLanguageString("ActivityRate1", "Activity Rate 1")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checked mirrors ActivityRate1.HasValue. With no model loaded the getter reads Nothing and
    ''' the box shows as unchecked.
    ''' </summary>
    Public Property ActivityRate1_IsChecked As Boolean
        Get
            ' Checked means ActivityRate1 holds a value.
            Return ActivityRate1.HasValue
        End Get
        Set(value As Boolean)
            ' The earlier state is captured for PropertyModified. When a model is loaded, the
            ' assignment below runs the ActivityRate1 setter, which makes its own PropertyModified
            ' call first.
            Dim oldValue As Boolean = ActivityRate1.HasValue
            If Not value Then
                ActivityRate1 = Nothing
            Else
                ActivityRate1 = Nothing
            End If
            ' Both names are raised on each set, even if ActivityRate1 was already null.
            Me.RaisePropertyChanged("ActivityRate1_IsChecked")
            Me.RaisePropertyChanged("ActivityRate1_Visible")
            PropertyModified("ActivityRate1_IsChecked", oldValue, True)
        End Set
    End Property

Public ReadOnly Property ActivityRate1_Visible As Boolean
        Get
            ' User rules for this field are keyed ActivityRate1, separately from ActivityRate1Dsc.
            Select Case UserCodeCheckVisibility("ActivityRate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' Example: in Read mode a null ActivityRate1 hides the field and a stored
                        ' id shows it.
                        If ActivityRate1.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Outside Read mode the field is shown whether or not it holds a value.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate1_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("ActivityRate1")
            If strTooltip = "" Then
                ' Untranslated, this reads Enter Activity Rate 1.
                strTooltip = XperiosLanguage.GetLanguageString("ActivityRate1_ToolTip", "Enter Activity Rate 1")
            End If
            Return strTooltip
        End Get
    End Property
        ''' <summary>
        ''' The 500-character limit lives only in the attribute.
        ''' </summary>
        <VSEditor("", "ActivityRate1Dsc", MaxLength:=500)>
    Public Property ActivityRate1Dsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so when no user rule applies the Read-mode
                ' emptiness test in ActivityRate1Dsc_Visible passes in the designer.
                return "(ActivityRate1Dsc Value)"
            End If
            If ItemModel IsNot nothing Then
                ' Passes the record's text through unchanged, Nothing included.
                Return ItemModel.ActivityRate1Dsc
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored; "" is stored.
            If value Is Nothing Then
            Else
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.ActivityRate1Dsc
                    ' ActivityRate1Dsc_Visible is raised together with the value, so Read-mode
                    ' visibility follows the edit at once.
                    if ChangePropertyValue(ItemModel.ActivityRate1Dsc, value, "ActivityRate1Dsc") Then
                        RaisePropertyChanged("ActivityRate1Dsc")
                        ' Example: in Read mode, clearing the description to "" raises this name,
                        ' and the binding re-reads ActivityRate1Dsc_Visible as False.
                        RaisePropertyChanged("ActivityRate1Dsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ParentCollection.Modified = true
                    End If
                    Me.Modified = True
                    ' PropertyModified gets the earlier text. When the record held Nothing, that
                    ' is Nothing.
                    PropertyModified("ActivityRate1Dsc", oldValue, True)
                End If
            End If
        End Set
    End Property

Public ReadOnly Property ActivityRate1Dsc_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ActivityRate1Dsc", strLabelDsc) Then
                ' Shares the caption Activity Rate 1 with ActivityRate1, under its own key.
                strLabelDsc = XperiosLanguage.GetLanguageString("ActivityRate1Dsc", "Activity Rate 1")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property ActivityRate1Dsc_Visible As Boolean
        Get
            ' Keyed ActivityRate1Dsc, so a user rule on the rate id does not carry over to this
            ' description.
            Select Case UserCodeCheckVisibility("ActivityRate1Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' VB string equality treats Nothing as "", so in Read mode both a missing
                        ' model and a blank description hide this field.
                        If ActivityRate1Dsc = "" Then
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

    Public ReadOnly Property ActivityRate1Dsc_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("ActivityRate1Dsc")
            If strTooltip = "" Then
                ' The untranslated tooltip text is the same as ActivityRate1's, Enter Activity
                ' Rate 1.
                strTooltip = XperiosLanguage.GetLanguageString("ActivityRate1Dsc_ToolTip", "Enter Activity Rate 1")
            End If
            Return strTooltip
        End Get
    End Property
        ''' <summary>
        ''' MaxLength of 1 allows a single character in the editor; the setter stores whatever
        ''' string it is given.
        ''' </summary>
        <VSEditor("", "ActivityRateChargeBasis", MaxLength:=1)>
    Public Property ActivityRateChargeBasis As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design text is non-empty, which keeps the charge basis visible in a
                ' Read-mode preview when no user rule applies.
                return "(ActivityRateChargeBasis Value)"
            End If
            If ItemModel IsNot nothing Then
                ' Returns the stored string as is. A one-character code comes back exactly as the
                ' record holds it.
                Return ItemModel.ActivityRateChargeBasis
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored, so the charge basis cannot be nulled from here.
            If value Is Nothing Then
            Else
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.ActivityRateChargeBasis
                    ' Example: assigning the same code again raises neither name below, but the
                    ' record and row are still marked modified.
                    if ChangePropertyValue(ItemModel.ActivityRateChargeBasis, value, "ActivityRateChargeBasis") Then
                        RaisePropertyChanged("ActivityRateChargeBasis")
                        ' Raised with the value, so the Read-mode emptiness test is re-read as
                        ' soon as the code moves between empty and set.
                        RaisePropertyChanged("ActivityRateChargeBasis_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ParentCollection.Modified = true
                    End If
                    Me.Modified = True
                    ' The earlier code goes to PropertyModified after all the flags are set.
                    PropertyModified("ActivityRateChargeBasis", oldValue, True)
                End If
            End If
        End Set
    End Property

Public ReadOnly Property ActivityRateChargeBasis_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ActivityRateChargeBasis", strLabelDsc) Then
                ' Untranslated caption: Activity Rate Charge Basis.
                strLabelDsc = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property ActivityRateChargeBasis_Visible As Boolean
        Get
            ' Keyed ActivityRateChargeBasis. A Show result from the hook keeps the field visible
            ' in Read mode even with no code stored.
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' Nothing and "" both hide the charge basis in Read mode.
                        If ActivityRateChargeBasis = "" Then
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

    Public ReadOnly Property ActivityRateChargeBasis_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("ActivityRateChargeBasis")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Activity Rate Charge Basis.
                strTooltip = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis_ToolTip", "Enter Activity Rate Charge Basis")
            End If
            Return strTooltip
        End Get
    End Property
    ''' <summary>
    ''' Ages are plain integers with no null. AgeFrom_Visible treats 0 as empty, so in Read mode an
    ''' AgeFrom of 0 is hidden while 5 is shown.
    ''' </summary>
    <VSEditor("", "AgeFrom")>
    Public Property AgeFrom As Integer
        Get
            ' Design mode returns 1, which is non-zero and so keeps the field visible in a
            ' Read-mode preview.
            If Bootstrapper.IsDesignMode Then
                return 1
            End If
            ' With no model the age reads as 0, the same value that hides it in Read mode.
            If ItemModel IsNot Nothing Then
                ' The integer is passed through directly; unlike the Guid fields, there is no null
                ' to filter.
                return ItemModel.AgeFrom
            End If
            return 0
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.AgeFrom
                ' No AgeFrom_Visible notification follows a change; this field's Read-mode
                ' visibility updates through RefreshVisibility.
                if ChangePropertyValue(ItemModel.AgeFrom, value, "AgeFrom") Then
                ' Example: in Read mode, raising AgeFrom from 0 to 5 updates the number at once,
                ' but the field stays hidden until RefreshVisibility re-raises AgeFrom_Visible.
                RaisePropertyChanged("AgeFrom")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' As in each setter of this class, the parent is flagged only for attached rows.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Example: changing AgeFrom from 5 to 7 calls PropertyModified with 5. Assigning 7
                ' again calls it with 7.
                PropertyModified("AgeFrom", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property AgeFrom_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("AgeFrom", strLabelDsc) Then
                ' Untranslated caption: Age From.
                strLabelDsc = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property AgeFrom_Visible As Boolean
        Get
            ' Keyed AgeFrom, separately from AgeTo, so one bound of the range can be hidden while
            ' the other stays visible.
            Select Case UserCodeCheckVisibility("AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' A genuine age of 0 cannot be told apart from unset and is hidden in Read
                        ' mode.
                        If AgeFrom = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Read mode even an AgeFrom of 0 is shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AgeFrom_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("AgeFrom")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Age From.
                strTooltip = XperiosLanguage.GetLanguageString("AgeFrom_ToolTip", "Enter Age From")
            End If
            Return strTooltip
        End Get
    End Property
    ''' <summary>
    ''' AgeTo follows the same integer rules as AgeFrom; the two are not checked against each other
    ''' here.
    ''' </summary>
    <VSEditor("", "AgeTo")>
    Public Property AgeTo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Uses the same design value of 1 as AgeFrom, so both ages stay non-zero in a
                ' Read-mode preview.
                return 1
            End If
            If ItemModel IsNot Nothing Then
                ' Returned as stored, with no clamping to any range.
                return ItemModel.AgeTo
            End If
            return 0
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.AgeTo
                ' No AgeTo_Visible notification is raised; RefreshVisibility covers it.
                if ChangePropertyValue(ItemModel.AgeTo, value, "AgeTo") Then
                ' Example: raising AgeTo from 0 to 12 in Read mode updates the number, while
                ' AgeTo_Visible stays at its stale False until RefreshVisibility runs.
                RaisePropertyChanged("AgeTo")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' The collection flag is set before the row's own flag, as in the other setters.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The earlier age goes to the hook. Setting 12 over 12 still calls it, with 12.
                PropertyModified("AgeTo", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property AgeTo_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("AgeTo", strLabelDsc) Then
                ' Untranslated caption: Age To.
                strLabelDsc = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property AgeTo_Visible As Boolean
        Get
            ' Keyed AgeTo. A Hide from the hook wins even when an age is stored.
            Select Case UserCodeCheckVisibility("AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' In Read mode an AgeTo of 0 is hidden and 12 is shown.
                        If AgeTo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Read mode an AgeTo of 0 is shown like any other number.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AgeTo_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("AgeTo")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Age To.
                strTooltip = XperiosLanguage.GetLanguageString("AgeTo_ToolTip", "Enter Age To")
            End If
            Return strTooltip
        End Get
    End Property
        ''' <summary>
        ''' The 4000-character limit lives only in the attribute.
        ''' </summary>
        <VSEditor("", "DescriptionDetail", MaxLength:=4000)>
    Public Property DescriptionDetail As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design text is non-empty, so a Read-mode preview with no user rule shows the
                ' detail.
                return "(DescriptionDetail Value)"
            End If
            If ItemModel IsNot nothing Then
                ' Returns the stored text, Nothing included.
                Return ItemModel.DescriptionDetail
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored; "" is stored.
            If value Is Nothing Then
            Else
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.DescriptionDetail
                    ' Only DescriptionDetail is raised; its visibility is refreshed through
                    ' RefreshVisibility.
                    if ChangePropertyValue(ItemModel.DescriptionDetail, value, "DescriptionDetail") Then
                        ' Example: in Read mode, filling a blank detail updates the text binding,
                        ' but DescriptionDetail_Visible keeps its stale False until
                        ' RefreshVisibility runs.
                        RaisePropertyChanged("DescriptionDetail")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ParentCollection.Modified = true
                    End If
                    Me.Modified = True
                    ' Called with the detail text as it stood before the assignment.
                    PropertyModified("DescriptionDetail", oldValue, True)
                End If
            End If
        End Set
    End Property

Public ReadOnly Property DescriptionDetail_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("DescriptionDetail", strLabelDsc) Then
                ' Untranslated caption: Description Detail.
                strLabelDsc = XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property DescriptionDetail_Visible As Boolean
        Get
            ' Keyed DescriptionDetail. A Show from the hook displays the field even when the text
            ' is blank.
            Select Case UserCodeCheckVisibility("DescriptionDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' Nothing and "" both hide the detail text in Read mode.
                        If DescriptionDetail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Read mode a blank or Nothing detail is still shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DescriptionDetail_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("DescriptionDetail")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Description Detail.
                strTooltip = XperiosLanguage.GetLanguageString("DescriptionDetail_ToolTip", "Enter Description Detail")
            End If
            Return strTooltip
        End Get
    End Property
        ''' <summary>
        ''' The 30-character limit lives only in the attribute.
        ''' </summary>
        <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design text gives a non-empty name, so a Read-mode preview with no user rule
                ' shows it.
                return "(FirstName Value)"
            End If
            If ItemModel IsNot nothing Then
                ' Returns the stored name, which may be Nothing.
                Return ItemModel.FirstName
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored; "" is stored.
            If value Is Nothing Then
            Else
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.FirstName
                    ' FirstName_Visible is raised with the value, so an edit that empties the name
                    ' hides it in Read mode at once.
                    if ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                        RaisePropertyChanged("FirstName")
                        RaisePropertyChanged("FirstName_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ' Reached only when the row was constructed attached, so a detached
                        ' editing copy leaves the list's Modified flag alone.
                        ParentCollection.Modified = true
                    End If
                    Me.Modified = True
                    ' Example: renaming from "Ann" to "Anna" passes "Ann" to PropertyModified.
                    PropertyModified("FirstName", oldValue, True)
                End If
            End If
        End Set
    End Property

Public ReadOnly Property FirstName_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("FirstName", strLabelDsc) Then
                ' Untranslated caption: First Name.
                strLabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property FirstName_Visible As Boolean
        Get
            ' Keyed FirstName, separately from LastName, so a rule can hide one part of the name
            ' and keep the other.
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' Nothing and "" both count as empty here.
                        If FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Read mode an empty first name is shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("FirstName")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter First Name.
                strTooltip = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            End If
            Return strTooltip
        End Get
    End Property
    ''' <summary>
    ''' Frequency is a plain integer; Frequency_Visible treats 0 as empty in Read mode.
    ''' </summary>
    <VSEditor("", "Frequency")>
    Public Property Frequency As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode uses the same value of 1 as the other integer fields.
                return 1
            End If
            If ItemModel IsNot Nothing Then
                ' The stored integer is returned directly; 0 here cannot be told apart from a
                ' missing model.
                return ItemModel.Frequency
            End If
            return 0
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.Frequency
                ' No Frequency_Visible notification is raised; RefreshVisibility covers it.
                if ChangePropertyValue(ItemModel.Frequency, value, "Frequency") Then
                ' Example: in Read mode, changing Frequency from 0 to 2 updates the number, but
                ' Frequency_Visible stays False in the binding until RefreshVisibility runs.
                RaisePropertyChanged("Frequency")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' Only an attached row flags the collection.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The earlier frequency goes to the hook after the flags are set.
                PropertyModified("Frequency", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property Frequency_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Frequency", strLabelDsc) Then
                ' The key and the default are both Frequency, so untranslated the caption is the
                ' field name.
                strLabelDsc = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property Frequency_Visible As Boolean
        Get
            ' Keyed Frequency. Show and Hide from the hook override the zero test below.
            Select Case UserCodeCheckVisibility("Frequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' In Read mode a Frequency of 0 is hidden and 2 is shown.
                        If Frequency = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Read mode a Frequency of 0 is shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Frequency_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("Frequency")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Frequency.
                strTooltip = XperiosLanguage.GetLanguageString("Frequency_ToolTip", "Enter Frequency")
            End If
            Return strTooltip
        End Get
    End Property
        ''' <summary>
        ''' The 30-character limit lives only in the attribute.
        ''' </summary>
        <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Non-empty design text, so a Read-mode preview with no user rule shows the last
                ' name.
                return "(LastName Value)"
            End If
            If ItemModel IsNot nothing Then
                ' Returns the stored name, which may be Nothing.
                Return ItemModel.LastName
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored; "" is stored.
            If value Is Nothing Then
            Else
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.LastName
                    ' LastName_Visible is raised with the value, matching FirstName.
                    if ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                        RaisePropertyChanged("LastName")
                        RaisePropertyChanged("LastName_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ' Reached only for attached rows.
                        ParentCollection.Modified = true
                    End If
                    Me.Modified = True
                    ' Example: changing "Lee" to "Leigh" passes "Lee" as the old value.
                    PropertyModified("LastName", oldValue, True)
                End If
            End If
        End Set
    End Property

Public ReadOnly Property LastName_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("LastName", strLabelDsc) Then
                ' Untranslated caption: Last Name.
                strLabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property LastName_Visible As Boolean
        Get
            ' Keyed LastName, independent of the FirstName rule.
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' Nothing and "" both count as empty here.
                        If LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Read mode an empty last name is shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("LastName")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Last Name.
                strTooltip = XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
            End If
            Return strTooltip
        End Get
    End Property
    ''' <summary>
    ''' A Boolean has no empty state, so both True and False count as values for visibility.
    ''' </summary>
    <VSEditor("", "LinkedToTerms")>
    Public Property LinkedToTerms As Boolean
        Get
            ' Design mode and a missing model both read as False.
            If Bootstrapper.IsDesignMode Then
                ' The design value of False still shows the field, because LinkedToTerms_Visible
                ' does not read the value.
                return False
            End If
            If ItemModel IsNot Nothing Then
                ' Returned as stored. A missing model reads as False, the same as a record holding
                ' False.
                return ItemModel.LinkedToTerms
            End If
            return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.LinkedToTerms
                ' Example: setting True on a record that already holds True raises nothing, though
                ' the record and row are still marked modified below.
                if ChangePropertyValue(ItemModel.LinkedToTerms, value, "LinkedToTerms") Then
                ' No LinkedToTerms_Visible raise accompanies the value, and the default rule does
                ' not need one because it does not read the value.
                RaisePropertyChanged("LinkedToTerms")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' Reached only for attached rows.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Receives the earlier flag, for example False when the box is ticked for the
                ' first time.
                PropertyModified("LinkedToTerms", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property LinkedToTerms_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("LinkedToTerms", strLabelDsc) Then
                ' Untranslated caption: Linked To Terms.
                strLabelDsc = XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property LinkedToTerms_Visible As Boolean
        Get
            ' A Hide from the user hook is the only result here that hides this field.
            Select Case UserCodeCheckVisibility("LinkedToTerms")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so without a user rule LinkedToTerms is shown in
                    ' every mode, even when False.
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LinkedToTerms_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("LinkedToTerms")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Linked To Terms.
                strTooltip = XperiosLanguage.GetLanguageString("LinkedToTerms_ToolTip", "Enter Linked To Terms")
            End If
            Return strTooltip
        End Get
    End Property
    ''' <summary>
    ''' MaximumFrequencyUnit is a plain integer; 0 counts as empty for visibility.
    ''' </summary>
    <VSEditor("", "MaximumFrequencyUnit")>
    Public Property MaximumFrequencyUnit As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design value of 1, as with the other integer fields.
                return 1
            End If
            If ItemModel IsNot Nothing Then
                ' The stored integer is returned as is. No check relates it to
                ' MinimumFrequencyUnit.
                return ItemModel.MaximumFrequencyUnit
            End If
            return 0
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.MaximumFrequencyUnit
                ' No MaximumFrequencyUnit_Visible notification is raised; RefreshVisibility covers
                ' it.
                if ChangePropertyValue(ItemModel.MaximumFrequencyUnit, value, "MaximumFrequencyUnit") Then
                ' Example: moving MaximumFrequencyUnit from 0 to 3 in Read mode updates the
                ' number, while the field stays hidden until RefreshVisibility re-raises its
                ' _Visible.
                RaisePropertyChanged("MaximumFrequencyUnit")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' Reached only for attached rows.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The hook receives the earlier unit count, for example 0 on a first entry.
                PropertyModified("MaximumFrequencyUnit", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property MaximumFrequencyUnit_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("MaximumFrequencyUnit", strLabelDsc) Then
                ' Untranslated caption: Maximum Frequency Unit.
                strLabelDsc = XperiosLanguage.GetLanguageString("MaximumFrequencyUnit", "Maximum Frequency Unit")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property MaximumFrequencyUnit_Visible As Boolean
        Get
            ' Keyed MaximumFrequencyUnit, separately from the minimum.
            Select Case UserCodeCheckVisibility("MaximumFrequencyUnit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' In Read mode a MaximumFrequencyUnit of 0 is hidden. Nothing here
                        ' compares it with MinimumFrequencyUnit.
                        If MaximumFrequencyUnit = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Read mode a unit count of 0 is shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property MaximumFrequencyUnit_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("MaximumFrequencyUnit")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Maximum Frequency Unit.
                strTooltip = XperiosLanguage.GetLanguageString("MaximumFrequencyUnit_ToolTip", "Enter Maximum Frequency Unit")
            End If
            Return strTooltip
        End Get
    End Property
    ''' <summary>
    ''' MinimumFrequencyUnit is a plain integer; 0 counts as empty for visibility.
    ''' </summary>
    <VSEditor("", "MinimumFrequencyUnit")>
    Public Property MinimumFrequencyUnit As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design value of 1, as with the other integer fields.
                return 1
            End If
            If ItemModel IsNot Nothing Then
                ' Returned as stored, with no range check against the maximum.
                return ItemModel.MinimumFrequencyUnit
            End If
            return 0
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.MinimumFrequencyUnit
                ' No MinimumFrequencyUnit_Visible notification is raised; RefreshVisibility covers
                ' it.
                if ChangePropertyValue(ItemModel.MinimumFrequencyUnit, value, "MinimumFrequencyUnit") Then
                ' Example: setting MinimumFrequencyUnit from 0 to 1 in Read mode updates the
                ' number, but its _Visible keeps the stale False until RefreshVisibility runs.
                RaisePropertyChanged("MinimumFrequencyUnit")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' Reached only for attached rows.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Receives the unit count from before the assignment.
                PropertyModified("MinimumFrequencyUnit", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property MinimumFrequencyUnit_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("MinimumFrequencyUnit", strLabelDsc) Then
                ' Untranslated caption: Minimum Frequency Unit.
                strLabelDsc = XperiosLanguage.GetLanguageString("MinimumFrequencyUnit", "Minimum Frequency Unit")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property MinimumFrequencyUnit_Visible As Boolean
        Get
            ' Keyed MinimumFrequencyUnit, so its rule is independent of MaximumFrequencyUnit's.
            Select Case UserCodeCheckVisibility("MinimumFrequencyUnit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' In Read mode a MinimumFrequencyUnit of 0 is hidden.
                        If MinimumFrequencyUnit = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Read mode a count of 0 is shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property MinimumFrequencyUnit_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("MinimumFrequencyUnit")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Minimum Frequency Unit.
                strTooltip = XperiosLanguage.GetLanguageString("MinimumFrequencyUnit_ToolTip", "Enter Minimum Frequency Unit")
            End If
            Return strTooltip
        End Get
    End Property
        ''' <summary>
        ''' The 250-character limit lives only in the attribute; the text is stored as given, with
        ''' no format check.
        ''' </summary>
        <VSEditor("", "MoreInfoURL", MaxLength:=250)>
    Public Property MoreInfoURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Non-empty design text, so a Read-mode preview with no user rule shows the link
                ' field.
                return "(MoreInfoURL Value)"
            End If
            If ItemModel IsNot nothing Then
                ' Returns the stored text unchanged, Nothing included.
                Return ItemModel.MoreInfoURL
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored; "" is stored.
            If value Is Nothing Then
            Else
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.MoreInfoURL
                    ' Only MoreInfoURL is raised; its visibility is refreshed through
                    ' RefreshVisibility.
                    if ChangePropertyValue(ItemModel.MoreInfoURL, value, "MoreInfoURL") Then
                        ' Example: in Read mode, entering a first link updates the text binding,
                        ' but MoreInfoURL_Visible stays False until RefreshVisibility runs.
                        RaisePropertyChanged("MoreInfoURL")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ' Reached only for attached rows.
                        ParentCollection.Modified = true
                    End If
                    Me.Modified = True
                    ' The hook receives the earlier text, Nothing if none was stored.
                    PropertyModified("MoreInfoURL", oldValue, True)
                End If
            End If
        End Set
    End Property

Public ReadOnly Property MoreInfoURL_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("MoreInfoURL", strLabelDsc) Then
                ' Untranslated caption: More Info URL.
                strLabelDsc = XperiosLanguage.GetLanguageString("MoreInfoURL", "More Info URL")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property MoreInfoURL_Visible As Boolean
        Get
            ' Keyed MoreInfoURL. A Show from the hook displays the field even when it is blank.
            Select Case UserCodeCheckVisibility("MoreInfoURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' Nothing and "" both hide the link in Read mode.
                        If MoreInfoURL = "" Then
                            ' Example: in Read mode a stored link is shown, while "" or Nothing
                            ' hides it.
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

    Public ReadOnly Property MoreInfoURL_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("MoreInfoURL")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter More Info URL.
                strTooltip = XperiosLanguage.GetLanguageString("MoreInfoURL_ToolTip", "Enter More Info URL")
            End If
            Return strTooltip
        End Get
    End Property
    ''' <summary>
    ''' Fourth nullable Guid field, following the Activity pattern of a HasValue-filtered getter, a
    ''' setter that raises its _Visible on change, and an _IsChecked companion.
    ''' </summary>
    <VSEditor("", "Prospectus")>
    Public Property Prospectus As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder holds a value, so Prospectus_IsChecked reads True in the
                ' designer.
                return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' An empty Prospectus column skips this return and ends at Nothing, as a missing
                ' model does.
                If ItemModel.Prospectus.HasValue Then
                    return ItemModel.Prospectus
                End If
            End If
            return nothing
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Nullable(Of System.Guid) = ItemModel.Prospectus
                ' Prospectus and Prospectus_Visible are raised only on a real change.
                if ChangePropertyValue(ItemModel.Prospectus, value, "Prospectus") Then
                ' Raising Prospectus_Visible here keeps Read-mode visibility in step: a change
                ' from null to an id shows the field at once.
                RaisePropertyChanged("Prospectus")
                    Me.RaisePropertyChanged("Prospectus_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' Reached only for attached rows.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Example: setting an id on a null Prospectus passes Nothing as the old value.
                PropertyModified("Prospectus", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property Prospectus_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Prospectus", strLabelDsc) Then
                ' The key and the default are both Prospectus, so untranslated the caption is the
                ' field name.
                strLabelDsc = XperiosLanguage.GetLanguageString("Prospectus", "Prospectus")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checked mirrors Prospectus.HasValue, read through the property, so a missing model shows as
    ''' unchecked.
    ''' </summary>
    Public Property Prospectus_IsChecked As Boolean
        Get
            ' Checked means Prospectus holds a value.
            Return Prospectus.HasValue
        End Get
        Set(value As Boolean)
            ' The earlier state is captured for PropertyModified. When a model is loaded, the
            ' assignment below runs the Prospectus setter's path first, including its own
            ' PropertyModified call.
            Dim oldValue As Boolean = Prospectus.HasValue
            If Not value Then
                Prospectus = Nothing
            Else
                Prospectus = Nothing
            End If
            ' Raised on each set, even when nothing changed or no model is loaded.
            Me.RaisePropertyChanged("Prospectus_IsChecked")
            Me.RaisePropertyChanged("Prospectus_Visible")
            PropertyModified("Prospectus_IsChecked", oldValue, True)
        End Set
    End Property

Public ReadOnly Property Prospectus_Visible As Boolean
        Get
            ' Keyed Prospectus, separately from ProspectusDsc and ProspectusItem.
            Select Case UserCodeCheckVisibility("Prospectus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' In Read mode a null Prospectus is hidden.
                        If Prospectus.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Outside Read mode a null Prospectus is shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Prospectus_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("Prospectus")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Prospectus.
                strTooltip = XperiosLanguage.GetLanguageString("Prospectus_ToolTip", "Enter Prospectus")
            End If
            Return strTooltip
        End Get
    End Property
        ''' <summary>
        ''' The 100-character limit lives only in the attribute.
        ''' </summary>
        <VSEditor("", "ProspectusDsc", MaxLength:=100)>
    Public Property ProspectusDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Non-empty design text, so a Read-mode preview with no user rule shows it.
                return "(ProspectusDsc Value)"
            End If
            If ItemModel IsNot nothing Then
                ' Returns the stored text, which may be Nothing.
                Return ItemModel.ProspectusDsc
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored; "" is stored.
            If value Is Nothing Then
            Else
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.ProspectusDsc
                    ' Only ProspectusDsc is raised; its visibility is refreshed through
                    ' RefreshVisibility.
                    if ChangePropertyValue(ItemModel.ProspectusDsc, value, "ProspectusDsc") Then
                        ' Example: in Read mode, filling a blank ProspectusDsc updates its text,
                        ' but ProspectusDsc_Visible keeps its stale False until RefreshVisibility
                        ' runs.
                        RaisePropertyChanged("ProspectusDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ' Reached only for attached rows.
                        ParentCollection.Modified = true
                    End If
                    Me.Modified = True
                    ' Receives the text as it was before this assignment.
                    PropertyModified("ProspectusDsc", oldValue, True)
                End If
            End If
        End Set
    End Property

Public ReadOnly Property ProspectusDsc_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ProspectusDsc", strLabelDsc) Then
                ' Shares the caption Prospectus with the Prospectus field, under its own key.
                strLabelDsc = XperiosLanguage.GetLanguageString("ProspectusDsc", "Prospectus")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property ProspectusDsc_Visible As Boolean
        Get
            ' Keyed ProspectusDsc, so its rule is separate from the Prospectus id's.
            Select Case UserCodeCheckVisibility("ProspectusDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' Nothing and "" both count as empty here.
                        If ProspectusDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Read mode a blank description is shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ProspectusDsc_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("ProspectusDsc")
            If strTooltip = "" Then
                ' Untranslated, this gives the same text as the Prospectus tooltip, Enter
                ' Prospectus.
                strTooltip = XperiosLanguage.GetLanguageString("ProspectusDsc_ToolTip", "Enter Prospectus")
            End If
            Return strTooltip
        End Get
    End Property
    ''' <summary>
    ''' This Guid is not nullable, unlike the other Guid fields, and has no _IsChecked companion.
    ''' </summary>
    <VSEditor("", "ProspectusItem")>
    Public Property ProspectusItem As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode this returns a parsed constant before ItemModel is read.
                return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' The stored Guid is returned directly; there is no HasValue step because the type
                ' cannot be null.
                return ItemModel.ProspectusItem
            End If
            ' In VB, Nothing for a Guid is its default value, not a null, so a missing model still
            ' yields a Guid.
            return nothing
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Guid = ItemModel.ProspectusItem
                ' No ProspectusItem_Visible notification is raised; its default rule does not
                ' depend on the value.
                if ChangePropertyValue(ItemModel.ProspectusItem, value, "ProspectusItem") Then
                ' Example: assigning a different Guid raises ProspectusItem. Assigning the same
                ' Guid raises nothing but still marks the row modified.
                RaisePropertyChanged("ProspectusItem")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' Reached only for attached rows.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The hook receives the earlier Guid, which for a non-nullable field is a Guid
                ' value rather than Nothing.
                PropertyModified("ProspectusItem", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property ProspectusItem_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ProspectusItem", strLabelDsc) Then
                ' Untranslated caption: Prospectus Item.
                strLabelDsc = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get
            ' Keyed ProspectusItem. A Hide from the hook is the only result here that hides it.
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without a user rule ProspectusItem is shown in every mode, since the Guid is
                    ' never tested for empty.
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("ProspectusItem")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Prospectus Item.
                strTooltip = XperiosLanguage.GetLanguageString("ProspectusItem_ToolTip", "Enter Prospectus Item")
            End If
            Return strTooltip
        End Get
    End Property
        ''' <summary>
        ''' The 4000-character limit lives only in the attribute.
        ''' </summary>
        <VSEditor("", "PurchaseNotes", MaxLength:=4000)>
    Public Property PurchaseNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Non-empty design text, so a Read-mode preview with no user rule shows the notes.
                return "(PurchaseNotes Value)"
            End If
            If ItemModel IsNot nothing Then
                ' Returns the stored notes, Nothing included.
                Return ItemModel.PurchaseNotes
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored; "" is stored.
            If value Is Nothing Then
            Else
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.PurchaseNotes
                    ' Only PurchaseNotes is raised; its visibility is refreshed through
                    ' RefreshVisibility.
                    if ChangePropertyValue(ItemModel.PurchaseNotes, value, "PurchaseNotes") Then
                        ' Example: in Read mode, adding notes to a blank field updates the text,
                        ' but PurchaseNotes_Visible stays False until RefreshVisibility runs.
                        RaisePropertyChanged("PurchaseNotes")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ' Reached only for attached rows.
                        ParentCollection.Modified = true
                    End If
                    Me.Modified = True
                    ' Receives the notes as they stood before the assignment.
                    PropertyModified("PurchaseNotes", oldValue, True)
                End If
            End If
        End Set
    End Property

Public ReadOnly Property PurchaseNotes_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("PurchaseNotes", strLabelDsc) Then
                ' Untranslated caption: Purchase Notes.
                strLabelDsc = XperiosLanguage.GetLanguageString("PurchaseNotes", "Purchase Notes")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property PurchaseNotes_Visible As Boolean
        Get
            ' Keyed PurchaseNotes. Show from the hook displays even blank notes in Read mode.
            Select Case UserCodeCheckVisibility("PurchaseNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' Nothing and "" both hide the notes in Read mode.
                        If PurchaseNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Read mode blank notes are shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PurchaseNotes_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("PurchaseNotes")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Purchase Notes.
                strTooltip = XperiosLanguage.GetLanguageString("PurchaseNotes_ToolTip", "Enter Purchase Notes")
            End If
            Return strTooltip
        End Get
    End Property
    ''' <summary>
    ''' Boolean field: False is a real value, so the default visibility rule never hides it.
    ''' </summary>
    <VSEditor("", "RequiresQuantity")>
    Public Property RequiresQuantity As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode this reads False; the field still shows, since its default rule
                ' does not read the value.
                return False
            End If
            If ItemModel IsNot Nothing Then
                ' Returned as stored. A missing model also reads as False.
                return ItemModel.RequiresQuantity
            End If
            return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.RequiresQuantity
                ' Example: switching from False to True raises RequiresQuantity. Setting False
                ' over False raises nothing but still marks the row modified.
                if ChangePropertyValue(ItemModel.RequiresQuantity, value, "RequiresQuantity") Then
                ' No _Visible raise follows, and none is needed, because RequiresQuantity_Visible
                ' does not read the value.
                RaisePropertyChanged("RequiresQuantity")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' Reached only for attached rows.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The hook receives the earlier flag.
                PropertyModified("RequiresQuantity", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property RequiresQuantity_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("RequiresQuantity", strLabelDsc) Then
                ' Untranslated caption: Requires Quantity.
                strLabelDsc = XperiosLanguage.GetLanguageString("RequiresQuantity", "Requires Quantity")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property RequiresQuantity_Visible As Boolean
        Get
            ' Keyed RequiresQuantity in the user hook.
            Select Case UserCodeCheckVisibility("RequiresQuantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so only a user Hide rule hides RequiresQuantity.
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property RequiresQuantity_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("RequiresQuantity")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Requires Quantity.
                strTooltip = XperiosLanguage.GetLanguageString("RequiresQuantity_ToolTip", "Enter Requires Quantity")
            End If
            Return strTooltip
        End Get
    End Property
    ''' <summary>
    ''' StartDateOption is a plain integer; 0 counts as empty for visibility.
    ''' </summary>
    <VSEditor("", "StartDateOption")>
    Public Property StartDateOption As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design value of 1, as with the other integer fields.
                return 1
            End If
            If ItemModel IsNot Nothing Then
                ' Returned as stored. 0 is what a missing model also reads as.
                return ItemModel.StartDateOption
            End If
            return 0
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.StartDateOption
                ' No StartDateOption_Visible notification is raised; RefreshVisibility covers it.
                if ChangePropertyValue(ItemModel.StartDateOption, value, "StartDateOption") Then
                ' Example: changing StartDateOption from 0 to 2 in Read mode updates the value,
                ' while the field stays hidden until RefreshVisibility re-raises its _Visible.
                RaisePropertyChanged("StartDateOption")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' Reached only for attached rows.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The hook receives the earlier option number.
                PropertyModified("StartDateOption", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property StartDateOption_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("StartDateOption", strLabelDsc) Then
                ' Untranslated caption: Start Date Option.
                strLabelDsc = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property StartDateOption_Visible As Boolean
        Get
            ' Keyed StartDateOption. Show and Hide from the hook override the zero test.
            Select Case UserCodeCheckVisibility("StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' In Read mode a StartDateOption of 0 is hidden and any other number is
                        ' shown.
                        If StartDateOption = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Read mode an option of 0 is shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDateOption_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("StartDateOption")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Start Date Option.
                strTooltip = XperiosLanguage.GetLanguageString("StartDateOption_ToolTip", "Enter Start Date Option")
            End If
            Return strTooltip
        End Get
    End Property
    ''' <summary>
    ''' Boolean field: False is a real value, so the default visibility rule never hides it.
    ''' </summary>
    <VSEditor("", "TeacherApprovalRequired")>
    Public Property TeacherApprovalRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design value of False still leaves the field visible under the default rule.
                return False
            End If
            If ItemModel IsNot Nothing Then
                ' Returned as stored. A missing model reads as False, like a stored False.
                return ItemModel.TeacherApprovalRequired
            End If
            return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.TeacherApprovalRequired
                ' Example: ticking the flag on a record holding False raises
                ' TeacherApprovalRequired. Repeating the same value raises nothing but still flags
                ' the row.
                if ChangePropertyValue(ItemModel.TeacherApprovalRequired, value, "TeacherApprovalRequired") Then
                ' Only the value is raised, because TeacherApprovalRequired_Visible does not
                ' depend on it.
                RaisePropertyChanged("TeacherApprovalRequired")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' Reached only for attached rows.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The hook receives the earlier flag.
                PropertyModified("TeacherApprovalRequired", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property TeacherApprovalRequired_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("TeacherApprovalRequired", strLabelDsc) Then
                ' Untranslated caption: Teacher Approval Required.
                strLabelDsc = XperiosLanguage.GetLanguageString("TeacherApprovalRequired", "Teacher Approval Required")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property TeacherApprovalRequired_Visible As Boolean
        Get
            ' Keyed TeacherApprovalRequired in the user hook.
            Select Case UserCodeCheckVisibility("TeacherApprovalRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so only a user Hide rule hides
                    ' TeacherApprovalRequired.
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherApprovalRequired_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("TeacherApprovalRequired")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Teacher Approval Required.
                strTooltip = XperiosLanguage.GetLanguageString("TeacherApprovalRequired_ToolTip", "Enter Teacher Approval Required")
            End If
            Return strTooltip
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid: Nothing is returned both for a missing model and for a record with no
    ''' TeacherID.
    ''' </summary>
    <VSEditor("", "TeacherID")>
    Public Property TeacherID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder has a value, so TeacherID_IsChecked reads True in the designer.
                return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' An empty TeacherID column skips this return and ends at Nothing.
                If ItemModel.TeacherID.HasValue Then
                    return ItemModel.TeacherID
                End If
            End If
            return nothing
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Nullable(Of System.Guid) = ItemModel.TeacherID
                ' TeacherID and TeacherID_Visible are raised only on a real change.
                if ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
                ' Raising TeacherID_Visible with the value keeps Read mode in step: clearing the
                ' id hides the field at once.
                RaisePropertyChanged("TeacherID")
                    Me.RaisePropertyChanged("TeacherID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' Reached only for attached rows.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Example: replacing one teacher id with another passes the first id as oldValue.
                PropertyModified("TeacherID", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property TeacherID_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("TeacherID", strLabelDsc) Then
                ' Untranslated caption: Teacher ID.
                strLabelDsc = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checked mirrors TeacherID.HasValue, read through the property, so a missing model shows as
    ''' unchecked.
    ''' </summary>
    Public Property TeacherID_IsChecked As Boolean
        Get
            ' Checked means TeacherID holds a value.
            Return TeacherID.HasValue
        End Get
        Set(value As Boolean)
            ' The earlier state is captured for PropertyModified. When a model is loaded, the
            ' assignment below runs the TeacherID setter, which makes its own PropertyModified
            ' call first.
            Dim oldValue As Boolean = TeacherID.HasValue
            If Not value Then
                TeacherID = Nothing
            Else
                TeacherID = Nothing
            End If
            ' Raised on each set, even when no model is loaded and the assignment was dropped.
            Me.RaisePropertyChanged("TeacherID_IsChecked")
            Me.RaisePropertyChanged("TeacherID_Visible")
            PropertyModified("TeacherID_IsChecked", oldValue, True)
        End Set
    End Property

Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            ' Keyed TeacherID. A Show from the hook displays the field even with no teacher
            ' stored.
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' In Read mode a null TeacherID is hidden.
                        If TeacherID.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Outside Read mode a null TeacherID is shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("TeacherID")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Teacher ID.
                strTooltip = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            End If
            Return strTooltip
        End Get
    End Property
    ''' <summary>
    ''' Each of the six terms has its own integer count. A term with 0 sessions is hidden in Read
    ''' mode, e.g. Term1Sessions 0 is hidden and 10 is shown.
    ''' </summary>
    <VSEditor("", "Term1Sessions")>
    Public Property Term1Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design value of 1, so each term count is non-zero in a Read-mode preview.
                return 1
            End If
            If ItemModel IsNot Nothing Then
                ' Returned as stored; a missing model reads as 0, which Term1Sessions_Visible
                ' treats as empty.
                return ItemModel.Term1Sessions
            End If
            return 0
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.Term1Sessions
                ' No Term1Sessions_Visible notification is raised; RefreshVisibility covers it.
                if ChangePropertyValue(ItemModel.Term1Sessions, value, "Term1Sessions") Then
                ' Example: changing Term1Sessions from 0 to 10 in Read mode updates the count, but
                ' the field stays hidden until RefreshVisibility runs.
                RaisePropertyChanged("Term1Sessions")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' Reached only for attached rows.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The hook receives the count from before the assignment, for example 0 on a first
                ' entry.
                PropertyModified("Term1Sessions", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property Term1Sessions_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Term1Sessions", strLabelDsc) Then
                ' Untranslated caption: Term 1 Sessions.
                strLabelDsc = XperiosLanguage.GetLanguageString("Term1Sessions", "Term 1 Sessions")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property Term1Sessions_Visible As Boolean
        Get
            ' Keyed Term1Sessions. Each term has its own key, so rules can hide individual terms.
            Select Case UserCodeCheckVisibility("Term1Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' Example: in Read mode a count of 0 hides the field and 10 shows it.
                        If Term1Sessions = 0 Then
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

    Public ReadOnly Property Term1Sessions_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("Term1Sessions")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Term 1 Sessions.
                strTooltip = XperiosLanguage.GetLanguageString("Term1Sessions_ToolTip", "Enter Term 1 Sessions")
            End If
            Return strTooltip
        End Get
    End Property
    ''' <summary>
    ''' Term2Sessions through Term6Sessions repeat the Term1Sessions pattern: a plain integer,
    ''' design value 1, and 0 treated as empty in Read mode.
    ''' </summary>
    <VSEditor("", "Term2Sessions")>
    Public Property Term2Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                return 1
            End If
            If ItemModel IsNot Nothing Then
                ' Returned as stored; a missing model reads as 0.
                return ItemModel.Term2Sessions
            End If
            return 0
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.Term2Sessions
                ' No Term2Sessions_Visible notification is raised; RefreshVisibility covers it.
                if ChangePropertyValue(ItemModel.Term2Sessions, value, "Term2Sessions") Then
                ' Example: setting Term2Sessions from 0 to 8 in Read mode updates the count, while
                ' the field stays hidden until RefreshVisibility runs.
                RaisePropertyChanged("Term2Sessions")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ' Reached only for attached rows.
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The hook receives the earlier count.
                PropertyModified("Term2Sessions", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property Term2Sessions_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Term2Sessions", strLabelDsc) Then
                ' Untranslated caption: Term 2 Sessions.
                strLabelDsc = XperiosLanguage.GetLanguageString("Term2Sessions", "Term 2 Sessions")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property Term2Sessions_Visible As Boolean
        Get
            ' Keyed Term2Sessions, independent of the other terms.
            Select Case UserCodeCheckVisibility("Term2Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' In Read mode a Term2Sessions of 0 is hidden.
                        If Term2Sessions = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Read mode a count of 0 is shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Term2Sessions_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("Term2Sessions")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Term 2 Sessions.
                strTooltip = XperiosLanguage.GetLanguageString("Term2Sessions_ToolTip", "Enter Term 2 Sessions")
            End If
            Return strTooltip
        End Get
    End Property
    <VSEditor("", "Term3Sessions")>
    Public Property Term3Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                return 1
            End If
            If ItemModel IsNot Nothing Then
                ' Returned as stored; a missing model reads as 0.
                return ItemModel.Term3Sessions
            End If
            return 0
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.Term3Sessions
                ' No Term3Sessions_Visible notification is raised; RefreshVisibility covers it.
                if ChangePropertyValue(ItemModel.Term3Sessions, value, "Term3Sessions") Then
                ' Example: a change from 0 to 6 updates the count at once, while Read-mode
                ' visibility waits for RefreshVisibility.
                RaisePropertyChanged("Term3Sessions")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The hook receives the earlier count.
                PropertyModified("Term3Sessions", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property Term3Sessions_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Term3Sessions", strLabelDsc) Then
                ' Untranslated caption: Term 3 Sessions.
                strLabelDsc = XperiosLanguage.GetLanguageString("Term3Sessions", "Term 3 Sessions")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property Term3Sessions_Visible As Boolean
        Get
            ' Keyed Term3Sessions.
            Select Case UserCodeCheckVisibility("Term3Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' In Read mode a Term3Sessions of 0 is hidden.
                        If Term3Sessions = 0 Then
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

    Public ReadOnly Property Term3Sessions_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("Term3Sessions")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Term 3 Sessions.
                strTooltip = XperiosLanguage.GetLanguageString("Term3Sessions_ToolTip", "Enter Term 3 Sessions")
            End If
            Return strTooltip
        End Get
    End Property
    <VSEditor("", "Term4Sessions")>
    Public Property Term4Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                return 1
            End If
            If ItemModel IsNot Nothing Then
                ' Returned as stored; a missing model reads as 0.
                return ItemModel.Term4Sessions
            End If
            return 0
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.Term4Sessions
                ' No Term4Sessions_Visible notification is raised; RefreshVisibility covers it.
                if ChangePropertyValue(ItemModel.Term4Sessions, value, "Term4Sessions") Then
                ' Example: setting 4 over 4 raises nothing here, but the flags below are still
                ' set.
                RaisePropertyChanged("Term4Sessions")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The hook receives the earlier count.
                PropertyModified("Term4Sessions", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property Term4Sessions_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Term4Sessions", strLabelDsc) Then
                ' Untranslated caption: Term 4 Sessions.
                strLabelDsc = XperiosLanguage.GetLanguageString("Term4Sessions", "Term 4 Sessions")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property Term4Sessions_Visible As Boolean
        Get
            ' Keyed Term4Sessions.
            Select Case UserCodeCheckVisibility("Term4Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' In Read mode a Term4Sessions of 0 is hidden.
                        If Term4Sessions = 0 Then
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

    Public ReadOnly Property Term4Sessions_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("Term4Sessions")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Term 4 Sessions.
                strTooltip = XperiosLanguage.GetLanguageString("Term4Sessions_ToolTip", "Enter Term 4 Sessions")
            End If
            Return strTooltip
        End Get
    End Property
    <VSEditor("", "Term5Sessions")>
    Public Property Term5Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                return 1
            End If
            If ItemModel IsNot Nothing Then
                ' Returned as stored; a missing model reads as 0.
                return ItemModel.Term5Sessions
            End If
            return 0
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.Term5Sessions
                ' No Term5Sessions_Visible notification is raised; RefreshVisibility covers it.
                if ChangePropertyValue(ItemModel.Term5Sessions, value, "Term5Sessions") Then
                ' Example: a change from 3 to 0 updates the count, while in Read mode the field
                ' stays visible until RefreshVisibility re-raises Term5Sessions_Visible.
                RaisePropertyChanged("Term5Sessions")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The hook receives the earlier count.
                PropertyModified("Term5Sessions", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property Term5Sessions_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Term5Sessions", strLabelDsc) Then
                ' Untranslated caption: Term 5 Sessions.
                strLabelDsc = XperiosLanguage.GetLanguageString("Term5Sessions", "Term 5 Sessions")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property Term5Sessions_Visible As Boolean
        Get
            ' Keyed Term5Sessions.
            Select Case UserCodeCheckVisibility("Term5Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' In Read mode a Term5Sessions of 0 is hidden.
                        If Term5Sessions = 0 Then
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

    Public ReadOnly Property Term5Sessions_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("Term5Sessions")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Term 5 Sessions.
                strTooltip = XperiosLanguage.GetLanguageString("Term5Sessions_ToolTip", "Enter Term 5 Sessions")
            End If
            Return strTooltip
        End Get
    End Property
    <VSEditor("", "Term6Sessions")>
    Public Property Term6Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                return 1
            End If
            If ItemModel IsNot Nothing Then
                ' Returned as stored; a missing model reads as 0.
                return ItemModel.Term6Sessions
            End If
            return 0
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.Term6Sessions
                ' No Term6Sessions_Visible notification is raised; RefreshVisibility covers it.
                if ChangePropertyValue(ItemModel.Term6Sessions, value, "Term6Sessions") Then
                ' Example: a change from 0 to 12 updates the count at once, while Read-mode
                ' visibility follows only after RefreshVisibility.
                RaisePropertyChanged("Term6Sessions")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The hook receives the earlier count.
                PropertyModified("Term6Sessions", oldValue, True)
            End If
        End Set
    End Property

Public ReadOnly Property Term6Sessions_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Term6Sessions", strLabelDsc) Then
                ' Untranslated caption: Term 6 Sessions.
                strLabelDsc = XperiosLanguage.GetLanguageString("Term6Sessions", "Term 6 Sessions")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property Term6Sessions_Visible As Boolean
        Get
            ' Keyed Term6Sessions.
            Select Case UserCodeCheckVisibility("Term6Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' In Read mode a Term6Sessions of 0 is hidden.
                        If Term6Sessions = 0 Then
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

    Public ReadOnly Property Term6Sessions_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("Term6Sessions")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Term 6 Sessions.
                strTooltip = XperiosLanguage.GetLanguageString("Term6Sessions_ToolTip", "Enter Term 6 Sessions")
            End If
            Return strTooltip
        End Get
    End Property
        ''' <summary>
        ''' The 200-character limit lives only in the attribute.
        ''' </summary>
        <VSEditor("", "Title", MaxLength:=200)>
    Public Property Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Non-empty design text, so a Read-mode preview with no user rule shows the title.
                return "(Title Value)"
            End If
            If ItemModel IsNot nothing Then
                ' Returns the stored title, which may be Nothing.
                Return ItemModel.Title
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored, so Title cannot be nulled from here; "" is stored.
            If value Is Nothing Then
            Else
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.Title
                    ' Only Title is raised; its visibility is refreshed through RefreshVisibility.
                    if ChangePropertyValue(ItemModel.Title, value, "Title") Then
                        ' Example: in Read mode, giving a blank Title its first text updates the
                        ' binding, but Title_Visible stays False until RefreshVisibility runs.
                        RaisePropertyChanged("Title")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ' Reached only for attached rows.
                        ParentCollection.Modified = true
                    End If
                    Me.Modified = True
                    ' The hook receives the title as it stood before the assignment.
                    PropertyModified("Title", oldValue, True)
                End If
            End If
        End Set
    End Property

Public ReadOnly Property Title_Label as String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Title", strLabelDsc) Then
                ' The key and the default are both Title, so untranslated the caption is the field
                ' name.
                strLabelDsc = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return strLabelDsc
        End Get
    End Property

Public ReadOnly Property Title_Visible As Boolean
        Get
            ' Keyed Title. A Show from the hook displays a blank title even in Read mode.
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.enumViewMode.Read Then
                        ' Nothing and "" both hide the title in Read mode.
                        If Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Read mode a blank title is shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Title_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("Title")
            If strTooltip = "" Then
                ' Untranslated, the tooltip reads Enter Title.
                strTooltip = XperiosLanguage.GetLanguageString("Title_ToolTip", "Enter Title")
            End If
            Return strTooltip
        End Get
    End Property
    #End Region

    #Region "Methods"
    ''' <summary>
    ''' A row defers to its parent collection for the root. A row without a parent, including every
    ''' design-mode row, returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' A detached row built outside design mode still has its parent reference, so only
            ' rows with no parent at all reach this branch.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                ' The root is looked up on each read rather than cached, so a row and its
                ' collection report the same root at any moment.
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property
    #End Region

End Class
