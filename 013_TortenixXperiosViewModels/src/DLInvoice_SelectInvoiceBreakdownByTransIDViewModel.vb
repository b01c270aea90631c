' Wraps one row of an invoice breakdown result so a view can bind to it. Each column property
' reads through to the linked ItemModel and returns fixed sample values in design mode. On
' assignment it keeps the old value, raises change notifications, flags the model, this item and
' (when attached) the parent collection as modified, then reports the change through
' PropertyModified. Companion _Label, _Visible, _ToolTip and, for money and date columns,
' _Formatted properties first ask user-customisation hooks and fall back to language strings or
' built-in defaults. The constructor links the item to its parent collection, which the setters
' and parent view model lookups rely on later.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' DLInvoice_SelectInvoiceBreakdownByTransID_DL results for a specific DLInvoice.TransID
''' </summary>
Public Class DLInvoice_SelectInvoiceBreakdownByTransIDViewModel
    Inherits ListItemBaseViewModel

#Region "Declarations"

    ''' <summary>
    ''' Backing store for the child trans-type collection. It is written only through its property,
    ''' so notifications stay consistent, and it is independent of ItemModel.
    ''' </summary>
    Private m_DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection As DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection

#End Region

#Region "Methods"

#Region "Properties"

    ''' <summary>
    ''' Casts the base ParentListCollection to this row's collection type. It is Nothing when no
    ''' parent was assigned, which is the case for items built in design mode. It throws if the base
    ''' holds a collection of another type.
    ''' </summary>
    Public ReadOnly Property ParentCollection As DLInvoice_SelectInvoiceBreakdownByTransIDViewModelCollection
        Get
            Return CType(ParentListCollection, DLInvoice_SelectInvoiceBreakdownByTransIDViewModelCollection)
        End Get

    End Property

    ''' <summary>
    ''' Linked ItemModel
    ''' </summary>
    Public Property ItemModel As DLInvoice_SelectInvoiceBreakdownByTransIDModel
        Get
            ' The model lives in the base class's ItemModelBase, and this property only casts it.
            ' Every column property below reads and writes through it, so they all see Nothing
            ' until a model is assigned.
            Return CType(ItemModelBase, DLInvoice_SelectInvoiceBreakdownByTransIDModel)
        End Get

        Set(value As DLInvoice_SelectInvoiceBreakdownByTransIDModel)
            ' Replaces the linked model wholesale. No per-column change notifications are raised
            ' here, so bound views refresh only through whatever the base class does on this
            ' assignment.
            ItemModelBase = value
        End Set

    End Property

    ''' <summary>
    ''' AcademicYear - AcademicYear
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Property AcademicYear As Guid
        Get

            ' In the designer there is no model, so a fixed placeholder Guid is returned and
            ' bindings still have something to render.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Without a model, Nothing converts to the default Guid value, so the getter never
            ' throws on a missing model.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.AcademicYear)
        End Get

        Set(value As Guid)

            ' With no model there is nothing to store, so the assignment is dropped silently and
            ' no modified flags are set.
            If ItemModel Is Nothing Then Return

            ' The old value is captured before the change so PropertyModified can be told what the
            ' column held beforehand.
            Dim PrevValue As Guid = ItemModel.AcademicYear
            ' Notifications are raised only when ChangePropertyValue reports a change, so
            ' assigning an equal value produces no PropertyChanged event.
            If ChangePropertyValue(Of Guid)(ItemModel.AcademicYear, value, "AcademicYear") Then
                RaisePropertyChanged("AcademicYear")
            End If

            ' This and the flags below run whether or not the value actually changed. Assigning
            ' the same value therefore still marks the model, this item and the parent collection
            ' as modified.
            ItemModel.MarkAsModified()

            ' Only attached items propagate the modified state to the collection. An item built
            ' with Attach = False stays local even though its ParentCollection is set.
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' Runs last so any handler sees the model already holding the new value, alongside the
            ' captured previous value.
            PropertyModified(Of Guid)("AcademicYear", PrevValue, True)

        End Set
    End Property

    ReadOnly Property AcademicYear_Label As String
        Get

            Dim Result As String = ""

            ' A user-defined label takes priority. When UserGetLabelDsc returns True, Result is
            ' used as it stands; otherwise the language string keyed by the column name is used,
            ' with the English text as its default.
            If UserGetLabelDsc("AcademicYear", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return Result

        End Get
    End Property

    ReadOnly Property AcademicYear_Visible() As Boolean
        Get

            ' The user-code hook decides first. Show and Hide are final, and only NoChange falls
            ' through to the built-in rule for this column.
            Select Case UserCodeCheckVisibility("AcademicYear")

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.NoChange
                    ' Under NoChange this column is shown in every view mode, unlike the text and
                    ' numeric columns, which hide empty values in View mode.
                    Return If(ViewMode = ViewModeEnum.View, True, True)

                ' Any visibility result other than the three handled values hides the field.
                Case Else
                    Return False

            End Select

        End Get
    End Property

    ReadOnly Property AcademicYear_ToolTip() As String
        Get

            ' The tooltip comes only from the user-defined source; no language-string fallback is
            ' consulted for this column.
            Dim Result As String = UserDefinedToolTip("AcademicYear")
            If Result = "" Then Result = ""
            Return Result

        End Get
    End Property

    ''' <summary>
    ''' AcademicYearDsc - AcademicYearDsc
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Property AcademicYearDsc As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return "(AcademicYearDsc Value)"
            End If

            ' The null-conditional yields Nothing when there is no model, so string getters return
            ' Nothing rather than throwing.
            Return ItemModel?.AcademicYearDsc
        End Get

        Set(value As String)

            ' A Nothing assignment is ignored entirely, so a string column cannot be cleared to
            ' Nothing through this setter and no modified flags are raised for it.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim PrevValue As String = ItemModel.AcademicYearDsc
            If ChangePropertyValue(Of String)(ItemModel.AcademicYearDsc, value, "AcademicYearDsc") Then
                RaisePropertyChanged("AcademicYearDsc")
            End If

            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("AcademicYearDsc", PrevValue, True)

        End Set
    End Property

    ReadOnly Property AcademicYearDsc_Label As String
        Get

            Dim Result As String = ""

            If UserGetLabelDsc("AcademicYearDsc", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If

            Return Result

        End Get
    End Property

    ReadOnly Property AcademicYearDsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearDsc")

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.NoChange
                    If ViewMode = ViewModeEnum.View Then
                        ' VB string comparison treats Nothing as equal to "", so both a missing
                        ' model and an empty description hide the field in View mode; in other
                        ' modes it always shows.
                        Return AcademicYearDsc <> ""
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ReadOnly Property AcademicYearDsc_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("AcademicYearDsc")
            If Result = "" Then Result = ""
            Return Result

        End Get
    End Property

    ''' <summary>
    ''' AcademicYearTermDsc - AcademicYearTermDsc
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Property AcademicYearTermDsc As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return "(AcademicYearTermDsc Value)"
            End If

            ' Same read-through as the other descriptions. Its value also drives
            ' AcademicYearTermDsc_Visible in View mode.
            Return ItemModel?.AcademicYearTermDsc
        End Get

        Set(value As String)

            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim PrevValue As String = ItemModel.AcademicYearTermDsc
            If ChangePropertyValue(Of String)(ItemModel.AcademicYearTermDsc, value, "AcademicYearTermDsc") Then
                RaisePropertyChanged("AcademicYearTermDsc")
                ' Visibility depends on this value in View mode, so the dependent _Visible
                ' property is notified too, and a bound view re-evaluates whether to show the
                ' field.
                RaisePropertyChanged("AcademicYearTermDsc_Visible")
            End If

            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("AcademicYearTermDsc", PrevValue, True)

        End Set
    End Property

    ReadOnly Property AcademicYearTermDsc_Label As String
        Get

            Dim Result As String = ""

            If UserGetLabelDsc("AcademicYearTermDsc", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If

            Return Result

        End Get
    End Property

    ReadOnly Property AcademicYearTermDsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTermDsc")

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.NoChange
                    If ViewMode = ViewModeEnum.View Then
                        ' Example: in View mode with a term description of "" or Nothing the field
                        ' hides; with any text it shows.
                        Return AcademicYearTermDsc <> ""
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ReadOnly Property AcademicYearTermDsc_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("AcademicYearTermDsc")
            If Result = "" Then Result = ""
            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Debtor - Debtor
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Property Debtor As Guid
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' As with AcademicYear, a missing model yields the default Guid instead of an
            ' exception.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.Debtor)
        End Get

        Set(value As Guid)

            If ItemModel Is Nothing Then Return

            Dim PrevValue As Guid = ItemModel.Debtor
            If ChangePropertyValue(Of Guid)(ItemModel.Debtor, value, "Debtor") Then
                RaisePropertyChanged("Debtor")
            End If

            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Guid)("Debtor", PrevValue, True)

        End Set
    End Property

    ReadOnly Property Debtor_Label As String
        Get

            Dim Result As String = ""

            If UserGetLabelDsc("Debtor", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If

            Return Result

        End Get
    End Property

    ReadOnly Property Debtor_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor")

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.NoChange
                    Return If(ViewMode = ViewModeEnum.View, True, True)

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ReadOnly Property Debtor_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("Debtor")
            If Result = "" Then Result = ""
            Return Result

        End Get
    End Property

    ''' <summary>
    ''' InvoiceHeading - InvoiceHeading
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Property InvoiceHeading As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return "(InvoiceHeading Value)"
            End If

            ' Returns Nothing without a model, which the visibility rule below treats as empty.
            Return ItemModel?.InvoiceHeading
        End Get

        Set(value As String)

            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim PrevValue As String = ItemModel.InvoiceHeading
            If ChangePropertyValue(Of String)(ItemModel.InvoiceHeading, value, "InvoiceHeading") Then
                RaisePropertyChanged("InvoiceHeading")
            End If

            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("InvoiceHeading", PrevValue, True)

        End Set
    End Property

    ReadOnly Property InvoiceHeading_Label As String
        Get

            Dim Result As String = ""

            If UserGetLabelDsc("InvoiceHeading", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
            End If

            Return Result

        End Get
    End Property

    ReadOnly Property InvoiceHeading_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceHeading")

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.NoChange
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode an empty or missing heading hides the field; in any other
                        ' mode it is shown even when blank, so it can be filled in.
                        Return InvoiceHeading <> ""
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ReadOnly Property InvoiceHeading_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("InvoiceHeading")
            If Result = "" Then Result = ""
            Return Result

        End Get
    End Property

    ''' <summary>
    ''' InvoiceType - InvoiceType
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Property InvoiceType As Byte
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' Design mode shows a sample type of 1 so numeric bindings render a non-zero
                ' value.
                Return 1
            End If

            ' The explicit CByte keeps both branches of If typed as Byte; without a model the type
            ' reads as 0.
            Return If(ItemModel Is Nothing, CByte(0), ItemModel.InvoiceType)
        End Get

        Set(value As Byte)

            If ItemModel Is Nothing Then Return

            Dim PrevValue As Byte = ItemModel.InvoiceType
            If ChangePropertyValue(Of Byte)(ItemModel.InvoiceType, value, "InvoiceType") Then
                RaisePropertyChanged("InvoiceType")
            End If

            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Byte)("InvoiceType", PrevValue, True)

        End Set
    End Property

    ReadOnly Property InvoiceType_Label As String
        Get

            Dim Result As String = ""

            If UserGetLabelDsc("InvoiceType", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If

            Return Result

        End Get
    End Property

    ReadOnly Property InvoiceType_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceType")

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.NoChange
                    Return If(ViewMode = ViewModeEnum.View, True, True)

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ReadOnly Property InvoiceType_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("InvoiceType")
            If Result = "" Then Result = ""
            Return Result

        End Get
    End Property

    ReadOnly Property PaidValue_Formatted As String
        Get

            Dim Result As String = ""

            If UserGetFormattedValue("PaidValue", Result) = False Then
                ' The fallback uses the standard currency format under the current culture. For
                ' example, 1234.5 becomes "$1,234.50" under en-US. It is declared ahead of
                ' PaidValue but only reads it.
                Result = $"{PaidValue:c}"
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' PaidValue - PaidValue
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Property PaidValue As Decimal
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' Design mode reports 1 so the currency text and the non-zero visibility rule both
                ' render.
                Return 1
            End If

            ' Without a model the value is 0, which hides the field in View mode by the rule in
            ' PaidValue_Visible.
            Return If(ItemModel Is Nothing, CDec(0), ItemModel.PaidValue)
        End Get

        Set(value As Decimal)

            If ItemModel Is Nothing Then Return

            Dim PrevValue As Decimal = ItemModel.PaidValue
            If ChangePropertyValue(Of Decimal)(ItemModel.PaidValue, value, "PaidValue") Then
                RaisePropertyChanged("PaidValue")
                ' The formatted text is derived from this value, so it is notified alongside the
                ' raw property to keep a bound display in step.
                RaisePropertyChanged("PaidValue_Formatted")
            End If

            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Decimal)("PaidValue", PrevValue, True)

        End Set
    End Property

    ReadOnly Property PaidValue_Label As String
        Get

            Dim Result As String = ""

            If UserGetLabelDsc("PaidValue", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If

            Return Result

        End Get
    End Property

    ReadOnly Property PaidValue_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("PaidValue")

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.NoChange
                    If ViewMode = ViewModeEnum.View Then
                        ' Example: a PaidValue of 0 in View mode hides the field, 0.01 shows it,
                        ' and in edit modes it always shows.
                        Return PaidValue <> 0
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ReadOnly Property PaidValue_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("PaidValue")
            If Result = "" Then Result = ""
            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Status - Status
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Property Status As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return "(Status Value)"
            End If

            Return ItemModel?.Status
        End Get

        Set(value As String)

            ' Same Nothing guard as the other string columns; an empty string is still accepted
            ' and stored.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim PrevValue As String = ItemModel.Status
            If ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
                RaisePropertyChanged("Status")
            End If

            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("Status", PrevValue, True)

        End Set
    End Property

    ReadOnly Property Status_Label As String
        Get

            Dim Result As String = ""

            If UserGetLabelDsc("Status", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Status", "Status")
            End If

            Return Result

        End Get
    End Property

    ReadOnly Property Status_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Status")

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.NoChange
                    If ViewMode = ViewModeEnum.View Then
                        ' An empty or missing status hides the field in View mode through the same
                        ' Nothing-equals-"" comparison.
                        Return Status <> ""
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ReadOnly Property Status_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("Status")
            ' Unlike the other columns, Status falls back to a language string keyed
            ' "Status_ToolTip" with an empty default when no user-defined tooltip exists.
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("Status_ToolTip", "")
            Return Result

        End Get
    End Property

    ReadOnly Property TransDate_Formatted As String
        Get

            Dim Result As String = ""

            If UserGetFormattedValue("TransDate", Result) = False Then
                ' Uses the UI culture, not the current culture used by the currency columns. The
                ' pattern gives a two-digit day, the culture's abbreviated month name and a
                ' two-digit year, separated by hyphens.
                Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' TransDate - TransDate
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Property TransDate As Date
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' The sample date is a string that VB converts to Date implicitly when it is
                ' returned.
                Return "01-Jan-2000"
            End If

            ' CDate(Nothing) is the default Date value; TransDate_Visible compares against the
            ' same value to decide whether a date is present.
            Return If(ItemModel Is Nothing, CDate(Nothing), ItemModel.TransDate)
        End Get

        Set(value As Date)

            If ItemModel Is Nothing Then Return

            Dim PrevValue As Date = ItemModel.TransDate
            If ChangePropertyValue(Of Date)(ItemModel.TransDate, value, "TransDate") Then
                RaisePropertyChanged("TransDate")
                ' Notifies the formatted text as well, since TransDate_Formatted is derived from
                ' this value.
                RaisePropertyChanged("TransDate_Formatted")
            End If

            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Date)("TransDate", PrevValue, True)

        End Set
    End Property

    ReadOnly Property TransDate_Label As String
        Get

            Dim Result As String = ""

            If UserGetLabelDsc("TransDate", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If

            Return Result

        End Get
    End Property

    ReadOnly Property TransDate_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransDate")

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.NoChange
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode a default Date, as returned with no model, counts as no
                        ' date and hides the field.
                        Return TransDate <> CDate(Nothing)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ReadOnly Property TransDate_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("TransDate")
            If Result = "" Then Result = ""
            Return Result

        End Get
    End Property

    ''' <summary>
    ''' TransID - TransID
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransID")>
    Property TransID As Guid
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Mirrors the other Guid columns: a fixed placeholder in design mode and the default
            ' Guid without a model.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.TransID)
        End Get

        Set(value As Guid)

            If ItemModel Is Nothing Then Return

            Dim PrevValue As Guid = ItemModel.TransID
            If ChangePropertyValue(Of Guid)(ItemModel.TransID, value, "TransID") Then
                RaisePropertyChanged("TransID")
            End If

            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Guid)("TransID", PrevValue, True)

        End Set
    End Property

    ReadOnly Property TransID_Label As String
        Get

            Dim Result As String = ""

            If UserGetLabelDsc("TransID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If

            Return Result

        End Get
    End Property

    ReadOnly Property TransID_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransID")

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.NoChange
                    Return If(ViewMode = ViewModeEnum.View, True, True)

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ReadOnly Property TransID_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("TransID")
            If Result = "" Then Result = ""
            Return Result

        End Get
    End Property

    ''' <summary>
    ''' TransNo - TransNo
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Property TransNo As Integer
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            ' CInt keeps both If branches Integer-typed; 0 is reported when there is no model.
            Return If(ItemModel Is Nothing, CInt(0), ItemModel.TransNo)
        End Get

        Set(value As Integer)

            If ItemModel Is Nothing Then Return

            Dim PrevValue As Integer = ItemModel.TransNo
            If ChangePropertyValue(Of Integer)(ItemModel.TransNo, value, "TransNo") Then
                RaisePropertyChanged("TransNo")
            End If

            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Integer)("TransNo", PrevValue, True)

        End Set
    End Property

    ReadOnly Property TransNo_Label As String
        Get

            Dim Result As String = ""

            If UserGetLabelDsc("TransNo", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If

            Return Result

        End Get
    End Property

    ReadOnly Property TransNo_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransNo")

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.NoChange
                    If ViewMode = ViewModeEnum.View Then
                        ' Example: TransNo 0 hides the field in View mode, while 5 shows it.
                        Return TransNo <> 0
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ReadOnly Property TransNo_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("TransNo")
            If Result = "" Then Result = ""
            Return Result

        End Get
    End Property

    ReadOnly Property TransValue_Formatted As String
        Get

            Dim Result As String = ""

            If UserGetFormattedValue("TransValue", Result) = False Then
                ' Same current-culture currency fallback as PaidValue_Formatted, used only when
                ' the user hook supplies no text.
                Result = $"{TransValue:c}"
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' TransValue - TransValue
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransValue")>
    Property TransValue As Decimal
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Return If(ItemModel Is Nothing, CDec(0), ItemModel.TransValue)
        End Get

        Set(value As Decimal)

            If ItemModel Is Nothing Then Return

            Dim PrevValue As Decimal = ItemModel.TransValue
            If ChangePropertyValue(Of Decimal)(ItemModel.TransValue, value, "TransValue") Then
                RaisePropertyChanged("TransValue")
                ' The derived formatted text is notified together with the value.
                RaisePropertyChanged("TransValue_Formatted")
            End If

            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Decimal)("TransValue", PrevValue, True)

        End Set
    End Property

    ReadOnly Property TransValue_Label As String
        Get

            Dim Result As String = ""

            If UserGetLabelDsc("TransValue", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If

            Return Result

        End Get
    End Property

    ReadOnly Property TransValue_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransValue")

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.NoChange
                    If ViewMode = ViewModeEnum.View Then
                        ' A zero transaction value is hidden in View mode and shown in every other
                        ' mode.
                        Return TransValue <> 0
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ReadOnly Property TransValue_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("TransValue")
            If Result = "" Then Result = ""
            Return Result

        End Get
    End Property

    Property DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection As DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection
        Get
            Return m_DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection
        End Get
        Set(value As DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection)
            ' ChangePropertyValue is given an empty name, and the notification is raised
            ' explicitly afterwards with the property's own name. Replacing the child collection
            ' does not set any modified flags.
            If ChangePropertyValue(Of DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection)(m_DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection, value, "") Then
                RaisePropertyChanged("DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection")
            End If
        End Set
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Resolves through the parent collection. Without one, for example an item created in
            ' design mode, it returns Nothing instead of throwing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Same delegation as ParentUpdateableViewModel, returning Nothing when no parent
            ' collection is set.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region "Initialisation"

    ''' <summary>
    ''' Links the item to its collection, optionally adds it to the collection's list, then finishes
    ''' base initialisation. The argument name shadows the ParentCollection property, which is why
    ''' the property is reached through Me below.
    ''' </summary>
    Public Sub New(ParentCollection As DLInvoice_SelectInvoiceBreakdownByTransIDViewModelCollection, Attach As Boolean)
        MyBase.New()

        ' In design mode no parent is linked and nothing is attached, so ParentCollection and the
        ' parent view model lookups return Nothing.
        If Bootstrapper.IsDesignMode = False Then
            ' This must be set before Me.ParentCollection is used, because that property casts
            ' ParentListCollection.
            ParentListCollection = ParentCollection

            '** Attach to collection defined in parent 
            Attached = Attach
            ' Attached is set just above, before the item joins VmList, so setters called later
            ' know whether to flag the collection. With Attach = False the item keeps its parent
            ' link but is not listed.
            If Attach = True Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' Set before InitialiseViewModel runs, so initialisation already sees the item's type
        ' description.
        ItemTypeDsc = "DLInvoice_SelectInvoiceBreakdownByTransIDs"

        '** Finalise initialisation 
        InitialiseViewModel()

    End Sub

#End Region

#End Region

End Class
