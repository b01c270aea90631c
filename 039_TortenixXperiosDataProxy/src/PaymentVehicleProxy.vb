' Wraps the server's PaymentVehicle actions: each method builds an action path and query string,
' then hands them to an inherited read or update helper and returns its reply. The constructors
' set the inherited APIKey, UseMasterDatabase and UseUnauthorisedAPIService values before any call
' is made. The two update methods call AcceptAllChanges only when the reply reports success, so
' models whose update failed keep their pending change state.
Option Strict On

Imports System.Data.Common
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Payment vehicle proxy.
''' </summary>
Public Class PaymentVehicleProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing, so all three inherited settings keep whatever defaults the base class gives
    ''' them.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Standard new
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        ' This overload defaults UseUnauthorisedAPIService to True, while the Boolean-only
        ' overload defaults it to False.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Standard new
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    Public Async Function SelectIncompleteSummaryAsync() As Task(Of ServerModelListReplyContext(Of PaymentVehicle_SelectIncompleteSummaryModel))
        Const Action As String = "PaymentVehicle/SelectIncompleteSummary"
        ' String.Format("") yields an empty string, so this action is requested with no query
        ' parameters.
        Dim Params As String = String.Format("")
        Return Await Me.GetModelListAsync(Of PaymentVehicle_SelectIncompleteSummaryModel)(Action, Params).ConfigureAwait(False)
    End Function


    Public Async Function UpdatePaymentVehicleModelAsync(PaymentVehicleModel As Models.PaymentVehicleModel) As Task(Of ServerReplyContext)
        Const Action As String = "PaymentVehicle"

        Dim Reply As ServerReplyContext = Await Me.UpdateModelAsync(Of Models.PaymentVehicleModel)(Action, PaymentVehicleModel).ConfigureAwait(False)
        ' Change tracking is cleared only after the server accepts the update; on failure the
        ' model still reports its edits.
        If Reply.Success Then PaymentVehicleModel.AcceptAllChanges()

        Return Reply

    End Function

    Public Async Function UpdatePaymentVehicleModelListAsync(PaymentVehicleModels As List(Of Models.PaymentVehicleModel)) As Task(Of ServerReplyContext)
        Const Action As String = "PaymentVehicle"
        Dim Reply As ServerReplyContext

        ' An empty input list returns a newly constructed reply without any server call.
        If PaymentVehicleModels.Count <= 0 Then
            Return New ServerReplyContext
        End If

        ' Only models that are added, modified or deleted are sent. For example, a list holding
        ' one modified, one unchanged and one deleted model sends two. If the list is not empty
        ' but nothing has changed, an empty list is still sent.
        Dim Updates As List(Of Models.PaymentVehicleModel) = PaymentVehicleModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
        Reply = Await Me.UpdateModelListAsync(Of Models.PaymentVehicleModel)(Action, Updates).ConfigureAwait(False)

        If Reply.Success Then
            ' Only the models that were sent are reset; unchanged models in the input list are
            ' never touched.
            For Each Model As Models.PaymentVehicleModel In Updates
                Model.AcceptAllChanges()
            Next
        End If

        Return Reply
    End Function


    Public Async Function SelectIncompleteTransactionsAsync() As Task(Of ServerModelListReplyContext(Of PaymentVehicle_SelectIncompleteTransactionsModel))
        Const Action As String = "PaymentVehicle/SelectIncompleteTransactions"
        Dim Params As String = String.Format("")
        Return Await Me.GetModelListAsync(Of PaymentVehicle_SelectIncompleteTransactionsModel)(Action, Params).ConfigureAwait(False)
    End Function


    Public Async Function GetPaymentVehicleModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = Nothing, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of PaymentVehicleModel))
        Const Action As String = "PaymentVehicle/GetPaymentVehicleModelList"
        ' Offset defaults to Nothing, which is 0 for an Integer. With all defaults the string is
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetModelListAsync(Of PaymentVehicleModel)(Action, Params).ConfigureAwait(False)
    End Function

    Public Async Function GetPaymentVehicleModelAsync(PaymentVehicle As Guid) As Task(Of ServerModelReplyContext(Of PaymentVehicleModel))
        Const Action As String = "PaymentVehicle"
        ' The Guid is formatted in its default hyphenated form. The action name is the same as the
        ' update methods use; the inherited helper called decides which kind of request is made.
        Dim Params As String = String.Format("PaymentVehicle={0}", PaymentVehicle)
        Return Await Me.GetModelAsync(Of PaymentVehicleModel)(Action, Params).ConfigureAwait(False)
    End Function


    Public Async Function GetPaymentVehicleModelListByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of PaymentVehicleModel))
        Const Action As String = "PaymentVehicle/GetPaymentVehicleModelListByAcademicYear"
        Dim Params As String = String.Format("AcademicYear={0}", AcademicYear)
        Return Await Me.GetModelListAsync(Of PaymentVehicleModel)(Action, Params).ConfigureAwait(False)
    End Function

    Public Async Function GetPaymentVehicleModelListByPaymentScheduleAsync(PaymentSchedule As Guid) As Task(Of ServerModelListReplyContext(Of PaymentVehicleModel))
        Const Action As String = "PaymentVehicle/GetPaymentVehicleModelListByPaymentSchedule"
        Dim Params As String = String.Format("PaymentSchedule={0}", PaymentSchedule)
        Return Await Me.GetModelListAsync(Of PaymentVehicleModel)(Action, Params).ConfigureAwait(False)
    End Function

    Public Async Function GetPaymentVehicleModelListByPaymentEntityIDAsync(PaymentEntityID As Guid) As Task(Of ServerModelListReplyContext(Of PaymentVehicleModel))
        Const Action As String = "PaymentVehicle/GetPaymentVehicleModelListByPaymentEntityID"
        ' This follows the same pattern as the other lookups: a single Guid filter is passed under
        ' its own parameter name, and a list reply is returned.
        Dim Params As String = String.Format("PaymentEntityID={0}", PaymentEntityID)
        Return Await Me.GetModelListAsync(Of PaymentVehicleModel)(Action, Params).ConfigureAwait(False)
    End Function

End Class
