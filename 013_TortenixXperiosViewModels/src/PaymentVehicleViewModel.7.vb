' Exposes the schedule-line fields of the PaymentVehicle item to bound views. Each field is a
' nullable Guid held on ItemModel, with label, checkbox, visibility and tooltip properties around
' it. Writes go through the value property's setter. It stores the new value via
' ChangePropertyValue and raises notifications for the value and its visibility. It then marks
' ItemModel, the parent collection when Attached, and this view model as modified, and reports the
' earlier value to PropertyModified. The checkbox properties read and write only through the value
' property, so they share those side effects. Labels, tooltips and visibility ask user-defined
' overrides first, then fall back to language strings or a view-mode rule.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PaymentVehicleViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Decides whether the line-1 control shows. A user-code answer of Hide or Show wins outright,
    ''' and only Notspecified falls through to the view-mode rule below.
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine1_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is queried with the bare field name as its key, the same
            ' name used for the label and tooltip lookups.
            Select Case UserCodeCheckVisibility("PaymentScheduleLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '
                    ' You may check any properties to get requested visibility
                    If ViewMode = ViewModeEnum.NewItem Then
                        ' Display if a value was set
                        Return PaymentScheduleLine1.HasValue
                    Else
                        ' Show always
                        Return True
                    End If
            End Select
            ' Reached only when the check yields a value other than the three handled cases, and
            ' the control is then hidden.
            Return False
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine1"/>    
    ReadOnly Property PaymentScheduleLine1_ToolTip As String
        Get
            'Verify if user has created ToolTip
            Dim Tip = UserDefinedToolTip("PaymentScheduleLine1")
            ' In Visual Basic a comparison with "" is also True when Tip is Nothing, so a missing
            ' user tooltip and a blank one both fall back to the language string.
            If Tip = "" Then
                ' The language key is the field name plus the _ToolTip suffix, and the English
                ' text is passed alongside it to GetLanguageString.
                Tip = XperiosLanguage.GetLanguageString("PaymentScheduleLine1_ToolTip", "Enter Payment Schedule Line 1")
            End If

            Return Tip
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine10" />
    <VSEditor("tblPaymentVehicle", "PaymentScheduleLine10")>
    Public Property PaymentScheduleLine10() As Guid?
        Get
            ' In design mode the getter returns a fixed parsed Guid before ItemModel is read, so a
            ' designer gets a non-null value even with no item loaded.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no ItemModel the field reads as Nothing, which in turn makes
            ' PaymentScheduleLine10_IsChecked read False.
            If ItemModel Is Nothing Then Return Nothing
            ' A null stored value comes back as Nothing, and any other value is returned as
            ' stored.
            Return If(ItemModel.PaymentScheduleLine10, Nothing)
        End Get
        Set(v As Guid?)
            ' Assignments made while ItemModel is Nothing are dropped silently: no notification is
            ' raised, no modified flag is set and PropertyModified is not called.
            If ItemModel Is Nothing Then Return

            ' Captured before ChangePropertyValue runs, so PropertyModified below receives the
            ' value as it was before this assignment.
            Dim OldValue As Guid? = ItemModel.PaymentScheduleLine10

            ' Notifications fire only when ChangePropertyValue returns True. The _Visible
            ' notification is needed because, for new items, visibility depends on whether this
            ' field has a value.
            If ChangePropertyValue(ItemModel.PaymentScheduleLine10, v, "PaymentScheduleLine10") Then
                RaisePropertyChanged("PaymentScheduleLine10")
                RaisePropertyChanged("PaymentScheduleLine10_Visible")
            End If

            ' This and the following steps sit outside the If above. Assigning the value the field
            ' already holds therefore still marks ItemModel, the collection and this view model as
            ' modified, and still calls PropertyModified.
            ItemModel.MarkAsModified()
            ' ParentCollection is touched only while Attached, so a detached item updates only its
            ' own flags.
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            ' Reports the field name with the value captured before the change; for example,
            ' replacing a stored Guid A with B passes A here.
            PropertyModified("PaymentScheduleLine10", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A label from UserGetLabelDsc takes priority, and the language string keyed by the bare field
    ''' name is used only when that call returns False.
    ''' </summary>
    ReadOnly Property PaymentScheduleLine10_Label As String
        Get
            'Try Get translated string
            Dim LanguageStr As String = ""
            ' LanguageStr is handed to UserGetLabelDsc, and when that call returns True, whatever
            ' LanguageStr then holds is returned unchanged.
            If Not UserGetLabelDsc("PaymentScheduleLine10", LanguageStr) Then
                LanguageStr = XperiosLanguage.GetLanguageString("PaymentScheduleLine10", "Payment Schedule Line 1 0")
            End If
            Return LanguageStr
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the field: ticked means a Guid is stored, and unticked means Nothing.
    ''' </summary>
    Property PaymentScheduleLine10_IsChecked As Boolean
        Get
            Return PaymentScheduleLine10.HasValue
        End Get
        Set(value As Boolean)

            ' OldValue is the Boolean ticked state, not the Guid, so PropertyModified below
            ' reports True or False under the _IsChecked name.
            Dim OldValue = PaymentScheduleLine10.HasValue

            ' Unticking goes through the value property's setter, which clears the Guid in
            ' ItemModel and runs that setter's notifications and modified flags. For example,
            ' unticking a line holding Guid A records A under PaymentScheduleLine10 and then True
            ' under PaymentScheduleLine10_IsChecked.
            If Not value Then
                PaymentScheduleLine10 = Nothing
            Else
                ' Ticking keeps the stored link; only an empty box stays empty.
                If Not PaymentScheduleLine10.HasValue Then PaymentScheduleLine10 = Nothing
            End If

            ' The value setter never raises the _IsChecked notification, so this setter raises it
            ' itself for bound checkboxes to refresh. Both notifications are sent whether or not
            ' the ticked state changed.
            RaisePropertyChanged("PaymentScheduleLine10_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine10_Visible")
            PropertyModified("PaymentScheduleLine10_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Line-10 visibility follows the same precedence: a user-code Hide or Show decides first, then
    ''' the view mode.
    ''' </summary>
    ReadOnly Property PaymentScheduleLine10_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentScheduleLine10")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' For a new item the control appears only once a Guid is stored, which is why the
                ' value setter raises PaymentScheduleLine10_Visible when the value changes.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '
                    ' You may check any properties to get requested visibility
                    If ViewMode = ViewModeEnum.NewItem Then
                        ' Display if a value was set
                        Return PaymentScheduleLine10.HasValue
                    Else
                        ' Show always
                        Return True
                    End If
            End Select
            ' Hides the control when the visibility check returns none of the handled values.
            Return False
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine10"/>    
    ReadOnly Property PaymentScheduleLine10_ToolTip As String
        Get
            'Verify if user has created ToolTip
            Dim Tip = UserDefinedToolTip("PaymentScheduleLine10")
            ' Both a Nothing and a blank user tooltip reach this branch, because the Visual Basic
            ' comparison with "" treats them alike.
            If Tip = "" Then
                ' The key carries the _ToolTip suffix, so it never collides with the label key
                ' PaymentScheduleLine10 used in the label property.
                Tip = XperiosLanguage.GetLanguageString("PaymentScheduleLine10_ToolTip", "Enter Payment Schedule Line 1 0")
            End If

            Return Tip
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine11" />
    <VSEditor("tblPaymentVehicle", "PaymentScheduleLine11")>
    Public Property PaymentScheduleLine11() As Guid?
        Get
            ' The design-mode check comes first so the designer never depends on ItemModel being
            ' loaded.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return If(ItemModel.PaymentScheduleLine11, Nothing)
        End Get
        Set(v As Guid?)
            ' Without ItemModel the assignment is ignored. A PaymentScheduleLine11_IsChecked
            ' setter calling this still raises its own notifications and PropertyModified
            ' afterwards.
            If ItemModel Is Nothing Then Return

            ' Read directly from ItemModel rather than through the getter, so the design-mode
            ' branch cannot affect the recorded old value.
            Dim OldValue As Guid? = ItemModel.PaymentScheduleLine11

            ' Only a change accepted by ChangePropertyValue raises the value and visibility
            ' notifications. The modified flags below are set either way.
            If ChangePropertyValue(ItemModel.PaymentScheduleLine11, v, "PaymentScheduleLine11") Then
                RaisePropertyChanged("PaymentScheduleLine11")
                RaisePropertyChanged("PaymentScheduleLine11_Visible")
            End If

            ' ItemModel, then the parent collection when Attached, then this view model are
            ' flagged in that order, before PropertyModified is told of the change.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified("PaymentScheduleLine11", OldValue, True)
        End Set
    End Property

    ReadOnly Property PaymentScheduleLine11_Label As String
        Get
            'Try Get translated string
            Dim LanguageStr As String = ""
            ' Falls back to the language string keyed by the field name only when UserGetLabelDsc
            ' returns False.
            If Not UserGetLabelDsc("PaymentScheduleLine11", LanguageStr) Then
                LanguageStr = XperiosLanguage.GetLanguageString("PaymentScheduleLine11", "Payment Schedule Line 1 1")
            End If
            Return LanguageStr
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes PaymentScheduleLine11 rather than ItemModel, so the design-mode and
    ''' missing-model rules of that property apply here too.
    ''' </summary>
    Property PaymentScheduleLine11_IsChecked As Boolean
        Get
            Return PaymentScheduleLine11.HasValue
        End Get
        Set(value As Boolean)

            Dim OldValue = PaymentScheduleLine11.HasValue

            ' Unticking assigns Nothing through PaymentScheduleLine11, so the Guid is cleared in
            ' ItemModel and that setter's flags and PropertyModified call run before this setter's
            ' own.
            If Not value Then
                PaymentScheduleLine11 = Nothing
            Else
                ' Ticking keeps the stored link; only an empty box stays empty.
                If Not PaymentScheduleLine11.HasValue Then PaymentScheduleLine11 = Nothing
            End If

            ' Sent unconditionally, so bindings refresh even when the assignment above changed
            ' nothing.
            RaisePropertyChanged("PaymentScheduleLine11_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine11_Visible")
            PropertyModified("PaymentScheduleLine11_IsChecked", OldValue, True)
        End Set
    End Property

    ReadOnly Property PaymentScheduleLine11_Visible As Boolean
        Get
            ' User code is consulted on every read, and nothing is cached between calls.
            Select Case UserCodeCheckVisibility("PaymentScheduleLine11")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '
                    ' You may check any properties to get requested visibility
                    If ViewMode = ViewModeEnum.NewItem Then
                        ' Display if a value was set
                        Return PaymentScheduleLine11.HasValue
                    Else
                        ' Show always
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine11"/>    
    ReadOnly Property PaymentScheduleLine11_ToolTip As String
        Get
            'Verify if user has created ToolTip
            Dim Tip = UserDefinedToolTip("PaymentScheduleLine11")
            ' Any non-blank user tooltip is returned as is, with no language lookup.
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("PaymentScheduleLine11_ToolTip", "Enter Payment Schedule Line 1 1")
            End If

            Return Tip
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine12" />
    <VSEditor("tblPaymentVehicle", "PaymentScheduleLine12")>
    Public Property PaymentScheduleLine12() As Guid?
        Get
            ' In design mode a fixed parsed Guid is returned, so bindings to
            ' PaymentScheduleLine12_IsChecked read True there.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' A null field stays Nothing, and a stored Guid is passed through.
            Return If(ItemModel.PaymentScheduleLine12, Nothing)
        End Get
        Set(v As Guid?)
            If ItemModel Is Nothing Then Return

            ' Kept for PropertyModified, which needs the value before ChangePropertyValue writes
            ' the new one.
            Dim OldValue As Guid? = ItemModel.PaymentScheduleLine12

            ' The _Visible notification goes with the value notification because visibility for
            ' new items is derived from HasValue of this field.
            If ChangePropertyValue(ItemModel.PaymentScheduleLine12, v, "PaymentScheduleLine12") Then
                RaisePropertyChanged("PaymentScheduleLine12")
                RaisePropertyChanged("PaymentScheduleLine12_Visible")
            End If

            ItemModel.MarkAsModified()
            ' The collection is flagged only while Attached, so a detached item does not reach
            ' ParentCollection.
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            ' The name passed is the plain field name; the checkbox setter reports separately
            ' under PaymentScheduleLine12_IsChecked.
            PropertyModified("PaymentScheduleLine12", OldValue, True)
        End Set
    End Property

    ReadOnly Property PaymentScheduleLine12_Label As String
        Get
            'Try Get translated string
            Dim LanguageStr As String = ""
            ' The user label wins when UserGetLabelDsc returns True; otherwise the translated
            ' string for PaymentScheduleLine12 is used.
            If Not UserGetLabelDsc("PaymentScheduleLine12", LanguageStr) Then
                LanguageStr = XperiosLanguage.GetLanguageString("PaymentScheduleLine12", "Payment Schedule Line 1 2")
            End If
            Return LanguageStr
        End Get
    End Property

    Property PaymentScheduleLine12_IsChecked As Boolean
        Get
            Return PaymentScheduleLine12.HasValue
        End Get
        Set(value As Boolean)

            ' Captures ticked or unticked before any assignment, so PropertyModified gets the
            ' earlier Boolean state.
            Dim OldValue = PaymentScheduleLine12.HasValue

            ' A False value clears the field through its setter, which runs the full modified
            ' chain on ItemModel, ParentCollection and this view model.
            If Not value Then
                PaymentScheduleLine12 = Nothing
            Else
                ' Ticking keeps the stored link; only an empty box stays empty.
                If Not PaymentScheduleLine12.HasValue Then PaymentScheduleLine12 = Nothing
            End If

            ' The value setter does not raise the _IsChecked notification, so it is raised here
            ' for checkbox bindings.
            RaisePropertyChanged("PaymentScheduleLine12_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine12_Visible")
            PropertyModified("PaymentScheduleLine12_IsChecked", OldValue, True)
        End Set
    End Property

    ReadOnly Property PaymentScheduleLine12_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentScheduleLine12")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '
                    ' You may check any properties to get requested visibility
                    If ViewMode = ViewModeEnum.NewItem Then
                        ' Display if a value was set
                        Return PaymentScheduleLine12.HasValue
                    Else
                        ' Show always
                        Return True
                    End If
            End Select
            ' Any check result outside the three handled cases leaves the control hidden.
            Return False
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine12"/>    
    ReadOnly Property PaymentScheduleLine12_ToolTip As String
        Get
            'Verify if user has created ToolTip
            Dim Tip = UserDefinedToolTip("PaymentScheduleLine12")
            ' A Nothing or "" user tooltip both fall back to the translated text.
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("PaymentScheduleLine12_ToolTip", "Enter Payment Schedule Line 1 2")
            End If

            Return Tip
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine2" />
    <VSEditor("tblPaymentVehicle", "PaymentScheduleLine2")>
    Public Property PaymentScheduleLine2() As Guid?
        Get
            ' Design mode yields a fixed parsed Guid before any ItemModel access.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return If(ItemModel.PaymentScheduleLine2, Nothing)
        End Get
        Set(v As Guid?)
            ' A missing ItemModel turns the assignment into a no-op without notifications.
            If ItemModel Is Nothing Then Return

            Dim OldValue As Guid? = ItemModel.PaymentScheduleLine2

            ' When ChangePropertyValue reports no change, neither PaymentScheduleLine2 nor
            ' PaymentScheduleLine2_Visible is raised, but the steps below still run.
            If ChangePropertyValue(ItemModel.PaymentScheduleLine2, v, "PaymentScheduleLine2") Then
                RaisePropertyChanged("PaymentScheduleLine2")
                RaisePropertyChanged("PaymentScheduleLine2_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            ' Example: clearing a stored Guid B passes B as the old value to PropertyModified.
            PropertyModified("PaymentScheduleLine2", OldValue, True)
        End Set
    End Property

    ReadOnly Property PaymentScheduleLine2_Label As String
        Get
            'Try Get translated string
            Dim LanguageStr As String = ""
            ' The translated label is looked up only when no user label is returned.
            If Not UserGetLabelDsc("PaymentScheduleLine2", LanguageStr) Then
                LanguageStr = XperiosLanguage.GetLanguageString("PaymentScheduleLine2", "Payment Schedule Line 2")
            End If
            Return LanguageStr
        End Get
    End Property

    ''' <summary>
    ''' Ticked state is simply whether PaymentScheduleLine2 holds a Guid.
    ''' </summary>
    Property PaymentScheduleLine2_IsChecked As Boolean
        Get
            Return PaymentScheduleLine2.HasValue
        End Get
        Set(value As Boolean)

            Dim OldValue = PaymentScheduleLine2.HasValue

            ' Unticking writes Nothing through the value property, so the stored Guid is lost and
            ' the item is marked modified.
            If Not value Then
                PaymentScheduleLine2 = Nothing
            Else
                ' Ticking keeps the stored link; only an empty box stays empty.
                If Not PaymentScheduleLine2.HasValue Then PaymentScheduleLine2 = Nothing
            End If

            ' Raised on every assignment to keep the checkbox and visibility bindings current.
            RaisePropertyChanged("PaymentScheduleLine2_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine2_Visible")
            PropertyModified("PaymentScheduleLine2_IsChecked", OldValue, True)
        End Set
    End Property

    ReadOnly Property PaymentScheduleLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentScheduleLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '
                    ' You may check any properties to get requested visibility
                    If ViewMode = ViewModeEnum.NewItem Then
                        ' Display if a value was set
                        Return PaymentScheduleLine2.HasValue
                    Else
                        ' Show always
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine2"/>    
    ReadOnly Property PaymentScheduleLine2_ToolTip As String
        Get
            'Verify if user has created ToolTip
            Dim Tip = UserDefinedToolTip("PaymentScheduleLine2")
            ' A user tooltip that is Nothing or "" gives way to the translated text.
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("PaymentScheduleLine2_ToolTip", "Enter Payment Schedule Line 2")
            End If

            Return Tip
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine3" />
    <VSEditor("tblPaymentVehicle", "PaymentScheduleLine3")>
    Public Property PaymentScheduleLine3() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' Stored Nothing reads as Nothing, and a stored Guid is returned as it is.
            Return If(ItemModel.PaymentScheduleLine3, Nothing)
        End Get
        Set(v As Guid?)
            If ItemModel Is Nothing Then Return

            Dim OldValue As Guid? = ItemModel.PaymentScheduleLine3

            ' The notifications for value and visibility depend on ChangePropertyValue returning
            ' True.
            If ChangePropertyValue(ItemModel.PaymentScheduleLine3, v, "PaymentScheduleLine3") Then
                RaisePropertyChanged("PaymentScheduleLine3")
                RaisePropertyChanged("PaymentScheduleLine3_Visible")
            End If

            ' Marking runs even when the value was unchanged, so reassigning the same Guid still
            ' flags the item.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            ' PropertyModified receives the old Guid read from ItemModel before the change.
            PropertyModified("PaymentScheduleLine3", OldValue, True)
        End Set
    End Property

    ReadOnly Property PaymentScheduleLine3_Label As String
        Get
            'Try Get translated string
            Dim LanguageStr As String = ""
            ' The user label is used when UserGetLabelDsc returns True, and the translated text is
            ' used otherwise.
            If Not UserGetLabelDsc("PaymentScheduleLine3", LanguageStr) Then
                LanguageStr = XperiosLanguage.GetLanguageString("PaymentScheduleLine3", "Payment Schedule Line 3")
            End If
            Return LanguageStr
        End Get
    End Property

    Property PaymentScheduleLine3_IsChecked As Boolean
        Get
            Return PaymentScheduleLine3.HasValue
        End Get
        Set(value As Boolean)

            Dim OldValue = PaymentScheduleLine3.HasValue

            ' Clearing goes through the PaymentScheduleLine3 setter, so its notifications and
            ' modified flags run first.
            If Not value Then
                PaymentScheduleLine3 = Nothing
            Else
                ' Ticking keeps the stored link; only an empty box stays empty.
                If Not PaymentScheduleLine3.HasValue Then PaymentScheduleLine3 = Nothing
            End If

            RaisePropertyChanged("PaymentScheduleLine3_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine3_Visible")
            PropertyModified("PaymentScheduleLine3_IsChecked", OldValue, True)
        End Set
    End Property

    ReadOnly Property PaymentScheduleLine3_Visible As Boolean
        Get
            ' User code decides line-3 visibility when it returns Hide or Show.
            Select Case UserCodeCheckVisibility("PaymentScheduleLine3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '
                    ' You may check any properties to get requested visibility
                    If ViewMode = ViewModeEnum.NewItem Then
                        ' Display if a value was set
                        Return PaymentScheduleLine3.HasValue
                    Else
                        ' Show always
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine3"/>    
    ReadOnly Property PaymentScheduleLine3_ToolTip As String
        Get
            'Verify if user has created ToolTip
            Dim Tip = UserDefinedToolTip("PaymentScheduleLine3")
            ' Falls back to the translated tooltip when the user tooltip is Nothing or "".
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("PaymentScheduleLine3_ToolTip", "Enter Payment Schedule Line 3")
            End If

            Return Tip
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine4" />
    <VSEditor("tblPaymentVehicle", "PaymentScheduleLine4")>
    Public Property PaymentScheduleLine4() As Guid?
        Get
            ' Returns a fixed parsed Guid in design mode, ahead of the ItemModel check.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return If(ItemModel.PaymentScheduleLine4, Nothing)
        End Get
        Set(v As Guid?)
            ' Without ItemModel there is nothing to write, so the assignment ends here.
            If ItemModel Is Nothing Then Return

            Dim OldValue As Guid? = ItemModel.PaymentScheduleLine4

            ' ChangePropertyValue writes into ItemModel, and its result gates only the two
            ' notifications.
            If ChangePropertyValue(ItemModel.PaymentScheduleLine4, v, "PaymentScheduleLine4") Then
                RaisePropertyChanged("PaymentScheduleLine4")
                RaisePropertyChanged("PaymentScheduleLine4_Visible")
            End If

            ItemModel.MarkAsModified()
            ' Only an Attached item flags its ParentCollection.
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified("PaymentScheduleLine4", OldValue, True)
        End Set
    End Property

    ReadOnly Property PaymentScheduleLine4_Label As String
        Get
            'Try Get translated string
            Dim LanguageStr As String = ""
            If Not UserGetLabelDsc("PaymentScheduleLine4", LanguageStr) Then
                ' The key is the bare field name, while the tooltip key adds _ToolTip.
                LanguageStr = XperiosLanguage.GetLanguageString("PaymentScheduleLine4", "Payment Schedule Line 4")
            End If
            Return LanguageStr
        End Get
    End Property

    Property PaymentScheduleLine4_IsChecked As Boolean
        Get
            Return PaymentScheduleLine4.HasValue
        End Get
        Set(value As Boolean)

            ' The old ticked state is stored as a Boolean for PropertyModified.
            Dim OldValue = PaymentScheduleLine4.HasValue

            ' Unticking clears the Guid through the value setter and its modified chain.
            If Not value Then
                PaymentScheduleLine4 = Nothing
            Else
                ' Ticking keeps the stored link; only an empty box stays empty.
                If Not PaymentScheduleLine4.HasValue Then PaymentScheduleLine4 = Nothing
            End If

            ' The value setter never raises PaymentScheduleLine4_IsChecked, so it is raised here.
            RaisePropertyChanged("PaymentScheduleLine4_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine4_Visible")
            PropertyModified("PaymentScheduleLine4_IsChecked", OldValue, True)
        End Set
    End Property

    ReadOnly Property PaymentScheduleLine4_Visible As Boolean
        Get
            ' A user-code Hide or Show settles line-4 visibility.
            Select Case UserCodeCheckVisibility("PaymentScheduleLine4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '
                    ' You may check any properties to get requested visibility
                    If ViewMode = ViewModeEnum.NewItem Then
                        ' Display if a value was set
                        Return PaymentScheduleLine4.HasValue
                    Else
                        ' Show always
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine4"/>    
    ReadOnly Property PaymentScheduleLine4_ToolTip As String
        Get
            'Verify if user has created ToolTip
            Dim Tip = UserDefinedToolTip("PaymentScheduleLine4")
            ' A user tooltip that is Nothing or "" falls back to the translation.
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("PaymentScheduleLine4_ToolTip", "Enter Payment Schedule Line 4")
            End If

            Return Tip
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine5" />
    <VSEditor("tblPaymentVehicle", "PaymentScheduleLine5")>
    Public Property PaymentScheduleLine5() As Guid?
        Get
            ' Design mode returns the fixed parsed Guid without touching ItemModel.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return If(ItemModel.PaymentScheduleLine5, Nothing)
        End Get
        Set(v As Guid?)
            ' With ItemModel missing, the value is discarded and nothing is flagged.
            If ItemModel Is Nothing Then Return

            Dim OldValue As Guid? = ItemModel.PaymentScheduleLine5

            ' The PaymentScheduleLine5_Visible notification accompanies a real change, since
            ' new-item visibility follows HasValue.
            If ChangePropertyValue(ItemModel.PaymentScheduleLine5, v, "PaymentScheduleLine5") Then
                RaisePropertyChanged("PaymentScheduleLine5")
                RaisePropertyChanged("PaymentScheduleLine5_Visible")
            End If

            ' Flags are set after ChangePropertyValue, whether or not it reported a change.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            ' The old Guid captured above is reported with the field name.
            PropertyModified("PaymentScheduleLine5", OldValue, True)
        End Set
    End Property

    ReadOnly Property PaymentScheduleLine5_Label As String
        Get
            'Try Get translated string
            Dim LanguageStr As String = ""
            ' The user-defined label has priority over the translated one.
            If Not UserGetLabelDsc("PaymentScheduleLine5", LanguageStr) Then
                LanguageStr = XperiosLanguage.GetLanguageString("PaymentScheduleLine5", "Payment Schedule Line 5")
            End If
            Return LanguageStr
        End Get
    End Property

    Property PaymentScheduleLine5_IsChecked As Boolean
        Get
            Return PaymentScheduleLine5.HasValue
        End Get
        Set(value As Boolean)

            ' The Boolean captured here, rather than the Guid, is what is reported under
            ' PaymentScheduleLine5_IsChecked.
            Dim OldValue = PaymentScheduleLine5.HasValue

            ' Unticking runs the full PaymentScheduleLine5 setter, including its own
            ' PropertyModified call.
            If Not value Then
                PaymentScheduleLine5 = Nothing
            Else
                ' Ticking keeps the stored link; only an empty box stays empty.
                If Not PaymentScheduleLine5.HasValue Then PaymentScheduleLine5 = Nothing
            End If

            RaisePropertyChanged("PaymentScheduleLine5_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine5_Visible")
            PropertyModified("PaymentScheduleLine5_IsChecked", OldValue, True)
        End Set
    End Property

    ReadOnly Property PaymentScheduleLine5_Visible As Boolean
        Get
            ' User code decides first; Notspecified falls back to the view-mode rule.
            Select Case UserCodeCheckVisibility("PaymentScheduleLine5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '
                    ' You may check any properties to get requested visibility
                    If ViewMode = ViewModeEnum.NewItem Then
                        ' Display if a value was set
                        Return PaymentScheduleLine5.HasValue
                    Else
                        ' Show always
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine5"/>    
    ReadOnly Property PaymentScheduleLine5_ToolTip As String
        Get
            'Verify if user has created ToolTip
            Dim Tip = UserDefinedToolTip("PaymentScheduleLine5")
            ' The translated tooltip is used when the user tooltip is Nothing or "".
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("PaymentScheduleLine5_ToolTip", "Enter Payment Schedule Line 5")
            End If

            Return Tip
        End Get
    End Property

    ''' <inheritdoc cref="PaymentVehicleModel.PaymentScheduleLine6" />
    <VSEditor("tblPaymentVehicle", "PaymentScheduleLine6")>
    Public Property PaymentScheduleLine6() As Guid?
        Get
            ' Design mode short-circuits to a fixed parsed Guid.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return If(ItemModel.PaymentScheduleLine6, Nothing)
        End Get
        Set(v As Guid?)
            ' A missing ItemModel drops the assignment with no side effects.
            If ItemModel Is Nothing Then Return

            Dim OldValue As Guid? = ItemModel.PaymentScheduleLine6

            ' Notifications go out only when ChangePropertyValue reports a change.
            If ChangePropertyValue(ItemModel.PaymentScheduleLine6, v, "PaymentScheduleLine6") Then
                RaisePropertyChanged("PaymentScheduleLine6")
                RaisePropertyChanged("PaymentScheduleLine6_Visible")
            End If

            ' ItemModel, ParentCollection when Attached, and this view model are flagged on every
            ' assignment that reaches this point.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified("PaymentScheduleLine6", OldValue, True)
        End Set
    End Property

    ReadOnly Property PaymentScheduleLine6_Label As String
        Get
            'Try Get translated string
            Dim LanguageStr As String = ""
            If Not UserGetLabelDsc("PaymentScheduleLine6", LanguageStr) Then
                ' The translated label is used when UserGetLabelDsc returns False.
                LanguageStr = XperiosLanguage.GetLanguageString("PaymentScheduleLine6", "Payment Schedule Line 6")
            End If
            Return LanguageStr
        End Get
    End Property

    Property PaymentScheduleLine6_IsChecked As Boolean
        Get
            Return PaymentScheduleLine6.HasValue
        End Get
        Set(value As Boolean)

            Dim OldValue = PaymentScheduleLine6.HasValue

            ' Unticking clears the Guid via the value setter, which raises its own notifications.
            If Not value Then
                PaymentScheduleLine6 = Nothing
            Else
                ' Ticking keeps the stored link; only an empty box stays empty.
                If Not PaymentScheduleLine6.HasValue Then PaymentScheduleLine6 = Nothing
            End If

            RaisePropertyChanged("PaymentScheduleLine6_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine6_Visible")
            PropertyModified("PaymentScheduleLine6_IsChecked", OldValue, True)
        End Set
    End Property

    ReadOnly Property PaymentScheduleLine6_Visible As Boolean
        Get
            ' Hide or Show from user code overrides the line-6 view-mode rule.
            Select Case UserCodeCheckVisibility("PaymentScheduleLine6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '
                    ' You may check any properties to get requested visibility
                    If ViewMode = ViewModeEnum.NewItem Then
                        ' Display if a value was set
                        Return PaymentScheduleLine6.HasValue
                    Else
                        ' Show always
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
End Class
