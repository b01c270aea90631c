' Adds academic-year lookup, service-type filtering, fee lookup and sign flipping to the invoice
' line view model. GetStartYear finds the academic year that contains a date and stores it in
' LKAcademicYearViewModel. GetFee then reads that stored year to pick a rate charge and copy its
' amount into Cost, so GetStartYear must run first for GetFee to change anything. FilterLookup
' narrows the ServiceType lookup by the parent invoice's InvoiceType. NegateValues flips the sign
' of the line's money fields with PerformCalculation switched off.
Imports System.Diagnostics.Contracts
Imports System.Linq.Expressions
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.Threading.Thread

Partial Public Class DLInvoiceLineViewModel

#Region " Properties "

    ''' <summary>
    ''' Academic years searched by GetStartYear. It must be set before that call, since Where on a
    ''' Nothing list throws ArgumentNullException.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)

    Sub GetStartYear(ByVal StartDate As Date)

        ' Both bounds are inclusive, so a date equal to YearStart or YearEnd matches. If no year
        ' contains the date, FirstOrDefault gives Nothing, and GetFee then leaves Cost alone. If
        ' ranges overlap, the first year in list order wins.
        LKAcademicYearViewModel = AcademicYearLK.Where(Function(x) StartDate >= x.YearStart AndAlso StartDate <= x.YearEnd).FirstOrDefault()

    End Sub

#End Region

#Region " UserCodeCheckVisibility "


#End Region

#Region " ShowToolBarTool "


#End Region

#Region " FilterLookup "

    ''' <summary>
    ''' Each predicate casts items to ILKServiceTypeViewModel, so filtering a ServiceType list that
    ''' holds any other type throws InvalidCastException. Every branch here returns a new list from
    ''' ToList and does not change the list passed in.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(ByVal LKName As String, ByVal LKList As List(Of T)) As List(Of T)

        Select Case LKName
            Case "ServiceType"
                ' When a parent invoice is attached, its InvoiceType decides which service-type
                ' categories are offered.
                If Me.DLInvoiceViewModel IsNot Nothing Then
                    Select Case Me.DLInvoiceViewModel.InvoiceType
                        ' Invoice types 1 and 2 share the same ten categories and differ only in
                        ' InvoiceFrequency: Y for type 1, T for type 2. For example, a
                        ' non-archived category 6 entry with frequency T appears for type 2 but
                        ' not for type 1.
                        Case 1
                            Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso
                                                                        CType(x, ILKServiceTypeViewModel).InvoiceFrequency = "Y" AndAlso (
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 8 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 6 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 1 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 3 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 10 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 12 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 13 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 14 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 4 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 15
                                                                )
                                                    ).ToList
                        Case 2
                            Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso
                                                                        CType(x, ILKServiceTypeViewModel).InvoiceFrequency = "T" AndAlso (
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 8 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 6 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 1 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 3 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 10 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 12 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 13 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 14 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 4 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 15
                                                                )
                                                    ).ToList
                        ' Invoice types 11, 12, 15 and 13 each map to exactly one category (5, 2,
                        ' 7 and 9). Archived entries are dropped, and frequency is not checked.
                        Case 11
                            Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 5
                                                    ).ToList
                        Case 12
                            Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 2
                                                    ).ToList
                        Case 15
                            Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 7
                                                    ).ToList
                        Case 13
                            Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 9
                                                    ).ToList
                        ' Any other invoice type gets the base filter, untouched by this override.
                        Case Else
                            Return MyBase.FilterLookup(LKName, LKList)
                    End Select

                Else
                    ' With no parent invoice, every non-archived service type except category 11
                    ' is offered, whatever its frequency.
                    Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso
                                                                      Not CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 11
                                                   ).ToList
                End If


            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select

    End Function

#End Region

#Region " PrepareForEditAsync "


    ''' <summary>
    ''' Sets Cost from the rate charge of the academic year chosen by GetStartYear. If the year, the
    ''' charge list or a matching charge is missing, nothing changes and an earlier Cost stays.
    ''' </summary>
    Sub GetFee()
        If LKAcademicYearViewModel IsNot Nothing Then
            If LKActivityRateChargeModelList IsNot Nothing Then
                ' The charge filed under this academic year is taken.
                Me.LKActivityRateChargeModel = LKActivityRateChargeModelList.Where(Function(x) x.AcademicYear = Me.LKAcademicYearViewModel.ID).FirstOrDefault()

                If Me.LKActivityRateChargeModel IsNot Nothing Then
                    ' Example: a charge of 450 for the selected year makes Cost 450, overwriting
                    ' any value entered before.
                    Me.Cost = Me.LKActivityRateChargeModel.Charge
                End If
            End If
        End If


    End Sub


#End Region

#Region " Actions "



    ''' <summary>
    ''' Flips the sign of each amount below. For example, Cost 120.50 becomes -120.50 and VATValue
    ''' 24.10 becomes -24.10. Zero stays zero, and calling it twice restores the original values.
    ''' </summary>
    Public Sub NegateValues()
        ' PerformCalculation stays False while the fields change one at a time and is set back
        ' only after the last one, so the amounts are flipped as a group.
        Me.PerformCalculation = False

        Me.Cost = Decimal.Negate(Me.Cost)

        Me.Bursary1Amt = Decimal.Negate(Me.Bursary1Amt)
        Me.Bursary2Amt = Decimal.Negate(Me.Bursary2Amt)

        Me.RemissionAmt = Decimal.Negate(Me.RemissionAmt)

        Me.SubsidyAmt = Decimal.Negate(Me.SubsidyAmt)

        Me.DiscountCodeAmt = Decimal.Negate(Me.DiscountCodeAmt)
        Me.Discount = Decimal.Negate(Me.Discount)
        Me.GoodsValue = Decimal.Negate(Me.GoodsValue)

        Me.VATValue = Decimal.Negate(Me.VATValue)

        ' This sets the flag to True even if it was False before the call.
        Me.PerformCalculation = True
    End Sub



#End Region

End Class
