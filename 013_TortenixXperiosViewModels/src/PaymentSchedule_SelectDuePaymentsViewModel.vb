' Presents one row of a due-payments selection list to data binding, wrapping a
' PaymentSchedule_SelectDuePaymentsModel kept in the base class's ItemModelBase. Every model field
' is exposed as a value property with companion _Label, _ToolTip and _Visible properties; the
' amount and the two dates also get a _Formatted text, and the nullable non-string fields get an
' _IsChecked flag. Value setters write through to the model, raise notifications for the value and
' its dependents, then flag the model, the parent collection (when attached) and this view model
' as modified and pass the old value to PropertyModified. Labels, tooltips, formatted text and
' visibility each ask a user-code hook on the base class first and fall back to built-in defaults.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading.Thread

''' <summary>
''' A list-item view model whose data lives in ItemModel, and whose parent is a
''' PaymentSchedule_SelectDuePaymentsViewModelCollection. Nothing here holds field values itself.
''' Every getter reads the model and every setter writes it, so replacing ItemModel changes what all
''' properties report. No change notification for the whole row is raised when that happens.
''' </summary>
Public Class PaymentSchedule_SelectDuePaymentsViewModel
    Inherits ListItemBaseViewModel
    ''' <summary>
    ''' Builds the row. ParentCollection links it to the owning collection, and Attach decides
    ''' whether the row is also registered in that collection's VmList and whether later edits mark
    ''' the collection as modified.
    ''' </summary>
    Public Sub New(ParentCollection As PaymentSchedule_SelectDuePaymentsViewModelCollection, Attach As Boolean)
        ' Under the designer the parent link and Attached flag are left unset, so ParentCollection
        ' stays Nothing and RootViewModel returns Nothing through its null-conditional access.
        If Bootstrapper.IsDesignMode = False Then
            ParentListCollection = ParentCollection
            Attached = Attach
            ' Registration happens here and nowhere else in this class. A row built with Attach
            ' False is linked to its parent for lookups but does not appear in VmList, and its
            ' setters never touch the parent's Modified flag.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' ItemTypeDsc is assigned before InitialiseViewModel runs, so the value is already in
        ' place during initialisation. It is set in both design and run mode.
        ItemTypeDsc = "PaymentSchedule_SelectDuePaymentss"
        ' Initialisation is the last constructor step, after the parent link and list
        ' registration, so it runs with ParentCollection and Attached already set in run mode.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Hands back the parent collection's root. The ?. operator makes this return Nothing instead
    ''' of throwing when the row has no parent, as in design mode.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            Return ParentCollection?.RootViewModel
        End Get
    End Property


    ''' <summary>
    ''' Typed view of the base ParentListCollection. CType returns Nothing when no parent is set,
    ''' and throws an InvalidCastException if the base field holds a collection of another type.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As PaymentSchedule_SelectDuePaymentsViewModelCollection
        Get
            Return CType(Me.ParentListCollection, PaymentSchedule_SelectDuePaymentsViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Typed wrapper over ItemModelBase; the getter casts with CType and the setter stores the
    ''' model in the base field. Every value property below reads and writes through this, and each
    ''' one quietly does nothing or returns Nothing while it is unset.
    ''' </summary>
    Public Property ItemModel() As PaymentSchedule_SelectDuePaymentsModel
        Get
            Return CType(ItemModelBase, PaymentSchedule_SelectDuePaymentsModel)
        End Get
        Set(value As PaymentSchedule_SelectDuePaymentsModel)
            ItemModelBase = value
        End Set
    End Property

#Region " Properties "


    ''' <summary>
    ''' Text form of Amount for display. A formatted value supplied by user code wins; otherwise the
    ''' amount is rendered as currency.
    ''' </summary>
    Public ReadOnly Property Amount_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' UserGetFormattedValue fills FormattedValue through its second argument and returns
            ' True when it has supplied the text, in which case the built-in currency format is
            ' skipped.
            If Me.UserGetFormattedValue("Amount", FormattedValue) = False Then
                ' The "c" format uses the current thread culture because no provider is passed.
                ' For example 1234.5 becomes "£1,234.50" under an en-GB culture. A Nothing Amount
                ' formats as an empty string.
                FormattedValue = String.Format("{0:c}", Amount)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable decimal bound to the editor. The VSEditor attribute carries the editor key and
    ''' field name, and the getter and setter both go straight to ItemModel.Amount.
    ''' </summary>
    <VSEditor("#Temp1", "Amount")>
    Public Property Amount As Decimal?
        Get
            ' In the designer a fixed sample value is shown so bound controls have something to
            ' render, and the model is never touched.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' The model's nullable value is passed through unchanged. A model with no amount
                ' yields Nothing, not zero.
                If ItemModel.Amount.HasValue Then Return ItemModel.Amount.Value Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal?)
            ' Without a model, assignments are discarded silently: no notification, no modified
            ' flag and no PropertyModified call.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs so that
                ' PropertyModified below receives the value as it was before the assignment.
                Dim CurrentValue As Decimal? = ItemModel.Amount
                ' ChangePropertyValue receives the model field, the new value and the property
                ' name. Only when it returns True are the notifications raised. Amount_Formatted
                ' and Amount_Visible are raised with Amount because both are computed from it.
                If Me.ChangePropertyValue(Of Decimal?)(ItemModel.Amount, value, "Amount") Then
                    RaisePropertyChanged("Amount")
                    RaisePropertyChanged("Amount_Formatted")
                    RaisePropertyChanged("Amount_Visible")
                End If
                ' The model, the parent collection and this view model are flagged as modified
                ' even when ChangePropertyValue returned False, so assigning the same value again
                ' still marks the row as edited.
                Me.ItemModel.MarkAsModified()
                ' The parent collection is flagged only for attached rows. Detached rows built
                ' with Attach False keep their edits local to themselves and their model.
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' PropertyModified receives the property name and the value captured before the
                ' change. The current value can be read back through the property.
                Me.PropertyModified(Of Decimal?)("Amount", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the Amount field. A label from user code takes priority over the language
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property Amount_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc returns False when user code supplies no label. The language lookup
            ' is then called with the resource key "Amount" and the English text "Amount".
            If Me.UserGetLabelDsc("Amount", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("Amount", "Amount")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Reports whether an amount is present. It is True whenever Amount has a value, including
    ''' zero.
    ''' </summary>
    Public Property Amount_IsChecked As Boolean
        Get
            Return Amount.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentChecked As Boolean = Amount.HasValue
            RaisePropertyChanged("Amount_IsChecked")
            RaisePropertyChanged("Amount_Visible")
            Me.PropertyModified(Of Boolean)("Amount_IsChecked", CurrentChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Decides whether the Amount field is shown. User code can force it hidden or shown; otherwise
    ''' the rule depends on ViewMode and the current value.
    ''' </summary>
    Public ReadOnly Property Amount_Visible As Boolean
        Get
            ' UserCodeCheckVisibility gives user code the first say for the field named "Amount".
            ' Hide and Show are final; only Notspecified reaches the built-in rule.
            Select Case UserCodeCheckVisibility("Amount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' In View mode empty fields are hidden. In every other mode the field stays
                    ' visible so it can be filled in.
                    If ViewMode = ViewModeEnum.View Then
                        ' A zero amount hides the field in View mode. When Amount is Nothing, the
                        ' comparison with 0 yields Nothing, which If treats as False. So an absent
                        ' amount takes the Else branch and stays visible, unlike an explicit 0.
                        If Amount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            ' Reached only when UserCodeCheckVisibility returns a value outside the three cases
            ' above, which hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Hover text for Amount. A tooltip defined by user code is used as is; otherwise the language
    ''' lookup supplies one.
    ''' </summary>
    Public ReadOnly Property Amount_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Amount")
            ' VB's = treats Nothing as equal to "", so the fallback runs both when no user tooltip
            ' exists and when an empty one is returned. The lookup uses key "Amount_ToolTip" with
            ' the text "Enter Amount".
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Amount_ToolTip", "Enter Amount")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Nullable integer bound to the editor; it reads and writes ItemModel.Attempts.
    ''' </summary>
    <VSEditor("#Temp1", "Attempts")>
    Public Property Attempts As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer sees the sample value 1 and never touches the model.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' An absent count on the model is returned as Nothing, not zero.
                If ItemModel.Attempts.HasValue Then Return ItemModel.Attempts.Value Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            ' Assignments made before a model is set are dropped without any notification or
            ' modified flag. Nothing is accepted here and clears the model value.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Integer? = ItemModel.Attempts
                ' Only Attempts and Attempts_Visible are refreshed, because Attempts has no
                ' formatted companion. The visibility rule below reads the value.
                If Me.ChangePropertyValue(Of Integer?)(ItemModel.Attempts, value, "Attempts") Then
                    RaisePropertyChanged("Attempts")
                    RaisePropertyChanged("Attempts_Visible")
                End If
                ' The same modified cascade as the other setters runs even when the value did not
                ' change: model, attached parent, then this row.
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The pre-assignment count goes to PropertyModified so handlers can compare old
                ' and new.
                Me.PropertyModified(Of Integer?)("Attempts", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for Attempts, from user code or else from the language lookup with the key
    ''' "Attempts".
    ''' </summary>
    Public ReadOnly Property Attempts_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Attempts", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("Attempts", "Attempts")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' True when a count is present, including 0. Nothing gives False.
    ''' </summary>
    Public Property Attempts_IsChecked As Boolean
        Get
            Return Attempts.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentChecked As Boolean = Attempts.HasValue
            RaisePropertyChanged("Attempts_IsChecked")
            RaisePropertyChanged("Attempts_Visible")
            Me.PropertyModified(Of Boolean)("Attempts_IsChecked", CurrentChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility of the Attempts field. It follows the same three-way decision as Amount: user
    ''' code forces Hide or Show, otherwise ViewMode and the value decide.
    ''' </summary>
    Public ReadOnly Property Attempts_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Attempts")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode, 0 attempts hides the field and 3 shows it. Nothing
                        ' compares as Nothing, which If treats as False, so a missing count stays
                        ' visible.
                        If Attempts = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            ' Any result from user code other than the three handled cases hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for Attempts. An empty or missing user tooltip falls back to the language lookup
    ''' with key "Attempts_ToolTip".
    ''' </summary>
    Public ReadOnly Property Attempts_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Attempts")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Attempts_ToolTip", "Enter Attempts")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Card transaction reference text. MaxLength 100 is declared only on the editor attribute; the
    ''' setter itself applies no length check.
    ''' </summary>
    <VSEditor("#Temp1", "CardTransRef", MaxLength:=100)>
    Public Property CardTransRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer shows a placeholder string built from the field name.
                Return "(CardTransRef Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' The model's string is returned as is, so an unset reference comes back as
                ' Nothing.
                Return ItemModel.CardTransRef
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Unlike the nullable setters, string setters ignore Nothing. The field can be emptied
            ' with "" but not set back to Nothing through this property. A missing model also
            ' drops the assignment.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.CardTransRef
                ' A successful change refreshes the value and CardTransRef_Visible, whose
                ' View-mode rule reads the text.
                If Me.ChangePropertyValue(Of String)(ItemModel.CardTransRef, value, "CardTransRef") Then
                    RaisePropertyChanged("CardTransRef")
                    RaisePropertyChanged("CardTransRef_Visible")
                End If
                ' Modified flags are set after the notifications, and even when
                ' ChangePropertyValue reported no change.
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("CardTransRef", CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for CardTransRef: the user-code label if present, else the language lookup with the
    ''' English text "Card Trans Ref".
    ''' </summary>
    Public ReadOnly Property CardTransRef_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("CardTransRef", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Shows or hides CardTransRef. Hide and Show from user code are final; Notspecified applies
    ''' the emptiness rule in View mode.
    ''' </summary>
    Public ReadOnly Property CardTransRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' VB's string = treats Nothing as "", so both an unset and an empty
                        ' reference hide the field in View mode. A reference such as "T123" shows
                        ' it.
                        If CardTransRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            ' An unhandled visibility result hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for CardTransRef, falling back to key "CardTransRef_ToolTip" when user code returns
    ''' "" or Nothing.
    ''' </summary>
    Public ReadOnly Property CardTransRef_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("CardTransRef")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("CardTransRef_ToolTip", "Enter Card Trans Ref")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Culture code text, declared with MaxLength 20 on the editor attribute.
    ''' </summary>
    <VSEditor("#Temp1", "CultureCode", MaxLength:=20)>
    Public Property CultureCode As String
        Get
            ' Design-time placeholder; the model is not consulted.
            If Bootstrapper.IsDesignMode Then
                Return "(CultureCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CultureCode
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored and "" is accepted, so an empty culture code can be stored but
            ' Nothing cannot be written back.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.CultureCode
                ' On change, the value and CultureCode_Visible are both refreshed.
                If Me.ChangePropertyValue(Of String)(ItemModel.CultureCode, value, "CultureCode") Then
                    RaisePropertyChanged("CultureCode")
                    RaisePropertyChanged("CultureCode_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The old culture code is reported together with the name "CultureCode".
                Me.PropertyModified(Of String)("CultureCode", CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for CultureCode, resolved through the user-code label first.
    ''' </summary>
    Public ReadOnly Property CultureCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("CultureCode", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("CultureCode", "Culture Code")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for CultureCode, using the same three-way rule as the other text fields.
    ''' </summary>
    Public ReadOnly Property CultureCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CultureCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' Nothing and "" compare equal in VB, so a culture code that was never set
                        ' is hidden in View mode, just like an empty one.
                        If CultureCode = "" Then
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
    ''' <summary>
    ''' Tooltip for CultureCode; an empty user tooltip falls back to the language lookup.
    ''' </summary>
    Public ReadOnly Property CultureCode_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("CultureCode")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("CultureCode_ToolTip", "Enter Culture Code")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Customer reference text, declared with MaxLength 50 on the editor attribute.
    ''' </summary>
    <VSEditor("#Temp1", "CustomerRef", MaxLength:=50)>
    Public Property CustomerRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a placeholder built from the field name.
                Return "(CustomerRef Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CustomerRef
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored, so bindings that push Nothing leave the stored
            ' reference untouched.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.CustomerRef
                ' The visibility property is refreshed with the value because in View mode it
                ' depends on whether the text is empty.
                If Me.ChangePropertyValue(Of String)(ItemModel.CustomerRef, value, "CustomerRef") Then
                    RaisePropertyChanged("CustomerRef")
                    RaisePropertyChanged("CustomerRef_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The old reference goes to PropertyModified after the modified flags are set.
                Me.PropertyModified(Of String)("CustomerRef", CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for CustomerRef, with "Customer Ref" as the English text passed to the language
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property CustomerRef_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("CustomerRef", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for CustomerRef: user-code override first, then hide when empty in View mode.
    ''' </summary>
    Public ReadOnly Property CustomerRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' An unset or empty customer reference hides the field in View mode; any
                        ' non-empty text keeps it visible.
                        If CustomerRef = "" Then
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
    ''' <summary>
    ''' Tooltip for CustomerRef. Both "" and Nothing from user code trigger the fallback.
    ''' </summary>
    Public ReadOnly Property CustomerRef_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("CustomerRef")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("CustomerRef_ToolTip", "Enter Customer Ref")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display text for DateStamp. User code can supply it; otherwise a present date is formatted
    ''' and an absent one leaves the text empty.
    ''' </summary>
    Public ReadOnly Property DateStamp_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("DateStamp", FormattedValue) = False Then
                ' The pattern gives a two-digit day, the abbreviated month name and a two-digit
                ' year, joined by hyphens. Month names come from the thread's UI culture, not its
                ' formatting culture. With no date the text stays "".
                If DateStamp.HasValue Then FormattedValue = String.Format(CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateStamp)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable date bound to the editor; it reads and writes ItemModel.DateStamp.
    ''' </summary>
    <VSEditor("#Temp1", "DateStamp")>
    Public Property DateStamp As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer gets a fixed sample date from a string literal, converted to Date
                ' by VB's implicit conversion.
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                ' An absent date on the model is returned as Nothing.
                If ItemModel.DateStamp.HasValue Then Return ItemModel.DateStamp.Value Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Nothing is accepted here and clears the stored date. Only a missing model drops the
            ' assignment.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Date? = ItemModel.DateStamp
                ' DateStamp_Formatted and DateStamp_Visible are refreshed with the value because
                ' both are computed from it.
                If Me.ChangePropertyValue(Of Date?)(ItemModel.DateStamp, value, "DateStamp") Then
                    RaisePropertyChanged("DateStamp")
                    RaisePropertyChanged("DateStamp_Formatted")
                    RaisePropertyChanged("DateStamp_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The old date, possibly Nothing, is reported to PropertyModified.
                Me.PropertyModified(Of Date?)("DateStamp", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for DateStamp, with English text "Date Stamp".
    ''' </summary>
    Public ReadOnly Property DateStamp_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DateStamp", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("DateStamp", "Date Stamp")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A checkbox over DateStamp: checked means a date is present. Changing it sets or clears the
    ''' date itself.
    ''' </summary>
    Public Property DateStamp_IsChecked As Boolean
        Get
            Return DateStamp.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentChecked As Boolean = DateStamp.HasValue
            ' Ticking the box stores today's date with the time part dropped, through the
            ' DateStamp setter, so the full notification and modified sequence runs first.
            If value = True Then
                DateStamp = System.DateTime.Now.Date
            Else
                ' Unticking stores Nothing through the same setter, which clears the model's date
                ' and marks the row modified.
                DateStamp = Nothing
            End If

            ' These notifications run after the date has changed, so bound checkboxes read the new
            ' HasValue state.
            RaisePropertyChanged("DateStamp_IsChecked")
            RaisePropertyChanged("DateStamp_Visible")
            ' CurrentChecked was captured before the date changed, so PropertyModified receives
            ' the old checked state.
            Me.PropertyModified(Of Boolean)("DateStamp_IsChecked", CurrentChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for DateStamp. In View mode, a missing date hides the field.
    ''' </summary>
    Public ReadOnly Property DateStamp_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateStamp")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' Dates are tested with HasValue, not compared with a value, so any stored
                        ' date, however early, keeps the field visible.
                        If DateStamp.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            ' An unhandled visibility result from user code hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for DateStamp, falling back to "Enter Date Stamp" through the language lookup.
    ''' </summary>
    Public ReadOnly Property DateStamp_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DateStamp")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DateStamp_ToolTip", "Enter Date Stamp")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid bound to the editor; it reads and writes ItemModel.Debtor.
    ''' </summary>
    <VSEditor("#Temp1", "Debtor")>
    Public Property Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed Guid so bound controls have a value to render.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Debtor.HasValue Then Return ItemModel.Debtor.Value Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is accepted and clears the model's debtor. Only a missing model drops the
            ' assignment.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Guid? = ItemModel.Debtor
                ' On change, the value and Debtor_Visible are refreshed.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                    RaisePropertyChanged("Debtor_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The old Guid, possibly Nothing, is passed with the property name.
                Me.PropertyModified(Of Guid?)("Debtor", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for Debtor from user code or the language lookup with the key "Debtor".
    ''' </summary>
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox state for Debtor. The getter is True exactly when a debtor Guid is stored.
    ''' </summary>
    Public Property Debtor_IsChecked As Boolean
        Get
            Return Debtor.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentChecked As Boolean = Debtor.HasValue
            If value = False Then
                Debtor = Nothing
            Else
                Debtor = Nothing
            End If

            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            Me.PropertyModified(Of Boolean)("Debtor_IsChecked", CurrentChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for Debtor. User code decides first; in View mode a missing Guid hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' Only the presence of a Guid is tested here, not its value.
                        If Debtor.HasValue = False Then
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

    ''' <summary>
    ''' Tooltip for Debtor. An empty or missing user tooltip uses the key "Debtor_ToolTip".
    ''' </summary>
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Debtor")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Debtor email text, declared with MaxLength 100 on the editor attribute; the setter does not
    ''' check the format or the length.
    ''' </summary>
    <VSEditor("#Temp1", "DebtorEmail", MaxLength:=100)>
    Public Property DebtorEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer shows a placeholder built from the field name.
                Return "(DebtorEmail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorEmail
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the email can be blanked with "" but not set to Nothing
            ' through this property.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.DebtorEmail
                ' A change refreshes DebtorEmail and DebtorEmail_Visible.
                If Me.ChangePropertyValue(Of String)(ItemModel.DebtorEmail, value, "DebtorEmail") Then
                    RaisePropertyChanged("DebtorEmail")
                    RaisePropertyChanged("DebtorEmail_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The old email text is reported after the modified flags are set.
                Me.PropertyModified(Of String)("DebtorEmail", CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for DebtorEmail, with the English text "Debtor Email".
    ''' </summary>
    Public ReadOnly Property DebtorEmail_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DebtorEmail", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for DebtorEmail under the shared three-way rule.
    ''' </summary>
    Public ReadOnly Property DebtorEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' Because VB compares Nothing and "" as equal, an email that was never set
                        ' hides the field in View mode.
                        If DebtorEmail = "" Then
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
    ''' <summary>
    ''' Tooltip for DebtorEmail, falling back to key "DebtorEmail_ToolTip".
    ''' </summary>
    Public ReadOnly Property DebtorEmail_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DebtorEmail")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DebtorEmail_ToolTip", "Enter Debtor Email")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Debtor first name, declared with MaxLength 30 on the editor attribute.
    ''' </summary>
    <VSEditor("#Temp1", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder text.
                Return "(DebtorFirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored and "" is accepted. Without a model the assignment is dropped.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.DebtorFirstName
                ' The value and DebtorFirstName_Visible are raised together when the name changes.
                If Me.ChangePropertyValue(Of String)(ItemModel.DebtorFirstName, value, "DebtorFirstName") Then
                    RaisePropertyChanged("DebtorFirstName")
                    RaisePropertyChanged("DebtorFirstName_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The previous first name is handed to PropertyModified.
                Me.PropertyModified(Of String)("DebtorFirstName", CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for DebtorFirstName from user code or the language lookup.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DebtorFirstName", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for DebtorFirstName; a blank name hides it in View mode.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' Nothing and "" both hide the field in View mode; any other text shows
                        ' it.
                        If DebtorFirstName = "" Then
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
    ''' <summary>
    ''' Tooltip for DebtorFirstName with the standard fallback.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DebtorFirstName")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DebtorFirstName_ToolTip", "Enter Debtor First Name")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Debtor last name, declared with MaxLength 30 on the editor attribute.
    ''' </summary>
    <VSEditor("#Temp1", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder text.
                Return "(DebtorLastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorLastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here, as in the other string setters.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.DebtorLastName
                ' On change, the value and DebtorLastName_Visible are refreshed.
                If Me.ChangePropertyValue(Of String)(ItemModel.DebtorLastName, value, "DebtorLastName") Then
                    RaisePropertyChanged("DebtorLastName")
                    RaisePropertyChanged("DebtorLastName_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The previous last name is reported with the name "DebtorLastName".
                Me.PropertyModified(Of String)("DebtorLastName", CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for DebtorLastName, with the English text "Debtor Last Name".
    ''' </summary>
    Public ReadOnly Property DebtorLastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DebtorLastName", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for DebtorLastName; blank hides it in View mode.
    ''' </summary>
    Public ReadOnly Property DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' An unset last name compares equal to "" and so is hidden in View mode.
                        If DebtorLastName = "" Then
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
    ''' <summary>
    ''' Tooltip for DebtorLastName; "" or Nothing from user code falls back to the lookup.
    ''' </summary>
    Public ReadOnly Property DebtorLastName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DebtorLastName")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DebtorLastName_ToolTip", "Enter Debtor Last Name")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Debtor title text, declared with MaxLength 10 on the editor attribute.
    ''' </summary>
    <VSEditor("#Temp1", "DebtorTitle", MaxLength:=10)>
    Public Property DebtorTitle As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder text.
                Return "(DebtorTitle Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorTitle
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing assignments are skipped, so a title cannot be reset to Nothing through
            ' binding.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.DebtorTitle
                ' The value and DebtorTitle_Visible are refreshed on change.
                If Me.ChangePropertyValue(Of String)(ItemModel.DebtorTitle, value, "DebtorTitle") Then
                    RaisePropertyChanged("DebtorTitle")
                    RaisePropertyChanged("DebtorTitle_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The previous title goes to PropertyModified.
                Me.PropertyModified(Of String)("DebtorTitle", CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for DebtorTitle, resolved through user code first.
    ''' </summary>
    Public ReadOnly Property DebtorTitle_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DebtorTitle", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("DebtorTitle", "Debtor Title")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for DebtorTitle; an empty title hides it in View mode.
    ''' </summary>
    Public ReadOnly Property DebtorTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' Nothing is treated as "" by VB's string comparison, so an unset title
                        ' also hides the field.
                        If DebtorTitle = "" Then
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
    ''' <summary>
    ''' Tooltip for DebtorTitle with the standard fallback.
    ''' </summary>
    Public ReadOnly Property DebtorTitle_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DebtorTitle")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DebtorTitle_ToolTip", "Enter Debtor Title")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display text for DueDate, built in the same way as DateStamp_Formatted: a user-code override
    ''' first, else the short day-month-year pattern.
    ''' </summary>
    Public ReadOnly Property DueDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("DueDate", FormattedValue) = False Then
                ' Month names follow CurrentUICulture. A missing due date leaves the text as "",
                ' so the display is blank, not a default date.
                If DueDate.HasValue Then FormattedValue = String.Format(CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DueDate)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable due date bound to the editor; it reads and writes ItemModel.DueDate.
    ''' </summary>
    <VSEditor("#Temp1", "DueDate")>
    Public Property DueDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer sees a sample date converted from a string literal.
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DueDate.HasValue Then Return ItemModel.DueDate.Value Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Nothing is accepted and clears the due date; only a missing model drops the
            ' assignment.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Date? = ItemModel.DueDate
                ' DueDate_Formatted and DueDate_Visible are raised with the value because both
                ' depend on it.
                If Me.ChangePropertyValue(Of Date?)(ItemModel.DueDate, value, "DueDate") Then
                    RaisePropertyChanged("DueDate")
                    RaisePropertyChanged("DueDate_Formatted")
                    RaisePropertyChanged("DueDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The old due date, possibly Nothing, is reported to PropertyModified.
                Me.PropertyModified(Of Date?)("DueDate", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for DueDate, with the English text "Due Date".
    ''' </summary>
    Public ReadOnly Property DueDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DueDate", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("DueDate", "Due Date")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox over DueDate. Ticking fills in today's date and unticking clears it, both through
    ''' the DueDate setter.
    ''' </summary>
    Public Property DueDate_IsChecked As Boolean
        Get
            Return DueDate.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentChecked As Boolean = DueDate.HasValue
            ' Today's date with a zero time part is stored, so the modified cascade and
            ' DueDate_Formatted notification run before the checkbox notifications below.
            If value = True Then
                DueDate = System.DateTime.Now.Date
            Else
                DueDate = Nothing
            End If

            ' Raised after the date changed, so the checkbox reads the new HasValue state.
            RaisePropertyChanged("DueDate_IsChecked")
            RaisePropertyChanged("DueDate_Visible")
            ' The checked state captured before the change is what PropertyModified receives.
            Me.PropertyModified(Of Boolean)("DueDate_IsChecked", CurrentChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for DueDate; in View mode only a missing date hides it.
    ''' </summary>
    Public ReadOnly Property DueDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DueDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' The test is HasValue, so any stored due date shows the field, whatever
                        ' its value.
                        If DueDate.HasValue = False Then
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

    ''' <summary>
    ''' Tooltip for DueDate, falling back to "Enter Due Date".
    ''' </summary>
    Public ReadOnly Property DueDate_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DueDate")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DueDate_ToolTip", "Enter Due Date")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Enquiry telephone number text, declared with MaxLength 20 on the editor attribute; no format
    ''' check is made here.
    ''' </summary>
    <VSEditor("#Temp1", "EnquiryTelNo", MaxLength:=20)>
    Public Property EnquiryTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder text.
                Return "(EnquiryTelNo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EnquiryTelNo
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; "" is stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.EnquiryTelNo
                ' The value and EnquiryTelNo_Visible are refreshed on change.
                If Me.ChangePropertyValue(Of String)(ItemModel.EnquiryTelNo, value, "EnquiryTelNo") Then
                    RaisePropertyChanged("EnquiryTelNo")
                    RaisePropertyChanged("EnquiryTelNo_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The previous number is passed to PropertyModified.
                Me.PropertyModified(Of String)("EnquiryTelNo", CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for EnquiryTelNo, with the English text "Enquiry Tel No".
    ''' </summary>
    Public ReadOnly Property EnquiryTelNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("EnquiryTelNo", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for EnquiryTelNo; blank hides it in View mode.
    ''' </summary>
    Public ReadOnly Property EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' Both an unset and an empty number hide the field in View mode.
                        If EnquiryTelNo = "" Then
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
    ''' <summary>
    ''' Tooltip for EnquiryTelNo with the standard fallback.
    ''' </summary>
    Public ReadOnly Property EnquiryTelNo_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("EnquiryTelNo")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("EnquiryTelNo_ToolTip", "Enter Enquiry Tel No")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid bound to the editor; it reads and writes ItemModel.InvoiceTransID.
    ''' </summary>
    <VSEditor("#Temp1", "InvoiceTransID")>
    Public Property InvoiceTransID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' A fixed design-time Guid; the model is not read.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.InvoiceTransID.HasValue Then Return ItemModel.InvoiceTransID.Value Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is accepted and clears the stored Guid.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Guid? = ItemModel.InvoiceTransID
                ' A change refreshes the value and InvoiceTransID_Visible.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                    RaisePropertyChanged("InvoiceTransID")
                    RaisePropertyChanged("InvoiceTransID_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The previous Guid goes to PropertyModified.
                Me.PropertyModified(Of Guid?)("InvoiceTransID", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for InvoiceTransID from user code or the lookup key "InvoiceTransID".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox state for InvoiceTransID. The getter is True exactly when a Guid is stored.
    ''' </summary>
    Public Property InvoiceTransID_IsChecked As Boolean
        Get
            Return InvoiceTransID.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentChecked As Boolean = InvoiceTransID.HasValue
            If value = False Then
                InvoiceTransID = Nothing
            Else
                InvoiceTransID = Nothing
            End If

            RaisePropertyChanged("InvoiceTransID_IsChecked")
            RaisePropertyChanged("InvoiceTransID_Visible")
            Me.PropertyModified(Of Boolean)("InvoiceTransID_IsChecked", CurrentChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for InvoiceTransID; a missing Guid hides it in View mode.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' Only presence is tested, not the Guid's value.
                        If InvoiceTransID.HasValue = False Then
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

    ''' <summary>
    ''' Tooltip for InvoiceTransID with the standard fallback.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("InvoiceTransID")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "Enter Invoice Trans ID")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' The last four card digits as text, declared with MaxLength 4 on the editor attribute. The
    ''' setter does not check the length or that the characters are digits.
    ''' </summary>
    <VSEditor("#Temp1", "Last4Digits", MaxLength:=4)>
    Public Property Last4Digits As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer shows a placeholder string longer than the declared maximum, which
                ' is fine because it is display-only.
                Return "(Last4Digits Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Last4Digits
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored and "" is stored. Without a model the assignment is dropped.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.Last4Digits
                ' The value and Last4Digits_Visible are refreshed on change.
                If Me.ChangePropertyValue(Of String)(ItemModel.Last4Digits, value, "Last4Digits") Then
                    RaisePropertyChanged("Last4Digits")
                    RaisePropertyChanged("Last4Digits_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The previous digits are reported to PropertyModified.
                Me.PropertyModified(Of String)("Last4Digits", CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for Last4Digits, with the English text "Last 4 Digits".
    ''' </summary>
    Public ReadOnly Property Last4Digits_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Last4Digits", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Last4Digits; blank hides it in View mode.
    ''' </summary>
    Public ReadOnly Property Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' A value such as "0000" is non-empty and stays visible; only Nothing or
                        ' "" hides the field.
                        If Last4Digits = "" Then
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
    ''' <summary>
    ''' Tooltip for Last4Digits with the standard fallback.
    ''' </summary>
    Public ReadOnly Property Last4Digits_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Last4Digits")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Last4Digits_ToolTip", "Enter Last 4 Digits")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Free-text narrative, declared with MaxLength 150 on the editor attribute.
    ''' </summary>
    <VSEditor("#Temp1", "Narrative", MaxLength:=150)>
    Public Property Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder text.
                Return "(Narrative Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Narrative
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so clearing the narrative needs "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.Narrative
                ' The value and Narrative_Visible are refreshed on change.
                If Me.ChangePropertyValue(Of String)(ItemModel.Narrative, value, "Narrative") Then
                    RaisePropertyChanged("Narrative")
                    RaisePropertyChanged("Narrative_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The previous narrative is reported to PropertyModified.
                Me.PropertyModified(Of String)("Narrative", CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for Narrative from user code or the language lookup.
    ''' </summary>
    Public ReadOnly Property Narrative_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Narrative", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Narrative under the shared three-way rule.
    ''' </summary>
    Public ReadOnly Property Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' A narrative that is unset or empty hides the field in View mode.
                        If Narrative = "" Then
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
    ''' <summary>
    ''' Tooltip for Narrative with the standard fallback.
    ''' </summary>
    Public ReadOnly Property Narrative_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Narrative")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid bound to the editor; it reads and writes ItemModel.PaymentSchedule.
    ''' </summary>
    <VSEditor("#Temp1", "PaymentSchedule")>
    Public Property PaymentSchedule As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' A fixed design-time Guid; the model is not read.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PaymentSchedule.HasValue Then Return ItemModel.PaymentSchedule.Value Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is accepted and clears the stored Guid.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Guid? = ItemModel.PaymentSchedule
                ' The value and PaymentSchedule_Visible are refreshed on change.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.PaymentSchedule, value, "PaymentSchedule") Then
                    RaisePropertyChanged("PaymentSchedule")
                    RaisePropertyChanged("PaymentSchedule_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The previous Guid is reported to PropertyModified.
                Me.PropertyModified(Of Guid?)("PaymentSchedule", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for PaymentSchedule, with the English text "Payment Schedule".
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("PaymentSchedule", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox state for PaymentSchedule. The getter is True exactly when a Guid is present.
    ''' </summary>
    Public Property PaymentSchedule_IsChecked As Boolean
        Get
            Return PaymentSchedule.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentChecked As Boolean = PaymentSchedule.HasValue
            If value = False Then
                PaymentSchedule = Nothing
            Else
                PaymentSchedule = Nothing
            End If

            RaisePropertyChanged("PaymentSchedule_IsChecked")
            RaisePropertyChanged("PaymentSchedule_Visible")
            Me.PropertyModified(Of Boolean)("PaymentSchedule_IsChecked", CurrentChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for PaymentSchedule; in View mode a missing Guid hides it.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' Presence is all that is tested.
                        If PaymentSchedule.HasValue = False Then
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

    ''' <summary>
    ''' Tooltip for PaymentSchedule with the standard fallback.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentSchedule")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("PaymentSchedule_ToolTip", "Enter Payment Schedule")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid bound to the editor; it reads and writes ItemModel.PaymentScheduleLine.
    ''' </summary>
    <VSEditor("#Temp1", "PaymentScheduleLine")>
    Public Property PaymentScheduleLine As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' A fixed design-time Guid; the model is not read.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PaymentScheduleLine.HasValue Then Return ItemModel.PaymentScheduleLine.Value Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is accepted and clears the stored Guid.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Guid? = ItemModel.PaymentScheduleLine
                ' The value and PaymentScheduleLine_Visible are refreshed on change.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.PaymentScheduleLine, value, "PaymentScheduleLine") Then
                    RaisePropertyChanged("PaymentScheduleLine")
                    RaisePropertyChanged("PaymentScheduleLine_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The previous Guid is reported to PropertyModified.
                Me.PropertyModified(Of Guid?)("PaymentScheduleLine", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for PaymentScheduleLine, with the English text "Payment Schedule Line".
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("PaymentScheduleLine", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("PaymentScheduleLine", "Payment Schedule Line")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox state for PaymentScheduleLine. The getter is True exactly when a Guid is present.
    ''' </summary>
    Public Property PaymentScheduleLine_IsChecked As Boolean
        Get
            Return PaymentScheduleLine.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentChecked As Boolean = PaymentScheduleLine.HasValue
            If value = False Then
                PaymentScheduleLine = Nothing
            Else
                PaymentScheduleLine = Nothing
            End If

            RaisePropertyChanged("PaymentScheduleLine_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine_Visible")
            Me.PropertyModified(Of Boolean)("PaymentScheduleLine_IsChecked", CurrentChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for PaymentScheduleLine; a missing Guid hides it in View mode.
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentScheduleLine")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' Presence alone decides; the Guid's value is not examined.
                        If PaymentScheduleLine.HasValue = False Then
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

    ''' <summary>
    ''' Tooltip for PaymentScheduleLine with the standard fallback.
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentScheduleLine")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("PaymentScheduleLine_ToolTip", "Enter Payment Schedule Line")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Reply email text, declared with MaxLength 100 on the editor attribute; neither the format
    ''' nor the length is checked here.
    ''' </summary>
    <VSEditor("#Temp1", "ReplyEmail", MaxLength:=100)>
    Public Property ReplyEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder text.
                Return "(ReplyEmail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ReplyEmail
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so "" is the only way to blank the reply address.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.ReplyEmail
                ' The value and ReplyEmail_Visible are refreshed on change.
                If Me.ChangePropertyValue(Of String)(ItemModel.ReplyEmail, value, "ReplyEmail") Then
                    RaisePropertyChanged("ReplyEmail")
                    RaisePropertyChanged("ReplyEmail_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The previous address is reported to PropertyModified.
                Me.PropertyModified(Of String)("ReplyEmail", CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for ReplyEmail from user code or the language lookup.
    ''' </summary>
    Public ReadOnly Property ReplyEmail_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("ReplyEmail", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for ReplyEmail; blank hides it in View mode.
    ''' </summary>
    Public ReadOnly Property ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' Nothing and "" both count as blank under VB's string comparison.
                        If ReplyEmail = "" Then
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
    ''' <summary>
    ''' Tooltip for ReplyEmail with the standard fallback.
    ''' </summary>
    Public ReadOnly Property ReplyEmail_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ReplyEmail")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ReplyEmail_ToolTip", "Enter Reply Email")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid bound to the editor; it reads and writes ItemModel.ZendevioID.
    ''' </summary>
    <VSEditor("#Temp1", "ZendevioID")>
    Public Property ZendevioID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' A fixed design-time Guid; the model is not read.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ZendevioID.HasValue Then Return ItemModel.ZendevioID.Value Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is accepted and clears the stored Guid.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Guid? = ItemModel.ZendevioID
                ' The value and ZendevioID_Visible are refreshed on change.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.ZendevioID, value, "ZendevioID") Then
                    RaisePropertyChanged("ZendevioID")
                    RaisePropertyChanged("ZendevioID_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The previous Guid is reported to PropertyModified.
                Me.PropertyModified(Of Guid?)("ZendevioID", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for ZendevioID, with the English text "Zendevio ID".
    ''' </summary>
    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("ZendevioID", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox state for ZendevioID. The getter is True exactly when a Guid is present.
    ''' </summary>
    Public Property ZendevioID_IsChecked As Boolean
        Get
            Return ZendevioID.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentChecked As Boolean = ZendevioID.HasValue
            If value = False Then
                ZendevioID = Nothing
            Else
                ZendevioID = Nothing
            End If

            RaisePropertyChanged("ZendevioID_IsChecked")
            RaisePropertyChanged("ZendevioID_Visible")
            Me.PropertyModified(Of Boolean)("ZendevioID_IsChecked", CurrentChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for ZendevioID; a missing Guid hides it in View mode.
    ''' </summary>
    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' Only HasValue is checked.
                        If ZendevioID.HasValue = False Then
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

    ''' <summary>
    ''' Tooltip for ZendevioID with the standard fallback.
    ''' </summary>
    Public ReadOnly Property ZendevioID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ZendevioID")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ZendevioID_ToolTip", "Enter Zendevio ID")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid bound to the editor; it reads and writes ItemModel.ServiceType.
    ''' </summary>
    <VSEditor("#Temp1", "ServiceType")>
    Public Property ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' A fixed design-time Guid; the model is not read.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ServiceType.HasValue Then Return ItemModel.ServiceType.Value Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is accepted and clears the stored Guid.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Guid? = ItemModel.ServiceType
                ' The value and ServiceType_Visible are refreshed on change.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                    RaisePropertyChanged("ServiceType_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The previous Guid is reported to PropertyModified.
                Me.PropertyModified(Of Guid?)("ServiceType", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for ServiceType, with the English text "Service Type".
    ''' </summary>
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("ServiceType", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox state for ServiceType. The getter is True exactly when a Guid is present.
    ''' </summary>
    Public Property ServiceType_IsChecked As Boolean
        Get
            Return ServiceType.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentChecked As Boolean = ServiceType.HasValue
            If value = False Then
                ServiceType = Nothing
            Else
                ServiceType = Nothing
            End If

            RaisePropertyChanged("ServiceType_IsChecked")
            RaisePropertyChanged("ServiceType_Visible")
            Me.PropertyModified(Of Boolean)("ServiceType_IsChecked", CurrentChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for ServiceType; a missing Guid hides it in View mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' Presence alone decides visibility here.
                        If ServiceType.HasValue = False Then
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

    ''' <summary>
    ''' Tooltip for ServiceType with the standard fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ServiceType")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Nullable integer bound to the editor; it reads and writes ItemModel.SourceType.
    ''' </summary>
    <VSEditor("#Temp1", "SourceType")>
    Public Property SourceType As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer sees the sample value 1.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.SourceType.HasValue Then Return ItemModel.SourceType.Value Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            ' Nothing is accepted and clears the stored value.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Integer? = ItemModel.SourceType
                ' The value and SourceType_Visible are refreshed on change.
                If Me.ChangePropertyValue(Of Integer?)(ItemModel.SourceType, value, "SourceType") Then
                    RaisePropertyChanged("SourceType")
                    RaisePropertyChanged("SourceType_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The previous value is reported to PropertyModified.
                Me.PropertyModified(Of Integer?)("SourceType", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for SourceType, with the English text "Source Type".
    ''' </summary>
    Public ReadOnly Property SourceType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("SourceType", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The getter is True whenever SourceType holds a value, including 0.
    ''' </summary>
    Public Property SourceType_IsChecked As Boolean
        Get
            Return SourceType.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentChecked As Boolean = SourceType.HasValue
            RaisePropertyChanged("SourceType_IsChecked")
            RaisePropertyChanged("SourceType_Visible")
            Me.PropertyModified(Of Boolean)("SourceType_IsChecked", CurrentChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for SourceType, using the same numeric rule as Amount and Attempts.
    ''' </summary>
    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode a stored 0 hides the field and 2 shows it. Nothing makes
                        ' the comparison Nothing, which If treats as False, so an absent value
                        ' stays visible.
                        If SourceType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            ' Any result from user code other than the three handled cases hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for SourceType; "" or Nothing from user code falls back to the language lookup with
    ''' key "SourceType_ToolTip".
    ''' </summary>
    Public ReadOnly Property SourceType_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SourceType")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("SourceType_ToolTip", "Enter Source Type")
            Return ToolTip
        End Get
    End Property

#End Region

End Class
