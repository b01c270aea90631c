' Wraps a WCF service client for exam board records. GetExamBoard fetches a record and starts
' change tracking. The caller edits it, checks it with ValidateExamBoard, then passes it to
' UpdateExamBoard, which sends it only when tracking reports changes. ExamBoardLookup builds the
' lookup list from a local cache or from the service, depending on the shared live flag.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports System.ServiceModel

Public Class ExamBoard
    Inherits DashboardWCFClientBase(Of IDataAccess.IExamBoard)

#Region "Constructors"
    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
#End Region

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ExamBoard", "Education"))
    End Function

    Public Function GetExamBoard(ByVal ExamBoard As Guid) As tblExamBoard
        Dim tblExamBoard As tblExamBoard = Me.Client.GetExamBoard(ConnectionKey, ExamBoard)
        ' Tracking starts straight after the fetch so that later edits are recorded; without it
        ' UpdateExamBoard would find no changes and skip the save.
        tblExamBoard.StartTrackingAll()
        Return tblExamBoard
    End Function

    Public Sub UpdateExamBoard(ByVal UpdateContext As UpdateContext, ByVal tblExamBoard As tblExamBoard)
        ' An unchanged record never reaches the service. After a successful send, AcceptAllChanges
        ' clears the pending state, so a repeat call sends nothing. If the service call throws,
        ' the changes stay pending.
        If tblExamBoard.HasChanges Then
            Me.Client.UpdateExamBoard(ConnectionKey, UpdateContext, tblExamBoard)
            tblExamBoard.AcceptAllChanges()

        End If
    End Sub

    Public Function ValidateExamBoard(ByVal tblExamBoard As tblExamBoard) As String

        ' An empty string result means the record is valid, so callers should test for "" rather
        ' than Nothing.
        If tblExamBoard.ExamBoardName = "" Then
            Return "Please enter the exam board name"
        Else
            Return ""
        End If
    End Function

    Public Function ExamBoardLookup(ByVal IncludeArchive As Boolean) As Generic.List(Of dtoExamBoardLookup)
        Dim objLookup As Manager.DataObject.DataObjectLookupBase(Of dtoExamBoardLookup) = Nothing
        Dim objLookupHandler As New CoreV4.LookupBase(Of dtoExamBoardLookup)(ConnectionKey)
        ' The cache is read and saved only when not live; in live mode every call fetches fresh
        ' from the service.
        If Connector.ConnectorSharedData.isTortenixLive = False Then
            objLookup = objLookupHandler.GetLookupCache("ExamBoard")
        End If
        If objLookup Is Nothing Then
            objLookup = Me.Client.ExamBoardLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then
                objLookupHandler.SaveLookupCache(objLookup)
            End If
        End If

        ' With IncludeArchive False, only rows whose Archive column equals False are returned;
        ' with True, every row comes back unfiltered.
        If Not IncludeArchive Then
            objLookup.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If
        Return objLookup.GetFilteredLookupList()

    End Function

End Class
