' Exposes lookup-backed values and a lazily loaded invoice lookup for a study member. The invoice
' lookup getter starts a background load when its cache is missing or out of step with
' InvoiceTransID, and the display name reads through that getter. Assigning a lookup writes its ID
' back and flags the change.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

#Region " Debtor Denormalised Columns "

#Region " Debtor_Town "



#End Region

#Region " Debtor_County "






#End Region

#Region " Debtor_PostCode "






#End Region

#Region " Debtor_Email "






#End Region

#Region " Debtor_FinanceEmail "






#End Region

#Region " Debtor_Mobile1 "






#End Region

#Region " Debtor_LandLine1 "






#End Region

#Region " Debtor_ZendevioContactID "




#End Region

#Region " Debtor_BlockAllCommunication "




#End Region


#End Region

#Region " Debtor Column "

    <VSEditor("tblDebtor", "Archive")> Public ReadOnly Property Debtor_Archive As Boolean
        Get
            ' Design mode gets a fixed False.
            If Bootstrapper.IsDesignMode Then Return False
            Return Debtor_DebtorLK?.Archive
        End Get
    End Property



#End Region

#Region " InvoiceTransID DLInvoice "

#Region " DLInvoiceLK "


    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel

    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            If InvoiceTransID IsNot Nothing Then
                If (m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse (m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID)) Then
                    ' Fire-and-forget: this call returns the current cache at once, possibly
                    ' Nothing or stale, until the load finishes.
                    Task.Run(AddressOf EnsureInvoiceTransID_DLInvoiceLKLoadedAsync)
                End If
            Else
                ' A Nothing ID also drops any cached lookup.
                m_InvoiceTransID_DLInvoiceLK = Nothing
            End If
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            m_InvoiceTransID_DLInvoiceLK = value
            If m_InvoiceTransID_DLInvoiceLK IsNot Nothing Then
                ' With a Nothing InvoiceTransID the comparison yields Nothing, so the explicit Is
                ' Nothing check is what catches an unset ID.
                If (InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID) OrElse (InvoiceTransID Is Nothing) Then
                    InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID 'Note: updating this will set the modified flag
                    ' When attached, the parent collection carries the modified flag; otherwise
                    ' this item does.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_DisplayName As String
        Get
            ' Otherwise this is Nothing until the lookup has loaded.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return InvoiceTransID_DLInvoiceLK?.DisplayName
        End Get
    End Property

#End Region

#Region " TransNo "




#End Region

#Region " TransDate "






#End Region

#Region " Debtor "




#End Region

#Region " TransValue "






#End Region

#Region " PaidValue "






#End Region

#Region " Status "






#End Region

#End Region

End Class
