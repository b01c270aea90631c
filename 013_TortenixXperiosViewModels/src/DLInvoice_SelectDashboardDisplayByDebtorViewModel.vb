' Exposes one debtor-dashboard invoice row to data binding by wrapping a
' DLInvoice_SelectDashboardDisplayByDebtorModel held in ItemModelBase. Each column has a value
' property plus _Label, _Visible and _ToolTip companions, and money and date columns also have a
' _Formatted text. Those companions first ask the user-code hooks of the base class and fall back
' to built-in defaults. Every setter writes through to the model, raises change notifications, and
' marks the model, this row and (when attached) the parent collection as modified. Option Strict
' Off lets the Object results of IIf and the string-to-date conversion compile without explicit
' casts.
Option Strict Off
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' A single list item inside a DLInvoice_SelectDashboardDisplayByDebtorViewModelCollection. It has
''' no storage of its own for column values, so nothing can be read or written until ItemModel is
''' assigned.
''' </summary>
Public Class DLInvoice_SelectDashboardDisplayByDebtorViewModel
    Inherits ListItemBaseViewModel
#Region " Constructor "

    ''' <summary>
    ''' Attach decides whether the new row joins its parent's VmList straight away; pass False to
    ''' build a detached row that the collection does not yet list.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As DLInvoice_SelectDashboardDisplayByDebtorViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()

        ' In the designer no parent is recorded and the row is never added to a list, so
        ' ParentCollection stays Nothing and Attached keeps its default there.
        If Not Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection

            ' Attached must be set before the add below, because every setter later reads it to
            ' decide whether to flag the parent collection as modified.
            Me.Attached = Attach
            ' With Attach True a Nothing ParentCollection would fail at the add, so callers that
            ' attach must supply a collection.
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' The item type text is set before InitialiseViewModel runs, so initialisation in the base
        ' class can already see which kind of item this is.
        Me.ItemTypeDsc = "DLInvoice_SelectDashboardDisplayByDebtors"

        ' InitialiseViewModel runs last, after the parent link, attachment and type text are all
        ' in place.
        Me.InitialiseViewModel()
    End Sub

#End Region

#Region " Custom Variables "
#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Typed view of ParentListCollection. CType returns Nothing for a detached or design-time row
    ''' and throws InvalidCastException if the base list holds a different collection type.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As DLInvoice_SelectDashboardDisplayByDebtorViewModelCollection
        Get
            Return CType(Me.ParentListCollection, DLInvoice_SelectDashboardDisplayByDebtorViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase; every column property below reads and writes through this
    ''' model.
    ''' </summary>
    Public Overloads Property ItemModel As DLInvoice_SelectDashboardDisplayByDebtorModel
        Get
            Return CType(Me.ItemModelBase, DLInvoice_SelectDashboardDisplayByDebtorModel)
        End Get
        Set(ByVal Value As DLInvoice_SelectDashboardDisplayByDebtorModel)
            Me.ItemModelBase = Value
        End Set
    End Property

    ''' <summary>
    ''' Every editable column follows the same pattern: the VSEditor attribute names the source
    ''' table and column, the getter reads the model, and the setter records the change at several
    ''' levels.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public Property AcademicYear() As System.Guid
        Get
            ' Design mode returns a fixed sample value so that designers can render the field
            ' without a model.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Because the property is a value type, Return Nothing yields the Guid default value
            ' and not a null.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.AcademicYear
        End Get
        Set(ByVal Value As System.Guid)
            ' The old value is captured before the write so that PropertyModified can be given
            ' what the field held before this assignment.
            Dim OldValue As Guid
            If Me.ItemModel IsNot Nothing Then
                OldValue = Me.ItemModel.AcademicYear
                ' Only a change reported by ChangePropertyValue raises PropertyChanged, so bound
                ' controls are not refreshed when the same value is assigned again.
                If Me.ChangePropertyValue(Me.ItemModel.AcademicYear, Value, "AcademicYear") Then
                    Me.RaisePropertyChanged("AcademicYear")
                End If
                ' The model, the row and the attached parent are marked modified on every
                ' assignment, even one that leaves the value unchanged.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The change is reported to the base class with the name and the pre-change value,
                ' after all modified flags are already set.
                MyBase.PropertyModified("AcademicYear", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label text comes from a user-defined label when UserGetLabelDsc returns True; otherwise it
    ''' comes from the language table keyed by the property name, with the English text as the
    ''' default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim strDsc As String

            strDsc = ""
            If Me.UserGetLabelDsc("AcademicYear", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            ' The result of the user-code visibility check decides the outcome: PC_Norm_No hides,
            ' PC_Norm_Yes shows, and any value not listed also hides.
            Select Case Me.UserCodeCheckVisibility("AcademicYear")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_No
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_Yes
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Show_Always_In_Display_Mode
                    ' Both branches of this If yield True, so for this Guid column the show-always
                    ' setting displays the field in every view mode.
                    Return If(Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display, True, True)

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            ' The tooltip is whatever UserDefinedToolTip returns; this column has no built-in
            ' fallback text.
            Dim strToolTip As String = Me.UserDefinedToolTip("AcademicYear")

            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public Property AcademicYearDsc() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(AcademicYearDsc Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.AcademicYearDsc
        End Get
        Set(ByVal Value As String)
            ' String setters ignore a Nothing value entirely, so a text column can never be set to
            ' null through the view model; assign "" to clear it.
            Dim OldValue As String
            If Value Is Nothing Then Exit Property
            If Me.ItemModel IsNot Nothing Then
                OldValue = Me.ItemModel.AcademicYearDsc
                If Me.ChangePropertyValue(Me.ItemModel.AcademicYearDsc, Value, "AcademicYearDsc") Then
                    Me.RaisePropertyChanged("AcademicYearDsc")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("AcademicYearDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYearDsc_Label() As String
        Get
            Dim strDsc As String

            strDsc = ""
            If Me.UserGetLabelDsc("AcademicYearDsc", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYearDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_No
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_Yes
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Show_Always_In_Display_Mode
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' VB string equality treats Nothing as equal to "", so in display mode the
                        ' field is hidden both when the description is null and when it is empty.
                        Return CBool(IIf(Me.AcademicYearDsc = "", False, True))
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYearDsc_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("AcademicYearDsc")

            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public Property AcademicYearTermDsc() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(AcademicYearTermDsc Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.AcademicYearTermDsc
        End Get
        Set(ByVal Value As String)
            Dim OldValue As String
            If Value Is Nothing Then Exit Property
            If Me.ItemModel IsNot Nothing Then
                OldValue = Me.ItemModel.AcademicYearTermDsc
                ' Besides the value, the _Visible companion is notified, because in display mode
                ' its result depends on whether this text is empty.
                If Me.ChangePropertyValue(Me.ItemModel.AcademicYearTermDsc, Value, "AcademicYearTermDsc") Then
                    Me.RaisePropertyChanged("AcademicYearTermDsc")
                    Me.RaisePropertyChanged("AcademicYearTermDsc_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("AcademicYearTermDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYearTermDsc_Label() As String
        Get
            Dim strDsc As String

            strDsc = ""
            If Me.UserGetLabelDsc("AcademicYearTermDsc", strDsc) = False Then
                ' The default English label is "Academic Year Term"; a user label or language
                ' entry overrides it.
                strDsc = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTermDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYearTermDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_No
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_Yes
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Show_Always_In_Display_Mode
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        Return CBool(IIf(Me.AcademicYearTermDsc = "", False, True))
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYearTermDsc_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("AcademicYearTermDsc")

            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Debtor holds the debtor key of the invoice row and uses the same write-through and
    ''' modified-flag sequence as the other columns.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public Property Debtor() As System.Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Without a model this returns the default Guid value and not a null, since Guid is a
            ' value type.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Debtor
        End Get
        Set(ByVal Value As System.Guid)
            Dim OldValue As Guid
            If Me.ItemModel IsNot Nothing Then
                OldValue = Me.ItemModel.Debtor
                If Me.ChangePropertyValue(Me.ItemModel.Debtor, Value, "Debtor") Then
                    Me.RaisePropertyChanged("Debtor")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("Debtor", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim strDsc As String

            strDsc = ""
            If Me.UserGetLabelDsc("Debtor", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_No
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_Yes
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Show_Always_In_Display_Mode
                    ' As with the other Guid columns, both branches give True, so Debtor stays
                    ' visible under the show-always setting whatever the view mode.
                    Return If(Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display, True, True)

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("Debtor")

            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' InvoiceType is kept as a Byte; the design-time sample value is 1.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public Property InvoiceType() As System.Byte
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return CByte(1)
            ' With no model, Nothing converts to a Byte value of 0.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.InvoiceType
        End Get
        Set(ByVal Value As System.Byte)
            Dim OldValue As Byte
            If Me.ItemModel IsNot Nothing Then
                OldValue = Me.ItemModel.InvoiceType
                If Me.ChangePropertyValue(Me.ItemModel.InvoiceType, Value, "InvoiceType") Then
                    Me.RaisePropertyChanged("InvoiceType")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("InvoiceType", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceType_Label() As String
        Get
            Dim strDsc As String

            strDsc = ""
            If Me.UserGetLabelDsc("InvoiceType", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property InvoiceType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_No
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_Yes
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Show_Always_In_Display_Mode
                    ' Both branches return True, so a zero InvoiceType is not hidden in display
                    ' mode, unlike the numeric columns PaidValue, TransNo and TransValue.
                    Return If(Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display, True, True)

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceType_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("InvoiceType")

            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' PaidValue_Formatted prefers text from UserGetFormattedValue and otherwise formats the amount
    ''' as currency.
    ''' </summary>
    Public ReadOnly Property PaidValue_Formatted() As String
        Get
            Dim strValue As String

            strValue = ""
            If Me.UserGetFormattedValue("PaidValue", strValue) = False Then
                ' The "c" format with no provider uses the current thread culture, so under en-US
                ' a value of 1234.5 becomes "$1,234.50".
                strValue = String.Format("{0:c}", Me.PaidValue)
            End If
            Return strValue
        End Get
    End Property

    <VSEditor("tblDLInvoice", "PaidValue")>
    Public Property PaidValue() As System.Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return New Decimal(1)
            ' With no model the amount reads as 0, which PaidValue_Visible then treats as empty.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.PaidValue
        End Get
        Set(ByVal Value As System.Decimal)
            Dim OldValue As Decimal
            If Me.ItemModel IsNot Nothing Then
                OldValue = Me.ItemModel.PaidValue
                ' PaidValue_Formatted is notified as well, because its text is derived from this
                ' amount.
                If Me.ChangePropertyValue(Me.ItemModel.PaidValue, Value, "PaidValue") Then
                    Me.RaisePropertyChanged("PaidValue")
                    Me.RaisePropertyChanged("PaidValue_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("PaidValue", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaidValue_Label() As String
        Get
            Dim strDsc As String

            strDsc = ""
            If Me.UserGetLabelDsc("PaidValue", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property PaidValue_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaidValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_No
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_Yes
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Show_Always_In_Display_Mode
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A paid value of exactly 0 counts as empty and is hidden in display mode;
                        ' any other amount, negative ones included, is shown.
                        Return CBool(IIf(Me.PaidValue = 0, False, True))
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaidValue_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("PaidValue")

            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' PaymentSchedule is the only nullable column; a missing schedule is held as Nothing and not
    ''' as a Guid.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaymentSchedule")>
    Public Property PaymentSchedule() As System.Nullable(Of System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Guid?)
            If Me.ItemModel IsNot Nothing Then
                ' Both branches of this If yield the model value, so a missing schedule reads back
                ' as Nothing.
                Return If(Me.ItemModel.PaymentSchedule Is Nothing, Nothing, Me.ItemModel.PaymentSchedule)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.Guid))
            Dim OldValue As Guid?
            If Me.ItemModel IsNot Nothing Then
                OldValue = Me.ItemModel.PaymentSchedule
                ' A changed schedule also notifies PaymentSchedule_Visible, whose display-mode
                ' result depends on HasValue.
                If Me.ChangePropertyValue(Me.ItemModel.PaymentSchedule, Value, "PaymentSchedule") Then
                    Me.RaisePropertyChanged("PaymentSchedule")
                    Me.RaisePropertyChanged("PaymentSchedule_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("PaymentSchedule", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentSchedule_Label() As String
        Get
            Dim strDsc As String

            strDsc = ""
            If Me.UserGetLabelDsc("PaymentSchedule", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' PaymentSchedule_IsChecked presents "has a schedule" as a checkbox that reads True exactly
    ''' when PaymentSchedule has a value.
    ''' </summary>
    Public Property PaymentSchedule_IsChecked() As Boolean
        Get
            Return Me.PaymentSchedule.HasValue()
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean
            OldValue = Me.PaymentSchedule.HasValue
            ' Setting False clears the schedule to Nothing. Setting True only keeps the current
            ' value, so checking the box when no schedule exists leaves PaymentSchedule as
            ' Nothing, and the getter still returns False.
            Me.PaymentSchedule = If(value = True, Me.PaymentSchedule, Nothing)
            Me.RaisePropertyChanged("PaymentSchedule_IsChecked")
            Me.RaisePropertyChanged("PaymentSchedule_Visible")
            ' PropertyChanged and PropertyModified are raised on every set, even when the checked
            ' state does not change. The modified flags come only from the PaymentSchedule setter
            ' called above, which does nothing when there is no model.
            MyBase.PropertyModified("PaymentSchedule_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentSchedule_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentSchedule")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_No
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_Yes
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Show_Always_In_Display_Mode
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In display mode a row with no schedule hides the field; in other modes
                        ' it stays visible.
                        Return CBool(IIf(Me.PaymentSchedule.HasValue() = False, False, True))
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("PaymentSchedule")

            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Status is limited to one character by its VSEditor MaxLength; the setter does not check the
    ''' length itself.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public Property Status() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Status Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Status
        End Get
        Set(ByVal Value As String)
            Dim OldValue As String
            ' As with the other text columns, a Nothing status is ignored rather than stored.
            If Value Is Nothing Then Exit Property
            If Me.ItemModel IsNot Nothing Then
                OldValue = Me.ItemModel.Status
                If Me.ChangePropertyValue(Me.ItemModel.Status, Value, "Status") Then
                    Me.RaisePropertyChanged("Status")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("Status", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label() As String
        Get
            Dim strDsc As String

            strDsc = ""
            If Me.UserGetLabelDsc("Status", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property Status_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_No
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_Yes
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Show_Always_In_Display_Mode
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Null and empty status values both compare equal to "" here, so either
                        ' one hides the field in display mode.
                        Return CBool(IIf(Me.Status = "", False, True))
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("Status")

            If strToolTip = "" Then
                ' Status is the only column whose tooltip falls back to the language table, under
                ' the key "Status_ToolTip", with an empty default.
                strToolTip = XperiosLanguage.GetLanguageString("Status_ToolTip", "")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' TransDate_Formatted prefers a user-supplied format and otherwise builds a short date text.
    ''' </summary>
    Public ReadOnly Property TransDate_Formatted() As String
        Get
            Dim strValue As String

            strValue = ""
            If Me.UserGetFormattedValue("TransDate", strValue) = False Then
                ' The format is two-digit day, abbreviated month name and two-digit year, using
                ' the UI culture, so the month abbreviation follows the display language and not
                ' the formatting culture.
                strValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransDate)
            End If
            Return strValue
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransDate")>
    Public Property TransDate() As System.DateTime
        Get
            ' Under Option Strict Off this string is converted to a date using the current culture
            ' when the designer asks for a sample value.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", DateTime)
            ' With no model, Nothing converts to DateTime.MinValue, the same value that
            ' TransDate_Visible treats as empty.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.TransDate
        End Get
        Set(ByVal Value As System.DateTime)
            Dim OldValue As DateTime
            If Me.ItemModel IsNot Nothing Then
                OldValue = Me.ItemModel.TransDate
                If Me.ChangePropertyValue(Me.ItemModel.TransDate, Value, "TransDate") Then
                    Me.RaisePropertyChanged("TransDate")
                    ' The formatted text is notified together with the raw date, so bound labels
                    ' showing TransDate_Formatted refresh.
                    Me.RaisePropertyChanged("TransDate_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("TransDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransDate_Label() As String
        Get
            Dim strDsc As String

            strDsc = ""
            If Me.UserGetLabelDsc("TransDate", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property TransDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_No
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_Yes
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Show_Always_In_Display_Mode
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' The literal #1/1/0001# equals DateTime.MinValue, so an unset date,
                        ' including the one returned when there is no model, is hidden in display
                        ' mode.
                        Return CBool(IIf(Me.TransDate = #1/1/0001#, False, True))
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransDate_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("TransDate")

            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' TransID is a Guid column with the same read, write and flag sequence as the other columns.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransID")>
    Public Property TransID() As System.Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.TransID
        End Get
        Set(ByVal Value As System.Guid)
            Dim OldValue As Guid
            If Me.ItemModel IsNot Nothing Then
                OldValue = Me.ItemModel.TransID
                If Me.ChangePropertyValue(Me.ItemModel.TransID, Value, "TransID") Then
                    Me.RaisePropertyChanged("TransID")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("TransID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransID_Label() As String
        Get
            Dim strDsc As String

            strDsc = ""
            If Me.UserGetLabelDsc("TransID", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property TransID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_No
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_Yes
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Show_Always_In_Display_Mode
                    ' Both branches give True here, so TransID is not hidden under the show-always
                    ' setting.
                    Return If(Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display, True, True)

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransID_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("TransID")

            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' TransNo is an Int32 transaction number; the design-time sample value is 1.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public Property TransNo() As System.Int32
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
            ' With no model the number reads as 0, which TransNo_Visible treats as empty.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.TransNo
        End Get
        Set(ByVal Value As System.Int32)
            Dim OldValue As Integer
            If Me.ItemModel IsNot Nothing Then
                OldValue = Me.ItemModel.TransNo
                If Me.ChangePropertyValue(Me.ItemModel.TransNo, Value, "TransNo") Then
                    Me.RaisePropertyChanged("TransNo")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("TransNo", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransNo_Label() As String
        Get
            Dim strDsc As String

            strDsc = ""
            If Me.UserGetLabelDsc("TransNo", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property TransNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_No
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_Yes
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Show_Always_In_Display_Mode
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A transaction number of 0 is hidden in display mode; any other number is
                        ' shown.
                        Return CBool(IIf(Me.TransNo = 0, False, True))
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransNo_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("TransNo")

            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' TransValue_Formatted follows the same override-then-currency rule as PaidValue_Formatted.
    ''' </summary>
    Public ReadOnly Property TransValue_Formatted() As String
        Get
            Dim strValue As String

            strValue = ""
            If Me.UserGetFormattedValue("TransValue", strValue) = False Then
                ' Currency formatting follows the current culture, so the symbol and separators
                ' change with the user's regional settings.
                strValue = String.Format("{0:c}", Me.TransValue)
            End If
            Return strValue
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransValue")>
    Public Property TransValue() As System.Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return New Decimal(1)
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.TransValue
        End Get
        Set(ByVal Value As System.Decimal)
            Dim OldValue As Decimal
            If Me.ItemModel IsNot Nothing Then
                OldValue = Me.ItemModel.TransValue
                ' TransValue_Formatted is refreshed alongside the raw amount so that displayed
                ' currency text stays in step.
                If Me.ChangePropertyValue(Me.ItemModel.TransValue, Value, "TransValue") Then
                    Me.RaisePropertyChanged("TransValue")
                    Me.RaisePropertyChanged("TransValue_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("TransValue", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransValue_Label() As String
        Get
            Dim strDsc As String

            strDsc = ""
            If Me.UserGetLabelDsc("TransValue", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property TransValue_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_No
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Norm_Yes
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.PC_Show_Always_In_Display_Mode
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A TransValue of exactly 0 is hidden in display mode; any other amount is
                        ' shown.
                        Return CBool(IIf(Me.TransValue = 0, False, True))
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransValue_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("TransValue")

            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Backing field for the child collection of transaction-type rows that belongs to this row; it
    ''' is not part of the model and is never marked modified.
    ''' </summary>
    Private m_DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection As DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection
    Public Property DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection As DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection
        Get
            Return Me.m_DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection
        End Get
        Set(value As DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection)
            ' ChangePropertyValue gets an empty property name here, and the notification is raised
            ' explicitly under the full property name only when it reports a change.
            If Me.ChangePropertyValue(Of DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection)(Me.m_DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection, value, "") Then
                Me.RaisePropertyChanged("DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backing field for the child collection of payment-schedule rows; like the transaction-type
    ''' collection it is kept on the view model and not on ItemModel.
    ''' </summary>
    Private m_DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection As DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection
    Public Property DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection As DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection
        Get
            Return Me.m_DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection
        End Get
        Set(value As DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection)
            ' Replacing the collection notifies bindings but does not mark the row or its parent
            ' as modified.
            If Me.ChangePropertyValue(Of DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection)(Me.m_DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection, value, "") Then
                Me.RaisePropertyChanged("DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection")
            End If
        End Set
    End Property

#End Region

#Region " Events "
#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Passes the updateable owner through from the parent collection; a detached or design-time
    ''' row returns Nothing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' This reads as (ParentCollection Is Nothing) = False, that is, the parent collection
            ' exists.
            If Me.ParentCollection Is Nothing = False Then Return Me.ParentCollection.ParentUpdateableViewModel
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Passes the container owner through from the parent collection in the same way, returning
    ''' Nothing when the row has no parent.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing = False Then Return Me.ParentCollection.ParentContainerViewModel
            Return Nothing
        End Get
    End Property

#End Region

End Class
