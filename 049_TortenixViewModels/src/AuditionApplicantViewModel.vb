' Exposes an audition applicant record to a bound user interface, adding to what
' PupilActivityViewModel provides: an application date and reference, a fee, a discount code with
' its amount, and two bursaries with their amounts. Every field getter tries sources in a fixed
' order: a design-mode sample value, then ItemModel, then LKAuditionApplicantViewModel read by
' column name, and finally the type's default. Every setter writes into ItemModel, raises change
' notifications, flags ItemModel, the parent collection (when attached) and this view model as
' modified, and passes the old value to PropertyModified. Companion _Label, _Visible, _ToolTip
' and, for money fields, _Formatted properties let user hooks override defaults, while the
' _IsChecked properties switch an optional lookup reference on by picking the first available
' entry, or off by clearing it.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core


Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>Gets or sets applicationdatetime value.</summary>
    <VSEditor("tblAuditionApplicant", "ApplicationDateTime")>
    Public Property ApplicationDateTime As Date
        Get
            ' Design mode is checked first, so a designer shows a fixed sample date without
            ' touching ItemModel or the lookup view model.
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' With no ItemModel loaded, the value is read by column name from
                ' LKAuditionApplicantViewModel instead. If that is also absent, the getter returns
                ' Date.MinValue, which ApplicationDateTime_Visible treats as empty.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ApplicationDateTime
                Else
                    If LKAuditionApplicantViewModel Is Nothing = False Then
                        Return LKAuditionApplicantViewModel.GetValue(Of Date)("ApplicationDateTime")
                    End If
                    Return Date.MinValue
                End If
            End If
        End Get
        Set(value As Date)
            ' The setter dereferences ItemModel without a null check, so ItemModel must be set
            ' before any assignment. The old value is captured first so PropertyModified can
            ' report what it was.
            Dim initialValue As Date = ItemModel.ApplicationDateTime
            ' Notifications for the date and its formatted text are raised only when
            ' ChangePropertyValue reports a change. The modified flags below are set on every
            ' assignment, even one that stores the same date.
            If ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
                RaisePropertyChanged("ApplicationDateTime")
                RaisePropertyChanged("ApplicationDateTime_Formatted")
            End If
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is attached to one; otherwise
            ' ParentCollection is not touched.
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified("ApplicationDateTime", initialValue, True)
        End Set
    End Property


    Public ReadOnly Property ApplicationDateTime_Label As String
        Get
            ' Starts empty; when UserGetLabelDsc reports true, whatever it left in lblValue is
            ' returned. When it reports false, the label comes from GetTextString keyed by the
            ' field name, with the spaced text as default.
            Dim lblValue As String = ""
            If UserGetLabelDsc("ApplicationDateTime", lblValue) = False Then
                Return GetTextString("ApplicationDateTime", "Application Date Time")
            End If
            Return lblValue
        End Get
    End Property

    Public ReadOnly Property ApplicationDateTime_Visible As Boolean
        Get
            ' The user visibility hook decides first: Hide and Show are final, and Depends shows
            ' the field while editing but hides it in read-only mode when it holds no date. Any
            ' other hook result falls through to the final Return False.
            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Depends
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Date.MinValue is what the getter yields when there is no data source, so
                        ' a read-only form hides an unset date.
                        If ApplicationDateTime = Date.MinValue Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property


    Public ReadOnly Property ApplicationDateTime_ToolTip As String
        Get
            ' Falls back to "Enter ApplicationDateTime" when the hook returns an empty string. VB
            ' string comparison with "" also matches Nothing, so a missing tooltip gets the
            ' default too.
            Dim toolTip As String = UserDefinedToolTip("ApplicationDateTime")
            If toolTip = "" Then toolTip = "Enter ApplicationDateTime"
            Return toolTip
        End Get
    End Property


    ''' <summary>Gets or sets applicationref value.</summary>
    <VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)>
    Public Property ApplicationRef As String
        Get
            ' In design mode the reference shows fixed sample text instead of reading any model.
            If Bootstrapper.isDesignMode Then
                Return "(ApplicationRef Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ApplicationRef
                Else
                    If LKAuditionApplicantViewModel Is Nothing = False Then
                        Return LKAuditionApplicantViewModel.GetValue(Of String)("ApplicationRef")
                    End If
                    ' With no ItemModel and no lookup view model the reference is Nothing. VB
                    ' compares Nothing as equal to "", so ApplicationRef_Visible hides it in
                    ' read-only mode.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: the stored reference, the notifications and
            ' the modified flags all stay unchanged. The VSEditor attribute declares MaxLength 20,
            ' but this setter does not cut or check the length itself.
            If value IsNot Nothing Then
                Dim initialValue As String = ItemModel.ApplicationRef
                ' Only ApplicationRef is notified here, because this text field has no formatted
                ' companion.
                If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then RaisePropertyChanged("ApplicationRef")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                MyBase.Modified = True
                PropertyModified("ApplicationRef", initialValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ApplicationRef_Label As String
        Get
            Dim lblValue As String = ""
            ' A user-supplied label wins; otherwise GetTextString supplies one keyed by field
            ' name, defaulting to "Application Ref".
            If UserGetLabelDsc("ApplicationRef", lblValue) = False Then
                Return GetTextString("ApplicationRef", "Application Ref")
            End If
            Return lblValue
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Depends
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An empty or Nothing reference hides the field only in read-only mode;
                        ' while editing it always shows so it can be filled in.
                        If ApplicationRef = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property


    Public ReadOnly Property ApplicationRef_ToolTip As String
        Get
            ' The default text applies whenever the hook returns empty or Nothing.
            Dim toolTip As String = UserDefinedToolTip("ApplicationRef")
            If toolTip = "" Then toolTip = "Enter ApplicationRef"
            Return toolTip
        End Get
    End Property


    Public ReadOnly Property Fee_Formatted As String
        Get
            Dim lblValue As String = ""
            ' If the user formatting hook supplies text, that text is used. Otherwise the fee uses
            ' the "c" currency format of the current culture, so 12.5 under an en-GB culture
            ' becomes "£12.50".
            If UserGetFormattedValue("Fee", lblValue) = False Then
                Return String.Format("{0:c}", Fee)
            End If
            Return lblValue
        End Get
    End Property
    ''' <summary>Gets or sets fee value.</summary>
    <VSEditor("tblAuditionApplicant", "Fee")>
    Public Property Fee As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-mode sample of 1 gives Fee_Formatted a visible currency value in the
                ' designer.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Fee
                Else
                    If LKAuditionApplicantViewModel Is Nothing = False Then
                        Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("Fee")
                    End If
                    ' Nothing converted to Decimal is 0, so a fee with no data source reads as 0
                    ' and Fee_Visible hides it in read-only mode.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Decimal)
            Dim initialValue As Decimal = ItemModel.Fee
            ' Fee_Formatted is notified alongside Fee because its text is derived from Fee;
            ' without it a bound formatted label would go stale.
            If ChangePropertyValue(ItemModel.Fee, value, "Fee") Then
                RaisePropertyChanged("Fee")
                RaisePropertyChanged("Fee_Formatted")
            End If
            ' As with the other setters, ItemModel and this view model are marked modified even
            ' when the stored fee did not change.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified("Fee", initialValue, True)
        End Set
    End Property


    Public ReadOnly Property Fee_Label As String
        Get
            Dim lblValue As String = ""
            ' Falls back to GetTextString with "Fee" as both key and default when no user label is
            ' given.
            If UserGetLabelDsc("Fee", lblValue) = False Then
                Return GetTextString("Fee", "Fee")
            End If
            Return lblValue
        End Get
    End Property

    Public ReadOnly Property Fee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Depends
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Only a fee of exactly 0 counts as empty in read-only mode; any non-zero
                        ' amount, negative included, stays visible.
                        If Fee = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property


    Public ReadOnly Property Fee_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Fee")
            ' Default tooltip when the user hook returns nothing.
            If toolTip = "" Then toolTip = "Enter Fee"
            Return toolTip
        End Get
    End Property

    ''' <summary>Gets or sets discountcodeid value.</summary>
    <VSEditor("tblAuditionApplicant", "DiscountCodeID")>
    Public Property DiscountCodeID As System.Guid?
        Get
            ' Design mode returns a fixed parsed Guid so bindings have a value without a model.
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Both branches pass on ItemModel's own state: the ID when one is set,
                    ' otherwise Nothing, meaning no discount code is chosen.
                    If ItemModel.DiscountCodeID.HasValue Then
                        Return ItemModel.DiscountCodeID
                    Else
                        Return Nothing
                    End If
                Else
                    If LKAuditionApplicantViewModel Is Nothing = False Then
                        ' The lookup view model is asked for a nullable Guid, so a missing
                        ' discount code comes back as Nothing rather than a Guid.
                        Return LKAuditionApplicantViewModel.GetValue(Of System.Guid?)("DiscountCodeID")
                    End If
                    Return Nothing
                End If
            End If
        End Get
        Set(value As System.Guid?)
            Dim initialValue As System.Guid? = ItemModel.DiscountCodeID
            ' Assigning Nothing clears the code. DiscountCodeID_IsChecked derives from this value
            ' but is only notified from its own setter, not here.
            If ChangePropertyValue(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then RaisePropertyChanged("DiscountCodeID")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified("DiscountCodeID", initialValue, True)
        End Set
    End Property


    ''' <summary>
    ''' Discount code label, with the user hook taking priority over the text lookup.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim lblValue As String = ""
            If UserGetLabelDsc("DiscountCodeID", lblValue) = False Then
                Return GetTextString("DiscountCodeID", "Discount Code ID")
            End If
            Return lblValue
        End Get
    End Property
    Public Property DiscountCodeID_IsChecked As Boolean
        Get
            ' The checkbox state is not stored; it is derived from DiscountCodeID, so it is true
            ' exactly when an ID is set.
            Return DiscountCodeID.HasValue
        End Get
        Set(value As Boolean)
            ' Records the checked state before any change so PropertyModified receives the prior
            ' value.
            Dim initialValue As Boolean = DiscountCodeID.HasValue
            If value = False Then
                ' Unchecking clears the ID through the DiscountCodeID setter, which marks the
                ' record and its collection modified.
                DiscountCodeID = Nothing
            Else
                ' Checking needs at least one entry in AvailableDiscountCodeLK. With none, a
                ' message naming the field's label is shown and the ID stays unset. When the
                ' notification below makes the binding re-read the getter, the box reads unchecked
                ' again.
                If Me.AvailableDiscountCodeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " &
                                                DiscountCodeID_Label,
                                                "No 'Discount Codes' found. Please close this form and define at least one 'Discount Code' in order to select this option")
                Else
                    ' Otherwise the first available discount code becomes the selection through
                    ' DiscountCodeID_DiscountCodeLK, and its change is announced so a bound picker
                    ' shows it.
                    DiscountCodeID_DiscountCodeLK = Me.AvailableDiscountCodeLK(0)
                    RaisePropertyChanged("DiscountCodeID_DiscountCodeLK")
                End If
            End If
            ' The checkbox and the visibility are re-notified in every branch, so even a failed
            ' check refreshes the bound controls.
            RaisePropertyChanged("DiscountCodeID_IsChecked")
            RaisePropertyChanged("DiscountCodeID_Visible")
            ' PropertyModified is called on every assignment here, including one where the message
            ' was shown and nothing changed.
            PropertyModified("DiscountCodeID_IsChecked", initialValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Depends
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In read-only mode the discount code field is hidden when no ID is set.
                        If DiscountCodeID.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("DiscountCodeID")
            ' Default tooltip for the discount code field.
            If toolTip = "" Then toolTip = "Enter DiscountCodeID"
            Return toolTip
        End Get
    End Property


    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim lblValue As String = ""
            ' Uses the hook's text when given, otherwise the current culture's currency format of
            ' DiscountCodeAmt.
            If UserGetFormattedValue("DiscountCodeAmt", lblValue) = False Then
                Return String.Format("{0:c}", DiscountCodeAmt)
            End If
            Return lblValue
        End Get
    End Property
    ''' <summary>Gets or sets discountcodeamt value.</summary>
    <VSEditor("tblAuditionApplicant", "DiscountCodeAmt")>
    Public Property DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                ' Design-mode sample amount of 1.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DiscountCodeAmt
                Else
                    If LKAuditionApplicantViewModel Is Nothing = False Then
                        Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("DiscountCodeAmt")
                    End If
                    ' Nothing as Decimal is 0, so an amount with no data source reads as zero.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Decimal)
            Dim initialValue As Decimal = ItemModel.DiscountCodeAmt
            ' The formatted amount is notified together with the raw amount because it is computed
            ' from it.
            If ChangePropertyValue(ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") Then
                RaisePropertyChanged("DiscountCodeAmt")
                RaisePropertyChanged("DiscountCodeAmt_Formatted")
            End If
            ItemModel.MarkAsModified()
            ' Parent collection flagged only while attached.
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified("DiscountCodeAmt", initialValue, True)
        End Set
    End Property


    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim lblValue As String = ""
            If UserGetLabelDsc("DiscountCodeAmt", lblValue) = False Then
                ' User label first, otherwise text lookup with "Discount Code Amt" as default.
                Return GetTextString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return lblValue
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Depends
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A zero discount amount counts as empty and is hidden in read-only mode.
                        If DiscountCodeAmt = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property


    Public ReadOnly Property DiscountCodeAmt_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("DiscountCodeAmt")
            ' Default tooltip when the user hook returns empty.
            If toolTip = "" Then toolTip = "Enter DiscountCodeAmt"
            Return toolTip
        End Get
    End Property

    ''' <summary>Gets or sets bursary1 value.</summary>
    <VSEditor("tblAuditionApplicant", "Bursary1")>
    Public Property Bursary1 As System.Guid?
        Get
            ' Design mode returns a fixed parsed Guid so the bursary binding has a value.
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Passes on ItemModel's first bursary reference, or Nothing when none is set.
                    If ItemModel.Bursary1.HasValue Then
                        Return ItemModel.Bursary1
                    Else
                        Return Nothing
                    End If
                Else
                    If LKAuditionApplicantViewModel Is Nothing = False Then
                        ' With no ItemModel, the reference is read as a nullable Guid from the
                        ' lookup view model.
                        Return LKAuditionApplicantViewModel.GetValue(Of System.Guid?)("Bursary1")
                    End If
                    Return Nothing
                End If
            End If
        End Get
        Set(value As System.Guid?)
            Dim initialValue As System.Guid? = ItemModel.Bursary1
            ' Only Bursary1 is notified; Bursary1_IsChecked and Bursary1_Visible are refreshed
            ' from the checkbox setter.
            If ChangePropertyValue(ItemModel.Bursary1, value, "Bursary1") Then RaisePropertyChanged("Bursary1")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified("Bursary1", initialValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim lblValue As String = ""
            ' User label first, otherwise text lookup with "Bursary 1" as default.
            If UserGetLabelDsc("Bursary1", lblValue) = False Then
                Return GetTextString("Bursary1", "Bursary 1")
            End If
            Return lblValue
        End Get
    End Property
    Public Property Bursary1_IsChecked As Boolean
        Get
            ' Checked exactly when a first bursary reference is set.
            Return Bursary1.HasValue
        End Get
        Set(value As Boolean)
            Dim initialValue As Boolean = Bursary1.HasValue
            ' Unchecking clears the reference through the Bursary1 setter, so the record is marked
            ' modified.
            If value = False Then
                Bursary1 = Nothing
            Else
                ' Both bursaries draw from the same AvailableBursaryLK list, so checking each with
                ' nothing chosen yet picks the same first entry for both. With an empty list a
                ' message is shown and the reference stays unset.
                If Me.AvailableBursaryLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " &
                                                Bursary1_Label,
                                                "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' The first available bursary becomes the selection, and its notification lets
                    ' a bound picker show it.
                    Bursary1_BursaryLK = Me.AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary1_BursaryLK")
                End If
            End If
            ' Re-notified in every branch so the checkbox re-reads HasValue and unchecks itself if
            ' no bursary could be chosen.
            RaisePropertyChanged("Bursary1_IsChecked")
            RaisePropertyChanged("Bursary1_Visible")
            PropertyModified("Bursary1_IsChecked", initialValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Depends
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In read-only mode the first bursary is hidden when none is referenced.
                        If Bursary1.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Bursary1")
            ' Default tooltip for the first bursary.
            If toolTip = "" Then toolTip = "Enter Bursary1"
            Return toolTip
        End Get
    End Property

    ''' <summary>Gets or sets bursary2 value.</summary>
    <VSEditor("tblAuditionApplicant", "Bursary2")>
    Public Property Bursary2 As System.Guid?
        Get
            ' Design mode returns a fixed parsed Guid for the second bursary.
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Passes on ItemModel's second bursary reference, or Nothing when none is set.
                    If ItemModel.Bursary2.HasValue Then
                        Return ItemModel.Bursary2
                    Else
                        Return Nothing
                    End If
                Else
                    If LKAuditionApplicantViewModel Is Nothing = False Then
                        Return LKAuditionApplicantViewModel.GetValue(Of System.Guid?)("Bursary2")
                    End If
                    Return Nothing
                End If
            End If
        End Get
        Set(value As System.Guid?)
            Dim initialValue As System.Guid? = ItemModel.Bursary2
            ' Notifies only Bursary2; the checkbox and visibility refresh from Bursary2_IsChecked.
            If ChangePropertyValue(ItemModel.Bursary2, value, "Bursary2") Then RaisePropertyChanged("Bursary2")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified("Bursary2", initialValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim lblValue As String = ""
            If UserGetLabelDsc("Bursary2", lblValue) = False Then
                ' User label first, otherwise text lookup with "Bursary 2" as default.
                Return GetTextString("Bursary2", "Bursary 2")
            End If
            Return lblValue
        End Get
    End Property
    Public Property Bursary2_IsChecked As Boolean
        Get
            ' Checked exactly when a second bursary reference is set.
            Return Bursary2.HasValue
        End Get
        Set(value As Boolean)
            Dim initialValue As Boolean = Bursary2.HasValue
            If value = False Then
                ' Clearing goes through the Bursary2 setter so modified flags and PropertyModified
                ' run.
                Bursary2 = Nothing
            Else
                ' Uses the same AvailableBursaryLK list as the first bursary. An empty list shows
                ' a message and leaves the reference unset.
                If Me.AvailableBursaryLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " &
                                                Bursary2_Label,
                                                "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' Picks the first available bursary. Nothing here stops it matching the entry
                    ' already chosen for Bursary1.
                    Bursary2_BursaryLK = Me.AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If
            End If
            ' Refreshes the checkbox and visibility whatever branch ran, so a failed selection
            ' shows as unchecked.
            RaisePropertyChanged("Bursary2_IsChecked")
            RaisePropertyChanged("Bursary2_Visible")
            PropertyModified("Bursary2_IsChecked", initialValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Depends
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In read-only mode the second bursary is hidden when none is referenced.
                        If Bursary2.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property Bursary2_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Bursary2")
            ' Default tooltip for the second bursary.
            If toolTip = "" Then toolTip = "Enter Bursary2"
            Return toolTip
        End Get
    End Property


    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim lblValue As String = ""
            ' Hook text if supplied, otherwise Bursary1Amt in the current culture's currency
            ' format.
            If UserGetFormattedValue("Bursary1Amt", lblValue) = False Then
                Return String.Format("{0:c}", Bursary1Amt)
            End If
            Return lblValue
        End Get
    End Property
    ''' <summary>Gets or sets bursary1amt value.</summary>
    <VSEditor("tblAuditionApplicant", "Bursary1Amt")>
    Public Property Bursary1Amt As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                ' Design-mode sample amount of 1.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Bursary1Amt
                Else
                    If LKAuditionApplicantViewModel Is Nothing = False Then
                        Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("Bursary1Amt")
                    End If
                    ' Nothing as Decimal is 0, so with no data source the amount reads as zero.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Decimal)
            Dim initialValue As Decimal = ItemModel.Bursary1Amt
            ' The formatted text is re-notified only when the stored amount actually changed.
            If ChangePropertyValue(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                RaisePropertyChanged("Bursary1Amt")
                RaisePropertyChanged("Bursary1Amt_Formatted")
            End If
            ItemModel.MarkAsModified()
            ' Parent collection flagged only while attached.
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified("Bursary1Amt", initialValue, True)
        End Set
    End Property


    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim lblValue As String = ""
            If UserGetLabelDsc("Bursary1Amt", lblValue) = False Then
                ' Falls back to GetTextString with "Bursary 1Amt" as default.
                Return GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return lblValue
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Depends
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A zero first-bursary amount counts as empty and is hidden in read-only
                        ' mode.
                        If Bursary1Amt = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property


    Public ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Bursary1Amt")
            ' Default tooltip when the hook returns empty.
            If toolTip = "" Then toolTip = "Enter Bursary1Amt"
            Return toolTip
        End Get
    End Property


    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim lblValue As String = ""
            ' Hook text if supplied, otherwise Bursary2Amt in the current culture's currency
            ' format.
            If UserGetFormattedValue("Bursary2Amt", lblValue) = False Then
                Return String.Format("{0:c}", Bursary2Amt)
            End If
            Return lblValue
        End Get
    End Property
    ''' <summary>Gets or sets bursary2amt value.</summary>
    <VSEditor("tblAuditionApplicant", "Bursary2Amt")>
    Public Property Bursary2Amt As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                ' Design-mode sample amount of 1.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Bursary2Amt
                Else
                    If LKAuditionApplicantViewModel Is Nothing = False Then
                        Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("Bursary2Amt")
                    End If
                    ' Nothing as Decimal is 0, so a missing source reads as zero.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Decimal)
            Dim initialValue As Decimal = ItemModel.Bursary2Amt
            ' The formatted companion is notified together with Bursary2Amt because it derives
            ' from it.
            If ChangePropertyValue(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
                RaisePropertyChanged("Bursary2Amt")
                RaisePropertyChanged("Bursary2Amt_Formatted")
            End If
            ItemModel.MarkAsModified()
            ' Parent collection flagged only while attached.
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified("Bursary2Amt", initialValue, True)
        End Set
    End Property


    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim lblValue As String = ""
            If UserGetLabelDsc("Bursary2Amt", lblValue) = False Then
                ' Falls back to GetTextString with "Bursary 2Amt" as default.
                Return GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return lblValue
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Depends
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A zero second-bursary amount is hidden in read-only mode; while editing
                        ' it stays visible.
                        If Bursary2Amt = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property


    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Bursary2Amt")
            ' Default tooltip when the hook returns empty.
            If toolTip = "" Then toolTip = "Enter Bursary2Amt"
            Return toolTip
        End Get
    End Property

End Class
