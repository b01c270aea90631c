' These partial members expose each EventDelegate field to the UI as a property backed by
' ItemModel, with a read-only fallback to LKEventDelegateViewModel when no ItemModel is attached.
' Every value setter writes through ChangePropertyValue, then flags the model, the parent
' collection (when attached) and the view model as modified, and reports the old value to
' PropertyModified. Companion _Label, _ToolTip and _Formatted properties first ask the
' user-defined hooks and then fall back to language strings or format patterns. _Visible
' properties map the code from UserCodeCheckVisibility to show, hide or "show unless empty in Edit
' mode". _IsChecked toggles work by assigning the underlying property, so that setter does the
' change tracking.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel

#Region "FinishDate Extensions"
    ''' <summary>
    ''' Reads are resolved in a fixed order: design mode, then ItemModel, then the lookup view model
    ''' by property name, else Nothing.
    ''' </summary>
    Public Overrides Property FinishDate As Date?
        Get
            ' Design mode returns a fixed date without touching ItemModel or the lookup source.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FinishDate
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                ' Values from LKEventDelegateViewModel are read by property name, so the name
                ' passed must match the field name it exposes.
                Return Me.LKEventDelegateViewModel.GetValue(Of Date?)(NameOf(FinishDate))
            End If
            ' Reached only when there is no ItemModel and no lookup view model, so the field reads
            ' as unset.
            Return Nothing
        End Get
        Set(value As Date?)
            ' Without an ItemModel the assignment is dropped, because the lookup fallback is
            ' read-only here.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before the write so PropertyModified can receive it
                ' afterwards.
                Dim currentFinishDate = ItemModel.FinishDate
                ' The three notifications fire only when ChangePropertyValue returns True;
                ' Formatted and Visible are raised because both are derived from FinishDate.
                If ChangePropertyValue(ItemModel.FinishDate, value, NameOf(FinishDate)) Then
                    RaisePropertyChanged(NameOf(FinishDate))
                    RaisePropertyChanged("FinishDate_Formatted")
                    RaisePropertyChanged(NameOf(FinishDate_Visible))
                End If
                ' The modified flags and PropertyModified run even when the value did not change,
                ' so assigning the same date still marks the record dirty.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached to it.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(NameOf(FinishDate), currentFinishDate, True)
            End If
        End Set
    End Property

#Region "UserDefined Extensions FinishDate"

    Public Overrides ReadOnly Property FinishDate_Label As String
        Get
            Dim lDsc As String = ""
            ' UserGetLabelDsc fills lDsc by reference and returns True when a user-defined label
            ' exists; otherwise the language string keyed "FinishDate" is used, defaulting to
            ' "Finish Date".
            If Not (UserGetLabelDsc("FinishDate", lDsc)) Then
                lDsc = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return lDsc
        End Get
    End Property

    ''' <summary>
    ''' Checked means FinishDate has a value, so the checkbox and the date cannot disagree.
    ''' </summary>
    Public Overrides Property FinishDate_IsChecked() As Boolean
        Get
            Return FinishDate.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state before the change is kept for PropertyModified, in the same way
            ' the value setter keeps the old date.
            Dim currentChecked = Me.FinishDate.HasValue
            If value Then
                ' Checking overwrites any existing date with today's date at midnight, even when
                ' the box was already checked; the FinishDate setter then does the change
                ' tracking.
                FinishDate = Date.Now.Date
            Else
                FinishDate = Nothing
            End If
            ' IsChecked and Visible are raised here because the FinishDate setter raises them only
            ' when the value actually changed.
            RaisePropertyChanged(NameOf(FinishDate_IsChecked))
            RaisePropertyChanged(NameOf(FinishDate_Visible))
            PropertyModified(NameOf(FinishDate_IsChecked), currentChecked, True)
        End Set
    End Property

    Public Overrides ReadOnly Property FinishDate_Visible As Boolean
        Get
            ' Visibility codes: 0 hides, 1 shows, 2 shows except in Edit mode when the field is
            ' empty, and any other code hides.
            Select Case UserCodeCheckVisibility("FinishDate")
                Case 0
                    Return False
                Case 1
                    Return True
                ' Example: with code 2 and no FinishDate, Edit mode hides the field and any other
                ' view mode shows it.
                Case 2
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.FinishDate Is Nothing Then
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

    Public Overrides ReadOnly Property FinishDate_ToolTip As String
        Get
            ' The user-defined tooltip text is returned as is, and an empty result stays empty.
            Dim lDsc As String = UserDefinedToolTip("FinishDate")
            If lDsc = "" Then
                lDsc = ""
            End If
            Return lDsc
        End Get
    End Property
#End Region
#End Region

#Region "GoodsValue Extensions"
    Public ReadOnly Property GoodsValue_Formatted() As String
        Get
            Dim lDsc As String = ""
            ' A user-defined format wins; otherwise "{0:c}" formats the amount as currency in the
            ' current culture, so 1234.5 gives "$1,234.50" under en-US.
            If Not (UserGetFormattedValue("GoodsValue", lDsc)) Then
                lDsc = String.Format("{0:c}", GoodsValue)
            End If
            Return lDsc
        End Get
    End Property
    ''' <summary>
    ''' Same resolution order as FinishDate, but with no final Return: when neither ItemModel nor
    ''' the lookup view model exists, the getter ends and Visual Basic yields the Decimal default,
    ''' 0.
    ''' </summary>
    Public Overrides Property GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GoodsValue
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                Return Me.LKEventDelegateViewModel.GetValue(Of Decimal)(NameOf(GoodsValue))
            End If
        End Get
        Set(value As Decimal)
            ' Setter pattern matches FinishDate: a write through ChangePropertyValue, conditional
            ' notifications, then unconditional modification tracking.
            If ItemModel IsNot Nothing Then
                Dim currentGoodsValue = ItemModel.GoodsValue
                If ChangePropertyValue(ItemModel.GoodsValue, value, NameOf(GoodsValue)) Then
                    ' GoodsValue has no IsChecked or Visible notification here; only the value and
                    ' its formatted text are refreshed.
                    RaisePropertyChanged(NameOf(GoodsValue))
                    RaisePropertyChanged(NameOf(GoodsValue_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(NameOf(GoodsValue), currentGoodsValue, True)
            End If
        End Set
    End Property

#Region "UserDefined Extensions GoodsValue"
    Public Overrides ReadOnly Property GoodsValue_Label As String
        Get
            Dim lDsc As String = ""
            ' The label falls back to the language key "GoodsValue" with "Goods Value" as the
            ' default text.
            If Not (UserGetLabelDsc("GoodsValue", lDsc)) Then
                lDsc = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return lDsc
        End Get
    End Property

    Public Overrides ReadOnly Property GoodsValue_Visible As Boolean
        Get
            ' Codes match the other _Visible properties, but for this non-nullable amount "empty"
            ' means zero.
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Example: with code 2 in Edit mode, a GoodsValue of 0 hides the field and
                        ' 0.01 shows it.
                        If Me.GoodsValue = 0 Then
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

    Public Overrides ReadOnly Property GoodsValue_ToolTip As String
        Get
            ' The tooltip comes only from the user-defined hook; no language fallback is applied.
            Dim lDsc As String = UserDefinedToolTip("GoodsValue")
            If lDsc = "" Then
                lDsc = ""
            End If
            Return lDsc
        End Get
    End Property
#End Region
#End Region

#Region "InterestSource Extensions"
    ''' <summary>
    ''' A nullable Guid resolved like the other fields; with no source at all, the getter ends
    ''' without Return and yields Nothing.
    ''' </summary>
    Public Overrides Property InterestSource As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A missing ItemModel value is returned as Nothing rather than as any Guid.
                If ItemModel.InterestSource Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.InterestSource
                End If
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                Return Me.LKEventDelegateViewModel.GetValue(Of Guid?)(NameOf(InterestSource))
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim currentInterestSource = ItemModel.InterestSource
                If ChangePropertyValue(ItemModel.InterestSource, value, NameOf(InterestSource)) Then
                    RaisePropertyChanged(NameOf(InterestSource))
                    RaisePropertyChanged(NameOf(InterestSource_Visible))
                    ' The lookup-object property is notified as well, so bindings on the selected
                    ' lookup entry refresh when the raw ID changes.
                    RaisePropertyChanged(NameOf(Me.InterestSource_InterestSourceLK))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(NameOf(InterestSource), currentInterestSource, True)
            End If
        End Set
    End Property

#Region "UserDefined Extensions InterestSource"

    Public Overrides ReadOnly Property InterestSource_Label As String
        Get
            Dim lDsc As String = ""
            If Not (UserGetLabelDsc("InterestSource", lDsc)) Then
                lDsc = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return lDsc
        End Get
    End Property

    ''' <summary>
    ''' Checked means an InterestSource ID is present.
    ''' </summary>
    Public Overrides Property InterestSource_IsChecked() As Boolean
        Get
            Return InterestSource.HasValue
        End Get
        Set(value As Boolean)
            Dim currentChecked = Me.InterestSource.HasValue
            If value = False Then
                ' Unchecking clears the ID; the InterestSource setter then notifies the lookup
                ' property.
                InterestSource = Nothing
            Else
                ' Checking with an empty lookup list only shows a message, so the value stays
                ' Nothing and the getter still reports unchecked.
                If AvailableInterestSourceLK.Count = 0 Then
                    DisplayMessage($"Select {InterestSource_Label}", $"No 'Interest Sources' found. Please close this form and define at least one 'Interest Source' in order to select this option")
                Else
                    ' Otherwise the first available entry is selected through the lookup property,
                    ' which is notified explicitly afterwards.
                    InterestSource_InterestSourceLK = AvailableInterestSourceLK.First
                    RaisePropertyChanged(NameOf(InterestSource_InterestSourceLK))
                End If
            End If
            RaisePropertyChanged(NameOf(InterestSource_IsChecked))
            RaisePropertyChanged(NameOf(InterestSource_Visible))
            PropertyModified(NameOf(InterestSource_IsChecked), currentChecked, True)
        End Set
    End Property

    Public Overrides ReadOnly Property InterestSource_Visible As Boolean
        Get
            ' Same visibility codes; with code 2 in Edit mode, the field hides while no
            ' InterestSource ID is set.
            Select Case UserCodeCheckVisibility("InterestSource")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.InterestSource Is Nothing Then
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

    Public Overrides ReadOnly Property InterestSource_ToolTip As String
        Get
            ' The user-defined tooltip is returned unchanged, with no language fallback.
            Dim lDsc As String = UserDefinedToolTip("InterestSource")
            If lDsc = "" Then
                lDsc = ""
            End If
            Return lDsc
        End Get
    End Property
#End Region
#End Region

#Region "InviteDate Extensions"

    Public ReadOnly Property InviteDate_Formatted() As String
        Get
            Dim lDsc As String = ""
            ' A user-defined format wins; otherwise a set date is shown as day, abbreviated month
            ' name and two-digit year in the UI culture, and an unset date gives an empty string.
            If Not (UserGetFormattedValue("InviteDate", lDsc)) Then
                If InviteDate IsNot Nothing Then
                    lDsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteDate)
                End If
            End If
            Return lDsc
        End Get
    End Property
    ''' <summary>
    ''' Resolved like FinishDate; with no source at all, the getter ends without Return and yields
    ''' Nothing.
    ''' </summary>
    Public Overrides Property InviteDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate($"01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.InviteDate Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.InviteDate
                End If
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                Return Me.LKEventDelegateViewModel.GetValue(Of Date?)(NameOf(InviteDate))
            End If
        End Get
        Set(value As Date?)
            ' Assignments are tracked only on ItemModel, and Formatted and Visible are refreshed
            ' when the date changes.
            If ItemModel IsNot Nothing Then
                Dim currentInviteDate = ItemModel.InviteDate
                If ChangePropertyValue(ItemModel.InviteDate, value, NameOf(InviteDate)) Then
                    RaisePropertyChanged(NameOf(InviteDate))
                    RaisePropertyChanged(NameOf(InviteDate_Formatted))
                    RaisePropertyChanged(NameOf(InviteDate_Visible))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(NameOf(InviteDate), currentInviteDate, True)
            End If
        End Set
    End Property

#Region "UserDefined Extensions InviteDate"

    Public Overrides ReadOnly Property InviteDate_Label As String
        Get
            Dim lDsc As String = ""
            ' The label falls back to the language key "InviteDate" with "Invite Date" as the
            ' default text.
            If Not (UserGetLabelDsc("InviteDate", lDsc)) Then
                lDsc = XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
            End If
            Return lDsc
        End Get
    End Property

    ''' <summary>
    ''' Checked mirrors InviteDate.HasValue.
    ''' </summary>
    Public Overrides Property InviteDate_IsChecked() As Boolean
        Get
            Return InviteDate.HasValue
        End Get
        Set(value As Boolean)
            Dim currentChecked = Me.InviteDate.HasValue
            If value Then
                ' Checking stamps today's date with the time stripped, replacing any earlier
                ' invite date.
                InviteDate = Date.Now.Date
            Else
                InviteDate = Nothing
            End If
            RaisePropertyChanged(NameOf(InviteDate_IsChecked))
            RaisePropertyChanged(NameOf(InviteDate_Visible))
            PropertyModified(NameOf(InviteDate_IsChecked), currentChecked, True)
        End Set
    End Property

    Public Overrides ReadOnly Property InviteDate_Visible As Boolean
        Get
            ' Same codes as the other dates; with code 2, an empty InviteDate hides the field only
            ' in Edit mode.
            Select Case UserCodeCheckVisibility("InviteDate")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then

                        If Me.InviteDate Is Nothing Then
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

    Public Overrides ReadOnly Property InviteDate_ToolTip As String
        Get
            ' The tooltip comes only from the user-defined hook.
            Dim lDsc As String = UserDefinedToolTip("InviteDate")
            If lDsc = "" Then
                lDsc = ""
            End If
            Return lDsc
        End Get
    End Property
#End Region
#End Region

#Region "InvoiceTransID Extensions"
    ''' <summary>
    ''' A nullable Guid resolved in the same order as the other fields, yielding Nothing when no
    ''' source exists.
    ''' </summary>
    Public Overrides Property InvoiceTransID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.InvoiceTransID Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.InvoiceTransID
                End If
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                Return Me.LKEventDelegateViewModel.GetValue(Of Guid?)(NameOf(InvoiceTransID))
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim currentInvoiceTransID = ItemModel.InvoiceTransID
                If ChangePropertyValue(ItemModel.InvoiceTransID, value, NameOf(InvoiceTransID)) Then
                    RaisePropertyChanged(NameOf(InvoiceTransID))
                    RaisePropertyChanged(NameOf(InvoiceTransID_Visible))
                    ' The invoice lookup property is notified together with the raw ID so the
                    ' displayed invoice follows ID changes.
                    RaisePropertyChanged(NameOf(Me.InvoiceTransID_DLInvoiceLK))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(NameOf(InvoiceTransID), currentInvoiceTransID, True)
            End If
        End Set
    End Property

#Region "UserDefined Extensions InvoiceTransID"

    Public Overrides ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim lDsc As String = ""
            ' The label falls back to the language key "InvoiceTransID" with "Invoice Trans ID" as
            ' the default text.
            If Not (UserGetLabelDsc("InvoiceTransID", lDsc)) Then
                lDsc = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return lDsc
        End Get
    End Property

    ''' <summary>
    ''' Checked reports whether an invoice transaction ID is present.
    ''' </summary>
    Public Overrides Property InvoiceTransID_IsChecked() As Boolean
        Get
            Return InvoiceTransID.HasValue
        End Get
        Set(value As Boolean)
            Dim currentChecked = Me.InvoiceTransID.HasValue
            ' Only unchecking changes data, by clearing the ID; checking assigns nothing, so the
            ' getter keeps reflecting the current ID.
            If value = False Then
                InvoiceTransID = Nothing
            End If
            RaisePropertyChanged(NameOf(InvoiceTransID_IsChecked))
            RaisePropertyChanged(NameOf(InvoiceTransID_Visible))
            PropertyModified(NameOf(InvoiceTransID_IsChecked), currentChecked, True)
        End Set
    End Property

    Public Overrides ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            ' With code 2 in Edit mode, the field is hidden while no invoice transaction ID is
            ' set.
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.InvoiceTransID Is Nothing Then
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

    Public Overrides ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim lDsc As String = UserDefinedToolTip("InvoiceTransID")
            If lDsc = "" Then
                ' Unlike the other tooltips, an empty user-defined tooltip falls back to the
                ' language key "InvoiceTransID_ToolTip", whose default is empty.
                lDsc = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "")
            End If
            Return lDsc
        End Get
    End Property
#End Region
#End Region

#Region "LeadDelegateQty Extensions"

#Region "UserDefined Extensions LeadDelegateQty"


    Public Overrides ReadOnly Property LeadDelegateQty_Visible As Boolean
        Get
            ' Visibility codes as elsewhere; a quantity of zero counts as empty.
            Select Case UserCodeCheckVisibility("LeadDelegateQty")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Example: with code 2 in Edit mode, a LeadDelegateQty of 0 hides the
                        ' field and 1 shows it.
                        If Me.LeadDelegateQty = 0 Then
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
#End Region

#Region "LeaveReason Extensions"

#Region "UserDefined Extensions LeaveReason"


    ''' <summary>
    ''' Checked mirrors LeaveReason.HasValue; LeaveReason is nullable.
    ''' </summary>
    Public Overrides Property LeaveReason_IsChecked() As Boolean
        Get
            Return LeaveReason.HasValue
        End Get
        Set(value As Boolean)
            Dim currentChecked = Me.LeaveReason.HasValue
            If value = False Then
                ' Unchecking clears LeaveReason.
                LeaveReason = Nothing
            Else
                ' With no leave reasons defined, only a message is shown and LeaveReason stays
                ' unset.
                If AvailableLeaveReasonLK.Count = 0 Then
                    DisplayMessage($"Select {LeaveReason_Label}", $"No 'Leave Reasons' found. Please close this form and define at least one 'Leave Reason' in order to select this option")
                Else
                    ' Otherwise the first available leave reason becomes the selection, and its
                    ' lookup property is notified.
                    LeaveReason_LeaveReasonLK = AvailableLeaveReasonLK.First
                    RaisePropertyChanged(NameOf(LeaveReason_LeaveReasonLK))
                End If
            End If
            RaisePropertyChanged(NameOf(LeaveReason_IsChecked))
            RaisePropertyChanged(NameOf(LeaveReason_Visible))
            ' The checked state captured before the change is reported, whatever branch ran.
            PropertyModified(NameOf(LeaveReason_IsChecked), currentChecked, True)
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveReason_Visible As Boolean
        Get
            ' With code 2 in Edit mode, the field is hidden while LeaveReason is Nothing, and it
            ' is shown in other modes.
            Select Case UserCodeCheckVisibility("LeaveReason")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.LeaveReason Is Nothing Then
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
#End Region

#Region "LeaveReasonInfo Extensions"
#End Region
End Class 'EventDelegateViewModel
