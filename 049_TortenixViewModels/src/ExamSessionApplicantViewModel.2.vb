' Exposes the fee, discount, bursary, goods value and VAT code fields of an exam session applicant
' record to a bound UI, pairing each value with a label, a visibility flag, a tooltip and, for
' money amounts, a formatted string. Getters read from ItemModel when it is present, otherwise
' from LKExamSessionApplicantViewModel by column name, and return fixed values in design mode.
' Setters write into ItemModel through ChangePropertyValue, raise change notifications for the
' value and any text derived from it, flag the item, its parent collection (when attached) and
' this view model as modified, and then pass the old value to PropertyModified. Label, visibility,
' tooltip and formatting each ask a User* hook first and fall back to a built-in default. The
' three nullable Guid fields also have IsChecked properties that either clear the value or pick
' the first available lookup entry.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

    <VSEditor("tblExamSessionApplicant", "Fee")>
    Public Property Fee As Decimal
        Get
            ' Resolution order is design mode first, then the loaded ItemModel, then the lookup
            ' view model queried with the column name "Fee", and finally the Decimal default;
            ' every Decimal property in this class follows the same order.
            Dim result As Decimal
            If Bootstrapper.isDesignMode Then
                ' Design mode returns 1 without touching ItemModel, so a designer surface shows a
                ' non-zero amount and Fee_Visible evaluates to True there.
                result = 1
            Else
                If ItemModel IsNot Nothing Then
                    result = ItemModel.Fee
                Else
                    If Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                        result = Me.LKExamSessionApplicantViewModel.GetValue(Of Decimal)("Fee")
                    Else
                        ' Assigning Nothing to a Decimal gives 0, so a view model with neither
                        ' source reports a fee of 0, which Fee_Visible treats as empty in View
                        ' mode.
                        result = Nothing
                    End If
                End If
            End If
            Return result
        End Get
        Set(value As Decimal)
            ' The old value is captured before ChangePropertyValue writes, so PropertyModified
            ' below receives the value the field held on entry; the setter reads and writes
            ' ItemModel directly, so ItemModel must be set before any assignment.
            Dim oldValue As Decimal = ItemModel.Fee
            ' Change notifications go out only when ChangePropertyValue reports a change, and
            ' Fee_Formatted is raised together with Fee because bound text derived from the amount
            ' must refresh too.
            If ChangePropertyValue(Of Decimal)(ItemModel.Fee, value, "Fee") Then
                RaisePropertyChanged("Fee")
                RaisePropertyChanged("Fee_Formatted")
            End If
            ' These steps run whether or not the value changed, so assigning the same fee still
            ' marks the item, the parent collection (only while Attached) and this view model as
            ' modified, and still calls PropertyModified.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' PropertyModified receives the column name, the value held before the write and True;
            ' every value setter in this class ends with the same call shape.
            PropertyModified(Of Decimal)("Fee", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Fee_Label As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc can supply the label through result; when it returns False, the text
            ' lookup is asked for key "Fee" with "Fee" as its default text, and every _Label
            ' property here works the same way with its own key and default.
            If Not UserGetLabelDsc("Fee", result) Then result = EnsembleViewModel.GetTextString("Fee", "Fee")
            Return result
        End Get
    End Property

    Public ReadOnly Property Fee_Visible As Boolean
        Get
            ' Hide and Show from the user hook are final. Auto hides the fee only in View mode and
            ' only when it equals 0, so an editing form still shows a zero fee, and any other enum
            ' value hides it. Example: View mode with Fee 0 gives False, with Fee 25 gives True,
            ' and Edit mode with Fee 0 gives True.
            Select Case UserCodeCheckVisibility("Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Fee is read through its getter, so the design-mode value of 1 and the
                        ' lookup fallback both feed this check.
                        If Fee = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Fee_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Fee")
            ' In VB, comparing a Nothing string with "" is True, so the default "Enter Fee" also
            ' applies when the hook returns Nothing; each _ToolTip property uses this rule.
            If result = "" Then result = "Enter Fee"
            Return result
        End Get
    End Property

    <VSEditor("tblExamSessionApplicant", "DiscountCodeID")>
    Public Property DiscountCodeID As Guid?
        Get
            ' The resolution order matches Fee, but an unset ItemModel.DiscountCodeID stays
            ' Nothing, so HasValue tells callers whether a discount code is chosen.
            Dim result As Guid?
            If Bootstrapper.isDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.DiscountCodeID.HasValue Then
                        result = ItemModel.DiscountCodeID
                    Else
                        result = Nothing
                    End If
                Else
                    If Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                        ' The lookup view model is asked for a Guid? here, so a missing value
                        ' there can also come back as Nothing rather than a Guid.
                        result = Me.LKExamSessionApplicantViewModel.GetValue(Of Guid?)("DiscountCodeID")
                    Else
                        result = Nothing
                    End If
                End If
            End If
            Return result
        End Get
        Set(value As Guid?)
            Dim oldValue As Guid? = ItemModel.DiscountCodeID
            ' Only DiscountCodeID is raised here; DiscountCodeID_IsChecked and
            ' DiscountCodeID_Visible are computed from it but are raised by the IsChecked setter,
            ' not by this setter.
            If ChangePropertyValue(Of Guid?)(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then RaisePropertyChanged("DiscountCodeID")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("DiscountCodeID", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID", result) Then result = EnsembleViewModel.GetTextString("DiscountCodeID", "Discount Code ID")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The checkbox state is derived from DiscountCodeID.HasValue alone; there is no separate
    ''' backing field, so the checkbox and the ID cannot disagree.
    ''' </summary>
    Public Property DiscountCodeID_IsChecked As Boolean
        Get
            Return DiscountCodeID.HasValue
        End Get
        Set(value As Boolean)
            ' oldValue is the checkbox state before the change and is reported at the end under
            ' the name "DiscountCodeID_IsChecked", separately from any change that the
            ' DiscountCodeID setter reports.
            Dim oldValue As Boolean
            oldValue = DiscountCodeID.HasValue
            If Not value Then
                ' Unticking clears the ID through the DiscountCodeID setter, which carries out the
                ' modified bookkeeping and the PropertyModified call for the ID itself.
                DiscountCodeID = Nothing
            Else
                ' Ticking with no discount codes available only shows a message and leaves
                ' DiscountCodeID empty; since the getter reads HasValue, the box reads back
                ' unticked once IsChecked is raised below.
                If AvailableDiscountCodeLK.Count = 0 Then
                    DisplayMessage("Select " & DiscountCodeID_Label, "No 'Discount Codes' found. Please close this form and define at least one 'Discount Code' in order to select this option")
                Else
                    ' With entries available, the first one becomes the selection; any call with
                    ' True does this, so a code that is already set is replaced by entry 0.
                    DiscountCodeID_DiscountCodeLK = AvailableDiscountCodeLK(0)
                    RaisePropertyChanged("DiscountCodeID_DiscountCodeLK")
                End If
            End If
            ' These notifications run on every path, including a tick that found no codes, so
            ' bound controls re-read both the checkbox and the visibility flag.
            RaisePropertyChanged("DiscountCodeID_IsChecked")
            RaisePropertyChanged("DiscountCodeID_Visible")
            PropertyModified(Of Boolean)("DiscountCodeID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the row is hidden when no discount code is set; in other
                        ' modes it stays visible so that a code can be chosen.
                        If Not DiscountCodeID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DiscountCodeID")
            If result = "" Then result = "Enter DiscountCodeID"
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim result As String = ""
            ' UserGetFormattedValue may supply the text; otherwise "{0:c}" formats the amount as
            ' currency under the current culture, so 12.5 becomes "$12.50" under en-US. Every
            ' _Formatted property in this class uses the same fallback.
            If Not UserGetFormattedValue("DiscountCodeAmt", result) Then result = String.Format("{0:c}", DiscountCodeAmt)
            Return result
        End Get
    End Property

    <VSEditor("tblExamSessionApplicant", "DiscountCodeAmt")>
    Public Property DiscountCodeAmt As Decimal
        Get
            ' Same resolution order as Fee: design mode yields 1, a missing ItemModel falls back
            ' to the lookup view model by column name, and no source yields 0.
            Dim result As Decimal
            If Bootstrapper.isDesignMode Then
                result = 1
            Else
                If ItemModel IsNot Nothing Then
                    result = ItemModel.DiscountCodeAmt
                Else
                    If Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                        result = Me.LKExamSessionApplicantViewModel.GetValue(Of Decimal)("DiscountCodeAmt")
                    Else
                        result = Nothing
                    End If
                End If
            End If
            Return result
        End Get
        Set(value As Decimal)
            Dim oldValue As Decimal = ItemModel.DiscountCodeAmt
            ' DiscountCodeAmt_Formatted is raised alongside the amount because its currency text
            ' is computed from DiscountCodeAmt.
            If ChangePropertyValue(Of Decimal)(ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") Then
                RaisePropertyChanged("DiscountCodeAmt")
                RaisePropertyChanged("DiscountCodeAmt_Formatted")
            End If
            ' As in every setter here, the modified flags and PropertyModified run even when
            ' ChangePropertyValue reports no change.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Decimal)("DiscountCodeAmt", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeAmt", result) Then result = EnsembleViewModel.GetTextString("DiscountCodeAmt", "Discount Code Amt")
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden only in View mode and only when the amount is exactly 0; an
                        ' amount such as 0.01 keeps the row visible.
                        If DiscountCodeAmt = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DiscountCodeAmt")
            If result = "" Then result = "Enter DiscountCodeAmt"
            Return result
        End Get
    End Property

    <VSEditor("tblExamSessionApplicant", "Bursary1")>
    Public Property Bursary1 As Guid?
        Get
            ' Bursary1 is optional like DiscountCodeID: an unset ItemModel value stays Nothing so
            ' Bursary1_IsChecked can test HasValue.
            Dim result As Guid?
            If Bootstrapper.isDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Bursary1.HasValue Then
                        result = ItemModel.Bursary1
                    Else
                        result = Nothing
                    End If
                Else
                    If Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                        result = Me.LKExamSessionApplicantViewModel.GetValue(Of Guid?)("Bursary1")
                    Else
                        result = Nothing
                    End If
                End If
            End If
            Return result
        End Get
        Set(value As Guid?)
            Dim oldValue As Guid? = ItemModel.Bursary1
            ' Only Bursary1 is raised; the checkbox and visibility notifications come from
            ' Bursary1_IsChecked.
            If ChangePropertyValue(Of Guid?)(ItemModel.Bursary1, value, "Bursary1") Then RaisePropertyChanged("Bursary1")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("Bursary1", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Bursary1", result) Then result = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            Return result
        End Get
    End Property

    Public Property Bursary1_IsChecked As Boolean
        Get
            ' As with the discount code, the checkbox is nothing more than whether Bursary1 holds
            ' a value.
            Return Bursary1.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            oldValue = Bursary1.HasValue
            If Not value Then
                Bursary1 = Nothing
            Else
                ' With no bursaries available the message is shown and Bursary1 stays empty, so
                ' the checkbox reads back unticked after the notifications below.
                If AvailableBursaryLK.Count = 0 Then
                    DisplayMessage("Select " & Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' Bursary1 and Bursary2 both default to AvailableBursaryLK(0), so ticking both
                    ' without changing either selection assigns the same first entry to each.
                    Bursary1_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary1_BursaryLK")
                End If
            End If
            RaisePropertyChanged("Bursary1_IsChecked")
            RaisePropertyChanged("Bursary1_Visible")
            PropertyModified(Of Boolean)("Bursary1_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty Bursary1 hides the row; in other modes it stays
                        ' visible for selection.
                        If Not Bursary1.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Bursary1")
            If result = "" Then result = "Enter Bursary1"
            Return result
        End Get
    End Property

    <VSEditor("tblExamSessionApplicant", "Bursary2")>
    Public Property Bursary2 As Guid?
        Get
            ' Same resolution as Bursary1, reading the Bursary2 column from ItemModel or from the
            ' lookup view model.
            Dim result As Guid?
            If Bootstrapper.isDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Bursary2.HasValue Then
                        result = ItemModel.Bursary2
                    Else
                        result = Nothing
                    End If
                Else
                    If Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                        result = Me.LKExamSessionApplicantViewModel.GetValue(Of Guid?)("Bursary2")
                    Else
                        result = Nothing
                    End If
                End If
            End If
            Return result
        End Get
        Set(value As Guid?)
            Dim oldValue As Guid? = ItemModel.Bursary2
            ' Only Bursary2 is raised; its checkbox and visibility flags are refreshed by
            ' Bursary2_IsChecked.
            If ChangePropertyValue(Of Guid?)(ItemModel.Bursary2, value, "Bursary2") Then RaisePropertyChanged("Bursary2")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("Bursary2", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Bursary2", result) Then result = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            Return result
        End Get
    End Property

    Public Property Bursary2_IsChecked As Boolean
        Get
            Return Bursary2.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            oldValue = Bursary2.HasValue
            If Not value Then
                Bursary2 = Nothing
            Else
                ' This draws on the same AvailableBursaryLK list as Bursary1, so an empty list
                ' blocks ticking either bursary and shows the same message text.
                If AvailableBursaryLK.Count = 0 Then
                    DisplayMessage("Select " & Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    Bursary2_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If
            End If
            ' Raised on every path so the checkbox re-reads HasValue and the visibility flag is
            ' re-evaluated.
            RaisePropertyChanged("Bursary2_IsChecked")
            RaisePropertyChanged("Bursary2_Visible")
            PropertyModified(Of Boolean)("Bursary2_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Bursary2.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Bursary2_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Bursary2")
            If result = "" Then result = "Enter Bursary2"
            Return result
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim result As String = ""
            ' Without a user-formatted value, Bursary1Amt is shown as currency under the current
            ' culture.
            If Not UserGetFormattedValue("Bursary1Amt", result) Then result = String.Format("{0:c}", Bursary1Amt)
            Return result
        End Get
    End Property

    <VSEditor("tblExamSessionApplicant", "Bursary1Amt")>
    Public Property Bursary1Amt As Decimal
        Get
            ' Same resolution order as Fee; design mode gives 1 and no source gives 0.
            Dim result As Decimal
            If Bootstrapper.isDesignMode Then
                result = 1
            Else
                If ItemModel IsNot Nothing Then
                    result = ItemModel.Bursary1Amt
                Else
                    If Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                        result = Me.LKExamSessionApplicantViewModel.GetValue(Of Decimal)("Bursary1Amt")
                    Else
                        result = Nothing
                    End If
                End If
            End If
            Return result
        End Get
        Set(value As Decimal)
            Dim oldValue As Decimal = ItemModel.Bursary1Amt
            ' Bursary1Amt_Formatted is refreshed together with the amount, but only when
            ' ChangePropertyValue reports a change.
            If ChangePropertyValue(Of Decimal)(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                RaisePropertyChanged("Bursary1Amt")
                RaisePropertyChanged("Bursary1Amt_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Decimal)("Bursary1Amt", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim result As String = ""
            ' With no user label, the lookup is asked for key "Bursary1Amt" with default text
            ' "Bursary 1Amt", which is returned as written if the lookup supplies nothing else.
            If Not UserGetLabelDsc("Bursary1Amt", result) Then result = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            Return result
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a zero bursary amount is hidden; in any other mode the
                        ' field is shown even at 0.
                        If Bursary1Amt = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Bursary1Amt")
            If result = "" Then result = "Enter Bursary1Amt"
            Return result
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim result As String = ""
            ' Without a user-formatted value, Bursary2Amt is shown as currency under the current
            ' culture.
            If Not UserGetFormattedValue("Bursary2Amt", result) Then result = String.Format("{0:c}", Bursary2Amt)
            Return result
        End Get
    End Property

    <VSEditor("tblExamSessionApplicant", "Bursary2Amt")>
    Public Property Bursary2Amt As Decimal
        Get
            ' Same resolution order as Fee, reading the Bursary2Amt column.
            Dim result As Decimal
            If Bootstrapper.isDesignMode Then
                result = 1
            Else
                If ItemModel IsNot Nothing Then
                    result = ItemModel.Bursary2Amt
                Else
                    If Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                        result = Me.LKExamSessionApplicantViewModel.GetValue(Of Decimal)("Bursary2Amt")
                    Else
                        result = Nothing
                    End If
                End If
            End If
            Return result
        End Get
        Set(value As Decimal)
            Dim oldValue As Decimal = ItemModel.Bursary2Amt
            ' The formatted text is raised with the amount so bound currency displays stay in
            ' step.
            If ChangePropertyValue(Of Decimal)(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
                RaisePropertyChanged("Bursary2Amt")
                RaisePropertyChanged("Bursary2Amt_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Decimal)("Bursary2Amt", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Bursary2Amt", result) Then result = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            Return result
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same rule as Bursary1Amt: hidden only when in View mode and equal to 0.
                        If Bursary2Amt = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Bursary2Amt")
            If result = "" Then result = "Enter Bursary2Amt"
            Return result
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim result As String = ""
            ' Without a user-formatted value, GoodsValue is shown as currency under the current
            ' culture.
            If Not UserGetFormattedValue("GoodsValue", result) Then result = String.Format("{0:c}", GoodsValue)
            Return result
        End Get
    End Property

    <VSEditor("tblExamSessionApplicant", "GoodsValue")>
    Public Property GoodsValue As Decimal
        Get
            ' Same resolution order as Fee, reading the GoodsValue column.
            Dim result As Decimal
            If Bootstrapper.isDesignMode Then
                result = 1
            Else
                If ItemModel IsNot Nothing Then
                    result = ItemModel.GoodsValue
                Else
                    If Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                        result = Me.LKExamSessionApplicantViewModel.GetValue(Of Decimal)("GoodsValue")
                    Else
                        result = Nothing
                    End If
                End If
            End If
            Return result
        End Get
        Set(value As Decimal)
            Dim oldValue As Decimal = ItemModel.GoodsValue
            ' GoodsValue_Formatted is raised together with GoodsValue because its text is derived
            ' from the amount.
            If ChangePropertyValue(Of Decimal)(ItemModel.GoodsValue, value, "GoodsValue") Then
                RaisePropertyChanged("GoodsValue")
                RaisePropertyChanged("GoodsValue_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Decimal)("GoodsValue", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GoodsValue", result) Then result = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            Return result
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a goods value of 0 hides the row; editing modes keep it
                        ' visible.
                        If GoodsValue = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GoodsValue_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("GoodsValue")
            If result = "" Then result = "Enter GoodsValue"
            Return result
        End Get
    End Property

    <VSEditor("tblExamSessionApplicant", "VATCode")>
    Public Property VATCode As Guid
        Get
            ' VATCode is a plain Guid rather than a Guid?, so it always carries a value and has no
            ' IsChecked companion; the resolution order otherwise matches the other fields.
            Dim result As Guid
            If Bootstrapper.isDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    result = ItemModel.VATCode
                Else
                    If Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                        result = Me.LKExamSessionApplicantViewModel.GetValue(Of Guid)("VATCode")
                    Else
                        result = Nothing
                    End If
                End If
            End If
            Return result
        End Get
        Set(value As Guid)
            Dim oldValue As Guid = ItemModel.VATCode
            ' Only VATCode is raised, since no formatted or checkbox property is derived from it.
            If ChangePropertyValue(Of Guid)(ItemModel.VATCode, value, "VATCode") Then RaisePropertyChanged("VATCode")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("VATCode", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim result As String = ""
            ' The default label text is "VATCode", the same as the key.
            If Not UserGetLabelDsc("VATCode", result) Then result = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            Return result
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            ' Unlike the other fields, the Auto branch here does not inspect the stored VAT code;
            ' Hide and Show from the user hook still decide, and any other enum value hides the
            ' field.
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("VATCode")
            ' When the hook supplies no tooltip, or returns Nothing, the default is "Enter
            ' VATCode".
            If result = "" Then result = "Enter VATCode"
            Return result
        End Get
    End Property

End Class
