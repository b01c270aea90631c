' Presents one hire billing record to the user interface, giving each field a raw value, a
' caption, a visibility flag and, for money fields, a display string. Value getters read from the
' LKHireBillingModel property and return fixed design-time values when the designer is running or
' no model is loaded yet. Captions and display strings first ask the user customisation hooks from
' the base class and fall back to built-in text or currency formatting. Visibility getters read a
' per-field setting and may depend on that field's own value. GetItem fills the model from the
' server; until it succeeds, every value getter takes its fallback branch.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Tortenix.Core.CoreFunctions
Imports Tortenix.DataProxy
Imports Tortenix.Enums

''' <summary>
''' Each field follows the same shape: Value, Value_Label, Value_Visible and, for Decimal amounts,
''' Value_Formatted. Adding a field means copying all of these and keeping the string key identical
''' across them, because the key is what the customisation lookups match on.
''' </summary>
Public Class LKHireBillingViewModel
    Inherits LKBaseViewModel
    Implements ILKHireBillingViewModel


    ''' <summary>
    ''' Overrides the base identifier so it tracks the loaded record. Because it reads the model on
    ''' every access, it changes as soon as GetItem assigns a new model.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As System.Guid
        Get
            ' The design-mode test comes first, so designer previews never touch the model. The
            ' same two-part guard also covers the runtime case before GetItem has succeeded.
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKHireBillingModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Auto-implemented property holding the backing record. Every value getter below reads through
    ''' it, so it is the single source of data for the view model. It can be Nothing, and each
    ''' getter guards for that.
    ''' </summary>
    Public Property LKHireBillingModel() As LKHireBillingModel Implements ILKHireBillingViewModel.LKHireBillingModel

    Public ReadOnly Property HireBilling_Label() As String
        Get
            ' Starts empty and is passed by reference so that UserGetLabelDsc can fill it when a
            ' custom caption exists for this key.
            Dim ReturnValue As String = ""
            ' A True result means a custom caption was found and written into ReturnValue. A False
            ' result means no override, so the text service is asked instead.
            If Not UserGetLabelDsc("HireBilling", ReturnValue) Then
                ' Looks up localised text under the same key, with "Hire Billing" as the default
                ' text. The class has no HireBilling value property; this caption and the flag
                ' below apply to the record as a whole.
                Return EnsembleViewModel.GetTextString("HireBilling", "Hire Billing")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property HireBilling_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility returns a CheckVisibilityEnum setting for the key. The
            ' Select maps it to a Boolean for binding.
            Select Case UserCodeCheckVisibility("HireBilling")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                ' For this key there is no value to test, so VisibleWhenchildPresent behaves
                ' exactly like Visible.
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    Return True
                ' Any other enum value, including ones added later, hides the field. New
                ' visibility modes therefore default to hidden until each Select handles them.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid, so the model always supplies a value. In design mode or before loading it
    ''' returns the all-zero Guid.
    ''' </summary>
    Public ReadOnly Property HireID() As System.Guid Implements ILKHireBillingViewModel.HireID
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKHireBillingModel.HireID
        End Get
    End Property

    Public ReadOnly Property HireID_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("HireID", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("HireID", "Hire ID")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                ' As with the other non-nullable Guid fields, no emptiness test is made here.
                ' VisibleWhenchildPresent therefore shows HireID unconditionally.
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so a record without an academic year yields Nothing rather than a default Guid.
    ''' </summary>
    Public ReadOnly Property AcademicYear() As System.Nullable(Of System.Guid) Implements ILKHireBillingViewModel.AcademicYear
        Get
            ' In design mode this returns a Guid with HasValue True. The VisibleWhenchildPresent
            ' check below therefore shows the field in the designer.
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Forwarding only when HasValue and otherwise returning Nothing gives the same result
            ' as returning the model's nullable directly.
            If LKHireBillingModel.AcademicYear.HasValue Then Return LKHireBillingModel.AcademicYear
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AcademicYear", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' Tests the property above rather than the model. An unloaded model at runtime
                    ' still yields a value and shows the field, while a loaded record with no year
                    ' hides it.
                    Return AcademicYear.HasValue
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HirerID() As System.Guid Implements ILKHireBillingViewModel.HirerID
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKHireBillingModel.HirerID
        End Get
    End Property

    Public ReadOnly Property HirerID_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("HirerID", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("HirerID", "Hirer ID")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property HirerID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HirerID")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' The hirer is a non-nullable Guid with no emptiness test, so this mode always
                    ' shows it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode and an unloaded model both yield 1, so Cost_Formatted shows a non-zero sample
    ''' amount and Cost_Visible passes its zero test.
    ''' </summary>
    Public ReadOnly Property Cost() As Decimal Implements ILKHireBillingViewModel.Cost
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return 1
            Return LKHireBillingModel.Cost
        End Get
    End Property

    Public ReadOnly Property Cost_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            ' A custom formatter registered for "Cost" wins. UserGetFormattedValue reports success
            ' and writes the text into ReturnValue.
            If Not UserGetFormattedValue("Cost", ReturnValue) Then
                ' The "c" specifier uses the current culture's currency format. For example, 12.5
                ' under en-US gives "$12.50". The culture is read when the getter runs, not when
                ' the model loads.
                Return String.Format("{0:c}", Cost)
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Cost_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Cost", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("Cost", "Cost")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Cost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' Only an exact zero hides the amount. A negative cost still counts as present
                    ' and is shown.
                    Return Not Cost = 0
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiscountDsc() As String Implements ILKHireBillingViewModel.DiscountDsc
        Get
            ' Design mode returns a sample string containing the field name, so a designer layout
            ' shows which binding sits where.
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return "(DiscountDsc Value)"
            Return LKHireBillingModel.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("DiscountDsc", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("DiscountDsc", "Discount")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountDsc")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' VB string equality treats Nothing as equal to "". A missing description and
                    ' an empty one are therefore both hidden in this mode.
                    Return Not DiscountDsc = ""
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Discount() As Decimal Implements ILKHireBillingViewModel.Discount
        Get
            ' Same fallback of 1 as the other Decimal amounts. It keeps design-time and pre-load
            ' output consistent across Cost, Discount and the bursary and remission amounts.
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return 1
            Return LKHireBillingModel.Discount
        End Get
    End Property

    Public ReadOnly Property Discount_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("Discount", ReturnValue) Then
                ' Uses the same currency fallback as Cost_Formatted. A custom "Discount"
                ' formatter, when present, replaces it completely.
                Return String.Format("{0:c}", Discount)
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Discount_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Discount", ReturnValue) Then
                ' "Discount" is also the fallback caption for DiscountDsc. Both columns show the
                ' same caption unless a custom label distinguishes them.
                Return EnsembleViewModel.GetTextString("Discount", "Discount")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Discount")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' A zero discount is hidden in this mode, so a record with no discount shows
                    ' no empty currency cell.
                    Return Not Discount = 0
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first bursary reference is nullable, following the same pattern as AcademicYear. Its
    ''' amount is held separately in Bursary1Amt.
    ''' </summary>
    Public ReadOnly Property Bursary1() As System.Nullable(Of System.Guid) Implements ILKHireBillingViewModel.Bursary1
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKHireBillingModel.Bursary1.HasValue Then Return LKHireBillingModel.Bursary1
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Bursary1_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Bursary1", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' The bursary reference and its amount are tested independently. A bursary can
                    ' show while its zero amount stays hidden, or the reverse.
                    Return Bursary1.HasValue
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returned as the model holds it. No relation to Bursary1 is enforced here.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt() As Decimal Implements ILKHireBillingViewModel.Bursary1Amt
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return 1
            Return LKHireBillingModel.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("Bursary1Amt", ReturnValue) Then
                Return String.Format("{0:c}", Bursary1Amt)
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Bursary1Amt", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' Hides only an exact zero amount. The decision does not look at whether
                    ' Bursary1 is set.
                    Return Not Bursary1Amt = 0
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second bursary slot mirrors Bursary1. Each has its own nullable reference and a separate
    ''' Decimal amount.
    ''' </summary>
    Public ReadOnly Property Bursary2() As System.Nullable(Of System.Guid) Implements ILKHireBillingViewModel.Bursary2
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKHireBillingModel.Bursary2.HasValue Then Return LKHireBillingModel.Bursary2
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Bursary2_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Bursary2", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' Shows the second bursary only when a reference exists, or always in design
                    ' mode, where the getter returns a non-null Guid.
                    Return Bursary2.HasValue
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Has the same design-time and pre-load value of 1 as Bursary1Amt.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt() As Decimal Implements ILKHireBillingViewModel.Bursary2Amt
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return 1
            Return LKHireBillingModel.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("Bursary2Amt", ReturnValue) Then
                Return String.Format("{0:c}", Bursary2Amt)
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Bursary2Amt", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' A zero second-bursary amount is hidden in this mode, independently of
                    ' Bursary2.
                    Return Not Bursary2Amt = 0
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The remission reference is nullable. Its amount is held in RemissionAmt and is not tied to
    ''' it by this class.
    ''' </summary>
    Public ReadOnly Property Remission() As System.Nullable(Of System.Guid) Implements ILKHireBillingViewModel.Remission
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKHireBillingModel.Remission.HasValue Then Return LKHireBillingModel.Remission
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Remission_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Remission", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("Remission", "Remission")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' Visible in this mode only when a remission reference is present.
                    Return Remission.HasValue
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the model's value directly. No arithmetic combines it with Cost, Discount or the
    ''' bursary amounts in this class.
    ''' </summary>
    Public ReadOnly Property RemissionAmt() As Decimal Implements ILKHireBillingViewModel.RemissionAmt
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return 1
            Return LKHireBillingModel.RemissionAmt
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("RemissionAmt", ReturnValue) Then
                Return String.Format("{0:c}", RemissionAmt)
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("RemissionAmt", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("RemissionAmt", "Remission Amt")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionAmt")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' Hides an exact zero remission amount in this mode.
                    Return Not RemissionAmt = 0
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read straight from the model. This class does not recompute it from the cost or reduction
    ''' fields.
    ''' </summary>
    Public ReadOnly Property GoodsValue() As Decimal Implements ILKHireBillingViewModel.GoodsValue
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return 1
            Return LKHireBillingModel.GoodsValue
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("GoodsValue", ReturnValue) Then
                Return String.Format("{0:c}", GoodsValue)
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("GoodsValue", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' Shows the goods value only when it is non-zero.
                    Return Not GoodsValue = 0
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single rather than Decimal, and there is no _Formatted property. The rate binds as a plain
    ''' number, not as currency.
    ''' </summary>
    Public ReadOnly Property VATRate() As Single Implements ILKHireBillingViewModel.VATRate
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return 1
            ' The Single is returned unchanged. Any rounding or percentage conversion has to
            ' happen in the view.
            Return LKHireBillingModel.VATRate
        End Get
    End Property

    Public ReadOnly Property VATRate_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("VATRate", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("VATRate", "VATRate")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' Compares a Single to zero. Only a stored exact 0 hides the rate, and any
                    ' small non-zero value shows it.
                    Return Not VATRate = 0
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VAT amount as held by the model. It is not derived from VATRate and GoodsValue in this
    ''' class.
    ''' </summary>
    Public ReadOnly Property VATValue() As Decimal Implements ILKHireBillingViewModel.VATValue
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return 1
            Return LKHireBillingModel.VATValue
        End Get
    End Property

    Public ReadOnly Property VATValue_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("VATValue", ReturnValue) Then
                ' Formatted as currency like the other amounts. It uses a custom "VATValue"
                ' formatter when one is registered.
                Return String.Format("{0:c}", VATValue)
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property VATValue_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("VATValue", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("VATValue", "VATValue")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property VATValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' A zero VAT amount is hidden in this mode, independently of VATRate.
                    Return Not VATValue = 0
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text form of the academic year from the model. It is separate from the AcademicYear Guid and
    ''' can be shown alongside or instead of it.
    ''' </summary>
    Public ReadOnly Property AcademicYearDsc() As String Implements ILKHireBillingViewModel.AcademicYearDsc
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return "(AcademicYearDsc Value)"
            Return LKHireBillingModel.AcademicYearDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearDsc_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AcademicYearDsc", ReturnValue) Then
                ' Shares the caption "Academic Year" with the AcademicYear field. Distinguishing
                ' them requires a custom label.
                Return EnsembleViewModel.GetTextString("AcademicYearDsc", "Academic Year")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearDsc")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' Hidden when the model holds Nothing or "", because VB equality treats the
                    ' two alike.
                    Return Not AcademicYearDsc = ""
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer year number. The design-time value of 1 keeps it visible under
    ''' VisibleWhenchildPresent.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo() As Integer Implements ILKHireBillingViewModel.AcademicYearNo
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return 1
            Return LKHireBillingModel.AcademicYearNo
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AcademicYearNo", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("AcademicYearNo", "Academic Year No")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' A year number of 0 is treated as absent and hidden in this mode.
                    Return Not AcademicYearNo = 0
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer transaction number. It is 1 in design mode or before the model loads.
    ''' </summary>
    Public ReadOnly Property TransNo() As Integer Implements ILKHireBillingViewModel.TransNo
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return 1
            Return LKHireBillingModel.TransNo
        End Get
    End Property

    Public ReadOnly Property TransNo_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("TransNo", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("TransNo", "Trans No")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property TransNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransNo")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' Hides a transaction number of 0 in this mode.
                    Return Not TransNo = 0
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable transaction Guid, separate from TransNo. It is the all-zero Guid before
    ''' loading.
    ''' </summary>
    Public ReadOnly Property TransID() As System.Guid Implements ILKHireBillingViewModel.TransID
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKHireBillingModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKHireBillingModel.TransID
        End Get
    End Property

    Public ReadOnly Property TransID_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("TransID", ReturnValue) Then
                Return EnsembleViewModel.GetTextString("TransID", "Trans ID")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property TransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleWhenchildPresent
                    ' No emptiness test is made here, so TransID stays visible under
                    ' VisibleWhenchildPresent even when the model's value is the default Guid.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Short text for the record, built from a stored abbreviation or from DisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc() As String

        Get
            ' GetAbbrv comes from the base class. Its result decides whether the fallback below
            ' runs.
            Dim ReturnValue = GetAbbrv()
            ' An empty or Nothing abbreviation, equal under VB string comparison, falls back to an
            ' abbreviation derived from the display name. It therefore depends on DisplayName
            ' being meaningful first.
            If ReturnValue = "" Then Return GetAbbreviation(DisplayName)
            Return ReturnValue
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' Delegates entirely to the base class. Nothing specific to hire billing is added to
            ' the display name here.
            Dim ReturnValue As String = GetDisplayName()
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Loads one record by its Guid into this view model. It returns a failed reply context
    ''' unchanged, or an empty one on success.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim ViewModel = Me
        ' A new proxy is created per call, so no proxy state is kept between loads.
        Dim Proxy = New HireBillingProxy()
        ' Awaiting lets the caller's thread continue while the lookup runs. The second argument is
        ' passed as False on every call from here.
        Dim Reply = Await Proxy.HireBillingLookupItemAsync(ID, False)

        ' On failure the reply is converted and returned before any assignment, so a previously
        ' loaded model stays in place.
        If Not Reply.Success Then Return Reply.ToServerReplyContext

        ' Replaces the backing model. All value, visibility and formatted getters read from this
        ' new record from then on.
        ViewModel.LKHireBillingModel = Reply.Model
        ' A freshly constructed context is used for success. Callers get no data back through it,
        ' only through the view model's properties.
        Return New ServerReplyContext()
    End Function

End Class
