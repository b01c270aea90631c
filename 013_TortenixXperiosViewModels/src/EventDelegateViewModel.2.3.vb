' Partial EventDelegateViewModel members that expose event-delegate fields to the UI: a second
' bursary, its amount, a change-request date and info, a debtor, and delegate quantities. Each
' field comes with label, visibility and tooltip companions, and some also have formatted or
' checkbox companions. Value getters read from ItemModel when it is present, else from
' LKEventDelegateViewModel by field-name string, else a type default, and return fixed
' placeholders in design mode. Value setters write only through ItemModel via ChangePropertyValue,
' raise notifications for the property and its derived companions, then flag the item, the owning
' collection when attached, and this view model as modified before calling PropertyModified with
' the old value. Labels, tooltips and visibility first consult user hooks keyed by the same
' field-name string, then fall back to language strings or view-mode rules.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.[Shared].ViewModels

Partial Public Class EventDelegateViewModel


#Region "Bursary2"

    ''' <summary>
    ''' The label is resolved on every read. UserGetLabelDsc gets the first chance to supply the
    ''' text through _result, and only when it returns False does the language lookup run, keyed by
    ''' the field name with a readable default text. Every _Label property in this class part
    ''' follows the same pattern.
    ''' </summary>
    Public Overrides ReadOnly Property Bursary2_Label As String

        Get
            Dim _result As String = ""
            If UserGetLabelDsc("Bursary2", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If

            Return _result
        End Get

    End Property

    ''' <summary>
    ''' Checkbox view of the optional Bursary2 value. The getter only reports whether Bursary2 has a
    ''' value, so it reads back True only after something has actually given Bursary2 a value.
    ''' </summary>
    Public Overrides Property Bursary2_IsChecked As Boolean
        Get
            Return Me.Bursary2.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change so PropertyModified can report the state the checkbox had
            ' before this set.
            Dim _oldValue As Boolean = Bursary2.HasValue
            If value = False Then
                ' Unchecking clears the value outright; the lookup selection is not touched here.
                Me.Bursary2 = Nothing
            Else
                ' With an empty lookup list nothing is selected and the user gets a message
                ' instead, so Bursary2 stays without a value and the getter keeps returning False
                ' even though True was requested.
                If Me.AvailableBursaryLK.Count = 0 Then
                    DisplayMessage("Select " & Me.Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else 'auto-select only, if there is at least one Bursary in the LK
                    ' Picks the first entry of AvailableBursaryLK: with entries A and B, checking
                    ' the box selects A, and the user can change the choice afterwards through
                    ' Bursary2_BursaryLK.
                    Me.Bursary2_BursaryLK = Me.AvailableBursaryLK.Item(0)
                    Me.RaisePropertyChanged("Bursary2_BursaryLK")
                End If
            End If
            ' Raised on every path, including the empty-lookup case, so a bound checkbox re-reads
            ' the getter and shows the real state; Bursary2_Visible is raised because in view mode
            ' it depends on Bursary2.HasValue.
            Me.RaisePropertyChanged("Bursary2_IsChecked")
            Me.RaisePropertyChanged("Bursary2_Visible")
            PropertyModified("Bursary2_IsChecked", _oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Visibility follows a fixed precedence. An explicit hide or show from UserCodeCheckVisibility
    ''' wins; when it is undefined, the field is shown in every mode except view mode, where it is
    ''' shown only if Bursary2 has a value. A result not matched by any Case falls out of the
    ''' Select, and the getter returns the Boolean default, False. The other _Visible properties
    ''' follow this pattern with their own emptiness test.
    ''' </summary>
    Public Overrides ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.undefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then

                        If Not Me.Bursary2.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The tooltip text comes solely from UserDefinedToolTip for this field name; the empty-string
    ''' check leaves the result unchanged, so an empty answer is returned as-is.
    ''' </summary>
    Public Overrides ReadOnly Property Bursary2_ToolTip As String

        Get
            Dim _result As String

            _result = UserDefinedToolTip("Bursary2")
            If _result = "" Then
                _result = ""
            End If

            Return _result
        End Get

    End Property


#End Region


#Region "Bursary2Amt"

    ''' <summary>
    ''' Display string for Bursary2Amt: UserGetFormattedValue may supply it through _result, and
    ''' only when it returns False is the amount formatted here.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Formatted As String

        Get
            Dim _result As String = ""
            If Me.UserGetFormattedValue("Bursary2Amt", _result) = False Then
	' "{0:c}" with no format provider uses the current culture, so 1234.5 becomes "$1,234.50"
	' under en-US; ChangeRequestDate_Formatted, by contrast, passes the UI culture explicitly.
	_result = String.Format("{0:c}", Bursary2Amt)
End If

            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Read chain shared by all value properties here: design mode returns a fixed placeholder,
    ''' then the bound ItemModel is used, then the lookup view model is queried by the field-name
    ''' string, and finally the type default (0 here) is returned.
    ''' </summary>
    Public Overrides Property Bursary2Amt As Decimal

        Get
            ' Design mode returns 1 so a designer shows a non-zero amount without any model
            ' loaded.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.Bursary2Amt
                ElseIf Not Me.LKEventDelegateViewModel Is Nothing Then
                    ' The string key must match the field name exactly, since GetValue(Of Decimal)
                    ' looks the value up on LKEventDelegateViewModel by that name.
                    Return Me.LKEventDelegateViewModel.GetValue(Of Decimal)("Bursary2Amt")
                Else
                    Return 0
                End If
            End If
        End Get

        Set(value As Decimal)
            ' Writes need an ItemModel; when the value comes only from the lookup view model the
            ' property is effectively read-only and the assignment is silently dropped.
            If (ItemModel Is Nothing) Then
                Exit Property
            End If

            ' The old value is read before ChangePropertyValue runs so PropertyModified receives
            ' the pre-change amount.
            Dim _oldValue As Decimal = ItemModel.Bursary2Amt

            ' Notifications are raised only when ChangePropertyValue returns True; the formatted
            ' text is re-raised too because it is derived from this amount.
            If ChangePropertyValue(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then


                Me.RaisePropertyChanged("Bursary2Amt")

                Me.RaisePropertyChanged("Bursary2Amt_Formatted")
            End If

            ' Modification flags are set in a fixed order: the item model, then the parent
            ' collection only when this view model is attached to one, then this view model, and
            ' finally PropertyModified with the field name and old value.
            ItemModel.MarkAsModified()
            If (Me.Attached = True) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True
            PropertyModified("Bursary2Amt", _oldValue, True)

        End Set

    End Property

    Public Overrides ReadOnly Property Bursary2Amt_Label As String

        Get
            Dim _result As String = ""
            If UserGetLabelDsc("Bursary2Amt", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If

            Return _result
        End Get

    End Property

    Public Overrides ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.undefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then

                        ' In view mode a zero amount counts as empty, so 0 is hidden and 0.01 is
                        ' shown; outside view mode the field is shown regardless of the amount.
                        If Me.Bursary2Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property Bursary2Amt_ToolTip As String

        Get
            Dim _result As String

            _result = UserDefinedToolTip("Bursary2Amt")
            If _result = "" Then
                _result = ""
            End If

            Return _result
        End Get

    End Property

#End Region


#Region "ChangeRequestDate"

    ''' <summary>
    ''' An unset date yields an empty string rather than an attempt to format Nothing, unless the
    ''' user hook has already supplied text.
    ''' </summary>
    Public ReadOnly Property ChangeRequestDate_Formatted As String

        Get
            Dim _result As String = ""
            If Me.UserGetFormattedValue("ChangeRequestDate", _result) = False Then
                If ChangeRequestDate.HasValue Then
                    ' CurrentUICulture is passed as the provider, so the abbreviated month name
                    ' follows the UI language: a two-digit day, short month name and two-digit
                    ' year separated by hyphens.
                    _result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
                End If
            End If

            Return _result
        End Get
    End Property

    ''' <summary>
    ''' The nullable date is read through the same chain; design mode returns a fixed placeholder
    ''' date, and the ItemModel branch passes an absent date through as Nothing.
    ''' </summary>
    Public Overrides Property ChangeRequestDate As Date?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.ChangeRequestDate.HasValue Then
                        Return ItemModel.ChangeRequestDate
                    Else
                        Return Nothing
                    End If
                ElseIf Not Me.LKEventDelegateViewModel Is Nothing Then
                    ' Requested as Date? so the lookup result can represent no date at all instead
                    ' of being forced to a value.
                    Return Me.LKEventDelegateViewModel.GetValue(Of Date?)("ChangeRequestDate")
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Date?)
            ' Without an ItemModel the date cannot be stored, which also means a
            ' ChangeRequestDate_IsChecked set has no lasting effect and the checkbox reads back
            ' unchanged.
            If (ItemModel Is Nothing) Then
                Exit Property
            End If

            Dim _oldValue As Date? = ItemModel.ChangeRequestDate
            ' Besides the formatted text, _Visible is re-raised because in view mode visibility
            ' depends on whether the date has a value.
            If ChangePropertyValue(ItemModel.ChangeRequestDate, value, "ChangeRequestDate") Then


                Me.RaisePropertyChanged("ChangeRequestDate")

                Me.RaisePropertyChanged("ChangeRequestDate_Formatted")
                Me.RaisePropertyChanged("ChangeRequestDate_Visible")
            End If

            ItemModel.MarkAsModified()
            If (Me.Attached = True) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True
            PropertyModified("ChangeRequestDate", _oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property ChangeRequestDate_Label As String

        Get
            Dim _result As String = ""
            If UserGetLabelDsc("ChangeRequestDate", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If

            Return _result
        End Get

    End Property

    ''' <summary>
    ''' Checkbox view of the date: checked means a date is present.
    ''' </summary>
    Public Overrides Property ChangeRequestDate_IsChecked As Boolean
        Get
            Return Me.ChangeRequestDate.HasValue
        End Get
        Set(value As Boolean)
            Dim _oldValue As Boolean = Me.ChangeRequestDate.HasValue
            ' Checking stamps today's date with the time stripped to midnight, and unchecking
            ' clears it. Because this goes through the ChangeRequestDate setter, the usual
            ' modification flags and notifications also fire, and checking an already-dated box
            ' replaces the stored date with today's.
            Me.ChangeRequestDate = If(value = True, New Date?(Date.Now.Date), Nothing)

            Me.RaisePropertyChanged("ChangeRequestDate_IsChecked")
            Me.RaisePropertyChanged("ChangeRequestDate_Visible")
            PropertyModified("ChangeRequestDate_IsChecked", _oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.undefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then

                        ' In view mode an unset date hides the field and any set date shows it.
                        If Not Me.ChangeRequestDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property ChangeRequestDate_ToolTip As String

        Get
            Dim _result As String

            _result = UserDefinedToolTip("ChangeRequestDate")
            If _result = "" Then
                _result = ""
            End If

            Return _result
        End Get

    End Property


#End Region


#Region "ChangeRequestInfo"

    ''' <summary>
    ''' String value with the same read chain; design mode returns a fixed placeholder text, and the
    ''' final fallback is Nothing rather than an empty string.
    ''' </summary>
    Public Overrides Property ChangeRequestInfo As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(ChangeRequestInfo Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.ChangeRequestInfo
                ElseIf Not Me.LKEventDelegateViewModel Is Nothing Then
                    Return Me.LKEventDelegateViewModel.GetValue(Of String)("ChangeRequestInfo")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so the text cannot be set to Nothing through this
            ' property; clearing has to use an empty string, which passes through.
            If value Is Nothing OrElse (ItemModel Is Nothing) Then
                Return
            End If
            Dim _oldValue As String = ItemModel.ChangeRequestInfo

            If ChangePropertyValue(ItemModel.ChangeRequestInfo, value, "ChangeRequestInfo") Then


                Me.RaisePropertyChanged("ChangeRequestInfo")

            End If

            ItemModel.MarkAsModified()
            If (Me.Attached = True) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True
            PropertyModified("ChangeRequestInfo", _oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property ChangeRequestInfo_Label As String

        Get
            Dim _result As String = ""
            If UserGetLabelDsc("ChangeRequestInfo", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If

            Return _result
        End Get

    End Property

    Public Overrides ReadOnly Property ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.undefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then

                        ' VB string equality treats Nothing as equal to "", so in view mode the
                        ' field is hidden both when the text is Nothing and when it is empty.
                        If Me.ChangeRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property ChangeRequestInfo_ToolTip As String

        Get
            Dim _result As String

            _result = UserDefinedToolTip("ChangeRequestInfo")
            If _result = "" Then
                _result = ""
            End If

            Return _result
        End Get

    End Property


#End Region


#Region "Debtor"

    ''' <summary>
    ''' Optional Guid reference read through the same chain; design mode returns a fixed parsed
    ''' placeholder value.
    ''' </summary>
    Public Overrides Property Debtor As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.Debtor.HasValue Then
                        Return ItemModel.Debtor
                    Else
                        Return Nothing
                    End If
                ElseIf Not Me.LKEventDelegateViewModel Is Nothing Then
                    ' Requested as Guid? so a lookup-sourced debtor can be absent.
                    Return Me.LKEventDelegateViewModel.GetValue(Of Guid?)("Debtor")
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Guid?)
            If (ItemModel Is Nothing) Then
                Exit Property
            End If

            Dim _oldValue As Guid? = ItemModel.Debtor

            ' On a change, the visibility and Debtor_DebtorLK notifications are raised as well,
            ' since both derive from this Guid and a bound lookup selection has to refresh.
            If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then


                Me.RaisePropertyChanged("Debtor")
                Me.RaisePropertyChanged("Debtor_Visible")

                Me.RaisePropertyChanged("Debtor_DebtorLK")

            End If

            ItemModel.MarkAsModified()
            If (Me.Attached = True) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True
            PropertyModified("Debtor", _oldValue, True)

        End Set

    End Property

    Public Overrides ReadOnly Property Debtor_Label As String

        Get
            Dim _result As String = ""
            If UserGetLabelDsc("Debtor", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If

            Return _result
        End Get

    End Property

    ''' <summary>
    ''' Checking alone never assigns a debtor, because only the False branch acts, clearing Debtor.
    ''' Setting True while no debtor is set leaves the getter returning False, and the raised
    ''' notification makes a bound checkbox revert until a debtor is assigned through the Debtor
    ''' property.
    ''' </summary>
    Public Overrides Property Debtor_IsChecked As Boolean
        Get
            Return Me.Debtor.HasValue
        End Get
        Set(value As Boolean)
            Dim _oldValue As Boolean = Debtor.HasValue
            If value = False Then
                Me.Debtor = Nothing
            End If

            Me.RaisePropertyChanged("Debtor_IsChecked")
            Me.RaisePropertyChanged("Debtor_Visible")
            PropertyModified("Debtor_IsChecked", _oldValue, True)

        End Set
    End Property

    Public Overrides ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.undefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then

                        If Not Me.Debtor.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property Debtor_ToolTip As String

        Get
            Dim _result As String

            _result = UserDefinedToolTip("Debtor")
            If _result = "" Then
                _result = ""
            End If

            Return _result
        End Get

    End Property

#End Region


#Region "DelegateQty"

    ''' <summary>
    ''' Integer count with the same read chain; design mode returns 1, and the fallback when no
    ''' source is available is 0.
    ''' </summary>
    Public Overrides Property DelegateQty As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.DelegateQty
                ElseIf Not Me.LKEventDelegateViewModel Is Nothing Then
                    Return Me.LKEventDelegateViewModel.GetValue(Of Integer)("DelegateQty")
                Else
                    Return 0
                End If
            End If
        End Get

        Set(value As Integer)
            If (ItemModel Is Nothing) Then
                Exit Property
            End If

            Dim _oldValue As Integer = ItemModel.DelegateQty

            If ChangePropertyValue(ItemModel.DelegateQty, value, "DelegateQty") Then


                Me.RaisePropertyChanged("DelegateQty")

            End If

            ItemModel.MarkAsModified()
            If (Me.Attached = True) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True
            ' PropertyModified receives the count captured before the change, so changing 2 to 3
            ' reports 2 as the old value.
            PropertyModified("DelegateQty", _oldValue, True)

        End Set

    End Property

    Public Overrides ReadOnly Property DelegateQty_Label As String

        Get
            Dim _result As String = ""
            If UserGetLabelDsc("DelegateQty", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("DelegateQty", "Delegate Qty")
            End If

            Return _result
        End Get

    End Property

    Public Overrides ReadOnly Property DelegateQty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DelegateQty")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.undefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then

                        ' In view mode a count of 0 hides the field, so a DelegateQty of 0 is
                        ' hidden while 1 is shown; outside view mode the field always shows.
                        If Me.DelegateQty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property DelegateQty_ToolTip As String

        Get
            Dim _result As String

            _result = UserDefinedToolTip("DelegateQty")
            If _result = "" Then
                _result = ""
            End If

            Return _result
        End Get

    End Property

#End Region


#Region "DelegateType1Qty"

    ''' <summary>
    ''' Same structure as DelegateQty for the first delegate type. The string "DelegateType1Qty"
    ''' keys the lookup read, change tracking, label, visibility and tooltip hooks, so renaming the
    ''' field means changing every occurrence.
    ''' </summary>
    Public Overrides Property DelegateType1Qty As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.DelegateType1Qty
                ElseIf Not Me.LKEventDelegateViewModel Is Nothing Then
                    Return Me.LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType1Qty")
                Else
                    Return 0
                End If
            End If
        End Get

        Set(value As Integer)
            If (ItemModel Is Nothing) Then
                Exit Property
            End If

            Dim _oldValue As Integer = ItemModel.DelegateType1Qty

            If ChangePropertyValue(ItemModel.DelegateType1Qty, value, "DelegateType1Qty") Then


                Me.RaisePropertyChanged("DelegateType1Qty")

            End If

            ItemModel.MarkAsModified()
            If (Me.Attached = True) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True
            PropertyModified("DelegateType1Qty", _oldValue, True)

        End Set

    End Property

    Public Overrides ReadOnly Property DelegateType1Qty_Label As String

        Get
            Dim _result As String = ""
            If UserGetLabelDsc("DelegateType1Qty", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("DelegateType1Qty", "Delegate Type 1Qty")
            End If

            Return _result
        End Get

    End Property

    Public Overrides ReadOnly Property DelegateType1Qty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DelegateType1Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.undefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then

                        If Me.DelegateType1Qty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property DelegateType1Qty_ToolTip As String

        Get
            Dim _result As String

            _result = UserDefinedToolTip("DelegateType1Qty")
            If _result = "" Then
                _result = ""
            End If

            Return _result
        End Get

    End Property

#End Region


#Region "DelegateType2Qty"

    ''' <summary>
    ''' Same structure as DelegateType1Qty for the second type: design mode gives 1, a missing
    ''' source gives 0, and writes are dropped without an ItemModel.
    ''' </summary>
    Public Overrides Property DelegateType2Qty As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.DelegateType2Qty
                ElseIf Not Me.LKEventDelegateViewModel Is Nothing Then
                    Return Me.LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType2Qty")
                Else
                    Return 0
                End If
            End If
        End Get

        Set(value As Integer)
            If (ItemModel Is Nothing) Then
                Exit Property
            End If

            Dim _oldValue As Integer = ItemModel.DelegateType2Qty

            If ChangePropertyValue(ItemModel.DelegateType2Qty, value, "DelegateType2Qty") Then


                Me.RaisePropertyChanged("DelegateType2Qty")

            End If

            ItemModel.MarkAsModified()
            If (Me.Attached = True) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True
            PropertyModified("DelegateType2Qty", _oldValue, True)

        End Set

    End Property

    Public Overrides ReadOnly Property DelegateType2Qty_Label As String

        Get
            Dim _result As String = ""
            If UserGetLabelDsc("DelegateType2Qty", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("DelegateType2Qty", "Delegate Type 2Qty")
            End If

            Return _result
        End Get

    End Property

    Public Overrides ReadOnly Property DelegateType2Qty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DelegateType2Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.undefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then

                        If Me.DelegateType2Qty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property DelegateType2Qty_ToolTip As String

        Get
            Dim _result As String

            _result = UserDefinedToolTip("DelegateType2Qty")
            If _result = "" Then
                _result = ""
            End If

            Return _result
        End Get

    End Property

#End Region


#Region "DelegateType3Qty"

    ''' <summary>
    ''' Third-type count, read and written exactly like DelegateType2Qty: 0 is returned when neither
    ''' ItemModel nor the lookup view model is available, and a write with no ItemModel is dropped.
    ''' </summary>
    Public Overrides Property DelegateType3Qty As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.DelegateType3Qty
                ElseIf Not Me.LKEventDelegateViewModel Is Nothing Then
                    Return Me.LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType3Qty")
                Else
                    Return 0
                End If
            End If
        End Get

        Set(value As Integer)
            If (ItemModel Is Nothing) Then
                Exit Property
            End If

            Dim _oldValue As Integer = ItemModel.DelegateType3Qty

            If ChangePropertyValue(ItemModel.DelegateType3Qty, value, "DelegateType3Qty") Then


                Me.RaisePropertyChanged("DelegateType3Qty")

            End If

            ItemModel.MarkAsModified()
            If (Me.Attached = True) Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True
            PropertyModified("DelegateType3Qty", _oldValue, True)

        End Set

    End Property


#End Region

End Class
