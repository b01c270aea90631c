' Exposes read-only display values for an invoice line, each recomputed on every read from the
' line's stored fields, with no state of its own. Times go through shared time-only formatters,
' the address is split into a first line and a merged remainder, and discount eligibility comes
' from CanApplyMultiActivityDiscount.
Imports System.Text
Imports Tortenix.Xperios.ClassExtensions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ClientSystemMessageContext
Imports Tortenix.Xperios.Core.ServerSystemMessageContext
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.DLInvoiceLineStorageModel

Public Partial Class DLInvoiceLineViewModel


#Region "Properties"

#Region "Visibility"




#End Region '/Visibility

#Region "Read Only Calculated Properties"


    Public ReadOnly Property RegisterStartTime_FormattedNullable As String
        Get
            Return DisplayFormatTimeOnlyNullable(RegisterStartTime)

        End Get

    End Property

    ''' <summary>
    ''' Gives a second view of RegisterStartTime through DisplayFormatTimeOnlyEmpty rather than the
    ''' nullable formatter used above.
    ''' </summary>
    Public ReadOnly Property RegisterStartTime_FormattedEmptyAsDash As String
        Get
            Return DisplayFormatTimeOnlyEmpty(RegisterStartTime)

        End Get

    End Property

    Public ReadOnly Property EndTime_Formatted As String
        Get
            Return DisplayFormatTimeOnlyNullable(EndTime)

        End Get

    End Property

    Public ReadOnly Property OverflowTime_Formatted As String
        Get
            Return DisplayFormatTimeOnlyNullable(OverflowTime)

        End Get

    End Property

    ''' <summary>
    ''' Example: Address1 "1 High St" with Address2 "Leeds" gives "1 High St,"; with Address2 blank
    ''' it gives "1 High St".
    ''' </summary>
    Public ReadOnly Property AddressLine1 As String
        Get
            ' Nothing when Address1 is blank. The trailing comma is added only when Address2
            ' has text to follow in AddressLine2.
            Return If(String.IsNullOrWhiteSpace(Address1), Nothing, If(String.IsNullOrWhiteSpace(Address2), Address1, $"{Address1},"))

        End Get

    End Property

    ''' <summary>
    ''' Returns the StringBuilder from MergeAddressLine2 rather than a String, built from Address2
    ''' through Address5 in that order.
    ''' </summary>
    Public ReadOnly Property AddressLine2 As System.Text.StringBuilder
        Get
            Return DLInvoiceModel.MergeAddressLine2(Address2, Address3, Address4, Address5)

        End Get

    End Property

    Public ReadOnly Property IsSiblingDiscountable As Boolean
        Get
            Return CanApplyMultiActivityDiscount()

        End Get

    End Property

#End Region '/Read Only Calculated Properties

#End Region '/Properties

End Class
