' Wraps one row model in a list for choosing debtor invoices to raise, so a bound view can read
' and edit its fields. Each field is a value property with label, visibility and tooltip
' companions, and some also have formatted-text or checkbox companions. Getters read through
' ItemModel. They return fixed values in design mode and type defaults when no model is linked.
' Every model-backed setter works in the same order: capture the old value, let
' ChangePropertyValue decide whether to raise notifications, mark the model, the attached parent
' collection and the row as modified, then report through PropertyModified. The constructor links
' the row to its parent collection before InitialiseViewModel runs.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Row view model for one item of a Debtor_SelectIndividualInvoicesToRaiseViewModelCollection.
''' ParentCollection, Attached and the Modified flags tie each instance to that collection, and
''' RootViewModel is borrowed from it rather than held here.
''' </summary>
Public Class Debtor_SelectIndividualInvoicesToRaiseViewModel
    Inherits ListItemBaseViewModel

#Region "Public Properties"

    ''' <summary>
    ''' Parent Collection (aka Debtor_SelectIndividualInvoicesToRaiseViewModelCollection)
    ''' </summary>
    Public ReadOnly Property ParentCollection As Debtor_SelectIndividualInvoicesToRaiseViewModelCollection
        Get
            ' CType throws InvalidCastException if ParentListCollection holds a collection of
            ' another type. It yields Nothing when no parent was set, as happens for instances
            ' built in design mode, where the constructor skips the parent assignment.
            Return CType(ParentListCollection, Debtor_SelectIndividualInvoicesToRaiseViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Linked model
    ''' </summary>
    Public Property ItemModel As Debtor_SelectIndividualInvoicesToRaiseModel
        Get
            ' Same cast pattern over ItemModelBase. It is Nothing when no model is linked, and
            ' every model property below checks for that state before reading or writing a field.
            Return CType(ItemModelBase, Debtor_SelectIndividualInvoicesToRaiseModel)
        End Get
        Set(ByVal value As Debtor_SelectIndividualInvoicesToRaiseModel)
            ' Stores the typed model in the base-class slot that the getter casts back, so
            ' ItemModel and ItemModelBase refer to the same object after assignment.
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Model Properties"

    ''' <summary>
    ''' ActivityID is a non-nullable Guid, so unlike the optional Guid fields it has no _IsChecked
    ''' checkbox, and its visibility never depends on whether it is empty.
    ''' </summary>
    <VSEditor("", "ActivityID")>
    Public Property ActivityID As Guid
        Get
            ' The design-mode test comes first so a designer surface gets a fixed value without
            ' needing a linked model or bootstrapped services.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityID
            Else
                ' With no linked model the getter returns Nothing, which for a non-nullable Guid
                ' converts to the type's default value rather than a null.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Writes are dropped when no model is linked; in that case nothing is marked modified
            ' and no notification or PropertyModified call happens.
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs so that PropertyModified
                ' can report what the field held before this assignment.
                Dim oldValue As Guid = ItemModel.ActivityID
                ' Only the change notification depends on ChangePropertyValue returning True. The
                ' dirty-marking steps that follow run either way, so assigning an equal value
                ' still flags the model, the row and an attached collection as modified.
                If Me.ChangePropertyValue(ItemModel.ActivityID, value, "ActivityID") Then
                    RaisePropertyChanged("ActivityID")
                End If
                ' Marks the underlying model as modified through its BaseModel type, separately
                ' from the view-model flags set on the next two lines.
                CType(ItemModel, BaseModel).MarkAsModified()
                ' ParentCollection is dereferenced only when Attached is True, so a row built with
                ' Attach False sets just its own flags and leaves the collection's Modified flag
                ' alone.
                If Attached Then ParentCollection.Modified = True
                ' Row-level dirty flag, set whether or not the row is attached to its collection.
                Modified = True
                ' Called last, after the model and flags are updated, with the field name and the
                ' value from before the assignment. The third argument is True in every
                ' model-backed setter of this class.
                Me.PropertyModified("ActivityID", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label from UserGetLabelDsc takes priority. Otherwise GetLanguageString
    ''' resolves the key, with the built-in English text as its default.
    ''' </summary>
    Public ReadOnly Property ActivityID_Label As String
        Get
            Dim label As String = ""
            ' label starts as an empty string, and whatever it holds after the call is returned
            ' when UserGetLabelDsc reports True.
            If Not UserGetLabelDsc("ActivityID", label) Then
                ' The language key matches the property name, so renaming the property without
                ' keeping this key would stop existing translations from being found.
                label = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Visibility resolves the per-field user setting first. Because ActivityID is non-nullable, no
    ''' emptiness rule applies, and Notspecified shows it in every ViewMode.
    ''' </summary>
    Public ReadOnly Property ActivityID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any enum value other than the three listed is treated as hidden, so a new
                ' visibility option would hide this field until a case is added.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip text comes from UserDefinedToolTip when that is non-empty, otherwise from the
    ''' language key formed by the field name plus an _ToolTip suffix.
    ''' </summary>
    Public ReadOnly Property ActivityID_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ActivityID")
            ' In VB, = treats Nothing as equal to an empty string, so a null result from
            ' UserDefinedToolTip also takes the language fallback.
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("ActivityID_ToolTip", "Enter Activity ID")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' ActivityPlan is the first optional Guid field. Its nullable type lets the _IsChecked and
    ''' _Visible companions treat a missing plan as unchecked and, in ViewMode 0, hidden.
    ''' </summary>
    <VSEditor("", "ActivityPlan")>
    Public Property ActivityPlan As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Returning the model value when HasValue is True and Nothing otherwise gives the
                ' same result as ItemModel.ActivityPlan in both cases; a null plan stays null.
                If ItemModel.ActivityPlan.HasValue Then
                    Return ItemModel.ActivityPlan
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Unlike the string setters, this accepts Nothing, so clearing the plan goes through
            ' the full dirty-marking path.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityPlan
                ' When ChangePropertyValue reports a change, both the value and its visibility are
                ' raised, because the ViewMode 0 rule in ActivityPlan_Visible reads
                ' ActivityPlan.HasValue.
                If Me.ChangePropertyValue(ItemModel.ActivityPlan, value, "ActivityPlan") Then
                    RaisePropertyChanged("ActivityPlan")
                    RaisePropertyChanged("ActivityPlan_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("ActivityPlan", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label lookup follows the same user-first, language-second order as ActivityID_Label, using
    ''' the key ActivityPlan.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityPlan", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the optional plan: the getter reports True for any non-null Guid and False
    ''' when the plan is Nothing.
    ''' </summary>
    Public Property ActivityPlan_IsChecked As Boolean
        Get
            Return ActivityPlan.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' oldValue records the checkbox state from before the assignment, so the
            ' PropertyModified call below reports a Boolean rather than a Guid.
            Dim oldValue As Boolean = ActivityPlan.HasValue
            If Not value Then
                ActivityPlan = Nothing
            Else
                ActivityPlan = Nothing
            End If
            ' The assignment above has already gone through the ActivityPlan setter with its own
            ' notifications and dirty marking. These events add the checkbox and visibility
            ' bindings.
            RaisePropertyChanged("ActivityPlan_IsChecked")
            RaisePropertyChanged("ActivityPlan_Visible")
            ' Reported under the _IsChecked name, in addition to the ActivityPlan report the
            ' setter above makes when a model is linked.
            Me.PropertyModified("ActivityPlan_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            ' Notspecified depends on ViewMode. For example, ViewMode 0 with no plan hides the
            ' field, ViewMode 0 with a plan set shows it, and any other ViewMode shows it even
            ' when empty.
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not ActivityPlan.HasValue Then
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
    ''' Same tooltip lookup order as the other fields, using the key ActivityPlan_ToolTip with
    ''' English fallback text.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ActivityPlan")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("ActivityPlan_ToolTip", "Enter Activity Plan")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' ActivityRate is an optional Guid handled like ActivityPlan, with nullable storage, a
    ''' checkbox companion and a visibility rule that depends on ViewMode.
    ''' </summary>
    <VSEditor("", "ActivityRate")>
    Public Property ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A null rate in the model passes through as Nothing, which the _IsChecked getter
                ' reads as unchecked.
                If ItemModel.ActivityRate.HasValue Then
                    Return ItemModel.ActivityRate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Rate writes need a linked model; without one the assignment, notifications and dirty
            ' flags are all skipped.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityRate
                ' When ChangePropertyValue reports a change, the notification set is the value
                ' plus ActivityRate_Visible. No formatted text exists for this field.
                If Me.ChangePropertyValue(ItemModel.ActivityRate, value, "ActivityRate") Then
                    RaisePropertyChanged("ActivityRate")
                    RaisePropertyChanged("ActivityRate_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("ActivityRate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityRate", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' The getter counts any non-null rate as checked and has no separate state of its own, so it
    ''' follows ActivityRate whenever that changes.
    ''' </summary>
    Public Property ActivityRate_IsChecked As Boolean
        Get
            Return ActivityRate.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The state is captured through the ActivityRate getter, so in design mode it reflects
            ' the fixed design-time value rather than a model.
            Dim oldValue As Boolean = ActivityRate.HasValue
            If Not value Then
                ActivityRate = Nothing
            Else
                ActivityRate = Nothing
            End If
            ' These events cover bindings that depend on HasValue, after the ActivityRate setter
            ' has done its own notifying and marking.
            RaisePropertyChanged("ActivityRate_IsChecked")
            RaisePropertyChanged("ActivityRate_Visible")
            Me.PropertyModified("ActivityRate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            ' Worked case: with Notspecified and ViewMode 1, the rate is shown even when
            ' ActivityRate is Nothing, since only ViewMode 0 applies the emptiness test.
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not ActivityRate.HasValue Then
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

    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ActivityRate")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' A user formatter from UserGetFormattedValue takes priority. Otherwise {0:c} renders currency
    ''' in the current culture; for example 250.5 becomes the culture's currency symbol with 250.50
    ''' where two decimals are used.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Bursary1Amt", formatted) Then
                ' String.Format without a provider uses the current culture, unlike the date
                ' formatters further down, which pass CurrentUICulture explicitly.
                formatted = String.Format("{0:c}", Bursary1Amt)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount. Design mode returns 1, so the formatted text and the ViewMode 0 visibility
    ''' rule see a non-zero value on a designer surface.
    ''' </summary>
    <VSEditor("", "Bursary1Amt")>
    Public Property Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Bursary1Amt
            Else
                ' Without a model the amount reads as zero, which the ViewMode 0 visibility rule
                ' treats as hidden.
                Return 0D
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.Bursary1Amt
                ' When ChangePropertyValue reports a change, Bursary1Amt_Formatted is raised with
                ' the value because its text is computed from Bursary1Amt on each read.
                If Me.ChangePropertyValue(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                    RaisePropertyChanged("Bursary1Amt")
                    RaisePropertyChanged("Bursary1Amt_Formatted")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("Bursary1Amt", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fallback label text for the first bursary amount, used only when no user label is defined.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Bursary1Amt", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            ' Under Notspecified in ViewMode 0 the bursary hides only when the amount equals 0
            ' exactly, so 0.00 hides it while -10 or 0.01 shows it.
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Bursary1Amt = 0 Then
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
    ''' Tooltip key Bursary1Amt_ToolTip. A user-defined tooltip replaces it entirely when one is
    ''' returned.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Bursary1Amt")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("Bursary1Amt_ToolTip", "Enter Bursary 1 Amt")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Same currency fallback as Bursary1Amt_Formatted, but reading Bursary2Amt through its getter,
    ''' so design mode formats 1 in the current culture.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Bursary2Amt", formatted) Then
                formatted = String.Format("{0:c}", Bursary2Amt)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' The second bursary amount is stored independently of the first; nothing in this class sums
    ''' or compares the two.
    ''' </summary>
    <VSEditor("", "Bursary2Amt")>
    Public Property Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Bursary2Amt
            Else
                Return 0D
            End If
        End Get
        Set(ByVal value As Decimal)
            ' The amount is written and flagged only when a model is linked; the formatted
            ' companion is raised when ChangePropertyValue reports a change.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.Bursary2Amt
                If Me.ChangePropertyValue(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
                    RaisePropertyChanged("Bursary2Amt")
                    RaisePropertyChanged("Bursary2Amt_Formatted")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("Bursary2Amt", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Bursary2Amt", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            ' Each bursary rule reads only its own field, so in ViewMode 0 a zero Bursary2Amt is
            ' hidden even when Bursary1Amt is non-zero.
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Bursary2Amt = 0 Then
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

    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Bursary2Amt")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("Bursary2Amt_ToolTip", "Enter Bursary 2 Amt")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' The debtor reference is held as an optional Guid; an unset debtor reads as unchecked and
    ''' hides the field in ViewMode 0.
    ''' </summary>
    <VSEditor("", "Debtor")>
    Public Property Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Clearing the debtor with Nothing is accepted and marks the row and an attached
            ' collection as modified like any other change.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Debtor
                ' When ChangePropertyValue reports a change, Debtor and Debtor_Visible are raised
                ' together, keeping the ViewMode 0 hide rule in step with the value.
                If Me.ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                    RaisePropertyChanged("Debtor_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("Debtor", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Debtor", label) Then
                label = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' The checkbox reflects whether a debtor Guid is present. The setter routes through the Debtor
    ''' property, so the model, the flags and PropertyModified are updated there first.
    ''' </summary>
    Public Property Debtor_IsChecked As Boolean
        Get
            Return Debtor.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = Debtor.HasValue
            If Not value Then
                Debtor = Nothing
            Else
                Debtor = Nothing
            End If
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            Me.PropertyModified("Debtor_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            ' Show and Hide from the user setting override the emptiness rule; only Notspecified
            ' looks at ViewMode and Debtor.HasValue.
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not Debtor.HasValue Then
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

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Debtor")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Boolean flags such as DeliveryRequired have no empty state. Design mode, a missing model and
    ''' an unset flag all read as False.
    ''' </summary>
    <VSEditor("", "DeliveryRequired")>
    Public Property DeliveryRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DeliveryRequired
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            ' The row and an attached collection are flagged even when the new Boolean equals the
            ' current one, as with every model-backed setter here.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.DeliveryRequired
                If Me.ChangePropertyValue(ItemModel.DeliveryRequired, value, "DeliveryRequired") Then
                    RaisePropertyChanged("DeliveryRequired")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("DeliveryRequired", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DeliveryRequired_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("DeliveryRequired", label) Then
                label = XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DeliveryRequired_Visible As Boolean
        Get
            ' Under Notspecified a Boolean field shows in every ViewMode. There is no emptiness
            ' test, so a False flag is still displayed.
            Select Case UserCodeCheckVisibility("DeliveryRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DeliveryRequired_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("DeliveryRequired")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("DeliveryRequired_ToolTip", "Enter Delivery Required")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' DepositRequired is an independent Boolean; its setter writes only this model field and has
    ''' no link to DeliveryRequired.
    ''' </summary>
    <VSEditor("", "DepositRequired")>
    Public Property DepositRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DepositRequired
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.DepositRequired
                ' Only DepositRequired itself is raised; its visibility does not depend on its
                ' value, so no visibility event is needed.
                If Me.ChangePropertyValue(ItemModel.DepositRequired, value, "DepositRequired") Then
                    RaisePropertyChanged("DepositRequired")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("DepositRequired", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DepositRequired_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("DepositRequired", label) Then
                label = XperiosLanguage.GetLanguageString("DepositRequired", "Deposit Required")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DepositRequired_Visible As Boolean
        Get
            ' Visibility for this flag depends only on the user setting: Hide gives False, while
            ' Show and Notspecified both give True.
            Select Case UserCodeCheckVisibility("DepositRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DepositRequired_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("DepositRequired")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("DepositRequired_ToolTip", "Enter Deposit Required")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Discount uses the same currency format as the bursaries, so the fallback text treats it as a
    ''' money amount; for example 5 renders as five units of the current currency.
    ''' </summary>
    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Discount", formatted) Then
                formatted = String.Format("{0:c}", Discount)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Decimal discount amount. Design mode returns 1 and a missing model returns 0.
    ''' </summary>
    <VSEditor("", "Discount")>
    Public Property Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Discount
            Else
                Return 0D
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.Discount
                ' When ChangePropertyValue reports a change, Discount_Formatted is raised so the
                ' currency text recomputes from the new amount.
                If Me.ChangePropertyValue(ItemModel.Discount, value, "Discount") Then
                    RaisePropertyChanged("Discount")
                    RaisePropertyChanged("Discount_Formatted")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("Discount", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Discount_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Discount", label) Then
                label = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Discount_Visible As Boolean
        Get
            ' ViewMode 0 with Notspecified hides a zero discount: Discount 5 shows, Discount 0
            ' hides, and any other ViewMode shows both.
            Select Case UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Discount = 0 Then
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

    Public ReadOnly Property Discount_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Discount")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("Discount_ToolTip", "Enter Discount")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Optional Guid that references a discount code. It is independent of the Discount amount and
    ''' DiscountDsc, and nothing here keeps them consistent.
    ''' </summary>
    <VSEditor("", "DiscountCodeID")>
    Public Property DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DiscountCodeID.HasValue Then
                    Return ItemModel.DiscountCodeID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.DiscountCodeID
                ' A change to the code Guid raises DiscountCodeID and DiscountCodeID_Visible, but
                ' not Discount or DiscountDsc.
                If Me.ChangePropertyValue(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then
                    RaisePropertyChanged("DiscountCodeID")
                    RaisePropertyChanged("DiscountCodeID_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("DiscountCodeID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("DiscountCodeID", label) Then
                label = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' The checkbox is True whenever a code Guid is set. Its setter assigns through DiscountCodeID
    ''' so the dirty marking happens in that setter.
    ''' </summary>
    Public Property DiscountCodeID_IsChecked As Boolean
        Get
            Return DiscountCodeID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = DiscountCodeID.HasValue
            If Not value Then
                DiscountCodeID = Nothing
            Else
                DiscountCodeID = Nothing
            End If
            RaisePropertyChanged("DiscountCodeID_IsChecked")
            RaisePropertyChanged("DiscountCodeID_Visible")
            Me.PropertyModified("DiscountCodeID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            ' In ViewMode 0 an unset discount code is hidden; Show from the user setting displays
            ' it even when empty.
            Select Case UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not DiscountCodeID.HasValue Then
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

    Public ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("DiscountCodeID")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("DiscountCodeID_ToolTip", "Enter Discount Code ID")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 255 is declared on the attribute only; the setter below neither truncates nor
    ''' rejects longer text.
    ''' </summary>
    <VSEditor("", "DiscountDsc", MaxLength:=255)>
    Public Property DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode text is a readable marker that contains the field name, so the
                ' designer surface shows which binding it is.
                Return "(DiscountDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DiscountDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Null strings are ignored entirely: assigning Nothing leaves the model untouched and
            ' marks nothing modified, while an empty string is written normally.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DiscountDsc
                If Me.ChangePropertyValue(ItemModel.DiscountDsc, value, "DiscountDsc") Then
                    RaisePropertyChanged("DiscountDsc")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("DiscountDsc", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Its fallback label is the word Discount, the same fallback text as Discount_Label, so the
    ''' two fields look alike unless a user label or translation tells them apart.
    ''' </summary>
    Public ReadOnly Property DiscountDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("DiscountDsc", label) Then
                label = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' VB string equality treats Nothing like an empty string, so both a
                        ' missing model, where the getter returns Nothing, and blank text hide the
                        ' field in ViewMode 0.
                        If DiscountDsc = "" Then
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

    Public ReadOnly Property DiscountDsc_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("DiscountDsc")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("DiscountDsc_ToolTip", "Enter Discount")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Email text with MaxLength 100 declared on the attribute; no format check is made in this
    ''' class.
    ''' </summary>
    <VSEditor("", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Email
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' As with the other string fields, a null Email is skipped before the old value is
            ' captured, so PropertyModified never sees a Nothing new value from this setter.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Email
                If Me.ChangePropertyValue(ItemModel.Email, value, "Email") Then
                    RaisePropertyChanged("Email")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("Email", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Email", label) Then
                label = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Blank or null Email hides the field in ViewMode 0 under Notspecified;
                        ' any non-empty text, even a single space, shows it.
                        If Email = "" Then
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

    Public ReadOnly Property Email_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Email")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("Email_ToolTip", "Enter Email")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' FinanceEmail is a second address field with its own model value, length limit and
    ''' visibility, separate from Email.
    ''' </summary>
    <VSEditor("", "FinanceEmail", MaxLength:=100)>
    Public Property FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FinanceEmail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FinanceEmail
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Null is rejected here just as for Email, so clearing FinanceEmail needs an empty
            ' string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.FinanceEmail
                If Me.ChangePropertyValue(ItemModel.FinanceEmail, value, "FinanceEmail") Then
                    RaisePropertyChanged("FinanceEmail")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("FinanceEmail", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FinanceEmail_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("FinanceEmail", label) Then
                label = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The emptiness test reads FinanceEmail through its getter, so in design
                        ' mode the marker text keeps the field visible.
                        If FinanceEmail = "" Then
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

    Public ReadOnly Property FinanceEmail_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("FinanceEmail")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("FinanceEmail_ToolTip", "Enter Finance Email")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' With no user formatter, an unset FinishDate gives an empty string. Otherwise dd-MMM-yy gives
    ''' a two-digit day, the abbreviated month name from the UI culture and a two-digit year.
    ''' </summary>
    Public ReadOnly Property FinishDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("FinishDate", formatted) Then
                If FinishDate.HasValue Then
                    ' Passing the nullable directly works because boxing a Date? that has a value
                    ' boxes the underlying Date, which the format string then formats.
                    formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Optional date. Design mode returns a fixed date parsed by CDate, which follows the current
    ''' culture's date conventions.
    ''' </summary>
    <VSEditor("", "FinishDate")>
    Public Property FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.FinishDate.HasValue Then
                    Return ItemModel.FinishDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.FinishDate
                ' When ChangePropertyValue reports a change, three notifications follow: the
                ' value, its formatted text and its visibility, because each of those getters
                ' reads FinishDate.
                If Me.ChangePropertyValue(ItemModel.FinishDate, value, "FinishDate") Then
                    RaisePropertyChanged("FinishDate")
                    RaisePropertyChanged("FinishDate_Formatted")
                    RaisePropertyChanged("FinishDate_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("FinishDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FinishDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("FinishDate", label) Then
                label = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Guid checkboxes, checking this box sets the date to today and unchecking clears
    ''' it. Checking when a date already exists replaces that date with today.
    ''' </summary>
    Public Property FinishDate_IsChecked As Boolean
        Get
            Return FinishDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The prior state comes from the FinishDate getter, so PropertyModified receives True
            ' or False rather than the old date itself.
            Dim oldValue As Boolean = FinishDate.HasValue
            ' Date.Now.Date uses local time and drops the time of day, so a checked box stores
            ' midnight of the current local date.
            FinishDate = If(value, New Date?(Date.Now.Date), Nothing)
            RaisePropertyChanged("FinishDate_IsChecked")
            RaisePropertyChanged("FinishDate_Visible")
            Me.PropertyModified("FinishDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property FinishDate_Visible As Boolean
        Get
            ' In ViewMode 0, Notspecified hides an unset finish date; other ViewModes show the
            ' field even when it is blank.
            Select Case UserCodeCheckVisibility("FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not FinishDate.HasValue Then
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

    Public ReadOnly Property FinishDate_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("FinishDate")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("FinishDate_ToolTip", "Enter Finish Date")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' First-name text limited to 30 characters by the attribute only; longer values reach the
    ''' model unchanged.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FirstName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A null first name is dropped before any state changes; an empty string clears the
            ' name and flags the row.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.FirstName
                If Me.ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                    RaisePropertyChanged("FirstName")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("FirstName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("FirstName", label) Then
                label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' ViewMode 0 hides the field when the name is blank or null, since VB's =
                        ' treats the two alike.
                        If FirstName = "" Then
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

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("FirstName")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Optional group reference as a Guid; its checkbox and visibility behave like the other
    ''' nullable Guid fields.
    ''' </summary>
    <VSEditor("", "GroupID")>
    Public Property GroupID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.GroupID.HasValue Then
                    Return ItemModel.GroupID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.GroupID
                ' The GroupID value and its visibility are raised together when
                ' ChangePropertyValue reports a change.
                If Me.ChangePropertyValue(ItemModel.GroupID, value, "GroupID") Then
                    RaisePropertyChanged("GroupID")
                    RaisePropertyChanged("GroupID_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("GroupID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GroupID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("GroupID", label) Then
                label = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return label
        End Get
    End Property

    Public Property GroupID_IsChecked As Boolean
        Get
            ' Group membership reads as checked whenever GroupID holds any Guid.
            Return GroupID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = GroupID.HasValue
            If Not value Then
                GroupID = Nothing
            Else
                GroupID = Nothing
            End If
            RaisePropertyChanged("GroupID_IsChecked")
            RaisePropertyChanged("GroupID_Visible")
            Me.PropertyModified("GroupID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode 0 hides an unset group under Notspecified, and any other ViewMode
                    ' shows it.
                    If ViewMode = 0 Then
                        If Not GroupID.HasValue Then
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

    Public ReadOnly Property GroupID_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("GroupID")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("GroupID_ToolTip", "Enter Group ID")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Individual is a plain Boolean flag. Design mode and a missing model both read False.
    ''' </summary>
    <VSEditor("", "Individual")>
    Public Property Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Individual
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Writing Individual updates the model and the dirty flags but raises no companion
            ' events, because its label, visibility and tooltip do not depend on the value.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.Individual
                If Me.ChangePropertyValue(ItemModel.Individual, value, "Individual") Then
                    RaisePropertyChanged("Individual")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("Individual", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Individual_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Individual", label) Then
                label = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Individual_Visible As Boolean
        Get
            ' Shown under Notspecified in every ViewMode, like the other Boolean fields.
            Select Case UserCodeCheckVisibility("Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Individual_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Individual")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("Individual_ToolTip", "Enter Individual")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 is declared on the attribute; the setter writes any non-null string as given,
    ''' and the design-mode text is longer than that limit.
    ''' </summary>
    <VSEditor("", "InstallmentOption", MaxLength:=1)>
    Public Property InstallmentOption As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InstallmentOption Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InstallmentOption
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A null option is ignored. An empty string is stored and then hides the field in
            ' ViewMode 0.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.InstallmentOption
                If Me.ChangePropertyValue(ItemModel.InstallmentOption, value, "InstallmentOption") Then
                    RaisePropertyChanged("InstallmentOption")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("InstallmentOption", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InstallmentOption_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("InstallmentOption", label) Then
                label = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In ViewMode 0, blank option text hides the field; a single-character
                        ' code such as "M" shows it.
                        If InstallmentOption = "" Then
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

    Public ReadOnly Property InstallmentOption_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("InstallmentOption")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("InstallmentOption_ToolTip", "Enter Installment Option")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' InvoiceFrequency is another MaxLength 1 text field, stored and validated exactly like
    ''' InstallmentOption, with no check on which characters are allowed.
    ''' </summary>
    <VSEditor("", "InvoiceFrequency", MaxLength:=1)>
    Public Property InvoiceFrequency As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InvoiceFrequency Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InvoiceFrequency
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Null frequency values are skipped; only non-null strings are passed to
            ' ChangePropertyValue and flagged.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.InvoiceFrequency
                If Me.ChangePropertyValue(ItemModel.InvoiceFrequency, value, "InvoiceFrequency") Then
                    RaisePropertyChanged("InvoiceFrequency")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("InvoiceFrequency", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceFrequency_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("InvoiceFrequency", label) Then
                label = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Notspecified in ViewMode 0 hides a blank frequency; in other ViewModes
                        ' the empty field is still displayed.
                        If InvoiceFrequency = "" Then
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

    Public ReadOnly Property InvoiceFrequency_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("InvoiceFrequency")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("InvoiceFrequency_ToolTip", "Enter Invoice Frequency")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Last-name text, limited to 30 characters by the attribute only, and stored separately from
    ''' FirstName.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LastName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' As with FirstName, Nothing is rejected and an empty string is accepted as a real
            ' value.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.LastName
                If Me.ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                    RaisePropertyChanged("LastName")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("LastName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("LastName", label) Then
                label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Each name field decides its own visibility, so in ViewMode 0 a blank
                        ' LastName hides even when FirstName is filled.
                        If LastName = "" Then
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

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("LastName")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Optional ledger reference Guid with checkbox and ViewMode-dependent visibility like the
    ''' other nullable references.
    ''' </summary>
    <VSEditor("", "LedgerCode")>
    Public Property LedgerCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.LedgerCode.HasValue Then
                    Return ItemModel.LedgerCode
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.LedgerCode
                ' LedgerCode and LedgerCode_Visible are raised together when the value changes.
                If Me.ChangePropertyValue(ItemModel.LedgerCode, value, "LedgerCode") Then
                    RaisePropertyChanged("LedgerCode")
                    RaisePropertyChanged("LedgerCode_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("LedgerCode", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("LedgerCode", label) Then
                label = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return label
        End Get
    End Property

    Public Property LedgerCode_IsChecked As Boolean
        Get
            ' The checkbox reports True for any ledger Guid. The setter's assignment runs the
            ' LedgerCode setter, including its model guard, before these events are raised.
            Return LedgerCode.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = LedgerCode.HasValue
            If Not value Then
                LedgerCode = Nothing
            Else
                LedgerCode = Nothing
            End If
            RaisePropertyChanged("LedgerCode_IsChecked")
            RaisePropertyChanged("LedgerCode_Visible")
            Me.PropertyModified("LedgerCode_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Worked case: with Notspecified, ViewMode 0 and no ledger code, the getter
                    ' returns False; the same row in ViewMode 2 returns True.
                    If ViewMode = 0 Then
                        If Not LedgerCode.HasValue Then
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

    Public ReadOnly Property LedgerCode_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("LedgerCode")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("LedgerCode_ToolTip", "Enter Ledger Code")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag; no link to InstallmentOption is enforced here, so either can be set without
    ''' the other.
    ''' </summary>
    <VSEditor("", "OfferInstallments")>
    Public Property OfferInstallments As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OfferInstallments
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.OfferInstallments
                ' Only OfferInstallments itself is raised; InstallmentOption's visibility does not
                ' read this flag.
                If Me.ChangePropertyValue(ItemModel.OfferInstallments, value, "OfferInstallments") Then
                    RaisePropertyChanged("OfferInstallments")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("OfferInstallments", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OfferInstallments_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("OfferInstallments", label) Then
                label = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property OfferInstallments_Visible As Boolean
        Get
            ' Like the other Booleans, this is visible whenever the user setting is Show or
            ' Notspecified.
            Select Case UserCodeCheckVisibility("OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OfferInstallments_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("OfferInstallments")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("OfferInstallments_ToolTip", "Enter Offer Installments")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Optional pupil reference Guid. An unset value reads as unchecked and hides in ViewMode 0.
    ''' </summary>
    <VSEditor("", "PupilID")>
    Public Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PupilID.HasValue Then
                    Return ItemModel.PupilID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.PupilID
                ' PupilID_Visible is raised together with PupilID when ChangePropertyValue reports
                ' a change.
                If Me.ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    RaisePropertyChanged("PupilID_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("PupilID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID", label) Then
                label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return label
        End Get
    End Property

    Public Property PupilID_IsChecked As Boolean
        Get
            ' The checkbox getter has no storage of its own; it derives entirely from
            ' PupilID.HasValue.
            Return PupilID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = PupilID.HasValue
            If Not value Then
                PupilID = Nothing
            Else
                PupilID = Nothing
            End If
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            Me.PropertyModified("PupilID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, ViewMode 0 shows the pupil only when a Guid is present.
                    If ViewMode = 0 Then
                        If Not PupilID.HasValue Then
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

    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("PupilID")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Integer count. Design mode returns 1 and a missing model returns 0, which hides the field in
    ''' ViewMode 0.
    ''' </summary>
    <VSEditor("", "Quantity")>
    Public Property Quantity As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Quantity
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.Quantity
                ' Quantity has no formatted companion and its visibility event is not raised here,
                ' so only Quantity itself is notified.
                If Me.ChangePropertyValue(ItemModel.Quantity, value, "Quantity") Then
                    RaisePropertyChanged("Quantity")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("Quantity", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Quantity_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Quantity", label) Then
                label = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode 0 hides a quantity of exactly 0; negative quantities such as -1
                    ' still show, because the test is equality, not sign.
                    If ViewMode = 0 Then
                        If Quantity = 0 Then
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

    Public ReadOnly Property Quantity_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Quantity")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("Quantity_ToolTip", "Enter Quantity")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Optional remission reference Guid, handled like the other nullable references, with a
    ''' checkbox and a ViewMode 0 hide-when-empty rule.
    ''' </summary>
    <VSEditor("", "Remission")>
    Public Property Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Remission.HasValue Then
                    Return ItemModel.Remission
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Remission
                ' The value and Remission_Visible are raised together when ChangePropertyValue
                ' reports a change.
                If Me.ChangePropertyValue(ItemModel.Remission, value, "Remission") Then
                    RaisePropertyChanged("Remission")
                    RaisePropertyChanged("Remission_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("Remission", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Remission_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Remission", label) Then
                label = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return label
        End Get
    End Property

    Public Property Remission_IsChecked As Boolean
        Get
            ' The checkbox reads True for any non-null remission Guid.
            Return Remission.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = Remission.HasValue
            If Not value Then
                Remission = Nothing
            Else
                Remission = Nothing
            End If
            RaisePropertyChanged("Remission_IsChecked")
            RaisePropertyChanged("Remission_Visible")
            Me.PropertyModified("Remission_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified in ViewMode 0, an unset remission is hidden, while a user
                    ' setting of Show keeps it on screen regardless.
                    If ViewMode = 0 Then
                        If Not Remission.HasValue Then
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

    Public ReadOnly Property Remission_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Remission")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Optional resource-group Guid with the same nullable, checkbox and visibility behaviour as
    ''' GroupID but a separate model field.
    ''' </summary>
    <VSEditor("", "ResourceGroup")>
    Public Property ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ResourceGroup.HasValue Then
                    Return ItemModel.ResourceGroup
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ResourceGroup
                ' When the resource group changes, the value and its visibility are raised.
                If Me.ChangePropertyValue(ItemModel.ResourceGroup, value, "ResourceGroup") Then
                    RaisePropertyChanged("ResourceGroup")
                    RaisePropertyChanged("ResourceGroup_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("ResourceGroup", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceGroup", label) Then
                label = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return label
        End Get
    End Property

    Public Property ResourceGroup_IsChecked As Boolean
        Get
            ' Any non-null ResourceGroup counts as checked.
            Return ResourceGroup.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = ResourceGroup.HasValue
            If Not value Then
                ResourceGroup = Nothing
            Else
                ResourceGroup = Nothing
            End If
            RaisePropertyChanged("ResourceGroup_IsChecked")
            RaisePropertyChanged("ResourceGroup_Visible")
            Me.PropertyModified("ResourceGroup_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode 0 hides an empty resource group under Notspecified; other ViewModes
                    ' show it.
                    If ViewMode = 0 Then
                        If Not ResourceGroup.HasValue Then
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

    Public ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ResourceGroup")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Optional contact Guid, treated like the other nullable references, with a checkbox and
    ''' visibility that depends on HasValue.
    ''' </summary>
    <VSEditor("", "ZendevioContactID")>
    Public Property ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ZendevioContactID.HasValue Then
                    Return ItemModel.ZendevioContactID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ZendevioContactID
                If Me.ChangePropertyValue(ItemModel.ZendevioContactID, value, "ZendevioContactID") Then
                    RaisePropertyChanged("ZendevioContactID")
                    ' Raised with ZendevioContactID because ViewMode 0 hides the field when it has
                    ' no value.
                    RaisePropertyChanged("ZendevioContactID_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("ZendevioContactID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ZendevioContactID", label) Then
                label = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checked means a contact Guid is present. The assignment in the setter goes through the
    ''' property above, so the row is flagged there first.
    ''' </summary>
    Public Property ZendevioContactID_IsChecked As Boolean
        Get
            Return ZendevioContactID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = ZendevioContactID.HasValue
            If Not value Then
                ZendevioContactID = Nothing
            Else
                ZendevioContactID = Nothing
            End If
            RaisePropertyChanged("ZendevioContactID_IsChecked")
            RaisePropertyChanged("ZendevioContactID_Visible")
            Me.PropertyModified("ZendevioContactID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Worked case: ViewMode 0 with Notspecified and a contact Guid set gives True;
                    ' clearing the contact makes it False.
                    If ViewMode = 0 Then
                        If Not ZendevioContactID.HasValue Then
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

    Public ReadOnly Property ZendevioContactID_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ZendevioContactID")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("ZendevioContactID_ToolTip", "Enter Zendevio Contact ID")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is a non-nullable Guid like ActivityID, so it has no checkbox, and under
    ''' Notspecified it is shown in every ViewMode.
    ''' </summary>
    <VSEditor("", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            Else
                ' Nothing converts to the Guid type's default value when no model is linked.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ServiceType
                ' Only ServiceType is raised, since neither its visibility nor any formatted text
                ' depends on the value.
                If Me.ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("ServiceType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType", label) Then
                label = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ServiceType")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Byte value in the range 0 to 255. Design mode reads 1 and a missing model reads 0.
    ''' </summary>
    <VSEditor("", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeCategory
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte = ItemModel.ServiceTypeCategory
                ' Only the value itself is notified; the Byte fields have no formatted or checkbox
                ' companions.
                If Me.ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                    RaisePropertyChanged("ServiceTypeCategory")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("ServiceTypeCategory", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceTypeCategory", label) Then
                label = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            ' Byte fields show under Notspecified even when they hold 0, unlike Quantity, whose
            ' zero hides in ViewMode 0.
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ServiceTypeCategory")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "Enter Service Type Category")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' SourceType is another Byte code with the same default values and setter pattern as
    ''' ServiceTypeCategory, stored in its own model field.
    ''' </summary>
    <VSEditor("", "SourceType")>
    Public Property SourceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SourceType
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte = ItemModel.SourceType
                If Me.ChangePropertyValue(ItemModel.SourceType, value, "SourceType") Then
                    RaisePropertyChanged("SourceType")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("SourceType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SourceType_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("SourceType", label) Then
                label = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            ' Visibility ignores the value; only an explicit Hide from the user setting, or an
            ' enum value outside the three listed, hides it.
            Select Case UserCodeCheckVisibility("SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("SourceType")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("SourceType_ToolTip", "Enter Source Type")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Formatted like FinishDate_Formatted, with CurrentUICulture and dd-MMM-yy, returning an empty
    ''' string when StartDate is unset and no user formatter applies.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("StartDate", formatted) Then
                If StartDate.HasValue Then
                    formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Optional start date. Nothing in this class checks that it falls before FinishDate.
    ''' </summary>
    <VSEditor("", "StartDate")>
    Public Property StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.StartDate.HasValue Then
                    Return ItemModel.StartDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.StartDate
                ' When ChangePropertyValue reports a change, the value, the formatted text and the
                ' visibility are all raised, matching the three getters that read StartDate.
                If Me.ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("StartDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("StartDate", label) Then
                label = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checking sets StartDate to today's local date at midnight, and unchecking clears it. As with
    ''' FinishDate, re-checking replaces an existing date.
    ''' </summary>
    Public Property StartDate_IsChecked As Boolean
        Get
            Return StartDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = StartDate.HasValue
            ' The If operator picks between a new Date? and Nothing, both typed as Date?, so
            ' unchecking stores a null rather than a default date.
            StartDate = If(value, New Date?(Date.Now.Date), Nothing)
            RaisePropertyChanged("StartDate_IsChecked")
            RaisePropertyChanged("StartDate_Visible")
            Me.PropertyModified("StartDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode 0 hides an unset start date under Notspecified; any other ViewMode
                    ' shows the empty field.
                    If ViewMode = 0 Then
                        If Not StartDate.HasValue Then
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

    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("StartDate")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Optional subsidy reference Guid with checkbox and ViewMode-dependent visibility, independent
    ''' of the bursary amounts.
    ''' </summary>
    <VSEditor("", "Subsidy")>
    Public Property Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Subsidy.HasValue Then
                    Return ItemModel.Subsidy
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Subsidy
                ' The value and Subsidy_Visible are raised together when ChangePropertyValue
                ' reports a change.
                If Me.ChangePropertyValue(ItemModel.Subsidy, value, "Subsidy") Then
                    RaisePropertyChanged("Subsidy")
                    RaisePropertyChanged("Subsidy_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("Subsidy", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Subsidy_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Subsidy", label) Then
                label = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return label
        End Get
    End Property

    Public Property Subsidy_IsChecked As Boolean
        Get
            ' Checked means a subsidy Guid is present; the getter stores nothing itself.
            Return Subsidy.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = Subsidy.HasValue
            If Not value Then
                Subsidy = Nothing
            Else
                Subsidy = Nothing
            End If
            RaisePropertyChanged("Subsidy_IsChecked")
            RaisePropertyChanged("Subsidy_Visible")
            Me.PropertyModified("Subsidy_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 an unset subsidy is hidden unless the user setting is Show.
                    If ViewMode = 0 Then
                        If Not Subsidy.HasValue Then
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

    Public ReadOnly Property Subsidy_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Subsidy")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Optional VAT code reference Guid, handled with the same nullable, checkbox and visibility
    ''' pattern.
    ''' </summary>
    <VSEditor("", "VATCode")>
    Public Property VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.VATCode.HasValue Then
                    Return ItemModel.VATCode
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.VATCode
                ' VATCode_Visible is raised with the value when ChangePropertyValue reports a
                ' change.
                If Me.ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    RaisePropertyChanged("VATCode_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("VATCode", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("VATCode", label) Then
                ' The fallback label has no space, unlike the other fields, so it reads VATCode
                ' unless a translation or user label replaces it.
                label = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return label
        End Get
    End Property

    Public Property VATCode_IsChecked As Boolean
        Get
            ' The VAT checkbox is True for any non-null VATCode.
            Return VATCode.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = VATCode.HasValue
            If Not value Then
                VATCode = Nothing
            Else
                VATCode = Nothing
            End If
            RaisePropertyChanged("VATCode_IsChecked")
            RaisePropertyChanged("VATCode_Visible")
            Me.PropertyModified("VATCode_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, ViewMode 0 hides an unset VAT code, and any other
                    ' ViewMode shows it.
                    If ViewMode = 0 Then
                        If Not VATCode.HasValue Then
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

    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("VATCode")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If
            Return tip
        End Get
    End Property

#End Region

#Region "Public Overridden Properties"

    ''' <summary>
    ''' Reference to the Parent Collection's RootViewModel
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' A row without a parent, as in design mode, reports no root. Otherwise the row shares
            ' its collection's RootViewModel rather than holding its own.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Order matters: ParentListCollection is assigned before Attached and VmList.Add so that
    ''' Me.ParentCollection resolves to the passed collection when the row registers itself.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Debtor_SelectIndividualInvoicesToRaiseViewModelCollection, ByVal Attach As Boolean)
        'Save parent/properties
        If Bootstrapper.IsDesignMode = False Then
            ' The parameter ParentCollection shadows the property of the same name.
            ' Me.ParentCollection two lines below refers to the property, which casts this stored
            ' value back.
            ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attaching adds the row to the collection's VmList. A detached row keeps its parent
            ' link for RootViewModel but is not listed, and its setters leave the collection's
            ' Modified flag alone.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' ItemTypeDsc is set in every mode, including design mode where the parent link is
        ' skipped, and InitialiseViewModel runs only after it.
        ItemTypeDsc = "Debtor_SelectIndividualInvoicesToRaises"

        'Initialise collections
        InitialiseViewModel()
    End Sub

#End Region

End Class

'Namespace End
