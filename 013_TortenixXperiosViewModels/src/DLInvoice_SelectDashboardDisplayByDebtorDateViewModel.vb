' Wraps one row of a per-debtor, per-date invoice dashboard result in a bindable view model,
' exposing each column with companion label, visibility, tooltip and sometimes formatted-text
' properties. Every column getter reads through ItemModel and falls back to a type default when no
' model is attached or a fixed sample value in design mode. Every column setter writes into
' ItemModel, raises change notifications, marks the model, this row and (when attached) the parent
' collection as modified, and reports the original value to PropertyModified. The constructor
' links the row to its parent collection before InitialiseViewModel runs, and two child
' collections are held alongside the model rather than inside it.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Attached, Modified, ViewMode, ItemModelBase and ParentListCollection all come from
''' ListItemBaseViewModel, so the setters below share that state with the base class and with the
''' parent collection.
''' </summary>
Public Class DLInvoice_SelectDashboardDisplayByDebtorDateViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' The two child collections live only in these fields, outside ItemModel, so replacing
    ''' ItemModel leaves them untouched; they change only through the properties that wrap them
    ''' further down.
    ''' </summary>
    Private m_DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection As DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection
    Private m_DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection As DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection


    ''' <summary>
    ''' Typed view of the base ParentListCollection; it is Nothing in design mode because the
    ''' constructor never assigns it there.
    ''' </summary>
    Public ReadOnly Property ParentCollection As DLInvoice_SelectDashboardDisplayByDebtorDateViewModelCollection
        Get
            ' DirectCast returns Nothing for a Nothing base value but throws InvalidCastException
            ' if the base holds a collection of any other type.
            Return DirectCast(MyBase.ParentListCollection, Tortenix.Xperios.ViewModels.DLInvoice_SelectDashboardDisplayByDebtorDateViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Overloads hides the base ItemModel with a strongly typed one; both read and write the same
    ''' ItemModelBase storage.
    ''' </summary>
    Public Overloads Property ItemModel As DLInvoice_SelectDashboardDisplayByDebtorDateModel
        Get
            ' Every column getter and setter in this class goes through this cast, so
            ' ItemModelBase must hold this exact model type or be Nothing.
            Return DirectCast(MyBase.ItemModelBase, Tortenix.Xperios.Models.DLInvoice_SelectDashboardDisplayByDebtorDateModel)
        End Get
        Set(value As DLInvoice_SelectDashboardDisplayByDebtorDateModel)
            ' Assigning a new model raises no notifications here, so bound column values are not
            ' refreshed by this setter itself.
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Ties the property to a table and column name pair; the string arguments are passed through
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public Property AcademicYear() As Guid
        Get
            ' Design mode returns a fixed empty Guid so a designer surface can bind without any
            ' model being loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' With no model the getter returns Guid.Empty, because Nothing assigned to a Guid
            ' yields the all-zero value.
            If ItemModel Is Nothing Then
                Dim newValue As Guid = Nothing
                Return newValue
            End If
            Return ItemModel.AcademicYear
        End Get
        Set(value As Guid)
            ' Without a model the assignment is silently dropped, so no flags change and no
            ' notifications fire.
            If Not ItemModel Is Nothing Then

                ' The prior value is captured before the change so PropertyModified receives what
                ' the column held before the edit.
                Dim OriginalValue As Guid = ItemModel.AcademicYear
                ' The change notification fires only when ChangePropertyValue reports True; the
                ' modified bookkeeping below runs either way.
                If ChangePropertyValue(Of Guid)(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                End If
                ' Marking the model, the row and the parent happens even when the new value equals
                ' the old one, so any assignment through this setter counts as an edit.
                ItemModel.MarkAsModified()
                ' A detached row, one built with Attach False, does not flag its parent collection
                ' as modified.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Called last, after the model and flags are updated, with the captured original
                ' value.
                PropertyModified("AcademicYear", OriginalValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Label text comes first from a user override through UserGetLabelDsc's ByRef argument; only
    ''' when that returns False is the language lookup used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim newValue As String = ""
            If Not UserGetLabelDsc("AcademicYear", newValue) Then
                newValue = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return newValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility is resolved in three layers: an explicit Hide or Show from
    ''' UserCodeCheckVisibility wins, Default defers to ViewMode, and any other enum value hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    ' For this column both view-mode branches return True, so under Default the
                    ' field is shown in every mode.
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any result outside Hide, Show and Default hides the field rather than showing
                ' it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is the user-defined text for the column; for this column an empty result stays
    ''' empty.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            Dim newValue As String = UserDefinedToolTip("AcademicYear")
            If newValue = "" Then newValue = ""
            Return newValue
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 50 is carried on the attribute only; the setter below does not enforce it.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public Property AcademicYearDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            End If

            ' Returns Nothing when no model is attached.
            Return If(Not ItemModel Is Nothing, ItemModel.AcademicYearDsc, Nothing)
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely, so this column cannot be cleared to
            ' Nothing through the setter, though an empty string is accepted.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim OriginalValue As String = ItemModel.AcademicYearDsc
                    If ChangePropertyValue(Of String)(ItemModel.AcademicYearDsc, value, "AcademicYearDsc") Then
                        RaisePropertyChanged("AcademicYearDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("AcademicYearDsc", OriginalValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYearDsc_Label() As String
        Get
            Dim newValue As String = ""
            If Not UserGetLabelDsc("AcademicYearDsc", newValue) Then
                newValue = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If

            Return newValue
        End Get
    End Property
    Public ReadOnly Property AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' In Browse mode the field hides when the description is empty; Visual
                            ' Basic's string comparison treats Nothing as equal to "", so a
                            ' Nothing description hides too.
                            Return (AcademicYearDsc <> "")
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AcademicYearDsc_ToolTip() As String
        Get
            Dim newValue As String = UserDefinedToolTip("AcademicYearDsc")
            If newValue = "" Then newValue = ""
            Return newValue
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public Property AcademicYearTermDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearTermDsc Value)"
            End If

            Return If(Not ItemModel Is Nothing, ItemModel.AcademicYearTermDsc, Nothing)
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim OriginalValue As String = ItemModel.AcademicYearTermDsc
                    ' AcademicYearTermDsc_Visible is re-raised alongside the value because in
                    ' Browse mode its result depends on whether the text is empty.
                    If ChangePropertyValue(Of String)(ItemModel.AcademicYearTermDsc, value, "AcademicYearTermDsc") Then
                        RaisePropertyChanged("AcademicYearTermDsc")
                        RaisePropertyChanged("AcademicYearTermDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("AcademicYearTermDsc", OriginalValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYearTermDsc_Label() As String
        Get
            Dim newValue As String = ""
            If Not UserGetLabelDsc("AcademicYearTermDsc", newValue) Then
                newValue = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If

            Return newValue
        End Get
    End Property
    Public ReadOnly Property AcademicYearTermDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTermDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' Same Browse rule as the year description: empty or Nothing text
                            ' hides the field, and any other text shows it.
                            Return (AcademicYearTermDsc <> "")
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AcademicYearTermDsc_ToolTip() As String
        Get
            Dim newValue As String = UserDefinedToolTip("AcademicYearTermDsc")
            If newValue = "" Then newValue = ""
            Return newValue
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as AcademicYear: a non-nullable Guid, Guid.Empty when there is no model, and no
    ''' null check needed in the setter.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public Property Debtor() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then
                Dim newValue As Guid = Nothing
                Return newValue
            End If
            Return ItemModel.Debtor
        End Get
        Set(value As Guid)
            If Not ItemModel Is Nothing Then

                Dim OriginalValue As Guid = ItemModel.Debtor
                If ChangePropertyValue(Of Guid)(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Debtor", OriginalValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim newValue As String = ""
            If Not UserGetLabelDsc("Debtor", newValue) Then
                newValue = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If

            Return newValue
        End Get
    End Property
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim newValue As String = UserDefinedToolTip("Debtor")
            If newValue = "" Then newValue = ""
            Return newValue
        End Get
    End Property

    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public Property InvoiceType() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns the sample value 1.
                Return 1
            End If

            ' With no model, Nothing converts to a Byte 0, so callers cannot tell a missing model
            ' from a stored 0.
            Return If(Not ItemModel Is Nothing, ItemModel.InvoiceType, Nothing)
        End Get
        Set(value As Byte)
            If Not ItemModel Is Nothing Then

                Dim OriginalValue As Byte = ItemModel.InvoiceType
                If ChangePropertyValue(Of Byte)(ItemModel.InvoiceType, value, "InvoiceType") Then
                    RaisePropertyChanged("InvoiceType")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("InvoiceType", OriginalValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property InvoiceType_Label() As String
        Get
            Dim newValue As String = ""
            If Not UserGetLabelDsc("InvoiceType", newValue) Then
                newValue = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If

            Return newValue
        End Get
    End Property
    Public ReadOnly Property InvoiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceType_ToolTip() As String
        Get
            Dim newValue As String = UserDefinedToolTip("InvoiceType")
            If newValue = "" Then newValue = ""
            Return newValue
        End Get
    End Property

    ''' <summary>
    ''' A user formatter gets the first chance; otherwise the value is formatted as currency with
    ''' the current culture, so 1234.5 gives "$1,234.50" under en-US.
    ''' </summary>
    Public ReadOnly Property PaidValue_Formatted() As String
        Get
            Dim newValue As String = ""
            If Not UserGetFormattedValue("PaidValue", newValue) Then
                newValue = String.Format("{0:c}", PaidValue)
            End If
            Return newValue
        End Get
    End Property
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public Property PaidValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Nothing in this If converts to a Decimal 0 when there is no model.
            Return If(Not ItemModel Is Nothing, ItemModel.PaidValue, Nothing)
        End Get
        Set(value As Decimal)
            If Not ItemModel Is Nothing Then

                Dim OriginalValue As Decimal = ItemModel.PaidValue
                If ChangePropertyValue(Of Decimal)(ItemModel.PaidValue, value, "PaidValue") Then
                    ' PaidValue_Formatted is derived from PaidValue, so it is notified with it;
                    ' otherwise bound formatted text would go stale.
                    RaisePropertyChanged("PaidValue")
                    RaisePropertyChanged("PaidValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PaidValue", OriginalValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property PaidValue_Label() As String
        Get
            Dim newValue As String = ""
            If Not UserGetLabelDsc("PaidValue", newValue) Then
                newValue = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If

            Return newValue
        End Get
    End Property
    Public ReadOnly Property PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaidValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' In Browse mode a zero paid value hides the field, so a row with
                            ' nothing paid shows no paid amount.
                            Return (PaidValue <> 0)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PaidValue_ToolTip() As String
        Get
            Dim newValue As String = UserDefinedToolTip("PaidValue")
            If newValue = "" Then newValue = ""
            Return newValue
        End Get
    End Property

    ''' <summary>
    ''' The only nullable column; its Nothing state is also exposed as a checkbox through
    ''' PaymentSchedule_IsChecked.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaymentSchedule")>
    Public Property PaymentSchedule() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample is non-null, so in a designer PaymentSchedule_IsChecked
                ' reads True and the field shows in Browse mode.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Not ItemModel Is Nothing Then
                ' The If coalesce returns the stored Guid when present and a null Guid? otherwise.
                Return If(ItemModel.PaymentSchedule, Nothing)
            End If
            ' Without a model the result is an empty Guid?, whose HasValue is False.
            Return New Guid?()
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then

                Dim OriginalValue As Guid? = ItemModel.PaymentSchedule
                If ChangePropertyValue(Of Guid?)(ItemModel.PaymentSchedule, value, "PaymentSchedule") Then
                    RaisePropertyChanged("PaymentSchedule")
                    ' PaymentSchedule_Visible is re-raised because its Browse-mode result depends
                    ' on HasValue.
                    RaisePropertyChanged("PaymentSchedule_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PaymentSchedule", OriginalValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property PaymentSchedule_Label() As String
        Get
            Dim newValue As String = ""
            If Not UserGetLabelDsc("PaymentSchedule", newValue) Then
                newValue = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If

            Return newValue
        End Get
    End Property
    ''' <summary>
    ''' Presents the nullable column as a checkbox: checked exactly when a schedule Guid is present.
    ''' </summary>
    Public Property PaymentSchedule_IsChecked As Boolean
        Get
            Return (PaymentSchedule.HasValue)
        End Get
        Set(value As Boolean)
            Dim OriginalValue As Boolean = (PaymentSchedule.HasValue)
            ' Checking keeps the current value and unchecking sets it to Nothing; for example, a
            ' row holding a Guid that is unchecked ends with HasValue False, while checking a row
            ' whose value is already null leaves it null.
            PaymentSchedule = If(value, PaymentSchedule, Nothing)

            ' The model and modified flags are updated by the PaymentSchedule setter called above,
            ' and only when a model exists; these notifications and the PropertyModified call run
            ' regardless.
            RaisePropertyChanged("PaymentSchedule_IsChecked")
            RaisePropertyChanged("PaymentSchedule_Visible")
            PropertyModified("PaymentSchedule_IsChecked", OriginalValue, True)
        End Set
    End Property
    Public ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' In Browse mode the field shows only when a schedule is assigned.
                            Return If(PaymentSchedule.HasValue, True, False)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_ToolTip() As String
        Get
            Dim newValue As String = UserDefinedToolTip("PaymentSchedule")
            If newValue = "" Then newValue = ""
            Return newValue
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 is declared on the attribute; like the other string columns, the setter neither
    ''' trims nor checks the length.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public Property Status() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Status Value)"
            End If

            ' Returns Nothing when no model is attached, which the Browse visibility rule then
            ' treats as empty.
            Return If(Not ItemModel Is Nothing, ItemModel.Status, Nothing)
        End Get
        Set(value As String)
            ' As with the other string columns, a Nothing assignment is dropped before any model
            ' or flag change.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim OriginalValue As String = ItemModel.Status
                    If ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
                        RaisePropertyChanged("Status")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("Status", OriginalValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Status_Label() As String
        Get
            Dim newValue As String = ""
            If Not UserGetLabelDsc("Status", newValue) Then
                newValue = XperiosLanguage.GetLanguageString("Status", "Status")
            End If

            Return newValue
        End Get
    End Property
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' In Browse mode the field hides when the status is empty or Nothing.
                            Return (Status <> "")
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Status_ToolTip() As String
        Get
            Dim newValue As String = UserDefinedToolTip("Status")
            ' Unlike the other tooltips, an empty user tooltip falls back to a language lookup
            ' keyed "Status_ToolTip", whose default is an empty string.
            If newValue = "" Then newValue = XperiosLanguage.GetLanguageString("Status_ToolTip", "")
            Return newValue
        End Get
    End Property

    Public ReadOnly Property TransDate_Formatted() As String
        Get
            Dim newValue As String = ""
            If Not UserGetFormattedValue("TransDate", newValue) Then
                ' The date uses the UI culture explicitly, producing a two-digit day, an
                ' abbreviated month name in that culture and a two-digit year, each separated by
                ' hyphens.
                newValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
            End If
            Return newValue
        End Get
    End Property
    <VSEditor("tblDLInvoice", "TransDate")>
    Public Property TransDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' The string literal is converted to a DateTime by Visual Basic's implicit
                ' conversion, which follows the current culture's parsing rules.
                Return "01-Jan-2000"
            End If

            ' With no model, Nothing becomes DateTime.MinValue.
            Return If(Not ItemModel Is Nothing, ItemModel.TransDate, Nothing)
        End Get
        Set(value As System.DateTime)
            If Not ItemModel Is Nothing Then

                Dim OriginalValue As DateTime = ItemModel.TransDate
                If ChangePropertyValue(Of System.DateTime)(ItemModel.TransDate, value, "TransDate") Then
                    RaisePropertyChanged("TransDate")
                    ' TransDate_Formatted is derived from TransDate, so both are notified
                    ' together.
                    RaisePropertyChanged("TransDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TransDate", OriginalValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property TransDate_Label() As String
        Get
            Dim newValue As String = ""
            If Not UserGetLabelDsc("TransDate", newValue) Then
                newValue = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If

            Return newValue
        End Get
    End Property
    Public ReadOnly Property TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' Comparing with Nothing compares with DateTime.MinValue, so in Browse
                            ' mode an unset or missing date hides the field.
                            Return (TransDate <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransDate_ToolTip() As String
        Get
            Dim newValue As String = UserDefinedToolTip("TransDate")
            If newValue = "" Then newValue = ""
            Return newValue
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid column; a missing model reads as Guid.Empty, like AcademicYear and Debtor.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransID")>
    Public Property TransID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then
                Dim newValue As Guid = Nothing
                Return newValue
            End If
            Return ItemModel.TransID
        End Get
        Set(value As Guid)
            If Not ItemModel Is Nothing Then

                Dim OriginalValue As Guid = ItemModel.TransID
                If ChangePropertyValue(Of Guid)(ItemModel.TransID, value, "TransID") Then
                    RaisePropertyChanged("TransID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TransID", OriginalValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property TransID_Label() As String
        Get
            Dim newValue As String = ""
            If Not UserGetLabelDsc("TransID", newValue) Then
                newValue = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If

            Return newValue
        End Get
    End Property
    Public ReadOnly Property TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransID_ToolTip() As String
        Get
            Dim newValue As String = UserDefinedToolTip("TransID")
            If newValue = "" Then newValue = ""
            Return newValue
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransNo")>
    Public Property TransNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Nothing here becomes an Integer 0 when there is no model.
            Return If(Not ItemModel Is Nothing, ItemModel.TransNo, Nothing)
        End Get
        Set(value As Integer)
            If Not ItemModel Is Nothing Then

                Dim OriginalValue As Integer = ItemModel.TransNo
                If ChangePropertyValue(Of Integer)(ItemModel.TransNo, value, "TransNo") Then
                    RaisePropertyChanged("TransNo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TransNo", OriginalValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property TransNo_Label() As String
        Get
            Dim newValue As String = ""
            If Not UserGetLabelDsc("TransNo", newValue) Then
                newValue = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If

            Return newValue
        End Get
    End Property
    Public ReadOnly Property TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' Nothing compares as 0 for an Integer, so in Browse mode a
                            ' transaction number of 0 hides the field.
                            Return (TransNo <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransNo_ToolTip() As String
        Get
            Dim newValue As String = UserDefinedToolTip("TransNo")
            If newValue = "" Then newValue = ""
            Return newValue
        End Get
    End Property

    Public ReadOnly Property TransValue_Formatted() As String
        Get
            Dim newValue As String = ""
            If Not UserGetFormattedValue("TransValue", newValue) Then
                ' Same currency formatting as PaidValue_Formatted, using the current culture
                ' unless a user formatter supplies the text.
                newValue = String.Format("{0:c}", TransValue)
            End If
            Return newValue
        End Get
    End Property
    <VSEditor("tblDLInvoice", "TransValue")>
    Public Property TransValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Return If(Not ItemModel Is Nothing, ItemModel.TransValue, Nothing)
        End Get
        Set(value As Decimal)
            If Not ItemModel Is Nothing Then

                Dim OriginalValue As Decimal = ItemModel.TransValue
                If ChangePropertyValue(Of Decimal)(ItemModel.TransValue, value, "TransValue") Then
                    RaisePropertyChanged("TransValue")
                    ' The formatted companion is notified with the value so bound currency text
                    ' stays current.
                    RaisePropertyChanged("TransValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TransValue", OriginalValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property TransValue_Label() As String
        Get
            Dim newValue As String = ""
            If Not UserGetLabelDsc("TransValue", newValue) Then
                newValue = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If

            Return newValue
        End Get
    End Property
    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' Nothing compares as 0 for a Decimal, so in Browse mode a zero
                            ' transaction value hides the field.
                            Return (TransValue <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransValue_ToolTip() As String
        Get
            Dim newValue As String = UserDefinedToolTip("TransValue")
            If newValue = "" Then newValue = ""
            Return newValue
        End Get
    End Property

    ''' <summary>
    ''' Holds a child collection in the private field rather than in ItemModel; assigning it raises
    ''' no modified flags.
    ''' </summary>
    Public Property DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection() As DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection
        Get
            Return m_DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection
        End Get
        Set(value As DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection)
            ' ChangePropertyValue receives an empty name here, and the full property name is
            ' raised separately only when it reports a change.
            If ChangePropertyValue(Of DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection)(m_DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection, value, "") Then
                RaisePropertyChanged("DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the other child collection: stored in its own field and notified by name
    ''' only when ChangePropertyValue reports a change.
    ''' </summary>
    Public Property DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection() As DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection
        Get
            Return m_DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection
        End Get
        Set(value As DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection)
            If ChangePropertyValue(Of DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection)(m_DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection, value, "") Then
                RaisePropertyChanged("DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Forwards to the parent collection's updateable view model and returns Nothing when there is
    ''' no parent, which is the case in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.ParentUpdateableViewModel
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Same forwarding as ParentUpdateableViewModel, for the container view model.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.ParentContainerViewModel
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Attach controls both whether the row enlists in the parent's VmList and whether later edits
    ''' flag the parent as modified.
    ''' </summary>
    Public Sub New(ParentCollection As DLInvoice_SelectDashboardDisplayByDebtorDateViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' In design mode no parent link is made and Attached is never set here, so
        ' ParentCollection stays Nothing and the setters skip the parent flag only if Attached is
        ' left False by the base.
        If Not Bootstrapper.IsDesignMode Then
            ' ParentListCollection must be assigned before Me.ParentCollection is read below,
            ' because that property casts from it.
            MyBase.ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                ' The row adds itself to the parent's VmList, so creating an attached row is
                ' enough to place it in the list; a detached row never appears there.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' ItemTypeDsc is set before InitialiseViewModel runs, so initialisation can see it;
        ' InitialiseViewModel runs in design mode too.
        ItemTypeDsc = "DLInvoice_SelectDashboardDisplayByDebtorDates"
        InitialiseViewModel()
    End Sub

End Class
