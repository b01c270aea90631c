' Exposes an invoice line's bursary, remission and discount references, their amounts, the
' discount text and the goods value as bindable properties of a list item view model. Each value
' property reads from the bound ItemModel first, falls back to the lookup view model's GetValue
' when there is no item model, and otherwise returns the type's default. A write goes through
' ChangePropertyValue, then marks the item model, the parent collection (when attached) and this
' view model as modified, and reports the old value through PropertyModified. The _Label,
' _ToolTip, _Visible and _Formatted companions ask user-code hooks first and fall back to built-in
' defaults. The _IsChecked properties switch an optional reference on by picking the first
' available lookup entry, or off by clearing it.
Imports Tortenix.Core.Constants
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels
Partial Public Class DLInvoiceLineViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Properties"

    ''' <summary>
    ''' Checkbox view of whether Bursary2 holds a value. The getter only tests HasValue, so the
    ''' checkbox and the reference cannot disagree.
    ''' </summary>
    Public Property Bursary2_IsChecked As Boolean
        Get
            Return Bursary2.HasValue
        End Get
        Set(value As Boolean)
            Dim theOriginalValue As Boolean = Bursary2.HasValue

            ' Unticking assigns Nothing to Bursary2, so HasValue and the checkbox both read False
            ' afterwards.
            If Not value Then
                Bursary2 = Nothing
            Else
                ' An empty lookup list leaves nothing to pick, so the user is told and Bursary2
                ' stays without a value; the getter therefore still reports False after a tick.
                If AvailableBursaryLK.Count = 0 Then
                    DisplayMessage("Select " & Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' The first available bursary becomes the default choice. Its lookup property
                    ' is announced separately so a bound selector shows the chosen entry.
                    Bursary2_BursaryLK = AvailableBursaryLK.Item(0)
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If

            End If

            ' Raised on every path, including the empty-lookup path, so a bound checkbox re-reads
            ' the getter and falls back to unchecked when no bursary could be assigned.
            RaisePropertyChanged("Bursary2_IsChecked")
            ' Bursary2_Visible depends on HasValue in list view, so it has to be re-evaluated
            ' whenever the checkbox state may have moved.
            RaisePropertyChanged("Bursary2_Visible")


            ' The state read before any change is passed as the original value, so
            ' PropertyModified sees what the checkbox held before this assignment.
            Me.PropertyModified("Bursary2_IsChecked", theOriginalValue, True)
        End Set
    End Property


    Public ReadOnly Property Bursary2_Visible() As Boolean
        Get

            ' The user-code hook decides first: ForceFalse and ForceTrue override everything, and
            ' any result other than the three handled values hides the field.
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In list view an empty reference is hidden to keep rows compact. Every other
                    ' view mode shows the field even when no bursary is set, so it can be filled
                    ' in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewList Then
                        If Bursary2.HasValue = False Then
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
    Public ReadOnly Property Bursary2_ToolTip() As String
        Get
            ' A non-empty user-defined tooltip wins. VB's = treats Nothing as equal to "", so a
            ' Nothing result also falls back to the fixed prompt.
            Dim theReturn = UserDefinedToolTip("Bursary2")

            If theReturn = "" Then
                theReturn = "Enter Bursary2"
            End If

            Return theReturn
        End Get
    End Property



    Public ReadOnly Property Bursary1Amt_Formatted() As String
        Get
            Dim theOutput As String = ""

            ' UserGetFormattedValue may fill theOutput through its second argument. Only when it
            ' returns False is the amount formatted with the standard "c" currency format of the
            ' current culture; for example, 1234.5 becomes "$1,234.50" under en-US.
            If (UserGetFormattedValue("Bursary1Amt", theOutput) = False) Then
                theOutput = Bursary1Amt.ToString("c")
            End If

            Return theOutput
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public Property Bursary1Amt() As Decimal
        Get
            ' In design mode a fixed 1 is returned, so the property can be read without any model
            ' loaded.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The item model takes precedence. The lookup view model is consulted only when no
                ' item model exists.
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.Bursary1Amt
                ElseIf (Me.LKDLInvoiceLineViewModel IsNot Nothing) Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("Bursary1Amt")
                End If
            End If

            ' For a Decimal, Nothing converts to 0, so with neither source present the amount
            ' reads as zero rather than failing.
            Return Nothing
        End Get
        Set(value As Decimal)
            ' The setter works only against ItemModel, and the getter's lookup fallback plays no
            ' part in writes, so ItemModel must be set before assigning.
            Dim theOriginalValue As Decimal = ItemModel.Bursary1Amt

            ' ChangePropertyValue gets the model field, the new value and the property name.
            ' Notifications for the amount and its formatted text are raised only when it returns
            ' True.
            If ChangePropertyValue(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                Me.RaisePropertyChanged(NameOf(Bursary1Amt))
                Me.RaisePropertyChanged(NameOf(Bursary1Amt_Formatted))

            End If

            ' The modified flags below are set on every assignment, even when ChangePropertyValue
            ' reported no change. Assigning the same amount still marks the model, the collection
            ' and this view model.
            ItemModel.MarkAsModified()

            ' The parent collection is flagged only while this item is attached. A detached item
            ' records the change on itself and its model alone.
            If (Me.Attached) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True

            ' theOriginalValue was read before ChangePropertyValue ran, so PropertyModified
            ' receives the pre-change amount, for example 10 when 10 is replaced by 15.
            Me.PropertyModified("Bursary1Amt", theOriginalValue, True)

        End Set
    End Property


    Public ReadOnly Property Bursary1Amt_Label() As String
        Get
            Dim theValue As String = ""

            ' UserGetLabelDsc may supply the caption through its second argument. Otherwise
            ' GetTextString looks the caption up by key, with "Bursary 1Amt" passed as the default
            ' text.
            If (UserGetLabelDsc("Bursary1Amt", theValue) = False) Then
                theValue = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If

            Return theValue
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewList Then

                        ' Comparing a Decimal with Nothing compares it with 0, so in list view a
                        ' zero bursary amount hides the field: 0.00 is hidden, 25.00 is shown.
                        If Bursary1Amt = Nothing Then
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
    Public ReadOnly Property Bursary1Amt_ToolTip() As String
        Get
            ' An empty or Nothing hook result falls back to a fixed "Enter" prompt naming the
            ' field.
            Dim theReturn = UserDefinedToolTip("Bursary1Amt")

            If theReturn = "" Then
                theReturn = "Enter Bursary1Amt"
            End If

            Return theReturn
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted() As String
        Get
            Dim theOutput As String = ""

            ' The hook's text wins when it returns True; otherwise the current culture's currency
            ' format is used.
            If (UserGetFormattedValue("Bursary2Amt", theOutput) = False) Then
                theOutput = Bursary2Amt.ToString("c")
            End If

            Return theOutput
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public Property Bursary2Amt() As Decimal
        Get
            ' Same read order as Bursary1Amt: design-mode constant, then ItemModel, then the
            ' lookup view model, then zero.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.Bursary2Amt
                ElseIf (Me.LKDLInvoiceLineViewModel IsNot Nothing) Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("Bursary2Amt")
                End If
            End If

            Return Nothing
        End Get
        Set(value As Decimal)
            ' The original amount is captured before the write, and the writes that follow need a
            ' non-null ItemModel.
            Dim theOriginalValue As Decimal = ItemModel.Bursary2Amt

            ' Bursary2Amt_Formatted is derived from this amount, so it is re-announced alongside
            ' it whenever the value actually changes.
            If ChangePropertyValue(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
                Me.RaisePropertyChanged(NameOf(Bursary2Amt))
                Me.RaisePropertyChanged(NameOf(Bursary2Amt_Formatted))

            End If

            ' Dirty marking happens unconditionally, as for the other amounts.
            ItemModel.MarkAsModified()

            If (Me.Attached) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("Bursary2Amt", theOriginalValue, True)

        End Set
    End Property


    Public ReadOnly Property Bursary2Amt_Label() As String
        Get
            Dim theValue As String = ""

            If (UserGetLabelDsc("Bursary2Amt", theValue) = False) Then
                ' Default caption "Bursary 2Amt" applies only when the user-code hook supplies no
                ' label.
                theValue = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If

            Return theValue
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewList Then

                        ' A zero amount counts as empty here, so in list view a line with no
                        ' second bursary amount does not show the field.
                        If Bursary2Amt = Nothing Then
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
    Public ReadOnly Property Bursary2Amt_ToolTip() As String
        Get
            ' Falls back to the fixed prompt when no user-defined tooltip is configured.
            Dim theReturn = UserDefinedToolTip("Bursary2Amt")

            If theReturn = "" Then
                theReturn = "Enter Bursary2Amt"
            End If

            Return theReturn
        End Get
    End Property


    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public Property Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' An item model is present, so its Remission is used. Both branches return an
                ' empty Guid? when it has no value, so callers see Nothing either way.
                If (ItemModel IsNot Nothing) Then
                    If ItemModel.Remission.HasValue Then
                        Return ItemModel.Remission
                    Else
                        Return Nothing
                    End If
                ElseIf (Me.LKDLInvoiceLineViewModel IsNot Nothing) Then
                    ' Without an item model the nullable value is read by name from the lookup
                    ' view model.
                    Return LKDLInvoiceLineViewModel.GetValue(Of Guid?)("Remission")
                End If
            End If

            ' Reached when neither source exists, giving an empty Guid?.
            Return Nothing
        End Get
        Set(value As Guid?)
            ' The setter writes straight to ItemModel, so ItemModel must exist before Remission is
            ' assigned.
            Dim theOriginalValue As Guid? = ItemModel.Remission

            ' Only the Remission notification is raised here; Remission_IsChecked and
            ' Remission_Visible are announced by the checkbox setter, not by this one.
            If ChangePropertyValue(ItemModel.Remission, value, "Remission") Then
                Me.RaisePropertyChanged(NameOf(Remission))
            End If

            ' The model, the collection when attached, and this view model are marked modified
            ' even when the same reference is assigned again.
            ItemModel.MarkAsModified()

            If (Me.Attached) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("Remission", theOriginalValue, True)

        End Set
    End Property


    Public ReadOnly Property Remission_Label() As String
        Get
            Dim theValue As String = ""

            If (UserGetLabelDsc("Remission", theValue) = False) Then
                ' The text lookup is keyed by the field name, with "Remission" as the default
                ' caption.
                theValue = EnsembleViewModel.GetTextString("Remission", "Remission")
            End If

            Return theValue
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether a remission reference is set, kept in step with Remission through
    ''' HasValue.
    ''' </summary>
    Public Property Remission_IsChecked As Boolean
        Get
            Return Remission.HasValue
        End Get
        Set(value As Boolean)
            Dim theOriginalValue As Boolean = Remission.HasValue

            ' Unticking goes through the Remission setter, so clearing also marks the line
            ' modified and raises the Remission notification.
            If Not value Then
                Remission = Nothing
            Else
                ' With no remissions defined the message is shown and Remission stays empty, so
                ' the refreshed checkbox reads unchecked again.
                If AvailableRemissionLK.Count = 0 Then
                    DisplayMessage("Select " & Remission_Label, "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
                Else
                    ' The first lookup entry is chosen by default, and its property is announced
                    ' so a bound selector shows it.
                    Remission_RemissionLK = AvailableRemissionLK.Item(0)
                    RaisePropertyChanged("Remission_RemissionLK")
                End If

            End If

            ' Both notifications are raised on every path, so bound controls re-read the actual
            ' state after the attempt.
            RaisePropertyChanged("Remission_IsChecked")
            RaisePropertyChanged("Remission_Visible")

            ' The pre-change checkbox state is reported as the original value.
            Me.PropertyModified("Remission_IsChecked", theOriginalValue, True)
        End Set
    End Property

    Public ReadOnly Property Remission_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' List view hides a missing remission; edit-style views show it regardless so
                    ' it can be set.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewList Then
                        If Remission.HasValue = False Then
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
    Public ReadOnly Property Remission_ToolTip() As String
        Get
            ' A user-defined tooltip overrides the fixed prompt when it is non-empty.
            Dim theReturn = UserDefinedToolTip("Remission")

            If theReturn = "" Then
                theReturn = "Enter Remission"
            End If

            Return theReturn
        End Get
    End Property


    Public ReadOnly Property RemissionAmt_Formatted() As String
        Get
            Dim theOutput As String = ""

            ' Uses the hook's output if it handles RemissionAmt; otherwise the culture's currency
            ' format, e.g. 0 becomes "$0.00" under en-US.
            If (UserGetFormattedValue("RemissionAmt", theOutput) = False) Then
                theOutput = RemissionAmt.ToString("c")
            End If

            Return theOutput
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public Property RemissionAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' ItemModel first, lookup view model second; Nothing as the result becomes 0 for
                ' this Decimal.
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.RemissionAmt
                ElseIf (Me.LKDLInvoiceLineViewModel IsNot Nothing) Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("RemissionAmt")
                End If
            End If

            Return Nothing
        End Get
        Set(value As Decimal)
            Dim theOriginalValue As Decimal = ItemModel.RemissionAmt

            ' Change notifications for the amount and its formatted text depend on
            ' ChangePropertyValue reporting a change.
            If ChangePropertyValue(ItemModel.RemissionAmt, value, "RemissionAmt") Then
                Me.RaisePropertyChanged(NameOf(RemissionAmt))
                Me.RaisePropertyChanged(NameOf(RemissionAmt_Formatted))

            End If

            ' Marks the model, the attached parent collection and this view model modified on
            ' every assignment.
            ItemModel.MarkAsModified()

            If (Me.Attached) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("RemissionAmt", theOriginalValue, True)

        End Set
    End Property


    Public ReadOnly Property RemissionAmt_Label() As String
        Get
            Dim theValue As String = ""

            If (UserGetLabelDsc("RemissionAmt", theValue) = False) Then
                ' Default caption "Remission Amt" is used when no user label is supplied.
                theValue = EnsembleViewModel.GetTextString("RemissionAmt", "Remission Amt")
            End If

            Return theValue
        End Get
    End Property
    Public ReadOnly Property RemissionAmt_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewList Then

                        ' A zero remission amount is treated as absent in list view and hides the
                        ' field.
                        If RemissionAmt = Nothing Then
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
    Public ReadOnly Property RemissionAmt_ToolTip() As String
        Get
            Dim theReturn = UserDefinedToolTip("RemissionAmt")

            If theReturn = "" Then
                theReturn = "Enter RemissionAmt"
            End If

            Return theReturn
        End Get
    End Property


    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public Property DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With an item model present its DiscountCodeID is returned; an unset value comes
                ' back as an empty Guid? from either branch.
                If (ItemModel IsNot Nothing) Then
                    If ItemModel.DiscountCodeID.HasValue Then
                        Return ItemModel.DiscountCodeID
                    Else
                        Return Nothing
                    End If
                ElseIf (Me.LKDLInvoiceLineViewModel IsNot Nothing) Then
                    ' Read by name from the lookup view model when there is no item model.
                    Return LKDLInvoiceLineViewModel.GetValue(Of Guid?)("DiscountCodeID")
                End If
            End If

            Return Nothing
        End Get
        Set(value As Guid?)
            ' ItemModel must be set before assignment, because the original value is read from it
            ' directly.
            Dim theOriginalValue As Guid? = ItemModel.DiscountCodeID

            ' Only DiscountCodeID is announced on change; the checkbox and visibility
            ' notifications come from DiscountCodeID_IsChecked.
            If ChangePropertyValue(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then
                Me.RaisePropertyChanged(NameOf(DiscountCodeID))
            End If

            ' Dirty marking follows the same unconditional pattern as the other setters.
            ItemModel.MarkAsModified()

            If (Me.Attached) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("DiscountCodeID", theOriginalValue, True)

        End Set
    End Property


    Public ReadOnly Property DiscountCodeID_Label() As String
        Get
            Dim theValue As String = ""

            If (UserGetLabelDsc("DiscountCodeID", theValue) = False) Then
                ' Looked up by key with "Discount Code ID" as the fallback caption.
                theValue = EnsembleViewModel.GetTextString("DiscountCodeID", "Discount Code ID")
            End If

            Return theValue
        End Get
    End Property

    ''' <summary>
    ''' Checkbox over DiscountCodeID: ticked means a discount code reference is present.
    ''' </summary>
    Public Property DiscountCodeID_IsChecked As Boolean
        Get
            Return DiscountCodeID.HasValue
        End Get
        Set(value As Boolean)
            Dim theOriginalValue As Boolean = DiscountCodeID.HasValue

            ' Unticking assigns Nothing through the DiscountCodeID setter, so the line is marked
            ' modified as part of clearing.
            If Not value Then
                DiscountCodeID = Nothing
            Else
                ' No discount codes are available, so none can be chosen; the user is told and the
                ' reference stays empty.
                If AvailableDiscountCodeLK.Count = 0 Then
                    DisplayMessage("Select " & DiscountCodeID_Label, "No 'Discount Codes' found. Please close this form and define at least one 'Discount Code' in order to select this option")
                Else
                    ' Defaults to the first available discount code and announces the lookup
                    ' property so the selector updates.
                    DiscountCodeID_DiscountCodeLK = AvailableDiscountCodeLK.Item(0)
                    RaisePropertyChanged("DiscountCodeID_DiscountCodeLK")
                End If

            End If

            ' Raised regardless of outcome, so a tick that could not be honoured is undone in the
            ' bound checkbox.
            RaisePropertyChanged("DiscountCodeID_IsChecked")
            RaisePropertyChanged("DiscountCodeID_Visible")

            Me.PropertyModified("DiscountCodeID_IsChecked", theOriginalValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountCodeID_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In list view the field shows only when a discount code is set; other view
                    ' modes always show it unless the hook forces otherwise.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewList Then
                        If DiscountCodeID.HasValue = False Then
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
    Public ReadOnly Property DiscountCodeID_ToolTip() As String
        Get
            ' An empty or Nothing user tooltip falls back to the fixed prompt.
            Dim theReturn = UserDefinedToolTip("DiscountCodeID")

            If theReturn = "" Then
                theReturn = "Enter DiscountCodeID"
            End If

            Return theReturn
        End Get
    End Property



    Public ReadOnly Property DiscountCodeAmt_Formatted() As String
        Get
            Dim theOutput As String = ""

            ' The hook may supply the text; otherwise DiscountCodeAmt is formatted as currency for
            ' the current culture.
            If (UserGetFormattedValue("DiscountCodeAmt", theOutput) = False) Then
                theOutput = DiscountCodeAmt.ToString("c")
            End If

            Return theOutput
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public Property DiscountCodeAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The item model's amount is preferred over the lookup view model; with neither
                ' present the result is 0.
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.DiscountCodeAmt
                ElseIf (Me.LKDLInvoiceLineViewModel IsNot Nothing) Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("DiscountCodeAmt")
                End If
            End If

            Return Nothing
        End Get
        Set(value As Decimal)
            Dim theOriginalValue As Decimal = ItemModel.DiscountCodeAmt

            ' The formatted companion is re-announced together with the amount only on an actual
            ' change.
            If ChangePropertyValue(ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") Then
                Me.RaisePropertyChanged(NameOf(DiscountCodeAmt))
                Me.RaisePropertyChanged(NameOf(DiscountCodeAmt_Formatted))

            End If

            ' The modified flags are set on every assignment, whether or not the amount changed.
            ItemModel.MarkAsModified()

            If (Me.Attached) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("DiscountCodeAmt", theOriginalValue, True)

        End Set
    End Property


    Public ReadOnly Property DiscountCodeAmt_Label() As String
        Get
            Dim theValue As String = ""

            If (UserGetLabelDsc("DiscountCodeAmt", theValue) = False) Then
                ' Default caption "Discount Code Amt" applies when no user label is configured.
                theValue = EnsembleViewModel.GetTextString("DiscountCodeAmt", "Discount Code Amt")
            End If

            Return theValue
        End Get
    End Property
    Public ReadOnly Property DiscountCodeAmt_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewList Then

                        ' A zero discount-code amount hides the field in list view.
                        If DiscountCodeAmt = Nothing Then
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
    Public ReadOnly Property DiscountCodeAmt_ToolTip() As String
        Get
            Dim theReturn = UserDefinedToolTip("DiscountCodeAmt")

            If theReturn = "" Then
                theReturn = "Enter DiscountCodeAmt"
            End If

            Return theReturn
        End Get
    End Property
    ''' <summary>
    ''' The attribute carries MaxLength 255 for this text column; the setter itself does not check
    ''' the length.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public Property DiscountDsc() As String
        Get
            ' In design mode a fixed descriptive string is returned instead of reading any model.
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            Else
                ' ItemModel's text first, then the lookup view model's, then Nothing.
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.DiscountDsc
                ElseIf (Me.LKDLInvoiceLineViewModel IsNot Nothing) Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of String)("DiscountDsc")
                End If
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: the model keeps its text and no modified flag
            ' or PropertyModified call happens. An empty string, by contrast, is written and marks
            ' the line modified.
            If (value IsNot Nothing) Then
                Dim theOriginalValue As String = ItemModel.DiscountDsc

                ' The explicit Of String type argument matches the string overload; DiscountDsc is
                ' announced only when a change is reported.
                If ChangePropertyValue(Of String)(ItemModel.DiscountDsc, value, "DiscountDsc") Then

                    Me.RaisePropertyChanged(NameOf(DiscountDsc))

                End If

                ' Inside the Nothing guard, so only non-null assignments mark the model,
                ' collection and view model modified.
                ItemModel.MarkAsModified()

                If (Me.Attached) Then
                    ParentCollection.Modified = True
                End If

                Me.Modified = True

                Me.PropertyModified("DiscountDsc", theOriginalValue, True)

            End If
        End Set
    End Property


    Public ReadOnly Property DiscountDsc_Label() As String
        Get
            Dim theValue As String = ""

            If (UserGetLabelDsc("DiscountDsc", theValue) = False) Then
                ' The default caption "Discount" is the same one Discount_Label uses, so the two
                ' fields read alike unless a user label or text entry tells them apart.
                theValue = EnsembleViewModel.GetTextString("DiscountDsc", "Discount")
            End If

            Return theValue
        End Get
    End Property
    Public ReadOnly Property DiscountDsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewList Then

                        ' VB's string = treats Nothing and "" as equal, so in list view a missing
                        ' or empty description hides the field.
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
    Public ReadOnly Property DiscountDsc_ToolTip() As String
        Get
            ' Falls back to the fixed prompt when the hook returns an empty or Nothing tooltip.
            Dim theReturn = UserDefinedToolTip("DiscountDsc")

            If theReturn = "" Then
                theReturn = "Enter DiscountDsc"
            End If

            Return theReturn
        End Get
    End Property



    Public ReadOnly Property Discount_Formatted() As String
        Get
            Dim theOutput As String = ""

            ' The hook's formatted text is used when it returns True; otherwise Discount is shown
            ' in the culture's currency format.
            If (UserGetFormattedValue("Discount", theOutput) = False) Then
                theOutput = Discount.ToString("c")
            End If

            Return theOutput
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public Property Discount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The item model wins over the lookup view model; without either the getter yields
                ' 0.
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.Discount
                ElseIf (Me.LKDLInvoiceLineViewModel IsNot Nothing) Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("Discount")
                End If
            End If

            Return Nothing
        End Get
        Set(value As Decimal)
            Dim theOriginalValue As Decimal = ItemModel.Discount

            ' Discount and Discount_Formatted are re-announced only when ChangePropertyValue
            ' reports a change.
            If ChangePropertyValue(ItemModel.Discount, value, "Discount") Then
                Me.RaisePropertyChanged(NameOf(Discount))
                Me.RaisePropertyChanged(NameOf(Discount_Formatted))

            End If

            ' The modified flags are set on every assignment, as in the other setters.
            ItemModel.MarkAsModified()

            If (Me.Attached) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("Discount", theOriginalValue, True)

        End Set
    End Property


    Public ReadOnly Property Discount_Label() As String
        Get
            Dim theValue As String = ""

            If (UserGetLabelDsc("Discount", theValue) = False) Then
                ' Key "Discount" with default caption "Discount".
                theValue = EnsembleViewModel.GetTextString("Discount", "Discount")
            End If

            Return theValue
        End Get
    End Property
    Public ReadOnly Property Discount_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewList Then

                        ' A zero discount counts as empty, so list view hides it: 0 is hidden,
                        ' 5.00 is shown.
                        If Discount = Nothing Then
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
    Public ReadOnly Property Discount_ToolTip() As String
        Get
            ' Prompt fallback used only when no user-defined tooltip text exists.
            Dim theReturn = UserDefinedToolTip("Discount")

            If theReturn = "" Then
                theReturn = "Enter Discount"
            End If

            Return theReturn
        End Get
    End Property



    Public ReadOnly Property GoodsValue_Formatted() As String
        Get
            Dim theOutput As String = ""

            ' The hook may supply the text for GoodsValue; otherwise it is formatted as currency,
            ' e.g. 99.9 becomes "$99.90" under en-US.
            If (UserGetFormattedValue("GoodsValue", theOutput) = False) Then
                theOutput = GoodsValue.ToString("c")
            End If

            Return theOutput
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public Property GoodsValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' ItemModel first, then the lookup view model; Nothing becomes 0 for this Decimal.
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.GoodsValue
                ElseIf (Me.LKDLInvoiceLineViewModel IsNot Nothing) Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("GoodsValue")
                End If
            End If

            Return Nothing
        End Get
        Set(value As Decimal)
            Dim theOriginalValue As Decimal = ItemModel.GoodsValue

            ' GoodsValue_Formatted depends on this value, so both are announced when a change is
            ' reported.
            If ChangePropertyValue(ItemModel.GoodsValue, value, "GoodsValue") Then
                Me.RaisePropertyChanged(NameOf(GoodsValue))
                Me.RaisePropertyChanged(NameOf(GoodsValue_Formatted))

            End If

            ' The model, the attached collection and this view model are flagged modified even
            ' when the same value is assigned.
            ItemModel.MarkAsModified()

            If (Me.Attached) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True

            ' Reports the value read before the write as the original.
            Me.PropertyModified("GoodsValue", theOriginalValue, True)

        End Set
    End Property


    Public ReadOnly Property GoodsValue_Label() As String
        Get
            Dim theValue As String = ""

            If (UserGetLabelDsc("GoodsValue", theValue) = False) Then
                ' Default caption "Goods Value" unless the user-code hook supplies one.
                theValue = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            End If

            Return theValue
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewList Then

                        ' A goods value of zero hides the field in list view; any non-zero value,
                        ' negative included, shows it.
                        If GoodsValue = Nothing Then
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


#End Region

End Class
