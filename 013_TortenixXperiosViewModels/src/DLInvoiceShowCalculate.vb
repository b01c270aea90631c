' Dialog view model that holds an invoice view model and one of its line view models. Each is
' exposed through a property that notifies only on a real change. The constructor assigns the root
' and parent view models before InitialiseViewModel runs. Toolbar visibility and command
' processing pass straight to the base class.
Imports Microsoft.SqlServer.Management

Public Class DLInvoiceShowCalculate
    Inherits DialogViewModel


    ''' <summary>
    ''' DLInvoiceViewModel
    ''' </summary>
    Private m_DLInvoiceViewModel As DLInvoiceViewModel
    Public Property DLInvoiceViewModel As DLInvoiceViewModel
        Get
            Return m_DLInvoiceViewModel
        End Get
        Set(ByVal value As DLInvoiceViewModel)

            ' RaisePropertyChanged runs only when ChangePropertyValue returns True, so assigning
            ' the same value again raises no notification.
            If ChangePropertyValue(m_DLInvoiceViewModel, value) Then
                RaisePropertyChanged("DLInvoiceViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DLInvoiceLineViewModel
    ''' </summary>
    Private m_DLInvoiceLineViewModel As DLInvoiceLineViewModel
    Public Property DLInvoiceLineViewModel As DLInvoiceLineViewModel
        Get
            Return m_DLInvoiceLineViewModel
        End Get
        Set(ByVal value As DLInvoiceLineViewModel)

            If ChangePropertyValue(m_DLInvoiceLineViewModel, value) Then
                RaisePropertyChanged("DLInvoiceLineViewModel")
            End If
        End Set
    End Property

    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
        MyBase.New()

        ' Root and parent are both assigned before initialisation, so InitialiseViewModel runs
        ' with them already set.
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel

        Me.InitialiseViewModel()

    End Sub


    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        Return MyBase.ShowToolBarTool(ToolBarItemKey)
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Threading.Tasks.Task(Of CommandReplyContext)

        Return Await MyBase.ProcessCommandAsync(Param)

    End Function

End Class
