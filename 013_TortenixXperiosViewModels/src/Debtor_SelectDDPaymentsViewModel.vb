' Presents one direct debit payment record, with its debtor's contact details, as a bindable list
' row. Each field has a value property that reads from and writes to ItemModel. It also has label,
' tooltip and visibility properties that ask user-code hooks first and fall back to language
' strings or built-in defaults. Amounts and dates add formatted text, and the nullable dates and
' the receipt ID add a checkbox property. The constructor links the row to its parent collection,
' adds it to the parent's VmList when attached, then calls InitialiseViewModel. An edit flows from
' a setter into the model, sets modified flags on the model, the row and an attached collection,
' and raises change notifications, while RefreshVisibility re-announces every _Visible property at
' once.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' One row of the direct debit payment list. Each field of the record model is exposed with a
''' label, a tooltip, a visibility rule and, for amounts and dates, formatted text. Setters write
''' through to ItemModel and flag the model, this row and, when attached, the parent collection as
''' modified.
''' </summary>
Public Class Debtor_SelectDDPaymentsViewModel
    Inherits ListItemBaseViewModel


    ''' <summary>
    ''' A typed view of ParentListCollection. It is Nothing for rows built in design mode.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Debtor_SelectDDPaymentsViewModelCollection
        Get
            ' The setters reach the collection through this property only when Attached is True.
            ' The constructor assigns ParentListCollection before it sets Attached, so an attached
            ' row built by that constructor finds its parent here.
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' A typed view of ItemModelBase. Field getters return placeholders in design mode and empty
    ''' defaults while it is Nothing, and every setter does nothing without it.
    ''' </summary>
    Public Property ItemModel As Debtor_SelectDDPaymentsModel
        Get
            ' Field getters and setters read this property afresh on each call instead of caching
            ' the model, so replacing the model switches every field to the new record on their
            ' next read.
            Return ItemModelBase
        End Get

        Set(value As Debtor_SelectDDPaymentsModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The setter does not check MaxLength; a value of any length is passed on to the model.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public Property AddressLine1 As String
        Get
            Dim result As String
            ' Design mode returns a fixed placeholder so a designer surface has text to show
            ' without any model.
            If Bootstrapper.IsDesignMode Then
                result = "(AddressLine1 Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' A null field on the model is passed through as Nothing.
                result = ItemModel.AddressLine1
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' A Nothing value is dropped outright, so nothing is written, raised or flagged, and
            ' clearing a text field needs an empty string instead. The assignment is likewise
            ' dropped when there is no model.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Read before the assignment so PropertyModified receives the value as it stood
                ' before this edit.
                Dim oldValue As String = ItemModel.AddressLine1
                ' ChangePropertyValue's result only decides whether change notification is raised.
                ' The model, this row and, when attached, the parent collection are flagged
                ' modified on every assignment that reaches this block, even when the new value
                ' equals the old one.
                If ChangePropertyValue(ItemModel.AddressLine1, value, "AddressLine1") Then
                    ' Only the value itself is announced. AddressLine1_Visible depends on whether
                    ' the text is empty, but it is not raised here, so a change to or from an
                    ' empty address shows only after RefreshVisibility runs.
                    RaisePropertyChanged("AddressLine1")
                End If
                ' The record model carries its own modified flag, separate from this row's
                ' Modified flag set below, so both the record and its view model report the
                ' pending change.
                ItemModel.MarkAsModified()
                ' A detached row, built with Attach False, never marks the collection modified;
                ' only the model and this row are flagged.
                If Attached Then
                    ' This reads the ParentCollection property, not the constructor parameter, so
                    ' it depends on ParentListCollection having been set for every attached row.
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Logged last, with the old value captured before ChangePropertyValue ran. Every
                ' setter in this class passes True as the final argument.
                PropertyModified("AddressLine1", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gives the caption shown beside the AddressLine1 editor. Both the hook and the language
    ''' lookup are keyed by the bare field name.
    ''' </summary>
    Public ReadOnly Property AddressLine1_Label As String
        Get
            ' Starts empty, so if the hook returns True without supplying text, the caption is an
            ' empty string rather than Nothing.
            Dim result As String = ""
            ' When UserGetLabelDsc returns True it has written the label into result. Otherwise
            ' the language string for the field key is used, with the English text as the default.
            If Not UserGetLabelDsc("AddressLine1", result) Then
                result = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read rather than stored, so it reflects the current model value, view
    ''' mode and user rules whenever a binding asks.
    ''' </summary>
    Public ReadOnly Property AddressLine1_Visible As Boolean
        Get
            Dim result As Boolean
            ' A user-code answer of Hide or Show always wins. Notspecified falls back to the
            ' default rule: in view mode 0 an empty value hides the field, and in any other mode
            ' it is always shown. Any other answer hides the field.
            Select Case UserCodeCheckVisibility("AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In Visual Basic a string compared with "" also matches Nothing, so a
                        ' null field or a missing model hides the address in view mode 0 just as
                        ' an empty string does.
                        If AddressLine1 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The language key adds a _ToolTip suffix to the field name, which keeps tooltip translations
    ''' apart from the label translation keyed by the bare name.
    ''' </summary>
    Public ReadOnly Property AddressLine1_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AddressLine1")
            ' A user tooltip of "" or Nothing both fall back to the translated default, because in
            ' Visual Basic Nothing compares equal to "".
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AddressLine1_ToolTip", "Enter Address Line 1")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the fields tagged with a table name, this editor attribute names only the ContactName
    ''' column and a 100-character limit, and the setter below does not enforce that limit.
    ''' </summary>
    <VSEditor("", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            Dim result As String
            ' Follows the same three-way read as AddressLine1: a placeholder in design mode, the
            ' model value when a model exists, and Nothing otherwise.
            If Bootstrapper.IsDesignMode Then
                result = "(ContactName Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.ContactName
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' An empty string passes this guard and is written to the model. After that,
            ' ContactName_Visible in view mode 0 turns False once visibility is refreshed.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ContactName
                If ChangePropertyValue(ItemModel.ContactName, value, "ContactName") Then
                    RaisePropertyChanged("ContactName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ContactName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim result As String = ""
            ' The hook is asked before the language table for every label, so user code can
            ' override this caption without any change to the translations.
            If Not UserGetLabelDsc("ContactName", result) Then
                result = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Dim result As Boolean
            ' The user hook is consulted on every read. A hook whose answer changes therefore
            ' takes effect the next time the binding re-reads, for example after
            ' RefreshVisibility.
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' This compares this class's ContactName property, not the model field
                        ' directly. In design mode it reads the placeholder text, which is not
                        ' empty, so the field shows.
                        If ContactName = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ContactName")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ContactName_ToolTip", "Enter Contact Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Tagged to tblDebtor with a 60-character limit. As with the other string setters, the limit
    ''' is not checked when a value is assigned.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public Property DDAccountName As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(DDAccountName Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DDAccountName
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' A detached row still writes through to its model and flags the model and itself.
            ' Only the collection flag depends on Attached.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DDAccountName
                If ChangePropertyValue(ItemModel.DDAccountName, value, "DDAccountName") Then
                    RaisePropertyChanged("DDAccountName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DDAccountName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DDAccountName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DDAccountName", result) Then
                result = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DDAccountName_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A name made only of spaces is not equal to "", so it keeps the field
                        ' visible in view mode 0.
                        If DDAccountName = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DDAccountName_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DDAccountName")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DDAccountName_ToolTip", "Enter DDAccount Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Declared as text with an 8-character limit, so leading zeros in an account number are kept
    ''' exactly as entered rather than lost to a numeric conversion.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public Property DDAccountNo As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(DDAccountNo Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DDAccountNo
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' No format check happens here. Digits, letters or a value longer than 8 characters
            ' all go to ChangePropertyValue as given.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DDAccountNo
                If ChangePropertyValue(ItemModel.DDAccountNo, value, "DDAccountNo") Then
                    RaisePropertyChanged("DDAccountNo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DDAccountNo", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DDAccountNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DDAccountNo", result) Then
                result = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DDAccountNo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Because the account number is a string, "0" counts as present and shows
                        ' the field. A zero amount, by contrast, hides DDAmount.
                        If DDAccountNo = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DDAccountNo_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DDAccountNo")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DDAccountNo_ToolTip", "Enter DDAccount No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Read-only display text with no setter. Edits must go through DDAmount, whose setter raises
    ''' this property's change notification.
    ''' </summary>
    Public ReadOnly Property DDAmount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("DDAmount", result) Then
                ' "{0:c}" with no format provider uses the thread's current culture, so 1234.5
                ' gives "£1,234.50" under en-GB. The date fields are formatted with the UI culture
                ' instead, and the two cultures can differ.
                result = String.Format("{0:c}", DDAmount)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute for this numeric field gives only its table and column, with no
    ''' MaxLength.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public Property DDAmount As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                ' Design mode uses 1, so the designer shows non-zero currency text and, under the
                ' default rule, a visible field.
                result = 1D
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DDAmount
            Else
                ' A missing model reads as zero, which the formatted text shows as a zero currency
                ' amount such as £0.00 under en-GB, and which hides the field in view mode 0.
                result = 0D
            End If
            Return result
        End Get
        Set(value As Decimal)
            ' A Decimal cannot be Nothing, so this setter has no null guard and every assignment
            ' made while a model exists is applied and flagged.
            If ItemModel IsNot Nothing Then
                ' Captured before the change so the log keeps the previous amount. For example,
                ' editing 10.00 to 12.50 logs 10.00 as the old value.
                Dim oldValue As Decimal = ItemModel.DDAmount
                If ChangePropertyValue(ItemModel.DDAmount, value, "DDAmount") Then
                    ' The formatted text is raised together with the amount so the display follows
                    ' the edit. DDAmount_Visible is not raised here and is re-read when
                    ' RefreshVisibility runs.
                    RaisePropertyChanged("DDAmount")
                    RaisePropertyChanged("DDAmount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DDAmount", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DDAmount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DDAmount", result) Then
                result = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DDAmount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Zero counts as empty, so in view mode 0 an amount of 0.00 hides the
                        ' field while 0.01 shows it. With no model the getter returns 0, so the
                        ' field is hidden then too.
                        If DDAmount = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DDAmount_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DDAmount")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DDAmount_ToolTip", "Enter DDAmount")
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public Property DDRef As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(DDRef Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DDRef
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' The setter trims nothing and changes no case, so " ABC" and "ABC" are distinct
            ' references when they reach ChangePropertyValue.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DDRef
                If ChangePropertyValue(ItemModel.DDRef, value, "DDRef") Then
                    RaisePropertyChanged("DDRef")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DDRef", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DDRef_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DDRef", result) Then
                ' The key and the English default are both "DDRef", so an untranslated label shows
                ' that text as it stands.
                result = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DDRef_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If DDRef = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DDRef_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DDRef")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DDRef_ToolTip", "Enter DDRef")
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public Property DDSortCode As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(DDSortCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DDSortCode
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' The sort code is handled as plain text, and no separators such as hyphens are added
            ' or removed before it is passed on. The 8-character limit is not applied here.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DDSortCode
                If ChangePropertyValue(ItemModel.DDSortCode, value, "DDSortCode") Then
                    RaisePropertyChanged("DDSortCode")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DDSortCode", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DDSortCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DDSortCode", result) Then
                result = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DDSortCode_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If DDSortCode = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DDSortCode_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DDSortCode")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DDSortCode_ToolTip", "Enter DDSort Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Display text only. The date is read through the DDStartDate property, so design mode formats
    ''' the fixed placeholder date instead of any model value.
    ''' </summary>
    Public ReadOnly Property DDStartDate_Formatted As String
        Get
            Dim result As String = ""
            ' When the user formatter returns True its text is used as it stands, even if the date
            ' is null.
            If Not UserGetFormattedValue("DDStartDate", result) Then
                ' For a date on the 5th of a month, the text starts "05-", then the UI culture's
                ' month abbreviation, a hyphen and the last two digits of the year.
                If DDStartDate.HasValue Then
                    ' The pattern gives a two-digit day, the UI culture's abbreviated month name
                    ' and a two-digit year, joined by hyphens. A null date leaves the empty
                    ' string.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DDStartDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so a payment can have no start date. Unlike the string setters, this setter has no
    ''' Nothing guard, so Nothing is accepted and clears the date.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public Property DDStartDate As DateTime?
        Get
            Dim result As DateTime?
            If Bootstrapper.IsDesignMode Then
                ' With a fixed design-mode date, the formatted text has something to show and the
                ' checkbox reads as checked.
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' A present date is passed through and a missing one becomes Nothing, so callers
                ' get the same value the model holds.
                If ItemModel.DDStartDate.HasValue Then
                    result = ItemModel.DDStartDate
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As DateTime?)
            ' A model is the only precondition. Assigning Nothing clears the date and is flagged
            ' and logged like any other edit.
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime? = ItemModel.DDStartDate
                ' DDStartDate_Visible is raised here because its default rule depends on whether a
                ' date is present.
                If ChangePropertyValue(ItemModel.DDStartDate, value, "DDStartDate") Then
                    RaisePropertyChanged("DDStartDate")
                    RaisePropertyChanged("DDStartDate_Formatted")
                    RaisePropertyChanged("DDStartDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The old value can be Nothing, so the log can record a date being set for the
                ' first time.
                PropertyModified("DDStartDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DDStartDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DDStartDate", result) Then
                result = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This property has no field of its own. Both the getter and the setter work only through
    ''' DDStartDate.
    ''' </summary>
    Public Property DDStartDate_IsChecked As Boolean
        Get
            ' The checkbox mirrors the nullable date: it is checked exactly when a date is set.
            Return DDStartDate.HasValue
        End Get
        Set(value As Boolean)
            ' Taken before the change, so the checkbox log entry records whether a date was
            ' present beforehand.
            Dim oldValue As Boolean = DDStartDate.HasValue
            ' Checking always writes today's local date with the time at midnight, replacing any
            ' date already set; unchecking clears the date. The DDStartDate setter does the
            ' modified flagging for the date itself.
            If value Then
                ' Because this goes through the DDStartDate setter, that setter raises the
                ' notifications for the date, its formatted text and its visibility when the value
                ' really changes.
                DDStartDate = DateTime.Now.Date
            Else
                ' With no model, the DDStartDate setter drops this assignment. The checkbox
                ' notifications below are still raised, and the getter keeps returning False.
                DDStartDate = Nothing
            End If
            ' Raised even when the DDStartDate setter found nothing to change, so the checkbox
            ' binding always re-reads its state.
            RaisePropertyChanged("DDStartDate_IsChecked")
            ' Raised here as well as in the DDStartDate setter, which covers a click that leaves
            ' the date unchanged.
            RaisePropertyChanged("DDStartDate_Visible")
            ' Recorded under the checkbox's own name as well as the DDStartDate change logged by
            ' the setter.
            PropertyModified("DDStartDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DDStartDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In view mode 0 this follows the checkbox: unchecked means no date and a
                        ' hidden field, and checked means a date and a shown field.
                        If Not DDStartDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DDStartDate_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DDStartDate")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DDStartDate_ToolTip", "Enter DDStart Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DDSubmittedAmount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("DDSubmittedAmount", result) Then
                ' Uses the same current-culture currency format as DDAmount, so design mode's
                ' value of 1 shows as £1.00 under en-GB.
                result = String.Format("{0:c}", DDSubmittedAmount)
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public Property DDSubmittedAmount As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DDSubmittedAmount
            Else
                result = 0D
            End If
            Return result
        End Get
        Set(value As Decimal)
            ' Every assignment is applied while a model exists, zero included.
            ' DDSubmittedAmount_Visible is not raised below, so a change to or from zero shows
            ' only after RefreshVisibility.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.DDSubmittedAmount
                If ChangePropertyValue(ItemModel.DDSubmittedAmount, value, "DDSubmittedAmount") Then
                    RaisePropertyChanged("DDSubmittedAmount")
                    RaisePropertyChanged("DDSubmittedAmount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DDSubmittedAmount", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DDSubmittedAmount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DDSubmittedAmount", result) Then
                result = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DDSubmittedAmount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Only exactly zero hides the field in view mode 0. A negative amount such
                        ' as -5.00 is not zero, so the field stays visible.
                        If DDSubmittedAmount = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DDSubmittedAmount_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DDSubmittedAmount")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DDSubmittedAmount_ToolTip", "Enter DDSubmitted Amount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DDSubmittedDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("DDSubmittedDate", result) Then
                If DDSubmittedDate.HasValue Then
                    ' Same dd-MMM-yy pattern and UI culture as the start date, so the two dates
                    ' read alike in the row.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DDSubmittedDate)
                End If
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public Property DDSubmittedDate As DateTime?
        Get
            Dim result As DateTime?
            If Bootstrapper.IsDesignMode Then
                ' Same placeholder as DDStartDate, so in a designer both dates show identical
                ' text.
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DDSubmittedDate.HasValue Then
                    result = ItemModel.DDSubmittedDate
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As DateTime?)
            ' Accepts any date or Nothing, and a model is the only precondition. The value is not
            ' compared with any other field here.
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime? = ItemModel.DDSubmittedDate
                ' DDSubmittedDate_Visible depends on whether a date is present, so it is raised
                ' with the value.
                If ChangePropertyValue(ItemModel.DDSubmittedDate, value, "DDSubmittedDate") Then
                    RaisePropertyChanged("DDSubmittedDate")
                    RaisePropertyChanged("DDSubmittedDate_Formatted")
                    RaisePropertyChanged("DDSubmittedDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DDSubmittedDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DDSubmittedDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DDSubmittedDate", result) Then
                result = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return result
        End Get
    End Property

    Public Property DDSubmittedDate_IsChecked As Boolean
        Get
            ' Checked exactly when a submitted date is present, read through the DDSubmittedDate
            ' property rather than the model.
            Return DDSubmittedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = DDSubmittedDate.HasValue
            ' Same checkbox behaviour as DDStartDate: checking sets today's local date and
            ' unchecking clears it, with both outcomes flagged through the DDSubmittedDate setter.
            If value Then
                ' Today's date is read from the local clock on each check, so checking the box
                ' again on a later day stores that later day.
                DDSubmittedDate = DateTime.Now.Date
            Else
                DDSubmittedDate = Nothing
            End If
            RaisePropertyChanged("DDSubmittedDate_IsChecked")
            RaisePropertyChanged("DDSubmittedDate_Visible")
            ' Logs the checkbox state as it stood before this call, which is True when a date was
            ' already present.
            PropertyModified("DDSubmittedDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DDSubmittedDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not DDSubmittedDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DDSubmittedDate_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DDSubmittedDate")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DDSubmittedDate_ToolTip", "Enter DDSubmitted Date")
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblDebtor", "Debtor")>
    Public Property Debtor As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Debtor
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid)
            ' Guid is a value type, so, as with the amounts, there is no Nothing guard, and a
            ' model is the only precondition.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.Debtor
                If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                    ' Only the value is announced. Under the default rule Debtor_Visible does not
                    ' depend on the value, so it needs no notification here.
                    RaisePropertyChanged("Debtor")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Debtor", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor", result) Then
                result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, Debtor has no empty test and is shown in every view mode.
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Debtor")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a placeholder in the same "(Name Value)" form as the other
                ' text fields. It is not empty, so the field shows in a designer.
                result = "(Email Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Email
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' No address format check is made here. Any text other than Nothing, including text
            ' without an @, is passed on.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Email
                If ChangePropertyValue(ItemModel.Email, value, "Email") Then
                    RaisePropertyChanged("Email")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Email", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Email", result) Then
                result = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Email_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' An address made only of spaces is not equal to "", so it still shows in
                        ' view mode 0. Only an empty or null address hides it.
                        If Email = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Email_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Email")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Email_ToolTip", "Enter Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Tagged to tblContact with a 30-character limit. Like every string setter here, the setter
    ''' below passes longer text on unchanged by any length check.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.FirstName
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.FirstName
                If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                    RaisePropertyChanged("FirstName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("FirstName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("FirstName", result) Then
                result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If FirstName = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("FirstName")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblContact", "Individual")>
    Public Property Individual As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                ' Design mode and a missing model both read as False, so in those cases the flag
                ' looks like an unticked box.
                result = False
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Individual
            Else
                result = False
            End If
            Return result
        End Get
        Set(value As Boolean)
            ' Every assignment made while a model exists is flagged, so ticking an already ticked
            ' box still marks the record modified.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.Individual
                If ChangePropertyValue(ItemModel.Individual, value, "Individual") Then
                    RaisePropertyChanged("Individual")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Individual", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Individual_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Individual", result) Then
                result = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Individual_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean has no empty state, so with no user rule Individual is shown in
                    ' every view mode.
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Individual_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Individual")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Individual_ToolTip", "Enter Individual")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Tagged to tblDLReceipt, a different table from the tblDebtor and tblContact fields above.
    ''' </summary>
    <VSEditor("tblDLReceipt", "LastReceiptTransID")>
    Public Property LastReceiptTransID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.LastReceiptTransID.HasValue Then
                    result = ItemModel.LastReceiptTransID
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' Accepts Nothing, which clears the ID. Unlike the date setters, there is no formatted
            ' companion to announce alongside the value.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.LastReceiptTransID
                ' LastReceiptTransID_Visible depends on whether an ID is present, so it is raised
                ' with the value.
                If ChangePropertyValue(ItemModel.LastReceiptTransID, value, "LastReceiptTransID") Then
                    RaisePropertyChanged("LastReceiptTransID")
                    RaisePropertyChanged("LastReceiptTransID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LastReceiptTransID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastReceiptTransID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("LastReceiptTransID", result) Then
                result = XperiosLanguage.GetLanguageString("LastReceiptTransID", "Last Receipt Trans ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The setter changes the ID only through the LastReceiptTransID property, so the modified
    ''' flags and the value notifications come from that setter.
    ''' </summary>
    Public Property LastReceiptTransID_IsChecked As Boolean
        Get
            ' Checked only while an ID is present.
            Return LastReceiptTransID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = LastReceiptTransID.HasValue
            If Not value Then
                LastReceiptTransID = Nothing
            Else
                LastReceiptTransID = Nothing
            End If
            ' Both notifications are raised on every call, whether or not the ID changed.
            RaisePropertyChanged("LastReceiptTransID_IsChecked")
            RaisePropertyChanged("LastReceiptTransID_Visible")
            PropertyModified("LastReceiptTransID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LastReceiptTransID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("LastReceiptTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not LastReceiptTransID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property LastReceiptTransID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("LastReceiptTransID")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("LastReceiptTransID_ToolTip", "Enter Last Receipt Trans ID")
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public Property Mobile1 As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Mobile1 Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Mobile1
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' The number is kept as text, so spaces, a leading plus or leading zeros reach
            ' ChangePropertyValue exactly as typed. The 20-character limit is not applied here.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Mobile1
                If ChangePropertyValue(ItemModel.Mobile1, value, "Mobile1") Then
                    RaisePropertyChanged("Mobile1")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Mobile1", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Mobile1", result) Then
                result = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Mobile1_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Mobile1 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Mobile1_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Mobile1")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Mobile1_ToolTip", "Enter Mobile 1")
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public Property Title As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Title Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Title
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' An empty string passes this guard and is written. In view mode 0 the title is then
            ' hidden at the next visibility refresh.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Title
                If ChangePropertyValue(ItemModel.Title, value, "Title") Then
                    RaisePropertyChanged("Title")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Title", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Title_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Title", result) Then
                result = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Title_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Title = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Title_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Title")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Title_ToolTip", "Enter Title")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Resolved through the parent collection, so a row with no parent has no root view model.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            Dim result As IUpdateableViewModel
            If ParentCollection Is Nothing Then
                result = Nothing
            Else
                ' Each row asks its collection instead of storing the root itself, so every row in
                ' one collection reports that collection's root.
                result = ParentCollection.RootViewModel
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Attach decides whether the row is added to the parent's VmList and later marks the
    ''' collection modified on edits.
    ''' </summary>
    Public Sub New(ParentCollection As Debtor_SelectDDPaymentsViewModelCollection, Attach As Boolean)
        ' In design mode the whole block is skipped, so the row stays unlinked and is not added to
        ' any list, whatever Attach says.
        If Not Bootstrapper.IsDesignMode Then
            ' This must be assigned before the Add below, because the ParentCollection property
            ' reads ParentListCollection. In design mode it is never assigned, so ParentCollection
            ' and RootViewModel return Nothing.
            ParentListCollection = ParentCollection
            ' Kept for the setters, which check it on each edit to decide whether to flag the
            ' collection as modified.
            Attached = Attach
            If Attach Then
                ' Me. reaches the property, since the constructor parameter of the same name would
                ' otherwise hide it. Only attached rows join VmList.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ItemTypeDsc = "Debtor_SelectDDPaymentss"
        ' Runs in design mode as well, and only after the parent link, Attached and ItemTypeDsc
        ' are in place.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Every _Visible property must appear in this list, or its binding keeps a stale value when
    ''' the view mode or user visibility rules change. UserRefreshVisibility is called after all the
    ''' standard notifications.
    ''' </summary>
    Protected Overrides Sub RefreshVisibility()
        ' One notification for each _Visible property, in the same field order used throughout the
        ' class, so each bound editor re-runs its own visibility getter.
        RaisePropertyChanged("AddressLine1_Visible")
        RaisePropertyChanged("ContactName_Visible")
        RaisePropertyChanged("DDAccountName_Visible")
        RaisePropertyChanged("DDAccountNo_Visible")
        RaisePropertyChanged("DDAmount_Visible")
        RaisePropertyChanged("DDRef_Visible")
        RaisePropertyChanged("DDSortCode_Visible")
        RaisePropertyChanged("DDStartDate_Visible")
        RaisePropertyChanged("DDSubmittedAmount_Visible")
        RaisePropertyChanged("DDSubmittedDate_Visible")
        ' Raised even though the default rule always shows Debtor and Individual, because a user
        ' hook can still hide them.
        RaisePropertyChanged("Debtor_Visible")
        RaisePropertyChanged("Email_Visible")
        RaisePropertyChanged("FirstName_Visible")
        RaisePropertyChanged("Individual_Visible")
        RaisePropertyChanged("LastReceiptTransID_Visible")
        RaisePropertyChanged("Mobile1_Visible")
        RaisePropertyChanged("Title_Visible")
        UserRefreshVisibility()
    End Sub
End Class
