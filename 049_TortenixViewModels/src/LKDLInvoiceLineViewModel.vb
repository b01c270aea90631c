' Exposes one invoice line's stored fields as read-only values for binding, each with a caption, a
' visibility flag and, for money and dates, a display string. Every value getter reads the
' LKDLInvoiceLineModel property on each call and nothing is cached. With no model, or in design
' mode, the getters return fixed sample values instead. Captions, display strings and visibility
' first ask per-field user hooks in the base class and use built-in defaults only when a hook
' gives no answer. The model must be assigned, by GetItem or by a caller setting the property,
' before the getters return real data.
Imports System.ComponentModel

Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models


''' <summary>
''' View model for a single invoice line. Each field follows the same pattern: a value getter, a
''' _Label getter, a _Visible getter, and for currency and date fields a _Formatted getter. The
''' field name is passed as a string key to the base-class hooks, so renaming a property also means
''' changing the string literals that go with it.
''' </summary>
Public Class LKDLInvoiceLineViewModel
    Inherits LKBaseViewModel
    Implements ILKDLInvoiceLineViewModel

    ''' <summary>
    ''' The model that backs every value getter. It stays Nothing until GetItem succeeds or a caller
    ''' assigns it. While it is Nothing, every getter returns its sample value rather than
    ''' dereferencing it.
    ''' </summary>
    Public Property LKDLInvoiceLineModel As LKDLInvoiceLineModel Implements ILKDLInvoiceLineViewModel.LKDLInvoiceLineModel

#Region " Constructor "
    ''' <summary>
    ''' Does nothing, so a new instance has no model, and every value getter returns its sample
    ''' value until the model is set.
    ''' </summary>
    Public Sub New()

    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Identity of this view model, taken from the model's ID.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode check and the null-model check share one fallback. This getter can
            ' be read before GetItem has run without throwing, and it then returns a fixed Guid
            ' parsed from a constant string rather than a real key.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDLInvoiceLineModel.ID
        End Get
    End Property
    ''' <summary>TransLineID property</summary>
    Public ReadOnly Property TransLineID_Label() As String
        Get
            ' The local is filled by UserGetLabelDsc when a user override exists. It is
            ' overwritten by the default lookup otherwise, so its initial value is never returned
            ' on either path.
            Dim sLabelText As String = ""
            ' Two-stage caption lookup used by every _Label getter. When UserGetLabelDsc returns
            ' True, the text it wrote into sLabelText is used. When it returns False,
            ' GetTextString is asked for the text keyed by the field name, with a readable caption
            ' passed as the second argument. The lookup runs on every read of the property.
            If Not UserGetLabelDsc("TransLineID", sLabelText) Then
                sLabelText = GetTextString("TransLineID", "Trans Line ID")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>TransLineID property</summary>
    Public ReadOnly Property TransLineID_Visible As Boolean
        Get
            ' Visibility is decided per field by the base-class hook, keyed by the field name. The
            ' resulting enum value is then mapped to a Boolean in the Select below.
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TransLineID")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' For this field AutoShow behaves exactly like Show, because the field has no
                ' value here that AutoShow could test.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    Return True
                ' Any enum value other than Hide, Show or AutoShow hides the field, so new enum
                ' members default to hidden until a case is added here.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>TransID property</summary>
    Public ReadOnly Property TransID As Guid Implements ILKDLInvoiceLineViewModel.TransID
        Get
            ' Same fallback as ID. A fixed Guid is returned in design mode or when no model is
            ' loaded.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDLInvoiceLineModel.TransID
        End Get
    End Property
    ''' <summary>TransID property</summary>
    Public ReadOnly Property TransID_Label() As String
        Get
            Dim sLabelText As String = ""
            ' Caption lookup keyed by "TransID". Changing this key changes which user override and
            ' text entry apply.
            If Not UserGetLabelDsc("TransID", sLabelText) Then
                sLabelText = GetTextString("TransID", "Trans ID")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>TransID property</summary>
    Public ReadOnly Property TransID_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TransID")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' AutoShow shows the field unconditionally, as with every non-nullable Guid
                    ' field in this class.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>TransLineNo property</summary>
    Public ReadOnly Property TransLineNo As Integer Implements ILKDLInvoiceLineViewModel.TransLineNo
        Get
            ' The sample line number is 1. Because it is non-zero, TransLineNo_Visible under
            ' AutoShow shows the field when no model is loaded.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.TransLineNo
        End Get
    End Property
    ''' <summary>TransLineNo property</summary>
    Public ReadOnly Property TransLineNo_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("TransLineNo", sLabelText) Then
                sLabelText = GetTextString("TransLineNo", "Trans Line No")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>TransLineNo property</summary>
    Public ReadOnly Property TransLineNo_Visible As Boolean
        Get
            ' Visibility for the line number. AutoShow here depends on the value, unlike the Guid
            ' fields above.
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TransLineNo")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' For an Integer, comparing with Nothing compares with 0. A line number of 0
                    ' is therefore hidden under AutoShow, while a line number of 3 gives 3 = 0,
                    ' which is False, and the field is shown.
                    If TransLineNo = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>TransDate property</summary>
    Public ReadOnly Property TransDate As Date Implements ILKDLInvoiceLineViewModel.TransDate
        Get
            ' CDate converts the literal using the current culture's date rules. The sample date
            ' therefore depends on that culture accepting the day-month-year text form.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return (CDate("01-Jan-2000"))
            Return LKDLInvoiceLineModel.TransDate
        End Get
    End Property
    ''' <summary>TransDate property formatted</summary>
    Public ReadOnly Property TransDate_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' A user formatting hook takes priority. Only when it returns False is the built-in
            ' pattern applied.
            If Not UserGetFormattedValue("TransDate", sFormatted) Then
                ' The date is formatted with CurrentUICulture, so the month abbreviation follows
                ' the UI language. The pattern gives a two-digit day, an abbreviated month name
                ' and a two-digit year, separated by hyphens.
                sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>TransDate property</summary>
    Public ReadOnly Property TransDate_Label() As String
        Get
            Dim sLabelText As String = ""
            ' Caption keyed by "TransDate", with "Trans Date" as the default text.
            If Not UserGetLabelDsc("TransDate", sLabelText) Then
                sLabelText = GetTextString("TransDate", "Trans Date")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>TransDate property</summary>
    Public ReadOnly Property TransDate_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TransDate")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' For a Date, comparing with Nothing compares with the default Date value,
                    ' midnight on the first day of year 1. Only a date equal to that default hides
                    ' the field under AutoShow. The sample date used with no model is shown.
                    If TransDate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>Status property</summary>
    Public ReadOnly Property Status As String Implements ILKDLInvoiceLineViewModel.Status
        Get
            ' The sample text is a visible placeholder in parentheses. AutoShow therefore treats
            ' it as a real value and shows the field when no model is loaded.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return "(Status Value)"
            Return LKDLInvoiceLineModel.Status
        End Get
    End Property
    ''' <summary>Status property</summary>
    Public ReadOnly Property Status_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("Status", sLabelText) Then
                sLabelText = GetTextString("Status", "Status")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>Status property</summary>
    Public ReadOnly Property Status_Visible As Boolean
        Get
            ' Visibility for Status. AutoShow depends on whether the text is present.
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' VB string equality treats Nothing and a zero-length string as equal. Under
                    ' AutoShow, Status is hidden when the model holds either Nothing or a
                    ' zero-length string, and shown for any other text.
                    If Status = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>VATCode property</summary>
    Public ReadOnly Property VATCode As Guid Implements ILKDLInvoiceLineViewModel.VATCode
        Get
            ' VAT code fallback. A non-nullable Guid, so the fixed Guid stands in when no model is
            ' present.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDLInvoiceLineModel.VATCode
        End Get
    End Property
    ''' <summary>VATCode property</summary>
    Public ReadOnly Property VATCode_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("VATCode", sLabelText) Then
                ' The default caption is the same as the key, with no space inserted, unlike most
                ' other fields here.
                sLabelText = GetTextString("VATCode", "VATCode")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>VATCode property</summary>
    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("VATCode")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' AutoShow always shows the VAT code, because a non-nullable Guid is never
                    ' tested for emptiness in this class.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>VATRate property</summary>
    Public ReadOnly Property VATRate As Single Implements ILKDLInvoiceLineViewModel.VATRate
        Get
            ' The sample rate is 1, returned as a Single.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.VATRate
        End Get
    End Property
    ''' <summary>VATRate property</summary>
    Public ReadOnly Property VATRate_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("VATRate", sLabelText) Then
                sLabelText = GetTextString("VATRate", "VATRate")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>VATRate property</summary>
    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            ' Visibility for the VAT rate. AutoShow depends on whether the rate is non-zero.
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("VATRate")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' For a Single, comparing with Nothing compares with 0. A rate of 0 is hidden
                    ' under AutoShow, while a rate of 20 is shown. The check is an exact
                    ' floating-point comparison, so only a value of exactly zero hides the field.
                    If VATRate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>Cost property</summary>
    Public ReadOnly Property Cost As Decimal Implements ILKDLInvoiceLineViewModel.Cost
        Get
            ' The sample cost is 1. A missing model therefore shows a non-zero amount rather than
            ' blank.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.Cost
        End Get
    End Property
    ''' <summary>Cost property formatted</summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' When the user formatting hook answers, its text is used unchanged and the currency
            ' default below is skipped.
            If Not UserGetFormattedValue("Cost", sFormatted) Then
                ' The "c" format is applied without an explicit provider, so it follows the
                ' current thread culture, not the UI culture used for the date fields. Under an
                ' en-US culture, 1234.5 becomes "$1,234.50".
                sFormatted = String.Format("{0:c}", Cost)
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>Cost property</summary>
    Public ReadOnly Property Cost_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("Cost", sLabelText) Then
                sLabelText = GetTextString("Cost", "Cost")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>Cost property</summary>
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            ' Visibility for Cost. AutoShow depends on whether the amount is non-zero.
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Cost")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' For a Decimal, comparing with Nothing compares with 0. Under AutoShow, a
                    ' cost of 0.00 is hidden, and any non-zero cost, including negatives such as
                    ' -5, is shown.
                    If Cost = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>Bursary1 property</summary>
    Public ReadOnly Property Bursary1 As Nullable(Of Guid) Implements ILKDLInvoiceLineViewModel.Bursary1
        Get
            ' For a nullable field, the design-mode and no-model fallback returns a Guid that has
            ' a value. Bursary1_Visible under AutoShow therefore shows the field in that case.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then
                Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                ' A value present on the model is passed through as is.
                If LKDLInvoiceLineModel.Bursary1.HasValue Then
                    Return LKDLInvoiceLineModel.Bursary1
                Else
                    ' Returning Nothing from a Nullable(Of Guid) property yields an empty nullable
                    ' with no value, not a Guid. Callers must check HasValue before reading Value.
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>Bursary1 property</summary>
    Public ReadOnly Property Bursary1_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("Bursary1", sLabelText) Then
                sLabelText = GetTextString("Bursary1", "Bursary 1")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>Bursary1 property</summary>
    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Bursary1")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' Under AutoShow, visibility follows HasValue, so a bursary that is not set
                    ' hides the field. This differs from the non-nullable Guid fields, which
                    ' AutoShow always shows.
                    If Not Bursary1.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>Bursary2 property</summary>
    Public ReadOnly Property Bursary2 As Nullable(Of Guid) Implements ILKDLInvoiceLineViewModel.Bursary2
        Get
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then
                ' Same pattern as Bursary1: a Guid with a value in design mode or with no model,
                ' and otherwise the model's nullable value or an empty nullable.
                Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                If LKDLInvoiceLineModel.Bursary2.HasValue Then
                    Return LKDLInvoiceLineModel.Bursary2
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>Bursary2 property</summary>
    Public ReadOnly Property Bursary2_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("Bursary2", sLabelText) Then
                sLabelText = GetTextString("Bursary2", "Bursary 2")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>Bursary2 property</summary>
    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Bursary2")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' Bursary2 is hidden under AutoShow only when the model has no second bursary
                    ' set.
                    If Not Bursary2.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>Bursary1Amt property</summary>
    Public ReadOnly Property Bursary1Amt As Decimal Implements ILKDLInvoiceLineViewModel.Bursary1Amt
        Get
            ' The sample amount of 1 appears for the first bursary amount when no model is
            ' present.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.Bursary1Amt
        End Get
    End Property
    ''' <summary>Bursary1Amt property formatted</summary>
    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' Currency display for the first bursary amount. A user hook overrides it, and
            ' otherwise "c" formatting in the thread culture is used.
            If Not UserGetFormattedValue("Bursary1Amt", sFormatted) Then
                sFormatted = String.Format("{0:c}", Bursary1Amt)
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>Bursary1Amt property</summary>
    Public ReadOnly Property Bursary1Amt_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("Bursary1Amt", sLabelText) Then
                ' The default caption text is used exactly as written if no user override or text
                ' entry replaces it.
                sLabelText = GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>Bursary1Amt property</summary>
    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Bursary1Amt")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' Decimal comparison with 0. A bursary amount of zero is hidden under AutoShow
                    ' even when Bursary1 itself has a value, because the two fields are tested
                    ' independently.
                    If Bursary1Amt = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>Bursary2Amt property</summary>
    Public ReadOnly Property Bursary2Amt As Decimal Implements ILKDLInvoiceLineViewModel.Bursary2Amt
        Get
            ' The sample amount for the second bursary is 1, as with the first.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.Bursary2Amt
        End Get
    End Property
    ''' <summary>Bursary2Amt property formatted</summary>
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("Bursary2Amt", sFormatted) Then
                ' Formatted in the current thread culture with the currency pattern, so symbol,
                ' separators and decimals follow that culture.
                sFormatted = String.Format("{0:c}", Bursary2Amt)
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>Bursary2Amt property</summary>
    Public ReadOnly Property Bursary2Amt_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("Bursary2Amt", sLabelText) Then
                sLabelText = GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>Bursary2Amt property</summary>
    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Bursary2Amt")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' A zero second bursary amount hides the field under AutoShow.
                    If Bursary2Amt = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>Remission property</summary>
    Public ReadOnly Property Remission As Nullable(Of Guid) Implements ILKDLInvoiceLineViewModel.Remission
        Get
            ' Nullable remission reference. The design-mode and no-model fallback returns a Guid
            ' that has a value.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then
                Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                If LKDLInvoiceLineModel.Remission.HasValue Then
                    Return LKDLInvoiceLineModel.Remission
                Else
                    ' With no remission on the model, the property yields an empty nullable, and
                    ' Remission_Visible then hides the field under AutoShow.
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>Remission property</summary>
    Public ReadOnly Property Remission_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("Remission", sLabelText) Then
                sLabelText = GetTextString("Remission", "Remission")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>Remission property</summary>
    Public ReadOnly Property Remission_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Remission")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' Visibility follows HasValue, the same rule as the bursary references.
                    If Not Remission.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>RemissionAmt property</summary>
    Public ReadOnly Property RemissionAmt As Decimal Implements ILKDLInvoiceLineViewModel.RemissionAmt
        Get
            ' The sample remission amount is 1.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.RemissionAmt
        End Get
    End Property
    ''' <summary>RemissionAmt property formatted</summary>
    Public ReadOnly Property RemissionAmt_Formatted As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("RemissionAmt", sFormatted) Then
                ' Currency display of the remission amount, used only when the user hook returns
                ' False.
                sFormatted = String.Format("{0:c}", RemissionAmt)
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>RemissionAmt property</summary>
    Public ReadOnly Property RemissionAmt_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("RemissionAmt", sLabelText) Then
                sLabelText = GetTextString("RemissionAmt", "Remission Amt")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>RemissionAmt property</summary>
    Public ReadOnly Property RemissionAmt_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("RemissionAmt")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' A remission amount of 0 hides the field under AutoShow. A non-zero amount
                    ' shows it regardless of whether Remission has a value.
                    If RemissionAmt = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>DiscountCodeID property</summary>
    Public ReadOnly Property DiscountCodeID As Nullable(Of Guid) Implements ILKDLInvoiceLineViewModel.DiscountCodeID
        Get
            ' Nullable discount-code reference, following the same three-way pattern as the other
            ' nullable Guids.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then
                Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                If LKDLInvoiceLineModel.DiscountCodeID.HasValue Then
                    Return LKDLInvoiceLineModel.DiscountCodeID
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>DiscountCodeID property</summary>
    Public ReadOnly Property DiscountCodeID_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("DiscountCodeID", sLabelText) Then
                sLabelText = GetTextString("DiscountCodeID", "Discount Code ID")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>DiscountCodeID property</summary>
    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DiscountCodeID")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' The field is hidden under AutoShow when no discount code is set on the
                    ' model.
                    If Not DiscountCodeID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>DiscountCodeAmt property</summary>
    Public ReadOnly Property DiscountCodeAmt As Decimal Implements ILKDLInvoiceLineViewModel.DiscountCodeAmt
        Get
            ' The sample discount-code amount is 1.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.DiscountCodeAmt
        End Get
    End Property
    ''' <summary>DiscountCodeAmt property formatted</summary>
    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' Currency display of the discount-code amount, in the current thread culture unless
            ' the user hook supplies text.
            If Not UserGetFormattedValue("DiscountCodeAmt", sFormatted) Then
                sFormatted = String.Format("{0:c}", DiscountCodeAmt)
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>DiscountCodeAmt property</summary>
    Public ReadOnly Property DiscountCodeAmt_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("DiscountCodeAmt", sLabelText) Then
                sLabelText = GetTextString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>DiscountCodeAmt property</summary>
    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DiscountCodeAmt")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' A zero discount-code amount hides the field under AutoShow.
                    If DiscountCodeAmt = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>DiscountDsc property</summary>
    Public ReadOnly Property DiscountDsc As String Implements ILKDLInvoiceLineViewModel.DiscountDsc
        Get
            ' A placeholder text is returned with no model. Being non-empty, it makes
            ' DiscountDsc_Visible show the field under AutoShow.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return "(DiscountDsc Value)"
            Return LKDLInvoiceLineModel.DiscountDsc
        End Get
    End Property
    ''' <summary>DiscountDsc property</summary>
    Public ReadOnly Property DiscountDsc_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("DiscountDsc", sLabelText) Then
                ' The default caption is "Discount", the same text Discount_Label uses. Unless
                ' overridden, the description column and the amount column share a caption.
                sLabelText = GetTextString("DiscountDsc", "Discount")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>DiscountDsc property</summary>
    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DiscountDsc")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' String comparison with Nothing, so a description that is Nothing or
                    ' zero-length hides the field under AutoShow.
                    If DiscountDsc = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>Discount property</summary>
    Public ReadOnly Property Discount As Decimal Implements ILKDLInvoiceLineViewModel.Discount
        Get
            ' The sample discount is 1.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.Discount
        End Get
    End Property
    ''' <summary>Discount property formatted</summary>
    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' Currency display of the discount, used when the user hook returns False.
            If Not UserGetFormattedValue("Discount", sFormatted) Then
                sFormatted = String.Format("{0:c}", Discount)
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>Discount property</summary>
    Public ReadOnly Property Discount_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("Discount", sLabelText) Then
                sLabelText = GetTextString("Discount", "Discount")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>Discount property</summary>
    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Discount")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' A discount of 0 hides the field under AutoShow.
                    If Discount = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>GoodsValue property</summary>
    Public ReadOnly Property GoodsValue As Decimal Implements ILKDLInvoiceLineViewModel.GoodsValue
        Get
            ' The sample goods value is 1.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.GoodsValue
        End Get
    End Property
    ''' <summary>GoodsValue property formatted</summary>
    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' Currency display of the goods value in the current thread culture, unless the user
            ' hook supplies text.
            If Not UserGetFormattedValue("GoodsValue", sFormatted) Then
                sFormatted = String.Format("{0:c}", GoodsValue)
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>GoodsValue property</summary>
    Public ReadOnly Property GoodsValue_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("GoodsValue", sLabelText) Then
                sLabelText = GetTextString("GoodsValue", "Goods Value")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>GoodsValue property</summary>
    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("GoodsValue")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' A goods value of 0 hides the field under AutoShow. Any non-zero value is
                    ' shown.
                    If GoodsValue = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>VATValue property</summary>
    Public ReadOnly Property VATValue As Decimal Implements ILKDLInvoiceLineViewModel.VATValue
        Get
            ' The sample VAT value is 1.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.VATValue
        End Get
    End Property
    ''' <summary>VATValue property formatted</summary>
    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' Currency display of the VAT value, used when the user hook returns False.
            If Not UserGetFormattedValue("VATValue", sFormatted) Then
                sFormatted = String.Format("{0:c}", VATValue)
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>VATValue property</summary>
    Public ReadOnly Property VATValue_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("VATValue", sLabelText) Then
                sLabelText = GetTextString("VATValue", "VATValue")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>VATValue property</summary>
    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("VATValue")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' A VAT value of 0 hides the field under AutoShow, independently of VATRate. A
                    ' line with a non-zero rate but a zero amount shows the rate and hides the
                    ' value.
                    If VATValue = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>Narrative property</summary>
    Public ReadOnly Property Narrative As String Implements ILKDLInvoiceLineViewModel.Narrative
        Get
            ' A placeholder text is returned with no model or in design mode.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return "(Narrative Value)"
            Return LKDLInvoiceLineModel.Narrative
        End Get
    End Property
    ''' <summary>Narrative property</summary>
    Public ReadOnly Property Narrative_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("Narrative", sLabelText) Then
                sLabelText = GetTextString("Narrative", "Narrative")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>Narrative property</summary>
    Public ReadOnly Property Narrative_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Narrative")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' A narrative that is Nothing or zero-length hides the field under AutoShow.
                    If Narrative = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>LedgerCode property</summary>
    Public ReadOnly Property LedgerCode As Guid Implements ILKDLInvoiceLineViewModel.LedgerCode
        Get
            ' Ledger code, a non-nullable Guid with the fixed Guid fallback.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDLInvoiceLineModel.LedgerCode
        End Get
    End Property
    ''' <summary>LedgerCode property</summary>
    Public ReadOnly Property LedgerCode_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("LedgerCode", sLabelText) Then
                sLabelText = GetTextString("LedgerCode", "Ledger Code")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>LedgerCode property</summary>
    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("LedgerCode")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' AutoShow always shows the ledger code.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>CreatedBy property</summary>
    Public ReadOnly Property CreatedBy As Guid Implements ILKDLInvoiceLineViewModel.CreatedBy
        Get
            ' The creating user's Guid, with the fixed Guid fallback when no model is loaded.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDLInvoiceLineModel.CreatedBy
        End Get
    End Property
    ''' <summary>CreatedBy property</summary>
    Public ReadOnly Property CreatedBy_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("CreatedBy", sLabelText) Then
                sLabelText = GetTextString("CreatedBy", "Created By")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>CreatedBy property</summary>
    Public ReadOnly Property CreatedBy_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CreatedBy")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' AutoShow always shows CreatedBy.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>AuthorisedDate property</summary>
    Public ReadOnly Property AuthorisedDate As Nullable(Of Date) Implements ILKDLInvoiceLineViewModel.AuthorisedDate
        Get
            ' CType of a String to Date performs the same culture-sensitive conversion as CDate.
            ' The sample is returned as a nullable that has a value, so the formatted and
            ' visibility getters treat it as a real date.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return (CType("01-Jan-2000", Date))
            ' An authorised date present on the model is passed through. Otherwise an empty
            ' nullable is returned.
            If LKDLInvoiceLineModel.AuthorisedDate.HasValue Then
                Return LKDLInvoiceLineModel.AuthorisedDate
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>AuthorisedDate property formatted</summary>
    Public ReadOnly Property AuthorisedDate_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' A user formatting hook can supply text even when AuthorisedDate has no value.
            If Not UserGetFormattedValue("AuthorisedDate", sFormatted) Then
                ' Without a value and without a user override, the local keeps its initial value,
                ' which is what gets returned.
                If AuthorisedDate.HasValue Then
                    ' The nullable is boxed to its Date for formatting, so the pattern applies as
                    ' for TransDate, using the UI culture.
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuthorisedDate)
                End If
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>AuthorisedDate property</summary>
    Public ReadOnly Property AuthorisedDate_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("AuthorisedDate", sLabelText) Then
                sLabelText = GetTextString("AuthorisedDate", "Authorised Date")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>AuthorisedDate property</summary>
    Public ReadOnly Property AuthorisedDate_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuthorisedDate")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' Visibility follows HasValue, so under AutoShow an unauthorised line hides
                    ' the date.
                    If Not AuthorisedDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>AuthorisedBy property</summary>
    Public ReadOnly Property AuthorisedBy As Nullable(Of Guid) Implements ILKDLInvoiceLineViewModel.AuthorisedBy
        Get
            ' Nullable authorising-user reference. The design-mode and no-model fallback returns a
            ' Guid that has a value.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then
                Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                If LKDLInvoiceLineModel.AuthorisedBy.HasValue Then
                    Return LKDLInvoiceLineModel.AuthorisedBy
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>AuthorisedBy property</summary>
    Public ReadOnly Property AuthorisedBy_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("AuthorisedBy", sLabelText) Then
                sLabelText = GetTextString("AuthorisedBy", "Authorised By")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>AuthorisedBy property</summary>
    Public ReadOnly Property AuthorisedBy_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuthorisedBy")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' Under AutoShow, the field is hidden when no authorising user is recorded.
                    If Not AuthorisedBy.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>AdjReason property</summary>
    Public ReadOnly Property AdjReason As String Implements ILKDLInvoiceLineViewModel.AdjReason
        Get
            ' A placeholder text is returned when no model is loaded.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return "(AdjReason Value)"
            Return LKDLInvoiceLineModel.AdjReason
        End Get
    End Property
    ''' <summary>AdjReason property</summary>
    Public ReadOnly Property AdjReason_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("AdjReason", sLabelText) Then
                sLabelText = GetTextString("AdjReason", "Adj Reason")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>AdjReason property</summary>
    Public ReadOnly Property AdjReason_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AdjReason")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' An adjustment reason that is Nothing or zero-length hides the field under
                    ' AutoShow.
                    If AdjReason = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>ServiceType property</summary>
    Public ReadOnly Property ServiceType As Guid Implements ILKDLInvoiceLineViewModel.ServiceType
        Get
            ' Service type, a non-nullable Guid with the fixed Guid fallback.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDLInvoiceLineModel.ServiceType
        End Get
    End Property
    ''' <summary>ServiceType property</summary>
    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("ServiceType", sLabelText) Then
                sLabelText = GetTextString("ServiceType", "Service Type")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>ServiceType property</summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' AutoShow always shows the service type.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>SourceType property</summary>
    Public ReadOnly Property SourceType As Byte Implements ILKDLInvoiceLineViewModel.SourceType
        Get
            ' The sample source type is 1, returned as a Byte.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then Return (1)
            Return LKDLInvoiceLineModel.SourceType
        End Get
    End Property
    ''' <summary>SourceType property</summary>
    Public ReadOnly Property SourceType_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("SourceType", sLabelText) Then
                sLabelText = GetTextString("SourceType", "Source Type")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>SourceType property</summary>
    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("SourceType")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' AutoShow shows the source type unconditionally, even when it is 0. This is
                    ' unlike TransLineNo, where a zero value hides the field.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>SourceID property</summary>
    Public ReadOnly Property SourceID As Nullable(Of Guid) Implements ILKDLInvoiceLineViewModel.SourceID
        Get
            ' Nullable source reference. The design-mode and no-model fallback returns a Guid that
            ' has a value.
            If Bootstrapper.isDesignMode OrElse LKDLInvoiceLineModel Is Nothing Then
                Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                If LKDLInvoiceLineModel.SourceID.HasValue Then
                    Return LKDLInvoiceLineModel.SourceID
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>SourceID property</summary>
    Public ReadOnly Property SourceID_Label() As String
        Get
            Dim sLabelText As String = ""
            If Not UserGetLabelDsc("SourceID", sLabelText) Then
                sLabelText = GetTextString("SourceID", "Source ID")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>SourceID property</summary>
    Public ReadOnly Property SourceID_Visible As Boolean
        Get
            Dim eVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("SourceID")
            Select Case eVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShow
                    ' Under AutoShow, the source reference is hidden when the model has none.
                    If Not SourceID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Short description of this item. A user-supplied abbreviation is preferred, and otherwise one
    ''' is derived from DisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' GetAbbrv is consulted first on every read, and nothing is cached.
            Dim sLookup As String = GetAbbrv()
            ' When GetAbbrv yields no text (VB equality also matches Nothing here), the derived
            ' abbreviation is used instead.
            If sLookup = "" Then
                ' The abbreviation is derived from the same text DisplayName returns, so any
                ' change to GetDisplayName also changes this fallback.
                sLookup = Tortenix.Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
            Return sLookup
        End Get
    End Property

    ''' <summary>
    ''' Display name supplied entirely by the base class's GetDisplayName. No model field is read
    ''' here.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim sDisplayName As String = GetDisplayName()
            Return sDisplayName
        End Get
    End Property

#End Region

#Region " DB Functions "

    ''' <summary>
    ''' Loads the invoice line with the given key and makes it the backing model. Inside this
    ''' function, ID refers to the parameter, which shadows the ID property. A failed lookup returns
    ''' the server's failure context and leaves any previously loaded model unchanged.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' A new proxy is created for each call, so no proxy state is shared between loads.
        Dim oProxy As New DLInvoiceLineProxy()
        ' The lookup is awaited with the key and False as its second argument. The typed reply
        ' carries both the success flag and the model.
        Dim oServerReply As ServerLKModelReplyContext(Of LKDLInvoiceLineModel) = Await oProxy.DLInvoiceLineLookupItemAsync(ID, False)
        ' On failure, the reply is converted to the plain context type this function returns, and
        ' the model assignment below is skipped.
        If oServerReply.Success = False Then Return oServerReply.ToServerReplyContext
        ' Replacing the model changes what every getter returns from the next read onward, because
        ' all getters read the model directly on each call.
        Me.LKDLInvoiceLineModel = oServerReply.Model
        ' Success is reported with a freshly constructed reply context rather than the proxy's
        ' reply.
        Return New ServerReplyContext()
    End Function

#End Region

End Class
