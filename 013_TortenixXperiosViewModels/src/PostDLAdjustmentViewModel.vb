' Holds the state behind a dialog for posting an adjustment. It keeps two nested view models, one
' for the adjustment and one for an invoice line, plus a debtor name, an activity description and
' a flag for showing adjustment details. The flag starts as True, and the other fields start empty
' until a caller sets them. Every setter passes the field to ChangePropertyValue and raises a
' property-change notification only when that call returns True. Each notification uses the
' property's exact name as a string, so a renamed property needs its string changed too. The
' constructor passes the root view model and dialog name to the base class.
Partial Public Class PostDLAdjustmentViewModel

    Inherits DialogViewModel
    Dim m_DLAdjustmentViewModel As DLAdjustmentViewModel
    Public Property DLAdjustmentViewModel As DLAdjustmentViewModel
        Get
            Return m_DLAdjustmentViewModel
        End Get
        Set(value As DLAdjustmentViewModel)
            If ChangePropertyValue(m_DLAdjustmentViewModel, value) Then
                RaisePropertyChanged("DLAdjustmentViewModel")
            End If
        End Set
    End Property

    Dim m_DLInvoiceLineViewModel As DLInvoiceLineViewModel
    Public Property DLInvoiceLineViewModel As DLInvoiceLineViewModel
        Get
            Return m_DLInvoiceLineViewModel
        End Get
        Set(value As DLInvoiceLineViewModel)
            If ChangePropertyValue(m_DLInvoiceLineViewModel, value) Then
                RaisePropertyChanged("DLInvoiceLineViewModel")
            End If
        End Set
    End Property

    Dim m_DebtorName As String

    Public Property DebtorName As String
        Get
            Return m_DebtorName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_DebtorName, value) Then
                RaisePropertyChanged("DebtorName")
            End If
        End Set
    End Property

    Dim m_ActivityDsc As String

    Public Property ActivityDsc As String
        Get
            Return m_ActivityDsc
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ActivityDsc, value) Then
                RaisePropertyChanged("ActivityDsc")
            End If
        End Set
    End Property

    Dim m_ShowAdjustmentDetails As Boolean = True
    Public Property ShowAdjustmentDetails As Boolean
        Get
            Return m_ShowAdjustmentDetails
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowAdjustmentDetails, value) Then
                RaisePropertyChanged("ShowAdjustmentDetails")
            End If
        End Set
    End Property

    Sub New(RootViewModel As IUpdateableViewModel, DialogName As String)

        Me.SetRootViewModel(RootViewModel)
        Me.DialogName = DialogName

    End Sub
End Class
