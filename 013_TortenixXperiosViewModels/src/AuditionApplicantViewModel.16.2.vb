' Adds lookup-backed properties for an applicant's discount code and invoice transaction. The
' invoice getter returns its cached lookup only while the cached ID still matches InvoiceTransID.
' Otherwise it clears the cache, starts EnsureInvoiceTransID_DLInvoiceLKLoadedAsync on a
' thread-pool task and returns Nothing. The setter copies the lookup's ID back and flags the
' change. The display-name and archive properties read through these lookups and return fixed
' values in design mode.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel

    <VSEditor("tblDiscountCode","Archive")>
    Public ReadOnly Property DiscountCodeID_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                 Return False
            Else
                ' With no discount code loaded, ?. yields Nothing, which is replaced by False. An
                ' unloaded code therefore reads the same as one that is not archived.
                Return If(Me.DiscountCodeID_DiscountCodeLK?.Archive, False)
            End If
        End Get
    End Property



	<VSEditor("Transaction Bank Invoice", "ID")>
    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            'Check ID of Model with foreign Key, if Lookup exists already ....
            If InvoiceTransID Is Nothing = False Then
                If m_InvoiceTransID_DLInvoiceLK IsNot Nothing = True Then
                    If m_InvoiceTransID_DLInvoiceLK.ID = Me.InvoiceTransID Then
                        Return m_InvoiceTransID_DLInvoiceLK
                        Exit Property
                    End If
                End If
                '...else we need to reload the lookup
                m_InvoiceTransID_DLInvoiceLK = Nothing
                ' The task is not awaited, so this read returns Nothing at once rather than
                ' waiting for the load.
                Task.Run(Async Function()
                             Await EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()
                         End Function)
            Else
                m_InvoiceTransID_DLInvoiceLK = Nothing
            End If
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            m_InvoiceTransID_DLInvoiceLK = value
            If m_InvoiceTransID_DLInvoiceLK Is Nothing = False Then
                ' If InvoiceTransID is Nothing, the inequality does not yield True, so the second
                ' test catches that case. For example, Nothing with a lookup ID of 5 stores 5.
                If (Me.InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID) OrElse (Me.InvoiceTransID Is Nothing = True) Then
                    Me.InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                    ' An attached item marks its parent collection as modified instead of itself.
                    If Me.Attached = True Then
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
            If Bootstrapper.IsDesignMode = True Then
                 Return "(DisplayName)"
            Else
                ' Gives Nothing whenever no lookup is cached, including right after a reload has
                ' been started.
                Return Me.InvoiceTransID_DLInvoiceLK?.DisplayName
            End If
        End Get
    End Property


















































End Class
