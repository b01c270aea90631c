Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' Lists the customised document definitions held in the database (reports, definitions, letters
''' and labels) and imports, exports or deletes them through DocumentManager.
''' </summary>
Public Class frmDocumentDefinitionsManager
    Inherits frmProcessBase

    Private m_listDocuments As List(Of tblDocument)

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "DocumentDefinitionsManager"
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub Display()
        Show()
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call InitialiseFunction()
        SetToolVisibility("StartProcess", False)
        UpdateContext = New DataObject.UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)
        LoadDocuments()
    End Sub

    Private Sub LoadDocuments()
        Using DocMgr As New DocumentManager(Common.ConnectionKey)
            ' Types 0 (.rptx) and 1 (.defx), as DocumentManager.SaveDefinition stores them, then
            ' letters and labels.
            m_listDocuments = DocMgr.GetDocuments(New Integer() {0, 1, CoreEnums.DocumentTypeEnum.DOC_TRANSFORM, CoreEnums.DocumentTypeEnum.DOC_LABELS})
        End Using
        dgDocuments.DataSource = m_listDocuments
    End Sub

    Private Function SelectedDocument() As tblDocument
        If dgDocuments.ActiveRow Is Nothing Then
            CoreFunctions.ShowInformation("Please select a definition from the list.", "Document Definitions")
            Return Nothing
        End If
        Return CType(dgDocuments.ActiveRow.ListObject, tblDocument)
    End Function

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        If OpenFileDialog1.ShowDialog <> DialogResult.OK Then Exit Sub
        Try
            Dim Definition As Byte() = IO.File.ReadAllBytes(OpenFileDialog1.FileName)
            ' An existing definition of the same name and variation gets a new version.
            Using DocMgr As New DocumentManager(Common.ConnectionKey)
                DocMgr.SaveDefinition(UpdateContext, Definition, IO.Path.GetFileName(OpenFileDialog1.FileName), txtVariation.Text.Trim, "")
            End Using
            LoadDocuments()
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("Cannot import the definition - " & ex.Message, "Import Definition")
        End Try
    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Dim tblDocument As tblDocument = SelectedDocument()
        If tblDocument Is Nothing Then Exit Sub
        SaveFileDialog.FileName = tblDocument.DocumentName
        If SaveFileDialog.ShowDialog <> DialogResult.OK Then Exit Sub
        Try
            Using DocMgr As New DocumentManager(Common.ConnectionKey)
                IO.File.WriteAllBytes(SaveFileDialog.FileName, DocMgr.GetDefinitionByNameAndVariation(tblDocument.DocumentName, tblDocument.DocumentVariation))
            End Using
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("Cannot export the definition - " & ex.Message, "Export Definition")
        End Try
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim tblDocument As tblDocument = SelectedDocument()
        If tblDocument Is Nothing Then Exit Sub
        If Not CoreFunctions.Question("This will remove the definition " & tblDocument.DocumentName & " - Do you want to proceed?", "Delete Definition") Then Exit Sub
        Try
            tblDocument.MarkAllAsDeleted()
            Using DocMgr As New DocumentManager(Common.ConnectionKey)
                DocMgr.UpdateDocuments(UpdateContext, New List(Of tblDocument) From {tblDocument})
            End Using
            LoadDocuments()
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("Failed to remove the definition - " & ex.Message, "Delete Definition")
        End Try
    End Sub

End Class
