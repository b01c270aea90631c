' Exposes one group member's fields to a bound view. Each field has a value property that reads
' and writes the underlying ItemModel, plus companion _Label, _Visible and _ToolTip properties,
' and _IsChecked or _Formatted ones where needed. Getters try design mode first, then ItemModel,
' then LKGroupMemberViewModel, and return Nothing when none applies. Setters write only into
' ItemModel and raise notifications for the field and the companions that read it. They then flag
' the item, its parent collection when attached, and this view model as modified before passing
' the old value to PropertyModified. Labels, tooltips and visibility consult user-defined
' overrides before application rules and language strings.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.XperiosEnums
Imports Tortenix.Xperios.ViewModels.XperiosLanguage
Imports Tortenix.Xperios.Shared.ViewModels.XperiosMessageBox

Partial Public Class GroupMemberViewModel

    ''' <summary>
    ''' Only the user override decides this flag: Hidden gives False, Visible and
    ''' UseApplicationRules both give True, and any other result gives False. No value check
    ''' applies, unlike the field visibility properties below.
    ''' </summary>
    Public ReadOnly Property Status_Progressing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Progressing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseApplicationRules
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            ' A user-defined tooltip wins. The language lookup runs only when that comes back
            ' empty, with the status-code legend as its fallback text.
            Dim ReturnValue As String = UserDefinedToolTip("Status")

            If ReturnValue = "" Then ReturnValue = GetLanguageString("Status_ToolTip", "W-Waiting List,A-Active,C-Cancelled,R-Request Cancellation")

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable subject key. Reads come from ItemModel, or failing that from LKGroupMemberViewModel
    ''' under the property's name, and are Nothing when neither exists.
    ''' </summary>
    <VSEditor("tblGroupMember", NameOf(Subject))>
    Public Property Subject As Guid?
        Get
            ' Design mode is checked before ItemModel, so a fixed value comes back even when no
            ' model is loaded.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                If ItemModel.Subject.HasValue Then Return ItemModel.Subject Else Return Nothing
            ElseIf Not LKGroupMemberViewModel Is Nothing Then
                ' Used only when no ItemModel is attached; the value is looked up under the
                ' property's own name.
                Return LKGroupMemberViewModel.GetValue(Of Guid?)(NameOf(Subject))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Without an ItemModel there is nowhere to store the value, so the assignment is
            ' dropped. This includes items whose getter reads from LKGroupMemberViewModel.
            If ItemModel Is Nothing Then Exit Property

            ' Captured before ChangePropertyValue runs, so PropertyModified receives the value as
            ' it was before the assignment.
            Dim tmpOldVal = ItemModel.Subject

            ' Notifications fire only when ChangePropertyValue reports a change. Subject_Visible
            ' is raised too because its rule reads Subject, and the lookup selection is refreshed
            ' alongside.
            If ChangePropertyValue(Of Guid?)(ItemModel.Subject, value, NameOf(Subject)) Then
                RaisePropertyChanged(NameOf(Subject))
                RaisePropertyChanged(NameOf(Subject_Visible))
                RaisePropertyChanged(NameOf(Subject_SubjectLK))
            End If

            ' These flags are set whether or not the value changed. Assigning the current value
            ' again still marks the model, the attached parent collection and this view model as
            ' modified.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True

            ' Called last, after the model and flags are updated, with the value captured before
            ' the change.
            PropertyModified(Of Guid?)(NameOf(Subject), tmpOldVal, True)
        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim Result As String = ""

            ' UserGetLabelDsc fills Result when a user-defined label exists. Otherwise the
            ' language string keyed by the property name is used, with the name itself as fallback
            ' text.
            If Not UserGetLabelDsc(NameOf(Subject), Result) Then Result = GetLanguageString(NameOf(Subject), NameOf(Subject))

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether Subject is set. The getter derives from Subject, so no separate
    ''' flag is stored.
    ''' </summary>
    Public Property Subject_IsChecked As Boolean
        Get
            Return Subject.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Read before any change, so PropertyModified reports the checkbox state as it was.
            Dim tmpPreviousValue As Boolean = Subject.HasValue

            If value = False Then
                ' Unchecking clears Subject through its setter, which performs the model update
                ' and modified flags.
                Subject = Nothing
            Else
                ' Checking needs a subject to pick. With none available, the message is shown and
                ' Subject stays Nothing, so the getter keeps returning False.
                If AvailableSubjectLK.Count = 0 Then
                    DisplayMessage($"Select {Subject_Label}", "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
                Else
                    ' Checking defaults the selection to the first entry of AvailableSubjectLK.
                    Subject_SubjectLK = AvailableSubjectLK(0)
                    RaisePropertyChanged(NameOf(Subject_SubjectLK))
                End If
            End If

            ' Raised on every path, including the no-subjects case, so a checkbox the user ticked
            ' re-reads the getter and shows False again.
            RaisePropertyChanged(NameOf(Subject_IsChecked))   'Required. Does not automatically connect to underlying property
            RaisePropertyChanged(NameOf(Subject_Visible))
            PropertyModified(Of Boolean)(NameOf(Subject_IsChecked), tmpPreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User override first. Under application rules, ViewItem mode hides an unset Subject and every
    ''' other view mode shows the field. Example: ViewItem with Subject Nothing gives False, while
    ''' the same item in another mode gives True.
    ''' </summary>
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseApplicationRules
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewItem Then
                        If Subject.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                ' Any visibility result not matched above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Subject_ToolTip As String
        Get
            ' Only a user-defined tooltip is used here; there is no language fallback, unlike
            ' Status_ToolTip.
            Dim ReturnValue As String = UserDefinedToolTip("Subject")

            If ReturnValue = "" Then ReturnValue = ""

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Same read order and write path as Subject: design mode, ItemModel, then
    ''' LKGroupMemberViewModel by name, with writes going only to ItemModel.
    ''' </summary>
    Public Overrides Property Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                If ItemModel.Subsidy.HasValue Then Return ItemModel.Subsidy Else Return Nothing
            ElseIf Not LKGroupMemberViewModel Is Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of Guid?)(NameOf(Subsidy))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Dropped when no ItemModel is attached, so the flags below are not touched either.
            If ItemModel Is Nothing Then Exit Property

            Dim tmpOldVal = ItemModel.Subsidy

            ' Subsidy_Visible and Subsidy_SubsidyLK depend on this value and are refreshed only on
            ' an actual change.
            If ChangePropertyValue(Of Guid?)(ItemModel.Subsidy, value, NameOf(Subsidy)) Then
                RaisePropertyChanged(NameOf(Subsidy))
                RaisePropertyChanged(NameOf(Subsidy_Visible))
                RaisePropertyChanged(NameOf(Subsidy_SubsidyLK))
            End If

            ' Set even when the value was unchanged.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True

            PropertyModified(Of Guid?)(NameOf(Subsidy), tmpOldVal, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Subsidy_Label As String
        Get
            Dim Result As String = ""

            ' A user label wins, then the language string keyed by the property name, with the
            ' name itself as fallback text.
            If Not UserGetLabelDsc(NameOf(Subsidy), Result) Then Result = GetLanguageString(NameOf(Subsidy), NameOf(Subsidy))

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Checked state derives from Subsidy.HasValue; checking and unchecking work like
    ''' Subject_IsChecked.
    ''' </summary>
    Public Overrides Property Subsidy_IsChecked As Boolean
        Get
            Return Subsidy.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim tmpPreviousValue As Boolean = Subsidy.HasValue

            If value = False Then
                Subsidy = Nothing
            Else
                ' With no subsidies to choose from, a message is shown and Subsidy stays Nothing.
                ' Otherwise the first entry of AvailableSubsidyLK becomes the selection.
                If AvailableSubsidyLK.Count = 0 Then
                    DisplayMessage($"Select {Subsidy_Label}", "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")
                Else
                    Subsidy_SubsidyLK = AvailableSubsidyLK(0)
                    RaisePropertyChanged(NameOf(Subsidy_SubsidyLK))
                End If
            End If

            ' Raised on both paths, so the bound checkbox re-reads HasValue after a check is
            ' refused.
            RaisePropertyChanged(NameOf(Subsidy_IsChecked))   'Required. Does not automatically connect to underlying property
            RaisePropertyChanged(NameOf(Subsidy_Visible))
            PropertyModified(Of Boolean)(NameOf(Subsidy_IsChecked), tmpPreviousValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Subsidy_Visible As Boolean
        Get
            ' Under application rules, ViewItem mode hides an unset Subsidy and other modes always
            ' show it. Unmatched results hide it.
            Select Case UserCodeCheckVisibility("Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseApplicationRules
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewItem Then
                        If Subsidy.HasValue = False Then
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

    Public Overrides ReadOnly Property Subsidy_ToolTip As String
        Get
            ' User-defined tooltip only, with no language fallback.
            Dim ReturnValue As String = UserDefinedToolTip("Subsidy")

            If ReturnValue = "" Then ReturnValue = ""

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property SubsidyAmt_Formatted As String
        Get
            Dim Result As String = ""

            ' A user-defined format wins. Otherwise the amount is formatted as currency for the
            ' current culture, for example 1250.5 becomes $1,250.50 under en-US.
            If Not UserGetFormattedValue(NameOf(SubsidyAmt), Result) Then Result = String.Format("{0:c}", SubsidyAmt)

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable amount; design mode returns 1. With neither ItemModel nor
    ''' LKGroupMemberViewModel the getter returns Nothing, which converts to 0 for Decimal, so an
    ''' unloaded item reads as zero.
    ''' </summary>
    Public Overrides Property SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.SubsidyAmt
            ElseIf Not LKGroupMemberViewModel Is Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of Decimal)(NameOf(SubsidyAmt))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            ' Dropped when no ItemModel is attached.
            If ItemModel Is Nothing Then Exit Property

            Dim tmpOldVal As Decimal = ItemModel.SubsidyAmt

            ' SubsidyAmt_Formatted is computed from SubsidyAmt, so the two are raised together on
            ' a change.
            If ChangePropertyValue(Of Decimal)(ItemModel.SubsidyAmt, value, NameOf(SubsidyAmt)) Then
                RaisePropertyChanged(NameOf(SubsidyAmt))
                RaisePropertyChanged(NameOf(SubsidyAmt_Formatted))
            End If

            ' Flags are set regardless of whether the amount changed.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True

            PropertyModified(Of Decimal)(NameOf(SubsidyAmt), tmpOldVal, True)
        End Set
    End Property

    Public Overrides ReadOnly Property SubsidyAmt_Label As String
        Get
            Dim Result As String = ""

            ' Falls back to the spaced text "Subsidy Amt" when there is neither a user label nor a
            ' language string.
            If Not UserGetLabelDsc(NameOf(SubsidyAmt), Result) Then Result = GetLanguageString(NameOf(SubsidyAmt), "Subsidy Amt")

            Return Result
        End Get
    End Property

    Public Overrides ReadOnly Property SubsidyAmt_Visible As Boolean
        Get
            ' Under application rules, ViewItem mode hides a zero amount: 0 gives False and 0.01
            ' gives True. A negative amount is nonzero and stays visible; other modes always show
            ' the field.
            Select Case UserCodeCheckVisibility("SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseApplicationRules
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewItem Then
                        If SubsidyAmt = 0 Then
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

    Public Overrides ReadOnly Property SubsidyAmt_ToolTip As String
        Get
            ' User-defined tooltip only, with no language fallback.
            Dim ReturnValue As String = UserDefinedToolTip("SubsidyAmt")

            If ReturnValue = "" Then ReturnValue = ""

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Free-text field; design mode returns the literal "(Tags Value)", otherwise the same read
    ''' order as the other fields applies.
    ''' </summary>
    Public Overrides Property Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.Tags
            ElseIf Not LKGroupMemberViewModel Is Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of String)(NameOf(Tags))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored before any other check, so Tags cannot be set to Nothing
            ' here and no modified flag is raised. An empty string still goes through.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Exit Property

            Dim tmpOldVal = ItemModel.Tags

            ' Only Tags itself is notified on a change.
            If ChangePropertyValue(Of String)(ItemModel.Tags, value, NameOf(Tags)) Then
                RaisePropertyChanged(NameOf(Tags))
            End If

            ' Flags are set whether or not the text changed.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True

            PropertyModified(Of String)(NameOf(Tags), tmpOldVal, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Tags_Label As String
        Get
            Dim Result As String = ""

            ' User label first, then the language string with the property name as fallback text.
            If Not UserGetLabelDsc(NameOf(Tags), Result) Then Result = GetLanguageString(NameOf(Tags), NameOf(Tags))

            Return Result
        End Get
    End Property

    Public Overrides ReadOnly Property Tags_Visible As Boolean
        Get
            ' Tags = "" uses VB string comparison, where Nothing equals the empty string. Under
            ' application rules in ViewItem mode, both a Nothing and an empty Tags therefore hide
            ' the field.
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseApplicationRules
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewItem Then
                        If Tags = "" Then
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

    Public Overrides ReadOnly Property Tags_ToolTip As String
        Get
            ' User-defined tooltip only, with no language fallback.
            Dim ReturnValue As String = UserDefinedToolTip("Tags")

            If ReturnValue = "" Then ReturnValue = ""

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable key read and written the same way as Subject, with LKGroupMemberViewModel as the
    ''' fallback source.
    ''' </summary>
    Public Overrides Property Term1InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                If ItemModel.Term1InvoiceLineID.HasValue Then Return ItemModel.Term1InvoiceLineID Else Return Nothing
            ElseIf Not LKGroupMemberViewModel Is Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of Guid?)(NameOf(Term1InvoiceLineID))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Dropped when no ItemModel is attached.
            If ItemModel Is Nothing Then Exit Property

            Dim tmpOldVal = ItemModel.Term1InvoiceLineID

            ' The lookup property is notified by a literal name rather than NameOf, so renaming
            ' that property will not be caught by the compiler here.
            If ChangePropertyValue(Of Guid?)(ItemModel.Term1InvoiceLineID, value, NameOf(Term1InvoiceLineID)) Then
                RaisePropertyChanged(NameOf(Term1InvoiceLineID))
                RaisePropertyChanged(NameOf(Term1InvoiceLineID_Visible))
                RaisePropertyChanged("Term1InvoiceLineID_Term1InvoiceLineIDLK")
            End If

            ' Flags are set even when the value was unchanged.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True

            PropertyModified(Of Guid?)(NameOf(Term1InvoiceLineID), tmpOldVal, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Term1InvoiceLineID_Label As String
        Get
            Dim Result As String = ""

            ' User label first, then the language string with "Term 1Invoice Line ID" as fallback
            ' text.
            If Not UserGetLabelDsc(NameOf(Term1InvoiceLineID), Result) Then Result = GetLanguageString(NameOf(Term1InvoiceLineID), "Term 1Invoice Line ID")

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Unlike Subject and Subsidy, checking selects nothing: assigning True only raises
    ''' notifications, so the getter stays False until Term1InvoiceLineID is set elsewhere.
    ''' </summary>
    Public Overrides Property Term1InvoiceLineID_IsChecked As Boolean
        Get
            Return Term1InvoiceLineID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim tmpPreviousValue As Boolean = Term1InvoiceLineID.HasValue

            If value = False Then
                ' Clearing goes through the Term1InvoiceLineID setter, which does nothing without
                ' an ItemModel. In that case the getter can still report True afterwards.
                Term1InvoiceLineID = Nothing
            End If

            RaisePropertyChanged(NameOf(Term1InvoiceLineID_IsChecked))   'Required. Does not automatically connect to underlying property
            RaisePropertyChanged(NameOf(Term1InvoiceLineID_Visible))
            PropertyModified(Of Boolean)(NameOf(Term1InvoiceLineID_IsChecked), tmpPreviousValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Term1InvoiceLineID_Visible As Boolean
        Get
            ' Under application rules, ViewItem mode hides an unset key and other modes show it.
            ' Unmatched results hide it.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseApplicationRules
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewItem Then
                        If Term1InvoiceLineID.HasValue = False Then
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

    Public Overrides ReadOnly Property Term1InvoiceLineID_ToolTip As String
        Get
            ' User-defined tooltip only, with no language fallback.
            Dim ReturnValue As String = UserDefinedToolTip("Term1InvoiceLineID")

            If ReturnValue = "" Then ReturnValue = ""

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Same read order and write path as Term1InvoiceLineID.
    ''' </summary>
    Public Overrides Property Term2InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                If ItemModel.Term2InvoiceLineID.HasValue Then Return ItemModel.Term2InvoiceLineID Else Return Nothing
            ElseIf Not LKGroupMemberViewModel Is Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of Guid?)(NameOf(Term2InvoiceLineID))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Dropped when no ItemModel is attached.
            If ItemModel Is Nothing Then Exit Property

            Dim tmpOldVal = ItemModel.Term2InvoiceLineID

            ' The lookup property is raised by a literal name, which must be kept in step by hand
            ' if that property is renamed.
            If ChangePropertyValue(Of Guid?)(ItemModel.Term2InvoiceLineID, value, NameOf(Term2InvoiceLineID)) Then
                RaisePropertyChanged(NameOf(Term2InvoiceLineID))
                RaisePropertyChanged(NameOf(Term2InvoiceLineID_Visible))
                RaisePropertyChanged("Term2InvoiceLineID_Term2InvoiceLineIDLK")
            End If

            ' Flags are set even when the value was unchanged.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True

            PropertyModified(Of Guid?)(NameOf(Term2InvoiceLineID), tmpOldVal, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Term2InvoiceLineID_Label As String
        Get
            Dim Result As String = ""

            ' User label first, then the language string with "Term 2Invoice Line ID" as fallback
            ' text.
            If Not UserGetLabelDsc(NameOf(Term2InvoiceLineID), Result) Then Result = GetLanguageString(NameOf(Term2InvoiceLineID), "Term 2Invoice Line ID")

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Checking alone never sets a value; only unchecking acts, by clearing Term2InvoiceLineID
    ''' through its setter.
    ''' </summary>
    Public Overrides Property Term2InvoiceLineID_IsChecked As Boolean
        Get
            Return Term2InvoiceLineID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim tmpPreviousValue As Boolean = Term2InvoiceLineID.HasValue

            If value = False Then
                Term2InvoiceLineID = Nothing
            End If

            ' Raised on both paths, so a ticked box with no value re-reads False.
            RaisePropertyChanged(NameOf(Term2InvoiceLineID_IsChecked))   'Required. Does not automatically connect to underlying property
            RaisePropertyChanged(NameOf(Term2InvoiceLineID_Visible))
            PropertyModified(Of Boolean)(NameOf(Term2InvoiceLineID_IsChecked), tmpPreviousValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Term2InvoiceLineID_Visible As Boolean
        Get
            ' Under application rules, ViewItem mode hides an unset key and other modes show it.
            ' Unmatched results hide it.
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseApplicationRules
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewItem Then
                        If Term2InvoiceLineID.HasValue = False Then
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

    Public Overrides ReadOnly Property Term2InvoiceLineID_ToolTip As String
        Get
            ' User-defined tooltip only, with no language fallback.
            Dim ReturnValue As String = UserDefinedToolTip("Term2InvoiceLineID")

            If ReturnValue = "" Then ReturnValue = ""

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Same read order and write path as the other invoice-line keys.
    ''' </summary>
    Public Overrides Property Term3InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                If ItemModel.Term3InvoiceLineID.HasValue Then Return ItemModel.Term3InvoiceLineID Else Return Nothing
            ElseIf Not LKGroupMemberViewModel Is Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of Guid?)(NameOf(Term3InvoiceLineID))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Dropped when no ItemModel is attached.
            If ItemModel Is Nothing Then Exit Property

            Dim tmpOldVal = ItemModel.Term3InvoiceLineID

            ' The lookup property is raised by a literal name, so it must match that property's
            ' name exactly.
            If ChangePropertyValue(Of Guid?)(ItemModel.Term3InvoiceLineID, value, NameOf(Term3InvoiceLineID)) Then
                RaisePropertyChanged(NameOf(Term3InvoiceLineID))
                RaisePropertyChanged(NameOf(Term3InvoiceLineID_Visible))
                RaisePropertyChanged("Term3InvoiceLineID_Term3InvoiceLineIDLK")
            End If

            ' Flags are set even when the value was unchanged.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True

            Modified = True

            PropertyModified(Of Guid?)(NameOf(Term3InvoiceLineID), tmpOldVal, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Term3InvoiceLineID_Label As String
        Get
            Dim Result As String = ""

            ' User label first, then the language string with "Term 3Invoice Line ID" as fallback
            ' text.
            If Not UserGetLabelDsc(NameOf(Term3InvoiceLineID), Result) Then Result = GetLanguageString(NameOf(Term3InvoiceLineID), "Term 3Invoice Line ID")

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' As with the other invoice-line keys, only unchecking changes data; checking just refreshes
    ''' the bound state.
    ''' </summary>
    Public Overrides Property Term3InvoiceLineID_IsChecked As Boolean
        Get
            Return Term3InvoiceLineID.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Read before clearing, so PropertyModified reports the earlier checked state.
            Dim tmpPreviousValue As Boolean = Term3InvoiceLineID.HasValue

            If value = False Then
                Term3InvoiceLineID = Nothing
            End If

            ' Raised on both paths, so a ticked box with no value re-reads False.
            RaisePropertyChanged(NameOf(Term3InvoiceLineID_IsChecked))   'Required. Does not automatically connect to underlying property
            RaisePropertyChanged(NameOf(Term3InvoiceLineID_Visible))
            PropertyModified(Of Boolean)(NameOf(Term3InvoiceLineID_IsChecked), tmpPreviousValue, True)
        End Set
    End Property

End Class
