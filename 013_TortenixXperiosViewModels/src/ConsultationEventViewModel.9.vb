Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Constants
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Documents
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventViewModel


#Region " Overrides "


#End Region

#Region " Execute Delete "

  Public Overrides Async Function DropExecuteAsync(DropDetail As DropDetail) As Task

    Await Me.EnsureItemLoadedAsync()

    Select Case DropDetail.SourceName

      ' Every drop source falls through to this branch, so no drop is ever accepted.
      Case Else
        BaseViewModel.DisplayErrorMessage("Not supported", "Nested Consultation cannot be moved or copied to another Consultation")

    End Select

  End Function

#End Region

#Region " OKToSave "


#End Region

#Region " TabIndexChanged "

  Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task

    If NewTabIndex = 1 Then
      ' The summary tab

      If Not Me.SummaryLoaded Then

        ' The summary is fetched only on the first visit to tab 1; later visits reuse it until the
        ' view model is initialised again.
        Await Me.ConsultationEvent_SelectSummaryViewModelCollection.GetItemsAsync(Me.ID, Guid.Empty)
        Me.SummaryLoaded = True


      End If

    End If

  End Function

#End Region

#Region " ProcessCommand "


#End Region


End Class
