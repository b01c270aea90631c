' Exposes debtor and payment schedule lookup data on the invoice view model for binding. Reading
' the payment schedule lookup starts a background load whenever the stored PaymentSchedule ID
' differs from the cached lookup record. Setting the lookup writes its ID back and flags the
' record as modified.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

#Region " Validation "

#Region " Database - tblInvoiceBatch "

#End Region

#Region " Database - tblContact "

























#End Region

#Region " Database - tblDebtor "



    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get

            ' In design mode there is no lookup data, so a fixed False is returned.
            If Bootstrapper.IsDesignMode Then Return False
            Return Debtor_DebtorLK?.Archive
        End Get
    End Property


#End Region


#Region " Database - tblPaymentSchedule "
    Public Property PaymentSchedule_PaymentScheduleLK As LKPaymentScheduleViewModel
        Get
            'DO lookup to related data model record
            If PaymentSchedule IsNot Nothing Then
                ' The load is not awaited, so this read still returns the current cached value.
                If m_PaymentSchedule_PaymentScheduleLK Is Nothing OrElse m_PaymentSchedule_PaymentScheduleLK.ID <> PaymentSchedule Then
                    Task.Run(AddressOf EnsurePaymentSchedule_PaymentScheduleLKLoadedAsync)
                End If
            Else
                ' Clearing the cache stops a removed ID from leaving its old lookup record behind.
                m_PaymentSchedule_PaymentScheduleLK = Nothing
            End If

            Return m_PaymentSchedule_PaymentScheduleLK
        End Get
        Set(value As LKPaymentScheduleViewModel)
            m_PaymentSchedule_PaymentScheduleLK = value
            If m_PaymentSchedule_PaymentScheduleLK IsNot Nothing Then
                ' The ID and modified flag are only updated when the ID actually changes, so
                ' reassigning the same record changes nothing.
                If PaymentSchedule <> m_PaymentSchedule_PaymentScheduleLK.ID OrElse PaymentSchedule Is Nothing Then
                    PaymentSchedule = m_PaymentSchedule_PaymentScheduleLK.ID
                    ' Attached items flag the change on their parent collection instead of on
                    ' themselves.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentSchedule_DisplayName As String
        Get

            ' Gives the designer placeholder text in place of a lookup.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return PaymentSchedule_PaymentScheduleLK?.DisplayName
        End Get
    End Property





















#End Region

#End Region

End Class
