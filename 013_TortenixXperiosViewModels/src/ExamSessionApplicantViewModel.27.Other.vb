Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Zendevio.ViewModels
Imports Tortenix.Core.DataAccess
Imports Microsoft.SqlServer.Management.SqlParser.Parser
Imports Tortenix.Xperios.Shared.DataProxy

Partial Public Class ExamSessionApplicantViewModel
    Public Overridable Async Function GetItemAsync(id As Integer, dependantsMask As Integer) As Task(Of Core.ServerReplyContext)
        Me.IncludeDependantsMask = dependantsMask

        ' The mask is stored even when the fetch is skipped here.
        If Not Await Me.UpdateRequiredAsync() Then Return New Core.ServerReplyContext

        ' Without a parent collection this view model loads its own lookups.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Me.BeforeGetItem()

        Dim ctx = Await New ExamSessionApplicantProxy(Me.UseMaster, False).GetExamSessionApplicantAsync(id)

        If ctx.Success Then
            ' A successful call with no model is turned into a failure with a not-found
            ' message, so callers only need to check Success.
            If ctx.Model Is Nothing Then
                ctx.ResultInformation = ""
                ctx.Success = False
                ctx.ErrorContext = New Core.ErrorContext(String.Format("ExamSessionApplicant with ID {0} not found", id), "", "")
                Return ctx.ToServerReplyContext()
            End If

            Me.ItemModel = ctx.Model
            Await Me.LoadLinkedTablesAsync()
            Await Me.AfterGetItemAsync()
            ' Modified is cleared only after the linked tables and AfterGetItemAsync have run,
            ' so changes those steps make are not counted as edits.
            Me.Modified = False
        End If

        Return ctx.ToServerReplyContext()
    End Function


End Class
