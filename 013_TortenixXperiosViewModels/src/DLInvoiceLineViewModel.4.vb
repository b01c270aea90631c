' Exposes one invoice line's fields to bound views as properties. Each value is read from
' ItemModel when one exists, otherwise by column name from LKDLInvoiceLineViewModel. Every
' editable field uses the same setter sequence: ChangePropertyValue, then change notifications for
' the field and the properties that depend on it, then modified flags on the item, the row and any
' attached parent collection, and last PropertyModified with the old value. The companion _Label,
' _ToolTip, _Visible and _Formatted properties first ask a user-code hook and use a language
' string or default formatting only when the hook gives nothing. Nullable fields also get an
' _IsChecked toggle whose state is derived from HasValue rather than stored.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModel

#Region "SourceType Property"

    ''' <summary>
    ''' Return the Tooltop to be associated with SourceType
    ''' </summary>
    Public ReadOnly Property SourceType_ToolTip() As String
        Get
            ' UserDefinedToolTip is the user-code override for this field's tooltip. An empty
            ' result means no override was given.
            Dim _ToolTip As String = UserDefinedToolTip("SourceType")

            ' In VB a Nothing string also compares equal to "", so a hook that returns Nothing
            ' falls back here just as an empty string does.
            If _ToolTip = "" Then
                ' The fallback looks up the language string under a "_ToolTip" key and passes an
                ' English default text along with it.
                _ToolTip = XperiosLanguage.GetLanguageString("SourceType_ToolTip", "Enter Source Type")
            End If

            Return _ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Effects whether or not to show the SourceType_ExamSessionCharge field property
    ''' </summary>
    Public ReadOnly Property SourceType_ExamSessionCharge_Visible() As Boolean
        Get
            ' Visibility here depends only on the user-code hook. Show gives True, Hide gives
            ' False, and any other enum value falls to Case Else and also hides. Unlike the field
            ' _Visible properties further down, neither ViewMode nor the field's current value is
            ' consulted.
            Select Case UserCodeCheckVisibility("SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means user code stated no preference, and the default in that case
                ' is to show the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Case Else covers any CheckVisibilityEnum value other than the three handled
                ' above and treats it as hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Effects whether or not to show the SourceType_GroupMembershipExtra field property
    ''' </summary>
    Public ReadOnly Property SourceType_GroupMembershipExtra_Visible() As Boolean
        Get
            ' Uses the same mapping as the property above. Only the key passed to
            ' UserCodeCheckVisibility differs, and that key is the name user code sees for this
            ' flag.
            Select Case UserCodeCheckVisibility("SourceType_GroupMembershipExtra")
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
    ''' <summary>
    ''' Effects whether or not to show the SourceType_EventExtra field property
    ''' </summary>
    Public ReadOnly Property SourceType_EventExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_EventExtra")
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
    ''' <summary>
    ''' Effects whether or not to show the SourceType_ExamSessionAccompanist field property
    ''' </summary>
    Public ReadOnly Property SourceType_ExamSessionAccompanist_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_ExamSessionAccompanist")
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
    ''' <summary>
    ''' Effects whether or not to show the SourceType_DeliveryCharge field property
    ''' </summary>
    Public ReadOnly Property SourceType_DeliveryCharge_Visible() As Boolean
        Get
            ' Each source-type flag is checked on its own, so hiding one never changes the result
            ' for another.
            Select Case UserCodeCheckVisibility("SourceType_DeliveryCharge")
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
    ''' <summary>
    ''' Effects whether or not to show the SourceType_GroupMembership field property
    ''' </summary>
    Public ReadOnly Property SourceType_GroupMembership_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_GroupMembership")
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
    ''' <summary>
    ''' Effects whether or not to show the SourceType_ExamCertificateCost field property
    ''' </summary>
    Public ReadOnly Property SourceType_ExamCertificateCost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_ExamCertificateCost")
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
    ''' <summary>
    ''' Effects whether or not to show the SourceType_ResourcePurchase field property
    ''' </summary>
    Public ReadOnly Property SourceType_ResourcePurchase_Visible() As Boolean
        Get
            ' The key string here must match the name user code checks for, or the result will
            ' always come back Notspecified and the field will show.
            Select Case UserCodeCheckVisibility("SourceType_ResourcePurchase")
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
    ''' <summary>
    ''' Effects whether or not to show the SourceType_HireCharge field property
    ''' </summary>
    Public ReadOnly Property SourceType_HireCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_HireCharge")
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
    ''' <summary>
    ''' Effects whether or not to show the SourceType_HireSubsidy field property
    ''' </summary>
    Public ReadOnly Property SourceType_HireSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_HireSubsidy")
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
    ''' <summary>
    ''' Effects whether or not to show the SourceType_SchoolContract field property
    ''' </summary>
    Public ReadOnly Property SourceType_SchoolContract_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_SchoolContract")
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
    ''' <summary>
    ''' Effects whether or not to show the SourceType_TuitionSubsidy field property
    ''' </summary>
    Public ReadOnly Property SourceType_TuitionSubsidy_Visible() As Boolean
        Get
            ' Has the same Hide/Show/Notspecified mapping as the other source-type flags, and no
            ' value or view-mode rule applies.
            Select Case UserCodeCheckVisibility("SourceType_TuitionSubsidy")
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
#End Region

#Region "Subsidy Property"

    ''' <summary>
    ''' The VSEditor attribute names the tblDLInvoiceLine table and the Subsidy column that this
    ''' property edits.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public Property Subsidy() As System.Nullable(Of System.Guid)
        Get
            ' In design mode a fixed Guid is returned, so the getter renders without needing
            ' either ItemModel or the lookup view model.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' ItemModel takes priority. LKDLInvoiceLineViewModel is consulted only when there is
            ' no ItemModel at all, not when ItemModel.Subsidy is empty. An ItemModel with no
            ' Subsidy falls through to Return Nothing, which gives an empty Nullable.
            If ItemModel IsNot Nothing Then
                If (ItemModel.Subsidy.HasValue) Then
                    Return ItemModel.Subsidy
                End If
            ElseIf (LKDLInvoiceLineViewModel IsNot Nothing) Then
                ' The lookup view model is read by column name with the requested type, so the
                ' "Subsidy" key must match its column name.
                Return LKDLInvoiceLineViewModel.GetValue(Of System.Nullable(Of System.Guid))("Subsidy")
            End If

            ' Also reached when neither source exists, so the caller gets an empty Nullable rather
            ' than an exception.
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' Writes go only to ItemModel. When only the lookup view model is present, the
            ' assignment is ignored and nothing is marked modified.
            If ItemModel IsNot Nothing Then
                Dim _oldValue As System.Nullable(Of System.Guid) = ItemModel.Subsidy
                ' _oldValue is captured before this call so that PropertyModified can later
                ' receive the prior value. The Boolean result decides only whether the
                ' notifications below are raised.
                Dim _valueChanged As Boolean = ChangePropertyValue(ItemModel.Subsidy, value, "Subsidy")

                If _valueChanged Then
                    'Add any change to other associated fields
                    RaisePropertyChanged("Subsidy")
                    ' Subsidy_Visible is raised because its Report-mode rule reads
                    ' Subsidy.HasValue. Subsidy_SubsidyLK is raised so that bindings to it refresh
                    ' together with the value.
                    RaisePropertyChanged("Subsidy_Visible")
                    RaisePropertyChanged("Subsidy_SubsidyLK")

                End If

                ' The modified flags are set even when _valueChanged is False, so assigning the
                ' same value still marks the model, the row and an attached parent collection as
                ' modified.
                ItemModel.MarkAsModified()

                ' ParentCollection is touched only when the row is Attached, so a detached row
                ' never flags a collection.
                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True

                ' PropertyModified runs last, after every flag is set, and is passed the value
                ' captured before ChangePropertyValue ran.
                PropertyModified("Subsidy", _oldValue, True)
            End If

        End Set
    End Property


#End Region

#Region "Subsidy_Label, Subsidy_IsChecked, Subsidy_Visible, Subsidy_ToolTip Property"

    ''' <summary>
    ''' Return the Label to be associated with Subsidy
    ''' </summary>
    Public ReadOnly Property Subsidy_Label() As String
        Get
            ' _labelDsc starts empty and is filled through UserGetLabelDsc's second argument when
            ' user code supplies a label. A False return means no override was given.
            Dim _labelDsc As String = ""
            If Not UserGetLabelDsc("Subsidy", _labelDsc) Then
                ' Uses the property name itself as the language key, with "Subsidy" as the English
                ' default.
                _labelDsc = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return _labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Return the Tooltop to be associated with Subsidy
    ''' </summary>
    Public ReadOnly Property Subsidy_ToolTip() As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip("Subsidy")

            ' Has the same empty-or-Nothing test as the other tooltips, so a blank override cannot
            ' suppress the default text.
            If _ToolTip = "" Then
                _ToolTip = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
            End If

            Return _ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Return whether or not the Value should be checked
    ''' </summary>
    Public Property Subsidy_IsChecked As Boolean
        Get
            ' The checked state is derived rather than stored: it is True exactly when Subsidy has
            ' a value, so it follows any change made through the Subsidy property.
            Return Subsidy.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change so that PropertyModified receives the checked state as it
            ' was before this assignment.
            Dim oldValue = Subsidy.HasValue

            If Not value Then
                ' Unchecking clears the value through the Subsidy setter. That setter raises its
                ' own notifications and modified flags when ItemModel exists.
                Subsidy = Nothing
            Else
                ' Checking needs at least one entry in AvailableSubsidyLK. With none, the user is
                ' shown a message and Subsidy stays empty. Otherwise the first entry is always
                ' chosen, even if a Subsidy was already set, so rechecking replaces any earlier
                ' choice with item 0.
                If AvailableSubsidyLK.Count = 0 Then
                    ' The message title is built from the current label. With no label override it
                    ' reads "Select Subsidy".
                    BaseViewModel.DisplayMessage("Select " & Subsidy_Label, "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")
                Else
                    'Select the first available Subsidy in the LK
                    Subsidy_SubsidyLK = AvailableSubsidyLK.Item(0)
                    RaisePropertyChanged("Subsidy_SubsidyLK")
                End If
            End If

            ' Raised on every path, including the empty-list case. A bound checkbox then re-reads
            ' the derived state and goes back to unchecked when nothing could be selected.
            RaisePropertyChanged("Subsidy_IsChecked")
            RaisePropertyChanged("Subsidy_Visible")
            ' Reports the earlier checked state even if the assignment left the value as it was.
            PropertyModified("Subsidy_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Effects whether or not to show the Subsidy field property
    ''' </summary>
    Public ReadOnly Property Subsidy_Visible() As Boolean
        Get
            ' Hide and Show from user code take effect regardless of the view mode or the value.
            Select Case UserCodeCheckVisibility("Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When user code has no preference, the view mode decides. Only Report mode is
                    ' treated differently.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Report
                            ' In Report mode an empty Subsidy hides the field, so a line with no
                            ' subsidy shows no blank entry there. All other modes show the field
                            ' whether or not it has a value.
                            If Subsidy.HasValue = False Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Any enum value other than Hide, Show or Notspecified hides the field.
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "SubsidyAmt Property"

    ''' <summary>
    ''' Return the value for SubsidyAmt formatted
    ''' </summary>
    ''' <returns>Formatted value in a string</returns>
    Public ReadOnly Property SubsidyAmt_Formatted() As String
        Get
            ' Starts empty and is filled through UserGetFormattedValue's second argument when user
            ' code provides its own text.
            Dim _formattedString As String = ""
            If Not UserGetFormattedValue("SubsidyAmt", _formattedString) Then
                ' {0:c} formats the amount as currency for the current culture. For example, 12.5
                ' under an en-US culture gives "$12.50".
                _formattedString = String.Format("{0:c}", SubsidyAmt)
            End If
            Return _formattedString
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to the SubsidyAmt column of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public Property SubsidyAmt() As Decimal
        Get
            ' Design mode returns 1, so a non-zero sample value shows.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Decimal is not nullable here, so ItemModel's value is returned directly, without the
            ' HasValue step used for the Guid? fields.
            If ItemModel IsNot Nothing Then
                Return ItemModel.SubsidyAmt
            ElseIf (LKDLInvoiceLineViewModel IsNot Nothing) Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("SubsidyAmt")
            End If

            ' Return Nothing on a Decimal yields 0, so a missing source looks the same as a real
            ' zero amount.
            Return Nothing
        End Get
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As Decimal = ItemModel.SubsidyAmt
                Dim _valueChanged As Boolean = ChangePropertyValue(ItemModel.SubsidyAmt, value, "SubsidyAmt")

                If _valueChanged Then
                    'Add any change to other associated fields
                    RaisePropertyChanged("SubsidyAmt")
                    ' SubsidyAmt_Formatted is built from this value, so its binding is refreshed
                    ' as well.
                    RaisePropertyChanged("SubsidyAmt_Formatted")

                End If

                ' Has the same flag sequence as Subsidy: model, parent collection if attached,
                ' row, then PropertyModified with the old amount.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True

                PropertyModified("SubsidyAmt", _oldValue, True)
            End If

        End Set
    End Property


#End Region

#Region "SubsidyAmt_Label, SubsidyAmt_Visible, SubsidyAmt_ToolTip Property"

    ''' <summary>
    ''' Return the Label to be associated with SubsidyAmt
    ''' </summary>
    Public ReadOnly Property SubsidyAmt_Label() As String
        Get
            Dim _labelDsc As String = ""
            If Not UserGetLabelDsc("SubsidyAmt", _labelDsc) Then
                ' Default label text is "Subsidy Amt", spaced for display, while the language key
                ' stays "SubsidyAmt".
                _labelDsc = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return _labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Return the Tooltop to be associated with SubsidyAmt
    ''' </summary>
    Public ReadOnly Property SubsidyAmt_ToolTip() As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip("SubsidyAmt")

            If _ToolTip = "" Then
                _ToolTip = XperiosLanguage.GetLanguageString("SubsidyAmt_ToolTip", "Enter Subsidy Amt")
            End If

            Return _ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Effects whether or not to show the SubsidyAmt field property
    ''' </summary>
    Public ReadOnly Property SubsidyAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Report
                            ' Comparing a Decimal with Nothing means comparing with 0. In Report
                            ' mode with no user preference, SubsidyAmt 0 hides the field and 12.50
                            ' shows it.
                            If SubsidyAmt = Nothing Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "SubsidyTransLineID Property"


    ''' <summary>
    ''' The VSEditor attribute ties this property to the SubsidyTransLineID column of
    ''' tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public Property SubsidyTransLineID() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' As with Subsidy, an ItemModel with no value does not fall back to the lookup view
            ' model. It ends at Return Nothing.
            If ItemModel IsNot Nothing Then
                If (ItemModel.SubsidyTransLineID.HasValue) Then
                    Return ItemModel.SubsidyTransLineID
                End If
            ElseIf (LKDLInvoiceLineViewModel IsNot Nothing) Then
                ' Read under the key "SubsidyTransLineID" from the lookup view model.
                Return LKDLInvoiceLineViewModel.GetValue(Of System.Nullable(Of System.Guid))("SubsidyTransLineID")
            End If

            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' Ignored when there is no ItemModel, even if the getter is currently reading from the
            ' lookup view model.
            If ItemModel IsNot Nothing Then
                Dim _oldValue As System.Nullable(Of System.Guid) = ItemModel.SubsidyTransLineID
                Dim _valueChanged As Boolean = ChangePropertyValue(ItemModel.SubsidyTransLineID, value, "SubsidyTransLineID")

                If _valueChanged Then
                    'Add any change to other associated fields
                    RaisePropertyChanged("SubsidyTransLineID")
                    RaisePropertyChanged("SubsidyTransLineID_Visible")
                    ' SubsidyTransLineID_Visible and SubsidyTransLineID_DLInvoiceLineLK are
                    ' refreshed because both are tied to this value.
                    RaisePropertyChanged("SubsidyTransLineID_DLInvoiceLineLK")

                End If

                ' Flags are set even when the value did not change.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True

                PropertyModified("SubsidyTransLineID", _oldValue, True)
            End If

        End Set
    End Property


#End Region

#Region "SubsidyTransLineID_Label, SubsidyTransLineID_IsChecked, SubsidyTransLineID_Visible, SubsidyTransLineID_ToolTip Property"

    ''' <summary>
    ''' Return the Label to be associated with SubsidyTransLineID
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_Label() As String
        Get
            Dim _labelDsc As String = ""
            If Not UserGetLabelDsc("SubsidyTransLineID", _labelDsc) Then
                ' Default label text is "Subsidy Trans Line ID".
                _labelDsc = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return _labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Return the Tooltop to be associated with SubsidyTransLineID
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_ToolTip() As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip("SubsidyTransLineID")

            If _ToolTip = "" Then
                _ToolTip = XperiosLanguage.GetLanguageString("SubsidyTransLineID_ToolTip", "Enter Subsidy Trans Line ID")
            End If

            Return _ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Return whether or not the Value should be checked
    ''' </summary>
    Public Property SubsidyTransLineID_IsChecked As Boolean
        Get
            ' True exactly when SubsidyTransLineID has a value.
            Return SubsidyTransLineID.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change, for PropertyModified.
            Dim oldValue = SubsidyTransLineID.HasValue

            ' Only unchecking acts on the value. Setting True assigns nothing here, unlike
            ' Subsidy_IsChecked, so with no existing value the getter still returns False
            ' afterwards.
            If Not value Then
                SubsidyTransLineID = Nothing
            End If

            ' Raised even when True was assigned to an empty field, so a bound checkbox re-reads
            ' the derived state and shows unchecked again.
            RaisePropertyChanged("SubsidyTransLineID_IsChecked")
            RaisePropertyChanged("SubsidyTransLineID_Visible")
            ' Reports the previous checked state whether or not anything changed.
            PropertyModified("SubsidyTransLineID_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Effects whether or not to show the SubsidyTransLineID field property
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Report
                            ' In Report mode with no user preference, an empty SubsidyTransLineID
                            ' hides the field. Other modes show it.
                            If SubsidyTransLineID.HasValue = False Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Return value for TransID
    ''' </summary>
    Public Overrides Property TransID() As System.Guid
        Get
            ' Overrides the base TransID and follows the same design-mode, ItemModel and lookup
            ' order as the other Guid fields.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' TransID is a plain Guid, so there is no HasValue check, and the value in ItemModel
            ' is returned as is.
            If ItemModel IsNot Nothing Then
                Return ItemModel.TransID
            ElseIf (LKDLInvoiceLineViewModel IsNot Nothing) Then
                Return LKDLInvoiceLineViewModel.GetValue(Of System.Guid)("TransID")
            End If

            ' Return Nothing on a Guid gives the default Guid value rather than an empty Nullable.
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)
            ' As with the other setters, nothing happens when there is no ItemModel.
            If ItemModel IsNot Nothing Then
                Dim _oldValue As System.Guid = ItemModel.TransID
                Dim _valueChanged As Boolean = ChangePropertyValue(ItemModel.TransID, value, "TransID")

                If _valueChanged Then
                    'Add any change to other associated fields
                    RaisePropertyChanged("TransID")
                    ' TransID_TransIDLK is refreshed alongside TransID so that bindings to it stay
                    ' in step with the new value.
                    RaisePropertyChanged("TransID_TransIDLK")

                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True

                ' Records the previous TransID after all modified flags are set.
                PropertyModified("TransID", _oldValue, True)
            End If

        End Set
    End Property


    ''' <summary>
    ''' Return the Label to be associated with TransID
    ''' </summary>
    Public Overrides ReadOnly Property TransID_Label() As String
        Get
            ' Overrides the base label. User code is asked first, then the "TransID" language key
            ' with "Trans ID" as the default.
            Dim _labelDsc As String = ""
            If Not UserGetLabelDsc("TransID", _labelDsc) Then
                _labelDsc = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return _labelDsc
        End Get
    End Property


    ''' <summary>
    ''' Return the Tooltop to be associated with TransID
    ''' </summary>
    Public Overrides ReadOnly Property TransID_ToolTip() As String
        Get
            ' Overrides the base tooltip and uses the same empty-string fallback as the other
            ' fields.
            Dim _ToolTip As String = UserDefinedToolTip("TransID")

            If _ToolTip = "" Then
                _ToolTip = XperiosLanguage.GetLanguageString("TransID_ToolTip", "Enter Trans ID")
            End If

            Return _ToolTip
        End Get
    End Property


    ''' <summary>
    ''' Effects whether or not to show the TransID field property
    ''' </summary>
    Public Overrides ReadOnly Property TransID_Visible() As Boolean
        Get

            ' Overrides the base visibility and uses the same user-code mapping for Hide, Show and
            ' unknown values.
            Select Case UserCodeCheckVisibility("TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so with no user preference TransID
                    ' shows in every view mode, including Report, whatever its value.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#Region "TransLineID Property"

    ''' <summary>
    ''' The VSEditor attribute ties this property to the TransLineID column of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineID")>
    Public Property TransLineID() As System.Guid
        Get
            ' Design mode returns a fixed Guid without consulting any source.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.TransLineID
            ElseIf (LKDLInvoiceLineViewModel IsNot Nothing) Then
                ' When reading from the lookup view model the key is "ID", not "TransLineID", so
                ' the getter returns the lookup row's ID column.
                Return LKDLInvoiceLineViewModel.GetValue(Of System.Guid)("ID")
            End If

            ' Gives the default Guid value when neither source exists.
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As System.Guid = ItemModel.TransLineID
                Dim _valueChanged As Boolean = ChangePropertyValue(ItemModel.TransLineID, value, "TransLineID")

                ' Only TransLineID itself is re-raised, because no formatted, visibility or LK
                ' property here reads this value.
                If _valueChanged Then
                    'Add any change to other associated fields
                    RaisePropertyChanged("TransLineID")

                End If

                ' The modified flags are set regardless of _valueChanged.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True

                PropertyModified("TransLineID", _oldValue, True)
            End If

        End Set
    End Property


#End Region

#Region "TransLineID_Label, TransLineID_Visible, TransLineID_ToolTip Property"

    ''' <summary>
    ''' Return the Label to be associated with TransLineID
    ''' </summary>
    Public ReadOnly Property TransLineID_Label() As String
        Get
            Dim _labelDsc As String = ""
            If Not UserGetLabelDsc("TransLineID", _labelDsc) Then
                ' Default label text is "Trans Line ID".
                _labelDsc = XperiosLanguage.GetLanguageString("TransLineID", "Trans Line ID")
            End If
            Return _labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Return the Tooltop to be associated with TransLineID
    ''' </summary>
    Public ReadOnly Property TransLineID_ToolTip() As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip("TransLineID")

            If _ToolTip = "" Then
                _ToolTip = XperiosLanguage.GetLanguageString("TransLineID_ToolTip", "Enter Trans Line ID")
            End If

            Return _ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Effects whether or not to show the TransLineID field property
    ''' </summary>
    Public ReadOnly Property TransLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Case Else alone means TransLineID shows in every view mode when user code
                    ' has no preference, even if its value is the default Guid.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "TransLineNo Property"

    ''' <summary>
    ''' The VSEditor attribute ties this property to the TransLineNo column of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public Property TransLineNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, so a sample line number renders.
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.TransLineNo
            ElseIf (LKDLInvoiceLineViewModel IsNot Nothing) Then
                ' Read as an Integer under the key "TransLineNo".
                Return LKDLInvoiceLineViewModel.GetValue(Of Integer)("TransLineNo")
            End If

            ' For an Integer, Return Nothing yields 0, the same as an unnumbered line.
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As Integer = ItemModel.TransLineNo
                ' _oldValue is taken first so that the previous number reaches PropertyModified.
                Dim _valueChanged As Boolean = ChangePropertyValue(ItemModel.TransLineNo, value, "TransLineNo")

                If _valueChanged Then
                    'Add any change to other associated fields
                    RaisePropertyChanged("TransLineNo")

                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True

                PropertyModified("TransLineNo", _oldValue, True)
            End If

        End Set
    End Property


#End Region

#Region "TransLineNo_Label, TransLineNo_Visible, TransLineNo_ToolTip Property"

    ''' <summary>
    ''' Return the Label to be associated with TransLineNo
    ''' </summary>
    Public ReadOnly Property TransLineNo_Label() As String
        Get
            Dim _labelDsc As String = ""
            If Not UserGetLabelDsc("TransLineNo", _labelDsc) Then
                ' Default label text is "Trans Line No".
                _labelDsc = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return _labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Return the Tooltop to be associated with TransLineNo
    ''' </summary>
    Public ReadOnly Property TransLineNo_ToolTip() As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip("TransLineNo")

            If _ToolTip = "" Then
                _ToolTip = XperiosLanguage.GetLanguageString("TransLineNo_ToolTip", "Enter Trans Line No")
            End If

            Return _ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Effects whether or not to show the TransLineNo field property
    ''' </summary>
    Public ReadOnly Property TransLineNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Report
                            ' TransLineNo = Nothing compares with 0. In Report mode with no user
                            ' preference, line number 0 hides the field, while 1 or more shows it.
                            If TransLineNo = Nothing Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "VATCode Property"

    ''' <summary>
    ''' The VSEditor attribute ties this property to the VATCode column of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public Property VATCode() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' A non-nullable Guid, so the value is returned straight from ItemModel.
            If ItemModel IsNot Nothing Then
                Return ItemModel.VATCode
            ElseIf (LKDLInvoiceLineViewModel IsNot Nothing) Then
                ' Read by the key "VATCode" from the lookup view model when there is no ItemModel.
                Return LKDLInvoiceLineViewModel.GetValue(Of System.Guid)("VATCode")
            End If

            Return Nothing
        End Get
        Set(ByVal value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As System.Guid = ItemModel.VATCode
                Dim _valueChanged As Boolean = ChangePropertyValue(ItemModel.VATCode, value, "VATCode")

                If _valueChanged Then
                    'Add any change to other associated fields
                    RaisePropertyChanged("VATCode")
                    ' VATCode_VATCodeLK is refreshed so that bindings to it follow the new code.
                    RaisePropertyChanged("VATCode_VATCodeLK")

                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True

                ' Records the old VATCode after all flags are set.
                PropertyModified("VATCode", _oldValue, True)
            End If

        End Set
    End Property


#End Region

#Region "VATCode_Label, VATCode_Visible, VATCode_ToolTip Property"

    ''' <summary>
    ''' Return the Label to be associated with VATCode
    ''' </summary>
    Public ReadOnly Property VATCode_Label() As String
        Get
            Dim _labelDsc As String = ""
            If Not UserGetLabelDsc("VATCode", _labelDsc) Then
                ' The default label is "VATCode", with no space, unlike the spaced defaults used
                ' for the other fields.
                _labelDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return _labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Return the Tooltop to be associated with VATCode
    ''' </summary>
    Public ReadOnly Property VATCode_ToolTip() As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip("VATCode")

            If _ToolTip = "" Then
                _ToolTip = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If

            Return _ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Effects whether or not to show the VATCode field property
    ''' </summary>
    Public ReadOnly Property VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user preference, VATCode shows in every view mode regardless of its
                    ' value.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "VATRate Property"

    ''' <summary>
    ''' Return the value for VATRate formatted
    ''' </summary>
    ''' <returns>Formatted value in a string</returns>
    Public ReadOnly Property VATRate_Formatted() As String
        Get
            ' Starts empty, and user code can replace the text through UserGetFormattedValue.
            Dim _formattedString As String = ""
            If Not UserGetFormattedValue("VATRate", _formattedString) Then
                ' Plain {0} with no currency or percent specifier, so the rate is shown as the
                ' number it is stored as, in the current culture's default text. For example, 20
                ' shows as "20".
                _formattedString = String.Format("{0}", VATRate)
            End If
            Return _formattedString
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to the VATRate column of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public Property VATRate() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1.
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.VATRate
            ElseIf (LKDLInvoiceLineViewModel IsNot Nothing) Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("VATRate")
            End If

            ' Return Nothing on a Decimal yields 0, so a missing source reads as a zero rate.
            Return Nothing
        End Get
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As Decimal = ItemModel.VATRate
                Dim _valueChanged As Boolean = ChangePropertyValue(ItemModel.VATRate, value, "VATRate")

                If _valueChanged Then
                    'Add any change to other associated fields
                    RaisePropertyChanged("VATRate")
                    ' VATRate_Formatted is built from this value and is refreshed along with it.
                    RaisePropertyChanged("VATRate_Formatted")

                End If

                ' Sets the same flags as the other setters, even when the rate did not change.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True

                PropertyModified("VATRate", _oldValue, True)
            End If

        End Set
    End Property


#End Region

#Region "VATRate_Label, VATRate_Visible, VATRate_ToolTip Property"

    ''' <summary>
    ''' Return the Label to be associated with VATRate
    ''' </summary>
    Public ReadOnly Property VATRate_Label() As String
        Get
            Dim _labelDsc As String = ""
            If Not UserGetLabelDsc("VATRate", _labelDsc) Then
                _labelDsc = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return _labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Return the Tooltop to be associated with VATRate
    ''' </summary>
    Public ReadOnly Property VATRate_ToolTip() As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip("VATRate")

            If _ToolTip = "" Then
                _ToolTip = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            End If

            Return _ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Effects whether or not to show the VATRate field property
    ''' </summary>
    Public ReadOnly Property VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Report
                            ' A zero rate compares equal to Nothing, so in Report mode with no
                            ' user preference VATRate 0 hides the field, while 20 shows it.
                            If VATRate = Nothing Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
                ' Unknown visibility values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Return the value for VATValue formatted
    ''' </summary>
    ''' <returns>Formatted value in a string</returns>
    Public ReadOnly Property VATValue_Formatted() As String
        Get
            ' VATValue_Formatted has no matching value setter or visibility property among the
            ' properties here.
            Dim _formattedString As String = ""
            If Not UserGetFormattedValue("VATValue", _formattedString) Then
                ' VATValue uses the currency format, like SubsidyAmt, while VATRate uses the plain
                ' format. For example, 4.5 under an en-US culture gives "$4.50".
                _formattedString = String.Format("{0:c}", VATValue)
            End If
            Return _formattedString
        End Get
    End Property

End Class
