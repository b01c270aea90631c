Imports System.Collections.Generic
Imports System.Net.Http
Imports System.Text.Json
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Client proxy for SLAHistory records. Each method builds a query string, passes it with a
''' "SLAHistory" route to a base helper and returns that reply. The save methods also clear change
''' tracking when the save succeeds.
''' </summary>
Public Class SLAHistoryProxy
  Inherits TortenixBaseProxy

#Region "Constructor"

  ''' <summary>The default constructor for creating a new database object to communicate to another source with.</summary>
  Public Sub New()
    MyBase.New()

  End Sub

  ''' <summary>The default constructor for creating a new database object to communicate to another source with and provides an API key for Admin level calls.</summary>
  ''' <param name="APIKey">API Key for Admin level calls, Needs to be applied after initialisation to enable admin calls.</param>
  ''' <param name="UseMaster">Set to true if you want to use the master database.</param>
  ''' <param name="UseUnauthorisedAPIService">Set to true if you do not require Bearer authentication (Only for DEV environments)</param>
  Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
    ' MyBase.New runs first, so these three settings replace any base defaults. Unlike the
    ' Boolean-only constructor, this overload defaults UseUnauthorisedAPIService to True when it
    ' is omitted.
    MyBase.New()
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
    Me.APIKey = APIKey
  End Sub

  ''' <summary>The default constructor for creating a new database object to communicate to another source with and provides an Master Database and Unauthorised Service option.</summary>
  ''' <param name="UseMaster">Set to true if you want to use the master database.</param>
  ''' <param name="UseUnauthorisedAPIService">Set to true if you do not require Bearer authentication (Only for DEV environments)</param>
  Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
    ' APIKey is not set here and keeps whatever the base constructor gave it; use the key overload
    ' for admin calls.
    MyBase.New()
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
  End Sub

#End Region

#Region "Methods"

  ''' <summary>Asynchronously gets a List of SLAHistory models from the Database and assigns it to a ServerModelListReplyContext.Models property.</summary>
  ''' <param name="SLA">List a SLAHistory from the SLABaseTypeHistory table where SLA equals this.</param>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1806:Do not ignore method results")>
  Public Async Function SelectBySLAAsync(
       ByVal SLA As System.Guid) _
  As Task(Of ServerModelListReplyContext(Of SLAHistory_SelectBySLAModel))

    ' A Guid formats here in its default "D" form: 32 hex digits in hyphenated groups, without
    ' braces.
    Dim Parameters As String = String.Format("SLA={0}",
       SLA)

    ' ConfigureAwait(False) keeps the continuation off the caller's synchronisation context, so a
    ' UI thread that blocks on this task does not deadlock waiting for it.
    Dim mReply As ServerModelListReplyContext(Of SLAHistory_SelectBySLAModel) =
       Await GetModelListAsync(Of SLAHistory_SelectBySLAModel)("SLAHistory/SelectBySLA", Parameters).ConfigureAwait(False)

    Return mReply
  End Function

  ''' <summary>Asynchronously gets a List of SLAHistory models from the Database and assigns it to a ServerModelListReplyContext.Models property.</summary>
  ''' <param name="SLA">Get all SLAHistory's by SLABaseTypeHistory SLA.</param>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1806:Do not ignore method results")>
  Public Async Function GetSLAHistoryModelListBySLAAsync(
       ByVal SLA As System.Guid) _
  As Task(Of ServerModelListReplyContext(Of SLAHistoryModel))

    Dim Parameters As String = String.Format("SLA={0}",
       SLA)

    Dim mReply As ServerModelListReplyContext(Of SLAHistoryModel) =
       Await GetModelListAsync(Of SLAHistoryModel)("SLAHistory/GetSLAHistoryModelListBySLA", Parameters).ConfigureAwait(False)

    Return mReply
  End Function


  ''' <summary>Asynchronously updates a SLAHistoryModel then returns a ServerReplyContext.</summary>
  ''' <param name="SLAHistoryModel">SLAHistoryModel as a SLAHistoryModel.</param>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1806:Do not ignore method results")>
Public Async Function UpdateSLAHistoryModelAsync(
       ByVal SLAHistoryModel As SLAHistoryModel) _
    As Task(Of ServerReplyContext)

    Dim mReply As ServerReplyContext = Await UpdateModelAsync(
                                               "SLAHistory",
                                               SLAHistoryModel).ConfigureAwait(False)

    ' Change tracking is cleared only after the server reports success. On failure the model stays
    ' marked as changed, so a retry sends it again.
    If mReply.Success Then
      SLAHistoryModel.AcceptAllChanges()
    End If

    Return mReply
  End Function

  ''' <summary>Asynchronously updates a list SLAHistoryModels then returns a ServerReplyContext.</summary>
  ''' <param name="SLAHistoryModels">List of SLAHistoryModels as a SLAHistoryModel.</param>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1806:Do not ignore method results")>
  Public Async Function UpdateSLAHistoryModelListAsync(
       ByVal SLAHistoryModels As List(Of SLAHistoryModel)) _
  As Task(Of ServerReplyContext)

    ' An empty list returns a new ServerReplyContext without contacting the service. Its Success
    ' value is whatever that type defaults to.
    If SLAHistoryModels.Count > 0 Then

      ' Only added, modified or deleted models are sent; unchanged ones are skipped. If the list
      ' has items but none of them changed, this list is empty and the call is still made with no
      ' models.
      Dim mSavesList As List(Of SLAHistoryModel) = (
        From m As SLAHistoryModel
        In SLAHistoryModels
        Where m.IsAddedOrModified _
        Or m.IsDeleted
        Select m).ToList

      Dim mReply As ServerReplyContext =
           Await UpdateModelListAsync(
             "SLAHistory",
             mSavesList).ConfigureAwait(False)

      ' AcceptAllChanges runs only over the models that were sent, and only when the whole batch
      ' succeeds. A failed batch leaves every model marked as changed.
      If mReply.Success Then
        For Each m As SLAHistoryModel In mSavesList
          m.AcceptAllChanges()
        Next
      End If

      Return mReply

    Else

      Return New ServerReplyContext

    End If

  End Function


  ''' <summary>Asynchronously Gets a List of SLAHistory models from the Database and assigns it to a ServerModelListReplyContext.Models property.</summary>
  ''' <param name="IncludeArchive">Whether or not the list should contain records set as deleted or not.</param>
  ''' <param name="Offset">How many records should the fetch skip when returning.</param>
  ''' <param name="Take">How many records after the offset should be returned. Defaults to 10,000 records.</param>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1806:Do not ignore method results")>
Public Async Function GetSLAHistoryModelListAsync(
         Optional ByVal IncludeArchive As Boolean = False,
         Optional ByVal Offset As Integer = 0,
         Optional ByVal Take As Integer = 10000) _
    As Task(Of ServerModelListReplyContext(Of SLAHistoryModel))

    ' Values are passed through unchecked. For example, IncludeArchive True, Offset 20 and Take 50
    ' give "IncludeArchive=True&Offset=20&Take=50": skip the first 20 records and return the next
    ' 50. Booleans format as "True" or "False".
    Dim Parameters As String = String.Format(
     "IncludeArchive={0}&Offset={1}&Take={2}",
     IncludeArchive, Offset, Take)

    Dim mReply As ServerModelListReplyContext(Of SLAHistoryModel) =
    Await GetModelListAsync(Of SLAHistoryModel)(
       "SLAHistory/GetSLAHistoryModelList",
       Parameters).ConfigureAwait(False)

    Return mReply
  End Function

  ''' <summary>Asynchronously gets a SLAHistoryModel from the Database and assigns it to a ServerModelReplyContext.Model property.</summary>
  ''' <param name="SLAHistory">SLAHistory of the SLAHistory.</param>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1806:Do not ignore method results")>
Public Async Function GetSLAHistoryModelAsync(
       ByVal SLAHistory As System.Guid) _
  As Task(Of ServerModelReplyContext(Of SLAHistoryModel))

    ' The single fetch uses the bare "SLAHistory" route with the record key as its only parameter.
    ' The list calls instead add a method name to the route.
    Dim Parameters As String = String.Format("SLAHistory={0}",
       SLAHistory)

    Dim mReply As ServerModelReplyContext(Of SLAHistoryModel) =
       Await GetModelAsync(Of SLAHistoryModel)("SLAHistory", Parameters).ConfigureAwait(False)

    Return mReply
  End Function

  ''' <summary>Asynchronously gets a List of SLAHistoryModel from the Database by AcademicYearTerm and assigns it to a ServerModelListReplyContext.Models property.</summary>
  ''' <param name="AcademicYearTerm">Get all SLAHistory's by SLABaseTypeHistory AcademicYearTerm.</param>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1806:Do not ignore method results")>
  Public Async Function GetSLAHistoryModelListByAcademicYearTermAsync(
       ByVal AcademicYearTerm As System.Guid) _
  As Task(Of ServerModelListReplyContext(Of SLAHistoryModel))

    Dim Parameters As String = String.Format("AcademicYearTerm={0}",
       AcademicYearTerm)

    Dim mReply As ServerModelListReplyContext(Of SLAHistoryModel) =
       Await GetModelListAsync(Of SLAHistoryModel)("SLAHistory/GetSLAHistoryModelListByAcademicYearTerm", Parameters).ConfigureAwait(False)

    Return mReply
  End Function

  ''' <summary>Asynchronously gets a List of SLAHistoryModel from the Database by ActivityPlan and assigns it to a ServerModelListReplyContext.Models property.</summary>
  ''' <param name="ActivityPlan">Get all SLAHistory's by SLABaseTypeHistory ActivityPlan.</param>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1806:Do not ignore method results")>
  Public Async Function GetSLAHistoryModelListByActivityPlanAsync(
       ByVal ActivityPlan As System.Guid) _
  As Task(Of ServerModelListReplyContext(Of SLAHistoryModel))

    Dim Parameters As String = String.Format("ActivityPlan={0}",
       ActivityPlan)

    Dim mReply As ServerModelListReplyContext(Of SLAHistoryModel) =
       Await GetModelListAsync(Of SLAHistoryModel)("SLAHistory/GetSLAHistoryModelListByActivityPlan", Parameters).ConfigureAwait(False)

    Return mReply
  End Function

  ''' <summary>Asynchronously gets a List of SLAHistoryModel from the Database by HireID and assigns it to a ServerModelListReplyContext.Models property.</summary>
  ''' <param name="HireID">Get all SLAHistory's by SLABaseTypeHistory HireID.</param>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1806:Do not ignore method results")>
  Public Async Function GetSLAHistoryModelListByHireIDAsync(
       ByVal HireID As System.Guid) _
  As Task(Of ServerModelListReplyContext(Of SLAHistoryModel))

    Dim Parameters As String = String.Format("HireID={0}",
       HireID)

    Dim mReply As ServerModelListReplyContext(Of SLAHistoryModel) =
       Await GetModelListAsync(Of SLAHistoryModel)("SLAHistory/GetSLAHistoryModelListByHireID", Parameters).ConfigureAwait(False)

    Return mReply
  End Function

  ''' <summary>Asynchronously gets a List of SLAHistoryModel from the Database by PurchaseID and assigns it to a ServerModelListReplyContext.Models property.</summary>
  ''' <param name="PurchaseID">Get all SLAHistory's by SLABaseTypeHistory PurchaseID.</param>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1806:Do not ignore method results")>
  Public Async Function GetSLAHistoryModelListByPurchaseIDAsync(
       ByVal PurchaseID As System.Guid) _
  As Task(Of ServerModelListReplyContext(Of SLAHistoryModel))

    Dim Parameters As String = String.Format("PurchaseID={0}",
       PurchaseID)

    Dim mReply As ServerModelListReplyContext(Of SLAHistoryModel) =
       Await GetModelListAsync(Of SLAHistoryModel)("SLAHistory/GetSLAHistoryModelListByPurchaseID", Parameters).ConfigureAwait(False)

    Return mReply
  End Function

#End Region

End Class
