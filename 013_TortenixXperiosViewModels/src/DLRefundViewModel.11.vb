' Presents a refund record's fields to a bound view. Each value property reads from a fixed
' design-time value first, then from the typed ItemModel, then from LKDLRefundViewModel through
' GetValue. Writes go only into ItemModel: they raise change notifications and set the modified
' flags on the model, the parent collection and this view model, then report the earlier value to
' PropertyModified. The _Label, _Visible, _ToolTip and _Formatted companions ask the user-level
' hooks (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue)
' first and use built-in defaults only when those give nothing. The _IsChecked properties turn an
' optional field on or off by assigning through the value properties.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

#Region "ViewModels"
Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel
    ''' <summary>
    ''' Typed access to ItemModelBase: reading returns what the base holds, and writing replaces it,
    ''' so every field accessor below acts on that one shared model object.
    ''' </summary>
    Public Property ItemModel As Xperios.Models.DLRefundModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Xperios.Models.DLRefundModel)
            ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblDLRefund", "AuthorisedBy")>
    Public Property AuthorisedBy As Guid?
        Get
            ' The source is chosen in a fixed order: design mode, then ItemModel, then
            ' LKDLRefundViewModel. A later source is reached only when every earlier one is
            ' absent.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' When ItemModel exists but its AuthorisedBy is empty, the LK branch is skipped
                ' because it is an ElseIf. Control falls to the final Return, so the result is an
                ' empty Guid? even if the LK row holds a value.
                If ItemModel.AuthorisedBy.HasValue Then
                    Return ItemModel.AuthorisedBy
                End If
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                ' LKDLRefundViewModel is read only when there is no ItemModel, and the column is
                ' fetched by its name string. Renaming the column requires changing this literal.
                Return LKDLRefundViewModel.GetValue(Of Guid?)("AuthorisedBy")
            End If
            Return New Guid?
        End Get
        Set(value As Guid?)
            ' Assignment writes through ItemModel only. With no model the new value is dropped,
            ' and the LK source is never written.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' below receives the value from before the change rather than the new one.
                Dim cur As Guid? = ItemModel.AuthorisedBy
                ' The notifications fire only when ChangePropertyValue returns True.
                ' AuthorisedBy_Visible is included because, in ShowWithValueOnly mode, its result
                ' depends on whether AuthorisedBy has a value.
                If (ChangePropertyValue(Of Guid?)(ItemModel.AuthorisedBy, value, "AuthorisedBy")) Then
                    RaisePropertyChanged("AuthorisedBy")
                    RaisePropertyChanged("AuthorisedBy_Visible")
                    RaisePropertyChanged("AuthorisedBy_AuthorisedByLK")
                End If
                ' These flag updates and the PropertyModified call run on every assignment while a
                ' model exists, whatever ChangePropertyValue returned; only the notifications
                ' above depend on that result.
                ItemModel.MarkAsModified()
                ' The dirty state reaches the parent collection only while this item is Attached.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)("AuthorisedBy", cur, True)
            End If

        End Set
    End Property
    Public ReadOnly Property AuthorisedBy_Label As String
        Get
            Dim str_Label As String = ""
            ' A label supplied by UserGetLabelDsc wins. Otherwise XperiosLanguage is asked, with
            ' the field name and an English text.
            If UserGetLabelDsc("AuthorisedBy", str_Label) = False Then
                str_Label = XperiosLanguage.GetLanguageString("AuthorisedBy", "Authorised By")
            End If
            Return str_Label

        End Get
    End Property
    Public Property AuthorisedBy_IsChecked As Boolean
        Get
            Return AuthorisedBy.HasValue
        End Get
        Set(value As Boolean)
            ' The checkbox state is derived from AuthorisedBy.HasValue, so it is captured before
            ' any assignment and passed to PropertyModified as the old value.
            Dim cur As Boolean = AuthorisedBy.HasValue
            If value = False Then
                AuthorisedBy = Nothing
            Else
                ' Checking the box with an empty AvailableUserLK only shows a message and assigns
                ' nothing. AuthorisedBy stays empty, so the getter still reports False after the
                ' notifications below.
                If AvailableUserLK.Count = 0 Then
                    DisplayMessage("Select " & AuthorisedBy_Label, "No 'Users' found. Please close this form and define at least one 'User' in order to select this option")
                Else
                    ' With at least one user available, the first entry in AvailableUserLK is
                    ' selected through AuthorisedBy_UserLK. For example, with three users the one
                    ' at index 0 is chosen.
                    AuthorisedBy_UserLK = AvailableUserLK(0)
                    RaisePropertyChanged("AuthorisedBy_UserLK")
                End If
            End If

            ' These are raised on every set, including the no-users path, so a bound checkbox
            ' re-reads its state and reverts when nothing was assigned.
            RaisePropertyChanged("AuthorisedBy_IsChecked")
            RaisePropertyChanged("AuthorisedBy_Visible")
            PropertyModified(Of Boolean)("AuthorisedBy_IsChecked", cur, True)
        End Set
    End Property
    Public ReadOnly Property AuthorisedBy_Visible As Boolean
        Get
            ' The user-level visibility hook decides first: Hide gives False, Show gives True, and
            ' Automatic applies the view-mode rule below.
            Select Case UserCodeCheckVisibility("AuthorisedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    'Visibility logic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowWithValueOnly Then
                        ' In ShowWithValueOnly mode the field is hidden while AuthorisedBy is
                        ' empty; every other view mode shows it.
                        If AuthorisedBy.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    ' Any result from the hook other than the three handled values hides the
                    ' field.
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property AuthorisedBy_ToolTip As String
        Get
            ' A user-defined tooltip is returned as is. Without one the result is an empty string.
            Dim cToolTip As String = UserDefinedToolTip("AuthorisedBy")
            If cToolTip = "" Then
                cToolTip = ""
            End If
            Return cToolTip
        End Get
    End Property

    Public ReadOnly Property AuthorisedDate_Formatted As String
        Get
            Dim cFormatted As String = ""
            ' A user-supplied formatted text takes precedence. Otherwise the built-in date pattern
            ' is applied.
            If UserGetFormattedValue("AuthorisedDate", cFormatted) = False Then
                ' The pattern is a two-digit day, an abbreviated month name taken from the current
                ' UI culture, and a two-digit year. An empty date leaves the result as an empty
                ' string.
                If AuthorisedDate.HasValue Then cFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuthorisedDate)
            End If
            Return cFormatted
        End Get
    End Property
    <VSEditor("tblDLRefund", "AuthorisedDate")>
    Public Property AuthorisedDate As Date?
        Get
            If IsDesignMode Then
                ' In design mode a fixed date is returned, parsed by CDate under the current
                ' culture.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.AuthorisedDate.HasValue Then
                    Return ItemModel.AuthorisedDate
                End If
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of Date?)("AuthorisedDate")
            End If
            Return New Date?
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim cur As Date? = ItemModel.AuthorisedDate
                ' AuthorisedDate_Formatted is notified together with the value, so the displayed
                ' text refreshes whenever the date changes.
                If (ChangePropertyValue(Of Date?)(ItemModel.AuthorisedDate, value, "AuthorisedDate")) Then
                    RaisePropertyChanged("AuthorisedDate")
                    RaisePropertyChanged("AuthorisedDate_Formatted")
                    RaisePropertyChanged("AuthorisedDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date?)("AuthorisedDate", cur, True)
            End If

        End Set
    End Property
    Public ReadOnly Property AuthorisedDate_Label As String
        Get
            Dim str_Label As String = ""
            If UserGetLabelDsc("AuthorisedDate", str_Label) = False Then
                str_Label = XperiosLanguage.GetLanguageString("AuthorisedDate", "Authorised Date")
            End If
            Return str_Label

        End Get
    End Property
    Public Property AuthorisedDate_IsChecked As Boolean
        Get
            Return AuthorisedDate.HasValue
        End Get
        Set(value As Boolean)
            ' The old checked state is read before the assignment below changes AuthorisedDate.
            Dim cur As Boolean = AuthorisedDate.HasValue
            If value = False Then
                AuthorisedDate = Nothing
            Else
                ' Checking the box stamps today's local date with the time part cleared. For
                ' example, checking it in the afternoon stores midnight at the start of that day.
                AuthorisedDate = Date.Now.Date
            End If
            RaisePropertyChanged("AuthorisedDate_IsChecked")
            RaisePropertyChanged("AuthorisedDate_Visible")
            PropertyModified(Of Boolean)("AuthorisedDate_IsChecked", cur, True)
        End Set
    End Property
    Public ReadOnly Property AuthorisedDate_Visible As Boolean
        Get
            ' Same rule as AuthorisedBy_Visible: in ShowWithValueOnly mode an empty AuthorisedDate
            ' hides the field.
            Select Case UserCodeCheckVisibility("AuthorisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    'Visibility logic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowWithValueOnly Then
                        If AuthorisedDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property AuthorisedDate_ToolTip As String
        Get
            Dim cToolTip As String = UserDefinedToolTip("AuthorisedDate")
            If cToolTip = "" Then
                cToolTip = ""
            End If
            Return cToolTip
        End Get
    End Property

    <VSEditor("tblDLRefund", "CreatedBy")>
    Public Property CreatedBy As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' CreatedBy is not nullable, so the model's value is returned directly with no
                ' HasValue test.
                Return ItemModel.CreatedBy
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of Guid)("CreatedBy")
            End If
            ' Reached only when neither a model nor an LK source exists; it yields a default Guid
            ' structure.
            Return New Guid
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim cur As Guid = ItemModel.CreatedBy
                If (ChangePropertyValue(Of Guid)(ItemModel.CreatedBy, value, "CreatedBy")) Then
                    RaisePropertyChanged("CreatedBy")
                    ' The CreatedBy_CreatedByLK notification lets any binding on that property
                    ' re-read it after CreatedBy changes.
                    RaisePropertyChanged("CreatedBy_CreatedByLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("CreatedBy", cur, True)
            End If

        End Set
    End Property
    Public ReadOnly Property CreatedBy_Label As String
        Get
            Dim str_Label As String = ""
            If UserGetLabelDsc("CreatedBy", str_Label) = False Then
                str_Label = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return str_Label

        End Get
    End Property
    Public ReadOnly Property CreatedBy_Visible As Boolean
        Get
            ' Under Automatic both view-mode branches return True, so CreatedBy is shown in every
            ' view mode unless the hook says Hide or returns an unhandled value.
            Select Case UserCodeCheckVisibility("CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    'Visibility logic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowWithValueOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property CreatedBy_ToolTip As String
        Get
            Dim cToolTip As String = UserDefinedToolTip("CreatedBy")
            If cToolTip = "" Then
                cToolTip = ""
            End If
            Return cToolTip
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base ContactLedgerViewModel member, so code that holds the base type reads and
    ''' writes this record's Debtor through ItemModel.
    ''' </summary>
    Public Overrides Property Debtor As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Debtor
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of Guid)("Debtor")
            End If
            Return New Guid
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim cur As Guid = ItemModel.Debtor
                If (ChangePropertyValue(Of Guid)(ItemModel.Debtor, value, "Debtor")) Then
                    RaisePropertyChanged("Debtor")
                    ' Debtor_DebtorLK is notified alongside Debtor so that bindings on it refresh
                    ' when the Guid changes.
                    RaisePropertyChanged("Debtor_DebtorLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("Debtor", cur, True)
            End If

        End Set
    End Property
    Public Overrides ReadOnly Property Debtor_Label As String
        Get
            Dim str_Label As String = ""
            If UserGetLabelDsc("Debtor", str_Label) = False Then
                str_Label = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return str_Label

        End Get
    End Property
    Public Overrides ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    'Visibility logic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowWithValueOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public Overrides ReadOnly Property Debtor_ToolTip As String
        Get
            Dim cToolTip As String = UserDefinedToolTip("Debtor")
            If cToolTip = "" Then
                cToolTip = ""
            End If
            Return cToolTip
        End Get
    End Property

    Public Overrides Property InvoiceTransID As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InvoiceTransID
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of Guid)("InvoiceTransID")
            End If
            Return New Guid
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim cur As Guid = ItemModel.InvoiceTransID
                ' Only InvoiceTransID itself is notified; none of its companion properties is
                ' raised here.
                If (ChangePropertyValue(Of Guid)(ItemModel.InvoiceTransID, value, "InvoiceTransID")) Then
                    RaisePropertyChanged("InvoiceTransID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("InvoiceTransID", cur, True)
            End If

        End Set
    End Property
    Public Overrides ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim str_Label As String = ""
            If UserGetLabelDsc("InvoiceTransID", str_Label) = False Then
                str_Label = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return str_Label

        End Get
    End Property
    Public Overrides ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            ' Automatic returns True in both branches, so InvoiceTransID is shown in every view
            ' mode unless the hook hides it.
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    'Visibility logic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowWithValueOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public Overrides ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim cToolTip As String = UserDefinedToolTip("InvoiceTransID")
            If cToolTip = "" Then
                ' Unlike most tooltips in this file, the fallback asks XperiosLanguage for an
                ' "InvoiceTransID_ToolTip" entry, passing an empty default text.
                cToolTip = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "")
            End If
            Return cToolTip
        End Get
    End Property

    Public Overrides Property Narrative As String
        Get
            If IsDesignMode Then
                Return "(Narrative Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Narrative
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of String)("Narrative")
            End If
            ' With no model and no LK source, Narrative is Nothing rather than an empty string.
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: no change, no flags and no PropertyModified
            ' call. An empty string is accepted and goes through the normal path.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim cur As String = ItemModel.Narrative
                    If (ChangePropertyValue(Of String)(ItemModel.Narrative, value, "Narrative")) Then
                        RaisePropertyChanged("Narrative")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)("Narrative", cur, True)
                End If

            End If

        End Set
    End Property
    Public Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim str_Label As String = ""
            If UserGetLabelDsc("Narrative", str_Label) = False Then
                str_Label = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return str_Label

        End Get
    End Property
    Public Overrides ReadOnly Property Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    'Visibility logic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowWithValueOnly Then
                        ' In VB, Nothing = "" is True, so a narrative that is Nothing is hidden in
                        ' ShowWithValueOnly mode just like an empty one.
                        If Narrative = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public Overrides ReadOnly Property Narrative_ToolTip As String
        Get
            Dim cToolTip As String = UserDefinedToolTip("Narrative")
            If cToolTip = "" Then
                cToolTip = ""
            End If
            Return cToolTip
        End Get
    End Property

    Public Overrides ReadOnly Property Status_Formatted As String
        Get
            Dim cFormatted As String = ""
            If UserGetFormattedValue("Status", cFormatted) = False Then
                ' Status holds a one-letter code. The five known letters map to display words, and
                ' any other code yields an empty string.
                Select Case Status
                    ' VB string comparison treats Nothing and "" as equal, so this case catches
                    ' both a missing and an empty status.
                    Case Nothing
                        cFormatted = ""
                    Case "A"
                        cFormatted = "Authorised"
                    Case "C"
                        cFormatted = "Creating"
                    Case "F"
                        cFormatted = "Failed"
                    Case "P"
                        cFormatted = "Pending"
                    Case "R"
                        cFormatted = "Rejected"
                    Case Else
                        cFormatted = ""
                End Select
            End If
            Return cFormatted
        End Get
    End Property
    Public Overrides Property Status As String
        Get
            If IsDesignMode Then
                ' In design mode the status is "A", so the formatted text shows "Authorised".
                Return "A"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Status
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of String)("Status")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' As with Narrative, assigning Nothing leaves the status untouched and raises nothing.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim cur As String = ItemModel.Status
                    If (ChangePropertyValue(Of String)(ItemModel.Status, value, "Status")) Then
                        RaisePropertyChanged("Status")
                        ' Status_Formatted is raised with Status because its text is derived from
                        ' the code.
                        RaisePropertyChanged("Status_Formatted")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)("Status", cur, True)
                End If

            End If

        End Set
    End Property
    Public Overrides ReadOnly Property Status_Label As String
        Get
            Dim str_Label As String = ""
            If UserGetLabelDsc("Status", str_Label) = False Then
                str_Label = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return str_Label

        End Get
    End Property
    Public Overrides ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    'Visibility logic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowWithValueOnly Then
                        ' A status that is Nothing also compares equal to "", so it is hidden in
                        ' ShowWithValueOnly mode.
                        If Status = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Visibility of an individual status option is keyed as "Status_" plus the option name.
    ''' Automatic always shows the option, ignoring ViewMode.
    ''' </summary>
    Public ReadOnly Property Status_Authorised_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Authorised")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Same per-option rule as Status_Authorised_Visible, keyed "Status_Creating".
    ''' </summary>
    Public ReadOnly Property Status_Creating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Creating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Same per-option rule, keyed "Status_Failed".
    ''' </summary>
    Public ReadOnly Property Status_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Same per-option rule, keyed "Status_Pending".
    ''' </summary>
    Public ReadOnly Property Status_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Same per-option rule, keyed "Status_Rejected".
    ''' </summary>
    Public ReadOnly Property Status_Rejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Rejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            Dim cToolTip As String = UserDefinedToolTip("Status")
            If cToolTip = "" Then
                ' Without a user tooltip, a language entry is looked up with a default text of one
                ' line per code, joined by vbCrLf.
                cToolTip = XperiosLanguage.GetLanguageString("Status_ToolTip", "A-Active" & vbCrLf & "P-Pending" & vbCrLf & "R-Rejected")
            End If
            Return cToolTip
        End Get
    End Property

    Public ReadOnly Property TransDate_Formatted As String
        Get
            Dim cFormatted As String = ""
            If UserGetFormattedValue("TransDate", cFormatted) = False Then
                ' TransDate is formatted with the same culture and pattern as
                ' AuthorisedDate_Formatted, but with no HasValue test.
                cFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
            End If
            Return cFormatted
        End Get
    End Property

End Class
#End Region
