' Exposes hire fields to bound views as properties that read from the item model or, when there is
' none, from LKHireViewModel by column name, and return fixed values in design mode. Setters write
' through ChangePropertyValue and raise change events only on a real change. They then mark the
' item, the attached parent collection and the view model as modified, and pass the old value to
' PropertyModified. Companion label, tooltip, visibility and formatted properties consult user
' hooks first, then language strings or default rules. Optional Guid fields also get checkbox
' toggles that clear the value or pick the first available lookup entry.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel

    ''' <summary>
    ''' Visibility comes from the user hook's verdict for "PupilID"; the detail-mode case depends on
    ''' whether a pupil is set.
    ''' </summary>
    Public Overrides ReadOnly Property PupilID_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility decides the outcome, so per-field visibility rules live in
            ' the hook rather than here.
            Select Case UserCodeCheckVisibility("PupilID")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' In detail mode the field is shown only when it holds a value; in any other view
                ' mode it is always shown.
                Case CheckVisibilityEnum.IfTrueInDetailMode

                    If ViewMode = ViewModeEnum.Detail Then
                        ' An unset pupil hides the field in detail mode, so no empty row is
                        ' displayed.
                        If PupilID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                ' Any verdict other than the three handled ones hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the user-defined tooltip for "PupilID"; if the hook gives an empty string, the
    ''' result stays empty, with no language-string fallback.
    ''' </summary>
    Public Overrides ReadOnly Property PupilID_ToolTip() As String
        Get
            ' Assigning to the property name sets the getter's return value, which the following
            ' check then reads back.
            PupilID_ToolTip = UserDefinedToolTip("PupilID")
            If PupilID_ToolTip = "" Then
                PupilID_ToolTip = ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the Quantity column of tblHire.
    ''' </summary>
    <VSEditor("tblHire", "Quantity")>
    Public Overrides Property Quantity() As Integer
        '  Get the value from the model
        '  -----------------------------------------------------------------------------
        Get
            ' In design mode the model is never touched, and the designer sees 1.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Read order is item model first, then the LKHireViewModel lookup, then the type
            ' default.
            If ItemModel Is Nothing Then
                If LKHireViewModel Is Nothing Then
                    ' For an Integer, Nothing is 0, so a view model with no backing source reads
                    ' as quantity 0.
                    Return Nothing 'New ValueType
                Else
                    ' The lookup is keyed by the column name string, so it must match the name
                    ' used by LKHireViewModel.
                    Return LKHireViewModel.GetValue(Of Integer)("Quantity")
                End If
            Else
                Return ItemModel.Quantity
            End If
        End Get

        '  Set the value into the model
        '  -----------------------------------------------------------------------------
        Set(ByVal value As Integer)

            ' Without an item model the write is silently dropped; the LKHireViewModel fallback is
            ' only ever read, never written.
            If ItemModel Is Nothing Then Exit Property

            ' The old value is captured before ChangePropertyValue runs, so PropertyModified
            ' receives the pre-change value.
            Dim fOldValue As Integer = ItemModel.Quantity

            ' Change events fire only when ChangePropertyValue returns True, but the modified
            ' flags below are set even when the value is unchanged.
            If ChangePropertyValue(ItemModel.Quantity, value, "Quantity") Then
                RaisePropertyChanged("Quantity")
            End If

            '  Mark the item as modified
            '  -----------------------------------------------------------------------------
            ItemModel.MarkAsModified()

            '  Mark the collection as modified
            '  -----------------------------------------------------------------------------
            If Attached Then ParentCollection.Modified = True

            '  And mark the viewmodel as modified
            '  -----------------------------------------------------------------------------
            Modified = True

            ' Call any propertymodified overrides
            ' -----------------------------------------------------------------------------
            PropertyModified("Quantity", fOldValue, True)


        End Set
    End Property

    '  Property label column - if there is one
    '  -----------------------------------------------------------------------------
    Public Overrides ReadOnly Property Quantity_Label() As String
        Get
            ' The label starts empty so the hook can fill it through its second argument.
            Dim sDsc As String = ""
            ' If the hook returns False, the language lookup for key "Quantity" is used, with
            ' "Quantity" as its fallback text.
            If Not UserGetLabelDsc(NameOf(Quantity), sDsc) Then
                sDsc = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return sDsc
        End Get
    End Property


    ''' <summary>
    ''' Same visibility rules as the other fields, keyed on "Quantity".
    ''' </summary>
    Public Overrides ReadOnly Property Quantity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Quantity")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.IfTrueInDetailMode

                    If ViewMode = ViewModeEnum.Detail Then
                        ' Nothing compares as 0 for an Integer, so in detail mode a quantity of 0
                        ' hides the field. For example, quantity 3 shows it and quantity 0 hides
                        ' it.
                        If Quantity = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike most fields here, an empty user tooltip falls back to the language string
    ''' "Quantity_ToolTip", whose default is empty.
    ''' </summary>
    Public Overrides ReadOnly Property Quantity_ToolTip() As String
        Get
            Quantity_ToolTip = UserDefinedToolTip("Quantity")
            ' The language lookup runs only when the hook supplies nothing.
            If Quantity_ToolTip = "" Then
                Quantity_ToolTip = XperiosLanguage.GetLanguageString("Quantity_ToolTip", "")
            End If
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this nullable Guid property to the Remission column of tblHire; when it
    ''' has no value, no remission is selected.
    ''' </summary>
    <VSEditor("tblHire", "Remission")>
    Public Overrides Property Remission() As System.Guid?
        '  Get the value from the model
        '  -----------------------------------------------------------------------------
        Get
            ' In design mode a fixed Guid is returned without touching the model.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then
                If LKHireViewModel Is Nothing Then
                    Return Nothing 'New ValueType
                Else
                    ' The lookup is read as a nullable Guid, so a missing remission stays Nothing
                    ' instead of becoming a Guid.
                    Return LKHireViewModel.GetValue(Of Global.System.Nullable(Of System.Guid))("Remission")
                End If
            Else
                If ItemModel.Remission Is Nothing Then Return Nothing Else Return ItemModel.Remission
            End If
        End Get

        '  Set the value into the model
        '  -----------------------------------------------------------------------------
        Set(ByVal value As Global.System.Nullable(Of System.Guid))

            If ItemModel Is Nothing Then Exit Property

            Dim fOldValue As Global.System.Nullable(Of System.Guid) = ItemModel.Remission

            ' A change to the Guid also changes whether the field is visible and which lookup
            ' entry is selected, so both dependents are notified.
            If ChangePropertyValue(ItemModel.Remission, value, "Remission") Then
                RaisePropertyChanged("Remission")
                RaisePropertyChanged("Remission_Visible")
                RaisePropertyChanged("Remission_RemissionLK")
            End If

            '  Mark the item as modified
            '  -----------------------------------------------------------------------------
            ItemModel.MarkAsModified()

            '  Mark the collection as modified
            '  -----------------------------------------------------------------------------
            If Attached Then ParentCollection.Modified = True

            '  And mark the viewmodel as modified
            '  -----------------------------------------------------------------------------
            Modified = True

            ' Call any propertymodified overrides
            ' -----------------------------------------------------------------------------
            PropertyModified("Remission", fOldValue, True)

        End Set
    End Property

    '  Property label column - if there is one
    '  -----------------------------------------------------------------------------
    Public Overrides ReadOnly Property Remission_Label() As String
        Get
            Dim sDsc As String = ""
            If Not UserGetLabelDsc(NameOf(Remission), sDsc) Then
                sDsc = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return sDsc
        End Get
    End Property


    ''' <summary>
    ''' A checkbox view of Remission: it is checked exactly when Remission holds a value.
    ''' </summary>
    Public Overrides Property Remission_IsChecked() As Boolean
        Get
            ' Derived from Remission itself, so it has no storage of its own.
            Return Remission.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The old checked state is taken before any change, for the PropertyModified call at
            ' the end.
            Dim fOldValue As Boolean = Remission.HasValue

            ' Unchecking clears Remission through its own setter, which also marks the item and
            ' view model modified.
            If value = False Then
                ' Assigning Nothing to a nullable Guid leaves it without a value, so the getter
                ' above then reports False.
                Remission = Nothing
            Else
                ' Checking with no remissions available only shows a message; Remission keeps its
                ' previous value, and the checkbox re-reads as unchecked if it had none.
                If AvailableRemissionLK.Count = 0 Then
                    DisplayMessage("Select " & Remission_Label, "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
                Else
                    ' Checking always selects the first available remission, even when one was
                    ' already chosen. For example, with entries A and B and B selected, checking
                    ' again selects A.
                    Remission_RemissionLK = AvailableRemissionLK(0)
                    RaisePropertyChanged("Remission_RemissionLK")
                End If


            End If
            '  Raise the events
            '  -----------------------------------------------------------------------------
            RaisePropertyChanged("Remission_IsChecked")

            ' The checked state and visibility events are raised on every set, including when the
            ' empty-list message is shown.
            RaisePropertyChanged("Remission_Visible")

            ' Call any propertymodified overrides
            ' -----------------------------------------------------------------------------
            PropertyModified("Remission_IsChecked", fOldValue, True)


        End Set
    End Property

    Public Overrides ReadOnly Property Remission_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.IfTrueInDetailMode

                    If ViewMode = ViewModeEnum.Detail Then
                        ' Nullable Is Nothing is true when no remission is set, which hides the
                        ' field in detail mode.
                        If Remission Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the user-defined tooltip for "Remission"; an empty result stays empty.
    ''' </summary>
    Public Overrides ReadOnly Property Remission_ToolTip() As String
        Get
            Remission_ToolTip = UserDefinedToolTip("Remission")
            If Remission_ToolTip = "" Then
                Remission_ToolTip = ""
            End If
        End Get
    End Property

    '  Formatted version of the underlying property.
    '  -----------------------------------------------------------------------------

    Public ReadOnly Property RemissionAmt_Formatted() As String
        Get
            ' Starts empty so the formatting hook can supply its own text.
            Dim sFormattedValue As String = ""
            ' If the hook returns False, the default currency format is used instead.
            If Not UserGetFormattedValue(NameOf(RemissionAmt), sFormattedValue) Then
                ' "{0:c}" formats with the current culture's currency pattern. For example, 12.5
                ' under the en-GB culture becomes £12.50.
                sFormattedValue = String.Format("{0:c}", RemissionAmt)
            End If
            Return sFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this Decimal property to the RemissionAmt column of tblHire.
    ''' </summary>
    <VSEditor("tblHire", "RemissionAmt")>
    Public Overrides Property RemissionAmt() As Decimal
        '  Get the value from the model
        '  -----------------------------------------------------------------------------
        Get
            ' Design mode returns 1 without touching the model.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then
                If LKHireViewModel Is Nothing Then
                    Return Nothing 'New ValueType
                Else
                    Return LKHireViewModel.GetValue(Of Decimal)("RemissionAmt")
                End If
            Else
                Return ItemModel.RemissionAmt
            End If
        End Get

        '  Set the value into the model
        '  -----------------------------------------------------------------------------
        Set(ByVal value As Decimal)

            ' Writes need an item model; otherwise they are dropped.
            If ItemModel Is Nothing Then Exit Property

            Dim fOldValue As Decimal = ItemModel.RemissionAmt

            ' The formatted text is derived from this value, so it is notified alongside it.
            If ChangePropertyValue(ItemModel.RemissionAmt, value, "RemissionAmt") Then
                RaisePropertyChanged("RemissionAmt")
                RaisePropertyChanged("RemissionAmt_Formatted")
            End If

            '  Mark the item as modified
            '  -----------------------------------------------------------------------------
            ItemModel.MarkAsModified()

            '  Mark the collection as modified
            '  -----------------------------------------------------------------------------
            If Attached Then ParentCollection.Modified = True

            '  And mark the viewmodel as modified
            '  -----------------------------------------------------------------------------
            Modified = True

            ' Call any propertymodified overrides
            ' -----------------------------------------------------------------------------
            PropertyModified("RemissionAmt", fOldValue, True)

        End Set
    End Property

    '  Property label column - if there is one
    '  -----------------------------------------------------------------------------
    Public Overrides ReadOnly Property RemissionAmt_Label() As String
        Get
            Dim sDsc As String = ""
            If Not UserGetLabelDsc(NameOf(RemissionAmt), sDsc) Then
                sDsc = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return sDsc
        End Get
    End Property


    ''' <summary>
    ''' Same visibility rules, keyed on "RemissionAmt".
    ''' </summary>
    Public Overrides ReadOnly Property RemissionAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionAmt")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.IfTrueInDetailMode

                    If ViewMode = ViewModeEnum.Detail Then
                        ' Nothing equals 0D for a Decimal, so a zero remission amount hides the
                        ' field in detail mode.
                        If RemissionAmt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the user-defined tooltip for "RemissionAmt"; an empty result stays empty.
    ''' </summary>
    Public Overrides ReadOnly Property RemissionAmt_ToolTip() As String
        Get
            RemissionAmt_ToolTip = UserDefinedToolTip("RemissionAmt")
            If RemissionAmt_ToolTip = "" Then
                RemissionAmt_ToolTip = ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Declared without Overrides, so this property and its companions are members of this class
    ''' rather than overrides. It ties to the ResourceGroup column of tblHire.
    ''' </summary>
    <VSEditor("tblHire", "ResourceGroup")>
    Public Property ResourceGroup() As System.Guid?
        '  Get the value from the model
        '  -----------------------------------------------------------------------------
        Get
            ' Design mode returns a fixed Guid without touching the model.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then
                If LKHireViewModel Is Nothing Then
                    Return Nothing 'New ValueType
                Else
                    Return LKHireViewModel.GetValue(Of Global.System.Nullable(Of System.Guid))("ResourceGroup")
                End If
            Else
                If ItemModel.ResourceGroup Is Nothing Then Return Nothing Else Return ItemModel.ResourceGroup
            End If
        End Get

        '  Set the value into the model
        '  -----------------------------------------------------------------------------
        Set(ByVal value As Global.System.Nullable(Of System.Guid))

            ' Writes are dropped when there is no item model.
            If ItemModel Is Nothing Then Exit Property

            Dim fOldValue As Global.System.Nullable(Of System.Guid) = ItemModel.ResourceGroup

            ' Visibility and the selected lookup entry both follow this Guid, so both are notified
            ' with it.
            If ChangePropertyValue(ItemModel.ResourceGroup, value, "ResourceGroup") Then
                RaisePropertyChanged("ResourceGroup")
                RaisePropertyChanged("ResourceGroup_Visible")
                RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
            End If

            '  Mark the item as modified
            '  -----------------------------------------------------------------------------
            ItemModel.MarkAsModified()

            '  Mark the collection as modified
            '  -----------------------------------------------------------------------------
            If Attached Then ParentCollection.Modified = True

            '  And mark the viewmodel as modified
            '  -----------------------------------------------------------------------------
            Modified = True

            ' Call any propertymodified overrides
            ' -----------------------------------------------------------------------------
            PropertyModified("ResourceGroup", fOldValue, True)

        End Set
    End Property

    '  Property label column - if there is one
    '  -----------------------------------------------------------------------------
    Public ReadOnly Property ResourceGroup_Label() As String
        Get
            Dim sDsc As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceGroup), sDsc) Then
                sDsc = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return sDsc
        End Get
    End Property


    ''' <summary>
    ''' Checked exactly when ResourceGroup has a value; the setter mirrors Remission_IsChecked.
    ''' </summary>
    Public Property ResourceGroup_IsChecked() As Boolean
        Get
            Return ResourceGroup.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim fOldValue As Boolean = ResourceGroup.HasValue

            If value = False Then
                ' Unchecking clears the group through the ResourceGroup setter, which marks
                ' everything modified.
                ResourceGroup = Nothing
            Else
                ' With no groups available, checking only shows a message and leaves ResourceGroup
                ' unchanged.
                If AvailableResourceGroupLK.Count = 0 Then
                    DisplayMessage("Select " & ResourceGroup_Label, "No 'Resource Groups' found. Please close this form and define at least one 'Resource Group' in order to select this option")
                Else
                    ' Checking selects the first available group and replaces any earlier choice.
                    ResourceGroup_ResourceGroupLK = AvailableResourceGroupLK(0)
                    RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
                End If


            End If
            '  Raise the events
            '  -----------------------------------------------------------------------------
            RaisePropertyChanged("ResourceGroup_IsChecked")

            ' These events fire on every set, whichever branch ran.
            RaisePropertyChanged("ResourceGroup_Visible")

            ' Call any propertymodified overrides
            ' -----------------------------------------------------------------------------
            PropertyModified("ResourceGroup_IsChecked", fOldValue, True)


        End Set
    End Property

    ''' <summary>
    ''' Visibility for "ResourceGroup" follows the same hook-driven rules as the other fields.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.IfTrueInDetailMode

                    If ViewMode = ViewModeEnum.Detail Then
                        ' In detail mode the field is hidden when no group is set.
                        If ResourceGroup Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ToolTip() As String
        Get
            ' Returns the user-defined tooltip for "ResourceGroup"; an empty result stays empty.
            ResourceGroup_ToolTip = UserDefinedToolTip("ResourceGroup")
            If ResourceGroup_ToolTip = "" Then
                ResourceGroup_ToolTip = ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Declared without Overrides; the attribute ties it to the ResourcesAssigned column of
    ''' tblHire.
    ''' </summary>
    <VSEditor("tblHire", "ResourcesAssigned")>
    Public Property ResourcesAssigned() As Boolean
        '  Get the value from the model
        '  -----------------------------------------------------------------------------
        Get
            ' For a Boolean, Nothing is False, so the designer sees False.
            If Bootstrapper.IsDesignMode Then Return Nothing
            If ItemModel Is Nothing Then
                If LKHireViewModel Is Nothing Then
                    ' With no backing source the flag reads as False.
                    Return Nothing 'New ValueType
                Else
                    Return LKHireViewModel.GetValue(Of Boolean)("ResourcesAssigned")
                End If
            Else
                Return ItemModel.ResourcesAssigned
            End If
        End Get

        '  Set the value into the model
        '  -----------------------------------------------------------------------------
        Set(ByVal value As Boolean)

            ' Writes are dropped when there is no item model.
            If ItemModel Is Nothing Then Exit Property

            Dim fOldValue As Boolean = ItemModel.ResourcesAssigned

            ' Only the value itself is notified, because no formatted or lookup companion depends
            ' on it.
            If ChangePropertyValue(ItemModel.ResourcesAssigned, value, "ResourcesAssigned") Then
                RaisePropertyChanged("ResourcesAssigned")
            End If

            '  Mark the item as modified
            '  -----------------------------------------------------------------------------
            ItemModel.MarkAsModified()

            '  Mark the collection as modified
            '  -----------------------------------------------------------------------------
            If Attached Then ParentCollection.Modified = True

            '  And mark the viewmodel as modified
            '  -----------------------------------------------------------------------------
            Modified = True

            ' Call any propertymodified overrides
            ' -----------------------------------------------------------------------------
            PropertyModified("ResourcesAssigned", fOldValue, True)

        End Set
    End Property

    '  Property label column - if there is one
    '  -----------------------------------------------------------------------------
    Public ReadOnly Property ResourcesAssigned_Label() As String
        Get
            Dim sDsc As String = ""
            If Not UserGetLabelDsc(NameOf(ResourcesAssigned), sDsc) Then
                sDsc = XperiosLanguage.GetLanguageString("ResourcesAssigned", "Resources Assigned")
            End If
            Return sDsc
        End Get
    End Property


    ''' <summary>
    ''' Same hook-driven rules, keyed on "ResourcesAssigned".
    ''' </summary>
    Public ReadOnly Property ResourcesAssigned_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourcesAssigned")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.IfTrueInDetailMode

                    ' There is no value test here, so under IfTrueInDetailMode the flag shows in
                    ' both view modes, whether it is True or False.
                    If ViewMode = ViewModeEnum.Detail Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the user-defined tooltip for "ResourcesAssigned"; an empty result stays empty.
    ''' </summary>
    Public ReadOnly Property ResourcesAssigned_ToolTip() As String
        Get
            ResourcesAssigned_ToolTip = UserDefinedToolTip("ResourcesAssigned")
            If ResourcesAssigned_ToolTip = "" Then
                ResourcesAssigned_ToolTip = ""
            End If
        End Get
    End Property










    '  Formatted version of the underlying property.
    '  -----------------------------------------------------------------------------

    Public ReadOnly Property SiblingDiscount_Formatted() As String
        Get
            ' Starts empty so the formatting hook can supply its own text.
            Dim sFormattedValue As String = ""
            If Not UserGetFormattedValue(NameOf(SiblingDiscount), sFormattedValue) Then
                ' Without a hook result, the discount uses the current culture's currency format.
                ' For example, 5 under en-GB becomes £5.00.
                sFormattedValue = String.Format("{0:c}", SiblingDiscount)
            End If
            Return sFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this Decimal property to the SiblingDiscount column of tblHire.
    ''' </summary>
    <VSEditor("tblHire", "SiblingDiscount")>
    Public Overrides Property SiblingDiscount() As Decimal
        '  Get the value from the model
        '  -----------------------------------------------------------------------------
        Get
            ' Design mode returns 1 without touching the model.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then
                If LKHireViewModel Is Nothing Then
                    Return Nothing 'New ValueType
                Else
                    Return LKHireViewModel.GetValue(Of Decimal)("SiblingDiscount")
                End If
            Else
                Return ItemModel.SiblingDiscount
            End If
        End Get

        '  Set the value into the model
        '  -----------------------------------------------------------------------------
        Set(ByVal value As Decimal)

            ' Writes are dropped when there is no item model.
            If ItemModel Is Nothing Then Exit Property

            Dim fOldValue As Decimal = ItemModel.SiblingDiscount

            ' The formatted text is notified with the value because it is computed from it on each
            ' read.
            If ChangePropertyValue(ItemModel.SiblingDiscount, value, "SiblingDiscount") Then
                RaisePropertyChanged("SiblingDiscount")
                RaisePropertyChanged("SiblingDiscount_Formatted")
            End If

            '  Mark the item as modified
            '  -----------------------------------------------------------------------------
            ItemModel.MarkAsModified()

            '  Mark the collection as modified
            '  -----------------------------------------------------------------------------
            If Attached Then ParentCollection.Modified = True

            '  And mark the viewmodel as modified
            '  -----------------------------------------------------------------------------
            Modified = True

            ' Call any propertymodified overrides
            ' -----------------------------------------------------------------------------
            PropertyModified("SiblingDiscount", fOldValue, True)

        End Set
    End Property

    '  Property label column - if there is one
    '  -----------------------------------------------------------------------------
    Public Overrides ReadOnly Property SiblingDiscount_Label() As String
        Get
            Dim sDsc As String = ""
            If Not UserGetLabelDsc(NameOf(SiblingDiscount), sDsc) Then
                sDsc = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return sDsc
        End Get
    End Property


    ''' <summary>
    ''' Same visibility rules, keyed on "SiblingDiscount".
    ''' </summary>
    Public Overrides ReadOnly Property SiblingDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingDiscount")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.IfTrueInDetailMode

                    If ViewMode = ViewModeEnum.Detail Then
                        ' A discount of 0 equals Nothing for a Decimal, so it hides the field in
                        ' detail mode; any nonzero amount shows it.
                        If SiblingDiscount = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property SiblingDiscount_ToolTip() As String
        Get
            ' An empty user tooltip falls back to the language string "SiblingDiscount_ToolTip",
            ' whose default is empty.
            SiblingDiscount_ToolTip = UserDefinedToolTip("SiblingDiscount")
            If SiblingDiscount_ToolTip = "" Then
                SiblingDiscount_ToolTip = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "")
            End If
        End Get
    End Property

End Class
