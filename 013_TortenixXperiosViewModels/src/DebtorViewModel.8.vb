Option Explicit On
Option Strict On
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Dataproxy
Imports Tortenix.Xperios.Models

Partial Public Class DebtorViewModel


    Implements IContactTypeViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityClientViewModel

#Region "<Initialisation>"

    ''' <summary>
    ''' Bound views are told to re-read the formatted balance and scheduled payments; both
    ''' notifications fire before the base dataload is awaited.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        'Add dataloaders here.
        Me.RaisePropertyChanged("OutstandingBalance_Formatted")
        Me.RaisePropertyChanged("ScheduledPayments_Formatted")

        Return Await MyBase.InitialiseDataloadAsync()
    End Function

#Region "<Defaults>"

    ''' <summary>
    ''' A new debtor gets status "N" before the base defaults run.
    ''' </summary>
    Public Overrides Async Function SetDefaultsAsync() As Task(Of Boolean)
        'Set the defaults here.
        Me.DebtorStatus = "N"

        Return Await MyBase.SetDefaultsAsync 'At the end, as the SetDefaults cascades to the foundation and needs full resolution of this instance.
    End Function

#End Region


#End Region


End Class
