Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLRefundViewModel
    Public Overrides Async Function LoadAsync() As Task(Of ServerReplyContext)
        Return Await EnsureItemLoadedAsync()
    End Function

    Public Overrides Async Function GetItemAsync(ID As Integer, IncludeDependantsMask As Integer) As Task(Of ServerReplyContext)
        ' The mask is stored before anything else because LoadLinkedTablesAsync reads
        ' Me.IncludeDependantsMask rather than the parameter.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' If no update is required, an empty reply is returned and the current ItemModel is kept.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If
        'Load Lookups if not part of a collection
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        Dim rc = Await New DLRefundProxy(UseMaster, False).GetDLRefundModelAsync(ID, Me.IncludeDependantsMask)
        If rc.Success Then
            ' A successful call with no model is turned into a failure, so callers never get
            ' success with ItemModel unset.
            If rc.Model Is Nothing Then
                rc.ResultInformation = ""
                rc.Success = False
                rc.ErrorContext = New ErrorContext(String.Format("DLRefund with ID {0} not found", ID), "", "")
                Return rc.ToServerReplyContext()
            End If
            ItemModel = rc.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' This is cleared only after the linked tables and the after-load hook have run, so
            ' any changes they make do not leave the record flagged as modified.
            Modified = False
        End If
        'Done
        Return rc.ToServerReplyContext()
    End Function

    Public Overrides Async Function UpdateAsync() As Task(Of ServerReplyContext)
        Dim rc = Await BeforeUpdateUserCodeAsync()
        If rc.Success Then
            Dim Proxy As New DLRefundProxy(UseMaster, False)
            rc = Await Proxy.UpdateDLRefundModelAsync(ItemModel)
            If rc.Success Then
                rc = Await AfterUpdateUserCodeAsync()
                If rc.Success Then
                    ' Modified is cleared, and the linked data is updated through the same proxy,
                    ' only when the save and the after-update hook both succeed.
                    Modified = False
                    Await UpdateLKDataAsync(Proxy)
                End If
            End If
        End If
        'Done
        Return rc
    End Function

End Class
