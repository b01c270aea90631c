Imports System.Collections.Generic
Imports Tortenix.Core
Imports Tortenix.Models



Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy

#Region "Get Debtor"

    ''' <summary>
    ''' Get a debtor by uuid
    ''' </summary>
    ''' <param name="ZendevioContactID">Debtor uuid</param>
    ''' <remarks>debtor</remarks>
    <DebuggerStepThrough>
    Public Async Function GetDebtorByZendevioContactIDAsync(ZendevioContactID As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        Dim strQueryparameters As String
        Dim oServerReplyResult As ServerModelListReplyContext(Of DebtorModel)

        ' A Guid formats as 36 characters with hyphens, e.g.
        ' "ZendevioContactID=1b4e28ba-2fa1-11d2-883f-0016d3cca427".
        strQueryparameters = String.Format("ZendevioContactID={0}", ZendevioContactID)
        ' ConfigureAwait(False) resumes off the caller's synchronization context, so a caller
        ' that blocks on this task does not deadlock waiting for that context.
        oServerReplyResult = Await GetListAsync(Of DebtorModel)("Debtor/GetDebtorByZendevioContactIDAsync", strQueryparameters, UseMaster).ConfigureAwait(False)

        Return oServerReplyResult

    End Function

    ''' <summary>
    ''' Get a debtor by town
    ''' </summary>
    ''' <param name="Town">Debtor Town</param>
    ''' <remarks>debtor</remarks>
    <DebuggerStepThrough>
    Public Async Function GetDebtorByTownAsync(Town As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        Dim strQueryparameters As String
        Dim oServerReplyResult As ServerModelListReplyContext(Of DebtorModel)

        ' Town is escaped for the query string, and a Nothing value yields
        ' "Town=".
        strQueryparameters = String.Format("Town={0}", Uri.EscapeDataString(If(Town, "")))
        oServerReplyResult = Await GetListAsync(Of DebtorModel)("Debtor/GetDebtorByTownAsync", strQueryparameters, UseMaster).ConfigureAwait(False)

        Return oServerReplyResult

    End Function

    ''' <summary>
    ''' Get a debtor by beneficiary contact email address
    ''' </summary>
    ''' <param name="Email">Email (Personal)</param>
    ''' <remarks>debtor</remarks>
    <DebuggerStepThrough>
    Public Async Function GetDebtorByEmailAsync(Email As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        Dim strQueryparameters As String
        Dim oServerReplyResult As ServerModelListReplyContext(Of DebtorModel)

        ' The personal email is matched through its own endpoint, separate from the work email
        ' lookup below.
        strQueryparameters = String.Format("Email={0}", Uri.EscapeDataString(If(Email, "")))
        oServerReplyResult = Await GetListAsync(Of DebtorModel)("Debtor/GetDebtorByEmailAsync", strQueryparameters, UseMaster).ConfigureAwait(False)

        Return oServerReplyResult

    End Function

    ''' <summary>
    ''' Get a debtor by beneficiary contact Work email address
    ''' </summary>
    ''' <param name="WorkEmail">Email (Work)</param>
    ''' <remarks>debtor</remarks>
    <DebuggerStepThrough>
    Public Async Function GetDebtorByWorkEmailAsync(WorkEmail As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        Dim strQueryparameters As String
        Dim oServerReplyResult As ServerModelListReplyContext(Of DebtorModel)

        strQueryparameters = String.Format("WorkEmail={0}", Uri.EscapeDataString(If(WorkEmail, "")))
        oServerReplyResult = Await GetListAsync(Of DebtorModel)("Debtor/GetDebtorByWorkEmailAsync", strQueryparameters, UseMaster).ConfigureAwait(False)

        Return oServerReplyResult

    End Function


#End Region

#Region "Update Debtor"

    ''' <summary>
    ''' Update a  debtor
    ''' </summary>
    ''' <param name="DebtorModel">Debtor object to be updated</param>
    ''' <remarks>debtor</remarks>
    <DebuggerStepThrough>
    Public Async Function UpdateDebtorAsync(DebtorModel As DebtorModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim oServerReplyContext As ServerReplyContext

        oServerReplyContext = Await UpdateAsync(Of DebtorModel)("Debtor", DebtorModel, UseMaster).ConfigureAwait(False)
        If oServerReplyContext.Success Then
            ' Changes are accepted only when the server reports success, so after a failed
            ' update the model keeps its pending changes and a retry sends them again.
            DebtorModel.AcceptAllChanges()
        End If

        Return oServerReplyContext
    End Function

#End Region


#Region "Sync Debtor"

    ''' <summary>
    ''' Get list of Debtors to be synced
    ''' </summary>
    ''' <param name="LastSyncDateTime"></param>
    ''' <param name="Offset"></param>
    ''' <param name="Take"></param>
    <DebuggerStepThrough>
    Public Async Function GetDebtorToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDebtorModel))

        Dim oServerObjectReplyContext As ServerObjectReplyContext(Of Boolean)

        ' The sync query runs only when the local table check succeeds, and its Boolean result
        ' is passed on to GetToSyncAsync as is.
        oServerObjectReplyContext = ValidateLocalTable(UseMasterDatabase)

        If oServerObjectReplyContext.Success Then

            Return Await GetToSyncAsync(Of syncDebtorModel)("Debtor", oServerObjectReplyContext.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)

        Else
            ' On a failed check the caller still gets the usual list reply type, carrying the
            ' check's error context instead of records.
            Dim oServerReplyResult As New ServerLKModelListReplyContext(Of syncDebtorModel)
            oServerReplyResult.SetError(oServerObjectReplyContext.ErrorContext, "")
            Return oServerReplyResult
        End If

    End Function

    ''' <summary>
    ''' The debtor record has been sent from Server, update in the local database
    ''' </summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="syncDebtorModel"></param>
    <DebuggerStepThrough>
    Public Async Function UpdateDebtorToSyncAsync(RecordInSync As Boolean, syncDebtorModel As syncDebtorModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim Debtors As List(Of syncDebtorModel)
        ' A single record is wrapped in a one-item list so single and batch sync updates share
        ' one update path.
        Debtors = New List(Of syncDebtorModel)
        Debtors.Add(syncDebtorModel)

        Return Await UpdateDebtorListToSyncAsync(RecordInSync, Debtors, UseMasterDatabase)

    End Function

#End Region


End Class
