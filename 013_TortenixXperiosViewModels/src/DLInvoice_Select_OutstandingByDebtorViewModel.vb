' Presents one outstanding-invoice row to a bound view by forwarding each field to a single model
' object. Beside each field it derives a label, a tooltip, a visibility flag and, for money and
' dates, display text. Each field getter tries design-mode sample data first, then the model, then
' a type default, so a row without a model still reads without failing. Each value setter lets
' ChangePropertyValue store the value, marks the model, the row and, for attached rows, the parent
' collection as modified, then logs PropertyModified with the old value. The _IsChecked flags
' write back through those same setters.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.ViewModels

''' <summary>
''' One row of the outstanding-invoices-by-debtor list. Every field has a value property, mapped
''' by its VSEditor attribute to a source table and column, plus _Label, _ToolTip and _Visible
''' companions. Some fields also have _Formatted or _IsChecked. Fields come from tblDLInvoice,
''' tblDLInvoiceLine, tblPaymentScheduleLine and tblContact, but all values are read from and
''' written to the single ItemModel.
''' </summary>
Public Class DLInvoice_Select_OutstandingByDebtorViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' A typed view of ParentListCollection. It is Nothing for rows built in design mode.
    ''' </summary>
    Public ReadOnly Property ParentCollection As DLInvoice_Select_OutstandingByDebtorViewModelCollection
        Get
            ' The base property is converted to the typed collection on return, so
            ' ParentListCollection must hold this collection type or Nothing for the conversion to
            ' succeed. Each value setter reaches the parent's Modified flag through this property,
            ' so a wrong type would surface there as well.
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' A typed view of ItemModelBase. Setting it swaps the model every field reads from, and
    ''' raises no change notifications here.
    ''' </summary>
    Public Property ItemModel As DLInvoice_Select_OutstandingByDebtorModel
        Get
            ' The base model is converted to the typed model on return, so ItemModelBase must hold
            ' a DLInvoice_Select_OutstandingByDebtorModel or Nothing. Each field getter and setter
            ' reads this property afresh, so no field value is cached on the row itself.
            Return ItemModelBase
        End Get
        Set(value As DLInvoice_Select_OutstandingByDebtorModel)
            ' Bound controls keep showing the previous model's values until PropertyChanged is
            ' raised for each field. Nothing in this setter marks the row or the parent collection
            ' modified, so swapping models is not recorded as an edit.
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The attribute names the table and column this field maps to. The getter and setter below
    ''' read and write only ItemModel.AcademicYear and do not consult the attribute themselves.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            ' Design mode returns fixed sample values so a designer can render without a
            ' model. This check comes before the model check, so a model present in design
            ' mode is never read.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Read directly from the model on each call. After ItemModel is swapped, this
                ' getter returns the new model's value at once, even though no notification has
                ' told bindings to re-read it.
                Return ItemModel.AcademicYear
            Else
                ' For a Guid, Nothing means the type's default value, not a null reference.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' With no model the assignment is dropped silently: no event is raised and nothing
            ' is marked modified.
            If ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue so that PropertyModified receives the value
                ' from before the edit.
                Dim OldValue As Guid = ItemModel.AcademicYear
                ' Nothing else in this setter writes ItemModel.AcademicYear, so storing the new
                ' value is left to ChangePropertyValue. Its Boolean result decides only whether
                ' PropertyChanged is raised for the field.
                If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                    ' Only this name is announced because no companion property of AcademicYear
                    ' reads its value. The label, tooltip and visibility depend only on user hooks
                    ' and the view mode.
                    RaisePropertyChanged("AcademicYear")
                End If
                ' These steps run whether or not ChangePropertyValue reported a change.
                ' Assigning the same value therefore still marks the model and the row
                ' modified and records a PropertyModified entry.
                ItemModel.MarkAsModified()
                ' Only attached rows flag the parent collection as modified. A detached row
                ' records the change on itself and its model only.
                If Attached Then
                    ' The constructor assigns the parent collection and Attached together outside
                    ' design mode. A row built attached therefore has a parent here to flag.
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The third argument is True in every PropertyModified call in this class, for
                ' value fields and _IsChecked flags alike. Edits made directly and edits made
                ' through a checkbox are therefore logged the same way.
                PropertyModified("AcademicYear", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            ' Whatever text is left in LabelDsc after UserGetLabelDsc returns True becomes the
            ' label, even if it is still empty. Only a False result lets the language lookup
            ' replace the empty start value.
            Dim LabelDsc As String = ""
            ' A user-defined label takes precedence. Otherwise the language table is looked up
            ' by the property name, with the English text as the fallback.
            If Not UserGetLabelDsc("AcademicYear", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' User code is asked on every read, so a binding re-reads the current rule each time it
    ''' refreshes. Nothing in this class raises PropertyChanged for AcademicYear_Visible itself, so
    ''' a refresh has to come from elsewhere.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' Hide and Show returned by user code override every default rule. Any value other
            ' than Hide, Show or UseDefault hides the field.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' For this field the default is to show it in every view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("AcademicYear")
            ' In Visual Basic, comparing with "" also matches Nothing, so a missing user
            ' tooltip falls back to the default text as well.
            If Tip = "" Then
                ' The fallback is plain English built from the property name and is not passed
                ' through XperiosLanguage. It therefore stays untranslated even when the matching
                ' label is translated.
                Tip = "Enter AcademicYear"
            End If
            Return Tip
        End Get
    End Property

    Public ReadOnly Property Amount_Formatted As String
        Get
            Dim Formatted As String = ""
            ' When UserGetFormattedValue returns True, its text is returned as is, and an empty
            ' result is not replaced by the default currency format below.
            If Not UserGetFormattedValue("Amount", Formatted) Then
                ' "c" with no format provider uses the thread's CurrentCulture, while the date
                ' fields use CurrentUICulture, so the two can differ. A Nothing Amount formats
                ' as an empty string. The design value 1 gives "$1.00" under en-US.
                Formatted = String.Format("{0:c}", Amount)
            End If
            Return Formatted
        End Get
    End Property

    ''' <summary>
    ''' Amount is the only nullable money field in this row, so it alone among the money fields has
    ''' an _IsChecked flag and can read as Nothing. PaidValue and TransValue read 0 instead.
    ''' </summary>
    <VSEditor("tblPaymentScheduleLine", "Amount")>
    Public Property Amount As Decimal?
        Get
            If Bootstrapper.IsDesignMode Then
                ' With the sample value 1, Amount_IsChecked reads True. Amount_Visible also reads
                ' True in View mode unless user code overrides visibility, because 1 is not 0.
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                ' The model's nullable value is passed through. A stored 250 reads as 250, and an
                ' empty one reads as Nothing, which is the same result a row with no model gives.
                If ItemModel.Amount.HasValue Then
                    Return ItemModel.Amount
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal?)
            If ItemModel IsNot Nothing Then
                ' OldValue can itself be Nothing, so PropertyModified may receive an empty amount
                ' as the value from before the edit.
                Dim OldValue As Decimal? = ItemModel.Amount
                If ChangePropertyValue(ItemModel.Amount, value, "Amount") Then
                    ' Amount_Formatted and Amount_Visible are both derived from Amount, so
                    ' their bindings must be refreshed too. This happens only when the value
                    ' really changed.
                    RaisePropertyChanged("Amount")
                    RaisePropertyChanged("Amount_Formatted")
                    RaisePropertyChanged("Amount_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Amount", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Amount_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Amount", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Amount", "Amount")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property Amount_IsChecked As Boolean
        Get
            ' There is no stored checked flag. The state is derived from whether Amount holds
            ' a value.
            Return Amount.HasValue
        End Get
        Set(value As Boolean)
            ' Unchecking clears Amount through its setter, which marks the row modified.
            ' Checking leaves Amount untouched, so an Amount that was Nothing stays Nothing
            ' and Amount_IsChecked still reads False afterwards.
            Dim OldValue As Boolean = Amount.HasValue
            ' Example: unchecking with Amount 250 calls the Amount setter. If ChangePropertyValue
            ' reports the change, that setter raises Amount, Amount_Formatted and Amount_Visible,
            ' marks the model and row modified, and logs Amount with old value 250. This setter
            ' then raises Amount_IsChecked and Amount_Visible again and logs Amount_IsChecked with
            ' old value True.
            If Not value Then
                ' With no model, the Amount setter drops this assignment, yet the notifications
                ' and the PropertyModified call below still run.
                Amount = Nothing
            End If
            ' These notifications and the PropertyModified entry are raised even when the
            ' checked state did not actually change.
            RaisePropertyChanged("Amount_IsChecked")
            RaisePropertyChanged("Amount_Visible")
            ' OldValue here is the checked state before the edit, True or False, not the amount
            ' itself. The log entry for the flag therefore never carries the cleared number; that
            ' is logged by the Amount setter.
            PropertyModified("Amount_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Amount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Amount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' By default, View mode hides a zero amount. In every other mode the field
                    ' is always shown so a value can be entered.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' When Amount is Nothing, comparing it with 0 yields Nothing, which If
                        ' treats as False. So an empty Amount stays visible in View mode, and
                        ' only an explicit zero hides it.
                        If Amount = 0 Then
                            ' Example in View mode with UseDefault: Amount 0 hides the field,
                            ' while Amount 0.01 or Amount Nothing keeps it visible.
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

    Public ReadOnly Property Amount_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("Amount")
            If Tip = "" Then
                Tip = "Enter Amount"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Debtor is a non-nullable Guid, so it has no _IsChecked flag, and Debtor_Visible does not
    ''' depend on its value.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public Property Debtor As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Debtor
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.Debtor
                If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                    ' Debtor_Visible does not read Debtor, so this name is the only one that needs
                    ' announcing when the value changes.
                    RaisePropertyChanged("Debtor")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Debtor", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("Debtor")
            If Tip = "" Then
                Tip = "Enter Debtor"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Bindings to this property refresh through the DueDate setter, which raises DueDate_Formatted
    ''' when the date changes. Nothing in this getter raises it.
    ''' </summary>
    Public ReadOnly Property DueDate_Formatted As String
        Get
            Dim Formatted As String = ""
            If Not UserGetFormattedValue("DueDate", Formatted) Then
                ' With no due date the text stays "", rather than formatting Nothing.
                If DueDate.HasValue Then
                    ' dd-MMM-yy is formatted with the UI culture, so the month abbreviation
                    ' follows the UI language. The design value, 1 Jan 2000, shows as
                    ' "01-Jan-00" under English.
                    Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DueDate)
                End If
            End If
            Return Formatted
        End Get
    End Property

    ''' <summary>
    ''' DueDate is nullable, so a row can lack a due date. DueDate_IsChecked, DueDate_Formatted and
    ''' DueDate_Visible all test HasValue on it rather than comparing with a sentinel value.
    ''' </summary>
    <VSEditor("tblPaymentScheduleLine", "DueDate")>
    Public Property DueDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DueDate.HasValue Then
                    ' The model's date is returned as is, including any time of day.
                    ' DueDate_Formatted shows only day, month and two-digit year, so two dates on
                    ' the same day format identically.
                    Return ItemModel.DueDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.DueDate
                If ChangePropertyValue(ItemModel.DueDate, value, "DueDate") Then
                    RaisePropertyChanged("DueDate")
                    ' Setting a date on a row that had none flips DueDate_Visible from False to
                    ' True in View mode, so that binding and the formatted text are refreshed here
                    ' alongside the value.
                    RaisePropertyChanged("DueDate_Formatted")
                    RaisePropertyChanged("DueDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("DueDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DueDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("DueDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DueDate", "Due Date")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checked means a due date is present. Changing the flag sets or clears the date through the
    ''' DueDate setter, so the model, row and attached parent are marked modified in the usual way
    ''' when a model exists.
    ''' </summary>
    Public Property DueDate_IsChecked As Boolean
        Get
            ' Derived from DueDate, so the state follows any direct change to the date.
            Return DueDate.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the date changes, so the log entry records whether a date was
            ' present before this edit.
            Dim OldValue As Boolean = DueDate.HasValue
            If Not value Then
                ' Clearing goes through the DueDate setter. With a model, that setter stores
                ' Nothing and does the modification bookkeeping. With no model nothing is stored,
                ' but the notifications below still fire.
                DueDate = Nothing
            Else
                ' Checking always overwrites any existing due date with today's local date at
                ' midnight. Amount_IsChecked behaves differently and leaves its value alone
                ' when checked.
                DueDate = Date.Now.Date
            End If
            ' Raised even when checking replaced one date with another, where the flag reads True
            ' both before and after. DueDate_Formatted is not raised here; the DueDate setter
            ' refreshes it when the date changed.
            RaisePropertyChanged("DueDate_IsChecked")
            RaisePropertyChanged("DueDate_Visible")
            PropertyModified("DueDate_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DueDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DueDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' By default, View mode hides the field when there is no due date.
                        ' Other modes always show it so a date can be set.
                        If Not DueDate.HasValue Then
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

    Public ReadOnly Property DueDate_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("DueDate")
            If Tip = "" Then
                Tip = "Enter DueDate"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength is declared on the attribute only. Nothing in this setter checks or trims the
    ''' length, so a longer string reaches ChangePropertyValue as given.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored for string fields. A string can be emptied only by assigning
            ' "", never cleared to Nothing through this setter. Assigning Nothing raises no
            ' event and marks nothing modified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' OldValue can be Nothing when the model has never held a name, even though this
                ' setter itself does not pass Nothing on.
                Dim OldValue As String = ItemModel.FirstName
                If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                    RaisePropertyChanged("FirstName")
                    ' FirstName_Visible reads FirstName in View mode. Turning a name into an empty
                    ' string flips it to False, so its binding is refreshed here.
                    RaisePropertyChanged("FirstName_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("FirstName", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("FirstName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing compares equal to "" in Visual Basic, so both an empty and a
                        ' missing first name hide the field in View mode.
                        If FirstName = "" Then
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

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("FirstName")
            If Tip = "" Then
                Tip = "Enter FirstName"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' As with FirstName, the 255-character MaxLength is declared metadata for the column, and
    ''' nothing in this setter enforces it.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public Property InvoiceHeading As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InvoiceHeading Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InvoiceHeading
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A control that sends Nothing leaves the old heading in place, while one that sends
            ' an empty string replaces it with "" and, in View mode, hides the field through
            ' InvoiceHeading_Visible.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.InvoiceHeading
                If ChangePropertyValue(ItemModel.InvoiceHeading, value, "InvoiceHeading") Then
                    RaisePropertyChanged("InvoiceHeading")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("InvoiceHeading", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceHeading_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceHeading", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property InvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If InvoiceHeading = "" Then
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

    Public ReadOnly Property InvoiceHeading_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("InvoiceHeading")
            If Tip = "" Then
                Tip = "Enter InvoiceHeading"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' InvoiceType_Visible does not read this value, so a type of 0 stays visible in View mode,
    ''' unlike TransNo, which hides at 0.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public Property InvoiceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InvoiceType
            Else
                ' With no model the type reads as 0, which fits within Byte's 0 to 255 range.
                Return 0
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Byte = ItemModel.InvoiceType
                If ChangePropertyValue(ItemModel.InvoiceType, value, "InvoiceType") Then
                    ' No companion property of InvoiceType reads its value, so only this name is
                    ' announced.
                    RaisePropertyChanged("InvoiceType")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("InvoiceType", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property InvoiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceType_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("InvoiceType")
            If Tip = "" Then
                Tip = "Enter InvoiceType"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' LastName follows the same rules as FirstName: Nothing is ignored by the setter, MaxLength is
    ''' not enforced here, and an empty value hides the field in View mode.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.LastName
                If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                    RaisePropertyChanged("LastName")
                    ' LastName_Visible reads LastName in View mode, so clearing or filling the
                    ' name changes its result and it is refreshed together with the value.
                    RaisePropertyChanged("LastName_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("LastName", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LastName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If LastName = "" Then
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

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("LastName")
            If Tip = "" Then
                Tip = "Enter LastName"
            End If
            Return Tip
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public Property Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Narrative
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Same guard as the other text fields: assigning Nothing leaves the stored narrative
            ' and all modified flags untouched.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Narrative
                If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") Then
                    RaisePropertyChanged("Narrative")
                    ' Narrative_Visible compares Narrative with "" in View mode, so a change
                    ' between empty and non-empty text can flip it, and its binding is refreshed
                    ' here.
                    RaisePropertyChanged("Narrative_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Narrative", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Narrative_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Narrative", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, both a model holding "" and one holding Nothing hide the
                        ' narrative, because Visual Basic treats the two as equal in this
                        ' comparison.
                        If Narrative = "" Then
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

    Public ReadOnly Property Narrative_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("Narrative")
            If Tip = "" Then
                Tip = "Enter Narrative"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' OrderNo is a text column with a 50-character MaxLength that this setter does not enforce.
    ''' Assigning Nothing is ignored like the other text fields.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public Property OrderNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OrderNo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OrderNo
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.OrderNo
                If ChangePropertyValue(ItemModel.OrderNo, value, "OrderNo") Then
                    RaisePropertyChanged("OrderNo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("OrderNo", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OrderNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("OrderNo", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property OrderNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If OrderNo = "" Then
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

    Public ReadOnly Property OrderNo_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("OrderNo")
            If Tip = "" Then
                Tip = "Enter OrderNo"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' PaidValue is never Nothing, so a row with no model formats the 0 returned by the getter.
    ''' Under en-US that shows as $0.00 rather than an empty string.
    ''' </summary>
    Public ReadOnly Property PaidValue_Formatted As String
        Get
            Dim Formatted As String = ""
            If Not UserGetFormattedValue("PaidValue", Formatted) Then
                Formatted = String.Format("{0:c}", PaidValue)
            End If
            Return Formatted
        End Get
    End Property

    ''' <summary>
    ''' PaidValue and TransValue are non-nullable decimals on the invoice, so they have no
    ''' _IsChecked flag and read 0 when there is no model.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public Property PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaidValue
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.PaidValue
                If ChangePropertyValue(ItemModel.PaidValue, value, "PaidValue") Then
                    RaisePropertyChanged("PaidValue")
                    ' PaidValue_Formatted reads PaidValue, so its binding is refreshed together
                    ' with the value when ChangePropertyValue reports a change.
                    RaisePropertyChanged("PaidValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("PaidValue", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaidValue_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PaidValue", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero paid value is hidden in View mode. That includes rows with no
                        ' model, where the getter returns 0.
                        If PaidValue = 0 Then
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

    Public ReadOnly Property PaidValue_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("PaidValue")
            If Tip = "" Then
                Tip = "Enter PaidValue"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' PaymentSchedule is a nullable Guid. PaymentSchedule_IsChecked and PaymentSchedule_Visible
    ''' both test HasValue on it instead of comparing it with a particular identifier.
    ''' </summary>
    <VSEditor("tblPaymentScheduleLine", "PaymentSchedule")>
    Public Property PaymentSchedule As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PaymentSchedule.HasValue Then
                    Return ItemModel.PaymentSchedule
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Unlike the string fields, this setter accepts Nothing and stores it, which
            ' unlinks the schedule.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.PaymentSchedule
                If ChangePropertyValue(ItemModel.PaymentSchedule, value, "PaymentSchedule") Then
                    RaisePropertyChanged("PaymentSchedule")
                    ' In View mode, PaymentSchedule_Visible turns on or off as the link is set or
                    ' cleared, so its binding is refreshed along with the value.
                    RaisePropertyChanged("PaymentSchedule_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("PaymentSchedule", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PaymentSchedule", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property PaymentSchedule_IsChecked As Boolean
        Get
            ' Checked means a schedule is linked. The flag is derived from the value on each read
            ' rather than stored on the row or model.
            Return PaymentSchedule.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = PaymentSchedule.HasValue
            If Not value Then
                PaymentSchedule = Nothing
            Else
                PaymentSchedule = Nothing
            End If
            RaisePropertyChanged("PaymentSchedule_IsChecked")
            RaisePropertyChanged("PaymentSchedule_Visible")
            PropertyModified("PaymentSchedule_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' With no linked schedule the field hides in View mode, while other modes
                        ' show it whatever the value.
                        If Not PaymentSchedule.HasValue Then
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

    Public ReadOnly Property PaymentSchedule_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("PaymentSchedule")
            If Tip = "" Then
                Tip = "Enter PaymentSchedule"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' PaymentScheduleLine is a nullable Guid like PaymentSchedule, with the same HasValue-based
    ''' checked flag and View-mode visibility.
    ''' </summary>
    <VSEditor("tblPaymentScheduleLine", "PaymentScheduleLine")>
    Public Property PaymentScheduleLine As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PaymentScheduleLine.HasValue Then
                    Return ItemModel.PaymentScheduleLine
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.PaymentScheduleLine
                If ChangePropertyValue(ItemModel.PaymentScheduleLine, value, "PaymentScheduleLine") Then
                    RaisePropertyChanged("PaymentScheduleLine")
                    ' PaymentScheduleLine_Visible tests HasValue in View mode, so setting or
                    ' clearing the link can flip it, and its binding is refreshed here.
                    RaisePropertyChanged("PaymentScheduleLine_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("PaymentScheduleLine", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentScheduleLine_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PaymentScheduleLine", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PaymentScheduleLine", "Payment Schedule Line")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property PaymentScheduleLine_IsChecked As Boolean
        Get
            ' Derived on each read from whether a schedule line is linked, so it follows any
            ' direct change to PaymentScheduleLine.
            Return PaymentScheduleLine.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = PaymentScheduleLine.HasValue
            If Not value Then
                PaymentScheduleLine = Nothing
            Else
                PaymentScheduleLine = Nothing
            End If
            RaisePropertyChanged("PaymentScheduleLine_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine_Visible")
            PropertyModified("PaymentScheduleLine_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentScheduleLine_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentScheduleLine")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unlinked schedule line hides the field; in other modes
                        ' it shows so a link can be chosen.
                        If Not PaymentScheduleLine.HasValue Then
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

    Public ReadOnly Property PaymentScheduleLine_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("PaymentScheduleLine")
            If Tip = "" Then
                Tip = "Enter PaymentScheduleLine"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' A one-character status column on the payment schedule line. The MaxLength is not checked by
    ''' this setter, and assigning Nothing is ignored.
    ''' </summary>
    <VSEditor("tblPaymentScheduleLine", "PaymentScheduleLineStatus", MaxLength:=1)>
    Public Property PaymentScheduleLineStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Status Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentScheduleLineStatus
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.PaymentScheduleLineStatus
                If ChangePropertyValue(ItemModel.PaymentScheduleLineStatus, value, "PaymentScheduleLineStatus") Then
                    RaisePropertyChanged("PaymentScheduleLineStatus")
                    ' PaymentScheduleLineStatus_Visible compares the status with "" in View mode,
                    ' so its binding is refreshed whenever the status changes.
                    RaisePropertyChanged("PaymentScheduleLineStatus_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("PaymentScheduleLineStatus", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentScheduleLineStatus_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PaymentScheduleLineStatus", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PaymentScheduleLineStatus", "Payment Schedule Line Status")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PaymentScheduleLineStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentScheduleLineStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Both an empty and a missing status hide the field in View mode, since
                        ' Visual Basic treats Nothing as equal to "" here.
                        If PaymentScheduleLineStatus = "" Then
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

    Public ReadOnly Property PaymentScheduleLineStatus_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("Status")
            If Tip = "" Then
                Tip = "Enter Status"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' This is the invoice's own status column. PaymentScheduleLineStatus is a separate model
    ''' property with its own setter and visibility rule.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Status Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Status
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Status
                If ChangePropertyValue(ItemModel.Status, value, "Status") Then
                    RaisePropertyChanged("Status")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Status", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Status", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank invoice status hides the field in View mode, which includes rows
                        ' with no model, where the getter returns Nothing.
                        If Status = "" Then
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

    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("Status")
            If Tip = "" Then
                Tip = "Enter Status"
            End If
            Return Tip
        End Get
    End Property

    Public ReadOnly Property TransDate_Formatted As String
        Get
            Dim Formatted As String = ""
            If Not UserGetFormattedValue("TransDate", Formatted) Then
                ' TransDate is never Nothing, so there is no HasValue check here. With no
                ' model, Date.MinValue comes through and formats as "01-Jan-01".
                Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
            End If
            Return Formatted
        End Get
    End Property

    ''' <summary>
    ''' TransDate is a non-nullable Date, so it has no _IsChecked flag, and its formatted text needs
    ''' no HasValue check.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public Property TransDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransDate
            Else
                ' Date.MinValue stands in for "no model" because Date cannot hold Nothing.
                ' TransDate_Visible and TransDate_Formatted both see this value.
                Return Date.MinValue
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date = ItemModel.TransDate
                If ChangePropertyValue(ItemModel.TransDate, value, "TransDate") Then
                    RaisePropertyChanged("TransDate")
                    ' TransDate_Formatted reads TransDate, so its binding is refreshed with the
                    ' value when ChangePropertyValue reports a change.
                    RaisePropertyChanged("TransDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("TransDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TransDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Date.MinValue is what the getter returns when there is no model, so
                        ' View mode hides the field for rows without data.
                        If TransDate = Date.MinValue Then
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

    Public ReadOnly Property TransDate_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("TransDate")
            If Tip = "" Then
                Tip = "Enter TransDate"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' TransID is a non-nullable Guid whose visibility does not depend on its value, so it shows in
    ''' every view mode unless user code hides it.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransID")>
    Public Property TransID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.TransID
                If ChangePropertyValue(ItemModel.TransID, value, "TransID") Then
                    RaisePropertyChanged("TransID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("TransID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TransID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransID_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("TransID")
            If Tip = "" Then
                Tip = "Enter TransID"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Example: the design sample 1 keeps TransNo_Visible True in View mode, while the 0 returned
    ''' with no model hides it.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public Property TransNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransNo
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.TransNo
                If ChangePropertyValue(ItemModel.TransNo, value, "TransNo") Then
                    RaisePropertyChanged("TransNo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("TransNo", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TransNo", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' 0 is also what the getter returns with no model, so such rows hide
                        ' the number in View mode.
                        If TransNo = 0 Then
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

    Public ReadOnly Property TransNo_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("TransNo")
            If Tip = "" Then
                Tip = "Enter TransNo"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Uses the same currency format as PaidValue_Formatted. The design sample 1 therefore shows as
    ''' $1.00 under en-US, and a row with no model shows $0.00.
    ''' </summary>
    Public ReadOnly Property TransValue_Formatted As String
        Get
            Dim Formatted As String = ""
            If Not UserGetFormattedValue("TransValue", Formatted) Then
                Formatted = String.Format("{0:c}", TransValue)
            End If
            Return Formatted
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransValue")>
    Public Property TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransValue
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.TransValue
                If ChangePropertyValue(ItemModel.TransValue, value, "TransValue") Then
                    RaisePropertyChanged("TransValue")
                    ' TransValue_Formatted reads TransValue, so its binding is refreshed with the
                    ' value.
                    RaisePropertyChanged("TransValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("TransValue", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransValue_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TransValue", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero transaction value is hidden in View mode, as is the 0
                        ' returned when there is no model.
                        If TransValue = 0 Then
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

    Public ReadOnly Property TransValue_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("TransValue")
            If Tip = "" Then
                Tip = "Enter TransValue"
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Nothing when the row has no parent collection, as for rows built in design mode.
    ''' Detached rows built at runtime still resolve through their parent.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                ' Delegates to the collection on each read rather than caching, so it reflects
                ' whatever the collection reports at that moment.
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                ' Same pattern as ParentUpdateableViewModel: Nothing without a parent collection,
                ' otherwise the collection's own container, read afresh on each call.
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a row for the given collection. Outside design mode it records the parent and
    ''' attachment state and, when Attach is True, joins the collection's VmList. It then sets the
    ''' item type description and runs initialisation and toolbar setup in that order.
    ''' </summary>
    Public Sub New(ParentCollection As DLInvoice_Select_OutstandingByDebtorViewModelCollection, Attach As Boolean)

        ' Parent wiring is skipped in design mode, so ParentCollection stays Nothing there.
        ' The getters never need it, because they return sample values before looking at
        ' anything else.
        If Bootstrapper.IsDesignMode = False Then
            ' Set before InitialiseViewModel and DefineMenuToolBar so both run with the parent
            ' and the attachment state already in place.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attach controls two things: whether the row adds itself to the parent's VmList
            ' here, and whether later edits set ParentCollection.Modified. A detached row
            ' still keeps its parent, so ParentUpdateableViewModel and
            ' ParentContainerViewModel still resolve for it.
            If Attach Then
                ' Added before InitialiseViewModel runs, so the row is already in VmList during
                ' initialisation. A row built with Attach False is not in VmList after
                ' construction.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' Assigned before InitialiseViewModel runs, so that initialisation sees it.
        ItemTypeDsc = "DLInvoice_Select_OutstandingByDebtors"

        ' No model is assigned in this constructor. Field values read during InitialiseViewModel
        ' or DefineMenuToolBar therefore come from the no-model branches unless the base class
        ' supplies a model.
        InitialiseViewModel()
        ' Runs after InitialiseViewModel, so any state that initialisation sets up is already in
        ' place when the toolbar is defined.
        DefineMenuToolBar()

    End Sub
    ''' <summary>
    ''' A sample row with an empty model, for use by designers.
    ''' </summary>
    Public Shared ReadOnly Property DLInvoice_Select_OutstandingByDebtorViewModel_DesignMode As DLInvoice_Select_OutstandingByDebtorViewModel
        Get
            ' Outside design mode, this attaches the new row to a throwaway collection and
            ' adds it to that collection's VmList. In design mode the constructor skips that
            ' wiring, so the row has no parent. The model is assigned only after construction,
            ' so InitialiseViewModel and DefineMenuToolBar run with no model present.
            Dim NewVM As New DLInvoice_Select_OutstandingByDebtorViewModel(New DLInvoice_Select_OutstandingByDebtorViewModelCollection, True)
            Dim NewModel As New DLInvoice_Select_OutstandingByDebtorModel
            ' Assigned through ItemModelBase, which is what the ItemModel setter writes too, so no
            ' PropertyChanged is raised for the new model and the row is not marked modified.
            NewVM.ItemModelBase = NewModel
            Return NewVM
        End Get
    End Property

End Class
