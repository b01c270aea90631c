' Exposes booking-line payment fields for data binding by reading and writing the wrapped
' ItemModel, and adds display members around each field: formatted text, label, checkbox flag,
' visibility flag and tooltip. Every value setter keeps the same order: remember the old value,
' let ChangePropertyValue store the new one, raise notifications only when it reports a change,
' then flag the model, the owning collection when Attached, and this line as modified before
' calling PropertyModified. Display members first ask a user hook (UserGetFormattedValue,
' UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip) for an override, then fall back to
' built-in rules or XperiosLanguage strings. In design mode, getters return fixed sample values so
' a designer can render without a model.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModel

#Region " Public ReadOnly fields "
#End Region

#Region " Public ReadWrite fields "
#End Region

#Region " Public Properties "

#Region " Payment Date 6 BoundToProperty - dtPayDate6 "

    ''' <summary>
    ''' The user hook decides first. Hide and Show are final, Notspecified falls through to the
    ''' built-in rule, and any other enum value hides the field. The built-in rule hides an empty
    ''' date only in List view. So with no date, a list column reads False, while any other view
    ''' mode still reads True.
    ''' </summary>
    Public ReadOnly Property PaymentDate6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDate6")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.List Then
                        If Not PaymentDate6.HasValue Then
                            Return False
                        End If
                    End If
                    ' Reached both outside List view and in List view when a date is present.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-empty override from UserDefinedToolTip wins. VB's = treats Nothing as equal to "", so
    ''' a Nothing result also falls back to the language lookup, just as an empty one does.
    ''' </summary>
    Public ReadOnly Property PaymentDate6_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentDate6")
            If ToolTip = "" Then
                ' The lookup key is the property name plus _ToolTip. The second argument is the
                ' default text passed along with the key.
                ToolTip = XperiosLanguage.GetLanguageString("PaymentDate6_ToolTip", "Enter Payment Date 6")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Payment Date 7 BoundToProperty - dtPayDate7 "

    ''' <summary>
    ''' A True result from UserGetFormattedValue means the hook filled InstanceValue, and that text
    ''' is returned unchanged. Otherwise a present date is rendered as a two-digit day, the
    ''' culture's abbreviated month name and a two-digit year, joined by hyphens. With no override
    ''' and no date, the still-empty InstanceValue is returned, so bound text shows blank.
    ''' </summary>
    Public ReadOnly Property PaymentDate7_Formatted As String

        Get
            Dim InstanceValue As String = ""
            If UserGetFormattedValue("PaymentDate7", InstanceValue) Then Return InstanceValue
            If PaymentDate7.HasValue Then
                ' CurrentUICulture, not CurrentCulture, supplies the month abbreviation, so the
                ' text follows the UI language.
                Return String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate7)
            End If
            Return InstanceValue
        End Get
    End Property

    ''' <summary>
    ''' VSEditor ties this property to the PaymentDate7 column of tblBookingLine. Reads go straight
    ''' to ItemModel. Without a model, the getter yields Nothing and the setter discards the value
    ''' without raising anything.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentDate7")>
    Public Property PaymentDate7 As Date?
        Get
            ' Design mode returns before ItemModel is touched, so a designer shows a fixed sample
            ' date even with no model loaded.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.PaymentDate7.HasValue = False Then Return Nothing
            Return ItemModel.PaymentDate7
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Return
            ' Read before ChangePropertyValue is called, so PropertyModified receives the value as
            ' it stood before this assignment.
            Dim OrgValue As Date? = ItemModel.PaymentDate7
            ' Only a True result raises notifications. PaymentDate7_Formatted and
            ' PaymentDate7_Visible are raised too because both are computed from the date; without
            ' this, bindings would keep stale text and visibility.
            If ChangePropertyValue(ItemModel.PaymentDate7, value, "PaymentDate7") Then
                RaisePropertyChanged("PaymentDate7")
                RaisePropertyChanged("PaymentDate7_Formatted")
                RaisePropertyChanged("PaymentDate7_Visible")
            End If
            ' These modified flags and the PropertyModified call run whether or not
            ' ChangePropertyValue reported a change. So assigning the same date again still marks
            ' the model, the parent collection (only when Attached) and this line as modified.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            Me.PropertyModified("PaymentDate7", OrgValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A True result from UserGetLabelDsc supplies the caption. Otherwise the language lookup is
    ''' keyed by the bare property name, unlike the tooltip key, which carries a _ToolTip suffix.
    ''' </summary>
    Public ReadOnly Property PaymentDate7_Label As String

        Get
            Dim InstanceValue As String = ""
            If UserGetLabelDsc("PaymentDate7", InstanceValue) Then Return InstanceValue
            Return XperiosLanguage.GetLanguageString("PaymentDate7", "Payment Date 7")
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the nullable date: checked means a date exists. The setter goes through
    ''' PaymentDate7, so the value setter performs the model update and its own notifications.
    ''' </summary>
    Public Property PaymentDate7_IsChecked As Boolean
        Get
            Return PaymentDate7.HasValue
        End Get
        Set(value As Boolean)
            Dim OrgValue As Boolean = PaymentDate7.HasValue
            ' Checking stores today's date with the time stripped by Now.Date. Assigning True to
            ' an already checked box also replaces the existing date with today. Unchecking clears
            ' the date.
            If value Then
                PaymentDate7 = Now.Date
            Else
                PaymentDate7 = Nothing
            End If
            ' Raised here as well as in the value setter, because that setter never announces
            ' PaymentDate7_IsChecked.
            RaisePropertyChanged("PaymentDate7_IsChecked")
            RaisePropertyChanged("PaymentDate7_Visible")
            ' OrgValue here is the previous checked state, not the previous date.
            PropertyModified("PaymentDate7_IsChecked", OrgValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same three-way rule as PaymentDate6_Visible: the hook result first, then in List view an
    ''' empty PaymentDate7 hides the field.
    ''' </summary>
    Public ReadOnly Property PaymentDate7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDate7")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.List Then
                        If Not PaymentDate7.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the PaymentDate7_ToolTip language key when the user hook returns empty or
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property PaymentDate7_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentDate7")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("PaymentDate7_ToolTip", "Enter Payment Date 7")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Payment Date 8 BoundToProperty - dtPayDate8 "

    ''' <summary>
    ''' Override first, then the dd-MMM-yy pattern for a present date, else an empty string.
    ''' </summary>
    Public ReadOnly Property PaymentDate8_Formatted As String

        Get
            Dim InstanceValue As String = ""
            If UserGetFormattedValue("PaymentDate8", InstanceValue) Then Return InstanceValue
            If PaymentDate8.HasValue Then
                Return String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate8)
            End If
            Return InstanceValue
        End Get
    End Property

    ''' <summary>
    ''' Bound to the PaymentDate8 column of tblBookingLine. The getter returns Nothing when there is
    ''' no model or no stored date.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentDate8")>
    Public Property PaymentDate8 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.PaymentDate8.HasValue = False Then Return Nothing
            Return ItemModel.PaymentDate8
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Return
            Dim OrgValue As Date? = ItemModel.PaymentDate8
            ' Formatted and Visible are raised alongside the value because both derive from
            ' PaymentDate8.
            If ChangePropertyValue(ItemModel.PaymentDate8, value, "PaymentDate8") Then
                RaisePropertyChanged("PaymentDate8")
                RaisePropertyChanged("PaymentDate8_Formatted")
                RaisePropertyChanged("PaymentDate8_Visible")
            End If
            ' Runs even when ChangePropertyValue reports no change, so the line is flagged
            ' modified on every assignment made while a model exists.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            Me.PropertyModified("PaymentDate8", OrgValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDate8_Label As String

        Get
            Dim InstanceValue As String = ""
            If UserGetLabelDsc("PaymentDate8", InstanceValue) Then Return InstanceValue
            Return XperiosLanguage.GetLanguageString("PaymentDate8", "Payment Date 8")
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when PaymentDate8 has a value. The setter writes through PaymentDate8 so the
    ''' full setter sequence runs.
    ''' </summary>
    Public Property PaymentDate8_IsChecked As Boolean
        Get
            Return PaymentDate8.HasValue
        End Get
        Set(value As Boolean)
            Dim OrgValue As Boolean = PaymentDate8.HasValue
            ' True writes today's date without a time part, overwriting any earlier date. False
            ' clears it.
            If value Then
                PaymentDate8 = Now.Date
            Else
                PaymentDate8 = Nothing
            End If
            RaisePropertyChanged("PaymentDate8_IsChecked")
            RaisePropertyChanged("PaymentDate8_Visible")
            PropertyModified("PaymentDate8_IsChecked", OrgValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In List view with no PaymentDate8, Notspecified yields False. In any other view it yields
    ''' True.
    ''' </summary>
    Public ReadOnly Property PaymentDate8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDate8")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.List Then
                        If Not PaymentDate8.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The user tooltip wins unless it is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property PaymentDate8_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentDate8")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("PaymentDate8_ToolTip", "Enter Payment Date 8")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Payment Date 9 BoundToProperty - dtPayDate9 "

    ''' <summary>
    ''' Same chain as the other date fields: the UserGetFormattedValue override, then the
    ''' culture-aware dd-MMM-yy text, then "".
    ''' </summary>
    Public ReadOnly Property PaymentDate9_Formatted As String

        Get
            Dim InstanceValue As String = ""
            If UserGetFormattedValue("PaymentDate9", InstanceValue) Then Return InstanceValue
            If PaymentDate9.HasValue Then
                Return String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate9)
            End If
            Return InstanceValue
        End Get
    End Property

    ''' <summary>
    ''' Bound to the PaymentDate9 column of tblBookingLine. The setter exits silently when ItemModel
    ''' is Nothing.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentDate9")>
    Public Property PaymentDate9 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.PaymentDate9.HasValue = False Then Return Nothing
            Return ItemModel.PaymentDate9
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Return
            ' The old value is kept for PropertyModified before ChangePropertyValue may alter the
            ' model.
            Dim OrgValue As Date? = ItemModel.PaymentDate9
            If ChangePropertyValue(ItemModel.PaymentDate9, value, "PaymentDate9") Then
                RaisePropertyChanged("PaymentDate9")
                RaisePropertyChanged("PaymentDate9_Formatted")
                RaisePropertyChanged("PaymentDate9_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            Me.PropertyModified("PaymentDate9", OrgValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDate9_Label As String

        Get
            Dim InstanceValue As String = ""
            If UserGetLabelDsc("PaymentDate9", InstanceValue) Then Return InstanceValue
            Return XperiosLanguage.GetLanguageString("PaymentDate9", "Payment Date 9")
        End Get
    End Property

    ''' <summary>
    ''' Checking sets today's date and unchecking clears it. Both go through the PaymentDate9
    ''' setter, which handles the modified flags.
    ''' </summary>
    Public Property PaymentDate9_IsChecked As Boolean
        Get
            Return PaymentDate9.HasValue
        End Get
        Set(value As Boolean)
            Dim OrgValue As Boolean = PaymentDate9.HasValue
            If value Then
                PaymentDate9 = Now.Date
            Else
                PaymentDate9 = Nothing
            End If
            RaisePropertyChanged("PaymentDate9_IsChecked")
            RaisePropertyChanged("PaymentDate9_Visible")
            PropertyModified("PaymentDate9_IsChecked", OrgValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The hook result is honoured first. An unrecognised enum value hides the field rather than
    ''' showing it.
    ''' </summary>
    Public ReadOnly Property PaymentDate9_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDate9")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.List Then
                        If Not PaymentDate9.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Language key PaymentDate9_ToolTip is used only when no user tooltip is set.
    ''' </summary>
    Public ReadOnly Property PaymentDate9_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentDate9")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("PaymentDate9_ToolTip", "Enter Payment Date 9")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Payment Due By BoundToProperty - dtPaymentDueBy "

    ''' <summary>
    ''' For a present PaymentDueBy with no hook override, the text follows the dd-MMM-yy pattern in
    ''' the UI culture. Otherwise it is empty.
    ''' </summary>
    Public ReadOnly Property PaymentDueBy_Formatted As String

        Get
            Dim InstanceValue As String = ""
            If UserGetFormattedValue("PaymentDueBy", InstanceValue) Then Return InstanceValue
            If PaymentDueBy.HasValue Then
                Return String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDueBy)
            End If
            Return InstanceValue
        End Get
    End Property

    ''' <summary>
    ''' Bound to the PaymentDueBy column of tblBookingLine. Design mode returns the same fixed
    ''' sample date used by the payment dates.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentDueBy")>
    Public Property PaymentDueBy As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.PaymentDueBy.HasValue = False Then Return Nothing
            Return ItemModel.PaymentDueBy
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Return
            ' Captured before the change so PropertyModified can report the earlier due date,
            ' which may be Nothing.
            Dim OrgValue As Date? = ItemModel.PaymentDueBy
            If ChangePropertyValue(ItemModel.PaymentDueBy, value, "PaymentDueBy") Then
                RaisePropertyChanged("PaymentDueBy")
                RaisePropertyChanged("PaymentDueBy_Formatted")
                RaisePropertyChanged("PaymentDueBy_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            Me.PropertyModified("PaymentDueBy", OrgValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDueBy_Label As String

        Get
            Dim InstanceValue As String = ""
            If UserGetLabelDsc("PaymentDueBy", InstanceValue) Then Return InstanceValue
            Return XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
        End Get
    End Property

    ''' <summary>
    ''' Checking assigns today's date as the due date, even if one was already set. Unchecking
    ''' removes it.
    ''' </summary>
    Public Property PaymentDueBy_IsChecked As Boolean
        Get
            Return PaymentDueBy.HasValue
        End Get
        Set(value As Boolean)
            Dim OrgValue As Boolean = PaymentDueBy.HasValue
            If value Then
                PaymentDueBy = Now.Date
            Else
                PaymentDueBy = Nothing
            End If
            RaisePropertyChanged("PaymentDueBy_IsChecked")
            RaisePropertyChanged("PaymentDueBy_Visible")
            PropertyModified("PaymentDueBy_IsChecked", OrgValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In List view, an empty PaymentDueBy hides the field unless the hook answers Show.
    ''' </summary>
    Public ReadOnly Property PaymentDueBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDueBy")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.List Then
                        If Not PaymentDueBy.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins. Otherwise the PaymentDueBy_ToolTip language entry is used.
    ''' </summary>
    Public ReadOnly Property PaymentDueBy_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentDueBy")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("PaymentDueBy_ToolTip", "Enter Payment Due By")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Payment Option No BoundToProperty - irPayOptionNo "

    ''' <summary>
    ''' Non-nullable Integer bound to PaymentOptionNo in tblBookingLine. There is no IsChecked or
    ''' Formatted member, and 0 doubles as the empty value.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentOptionNo")>
    Public Property PaymentOptionNo As Integer
        Get
            ' Design mode shows 1 so the field has a non-zero sample.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Without a model the getter reports 0. The List-view visibility rule therefore hides
            ' the field.
            If ItemModel Is Nothing Then Return 0
            Return ItemModel.PaymentOptionNo
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Return
            Dim OrgValue As Integer = ItemModel.PaymentOptionNo
            ' Only PaymentOptionNo is raised. No derived member except PaymentOptionNo_Visible
            ' reads this value, and that one is not re-raised here.
            If ChangePropertyValue(ItemModel.PaymentOptionNo, value, "PaymentOptionNo") Then
                RaisePropertyChanged("PaymentOptionNo")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            Me.PropertyModified("PaymentOptionNo", OrgValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The caption comes from UserGetLabelDsc when it returns True, else from the PaymentOptionNo
    ''' language key.
    ''' </summary>
    Public ReadOnly Property PaymentOptionNo_Label As String

        Get
            Dim InstanceValue As String = ""
            If UserGetLabelDsc("PaymentOptionNo", InstanceValue) Then Return InstanceValue
            Return XperiosLanguage.GetLanguageString("PaymentOptionNo", "Payment Option No")
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as the other fields, with "empty" meaning zero for this Integer.
    ''' </summary>
    Public ReadOnly Property PaymentOptionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentOptionNo")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.List Then
                        ' For an Integer, comparing to Nothing compares to 0. So in List view,
                        ' option number 0 hides the field, while 1 or any other value shows it.
                        If PaymentOptionNo = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the user tooltip when it is non-empty, else the PaymentOptionNo_ToolTip language entry.
    ''' </summary>
    Public ReadOnly Property PaymentOptionNo_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentOptionNo")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("PaymentOptionNo_ToolTip", "Enter Payment Option No")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Payment Schedule BoundToProperty - gidPaySchedule "

    ''' <summary>
    ''' Nullable Guid bound to PaymentSchedule in tblBookingLine. There is no formatted text member;
    ''' the raw Guid is what binds.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentSchedule")>
    Public Property PaymentSchedule As Guid?
        Get
            ' Design mode returns a parsed Guid, so HasValue is True in the designer and the field
            ' is shown and checked there.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.PaymentSchedule.HasValue = False Then Return Nothing
            Return ItemModel.PaymentSchedule
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Return
            Dim OrgValue As Guid? = ItemModel.PaymentSchedule
            ' Only the value and Visible are raised on change, because Visible is the only member
            ' here that reads this Guid.
            If ChangePropertyValue(ItemModel.PaymentSchedule, value, "PaymentSchedule") Then
                RaisePropertyChanged("PaymentSchedule")
                RaisePropertyChanged("PaymentSchedule_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            Me.PropertyModified("PaymentSchedule", OrgValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentSchedule_Label As String

        Get
            Dim InstanceValue As String = ""
            If UserGetLabelDsc("PaymentSchedule", InstanceValue) Then Return InstanceValue
            Return XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
        End Get
    End Property

    ''' <summary>
    ''' Checked means a schedule Guid is present.
    ''' </summary>
    Public Property PaymentSchedule_IsChecked As Boolean
        Get
            Return PaymentSchedule.HasValue
        End Get
        Set(value As Boolean)
            Dim OrgValue As Boolean = PaymentSchedule.HasValue
            ' Only unchecking acts on the value, clearing the Guid. Checking does not create one,
            ' so after setting True, the getter still reads False until a Guid is assigned through
            ' PaymentSchedule. Notifications and PropertyModified run in both cases.
            If Not value Then
                PaymentSchedule = Nothing
            End If
            RaisePropertyChanged("PaymentSchedule_IsChecked")
            RaisePropertyChanged("PaymentSchedule_Visible")
            PropertyModified("PaymentSchedule_IsChecked", OrgValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In List view, a line with no PaymentSchedule Guid is hidden unless the hook says Show.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.List Then
                        If Not PaymentSchedule.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the PaymentSchedule_ToolTip language entry when no user tooltip is set.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentSchedule")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("PaymentSchedule_ToolTip", "Enter Payment Schedule")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Payment Schedule Line1 BoundToProperty - gidPayScheduleLine1 "

    ''' <summary>
    ''' Bound to PaymentScheduleLine1 in tblBookingLine. It follows the same getter and setter
    ''' sequence as PaymentSchedule, including silent exit without a model.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentScheduleLine1")>
    Public Property PaymentScheduleLine1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.PaymentScheduleLine1.HasValue = False Then Return Nothing
            Return ItemModel.PaymentScheduleLine1
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Return
            Dim OrgValue As Guid? = ItemModel.PaymentScheduleLine1
            If ChangePropertyValue(ItemModel.PaymentScheduleLine1, value, "PaymentScheduleLine1") Then
                RaisePropertyChanged("PaymentScheduleLine1")
                RaisePropertyChanged("PaymentScheduleLine1_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            Me.PropertyModified("PaymentScheduleLine1", OrgValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentScheduleLine1_Label As String

        Get
            Dim InstanceValue As String = ""
            If UserGetLabelDsc("PaymentScheduleLine1", InstanceValue) Then Return InstanceValue
            Return XperiosLanguage.GetLanguageString("PaymentScheduleLine1", "Payment Schedule Line 1")
        End Get
    End Property

    ''' <summary>
    ''' Unchecking clears PaymentScheduleLine1. Checking leaves the value untouched, so the box
    ''' stays unchecked until a Guid is supplied.
    ''' </summary>
    Public Property PaymentScheduleLine1_IsChecked As Boolean
        Get
            Return PaymentScheduleLine1.HasValue
        End Get
        Set(value As Boolean)
            Dim OrgValue As Boolean = PaymentScheduleLine1.HasValue
            If Not value Then
                PaymentScheduleLine1 = Nothing
            End If
            RaisePropertyChanged("PaymentScheduleLine1_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine1_Visible")
            PropertyModified("PaymentScheduleLine1_IsChecked", OrgValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Hidden in List view when PaymentScheduleLine1 has no Guid and the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentScheduleLine1")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.List Then
                        If Not PaymentScheduleLine1.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The user tooltip for PaymentScheduleLine1 takes priority over the language entry.
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine1_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentScheduleLine1")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("PaymentScheduleLine1_ToolTip", "Enter Payment Schedule Line 1")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Payment Schedule Line 10 BoundToProperty - gidPayScheduleLine10 "

    ''' <summary>
    ''' Bound to PaymentScheduleLine10 in tblBookingLine. Any assignment marks the model and the
    ''' line modified, even when ChangePropertyValue reports no change.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentScheduleLine10")>
    Public Property PaymentScheduleLine10 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.PaymentScheduleLine10.HasValue = False Then Return Nothing
            Return ItemModel.PaymentScheduleLine10
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Return
            Dim OrgValue As Guid? = ItemModel.PaymentScheduleLine10
            If ChangePropertyValue(ItemModel.PaymentScheduleLine10, value, "PaymentScheduleLine10") Then
                RaisePropertyChanged("PaymentScheduleLine10")
                RaisePropertyChanged("PaymentScheduleLine10_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            Me.PropertyModified("PaymentScheduleLine10", OrgValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentScheduleLine10_Label As String

        Get
            Dim InstanceValue As String = ""
            If UserGetLabelDsc("PaymentScheduleLine10", InstanceValue) Then Return InstanceValue
            Return XperiosLanguage.GetLanguageString("PaymentScheduleLine10", "Payment Schedule Line 1 0")
        End Get
    End Property

    ''' <summary>
    ''' Only False changes the value, clearing PaymentScheduleLine10. True just re-raises IsChecked
    ''' and Visible.
    ''' </summary>
    Public Property PaymentScheduleLine10_IsChecked As Boolean
        Get
            Return PaymentScheduleLine10.HasValue
        End Get
        Set(value As Boolean)
            Dim OrgValue As Boolean = PaymentScheduleLine10.HasValue
            If Not value Then
                PaymentScheduleLine10 = Nothing
            End If
            RaisePropertyChanged("PaymentScheduleLine10_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine10_Visible")
            PropertyModified("PaymentScheduleLine10_IsChecked", OrgValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A hook answer of Hide or Show overrides the List-view rule that hides an empty
    ''' PaymentScheduleLine10.
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine10_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentScheduleLine10")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.List Then
                        If Not PaymentScheduleLine10.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the PaymentScheduleLine10_ToolTip language entry when the hook gives empty or
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine10_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentScheduleLine10")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("PaymentScheduleLine10_ToolTip", "Enter Payment Schedule Line 1 0")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#End Region

#Region " Public Methods "
#End Region

#Region " Public Functions "
#End Region

End Class
