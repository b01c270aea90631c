' Exposes a teacher record's DBS, BOPA and NINumber fields as bindable properties, each with
' companion label, tooltip, visibility, formatted-text or tick-box properties. Value getters
' return fixed placeholders in design mode, read ItemModel when a record is loaded, and otherwise
' look the value up by column name through LKTeacherViewModel. Setters write into ItemModel
' through ChangePropertyValue, raise notifications for the value and the companions computed from
' it, and then report the edit through PropertyModified. Each companion first asks a user hook
' (UserGetLabelDsc, UserDefinedToolTip, UserCodeCheckVisibility, UserGetFormattedValue) and uses a
' built-in default only when that hook supplies nothing.
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class TeacherViewModel
    Inherits RecordCardBaseViewModel(Of TeacherModel)
    Implements IContactTypeViewModel

''' <summary>
''' Visibility is decided in tiers: a user rule of AlwaysVisible or AlwaysHidden wins outright, and
''' any other rule result falls through to the view-mode and data test in Case Else.
''' </summary>
Public ReadOnly Property DBSCheck_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("DBSCheck")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case Else
                ' Outside GDPRForget mode the field shows only when DBSCheck holds a value; in
                ' GDPRForget mode control skips to the final Return True, so the field shows
                ' whether or not it is set.
                If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.GDPRForget Then
                    If Me.DBSCheck Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                End If
                Return True
        End Select
    End Get
End Property
Public ReadOnly Property DBSCheck_ToolTip As String
    Get
        ' A user-defined tooltip wins; VB string equality treats Nothing as "", so a missing or
        ' empty tooltip both fall back to the generated "Enter DBSCheck" text.
        Dim result As String = UserDefinedToolTip("DBSCheck")
        If result = "" Then result = $"Enter DBSCheck"
        Return result
    End Get
End Property
''' <summary>
''' A user formatter that handles the field fills result and wins; otherwise a set date renders as
''' two-digit day, abbreviated month name and two-digit year in the current UI culture, and an unset
''' date gives "". For example the design-mode value of 1 Jan 2000 renders as "01-Jan-00" under an
''' English UI culture.
''' </summary>
Public ReadOnly Property DBSCheckSubmit_Formatted As String
    Get
        Dim result As String = ""
        If Not UserGetFormattedValue("DBSCheckSubmit", result) Then
            If Me.DBSCheckSubmit.HasValue Then
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DBSCheckSubmit)
            End If
        End If
        Return result
    End Get
End Property
''' <summary>
''' The attribute binds this property to the DBSCheckSubmit column of tblTeacher.
''' </summary>
<VSEditor("tblTeacher", "DBSCheckSubmit")>
Public Property DBSCheckSubmit As Date?
    Get
        ' Design mode returns a fixed sample date, so the getter never touches ItemModel or
        ' LKTeacherViewModel there.
        If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
        ' A loaded record takes priority over the lookup source; an unset date in the record comes
        ' back as Nothing.
        If ItemModel IsNot Nothing Then
            If ItemModel.DBSCheckSubmit.HasValue Then
                Return ItemModel.DBSCheckSubmit
            Else
                Return Nothing
            End If
        Else
            ' With no record loaded, the value is fetched by column name from LKTeacherViewModel;
            ' with neither source present the result is Nothing.
            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of Date?)("DBSCheckSubmit")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(ByVal value As Date?)
        ' The old value is captured before the write so PropertyModified receives the pre-edit
        ' date; the setter reads ItemModel directly, so it needs a loaded record.
        Dim oldValue = ItemModel.DBSCheckSubmit
        ' Notifications are raised only when ChangePropertyValue reports a change; the _Formatted
        ' notification is included because that text is computed from this date and has no setter
        ' of its own.
        If ChangePropertyValue(ItemModel.DBSCheckSubmit, value, "DBSCheckSubmit") Then
            RaisePropertyChanged("DBSCheckSubmit")
            RaisePropertyChanged("DBSCheckSubmit_Formatted")
        End If
        ' PropertyModified runs whether or not the value actually changed.
        PropertyModified("DBSCheckSubmit", oldValue, True)
    End Set
End Property
Public ReadOnly Property DBSCheckSubmit_Label As String
    Get
        Dim fieldLabel As String = ""
        ' A user label wins when UserGetLabelDsc returns True; otherwise GetTextString supplies
        ' text keyed by the field name, defaulting to "DBSCheck Submit".
        If UserGetLabelDsc("DBSCheckSubmit", fieldLabel) = False Then fieldLabel = EnsembleViewModel.GetTextString("DBSCheckSubmit", "DBSCheck Submit")
        Return fieldLabel
    End Get
End Property
''' <summary>
''' Tick-box view of the nullable date: checked exactly when a date is stored.
''' </summary>
Public Property DBSCheckSubmit_IsChecked As Boolean
    Get
        Return Me.DBSCheckSubmit.HasValue
    End Get
    Set(ByVal value As Boolean)
        ' The reported old value is the previous tick state, not the previous date.
        Dim oldValue = Me.DBSCheckSubmit.HasValue
        ' Unticking clears the date; ticking stores today's date with the time set to midnight,
        ' replacing any date already held, so re-ticking a ticked box resets it to today.
        If value = False Then
            Me.DBSCheckSubmit = Nothing
        Else
            Me.DBSCheckSubmit = Date.Now.Date
        End If

        ' The _Visible notification is raised here because visibility outside GDPRForget depends
        ' on whether the date is set, and the value setter raises only the value and _Formatted
        ' notifications.
        RaisePropertyChanged("DBSCheckSubmit_IsChecked")
        RaisePropertyChanged("DBSCheckSubmit_Visible")

        PropertyModified("DBSCheckSubmit_IsChecked", oldValue, True)
    End Set
End Property
Public ReadOnly Property DBSCheckSubmit_Visible As Boolean
    Get
        ' Same tiered visibility rule as DBSCheck_Visible, tested against DBSCheckSubmit.
        Select Case UserCodeCheckVisibility("DBSCheckSubmit")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case Else
                If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.GDPRForget Then
                    If Me.DBSCheckSubmit Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                End If
                Return True
        End Select
    End Get
End Property
Public ReadOnly Property DBSCheckSubmit_ToolTip As String
    Get
        ' Falls back to "Enter DBSCheckSubmit" when no user tooltip is defined.
        Dim result As String = UserDefinedToolTip("DBSCheckSubmit")
        If result = "" Then result = $"Enter DBSCheckSubmit"
        Return result
    End Get
End Property
''' <summary>
''' String column of tblTeacher; the attribute carries a maxlength of 30.
''' </summary>
<VSEditor("tblTeacher", "DBSCheckRef", maxlength:=30)>
Public Property DBSCheckRef As String
    Get
        ' Design mode returns visible placeholder text instead of record data.
        If Bootstrapper.isDesignMode Then Return "(DBSCheckRef Value)"
        If ItemModel IsNot Nothing Then
            Return ItemModel.DBSCheckRef
        Else
            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of String)("DBSCheckRef")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(ByVal value As String)
        ' Assigning Nothing is ignored entirely: no write, no notification and no PropertyModified
        ' call, so clearing the reference has to assign "" instead.
        If value IsNot Nothing Then
            Dim oldValue = ItemModel.DBSCheckRef
            If ChangePropertyValue(ItemModel.DBSCheckRef, value, "DBSCheckRef") Then
                ' String fields have no formatted companion, so only their own notification is
                ' raised.
                RaisePropertyChanged("DBSCheckRef")
            End If
            PropertyModified("DBSCheckRef", oldValue, True)
        End If
    End Set
End Property
Public ReadOnly Property DBSCheckRef_Label As String
    Get
        Dim fieldLabel As String = ""
        ' Default label text is "DBSCheck Ref" when no user label is configured.
        If UserGetLabelDsc("DBSCheckRef", fieldLabel) = False Then fieldLabel = EnsembleViewModel.GetTextString("DBSCheckRef", "DBSCheck Ref")
        Return fieldLabel
    End Get
End Property
Public ReadOnly Property DBSCheckRef_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("DBSCheckRef")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case Else
                If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.GDPRForget Then
                    ' VB string equality treats Nothing as "", so a null or empty reference both
                    ' hide the field outside GDPRForget mode.
                    If Me.DBSCheckRef = "" Then
                        Return False
                    Else
                        Return True
                    End If
                End If
                Return True
        End Select
    End Get
End Property
Public ReadOnly Property DBSCheckRef_ToolTip As String
    Get
        Dim result As String = UserDefinedToolTip("DBSCheckRef")
        If result = "" Then result = $"Enter DBSCheckRef"
        Return result
    End Get
End Property
''' <summary>
''' Formatting rules match DBSCheckSubmit_Formatted, applied to DBSFormSentToContactDate.
''' </summary>
Public ReadOnly Property DBSFormSentToContactDate_Formatted As String
    Get
        Dim result As String = ""
        If Not UserGetFormattedValue("DBSFormSentToContactDate", result) Then
            If Me.DBSFormSentToContactDate.HasValue Then
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DBSFormSentToContactDate)
            End If
        End If
        Return result
    End Get
End Property
<VSEditor("tblTeacher", "DBSFormSentToContactDate")>
Public Property DBSFormSentToContactDate As Date?
    Get
        ' Same source order as DBSCheckSubmit: design-mode sample, then ItemModel, then the
        ' LKTeacherViewModel lookup, then Nothing.
        If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
        If ItemModel IsNot Nothing Then
            If ItemModel.DBSFormSentToContactDate.HasValue Then
                Return ItemModel.DBSFormSentToContactDate
            Else
                Return Nothing
            End If
        Else
            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of Date?)("DBSFormSentToContactDate")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(ByVal value As Date?)
        ' Pre-edit value is captured for PropertyModified; the _Formatted notification accompanies
        ' the value notification only when the value changed.
        Dim oldValue = ItemModel.DBSFormSentToContactDate
        If ChangePropertyValue(ItemModel.DBSFormSentToContactDate, value, "DBSFormSentToContactDate") Then
            RaisePropertyChanged("DBSFormSentToContactDate")
            RaisePropertyChanged("DBSFormSentToContactDate_Formatted")
        End If
        PropertyModified("DBSFormSentToContactDate", oldValue, True)
    End Set
End Property
Public ReadOnly Property DBSFormSentToContactDate_Label As String
    Get
        Dim fieldLabel As String = ""
        ' Default label text is "DBSForm Sent To Contact Date".
        If UserGetLabelDsc("DBSFormSentToContactDate", fieldLabel) = False Then fieldLabel = EnsembleViewModel.GetTextString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
        Return fieldLabel
    End Get
End Property
Public Property DBSFormSentToContactDate_IsChecked As Boolean
    Get
        Return Me.DBSFormSentToContactDate.HasValue
    End Get
    Set(ByVal value As Boolean)
        ' Ticking stamps today's date at midnight and unticking clears it; the old tick state is
        ' what PropertyModified receives.
        Dim oldValue = Me.DBSFormSentToContactDate.HasValue
        If value = False Then
            Me.DBSFormSentToContactDate = Nothing
        Else
            Me.DBSFormSentToContactDate = Date.Now.Date
        End If

        RaisePropertyChanged("DBSFormSentToContactDate_IsChecked")
        ' Raised because visibility outside GDPRForget follows whether this date is set.
        RaisePropertyChanged("DBSFormSentToContactDate_Visible")

        PropertyModified("DBSFormSentToContactDate_IsChecked", oldValue, True)
    End Set
End Property
Public ReadOnly Property DBSFormSentToContactDate_Visible As Boolean
    Get
        ' Tiered visibility: user rule first, then always shown in GDPRForget mode, otherwise
        ' shown only when the date is set.
        Select Case UserCodeCheckVisibility("DBSFormSentToContactDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case Else
                If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.GDPRForget Then
                    If Me.DBSFormSentToContactDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                End If
                Return True
        End Select
    End Get
End Property
Public ReadOnly Property DBSFormSentToContactDate_ToolTip As String
    Get
        Dim result As String = UserDefinedToolTip("DBSFormSentToContactDate")
        If result = "" Then result = $"Enter DBSFormSentToContactDate"
        Return result
    End Get
End Property
''' <summary>
''' Same culture-aware two-digit-year formatting as the other date fields, applied to
''' DBSFormReturnedFromContactDate.
''' </summary>
Public ReadOnly Property DBSFormReturnedFromContactDate_Formatted As String
    Get
        Dim result As String = ""
        If Not UserGetFormattedValue("DBSFormReturnedFromContactDate", result) Then
            If Me.DBSFormReturnedFromContactDate.HasValue Then
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DBSFormReturnedFromContactDate)
            End If
        End If
        Return result
    End Get
End Property
<VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
Public Property DBSFormReturnedFromContactDate As Date?
    Get
        ' Read order: design-mode sample date, the loaded record, then the lookup by column name.
        If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
        If ItemModel IsNot Nothing Then
            If ItemModel.DBSFormReturnedFromContactDate.HasValue Then
                Return ItemModel.DBSFormReturnedFromContactDate
            Else
                Return Nothing
            End If
        Else
            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of Date?)("DBSFormReturnedFromContactDate")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(ByVal value As Date?)
        ' Old value is captured before ChangePropertyValue may overwrite the record field.
        Dim oldValue = ItemModel.DBSFormReturnedFromContactDate
        If ChangePropertyValue(ItemModel.DBSFormReturnedFromContactDate, value, "DBSFormReturnedFromContactDate") Then
            RaisePropertyChanged("DBSFormReturnedFromContactDate")
            RaisePropertyChanged("DBSFormReturnedFromContactDate_Formatted")
        End If
        PropertyModified("DBSFormReturnedFromContactDate", oldValue, True)
    End Set
End Property
Public ReadOnly Property DBSFormReturnedFromContactDate_Label As String
    Get
        Dim fieldLabel As String = ""
        ' Default label text is "DBSForm Returned From Contact Date".
        If UserGetLabelDsc("DBSFormReturnedFromContactDate", fieldLabel) = False Then fieldLabel = EnsembleViewModel.GetTextString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
        Return fieldLabel
    End Get
End Property
Public Property DBSFormReturnedFromContactDate_IsChecked As Boolean
    Get
        Return Me.DBSFormReturnedFromContactDate.HasValue
    End Get
    Set(ByVal value As Boolean)
        ' Tick state is derived from HasValue; setting it writes through the date property, which
        ' raises its own notifications when the date changes.
        Dim oldValue = Me.DBSFormReturnedFromContactDate.HasValue
        If value = False Then
            Me.DBSFormReturnedFromContactDate = Nothing
        Else
            Me.DBSFormReturnedFromContactDate = Date.Now.Date
        End If

        RaisePropertyChanged("DBSFormReturnedFromContactDate_IsChecked")
        RaisePropertyChanged("DBSFormReturnedFromContactDate_Visible")

        PropertyModified("DBSFormReturnedFromContactDate_IsChecked", oldValue, True)
    End Set
End Property
Public ReadOnly Property DBSFormReturnedFromContactDate_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("DBSFormReturnedFromContactDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case Else
                If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.GDPRForget Then
                    ' Hidden outside GDPRForget while the return date is unset.
                    If Me.DBSFormReturnedFromContactDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                End If
                Return True
        End Select
    End Get
End Property
Public ReadOnly Property DBSFormReturnedFromContactDate_ToolTip As String
    Get
        Dim result As String = UserDefinedToolTip("DBSFormReturnedFromContactDate")
        If result = "" Then result = $"Enter DBSFormReturnedFromContactDate"
        Return result
    End Get
End Property
''' <summary>
''' Free-text column of tblTeacher; the attribute carries a maxlength of 255.
''' </summary>
<VSEditor("tblTeacher", "DBSCheckNotes", maxlength:=255)>
Public Property DBSCheckNotes As String
    Get
        If Bootstrapper.isDesignMode Then Return "(DBSCheckNotes Value)"
        If ItemModel IsNot Nothing Then
            Return ItemModel.DBSCheckNotes
        Else
            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of String)("DBSCheckNotes")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(ByVal value As String)
        ' As with DBSCheckRef, a Nothing assignment is dropped without any notification or
        ' PropertyModified call.
        If value IsNot Nothing Then
            Dim oldValue = ItemModel.DBSCheckNotes
            If ChangePropertyValue(ItemModel.DBSCheckNotes, value, "DBSCheckNotes") Then
                RaisePropertyChanged("DBSCheckNotes")
            End If
            PropertyModified("DBSCheckNotes", oldValue, True)
        End If
    End Set
End Property
Public ReadOnly Property DBSCheckNotes_Label As String
    Get
        Dim fieldLabel As String = ""
        ' Default label text is "DBSCheck Notes".
        If UserGetLabelDsc("DBSCheckNotes", fieldLabel) = False Then fieldLabel = EnsembleViewModel.GetTextString("DBSCheckNotes", "DBSCheck Notes")
        Return fieldLabel
    End Get
End Property
Public ReadOnly Property DBSCheckNotes_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("DBSCheckNotes")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case Else
                If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.GDPRForget Then
                    ' Null and empty notes both count as unset here, so the field is hidden
                    ' outside GDPRForget until notes are entered.
                    If Me.DBSCheckNotes = "" Then
                        Return False
                    Else
                        Return True
                    End If
                End If
                Return True
        End Select
    End Get
End Property
Public ReadOnly Property DBSCheckNotes_ToolTip As String
    Get
        Dim result As String = UserDefinedToolTip("DBSCheckNotes")
        If result = "" Then result = $"Enter DBSCheckNotes"
        Return result
    End Get
End Property
''' <summary>
''' Renders the expiry date with the same culture-aware format, or a user formatter's text when one
''' handles BOPAExpires.
''' </summary>
Public ReadOnly Property BOPAExpires_Formatted As String
    Get
        Dim result As String = ""
        If Not UserGetFormattedValue("BOPAExpires", result) Then
            If Me.BOPAExpires.HasValue Then
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.BOPAExpires)
            End If
        End If
        Return result
    End Get
End Property
<VSEditor("tblTeacher", "BOPAExpires")>
Public Property BOPAExpires As Date?
    Get
        If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
        If ItemModel IsNot Nothing Then
            If ItemModel.BOPAExpires.HasValue Then
                Return ItemModel.BOPAExpires
            Else
                Return Nothing
            End If
        Else
            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of Date?)("BOPAExpires")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(ByVal value As Date?)
        ' Same write path as the other dates: capture old value, notify value and _Formatted only
        ' on change, then always call PropertyModified.
        Dim oldValue = ItemModel.BOPAExpires
        If ChangePropertyValue(ItemModel.BOPAExpires, value, "BOPAExpires") Then
            RaisePropertyChanged("BOPAExpires")
            RaisePropertyChanged("BOPAExpires_Formatted")
        End If
        PropertyModified("BOPAExpires", oldValue, True)
    End Set
End Property
Public ReadOnly Property BOPAExpires_Label As String
    Get
        Dim fieldLabel As String = ""
        ' Default label text is the bare field name, with no space inserted.
        If UserGetLabelDsc("BOPAExpires", fieldLabel) = False Then fieldLabel = EnsembleViewModel.GetTextString("BOPAExpires", "BOPAExpires")
        Return fieldLabel
    End Get
End Property
Public Property BOPAExpires_IsChecked As Boolean
    Get
        Return Me.BOPAExpires.HasValue
    End Get
    Set(ByVal value As Boolean)
        ' Ticking sets the expiry to today at midnight, overwriting any existing expiry; unticking
        ' clears it.
        Dim oldValue = Me.BOPAExpires.HasValue
        If value = False Then
            Me.BOPAExpires = Nothing
        Else
            Me.BOPAExpires = Date.Now.Date
        End If

        RaisePropertyChanged("BOPAExpires_IsChecked")
        RaisePropertyChanged("BOPAExpires_Visible")

        PropertyModified("BOPAExpires_IsChecked", oldValue, True)
    End Set
End Property
Public ReadOnly Property BOPAExpires_Visible As Boolean
    Get
        ' Tiered visibility rule, tested against BOPAExpires.
        Select Case UserCodeCheckVisibility("BOPAExpires")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case Else
                If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.GDPRForget Then
                    If Me.BOPAExpires Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                End If
                Return True
        End Select
    End Get
End Property
Public ReadOnly Property BOPAExpires_ToolTip As String
    Get
        Dim result As String = UserDefinedToolTip("BOPAExpires")
        If result = "" Then result = $"Enter BOPAExpires"
        Return result
    End Get
End Property
''' <summary>
''' Nullable Guid key column of tblTeacher; it has no _Formatted companion, so the setter raises
''' only its own notification.
''' </summary>
<VSEditor("tblTeacher", "BOPALocalAuthority")>
Public Property BOPALocalAuthority As Guid?
    Get
        If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        If ItemModel IsNot Nothing Then
            If ItemModel.BOPALocalAuthority.HasValue Then
                Return ItemModel.BOPALocalAuthority
            Else
                Return Nothing
            End If
        Else
            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of Guid?)("BOPALocalAuthority")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(ByVal value As Guid?)
        ' Pre-edit key is captured for PropertyModified before the write.
        Dim oldValue = ItemModel.BOPALocalAuthority
        If ChangePropertyValue(ItemModel.BOPALocalAuthority, value, "BOPALocalAuthority") Then
            RaisePropertyChanged("BOPALocalAuthority")
        End If
        PropertyModified("BOPALocalAuthority", oldValue, True)
    End Set
End Property
Public ReadOnly Property BOPALocalAuthority_Label As String
    Get
        Dim fieldLabel As String = ""
        ' Default label text is "BOPALocal Authority".
        If UserGetLabelDsc("BOPALocalAuthority", fieldLabel) = False Then fieldLabel = EnsembleViewModel.GetTextString("BOPALocalAuthority", "BOPALocal Authority")
        Return fieldLabel
    End Get
End Property
Public Property BOPALocalAuthority_IsChecked As Boolean
    Get
        ' Checked exactly when a key is stored.
        Return Me.BOPALocalAuthority.HasValue
    End Get
    Set(ByVal value As Boolean)
        Dim oldValue = Me.BOPALocalAuthority.HasValue
        ' Unticking clears the key through the BOPALocalAuthority setter.
        If value = False Then
            Me.BOPALocalAuthority = Nothing
        Else
            ' Ticking cannot create a key, so it picks from AvailableLocalAuthorityLK: an empty
            ' list shows a message and leaves the key as it was, otherwise the first entry is
            ' assigned through BOPALocalAuthority_LocalAuthorityLK and that property's
            ' notification is raised.
            If AvailableLocalAuthorityLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & BOPALocalAuthority_Label, "No 'Local Authoritys' found. Please close this form and define at least one 'Local Authority' in order to select this option")
            Else
                Me.BOPALocalAuthority_LocalAuthorityLK = AvailableLocalAuthorityLK(0)
                RaisePropertyChanged("BOPALocalAuthority_LocalAuthorityLK")
            End If
        End If

        ' Raised in every branch, including the empty-list message, so a bound tick box re-reads
        ' its real state from HasValue.
        RaisePropertyChanged("BOPALocalAuthority_IsChecked")
        RaisePropertyChanged("BOPALocalAuthority_Visible")

        PropertyModified("BOPALocalAuthority_IsChecked", oldValue, True)
    End Set
End Property
Public ReadOnly Property BOPALocalAuthority_Visible As Boolean
    Get
        ' Tiered visibility rule, tested against the stored key.
        Select Case UserCodeCheckVisibility("BOPALocalAuthority")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case Else
                If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.GDPRForget Then
                    If Me.BOPALocalAuthority Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                End If
                Return True
        End Select
    End Get
End Property
Public ReadOnly Property BOPALocalAuthority_ToolTip As String
    Get
        Dim result As String = UserDefinedToolTip("BOPALocalAuthority")
        ' Falls back to "Enter BOPALocalAuthority" when no user tooltip exists.
        If result = "" Then result = $"Enter BOPALocalAuthority"
        Return result
    End Get
End Property
''' <summary>
''' String column of tblTeacher; the attribute carries a maxlength of 20.
''' </summary>
<VSEditor("tblTeacher", "NINumber", maxlength:=20)>
Public Property NINumber As String
    Get
        If Bootstrapper.isDesignMode Then Return "(NINumber Value)"
        If ItemModel IsNot Nothing Then
            Return ItemModel.NINumber
        Else
            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of String)("NINumber")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(ByVal value As String)
        ' A Nothing assignment is ignored with no write or notification.
        If value IsNot Nothing Then
            Dim oldValue = ItemModel.NINumber
            If ChangePropertyValue(ItemModel.NINumber, value, "NINumber") Then
                RaisePropertyChanged("NINumber")
            End If
            PropertyModified("NINumber", oldValue, True)
        End If
    End Set
End Property
Public ReadOnly Property NINumber_Label As String
    Get
        Dim fieldLabel As String = ""
        ' Default label text is "NINumber".
        If UserGetLabelDsc("NINumber", fieldLabel) = False Then fieldLabel = EnsembleViewModel.GetTextString("NINumber", "NINumber")
        Return fieldLabel
    End Get
End Property
Public ReadOnly Property NINumber_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("NINumber")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case Else
                If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.GDPRForget Then
                    ' Null and empty values both hide the field outside GDPRForget mode.
                    If Me.NINumber = "" Then
                        Return False
                    Else
                        Return True
                    End If
                End If
                Return True
        End Select
    End Get
End Property
Public ReadOnly Property NINumber_ToolTip As String
    Get
        ' Falls back to "Enter NINumber" when no user tooltip exists.
        Dim result As String = UserDefinedToolTip("NINumber")
        If result = "" Then result = $"Enter NINumber"
        Return result
    End Get
End Property

End Class
