' Exposes fields of a related invoice record, reached through InvoiceTransID_DLInvoiceLK, as flat
' read-only properties that a view can bind to directly. Most fields come as a group of companion
' properties: the raw value, a label, a visibility flag, and for some fields a formatted string.
' Each value getter returns a fixed sample in design mode. Otherwise it reads the lookup, and
' falls back to the type's default when no related record is loaded. Label and formatted getters
' first let UserGetLabelDsc or UserGetFormattedValue supply the text, and only then use a built-in
' default. Visibility getters defer to UserCodeCheckVisibility; only under UseCodeToCheck in
' Details mode can a field be hidden because its value is blank or zero.
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Zendevio.Models
Imports Tortenix.Models

Partial Public Class ApplicationViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region " Collections "

#Region " Declarations "

#End Region

#End Region

#Region " View Model Lookups "

    ''' <summary>
    ''' Asks UserCodeCheckVisibility, keyed by the property name, how to decide. NotVisible and
    ''' Visible are hard answers that ignore the data. UseCodeToCheck hides the transaction number
    ''' only in Details view and only when it equals 0.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseCodeToCheck
                    ' Outside Details view the field is shown whatever its value, so list-style
                    ' views keep a consistent set of columns.
                    If Me.ViewMode = ViewModeEnum.Details Then
                        If Me.InvoiceTransID_TransNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any result not matched above hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs this property with the TransDate column of tblDLInvoice. The getter
    ''' itself only reads and never writes back.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As Date
        Get
            ' Design mode returns a fixed sample so a designer surface has something to render
            ' without loading data.
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim vm = Me.InvoiceTransID_DLInvoiceLK
                ' Returning Nothing from a Date property gives Date.MinValue. The visibility check
                ' below compares against that same value, so a missing invoice looks like an empty
                ' date.
                If vm Is Nothing Then
                    Return Nothing
                Else
                    Return vm.TransDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim desc As String = ""
            ' A user-supplied format wins. Only when the hook returns False is the built-in
            ' day-month-year pattern used.
            If Not Me.UserGetFormattedValue("InvoiceTransID_TransDate", desc) Then
                ' Formats with the current UI culture, so the abbreviated month name follows the
                ' interface language. With no invoice loaded, this formats Date.MinValue rather
                ' than producing blank text.
                desc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.InvoiceTransID_TransDate)
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim desc As String = ""
            ' The label hook runs first, so a customised caption replaces the default text below.
            If Not Me.UserGetLabelDsc("InvoiceTransID_TransDate", desc) Then
                ' Passes the key "TransDate" and the text "Trans Date" to
                ' EnsembleViewModel.GetTextString, which produces the caption used when no custom
                ' label exists.
                desc = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseCodeToCheck
                    If Me.ViewMode = ViewModeEnum.Details Then
                        ' Date.MinValue is also what the getter returns when the lookup is
                        ' missing. In Details view, a missing invoice and an unset date both hide
                        ' the field.
                        If Me.InvoiceTransID_TransDate = Date.MinValue Then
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

    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim vm = Me.InvoiceTransID_DLInvoiceLK
                If vm Is Nothing Then
                    ' Nothing converts to Guid.Empty for this non-nullable Guid, so callers cannot
                    ' tell a missing invoice apart from an empty debtor key.
                    Return Nothing
                Else
                    Return vm.Debtor
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim desc As String = ""
            ' Same label pattern as the other fields: the hook first, then the default caption
            ' "Debtor".
            If Not Me.UserGetLabelDsc("InvoiceTransID_Debtor", desc) Then
                desc = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseCodeToCheck
                    ' Both branches return True, so under UseCodeToCheck the debtor is shown in
                    ' every view mode, even when it is Guid.Empty.
                    If Me.ViewMode = ViewModeEnum.Details Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            Else
                Dim vm = Me.InvoiceTransID_DLInvoiceLK
                If vm Is Nothing Then
                    ' Nothing becomes 0D for a Decimal. A missing invoice therefore reads as a
                    ' zero transaction value.
                    Return Nothing
                Else
                    Return vm.TransValue
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim desc As String = ""
            If Not Me.UserGetFormattedValue("InvoiceTransID_TransValue", desc) Then
                ' "{0:c}" with no provider uses the current culture, not the UI culture used for
                ' the date. For example, 1234.5 under an en-GB culture becomes "£1,234.50".
                desc = String.Format("{0:c}", Me.InvoiceTransID_TransValue)
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim desc As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID_TransValue", desc) Then
                desc = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseCodeToCheck
                    If Me.ViewMode = ViewModeEnum.Details Then
                        ' A zero value hides the field in Details view. This covers both a genuine
                        ' zero-value transaction and a missing invoice.
                        If Me.InvoiceTransID_TransValue = 0 Then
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

    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            Else
                Dim vm = Me.InvoiceTransID_DLInvoiceLK
                If vm Is Nothing Then
                    ' As with TransValue, a missing invoice yields 0D here.
                    Return Nothing
                Else
                    Return vm.PaidValue
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim desc As String = ""
            If Not Me.UserGetFormattedValue("InvoiceTransID_PaidValue", desc) Then
                ' Currency formatting uses the current culture, matching TransValue_Formatted, so
                ' both amounts display the same way.
                desc = String.Format("{0:c}", Me.InvoiceTransID_PaidValue)
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim desc As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID_PaidValue", desc) Then
                desc = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseCodeToCheck
                    If Me.ViewMode = ViewModeEnum.Details Then
                        ' An invoice with nothing paid has a PaidValue of 0, so this hides the
                        ' paid amount in Details view.
                        If Me.InvoiceTransID_PaidValue = 0 Then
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

    ''' <summary>
    ''' MaxLength of 1 marks this as a single-character code. Status_Formatted translates that code
    ''' into text.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "D"
            Else
                Dim vm = Me.InvoiceTransID_DLInvoiceLK
                If vm Is Nothing Then
                    ' For this String property, Nothing stays a null reference rather than
                    ' becoming an empty string.
                    Return Nothing
                Else
                    Return vm.Status
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim desc As String = ""
            If Not Me.UserGetFormattedValue("InvoiceTransID_Status", desc) Then
                ' A null status gives empty text, so no comparison is attempted on a missing
                ' invoice.
                If Me.InvoiceTransID_Status Is Nothing Then
                    desc = ""
                Else
                    ' Only the codes D, N and R have descriptions. Any other code produces empty
                    ' text rather than the raw code itself.
                    Select Case Me.InvoiceTransID_Status
                        Case "D"
                            desc = "Disputed"
                        Case "N"
                            desc = "Normal"
                        Case "R"
                            desc = "Review"
                        Case Else
                            desc = ""
                    End Select
                End If
            End If
            ' When the formatting hook succeeds, its text is returned as is, without the
            ' code-to-text mapping above.
            Return desc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim desc As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID_Status", desc) Then
                desc = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Status")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseCodeToCheck
                    If Me.ViewMode = ViewModeEnum.Details Then
                        ' In VB, comparing Nothing with "" gives True. Both a missing invoice and
                        ' an empty status hide the field here.
                        If Me.InvoiceTransID_Status = "" Then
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

    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(OrderNo Value)"
            Else
                Dim vm = Me.InvoiceTransID_DLInvoiceLK
                If vm Is Nothing Then
                    ' A null reference is returned when no invoice is loaded. The visibility check
                    ' treats it the same as empty text.
                    Return Nothing
                Else
                    Return vm.OrderNo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            Dim desc As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID_OrderNo", desc) Then
                desc = EnsembleViewModel.GetTextString("OrderNo", "Order No")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseCodeToCheck
                    If Me.ViewMode = ViewModeEnum.Details Then
                        ' The same Nothing-equals-empty rule applies, so a blank or absent order
                        ' number is hidden in Details view.
                        If Me.InvoiceTransID_OrderNo = "" Then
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

    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(InvoiceHeading Value)"
            Else
                Dim vm = Me.InvoiceTransID_DLInvoiceLK
                If vm Is Nothing Then
                    ' Returns a null string when there is no invoice, which the visibility check
                    ' below treats as empty.
                    Return Nothing
                Else
                    Return vm.InvoiceHeading
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim desc As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID_InvoiceHeading", desc) Then
                desc = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseCodeToCheck
                    If Me.ViewMode = ViewModeEnum.Details Then
                        ' Relies on Nothing = "" being True, so an absent heading and an empty
                        ' heading behave alike.
                        If Me.InvoiceTransID_InvoiceHeading = "" Then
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

    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim vm = Me.InvoiceTransID_DLInvoiceLK
                If vm Is Nothing Then
                    ' For Guid? this gives a nullable with no value, unlike the non-nullable
                    ' Debtor, where Nothing became Guid.Empty.
                    Return Nothing
                Else
                    Return vm.AcademicYear
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            Dim desc As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID_AcademicYear", desc) Then
                desc = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseCodeToCheck
                    If Me.ViewMode = ViewModeEnum.Details Then
                        ' Is Nothing tests for a nullable without a value. Unlike Debtor, a
                        ' missing academic year can therefore be hidden.
                        If Me.InvoiceTransID_AcademicYear Is Nothing Then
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

    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Byte?
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Dim vm = Me.InvoiceTransID_DLInvoiceLK
                If vm Is Nothing Then
                    ' A missing invoice yields a Byte? with no value, not 0.
                    Return Nothing
                Else
                    Return vm.InvoiceType
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim desc As String = ""
            If Not Me.UserGetFormattedValue("InvoiceTransID_InvoiceType", desc) Then
                ' Each case compares the nullable Byte against a number. A value-less type matches
                ' no case and falls to empty text, as do unlisted codes such as 4 or 14. The order
                ' of the cases does not affect which one matches.
                Select Case Me.InvoiceTransID_InvoiceType
                    Case 1
                        desc = "Pupil Charge"
                    Case 11
                        desc = "Audition"
                    Case 12
                        desc = "Event"
                    Case 13
                        desc = "Study"
                    Case 15
                        desc = "Exams Sessions"
                    Case 2
                        desc = "Group Membership"
                    Case 3
                        desc = "Hire Charge"
                    Case Else
                        desc = ""
                End Select
            End If
            ' When the hook supplies text, it is returned without going through the numeric
            ' mapping.
            Return desc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim desc As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID_InvoiceType", desc) Then
                desc = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseCodeToCheck
                    ' Both branches return True, so under UseCodeToCheck the invoice type shows in
                    ' every view mode, even with no value.
                    If Me.ViewMode = ViewModeEnum.Details Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Builds a throwaway instance for designers: a new empty collection, the flag True, and a
    ''' fresh ApplicationModel as ItemModelBase. Each read of this property creates a new instance
    ''' and shares nothing with earlier ones.
    ''' </summary>
    Public Shared ReadOnly Property ApplicationViewModel_DesignMode() As ApplicationViewModel
        Get
            Dim vm As New ApplicationViewModel(New ApplicationViewModelCollection, True)
            Dim model As New Tortenix.Models.ApplicationModel
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Assigns the ID first and then awaits the overload that takes only the mask. That overload
    ''' receives no ID argument, so the assignment has to happen before the call. Its
    ''' ServerReplyContext is passed back unchanged, and the mask defaults to 0 when omitted.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await Me.GetItem(IncludeDependantsMask)
    End Function

End Class
