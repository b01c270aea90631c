' Saves the payment vehicle item and loads its academic year lookup. Saving runs the before-update
' hook, then the proxy update, then the after-update hook, and stops at the first reply that is
' not successful. Academic years are fetched only once per instance, and each model is wrapped in
' a lookup view model.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PaymentVehicleViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' No linked tables are fetched; a new reply is returned at once.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#Region "Form commands"

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim serverReply As ServerReplyContext

        serverReply = Await Me.BeforeUpdateUserCodeAsync()
        If serverReply.Success = True Then
            serverReply = Await New PaymentVehicleProxy(UseMaster, False).UpdatePaymentVehicleModelAsync(Me.ItemModel)
        End If
        If serverReply.Success = True Then
            serverReply = Await Me.AfterUpdateUserCodeAsync()
        End If

        ' Modified is cleared only when all three steps succeed.
        If serverReply.Success = True Then Me.Modified = False

        Return serverReply
    End Function

#End Region

    Public Overrides async Function LoadLookupsAsync() As Task(of Boolean)
        If Not Me.LookupsLoaded Then
            ' The flag is set before the await, so a repeated call skips the fetch, and a failed
            ' fetch is not retried.
            Me.LookupsLoaded = True

            Dim r = await (new AcademicYearProxy(UseMaster, False)).AcademicYearLookupAsync("").ConfigureAwait(false)

            dim l As new List(Of LKAcademicYearViewModel)
            If r.success Then
                For Each m In r.ModelList
                    Dim vm As New LKAcademicYearViewModel
                    vm.LKAcademicYearModel = m
                    l.Add(vm)
                Next

                Me.AcademicYearLK = l
            Else
                ' On failure an empty list is assigned.
                Me.AcademicYearLK = new List(Of LKAcademicYearViewModel)
            End If
            RaisePropertyChanged("AvailableAcademicYearLK")
            RaisePropertyChanged("AcademicYear_DisplayName")
        End If

        ' Runs on every call, even when the lookups were already loaded.
        await LoadLookupsCompletedAsync()

        Return True
    End Function

    Private Async Function LoadPaymentScheduleLookupAsync() As Task
        Await EnsurePaymentSchedule_PaymentScheduleLKLoadedAsync()
    End Function
End Class
