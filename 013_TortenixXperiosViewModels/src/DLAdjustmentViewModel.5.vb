' Supplies the bindable properties for one adjustment record. Each data field is read from
' ItemModel when one is set, otherwise by column name from LKDLAdjustmentViewModel, and design
' mode returns fixed sample values before either source is read. Setters do nothing unless
' ItemModel is set. When it is, they write through ChangePropertyValue, raise change notifications
' for the field and the properties derived from it, then mark the record, the attached parent
' collection and this view model as modified, and pass the prior value to PropertyModified. The
' _Label, _ToolTip and _Formatted companions use a user-defined value first and fall back to
' GetLanguageString or a default format. The _Visible companions use the user visibility setting
' first, and some of them also consult ViewMode and the field's current value.
Imports Tortenix
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModel

#Region "specific"
    ''' <summary>
    ''' Every _Visible property follows the same rule. A user setting of Hide or Show wins,
    ''' Notspecified falls back to a default, and any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property SourceType_HireCharge_Visible() As Boolean
        Get
            ' The key joins the field name SourceType with an option name, so each option has its
            ' own visibility setting, separate from the one for any field.
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("SourceType_HireCharge")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified yields True here, and ViewMode is not consulted, so an option
                    ' with no user setting shows in view mode and in edit mode.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property SourceType_SchoolContract_Visible() As Boolean
        Get
            ' This uses the same rule as SourceType_HireCharge_Visible, with its own key, so
            ' hiding one option leaves the others as they are.
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("SourceType_SchoolContract")
            Select Case vis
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
    Public ReadOnly Property SourceType_TuitionSubsidy_Visible() As Boolean
        Get
            ' The key is again field name plus option name, and with no user setting the option is
            ' shown.
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("SourceType_TuitionSubsidy")
            Select Case vis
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
    Public ReadOnly Property SourceType_HireSubsidy_Visible() As Boolean
        Get
            ' The rule matches the other SourceType options. Only Hide or an enum value outside
            ' the three listed ones hides it.
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("SourceType_HireSubsidy")
            Select Case vis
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
    Public ReadOnly Property SourceType_SLA_Visible() As Boolean
        Get
            ' The SourceType_SLA key is looked up separately from the other options, so each
            ' option can be hidden on its own.
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("SourceType_SLA")
            Select Case vis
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
    Public ReadOnly Property SourceType_ToolTip() As String
        Get
            ' The user tooltip is looked up under the bare field name, while the language fallback
            ' uses the key with the _ToolTip suffix.
            Dim txt As String = UserDefinedToolTip("SourceType")
            ' An empty user tooltip falls back to the language string, and so does Nothing,
            ' because it compares equal to "" in Visual Basic.
            If txt = "" Then txt = XperiosLanguage.GetLanguageString("SourceType_ToolTip", "Enter Source Type")

            ' Whichever source supplied the text, it is returned unchanged, with no trimming or
            ' formatting.
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' The value comes from ItemModel when one is set, otherwise from the lookup view model by
    ''' column name, otherwise Nothing. In design mode a fixed value is returned and neither source
    ''' is read.
    ''' </summary>
    Public Overrides Property Status() As String
        Get
            ' The design-mode check comes first, so a designer can render the property with
            ' neither ItemModel nor the lookup available.
            If Bootstrapper.IsDesignMode Then Return "A"

            ' Once ItemModel is set its Status is returned even when that value is Nothing, and
            ' the lookup is then never read.
            If Not ItemModel Is Nothing Then
                Return ItemModel.Status
            Else
                If Not LKDLAdjustmentViewModel Is Nothing Then
                    ' The lookup row is read by column name, so the string "Status" must match the
                    ' lookup's column name exactly.
                    Return LKDLAdjustmentViewModel.GetValue(Of String)("Status")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)

            ' Nothing is ignored here, so Status cannot be cleared through this setter. Nothing is
            ' written when there is no ItemModel.
            If Not (value Is Nothing) AndAlso Not ItemModel Is Nothing Then

                Dim orgValue = ItemModel.Status
                ' ChangePropertyValue's result only decides whether the two notifications fire.
                ' The bookkeeping below does not depend on it.
                If ChangePropertyValue(ItemModel.Status, value, "Status") Then
                    RaisePropertyChanged("Status")
                    ' Status_Formatted is derived from Status, so its bindings are refreshed too.
                    RaisePropertyChanged("Status_Formatted")

                End If
                ' These three steps run even when ChangePropertyValue reports no change. Assigning
                ' the current value still marks the record, the parent collection and this view
                ' model as modified.
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ' The parent collection is flagged only while this view model is attached. A
                    ' detached one records the change in its own Modified flag alone.
                    ParentCollection.Modified = True
                End If
                Modified = True

                ' orgValue was taken before ChangePropertyValue ran, so the change record gets the
                ' previous value rather than the new one.
                PropertyModified("Status", orgValue, True)
            End If

        End Set
    End Property
    Public Overrides ReadOnly Property Status_Label() As String
        Get
            ' txt starts empty. When UserGetLabelDsc returns True, the text it leaves in txt is
            ' returned as the label.
            Dim txt As String = ""
            ' A user-defined label takes precedence. The language string, with the given default
            ' text, is used only when no user label is set.
            If Not UserGetLabelDsc("Status", txt) Then
                ' The second argument is the fallback text, so with no language entry the label
                ' reads "Status".
                txt = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property Status_Authorised_Visible() As Boolean
        Get
            ' The keys Status_Authorised, Status_Pending and Status_Rejected each pair Status with
            ' one option name, and none of them depends on ViewMode.
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_Authorised")
            Select Case vis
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
    Public ReadOnly Property Status_Pending_Visible() As Boolean
        Get
            ' This follows the same rule as Status_Authorised_Visible: Show or no setting gives
            ' True, and anything else gives False.
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_Pending")
            Select Case vis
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
    Public ReadOnly Property Status_Rejected_Visible() As Boolean
        Get
            ' Hiding this option with a user setting does not change the visibility of the other
            ' Status options.
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_Rejected")
            Select Case vis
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
    Public Overrides ReadOnly Property Status_ToolTip() As String
        Get
            ' The user tooltip is keyed by the plain field name. The language key adds the
            ' _ToolTip suffix.
            Dim txt As String = UserDefinedToolTip("Status")
            ' With no user tooltip and no language entry, the text reads "Enter Status".
            If txt = "" Then txt = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")

            Return txt
        End Get
    End Property
    <VSEditor("tblDLAdjustment", "Subsidy")>
    Public Property Subsidy() As Guid?
        Get
            ' The design-mode Guid has a value, so in design mode Subsidy_IsChecked reads True and
            ' Subsidy_Visible reads True in view mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Not ItemModel Is Nothing Then
                ' When an ItemModel is present but no subsidy is set, this falls through to Return
                ' Nothing. The lookup view model is consulted only when there is no ItemModel.
                If ItemModel.Subsidy.HasValue Then Return ItemModel.Subsidy
            Else
                If Not LKDLAdjustmentViewModel Is Nothing Then
                    ' The column is requested as Guid?, matching this property's type, so the
                    ' lookup path can also give an unset subsidy.
                    Return LKDLAdjustmentViewModel.GetValue(Of Guid?)("Subsidy")
                End If
            End If

            Return Nothing
        End Get
        Set(ByVal value As Guid?)

            If Not ItemModel Is Nothing Then

                Dim orgValue = ItemModel.Subsidy
                ' Subsidy_Visible and Subsidy_SubsidyLK are notified only when ChangePropertyValue
                ' reports a change.
                If ChangePropertyValue(ItemModel.Subsidy, value, "Subsidy") Then
                    RaisePropertyChanged("Subsidy")
                    ' In view mode, Subsidy_Visible depends on Subsidy.HasValue, and
                    ' Subsidy_SubsidyLK presents the same value, so both are refreshed along with
                    ' Subsidy.
                    RaisePropertyChanged("Subsidy_Visible")
                    RaisePropertyChanged("Subsidy_SubsidyLK")

                End If
                ' The modified flags are set even when the same subsidy is assigned again.
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                ' orgValue is a Guid?, so when no subsidy was set before, PropertyModified
                ' receives Nothing as the previous value.
                PropertyModified("Subsidy", orgValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property Subsidy_Label() As String
        Get
            Dim txt As String = ""
            ' When there is no user label, the language string is looked up under the key
            ' "Subsidy", with "Subsidy" as the default text.
            If Not UserGetLabelDsc("Subsidy", txt) Then
                txt = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return txt
        End Get
    End Property
    ''' <summary>
    ''' There is no separate flag: the checked state is derived from Subsidy.HasValue.
    ''' </summary>
    Public Property Subsidy_IsChecked() As Boolean
        Get
            ' The getter reads through Subsidy, so it follows the same source order: design mode
            ' first, then ItemModel, then the lookup.
            Return Subsidy.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' orgValue is read before any change, so PropertyModified receives the checked state
            ' as it was before this call.
            Dim orgValue = Subsidy.HasValue
            ' False clears the subsidy and True picks a default. The checked state is never stored
            ' on its own.
            If Not value Then
                ' Clearing the subsidy is what makes Subsidy_IsChecked read False.
                Subsidy = Nothing
            Else
                ' Checking the box selects the first available subsidy through Subsidy_SubsidyLK.
                ' When the list is empty, only a message is shown and Subsidy stays unset, so
                ' Subsidy_IsChecked still reads False afterwards.
                If Not (AvailableSubsidyLK.Count = 0) Then
                    ' Item(0) runs only after the count check, so an empty list never reaches this
                    ' index.
                    Subsidy_SubsidyLK = AvailableSubsidyLK.Item(0)
                    ' Subsidy_SubsidyLK is notified here so that bindings to the lookup selection
                    ' refresh after the default is chosen.
                    RaisePropertyChanged("Subsidy_SubsidyLK")
                Else
                    ' The message title is built from Subsidy_Label, so a user-defined label also
                    ' appears in this prompt.
                    BaseViewModel.DisplayMessage("Select " & Subsidy_Label, "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")
                End If
            End If
            ' These notifications are raised on every branch, including the one where the list is
            ' empty and nothing changed, so the checkbox snaps back to the real state.
            RaisePropertyChanged("Subsidy_IsChecked")
            RaisePropertyChanged("Subsidy_Visible")

            ' The checked-state change is recorded under its own name, separately from the Subsidy
            ' change that the assignment above records.
            PropertyModified("Subsidy_IsChecked", orgValue, True)
        End Set
    End Property
    Public ReadOnly Property Subsidy_Visible() As Boolean
        Get

            ' The user setting is checked before the view mode, so Hide or Show overrides the
            ' value-based rule below.
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Subsidy")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without a user setting, an unset subsidy is hidden when only viewing, while
                    ' editing always shows the field so it can be filled.
                    If (ViewMode = 0) Then  'View mode
                        ' Subsidy goes through its getter here, so when there is no ItemModel the
                        ' lookup's value decides visibility. For example, with a lookup value of
                        ' Nothing in view mode, the field is hidden.
                        If Not Subsidy.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'EditMode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Subsidy_ToolTip() As String
        Get
            Dim txt As String = UserDefinedToolTip("Subsidy")
            If txt = "" Then txt = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")

            Return txt
        End Get
    End Property
    Public ReadOnly Property SubsidyAmt_Formatted() As String
        Get
            Dim txt As String = ""
            ' A user-defined format takes precedence. The currency format is used only when
            ' UserGetFormattedValue returns False.
            If Not UserGetFormattedValue("SubsidyAmt", txt) Then
                ' "{0:c}" formats with the current culture's currency. For example, 1234.5 shows
                ' as "$1,234.50" under en-US and "£1,234.50" under en-GB.
                txt = String.Format("{0:c}", SubsidyAmt)
            End If
            Return txt
        End Get
    End Property
    <VSEditor("tblDLAdjustment", "SubsidyAmt")>
    Public Property SubsidyAmt() As Decimal
        Get
            ' In design mode SubsidyAmt_Formatted shows 1 in currency form, for example "$1.00"
            ' under en-US.
            If Bootstrapper.IsDesignMode Then Return 1

            If Not ItemModel Is Nothing Then
                ' A Decimal has no unset state, so a stored zero and a record with no amount both
                ' reach the UI as 0.
                Return ItemModel.SubsidyAmt
            Else
                If Not LKDLAdjustmentViewModel Is Nothing Then
                    ' The lookup column is read as Decimal, the same type this property returns.
                    Return LKDLAdjustmentViewModel.GetValue(Of Decimal)("SubsidyAmt")
                End If
            End If

            ' Nothing converts to 0 for a Decimal, so with neither source the amount reads as
            ' zero, which SubsidyAmt_Visible hides in view mode.
            Return Nothing
        End Get
        Set(ByVal value As Decimal)

            If Not ItemModel Is Nothing Then

                Dim orgValue = ItemModel.SubsidyAmt
                ' Only SubsidyAmt and SubsidyAmt_Formatted are notified when the amount changes.
                ' The bookkeeping runs either way.
                If ChangePropertyValue(ItemModel.SubsidyAmt, value, "SubsidyAmt") Then
                    RaisePropertyChanged("SubsidyAmt")
                    RaisePropertyChanged("SubsidyAmt_Formatted")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                ' orgValue holds the amount read before ChangePropertyValue, so the change record
                ' gets the old number. For example, going from 10 to 12.5 records 10.
                PropertyModified("SubsidyAmt", orgValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property SubsidyAmt_Label() As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("SubsidyAmt", txt) Then
                ' With no user label and no language entry, the default text "Subsidy Amt" is
                ' shown.
                txt = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property SubsidyAmt_Visible() As Boolean
        Get

            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("SubsidyAmt")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero amount is hidden in view mode, and so is the case where no record is
                    ' available, since the getter then returns 0.
                    If (ViewMode = 0) Then  'View mode
                        ' For example, in view mode an amount of 0 hides the field and 0.01 shows
                        ' it, while edit mode shows it for both.
                        If SubsidyAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'EditMode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SubsidyAmt_ToolTip() As String
        Get
            Dim txt As String = UserDefinedToolTip("SubsidyAmt")
            ' The fallback key is "SubsidyAmt_ToolTip", with the default text "Enter Subsidy Amt".
            If txt = "" Then txt = XperiosLanguage.GetLanguageString("SubsidyAmt_ToolTip", "Enter Subsidy Amt")

            Return txt
        End Get
    End Property
    <VSEditor("tblDLAdjustment", "SubsidyTransLineID")>
    Public Property SubsidyTransLineID() As Guid?
        Get
            ' The design-mode value has a value, so in design mode SubsidyTransLineID_IsChecked
            ' reads True.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Not ItemModel Is Nothing Then
                ' As with Subsidy, an ItemModel without a value returns Nothing and never falls
                ' back to the lookup.
                If ItemModel.SubsidyTransLineID.HasValue Then Return ItemModel.SubsidyTransLineID
            Else
                If Not LKDLAdjustmentViewModel Is Nothing Then
                    ' As with Subsidy, the column is requested as a nullable Guid, so the lookup
                    ' path can also report the line ID as unset.
                    Return LKDLAdjustmentViewModel.GetValue(Of Guid?)("SubsidyTransLineID")
                End If
            End If

            Return Nothing
        End Get
        Set(ByVal value As Guid?)

            If Not ItemModel Is Nothing Then

                Dim orgValue = ItemModel.SubsidyTransLineID
                ' SubsidyTransLineID_Visible is notified only on a real change. The modified flags
                ' below are set in every case.
                If ChangePropertyValue(ItemModel.SubsidyTransLineID, value, "SubsidyTransLineID") Then
                    RaisePropertyChanged("SubsidyTransLineID")
                    ' In view mode, SubsidyTransLineID_Visible depends on whether a value is set,
                    ' so it is refreshed as well.
                    RaisePropertyChanged("SubsidyTransLineID_Visible")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                ' The previous nullable value goes to PropertyModified, and it may be Nothing when
                ' no line ID was set before.
                PropertyModified("SubsidyTransLineID", orgValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property SubsidyTransLineID_Label() As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("SubsidyTransLineID", txt) Then
                ' With no user label, the label falls back to the language key
                ' "SubsidyTransLineID" and then to "Subsidy Trans Line ID".
                txt = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return txt
        End Get
    End Property
    Public Property SubsidyTransLineID_IsChecked() As Boolean
        Get
            ' The checked state comes from the nullable line ID, the same way Subsidy_IsChecked
            ' comes from Subsidy.
            Return SubsidyTransLineID.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The state before the assignment below is captured so that PropertyModified records
            ' what the checkbox showed before this call.
            Dim orgValue = SubsidyTransLineID.HasValue
            If Not value Then
                SubsidyTransLineID = Nothing
            Else
                SubsidyTransLineID = Nothing
            End If
            ' Both notifications are raised whatever value was passed, so bound controls re-read
            ' the derived state.
            RaisePropertyChanged("SubsidyTransLineID_IsChecked")
            RaisePropertyChanged("SubsidyTransLineID_Visible")

            ' The change is recorded under the _IsChecked name, in addition to any record made
            ' through the SubsidyTransLineID setter.
            PropertyModified("SubsidyTransLineID_IsChecked", orgValue, True)
        End Set
    End Property
    Public ReadOnly Property SubsidyTransLineID_Visible() As Boolean
        Get

            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("SubsidyTransLineID")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then  'View mode
                        ' An unset line ID is hidden in view mode, and edit mode always shows it.
                        If Not SubsidyTransLineID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'EditMode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_ToolTip() As String
        Get
            Dim txt As String = UserDefinedToolTip("SubsidyTransLineID")
            ' With no user tooltip, the language key "SubsidyTransLineID_ToolTip" is used, falling
            ' back to "Enter Subsidy Trans Line ID".
            If txt = "" Then txt = XperiosLanguage.GetLanguageString("SubsidyTransLineID_ToolTip", "Enter Subsidy Trans Line ID")

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=4000 is passed only to the attribute. The setter below does not check the length
    ''' of the value.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "Tags", MaxLength:=4000)>
    Public Property Tags() As String
        Get
            ' The design-mode text is not empty, so Tags_Visible reads True in view mode while in
            ' design mode.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"

            If Not ItemModel Is Nothing Then
                ' ItemModel's Tags is returned as stored, including Nothing, and the lookup is not
                ' consulted in that case.
                Return ItemModel.Tags
            Else
                If Not LKDLAdjustmentViewModel Is Nothing Then
                    Return LKDLAdjustmentViewModel.GetValue(Of String)("Tags")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)

            ' As with Status, Nothing is ignored, so Tags can only be emptied by assigning "".
            If Not (value Is Nothing) AndAlso Not ItemModel Is Nothing Then

                Dim orgValue = ItemModel.Tags
                ' Only "Tags" is notified on a change. No derived property is refreshed here.
                If ChangePropertyValue(ItemModel.Tags, value, "Tags") Then
                    RaisePropertyChanged("Tags")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                ' The previous tags text is recorded. For example, replacing "a,b" with "c"
                ' records "a,b".
                PropertyModified("Tags", orgValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property Tags_Label() As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("Tags", txt) Then
                ' A user label, when there is one, is used in place of the language string "Tags".
                txt = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Tags_Visible() As Boolean
        Get

            ' A user Hide or Show setting decides this before the text test below is reached.
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Tags")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then  'View mode
                        ' In Visual Basic a Nothing string compares equal to "", so a record with
                        ' no tags is hidden in view mode, just like one with empty tags.
                        If Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'EditMode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Tags_ToolTip() As String
        Get
            Dim txt As String = UserDefinedToolTip("Tags")
            ' With no user tooltip, the text falls back to "Enter Tags".
            If txt = "" Then txt = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")

            Return txt
        End Get
    End Property
#End Region

#Region "standard"
    ''' <summary>
    ''' This overrides a base-class property and follows the same source order and bookkeeping as
    ''' the fields above.
    ''' </summary>
    Public Overrides Property TransDate() As Date
        Get
            ' Design mode returns a fixed date, so TransDate_Formatted can render without a
            ' record.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Not ItemModel Is Nothing Then
                Return ItemModel.TransDate
            Else
                If Not LKDLAdjustmentViewModel Is Nothing Then
                    ' The lookup column is read as Date under the same name as this property.
                    Return LKDLAdjustmentViewModel.GetValue(Of Date)("TransDate")
                End If
            End If
            ' With neither source, Nothing converts to the Date default, midnight on 1 January of
            ' year 1.
            Return Nothing
        End Get
        Set(ByVal value As Date)
            If Not ItemModel Is Nothing Then
                ' orgValue is typed Date, so PropertyModified receives the date as it was before
                ' ChangePropertyValue ran.
                Dim orgValue As Date = ItemModel.TransDate
                If ChangePropertyValue(ItemModel.TransDate, value, "TransDate") Then
                    RaisePropertyChanged("TransDate")
                    ' TransDate_Formatted is derived from TransDate, so its bindings are refreshed
                    ' too.
                    RaisePropertyChanged("TransDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' This runs whether or not the date changed, matching the other setters.
                PropertyModified("TransDate", orgValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property TransDate_Label() As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("TransDate", txt) Then
                ' The fallback label text is "Trans Date".
                txt = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return txt
        End Get
    End Property
    Public Overrides ReadOnly Property TransDate_ToolTip() As String
        Get
            Dim txt As String = UserDefinedToolTip("TransDate")
            ' With no user tooltip, the text reads "Enter Trans Date" unless a language entry
            ' exists.
            If txt = "" Then txt = XperiosLanguage.GetLanguageString("TransDate_ToolTip", "Enter Trans Date")
            Return txt
        End Get
    End Property
    Public Overrides Property TransID() As Guid
        Get
            ' Design mode returns a fixed Guid here too, ahead of any model access.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Not ItemModel Is Nothing Then
                ' ItemModel's TransID is returned first. The lookup path below is used only when
                ' there is no ItemModel.
                Return ItemModel.TransID
            Else
                If Not LKDLAdjustmentViewModel Is Nothing Then
                    ' The lookup row exposes the identifier under the column "ID", not "TransID".
                    Return LKDLAdjustmentViewModel.GetValue(Of Guid)("ID")
                End If
            End If

            ' With neither source, Nothing converts to Guid.Empty.
            Return Nothing
        End Get
        Set(ByVal value As Guid)

            If Not ItemModel Is Nothing Then

                Dim orgValue = ItemModel.TransID
                ' Only "TransID" is notified. No derived property is refreshed on a change.
                If ChangePropertyValue(ItemModel.TransID, value, "TransID") Then
                    RaisePropertyChanged("TransID")

                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                ' The previous identifier is handed to PropertyModified after the modified flags
                ' are set.
                PropertyModified("TransID", orgValue, True)
            End If

        End Set
    End Property
    Public Overrides ReadOnly Property TransID_Label() As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("TransID", txt) Then
                ' With no user label, the language key "TransID" is used, falling back to "Trans
                ' ID".
                txt = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return txt
        End Get
    End Property
    Public Overrides ReadOnly Property TransID_Visible() As Boolean
        Get
            ' The user setting under the key "TransID" is the only input that can hide this field.
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TransID")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim nViewMode = Me.ViewMode
                    ' Without a user setting, TransID shows in view and edit mode alike. Only an
                    ' explicit Hide or an unlisted enum value hides it.
                    Return True
            End Select
            ' This is reached only for an enum value that matches none of the three cases, since
            ' there is no Case Else.
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property TransID_ToolTip() As String
        Get
            Dim txt As String = UserDefinedToolTip("TransID")
            ' The fallback tooltip text is "Enter Trans ID".
            If txt = "" Then txt = XperiosLanguage.GetLanguageString("TransID_ToolTip", "Enter Trans ID")

            Return txt
        End Get
    End Property
    Public Overrides Property TransNo() As Integer
        Get
            ' Design mode returns 1 for TransNo.
            If Bootstrapper.IsDesignMode Then Return 1
            If Not ItemModel Is Nothing Then
                Return ItemModel.TransNo
            Else
                If Not LKDLAdjustmentViewModel Is Nothing Then
                    ' The lookup column is read as Integer under the name "TransNo".
                    Return LKDLAdjustmentViewModel.GetValue(Of Integer)("TransNo")
                End If
            End If
            ' With neither source, Nothing converts to 0.
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            If Not ItemModel Is Nothing Then
                Dim orgValue As Integer = ItemModel.TransNo
                ' Only "TransNo" is notified when the number changes. The flags below are set
                ' unconditionally.
                If ChangePropertyValue(ItemModel.TransNo, value, "TransNo") Then
                    RaisePropertyChanged("TransNo")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' orgValue is an Integer taken before the write. For example, renumbering from 5
                ' to 6 records 5.
                PropertyModified("TransNo", orgValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property TransNo_Label() As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("TransNo", txt) Then
                ' The fallback label text is "Trans No".
                txt = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
            Return txt
        End Get
    End Property
    Public Overrides ReadOnly Property TransNo_ToolTip() As String
        Get
            Dim txt As String = UserDefinedToolTip("TransNo")
            ' The fallback tooltip text is "Enter Trans No".
            If txt = "" Then txt = XperiosLanguage.GetLanguageString("TransNo_ToolTip", "Enter Trans No")
            Return txt
        End Get
    End Property
    Public Overrides Property TransType() As Integer
        Get
            ' Design mode returns 1, the same value as TransNo.
            If Bootstrapper.IsDesignMode Then Return 1
            If Not ItemModel Is Nothing Then
                Return ItemModel.TransType
            Else
                If Not LKDLAdjustmentViewModel Is Nothing Then
                    ' The lookup column "TransType" is read as Integer.
                    Return LKDLAdjustmentViewModel.GetValue(Of Integer)("TransType")
                End If
            End If
            ' With neither source, Nothing converts to 0 for this Integer, as it does for TransNo.
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            If Not ItemModel Is Nothing Then
                Dim orgValue As Integer = ItemModel.TransType
                ' Only "TransType" is notified. The bookkeeping and PropertyModified run whether
                ' or not the value changed.
                If ChangePropertyValue(ItemModel.TransType, value, "TransType") Then
                    RaisePropertyChanged("TransType")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TransType", orgValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property TransType_Label() As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("TransType", txt) Then
                ' The fallback label text is "Trans Type".
                txt = XperiosLanguage.GetLanguageString("TransType", "Trans Type")
            End If
            Return txt
        End Get
    End Property
    Public Overrides ReadOnly Property TransType_ToolTip() As String
        Get
            Dim txt As String = UserDefinedToolTip("TransType")
            ' The fallback tooltip text is "Enter Trans Type".
            If txt = "" Then txt = XperiosLanguage.GetLanguageString("TransType_ToolTip", "Enter Trans Type")
            Return txt
        End Get
    End Property
#End Region

#Region "Calculated Fields"
    ''' <summary>
    ''' VATCode is a non-nullable Guid, so unlike Subsidy it has no IsChecked companion and cannot
    ''' be cleared to Nothing.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "VATCode")>
    Public Property VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                ' ItemModel's VATCode is returned first. The lookup column "VATCode" is read only
                ' when there is no ItemModel.
                Return ItemModel.VATCode
            Else
                If Not LKDLAdjustmentViewModel Is Nothing Then
                    Return LKDLAdjustmentViewModel.GetValue(Of Guid)("VATCode")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            If Not ItemModel Is Nothing Then
                Dim orgValue As Guid = ItemModel.VATCode
                ' The lookup-backed VATCode_VATCodeLK is notified only when ChangePropertyValue
                ' reports a change.
                If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    ' VATCode_VATCodeLK presents the same code through its lookup, so it is
                    ' refreshed along with VATCode.
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The previous code, taken before the write, is passed to PropertyModified.
                PropertyModified("VATCode", orgValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VATCode_Label() As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("VATCode", txt) Then
                ' Both the language key and the default text are "VATCode", so the fallback label
                ' shows the raw field name.
                txt = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property VATCode_Visible() As Boolean
        Get
            ' Only a user Hide, or a value outside the listed cases, hides VATCode.
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("VATCode")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim nViewMode = Me.ViewMode
                    ' Without a user setting, VATCode shows whatever the view mode. Only Hide or
                    ' an unlisted enum value hides it.
                    Return True
            End Select
            ' This is reached only when vis matches none of the listed cases.
            Return False
        End Get
    End Property
    Public ReadOnly Property VATCode_ToolTip() As String
        Get
            Dim txt As String = UserDefinedToolTip("VATCode")
            ' The fallback tooltip text is "Enter VATCode".
            If txt = "" Then txt = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            Return txt
        End Get
    End Property
    Public ReadOnly Property VATRate_Formatted() As String
        Get
            Dim txt As String = ""
            ' A user format wins. Otherwise the value is shown in its default culture form, for
            ' example 17.5 as "17.5" under en-US and as "17,5" under de-DE.
            If Not UserGetFormattedValue("VATRate", txt) Then
                ' VATRate is written with no format specifier, so the text is the value's default
                ' string form for the current culture.
                txt = String.Format("{0}", VATRate)
            End If
            Return txt
        End Get
    End Property
#End Region

End Class
