' Loads and saves one exam session applicant record. LoadAsync fetches the item only when none is
' held yet, then loads the parent collection's lookups. UpdateAsync runs the overridable before
' hook, the proxy save and the after hook in that order.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Zendevio.ViewModels
Imports Tortenix.Core.DataAccess
Imports Microsoft.SqlServer.Management.SqlParser.Parser
Imports Tortenix.Xperios.Shared.DataProxy

Partial Public Class ExamSessionApplicantViewModel

#Region "Methods"

    Public Overridable Async Function LoadAsync() As Task(Of Core.ServerReplyContext)
        ' An already loaded item is not fetched again; a new reply context is returned instead.
        If Me.ItemModel Is Nothing Then
            Dim ctx As Core.ServerReplyContext = Await Me.EnsureItemLoadedAsync()
            ' On failure the error is shown, lookups are skipped and the failed context still goes
            ' back to the caller.
            If ctx.Success = False Then
                DisplayErrorMessage("LoadAsync Exam Session Applicant", ctx.ErrorContext, Nothing)
            Else
                Await Me.ParentCollection.LoadLookupsAsync()
                ' Raised after the lookups so bindings re-read the formatted value.
                Me.RaisePropertyChanged("AdditionalInformationXML_Formatted")
            End If
            Return ctx
        End If

        Return New Core.ServerReplyContext
    End Function

    Public Overridable Async Function AfterUpdateUserCodeAsync() As Task(Of Core.ServerReplyContext)
        Return Await Task.FromResult(New Core.ServerReplyContext)
    End Function



    Public Overridable Async Function AfterGetItemAsync() As Task(Of Core.ServerReplyContext)
        Return Await Task.FromResult(New Core.ServerReplyContext)
    End Function

    ''' <summary>
    ''' Override points that default to an empty reply context; UpdateAsync checks each result's
    ''' Success.
    ''' </summary>
    Public Overridable Async Function BeforeUpdateUserCodeAsync() As Task(Of Core.ServerReplyContext)
        Return Await Task.FromResult(New Core.ServerReplyContext)
    End Function

    Public Overridable Async Function UpdateAsync() As Task(Of Core.ServerReplyContext)
        Dim ctx As Core.ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()
        ' A failing before hook stops the save before any proxy call.
        If ctx.Success = False Then Return ctx

        Dim proxy As New ExamSessionApplicantProxy(Me.UseMaster, False)
        ctx = Await proxy.UpdateExamSessionApplicantModelAsync(Me.ItemModel)
        If ctx.Success = False Then Return ctx

        ctx = Await Me.AfterUpdateUserCodeAsync()
        If ctx.Success = False Then Return ctx

        ' Reached only when the before hook, the save and the after hook all succeed; on any
        ' failure the record stays modified and the linked data is not updated.
        Me.Modified = False
        ' The proxy that did the save is passed on for the linked data.
        Await Me.UpdateLKDataAsync(proxy)

        Return ctx
    End Function

#End Region

End Class
