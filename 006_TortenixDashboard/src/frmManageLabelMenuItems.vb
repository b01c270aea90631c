Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports System.IO

''' <summary>
''' Lists the label definitions (.lblx) of one menu item in three fixed groups and adds or removes them
''' through DocumentManager.
''' </summary>
Public Class frmManageLabelMenuItems
    Inherits frmBase

    Protected UpdateContext As Tortenix.DataObject.UpdateContext
    Private m_listDocuments As List(Of dtoDocument)
    Private DocumentPath As String
    Private MenuName As String = ""
    Private CurNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = CoreV4.StyleManager.LogoMenu
        Me.Icon = CoreV4.StyleManager.Icon
        MyBase.m_FunctionKey = "ManageLabelMenuItems"

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Opens modally, and always reloads from the store first.
    ''' </summary>
    Public Sub Display(ByVal MenuItemName As String)
        MenuName = MenuItemName
        ' The trailing backslash lets the group keys "Common", "Single" and "Multiple" be appended
        ' directly to form stored paths.
        DocumentPath = "RecordCards\" & MenuName & "\"
        LoadCurrentDocuments()
        ' Both tools stay hidden until a node is clicked, because both actions dereference
        ' CurNode, which is Nothing until then.
        Me.tbManager.Tools("AddDocument").SharedProps.Visible = False
        Me.tbManager.Tools("RemoveDocument").SharedProps.Visible = False
        MyBase.ShowDialog()
    End Sub

    Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Dim Key As String = e.Tool.Key
        Select Case Key
            Case "Close"
                Me.Close()
            Case "AddDocument"
                Dim ofile As New OpenFileDialog
                ofile.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

                ofile.DefaultExt = ".lblx"
                ofile.Filter = "Label Definitions (*.lblx)|*.lblx"
                ofile.Multiselect = True
                Dim Results As DialogResult = ofile.ShowDialog
                If Results = Windows.Forms.DialogResult.OK Then
                    ' Duplicates are checked by file name, for every chosen file, within the
                    ' selected group only, so the same name may exist in another group.
                    If Array.Exists(ofile.SafeFileNames, Function(sName) CBool(FileExists(sName))) Then
                        CoreFunctions.ShowErrorMessage("This document already exist in the menu structure", "Add Document")
                        Exit Sub
                    End If

                    Try
                        With ofile
                            .Multiselect = True
                            For Each sFile As String In .FileNames
                                If Import(sFile) Then

                                Else

                                End If
                            Next
                        End With
                    Catch ex As Exception
                        CoreFunctions.ShowErrorMessage("Cannot copy the document - " & ex.Message, "Add Document")
                    End Try
                End If
                LoadCurrentDocuments()

            Case "RemoveDocument"
                Dim DocumentName As String = CurNode.Tag
                ' A document node key is the group key, a backslash and the name, so sKey takes
                ' the same form as the stored Path plus name, e.g.
                ' "RecordCards\Letters\Single\a.ltrx".
                Dim sKey As String = DocumentPath & CurNode.Key
                For Each dtoDoc As dtoDocument In m_listDocuments
                    Dim FullName As String = dtoDoc.tblDocument.Path & "\" & dtoDoc.tblDocument.DocumentName
                    If sKey = FullName Then
                        Dim Response As DialogResult
                        Response = MessageBox.Show("This will remove the document " & DocumentName & " - Do you want to proceed?", "Remove Document", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        If Response = Windows.Forms.DialogResult.Yes Then
                            Try
                                Dim d = dtoDoc.tblDocument
                                d.MarkAllAsDeleted()
                                Dim docs As New List(Of Tortenix.DataObject.Models.tblDocument)
                                docs.Add(d)
                                Using DocMgr As New DocumentManager(CoreV4.Common.ConnectionKey)
                                    DocMgr.UpdateDocuments(UpdateContext, docs)
                                End Using
                                ' The tree is rebuilt from the store afterwards, so this only
                                ' keeps the list consistent until then.
                                m_listDocuments.Remove(dtoDoc)

                            Catch ex As Exception
                                CoreFunctions.ShowErrorMessage("Failed to remove the document - " & ex.Message, "Remove Document")
                            End Try
                        End If
                        ' Leaving the loop straight after a match is required, because
                        ' m_listDocuments may have just been modified inside this For Each, and
                        ' continuing the enumeration would throw.
                        Exit For
                    End If
                Next
                LoadCurrentDocuments()

        End Select
    End Sub

    Private Sub LoadCurrentDocuments()
        Using DocMgr As New DocumentManager(CoreV4.Common.ConnectionKey)
            ' Only documents of type 3 (.lblx in Import's mapping) are loaded, so a file stored
            ' with any other type never appears in the tree.
            m_listDocuments = DocMgr.GetDocumentsByPathAndType(DocumentPath, 3)
        End Using
        Me.tvMenu.Nodes.Clear()

        Dim ngroup As Infragistics.Win.UltraWinTree.UltraTreeNode = tvMenu.Nodes.Add("Common", "Single and Multiple")
        ngroup.Tag = "__Group"
        ngroup.LeftImages.Add(My.Resources.NavigationBar16)
        For Each dtoDoc As dtoDocument In m_listDocuments
            If dtoDoc.tblDocument.Path = DocumentPath & "Common" Then
                Dim ST1 As Infragistics.Win.UltraWinTree.UltraTreeNode = ngroup.Nodes.Add(ngroup.Key & "\" & dtoDoc.tblDocument.DocumentName, dtoDoc.tblDocument.DocumentName)
                ST1.Tag = dtoDoc.tblDocument.DocumentName
                ST1.LeftImages.Add(My.Resources.Labels16)
            End If
        Next

        ngroup = tvMenu.Nodes.Add("Single", "Single")
        ngroup.Tag = "__Group"
        ngroup.LeftImages.Add(My.Resources.NavigationBar16)
        For Each dtoDoc As dtoDocument In m_listDocuments
            If dtoDoc.tblDocument.Path = DocumentPath & "Single" Then
                Dim ST1 As Infragistics.Win.UltraWinTree.UltraTreeNode = ngroup.Nodes.Add(ngroup.Key & "\" & dtoDoc.tblDocument.DocumentName, dtoDoc.tblDocument.DocumentName)
                ST1.Tag = dtoDoc.tblDocument.DocumentName
                ST1.LeftImages.Add(My.Resources.Labels16)
            End If
        Next

        ngroup = tvMenu.Nodes.Add("Multiple", "Multiple")
        ngroup.Tag = "__Group"
        ngroup.LeftImages.Add(My.Resources.NavigationBar16)
        For Each dtoDoc As dtoDocument In m_listDocuments
            If dtoDoc.tblDocument.Path = DocumentPath & "Multiple" Then
                Dim ST1 As Infragistics.Win.UltraWinTree.UltraTreeNode = ngroup.Nodes.Add(ngroup.Key & "\" & dtoDoc.tblDocument.DocumentName, dtoDoc.tblDocument.DocumentName)
                ST1.Tag = dtoDoc.tblDocument.DocumentName
                ST1.LeftImages.Add(My.Resources.Labels16)
            End If
        Next

        tvMenu.ExpandAll()

    End Sub

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "ManageLabelMenuItems"
    End Sub

    ''' <summary>
    ''' True and False convert to -1 and 0, so callers treat any nonzero result as a duplicate.
    ''' </summary>
    Private Function FileExists(ByVal FileName As String) As Integer

        Dim PathExt As String = CurNode.Key
        Dim SearchName As String = DocumentPath & PathExt


        For Each dtoDoc As dtoDocument In m_listDocuments
            If dtoDoc.tblDocument.DocumentName = FileName Then
                If dtoDoc.tblDocument.Path = SearchName Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    Private Sub tvMenu_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvMenu.MouseDown

        CurNode = Me.tvMenu.GetNodeFromPoint(New Point(e.X, e.Y))
        ' Clicking outside a node or with another button hides both tools, so add and remove only
        ' act on a left-clicked node.
        If CurNode Is Nothing = False Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                CurNode.Selected = True
                ' Group nodes carry "__Group" in Tag, while document nodes carry their document
                ' name.
                If CurNode.Tag = "__Group" Then
                    Me.tbManager.Tools("AddDocument").SharedProps.Visible = True
                    Me.tbManager.Tools("RemoveDocument").SharedProps.Visible = False
                Else
                    Me.tbManager.Tools("AddDocument").SharedProps.Visible = False
                    Me.tbManager.Tools("RemoveDocument").SharedProps.Visible = True
                End If
            Else
                Me.tbManager.Tools("AddDocument").SharedProps.Visible = False
                Me.tbManager.Tools("RemoveDocument").SharedProps.Visible = False
            End If
        Else
            Me.tbManager.Tools("AddDocument").SharedProps.Visible = False
            Me.tbManager.Tools("RemoveDocument").SharedProps.Visible = False
        End If
    End Sub


#Region "File Handling"
    Public Function Import(filename As String) As Boolean

        Try
            Dim dtoDoc As New dtoDocument
            Dim Dto = New DataObject.Models.tblDocument
            ' CurNode is a group node here, because AddDocument is only visible after a group is
            ' left-clicked, so this gives e.g. "RecordCards\Letters\Single", the value
            ' LoadCurrentDocuments filters on.
            Dim docPath As String = DocumentPath & CurNode.Key
            Dim oInfo As New FileInfo(filename)
            Dim oFs As FileStream = File.Open(filename, FileMode.Open, FileAccess.Read)
            Dim nFS As Long = oFs.Length
            ' For an empty file nFS is 0, giving a zero-length array.
            Dim pchLtr(nFS - 1) As Byte
            oFs.Read(pchLtr, 0, nFS)
            oFs.Close()
            Dim strFilename As String = Path.GetFileName(filename)
            Dto.DocumentName = strFilename

            Dim doctype As Integer = Nothing

            Select Case (oInfo.Extension.ToLower)
                Case ".rptx"
                    doctype = 0
                Case ".defx"
                    doctype = 1
                Case ".ltrx"
                    doctype = CoreEnums.DocumentTypeEnum.DOC_TRANSFORM
                Case ".lblx"
                    doctype = CoreEnums.DocumentTypeEnum.DOC_LABELS
                Case Else
                    ' Unrecognised extensions are stored as type 9.
                    doctype = 9
            End Select


            Dto.DocumentType = doctype
            Dto.DateCreated = DateTime.Now
            Dto.Path = docPath

            Dim Version As New DataObject.Models.tblDocumentVersion
            Version.DocumentID = Dto.DocumentID
            Version.DocumentImage = pchLtr
            Version.VersionCreated = DateTime.Now
            Version.DocumentVersion = 1S

            Dto.tblDocumentVersions.Add(Version)

            dtoDoc.tblDocument = Dto
            Dim docs As New List(Of Tortenix.DataObject.Models.tblDocument)
            docs.Add(Dto)
            Using DocMgr As New DocumentManager(CoreV4.Common.ConnectionKey)
                DocMgr.UpdateDocuments(UpdateContext, docs)
            End Using
            m_listDocuments.Add(dtoDoc)
            Return True
        Catch ex As Exception
            ' Import reports its own failure and returns False, so one bad file does not stop the
            ' remaining files, and the outer Catch does not see it.
            CoreFunctions.ShowMessage("Failed to attach " & filename & " - " & ex.Message, "Attach File")
            Return False
        End Try
    End Function

#End Region
End Class
