' Exposes one block of a resource record's fields to a bound view: the disposal date as a check
' box, the disposal reason code, insurance reference and value, location section, make, model,
' notes, order number, original value, owner and purchase date. Each field follows the same
' pattern. The value property reads from ItemModel when one is loaded, otherwise from
' LKResourceViewModel, and returns placeholders in design mode. Its setter writes only into
' ItemModel through ChangePropertyValue, raises change notifications, then calls PropertyModified.
' Companion _Label, _Visible, _ToolTip and _Formatted properties first ask a user hook
' (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue) and fall
' back to language strings or built-in formatting only when the hook gives nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.TortenixCoreEnums
Imports Tortenix.Xperios.TortenixViewEnums

Partial Public Class ResourceViewModel
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' Check-box view of DisposedOfDate. It is checked exactly when a date is stored, so it needs
    ''' no backing field and always agrees with the date itself.
    ''' </summary>
    Public Property DisposedOfDate_IsChecked As Boolean
        Get
            Return DisposedOfDate.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the date is touched so PropertyModified receives the checked state
            ' as it was before this assignment.
            Dim _PreviousValue As Boolean = Me.DisposedOfDate.HasValue
            If value Then
                ' Checking stamps today's date with the time cut to midnight. An existing date is
                ' replaced rather than kept, so checking an already checked box moves the date to
                ' today.
                Me.DisposedOfDate = Date.Now.Date
            Else
                ' Unchecking clears the date, which also makes DisposedOfDate_Visible return False
                ' in Browse mode.
                Me.DisposedOfDate = Nothing
            End If

            ' Both notifications are raised on every set, even when the checked state is
            ' unchanged, because DisposedOfDate_Visible depends on the same HasValue test.
            RaisePropertyChanged("DisposedOfDate_IsChecked")
            RaisePropertyChanged("DisposedOfDate_Visible")

            ' Runs after the notifications on every assignment, whether or not the state changed.
            Me.PropertyModified("DisposedOfDate_IsChecked", _PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A user rule from UserCodeCheckVisibility wins outright: Hide forces False and Show forces
    ''' True. With no rule, Browse mode shows the field only when a date exists, and every other
    ''' view mode shows it so a date can be entered. Any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property DisposedOfDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisposedOfDate")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' A nullable date with no value compares Is Nothing, so this is the same
                        ' test as HasValue.
                        Return If(Me.DisposedOfDate Is Nothing, False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' User-defined text takes priority. An empty result falls back to the language string keyed
    ''' "DisposedOfDate_ToolTip", with an English default. A Nothing result falls back too, because
    ''' VB string equality treats Nothing as "".
    ''' </summary>
    Public ReadOnly Property DisposedOfDate_ToolTip() As String
        Get
            Dim strRes As String = UserDefinedToolTip("DisposedOfDate")
            If strRes = "" Then strRes = XperiosLanguage.GetLanguageString("DisposedOfDate_ToolTip", "Enter Disposed Of Date")
            Return strRes
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter disposal reason code into display text unless a user formatting hook
    ''' supplies its own.
    ''' </summary>
    Public ReadOnly Property DisposedOfReason_Formatted As String
        Get
            Dim strRes As String = ""
            ' When the hook returns True, strRes already holds the hook's text and is returned
            ' unchanged. The built-in mapping runs only on False.
            If UserGetFormattedValue("DisposedOfReason", strRes) = False Then
                ' A missing code yields an empty string rather than Nothing, so bound text never
                ' receives Nothing.
                If DisposedOfReason Is Nothing Then
                    strRes = ""
                Else
                    Select Case DisposedOfReason
                        Case "E"
                            strRes = "Exchanged"
                        Case "L"
                            strRes = "Lost"
                        Case "S"
                            strRes = "Sold"
                        Case "T"
                            strRes = "Stolen"
                        Case "U"
                            ' "U" is the one code whose word does not begin with the code letter.
                            ' For example, "U" shows "Held" while "T" shows "Stolen".
                            strRes = "Held"
                        Case "W"
                            strRes = "Written Off"
                        ' Any code outside the six listed, including "", gives empty display text.
                        Case Else
                            strRes = ""
                    End Select
                End If
            End If

            Return strRes
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes that DisposedOfReason_Formatted maps.
    ''' </summary>
    <VSEditor("tblResource", "DisposedOfReason", MaxLength:=1)>
    Public Property DisposedOfReason As String
        Get
            ' The designer sample "E" lets DisposedOfReason_Formatted show "Exchanged" at design
            ' time.
            If Bootstrapper.IsDesignMode Then
                Return "E"
            Else
                ' Sources are tried in order: the loaded ItemModel, then the lookup view model by
                ' column name. If neither exists, the getter falls through to Nothing.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.DisposedOfReason
                ElseIf LKResourceViewModel IsNot Nothing Then
                    Return LKResourceViewModel.GetValue(Of String)("DisposedOfReason")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            Dim _PreviousValue As String
            ' A Nothing assignment is ignored, so this setter never stores Nothing. Assigning ""
            ' does go through.
            If value IsNot Nothing Then
                ' Without an ItemModel the assignment is dropped, so values that come from
                ' LKResourceViewModel are read-only through this property.
                If Me.ItemModel IsNot Nothing Then
                    _PreviousValue = Me.ItemModel.DisposedOfReason
                    ' ChangePropertyValue receives the model field itself and writes it.
                    ' Notifications fire only when it returns True. DisposedOfReason_Formatted is
                    ' refreshed with the code because its text derives from the code.
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.DisposedOfReason, value, "DisposedOfReason") Then
                        RaisePropertyChanged("DisposedOfReason")
                        RaisePropertyChanged("DisposedOfReason_Formatted")
                    End If

                    ' Runs whenever an ItemModel exists and the value is not Nothing, regardless
                    ' of what ChangePropertyValue returned.
                    Me.PropertyModified("DisposedOfReason", _PreviousValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DisposedOfReason_Label() As String
        Get
            Dim strRes As String = ""
            ' If the user label hook returns True its text is used; otherwise the language string
            ' keyed by the bare field name, with an English default.
            If UserGetLabelDsc("DisposedOfReason", strRes) = False Then strRes = XperiosLanguage.GetLanguageString("DisposedOfReason", "Disposed Of Reason")
            Return strRes
        End Get
    End Property

    Public ReadOnly Property DisposedOfReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisposedOfReason")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' VB string equality treats Nothing as "", so Browse mode hides both a
                        ' missing reason and a blank one. For example, ItemModel.DisposedOfReason
                        ' = Nothing gives False here.
                        Return If(Me.DisposedOfReason = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the single "Exchanged" choice. Unlike the field-level checks it ignores
    ''' ViewMode and the current value, so without a user rule the choice is always shown.
    ''' </summary>
    Public ReadOnly Property DisposedOfReason_Exchanged_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisposedOfReason_Exchanged")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Exchanged choice, keyed "DisposedOfReason_Lost".
    ''' </summary>
    Public ReadOnly Property DisposedOfReason_Lost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisposedOfReason_Lost")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Exchanged choice, keyed "DisposedOfReason_Sold".
    ''' </summary>
    Public ReadOnly Property DisposedOfReason_Sold_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisposedOfReason_Sold")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Exchanged choice, keyed "DisposedOfReason_Stolen".
    ''' </summary>
    Public ReadOnly Property DisposedOfReason_Stolen_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisposedOfReason_Stolen")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Exchanged choice. The key "DisposedOfReason_Held" corresponds to code "U"
    ''' in DisposedOfReason_Formatted.
    ''' </summary>
    Public ReadOnly Property DisposedOfReason_Held_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisposedOfReason_Held")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Exchanged choice, keyed "DisposedOfReason_WrittenOff" with no space,
    ''' although the display text has one.
    ''' </summary>
    Public ReadOnly Property DisposedOfReason_WrittenOff_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisposedOfReason_WrittenOff")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property DisposedOfReason_ToolTip() As String
        Get
            ' Same fallback as the other tooltips: a user text wins, otherwise the language string
            ' with an English default.
            Dim strRes As String = UserDefinedToolTip("DisposedOfReason")
            If strRes = "" Then strRes = XperiosLanguage.GetLanguageString("DisposedOfReason_ToolTip", "Enter Disposed Of Reason")
            Return strRes
        End Get
    End Property

    ''' <summary>
    ''' Free-text reference capped at 30 characters by the editor attribute.
    ''' </summary>
    <VSEditor("tblResource", "InsuranceRef", MaxLength:=30)>
    Public Property InsuranceRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder text makes the bound control visibly non-empty in the designer.
                Return "(InsuranceRef Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.InsuranceRef
                ElseIf LKResourceViewModel IsNot Nothing Then
                    Return LKResourceViewModel.GetValue(Of String)("InsuranceRef")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            Dim _PreviousValue As String
            ' As with DisposedOfReason, Nothing is ignored and an empty string is stored.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    _PreviousValue = Me.ItemModel.InsuranceRef
                    ' Only InsuranceRef itself is re-announced, because no derived text depends on
                    ' it.
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.InsuranceRef, value, "InsuranceRef") Then
                        RaisePropertyChanged("InsuranceRef")
                    End If

                    Me.PropertyModified("InsuranceRef", _PreviousValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property InsuranceRef_Label() As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc("InsuranceRef", strRes) = False Then strRes = XperiosLanguage.GetLanguageString("InsuranceRef", "Insurance Ref")
            Return strRes
        End Get
    End Property

    Public ReadOnly Property InsuranceRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InsuranceRef")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Nothing and "" both hide the field in Browse mode, for the same VB
                        ' equality reason as DisposedOfReason_Visible.
                        Return If(Me.InsuranceRef = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property InsuranceRef_ToolTip() As String
        Get
            Dim strRes As String = UserDefinedToolTip("InsuranceRef")
            If strRes = "" Then strRes = XperiosLanguage.GetLanguageString("InsuranceRef_ToolTip", "Enter Insurance Ref")
            Return strRes
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the insured amount unless the user formatting hook supplies its own.
    ''' </summary>
    Public ReadOnly Property InsuranceValue_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue("InsuranceValue", strRes) = False Then
                ' With no format provider, "{0:c}" uses the current thread culture's currency
                ' symbol, grouping and decimals. For example, 1234.5 under en-US gives
                ' "$1,234.50". Zero is formatted as an amount, not as an empty string.
                strRes = String.Format("{0:c}", Me.InsuranceValue)
            End If
            Return strRes
        End Get
    End Property

    <VSEditor("tblResource", "InsuranceValue")>
    Public Property InsuranceValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1, which the Formatted property renders as one unit of
                ' currency.
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.InsuranceValue
                ElseIf LKResourceViewModel IsNot Nothing Then
                    Return LKResourceViewModel.GetValue(Of Decimal)("InsuranceValue")
                End If
            End If
            ' In a Decimal property, Return Nothing yields 0, so a view model with neither source
            ' reports 0.
            Return Nothing
        End Get
        Set(value As Decimal)
            Dim _PreviousValue As Decimal
            ' No Nothing check is needed, because Decimal is a value type and every assignment
            ' carries a number.
            If Me.ItemModel IsNot Nothing Then
                _PreviousValue = Me.ItemModel.InsuranceValue
                If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.InsuranceValue, value, "InsuranceValue") Then
                    RaisePropertyChanged("InsuranceValue")
                    ' InsuranceValue_Formatted is refreshed with the value because its currency
                    ' text derives from it.
                    RaisePropertyChanged("InsuranceValue_Formatted")
                End If

                Me.PropertyModified("InsuranceValue", _PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InsuranceValue_Label() As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc("InsuranceValue", strRes) = False Then strRes = XperiosLanguage.GetLanguageString("InsuranceValue", "Insurance Value")
            Return strRes
        End Get
    End Property

    Public ReadOnly Property InsuranceValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InsuranceValue")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' In Browse mode a value of 0 is hidden. A genuine zero and an unbound
                        ' view model both read 0 and look the same.
                        Return If(Me.InsuranceValue = 0, False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property InsuranceValue_ToolTip() As String
        Get
            Dim strRes As String = UserDefinedToolTip("InsuranceValue")
            If strRes = "" Then strRes = XperiosLanguage.GetLanguageString("InsuranceValue_ToolTip", "Enter Insurance Value")
            Return strRes
        End Get
    End Property

    ''' <summary>
    ''' Location text capped at 30 characters by the editor attribute.
    ''' </summary>
    <VSEditor("tblResource", "LocationSection", MaxLength:=30)>
    Public Property LocationSection As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LocationSection Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.LocationSection
                ElseIf LKResourceViewModel IsNot Nothing Then
                    Return LKResourceViewModel.GetValue(Of String)("LocationSection")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            Dim _PreviousValue As String
            ' Nothing is ignored. Without an ItemModel the assignment is dropped, as in the other
            ' string setters.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    _PreviousValue = Me.ItemModel.LocationSection
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.LocationSection, value, "LocationSection") Then
                        RaisePropertyChanged("LocationSection")
                    End If

                    Me.PropertyModified("LocationSection", _PreviousValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LocationSection_Label() As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc("LocationSection", strRes) = False Then strRes = XperiosLanguage.GetLanguageString("LocationSection", "Location Section")
            Return strRes
        End Get
    End Property

    Public ReadOnly Property LocationSection_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LocationSection")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Hidden in Browse mode when Nothing or "". Shown in every other mode so
                        ' it can be filled in.
                        Return If(Me.LocationSection = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property LocationSection_ToolTip() As String
        Get
            Dim strRes As String = UserDefinedToolTip("LocationSection")
            If strRes = "" Then strRes = XperiosLanguage.GetLanguageString("LocationSection_ToolTip", "Enter Location Section")
            Return strRes
        End Get
    End Property

    ''' <summary>
    ''' Free text capped at 50 characters by the editor attribute.
    ''' </summary>
    <VSEditor("tblResource", "Make", MaxLength:=50)>
    Public Property Make As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Make Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Make
                ElseIf LKResourceViewModel IsNot Nothing Then
                    Return LKResourceViewModel.GetValue(Of String)("Make")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            Dim _PreviousValue As String
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    _PreviousValue = Me.ItemModel.Make
                    ' Notifications fire only on a reported change, but PropertyModified below
                    ' still runs.
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.Make, value, "Make") Then
                        RaisePropertyChanged("Make")
                    End If

                    Me.PropertyModified("Make", _PreviousValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Make_Label() As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc("Make", strRes) = False Then strRes = XperiosLanguage.GetLanguageString("Make", "Make")
            Return strRes
        End Get
    End Property

    Public ReadOnly Property Make_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Make")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Same Browse-mode emptiness rule as the other string fields.
                        Return If(Me.Make = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property Make_ToolTip() As String
        Get
            Dim strRes As String = UserDefinedToolTip("Make")
            If strRes = "" Then strRes = XperiosLanguage.GetLanguageString("Make_ToolTip", "Enter Make")
            Return strRes
        End Get
    End Property

    ''' <summary>
    ''' Free text capped at 50 characters, and read the same way as Make.
    ''' </summary>
    <VSEditor("tblResource", "Model", MaxLength:=50)>
    Public Property Model As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Model Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Model
                ElseIf LKResourceViewModel IsNot Nothing Then
                    Return LKResourceViewModel.GetValue(Of String)("Model")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            Dim _PreviousValue As String
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    _PreviousValue = Me.ItemModel.Model
                    ' Only Model itself is re-announced, because no derived text depends on it.
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.Model, value, "Model") Then
                        RaisePropertyChanged("Model")
                    End If

                    Me.PropertyModified("Model", _PreviousValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Model_Label() As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc("Model", strRes) = False Then strRes = XperiosLanguage.GetLanguageString("Model", "Model")
            Return strRes
        End Get
    End Property

    Public ReadOnly Property Model_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Model")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        Return If(Me.Model = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property Model_ToolTip() As String
        Get
            Dim strRes As String = UserDefinedToolTip("Model")
            If strRes = "" Then strRes = XperiosLanguage.GetLanguageString("Model_ToolTip", "Enter Model")
            Return strRes
        End Get
    End Property

    ''' <summary>
    ''' The longest text field in this block, capped at 255 characters by the editor attribute.
    ''' </summary>
    <VSEditor("tblResource", "Notes", MaxLength:=255)>
    Public Property Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Notes
                ElseIf LKResourceViewModel IsNot Nothing Then
                    Return LKResourceViewModel.GetValue(Of String)("Notes")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            Dim _PreviousValue As String
            ' Nothing is ignored, so notes can be emptied only by assigning "".
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    _PreviousValue = Me.ItemModel.Notes
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.Notes, value, "Notes") Then
                        RaisePropertyChanged("Notes")
                    End If

                    Me.PropertyModified("Notes", _PreviousValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Notes_Label() As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc("Notes", strRes) = False Then strRes = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return strRes
        End Get
    End Property

    Public ReadOnly Property Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' An empty note is hidden in Browse mode but stays editable in the other
                        ' modes.
                        Return If(Me.Notes = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property Notes_ToolTip() As String
        Get
            Dim strRes As String = UserDefinedToolTip("Notes")
            If strRes = "" Then strRes = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            Return strRes
        End Get
    End Property

    ''' <summary>
    ''' Text capped at 100 characters by the editor attribute. It is stored as a string, so leading
    ''' zeros and letters are kept.
    ''' </summary>
    <VSEditor("tblResource", "OrderNo", MaxLength:=100)>
    Public Property OrderNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OrderNo Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.OrderNo
                ElseIf LKResourceViewModel IsNot Nothing Then
                    Return LKResourceViewModel.GetValue(Of String)("OrderNo")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            Dim _PreviousValue As String
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    _PreviousValue = Me.ItemModel.OrderNo
                    ' Notifications fire only when ChangePropertyValue returns True.
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.OrderNo, value, "OrderNo") Then
                        RaisePropertyChanged("OrderNo")
                    End If

                    Me.PropertyModified("OrderNo", _PreviousValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property OrderNo_Label() As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc("OrderNo", strRes) = False Then strRes = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
            Return strRes
        End Get
    End Property

    Public ReadOnly Property OrderNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrderNo")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        Return If(Me.OrderNo = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property OrderNo_ToolTip() As String
        Get
            Dim strRes As String = UserDefinedToolTip("OrderNo")
            If strRes = "" Then strRes = XperiosLanguage.GetLanguageString("OrderNo_ToolTip", "Enter Order No")
            Return strRes
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the original value, built the same way as InsuranceValue_Formatted.
    ''' </summary>
    Public ReadOnly Property OriginalValue_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue("OriginalValue", strRes) = False Then
                ' Uses the current thread culture, so the currency symbol follows the running
                ' user's settings.
                strRes = String.Format("{0:c}", Me.OriginalValue)
            End If
            Return strRes
        End Get
    End Property

    <VSEditor("tblResource", "OriginalValue")>
    Public Property OriginalValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.OriginalValue
                ElseIf LKResourceViewModel IsNot Nothing Then
                    Return LKResourceViewModel.GetValue(Of Decimal)("OriginalValue")
                End If
            End If
            ' Returns 0 when neither ItemModel nor the lookup view model is present.
            Return Nothing
        End Get
        Set(value As Decimal)
            Dim _PreviousValue As Decimal
            If Me.ItemModel IsNot Nothing Then
                _PreviousValue = Me.ItemModel.OriginalValue
                ' OriginalValue_Formatted is re-announced alongside OriginalValue so the currency
                ' text stays in step with the number.
                If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.OriginalValue, value, "OriginalValue") Then
                    RaisePropertyChanged("OriginalValue")
                    RaisePropertyChanged("OriginalValue_Formatted")
                End If

                Me.PropertyModified("OriginalValue", _PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OriginalValue_Label() As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc("OriginalValue", strRes) = False Then strRes = XperiosLanguage.GetLanguageString("OriginalValue", "Original Value")
            Return strRes
        End Get
    End Property

    Public ReadOnly Property OriginalValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalValue")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Zero is hidden in Browse mode, the same rule as InsuranceValue_Visible.
                        Return If(Me.OriginalValue = 0, False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property OriginalValue_ToolTip() As String
        Get
            Dim strRes As String = UserDefinedToolTip("OriginalValue")
            If strRes = "" Then strRes = XperiosLanguage.GetLanguageString("OriginalValue_ToolTip", "Enter Original Value")
            Return strRes
        End Get
    End Property

    ''' <summary>
    ''' Owner is held as text capped at 30 characters, not as a link to another record.
    ''' </summary>
    <VSEditor("tblResource", "Owner", MaxLength:=30)>
    Public Property Owner As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Owner Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Owner
                ElseIf LKResourceViewModel IsNot Nothing Then
                    Return LKResourceViewModel.GetValue(Of String)("Owner")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            Dim _PreviousValue As String
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    _PreviousValue = Me.ItemModel.Owner
                    ' Owner goes through the same ChangePropertyValue and PropertyModified
                    ' sequence as the other string fields.
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.Owner, value, "Owner") Then
                        RaisePropertyChanged("Owner")
                    End If

                    Me.PropertyModified("Owner", _PreviousValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Owner_Label() As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc("Owner", strRes) = False Then strRes = XperiosLanguage.GetLanguageString("Owner", "Owner")
            Return strRes
        End Get
    End Property

    Public ReadOnly Property Owner_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Owner")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Hidden in Browse mode when Nothing or "".
                        Return If(Me.Owner = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property Owner_ToolTip() As String
        Get
            Dim strRes As String = UserDefinedToolTip("Owner")
            If strRes = "" Then strRes = XperiosLanguage.GetLanguageString("Owner_ToolTip", "Enter Owner")
            Return strRes
        End Get
    End Property

    ''' <summary>
    ''' Short date text for the purchase date unless the user formatting hook supplies its own.
    ''' </summary>
    Public ReadOnly Property PurchaseDate_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue("PurchaseDate", strRes) = False Then
                ' With no purchase date the result stays "", so a missing date shows as blank
                ' text.
                If Me.PurchaseDate.HasValue Then
                    ' Formats with CurrentUICulture rather than CurrentCulture, so the month
                    ' abbreviation follows the UI language. The pattern "dd-MMM-yy" gives a
                    ' two-digit day, the abbreviated month name and a two-digit year, joined by
                    ' hyphens.
                    strRes = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PurchaseDate)
                End If
            End If

            Return strRes
        End Get
    End Property

End Class
