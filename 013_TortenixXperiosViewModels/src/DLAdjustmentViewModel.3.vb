' Exposes the fields of a DL adjustment record as bindable properties, each read first from
' ItemModel and, when there is none, from LKDLAdjustmentViewModel by field name. Each editable
' value comes with _Label and _ToolTip companions, most also have _Visible, and some have
' _Formatted or _IsChecked. Those companions give user hooks (UserGetLabelDsc, UserDefinedToolTip,
' UserCodeCheckVisibility, UserGetFormattedValue) the first say before falling back to a language
' lookup or built-in rules. Setters write only when ItemModel exists. They pass the value through
' ChangePropertyValue, raise notifications for the property and the values derived from it, set
' the modified flags on the model, the parent collection when attached, and this view model, and
' then report the old value to PropertyModified. The _IsChecked properties switch nullable fields
' on and off through those same setters, so the same bookkeeping applies.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModel

#Region "Properties"

	''' <summary>
	''' The getter checks its sources in a fixed order: design mode, then the loaded ItemModel, then
	''' a by-name read from LKDLAdjustmentViewModel, and Nothing when neither exists. The setter
	''' ignores Nothing, so this text can be blanked only by assigning an empty string. It does
	''' nothing when ItemModel is absent, which leaves lookup-backed instances read-only through
	''' this property.
	''' </summary>
	<VSEditor("tblDLAdjustment", "DiscountDsc", MaxLength:=255)> _
Public Property DiscountDsc() As String
		Get
			' Design mode returns early, before any model is touched.
			If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
			If (Me.ItemModel IsNot Nothing) Then Return Me.ItemModel.DiscountDsc
			' The key passed here is the field name, so it must be kept in step with the property
			' if either is renamed.
			If (Me.LKDLAdjustmentViewModel IsNot Nothing) Then Return Me.LKDLAdjustmentViewModel.GetValue(Of String)("DiscountDsc")
			Return Nothing
		End Get
		Set(ByVal value As String)
			' Nothing is rejected before any work is done, so no flags or notifications fire for
			' it.
			If (value Is Nothing) Then Return
			If (Not Me.ItemModel Is Nothing) Then
				' Captured before the write so PropertyModified can be told what the field held
				' before this assignment.
				Dim oldValue As String = Me.ItemModel.DiscountDsc
                If (Me.ChangePropertyValue(Of String)(Me.ItemModel.DiscountDsc, value, "DiscountDsc")) Then Me.RaisePropertyChanged("DiscountDsc")
                ' The modification steps from here run on every assignment that reaches this
                ' block, whether or not ChangePropertyValue reported a change. Assigning the same
                ' text again still marks the model, the parent collection and this view model as
                ' modified.
                Me.ItemModel.MarkAsModified()
                ' ParentCollection is touched only when Attached, so a detached item marks itself
                ' without going through a collection.
                If (Me.Attached) Then Me.ParentCollection.Modified = True
				Me.Modified = True
                ' Called last, after every flag is set and the new value is already in ItemModel,
                ' with the value captured before the write.
                Me.PropertyModified("DiscountDsc", oldValue, True)
			End If
		End Set
	End Property

	''' <summary>
	''' UserGetLabelDsc is tried first with result. Only when it returns False is the language
	''' lookup used, keyed by the field name with the English text as the default.
	''' </summary>
	Public ReadOnly Property DiscountDsc_Label() As String
		Get
			Dim result As String = ""
            If (Not Me.UserGetLabelDsc("DiscountDsc", result)) Then result = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two tiers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins, Notspecified falls back to the view mode, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property DiscountDsc_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("DiscountDsc")
            Select visibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select (Me.ViewMode)
                    Case ViewModeEnum.Display
                        ' Display mode hides an empty description. Visual Basic treats Nothing as
                        ' equal to an empty string here, so a Nothing value from either source
                        ' also gives False.
                        Return (Me.DiscountDsc <> "")
                    Case Else
                        Return True
                End Select
            Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip gets the first chance. An empty result, or Nothing, which compares equal
    ''' to empty, falls back to the language lookup keyed by the field name plus _ToolTip.
    ''' </summary>
    Public ReadOnly Property DiscountDsc_ToolTip() As String
        Get
            Dim result As String = Me.UserDefinedToolTip("DiscountDsc")
            If (result = "") Then result = XperiosLanguage.GetLanguageString("DiscountDsc_ToolTip", "Enter Discount")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A user formatter can supply the text. Otherwise the date is rendered as two-digit day,
    ''' abbreviated month name and two-digit year, and an unset date gives an empty string.
    ''' </summary>
    Public ReadOnly Property ExportedDate_Formatted() As String
        Get
            Dim result As String = ""
            If (Not Me.UserGetFormattedValue("ExportedDate", result)) Then
                If (Me.ExportedDate.HasValue) Then
					' The UI culture is passed explicitly so the month abbreviation follows the
					' display language. The currency properties below instead use String.Format
					' without a provider, which means the thread's current culture.
					result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExportedDate.Value)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable date. Unlike the string properties, the setter accepts Nothing, which is how
    ''' ExportedDate_IsChecked clears it.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "ExportedDate")> _
        Public Property ExportedDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' With a model present, a missing date is returned as Nothing rather than falling
            ' through to the lookup. LKDLAdjustmentViewModel is consulted only when there is no
            ' ItemModel at all.
            If (Me.ItemModel IsNot Nothing) Then
                If (Me.ItemModel.ExportedDate.HasValue) Then Return Me.ItemModel.ExportedDate
                Return Nothing
            End If
            If (Me.LKDLAdjustmentViewModel IsNot Nothing) Then Return Me.LKDLAdjustmentViewModel.GetValue(Of Date?)("ExportedDate")
            Return Nothing
        End Get
        Set(ByVal value As Date?)
            If (Not Me.ItemModel Is Nothing) Then
                Dim oldValue As Date? = Me.ItemModel.ExportedDate
                ' On a real change the formatted text and the visibility are raised as well,
                ' because both are computed from this value and bound views would otherwise keep
                ' their old results.
                If (Me.ChangePropertyValue(Of Date?)(Me.ItemModel.ExportedDate, value, "ExportedDate")) Then
                    Me.RaisePropertyChanged("ExportedDate")
                    Me.RaisePropertyChanged("ExportedDate_Formatted")
                    Me.RaisePropertyChanged("ExportedDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If (Me.Attached) Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ExportedDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ExportedDate_Label() As String
        Get
            Dim result As String = ""
            If (Not Me.UserGetLabelDsc("ExportedDate", result)) Then result = XperiosLanguage.GetLanguageString("ExportedDate", "Exported Date")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The checked state is derived, not stored: it is whether ExportedDate has a value. Checking
    ''' sets today's date and replaces any date already there, even if the box was already checked;
    ''' unchecking clears the date. Both paths go through the ExportedDate setter, so they change
    ''' nothing when ItemModel is absent, yet the notifications below still fire.
    ''' </summary>
    Public Property ExportedDate_IsChecked() As Boolean
        Get
            Return Me.ExportedDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Read before the assignment so PropertyModified gets the previous checked state, for
            ' example False when a blank date is being ticked.
            Dim oldValue As Boolean = Me.ExportedDate.HasValue
            If (value) Then
                ' Date.Now.Date drops the time of day, so the stored value is midnight of the
                ' local date.
                Me.ExportedDate = Date.Now.Date
            Else
                Me.ExportedDate = Nothing
            End If
            Me.RaisePropertyChanged("ExportedDate_IsChecked")
            Me.RaisePropertyChanged("ExportedDate_Visible")
            Me.PropertyModified("ExportedDate_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ExportedDate_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExportedDate")
            Select visibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select (Me.ViewMode)
                    Case ViewModeEnum.Display
                        ' In Display mode an unset exported date hides the field. In every other
                        ' mode it stays visible so it can be filled in.
                        Return (Me.ExportedDate.HasValue)
                    Case Else
                        Return True
                End Select
            Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExportedDate_ToolTip() As String
        Get
            Dim result As String = Me.UserDefinedToolTip("ExportedDate")
            If (result = "") Then result = XperiosLanguage.GetLanguageString("ExportedDate_ToolTip", "Enter Exported Date")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Without a user formatter, the value uses the currency specifier under the current culture;
    ''' for example, 12.5 becomes £12.50 under en-GB. No case gives an empty string, so zero is
    ''' shown as a currency zero.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Formatted() As String
        Get
            Dim result As String = ""
            If (Not Me.UserGetFormattedValue("GoodsValue", result)) Then result = String.Format("{0:c}", Me.GoodsValue)
            Return result
        End Get
    End Property

    ''' <summary>
    ''' When neither ItemModel nor the lookup view model exists, Return Nothing gives the Decimal
    ''' default of zero. A missing record therefore reads the same as a zero amount.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "GoodsValue")> _
    Public Property GoodsValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return Decimal.One
            If (Me.ItemModel IsNot Nothing) Then Return Me.ItemModel.GoodsValue
            If (Me.LKDLAdjustmentViewModel IsNot Nothing) Then Return Me.LKDLAdjustmentViewModel.GetValue(Of Decimal)("GoodsValue")
            Return Nothing
        End Get
        Set(ByVal value As Decimal)
            If (Not Me.ItemModel Is Nothing) Then
                Dim oldValue As Decimal = Me.ItemModel.GoodsValue
                ' A real change also raises GoodsValue_Formatted, which is derived from this
                ' value.
                If (Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.GoodsValue, value, "GoodsValue")) Then
                    Me.RaisePropertyChanged("GoodsValue")
                    Me.RaisePropertyChanged("GoodsValue_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If (Me.Attached) Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("GoodsValue", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GoodsValue_Label() As String
        Get
            Dim result As String = ""
            If (Not Me.UserGetLabelDsc("GoodsValue", result)) Then result = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            Return result
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("GoodsValue")
            Select visibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select (Me.ViewMode)
                    Case ViewModeEnum.Display
                        ' Display mode hides a zero goods value. This also covers the case with no
                        ' source, where the getter returns the Decimal default.
                        Return (Me.GoodsValue <> 0)
                    Case Else
                        Return True
                End Select
            Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GoodsValue_ToolTip() As String
        Get
            Dim result As String = Me.UserDefinedToolTip("GoodsValue")
            If (result = "") Then result = XperiosLanguage.GetLanguageString("GoodsValue_ToolTip", "Enter Goods Value")
            Return result
        End Get
    End Property

	''' <summary>
	''' Overrides a base-class member, so code typed against the base reads these model-backed
	''' values. Guid is a value type, so the final Return Nothing gives the default Guid, not a null
	''' reference.
	''' </summary>
	Public Overrides Property InvoiceTransID() As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (Me.ItemModel IsNot Nothing) Then Return Me.ItemModel.InvoiceTransID
            If (Me.LKDLAdjustmentViewModel IsNot Nothing) Then Return Me.LKDLAdjustmentViewModel.GetValue(Of Guid)("InvoiceTransID")
			Return Nothing
		End Get
		Set(ByVal value As Guid)
            If (Not Me.ItemModel Is Nothing) Then
                Dim oldValue As Guid = Me.ItemModel.InvoiceTransID
                ' Only the property's own name is raised, because nothing in this class is
                ' computed from this identifier.
                If (Me.ChangePropertyValue(Of Guid)(Me.ItemModel.InvoiceTransID, value, "InvoiceTransID")) Then Me.RaisePropertyChanged("InvoiceTransID")
                Me.ItemModel.MarkAsModified()
                If (Me.Attached) Then Me.ParentCollection.Modified = True
				Me.Modified = True
                Me.PropertyModified("InvoiceTransID", oldValue, True)
            End If
		End Set
	End Property

    Public Overrides ReadOnly Property InvoiceTransID_Label() As String
        Get
            Dim result As String = ""
            If (Not Me.UserGetLabelDsc("InvoiceTransID", result)) Then result = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' When user code leaves it Notspecified, both view-mode branches return True. Only an explicit
    ''' Hide or an unlisted enum value hides this field.
    ''' </summary>
    Public Overrides ReadOnly Property InvoiceTransID_Visible() As Boolean
		Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("InvoiceTransID")
            Select visibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				Select (Me.ViewMode)
                Case ViewModeEnum.Display
                    Return True
                Case Else
                    Return True
				End Select
			Case Else : Return False
			End Select
		End Get
	End Property
    Public Overrides ReadOnly Property InvoiceTransID_ToolTip() As String
        Get
            Dim result As String = Me.UserDefinedToolTip("InvoiceTransID")
            If (result = "") Then result = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "Enter Invoice Trans ID")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable, so unlike PupilID and Remission it has no _IsChecked toggle, and the getter
    ''' gives the default Guid instead of Nothing when there is no source.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "LedgerCode")> _
        Public Property LedgerCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (Me.ItemModel IsNot Nothing) Then Return Me.ItemModel.LedgerCode
            If (Me.LKDLAdjustmentViewModel IsNot Nothing) Then Return Me.LKDLAdjustmentViewModel.GetValue(Of Guid)("LedgerCode")
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            If (Not Me.ItemModel Is Nothing) Then
                Dim oldValue As Guid = Me.ItemModel.LedgerCode
                ' A real change also raises LedgerCode_LedgerCodeLK, so a bound lookup selector
                ' follows the new code.
                If (Me.ChangePropertyValue(Of Guid)(Me.ItemModel.LedgerCode, value, "LedgerCode")) Then
                    Me.RaisePropertyChanged("LedgerCode")
                    Me.RaisePropertyChanged("LedgerCode_LedgerCodeLK")
                End If
                Me.ItemModel.MarkAsModified()
                If (Me.Attached) Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("LedgerCode", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Label() As String
        Get
            Dim result As String = ""
            If (Not Me.UserGetLabelDsc("LedgerCode", result)) Then result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' As with InvoiceTransID, the default visibility ignores the view mode and shows the field
    ''' even when it holds the default Guid.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("LedgerCode")
            Select visibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select (Me.ViewMode)
                    Case ViewModeEnum.Display
                        Return True
                    Case Else
                        Return True
                End Select
            Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LedgerCode_ToolTip() As String
        Get
            Dim result As String = Me.UserDefinedToolTip("LedgerCode")
            If (result = "") Then result = XperiosLanguage.GetLanguageString("LedgerCode_ToolTip", "Enter Ledger Code")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Renders the same way as GoodsValue_Formatted: the user hook first, otherwise the c format
    ''' specifier under the current culture.
    ''' </summary>
    Public ReadOnly Property MultiDiscount_Formatted() As String
        Get
            Dim result As String = ""
            If (Not Me.UserGetFormattedValue("MultiDiscount", result)) Then result = String.Format("{0:c}", Me.MultiDiscount)
            Return result
        End Get
    End Property

    <VSEditor("tblDLAdjustment", "MultiDiscount")> _
    Public Property MultiDiscount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return Decimal.One
            If (Me.ItemModel IsNot Nothing) Then Return Me.ItemModel.MultiDiscount
            If (Me.LKDLAdjustmentViewModel IsNot Nothing) Then Return Me.LKDLAdjustmentViewModel.GetValue(Of Decimal)("MultiDiscount")
            Return Nothing
        End Get
        Set(ByVal value As Decimal)
            If (Not Me.ItemModel Is Nothing) Then
                Dim oldValue As Decimal = Me.ItemModel.MultiDiscount
                ' MultiDiscount_Formatted is raised along with the value so the displayed currency
                ' text stays in step.
                If (Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.MultiDiscount, value, "MultiDiscount")) Then
                    Me.RaisePropertyChanged("MultiDiscount")
                    Me.RaisePropertyChanged("MultiDiscount_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If (Me.Attached) Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("MultiDiscount", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MultiDiscount_Label() As String
        Get
            Dim result As String = ""
            If (Not Me.UserGetLabelDsc("MultiDiscount", result)) Then result = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return result
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("MultiDiscount")
            Select visibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select (Me.ViewMode)
                    Case ViewModeEnum.Display
                        ' Display mode hides a zero discount. A negative discount is non-zero and
                        ' is still shown.
                        Return (Me.MultiDiscount <> 0)
                    Case Else
                        Return True
                End Select
            Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_ToolTip() As String
        Get
            Dim result As String = Me.UserDefinedToolTip("MultiDiscount")
            If (result = "") Then result = XperiosLanguage.GetLanguageString("MultiDiscount_ToolTip", "Enter Multi Discount")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Overrides a base property. Like the other strings, its setter ignores Nothing, so assigning
    ''' Nothing leaves the current narrative unchanged instead of clearing it.
    ''' </summary>
    Public Overrides Property Narrative() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            If (Me.ItemModel IsNot Nothing) Then Return Me.ItemModel.Narrative
            If (Me.LKDLAdjustmentViewModel IsNot Nothing) Then Return Me.LKDLAdjustmentViewModel.GetValue(Of String)("Narrative")
			Return Nothing
		End Get
		Set(ByVal value As String)
			If (value Is Nothing) Then Return
            If (Not Me.ItemModel Is Nothing) Then
                Dim oldValue As String = Me.ItemModel.Narrative
                If (Me.ChangePropertyValue(Of String)(Me.ItemModel.Narrative, value, "Narrative")) Then Me.RaisePropertyChanged("Narrative")
                Me.ItemModel.MarkAsModified()
                If (Me.Attached) Then Me.ParentCollection.Modified = True
				Me.Modified = True
                Me.PropertyModified("Narrative", oldValue, True)
            End If
		End Set
	End Property

    Public Overrides ReadOnly Property Narrative_Label() As String
        Get
            Dim result As String = ""
            If (Not Me.UserGetLabelDsc("Narrative", result)) Then result = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_ToolTip() As String
        Get
            Dim result As String = Me.UserDefinedToolTip("Narrative")
            If (result = "") Then result = XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid whose setter accepts Nothing to clear the pupil. A real change also raises the
    ''' visibility and the PupilID_PupilIDLK selection so both follow the new value.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "PupilID")> _
        Public Property PupilID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (Me.ItemModel IsNot Nothing) Then
                If (Me.ItemModel.PupilID.HasValue) Then Return Me.ItemModel.PupilID
                Return Nothing
            End If
            If (Me.LKDLAdjustmentViewModel IsNot Nothing) Then Return Me.LKDLAdjustmentViewModel.GetValue(Of Guid?)("PupilID")
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            If (Not Me.ItemModel Is Nothing) Then
                Dim oldValue As Guid? = Me.ItemModel.PupilID
                If (Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.PupilID, value, "PupilID")) Then
                    Me.RaisePropertyChanged("PupilID")
                    Me.RaisePropertyChanged("PupilID_Visible")
                    Me.RaisePropertyChanged("PupilID_PupilIDLK")
                End If
                Me.ItemModel.MarkAsModified()
                If (Me.Attached) Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("PupilID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilID_Label() As String
        Get
            Dim result As String = ""
            If (Not Me.UserGetLabelDsc("PupilID", result)) Then result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The checked state is whether a pupil is set. Unlike the other _IsChecked properties,
    ''' checking assigns nothing, so the getter keeps returning False until a pupil is chosen
    ''' through the lookup. Only unchecking changes data, by clearing PupilID through its setter.
    ''' </summary>
    Public Property PupilID_IsChecked() As Boolean
        Get
            Return Me.PupilID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = Me.PupilID.HasValue
            If Not value Then Me.PupilID = Nothing
            Me.RaisePropertyChanged("PupilID_IsChecked")
            Me.RaisePropertyChanged("PupilID_Visible")
            ' The old value reported is the checked state before the call, so ticking an empty box
            ' reports False even though PupilID stays unset.
            Me.PropertyModified("PupilID_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property PupilID_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID")
            Select visibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select (Me.ViewMode)
                    Case ViewModeEnum.Display
                        ' In Display mode the field is hidden when no pupil is linked.
                        Return (Me.PupilID.HasValue)
                    Case Else
                        Return True
                End Select
            Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip() As String
        Get
            Dim result As String = Me.UserDefinedToolTip("PupilID")
            If (result = "") Then result = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Its editor attribute gives a MaxLength of 100, against 255 for DiscountDsc. The getter order
    ''' and the rule of ignoring Nothing match DiscountDsc.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "Reference", MaxLength:=100)> _
    Public Property Reference() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Reference Value)"
            If (Me.ItemModel IsNot Nothing) Then Return Me.ItemModel.Reference
            If (Me.LKDLAdjustmentViewModel IsNot Nothing) Then Return Me.LKDLAdjustmentViewModel.GetValue(Of String)("Reference")
            Return Nothing
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then Return
            If (Not Me.ItemModel Is Nothing) Then
                Dim oldValue As String = Me.ItemModel.Reference
                If (Me.ChangePropertyValue(Of String)(Me.ItemModel.Reference, value, "Reference")) Then Me.RaisePropertyChanged("Reference")
                Me.ItemModel.MarkAsModified()
                If (Me.Attached) Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Reference", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Reference_Label() As String
        Get
            Dim result As String = ""
            If (Not Me.UserGetLabelDsc("Reference", result)) Then result = XperiosLanguage.GetLanguageString("Reference", "Reference")
            Return result
        End Get
    End Property

    Public ReadOnly Property Reference_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Reference")
            Select visibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select (Me.ViewMode)
					' An empty or Nothing reference hides the field in Display mode, through the
					' same Visual Basic string comparison as DiscountDsc_Visible.
					Case ViewModeEnum.Display : Return (Me.Reference <> "")
                Case Else
                    Return True
                End Select
            Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Reference_ToolTip() As String
        Get
            Dim result As String = Me.UserDefinedToolTip("Reference")
            If (result = "") Then result = XperiosLanguage.GetLanguageString("Reference_ToolTip", "Enter Reference")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid tied to a lookup. A real change also raises Remission_Visible and
    ''' Remission_RemissionLK so the visibility and the selected lookup entry refresh together.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "Remission")> _
        Public Property Remission() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (Me.ItemModel IsNot Nothing) Then
                If (Me.ItemModel.Remission.HasValue) Then Return Me.ItemModel.Remission
                Return Nothing
            End If
            If (Me.LKDLAdjustmentViewModel IsNot Nothing) Then Return Me.LKDLAdjustmentViewModel.GetValue(Of Guid?)("Remission")
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            If (Not Me.ItemModel Is Nothing) Then
                Dim oldValue As Guid? = Me.ItemModel.Remission
                If (Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Remission, value, "Remission")) Then
                    Me.RaisePropertyChanged("Remission")
                    Me.RaisePropertyChanged("Remission_Visible")
                    Me.RaisePropertyChanged("Remission_RemissionLK")
                End If
                Me.ItemModel.MarkAsModified()
                If (Me.Attached) Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Remission", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Remission_Label() As String
        Get
            Dim result As String = ""
            If (Not Me.UserGetLabelDsc("Remission", result)) Then result = XperiosLanguage.GetLanguageString("Remission", "Remission")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Checked means a remission is set, and unchecking clears Remission through its setter.
    ''' Checking needs at least one entry in AvailableRemissionLK. With none, a message names the
    ''' field by its current label and nothing is assigned, so the getter stays False. Otherwise the
    ''' first available entry is selected through Remission_RemissionLK.
    ''' </summary>
    Public Property Remission_IsChecked() As Boolean
        Get
            Return Me.Remission.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = Me.Remission.HasValue
            If Not value Then
                Me.Remission = Nothing
            Else
                ' Guards the index 0 read below, which would fail on an empty list.
                If (AvailableRemissionLK.Count = 0) Then
                    ' Remission_Label is used so the message shows any label a user hook has
                    ' substituted.
                    BaseViewModel.DisplayMessage("Select " & Remission_Label, "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
                Else
                    ' The entry at index 0 becomes the selection. The explicit notification lets a
                    ' bound selector show it at once.
                    Me.Remission_RemissionLK = AvailableRemissionLK(0)
                    Me.RaisePropertyChanged("Remission_RemissionLK")
                End If
            End If
            ' These notifications fire on every path, including the path with no remissions, where
            ' nothing changed. Bound views read the getter again and get False there.
            Me.RaisePropertyChanged("Remission_IsChecked")
            Me.RaisePropertyChanged("Remission_Visible")
            Me.PropertyModified("Remission_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Remission_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Remission")
            Select visibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select (Me.ViewMode)
                    Case ViewModeEnum.Display
                        ' In Display mode an unset remission hides the field.
                        Return (Me.Remission.HasValue)
                    Case Else
                        Return True
                End Select
            Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Remission_ToolTip() As String
        Get
            Dim result As String = Me.UserDefinedToolTip("Remission")
            If (result = "") Then result = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Uses the user formatter first, otherwise the c format specifier under the current culture;
    ''' for example, 3 renders as $3.00 under en-US.
    ''' </summary>
    Public ReadOnly Property RemissionAmt_Formatted() As String
        Get
            Dim result As String = ""
            If (Not Me.UserGetFormattedValue("RemissionAmt", result)) Then result = String.Format("{0:c}", Me.RemissionAmt)
            Return result
        End Get
    End Property

#End Region
End Class
