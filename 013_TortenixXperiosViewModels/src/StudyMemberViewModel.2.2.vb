' Exposes study-member fields (invite and leave-request dates, invoice transaction, leave reason,
' free-text leave info and notes) as bindable properties. Each field also has companion label,
' formatted-text, visibility, checkbox and tooltip properties. Getters read from ItemModel when
' present, otherwise look the value up by name on LKStudyMemberViewModel, and return a fixed
' placeholder in design mode. Setters write only into ItemModel, raise change notifications for
' the dependent companion properties, and flag the model, its parent collection and this view
' model as modified. User-code hooks get the first chance to supply labels, formatted text,
' tooltips and visibility before the default logic runs.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

#Region "Properties"

#Region "Plain Properties"

    ' FinishDate Property
    Public Overrides ReadOnly Property FinishDate_ToolTip As String
        Get
            ' The FinishDate tooltip is whatever UserDefinedToolTip returns for "FinishDate".
            ' Unlike InvoiceTransID_ToolTip, it has no language-string fallback, so an empty
            ' result stays empty.
            Dim ToolTip As String = Me.UserDefinedToolTip("FinishDate")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip
        End Get
    End Property

    ' InviteDate Property
    Public ReadOnly Property InviteDate_Formatted As String
        Get
            Dim Value As String = ""
            ' When UserGetFormattedValue returns True, user code has put the display text in
            ' Value, which is returned verbatim and skips the default format.
            If Me.UserGetFormattedValue("InviteDate", Value) Then Return Value
            ' Without an override, an empty date gives an empty string. Otherwise the date is
            ' shown as a two-digit day, abbreviated month name and two-digit year joined by
            ' hyphens, with the month name taken from CurrentUICulture rather than CurrentCulture.
            Return If(Me.InviteDate Is Nothing, "", String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.InviteDate))
        End Get
    End Property

    ''' <summary>
    ''' The source order matters: ItemModel wins over the lookup view model, so when both exist the
    ''' editable model's value is shown.
    ''' </summary>
    Public Overrides Property InviteDate As Nullable(Of Date)
        Get
            ' Design mode returns a fixed sample date, so the designer shows a filled field
            ' without any model.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If (Me.ItemModel IsNot Nothing) Then Return Me.ItemModel.InviteDate
            ' With no ItemModel, the value is read by name from LKStudyMemberViewModel, so the
            ' string must match that source's property name exactly.
            If (Me.LKStudyMemberViewModel IsNot Nothing) Then Return Me.LKStudyMemberViewModel.GetValue(Of Nullable(Of Date))("InviteDate")
            Return Nothing
        End Get
        Set
            ' The setter acts only on ItemModel, so a view model backed solely by
            ' LKStudyMemberViewModel drops assignments without any error.
            If (Me.ItemModel IsNot Nothing) Then
                ' OldValue is captured before ChangePropertyValue so that PropertyModified
                ' receives the previous value, not the new one.
                Dim OldValue = Me.ItemModel.InviteDate
                ' The dependent notifications fire only when ChangePropertyValue reports a change,
                ' so bound Formatted and Visible values refresh together with the date.
                If Me.ChangePropertyValue(Me.ItemModel.InviteDate, Value, "InviteDate") Then
                    Me.RaisePropertyChanged("InviteDate")
                    Me.RaisePropertyChanged("InviteDate_Formatted")
                    Me.RaisePropertyChanged("InviteDate_Visible")
                End If
                ' These modification steps run whether or not the value changed. Assigning the
                ' same date again still marks the model, the parent collection (when Attached) and
                ' this view model as modified, and still calls PropertyModified.
                Me.ItemModel.MarkAsModified()
                ' ParentCollection is touched only when Attached, so a detached item flags itself
                ' without reaching a collection.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("InviteDate", OldValue)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property InviteDate_Label As String
        Get
            Dim Value As String = ""
            ' When UserGetLabelDsc returns True, user code has supplied the caption. Otherwise the
            ' language string keyed "InviteDate" is used, with the English text as its default.
            If Me.UserGetLabelDsc("InviteDate", Value) Then Return Value
            Return XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
        End Get
    End Property

    ''' <summary>
    ''' This is the checkbox view of InviteDate: checked means a date is present.
    ''' </summary>
    Public Overrides Property InviteDate_IsChecked As Boolean
        Get
            Return (Me.InviteDate IsNot Nothing)
        End Get
        Set
            Dim OldValue = (Me.InviteDate IsNot Nothing)
            ' Checking stamps today's date with the time part removed, replacing any existing
            ' date; unchecking clears it. The CType to Nullable(Of Date) makes the If expression
            ' nullable; a bare Nothing would be typed as Date and become Date.MinValue instead of
            ' an empty value.
            Me.InviteDate = If(Value, Date.Now.Date, CType(Nothing, Nullable(Of Date)))
            ' The assignment above already went through the InviteDate setter, which raised
            ' InviteDate, InviteDate_Formatted and InviteDate_Visible if the date changed. This
            ' line adds the notification for the checkbox itself.
            Me.RaisePropertyChanged("InviteDate_IsChecked")
            Me.RaisePropertyChanged("InviteDate_Visible")
            ' This is recorded under "InviteDate_IsChecked" with the old Boolean, separately from
            ' the entry the InviteDate setter already recorded.
            Me.PropertyModified("InviteDate_IsChecked", OldValue)
        End Set
    End Property

    Public Overrides ReadOnly Property InviteDate_Visible As Boolean
        Get
            ' A FalseExpression or TrueExpression result from user code forces the answer
            ' outright; only a Normal result falls through to the default rule.
            Select Case Me.UserCodeCheckVisibility("InviteDate") ' Determines if the user code has specified a value
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseExpression : Return False ' User Define set view mode to False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueExpression : Return True  ' User Define set view mode to True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' In Normal view mode an empty date hides the field; in any other view mode
                    ' the field shows even when empty. For example, Normal with InviteDate Nothing
                    ' gives False, while another view mode with InviteDate Nothing gives True.
                    Return If((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal AndAlso Me.InviteDate Is Nothing), False, True)
                Case Else
                    ' Any other CheckVisibilityEnum result hides the field.
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property InviteDate_ToolTip As String
        Get
            ' The user-defined tooltip is returned as is, with no language-string fallback.
            Dim ToolTip As String = Me.UserDefinedToolTip("InviteDate")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip
        End Get
    End Property

    ' InvoiceTransID Property
    Public Overrides Property InvoiceTransID As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed placeholder Guid instead of reading any model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (Me.ItemModel IsNot Nothing) Then Return Me.ItemModel.InvoiceTransID
            If (Me.LKStudyMemberViewModel IsNot Nothing) Then Return Me.LKStudyMemberViewModel.GetValue(Of Nullable(Of Guid))("InvoiceTransID")
            Return Nothing
        End Get
        Set
            If (Me.ItemModel IsNot Nothing) Then
                Dim OldValue = Me.ItemModel.InvoiceTransID
                ' Raising InvoiceTransID_InvoiceTransIDLK lets a bound lookup selection refresh
                ' when the raw ID changes.
                If Me.ChangePropertyValue(Me.ItemModel.InvoiceTransID, Value, "InvoiceTransID") Then
                    Me.RaisePropertyChanged("InvoiceTransID")
                    Me.RaisePropertyChanged("InvoiceTransID_Visible")
                    Me.RaisePropertyChanged("InvoiceTransID_InvoiceTransIDLK")
                End If
                ' As with InviteDate, these flags are set even when the ID was unchanged.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("InvoiceTransID", OldValue)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim Value As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID", Value) Then Return Value
            Return XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
        End Get
    End Property

    ''' <summary>
    ''' Checked means an invoice transaction ID is present.
    ''' </summary>
    Public Overrides Property InvoiceTransID_IsChecked As Boolean
        Get
            Return (Me.InvoiceTransID IsNot Nothing)
        End Get
        Set
            Dim OldValue = (Me.InvoiceTransID IsNot Nothing)
            ' Only unchecking changes the value, by clearing the ID. Checking assigns nothing, so
            ' while the ID is still Nothing the getter keeps returning False. The notification
            ' raised below then makes a bound checkbox read back as unchecked.
            If Not Value Then
                Me.InvoiceTransID = Nothing
            End If
            Me.RaisePropertyChanged("InvoiceTransID_IsChecked")
            Me.RaisePropertyChanged("InvoiceTransID_Visible")
            Me.PropertyModified("InvoiceTransID_IsChecked", OldValue)
        End Set
    End Property

    Public Overrides ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID") ' Determines if the user code has specified a value
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseExpression : Return False ' User Define set view mode to False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueExpression : Return True  ' User Define set view mode to True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' The rule is the same as for InviteDate_Visible: the field is hidden only in
                    ' Normal view mode with no ID.
                    Return If((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal AndAlso Me.InvoiceTransID Is Nothing), False, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("InvoiceTransID")
            ' Unlike most tooltips here, an empty user-defined tooltip falls back to the language
            ' string "InvoiceTransID_ToolTip", whose default is empty.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "")
            Return ToolTip
        End Get
    End Property

    ' LeaveReason Property
    Public Overrides Property LeaveReason As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (Me.ItemModel IsNot Nothing) Then Return Me.ItemModel.LeaveReason
            If (Me.LKStudyMemberViewModel IsNot Nothing) Then Return Me.LKStudyMemberViewModel.GetValue(Of Nullable(Of Guid))("LeaveReason")
            Return Nothing
        End Get
        Set
            If (Me.ItemModel IsNot Nothing) Then
                Dim OldValue = Me.ItemModel.LeaveReason
                ' Raising LeaveReason_LeaveReasonLK keeps a bound lookup selection in step with
                ' the stored Guid.
                If Me.ChangePropertyValue(Me.ItemModel.LeaveReason, Value, "LeaveReason") Then
                    Me.RaisePropertyChanged("LeaveReason")
                    Me.RaisePropertyChanged("LeaveReason_Visible")
                    Me.RaisePropertyChanged("LeaveReason_LeaveReasonLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("LeaveReason", OldValue)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveReason_Label As String
        Get
            Dim Value As String = ""
            If Me.UserGetLabelDsc("LeaveReason", Value) Then Return Value
            Return XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
        End Get
    End Property

    ''' <summary>
    ''' Checked means a leave reason is selected.
    ''' </summary>
    Public Overrides Property LeaveReason_IsChecked As Boolean
        Get
            Return (Me.LeaveReason IsNot Nothing)
        End Get
        Set
            Dim OldValue = (Me.LeaveReason IsNot Nothing)
            ' Unchecking clears the reason.
            If Not Value Then
                Me.LeaveReason = Nothing
            ElseIf AvailableLeaveReasonLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & LeaveReason_Label, "No 'Leave Reasons' found. Please close this form and define at least one 'Leave Reason' in order to select this option")
            Else
                ' Otherwise the first available reason is selected through
                ' LeaveReason_LeaveReasonLK, instead of the Guid being set directly.
                LeaveReason_LeaveReasonLK = AvailableLeaveReasonLK(0)
                Me.RaisePropertyChanged("LeaveReason_LeaveReasonLK")
            End If
            ' These notifications run on every branch, including the one that only showed a
            ' message.
            Me.RaisePropertyChanged("LeaveReason_IsChecked")
            Me.RaisePropertyChanged("LeaveReason_Visible")
            Me.PropertyModified("LeaveReason_IsChecked", OldValue)
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveReason_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason") ' Determines if the user code has specified a value
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseExpression : Return False ' User Define set view mode to False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueExpression : Return True  ' User Define set view mode to True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' The field is hidden only in Normal view mode with no reason selected.
                    Return If((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal AndAlso Me.LeaveReason Is Nothing), False, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReason_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("LeaveReason")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip
        End Get
    End Property

    ' LeaveReasonInfo Property
    Public Overrides Property LeaveReasonInfo As String
        Get
            ' Design mode returns placeholder text instead of reading any model.
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            If (Me.ItemModel IsNot Nothing) Then Return Me.ItemModel.LeaveReasonInfo
            If (Me.LKStudyMemberViewModel IsNot Nothing) Then Return Me.LKStudyMemberViewModel.GetValue(Of String)("LeaveReasonInfo")
            Return Nothing
        End Get
        Set
            ' A Nothing value is ignored, as is a missing ItemModel, so this text cannot be reset
            ' to Nothing through the setter. Assigning an empty string is how it gets cleared.
            If (Value IsNot Nothing) AndAlso (Me.ItemModel IsNot Nothing) Then
                Dim OldValue = Me.ItemModel.LeaveReasonInfo
                ' Only LeaveReasonInfo itself is re-notified; no companion property is raised.
                If Me.ChangePropertyValue(Me.ItemModel.LeaveReasonInfo, Value, "LeaveReasonInfo") Then
                    Me.RaisePropertyChanged("LeaveReasonInfo")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("LeaveReasonInfo", OldValue)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Dim Value As String = ""
            If Me.UserGetLabelDsc("LeaveReasonInfo", Value) Then Return Value
            Return XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReasonInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReasonInfo") ' Determines if the user code has specified a value
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseExpression : Return False ' User Define set view mode to False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueExpression : Return True  ' User Define set view mode to True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' In VB, comparing a string to "" with = treats Nothing as equal to empty.
                    ' Both missing and empty text therefore hide the field in Normal view mode.
                    Return If((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal AndAlso Me.LeaveReasonInfo = ""), False, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("LeaveReasonInfo")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip
        End Get
    End Property

    ' LeaveRequestDate Property
    Public ReadOnly Property LeaveRequestDate_Formatted As String
        Get
            Dim Value As String = ""
            If Me.UserGetFormattedValue("LeaveRequestDate", Value) Then Return Value
            ' The formatting is the same as InviteDate_Formatted: the user-code override first,
            ' then the UI-culture pattern.
            Return If(Me.LeaveRequestDate Is Nothing, "", String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LeaveRequestDate))
        End Get
    End Property

    ''' <summary>
    ''' LeaveRequestDate follows the same source order and setter steps as InviteDate.
    ''' </summary>
    Public Overrides Property LeaveRequestDate As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If (Me.ItemModel IsNot Nothing) Then Return Me.ItemModel.LeaveRequestDate
            If (Me.LKStudyMemberViewModel IsNot Nothing) Then Return Me.LKStudyMemberViewModel.GetValue(Of Nullable(Of Date))("LeaveRequestDate")
            Return Nothing
        End Get
        Set
            If (Me.ItemModel IsNot Nothing) Then
                Dim OldValue = Me.ItemModel.LeaveRequestDate
                If Me.ChangePropertyValue(Me.ItemModel.LeaveRequestDate, Value, "LeaveRequestDate") Then
                    Me.RaisePropertyChanged("LeaveRequestDate")
                    Me.RaisePropertyChanged("LeaveRequestDate_Formatted")
                    Me.RaisePropertyChanged("LeaveRequestDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("LeaveRequestDate", OldValue)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim Value As String = ""
            If Me.UserGetLabelDsc("LeaveRequestDate", Value) Then Return Value
            Return XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
        End Get
    End Property

    Public Overrides Property LeaveRequestDate_IsChecked As Boolean
        Get
            Return (Me.LeaveRequestDate IsNot Nothing)
        End Get
        Set
            Dim OldValue = (Me.LeaveRequestDate IsNot Nothing)
            ' Checking stamps today's date, replacing any existing one; unchecking clears it. The
            ' nullable cast is needed for the same reason as in InviteDate_IsChecked.
            Me.LeaveRequestDate = If(Value, Date.Now.Date, CType(Nothing, Nullable(Of Date)))
            Me.RaisePropertyChanged("LeaveRequestDate_IsChecked")
            Me.RaisePropertyChanged("LeaveRequestDate_Visible")
            Me.PropertyModified("LeaveRequestDate_IsChecked", OldValue)
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveRequestDate") ' Determines if the user code has specified a value
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseExpression : Return False ' User Define set view mode to False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueExpression : Return True  ' User Define set view mode to True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    Return If((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal AndAlso Me.LeaveRequestDate Is Nothing), False, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("LeaveRequestDate")
            ' When user code gives no tooltip, this falls back to the language string
            ' "LeaveRequestDate_ToolTip".
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "")
            Return ToolTip
        End Get
    End Property

    ' LeaveRequestInfo Property
    Public Overrides Property LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            If (Me.ItemModel IsNot Nothing) Then Return Me.ItemModel.LeaveRequestInfo
            If (Me.LKStudyMemberViewModel IsNot Nothing) Then Return Me.LKStudyMemberViewModel.GetValue(Of String)("LeaveRequestInfo")
            Return Nothing
        End Get
        Set
            ' As with LeaveReasonInfo, a Nothing value is ignored, so the text can only be cleared
            ' with an empty string.
            If (Value IsNot Nothing) AndAlso (Me.ItemModel IsNot Nothing) Then
                Dim OldValue = Me.ItemModel.LeaveRequestInfo
                If Me.ChangePropertyValue(Me.ItemModel.LeaveRequestInfo, Value, "LeaveRequestInfo") Then
                    Me.RaisePropertyChanged("LeaveRequestInfo")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("LeaveRequestInfo", OldValue)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim Value As String = ""
            If Me.UserGetLabelDsc("LeaveRequestInfo", Value) Then Return Value
            Return XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveRequestInfo") ' Determines if the user code has specified a value
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseExpression : Return False ' User Define set view mode to False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueExpression : Return True  ' User Define set view mode to True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' Nothing and empty text both count as empty here.
                    Return If((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal AndAlso Me.LeaveRequestInfo = ""), False, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("LeaveRequestInfo")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip
        End Get
    End Property

    ' Notes (String) Property
    Public Overrides Property Notes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            If (Me.ItemModel IsNot Nothing) Then Return Me.ItemModel.Notes
            If (Me.LKStudyMemberViewModel IsNot Nothing) Then Return Me.LKStudyMemberViewModel.GetValue(Of String)("Notes")
            Return Nothing
        End Get
        Set
            ' The Notes setter ignores Nothing and a missing ItemModel. Assigning "" still goes
            ' through and flags the item as modified.
            If (Value IsNot Nothing) AndAlso (Me.ItemModel IsNot Nothing) Then
                Dim OldValue = Me.ItemModel.Notes
                If Me.ChangePropertyValue(Me.ItemModel.Notes, Value, "Notes") Then
                    Me.RaisePropertyChanged("Notes")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Notes", OldValue)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Notes_Label As String
        Get
            Dim Value As String = ""
            If Me.UserGetLabelDsc("Notes", Value) Then Return Value
            Return XperiosLanguage.GetLanguageString("Notes", "Notes")
        End Get
    End Property

    Public Overrides ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Notes") ' Determines if the user code has specified a value
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseExpression : Return False ' User Define set view mode to False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueExpression : Return True  ' User Define set view mode to True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' Missing or empty notes hide the field only in Normal view mode.
                    Return If((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal AndAlso Me.Notes = ""), False, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Notes_ToolTip As String
        Get
            ' The user-defined tooltip is returned with no language-string fallback.
            Dim ToolTip As String = Me.UserDefinedToolTip("Notes")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip
        End Get
    End Property

#End Region ' Plain Properties 

#End Region ' Properties


End Class
