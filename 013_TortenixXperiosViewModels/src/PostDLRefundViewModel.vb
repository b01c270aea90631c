''' <summary>
''' Holds the input for a dialog that posts a refund: a description, a value, a transaction date and
''' a narrative. Each editable setter raises a property-change notification, under the property's
''' exact name, only when ChangePropertyValue returns True. Until they are set, RefundValue is 0,
''' TransDate is the Date default of 1 January year 1, and the strings are Nothing. The read-only
''' _Label properties return fixed caption text, and RefundValue_Label's text ends in a space. The
''' constructor gives the root view model and dialog name to the base class.
''' </summary>
Public Class PostDLRefundViewModel
    Inherits DialogViewModel

    Dim m_RefundDsc As String
    Dim m_RefundValue As Decimal
    Dim m_TransDate As Date
    Dim m_Narrative As String

    Sub New(RootViewModel As IUpdateableViewModel, DialogName As String)

        MyBase.SetRootViewModel(RootViewModel)

        MyBase.DialogName = DialogName

    End Sub

    Public Property RefundDsc As String
        Get
            Return m_RefundDsc
        End Get
        Set(value As String)
            If ChangePropertyValue(m_RefundDsc, value) Then
                RaisePropertyChanged("RefundDsc")
            End If
        End Set
    End Property

    Public Property RefundValue As Decimal
        Get
            Return m_RefundValue
        End Get
        Set(value As Decimal)
            If ChangePropertyValue(m_RefundValue, value) Then
                RaisePropertyChanged("RefundValue")
            End If
        End Set
    End Property

    Public ReadOnly Property RefundValue_Label As String
        Get
            Return "Refund Value "
        End Get
    End Property

    Public Property TransDate As Date
        Get
            Return m_TransDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_TransDate, value) Then
                RaisePropertyChanged("TransDate")
            End If
        End Set
    End Property

    Public ReadOnly Property TransDate_Label As String
        Get
            Return "Transaction Date"
        End Get
    End Property

    Public ReadOnly Property Narrative_Label As String
        Get
            Return "Narrative"
        End Get
    End Property


    Public Property Narrative As String
        Get
            Return m_Narrative
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Narrative, value) Then
                RaisePropertyChanged("Narrative")
            End If
        End Set
    End Property

End Class
