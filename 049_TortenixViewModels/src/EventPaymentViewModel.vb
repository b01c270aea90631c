' Wraps one EventPaymentModel, held in the base class's ItemModelBase, as a bindable view model
' for a list-and-edit screen. Field properties read from the model, or return fixed samples in
' design mode. Their setters write through ChangePropertyValue, raise notifications, mark the
' model, this item and an attached parent collection as modified, and log the prior value with
' PropertyModified. The companion _Label, _Visible, _ToolTip and _Formatted properties first ask
' the base class's user-code hooks by field name. If user code does not answer, they fall back to
' a text lookup, a view-mode rule, a fixed hint or a culture format. Each amount is stored on its
' own, and no property here derives one value from another.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models.ModelHelpers
Imports Tortenix.Core.QueryModifiers

Partial Public Class EventPaymentViewModel
Inherits ListModifyItemBaseViewModel

#Region "Property Declarations"
    ''' <summary>
    ''' Set only through ParentCollection, which also keeps the base list reference in step.
    ''' </summary>
    Private m_ParentCollection As EventPaymentViewModelCollection


    Private m_EventDelegate_EventDelegateLK As LKEventDelegateViewModel
    Private m_CardTransaction_CardTransactionLK As LKCardTransactionViewModel
    Private m_CardSchedule_CardScheduleLK As LKCardScheduleViewModel
    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel

#End Region 'Property Declarations

#Region "Parent Collection"

    ''' <summary>
    ''' Typed reference to the owning collection. Field setters read it while Attached is True to
    ''' flag the collection as modified, so an edit to an attached item reaches the collection
    ''' through this property.
    ''' </summary>
    Public Property ParentCollection As EventPaymentViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(ByVal value As EventPaymentViewModelCollection)
            ' Notification and the base list link happen only when the reference actually changes.
            ' Assigning the same collection again does nothing.
            If MyBase.ChangePropertyValue(Of EventPaymentViewModelCollection)(m_ParentCollection, value, "") Then
                ' The notification fires before ParentListCollection is updated. A handler that
                ' reacts to it and reads the base list reference still sees the previous
                ' collection.
                RaisePropertyChanged("ParentCollection")
                ' Keeps the base class's list reference in step with this typed one, so both
                ' always point at the same collection.
                Me.ParentListCollection = value
            End If
        End Set
    End Property

#End Region 'Parent Collection

#Region "Model"
    ''' <summary>
    ''' Typed view over ItemModelBase. Every field getter and setter below goes through it, so
    ''' replacing the model here changes the source for all of them at once.
    ''' </summary>
    Public Property ItemModel() As EventPaymentModel
        Get
        ' ItemModelBase is converted to EventPaymentModel on read, so it must hold that type or
        ' Nothing.
        Return Me.ItemModelBase
        End Get
        Set(ByVal value As EventPaymentModel)
            ' Assigning a model raises no change notifications in this setter, so bound field,
            ' label and visibility properties refresh only when a notification for them is raised.
            Me.ItemModelBase = value
        End Set
    End Property

#End Region 'Model

#Region "Properties"

''' <summary>
''' Guid field of the payment record. Outside design mode with no model, this getter reaches End Get
''' without a Return and yields the type's default value. Each field getter in this class behaves
''' the same way with its own type.
''' </summary>
<VSEditor("tblEventPayment", "EventPayment")>
    Public Property EventPayment As Guid
        Get
            ' Design mode is tested before the model, so designer previews show the fixed samples
            ' even when a model is present.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EventPayment
            End If
        End Get
        Set(value As Guid)
            With Me
                ' The old value is read first because ChangePropertyValue is the only place the
                ' new value is written to the model, and PropertyModified needs the prior value.
                ' Reading ItemModel here also means the setter needs a loaded model.
                Dim oldValue = ItemModel.EventPayment
                If MyBase.ChangePropertyValue(ItemModel.EventPayment, value, "EventPayment") Then
                    RaisePropertyChanged("EventPayment")

                End If
                ' These steps run whether or not the value changed. Assigning an equal value still
                ' marks the model, this item and an attached collection as modified, and records a
                ' change.
                Me.ItemModelBase.MarkAsModified()
                ' Only an attached item flags its parent collection, so ParentCollection has to be
                ' set whenever Attached is true. A detached item changes only its own state.
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                ' Each setter here only ever sets these flags to True, and no code in this class
                ' resets them.
                MyBase.Modified = True
                MyBase.PropertyModified(Of Guid)("EventPayment", oldValue)
            End With
        End Set
    End Property

    Public ReadOnly Property EventPayment_Label As String
        Get
            ' lbl starts empty and is passed to UserGetLabelDsc. When that call returns True,
            ' whatever it left in lbl is returned as is, even an empty string.
            Dim lbl As String = ""
            ' A user-defined label wins. Otherwise the text lookup is keyed by field name, with
            ' the given English text as the default.
            If Not Me.UserGetLabelDsc("EventPayment", lbl) Then
                ' GetTextString is called through the type name, so the fallback label depends
                ' only on the field key and the default text, not on this item's fields.
                lbl = Tortenix.ViewModels.EnsembleViewModel.GetTextString("EventPayment", "Event Payment")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' User code is asked by field name first, and its answer overrides the built-in rule in both
    ''' directions.
    ''' </summary>
    Public ReadOnly Property EventPayment_Visible As Boolean
        Get
            ' User code decides first. NONE hides, VISIBLE shows, and any value other than the
            ' three handled hides. Only NOT_SET falls through to the built-in rule.
            Select Case MyBase.UserCodeCheckVisibility("EventPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.NONE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NOT_SET
                    ' Both branches return True, so with NOT_SET this field is shown in every view
                    ' mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DETAIL_VIEW Then

                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventPayment_ToolTip As String
        Get
            ' Each tooltip follows one rule. A non-empty user tooltip wins. Otherwise a fixed
            ' English hint built from the raw property name is used, and unlike the label it goes
            ' through no text lookup.
            Dim toolTip = MyBase.UserDefinedToolTip("EventPayment")
            ' A Nothing tooltip also compares equal to "" in VB, so it falls back to the default
            ' text as well.
            If toolTip = "" Then
                toolTip = "Enter EventPayment"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Reads the date through the EventPaymentDateTime property, so in design mode or with no model
    ''' it formats the same placeholder or default date that the getter returns.
    ''' </summary>
    Public ReadOnly Property EventPaymentDateTime_Formatted As String
        Get
            ' val only holds UserGetFormattedValue's output. When that call returns True, its
            ' content is returned unchanged, even if empty.
            Dim val As String = ""
            ' A user-supplied formatted value wins. The built-in format is used only when
            ' UserGetFormattedValue returns False.
            If Not Me.UserGetFormattedValue("EventPaymentDateTime", val) Then
                ' The date is formatted with the UI culture given explicitly: two-digit day,
                ' abbreviated month name, two-digit year. The month abbreviation therefore follows
                ' the UI language.
                val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventPaymentDateTime)
            End If
            Return val
        End Get
    End Property

''' <summary>
''' Date field of the payment record, read from and written to the model's EventPaymentDateTime,
''' with a formatted companion for display.
''' </summary>
<VSEditor("tblEventPayment", "EventPaymentDateTime")>
    Public Property EventPaymentDateTime As Date
        Get
            If Bootstrapper.isDesignMode Then
                ' The string is converted to Date implicitly, so the parse follows the current
                ' culture. This placeholder is only seen in design mode.
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                ' With no model, the Date default is Date.MinValue, which the detail view treats
                ' as unset and hides.
                Return ItemModel.EventPaymentDateTime
            End If
        End Get
        Set(value As Date)
            With Me
                ' Date is a value type, so oldValue keeps the prior date after ChangePropertyValue
                ' overwrites the model field.
                Dim oldValue = ItemModel.EventPaymentDateTime
                If MyBase.ChangePropertyValue(ItemModel.EventPaymentDateTime, value, "EventPaymentDateTime") Then
                    ' Both notifications fire only on a real change. The formatted text is raised
                    ' alongside the value because bound formatted text depends on it.
                    RaisePropertyChanged("EventPaymentDateTime")
                    RaisePropertyChanged("EventPaymentDateTime_Formatted")
                End If
                ' From here the steps match the other setters. Assigning the same date raises no
                ' notification, but it still marks the model, this item and an attached collection
                ' as modified and logs a change.
                Me.ItemModelBase.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified(Of Date)("EventPaymentDateTime", oldValue)
            End With
        End Set
    End Property

    ''' <summary>
    ''' Same label rule as the other fields: the user label comes first, then GetTextString keyed by
    ''' field name with the spaced English default.
    ''' </summary>
    Public ReadOnly Property EventPaymentDateTime_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("EventPaymentDateTime", lbl) Then
                lbl = Tortenix.ViewModels.EnsembleViewModel.GetTextString("EventPaymentDateTime", "Event Payment Date Time")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property EventPaymentDateTime_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("EventPaymentDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NONE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NOT_SET
                    ' In the detail view an unset date hides the field. Every other view shows it
                    ' even when it is unset.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DETAIL_VIEW Then
                        If Me.EventPaymentDateTime = Date.MinValue Then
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

    Public ReadOnly Property EventPaymentDateTime_ToolTip As String
        Get
            Dim toolTip = MyBase.UserDefinedToolTip("EventPaymentDateTime")
            If toolTip = "" Then
                toolTip = "Enter EventPaymentDateTime"
            End If
            Return toolTip
        End Get
    End Property

''' <summary>
''' Second Guid field of the record. It follows the same read and write pattern as EventPayment, has
''' no formatted companion, and its visibility has no value-based rule.
''' </summary>
<VSEditor("tblEventPayment", "EventDelegate")>
    Public Property EventDelegate As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EventDelegate
            End If
        End Get
        Set(value As Guid)
            With Me
                Dim oldValue = ItemModel.EventDelegate
                ' As with EventPayment, the model field is written only inside
                ' ChangePropertyValue, which receives the field together with the notification
                ' name.
                If MyBase.ChangePropertyValue(ItemModel.EventDelegate, value, "EventDelegate") Then
                    RaisePropertyChanged("EventDelegate")

                End If
                Me.ItemModelBase.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' oldValue is a Guid copy taken before the write, so the change log gets the prior
                ' value even though the model field now holds the new one.
                MyBase.PropertyModified(Of Guid)("EventDelegate", oldValue)
            End With
        End Set
    End Property

    Public ReadOnly Property EventDelegate_Label As String
        Get
            Dim lbl As String = ""
            ' The default text puts a space between the words, while the lookup key stays the raw
            ' field name.
            If Not Me.UserGetLabelDsc("EventDelegate", lbl) Then
                lbl = Tortenix.ViewModels.EnsembleViewModel.GetTextString("EventDelegate", "Event Delegate")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("EventDelegate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NONE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NOT_SET
                    ' Both branches return True, so with NOT_SET this field is shown in every view
                    ' mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DETAIL_VIEW Then

                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ToolTip As String
        Get
            ' The fallback hint uses the raw name, EventDelegate, not the spaced label text.
            Dim toolTip = MyBase.UserDefinedToolTip("EventDelegate")
            If toolTip = "" Then
                toolTip = "Enter EventDelegate"
            End If
            Return toolTip
        End Get
    End Property

''' <summary>
''' One-character code field of the record. It is the only field here whose setter filters its input
''' before any bookkeeping.
''' </summary>
<VSEditor("tblEventPayment", "EventPaymentType", MaxLength:=1)>
    Public Property EventPaymentType As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-mode text is longer than one character. It is only returned by the
                ' getter and never passes through the setter.
                Return "(EventPaymentType Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' With no model the getter yields Nothing, which the detail-view visibility rule
                ' treats the same as an empty code.
                Return ItemModel.EventPaymentType
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped entirely: nothing is stored, flagged or recorded. An
            ' empty string is stored like any other value.
            If value IsNot Nothing Then
                With Me
                    ' The setter stores any non-Nothing string. The one-character limit is only
                    ' declared on the attribute above.
                    Dim oldValue = ItemModel.EventPaymentType
                    ' An empty string reaches this call like any other code and is stored. From
                    ' then on the detail view hides the field.
                    If MyBase.ChangePropertyValue(ItemModel.EventPaymentType, value, "EventPaymentType") Then
                        RaisePropertyChanged("EventPaymentType")

                    End If
                    Me.ItemModelBase.MarkAsModified()
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    ' Recorded after the modified flags, with the value read before the change, so
                    ' the change log pairs each field with its prior value.
                    MyBase.PropertyModified(Of String)("EventPaymentType", oldValue)
                End With
            End If
        End Set
    End Property

    Public ReadOnly Property EventPaymentType_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("EventPaymentType", lbl) Then
                lbl = Tortenix.ViewModels.EnsembleViewModel.GetTextString("EventPaymentType", "Event Payment Type")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property EventPaymentType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("EventPaymentType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NONE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NOT_SET
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DETAIL_VIEW Then
                        ' In VB, comparing to "" is also true for Nothing, so a missing type hides
                        ' the field in the detail view just as an empty one does.
                        If Me.EventPaymentType = "" Then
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

    Public ReadOnly Property EventPaymentType_ToolTip As String
        Get
            Dim toolTip = MyBase.UserDefinedToolTip("EventPaymentType")
            If toolTip = "" Then
                toolTip = "Enter EventPaymentType"
            End If
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property Fee_Formatted As String
        Get
            Dim val As String = ""
            If Not Me.UserGetFormattedValue("Fee", val) Then
                ' With no provider, {0:c} uses the current culture, not the UI culture used for
                ' the date. For example, 1234.5 shows as £1,234.50 under en-GB and as $1,234.50
                ' under en-US.
                val = String.Format("{0:c}", Me.Fee)
            End If
            Return val
        End Get
    End Property

''' <summary>
''' Fee amount held as a Decimal, so the model keeps exact decimal digits. Only the _Formatted text
''' rounds to the currency's digits.
''' </summary>
<VSEditor("tblEventPayment", "Fee")>
    Public Property Fee As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns 1 rather than 0, so the sample field shows as a formatted
                ' amount and is not hidden by the detail-view zero rule.
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Fee
            End If
        End Get
        Set(value As Decimal)
            With Me
                ' Decimal is a value type, so oldValue is a snapshot of the fee taken before the
                ' write.
                Dim oldValue = ItemModel.Fee
                If MyBase.ChangePropertyValue(ItemModel.Fee, value, "Fee") Then
                    RaisePropertyChanged("Fee")
                    ' The formatted property is raised with the amount so currency text bound to
                    ' it refreshes. An unchanged amount raises neither.
                    RaisePropertyChanged("Fee_Formatted")
                End If
                Me.ItemModelBase.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified(Of Decimal)("Fee", oldValue)
            End With
        End Set
    End Property

    Public ReadOnly Property Fee_Label As String
        Get
            Dim lbl As String = ""
            ' The default text equals the key here, so without a lookup entry the label reads as
            ' the plain field name.
            If Not Me.UserGetLabelDsc("Fee", lbl) Then
                lbl = Tortenix.ViewModels.EnsembleViewModel.GetTextString("Fee", "Fee")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Fee_Visible As Boolean
        Get
            ' The checks run in order: user code, then view mode, then the stored amount. A
            ' VISIBLE answer shows a zero fee even in the detail view.
            Select Case MyBase.UserCodeCheckVisibility("Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.NONE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NOT_SET
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DETAIL_VIEW Then
                        ' The detail view hides a zero fee. A negative amount counts as set and
                        ' stays visible.
                        If Me.Fee = 0.0D Then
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

    Public ReadOnly Property Fee_ToolTip As String
        Get
            Dim toolTip = MyBase.UserDefinedToolTip("Fee")
            If toolTip = "" Then
                toolTip = "Enter Fee"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Uses the same current-culture currency format as Fee. Decimal values are rounded to the
    ''' culture's currency digits for display only. For example, 12.345 shows as $12.35 under en-US,
    ''' while the model keeps 12.345.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim val As String = ""
            If Not Me.UserGetFormattedValue("Bursary1Amt", val) Then
                val = String.Format("{0:c}", Me.Bursary1Amt)
            End If
            Return val
        End Get
    End Property

''' <summary>
''' First bursary amount. It has the same getter, setter and detail-view zero rule as Fee, and
''' design mode returns 1 so the sample shows.
''' </summary>
<VSEditor("tblEventPayment", "Bursary1Amt")>
    Public Property Bursary1Amt As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Bursary1Amt
            End If
        End Get
        Set(value As Decimal)
            With Me
                Dim oldValue = ItemModel.Bursary1Amt
                ' Only a real change raises the value and its formatted text. The modified flags
                ' below are set either way.
                If MyBase.ChangePropertyValue(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                    RaisePropertyChanged("Bursary1Amt")
                    RaisePropertyChanged("Bursary1Amt_Formatted")
                End If
                Me.ItemModelBase.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified(Of Decimal)("Bursary1Amt", oldValue)
            End With
        End Set
    End Property

    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("Bursary1Amt", lbl) Then
                ' The default label text is used exactly as given, digits included, when no user
                ' label or lookup entry replaces it.
                lbl = Tortenix.ViewModels.EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NONE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NOT_SET
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DETAIL_VIEW Then
                        ' Same detail-view rule as Fee: a zero amount hides the field, and other
                        ' views always show it.
                        If Me.Bursary1Amt = 0.0D Then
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

    Public ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim toolTip = MyBase.UserDefinedToolTip("Bursary1Amt")
            If toolTip = "" Then
                toolTip = "Enter Bursary1Amt"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The formatted text reads Bursary2Amt through its property, so in design mode it shows the
    ''' sample 1 as currency, for example $1.00 under en-US.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim val As String = ""
            If Not Me.UserGetFormattedValue("Bursary2Amt", val) Then
                val = String.Format("{0:c}", Me.Bursary2Amt)
            End If
            Return val
        End Get
    End Property

''' <summary>
''' Second bursary amount, stored independently of the first. Changing one raises no notification
''' for the other.
''' </summary>
<VSEditor("tblEventPayment", "Bursary2Amt")>
    Public Property Bursary2Amt As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Bursary2Amt
            End If
        End Get
        Set(value As Decimal)
            With Me
                Dim oldValue = ItemModel.Bursary2Amt
                If MyBase.ChangePropertyValue(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
                    RaisePropertyChanged("Bursary2Amt")
                    RaisePropertyChanged("Bursary2Amt_Formatted")
                End If
                ' The bookkeeping runs even for an unchanged amount, so setting Bursary2Amt to its
                ' current value still flags an attached collection as modified.
                Me.ItemModelBase.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified(Of Decimal)("Bursary2Amt", oldValue)
            End With
        End Set
    End Property

    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("Bursary2Amt", lbl) Then
                lbl = Tortenix.ViewModels.EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NONE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NOT_SET
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DETAIL_VIEW Then
                        ' Same detail-view rule: zero hides, any non-zero amount shows.
                        If Me.Bursary2Amt = 0.0D Then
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

    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim toolTip = MyBase.UserDefinedToolTip("Bursary2Amt")
            If toolTip = "" Then
                toolTip = "Enter Bursary2Amt"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' A zero discount still formats, for example as $0.00 under en-US, even though the detail-view
    ''' rule hides the field. Only visibility treats zero as unset.
    ''' </summary>
    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim val As String = ""
            If Not Me.UserGetFormattedValue("DiscountCodeAmt", val) Then
                val = String.Format("{0:c}", Me.DiscountCodeAmt)
            End If
            Return val
        End Get
    End Property

''' <summary>
''' The setter stores any Decimal with no sign or range check, and no other amount in this class is
''' recalculated from it.
''' </summary>
<VSEditor("tblEventPayment", "DiscountCodeAmt")>
    Public Property DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DiscountCodeAmt
            End If
        End Get
        Set(value As Decimal)
            With Me
                Dim oldValue = ItemModel.DiscountCodeAmt
                ' ChangePropertyValue decides whether the assignment counts as a change, and both
                ' notifications depend on its True result.
                If MyBase.ChangePropertyValue(ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") Then
                    RaisePropertyChanged("DiscountCodeAmt")
                    RaisePropertyChanged("DiscountCodeAmt_Formatted")
                End If
                Me.ItemModelBase.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified(Of Decimal)("DiscountCodeAmt", oldValue)
            End With
        End Set
    End Property

    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeAmt", lbl) Then
                lbl = Tortenix.ViewModels.EnsembleViewModel.GetTextString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            ' A VISIBLE answer from user code overrides the zero rule below, so a zero discount
            ' can still be shown in the detail view.
            Select Case MyBase.UserCodeCheckVisibility("DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NONE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NOT_SET
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DETAIL_VIEW Then
                        ' Same detail-view rule: zero hides, so an unused discount takes no space
                        ' in the detail view.
                        If Me.DiscountCodeAmt = 0.0D Then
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

    Public ReadOnly Property DiscountCodeAmt_ToolTip As String
        Get
            Dim toolTip = MyBase.UserDefinedToolTip("DiscountCodeAmt")
            If toolTip = "" Then
                toolTip = "Enter DiscountCodeAmt"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Current-culture currency text for GoodsValue, unless UserGetFormattedValue supplies its own
    ''' text.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim val As String = ""
            If Not Me.UserGetFormattedValue("GoodsValue", val) Then
                val = String.Format("{0:c}", Me.GoodsValue)
            End If
            Return val
        End Get
    End Property

''' <summary>
''' Goods amount stored on its own. VATValue and PaidAmount are not derived from it, so each must be
''' set separately.
''' </summary>
<VSEditor("tblEventPayment", "GoodsValue")>
    Public Property GoodsValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GoodsValue
            End If
        End Get
        Set(value As Decimal)
            With Me
                Dim oldValue = ItemModel.GoodsValue
                If MyBase.ChangePropertyValue(ItemModel.GoodsValue, value, "GoodsValue") Then
                    RaisePropertyChanged("GoodsValue")
                    RaisePropertyChanged("GoodsValue_Formatted")
                End If
                Me.ItemModelBase.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified(Of Decimal)("GoodsValue", oldValue)
            End With
        End Set
    End Property

    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("GoodsValue", lbl) Then
                lbl = Tortenix.ViewModels.EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            ' For example, with NOT_SET in the detail view, a GoodsValue of 0 hides the field,
            ' while 0.01 shows it.
            Select Case MyBase.UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.NONE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NOT_SET
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DETAIL_VIEW Then
                        ' Same detail-view rule: zero hides.
                        If Me.GoodsValue = 0.0D Then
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

    Public ReadOnly Property GoodsValue_ToolTip As String
        Get
            Dim toolTip = MyBase.UserDefinedToolTip("GoodsValue")
            If toolTip = "" Then
                toolTip = "Enter GoodsValue"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' No format provider is given, so the symbol and separators follow the current culture. For
    ''' example, 20 shows as £20.00 under en-GB.
    ''' </summary>
    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim val As String = ""
            If Not Me.UserGetFormattedValue("VATValue", val) Then
                val = String.Format("{0:c}", Me.VATValue)
            End If
            Return val
        End Get
    End Property

''' <summary>
''' VAT amount, kept separate from GoodsValue. Nothing in this class adds the two together.
''' </summary>
<VSEditor("tblEventPayment", "VATValue")>
    Public Property VATValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VATValue
            End If
        End Get
        Set(value As Decimal)
            With Me
                Dim oldValue = ItemModel.VATValue
                If MyBase.ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
                    RaisePropertyChanged("VATValue")
                    RaisePropertyChanged("VATValue_Formatted")
                End If
                Me.ItemModelBase.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified(Of Decimal)("VATValue", oldValue)
            End With
        End Set
    End Property

    Public ReadOnly Property VATValue_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("VATValue", lbl) Then
                ' The default text is the unspaced field name, so that is what shows when no user
                ' label or lookup entry exists.
                lbl = Tortenix.ViewModels.EnsembleViewModel.GetTextString("VATValue", "VATValue")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.NONE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NOT_SET
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DETAIL_VIEW Then
                        ' Same detail-view rule: zero hides, so a payment with no VAT shows no VAT
                        ' row in the detail view.
                        If Me.VATValue = 0.0D Then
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

    Public ReadOnly Property VATValue_ToolTip As String
        Get
            Dim toolTip = MyBase.UserDefinedToolTip("VATValue")
            If toolTip = "" Then
                toolTip = "Enter VATValue"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Current-culture currency text for PaidAmount. A negative amount is formatted with the
    ''' culture's negative currency pattern.
    ''' </summary>
    Public ReadOnly Property PaidAmount_Formatted As String
        Get
            Dim val As String = ""
            If Not Me.UserGetFormattedValue("PaidAmount", val) Then
                val = String.Format("{0:c}", Me.PaidAmount)
            End If
            Return val
        End Get
    End Property

''' <summary>
''' Paid amount, with the same design-mode sample and setter bookkeeping as the other money fields.
''' No balance against Fee or GoodsValue is computed here.
''' </summary>
<VSEditor("tblEventPayment", "PaidAmount")>
    Public Property PaidAmount As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaidAmount
            End If
        End Get
        Set(value As Decimal)
            With Me
                Dim oldValue = ItemModel.PaidAmount
                ' A real change raises both PaidAmount and PaidAmount_Formatted, so bound currency
                ' text stays in step with the amount.
                If MyBase.ChangePropertyValue(ItemModel.PaidAmount, value, "PaidAmount") Then
                    RaisePropertyChanged("PaidAmount")
                    RaisePropertyChanged("PaidAmount_Formatted")
                End If
                Me.ItemModelBase.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified(Of Decimal)("PaidAmount", oldValue)
            End With
        End Set
    End Property

    ''' <summary>
    ''' The label follows the shared rule: the user label comes first, then GetTextString with the
    ''' spaced English default.
    ''' </summary>
    Public ReadOnly Property PaidAmount_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("PaidAmount", lbl) Then
                lbl = Tortenix.ViewModels.EnsembleViewModel.GetTextString("PaidAmount", "Paid Amount")
            End If
            Return lbl
        End Get
    End Property

#End Region 'Properties

End Class
