' Client-side wrapper around the document service: each instance opens a service client for one
' connection context and passes that context with every request. GetVersions and GetDocumentImage
' write results into existing entities with change tracking paused, so loaded data does not look
' like user edits. SaveDefinition ties the pieces together. It looks the document up by name and
' variation, then either uploads a new version and updates the path, or builds a new document with
' its first version. Document saves go through UpdateDocuments, which forwards only entities that
' report changes.
Imports System.ServiceModel
Imports Tortenix.Connector
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.DataObject

Public Class DocumentManager
    Inherits DashboardWCFClientBase(Of IDocumentManager)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("DocumentManager", "Dashboard"), {})
    End Function

    ''' <summary>
    ''' Convenience entry point that builds an update context from the current user's ID and
    ''' disposes the client once the save returns.
    ''' </summary>
    Public Shared Sub SaveDefinition(ConnectionKey As ConnectionContext, Definition As Byte(), FileName As String, VariationName As String, Path As String)

        Dim UserContext As New UpdateContext(Common.CurrenttblUser.UserID, "")

        Using DocumentManager As New DocumentManager(ConnectionKey)
            DocumentManager.SaveDefinition(UserContext, Definition, FileName, VariationName, Path)
        End Using
    End Sub

    Public Function GetDocuments(Types As Integer()) As List(Of tblDocument)
        Return New List(Of tblDocument)(Client.GetDocuments(ConnectionKey, Types))
    End Function

    Public Function GetDocument(DocumentName As String, VariationName As String) As tblDocument
        Return Client.GetDocument(ConnectionKey, DocumentName, VariationName)
    End Function

    Public Function GetDocumentVariations(DocumentName As String) As List(Of tblDocument)
        Return New List(Of tblDocument)(Client.GetDocumentVariations(ConnectionKey, DocumentName))
    End Function

    Public Function GetLatestVersionNo(DocumentID As Guid) As Integer
        Return Client.GetLatestVersionNo(ConnectionKey, DocumentID)
    End Function

    Public Sub GetDocumentImage(tblDocumentVersion As tblDocumentVersion)
        ' Tracking is paused around the assignment so that loading the image does not mark the
        ' version as changed, which later HasChanges checks would otherwise pick up.
        tblDocumentVersion.StopTrackingAll()
        tblDocumentVersion.DocumentImage = Client.GetDocumentImage(ConnectionKey, tblDocumentVersion.DocumentVersionID)
        tblDocumentVersion.StartTrackingAll()
    End Sub

    Public Function GetDocumentsByPathAndType(Path As String, Type As Integer) As List(Of dtoDocument)
        Return New List(Of dtoDocument)(Client.GetDocumentsByPathAndType(ConnectionKey, Path, Type))
    End Function

    Public Function GetDefinitionByNameAndVariation(DocumentName As String, VariationName As String) As Byte()
        Return Client.GetDefinitionImage(ConnectionKey, DocumentName, VariationName)
    End Function

    Public Sub GetVersions(tblDocument As tblDocument)

        Dim Versions As New List(Of tblDocumentVersion)(Client.GetVersions(ConnectionKey, tblDocument.DocumentID))
        tblDocument.StopTrackingAll()

        For Each Version As tblDocumentVersion In Versions
            ' Versions already present by DocumentVersionID are left alone, so a second call adds
            ' nothing; SingleOrDefault throws if the collection already holds two versions with
            ' the same ID.
            Dim Existing = tblDocument.tblDocumentVersions.Where(Function(O) O.DocumentVersionID = Version.DocumentVersionID).SingleOrDefault()
            If Existing Is Nothing Then
                ' Accepting changes and pausing tracking on the fetched version makes it enter the
                ' collection as unchanged data rather than as a pending insert.
                Version.AcceptAllChanges()
                Version.StopTrackingAll()
                tblDocument.tblDocumentVersions.Add(Version)
            End If
        Next

        tblDocument.StartTrackingAll()
    End Sub

    Public Function GetDocumentPaths() As List(Of String)
        Return New List(Of String)(Client.GetDocumentPaths(ConnectionKey))
    End Function

    Public Sub UpdateDocuments(UpdateContext As UpdateContext, tblDocuments As List(Of tblDocument))
        ' Only documents reporting changes are sent; an entity edited while its tracking was
        ' stopped is dropped here and not saved.
        Dim toSaveList = tblDocuments.Where(Function(O) O.HasChanges()).ToList()

        If toSaveList IsNot Nothing Then
            Client.UpdateDocuments(ConnectionKey, UpdateContext, toSaveList)
        End If
    End Sub

    Public Sub UpdateDocumentVersion(UpdateContext As UpdateContext, tblDocumentVersion As tblDocumentVersion)
        Client.UpdateDocumentVersion(ConnectionKey, UpdateContext, tblDocumentVersion)
    End Sub

    Public Function GetLatestDocumentVersion(DocumentID As Guid) As tblDocumentVersion
        Return Client.GetLatestDocumentVersion(ConnectionKey, DocumentID)
    End Function

    Public Sub SaveDefinition(UpdateContext As UpdateContext, Definition As Byte(), FileName As String, VariationName As String, Path As String)
        Try
            Dim tblDocumentVersion As New tblDocumentVersion
            Dim tblDocument As tblDocument = GetDocument(FileName, VariationName)
            If tblDocument IsNot Nothing Then

                tblDocumentVersion.DocumentImage = Definition
                ' An existing document's new version is sent on its own with number -1, whereas a
                ' new document's first version is numbered 1 and travels inside the document.
                tblDocumentVersion.DocumentVersion = -1
                tblDocumentVersion.DocumentID = tblDocument.DocumentID
                UpdateDocumentVersion(UpdateContext, tblDocumentVersion)

                If tblDocument.Path <> Path Then
                    ' Tracking starts before the path is set so the edit is recorded and passes
                    ' the HasChanges filter in UpdateDocuments; set with tracking off, the
                    ' document would be skipped.
                    tblDocument.StartTrackingAll()
                    tblDocument.Path = Path
                    Dim toSave As New List(Of tblDocument) From {tblDocument}
                    UpdateDocuments(UpdateContext, toSave)
                End If

            Else
                tblDocument = New tblDocument
                tblDocument.DocumentName = FileName
                tblDocument.DocumentVariation = VariationName
                ' Mid is 1-based, so starting at Len - 4 takes the last five characters: for
                ' "Sales.RPTX" (length 10) it reads from position 6 and yields ".rptx" after
                ' lowercasing, giving type 0.
                Select Case Mid(FileName.ToLower, Len(FileName) - 4)
                    Case ".rptx"
                        tblDocument.DocumentType = 0
                    Case ".defx"
                        tblDocument.DocumentType = 1
                    Case ".ltrx"
                        tblDocument.DocumentType = 2
                    Case ".lblx"
                        tblDocument.DocumentType = 3
                    Case Else
                        Throw New Exception("File type not supported ")
                End Select

                tblDocument.Path = Path
                tblDocumentVersion.DocumentImage = Definition
                tblDocumentVersion.DocumentVersion = 1
                ' The version takes whatever DocumentID the new tblDocument was created with and
                ' is attached to its collection, so one UpdateDocuments call sends both.
                tblDocumentVersion.DocumentID = tblDocument.DocumentID
                tblDocument.tblDocumentVersions.Add(tblDocumentVersion)


                Dim toSave As New List(Of tblDocument) From {tblDocument}
                UpdateDocuments(UpdateContext, toSave)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function DocumentLookup() As List(Of dtoDocumentLookup)
        Dim lookupList As Manager.DataObject.DataObjectLookupBase(Of dtoDocumentLookup) = Nothing
        Dim lookup As New LookupBase(Of dtoDocumentLookup)(ConnectionKey)
        ' Outside live mode the local cache is tried first and a miss (Nothing) falls through to
        ' the service, whose result is then cached; in live mode the service is queried every time
        ' and nothing is cached.
        If ConnectorSharedData.isTortenixLive = False Then
            lookupList = lookup.GetLookupCache("Document")
        End If
        If lookupList Is Nothing Then
            lookupList = Client.DocumentLK(ConnectionKey)
            If ConnectorSharedData.isTortenixLive = False Then lookup.SaveLookupCache(lookupList)
        End If
        Return lookupList.GetFilteredLookupList
    End Function

    Public Function DocumentLookupByPath(Path As String) As List(Of dtoDocumentLookup)
        Dim docList = DocumentLookup()
        ' The suffixes are appended with no separator, so Path must end with its own delimiter:
        ' "Reports\" gives "Reports\Common", "Reports\Single" and "Reports\Multiple", compared by
        ' exact string equality.
        Dim DefinitionPath As String = Path & "Common"
        Dim SinglePath As String = Path & "Single"
        Dim MultiplePath As String = Path & "Multiple"
        Return docList.Where(Function(O) O.Path = DefinitionPath OrElse O.Path = SinglePath OrElse O.Path = MultiplePath).ToList
    End Function
End Class
