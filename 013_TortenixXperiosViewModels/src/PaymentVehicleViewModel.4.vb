' Exposes the vehicle payment item's decimal payment amounts and one nullable payment date as
' bindable view-model properties. Each value property reads from and writes to ItemModel.
' Companion properties derive display data from it: a label and a tool tip that prefer
' user-defined overrides and fall back to language strings, formatted text, and a visibility flag.
' Setting a value pushes it into ItemModel and raises notifications for the value and its
' formatted text. It then marks the model, this view model and, when attached, the parent
' collection as modified, and reports the old value through PropertyModified. Visibility is
' decided by user code first; when user code leaves it unspecified, empty values are hidden in
' form view.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class PaymentVehicleViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Returns the Payment10 label
    ''' </summary>

    Public ReadOnly Property Payment10_Label As String
        Get
            ' Starts empty as the buffer for the override lookup; whatever UserGetLabelDsc leaves
            ' in it is returned only when that call reports success.
            Dim uvl As String = ""
            ' A False result means no user-defined label applies to the Payment10 key, so the
            ' language table supplies the text, with the literal second argument as the default.
            If UserGetLabelDsc("Payment10", uvl) = False Then
                uvl = XperiosLanguage.GetLanguageString("Payment10", "Payment 1 0")
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the Payment10
    ''' </summary>

    Public ReadOnly Property Payment10_Visible As Boolean
        Get
            ' User code is consulted first; Hide and Show settle the answer outright, and only
            ' Notspecified lets the built-in rule below decide.
            Select Case UserCodeCheckVisibility("Payment10")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In form view a zero amount counts as empty and is hidden; every other view
                    ' mode shows the field whatever its value.
                    If ViewMode = ViewModeEnum.Form Then
                        ' Example: Payment10 = 0 gives False, 125.50 gives True, and a negative
                        ' amount such as -20 is non-zero and therefore shown.
                        If Payment10 = 0.0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Reached only when UserCodeCheckVisibility returns a value that matches none of the
            ' three cases above, in which case the field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the tool tip to use
    ''' </summary>
    Public ReadOnly Property Payment10_ToolTip As String
        Get
            ' A user-defined tool tip wins when present; a Nothing result compares equal to ""
            ' under Visual Basic string rules, so it also falls through to the language lookup.
            Dim uvl As String = UserDefinedToolTip("Payment10")
            If uvl = "" Then
                Return XperiosLanguage.GetLanguageString("Payment10_ToolTip", "Enter Payment 1 0")
            Else
                Return uvl
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formated (string) Payment11
    ''' </summary>


    Public ReadOnly Property Payment11_Formatted As String
        Get
            Dim uvl As String = ""
            ' Without a user formatter the amount is rendered with the "c" currency specifier of
            ' the current culture; for example, 1234.5 becomes "$1,234.50" under en-US.
            If UserGetFormattedValue("Payment11", uvl) = False Then
                ' Build the text value for you 
                uvl = String.Format("{0:c}", Payment11)
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Payment11 value
    ''' </summary>

    <VSEditor("tblPaymentVehicle", "Payment11")>
    Public Property Payment11 As Decimal
        Get
            ' Design mode returns a fixed 1.0, which gives the designer a non-zero sample and
            ' therefore also makes Payment11_Visible true there.
            If IsDesignMode = True Then
                Return 1.0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Payment11
            Else
                ' Nothing converts to the Decimal default, so with no ItemModel the property reads
                ' as 0 instead of failing, and form view hides it.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)

            ' Get the data
            If ItemModel IsNot Nothing Then
                ' The whole setter runs only while ItemModel exists; otherwise the assignment is
                ' dropped silently. The old amount is captured before ChangePropertyValue so
                ' PropertyModified receives the pre-change value.
                Dim oldvar As Decimal = ItemModel.Payment11
                ' Notifications for Payment11 and Payment11_Formatted fire only when
                ' ChangePropertyValue returns True, so bound text refreshes together with the
                ' value.
                If ChangePropertyValue(ItemModel.Payment11, value, "Payment11") = True Then
                    RaisePropertyChanged("Payment11")
                    RaisePropertyChanged("Payment11_Formatted")
                End If

                ' Flag it to save if required
                ItemModel.MarkAsModified()
                ' The modification flags are set whenever ItemModel exists, even when
                ' ChangePropertyValue returned False; re-entering the same amount still marks the
                ' item dirty. ParentCollection is touched only while Attached is True.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                ' The view model's own flag is set before PropertyModified runs, so handlers of
                ' that event already see the item as modified.
                Modified = True

                ' Raise the property modified event
                PropertyModified("Payment11", oldvar, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the Payment11 label
    ''' </summary>

    Public ReadOnly Property Payment11_Label As String
        Get
            Dim uvl As String = ""
            ' Label text comes from a user-defined description when one exists; otherwise the
            ' language key Payment11 is used with "Payment 1 1" as the default.
            If UserGetLabelDsc("Payment11", uvl) = False Then
                uvl = XperiosLanguage.GetLanguageString("Payment11", "Payment 1 1")
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the Payment11
    ''' </summary>

    Public ReadOnly Property Payment11_Visible As Boolean
        Get
            ' Hide and Show from user code are final; Notspecified defers to the form-view rule on
            ' the amount.
            Select Case UserCodeCheckVisibility("Payment11")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' Reads through the Payment11 getter, so a missing ItemModel yields 0 and
                        ' hides the field in form view, while design mode yields 1.0 and shows it.
                        If Payment11 = 0.0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Any enum value outside the three handled cases ends here and hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the tool tip to use
    ''' </summary>
    Public ReadOnly Property Payment11_ToolTip As String
        Get
            ' An empty or Nothing override selects the language string keyed Payment11_ToolTip.
            Dim uvl As String = UserDefinedToolTip("Payment11")
            If uvl = "" Then
                Return XperiosLanguage.GetLanguageString("Payment11_ToolTip", "Enter Payment 1 1")
            Else
                Return uvl
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formated (string) Payment12
    ''' </summary>


    Public ReadOnly Property Payment12_Formatted As String
        Get
            Dim uvl As String = ""
            ' A user formatter, when it reports success, replaces the currency text entirely;
            ' otherwise Payment12 is formatted with the current culture's currency pattern, e.g. 0
            ' becomes "$0.00" under en-US.
            If UserGetFormattedValue("Payment12", uvl) = False Then
                ' Build the text value for you 
                uvl = String.Format("{0:c}", Payment12)
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Payment12 value
    ''' </summary>

    <VSEditor("tblPaymentVehicle", "Payment12")>
    Public Property Payment12 As Decimal
        Get
            ' Design mode short-circuits before ItemModel is touched, so the designer works even
            ' without a loaded item.
            If IsDesignMode = True Then
                Return 1.0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Payment12
            Else
                ' Returning Nothing from a Decimal property yields 0, which the visibility rule
                ' treats as empty.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)

            ' Get the data
            If ItemModel IsNot Nothing Then
                ' Captured first so PropertyModified can report the amount that was in the model
                ' before this assignment.
                Dim oldvar As Decimal = ItemModel.Payment12
                ' ChangePropertyValue receives the model property, the incoming value and the
                ' field name; only a True result triggers the two change notifications.
                If ChangePropertyValue(ItemModel.Payment12, value, "Payment12") = True Then
                    RaisePropertyChanged("Payment12")
                    RaisePropertyChanged("Payment12_Formatted")
                End If

                ' Flag it to save if required
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only when this item is attached to it; a
                ' detached item marks just itself and its model.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                ' The flags are set whether or not the value actually changed, so assigning the
                ' current value still counts as a modification.
                Modified = True

                ' Raise the property modified event
                PropertyModified("Payment12", oldvar, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the Payment12 label
    ''' </summary>

    Public ReadOnly Property Payment12_Label As String
        Get
            Dim uvl As String = ""
            ' A False return from UserGetLabelDsc selects the language string keyed Payment12,
            ' defaulting to "Payment 1 2".
            If UserGetLabelDsc("Payment12", uvl) = False Then
                uvl = XperiosLanguage.GetLanguageString("Payment12", "Payment 1 2")
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the Payment12
    ''' </summary>

    Public ReadOnly Property Payment12_Visible As Boolean
        Get
            ' User code decides first; only Notspecified reaches the value-based rule.
            Select Case UserCodeCheckVisibility("Payment12")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' Example in form view: Payment12 = 0 gives False and 0.01 gives True;
                        ' outside form view the result is True for both.
                        If Payment12 = 0.0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Fallback for values outside the handled cases: the field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the tool tip to use
    ''' </summary>
    Public ReadOnly Property Payment12_ToolTip As String
        Get
            ' Nothing and "" are treated alike here, so either result leads to the
            ' Payment12_ToolTip language entry.
            Dim uvl As String = UserDefinedToolTip("Payment12")
            If uvl = "" Then
                Return XperiosLanguage.GetLanguageString("Payment12_ToolTip", "Enter Payment 1 2")
            Else
                Return uvl
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formated (string) Payment2
    ''' </summary>


    Public ReadOnly Property Payment2_Formatted As String
        Get
            Dim uvl As String = ""
            ' Uses the currency specifier, so symbol, separators and decimal places follow the
            ' current culture; 1500 becomes "$1,500.00" under en-US.
            If UserGetFormattedValue("Payment2", uvl) = False Then
                ' Build the text value for you 
                uvl = String.Format("{0:c}", Payment2)
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Payment2 value
    ''' </summary>

    <VSEditor("tblPaymentVehicle", "Payment2")>
    Public Property Payment2 As Decimal
        Get
            ' Gives the designer a sample of 1.0 instead of reading ItemModel.
            If IsDesignMode = True Then
                Return 1.0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Payment2
            Else
                ' With no ItemModel the Decimal result is 0.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)

            ' Get the data
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue so the pre-change amount
                ' reaches PropertyModified.
                Dim oldvar As Decimal = ItemModel.Payment2
                ' Change notifications for Payment2 and its formatted text are raised only when
                ' ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.Payment2, value, "Payment2") = True Then
                    RaisePropertyChanged("Payment2")
                    RaisePropertyChanged("Payment2_Formatted")
                End If

                ' Flag it to save if required
                ItemModel.MarkAsModified()
                ' The parent collection's flag is set only while Attached is True; the model and
                ' view-model flags are set in either case.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                ' Runs even when the value was unchanged, so every assignment through this setter
                ' marks the item modified.
                Modified = True

                ' Raise the property modified event
                PropertyModified("Payment2", oldvar, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the Payment2 label
    ''' </summary>

    Public ReadOnly Property Payment2_Label As String
        Get
            Dim uvl As String = ""
            ' Falls back to the language key Payment2 with "Payment 2" as default text when no
            ' user label is found.
            If UserGetLabelDsc("Payment2", uvl) = False Then
                uvl = XperiosLanguage.GetLanguageString("Payment2", "Payment 2")
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the Payment2
    ''' </summary>

    Public ReadOnly Property Payment2_Visible As Boolean
        Get
            ' Hide and Show are final; Notspecified applies the zero-means-hidden rule in form
            ' view.
            Select Case UserCodeCheckVisibility("Payment2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' Example: in form view Payment2 = 0 hides the field and 89.99 shows it;
                        ' in other view modes it is always shown.
                        If Payment2 = 0.0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Only values outside the three handled cases arrive here, and they hide the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the tool tip to use
    ''' </summary>
    Public ReadOnly Property Payment2_ToolTip As String
        Get
            ' The override is used as is unless it is empty or Nothing, in which case the
            ' Payment2_ToolTip language entry applies.
            Dim uvl As String = UserDefinedToolTip("Payment2")
            If uvl = "" Then
                Return XperiosLanguage.GetLanguageString("Payment2_ToolTip", "Enter Payment 2")
            Else
                Return uvl
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formated (string) Payment3
    ''' </summary>


    Public ReadOnly Property Payment3_Formatted As String
        Get
            Dim uvl As String = ""
            ' When UserGetFormattedValue reports False, Payment3 is rendered as currency in the
            ' current culture; for example, 42 becomes "$42.00" under en-US.
            If UserGetFormattedValue("Payment3", uvl) = False Then
                ' Build the text value for you 
                uvl = String.Format("{0:c}", Payment3)
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Payment3 value
    ''' </summary>

    <VSEditor("tblPaymentVehicle", "Payment3")>
    Public Property Payment3 As Decimal
        Get
            ' Design mode takes precedence over ItemModel and yields the fixed sample 1.0.
            If IsDesignMode = True Then
                Return 1.0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Payment3
            Else
                ' No ItemModel: the Decimal default 0 is returned.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)

            ' Get the data
            If ItemModel IsNot Nothing Then
                ' The setter does nothing at all without an ItemModel. Otherwise the old amount is
                ' kept here for PropertyModified.
                Dim oldvar As Decimal = ItemModel.Payment3
                ' A True result from ChangePropertyValue is the only trigger for the value and
                ' formatted-text notifications.
                If ChangePropertyValue(ItemModel.Payment3, value, "Payment3") = True Then
                    RaisePropertyChanged("Payment3")
                    RaisePropertyChanged("Payment3_Formatted")
                End If

                ' Flag it to save if required
                ItemModel.MarkAsModified()
                ' Attached gates the write to ParentCollection, so a detached item never touches a
                ' collection.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                ' Set unconditionally inside the ItemModel check, so an unchanged value still
                ' marks the item modified.
                Modified = True

                ' Raise the property modified event
                PropertyModified("Payment3", oldvar, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the Payment3 label
    ''' </summary>

    Public ReadOnly Property Payment3_Label As String
        Get
            Dim uvl As String = ""
            ' A user-defined description, when available, replaces the language string keyed
            ' Payment3 ("Payment 3" by default).
            If UserGetLabelDsc("Payment3", uvl) = False Then
                uvl = XperiosLanguage.GetLanguageString("Payment3", "Payment 3")
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the Payment3
    ''' </summary>

    Public ReadOnly Property Payment3_Visible As Boolean
        Get
            ' Hide and Show from user code settle the result; Notspecified falls through to the
            ' form-view rule.
            Select Case UserCodeCheckVisibility("Payment3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' Example: in form view Payment3 = 0 hides the field and 300 shows it.
                        If Payment3 = 0.0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Values outside the handled cases hide the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the tool tip to use
    ''' </summary>
    Public ReadOnly Property Payment3_ToolTip As String
        Get
            ' An empty or Nothing override leads to the language entry Payment3_ToolTip.
            Dim uvl As String = UserDefinedToolTip("Payment3")
            If uvl = "" Then
                Return XperiosLanguage.GetLanguageString("Payment3_ToolTip", "Enter Payment 3")
            Else
                Return uvl
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formated (string) Payment4
    ''' </summary>


    Public ReadOnly Property Payment4_Formatted As String
        Get
            Dim uvl As String = ""
            ' A user formatter takes precedence; otherwise Payment4 is formatted with the current
            ' culture's currency pattern, so 2500.75 becomes "$2,500.75" under en-US.
            If UserGetFormattedValue("Payment4", uvl) = False Then
                ' Build the text value for you 
                uvl = String.Format("{0:c}", Payment4)
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Payment4 value
    ''' </summary>

    <VSEditor("tblPaymentVehicle", "Payment4")>
    Public Property Payment4 As Decimal
        Get
            ' Design mode returns 1.0, a non-zero sample that keeps Payment4_Visible true in the
            ' designer.
            If IsDesignMode = True Then
                Return 1.0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Payment4
            Else
                ' Yields 0 when no ItemModel is loaded.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)

            ' Get the data
            If ItemModel IsNot Nothing Then
                ' The pre-change amount is saved for PropertyModified before ChangePropertyValue
                ' runs.
                Dim oldvar As Decimal = ItemModel.Payment4
                ' Notifications for Payment4 and Payment4_Formatted fire only on a True result.
                If ChangePropertyValue(ItemModel.Payment4, value, "Payment4") = True Then
                    RaisePropertyChanged("Payment4")
                    RaisePropertyChanged("Payment4_Formatted")
                End If

                ' Flag it to save if required
                ItemModel.MarkAsModified()
                ' Only an attached item flags its parent collection as modified.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                ' Set even when the value did not change, so any assignment marks the item
                ' modified.
                Modified = True

                ' Raise the property modified event
                PropertyModified("Payment4", oldvar, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the Payment4 label
    ''' </summary>

    Public ReadOnly Property Payment4_Label As String
        Get
            Dim uvl As String = ""
            ' Uses the language key Payment4 with "Payment 4" as default when no user label
            ' exists.
            If UserGetLabelDsc("Payment4", uvl) = False Then
                uvl = XperiosLanguage.GetLanguageString("Payment4", "Payment 4")
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the Payment4
    ''' </summary>

    Public ReadOnly Property Payment4_Visible As Boolean
        Get
            ' User code takes precedence; only Notspecified uses the value-based check.
            Select Case UserCodeCheckVisibility("Payment4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' Example: in form view Payment4 = 0 hides the field and 10 shows it;
                        ' other view modes always show it.
                        If Payment4 = 0.0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Unmatched enum values end here and hide the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the tool tip to use
    ''' </summary>
    Public ReadOnly Property Payment4_ToolTip As String
        Get
            ' Nothing and "" both select the Payment4_ToolTip language entry.
            Dim uvl As String = UserDefinedToolTip("Payment4")
            If uvl = "" Then
                Return XperiosLanguage.GetLanguageString("Payment4_ToolTip", "Enter Payment 4")
            Else
                Return uvl
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formated (string) Payment5
    ''' </summary>


    Public ReadOnly Property Payment5_Formatted As String
        Get
            Dim uvl As String = ""
            ' Without a user formatter, Payment5 is rendered in the current culture's currency
            ' format; 0.5 becomes "$0.50" under en-US.
            If UserGetFormattedValue("Payment5", uvl) = False Then
                ' Build the text value for you 
                uvl = String.Format("{0:c}", Payment5)
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Payment5 value
    ''' </summary>

    <VSEditor("tblPaymentVehicle", "Payment5")>
    Public Property Payment5 As Decimal
        Get
            ' Design mode returns the sample 1.0 without consulting ItemModel.
            If IsDesignMode = True Then
                Return 1.0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Payment5
            Else
                ' The Decimal default 0 is returned when ItemModel is missing.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)

            ' Get the data
            If ItemModel IsNot Nothing Then
                ' Runs only with an ItemModel. The old value is captured first so PropertyModified
                ' can report it.
                Dim oldvar As Decimal = ItemModel.Payment5
                ' The value and formatted-text notifications are raised only when
                ' ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.Payment5, value, "Payment5") = True Then
                    RaisePropertyChanged("Payment5")
                    RaisePropertyChanged("Payment5_Formatted")
                End If

                ' Flag it to save if required
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                ' Applies on every assignment, whether or not the amount actually changed.
                Modified = True

                ' Raise the property modified event
                PropertyModified("Payment5", oldvar, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the Payment5 label
    ''' </summary>

    Public ReadOnly Property Payment5_Label As String
        Get
            Dim uvl As String = ""
            ' Falls back to the Payment5 language key, defaulting to "Payment 5".
            If UserGetLabelDsc("Payment5", uvl) = False Then
                uvl = XperiosLanguage.GetLanguageString("Payment5", "Payment 5")
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the Payment5
    ''' </summary>

    Public ReadOnly Property Payment5_Visible As Boolean
        Get
            ' Hide and Show are final; Notspecified applies the form-view zero rule.
            Select Case UserCodeCheckVisibility("Payment5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' Example: in form view Payment5 = 0 hides the field and 75.25 shows it.
                        If Payment5 = 0.0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Any value not matched above hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the tool tip to use
    ''' </summary>
    Public ReadOnly Property Payment5_ToolTip As String
        Get
            ' An empty or Nothing override leads to the Payment6-style default: the language entry
            ' Payment5_ToolTip.
            Dim uvl As String = UserDefinedToolTip("Payment5")
            If uvl = "" Then
                Return XperiosLanguage.GetLanguageString("Payment5_ToolTip", "Enter Payment 5")
            Else
                Return uvl
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formated (string) Payment6
    ''' </summary>


    Public ReadOnly Property Payment6_Formatted As String
        Get
            Dim uvl As String = ""
            ' A user formatter wins when it reports success; otherwise the current culture's
            ' currency pattern is used, so 99.999 rounds to "$100.00" under en-US.
            If UserGetFormattedValue("Payment6", uvl) = False Then
                ' Build the text value for you 
                uvl = String.Format("{0:c}", Payment6)
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Payment6 value
    ''' </summary>

    <VSEditor("tblPaymentVehicle", "Payment6")>
    Public Property Payment6 As Decimal
        Get
            ' The designer gets the sample 1.0 instead of model data.
            If IsDesignMode = True Then
                Return 1.0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Payment6
            Else
                ' With no ItemModel the property reads as 0.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)

            ' Get the data
            If ItemModel IsNot Nothing Then
                ' Kept so PropertyModified receives the amount held before this assignment.
                Dim oldvar As Decimal = ItemModel.Payment6
                ' Payment6 and Payment6_Formatted are notified only when ChangePropertyValue
                ' returns True.
                If ChangePropertyValue(ItemModel.Payment6, value, "Payment6") = True Then
                    RaisePropertyChanged("Payment6")
                    RaisePropertyChanged("Payment6_Formatted")
                End If

                ' Flag it to save if required
                ItemModel.MarkAsModified()
                ' A detached item skips the ParentCollection update.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                ' Set regardless of whether the value changed.
                Modified = True

                ' Raise the property modified event
                PropertyModified("Payment6", oldvar, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the Payment6 label
    ''' </summary>

    Public ReadOnly Property Payment6_Label As String
        Get
            Dim uvl As String = ""
            ' Uses the language string keyed Payment6, default "Payment 6", when no user label
            ' applies.
            If UserGetLabelDsc("Payment6", uvl) = False Then
                uvl = XperiosLanguage.GetLanguageString("Payment6", "Payment 6")
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the Payment6
    ''' </summary>

    Public ReadOnly Property Payment6_Visible As Boolean
        Get
            ' User code decides first; Notspecified defers to the rule on the amount.
            Select Case UserCodeCheckVisibility("Payment6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' Example: in form view Payment6 = 0 hides the field and 1 shows it.
                        If Payment6 = 0.0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Reached only for unmatched enum values, which hide the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the tool tip to use
    ''' </summary>
    Public ReadOnly Property Payment6_ToolTip As String
        Get
            ' Nothing or "" selects the Payment6_ToolTip language entry.
            Dim uvl As String = UserDefinedToolTip("Payment6")
            If uvl = "" Then
                Return XperiosLanguage.GetLanguageString("Payment6_ToolTip", "Enter Payment 6")
            Else
                Return uvl
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formated (string) Payment7
    ''' </summary>


    Public ReadOnly Property Payment7_Formatted As String
        Get
            Dim uvl As String = ""
            ' A user formatter takes precedence; otherwise Payment7 is formatted as currency, e.g.
            ' 1000000 becomes "$1,000,000.00" under en-US.
            If UserGetFormattedValue("Payment7", uvl) = False Then
                ' Build the text value for you 
                uvl = String.Format("{0:c}", Payment7)
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Payment7 value
    ''' </summary>

    <VSEditor("tblPaymentVehicle", "Payment7")>
    Public Property Payment7 As Decimal
        Get
            ' Design mode returns 1.0 before ItemModel is examined.
            If IsDesignMode = True Then
                Return 1.0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Payment7
            Else
                ' Returns 0 when no ItemModel exists.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)

            ' Get the data
            If ItemModel IsNot Nothing Then
                ' Saves the previous amount before ChangePropertyValue so PropertyModified can
                ' report it.
                Dim oldvar As Decimal = ItemModel.Payment7
                ' Notifications are raised only when ChangePropertyValue reports a change.
                If ChangePropertyValue(ItemModel.Payment7, value, "Payment7") = True Then
                    RaisePropertyChanged("Payment7")
                    RaisePropertyChanged("Payment7_Formatted")
                End If

                ' Flag it to save if required
                ItemModel.MarkAsModified()
                ' The collection flag is written only for an attached item.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                ' Marks the view model as modified on every assignment that reaches this point.
                Modified = True

                ' Raise the property modified event
                PropertyModified("Payment7", oldvar, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the Payment7 label
    ''' </summary>

    Public ReadOnly Property Payment7_Label As String
        Get
            Dim uvl As String = ""
            ' Without a user label, the Payment7 language string is used, defaulting to "Payment
            ' 7".
            If UserGetLabelDsc("Payment7", uvl) = False Then
                uvl = XperiosLanguage.GetLanguageString("Payment7", "Payment 7")
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the Payment7
    ''' </summary>

    Public ReadOnly Property Payment7_Visible As Boolean
        Get
            ' Hide and Show are final; Notspecified applies the form-view zero check.
            Select Case UserCodeCheckVisibility("Payment7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' Example: in form view Payment7 = 0 hides the field and 60 shows it.
                        If Payment7 = 0.0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Values outside the handled cases hide the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the tool tip to use
    ''' </summary>
    Public ReadOnly Property Payment7_ToolTip As String
        Get
            ' Nothing or "" leads to the Payment7_ToolTip language entry.
            Dim uvl As String = UserDefinedToolTip("Payment7")
            If uvl = "" Then
                Return XperiosLanguage.GetLanguageString("Payment7_ToolTip", "Enter Payment 7")
            Else
                Return uvl
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formated (string) Payment8
    ''' </summary>


    Public ReadOnly Property Payment8_Formatted As String
        Get
            Dim uvl As String = ""
            ' Falls back to currency formatting in the current culture when no user formatter
            ' answers; 12.3 becomes "$12.30" under en-US.
            If UserGetFormattedValue("Payment8", uvl) = False Then
                ' Build the text value for you 
                uvl = String.Format("{0:c}", Payment8)
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Payment8 value
    ''' </summary>

    <VSEditor("tblPaymentVehicle", "Payment8")>
    Public Property Payment8 As Decimal
        Get
            ' Design mode returns the fixed sample 1.0.
            If IsDesignMode = True Then
                Return 1.0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Payment8
            Else
                ' The Decimal default 0 is returned without an ItemModel.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)

            ' Get the data
            If ItemModel IsNot Nothing Then
                ' Captured before the change so PropertyModified gets the pre-change amount.
                Dim oldvar As Decimal = ItemModel.Payment8
                ' Payment8 and its formatted text are notified only on a True result.
                If ChangePropertyValue(ItemModel.Payment8, value, "Payment8") = True Then
                    RaisePropertyChanged("Payment8")
                    RaisePropertyChanged("Payment8_Formatted")
                End If

                ' Flag it to save if required
                ItemModel.MarkAsModified()
                ' Only an attached item updates ParentCollection.Modified.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                ' Set even when the value is unchanged.
                Modified = True

                ' Raise the property modified event
                PropertyModified("Payment8", oldvar, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the Payment8 label
    ''' </summary>

    Public ReadOnly Property Payment8_Label As String
        Get
            Dim uvl As String = ""
            ' The Payment8 language string, default "Payment 8", is used when no user label
            ' exists.
            If UserGetLabelDsc("Payment8", uvl) = False Then
                uvl = XperiosLanguage.GetLanguageString("Payment8", "Payment 8")
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the Payment8
    ''' </summary>

    Public ReadOnly Property Payment8_Visible As Boolean
        Get
            ' User code settles Hide and Show; Notspecified uses the amount.
            Select Case UserCodeCheckVisibility("Payment8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' Example: in form view Payment8 = 0 hides the field and 450 shows it.
                        If Payment8 = 0.0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Unmatched enum values hide the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the tool tip to use
    ''' </summary>
    Public ReadOnly Property Payment8_ToolTip As String
        Get
            ' Nothing or "" leads to the Payment8_ToolTip language entry.
            Dim uvl As String = UserDefinedToolTip("Payment8")
            If uvl = "" Then
                Return XperiosLanguage.GetLanguageString("Payment8_ToolTip", "Enter Payment 8")
            Else
                Return uvl
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formated (string) Payment9
    ''' </summary>


    Public ReadOnly Property Payment9_Formatted As String
        Get
            Dim uvl As String = ""
            ' Without a user formatter, Payment9 uses the current culture's currency format; 7
            ' becomes "$7.00" under en-US.
            If UserGetFormattedValue("Payment9", uvl) = False Then
                ' Build the text value for you 
                uvl = String.Format("{0:c}", Payment9)
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Payment9 value
    ''' </summary>

    <VSEditor("tblPaymentVehicle", "Payment9")>
    Public Property Payment9 As Decimal
        Get
            ' Design mode yields the sample 1.0.
            If IsDesignMode = True Then
                Return 1.0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Payment9
            Else
                ' Reads as 0 when ItemModel is missing.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)

            ' Get the data
            If ItemModel IsNot Nothing Then
                ' The setter is a no-op without an ItemModel. Otherwise the old value is kept for
                ' PropertyModified.
                Dim oldvar As Decimal = ItemModel.Payment9
                ' Value and formatted-text notifications fire only when ChangePropertyValue
                ' returns True.
                If ChangePropertyValue(ItemModel.Payment9, value, "Payment9") = True Then
                    RaisePropertyChanged("Payment9")
                    RaisePropertyChanged("Payment9_Formatted")
                End If

                ' Flag it to save if required
                ItemModel.MarkAsModified()
                ' ParentCollection is flagged only while Attached is True.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                ' Applies on every assignment through this setter.
                Modified = True

                ' Raise the property modified event
                PropertyModified("Payment9", oldvar, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the Payment9 label
    ''' </summary>

    Public ReadOnly Property Payment9_Label As String
        Get
            Dim uvl As String = ""
            ' Falls back to the Payment9 language string, default "Payment 9".
            If UserGetLabelDsc("Payment9", uvl) = False Then
                uvl = XperiosLanguage.GetLanguageString("Payment9", "Payment 9")
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the Payment9
    ''' </summary>

    Public ReadOnly Property Payment9_Visible As Boolean
        Get
            ' Hide and Show are final; Notspecified applies the form-view zero rule.
            Select Case UserCodeCheckVisibility("Payment9")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' Example: in form view Payment9 = 0 hides the field and 33.33 shows it.
                        If Payment9 = 0.0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Values not matched above hide the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the tool tip to use
    ''' </summary>
    Public ReadOnly Property Payment9_ToolTip As String
        Get
            ' Nothing or "" selects the Payment9_ToolTip language entry.
            Dim uvl As String = UserDefinedToolTip("Payment9")
            If uvl = "" Then
                Return XperiosLanguage.GetLanguageString("Payment9_ToolTip", "Enter Payment 9")
            Else
                Return uvl
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the formated (string) PaymentDate10
    ''' </summary>


    Public ReadOnly Property PaymentDate10_Formatted As String
        Get
            Dim uvl As String = ""
            ' A user formatter, if it reports success, supplies the text; otherwise the date is
            ' formatted only when one is present.
            If UserGetFormattedValue("PaymentDate10", uvl) = False Then
                ' A missing date leaves uvl as "", so an unset PaymentDate10 displays as empty
                ' text rather than a default date.
                If PaymentDate10.HasValue = True Then
                    ' Formats with the UI culture, not the formatting culture used by the currency
                    ' fields: a two-digit day, the culture's abbreviated month name and a
                    ' two-digit year, separated by hyphens.
                    uvl = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate10)
                End If
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the PaymentDate10 value
    ''' </summary>

    <VSEditor("tblPaymentVehicle", "PaymentDate10")>
    Public Property PaymentDate10 As Date?
        Get
            ' Design mode returns a fixed sample date parsed by CDate, so the designer always
            ' shows a value and the field counts as checked.
            If IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches return the model's value, so an empty model date surfaces as
                ' Nothing.
                If ItemModel.PaymentDate10.HasValue = True Then
                    Return ItemModel.PaymentDate10
                Else
                    Return Nothing
                End If
            Else
                ' With no ItemModel the property reads as Nothing, which makes
                ' PaymentDate10_IsChecked false.
                Return Nothing
            End If
        End Get
        Set(value As Date?)

            ' Get the data
            If ItemModel IsNot Nothing Then
                ' The setter runs only while ItemModel exists. The old nullable date is captured
                ' before ChangePropertyValue so PropertyModified reports the pre-change value,
                ' which may be Nothing.
                Dim oldvar As Date? = ItemModel.PaymentDate10
                ' On a real change, PaymentDate10_Visible is notified along with the value and its
                ' text, because visibility in form view depends on whether a date is present.
                If ChangePropertyValue(ItemModel.PaymentDate10, value, "PaymentDate10") = True Then
                    RaisePropertyChanged("PaymentDate10")
                    RaisePropertyChanged("PaymentDate10_Formatted")
                    RaisePropertyChanged("PaymentDate10_Visible")
                End If

                ' Flag it to save if required
                ItemModel.MarkAsModified()
                ' As with the amounts, the modification flags are set even when the date did not
                ' change; ParentCollection is touched only while attached.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                ' Raise the property modified event
                PropertyModified("PaymentDate10", oldvar, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the PaymentDate10 label
    ''' </summary>

    Public ReadOnly Property PaymentDate10_Label As String
        Get
            Dim uvl As String = ""
            ' Without a user label, the PaymentDate10 language string is used, defaulting to
            ' "Payment Date 1 0".
            If UserGetLabelDsc("PaymentDate10", uvl) = False Then
                uvl = XperiosLanguage.GetLanguageString("PaymentDate10", "Payment Date 1 0")
            End If
            Return uvl
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets if the PaymentDate10 is checked
    ''' </summary>
    Public Property PaymentDate10_IsChecked As Boolean
        Get
            ' Checked means a date is present; it reflects whatever the PaymentDate10 getter
            ' returns, including the design-mode sample.
            Return PaymentDate10.HasValue
        End Get
        Set(value As Boolean)
            ' Records the checked state before the change so PropertyModified can report it.
            Dim oldvar As Boolean = PaymentDate10.HasValue
            ' Checking always writes today's date with the time part removed, replacing any date
            ' already set; unchecking clears the date to Nothing.
            If value = True Then
                ' Goes through the PaymentDate10 setter, so the model update, modification flags
                ' and PaymentDate10 notifications all happen before the notifications below.
                PaymentDate10 = DateTime.Now.Date
            Else
                PaymentDate10 = Nothing
            End If
            ' These notifications and PropertyModified are raised even when no ItemModel exists,
            ' in which case the assignment above had no effect.
            RaisePropertyChanged("PaymentDate10_IsChecked")
            RaisePropertyChanged("PaymentDate10_Visible")
            ' Reported under the name PaymentDate10_IsChecked with the previous checked state,
            ' separately from the PaymentDate10 report raised by the inner setter.
            PropertyModified("PaymentDate10_IsChecked", oldvar, True)
        End Set
    End Property


    ''' <summary>
    ''' Gets the visibility of the PaymentDate10
    ''' </summary>

    Public ReadOnly Property PaymentDate10_Visible As Boolean
        Get
            ' User code decides first; Hide and Show are final.
            Select Case UserCodeCheckVisibility("PaymentDate10")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        ' In form view an unset date hides the field; in other view modes it is
                        ' shown whether or not a date is set.
                        If PaymentDate10.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Reached only for enum values that match none of the three cases, which hide the
            ' field.
            Return False
        End Get
    End Property

End Class
