' Exposes the fields of one StudyPayment item model to data binding as groups of properties: the
' value itself, plus derived _Formatted, _Label, _Visible and _ToolTip properties, and _IsChecked
' for nullable Guid fields. Each value getter reads ItemModel. Each setter writes ItemModel and
' then flags the item model, the parent collection and this view model as modified. Each derived
' property first asks a User* hook for an override and falls back to built-in text or rules. The
' constructor links the view model to a StudyPaymentViewModelCollection, which also supplies the
' parent record card and container. A StudyMember lookup is loaded in the background when it is
' read, and its fields are exposed read-only.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Partial Public Class StudyPaymentViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Properties "

#Region " StudyPayment "
    ' table does not have a single system generated record descriptor


    Public ReadOnly Property Payment8_ToolTip As String
        Get
            ' A non-empty tooltip from UserDefinedToolTip is returned as it stands. Only an empty
            ' result falls back to the fixed prompt below.
            Dim strLabel As String = UserDefinedToolTip("Payment8") ' Overrides setting in text file
            If strLabel = "" Then
                strLabel = "Enter Payment8"
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Payment9_Formatted As String
        Get
            Dim strFormatted As String = ""
            ' When UserGetFormattedValue returns False, the amount uses the standard currency
            ' format of the current culture. For example, 1250.5 becomes "$1,250.50" under en-US.
            If Not UserGetFormattedValue("Payment9", strFormatted) Then
                strFormatted = String.Format("{0:c}", Payment9) ' would use Payment model
            End If

            Return strFormatted
        End Get
    End Property

    <VSEditor("tblStudyPayment", "Payment9")>
    Public Property Payment9 As Decimal
        Get
            ' Design mode returns a fixed amount of 1 and never touches ItemModel.
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            ' With no ItemModel the getter ends without a Return, so VB yields the Decimal
            ' default, 0.
            If Not ItemModel Is Nothing Then
                Return ItemModel.Payment9
            End If
        End Get
        Set(value As Decimal)
            ' Get Current value
            Dim oldValue As Decimal = ItemModel.Payment9
            ' Set value in appropriate underlying model
            If ChangePropertyValue(ItemModel.Payment9, value, "Payment9") Then
                ' Notifications fire only when ChangePropertyValue returns True. The modification
                ' flags and PropertyModified below run on every set, even when the same amount is
                ' written again. oldValue is read before the change so that PropertyModified
                ' receives the previous amount.
                RaisePropertyChanged("Payment9")
                ' Payment9_Formatted is derived from Payment9, so it is notified too; otherwise
                ' bound currency text would keep the old figure.
                RaisePropertyChanged("Payment9_Formatted")
            End If
            ' Mark the Model as modified. This should always be called - will handle ItemAdd case.
            ItemModel.MarkAsModified()
            ' Mark the collection as modified
            If Attached Then
                ' An attached view model also flags its collection, so a save at collection level
                ' sees this item. A detached one flags only itself and its item model.
                ParentCollection.Modified = True
            End If
            ' Mark the viewmodel as modified
            Modified = True
            ' Handle case where increment required
            PropertyModified("Payment9", oldValue)
        End Set
    End Property


    Public ReadOnly Property Payment9_Label As String
        Get
            Dim strLabel As String = "" ' Overrides setting in text file
            ' UserGetLabelDsc fills strLabel when it returns True. Otherwise GetTextString looks
            ' up the key "Payment9" with "Payment 9" as the default text.
            If Not UserGetLabelDsc("Payment9", strLabel) Then
                ' Uses natural resource files to do the translation
                strLabel = EnsembleViewModel.GetTextString("Payment9", "Payment 9")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Payment9_Visible As Boolean
        Get
            ' NotVisible hides the field and Visible shows it. NotEmpty always shows it outside
            ' ViewMode, but in ViewMode shows it only for a non-zero amount. For example, Payment9
            ' = 0 hides it in ViewMode, while 0.01 shows it.
            Select Case UserCodeCheckVisibility("Payment9")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Payment9 = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Reached for any CheckVisibilityEnum result not handled above, which hides the field.
            Return False
        End Get

    End Property

    Public ReadOnly Property Payment9_ToolTip As String
        Get
            Dim strLabel As String = UserDefinedToolTip("Payment9") ' Overrides setting in text file
            If strLabel = "" Then
                ' Same override-or-prompt rule as the other tooltips, giving "Enter Payment9" when
                ' no user tooltip exists.
                strLabel = "Enter Payment9"
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Payment10_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("Payment10", strFormatted) Then
                ' Falls back to the current-culture currency format, so a negative amount such as
                ' -20 follows that culture's negative currency pattern.
                strFormatted = String.Format("{0:c}", Payment10) ' would use Payment model
            End If

            Return strFormatted
        End Get
    End Property

    <VSEditor("tblStudyPayment", "Payment10")>
    Public Property Payment10 As Decimal
        Get
            ' Design mode shows 1 so a bound control has a figure without an ItemModel.
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            ' Without an ItemModel the getter falls through and returns 0.
            If Not ItemModel Is Nothing Then
                Return ItemModel.Payment10
            End If
        End Get
        Set(value As Decimal)
            ' Get Current value
            Dim oldValue As Decimal = ItemModel.Payment10
            ' Set value in appropriate underlying model
            If ChangePropertyValue(ItemModel.Payment10, value, "Payment10") Then
                ' The raise happens only on an actual change, but the flags below are set
                ' regardless.
                RaisePropertyChanged("Payment10")
                ' Keeps Payment10_Formatted in step with the new amount.
                RaisePropertyChanged("Payment10_Formatted")
            End If
            ' Mark the Model as modified. This should always be called - will handle ItemAdd case.
            ItemModel.MarkAsModified()
            ' Mark the collection as modified
            If Attached Then
                ' The collection flag depends on Attached, which the constructor sets.
                ParentCollection.Modified = True
            End If
            ' Mark the viewmodel as modified
            Modified = True
            ' Handle case where increment required
            PropertyModified("Payment10", oldValue)
        End Set
    End Property


    Public ReadOnly Property Payment10_Label As String
        Get
            Dim strLabel As String = "" ' Overrides setting in text file
            ' The default label text "Payment 10" is used only when no user label is defined.
            If Not UserGetLabelDsc("Payment10", strLabel) Then
                ' Uses natural resource files to do the translation
                strLabel = EnsembleViewModel.GetTextString("Payment10", "Payment 10")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Payment10_Visible As Boolean
        Get
            ' Same rule as the other payments: under NotEmpty, an amount of 0 is hidden only in
            ' ViewMode.
            Select Case UserCodeCheckVisibility("Payment10")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' The comparison reads Payment10 through its getter, so with no ItemModel
                        ' the amount is 0 and the field is hidden in ViewMode.
                        If Payment10 = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Unhandled visibility results hide the field.
            Return False
        End Get

    End Property

    Public ReadOnly Property Payment10_ToolTip As String
        Get
            ' An empty user tooltip yields "Enter Payment10".
            Dim strLabel As String = UserDefinedToolTip("Payment10") ' Overrides setting in text file
            If strLabel = "" Then
                strLabel = "Enter Payment10"
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Payment11_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("Payment11", strFormatted) Then
                ' User formatting wins; otherwise 7 becomes "$7.00" under en-US.
                strFormatted = String.Format("{0:c}", Payment11) ' would use Payment model
            End If

            Return strFormatted
        End Get
    End Property

    <VSEditor("tblStudyPayment", "Payment11")>
    Public Property Payment11 As Decimal
        Get
            ' Design-time value of 1 instead of model data.
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            If Not ItemModel Is Nothing Then
                ' A model is present, so its stored amount is returned unchanged.
                Return ItemModel.Payment11
            End If
        End Get
        Set(value As Decimal)
            ' Get Current value
            Dim oldValue As Decimal = ItemModel.Payment11
            ' Set value in appropriate underlying model
            If ChangePropertyValue(ItemModel.Payment11, value, "Payment11") Then
                ' Payment11 and its formatted text are notified together, and only when
                ' ChangePropertyValue reports a change.
                RaisePropertyChanged("Payment11")
                RaisePropertyChanged("Payment11_Formatted")
            End If
            ' Mark the Model as modified. This should always be called - will handle ItemAdd case.
            ItemModel.MarkAsModified()
            ' Mark the collection as modified
            If Attached Then
                ' Only attached view models mark the collection.
                ParentCollection.Modified = True
            End If
            ' Mark the viewmodel as modified
            Modified = True
            ' Handle case where increment required
            PropertyModified("Payment11", oldValue)
        End Set
    End Property


    Public ReadOnly Property Payment11_Label As String
        Get
            Dim strLabel As String = "" ' Overrides setting in text file
            ' The key "Payment11" can be overridden by user configuration before the resource text
            ' "Payment 11" is used.
            If Not UserGetLabelDsc("Payment11", strLabel) Then
                ' Uses natural resource files to do the translation
                strLabel = EnsembleViewModel.GetTextString("Payment11", "Payment 11")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Payment11_Visible As Boolean
        Get
            ' The user code check decides visibility; NotEmpty treats an amount of exactly 0 as
            ' empty.
            Select Case UserCodeCheckVisibility("Payment11")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In ViewMode an amount of 0 hides the field, while any other value,
                        ' including a negative one, shows it.
                        If Payment11 = 0 Then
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

    Public ReadOnly Property Payment11_ToolTip As String
        Get
            ' Tooltip override, falling back to "Enter Payment11".
            Dim strLabel As String = UserDefinedToolTip("Payment11") ' Overrides setting in text file
            If strLabel = "" Then
                strLabel = "Enter Payment11"
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Payment12_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("Payment12", strFormatted) Then
                ' Currency fallback for Payment12, e.g. 99.9 shows as "$99.90" under en-US.
                strFormatted = String.Format("{0:c}", Payment12) ' would use Payment model
            End If

            Return strFormatted
        End Get
    End Property

    <VSEditor("tblStudyPayment", "Payment12")>
    Public Property Payment12 As Decimal
        Get
            ' Design mode short-circuits before ItemModel is read.
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            If Not ItemModel Is Nothing Then
                ' Returns the model amount; with no model the Decimal default 0 is returned.
                Return ItemModel.Payment12
            End If
        End Get
        Set(value As Decimal)
            ' Get Current value
            Dim oldValue As Decimal = ItemModel.Payment12
            ' Set value in appropriate underlying model
            If ChangePropertyValue(ItemModel.Payment12, value, "Payment12") Then
                ' Raised only on a real change; the Payment12_Formatted notification on the next
                ' line keeps the formatted view current.
                RaisePropertyChanged("Payment12")
                RaisePropertyChanged("Payment12_Formatted")
            End If
            ' Mark the Model as modified. This should always be called - will handle ItemAdd case.
            ItemModel.MarkAsModified()
            ' Mark the collection as modified
            If Attached Then
                ' Collection-level modified flag, set only while attached.
                ParentCollection.Modified = True
            End If
            ' Mark the viewmodel as modified
            Modified = True
            ' Handle case where increment required
            PropertyModified("Payment12", oldValue)
        End Set
    End Property


    Public ReadOnly Property Payment12_Label As String
        Get
            Dim strLabel As String = "" ' Overrides setting in text file
            ' The user label takes priority over the resource lookup of "Payment12".
            If Not UserGetLabelDsc("Payment12", strLabel) Then
                ' Uses natural resource files to do the translation
                strLabel = EnsembleViewModel.GetTextString("Payment12", "Payment 12")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Payment12_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Payment12")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Under NotEmpty in ViewMode, 0 hides Payment12 and any other amount shows
                        ' it.
                        If Payment12 = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Any other visibility result hides the field.
            Return False
        End Get

    End Property

    Public ReadOnly Property Payment12_ToolTip As String
        Get
            Dim strLabel As String = UserDefinedToolTip("Payment12") ' Overrides setting in text file
            If strLabel = "" Then
                ' Default prompt when UserDefinedToolTip returns an empty string.
                strLabel = "Enter Payment12"
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute declares a maximum length of 1 for Status.
    ''' </summary>
    <VSEditor("tblStudyPayment", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            ' Design mode returns a literal text so the designer shows something in the field.
            If Bootstrapper.isDesignMode Then
                Return "(Status Value)"
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.Status
            End If
            ' With no ItemModel, the status reads as Nothing.
            Return Nothing
        End Get
        Set(value As String)
            ' Ignore attempt to set value to null
            If value Is Nothing Then
                ' A Nothing value is dropped before anything else runs: no notification, no
                ' modified flags and no PropertyModified call. A binding that pushes Nothing
                ' therefore leaves the stored status as it was.
                Exit Property
            End If
            ' Get Current value
            Dim oldValue As String = ItemModel.Status
            ' Set value in appropriate underlying model
            If ChangePropertyValue(ItemModel.Status, value, "Status") Then
                ' Status has no _Formatted companion, so only one notification is raised.
                RaisePropertyChanged("Status")
            End If
            ' Mark the Model as modified. This should always be called - will handle ItemAdd case.
            ItemModel.MarkAsModified()
            ' Mark the collection as modified
            If Attached Then
                ' As with the amounts, the collection is flagged only when attached.
                ParentCollection.Modified = True
            End If
            ' Mark the viewmodel as modified
            Modified = True
            ' Handle case where increment required
            PropertyModified("Status", oldValue)
        End Set
    End Property


    Public ReadOnly Property Status_Label As String
        Get
            Dim strLabel As String = "" ' Overrides setting in text file
            ' The label key and the default text are both "Status" unless the user overrides the
            ' label.
            If Not UserGetLabelDsc("Status", strLabel) Then
                ' Uses natural resource files to do the translation
                strLabel = EnsembleViewModel.GetTextString("Status", "Status")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            ' NotEmpty for a string field means a non-empty status in ViewMode.
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In VB, comparing Nothing with "" gives True, so a status of Nothing,
                        ' such as when there is no ItemModel, also hides the field in ViewMode.
                        If Status = "" Then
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

    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim strLabel As String = UserDefinedToolTip("Status") ' Overrides setting in text file
            If strLabel = "" Then
                ' Prompt used when no user tooltip is set for Status.
                strLabel = "Enter Status"
            End If

            Return strLabel
        End Get
    End Property

    <VSEditor("tblStudyPayment", "CardTransaction")>
    Public Property CardTransaction As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a Guid parsed from a fixed literal instead of reading
                ' ItemModel.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not ItemModel Is Nothing Then
                ' Returns the model's Guid when one is stored and Nothing otherwise, so the
                ' property mirrors the nullable model field.
                If ItemModel.CardTransaction.HasValue Then
                    Return ItemModel.CardTransaction
                Else
                    Return Nothing
                End If

            End If
            ' Nothing is returned when there is no ItemModel.
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Get Current value
            Dim oldValue As Guid? = ItemModel.CardTransaction
            ' Set value in appropriate underlying model
            If ChangePropertyValue(ItemModel.CardTransaction, value, "CardTransaction") Then
                ' Unlike the Status setter, this setter accepts Nothing, so clearing the link goes
                ' through the same change and modified steps.
                RaisePropertyChanged("CardTransaction")
            End If
            ' Mark the Model as modified. This should always be called - will handle ItemAdd case.
            ItemModel.MarkAsModified()
            ' Mark the collection as modified
            If Attached Then
                ' Attached view models also mark their collection as modified.
                ParentCollection.Modified = True
            End If
            ' Mark the viewmodel as modified
            Modified = True
            ' Handle case where increment required
            PropertyModified("CardTransaction", oldValue)
        End Set
    End Property


    Public ReadOnly Property CardTransaction_Label As String
        Get
            Dim strLabel As String = "" ' Overrides setting in text file
            ' The default label text "Card Transaction" applies only without a user label.
            If Not UserGetLabelDsc("CardTransaction", strLabel) Then
                ' Uses natural resource files to do the translation
                strLabel = EnsembleViewModel.GetTextString("CardTransaction", "Card Transaction")
            End If

            Return strLabel
        End Get
    End Property

    Public Property CardTransaction_IsChecked As Boolean
        Get
            ' Checked simply means a Guid is present, so a stored link shows as checked.
            Return CardTransaction.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = CardTransaction.HasValue
            ' Unchecking clears CardTransaction through its own setter, where the model change,
            ' the modified flags and the CardTransaction notification all happen.
            If Not value Then
                CardTransaction = Nothing
            Else

            End If

            RaisePropertyChanged("CardTransaction_IsChecked")
            ' Visibility is re-announced because NotEmpty visibility in ViewMode depends on
            ' HasValue, which may just have changed.
            RaisePropertyChanged("CardTransaction_Visible")
            ' PropertyModified receives the checked state captured before the clear, e.g. True
            ' when a linked transaction was just removed.
            PropertyModified("CardTransaction_IsChecked", oldValue)
        End Set
    End Property

    Public ReadOnly Property CardTransaction_Visible As Boolean
        Get
            ' Same visibility rules as the other fields, applied to a nullable Guid.
            Select Case UserCodeCheckVisibility("CardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' For nullable Guid fields, NotEmpty tests HasValue rather than comparing
                        ' with zero or "".
                        If Not CardTransaction.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Unhandled visibility results hide the field.
            Return False
        End Get

    End Property

    Public ReadOnly Property CardTransaction_ToolTip As String
        Get
            Dim strLabel As String = UserDefinedToolTip("CardTransaction") ' Overrides setting in text file
            If strLabel = "" Then
                ' Default prompt used when no user tooltip exists.
                strLabel = "Enter CardTransaction"
            End If

            Return strLabel
        End Get
    End Property

    <VSEditor("tblStudyPayment", "CardSchedule")>
    Public Property CardSchedule As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                ' Design-time value parsed from a fixed literal, without reading any model.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not ItemModel Is Nothing Then
                ' Passes the stored schedule through when present; otherwise returns Nothing.
                If ItemModel.CardSchedule.HasValue Then
                    Return ItemModel.CardSchedule
                Else
                    Return Nothing
                End If

            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Get Current value
            Dim oldValue As Guid? = ItemModel.CardSchedule
            ' Set value in appropriate underlying model
            If ChangePropertyValue(ItemModel.CardSchedule, value, "CardSchedule") Then
                ' Notified only on an actual change; the modified flags below are set on every
                ' assignment.
                RaisePropertyChanged("CardSchedule")
            End If
            ' Mark the Model as modified. This should always be called - will handle ItemAdd case.
            ItemModel.MarkAsModified()
            ' Mark the collection as modified
            If Attached Then
                ' The collection is flagged only while this view model is attached.
                ParentCollection.Modified = True
            End If
            ' Mark the viewmodel as modified
            Modified = True
            ' Handle case where increment required
            PropertyModified("CardSchedule", oldValue)
        End Set
    End Property


    Public ReadOnly Property CardSchedule_Label As String
        Get
            Dim strLabel As String = "" ' Overrides setting in text file
            ' Resource key "CardSchedule" with default text "Card Schedule".
            If Not UserGetLabelDsc("CardSchedule", strLabel) Then
                ' Uses natural resource files to do the translation
                strLabel = EnsembleViewModel.GetTextString("CardSchedule", "Card Schedule")
            End If

            Return strLabel
        End Get
    End Property

    Public Property CardSchedule_IsChecked As Boolean
        Get
            ' Checked state is derived from HasValue and is never stored separately.
            Return CardSchedule.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = CardSchedule.HasValue
            If Not value Then
                ' Clearing goes through the CardSchedule setter, so the model is updated and
                ' marked modified there.
                CardSchedule = Nothing
            Else

            End If

            RaisePropertyChanged("CardSchedule_IsChecked")
            ' Keeps CardSchedule_Visible consistent with the new HasValue state.
            RaisePropertyChanged("CardSchedule_Visible")
            ' The previous checked state is passed on so PropertyModified can react to the
            ' transition.
            PropertyModified("CardSchedule_IsChecked", oldValue)
        End Set
    End Property

    Public ReadOnly Property CardSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In ViewMode under NotEmpty, a missing schedule hides the field.
                        If Not CardSchedule.HasValue Then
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

    Public ReadOnly Property CardSchedule_ToolTip As String
        Get
            Dim strLabel As String = UserDefinedToolTip("CardSchedule") ' Overrides setting in text file
            If strLabel = "" Then
                ' Default tooltip text for CardSchedule.
                strLabel = "Enter CardSchedule"
            End If

            Return strLabel
        End Get
    End Property

    <VSEditor("tblStudyPayment", "InvoiceTransID")>
    Public Property InvoiceTransID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode parses a fixed Guid literal and skips ItemModel.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not ItemModel Is Nothing Then
                ' Returns the stored invoice transaction, or Nothing when the model holds none.
                If ItemModel.InvoiceTransID.HasValue Then
                    Return ItemModel.InvoiceTransID
                Else
                    Return Nothing
                End If

            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Get Current value
            Dim oldValue As Guid? = ItemModel.InvoiceTransID
            ' Set value in appropriate underlying model
            If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                ' The notification depends on ChangePropertyValue; marking as modified does not.
                RaisePropertyChanged("InvoiceTransID")
            End If
            ' Mark the Model as modified. This should always be called - will handle ItemAdd case.
            ItemModel.MarkAsModified()
            ' Mark the collection as modified
            If Attached Then
                ' Attached instances propagate the modified state to the collection.
                ParentCollection.Modified = True
            End If
            ' Mark the viewmodel as modified
            Modified = True
            ' Handle case where increment required
            PropertyModified("InvoiceTransID", oldValue)
        End Set
    End Property


    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim strLabel As String = "" ' Overrides setting in text file
            ' The default label text "Invoice Trans ID" is spaced from the key "InvoiceTransID".
            If Not UserGetLabelDsc("InvoiceTransID", strLabel) Then
                ' Uses natural resource files to do the translation
                strLabel = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If

            Return strLabel
        End Get
    End Property

    Public Property InvoiceTransID_IsChecked As Boolean
        Get
            ' True exactly when InvoiceTransID holds a value.
            Return InvoiceTransID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = InvoiceTransID.HasValue
            If Not value Then
                ' Unchecking assigns Nothing through the InvoiceTransID setter, which handles the
                ' model write and the flags.
                InvoiceTransID = Nothing
            Else

            End If

            RaisePropertyChanged("InvoiceTransID_IsChecked")
            ' The visible state is re-raised because it depends on whether a value exists.
            RaisePropertyChanged("InvoiceTransID_Visible")
            ' oldValue reflects the state before the clear, so a True-to-False change is reported.
            PropertyModified("InvoiceTransID_IsChecked", oldValue)
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Without a value, InvoiceTransID is hidden in ViewMode under NotEmpty.
                        If Not InvoiceTransID.HasValue Then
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

    Public ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim strLabel As String = UserDefinedToolTip("InvoiceTransID") ' Overrides setting in text file
            If strLabel = "" Then
                ' Prompt used when UserDefinedToolTip gives nothing.
                strLabel = "Enter InvoiceTransID"
            End If

            Return strLabel
        End Get
    End Property

#End Region ' StudyPayment

#End Region ' Properties

#Region " Computed Properties"

#Region "Form Dimensions"

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user width wins; zero or a negative value falls back to 800. For example,
            ' 0 gives 800 and 640 gives 640. The hook is called twice, so it must return the same
            ' value each time.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            End If
            Return 800
        End Get
    End Property

    ' Form Height when not overridden by form definition of in form parameter
    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth, with a fallback of 300. For example, -1 gives 300 and 450
            ' gives 450.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            End If
            Return 300
        End Get
    End Property


#End Region ' Form Dimensions

    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' Without a parent collection there is no path to the record card, so Nothing is
            ' returned instead of dereferencing ParentCollection.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Same null guard as ParentRecordCardViewModel; the container is taken from the
            ' collection.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property


#End Region ' Computed Properties

#Region " Constructor(s)/Destructor "


    ''' <summary>
    ''' ParentCollection is assigned before Attach is checked because the Add goes through it. Every
    ''' setter later reads Attached to decide whether to flag the collection as modified.
    ''' </summary>
    Public Sub New(ParentCollection As StudyPaymentViewModelCollection, Attach As Boolean)
        ' Save the parent collection
        Me.ParentCollection = ParentCollection

        Attached = Attach
        If Attach Then
            ' Only attached view models join the collection's vmList; detached ones stay outside
            ' it.
            Me.ParentCollection.vmList.Add(Me)
        End If

        ' Initialisation runs after the collection link, so attached and detached instances are
        ' set up the same way.
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()

        ' Set the Tab to always by synchronised with table set 1
        SelectedTabIndex = 0
        ' The item type description "StudyPayments" is set before the design-mode exit, so it is
        ' present in the designer too.
        ItemTypeDsc = "StudyPayments"

        ' Skip the rest on Design Time
        If Bootstrapper.isDesignMode Then
            ' Design mode stops before DefineMenuToolBar, so no menu toolbar is defined in the
            ' designer.
            Exit Sub
        End If

        DefineMenuToolBar()

    End Sub

#End Region 'Constructor(s)/Destructor

#Region " Tasks "

    Protected Overrides Sub LoadLinkedTables()

    End Sub
#End Region ' Task


#Region " LK LookUp"

#Region " StudyMemberLK"

    Public Property StudyMember_StudyMemberLK As LKStudyMemberViewModel
        Get
            ' Loading is considered only when StudyMember holds a value.
            If Not StudyMember = Nothing Then

                ' A reload is started when nothing is cached or when the cached lookup's ID no
                ' longer matches StudyMember, e.g. after StudyMember changes.
                If m_StudyMember_StudyMemberLK Is Nothing OrElse m_StudyMember_StudyMemberLK.ID <> StudyMember Then
                    ' The task is started and not awaited, so this read returns the current cache,
                    ' which may be Nothing or the previous member. Later reads see whatever
                    ' EnsureStudyMember_StudyMemberLKLoaded stores.
                    Task.Run(Function() EnsureStudyMember_StudyMemberLKLoaded())
                End If

            End If
            Return m_StudyMember_StudyMemberLK
        End Get
        Set(value As LKStudyMemberViewModel)
            ' The lookup is cached first. Assigning Nothing only clears the cache and leaves
            ' StudyMember unchanged.
            m_StudyMember_StudyMemberLK = value
            If Not m_StudyMember_StudyMemberLK Is Nothing Then
                ' Only a different ID writes StudyMember and sets a modified flag, so reassigning
                ' the same member leaves the flags alone.
                If Not StudyMember = m_StudyMember_StudyMemberLK.ID Then
                    StudyMember = m_StudyMember_StudyMemberLK.ID
                    ' The collection is flagged when attached; otherwise this view model is
                    ' flagged.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property StudyMember_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            ' Reads through StudyMember_StudyMemberLK, so asking for the display name can start
            ' the background load.
            Dim oModel As LKStudyMemberViewModel = StudyMember_StudyMemberLK
            If Not oModel Is Nothing Then
                ' With no lookup yet, the getter ends without a Return and yields Nothing.
                Return oModel.DisplayName
            End If

        End Get
    End Property

#Region " StudyMemberLK Properties"

    <VSEditor("tblStudyMember", "Study")>
    Public ReadOnly Property StudyMember_Study As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Reads through the lookup; until it is loaded, the Guid default is returned.
            Dim oModel As LKStudyMemberViewModel = StudyMember_StudyMemberLK
            If oModel Is Nothing Then
                Return Nothing
            End If
            Return oModel.Study
        End Get
    End Property

    Public ReadOnly Property StudyMember_Study_Label As String
        Get
            Dim strLabel As String = "" ' Overrides setting in text file
            ' The override key is "StudyMember_Study", but the text lookup uses the plain key
            ' "Study".
            If Not UserGetLabelDsc("StudyMember_Study", strLabel) Then
                ' Uses natural resource files to do the translation
                strLabel = EnsembleViewModel.GetTextString("Study", "Study")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property StudyMember_Study_Visible As Boolean
        Get
            ' Here NotEmpty returns True in both view modes, so only NotVisible, or an unhandled
            ' result, hides the field.
            Select Case UserCodeCheckVisibility("StudyMember_Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If

            End Select

            Return False
        End Get

    End Property

    <VSEditor("tblStudyMember", "PupilID")>
    Public ReadOnly Property StudyMember_PupilID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The pupil ID comes from the lookup view model, not from ItemModel, so it reflects
            ' the last loaded member.
            Dim oModel As LKStudyMemberViewModel = StudyMember_StudyMemberLK
            If oModel Is Nothing Then
                Return Nothing
            End If
            Return oModel.PupilID
        End Get
    End Property

    Public ReadOnly Property StudyMember_PupilID_Label As String
        Get
            Dim strLabel As String = "" ' Overrides setting in text file
            ' User labels use the prefixed key "StudyMember_PupilID"; the resource text falls back
            ' to "Pupil ID".
            If Not UserGetLabelDsc("StudyMember_PupilID", strLabel) Then
                ' Uses natural resource files to do the translation
                strLabel = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property StudyMember_PupilID_Visible As Boolean
        Get
            ' As for StudyMember_Study, every result except NotVisible and unhandled ones shows
            ' the field.
            Select Case UserCodeCheckVisibility("StudyMember_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If

            End Select

            Return False
        End Get

    End Property

    <VSEditor("tblStudyMember", "Debtor")>
    Public ReadOnly Property StudyMember_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Same lookup path as the other StudyMember fields; it may trigger a background load.
            Dim oModel As LKStudyMemberViewModel = StudyMember_StudyMemberLK
            If oModel Is Nothing Then
                Return Nothing
            End If
            Return oModel.Debtor
        End Get
    End Property

    Public ReadOnly Property StudyMember_Debtor_Label As String
        Get
            Dim strLabel As String = "" ' Overrides setting in text file
            ' Override key "StudyMember_Debtor", resource key "Debtor" with default text "Debtor".
            If Not UserGetLabelDsc("StudyMember_Debtor", strLabel) Then
                ' Uses natural resource files to do the translation
                strLabel = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If

            Return strLabel
        End Get
    End Property

#End Region ' StudyMemberLK Properties

#End Region  ' StudyMemberLK LK Data

#End Region ' LK LookUp

End Class
