' Exposes the fields of one purchase record for binding. Each field has a value property plus
' companion label, visibility and tooltip properties, and some fields also have formatted-text or
' has-value properties. Reads take the value from ItemModel when it is set, otherwise from
' LKPurchaseViewModel by field key, and in design mode they return fixed placeholders. Writes go
' only through ItemModel: they capture the old value, call ChangePropertyValue, raise change
' notifications, flag the item, the attached parent collection and this view model as modified,
' then report through PropertyModified. Companion properties ask user hooks first, then fall back
' to language strings or to rules based on the value and ViewMode.
Partial Public Class PurchaseViewModel

#Region "Purchase Specific Field Properties"

#Region "DeliveryRequired Property"
    ''' <summary>
    ''' Gets and Sets the DeliveryRequired property for this record
    ''' </summary> 
    <Core.VSEditor("tblPurchase", "DeliveryRequired")>
    Public Property DeliveryRequired As Boolean
        Get
            ' In design mode the getter returns False without touching ItemModel or the lookup, so
            ' a designer surface can render the field with no record loaded.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Reads prefer ItemModel; LKPurchaseViewModel is consulted only when no item model
                ' is attached.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DeliveryRequired
                Else
                    ' With neither source present, Return Nothing in a Boolean property yields
                    ' False, because Boolean is a value type and Nothing converts to its default.
                    If LKPurchaseViewModel Is Nothing Then
                        Return Nothing
                    Else
                        Return LKPurchaseViewModel.GetValue(Of Boolean)("DeliveryRequired")
                    End If
                End If
            End If
        End Get
        Set(value As Boolean)
            ' With no ItemModel the assignment is dropped entirely, so a view model backed only by
            ' LKPurchaseViewModel is read-only through this property.
            If Not ItemModel Is Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so the
                ' PropertyModified call at the end receives the pre-change value rather than the
                ' new one.
                Dim oldValue As Boolean = ItemModel.DeliveryRequired
                ' Notification is raised only when ChangePropertyValue returns True; no companion
                ' property here reads DeliveryRequired, so only its own name is raised.
                If ChangePropertyValue(Of Boolean)(ItemModel.DeliveryRequired, value, "DeliveryRequired") Then
                    RaisePropertyChanged("DeliveryRequired")
                End If
                ' These flags are set on every call that has an item model, whether or not
                ' ChangePropertyValue returned True, so assigning the current value again still
                ' marks the record and this view model as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is dereferenced only when Attached is True; a detached view
                ' model updates just its own flag and the item's.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True

                ' PropertyModified runs last, after every modified flag is already set, and
                ' receives the field name, the captured old value and True.
                PropertyModified("DeliveryRequired", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Provides the formatted property DeliveryRequired_Label for the property DeliveryRequired
    ''' </summary> 
    Public ReadOnly Property DeliveryRequired_Label As String
        Get
            Dim retVal As String = ""
            ' If UserGetLabelDsc returns True, the text it leaves in retVal is used; otherwise the
            ' language string keyed by the field name is returned, with the English text as the
            ' fallback.
            If UserGetLabelDsc("DeliveryRequired", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
        End Get
    End Property
    ''' <summary>
    ''' Recommends the field visibility 
    ''' </summary> 
    Public ReadOnly Property DeliveryRequired_Visible As Boolean
        Get
            ' The user hook decides first: Hide and Show are final, Notspecified defers to
            ' ViewMode, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("DeliveryRequired")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For DeliveryRequired both branches return True, so without a hook override
                    ' the field shows whatever its value, including False.
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Default
                            Return True
                        Case Else 'Sorting Mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Enter Delivery Required
    ''' </summary> 
    Public ReadOnly Property DeliveryRequired_ToolTip As String
        Get
            ' A tooltip from UserDefinedToolTip overrides the language default; VB's = comparison
            ' treats Nothing as equal to an empty string, so a Nothing result also falls back.
            Dim retVal As String = UserDefinedToolTip("DeliveryRequired")
            If retVal = "" Then
                Return XperiosLanguage.GetLanguageString("DeliveryRequired_ToolTip", "Enter Delivery Required")
            Else
                Return retVal
            End If
        End Get
    End Property
#End Region

#Region "Discount Property"
    ''' <summary>
    ''' Provides the formatted value of the property Discount
    ''' </summary> 
    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim retVal As String = ""
            ' Without a hook value the amount uses the currency format specifier under the current
            ' culture, so 12.5 renders as $12.50 under en-US and £12.50 under en-GB.
            If UserGetFormattedValue("Discount", retVal) Then Return retVal
            Return String.Format("{0:c}", Discount)
        End Get
    End Property
    ''' <summary>
    ''' Gets and Sets the Discount property for this record
    ''' </summary> 
    <Core.VSEditor("tblPurchase", "Discount")>
    Public Property Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is 1D, not zero, so in design mode Discount_Visible (Default
                ' mode, no hook override) sees a non-zero amount and shows the field.
                Return 1D
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Discount
                Else
                    ' With neither source present, Return Nothing gives 0D for a Decimal, which
                    ' Discount_Visible treats as no discount.
                    If LKPurchaseViewModel Is Nothing Then
                        Return Nothing
                    Else
                        Return LKPurchaseViewModel.GetValue(Of Decimal)("Discount")
                    End If
                End If
            End If
        End Get
        Set(value As Decimal)
            If Not ItemModel Is Nothing Then
                Dim oldValue As Decimal = ItemModel.Discount
                ' Discount_Formatted is derived from Discount, so it is re-notified together with
                ' Discount; otherwise bound text would keep showing the old amount.
                If ChangePropertyValue(Of Decimal)(ItemModel.Discount, value, "Discount") Then
                    RaisePropertyChanged("Discount")
                    RaisePropertyChanged("Discount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("Discount", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Provides the formatted property Discount_Label for the property Discount
    ''' </summary> 
    Public ReadOnly Property Discount_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("Discount", retVal) Then Return retVal
            ' The key and the default text are both Discount; an entry under that key in the
            ' language table replaces the English text.
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property
    ''' <summary>
    ''' Recommends the field visibility 
    ''' </summary> 
    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Discount")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Default
                            ' In Default mode a zero discount hides the field: 0D returns False,
                            ' while 0.01D or -5D returns True.
                            If Me.Discount = 0 Then Return False Else Return True
                        Case Else 'Sorting Mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Enter Discount
    ''' </summary> 
    Public ReadOnly Property Discount_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("Discount")
            If retVal = "" Then
                ' The tooltip falls back to the language string under Discount_ToolTip when the
                ' user hook supplies nothing.
                Return XperiosLanguage.GetLanguageString("Discount_ToolTip", "Enter Discount")
            Else
                Return retVal
            End If
        End Get
    End Property
#End Region

#Region "DiscountDsc Property"
    ''' <summary>
    ''' Gets and Sets the DiscountDsc property for this record
    ''' </summary> 
    <Core.VSEditor("tblPurchase", "DiscountDsc", MaxLength:=255)>
    Public Property DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a literal text naming the field, so string fields show
                ' readable placeholder text in a designer.
                Return "(DiscountDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DiscountDsc
                Else
                    If LKPurchaseViewModel Is Nothing Then
                        Return Nothing
                    Else
                        Return LKPurchaseViewModel.GetValue(Of String)("DiscountDsc")
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped before the ItemModel check, so neither the stored text
            ' nor any modified flag changes; clearing the field needs an empty string, which is
            ' written through normally.
            If value IsNot Nothing Then 'if the value being set is nothing then assume this is a reset value
                If Not ItemModel Is Nothing Then
                    Dim oldValue As String = ItemModel.DiscountDsc
                    If ChangePropertyValue(Of String)(ItemModel.DiscountDsc, value, "DiscountDsc") Then
                        RaisePropertyChanged("DiscountDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True

                    PropertyModified("DiscountDsc", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Provides the formatted property DiscountDsc_Label for the property DiscountDsc
    ''' </summary> 
    Public ReadOnly Property DiscountDsc_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("DiscountDsc", retVal) Then Return retVal
            ' The default label text is Discount, the same as the Discount field's, but it is
            ' looked up under the DiscountDsc key, so a translation can tell the two apart.
            Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
        End Get
    End Property
    ''' <summary>
    ''' Recommends the field visibility 
    ''' </summary> 
    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Default
                            ' VB's string equality treats Nothing as equal to "", so in Default
                            ' mode both an empty and a Nothing description hide the field, and any
                            ' non-empty text such as "staff" shows it.
                            If Me.DiscountDsc = "" Then Return False Else Return True
                        Case Else 'Sorting Mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Enter Discount
    ''' </summary> 
    Public ReadOnly Property DiscountDsc_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("DiscountDsc")
            If retVal = "" Then
                ' The fallback tooltip text matches the Discount field's, but it is looked up
                ' under its own DiscountDsc_ToolTip key.
                Return XperiosLanguage.GetLanguageString("DiscountDsc_ToolTip", "Enter Discount")
            Else
                Return retVal
            End If
        End Get
    End Property
#End Region

#Region "FinishDate Property"
    ''' <summary>
    ''' Provides the formatted value of the property FinishDate
    ''' </summary> 
    Public ReadOnly Property FinishDate_Formatted As String
        Get
            Dim retVal As String = ""
            If UserGetFormattedValue("FinishDate", retVal) Then Return retVal
            ' Without a hook value, a present date renders as two-digit day, abbreviated month
            ' name and two-digit year; CurrentUICulture supplies the month name, so it follows the
            ' user's display language.
            If FinishDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
            ' A Nothing date returns retVal as it stood after the hook call, so no date text
            ' appears.
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' Gets and Sets the FinishDate property for this record
    ''' </summary> 
    <Core.VSEditor("tblPurchase", "FinishDate")>
    Public Property FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The sample date is given as a string and converted implicitly to Date when the
                ' nullable value is built.
                Return New Date?("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    ' The HasValue test returns Nothing for an empty date and passes a stored date
                    ' through unchanged, so the result equals ItemModel.FinishDate in both cases.
                    If ItemModel.FinishDate.HasValue Then
                        Return ItemModel.FinishDate
                    Else
                        Return Nothing
                    End If
                Else
                    If LKPurchaseViewModel Is Nothing Then
                        Return Nothing
                    Else
                        ' The lookup is asked for a nullable Date, so it can hand back no date
                        ' rather than a default Date value.
                        Return LKPurchaseViewModel.GetValue(Of Date?)("FinishDate")
                    End If
                End If
            End If
        End Get
        Set(value As Date?)
            If Not ItemModel Is Nothing Then
                Dim oldValue As Date? = ItemModel.FinishDate
                If ChangePropertyValue(Of Date?)(ItemModel.FinishDate, value, "FinishDate") Then
                    ' FinishDate_Formatted and FinishDate_Visible are both computed from
                    ' FinishDate, so all three names are raised together; leaving one out would
                    ' leave its binding showing stale text or visibility.
                    RaisePropertyChanged("FinishDate")
                    RaisePropertyChanged("FinishDate_Formatted")
                    RaisePropertyChanged("FinishDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("FinishDate", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Provides the formatted property FinishDate_Label for the property FinishDate
    ''' </summary> 
    Public ReadOnly Property FinishDate_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("FinishDate", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
        End Get
    End Property
    ''' <summary>
    ''' Indicates if the FinishDate field has a value
    ''' </summary>
    Public Property FinishDate_IsChecked As Boolean
        Get
            ' The checked state mirrors whether a date is present; no separate flag is stored.
            Return FinishDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = FinishDate.HasValue
            Dim old As Date?
            ' Checking stores today's date with the time stripped, replacing any date already
            ' held; unchecking stores Nothing.
            If value Then
                old = Date.Now.Date
            Else
                old = Nothing
            End If
            ' Assigning through Me.FinishDate reuses that setter's notification and modified-flag
            ' logic, so the write is ignored when ItemModel is Nothing, yet the notifications and
            ' PropertyModified below still run.
            Me.FinishDate = old
            RaisePropertyChanged("FinishDate_IsChecked")
            RaisePropertyChanged("FinishDate_Visible")

            ' This reports the old has-value flag, and the inner FinishDate setter has already
            ' made its own report, so one toggle with an item model produces two PropertyModified
            ' calls, FinishDate first.
            PropertyModified("FinishDate_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Recommends the field visibility 
    ''' </summary> 
    Public ReadOnly Property FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinishDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Default
                            ' With no hook override, Default mode shows the field only when a date
                            ' exists; any other mode always shows it.
                            If Not FinishDate.HasValue Then Return False Else Return True
                        Case Else 'Sorting Mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Enter Finish Date
    ''' </summary> 
    Public ReadOnly Property FinishDate_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("FinishDate")
            If retVal = "" Then
                Return XperiosLanguage.GetLanguageString("FinishDate_ToolTip", "Enter Finish Date")
            Else
                Return retVal
            End If
        End Get
    End Property
#End Region

#Region "Narrative Property"
    ''' <summary>
    ''' Gets and Sets the Narrative property for this record
    ''' </summary> 
    <Core.VSEditor("tblPurchase", "Narrative", MaxLength:=255)>
    Public Property Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' As with the other text fields, the design-time value is a literal placeholder
                ' string rather than data.
                Return "(Narrative Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Narrative
                Else
                    If LKPurchaseViewModel Is Nothing Then
                        Return Nothing
                    Else
                        Return LKPurchaseViewModel.GetValue(Of String)("Narrative")
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped before the ItemModel check, leaving the stored
            ' narrative and every modified flag untouched.
            If value IsNot Nothing Then 'if the value being set is nothing then assume this is a reset value
                If Not ItemModel Is Nothing Then
                    Dim oldValue As String = ItemModel.Narrative
                    If ChangePropertyValue(Of String)(ItemModel.Narrative, value, "Narrative") Then
                        RaisePropertyChanged("Narrative")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True

                    PropertyModified("Narrative", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Provides the formatted property Narrative_Label for the property Narrative
    ''' </summary> 
    Public ReadOnly Property Narrative_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("Narrative", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property
    ''' <summary>
    ''' Recommends the field visibility 
    ''' </summary> 
    Public ReadOnly Property Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Narrative")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Default
                            ' A Nothing or empty narrative hides the field in Default mode; a
                            ' single character of text is enough to show it.
                            If Me.Narrative = "" Then Return False Else Return True
                        Case Else 'Sorting Mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Enter Narrative
    ''' </summary> 
    Public ReadOnly Property Narrative_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("Narrative")
            If retVal = "" Then
                ' The language fallback is looked up under Narrative_ToolTip only when the hook
                ' returns an empty or Nothing string.
                Return XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
            Else
                Return retVal
            End If
        End Get
    End Property
#End Region

#Region "Notes Property"
    ''' <summary>
    ''' Gets and Sets the Notes property for this record
    ''' </summary> 
    <Core.VSEditor("tblPurchase", "Notes", MaxLength:=1000)>
    Public Property Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Notes
                Else
                    If LKPurchaseViewModel Is Nothing Then
                        Return Nothing
                    Else
                        Return LKPurchaseViewModel.GetValue(Of String)("Notes")
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' Unlike Discount or the date fields, this string setter returns early for Nothing, so
            ' binding can clear Notes only to an empty string, never to Nothing.
            If value IsNot Nothing Then 'if the value being set is nothing then assume this is a reset value
                If Not ItemModel Is Nothing Then
                    Dim oldValue As String = ItemModel.Notes
                    If ChangePropertyValue(Of String)(ItemModel.Notes, value, "Notes") Then
                        RaisePropertyChanged("Notes")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True

                    PropertyModified("Notes", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Provides the formatted property Notes_Label for the property Notes
    ''' </summary> 
    Public ReadOnly Property Notes_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("Notes", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("Notes", "Notes")
        End Get
    End Property
    ''' <summary>
    ''' Recommends the field visibility 
    ''' </summary> 
    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Default
                            ' Default mode hides empty or Nothing notes; any other mode shows the
                            ' field even when it is empty.
                            If Me.Notes = "" Then Return False Else Return True
                        Case Else 'Sorting Mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Enter Notes
    ''' </summary> 
    Public ReadOnly Property Notes_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("Notes")
            If retVal = "" Then
                Return XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            Else
                Return retVal
            End If
        End Get
    End Property
#End Region

#Region "OfferDate Property"
    ''' <summary>
    ''' Provides the formatted value of the property OfferDate
    ''' </summary> 
    Public ReadOnly Property OfferDate_Formatted As String
        Get
            Dim retVal As String = ""
            If UserGetFormattedValue("OfferDate", retVal) Then Return retVal
            ' Uses the same rendering as FinishDate_Formatted, so the same date can read
            ' differently for users whose UI cultures differ.
            If OfferDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OfferDate)
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' Gets and Sets the OfferDate property for this record
    ''' </summary> 
    <Core.VSEditor("tblPurchase", "OfferDate")>
    Public Property OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Date?("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.OfferDate.HasValue Then
                        Return ItemModel.OfferDate
                    Else
                        Return Nothing
                    End If
                Else
                    If LKPurchaseViewModel Is Nothing Then
                        Return Nothing
                    Else
                        Return LKPurchaseViewModel.GetValue(Of Date?)("OfferDate")
                    End If
                End If
            End If
        End Get
        Set(value As Date?)
            If Not ItemModel Is Nothing Then
                Dim oldValue As Date? = ItemModel.OfferDate
                ' OfferDate_Formatted and OfferDate_Visible are derived from OfferDate and are
                ' raised with it, so bound controls refresh both.
                If ChangePropertyValue(Of Date?)(ItemModel.OfferDate, value, "OfferDate") Then
                    RaisePropertyChanged("OfferDate")
                    RaisePropertyChanged("OfferDate_Formatted")
                    RaisePropertyChanged("OfferDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("OfferDate", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Provides the formatted property OfferDate_Label for the property OfferDate
    ''' </summary> 
    Public ReadOnly Property OfferDate_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("OfferDate", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
        End Get
    End Property
    ''' <summary>
    ''' Indicates if the OfferDate field has a value
    ''' </summary>
    Public Property OfferDate_IsChecked As Boolean
        Get
            Return OfferDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = OfferDate.HasValue
            Dim old As Date?
            If value Then
                ' Ticking stamps today's date with the time removed, and unticking stores Nothing;
                ' the write goes through OfferDate, which ignores it when ItemModel is Nothing,
                ' while the notifications and PropertyModified below still run.
                old = Date.Now.Date
            Else
                old = Nothing
            End If
            Me.OfferDate = old
            RaisePropertyChanged("OfferDate_IsChecked")
            RaisePropertyChanged("OfferDate_Visible")

            PropertyModified("OfferDate_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Recommends the field visibility 
    ''' </summary> 
    Public ReadOnly Property OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Default
                            ' With no hook override, Default mode shows the field only when an
                            ' offer date is present.
                            If Not OfferDate.HasValue Then Return False Else Return True
                        Case Else 'Sorting Mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Enter Offer Date
    ''' </summary> 
    Public ReadOnly Property OfferDate_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("OfferDate")
            If retVal = "" Then
                Return XperiosLanguage.GetLanguageString("OfferDate_ToolTip", "Enter Offer Date")
            Else
                Return retVal
            End If
        End Get
    End Property
#End Region

#Region "PupilID Property"
    ''' <summary>
    ''' Gets and Sets the PupilID property for this record
    ''' </summary> 
    <Core.VSEditor("tblPurchase", "PupilID")>
    Public Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a non-null Guid, so PupilID_IsChecked reads True and, in
                ' Default mode with no hook override, PupilID_Visible shows the field in a
                ' designer.
                Return New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.PupilID.HasValue Then
                        Return ItemModel.PupilID
                    Else
                        Return Nothing
                    End If
                Else
                    If LKPurchaseViewModel Is Nothing Then
                        Return Nothing
                    Else
                        ' The lookup is read under the same PupilID key as the item field and
                        ' asked for a nullable Guid.
                        Return LKPurchaseViewModel.GetValue(Of Guid?)("PupilID")
                    End If
                End If
            End If
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim oldValue As Guid? = ItemModel.PupilID
                If ChangePropertyValue(Of Guid?)(ItemModel.PupilID, value, "PupilID") Then
                    ' PupilID_Visible depends on whether a Guid is present, and PupilID_PupilIDLK
                    ' carries this field's name, so both are raised with PupilID when
                    ' ChangePropertyValue returns True.
                    RaisePropertyChanged("PupilID")
                    RaisePropertyChanged("PupilID_Visible")
                    RaisePropertyChanged("PupilID_PupilIDLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("PupilID", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Provides the formatted property PupilID_Label for the property PupilID
    ''' </summary> 
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("PupilID", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
        End Get
    End Property
    ''' <summary>
    ''' Indicates if the PupilID field has a value
    ''' </summary>
    Public Property PupilID_IsChecked As Boolean
        Get
            Return PupilID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = PupilID.HasValue
            Dim old As Guid?
            ' Unlike the date checkboxes, setting True assigns nothing. After True with no pupil,
            ' the getter still reads False once the notification below is raised, and only False
            ' clears the value through the PupilID setter.
            If Not value Then
                old = Nothing
                PupilID = old
            End If
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")

            ' The old has-value flag is reported even when setting True changed no stored value.
            PropertyModified("PupilID_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Recommends the field visibility 
    ''' </summary> 
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Default
                            ' With no hook override, Default mode shows the field only when a
                            ' pupil Guid is present.
                            If Not PupilID.HasValue Then Return False Else Return True
                        Case Else 'Sorting Mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Enter Pupil ID
    ''' </summary> 
    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("PupilID")
            If retVal = "" Then
                Return XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            Else
                Return retVal
            End If
        End Get
    End Property
#End Region


#Region "PurchaseID Property"
    ''' <summary>
    ''' Gets and Sets the PurchaseID property for this record
    ''' </summary> 
    <Core.VSEditor("tblPurchase", "PurchaseID")>
    Public Property PurchaseID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PurchaseID
                Else
                    If LKPurchaseViewModel Is Nothing Then
                        Return Nothing
                    Else
                        ' The lookup is read under the key "ID" rather than the property name,
                        ' unlike every other field in this class, which uses its own name.
                        Return LKPurchaseViewModel.GetValue(Of Guid)("ID")
                    End If
                End If
            End If
        End Get
        Set(value As Guid)
            If Not ItemModel Is Nothing Then
                Dim oldValue As Guid = ItemModel.PurchaseID
                ' The record key can be reassigned through this setter like any other field; it is
                ' written to the item model and flags the record as modified the same way.
                If ChangePropertyValue(Of Guid)(ItemModel.PurchaseID, value, "PurchaseID") Then
                    RaisePropertyChanged("PurchaseID")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("PurchaseID", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Provides the formatted property PurchaseID_Label for the property PurchaseID
    ''' </summary> 
    Public ReadOnly Property PurchaseID_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("PurchaseID", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("PurchaseID", "Purchase ID")
        End Get
    End Property
    ''' <summary>
    ''' Recommends the field visibility 
    ''' </summary> 
    Public ReadOnly Property PurchaseID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Default
                            ' With no hook override the key field is shown in both view modes,
                            ' whatever its value.
                            Return True
                        Case Else 'Sorting Mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Enter Purchase ID
    ''' </summary> 
    Public ReadOnly Property PurchaseID_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("PurchaseID")
            If retVal = "" Then
                Return XperiosLanguage.GetLanguageString("PurchaseID_ToolTip", "Enter Purchase ID")
            Else
                Return retVal
            End If
        End Get
    End Property
#End Region

#Region "Quantity Property"
    ''' <summary>
    ''' Gets and Sets the Quantity property for this record
    ''' </summary> 
    <Core.VSEditor("tblPurchase", "Quantity")>
    Public Property Quantity As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, a non-zero value, so Quantity_Visible shows the field in
                ' a designer under Default mode unless a hook decides otherwise.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Quantity
                Else
                    If LKPurchaseViewModel Is Nothing Then
                        ' With neither source present, Return Nothing gives 0 for an Integer,
                        ' which Quantity_Visible treats as hidden in Default mode.
                        Return Nothing
                    Else
                        Return LKPurchaseViewModel.GetValue(Of Integer)("Quantity")
                    End If
                End If
            End If
        End Get
        Set(value As Integer)
            If Not ItemModel Is Nothing Then
                Dim oldValue As Integer = ItemModel.Quantity
                If ChangePropertyValue(Of Integer)(ItemModel.Quantity, value, "Quantity") Then
                    RaisePropertyChanged("Quantity")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("Quantity", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Provides the formatted property Quantity_Label for the property Quantity
    ''' </summary> 
    Public ReadOnly Property Quantity_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("Quantity", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("Quantity", "Quantity")
        End Get
    End Property
    ''' <summary>
    ''' Recommends the field visibility 
    ''' </summary> 
    Public ReadOnly Property Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Quantity")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Default
                            ' In Default mode a quantity of 0 hides the field, while any other
                            ' value, such as 1 or -1, shows it.
                            If Me.Quantity = 0 Then Return False Else Return True
                        Case Else 'Sorting Mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Enter Quantity
    ''' </summary> 
    Public ReadOnly Property Quantity_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("Quantity")
            If retVal = "" Then
                Return XperiosLanguage.GetLanguageString("Quantity_ToolTip", "Enter Quantity")
            Else
                Return retVal
            End If
        End Get
    End Property
#End Region

#Region "ResourceGroup Property"
    ''' <summary>
    ''' Gets and Sets the ResourceGroup property for this record
    ''' </summary> 
    <Core.VSEditor("tblPurchase", "ResourceGroup")>
    Public Property ResourceGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ResourceGroup
                Else
                    If LKPurchaseViewModel Is Nothing Then
                        Return Nothing
                    Else
                        ' The lookup is read under the ResourceGroup key as a non-nullable Guid,
                        ' so this field always has some value to show.
                        Return LKPurchaseViewModel.GetValue(Of Guid)("ResourceGroup")
                    End If
                End If
            End If
        End Get
        Set(value As Guid)
            If Not ItemModel Is Nothing Then
                Dim oldValue As Guid = ItemModel.ResourceGroup
                If ChangePropertyValue(Of Guid)(ItemModel.ResourceGroup, value, "ResourceGroup") Then
                    ' Alongside its own name the setter raises ResourceGroup_ResourceGroupLK,
                    ' matching how the PupilID setter raises PupilID_PupilIDLK.
                    RaisePropertyChanged("ResourceGroup")
                    RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("ResourceGroup", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Provides the formatted property ResourceGroup_Label for the property ResourceGroup
    ''' </summary> 
    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ResourceGroup", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
        End Get
    End Property
    ''' <summary>
    ''' Recommends the field visibility 
    ''' </summary> 
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Default
                            ' Without a hook override the field is shown in every view mode,
                            ' whatever the Guid holds.
                            Return True
                        Case Else 'Sorting Mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#End Region

End Class
