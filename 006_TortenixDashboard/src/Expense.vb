' Wraps a WCF service client for expense records, resolved under the "EducationFinance" area.
' GetExpense fetches a record with change tracking on, and UpdateExpense sends it back only when
' edits exist, then marks them accepted. ValidateExpense returns an empty string when valid and a
' message otherwise. ExpenseLookup serves the lookup list from a cache or the service, depending
' on the shared live flag, then can drop archived rows.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports System.ServiceModel

Public Class Expense
    Inherits DashboardWCFClientBase(Of IDataAccess.IExpense)

#Region "Constructors"
    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
#End Region

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("Expense", "EducationFinance"))
    End Function

    Public Function GetExpense(ByVal Expense As Guid) As tblExpense
        Dim tblExpense As tblExpense = Me.Client.GetExpense(ConnectionKey, Expense)
        ' Tracking must begin before the caller edits, because UpdateExpense relies on HasChanges
        ' to decide whether to send.
        tblExpense.StartTrackingAll()
        Return tblExpense
    End Function

    Public Sub UpdateExpense(ByVal UpdateContext As UpdateContext, ByVal tblExpense As tblExpense)
        ' Skipping unchanged records avoids needless service calls; AcceptAllChanges runs only
        ' after the send returns, so a failed send keeps the edits marked as pending.
        If tblExpense.HasChanges Then
            Me.Client.UpdateExpense(ConnectionKey, UpdateContext, tblExpense)
            tblExpense.AcceptAllChanges()

        End If
    End Sub

    Public Function ValidateExpense(ByVal tblExpense As tblExpense) As String

        ' The description is the only field checked here.
        If tblExpense.ExpenseDsc = "" Then
            Return "Please enter the Expense description"
        Else
            Return ""
        End If
    End Function

    Public Function GetExpenseDsc(ByVal expense As Guid) As String
        ' Each call makes a full service fetch and starts tracking on a record that is then
        ' discarded.
        Return Me.GetExpense(expense).ExpenseDsc

    End Function

    Public Function ExpenseLookup(ByVal IncludeArchive As Boolean) As Generic.List(Of dtoExpenseLookup)
        Dim objLookup As Manager.DataObject.DataObjectLookupBase(Of dtoExpenseLookup) = Nothing
        Dim objLookupHandler As New CoreV4.LookupBase(Of dtoExpenseLookup)(ConnectionKey)
        ' Outside live mode the cache is tried first; a miss falls through to the service and
        ' stores the result for the next call.
        If Connector.ConnectorSharedData.isTortenixLive = False Then
            objLookup = objLookupHandler.GetLookupCache("Expense")
        End If
        If objLookup Is Nothing Then
            objLookup = Me.Client.ExpenseLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then
                objLookupHandler.SaveLookupCache(objLookup)
            End If
        End If

        ' For example, IncludeArchive False keeps only rows with Archive = False.
        If Not IncludeArchive Then
            objLookup.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If
        Return objLookup.GetFilteredLookupList()
    End Function

End Class
