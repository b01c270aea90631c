' Wraps one ReportPupil_SelectByPupilOrDebtorModel row as a bindable list item. Each model field
' is exposed together with a label, a tooltip, a visibility flag and, for the two dates, a
' formatted string. Reads go straight to ItemModel, and every setter runs the same sequence: keep
' the old value, pass the new one to ChangePropertyValue, raise PropertyChanged if that reports a
' change, then flag the model, this item and (when attached) the parent collection as modified,
' and hand the old value to PropertyModified. Labels, tooltips, formatting and visibility each ask
' a user-code hook from the base class first and fall back to a language-string lookup or a
' built-in rule. The constructor sets ParentListCollection and Attached, which the setters rely
' on, and RefreshVisibility re-announces every visibility flag before handing over to user code.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' An item view model that stores no field values of its own. Every property reads and writes the
''' model reached through ItemModel, and every label, tooltip, visibility and formatted answer is
''' recomputed on each read rather than cached. In design mode the getters return fixed placeholders
''' and the constructor skips parent registration, so a designer can render the item with no model
''' or collection behind it.
''' </summary>
Public Class ReportPupil_SelectByPupilOrDebtorViewModel
    Inherits ListItemBaseViewModel

    ''' <remarks>Collection Property</remarks>
    Public ReadOnly Property ParentCollection As ReportPupil_SelectByPupilOrDebtorViewModelCollection
        Get
            ' The cast yields Nothing while ParentListCollection is unset, which is how it stays
            ' in design mode. It throws InvalidCastException if the base holds a collection of
            ' another type. Setters only dereference it when Attached is True, so a detached item
            ' with no parent does not fail there.
            Return CType(Me.ParentListCollection, ReportPupil_SelectByPupilOrDebtorViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base member of the same name, while the storage itself is the base
    ''' ItemModelBase, so this property and base code share one object. The getter casts on every
    ''' read, so a model of another type stored through the base makes it throw. A Nothing stored
    ''' there sends every field getter to its Nothing branch.
    ''' </summary>
    Public Shadows Property ItemModel As ReportPupil_SelectByPupilOrDebtorModel
        Get
            Return CType(MyBase.ItemModelBase, ReportPupil_SelectByPupilOrDebtorModel)
        End Get
        Set(ByVal Value As ReportPupil_SelectByPupilOrDebtorModel)
            ' Replacing the model changes what all field properties read, but this setter body
            ' raises no PropertyChanged for those fields itself.
            MyBase.ItemModelBase = Value
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable Guid field. The getter checks design mode first, then the model. The setter has
    ''' no Nothing guard, because a Guid cannot hold Nothing: assigning Nothing passes the type's
    ''' default value on and still runs the full modified sequence.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlan")>
    Public Property ActivityPlan As System.Guid
        Get
            ' Design mode is tested before ItemModel, so a designer surface gets a fixed value
            ' without needing a model at all.
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ActivityPlan
            Else
                ' A Structure cannot hold Nothing, so with no model attached this returns the Guid
                ' type's default value rather than a null.
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If (ItemModel IsNot Nothing) Then
                ' The old value is read before ChangePropertyValue runs, because afterwards the
                ' model may already hold the new one and PropertyModified needs what was there
                ' before.
                Dim CurrentPropVal As System.Guid = ItemModel.ActivityPlan
                ' ChangePropertyValue receives the current model value, the proposed value and the
                ' property name, and only its result decides whether bindings hear about
                ' ActivityPlan.
                Dim ALVal = ChangePropertyValue(ItemModel.ActivityPlan, value, NameOf(ActivityPlan))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(ActivityPlan))
                End If
                ' The flags below are set whether or not ALVal is True. Assigning the value the
                ' field already holds therefore still marks the model, this item and, if attached,
                ' the parent collection as modified.
                ItemModel.MarkAsModified()
                ' Only attached items push the flag up to the collection. An item built with
                ' Attach False changes just its own Modified state and the model's.
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified receives the value captured at the top of the setter, not the
                ' new one. Code handling it must read the property again to get the value now
                ' stored.
                PropertyModified(Of System.Guid)(NameOf(ActivityPlan), CurrentPropVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, whatever it left in sLabelDsc is returned as is, even an
    ''' empty string. Only a False result goes to the language table, under the key ActivityPlan
    ''' with Activity Plan as the default argument.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(ActivityPlan), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan), "Activity Plan")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' User code decides first: Hide gives False and Show gives True. With Notspecified both
    ''' branches return True, so this field shows in every view mode. Any enum value not listed here
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityPlan))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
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
    ''' A non-empty result from UserDefinedToolTip wins. An empty result, or Nothing (the Visual
    ''' Basic = operator treats Nothing as an empty string), falls back to the key
    ''' ActivityPlan_ToolTip with Enter Activity Plan as the default argument.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(ActivityPlan))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan) & "_ToolTip", "Enter Activity Plan")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Description text with MaxLength 100 declared on the attribute. The setter applies no length
    ''' check of its own, so longer text assigned in code reaches ChangePropertyValue unchanged.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' Placeholder text returned only in design mode, so bound controls have something
                ' visible to render without a model.
                Return "(ActivityPlanDsc Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ActivityPlanDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is dropped before any step runs, so no notification or modified flag follows
            ' it. To clear a text field, assign an empty string instead.
            If (value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As String = ItemModel.ActivityPlanDsc
                Dim ALVal = ChangePropertyValue(ItemModel.ActivityPlanDsc, value, NameOf(ActivityPlanDsc))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(ActivityPlanDsc))
                End If
                ' Reached for any non-Nothing string, including one equal to the current
                ' description, so a repeated assignment still counts as a modification.
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(ActivityPlanDsc), CurrentPropVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The default text Activity Plan is the same as ActivityPlan's label, but the lookup key
    ''' ActivityPlanDsc is different, so translations and user labels can still tell the two apart.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(ActivityPlanDsc), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(ActivityPlanDsc), "Activity Plan")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityPlanDsc))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In edit mode an empty description hides the field. Without an ItemModel the
                    ' getter returns Nothing, and the = comparison treats that as an empty string,
                    ' so the field is hidden then too. Other view modes show it.
                    If (ViewMode = ViewModelMode.Edit) Then
                        If (ActivityPlanDsc = "") Then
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
    ''' The key becomes ActivityPlanDsc_ToolTip, while the default argument is the same text used by
    ''' ActivityPlan's tooltip.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(ActivityPlanDsc))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(ActivityPlanDsc) & "_ToolTip", "Enter Activity Plan")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Pupil first name with MaxLength 30 and an empty table-name argument on the attribute, unlike
    ''' the tblReportPupil fields. Getter and setter follow the same design mode, then model, then
    ''' Nothing order as the other text fields.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(FirstName Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.FirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value returns at once. An empty string is accepted and stored, and in edit
            ' mode FirstName_Visible then hides the field.
            If (value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As String = ItemModel.FirstName
                ' ALVal is True only when ChangePropertyValue reports a change. An unchanged name
                ' raises no PropertyChanged but still reaches the modified flags below.
                Dim ALVal = ChangePropertyValue(ItemModel.FirstName, value, NameOf(FirstName))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(FirstName))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(FirstName), CurrentPropVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The key comes from NameOf(FirstName), so renaming the property silently changes the key.
    ''' Translations or user labels stored under the old name would then no longer be picked up.
    ''' </summary>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(FirstName), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(FirstName), "First Name")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unless user code answers Hide or Show first, the field is hidden in edit mode while empty
    ''' and shown in any other view mode.
    ''' </summary>
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FirstName))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
                        If (FirstName = "") Then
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
    ''' The fallback key is built by appending _ToolTip to the property name, which gives
    ''' FirstName_ToolTip here.
    ''' </summary>
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(FirstName))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(FirstName) & "_ToolTip", "Enter First Name")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' A read-only display string derived from FromDate. The user hook may supply the whole
    ''' formatted text; otherwise the built-in day-month-year pattern is used.
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted As String
        Get
            Dim sFormatted As String = ""

            If (Not UserGetFormattedValue(NameOf(FromDate), sFormatted)) Then
                ' Passing CurrentUICulture spells the month abbreviation in the interface language
                ' rather than the regional culture. With no model, FromDate is DateTime.MinValue,
                ' which gives 01-Jan-01 under an English UI culture.
                sFormatted = [String].Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>
    ''' Date field taken from the model. In design mode the string literal becomes a DateTime
    ''' through implicit conversion. With no model, Nothing yields DateTime.MinValue, which
    ''' FromDate_Visible treats as no date.
    ''' </summary>
    <VSEditor("tblReportPeriod", "FromDate")>
    Public Property FromDate As System.DateTime
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "01-Jan-2000"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.FromDate
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.DateTime)
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As System.DateTime = ItemModel.FromDate
                Dim ALVal = ChangePropertyValue(ItemModel.FromDate, value, NameOf(FromDate))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(FromDate))
                    ' FromDate_Formatted is derived from FromDate, so it is announced in the same
                    ' step. Without this line, bindings to the formatted text would keep showing
                    ' the old date.
                    RaisePropertyChanged(NameOf(FromDate_Formatted))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The type argument matches the field type, so the old DateTime is passed through
                ' as is.
                PropertyModified(Of System.DateTime)(NameOf(FromDate), CurrentPropVal, True)
            End If

        End Set
    End Property

    Public ReadOnly Property FromDate_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(FromDate), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(FromDate), "From Date")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text fields, emptiness here means a date equal to DateTime.MinValue.
    ''' </summary>
    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FromDate))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
                        ' In edit mode a FromDate equal to MinValue hides the field, and this
                        ' includes the no-model case, since the getter's Nothing becomes MinValue.
                        ' Any other date shows it.
                        If (FromDate = System.DateTime.MinValue) Then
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
    ''' The tooltip key is FromDate_ToolTip, with Enter From Date as the default argument.
    ''' </summary>
    Public ReadOnly Property FromDate_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(FromDate))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(FromDate) & "_ToolTip", "Enter From Date")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Pupil last name with the same rules as FirstName: a 30-character limit declared only on the
    ''' attribute, Nothing ignored by the setter, and empty text hiding the field in edit mode.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(LastName Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.LastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' The guard keeps a Nothing from a binding from reaching the model or setting any
            ' modified flag.
            If (value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As String = ItemModel.LastName
                Dim ALVal = ChangePropertyValue(ItemModel.LastName, value, NameOf(LastName))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(LastName))
                End If
                ' The model is marked modified even when ALVal is False.
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(LastName), CurrentPropVal, True)
            End If

        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(LastName), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(LastName), "Last Name")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden in edit mode while LastName is empty or no model is attached, shown otherwise, unless
    ''' user code decides first.
    ''' </summary>
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastName))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
                        If (LastName = "") Then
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
    ''' The key is LastName_ToolTip when UserDefinedToolTip gives back empty text.
    ''' </summary>
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(LastName))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(LastName) & "_ToolTip", "Enter Last Name")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' The only Nullable field in this item. Unlike the text fields, the setter has no Nothing
    ''' guard, so assigning Nothing clears the value and runs the full change and modified sequence.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportAuthorisedBy")>
    Public Property ReportAuthorisedBy As Nullable(Of System.Guid)
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                ' A model value without HasValue comes back as Nothing. Callers therefore see
                ' either a Guid or an empty Nullable, never anything else.
                If (ItemModel.ReportAuthorisedBy.HasValue) Then
                    Return ItemModel.ReportAuthorisedBy
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of System.Guid))
            If (ItemModel IsNot Nothing) Then
                ' The old value may itself be empty. It is kept as a Nullable so PropertyModified
                ' can report that no value was present before.
                Dim CurrentPropVal As Nullable(Of System.Guid) = ItemModel.ReportAuthorisedBy
                Dim ALVal = ChangePropertyValue(ItemModel.ReportAuthorisedBy, value, NameOf(ReportAuthorisedBy))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(ReportAuthorisedBy))
                    ' ReportAuthorisedBy_Visible depends on whether a value is present, so it is
                    ' re-raised with each reported change. Other value-dependent flags, such as
                    ' FirstName_Visible, are re-raised only by RefreshVisibility.
                    RaisePropertyChanged(NameOf(ReportAuthorisedBy_Visible))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Nullable(Of System.Guid))(NameOf(ReportAuthorisedBy), CurrentPropVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The label key is ReportAuthorisedBy, with Report Authorised By as the default argument.
    ''' ReportAuthorisedBy_IsChecked has no label of its own in this class.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(ReportAuthorisedBy), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportAuthorisedBy), "Report Authorised By")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A checkbox-style Boolean view of whether ReportAuthorisedBy holds a value. The getter goes
    ''' through ReportAuthorisedBy, so it follows the same design-mode and no-model rules.
    ''' </summary>
    Public Property ReportAuthorisedBy_IsChecked As Boolean
        Get
            Return ReportAuthorisedBy.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state before the change is kept so PropertyModified can report it.
            Dim CurrentVisValue As Boolean
            CurrentVisValue = ReportAuthorisedBy.HasValue
            ' Unchecking clears ReportAuthorisedBy through its own setter, which raises its
            ' notifications and marks the item modified. Checking does not create a Guid: an
            ' existing value is kept, and with no value the field stays empty.
            If (value = False) Then
                ReportAuthorisedBy = Nothing
            Else
                If Not ReportAuthorisedBy.HasValue Then ReportAuthorisedBy = Nothing
            End If
            ' Both the checked state and the visibility flag are raised on every assignment, even
            ' when nothing changed, because this setter never compares the old and new states.
            RaisePropertyChanged(NameOf(ReportAuthorisedBy_IsChecked))
            RaisePropertyChanged(NameOf(ReportAuthorisedBy_Visible))
            ' Reported under the IsChecked name with the old Boolean. This is separate from any
            ' PropertyModified call the ReportAuthorisedBy setter made above.
            PropertyModified(Of Boolean)(NameOf(ReportAuthorisedBy_IsChecked), CurrentVisValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Because this flag depends on HasValue, both the ReportAuthorisedBy setter and IsChecked
    ''' re-raise it, in addition to RefreshVisibility.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportAuthorisedBy))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
                        ' For a Nullable, Is Nothing is True when no value is present. In edit
                        ' mode the field is therefore hidden until a Guid is set, and shown in
                        ' other modes.
                        If (ReportAuthorisedBy Is Nothing) Then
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
    ''' The fallback key is ReportAuthorisedBy_ToolTip, with Enter Report Authorised By as the
    ''' default argument.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(ReportAuthorisedBy))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(ReportAuthorisedBy) & "_ToolTip", "Enter Report Authorised By")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Long free text with MaxLength 4000 declared on the attribute. As with the other text fields,
    ''' the setter ignores Nothing and does not check length.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportManagerAnnotation", MaxLength:=4000)>
    Public Property ReportManagerAnnotation As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(ReportManagerAnnotation Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ReportManagerAnnotation
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing leaves the annotation untouched and unflagged. An empty string goes through
            ' and counts as a change.
            If (value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As String = ItemModel.ReportManagerAnnotation
                Dim ALVal = ChangePropertyValue(ItemModel.ReportManagerAnnotation, value, NameOf(ReportManagerAnnotation))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(ReportManagerAnnotation))
                End If
                ItemModel.MarkAsModified()
                ' The parent is flagged only while attached, so an annotation edited on a detached
                ' item does not mark the collection.
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(ReportManagerAnnotation), CurrentPropVal, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ReportManagerAnnotation_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(ReportManagerAnnotation), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportManagerAnnotation), "Report Manager Annotation")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' In edit mode an empty annotation hides the field, so a new row shows no annotation box until
    ''' text exists or user code returns Show.
    ''' </summary>
    Public ReadOnly Property ReportManagerAnnotation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportManagerAnnotation))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
                        If (ReportManagerAnnotation = "") Then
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
    ''' User tooltip first, then the key ReportManagerAnnotation_ToolTip with Enter Report Manager
    ''' Annotation as the default argument.
    ''' </summary>
    Public ReadOnly Property ReportManagerAnnotation_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(ReportManagerAnnotation))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(ReportManagerAnnotation) & "_ToolTip", "Enter Report Manager Annotation")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Long free text with MaxLength 4000 on the attribute. It is handled exactly like
    ''' ReportManagerAnnotation, but under its own name for every notification and lookup.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportManagerComment", MaxLength:=4000)>
    Public Property ReportManagerComment As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(ReportManagerComment Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ReportManagerComment
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here, so this comment can be cleared only by assigning an empty
            ' string.
            If (value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As String = ItemModel.ReportManagerComment
                Dim ALVal = ChangePropertyValue(ItemModel.ReportManagerComment, value, NameOf(ReportManagerComment))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(ReportManagerComment))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Called after Modified is set, so the item already counts as modified when
                ' PropertyModified runs.
                PropertyModified(Of String)(NameOf(ReportManagerComment), CurrentPropVal, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ReportManagerComment_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(ReportManagerComment), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportManagerComment), "Report Manager Comment")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden in edit mode while the comment is empty, or Nothing when no model is present.
    ''' </summary>
    Public ReadOnly Property ReportManagerComment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportManagerComment))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
                        If (ReportManagerComment = "") Then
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
    ''' The fallback key is ReportManagerComment_ToolTip.
    ''' </summary>
    Public ReadOnly Property ReportManagerComment_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(ReportManagerComment))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(ReportManagerComment) & "_ToolTip", "Enter Report Manager Comment")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Guid field. Being a Structure it never reads as Nothing, so its visibility flag ignores the
    ''' value and the field shows unless user code hides it.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportPeriod")>
    Public Property ReportPeriod As System.Guid
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ReportPeriod
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            ' Runs only with a model. Without one the assignment is silently dropped, with no
            ' notification and no flag.
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As System.Guid = ItemModel.ReportPeriod
                Dim ALVal = ChangePropertyValue(ItemModel.ReportPeriod, value, NameOf(ReportPeriod))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(ReportPeriod))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The old Guid is reported even when it equals the new one, because the call does
                ' not depend on ALVal.
                PropertyModified(Of System.Guid)(NameOf(ReportPeriod), CurrentPropVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The label key is ReportPeriod, with Report Period as the default argument, the same text
    ''' ReportPeriodDsc uses.
    ''' </summary>
    Public ReadOnly Property ReportPeriod_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(ReportPeriod), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportPeriod), "Report Period")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Notspecified returns True in every view mode, so only user code can hide this field.
    ''' </summary>
    Public ReadOnly Property ReportPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportPeriod))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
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
    ''' Empty user text falls back to the key ReportPeriod_ToolTip.
    ''' </summary>
    Public ReadOnly Property ReportPeriod_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(ReportPeriod))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(ReportPeriod) & "_ToolTip", "Enter Report Period")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Description text with MaxLength 100 on the attribute. The setter ignores Nothing, and in
    ''' edit mode empty text hides the field.
    ''' </summary>
    <VSEditor("tblReportPeriod", "ReportPeriodDsc", MaxLength:=100)>
    Public Property ReportPeriodDsc As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(ReportPeriodDsc Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ReportPeriodDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing from a binding is discarded without notification.
            If (value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As String = ItemModel.ReportPeriodDsc
                Dim ALVal = ChangePropertyValue(ItemModel.ReportPeriodDsc, value, NameOf(ReportPeriodDsc))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(ReportPeriodDsc))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(ReportPeriodDsc), CurrentPropVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The default text Report Period is the same as ReportPeriod's, but the separate key
    ''' ReportPeriodDsc keeps the two labels apart for translation and user overrides.
    ''' </summary>
    Public ReadOnly Property ReportPeriodDsc_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(ReportPeriodDsc), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportPeriodDsc), "Report Period")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' In edit mode the field hides while the description is empty; other modes show it.
    ''' </summary>
    Public ReadOnly Property ReportPeriodDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportPeriodDsc))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
                        If (ReportPeriodDsc = "") Then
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
    ''' The key is ReportPeriodDsc_ToolTip, and the default argument is the same text ReportPeriod's
    ''' tooltip uses.
    ''' </summary>
    Public ReadOnly Property ReportPeriodDsc_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(ReportPeriodDsc))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(ReportPeriodDsc) & "_ToolTip", "Enter Report Period")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Guid field named after the row type itself. It is handled like the other Guid fields, and
    ''' its visibility does not depend on its value.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportPupil")>
    Public Property ReportPupil As System.Guid
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ReportPupil
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            ' A missing ItemModel makes the assignment a no-op. Nothing is raised or flagged.
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As System.Guid = ItemModel.ReportPupil
                Dim ALVal = ChangePropertyValue(ItemModel.ReportPupil, value, NameOf(ReportPupil))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(ReportPupil))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of System.Guid)(NameOf(ReportPupil), CurrentPropVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The label key is ReportPupil, with Report Pupil as the default argument.
    ''' </summary>
    Public ReadOnly Property ReportPupil_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(ReportPupil), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportPupil), "Report Pupil")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode under Notspecified, so only user code can hide it.
    ''' </summary>
    Public ReadOnly Property ReportPupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportPupil))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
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
    ''' The key is ReportPupil_ToolTip when UserDefinedToolTip gives back empty text.
    ''' </summary>
    Public ReadOnly Property ReportPupil_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(ReportPupil))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(ReportPupil) & "_ToolTip", "Enter Report Pupil")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Status text with MaxLength 1 on the attribute. The setter does not enforce the limit, and
    ''' the design-mode placeholder is longer than one character.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportStatus", MaxLength:=1)>
    Public Property ReportStatus As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(ReportStatus Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ReportStatus
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored. An empty string is stored and counts as a change.
            If (value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As String = ItemModel.ReportStatus
                Dim ALVal = ChangePropertyValue(ItemModel.ReportStatus, value, NameOf(ReportStatus))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(ReportStatus))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(ReportStatus), CurrentPropVal, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ReportStatus_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(ReportStatus), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportStatus), "Report Status")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' User code may override the default visibility rule for the status.
    ''' </summary>
    Public ReadOnly Property ReportStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportStatus))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
                        ' In edit mode an empty status hides the field, and so does a missing
                        ' model, since Nothing compares equal to an empty string.
                        If (ReportStatus = "") Then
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
    ''' The fallback key is ReportStatus_ToolTip.
    ''' </summary>
    Public ReadOnly Property ReportStatus_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(ReportStatus))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(ReportStatus) & "_ToolTip", "Enter Report Status")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Long free text with MaxLength 4000 on the attribute, following the same setter sequence as
    ''' the manager comment fields.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportTeacherComment", MaxLength:=4000)>
    Public Property ReportTeacherComment As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(ReportTeacherComment Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ReportTeacherComment
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing returns before any change, so no PropertyChanged and no modified flag
            ' follow.
            If (value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As String = ItemModel.ReportTeacherComment
                Dim ALVal = ChangePropertyValue(ItemModel.ReportTeacherComment, value, NameOf(ReportTeacherComment))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(ReportTeacherComment))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(ReportTeacherComment), CurrentPropVal, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ReportTeacherComment_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(ReportTeacherComment), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportTeacherComment), "Report Teacher Comment")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden in edit mode while empty, shown in other modes, unless user code decides.
    ''' </summary>
    Public ReadOnly Property ReportTeacherComment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportTeacherComment))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
                        If (ReportTeacherComment = "") Then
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
    ''' The key is ReportTeacherComment_ToolTip, with Enter Report Teacher Comment as the default
    ''' argument.
    ''' </summary>
    Public ReadOnly Property ReportTeacherComment_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(ReportTeacherComment))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(ReportTeacherComment) & "_ToolTip", "Enter Report Teacher Comment")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Guid field with no Nothing guard and no value-dependent visibility, like ReportPeriod and
    ''' SourceID.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportTeacherID")>
    Public Property ReportTeacherID As System.Guid
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ReportTeacherID
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            ' Without a model, the new Guid is lost and no flags are set.
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As System.Guid = ItemModel.ReportTeacherID
                Dim ALVal = ChangePropertyValue(ItemModel.ReportTeacherID, value, NameOf(ReportTeacherID))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(ReportTeacherID))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of System.Guid)(NameOf(ReportTeacherID), CurrentPropVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The label key is ReportTeacherID, with Report Teacher ID as the default argument.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(ReportTeacherID), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportTeacherID), "Report Teacher ID")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Returns True for Notspecified in both view modes.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportTeacherID))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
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
    ''' The fallback key is ReportTeacherID_ToolTip.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(ReportTeacherID))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(ReportTeacherID) & "_ToolTip", "Enter Report Teacher ID")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Guid field handled like ReportTeacherID. In design mode a parsed fixed Guid is returned
    ''' instead of reading a model.
    ''' </summary>
    <VSEditor("tblReportPupil", "SourceID")>
    Public Property SourceID As System.Guid
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.SourceID
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            ' Runs the full change sequence only when a model exists.
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As System.Guid = ItemModel.SourceID
                Dim ALVal = ChangePropertyValue(ItemModel.SourceID, value, NameOf(SourceID))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(SourceID))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of System.Guid)(NameOf(SourceID), CurrentPropVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The label key is SourceID, with Source ID as the default argument.
    ''' </summary>
    Public ReadOnly Property SourceID_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(SourceID), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(SourceID), "Source ID")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Only user code can hide this field, since Notspecified always yields True.
    ''' </summary>
    Public ReadOnly Property SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SourceID))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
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
    ''' The key is SourceID_ToolTip when the user tooltip is empty.
    ''' </summary>
    Public ReadOnly Property SourceID_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(SourceID))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(SourceID) & "_ToolTip", "Enter Source ID")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Integer field. Design mode shows 1, and with no model Nothing becomes 0.
    ''' </summary>
    <VSEditor("tblReportPupil", "SourceType")>
    Public Property SourceType As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.SourceType
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' An Integer cannot be Nothing, so there is no guard. Assigning Nothing passes 0.
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As Integer = ItemModel.SourceType
                Dim ALVal = ChangePropertyValue(ItemModel.SourceType, value, NameOf(SourceType))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(SourceType))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Integer)(NameOf(SourceType), CurrentPropVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The label key is SourceType, with Source Type as the default argument.
    ''' </summary>
    Public ReadOnly Property SourceType_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(SourceType), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(SourceType), "Source Type")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SourceType))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
                        ' Zero counts as unset. In edit mode a SourceType of 0, including the
                        ' no-model case, hides the field, while 1 or any other non-zero value
                        ' shows it.
                        If (SourceType = 0) Then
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
    ''' The fallback key is SourceType_ToolTip.
    ''' </summary>
    Public ReadOnly Property SourceType_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(SourceType))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(SourceType) & "_ToolTip", "Enter Source Type")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Text field whose attribute names tblContact, with MaxLength 30. Its design-mode placeholder
    ''' reuses the pupil FirstName placeholder text.
    ''' </summary>
    <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
    Public Property TeacherFirstName As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(FirstName Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.TeacherFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is dropped, so the teacher's first name can be cleared only with an empty
            ' string.
            If (value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As String = ItemModel.TeacherFirstName
                Dim ALVal = ChangePropertyValue(ItemModel.TeacherFirstName, value, NameOf(TeacherFirstName))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(TeacherFirstName))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(TeacherFirstName), CurrentPropVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The label key is TeacherFirstName, so it can differ from the pupil FirstName label.
    ''' </summary>
    Public ReadOnly Property TeacherFirstName_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(TeacherFirstName), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(TeacherFirstName), "Teacher First Name")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' In edit mode an empty teacher first name hides the field.
    ''' </summary>
    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherFirstName))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
                        If (TeacherFirstName = "") Then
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
    ''' The user hook is queried under the FirstName key, so a user tooltip defined for the pupil
    ''' first name also appears here. Only the language fallback uses TeacherFirstName_ToolTip.
    ''' </summary>
    Public ReadOnly Property TeacherFirstName_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(FirstName))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(TeacherFirstName) & "_ToolTip", "Enter Teacher First Name")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Text field on tblContact with MaxLength 30. Its design placeholder matches the pupil
    ''' LastName placeholder.
    ''' </summary>
    <VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
    Public Property TeacherLastName As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(LastName Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.TeacherLastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Ignores Nothing, like every text setter in this class.
            If (value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As String = ItemModel.TeacherLastName
                Dim ALVal = ChangePropertyValue(ItemModel.TeacherLastName, value, NameOf(TeacherLastName))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(TeacherLastName))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(TeacherLastName), CurrentPropVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The label key is TeacherLastName, with Teacher Last Name as the default argument.
    ''' </summary>
    Public ReadOnly Property TeacherLastName_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(TeacherLastName), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(TeacherLastName), "Teacher Last Name")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden in edit mode while empty or with no model, unless user code returns Show.
    ''' </summary>
    Public ReadOnly Property TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherLastName))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
                        If (TeacherLastName = "") Then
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

    Public ReadOnly Property TeacherLastName_ToolTip As String
        Get
            ' User tooltips come from the LastName key, shared with the pupil last name. The
            ' language fallback uses TeacherLastName_ToolTip.
            Dim sToolTip As String = UserDefinedToolTip(NameOf(LastName))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(TeacherLastName) & "_ToolTip", "Enter Teacher Last Name")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Text field on tblContact with MaxLength 10, declared on the attribute only.
    ''' </summary>
    <VSEditor("tblContact", "TeacherTitle", MaxLength:=10)>
    Public Property TeacherTitle As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(Title Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.TeacherTitle
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing leaves the title as it was, and no modified flag is set.
            If (value Is Nothing) Then Return
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As String = ItemModel.TeacherTitle
                Dim ALVal = ChangePropertyValue(ItemModel.TeacherTitle, value, NameOf(TeacherTitle))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(TeacherTitle))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(TeacherTitle), CurrentPropVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The label key is TeacherTitle, with Teacher Title as the default argument.
    ''' </summary>
    Public ReadOnly Property TeacherTitle_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(TeacherTitle), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(TeacherTitle), "Teacher Title")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' In edit mode an empty title hides the field.
    ''' </summary>
    Public ReadOnly Property TeacherTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherTitle))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
                        If (TeacherTitle = "") Then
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

    Public ReadOnly Property TeacherTitle_ToolTip As String
        Get
            ' User tooltips are looked up under the plain key Title rather than TeacherTitle. The
            ' language fallback key is TeacherTitle_ToolTip.
            Dim sToolTip As String = UserDefinedToolTip("Title")

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(TeacherTitle) & "_ToolTip", "Enter Teacher Title")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display string for ToDate, built the same way as FromDate_Formatted.
    ''' </summary>
    Public ReadOnly Property ToDate_Formatted As String
        Get
            Dim sFormatted As String = ""

            If (Not UserGetFormattedValue(NameOf(ToDate), sFormatted)) Then
                ' Uses the same pattern and UI culture as FromDate, so both dates render alike. A
                ' missing model gives DateTime.MinValue, formatted as 01-Jan-01 under an English
                ' UI culture.
                sFormatted = [String].Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>
    ''' Date field mirroring FromDate. The design-mode literal is converted implicitly, and with no
    ''' model the value is DateTime.MinValue.
    ''' </summary>
    <VSEditor("tblReportPeriod", "ToDate")>
    Public Property ToDate As System.DateTime
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "01-Jan-2000"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ToDate
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.DateTime)
            If (ItemModel IsNot Nothing) Then
                Dim CurrentPropVal As System.DateTime = ItemModel.ToDate
                Dim ALVal = ChangePropertyValue(ItemModel.ToDate, value, NameOf(ToDate))
                If (ALVal) Then
                    RaisePropertyChanged(NameOf(ToDate))
                    ' ToDate_Formatted is raised together with ToDate so the display string never
                    ' lags behind the date.
                    RaisePropertyChanged(NameOf(ToDate_Formatted))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Reports the date held before the assignment.
                PropertyModified(Of System.DateTime)(NameOf(ToDate), CurrentPropVal, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The label key is ToDate, with To Date as the default argument.
    ''' </summary>
    Public ReadOnly Property ToDate_Label As String
        Get
            Dim sLabelDsc As String = ""

            If (Not UserGetLabelDsc(NameOf(ToDate), sLabelDsc)) Then
                sLabelDsc = XperiosLanguage.GetLanguageString(NameOf(ToDate), "To Date")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ToDate))

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = ViewModelMode.Edit) Then
                        ' In edit mode a ToDate equal to DateTime.MinValue hides the field. This
                        ' is checked independently of FromDate, since the two dates are never
                        ' compared in this class.
                        If (ToDate = System.DateTime.MinValue) Then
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
    ''' The fallback key is ToDate_ToolTip.
    ''' </summary>
    Public ReadOnly Property ToDate_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(ToDate))

            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(ToDate) & "_ToolTip", "Enter To Date")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' The root is found through the parent collection. An item with no parent, such as one built
    ''' in design mode, returns Nothing here instead of throwing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If (Me.ParentCollection Is Nothing) Then
                Return Nothing
            Else
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' New process initialises the view model, telling it about the parent ViewModel collection so that it can know whether it is 
    ''' Attached and Modified in the right manner.
    ''' </summary>
    ''' <param name="ParentCollection">the parent view model collection</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal ParentCollection As ReportPupil_SelectByPupilOrDebtorViewModelCollection, ByVal Attach As Boolean)
        ' The base constructor runs first, then parent registration, then ItemTypeDsc.
        ' InitialiseViewModel comes last, so an override already sees the parent, the Attached
        ' state and the type description.
        MyBase.New()

        ' Design mode skips registration entirely, leaving ParentListCollection unset, so
        ' ParentCollection and RootViewModel return Nothing.
        If (Not Bootstrapper.IsDesignMode) Then
            'Register the parent
            Me.ParentListCollection = ParentCollection
            ' Attached must be set before any setter runs, because setters read it to decide
            ' whether to flag the parent collection.
            Me.Attached = Attach
            If (Attach) Then
                ' Only attached items are added to the parent's VmList. A detached item still
                ' records its parent but is not listed. Each construction with Attach True adds
                ' the new instance once.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' Set outside the design-mode check, so it is present in both modes before
        ' InitialiseViewModel runs.
        Me.ItemTypeDsc = "ReportPupil_SelectByPupilOrDebtors"

        'Call a seperate sub that can be overidden to initalise the View model - think of this a bit like the constructor
        'as the constructor cannot be overridden !
        InitialiseViewModel()
    End Sub


    ''' <summary>
    ''' Raises a change for each of the 20 _Visible properties, then calls UserRefreshVisibility so
    ''' user code acts after the built-in notifications. A new field's _Visible property must be
    ''' listed here, or this method will not make bindings re-read it.
    ''' </summary>
    Protected Overrides Sub RefreshVisibility()
        ' Listed in the same order as the properties are declared, which makes a missing field
        ' easy to spot when one is added.
        RaisePropertyChanged(NameOf(Me.ActivityPlan_Visible))
        RaisePropertyChanged(NameOf(Me.ActivityPlanDsc_Visible))
        RaisePropertyChanged(NameOf(Me.FirstName_Visible))
        RaisePropertyChanged(NameOf(Me.FromDate_Visible))
        RaisePropertyChanged(NameOf(Me.LastName_Visible))
        RaisePropertyChanged(NameOf(Me.ReportAuthorisedBy_Visible))
        RaisePropertyChanged(NameOf(Me.ReportManagerAnnotation_Visible))
        RaisePropertyChanged(NameOf(Me.ReportManagerComment_Visible))
        RaisePropertyChanged(NameOf(Me.ReportPeriod_Visible))
        RaisePropertyChanged(NameOf(Me.ReportPeriodDsc_Visible))
        RaisePropertyChanged(NameOf(Me.ReportPupil_Visible))
        RaisePropertyChanged(NameOf(Me.ReportStatus_Visible))
        RaisePropertyChanged(NameOf(Me.ReportTeacherComment_Visible))
        RaisePropertyChanged(NameOf(Me.ReportTeacherID_Visible))
        RaisePropertyChanged(NameOf(Me.SourceID_Visible))
        RaisePropertyChanged(NameOf(Me.SourceType_Visible))
        RaisePropertyChanged(NameOf(Me.TeacherFirstName_Visible))
        RaisePropertyChanged(NameOf(Me.TeacherLastName_Visible))
        RaisePropertyChanged(NameOf(Me.TeacherTitle_Visible))
        ' ToDate is the last built-in flag. The user hook follows it, so anything user code raises
        ' comes after every generated notification.
        RaisePropertyChanged(NameOf(Me.ToDate_Visible))

        'Call User Code Method to change field visiblities
        UserRefreshVisibility()
    End Sub

End Class
