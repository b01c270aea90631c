' Loads one package record through a PackageProxy, saves it back, and mirrors each change to a
' separate sync store. GetItem fetches the model, loading academic-year lookups only when no
' ParentCollection supplies them. Save runs validation, the before-update hook, the proxy update
' and the after-update hook in order, stopping at the first failed reply. Only after all of these
' succeed does UpdateLKData send a sync record built from the view model's current properties.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Partial Public Class PackageViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' ID must be stored first because the parameterless overload reads Me.ID for the fetch.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'set IncludeDependants, we need this to be set before we run UpdateRequired
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no reload is needed, a new default reply is returned and the proxy is never called.
        If Not UpdateRequired() Then
            Return New Tortenix.Xperios.Core.ServerReplyContext
        End If

        ' With a parent collection, the lookups are expected to be handed down already, so loading
        ' is skipped here.
        If Me.ParentCollection Is Nothing Then
            'load the LK data as it's not passed down if we've got a parent collection
            Me.LookupsLoaded = Await LoadLookups()
        End If

        BeforeGetItem()
        'load the main data
        Dim OModelProxy As New PackageProxy
        Dim ServerContext As ServerModelReplyContext(Of PackageModel) = Await OModelProxy.GetPackageAsync(Me.ID, False)
        If ServerContext.Success Then
            ' A successful reply with no model is turned into a failed one with a not-found error,
            ' so callers see it through Success alone.
            If ServerContext.Model Is Nothing Then
                ServerContext.ResultInformation = ""
                ServerContext.Success = False
                ServerContext.ErrorContext = New ErrorContext($"Package with ID {Me.ID} not found", "", "")
                Return ServerContext.ToServerReplyContext
            End If

            Me.ItemModel = ServerContext.Model

            'load the linked items, this function is overriden by higher viewmodel classes
            LoadLinkedTables()

            AfterGetItem()

            ' Bindings are notified once the new model is in place, and Modified is then cleared
            ' so the load itself does not count as an edit.
            Me.RaisePropertyChanged("")
            Me.Modified = False
        End If


        Return ServerContext.ToServerReplyContext
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Each stage returns its reply at the first failure; later stages do not run and Modified
        ' keeps its value.
        Dim ServerContext As ServerReplyContext = OKToSave()
        If ServerContext.Success Then

            ServerContext = Await Me.BeforeUpdateUserCode()
            If ServerContext.Success Then
                Dim OModelProxy As New PackageProxy
                ServerContext = Await OModelProxy.UpdatePackageAsync(Me.ItemModel, False)

                If ServerContext.Success Then
                    ServerContext = Await Me.AfterUpdateUserCode()

                    If ServerContext.Success Then
                        Me.Modified = False

                        ' This runs only after a fully successful save, and its outcome does not
                        ' change the reply returned to the caller.
                        Await UpdateLKData(OModelProxy)

                        Return ServerContext
                    Else
                        Return ServerContext
                    End If
                Else
                    Return ServerContext
                End If
            Else
                Return ServerContext
            End If

        Else
            'Failed validation
            Return ServerContext
        End If
    End Function

    Public Async Function UpdateLKData(ByVal PackageProxy As PackageProxy) As Task
        Dim scModel As syncPackageModel = Nothing

        ' An added or modified item sends a full sync record; a deleted one sends only its Package
        ' key; an unchanged item sends nothing.
        If Me.ItemModel.WasAddedOrModified Then
            scModel = New syncPackageModel
            scModel.Package = Me.Package
            scModel.PackageDsc = Me.PackageDsc
            scModel.Debtor = Me.Debtor
            scModel.PupilID = Me.PupilID
            scModel.AcademicYear = Me.AcademicYear
            scModel.InvoiceTransID = Me.InvoiceTransID

            Await PackageProxy.UpdatePackageToSyncAsync(True, scModel, False)

        ElseIf Me.ItemModel.WasDeleted Then
            Await PackageProxy.DeletePackageToSyncAsync(True, Me.Package, False)
        End If
    End Function


    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            ' The flag is set before the await, so a second call while loading returns True
            ' without fetching again.
            Me.LookupsLoaded = True

            Dim Proxy As New AcademicYearProxy
            Dim LookupReply As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await Proxy.AcademicYearLookupAsync("", False).ConfigureAwait(False)
            Dim LkList As New List(Of LKAcademicYearViewModel)
            Dim vm As LKAcademicYearViewModel

            ' On a failed lookup an empty list is used, so AcademicYearLK is not left unset.
            If LookupReply.Success Then
                For Each item As LKAcademicYearModel In LookupReply.ModelList
                    vm = New LKAcademicYearViewModel
                    vm.LKAcademicYearModel = item
                    LkList.Add(vm)
                Next

                Me.AcademicYearLK = LkList
            Else
                'empty list
                Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If

            Me.RaisePropertyChanged(NameOf(AvailableAcademicYearLK))
            Me.RaisePropertyChanged("AcademicYear_DisplayName")
            Me.RaisePropertyChanged("AcademicYear_DisplayName")
        End If
        Return True
    End Function
End Class
