' Lets the user choose which embedded report templates are published for one contact, and how each
' is sent. Display reads the templates that declare the given contact type into rptList and loads
' the contact's saved profile rows into m_ListContactPublishProfile. It then derives two views
' from that shared list: the grid of allocated rows and the list view of templates not yet
' allocated. The add and remove handlers change the list and rebuild one or both views.
' UpdateProfile writes the list back, so Display must run before any other member because the rest
' assume rptList and the list are filled.
Imports Infragistics.Win
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class TortenixContactPublishProfile

    ''' <summary>
    ''' One embedded template that matched the requested contact type; its DocumentKey is also its
    ''' key in rptList.
    ''' </summary>
    Private Class DocumentDef

        Protected Friend DocumentKey As String
        Protected Friend ContactType As String

        Protected Friend Sub New(DocumentKey As String, ContactType As String)
            MyBase.New()

            Me.DocumentKey = DocumentKey
            Me.ContactType = ContactType
        End Sub
    End Class

    Public Event ProfileModified(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Rebuilt on each Display; if two templates share a key, the first one read is kept.
    ''' </summary>
    Dim rptList As Dictionary(Of String, DocumentDef)
    Dim m_FunctionKey As String
    Dim m_Modified As Boolean
    Dim m_ContactType As String
    Dim m_ContactID As Guid? = Nothing
    ''' <summary>
    ''' False while Display is loading, so the Modified setter stays silent during that time.
    ''' </summary>
    Dim Initialised As Boolean = False
    ''' <summary>
    ''' Holds every row for the contact, including rows marked deleted, so the deletions reach
    ''' UpdateContactPublishProfile; both views are derived from it.
    ''' </summary>
    Dim m_ListContactPublishProfile As List(Of tblContactPublishProfile)
    Dim m_ListContactPublishProfileNotDeleted As List(Of tblContactPublishProfile)
    ''' <summary>
    ''' Declared without a type, so it is Object; a new context is assigned on each save that has
    ''' changes.
    ''' </summary>
    Dim UpdateContext

    ''' <summary>
    ''' Raises ProfileModified only when set to True after Display has finished; setting it to False
    ''' never raises the event.
    ''' </summary>
    Private Property Modified As Boolean
        Get
            Return m_Modified
        End Get
        Set(ByVal value As Boolean)
            m_Modified = value
            If (Initialised = True) And (value = True) Then
                RaiseEvent ProfileModified(Me, New EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' rptList must be filled before PopulateGrid and BuildAvailableDocumentList, since both read
    ''' it.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal ContactType As String, ByVal ContactID As Guid?)
        Initialised = False

        Try
            m_FunctionKey = FunctionKey
            m_ContactType = ContactType
            m_ContactID = ContactID

            ' The template list is read again on each call, for the contact type passed.
            GetAvailableDocumentList(ContactType)


            Using cContactPublishProfile As New ContactPublishProfile(CoreV4.Common.ConnectionKey)
                m_ListContactPublishProfile = cContactPublishProfile.GetContactPublishProfile(ContactID)
            End Using

            PopulateGrid()
            BuildAvailableDocumentList()

            ' Commits any pending grid edit while Initialised is still False; Modified is then
            ' reset so loading does not count as a change.
            dgAllocatedDocuments.UpdateData()
            Modified = False

            Initialised = True

        Catch ex As Exception
            CoreV4.CoreFunctions.ShowErrorMessage("Display Profile - " & ex.Message, "Display Profile")
        End Try
    End Sub


    ''' <summary>
    ''' Commits the cell being edited first so it reaches the list; it saves only when Modified,
    ''' returns True whenever no exception is thrown, and leaves Modified unchanged after saving.
    ''' </summary>
    Public Function UpdateProfile() As Boolean

        dgAllocatedDocuments.UpdateData()

        If Modified Then
            UpdateContext = New UpdateContext(CoreV4.Common.CurrenttblUser.UserID, m_FunctionKey)


            Using cContactPublishProfile As New ContactPublishProfile(CoreV4.Common.ConnectionKey)
                cContactPublishProfile.UpdateContactPublishProfile(UpdateContext, m_ListContactPublishProfile)
            End Using

        End If
        Return True

    End Function

    ''' <summary>
    ''' Scans manifest resources whose names contain ".rptx" and loads each one as XML. A template
    ''' is kept only if its first Publish element has a contact type attribute equal to UserType and
    ''' a non-empty publishdocumentkey. For "A.B.Report1.rptx", tmplt becomes "A.B.Report1" and the
    ''' initial key becomes "Report1"; the publishdocumentkey value then replaces that key.
    ''' </summary>
    Private Sub GetAvailableDocumentList(ByVal UserType As String)
        Dim i As Integer
        Dim doc As DocumentDef
        Dim oXMLDoc As System.Xml.XmlDocument
        Dim oXMLResource As System.Xml.XmlNode
        Dim oStream As System.IO.Stream
        Dim boolValid As Boolean

        Dim DocumentKey As String
        Dim ContactType As String

        rptList = New Dictionary(Of String, DocumentDef)

        Dim ReportResources() = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceNames
        For i = 0 To ReportResources.Length - 1

            If ReportResources(i).IndexOf(".rptx") >= 0 Then
                oStream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(ReportResources(i))
                oXMLDoc = New Xml.XmlDocument

                Try
                    Dim tmplt As String

                    oXMLDoc.Load(oStream)
                    oXMLResource = oXMLDoc.SelectSingleNode("//Publish")

                    If Not (oXMLResource Is Nothing) Then
                        doc = Nothing

                        boolValid = True
                        DocumentKey = ""
                        ContactType = ""

                        If boolValid Then

                            ' The three Select blocks act independently on the same attribute. An
                            ' empty contact type clears doc. If both type attributes are present,
                            ' the one that comes later in attribute order decides.
                            For Each oXMLAttribute As System.Xml.XmlAttribute In oXMLResource.Attributes
                                Select Case (oXMLAttribute.Name.ToLower)
                                    Case "publishdocumentcontacttype", "publishusertype"
                                        If oXMLAttribute.Value = "" Then
                                            doc = Nothing
                                        ElseIf oXMLAttribute.Value = UserType Then
                                            Dim index As Integer = ReportResources(i).LastIndexOf(".")
                                            tmplt = Mid(ReportResources(i), 1, index)
                                            index = tmplt.LastIndexOf(".")
                                            doc = New DocumentDef(Mid(tmplt, index + 2), "")
                                        End If
                                End Select

                                Select Case (oXMLAttribute.Name.ToLower)
                                    Case "publishdocumentkey"
                                        DocumentKey = oXMLAttribute.Value
                                End Select
                                Select Case (oXMLAttribute.Name.ToLower)
                                    Case "publishdocumentcontacttype", "publishusertype"
                                        ContactType = oXMLAttribute.Value
                                End Select
                            Next

                            ' doc exists only when a type attribute matched UserType, and it is
                            ' added only when a key was found.
                            If Not (doc Is Nothing) Then

                                If DocumentKey <> "" Then
                                    doc.DocumentKey = DocumentKey
                                    doc.ContactType = ContactType

                                    If Not rptList.ContainsKey(doc.DocumentKey) Then
                                        rptList.Add(doc.DocumentKey, doc)
                                    End If

                                End If
                            End If
                        End If
                    End If

                Catch ex As Exception
                    ' The error is shown and the loop carries on with the next resource; Finally
                    ' disposes the stream on both paths.
                    CoreV4.CoreFunctions.ShowErrorMessage("Problem found reading " & ReportResources(i), "Read Report Resource")
                Finally
                    If oStream IsNot Nothing Then oStream.Dispose()
                End Try
            End If
        Next

    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        AddSelectedItems()
        ' Raised here with the button as sender, whatever the value of Initialised.
        RaiseEvent ProfileModified(sender, e)
    End Sub

    ''' <summary>
    ''' Allocates every template still shown as available; each new row gets PublishMethod 2, which
    ''' InitializeRow shows as "Email".
    ''' </summary>
    Private Sub btnAddAll_Click(sender As Object, e As EventArgs) Handles btnAddAll.Click
        Dim availableItem As UltraWinListView.UltraListViewItem
        Dim ContactPublishProfile As tblContactPublishProfile


        For Each availableItem In lvAvailableDocs.Items
            ContactPublishProfile = New tblContactPublishProfile
            ContactPublishProfile.ContactPublishProfile = Guid.NewGuid
            ContactPublishProfile.DocumentKey = availableItem.Key
            ContactPublishProfile.PublishMethod = 2
            ContactPublishProfile.ContactID = m_ContactID
            ContactPublishProfile.TextNotification = True

            m_ListContactPublishProfile.Add(ContactPublishProfile)

        Next

        ' The list is cleared rather than rebuilt, because every available document is now
        ' allocated.
        lvAvailableDocs.Items.Clear()

        PopulateGrid()

        Modified = True
        RaiseEvent ProfileModified(sender, e)
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        RemoveSelectedItems()
        RaiseEvent ProfileModified(sender, e)
    End Sub

    ''' <summary>
    ''' Rows added since the last load are dropped from the list; all other rows are marked deleted
    ''' so the save removes them. Nothing happens, and no event is raised, when the list is Nothing.
    ''' </summary>
    Private Sub btnRemoveAll_Click(sender As Object, e As EventArgs) Handles btnRemoveAll.Click

        Dim oNewlyAddedPublishProfiles As List(Of tblContactPublishProfile) = New List(Of tblContactPublishProfile)

        If Not m_ListContactPublishProfile Is Nothing Then
            For Each obj As tblContactPublishProfile In m_ListContactPublishProfile
                If obj.ChangeTracker.State = ObjectState.Added Then
                    'Keep track of any items that have been added but not yet committed
                    oNewlyAddedPublishProfiles.Add(obj)
                Else
                    'For all other objects mark for deleted on commit
                    obj.MarkAsDeleted()
                End If
            Next

            'Remove any new items from the list as they will otherwise be committed as state added
            For Each obj As tblContactPublishProfile In oNewlyAddedPublishProfiles
                m_ListContactPublishProfile.Remove(obj)
            Next

            PopulateGrid()
            BuildAvailableDocumentList()
            Modified = True
            RaiseEvent ProfileModified(sender, e)

        End If

    End Sub

    ''' <summary>
    ''' The grid shows rows that are not deleted, whose DocumentKey is in rptList, and whose
    ''' template type equals m_ContactType. Other rows stay in the full list but are hidden.
    ''' </summary>
    Private Sub PopulateGrid()
        Dim obj As tblContactPublishProfile
        m_ListContactPublishProfileNotDeleted = New List(Of tblContactPublishProfile)

        If Not m_ListContactPublishProfile Is Nothing Then
            For Each obj In m_ListContactPublishProfile.Where(Function(_tblContactPublishProfile) _tblContactPublishProfile.ChangeTracker.State <> ObjectState.Deleted).ToList
                If rptList.ContainsKey(obj.DocumentKey) Then
                    Dim doc As DocumentDef
                    doc = rptList(obj.DocumentKey)
                    If doc.ContactType = m_ContactType Then
                        m_ListContactPublishProfileNotDeleted.Add(obj)
                    End If
                End If
            Next
        End If

        bsContactPublishProfile.DataSource = m_ListContactPublishProfileNotDeleted
        dgAllocatedDocuments.DataSource = bsContactPublishProfile.DataSource
        dgAllocatedDocuments.DataBind()

        ' Selecting the first row gives RemoveSelectedItems a target without a click.
        If dgAllocatedDocuments.Rows.Count > 0 Then
            dgAllocatedDocuments.Rows(0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Lists each template that no non-deleted row references, so a template whose row was marked
    ''' deleted shows again. The item key and text are both DocumentKey, and AddSelectedItems reads
    ''' the key back.
    ''' </summary>
    Private Sub BuildAvailableDocumentList()
        Dim doc As DocumentDef
        Dim ContactPublishProfile As tblContactPublishProfile
        Dim boolFound As Boolean

        lvAvailableDocs.Items.Clear()

        For Each doc In rptList.Values

            boolFound = False
            For Each ContactPublishProfile In m_ListContactPublishProfile
                If ContactPublishProfile.ChangeTracker.State <> ObjectState.Deleted AndAlso ContactPublishProfile.DocumentKey = doc.DocumentKey Then
                    boolFound = True
                    Exit For
                End If
            Next

            If boolFound = False Then
                Dim lvItem As UltraWinListView.UltraListViewItem
                lvItem = lvAvailableDocs.Items.Add(doc.DocumentKey, doc.DocumentKey)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Selected items are gathered first and removed after the loop, so the SelectedItems
    ''' collection does not change while it is enumerated.
    ''' </summary>
    Private Sub AddSelectedItems()
        Dim selectedObj As UltraWinListView.UltraListViewItem
        Dim ContactPublishProfile As tblContactPublishProfile
        Dim rtn As New List(Of UltraWinListView.UltraListViewItem)

        For Each selectedObj In lvAvailableDocs.SelectedItems
            ContactPublishProfile = New tblContactPublishProfile
            ContactPublishProfile.ContactPublishProfile = Guid.NewGuid
            ContactPublishProfile.DocumentKey = selectedObj.Key
            ContactPublishProfile.PublishMethod = 2
            ContactPublishProfile.ContactID = m_ContactID
            ContactPublishProfile.TextNotification = True

            m_ListContactPublishProfile.Add(ContactPublishProfile)
            rtn.Add(selectedObj)
        Next

        For Each obj As UltraWinListView.UltraListViewItem In rtn
            lvAvailableDocs.Items.Remove(obj)
        Next

        ' Only the grid is rebuilt, because the chosen items were already removed from the list
        ' view directly.
        PopulateGrid()

        Modified = True
    End Sub

    ''' <summary>
    ''' Returns early when the grid has no active row.
    ''' </summary>
    Private Sub RemoveSelectedItems()
        Dim selectedRowColl As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim selectedRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim ContactPublishProfile As tblContactPublishProfile
        Dim oNewlyAddedPublishProfiles As List(Of tblContactPublishProfile) = New List(Of tblContactPublishProfile)

        If dgAllocatedDocuments.ActiveRow Is Nothing Then Return

        selectedRowColl = dgAllocatedDocuments.Selected.Rows.GetEnumerator()

        While selectedRowColl.MoveNext()
            selectedRow = selectedRowColl.Current
            ' The ListObject is the bound tblContactPublishProfile, since the grid's source is
            ' m_ListContactPublishProfileNotDeleted.
            ContactPublishProfile = selectedRow.ListObject

            If ContactPublishProfile.ChangeTracker.State = ObjectState.Added Then
                'Keep track of any items that have been added but not yet committed
                oNewlyAddedPublishProfiles.Add(ContactPublishProfile)
            Else
                'For all other objects mark for deleted on commit
                ContactPublishProfile.MarkAsDeleted()
            End If

        End While

        'Remove any new items from the list as they will otherwise be committed as state added
        For Each obj As tblContactPublishProfile In oNewlyAddedPublishProfiles
            m_ListContactPublishProfile.Remove(obj)
        Next

        PopulateGrid()
        BuildAvailableDocumentList()
        Modified = True

    End Sub

    Private Sub lvAvailableDocs_ItemDoubleClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinListView.ItemDoubleClickEventArgs) Handles lvAvailableDocs.ItemDoubleClick
        AddSelectedItems()
    End Sub

    Private Sub dgAllocatedDocuments_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgAllocatedDocuments.AfterCellUpdate
        ' Turns the shown text back into the stored code: "Print" becomes 1 and "Email" becomes 2.
        ' Any other value leaves PublishMethod as it is.
        If e.Cell.Column.Key = "PublishMethodDsc" Then
            e.Cell.Row.ListObject.ChangeTracker.ChangeTrackingEnabled = True
            Select Case e.Cell.Value
                Case "Print"
                    e.Cell.Row.ListObject.PublishMethod = 1
                Case "Email"
                    e.Cell.Row.ListObject.PublishMethod = 2
            End Select
        End If

        ' An edit to any column, not only the method, marks the profile as modified.
        Modified = True

    End Sub

    Private Sub dgAllocatedDocuments_BeforeRowActivate(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles dgAllocatedDocuments.BeforeRowActivate
        ' Reassigns the "ilPublishMethodsNoPortal" value list to the method column each time a row
        ' activates.
        dgAllocatedDocuments.DisplayLayout.Bands(0).Columns("PublishMethodDsc").ValueList = dgAllocatedDocuments.DisplayLayout.ValueLists("ilPublishMethodsNoPortal")
    End Sub

    Private Sub dgAllocatedDocuments_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgAllocatedDocuments.DoubleClickRow
        ' No explicit event is raised here; the notice comes only from the Modified setter in
        ' RemoveSelectedItems.
        RemoveSelectedItems()
    End Sub

    ''' <summary>
    ''' Fills the description cell from PublishMethod, mirroring AfterCellUpdate; codes other than 1
    ''' and 2 leave the cell as it is.
    ''' </summary>
    Private Sub dgAllocatedDocuments_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgAllocatedDocuments.InitializeRow
        Dim ContactPublishProfile As tblContactPublishProfile
        ContactPublishProfile = e.Row.ListObject

        Select Case ContactPublishProfile.PublishMethod
            Case 1
                e.Row.Cells("PublishMethodDsc").Value = "Print"
            Case 2
                e.Row.Cells("PublishMethodDsc").Value = "Email"
        End Select
    End Sub
End Class
