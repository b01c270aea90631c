' Binds one known-issue record to the UI: a short and a full description, a single-letter status
' code, a creation date, three optional dates and a Guid key. Each field has a value property plus
' _Label, _ToolTip and _Visible companions, and some also have _Formatted or _IsChecked. User-code
' hooks are tried first and built-in defaults apply only when a hook supplies nothing. Getters
' read from ItemModel when a full record is loaded, otherwise from the LKIssueKnownViewModel
' lookup row. Setters write only to ItemModel and report each change through PropertyModified so
' that SaveDataAsync can later send the model through the proxy.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class IssueKnownViewModel
    Inherits RecordCardBaseViewModel(Of Models.IssueKnownModel)

#Region "Display Binding"

    ''' <summary>
    ''' Returns the creation date as display text. UserGetFormattedValue gets the first chance to
    ''' fill _Value and must return True for its text to be used; otherwise the date is formatted
    ''' here.
    ''' </summary>
    Public ReadOnly Property DateCreated_Formatted() As String
        Get
            Dim _Value As String = ""
            If UserGetFormattedValue("DateCreated", _Value) = False Then
                ' The pattern gives a two-digit day, the month abbreviation from the current UI
                ' culture and a two-digit year. DateCreated is not nullable, so an unset record
                ' still produces text, namely Date.MinValue formatted this way.
                _Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateCreated)
            End If
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' Values are resolved in order: design mode returns a fixed date; a loaded ItemModel comes
    ''' next; then the "DateCreated" column of the lookup row; and finally Nothing. Setting the
    ''' value has an effect only when ItemModel is loaded.
    ''' </summary>
    <VSEditor("tblIssueKnown", "DateCreated")>
    Public Property DateCreated As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DateCreated
                Else
                    If LKIssueKnownViewModel IsNot Nothing Then
                        Return LKIssueKnownViewModel.GetValue(Of Date)("DateCreated")
                    Else
                        ' For a Date, Nothing becomes Date.MinValue. DateCreated_Visible tests for
                        ' that value to detect an unset date.
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Date)
            ' Without a loaded ItemModel, for example when only the lookup row is present, the
            ' assignment is silently dropped.
            If ItemModel IsNot Nothing Then
                Dim _Prev = ItemModel.DateCreated
                ' Change notifications are raised only when ChangePropertyValue reports a change.
                ' DateCreated_Formatted is notified as well because its text is derived from this
                ' value.
                If ChangePropertyValue(ItemModel.DateCreated, value, "DateCreated") = True Then
                    Me.RaisePropertyChanged("DateCreated")
                    Me.RaisePropertyChanged("DateCreated_Formatted")
                End If
                ' Runs whether or not the value changed, passing the field name and the value from
                ' before the assignment.
                PropertyModified("DateCreated", _Prev, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label comes from UserGetLabelDsc when that returns True. Otherwise XperiosLanguage looks
    ''' it up under the field name, with the English text as the fallback.
    ''' </summary>
    Public ReadOnly Property DateCreated_Label() As String
        Get
            Dim _Value As String = ""
            If UserGetLabelDsc("DateCreated", _Value) = False Then
                _Value = XperiosLanguage.GetLanguageString("DateCreated", "Date Created")
            End If
            Return _Value
        End Get
    End Property

    Public ReadOnly Property DateCreated_Visible() As Boolean
        Get
            Dim _Value As Boolean
            ' UserCodeCheckVisibility decides first: Hide and Show are final, Notspecified falls
            ' back to the default rule, and any other result hides the field.
            Select Case UserCodeCheckVisibility("DateCreated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _Value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _Value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When ViewMode is 0 an empty field is hidden. For example, a record whose
                    ' DateCreated was never set reads as Date.MinValue and gives False here, while
                    ' any other ViewMode shows the field regardless of its value.
                    If ViewMode = 0 Then
                        If DateCreated = Date.MinValue Then
                            _Value = False
                        Else
                            _Value = True
                        End If
                    Else
                        _Value = True
                    End If
                Case Else
                    _Value = False
            End Select
            Return _Value
        End Get
    End Property

    Public ReadOnly Property DateCreated_ToolTip() As String
        Get
            ' A tooltip counts as supplied by user code only when it is non-empty. In VB, Nothing
            ' = "" is True, so a Nothing result also falls through to the language string.
            Dim _Value As String = UserDefinedToolTip("DateCreated")
            If _Value = "" Then
                _Value = XperiosLanguage.GetLanguageString("DateCreated_ToolTip", "Enter Date Created")
            End If
            Return _Value
        End Get
    End Property

    Public ReadOnly Property DateExpected_Formatted() As String
        Get
            Dim _Value As String = ""
            If UserGetFormattedValue("DateExpected", _Value) = False Then
                ' The optional date is formatted only when it has a value, so an unset
                ' DateExpected shows an empty string rather than a formatted minimum date.
                If DateExpected.HasValue Then
                    _Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateExpected)
                End If
            End If
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' Nullable counterpart of DateCreated, with the same resolution order.
    ''' </summary>
    <VSEditor("tblIssueKnown", "DateExpected")>
    Public Property DateExpected As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    ' When ItemModel is loaded but has no value, this If is skipped and the getter
                    ' ends without an explicit Return, which yields a Date? with no value.
                    If ItemModel.DateExpected.HasValue = True Then
                        Return ItemModel.DateExpected
                    End If
                Else
                    If LKIssueKnownViewModel IsNot Nothing Then
                        Return LKIssueKnownViewModel.GetValue(Of Date?)("DateExpected")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim _Prev = ItemModel.DateExpected
                If ChangePropertyValue(ItemModel.DateExpected, value, "DateExpected") = True Then
                    Me.RaisePropertyChanged("DateExpected")
                    Me.RaisePropertyChanged("DateExpected_Formatted")
                    ' DateExpected_Visible is also notified because, in ViewMode 0, it depends on
                    ' whether a value is present.
                    Me.RaisePropertyChanged("DateExpected_Visible")
                End If
                PropertyModified("DateExpected", _Prev, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateExpected_Label() As String
        Get
            Dim _Value As String = ""
            If UserGetLabelDsc("DateExpected", _Value) = False Then
                _Value = XperiosLanguage.GetLanguageString("DateExpected", "Date Expected")
            End If
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' Backs a check box. It reads True exactly when DateExpected has a value.
    ''' </summary>
    Public Property DateExpected_IsChecked() As Boolean
        Get
            Return DateExpected.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim _Prev As Boolean = DateExpected.HasValue
            ' Ticking the box stores today's date with the time set to midnight, and unticking it
            ' clears the value. Both changes go through the DateExpected setter, so that setter's
            ' notifications and PropertyModified call happen too. Ticking an already set date
            ' replaces it with today.
            DateExpected = If(value, New Date?(Date.Now.Date), Nothing)
            Me.RaisePropertyChanged("DateExpected_IsChecked")
            Me.RaisePropertyChanged("DateExpected_Visible")
            ' Reported under the _IsChecked name with the previous HasValue flag, in addition to
            ' the report the DateExpected setter already made with the previous date.
            PropertyModified("DateExpected_IsChecked", _Prev, True)
        End Set
    End Property

    Public ReadOnly Property DateExpected_Visible() As Boolean
        Get
            Dim _Value As Boolean
            Select Case UserCodeCheckVisibility("DateExpected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _Value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _Value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In ViewMode 0 a DateExpected with no value hides the field. In every
                        ' other ViewMode it is shown.
                        If DateExpected.HasValue = False Then
                            _Value = False
                        Else
                            _Value = True
                        End If
                    Else
                        _Value = True
                    End If
                Case Else
                    _Value = False
            End Select
            Return _Value
        End Get
    End Property

    Public ReadOnly Property DateExpected_ToolTip() As String
        Get
            Dim _Value As String = UserDefinedToolTip("DateExpected")
            If _Value = "" Then
                _Value = XperiosLanguage.GetLanguageString("DateExpected_ToolTip", "Enter Date Expected")
            End If
            Return _Value
        End Get
    End Property

    Public ReadOnly Property DateRead_Formatted() As String
        Get
            Dim _Value As String = ""
            If UserGetFormattedValue("DateRead", _Value) = False Then
                If DateRead.HasValue Then
                    _Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateRead)
                End If
            End If
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' Same nullable date pattern as DateExpected, backed by the DateRead column and
    ''' ItemModel.DateRead.
    ''' </summary>
    <VSEditor("tblIssueKnown", "DateRead")>
    Public Property DateRead As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.DateRead.HasValue = True Then
                        Return ItemModel.DateRead
                    End If
                Else
                    If LKIssueKnownViewModel IsNot Nothing Then
                        Return LKIssueKnownViewModel.GetValue(Of Date?)("DateRead")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim _Prev = ItemModel.DateRead
                ' Visible is notified along with the value and its formatted text, matching the
                ' other optional dates.
                If ChangePropertyValue(ItemModel.DateRead, value, "DateRead") = True Then
                    Me.RaisePropertyChanged("DateRead")
                    Me.RaisePropertyChanged("DateRead_Formatted")
                    Me.RaisePropertyChanged("DateRead_Visible")
                End If
                PropertyModified("DateRead", _Prev, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateRead_Label() As String
        Get
            Dim _Value As String = ""
            If UserGetLabelDsc("DateRead", _Value) = False Then
                _Value = XperiosLanguage.GetLanguageString("DateRead", "Date Read")
            End If
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' Check box for DateRead. Ticking it stamps today's date at midnight and unticking it clears
    ''' the date through the DateRead setter.
    ''' </summary>
    Public Property DateRead_IsChecked() As Boolean
        Get
            Return DateRead.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim _Prev As Boolean = DateRead.HasValue
            DateRead = If(value, New Date?(Date.Now.Date), Nothing)
            Me.RaisePropertyChanged("DateRead_IsChecked")
            Me.RaisePropertyChanged("DateRead_Visible")
            PropertyModified("DateRead_IsChecked", _Prev, True)
        End Set
    End Property

    Public ReadOnly Property DateRead_Visible() As Boolean
        Get
            Dim _Value As Boolean
            Select Case UserCodeCheckVisibility("DateRead")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _Value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _Value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In ViewMode 0 the field is hidden while DateRead has no value.
                        If DateRead.HasValue = False Then
                            _Value = False
                        Else
                            _Value = True
                        End If
                    Else
                        _Value = True
                    End If
                Case Else
                    _Value = False
            End Select
            Return _Value
        End Get
    End Property

    Public ReadOnly Property DateRead_ToolTip() As String
        Get
            Dim _Value As String = UserDefinedToolTip("DateRead")
            If _Value = "" Then
                _Value = XperiosLanguage.GetLanguageString("DateRead_ToolTip", "Enter Date Read")
            End If
            Return _Value
        End Get
    End Property

    Public ReadOnly Property DateResolved_Formatted() As String
        Get
            Dim _Value As String = ""
            If UserGetFormattedValue("DateResolved", _Value) = False Then
                If DateResolved.HasValue Then
                    _Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateResolved)
                End If
            End If
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' Same nullable date pattern again, for DateResolved.
    ''' </summary>
    <VSEditor("tblIssueKnown", "DateResolved")>
    Public Property DateResolved As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.DateResolved.HasValue = True Then
                        Return ItemModel.DateResolved
                    End If
                Else
                    If LKIssueKnownViewModel IsNot Nothing Then
                        Return LKIssueKnownViewModel.GetValue(Of Date?)("DateResolved")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim _Prev = ItemModel.DateResolved
                If ChangePropertyValue(ItemModel.DateResolved, value, "DateResolved") = True Then
                    Me.RaisePropertyChanged("DateResolved")
                    Me.RaisePropertyChanged("DateResolved_Formatted")
                    Me.RaisePropertyChanged("DateResolved_Visible")
                End If
                PropertyModified("DateResolved", _Prev, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateResolved_Label() As String
        Get
            Dim _Value As String = ""
            If UserGetLabelDsc("DateResolved", _Value) = False Then
                _Value = XperiosLanguage.GetLanguageString("DateResolved", "Date Resolved")
            End If
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' Check box for DateResolved, with the same stamp-today and clear behaviour as the other
    ''' _IsChecked properties.
    ''' </summary>
    Public Property DateResolved_IsChecked() As Boolean
        Get
            Return DateResolved.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim _Prev As Boolean = DateResolved.HasValue
            DateResolved = If(value, New Date?(Date.Now.Date), Nothing)
            Me.RaisePropertyChanged("DateResolved_IsChecked")
            Me.RaisePropertyChanged("DateResolved_Visible")
            PropertyModified("DateResolved_IsChecked", _Prev, True)
        End Set
    End Property

    Public ReadOnly Property DateResolved_Visible() As Boolean
        Get
            Dim _Value As Boolean
            Select Case UserCodeCheckVisibility("DateResolved")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _Value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _Value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In ViewMode 0 the field is hidden while DateResolved has no value.
                        If DateResolved.HasValue = False Then
                            _Value = False
                        Else
                            _Value = True
                        End If
                    Else
                        _Value = True
                    End If
                Case Else
                    _Value = False
            End Select
            Return _Value
        End Get
    End Property

    Public ReadOnly Property DateResolved_ToolTip() As String
        Get
            Dim _Value As String = UserDefinedToolTip("DateResolved")
            If _Value = "" Then
                _Value = XperiosLanguage.GetLanguageString("DateResolved_ToolTip", "Enter Date Resolved")
            End If
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 50 is carried only in the VSEditor attribute; this setter does not check
    ''' length.
    ''' </summary>
    <VSEditor("tblIssueKnown", "IssueDsc", MaxLength:=50)>
    Public Property IssueDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode a fixed literal is returned and neither ItemModel nor the lookup
                ' row is read.
                Return "(IssueDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueDsc
                Else
                    If LKIssueKnownViewModel IsNot Nothing Then
                        Return LKIssueKnownViewModel.GetValue(Of String)("IssueDsc")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored, so this property cannot be cleared to Nothing
            ' through it. An empty string is still passed on to ChangePropertyValue.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim _Prev = ItemModel.IssueDsc
                    If ChangePropertyValue(ItemModel.IssueDsc, value, "IssueDsc") = True Then
                        Me.RaisePropertyChanged("IssueDsc")
                    End If
                    PropertyModified("IssueDsc", _Prev, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property IssueDsc_Label() As String
        Get
            Dim _Value As String = ""
            If UserGetLabelDsc("IssueDsc", _Value) = False Then
                _Value = XperiosLanguage.GetLanguageString("IssueDsc", "Issue")
            End If
            Return _Value
        End Get
    End Property

    Public ReadOnly Property IssueDsc_Visible() As Boolean
        Get
            Dim _Value As Boolean
            Select Case UserCodeCheckVisibility("IssueDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _Value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _Value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing = "" is True in VB, so a description that is Nothing is treated
                        ' as empty and hidden in ViewMode 0.
                        If IssueDsc = "" Then
                            _Value = False
                        Else
                            _Value = True
                        End If
                    Else
                        _Value = True
                    End If
                Case Else
                    _Value = False
            End Select
            Return _Value
        End Get
    End Property

    Public ReadOnly Property IssueDsc_ToolTip() As String
        Get
            Dim _Value As String = UserDefinedToolTip("IssueDsc")
            If _Value = "" Then
                _Value = XperiosLanguage.GetLanguageString("IssueDsc_ToolTip", "Enter Issue")
            End If
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' Long-text field. The attribute carries a MaxLength of 4000, which the setter does not
    ''' enforce.
    ''' </summary>
    <VSEditor("tblIssueKnown", "IssueFullDsc", MaxLength:=4000)>
    Public Property IssueFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(IssueFullDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueFullDsc
                Else
                    If LKIssueKnownViewModel IsNot Nothing Then
                        Return LKIssueKnownViewModel.GetValue(Of String)("IssueFullDsc")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' As with IssueDsc, Nothing is ignored and only non-Nothing text reaches ItemModel.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim _Prev = ItemModel.IssueFullDsc
                    If ChangePropertyValue(ItemModel.IssueFullDsc, value, "IssueFullDsc") = True Then
                        Me.RaisePropertyChanged("IssueFullDsc")
                    End If
                    PropertyModified("IssueFullDsc", _Prev, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property IssueFullDsc_Label() As String
        Get
            Dim _Value As String = ""
            If UserGetLabelDsc("IssueFullDsc", _Value) = False Then
                _Value = XperiosLanguage.GetLanguageString("IssueFullDsc", "Issue Full")
            End If
            Return _Value
        End Get
    End Property

    Public ReadOnly Property IssueFullDsc_Visible() As Boolean
        Get
            Dim _Value As Boolean
            Select Case UserCodeCheckVisibility("IssueFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _Value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _Value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' An empty or Nothing full description hides the field when ViewMode is 0.
                        If IssueFullDsc = "" Then
                            _Value = False
                        Else
                            _Value = True
                        End If
                    Else
                        _Value = True
                    End If
                Case Else
                    _Value = False
            End Select
            Return _Value
        End Get
    End Property

    Public ReadOnly Property IssueFullDsc_ToolTip() As String
        Get
            Dim _Value As String = UserDefinedToolTip("IssueFullDsc")
            If _Value = "" Then
                _Value = XperiosLanguage.GetLanguageString("IssueFullDsc_ToolTip", "Enter Issue Full")
            End If
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' Record key of the issue. SetRecordID assigns it, and UpdateLKDataAsync uses it to match and
    ''' delete lookup rows.
    ''' </summary>
    <VSEditor("tblIssueKnown", "IssueKnown")>
    Public Property IssueKnown As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueKnown
                Else
                    If LKIssueKnownViewModel IsNot Nothing Then
                        ' The lookup row exposes the key under the "ID" column rather than under
                        ' the field name.
                        Return LKIssueKnownViewModel.GetValue(Of Guid)("ID")
                    Else
                        ' For a Guid, Nothing becomes Guid.Empty.
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' Only a loaded ItemModel can receive a new key. Otherwise SetRecordID has no effect.
            If ItemModel IsNot Nothing Then
                Dim _Prev = ItemModel.IssueKnown
                If ChangePropertyValue(ItemModel.IssueKnown, value, "IssueKnown") = True Then
                    Me.RaisePropertyChanged("IssueKnown")
                End If
                PropertyModified("IssueKnown", _Prev, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueKnown_Label() As String
        Get
            Dim _Value As String = ""
            If UserGetLabelDsc("IssueKnown", _Value) = False Then
                _Value = XperiosLanguage.GetLanguageString("IssueKnown", "Issue Known")
            End If
            Return _Value
        End Get
    End Property

    Public ReadOnly Property IssueKnown_Visible() As Boolean
        Get
            Dim _Value As Boolean
            Select Case UserCodeCheckVisibility("IssueKnown")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _Value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _Value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The key field has no empty-value rule. Unless user code hides it, it is
                    ' shown in every ViewMode.
                    _Value = True
                Case Else
                    _Value = False
            End Select
            Return _Value
        End Get
    End Property

    Public ReadOnly Property IssueKnown_ToolTip() As String
        Get
            Dim _Value As String = UserDefinedToolTip("IssueKnown")
            If _Value = "" Then
                _Value = XperiosLanguage.GetLanguageString("IssueKnown_ToolTip", "Enter Issue Known")
            End If
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' Maps the stored status code to display text. User code may override the text through
    ''' UserGetFormattedValue.
    ''' </summary>
    Public ReadOnly Property Status_Formatted() As String
        Get
            Dim _Value As String = ""
            If UserGetFormattedValue("Status", _Value) = False Then
                If Status Is Nothing Then
                    _Value = ""
                Else
                    ' Only the three codes I, O and R are recognised. Any other code, including an
                    ' empty string, shows as empty text. The comparison is case-sensitive under
                    ' the default Option Compare Binary, so a lowercase "i" also shows as empty.
                    Select Case Status
                        Case "I"
                            _Value = "Investigating"
                        Case "O"
                            _Value = "Open"
                        Case "R"
                            _Value = "Resolved"
                        Case Else
                            _Value = ""
                    End Select
                End If
            End If
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' Stores one character per the attribute's MaxLength. The setter itself accepts longer
    ''' strings, which would then fall to the empty case in Status_Formatted.
    ''' </summary>
    <VSEditor("tblIssueKnown", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "I"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Status
                Else
                    If LKIssueKnownViewModel IsNot Nothing Then
                        Return LKIssueKnownViewModel.GetValue(Of String)("Status")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored, so the status can be changed but not cleared to Nothing through
            ' this setter.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim _Prev = ItemModel.Status
                    If ChangePropertyValue(ItemModel.Status, value, "Status") = True Then
                        Me.RaisePropertyChanged("Status")
                        ' Status_Formatted is notified together with the code because its text is
                        ' derived from it. Status_Visible is not notified here.
                        Me.RaisePropertyChanged("Status_Formatted")
                    End If
                    PropertyModified("Status", _Prev, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label() As String
        Get
            Dim _Value As String = ""
            If UserGetLabelDsc("Status", _Value) = False Then
                _Value = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return _Value
        End Get
    End Property

    Public ReadOnly Property Status_Visible() As Boolean
        Get
            Dim _Value As Boolean
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _Value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _Value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Status that is Nothing or empty hides the field in ViewMode 0, because
                        ' Nothing = "" is True in VB.
                        If Status = "" Then
                            _Value = False
                        Else
                            _Value = True
                        End If
                    Else
                        _Value = True
                    End If
                Case Else
                    _Value = False
            End Select
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' Visibility of each individual status choice is controlled by user code under its own key,
    ''' such as "Status_Investigating". With no override, each option is shown.
    ''' </summary>
    Public ReadOnly Property Status_Investigating_Visible() As Boolean
        Get
            Dim _Value As Boolean
            Select Case UserCodeCheckVisibility("Status_Investigating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _Value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _Value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    _Value = True
                Case Else
                    _Value = False
            End Select
            Return _Value
        End Get
    End Property

    Public ReadOnly Property Status_Open_Visible() As Boolean
        Get
            Dim _Value As Boolean
            Select Case UserCodeCheckVisibility("Status_Open")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _Value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _Value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    _Value = True
                Case Else
                    _Value = False
            End Select
            Return _Value
        End Get
    End Property

    Public ReadOnly Property Status_Resolved_Visible() As Boolean
        Get
            Dim _Value As Boolean
            Select Case UserCodeCheckVisibility("Status_Resolved")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _Value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _Value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    _Value = True
                Case Else
                    _Value = False
            End Select
            Return _Value
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip() As String
        Get
            Dim _Value As String = UserDefinedToolTip("Status")
            If _Value = "" Then
                _Value = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            End If
            Return _Value
        End Get
    End Property

#End Region

#Region "Display and Combo Characteristics"

    ''' <summary>
    ''' The abbreviation comes from GetAbbrv first. If that is empty, it is taken from the lookup
    ''' row's AbbrvDsc when a lookup exists, otherwise derived from DisplayName by
    ''' CoreFunctions.GetAbbreviation.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "AB"
            Else
                Dim _Value = GetAbbrv()
                If _Value = "" Then
                    If LKViewModel Is Nothing Then
                        _Value = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        _Value = LKViewModel.AbbrvDsc
                    End If
                End If
                Return _Value
            End If
        End Get
    End Property

    ''' <summary>
    ''' The display name comes from GetDisplayName first. If that is empty, the lookup row's
    ''' DisplayName is used when present; otherwise the short description is used; a newly added
    ''' record with no description yet shows a fixed "Adding New Record" text; anything else gives
    ''' an empty string.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim _Value As String = GetDisplayName()
            If _Value = "" Then
                If LKViewModel Is Nothing Then
                    ' Otherwise use this to get the description
                    _Value = If(IssueDsc Is Nothing, "", IssueDsc)
                    ' Get a default default for records that have not been given a description yet.
                    If _Value = "" Then
                        ' Only a record flagged IsAdded gets the fallback text. An existing record
                        ' without a description stays empty.
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded = True Then
                            _Value = "Adding New Record"
                        End If
                    End If
                Else
                    _Value = LKViewModel.DisplayName
                End If
            End If
            Return _Value
        End Get
    End Property

#End Region

#Region "LK Properties"
    ''' <summary>
    ''' Typed view of the base LKViewModel. It returns Nothing while no lookup is loaded, and
    ''' DirectCast throws InvalidCastException if a lookup of another type was assigned.
    ''' </summary>
    Public ReadOnly Property LKIssueKnownViewModel() As LKIssueKnownViewModel
        Get
            Return DirectCast(LKViewModel, LKIssueKnownViewModel)
        End Get
    End Property
#End Region

#Region "Parent Extract"
    ''' <summary>
    ''' Holds the extract view model passed in through SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel() As IssueKnownViewModel
#End Region

#Region "Dependency Lists"

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Root Constructor Method
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Root/Child Constructor Method
    ''' </summary>
    ''' <param name="RootViewModel">Root Viewmodel that initiated this request</param>
    ''' <param name="ParentViewModel">Parent Viewmodel.  Cannot be Nothing.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        ' Root, parent and the ComplexViewModel flag are all assigned before InitialiseViewModel
        ' runs, so initialisation sees them. The parameterless constructor above skips all of
        ' this.
        MyBase.New()
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Sets the lookup values for the View Model (or that of the Complex Items)
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Function SetLookupValues() As Boolean

        ' No lookup values need setting here, so it reports success straight away.
        Return True

    End Function

#End Region

#Region "Override Methods"

    Public Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)

        ' DirectCast throws if the argument is not an IssueKnownViewModel, and assigns Nothing
        ' when the argument is Nothing.
        Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, IssueKnownViewModel)

    End Sub

    ''' <summary>
    ''' Empty because the class declares no dependency lists to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

    End Sub

    Public Overrides Sub SetRecordID(ByVal ID As Guid)

        ' Routes through the IssueKnown setter, so the key is stored, notified and reported only
        ' when ItemModel is loaded.
        Me.IssueKnown = ID

    End Sub

#End Region

#Region "ViewModel Methods"

    ''' <summary>
    ''' Retrieves the Model record for this View Model and its children (if the Navigation Path is Complex)
    ''' </summary>
    ''' <param name="ID">Guid ID</param>
    ''' <param name="IncludeDependantsMask">Determines which dependants are brought back for the root (Modified, Archived or all Dependents)</param>
    ''' <returns>ServerReplyContext object based on ServerReplyContext containing the Model item</returns>
    ''' <remarks></remarks>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stores the ID first because the overload below reads Me.ID when it calls the proxy.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)

    End Function

    ''' <summary>
    ''' Retrieves the item that the ViewModel monitors.
    ''' </summary>
    ''' <param name="IncludeDependantsMask">Indicates which DependantMask records to include</param>
    ''' <returns>ServerReplyContext object based on ServerReplyContext containing the object or error details</returns>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored on the instance before any early return, so it is kept even when no
        ' reload happens.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' Check if the data has changed since last retrieved.  If so, get the data otherwise get on from the master database
        If Await UpdateRequiredAsync() = False Then
            ' When UpdateRequiredAsync reports no change, an empty reply is returned and the
            ' current ItemModel and lookups are left untouched.
            Return New ServerReplyContext()
        Else
            ' Check if any LK values need to be captured
            LookupsLoaded = Await LoadLookupsAsync()

            ' Call the before event
            BeforeGetItem()

            ' Get the model
            Dim _Reply = Await New DataProxy.IssueKnownProxy(UseMaster, False).GetIssueKnownModelAsync(Me.ID)

            ' If successful, set the Model field to the newly returned Business Object.
            If _Reply.Success = True Then
                ' A successful call that finds no row is turned into a failure carrying a
                ' not-found message with the requested ID, and ItemModel keeps its previous
                ' content.
                If _Reply.Model Is Nothing Then
                    _Reply.ResultInformation = ""
                    _Reply.Success = False
                    _Reply.ErrorContext = New ErrorContext(String.Format("IssueKnown with ID {0} not found", Me.ID), "", "")
                    Return _Reply.ToServerReplyContext()
                Else
                    ' The new model replaces the old one before the linked-table and after-get
                    ' steps, which therefore work on the fetched record.
                    ItemModel = _Reply.Model
                    ' Load any other tables that might require updating in the object following the Get.
                    Await LoadLinkedTablesAsync()

                    ' Perform any processing required after get the row data
                    Await AfterGetItemAsync()

                    ' Cleared last, after every load step, so values set during loading do not
                    ' leave the record marked as modified.
                    Modified = False
                End If
            End If

            ' A failed proxy call also ends here, returning its reply with ItemModel unchanged.
            Return _Reply.ToServerReplyContext

        End If

    End Function

#End Region

#Region "View Lookup Methods"

    ''' <summary>
    ''' Retrieves the LK row relating to the ID of the child record.
    ''' </summary>
    ''' <returns>ServerReplyContext object based on ServerReplyContext containing the object or error details</returns>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        ' Get the model
        If LKViewModel Is Nothing Then
            ' A lookup row is fetched only when none is loaded. The proxy is disposed by the Using
            ' block when the function returns.
            Using LKViewModelProxy As New DataProxy.IssueKnownProxy(UseMaster, False)
                Dim _Reply = Await LKViewModelProxy.IssueKnownLookupItemAsync(Me.ID)

                ' If successful, set the Model field to the newly returned LK Object.
                If _Reply.Success = True Then
                    ' The fetched lookup model is wrapped in a new LKIssueKnownViewModel. From
                    ' then on the getters read from it whenever ItemModel is Nothing.
                    LKViewModel = New LKIssueKnownViewModel With {.LKIssueKnownModel = _Reply.Model}

                    ' Check if any LK values need to be captured
                    Await LoadLookupsAsync()

                End If

                ' The proxy's reply is returned as is, so on failure LKViewModel stays Nothing and
                ' a later call tries again.
                Return _Reply

            End Using
        Else
            ' An existing lookup row is kept, and an empty reply is returned without a server
            ' call.
            Return New ServerReplyContext()
        End If

    End Function

#End Region

#Region "Update Methods"

    ''' <summary>
    ''' Loads other tables they may be linked to the root table so they can indicate 
    ''' when the data has been updated (and permanent change).
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' No linked tables are loaded for this record, so an already completed empty reply is
        ' returned.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

#End Region

End Class
