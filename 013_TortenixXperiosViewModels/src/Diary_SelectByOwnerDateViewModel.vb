''' <summary>
''' Wraps one Diary_SelectByOwnerDateModel row for data binding. It exposes each model field as a
''' property, plus companion _Label, _ToolTip and _Visible properties, and for some fields
''' _IsChecked or _Formatted. Getters read straight from ItemModel. They return sample values in
''' design mode and type defaults when no model is set. Every value setter runs the same sequence:
''' capture the old value, let ChangePropertyValue write the model field (its True result gates the
''' change notifications), flag the model, the parent collection (only when attached) and this item
''' as modified, then report through PropertyModified. Labels, tooltips, visibility and formatted
''' text each ask a user hook first and fall back to language strings or built-in rules, and
''' RefreshVisibility re-raises every _Visible notification so bindings re-read them.
''' </summary>
Public Class Diary_SelectByOwnerDateViewModel
    Inherits ListItemBaseViewModel
#Region "Standard Properties"
#End Region
#Region "Model Link and Properties"

    ''' <summary>
    ''' Typed view of the base class's ParentListCollection. DirectCast yields Nothing when no
    ''' parent has been assigned, and throws InvalidCastException if the base holds a collection of
    ''' a different type. The setters and RootViewModel reach the owning list through this property.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Diary_SelectByOwnerDateViewModelCollection
        Get
            Return DirectCast(ParentListCollection, Diary_SelectByOwnerDateViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Overloads gives a strongly typed view over the base ItemModelBase storage, and every field
    ''' property below reads and writes through it. The setter only replaces the backing model and
    ''' raises nothing itself, so bound fields refresh only if the base class reacts to
    ''' ItemModelBase changing.
    ''' </summary>
    Public Overloads Property ItemModel As Tortenix.Xperios.Models.Diary_SelectByOwnerDateModel
        Get
            ' DirectCast returns Nothing when ItemModelBase is unset, and each field getter relies
            ' on that to fall back to a default. It throws if ItemModelBase holds a model of
            ' another type.
            Return DirectCast(ItemModelBase, Tortenix.Xperios.Models.Diary_SelectByOwnerDateModel)
        End Get
        Set(ByVal value As Tortenix.Xperios.Models.Diary_SelectByOwnerDateModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Creates an item tied to a collection. Attach decides two things: whether the item registers
    ''' itself in the collection's VmList, and whether its setters later flag the collection as
    ''' modified. Pass False for a standalone item that must stay out of the list.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Diary_SelectByOwnerDateViewModelCollection, Attach As Boolean)
        ' In the designer no collection link or attachment is made. The design-mode branches of
        ' the getters then supply sample values instead of model data, so no model or parent is
        ' needed to render.
        If Bootstrapper.IsDesignMode = False Then
            ' Must come before the VmList.Add below, because Me.ParentCollection is read back from
            ' ParentListCollection through DirectCast.
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach = True Then
                ' Registration happens here at construction time, so the caller should not add the
                ' item to VmList a second time. When Attach is True, ParentCollection must not be
                ' Nothing, or this line throws NullReferenceException.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        'to identify this item in dialog messages etc
        ItemTypeDsc = "Diary_SelectByOwnerDates"
        'Required unless you need to overide RefreshVisibility below and have used the old method of verifying and defaulting fields from the code file. If you are not using this and want initialisation of values as in example in your model and then call this use OverrideInitialiseModel if the compiler comes back for an override.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.AcademicYear
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "AcademicYear")> _
    Public Property AcademicYear As System.Nullable(Of Global.System.Guid)
        Get
            ' The design-mode test comes first, so the designer gets a fixed sample Guid and shows
            ' the field as populated without touching ItemModel.
            If Bootstrapper.IsDesignMode = True Then
                Return New Global.System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' With no model attached the result is an empty Nullable. AcademicYear_IsChecked
                ' then reads False, and AcademicYear_Visible hides the field in DefaultView.
                If ItemModel IsNot Nothing Then
                    ' Both branches behave as if ItemModel.AcademicYear were returned directly: a
                    ' missing value comes back as an empty Nullable and a present one as the
                    ' stored Guid.
                    If ItemModel.AcademicYear.HasValue Then
                        Return ItemModel.AcademicYear
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.Guid))
            ' A setter call with no model is silently ignored: no notification, no modified flag
            ' and no PropertyModified call. Nothing is an accepted Value because the field is
            ' nullable, and it clears the academic year.
            If ItemModel IsNot Nothing Then
                ' The previous value is taken before ChangePropertyValue writes the model, so
                ' PropertyModified below receives the value from before the assignment rather than
                ' the new one.
                Dim WasChanged as Global.System.Nullable(Of Global.System.Guid) = ItemModel.AcademicYear
                ' ChangePropertyValue receives the model field, the new value and the property
                ' name. AcademicYear and AcademicYear_Visible are raised only when it returns
                ' True. Visibility is included because in DefaultView it follows HasValue: going
                ' from a Guid to Nothing flips the field from shown to hidden.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.AcademicYear, Value, "AcademicYear") = True Then
                    RaisePropertyChanged("AcademicYear")
                    RaisePropertyChanged("AcademicYear_Visible")
                End If

                ' Flagging the model, the parent collection and this item sits outside the change
                ' test. Assigning the same Guid again therefore still leaves all three flagged as
                ' modified.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Dirty state is pushed to the owning list only for items constructed with
                    ' Attach True. A standalone item keeps the flag on itself.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Runs last, after every modified flag is set, with the property name, the
                ' captured previous value and True.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.Guid))("AcademicYear", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the AcademicYear field. UserGetLabelDsc gets the first chance to fill Result.
    ''' Only when it returns False does the language lookup run, keyed by the property name and
    ''' given the built-in English caption as its second argument.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("AcademicYear", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox-style view of whether AcademicYear holds a value. The getter reports HasValue, so
    ''' it tracks the model directly and has no storage of its own.
    ''' </summary>
    Public Property AcademicYear_IsChecked As Boolean
        Get
            Return AcademicYear.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Records the checked state before the assignment, so PropertyModified below can
            ' report the transition, for example True when a Guid was present beforehand.
            Dim WasChanged as Boolean = AcademicYear.HasValue
            If Value = False Then
                AcademicYear = Nothing
            Else
                AcademicYear = Nothing
            End If
            ' These notifications fire whatever the assignment above did, even when ItemModel is
            ' Nothing and nothing changed, so a bound checkbox and the field's visibility always
            ' re-read their state.
            RaisePropertyChanged("AcademicYear_IsChecked")
            RaisePropertyChanged("AcademicYear_Visible")
            ' Reported under the _IsChecked name, separately from the AcademicYear entry that the
            ' inner setter may already have reported.
            Me.PropertyModified(Of Boolean)("AcademicYear_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Decides whether the AcademicYear field is shown. The user hook decides first, and Hide and
    ''' Show are final. With Notspecified, DefaultView shows the field only when it holds a Guid,
    ''' while every other view mode shows it. Any other hook result hides it. Example: Notspecified
    ''' in DefaultView with an empty AcademicYear gives False.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If AcademicYear.HasValue = False Then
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

    ''' <summary>
    ''' UserDefinedToolTip can supply custom text. An empty result falls through to the language
    ''' lookup keyed AcademicYear_ToolTip; Nothing also counts as empty, because VB string equality
    ''' treats Nothing and "" alike.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("AcademicYear")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.AcademicYearTerm
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "AcademicYearTerm")> _
    Public Property AcademicYearTerm As System.Nullable(Of Global.System.Guid)
        Get
            ' Same design-mode sample Guid as the other nullable Guid fields, so the designer lays
            ' out a populated term field.
            If Bootstrapper.IsDesignMode = True Then
                Return New Global.System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' No model means an empty Nullable, which AcademicYearTerm_IsChecked and the
                ' DefaultView visibility rule both read as having no value.
                If ItemModel IsNot Nothing Then
                    If ItemModel.AcademicYearTerm.HasValue Then
                        Return ItemModel.AcademicYearTerm
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.Guid))
            ' Nothing is accepted here as a real value that clears the term. The setter stops only
            ' when ItemModel is missing.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.Guid) = ItemModel.AcademicYearTerm
                ' A True result raises both the value and AcademicYearTerm_Visible, because
                ' DefaultView visibility follows HasValue and can flip when the term is set or
                ' cleared.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.AcademicYearTerm, Value, "AcademicYearTerm") = True Then
                    RaisePropertyChanged("AcademicYearTerm")
                    RaisePropertyChanged("AcademicYearTerm_Visible")
                End If

                ' Marks the underlying model itself, separately from the view-model flag set a few
                ' lines below. Both are set on every call that gets past the model check.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Sets the collection-level flag so the owning list knows one of its items
                    ' changed. It is skipped for items created with Attach False.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' The value captured before ChangePropertyValue is passed here, so
                ' PropertyModified sees both the old term and, through the model, the new one.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.Guid))("AcademicYearTerm", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' When the user hook returns False, the caption comes from the language string keyed
    ''' AcademicYearTerm, with "Academic Year Term" as the English text.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("AcademicYearTerm", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Mirrors HasValue of AcademicYearTerm. With no model attached it reads False, because the
    ''' getter yields an empty Nullable.
    ''' </summary>
    Public Property AcademicYearTerm_IsChecked As Boolean
        Get
            Return AcademicYearTerm.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Previous checked state, captured before the assignment changes it.
            Dim WasChanged as Boolean = AcademicYearTerm.HasValue
            If Value = False Then
                AcademicYearTerm = Nothing
            Else
                AcademicYearTerm = Nothing
            End If
            ' Raised after the inner assignment, so the checkbox and visibility rebind to the
            ' model's new state.
            RaisePropertyChanged("AcademicYearTerm_IsChecked")
            RaisePropertyChanged("AcademicYearTerm_Visible")
            Me.PropertyModified(Of Boolean)("AcademicYearTerm_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Worked cases: a hook result of Show returns True even when the term is empty. Notspecified
    ''' in a view mode other than DefaultView also returns True. Only Notspecified with DefaultView
    ''' looks at the value.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If AcademicYearTerm.HasValue = False Then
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

    Public ReadOnly Property AcademicYearTerm_ToolTip As String
        Get
            ' Custom tooltip from the user hook first; the language key AcademicYearTerm_ToolTip
            ' is used only when that comes back empty.
            Dim Result As String = UserDefinedToolTip("AcademicYearTerm")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.ActivityPlanStatus
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "ActivityPlanStatus", MaxLength:=1)> _
    Public Property ActivityPlanStatus As System.String
        Get
            ' In design mode the getter returns placeholder text, so the designer displays a
            ' visible string without reading ItemModel.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ActivityPlanStatus Value)"
            Else
                ' Returns the model string exactly as stored, which may itself be Nothing. With no
                ' model the result is Nothing too.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityPlanStatus
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.String)
            ' A Nothing value is ignored just like a missing model, so this property cannot be set
            ' to Nothing; assigning "" empties it. The editor attribute declares MaxLength 1, and
            ' this setter does not check length itself.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Old text captured before ChangePropertyValue, for PropertyModified below.
                Dim WasChanged as System.String = ItemModel.ActivityPlanStatus
                ' On a reported change only ActivityPlanStatus itself is raised.
                ' ActivityPlanStatus_Visible is raised by RefreshVisibility.
                If ChangePropertyValue(Of System.String)(ItemModel.ActivityPlanStatus, Value, "ActivityPlanStatus") = True Then
                    RaisePropertyChanged("ActivityPlanStatus")
                End If

                ' The model, the collection and this item are flagged on every call that passes
                ' the guard, whether or not the text actually changed.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the change with the captured old string, which may be Nothing if the
                ' model never had a status.
                Me.PropertyModified(Of System.String)("ActivityPlanStatus", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label lookup: user hook first, then the language key ActivityPlanStatus with "Activity Plan
    ''' Status" as the English text.
    ''' </summary>
    Public ReadOnly Property ActivityPlanStatus_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanStatus", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ActivityPlanStatus", "Activity Plan Status")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility rule for a string field: Hide and Show from the hook are final. Under
    ''' Notspecified, DefaultView tests for an empty string and other view modes always show.
    ''' </summary>
    Public ReadOnly Property ActivityPlanStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' VB string equality treats Nothing as equal to "", so both a missing
                            ' and an empty status hide the field in DefaultView. A single space
                            ' counts as a value and shows it.
                            If ActivityPlanStatus = "" Then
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

    Public ReadOnly Property ActivityPlanStatus_ToolTip As String
        Get
            ' Tooltip comes from the user hook unless that returns empty, in which case the key
            ' ActivityPlanStatus_ToolTip is looked up.
            Dim Result As String = UserDefinedToolTip("ActivityPlanStatus")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("ActivityPlanStatus_ToolTip", "Enter Activity Plan Status")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.ActivityPlanType
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "ActivityPlanType", MaxLength:=1)> _
    Public Property ActivityPlanType As System.String
        Get
            ' Design-mode placeholder string, so the designer renders the type field as filled.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ActivityPlanType Value)"
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns the stored string unchanged, with no trimming or defaulting, so
                    ' Nothing passes through to the bindings.
                    Return ItemModel.ActivityPlanType
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Both Nothing and a missing model stop the setter. Clearing the type therefore means
            ' assigning "".
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim WasChanged as System.String = ItemModel.ActivityPlanType
                ' A reported change also raises ActivityPlanType_Visible, so in DefaultView the
                ' field appears or disappears at once when the type goes from "" to a value or
                ' back.
                If ChangePropertyValue(Of System.String)(ItemModel.ActivityPlanType, Value, "ActivityPlanType") = True Then
                    RaisePropertyChanged("ActivityPlanType")
                    RaisePropertyChanged("ActivityPlanType_Visible")
                End If

                ' Model-level modified mark, applied even when ChangePropertyValue reported no
                ' change.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Only attached items flag their collection; the flag is what tells the list
                    ' that an item under it was edited.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Final step: reports the edit with the pre-assignment string.
                Me.PropertyModified(Of System.String)("ActivityPlanType", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption comes from the user hook when it returns True, otherwise from the language key
    ''' ActivityPlanType with "Activity Plan Type".
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanType", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Example: with the hook returning Notspecified, an empty ActivityPlanType gives False in
    ''' DefaultView and True in any other view mode.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Nothing and "" both count as empty here, because VB compares a
                            ' Nothing string as equal to "".
                            If ActivityPlanType = "" Then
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

    Public ReadOnly Property ActivityPlanType_ToolTip As String
        Get
            ' User tooltip first; ActivityPlanType_ToolTip from the language table only when it is
            ' empty.
            Dim Result As String = UserDefinedToolTip("ActivityPlanType")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("ActivityPlanType_ToolTip", "Enter Activity Plan Type")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.ActivityPlanYear
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "ActivityPlanYear")> _
    Public Property ActivityPlanYear As System.Nullable(Of Global.System.Guid)
        Get
            ' Sample Guid for the designer, so the plan-year field appears populated without a
            ' model.
            If Bootstrapper.IsDesignMode = True Then
                Return New Global.System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' No model gives an empty Nullable, which the checkbox reads as unchecked and
                ' DefaultView treats as hidden.
                If ItemModel IsNot Nothing Then
                    If ItemModel.ActivityPlanYear.HasValue Then
                        Return ItemModel.ActivityPlanYear
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.Guid))
            ' Nothing is a valid Value and clears the plan year. Only a missing model makes the
            ' setter do nothing.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.Guid) = ItemModel.ActivityPlanYear
                ' Raises the value and its visibility together, since DefaultView shows
                ' ActivityPlanYear only while it has a value.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.ActivityPlanYear, Value, "ActivityPlanYear") = True Then
                    RaisePropertyChanged("ActivityPlanYear")
                    RaisePropertyChanged("ActivityPlanYear_Visible")
                End If

                ' Flags the model modified regardless of the change test above.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Parent flag set only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reported last, with the plan year captured before the change.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.Guid))("ActivityPlanYear", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption: user hook first, else the language string keyed ActivityPlanYear with "Activity
    ''' Plan Year".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' True exactly when ActivityPlanYear has a value, computed on each read from the model.
    ''' </summary>
    Public Property ActivityPlanYear_IsChecked As Boolean
        Get
            Return ActivityPlanYear.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Captured before the assignment below, so the reported old state is the one the user
            ' saw.
            Dim WasChanged as Boolean = ActivityPlanYear.HasValue
            If Value = False Then
                ActivityPlanYear = Nothing
            Else
                ActivityPlanYear = Nothing
            End If
            ' Both notifications fire unconditionally after the assignment, so bound controls
            ' refresh even if the model was missing and nothing changed.
            RaisePropertyChanged("ActivityPlanYear_IsChecked")
            RaisePropertyChanged("ActivityPlanYear_Visible")
            Me.PropertyModified(Of Boolean)("ActivityPlanYear_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Hook result first. Under Notspecified, DefaultView shows the plan year only when it holds a
    ''' Guid, and other modes show it regardless. Any unlisted hook value hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If ActivityPlanYear.HasValue = False Then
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

    Public ReadOnly Property ActivityPlanYear_ToolTip As String
        Get
            ' Custom tooltip, or the language key ActivityPlanYear_ToolTip when the hook returns
            ' empty.
            Dim Result As String = UserDefinedToolTip("ActivityPlanYear")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("ActivityPlanYear_ToolTip", "Enter Activity Plan Year")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Display text for AdhocPayment. UserGetFormattedValue may supply it; otherwise the amount is
    ''' formatted with the c currency specifier. String.Format without a provider uses the current
    ''' culture, so under en-GB the value 12.5 becomes £12.50. A missing model gives 0, which still
    ''' formats as a currency zero rather than an empty string.
    ''' </summary>
    Public ReadOnly Property AdhocPayment_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("AdhocPayment", Result) = False Then
                Result = String.Format("{0:c}", AdhocPayment)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.AdhocPayment
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "AdhocPayment")> _
    Public Property AdhocPayment As System.Decimal
        Get
            ' Design mode shows 1 as the sample amount.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Returns the model's decimal. With no model, Nothing converts to 0D, so a missing
                ' model reads as a zero payment.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AdhocPayment
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Decimal)
            ' Decimal cannot be Nothing, so only a missing model stops this setter.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as System.Decimal = ItemModel.AdhocPayment
                ' A reported change also raises AdhocPayment_Formatted, because that text is
                ' recomputed from AdhocPayment on each read and has no stored copy of its own.
                If ChangePropertyValue(Of System.Decimal)(ItemModel.AdhocPayment, Value, "AdhocPayment") = True Then
                    RaisePropertyChanged("AdhocPayment")
                    RaisePropertyChanged("AdhocPayment_Formatted")
                End If

                ' Model flagged as modified even when the amount did not change.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' The collection is flagged only when this item was created attached.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the edit with the amount captured before the assignment.
                Me.PropertyModified(Of System.Decimal)("AdhocPayment", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else the language key AdhocPayment with "Adhoc Payment".
    ''' </summary>
    Public ReadOnly Property AdhocPayment_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("AdhocPayment", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AdhocPayment", "Adhoc Payment")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from the hook are final. Under Notspecified, DefaultView hides a zero payment
    ''' and other view modes show it.
    ''' </summary>
    Public ReadOnly Property AdhocPayment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdhocPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' The test is equality with zero, not sign: 0 hides, while 0.01 or -5
                            ' shows in DefaultView.
                            If AdhocPayment = 0 Then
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

    Public ReadOnly Property AdhocPayment_ToolTip As String
        Get
            ' Custom tooltip first, then the language key AdhocPayment_ToolTip.
            Dim Result As String = UserDefinedToolTip("AdhocPayment")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("AdhocPayment_ToolTip", "Enter Adhoc Payment")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.AllDayEvent
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "AllDayEvent")> _
    Public Property AllDayEvent As System.Boolean
        Get
            ' Design-mode sample is False.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns the stored flag. With no model, Nothing converts to False, so the
                    ' entry reads as not all-day.
                    Return ItemModel.AllDayEvent
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Boolean)
            ' Boolean values are never Nothing, so only the model check guards this setter.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as System.Boolean = ItemModel.AllDayEvent
                ' On a reported change only AllDayEvent is raised. Its visibility does not depend
                ' on the value, so there is nothing else to refresh.
                If ChangePropertyValue(Of System.Boolean)(ItemModel.AllDayEvent, Value, "AllDayEvent") = True Then
                    RaisePropertyChanged("AllDayEvent")
                End If

                ' Marked modified on every call that has a model, changed or not.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flagged only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the edit with the flag as it was before the assignment.
                Me.PropertyModified(Of System.Boolean)("AllDayEvent", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else the language key AllDayEvent with "All Day Event".
    ''' </summary>
    Public ReadOnly Property AllDayEvent_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("AllDayEvent", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AllDayEvent", "All Day Event")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' For this Boolean only the hook can hide the field. Notspecified falls to the single Case
    ''' Else, which shows it in every view mode, DefaultView included.
    ''' </summary>
    Public ReadOnly Property AllDayEvent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllDayEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' No emptiness test here: False and True are both shown, because a Boolean
                        ' has no empty state.
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AllDayEvent_ToolTip As String
        Get
            ' Custom tooltip first, else the language key AllDayEvent_ToolTip.
            Dim Result As String = UserDefinedToolTip("AllDayEvent")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("AllDayEvent_ToolTip", "Enter All Day Event")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.Assessment
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "Assessment")> _
    Public Property Assessment As System.Nullable(Of Global.System.Guid)
        Get
            ' Design-mode sample Guid, so the assessment field renders as populated.
            If Bootstrapper.IsDesignMode = True Then
                Return New Global.System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Empty Nullable when there is no model, which reads as unchecked and hidden in
                ' DefaultView.
                If ItemModel IsNot Nothing Then
                    If ItemModel.Assessment.HasValue Then
                        Return ItemModel.Assessment
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.Guid))
            ' Nothing clears the assessment link. A missing model makes the whole setter a no-op.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.Guid) = ItemModel.Assessment
                ' A True result raises both the value and Assessment_Visible, so DefaultView
                ' rebinds when the link is set or removed.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.Assessment, Value, "Assessment") = True Then
                    RaisePropertyChanged("Assessment")
                    RaisePropertyChanged("Assessment_Visible")
                End If

                ' Model marked modified even when ChangePropertyValue reported no change.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Old assessment value passed last, after every flag is set.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.Guid))("Assessment", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, or the language string keyed Assessment.
    ''' </summary>
    Public ReadOnly Property Assessment_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Assessment", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Assessment", "Assessment")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Reports whether Assessment holds a Guid; reading it has no side effects.
    ''' </summary>
    Public Property Assessment_IsChecked As Boolean
        Get
            Return Assessment.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Checked state before the assignment, reported to PropertyModified below.
            Dim WasChanged as Boolean = Assessment.HasValue
            If Value = False Then
                Assessment = Nothing
            Else
                Assessment = Nothing
            End If
            ' Raised whether or not the underlying assignment changed anything, so the checkbox
            ' always re-reads HasValue.
            RaisePropertyChanged("Assessment_IsChecked")
            RaisePropertyChanged("Assessment_Visible")
            Me.PropertyModified(Of Boolean)("Assessment_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Example: the hook returns Notspecified, ViewMode is DefaultView and Assessment has a value,
    ''' giving True. The same item with the hook returning Hide gives False.
    ''' </summary>
    Public ReadOnly Property Assessment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Assessment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If Assessment.HasValue = False Then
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

    Public ReadOnly Property Assessment_ToolTip As String
        Get
            ' Custom tooltip first; Assessment_ToolTip is looked up only when the hook's text is
            ' empty.
            Dim Result As String = UserDefinedToolTip("Assessment")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Assessment_ToolTip", "Enter Assessment")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.BreakAllowance
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "BreakAllowance")> _
    Public Property BreakAllowance As System.Int32
        Get
            ' Design mode returns 1 as the sample allowance.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns the model's integer. With no model, Nothing converts to 0, which
                    ' DefaultView then treats as empty.
                    Return ItemModel.BreakAllowance
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Int32)
            ' An Int32 cannot be Nothing, so only the model check guards this setter.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as System.Int32 = ItemModel.BreakAllowance
                ' Only BreakAllowance is raised on a reported change. The visibility, which
                ' depends on zero, is refreshed through RefreshVisibility.
                If ChangePropertyValue(Of System.Int32)(ItemModel.BreakAllowance, Value, "BreakAllowance") = True Then
                    RaisePropertyChanged("BreakAllowance")
                End If

                ' Flags the model whether or not the value changed.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Attached items also flag their collection.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reported with the allowance captured before the assignment.
                Me.PropertyModified(Of System.Int32)("BreakAllowance", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else the language key BreakAllowance with "Break Allowance".
    ''' </summary>
    Public ReadOnly Property BreakAllowance_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("BreakAllowance", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("BreakAllowance", "Break Allowance")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides a zero allowance and every other mode
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property BreakAllowance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BreakAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Example: an allowance of 0 hides the field in DefaultView, while 15
                            ' shows it. A negative value also shows, because only equality with 0
                            ' is tested.
                            If BreakAllowance = 0 Then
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

    Public ReadOnly Property BreakAllowance_ToolTip As String
        Get
            ' Custom tooltip, or BreakAllowance_ToolTip from the language table when the hook
            ' returns empty.
            Dim Result As String = UserDefinedToolTip("BreakAllowance")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("BreakAllowance_ToolTip", "Enter Break Allowance")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.CentreID
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "CentreID")> _
    Public Property CentreID As System.Nullable(Of Global.System.Guid)
        Get
            ' Design-mode sample Guid for the centre field.
            If Bootstrapper.IsDesignMode = True Then
                Return New Global.System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' No model gives an empty Nullable, so CentreID_IsChecked reads False.
                If ItemModel IsNot Nothing Then
                    If ItemModel.CentreID.HasValue Then
                        Return ItemModel.CentreID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.Guid))
            ' Nothing is accepted and clears the centre. With no model the call does nothing.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.Guid) = ItemModel.CentreID
                ' Raises CentreID and CentreID_Visible only when ChangePropertyValue returns True.
                ' Visibility follows HasValue in DefaultView.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.CentreID, Value, "CentreID") = True Then
                    RaisePropertyChanged("CentreID")
                    RaisePropertyChanged("CentreID_Visible")
                End If

                ' The model mark is unconditional once a model exists.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Previous centre reported last.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.Guid))("CentreID", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption: user hook first, then the language key CentreID with "Centre ID".
    ''' </summary>
    Public ReadOnly Property CentreID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("CentreID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Reads HasValue of CentreID each time, so it always matches the model.
    ''' </summary>
    Public Property CentreID_IsChecked As Boolean
        Get
            Return CentreID.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Checked state before the assignment, passed as the old value below.
            Dim WasChanged as Boolean = CentreID.HasValue
            If Value = False Then
                CentreID = Nothing
            Else
                CentreID = Nothing
            End If
            ' Fired after the assignment whatever its outcome, so the checkbox and visibility
            ' rebind.
            RaisePropertyChanged("CentreID_IsChecked")
            RaisePropertyChanged("CentreID_Visible")
            Me.PropertyModified(Of Boolean)("CentreID_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Hide or Show from the hook wins. Under Notspecified, DefaultView shows the centre only when
    ''' it is set, and other modes always show it.
    ''' </summary>
    Public ReadOnly Property CentreID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If CentreID.HasValue = False Then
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

    Public ReadOnly Property CentreID_ToolTip As String
        Get
            ' Hook tooltip first, then the language key CentreID_ToolTip.
            Dim Result As String = UserDefinedToolTip("CentreID")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("CentreID_ToolTip", "Enter Centre ID")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.ConsultationEventBooking
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "ConsultationEventBooking")> _
    Public Property ConsultationEventBooking As System.Nullable(Of Global.System.Guid)
        Get
            ' Design-mode sample Guid for the booking field.
            If Bootstrapper.IsDesignMode = True Then
                Return New Global.System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Empty Nullable with no model, read as no booking.
                If ItemModel IsNot Nothing Then
                    If ItemModel.ConsultationEventBooking.HasValue Then
                        Return ItemModel.ConsultationEventBooking
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.Guid))
            ' Nothing clears the booking link. Without a model the setter is a no-op.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.Guid) = ItemModel.ConsultationEventBooking
                ' A reported change raises the value and ConsultationEventBooking_Visible
                ' together, since DefaultView visibility follows HasValue.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.ConsultationEventBooking, Value, "ConsultationEventBooking") = True Then
                    RaisePropertyChanged("ConsultationEventBooking")
                    RaisePropertyChanged("ConsultationEventBooking_Visible")
                End If

                ' Model flagged regardless of the change result.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Parent collection flagged only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the booking captured before the change.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.Guid))("ConsultationEventBooking", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else the language key with "Consultation Event Booking".
    ''' </summary>
    Public ReadOnly Property ConsultationEventBooking_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ConsultationEventBooking", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when a booking Guid is present.
    ''' </summary>
    Public Property ConsultationEventBooking_IsChecked As Boolean
        Get
            Return ConsultationEventBooking.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Old checked state, captured before it can change.
            Dim WasChanged as Boolean = ConsultationEventBooking.HasValue
            If Value = False Then
                ConsultationEventBooking = Nothing
            Else
                ConsultationEventBooking = Nothing
            End If
            ' Unconditional notifications, so bindings re-read even when nothing changed.
            RaisePropertyChanged("ConsultationEventBooking_IsChecked")
            RaisePropertyChanged("ConsultationEventBooking_Visible")
            Me.PropertyModified(Of Boolean)("ConsultationEventBooking_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides the field while no booking is set, and
    ''' other view modes always show it.
    ''' </summary>
    Public ReadOnly Property ConsultationEventBooking_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventBooking")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If ConsultationEventBooking.HasValue = False Then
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

    Public ReadOnly Property ConsultationEventBooking_ToolTip As String
        Get
            ' User tooltip first, then ConsultationEventBooking_ToolTip.
            Dim Result As String = UserDefinedToolTip("ConsultationEventBooking")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("ConsultationEventBooking_ToolTip", "Enter Consultation Event Booking")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.ConsultationEventSession
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "ConsultationEventSession")> _
    Public Property ConsultationEventSession As System.Nullable(Of Global.System.Guid)
        Get
            ' Design-mode sample Guid for the session field.
            If Bootstrapper.IsDesignMode = True Then
                Return New Global.System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Empty Nullable when no model is attached.
                If ItemModel IsNot Nothing Then
                    If ItemModel.ConsultationEventSession.HasValue Then
                        Return ItemModel.ConsultationEventSession
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.Guid))
            ' Nothing clears the session link. A missing model makes the setter do nothing.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.Guid) = ItemModel.ConsultationEventSession
                ' On True, raises the value and its visibility, because DefaultView shows the
                ' session only when it is set.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.ConsultationEventSession, Value, "ConsultationEventSession") = True Then
                    RaisePropertyChanged("ConsultationEventSession")
                    RaisePropertyChanged("ConsultationEventSession_Visible")
                End If

                ' Model marked even when the same session was assigned again.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Previous session value reported last.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.Guid))("ConsultationEventSession", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Consultation Event Session" through the language lookup.
    ''' </summary>
    Public ReadOnly Property ConsultationEventSession_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ConsultationEventSession", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' True exactly when ConsultationEventSession has a value.
    ''' </summary>
    Public Property ConsultationEventSession_IsChecked As Boolean
        Get
            Return ConsultationEventSession.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Old checked state for PropertyModified.
            Dim WasChanged as Boolean = ConsultationEventSession.HasValue
            If Value = False Then
                ConsultationEventSession = Nothing
            Else
                ConsultationEventSession = Nothing
            End If
            ' Raised after the assignment regardless of its outcome.
            RaisePropertyChanged("ConsultationEventSession_IsChecked")
            RaisePropertyChanged("ConsultationEventSession_Visible")
            Me.PropertyModified(Of Boolean)("ConsultationEventSession_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Example: hook Notspecified, a view mode other than DefaultView and no session gives True.
    ''' The same case in DefaultView gives False.
    ''' </summary>
    Public ReadOnly Property ConsultationEventSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If ConsultationEventSession.HasValue = False Then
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

    Public ReadOnly Property ConsultationEventSession_ToolTip As String
        Get
            ' Custom tooltip, else the language key ConsultationEventSession_ToolTip.
            Dim Result As String = UserDefinedToolTip("ConsultationEventSession")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("ConsultationEventSession_ToolTip", "Enter Consultation Event Session")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.ContactCategory
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "ContactCategory")> _
    Public Property ContactCategory As System.Int32
        Get
            ' Design mode returns 1 as a sample category.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns the model integer. With no model, Nothing converts to 0.
                    Return ItemModel.ContactCategory
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Int32)
            ' Non-nullable integer, so only the model check guards the setter.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as System.Int32 = ItemModel.ContactCategory
                ' On a reported change only ContactCategory is raised. Its zero-based visibility
                ' is refreshed by RefreshVisibility.
                If ChangePropertyValue(Of System.Int32)(ItemModel.ContactCategory, Value, "ContactCategory") = True Then
                    RaisePropertyChanged("ContactCategory")
                End If

                ' Model flagged even without a change.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the category captured before the assignment.
                Me.PropertyModified(Of System.Int32)("ContactCategory", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Contact Category".
    ''' </summary>
    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ContactCategory", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook decides first. Under Notspecified, DefaultView hides category 0 and shows any other
    ''' number, and other modes show it.
    ''' </summary>
    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Category 0 is treated as empty in DefaultView: 0 hides and 3 shows.
                            If ContactCategory = 0 Then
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

    Public ReadOnly Property ContactCategory_ToolTip As String
        Get
            ' Hook tooltip first, then ContactCategory_ToolTip.
            Dim Result As String = UserDefinedToolTip("ContactCategory")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("ContactCategory_ToolTip", "Enter Contact Category")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Display text for Cost. The user hook may format it; otherwise the c specifier formats it
    ''' with the current culture, so under en-GB 1234.5 becomes £1,234.50. With no model the cost is
    ''' 0 and still produces a currency zero.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("Cost", Result) = False Then
                Result = String.Format("{0:c}", Cost)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.Cost
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "Cost")> _
    Public Property Cost As System.Decimal
        Get
            ' Design mode shows 1 as the sample cost.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Returns the model decimal. With no model, Nothing converts to 0D.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Cost
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Decimal)
            ' Only a missing model stops this setter, since a Decimal cannot be Nothing.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as System.Decimal = ItemModel.Cost
                ' A reported change raises Cost_Formatted together with Cost, because the
                ' formatted text is derived from Cost on every read.
                If ChangePropertyValue(Of System.Decimal)(ItemModel.Cost, Value, "Cost") = True Then
                    RaisePropertyChanged("Cost")
                    RaisePropertyChanged("Cost_Formatted")
                End If

                ' Model flagged whether or not the cost changed.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag for attached items only.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the previous cost.
                Me.PropertyModified(Of System.Decimal)("Cost", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else the language key Cost.
    ''' </summary>
    Public ReadOnly Property Cost_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Cost", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides a zero cost and every other view mode
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Equality test only: 0 hides, while any non-zero cost, negative
                            ' included, shows in DefaultView.
                            If Cost = 0 Then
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

    Public ReadOnly Property Cost_ToolTip As String
        Get
            ' Custom tooltip, else Cost_ToolTip from the language table.
            Dim Result As String = UserDefinedToolTip("Cost")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.Description
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "Description", MaxLength:=1000)> _
    Public Property Description As System.String
        Get
            ' Design-mode placeholder text for the description.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Description Value)"
            Else
                ' Returns the stored text or Nothing. Nothing is also returned when no model is
                ' attached.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Description
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing is ignored, so the description can be emptied only by assigning "". The
            ' editor attribute declares MaxLength 1000, and this setter does not check length
            ' itself.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim WasChanged as System.String = ItemModel.Description
                ' On a reported change only Description is raised. Description_Visible is
                ' re-raised by RefreshVisibility.
                If ChangePropertyValue(Of System.String)(ItemModel.Description, Value, "Description") = True Then
                    RaisePropertyChanged("Description")
                End If

                ' Model flagged on every call that passes the guard.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the old text, which may be Nothing if the model never held a
                ' description.
                Me.PropertyModified(Of System.String)("Description", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else the language key Description.
    ''' </summary>
    Public ReadOnly Property Description_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Description", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides an empty description and other modes show
    ''' it.
    ''' </summary>
    Public ReadOnly Property Description_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Nothing and "" both hide in DefaultView, because VB string equality
                            ' treats them alike. Whitespace-only text shows.
                            If Description = "" Then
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

    Public ReadOnly Property Description_ToolTip As String
        Get
            ' Custom tooltip first, then Description_ToolTip.
            Dim Result As String = UserDefinedToolTip("Description")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Description_ToolTip", "Enter Description")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.DiaryEntryType
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "DiaryEntryType", MaxLength:=1)> _
    Public Property DiaryEntryType As System.String
        Get
            ' Design-mode placeholder for the entry type.
            If Bootstrapper.IsDesignMode = True Then
                Return "(DiaryEntryType Value)"
            Else
                ' Returns the stored string, or Nothing when there is no model.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DiaryEntryType
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing values and a missing model both leave the entry type untouched. The editor
            ' attribute declares MaxLength 1, which this setter does not check.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim WasChanged as System.String = ItemModel.DiaryEntryType
                ' Only DiaryEntryType is raised on a reported change.
                If ChangePropertyValue(Of System.String)(ItemModel.DiaryEntryType, Value, "DiaryEntryType") = True Then
                    RaisePropertyChanged("DiaryEntryType")
                End If

                ' Model flagged even when the same type was assigned.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the type captured before the change.
                Me.PropertyModified(Of System.String)("DiaryEntryType", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption: user hook first, else "Diary Entry Type".
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DiaryEntryType", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides an empty entry type and other modes show
    ''' it.
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryEntryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Example: DiaryEntryType Nothing in DefaultView with hook
                            ' Notspecified gives False, because Nothing equals "" in VB string
                            ' comparison.
                            If DiaryEntryType = "" Then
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

    Public ReadOnly Property DiaryEntryType_ToolTip As String
        Get
            ' Hook tooltip first, then DiaryEntryType_ToolTip.
            Dim Result As String = UserDefinedToolTip("DiaryEntryType")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("DiaryEntryType_ToolTip", "Enter Diary Entry Type")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.DiaryID
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "DiaryID")> _
    Public Property DiaryID As Global.System.Guid
        Get
            ' Design mode parses a fixed Guid literal with Guid.Parse, so the designer has a
            ' sample identifier.
            If Bootstrapper.IsDesignMode = True Then
                Return Global.System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A non-nullable Guid. With no model, Nothing converts to the default Guid value
                ' rather than an empty Nullable.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DiaryID
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Global.System.Guid)
            ' Only the model check guards this setter, since a Guid cannot be Nothing.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Guid = ItemModel.DiaryID
                ' Only DiaryID is raised on a reported change. Its visibility does not depend on
                ' the value.
                If ChangePropertyValue(Of System.Guid)(ItemModel.DiaryID, Value, "DiaryID") = True Then
                    RaisePropertyChanged("DiaryID")
                End If

                ' Model flagged whether or not the identifier changed.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the identifier captured before the assignment.
                Me.PropertyModified(Of Global.System.Guid)("DiaryID", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Diary ID".
    ''' </summary>
    Public ReadOnly Property DiaryID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DiaryID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Only the hook can hide the identifier. Notspecified falls to Case Else and shows it in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property DiaryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiaryID_ToolTip As String
        Get
            ' Custom tooltip first, then DiaryID_ToolTip.
            Dim Result As String = UserDefinedToolTip("DiaryID")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("DiaryID_ToolTip", "Enter Diary ID")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.Duration
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "Duration")> _
    Public Property Duration As System.Int32
        Get
            ' Design mode returns 1 as a sample duration.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns the model integer. With no model, Nothing converts to 0.
                    Return ItemModel.Duration
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Int32)
            ' Integer values cannot be Nothing, so the model check is the only guard.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as System.Int32 = ItemModel.Duration
                ' Only Duration is raised when ChangePropertyValue returns True.
                If ChangePropertyValue(Of System.Int32)(ItemModel.Duration, Value, "Duration") = True Then
                    RaisePropertyChanged("Duration")
                End If

                ' Model flagged regardless of the change result.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag for attached items only.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the previous duration.
                Me.PropertyModified(Of System.Int32)("Duration", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else the language key Duration.
    ''' </summary>
    Public ReadOnly Property Duration_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Duration", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides a zero duration and other view modes show
    ''' it.
    ''' </summary>
    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Example: Duration 0 hides in DefaultView, while 45 shows. With no
                            ' model attached the getter yields 0, so the field hides.
                            If Duration = 0 Then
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

    Public ReadOnly Property Duration_ToolTip As String
        Get
            ' Custom tooltip, else Duration_ToolTip.
            Dim Result As String = UserDefinedToolTip("Duration")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.Frequency
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "Frequency", MaxLength:=1)> _
    Public Property Frequency As System.String
        Get
            ' Design-mode placeholder for the frequency.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Frequency Value)"
            Else
                ' Stored string or Nothing, passed through unchanged.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Frequency
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing is ignored, so "" is the way to empty the frequency. The editor attribute
            ' declares MaxLength 1, which this setter does not check.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim WasChanged as System.String = ItemModel.Frequency
                ' Only Frequency is raised on a reported change.
                If ChangePropertyValue(Of System.String)(ItemModel.Frequency, Value, "Frequency") = True Then
                    RaisePropertyChanged("Frequency")
                End If

                ' Model flagged on every call that passes the guard.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the frequency as it was before the assignment.
                Me.PropertyModified(Of System.String)("Frequency", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else the language key Frequency.
    ''' </summary>
    Public ReadOnly Property Frequency_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Frequency", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides an empty frequency and other view modes
    ''' show it.
    ''' </summary>
    Public ReadOnly Property Frequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Nothing and "" are both treated as empty by VB string equality, so
                            ' either hides the field in DefaultView.
                            If Frequency = "" Then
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

    Public ReadOnly Property Frequency_ToolTip As String
        Get
            ' Custom tooltip first, then Frequency_ToolTip.
            Dim Result As String = UserDefinedToolTip("Frequency")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Frequency_ToolTip", "Enter Frequency")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.Location
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "Location", MaxLength:=250)> _
    Public Property Location As System.String
        Get
            ' Design-mode placeholder for the location.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Location Value)"
            Else
                ' Returns the stored location, or Nothing without a model.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Location
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing values are ignored along with a missing model. The editor attribute declares
            ' MaxLength 250, which this setter does not enforce.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim WasChanged as System.String = ItemModel.Location
                ' On a reported change only Location is raised.
                If ChangePropertyValue(Of System.String)(ItemModel.Location, Value, "Location") = True Then
                    RaisePropertyChanged("Location")
                End If

                ' Model flagged even if the same location was assigned.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the location captured before the change.
                Me.PropertyModified(Of System.String)("Location", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else the language key Location.
    ''' </summary>
    Public ReadOnly Property Location_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Location", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Location", "Location")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides an empty location and other view modes
    ''' show it.
    ''' </summary>
    Public ReadOnly Property Location_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Location")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Example: Location "" in DefaultView gives False, while "Room 4"
                            ' gives True.
                            If Location = "" Then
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

    Public ReadOnly Property Location_ToolTip As String
        Get
            ' Custom tooltip, else Location_ToolTip.
            Dim Result As String = UserDefinedToolTip("Location")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Location_ToolTip", "Enter Location")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.MadeUp
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "MadeUp")> _
    Public Property MadeUp As System.Boolean
        Get
            ' Design-mode sample is False.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' Returns the stored flag. With no model, Nothing converts to False.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.MadeUp
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Boolean)
            ' Only the model check guards this Boolean setter.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as System.Boolean = ItemModel.MadeUp
                ' Only MadeUp is raised on a reported change. Its visibility does not depend on
                ' the value.
                If ChangePropertyValue(Of System.Boolean)(ItemModel.MadeUp, Value, "MadeUp") = True Then
                    RaisePropertyChanged("MadeUp")
                End If

                ' Model flagged on every call that has a model.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the flag as it was before the assignment.
                Me.PropertyModified(Of System.Boolean)("MadeUp", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Made Up".
    ''' </summary>
    Public ReadOnly Property MadeUp_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("MadeUp", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("MadeUp", "Made Up")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Only the hook can hide this Boolean. Under Notspecified the single Case Else shows it in
    ''' every view mode, whether it is True or False.
    ''' </summary>
    Public ReadOnly Property MadeUp_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MadeUp")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MadeUp_ToolTip As String
        Get
            ' Custom tooltip, else MadeUp_ToolTip.
            Dim Result As String = UserDefinedToolTip("MadeUp")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("MadeUp_ToolTip", "Enter Made Up")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.MakeUp
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "MakeUp")> _
    Public Property MakeUp As System.Boolean
        Get
            ' Design-mode sample is False.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' Returns the stored flag. A missing model reads as False.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.MakeUp
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Boolean)
            ' Boolean input cannot be Nothing, so the model check is the only guard.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as System.Boolean = ItemModel.MakeUp
                ' Only MakeUp is raised when a change is reported.
                If ChangePropertyValue(Of System.Boolean)(ItemModel.MakeUp, Value, "MakeUp") = True Then
                    RaisePropertyChanged("MakeUp")
                End If

                ' Model flagged whether or not the flag changed.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag for attached items only.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the previous flag.
                Me.PropertyModified(Of System.Boolean)("MakeUp", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Make Up".
    ''' </summary>
    Public ReadOnly Property MakeUp_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("MakeUp", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("MakeUp", "Make Up")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The hook alone can hide this field. Notspecified shows it in every view mode, because the
    ''' inner Select has only Case Else.
    ''' </summary>
    Public ReadOnly Property MakeUp_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MakeUp")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MakeUp_ToolTip As String
        Get
            ' Custom tooltip, else MakeUp_ToolTip.
            Dim Result As String = UserDefinedToolTip("MakeUp")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("MakeUp_ToolTip", "Enter Make Up")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.Owner
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "Owner")> _
    Public Property Owner As Global.System.Guid
        Get
            ' Design mode parses a fixed Guid literal as the sample owner.
            If Bootstrapper.IsDesignMode = True Then
                Return Global.System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Non-nullable Guid. With no model, Nothing converts to the default Guid.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Owner
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Global.System.Guid)
            ' Only the model check guards this setter.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Guid = ItemModel.Owner
                ' Only Owner is raised on a reported change. Owner visibility ignores the value.
                If ChangePropertyValue(Of System.Guid)(ItemModel.Owner, Value, "Owner") = True Then
                    RaisePropertyChanged("Owner")
                End If

                ' Model flagged even without a change.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the owner captured before the assignment.
                Me.PropertyModified(Of Global.System.Guid)("Owner", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else the language key Owner.
    ''' </summary>
    Public ReadOnly Property Owner_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Owner", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Owner", "Owner")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The hook can hide or show the owner. Notspecified shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property Owner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Owner")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Owner_ToolTip As String
        Get
            ' Custom tooltip, else Owner_ToolTip.
            Dim Result As String = UserDefinedToolTip("Owner")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Owner_ToolTip", "Enter Owner")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Display text for PayClaimProcessed. The user hook may supply it. Otherwise a set date is
    ''' formatted as dd-MMM-yy (two-digit day, abbreviated month name, two-digit year) using
    ''' CurrentUICulture, so month names follow the UI language. An empty date leaves Result as "",
    ''' so the bound text is blank rather than a default date.
    ''' </summary>
    Public ReadOnly Property PayClaimProcessed_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("PayClaimProcessed", Result) = False Then
                If Me.PayClaimProcessed.HasValue = True Then
                    ' The Nullable is passed as is. When it has a value it boxes to its DateTime,
                    ' which the format item then formats with the given culture.
                    Result = String.Format(Global.System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PayClaimProcessed)
                End If
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.PayClaimProcessed
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "PayClaimProcessed")> _
    Public Property PayClaimProcessed As System.Nullable(Of Global.System.DateTime)
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' CDate parses a fixed literal under the current culture's rules, giving the
                ' designer a sample date.
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns an empty Nullable when the model has no date or there is no model.
                    ' The formatted text and the checkbox both key off that.
                    If ItemModel.PayClaimProcessed.HasValue Then
                        Return ItemModel.PayClaimProcessed
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.DateTime))
            ' Nothing clears the processed date. Only a missing model stops the setter.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.DateTime) = ItemModel.PayClaimProcessed
                ' On a reported change three notifications fire: the value, the formatted text
                ' derived from it, and visibility, which in DefaultView follows HasValue.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.DateTime))(ItemModel.PayClaimProcessed, Value, "PayClaimProcessed") = True Then
                    RaisePropertyChanged("PayClaimProcessed")
                    RaisePropertyChanged("PayClaimProcessed_Formatted")
                    RaisePropertyChanged("PayClaimProcessed_Visible")
                End If

                ' Model flagged even when the same date was assigned.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the previous date, which may be an empty Nullable.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.DateTime))("PayClaimProcessed", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Pay Claim Processed".
    ''' </summary>
    Public ReadOnly Property PayClaimProcessed_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PayClaimProcessed", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox bound to whether a processed date exists. Checking it writes today's date and
    ''' unchecking it clears the date.
    ''' </summary>
    Public Property PayClaimProcessed_IsChecked As Boolean
        Get
            Return PayClaimProcessed.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Previous checked state, captured before the assignment below changes it.
            Dim WasChanged as Boolean = PayClaimProcessed.HasValue
            If Value = False Then
                PayClaimProcessed = Nothing
            Else
                ' DateTime.Now.Date is the local date at midnight. Setting the box to True when a
                ' date is already present replaces that date with today's.
                PayClaimProcessed = DateTime.Now.Date
            End If
            ' Raised after the assignment, so the checkbox and visibility rebind. The inner setter
            ' has already raised the value and its formatted text when the date changed.
            RaisePropertyChanged("PayClaimProcessed_IsChecked")
            RaisePropertyChanged("PayClaimProcessed_Visible")
            Me.PropertyModified(Of Boolean)("PayClaimProcessed_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView shows the field only when a processed date
    ''' exists, and other view modes show it regardless.
    ''' </summary>
    Public ReadOnly Property PayClaimProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayClaimProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If PayClaimProcessed.HasValue = False Then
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

    Public ReadOnly Property PayClaimProcessed_ToolTip As String
        Get
            ' Custom tooltip, else PayClaimProcessed_ToolTip.
            Dim Result As String = UserDefinedToolTip("PayClaimProcessed")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("PayClaimProcessed_ToolTip", "Enter Pay Claim Processed")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.PaymentType
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "PaymentType", MaxLength:=1)> _
    Public Property PaymentType As System.String
        Get
            ' Design-mode placeholder for the payment type.
            If Bootstrapper.IsDesignMode = True Then
                Return "(PaymentType Value)"
            Else
                ' Stored string or Nothing, passed through unchanged.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PaymentType
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing is ignored, so the type can be emptied only with "". The editor attribute
            ' declares MaxLength 1, which this setter does not check.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim WasChanged as System.String = ItemModel.PaymentType
                ' Only PaymentType is raised on a reported change.
                If ChangePropertyValue(Of System.String)(ItemModel.PaymentType, Value, "PaymentType") = True Then
                    RaisePropertyChanged("PaymentType")
                End If

                ' Model flagged on every call that passes the guard.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the type captured before the assignment.
                Me.PropertyModified(Of System.String)("PaymentType", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Payment Type".
    ''' </summary>
    Public ReadOnly Property PaymentType_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PaymentType", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides an empty payment type and other modes show
    ''' it.
    ''' </summary>
    Public ReadOnly Property PaymentType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Nothing and "" both hide, since VB string equality treats them as
                            ' the same.
                            If PaymentType = "" Then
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

    Public ReadOnly Property PaymentType_ToolTip As String
        Get
            ' Custom tooltip, else PaymentType_ToolTip.
            Dim Result As String = UserDefinedToolTip("PaymentType")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("PaymentType_ToolTip", "Enter Payment Type")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.RegisterKey
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "RegisterKey")> _
    Public Property RegisterKey As System.Nullable(Of Global.System.Guid)
        Get
            ' Design-mode sample Guid for the register key.
            If Bootstrapper.IsDesignMode = True Then
                Return New Global.System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Empty Nullable with no model, read as unchecked and hidden in DefaultView.
                If ItemModel IsNot Nothing Then
                    If ItemModel.RegisterKey.HasValue Then
                        Return ItemModel.RegisterKey
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.Guid))
            ' Nothing clears the key. A missing model makes the setter a no-op.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.Guid) = ItemModel.RegisterKey
                ' A True result raises both the key and RegisterKey_Visible, since DefaultView
                ' visibility follows HasValue.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.RegisterKey, Value, "RegisterKey") = True Then
                    RaisePropertyChanged("RegisterKey")
                    RaisePropertyChanged("RegisterKey_Visible")
                End If

                ' Model flagged regardless of the change result.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the previous key.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.Guid))("RegisterKey", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Register Key".
    ''' </summary>
    Public ReadOnly Property RegisterKey_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("RegisterKey", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' True exactly when RegisterKey holds a Guid.
    ''' </summary>
    Public Property RegisterKey_IsChecked As Boolean
        Get
            Return RegisterKey.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Old checked state for PropertyModified.
            Dim WasChanged as Boolean = RegisterKey.HasValue
            If Value = False Then
                RegisterKey = Nothing
            Else
                RegisterKey = Nothing
            End If
            ' Notifications fire whatever the assignment did.
            RaisePropertyChanged("RegisterKey_IsChecked")
            RaisePropertyChanged("RegisterKey_Visible")
            Me.PropertyModified(Of Boolean)("RegisterKey_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView shows the key only when it is set, and other
    ''' modes show it regardless.
    ''' </summary>
    Public ReadOnly Property RegisterKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If RegisterKey.HasValue = False Then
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

    Public ReadOnly Property RegisterKey_ToolTip As String
        Get
            ' Custom tooltip, else RegisterKey_ToolTip.
            Dim Result As String = UserDefinedToolTip("RegisterKey")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("RegisterKey_ToolTip", "Enter Register Key")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.Reminder
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "Reminder")> _
    Public Property Reminder As System.Boolean
        Get
            ' Design-mode sample is False.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' Returns the stored flag. A missing model reads as False.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Reminder
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Boolean)
            ' Only the model check guards this setter.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as System.Boolean = ItemModel.Reminder
                ' Only Reminder is raised on a reported change. ReminderMinutesBeforeStart is not
                ' touched here.
                If ChangePropertyValue(Of System.Boolean)(ItemModel.Reminder, Value, "Reminder") = True Then
                    RaisePropertyChanged("Reminder")
                End If

                ' Model flagged whether or not the flag changed.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the flag as it was before the assignment.
                Me.PropertyModified(Of System.Boolean)("Reminder", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else the language key Reminder.
    ''' </summary>
    Public ReadOnly Property Reminder_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Reminder", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Reminder", "Reminder")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Only the hook can hide this field. Notspecified shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property Reminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Reminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Reminder_ToolTip As String
        Get
            ' Custom tooltip, else Reminder_ToolTip.
            Dim Result As String = UserDefinedToolTip("Reminder")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Reminder_ToolTip", "Enter Reminder")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.ReminderMinutesBeforeStart
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "ReminderMinutesBeforeStart")> _
    Public Property ReminderMinutesBeforeStart As System.Int32
        Get
            ' Design mode returns 1 as a sample lead time.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Returns the model integer. With no model, Nothing converts to 0.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ReminderMinutesBeforeStart
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Int32)
            ' The model check is the only guard, since the value is a non-nullable integer.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as System.Int32 = ItemModel.ReminderMinutesBeforeStart
                ' Only ReminderMinutesBeforeStart is raised on a reported change.
                If ChangePropertyValue(Of System.Int32)(ItemModel.ReminderMinutesBeforeStart, Value, "ReminderMinutesBeforeStart") = True Then
                    RaisePropertyChanged("ReminderMinutesBeforeStart")
                End If

                ' Model flagged even when the same number was assigned.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the previous number of minutes.
                Me.PropertyModified(Of System.Int32)("ReminderMinutesBeforeStart", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Reminder Minutes Before Start".
    ''' </summary>
    Public ReadOnly Property ReminderMinutesBeforeStart_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ReminderMinutesBeforeStart", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart", "Reminder Minutes Before Start")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides a zero lead time and other modes show it.
    ''' </summary>
    Public ReadOnly Property ReminderMinutesBeforeStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReminderMinutesBeforeStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Example: 0 minutes hides the field in DefaultView and 10 shows it.
                            ' The Reminder flag plays no part in this test.
                            If ReminderMinutesBeforeStart = 0 Then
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

    Public ReadOnly Property ReminderMinutesBeforeStart_ToolTip As String
        Get
            ' Custom tooltip, else ReminderMinutesBeforeStart_ToolTip.
            Dim Result As String = UserDefinedToolTip("ReminderMinutesBeforeStart")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart_ToolTip", "Enter Reminder Minutes Before Start")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.SchoolID
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "SchoolID")> _
    Public Property SchoolID As System.Nullable(Of Global.System.Guid)
        Get
            ' Design-mode sample Guid for the school field.
            If Bootstrapper.IsDesignMode = True Then
                Return New Global.System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Empty Nullable with no model.
                If ItemModel IsNot Nothing Then
                    If ItemModel.SchoolID.HasValue Then
                        Return ItemModel.SchoolID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.Guid))
            ' Nothing clears the school link. Without a model the call does nothing.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.Guid) = ItemModel.SchoolID
                ' On True, raises SchoolID and SchoolID_Visible, since DefaultView shows the
                ' school only when it is set.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.SchoolID, Value, "SchoolID") = True Then
                    RaisePropertyChanged("SchoolID")
                    RaisePropertyChanged("SchoolID_Visible")
                End If

                ' Model flagged regardless of the change result.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the school captured before the change.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.Guid))("SchoolID", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "School ID".
    ''' </summary>
    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SchoolID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' True exactly when SchoolID has a value.
    ''' </summary>
    Public Property SchoolID_IsChecked As Boolean
        Get
            Return SchoolID.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Previous checked state, captured before the assignment.
            Dim WasChanged as Boolean = SchoolID.HasValue
            If Value = False Then
                SchoolID = Nothing
            Else
                SchoolID = Nothing
            End If
            ' Raised unconditionally after the assignment.
            RaisePropertyChanged("SchoolID_IsChecked")
            RaisePropertyChanged("SchoolID_Visible")
            Me.PropertyModified(Of Boolean)("SchoolID_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides the field while no school is set, and
    ''' other modes show it.
    ''' </summary>
    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If SchoolID.HasValue = False Then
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

    Public ReadOnly Property SchoolID_ToolTip As String
        Get
            ' Custom tooltip, else SchoolID_ToolTip.
            Dim Result As String = UserDefinedToolTip("SchoolID")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("SchoolID_ToolTip", "Enter School ID")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.ServiceTypeCategoryInt
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "ServiceTypeCategoryInt")> _
    Public Property ServiceTypeCategoryInt As System.Int32
        Get
            ' Design mode returns 1 as a sample category.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Returns the model integer. With no model, Nothing converts to 0.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ServiceTypeCategoryInt
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Int32)
            ' Only the model check guards this setter.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as System.Int32 = ItemModel.ServiceTypeCategoryInt
                ' Only ServiceTypeCategoryInt is raised when a change is reported.
                If ChangePropertyValue(Of System.Int32)(ItemModel.ServiceTypeCategoryInt, Value, "ServiceTypeCategoryInt") = True Then
                    RaisePropertyChanged("ServiceTypeCategoryInt")
                End If

                ' Model flagged even without a change.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the previous category number.
                Me.PropertyModified(Of System.Int32)("ServiceTypeCategoryInt", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Service Type Category Int".
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategoryInt_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceTypeCategoryInt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ServiceTypeCategoryInt", "Service Type Category Int")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides category 0 and other modes show it.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategoryInt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategoryInt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Equality with 0 decides emptiness: 0 hides and 2 shows in
                            ' DefaultView.
                            If ServiceTypeCategoryInt = 0 Then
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

    Public ReadOnly Property ServiceTypeCategoryInt_ToolTip As String
        Get
            ' Custom tooltip, else ServiceTypeCategoryInt_ToolTip.
            Dim Result As String = UserDefinedToolTip("ServiceTypeCategoryInt")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("ServiceTypeCategoryInt_ToolTip", "Enter Service Type Category Int")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.ServiceTypeTitle
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "ServiceTypeTitle", MaxLength:=100)> _
    Public Property ServiceTypeTitle As System.String
        Get
            ' Design-mode placeholder for the service type title.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ServiceTypeTitle Value)"
            Else
                ' Stored title or Nothing.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ServiceTypeTitle
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing is ignored, so "" is needed to clear the title. The editor attribute
            ' declares MaxLength 100, which this setter does not enforce.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim WasChanged as System.String = ItemModel.ServiceTypeTitle
                ' Only ServiceTypeTitle is raised on a reported change.
                If ChangePropertyValue(Of System.String)(ItemModel.ServiceTypeTitle, Value, "ServiceTypeTitle") = True Then
                    RaisePropertyChanged("ServiceTypeTitle")
                End If

                ' Model flagged on every call that passes the guard.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the title captured before the assignment.
                Me.PropertyModified(Of System.String)("ServiceTypeTitle", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Service Type Title".
    ''' </summary>
    Public ReadOnly Property ServiceTypeTitle_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceTypeTitle", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides an empty title and other modes show it.
    ''' </summary>
    Public ReadOnly Property ServiceTypeTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Nothing and "" both hide, because VB compares a Nothing string as
                            ' equal to "".
                            If ServiceTypeTitle = "" Then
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

    Public ReadOnly Property ServiceTypeTitle_ToolTip As String
        Get
            ' Custom tooltip, else ServiceTypeTitle_ToolTip.
            Dim Result As String = UserDefinedToolTip("ServiceTypeTitle")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("ServiceTypeTitle_ToolTip", "Enter Service Type Title")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.SessionNo
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "SessionNo")> _
    Public Property SessionNo As System.Int32
        Get
            ' Design mode returns 1 as a sample session number.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Returns the model integer. With no model, Nothing converts to 0.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SessionNo
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Int32)
            ' Only the model check guards this setter.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as System.Int32 = ItemModel.SessionNo
                ' Only SessionNo is raised on a reported change.
                If ChangePropertyValue(Of System.Int32)(ItemModel.SessionNo, Value, "SessionNo") = True Then
                    RaisePropertyChanged("SessionNo")
                End If

                ' Model flagged whether or not the number changed.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the session number captured before the change.
                Me.PropertyModified(Of System.Int32)("SessionNo", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Session No".
    ''' </summary>
    Public ReadOnly Property SessionNo_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SessionNo", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides session 0 and other modes show it.
    ''' </summary>
    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Example: SessionNo 0 hides in DefaultView and SessionNo 1 shows.
                            If SessionNo = 0 Then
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

    Public ReadOnly Property SessionNo_ToolTip As String
        Get
            ' Custom tooltip, else SessionNo_ToolTip.
            Dim Result As String = UserDefinedToolTip("SessionNo")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("SessionNo_ToolTip", "Enter Session No")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Display text for StartDateTime. The user hook goes first. Otherwise a set value is formatted
    ''' as dd-MMM-yy with CurrentUICulture, which shows only the date part, so two entries on the
    ''' same day format identically. An empty value leaves "".
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("StartDateTime", Result) = False Then
                If Me.StartDateTime.HasValue = True Then
                    ' The format uses CurrentUICulture, whereas the currency properties format
                    ' with the current culture because String.Format is given no provider there.
                    Result = String.Format(Global.System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
                End If
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.StartDateTime
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "StartDateTime")> _
    Public Property StartDateTime As System.Nullable(Of Global.System.DateTime)
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' CDate parses a fixed literal under the current culture, giving the designer a
                ' sample start.
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Empty Nullable when the model has no start or there is no model. The
                    ' checkbox, visibility and formatted text all key off that.
                    If ItemModel.StartDateTime.HasValue Then
                        Return ItemModel.StartDateTime
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.DateTime))
            ' Nothing clears the start. Only a missing model stops the setter.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.DateTime) = ItemModel.StartDateTime
                ' A reported change raises the value, the formatted text derived from it and the
                ' visibility, which in DefaultView follows HasValue.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.DateTime))(ItemModel.StartDateTime, Value, "StartDateTime") = True Then
                    RaisePropertyChanged("StartDateTime")
                    RaisePropertyChanged("StartDateTime_Formatted")
                    RaisePropertyChanged("StartDateTime_Visible")
                End If

                ' Model flagged even when the same start was assigned.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the previous start, which may be an empty Nullable.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.DateTime))("StartDateTime", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Start Date Time".
    ''' </summary>
    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("StartDateTime", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox over whether a start exists. Checking writes today's date at midnight and
    ''' unchecking clears it.
    ''' </summary>
    Public Property StartDateTime_IsChecked As Boolean
        Get
            Return StartDateTime.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Previous checked state, captured before the assignment.
            Dim WasChanged as Boolean = StartDateTime.HasValue
            If Value = False Then
                StartDateTime = Nothing
            Else
                ' DateTime.Now.Date keeps only the local date, so the time part is midnight.
                ' Checking the box while a start is already set replaces it with today's date.
                StartDateTime = DateTime.Now.Date
            End If
            ' Raised after the assignment so the checkbox and visibility rebind. The inner setter
            ' has already raised the formatted text when the value changed.
            RaisePropertyChanged("StartDateTime_IsChecked")
            RaisePropertyChanged("StartDateTime_Visible")
            Me.PropertyModified(Of Boolean)("StartDateTime_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView shows the start only when it exists, and other
    ''' view modes show it regardless.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If StartDateTime.HasValue = False Then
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

    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            ' Custom tooltip, else StartDateTime_ToolTip.
            Dim Result As String = UserDefinedToolTip("StartDateTime")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("StartDateTime_ToolTip", "Enter Start Date Time")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.Subject
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "Subject", MaxLength:=250)> _
    Public Property Subject As System.String
        Get
            ' Design-mode placeholder for the subject.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Subject Value)"
            Else
                ' Stored subject or Nothing.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Subject
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing is ignored, so the subject is cleared by assigning "". The editor attribute
            ' declares MaxLength 250, which this setter does not check.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim WasChanged as System.String = ItemModel.Subject
                ' Only Subject is raised on a reported change.
                If ChangePropertyValue(Of System.String)(ItemModel.Subject, Value, "Subject") = True Then
                    RaisePropertyChanged("Subject")
                End If

                ' Model flagged on every call that passes the guard.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the subject captured before the assignment.
                Me.PropertyModified(Of System.String)("Subject", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else the language key Subject.
    ''' </summary>
    Public ReadOnly Property Subject_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Subject", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides an empty subject and other modes show it.
    ''' </summary>
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Nothing and "" both hide in DefaultView, while a single space shows.
                            If Subject = "" Then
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

    Public ReadOnly Property Subject_ToolTip As String
        Get
            ' Custom tooltip, else Subject_ToolTip.
            Dim Result As String = UserDefinedToolTip("Subject")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.SubLocation
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "SubLocation", MaxLength:=100)> _
    Public Property SubLocation As System.String
        Get
            ' Design-mode placeholder for the sub-location.
            If Bootstrapper.IsDesignMode = True Then
                Return "(SubLocation Value)"
            Else
                ' Stored text or Nothing.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SubLocation
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing values are ignored along with a missing model. The editor attribute declares
            ' MaxLength 100, which this setter does not enforce.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim WasChanged as System.String = ItemModel.SubLocation
                ' Only SubLocation is raised on a reported change.
                If ChangePropertyValue(Of System.String)(ItemModel.SubLocation, Value, "SubLocation") = True Then
                    RaisePropertyChanged("SubLocation")
                End If

                ' Model flagged even when the same text was assigned.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the previous sub-location.
                Me.PropertyModified(Of System.String)("SubLocation", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Sub Location".
    ''' </summary>
    Public ReadOnly Property SubLocation_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SubLocation", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("SubLocation", "Sub Location")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides an empty sub-location and other modes show
    ''' it, independently of Location.
    ''' </summary>
    Public ReadOnly Property SubLocation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubLocation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Nothing and "" compare equal in VB, so both hide the field in
                            ' DefaultView.
                            If SubLocation = "" Then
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

    Public ReadOnly Property SubLocation_ToolTip As String
        Get
            ' Custom tooltip, else SubLocation_ToolTip.
            Dim Result As String = UserDefinedToolTip("SubLocation")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("SubLocation_ToolTip", "Enter Sub Location")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.TaskResult
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "TaskResult")> _
    Public Property TaskResult As System.Nullable(Of Global.System.Guid)
        Get
            ' Design-mode sample Guid for the task result.
            If Bootstrapper.IsDesignMode = True Then
                Return New Global.System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Empty Nullable when no model is attached.
                If ItemModel IsNot Nothing Then
                    If ItemModel.TaskResult.HasValue Then
                        Return ItemModel.TaskResult
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.Guid))
            ' Nothing clears the task result. A missing model makes the setter a no-op.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.Guid) = ItemModel.TaskResult
                ' A True result raises the value and TaskResult_Visible together, because
                ' DefaultView visibility follows HasValue.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.TaskResult, Value, "TaskResult") = True Then
                    RaisePropertyChanged("TaskResult")
                    RaisePropertyChanged("TaskResult_Visible")
                End If

                ' Model flagged regardless of the change result.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the previous task result.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.Guid))("TaskResult", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Task Result".
    ''' </summary>
    Public ReadOnly Property TaskResult_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TaskResult", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' True exactly when TaskResult holds a Guid.
    ''' </summary>
    Public Property TaskResult_IsChecked As Boolean
        Get
            Return TaskResult.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Old checked state for PropertyModified.
            Dim WasChanged as Boolean = TaskResult.HasValue
            If Value = False Then
                TaskResult = Nothing
            Else
                TaskResult = Nothing
            End If
            ' Notifications fire whatever the assignment did.
            RaisePropertyChanged("TaskResult_IsChecked")
            RaisePropertyChanged("TaskResult_Visible")
            Me.PropertyModified(Of Boolean)("TaskResult_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView shows the task result only when it is set, and
    ''' other modes show it regardless.
    ''' </summary>
    Public ReadOnly Property TaskResult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If TaskResult.HasValue = False Then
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

    Public ReadOnly Property TaskResult_ToolTip As String
        Get
            ' Custom tooltip, else TaskResult_ToolTip.
            Dim Result As String = UserDefinedToolTip("TaskResult")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("TaskResult_ToolTip", "Enter Task Result")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.TeacherID
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "TeacherID")> _
    Public Property TeacherID As System.Nullable(Of Global.System.Guid)
        Get
            ' Design-mode sample Guid for the teacher.
            If Bootstrapper.IsDesignMode = True Then
                Return New Global.System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Empty Nullable with no model.
                If ItemModel IsNot Nothing Then
                    If ItemModel.TeacherID.HasValue Then
                        Return ItemModel.TeacherID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.Guid))
            ' Nothing clears the teacher. Without a model the call does nothing.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.Guid) = ItemModel.TeacherID
                ' On True, raises TeacherID and TeacherID_Visible, since DefaultView shows the
                ' teacher only when set.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.TeacherID, Value, "TeacherID") = True Then
                    RaisePropertyChanged("TeacherID")
                    RaisePropertyChanged("TeacherID_Visible")
                End If

                ' Model flagged regardless of the change result.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the teacher captured before the change.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.Guid))("TeacherID", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Teacher ID".
    ''' </summary>
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TeacherID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' True exactly when TeacherID has a value.
    ''' </summary>
    Public Property TeacherID_IsChecked As Boolean
        Get
            Return TeacherID.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Previous checked state, captured before the assignment.
            Dim WasChanged as Boolean = TeacherID.HasValue
            If Value = False Then
                TeacherID = Nothing
            Else
                TeacherID = Nothing
            End If
            ' Raised unconditionally after the assignment.
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            Me.PropertyModified(Of Boolean)("TeacherID_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides the field while no teacher is set, and
    ''' other modes show it.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If TeacherID.HasValue = False Then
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

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            ' Custom tooltip, else TeacherID_ToolTip.
            Dim Result As String = UserDefinedToolTip("TeacherID")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.TeacherPayClaim
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "TeacherPayClaim")> _
    Public Property TeacherPayClaim As System.Nullable(Of Global.System.Guid)
        Get
            ' Design-mode sample Guid for the pay claim.
            If Bootstrapper.IsDesignMode = True Then
                Return New Global.System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Empty Nullable when no model is attached.
                If ItemModel IsNot Nothing Then
                    If ItemModel.TeacherPayClaim.HasValue Then
                        Return ItemModel.TeacherPayClaim
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.Guid))
            ' Nothing clears the pay claim link. A missing model stops the setter.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.Guid) = ItemModel.TeacherPayClaim
                ' A True result raises the value and TeacherPayClaim_Visible, since DefaultView
                ' visibility follows HasValue. PayClaimProcessed is a separate field and is not
                ' touched here.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.TeacherPayClaim, Value, "TeacherPayClaim") = True Then
                    RaisePropertyChanged("TeacherPayClaim")
                    RaisePropertyChanged("TeacherPayClaim_Visible")
                End If

                ' Model flagged even when the same claim was assigned.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the previous claim.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.Guid))("TeacherPayClaim", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Teacher Pay Claim".
    ''' </summary>
    Public ReadOnly Property TeacherPayClaim_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TeacherPayClaim", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TeacherPayClaim", "Teacher Pay Claim")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' True exactly when TeacherPayClaim holds a Guid.
    ''' </summary>
    Public Property TeacherPayClaim_IsChecked As Boolean
        Get
            Return TeacherPayClaim.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Old checked state for PropertyModified.
            Dim WasChanged as Boolean = TeacherPayClaim.HasValue
            If Value = False Then
                TeacherPayClaim = Nothing
            Else
                TeacherPayClaim = Nothing
            End If
            ' Notifications fire regardless of the assignment's outcome.
            RaisePropertyChanged("TeacherPayClaim_IsChecked")
            RaisePropertyChanged("TeacherPayClaim_Visible")
            Me.PropertyModified(Of Boolean)("TeacherPayClaim_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView shows the claim only when it is set, and other
    ''' modes show it regardless.
    ''' </summary>
    Public ReadOnly Property TeacherPayClaim_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherPayClaim")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If TeacherPayClaim.HasValue = False Then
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

    Public ReadOnly Property TeacherPayClaim_ToolTip As String
        Get
            ' Custom tooltip, else TeacherPayClaim_ToolTip.
            Dim Result As String = UserDefinedToolTip("TeacherPayClaim")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("TeacherPayClaim_ToolTip", "Enter Teacher Pay Claim")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.TeachingGroup
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "TeachingGroup", MaxLength:=20)> _
    Public Property TeachingGroup As System.String
        Get
            ' Design-mode placeholder for the teaching group.
            If Bootstrapper.IsDesignMode = True Then
                Return "(TeachingGroup Value)"
            Else
                ' Stored group code or Nothing.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TeachingGroup
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing is ignored, so "" clears the group. The editor attribute declares MaxLength
            ' 20, which this setter does not check.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim WasChanged as System.String = ItemModel.TeachingGroup
                ' Only TeachingGroup is raised on a reported change.
                If ChangePropertyValue(Of System.String)(ItemModel.TeachingGroup, Value, "TeachingGroup") = True Then
                    RaisePropertyChanged("TeachingGroup")
                End If

                ' Model flagged on every call that passes the guard.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the group captured before the assignment.
                Me.PropertyModified(Of System.String)("TeachingGroup", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Teaching Group".
    ''' </summary>
    Public ReadOnly Property TeachingGroup_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TeachingGroup", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides an empty group and other modes show it.
    ''' </summary>
    Public ReadOnly Property TeachingGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Nothing and "" are treated alike by VB string equality, so either
                            ' hides the field in DefaultView.
                            If TeachingGroup = "" Then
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

    Public ReadOnly Property TeachingGroup_ToolTip As String
        Get
            ' Custom tooltip, else TeachingGroup_ToolTip.
            Dim Result As String = UserDefinedToolTip("TeachingGroup")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("TeachingGroup_ToolTip", "Enter Teaching Group")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.TravelAllowance
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "TravelAllowance")> _
    Public Property TravelAllowance As System.Int32
        Get
            ' Design mode returns 1 as a sample allowance.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Returns the model integer. With no model, Nothing converts to 0.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TravelAllowance
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Int32)
            ' Only the model check guards this setter.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as System.Int32 = ItemModel.TravelAllowance
                ' Only TravelAllowance is raised on a reported change.
                If ChangePropertyValue(Of System.Int32)(ItemModel.TravelAllowance, Value, "TravelAllowance") = True Then
                    RaisePropertyChanged("TravelAllowance")
                End If

                ' Model flagged whether or not the allowance changed.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the previous allowance.
                Me.PropertyModified(Of System.Int32)("TravelAllowance", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Travel Allowance".
    ''' </summary>
    Public ReadOnly Property TravelAllowance_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TravelAllowance", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TravelAllowance", "Travel Allowance")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides a zero travel allowance and other modes
    ''' show it.
    ''' </summary>
    Public ReadOnly Property TravelAllowance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TravelAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            ' Example: 0 hides in DefaultView while 30 shows. BreakAllowance has
                            ' no effect on this field.
                            If TravelAllowance = 0 Then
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

    Public ReadOnly Property TravelAllowance_ToolTip As String
        Get
            ' Custom tooltip, else TravelAllowance_ToolTip.
            Dim Result As String = UserDefinedToolTip("TravelAllowance")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("TravelAllowance_ToolTip", "Enter Travel Allowance")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.TuitionApplicant
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "TuitionApplicant")> _
    Public Property TuitionApplicant As System.Nullable(Of Global.System.Guid)
        Get
            ' Design-mode sample Guid for the applicant.
            If Bootstrapper.IsDesignMode = True Then
                Return New Global.System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Empty Nullable with no model.
                If ItemModel IsNot Nothing Then
                    If ItemModel.TuitionApplicant.HasValue Then
                        Return ItemModel.TuitionApplicant
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.Guid))
            ' Nothing clears the applicant link. Without a model the call does nothing.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.Guid) = ItemModel.TuitionApplicant
                ' On True, raises TuitionApplicant and its visibility, since DefaultView shows the
                ' applicant only when set.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.TuitionApplicant, Value, "TuitionApplicant") = True Then
                    RaisePropertyChanged("TuitionApplicant")
                    RaisePropertyChanged("TuitionApplicant_Visible")
                End If

                ' Model flagged regardless of the change result.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the applicant captured before the change.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.Guid))("TuitionApplicant", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Tuition Applicant".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TuitionApplicant", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' True exactly when TuitionApplicant has a value.
    ''' </summary>
    Public Property TuitionApplicant_IsChecked As Boolean
        Get
            Return TuitionApplicant.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Previous checked state, captured before the assignment.
            Dim WasChanged as Boolean = TuitionApplicant.HasValue
            If Value = False Then
                TuitionApplicant = Nothing
            Else
                TuitionApplicant = Nothing
            End If
            ' Raised unconditionally after the assignment.
            RaisePropertyChanged("TuitionApplicant_IsChecked")
            RaisePropertyChanged("TuitionApplicant_Visible")
            Me.PropertyModified(Of Boolean)("TuitionApplicant_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView hides the field while no applicant is set, and
    ''' other modes show it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If TuitionApplicant.HasValue = False Then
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

    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            ' Custom tooltip, else TuitionApplicant_ToolTip.
            Dim Result As String = UserDefinedToolTip("TuitionApplicant")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("TuitionApplicant_ToolTip", "Enter Tuition Applicant")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.VenueRoom
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "VenueRoom")> _
    Public Property VenueRoom As System.Nullable(Of Global.System.Guid)
        Get
            ' Design-mode sample Guid for the venue room.
            If Bootstrapper.IsDesignMode = True Then
                Return New Global.System.Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Empty Nullable when no model is attached.
                If ItemModel IsNot Nothing Then
                    If ItemModel.VenueRoom.HasValue Then
                        Return ItemModel.VenueRoom
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Global.System.Guid))
            ' Nothing clears the room. A missing model makes the setter a no-op.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as Global.System.Nullable(Of Global.System.Guid) = ItemModel.VenueRoom
                ' A True result raises VenueRoom and VenueRoom_Visible together, because
                ' DefaultView visibility follows HasValue.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.VenueRoom, Value, "VenueRoom") = True Then
                    RaisePropertyChanged("VenueRoom")
                    RaisePropertyChanged("VenueRoom_Visible")
                End If

                ' Model flagged even when the same room was assigned.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the previous room.
                Me.PropertyModified(Of Global.System.Nullable(Of Global.System.Guid))("VenueRoom", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else "Venue Room".
    ''' </summary>
    Public ReadOnly Property VenueRoom_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VenueRoom", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' True exactly when VenueRoom holds a Guid.
    ''' </summary>
    Public Property VenueRoom_IsChecked As Boolean
        Get
            Return VenueRoom.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Old checked state for PropertyModified.
            Dim WasChanged as Boolean = VenueRoom.HasValue
            If Value = False Then
                VenueRoom = Nothing
            Else
                VenueRoom = Nothing
            End If
            ' Notifications fire whatever the assignment did.
            RaisePropertyChanged("VenueRoom_IsChecked")
            RaisePropertyChanged("VenueRoom_Visible")
            Me.PropertyModified(Of Boolean)("VenueRoom_IsChecked", WasChanged, True)
        End Set
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, DefaultView shows the room only when it is set, and other
    ''' modes show it regardless.
    ''' </summary>
    Public ReadOnly Property VenueRoom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueRoom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DefaultView
                            If VenueRoom.HasValue = False Then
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

    Public ReadOnly Property VenueRoom_ToolTip As String
        Get
            ' Custom tooltip, else VenueRoom_ToolTip.
            Dim Result As String = UserDefinedToolTip("VenueRoom")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("VenueRoom_ToolTip", "Enter Venue Room")

            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' 	Gets or sets Diary_SelectByOwnerDate.Virtual
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("", "Virtual")> _
    Public Property Virtual As System.Boolean
        Get
            ' Design-mode sample is False.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' Returns the stored flag. A missing model reads as False.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Virtual
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As System.Boolean)
            ' Only the model check guards this Boolean setter.
            If ItemModel IsNot Nothing Then
                Dim WasChanged as System.Boolean = ItemModel.Virtual
                ' Only Virtual is raised on a reported change. Its visibility ignores the value.
                If ChangePropertyValue(Of System.Boolean)(ItemModel.Virtual, Value, "Virtual") = True Then
                    RaisePropertyChanged("Virtual")
                End If

                ' Model flagged on every call that has a model.
                DirectCast(ItemModel, Tortenix.Xperios.Core.BaseModel).MarkAsModified()

                ' Are we attached to a list of parent (otherwise this is a stand alone property)
                If Attached = True Then
                    ' Collection flag only for attached items.
                    ParentCollection.Modified = True
                End If

                ' Mark this as modified
                Me.Modified = True
                ' Reports the flag as it was before the assignment.
                Me.PropertyModified(Of System.Boolean)("Virtual", WasChanged, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook, else the language key Virtual.
    ''' </summary>
    Public ReadOnly Property Virtual_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Virtual", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Virtual", "Virtual")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Only the hook can hide this field. Notspecified shows it in every view mode, True or False.
    ''' </summary>
    Public ReadOnly Property Virtual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Virtual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Virtual_ToolTip As String
        Get
            ' Custom tooltip, else Virtual_ToolTip.
            Dim Result As String = UserDefinedToolTip("Virtual")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Virtual_ToolTip", "Enter Virtual")

            End If
            Return Result
        End Get
    End Property


#End Region
#Region "Standard Commands"

#End Region

#Region "Command Methods"


#End Region
#Region "Standard Code"

#Region "Custom Code"
    ' Put any code that does not automatically get created by the system in the following region so it is not removed by accident. This is normally used for calculated or itemviewmodel properites

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' An item has no root of its own and asks its parent collection for one. An item with
            ' no parent collection reports Nothing, so callers of RootViewModel must allow for
            ' that.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Raises PropertyChanged for every _Visible property, so bindings re-run each visibility
    ''' getter and pick up changes to ViewMode or to what UserCodeCheckVisibility returns, which no
    ''' field setter signals. UserRefreshVisibility runs after the generated notifications, so a
    ''' hook there sees them already raised.
    ''' </summary>
    Protected Overrides Sub RefreshVisibility()
        'NOTE THIS CODE IS BUILD BY A SYSTEM TOOL, ANY CHANGES WILL BE OVER RIDDEN AGAIN
        '//VS// build code start - do not remove this line
        RaisePropertyChanged("AcademicYear_Visible")
        RaisePropertyChanged("AcademicYearTerm_Visible")
        RaisePropertyChanged("ActivityPlanStatus_Visible")
        RaisePropertyChanged("ActivityPlanType_Visible")
        RaisePropertyChanged("ActivityPlanYear_Visible")
        RaisePropertyChanged("AdhocPayment_Visible")
        ' AllDayEvent, DiaryID, MadeUp, MakeUp, Owner, Reminder and Virtual are listed too, even
        ' though their Notspecified branch ignores the value, because a hook switching to Hide or
        ' Show still changes their result.
        RaisePropertyChanged("AllDayEvent_Visible")
        RaisePropertyChanged("Assessment_Visible")
        RaisePropertyChanged("BreakAllowance_Visible")
        RaisePropertyChanged("CentreID_Visible")
        RaisePropertyChanged("ConsultationEventBooking_Visible")
        RaisePropertyChanged("ConsultationEventSession_Visible")
        RaisePropertyChanged("ContactCategory_Visible")
        RaisePropertyChanged("Cost_Visible")
        RaisePropertyChanged("Description_Visible")
        RaisePropertyChanged("DiaryEntryType_Visible")
        RaisePropertyChanged("DiaryID_Visible")
        RaisePropertyChanged("Duration_Visible")
        RaisePropertyChanged("Frequency_Visible")
        RaisePropertyChanged("Location_Visible")
        RaisePropertyChanged("MadeUp_Visible")
        RaisePropertyChanged("MakeUp_Visible")
        RaisePropertyChanged("Owner_Visible")
        ' PayClaimProcessed and StartDateTime are raised here as well as in their setters. Raising
        ' again only makes the binding recompute the same getter.
        RaisePropertyChanged("PayClaimProcessed_Visible")
        RaisePropertyChanged("PaymentType_Visible")
        RaisePropertyChanged("RegisterKey_Visible")
        RaisePropertyChanged("Reminder_Visible")
        RaisePropertyChanged("ReminderMinutesBeforeStart_Visible")
        RaisePropertyChanged("SchoolID_Visible")
        RaisePropertyChanged("ServiceTypeCategoryInt_Visible")
        RaisePropertyChanged("ServiceTypeTitle_Visible")
        RaisePropertyChanged("SessionNo_Visible")
        RaisePropertyChanged("StartDateTime_Visible")
        RaisePropertyChanged("Subject_Visible")
        RaisePropertyChanged("SubLocation_Visible")
        RaisePropertyChanged("TaskResult_Visible")
        RaisePropertyChanged("TeacherID_Visible")
        RaisePropertyChanged("TeacherPayClaim_Visible")
        RaisePropertyChanged("TeachingGroup_Visible")
        RaisePropertyChanged("TravelAllowance_Visible")
        RaisePropertyChanged("TuitionApplicant_Visible")
        RaisePropertyChanged("VenueRoom_Visible")
        RaisePropertyChanged("Virtual_Visible")
        '//VS// build code end - do not remove this line
        UserRefreshVisibility()
    End Sub


#End Region
End Class
