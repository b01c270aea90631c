' Exposes one invoice line's fields to a bound view. Each field is a value property plus derived
' label, tooltip and visibility properties, and some fields also have formatted or checkbox
' properties. Reads try four sources in order: a design-mode placeholder, then the loaded
' ItemModel, then the LKDLInvoiceLineViewModel lookup row, and finally Nothing. Writes only ever
' touch ItemModel. Each write passes the value through ChangePropertyValue, raises notifications
' for the value and for the companions computed from it, then sets the modified flags on the
' model, on an attached ParentCollection and on this view model, and hands the old value to
' PropertyModified. Label, tooltip, visibility and formatting each ask a user hook first and use
' built-in rules or XperiosLanguage strings only when the hook gives nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModel

#Region "Properties: Loyalty Extension - Discount Code ID"

    ''' <summary>
    ''' The VSEditor attribute names the backing table and column. The getter stops at the first
    ''' source that applies, so outside design mode a loaded ItemModel is read ahead of the lookup
    ''' row.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public Property DiscountCodeID As Guid?
        Get
            ' Design mode returns a fixed placeholder, so the view can render without any model or
            ' lookup row being present.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The nullable Guid is passed through unchanged, so an unset discount code reaches
                ' the view as Nothing rather than as a Guid value.
                Return ItemModel.DiscountCodeID
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                ' With no editable model, the value is read by the name DiscountCodeID from the
                ' lookup row. If that row is also missing, the getter falls through to Nothing.
                Return LKDLInvoiceLineViewModel.GetValue(Of Guid?)("DiscountCodeID")
            Else Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Only a loaded ItemModel can be written. On a row backed only by the lookup, or on an
            ' empty row, the assignment is silently ignored: no notification fires and no modified
            ' flag is set.
            If ItemModel Is Nothing Then Exit Property
            ' oldValue is captured before ChangePropertyValue runs, so that PropertyModified at
            ' the end can report what the field held before this assignment.
            Dim oldValue = ItemModel.DiscountCodeID
            Dim hasChanged = ChangePropertyValue(ItemModel.DiscountCodeID, value, NameOf(DiscountCodeID))
            ' Notifications fire only when ChangePropertyValue reports a change.
            ' DiscountCodeID_Visible is refreshed too because in LookUp mode its result depends on
            ' whether an ID is set. The DiscountCodeLK binding is raised by name so that a lookup
            ' selector bound to it re-reads.
            If hasChanged Then
                RaisePropertyChanged(NameOf(DiscountCodeID))
                RaisePropertyChanged(NameOf(DiscountCodeID_Visible))
                RaisePropertyChanged("DiscountCodeID_DiscountCodeLK")
            End If
            ' The bookkeeping from here to the end runs even when hasChanged is False. Assigning
            ' the same value therefore still marks the model, this view model and an attached
            ' ParentCollection as modified, and still calls PropertyModified.
            ItemModel.MarkAsModified()
            ' ParentCollection is only touched while this row is Attached, so a detached row never
            ' flags a collection.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(DiscountCodeID), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The caption for DiscountCodeID, resolved from the user hook first and the language table
    ''' second.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim tmp As String = ""
            ' UserGetLabelDsc gets first chance to supply the caption through tmp. Only when it
            ' returns False is the language string looked up, under the key DiscountCodeID, with
            ' the English text as the default.
            If Not UserGetLabelDsc(NameOf(DiscountCodeID), tmp) Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(DiscountCodeID), "Discount Code ID")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' A checkbox view of the nullable DiscountCodeID, whose getter is True exactly when an ID is
    ''' set.
    ''' </summary>
    Public Property DiscountCodeID_IsChecked As Boolean
        Get
            Return DiscountCodeID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = DiscountCodeID.HasValue
            Dim tmp = DiscountCodeID
            ' Unchecking clears the ID through the DiscountCodeID setter, so the change takes the
            ' same notification and modified path as any other edit, including the early exit when
            ' no ItemModel is loaded.
            If Not value Then
                tmp = Nothing
                Me.DiscountCodeID = tmp
            ElseIf AvailableDiscountCodeLK.Count = 0 Then
                DisplayMessage("Select " & DiscountCodeID_Label, "No 'Discount Codes' found. Please close this form and define at least one 'Discount Code' in order to select this option")
            Else
                ' Otherwise the first entry of AvailableDiscountCodeLK is assigned to
                ' DiscountCodeID_DiscountCodeLK. Checking the box therefore always starts from
                ' index 0, whichever codes are available.
                DiscountCodeID_DiscountCodeLK = AvailableDiscountCodeLK(0)
                RaisePropertyChanged("DiscountCodeID_DiscountCodeLK")
            End If
            ' These notifications run on every branch, including the message branch. A control
            ' bound to IsChecked re-reads the getter and shows unchecked whenever no ID ended up
            ' set.
            RaisePropertyChanged(NameOf(DiscountCodeID_IsChecked))
            RaisePropertyChanged(NameOf(DiscountCodeID_Visible))
            ' oldValue here is the checked state before the assignment, not the previous ID.
            PropertyModified(NameOf(DiscountCodeID_IsChecked), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The user visibility hook decides first. Hide gives False, Show gives True, and any result
    ''' other than Hide, Show or Notspecified gives False.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DiscountCodeID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no user rule, a LookUp view hides the field when no ID is set and shows it
                ' otherwise, and every other view mode shows it. For example, in LookUp mode a
                ' DiscountCodeID of Nothing gives False, while the same row in any other mode
                ' gives True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ListViewMode.LookUp Then
                        If DiscountCodeID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            ' A user-defined tooltip wins. VB treats Nothing = "" as True, so a hook returning
            ' Nothing also falls through to the language string. That string uses the key
            ' DiscountCodeID_ToolTip, which is separate from the label key.
            Dim tmp = UserDefinedToolTip("DiscountCodeID")
            If tmp = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(DiscountCodeID_ToolTip), "Enter Discount Code ID")
            Else
                Return tmp
            End If
        End Get
    End Property

#End Region

    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public Property DiscountCodeAmt As Decimal
        Get
            ' Design mode yields 1 rather than 0, so in a LookUp preview DiscountCodeAmt_Visible
            ' takes its non-zero branch and shows the field.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DiscountCodeAmt
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                ' With no model, the value is read from the lookup row. Past this branch, Return
                ' Nothing on a Decimal property converts to 0D, so an empty row reads as zero.
                Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("DiscountCodeAmt")
            Else Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' The same write rules as DiscountCodeID apply: without an ItemModel the assignment
            ' does nothing at all.
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.DiscountCodeAmt
            Dim hasChanged = ChangePropertyValue(ItemModel.DiscountCodeAmt, value, NameOf(DiscountCodeAmt))
            ' DiscountCodeAmt_Formatted is computed from this value, so it is refreshed alongside
            ' it only when the amount actually changed.
            If hasChanged Then
                RaisePropertyChanged(NameOf(DiscountCodeAmt))
                RaisePropertyChanged(NameOf(DiscountCodeAmt_Formatted))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(DiscountCodeAmt), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim tmp As String = ""
            ' A user formatting hook gets first chance. Otherwise the amount uses the current
            ' culture's currency format; for example, 12.5 shows as $12.50 under en-US.
            If Not UserGetFormattedValue(NameOf(DiscountCodeAmt), tmp) Then
                tmp = String.Format("{0:c}", DiscountCodeAmt)
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc(NameOf(DiscountCodeAmt), tmp) Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(DiscountCodeAmt), "Discount Code Amt")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DiscountCodeAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In LookUp mode a zero amount is hidden and any non-zero amount, negative
                    ' ones included, is shown. For example, -3 gives True and 0 gives False.
                    If ViewMode = ListViewMode.LookUp Then
                        If DiscountCodeAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_ToolTip As String
        Get
            ' Same tooltip order as the other fields, with its own language key
            ' DiscountCodeAmt_ToolTip.
            Dim tmp = UserDefinedToolTip("DiscountCodeAmt")
            If tmp = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(DiscountCodeAmt_ToolTip), "Enter Discount Code Amt")
            Else
                Return tmp
            End If
        End Get
    End Property

    ''' <summary>
    ''' LedgerCode is a non-nullable Guid. The final Return Nothing therefore gives the default Guid
    ''' rather than a missing value, and no IsChecked companion exists for it.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public Property LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LedgerCode
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Guid)("LedgerCode")
            Else Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.LedgerCode
            ' Only the value and the LedgerCodeLK lookup binding are refreshed. LedgerCode_Visible
            ' does not depend on the value, so it is not raised.
            Dim hasChanged = ChangePropertyValue(ItemModel.LedgerCode, value, NameOf(LedgerCode))
            If hasChanged Then
                RaisePropertyChanged(NameOf(LedgerCode))
                RaisePropertyChanged("LedgerCode_LedgerCodeLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(LedgerCode), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc(NameOf(LedgerCode), tmp) Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(LedgerCode), "Ledger Code")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LedgerCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without a user rule, LedgerCode is shown in every view mode including
                    ' LookUp, because both branches return True. Unlike the other fields, its
                    ' value never hides it.
                    If ViewMode = ListViewMode.LookUp Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LedgerCode_ToolTip As String
        Get
            Dim tmp = UserDefinedToolTip("LedgerCode")
            If tmp = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(LedgerCode_ToolTip), "Enter Ledger Code")
            Else
                Return tmp
            End If
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public Property Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, matching the other Decimal fields, so LookUp previews
                ' treat the discount as non-zero.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Discount
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("Discount")
            Else Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.Discount
            ' Discount follows the same write path as the other Decimal fields: the notification
            ' pair is gated on a change, and the modified bookkeeping is not.
            Dim hasChanged = ChangePropertyValue(ItemModel.Discount, value, NameOf(Discount))
            If hasChanged Then
                RaisePropertyChanged(NameOf(Discount))
                RaisePropertyChanged("Discount_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(Discount), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Discount_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc(NameOf(Discount), tmp) Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(Discount), "Discount")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Discount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The same zero rule as DiscountCodeAmt applies: in LookUp mode a Discount of
                    ' 0 hides the field, and any other value shows it.
                    If ViewMode = ListViewMode.LookUp Then
                        If Discount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Discount_ToolTip As String
        Get
            ' Both the override and the fallback text are read on every call; nothing is cached
            ' between reads.
            Dim tmp = UserDefinedToolTip("Discount")
            If tmp = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Discount_ToolTip), "Enter Discount")
            Else
                Return tmp
            End If
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public Property MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MultiDiscount
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("MultiDiscount")
            Else Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.MultiDiscount
            ' When MultiDiscount changes, its formatted companion is refreshed by NameOf, so
            ' renaming either property keeps the notification in step.
            Dim hasChanged = ChangePropertyValue(ItemModel.MultiDiscount, value, NameOf(MultiDiscount))
            If hasChanged Then
                RaisePropertyChanged(NameOf(MultiDiscount))
                RaisePropertyChanged(NameOf(MultiDiscount_Formatted))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(MultiDiscount), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property MultiDiscount_Formatted As String
        Get
            Dim tmp As String = ""
            ' Unless the hook formats it, MultiDiscount is shown in currency format like the
            ' amount fields; for example, 5 under en-US shows as $5.00.
            If Not UserGetFormattedValue(NameOf(MultiDiscount), tmp) Then
                tmp = String.Format("{0:c}", MultiDiscount)
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc(NameOf(MultiDiscount), tmp) Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(MultiDiscount), "Multi Discount")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(MultiDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ListViewMode.LookUp Then
                        ' In LookUp mode a MultiDiscount of exactly 0 hides the field, and any
                        ' other value, for example 0.01, shows it.
                        If MultiDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_ToolTip As String
        Get
            Dim tmp = UserDefinedToolTip("MultiDiscount")
            If tmp = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(MultiDiscount_ToolTip), "Enter Multi Discount")
            Else
                Return tmp
            End If
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 255 for the column. The setter below neither checks nor
    ''' truncates to that length.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public Property DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a readable placeholder naming the field, so string fields are
                ' recognisable in a preview.
                Return "(DiscountDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DiscountDsc
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of String)("DiscountDsc")
            Else Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so this setter cannot reset the description to
            ' Nothing. An empty string is accepted and stored.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.DiscountDsc
            Dim hasChanged = ChangePropertyValue(ItemModel.DiscountDsc, value, NameOf(DiscountDsc))
            If hasChanged Then
                ' Only DiscountDsc itself is raised. Its visibility depends on the text, but
                ' DiscountDsc_Visible is not re-raised here.
                RaisePropertyChanged(NameOf(DiscountDsc))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(DiscountDsc), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountDsc_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc(NameOf(DiscountDsc), tmp) Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(DiscountDsc), "Discount")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DiscountDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ListViewMode.LookUp Then
                        ' VB string equality treats Nothing and "" as equal. In LookUp mode,
                        ' therefore, both a missing description and an empty one hide the field.
                        If DiscountDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_ToolTip As String
        Get
            Dim tmp = UserDefinedToolTip("DiscountDsc")
            If tmp = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(DiscountDsc_ToolTip), "Enter Discount")
            Else
                Return tmp
            End If
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public Property GoodsValue As Decimal
        Get
            ' As with the other Decimal fields, design mode returns 1 and an empty row falls
            ' through to 0D.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GoodsValue
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("GoodsValue")
            Else Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.GoodsValue
            ' GoodsValue_Formatted is refreshed together with the value whenever
            ' ChangePropertyValue reports a change.
            Dim hasChanged = ChangePropertyValue(ItemModel.GoodsValue, value, NameOf(GoodsValue))
            If hasChanged Then
                RaisePropertyChanged(NameOf(GoodsValue))
                RaisePropertyChanged(NameOf(GoodsValue_Formatted))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(GoodsValue), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim tmp As String = ""
            ' The hook can replace the text completely. Otherwise the value is shown in the
            ' culture's currency format, for example 250 as $250.00 under en-US.
            If Not UserGetFormattedValue(NameOf(GoodsValue), tmp) Then
                tmp = String.Format("{0:c}", GoodsValue)
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc(NameOf(GoodsValue), tmp) Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(GoodsValue), "Goods Value")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GoodsValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ListViewMode.LookUp Then
                        ' In LookUp mode a GoodsValue of 0 hides the field, and any other value
                        ' shows it.
                        If GoodsValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GoodsValue_ToolTip As String
        Get
            Dim tmp = UserDefinedToolTip("GoodsValue")
            If tmp = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(GoodsValue_ToolTip), "Enter Goods Value")
            Else
                Return tmp
            End If
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The nullable PupilID is returned as stored, so a line without a pupil reads as
                ' Nothing.
                Return ItemModel.PupilID
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Guid?)("PupilID")
            Else Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.PupilID
            ' On a change, PupilID_Visible is raised because its LookUp rule tests HasValue, and
            ' the PupilIDLK binding is raised by name.
            Dim hasChanged = ChangePropertyValue(ItemModel.PupilID, value, NameOf(PupilID))
            If hasChanged Then
                RaisePropertyChanged(NameOf(PupilID))
                RaisePropertyChanged(NameOf(PupilID_Visible))
                RaisePropertyChanged("PupilID_PupilIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(PupilID), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID), tmp) Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(PupilID), "Pupil ID")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Unlike DiscountCodeID_IsChecked, checking this box does not choose a value. Only False
    ''' clears PupilID; True leaves it as it is, so the getter stays False until PupilID is
    ''' assigned.
    ''' </summary>
    Public Property PupilID_IsChecked As Boolean
        Get
            Return PupilID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = PupilID.HasValue
            Dim tmp = PupilID
            If Not value Then
                tmp = Nothing
                ' Clearing goes through the PupilID setter, so it is skipped entirely when no
                ' ItemModel is loaded, and the getter keeps its old answer.
                Me.PupilID = tmp
            End If
            ' Raised on both branches so that a control bound to IsChecked re-reads the getter,
            ' even when checking changed nothing.
            RaisePropertyChanged(NameOf(PupilID_IsChecked))
            RaisePropertyChanged(NameOf(PupilID_Visible))
            PropertyModified(NameOf(PupilID_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In LookUp mode, a row without a pupil hides the field and a row with one
                    ' shows it. Other view modes always show it when no user rule applies.
                    If ViewMode = ListViewMode.LookUp Then
                        If PupilID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim tmp = UserDefinedToolTip("PupilID")
            If tmp = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(PupilID_ToolTip), "Enter Pupil ID")
            Else
                Return tmp
            End If
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public Property Remission As Guid?
        Get
            ' Remission uses the same nullable-Guid read order as DiscountCodeID and PupilID.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Remission
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Guid?)("Remission")
            Else Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.Remission
            ' On a change, Remission_Visible and Remission_RemissionLK are raised by their name
            ' strings rather than by NameOf.
            Dim hasChanged = ChangePropertyValue(ItemModel.Remission, value, NameOf(Remission))
            If hasChanged Then
                RaisePropertyChanged(NameOf(Remission))
                RaisePropertyChanged("Remission_Visible")
                RaisePropertyChanged("Remission_RemissionLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(Remission), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 100. The setter stores whatever non-Nothing string it
    ''' receives.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public Property Reference As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Reference Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Reference
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of String)("Reference")
            Else Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value or a missing model ends the assignment before any notification or
            ' modified flag, exactly as for DiscountDsc.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim oldValue = ItemModel.Reference
            Dim hasChanged = ChangePropertyValue(ItemModel.Reference, value, NameOf(Reference))
            If hasChanged Then
                RaisePropertyChanged(NameOf(Reference))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(Reference), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Reference_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc(NameOf(Reference), tmp) Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(Reference), "Reference")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property Reference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Reference))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ListViewMode.LookUp Then
                        ' Because VB compares Nothing as equal to "", a missing Reference and an
                        ' empty one are both hidden in LookUp mode.
                        If Reference = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Reference_ToolTip As String
        Get
            Dim tmp = UserDefinedToolTip("Reference")
            If tmp = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Reference_ToolTip), "Enter Reference")
            Else
                Return tmp
            End If
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Narrative, keeping the same four-source read order as the fields declared
    ''' here.
    ''' </summary>
    Public Overrides Property Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Narrative lives on LedgerTransactionModel, so ItemModel is cast with DirectCast.
                ' If ItemModel is neither that type nor derived from it, DirectCast throws
                ' InvalidCastException rather than returning Nothing.
                Return DirectCast(ItemModel, LedgerTransactionModel).Narrative
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of String)("Narrative")
            Else Return Nothing
            End If
        End Get
        Set(value As String)
            ' The setter casts ItemModel the same way, so the same type requirement holds for
            ' writes. A Nothing value is ignored before any cast takes place.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim oldValue = DirectCast(ItemModel, LedgerTransactionModel).Narrative
            Dim hasChanged = ChangePropertyValue(DirectCast(ItemModel, LedgerTransactionModel).Narrative, value, NameOf(Narrative))
            If hasChanged Then
                RaisePropertyChanged(NameOf(Narrative))
            End If
            ' The bookkeeping after the cast matches the other setters and runs even when the
            ' narrative did not change.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(Narrative), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base caption with the same hook-first, language-string-second order, using
    ''' Narrative as the language key.
    ''' </summary>
    Public Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc(NameOf(Narrative), tmp) Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(Narrative), "Narrative")
            End If
            Return tmp
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_ToolTip As String
        Get
            ' The tooltip falls back to the language key Narrative_ToolTip when the user hook
            ' returns an empty string or Nothing.
            Dim tmp = UserDefinedToolTip("Narrative")
            If tmp = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Narrative_ToolTip), "Enter Narrative")
            Else
                Return tmp
            End If
        End Get
    End Property

End Class
