' Shows the prospectus records of one contact in a grid, loads them in Display through the data
' proxy and saves them back in UpdateOk. RibbonToolClick handles the ribbon buttons: it adds or
' edits a record through a dialog, or marks a record as deleted. Two lists are kept.
' m_ListOfProspectus holds every record, including deleted ones, so deletions can be saved, and
' ListOfProspectus holds what the grid shows. Display must run before the tools or UpdateOk do
' anything, and each change raises Modified.
Imports Tortenix.DataProxy
Imports Tortenix.DataObject
Imports Infragistics.Win
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

Public Class TortenixProspectus
    Private m_OwnerType As String
    Private m_OwnerTypeId As Guid

    ''' <summary>
    ''' All loaded and added records, including those marked deleted; this is the list UpdateOk
    ''' saves.
    ''' </summary>
    Private m_ListOfProspectus As List(Of tblProspectu)
    ''' <summary>
    ''' Records bound to the grid; this is the same list as m_ListOfProspectus until the first
    ''' removal replaces it with a filtered copy.
    ''' </summary>
    Private ListOfProspectus As List(Of tblProspectu)
    Private m_tblProspectus As tblProspectu
    Private m_FunctionKey As String
    Private ProspectusAdded As Boolean = False

    Public Event Modified(sender As Object, e As EventArgs)

    Public Sub Display(ByVal FunctionKey As String, ByVal OwnerType As String, ByVal OwnerTypeId As Guid)

        'Have to save ID in order to perform Updates
        m_OwnerType = OwnerType
        m_OwnerTypeId = OwnerTypeId
        m_FunctionKey = FunctionKey

        'Fetch all Prospectus
        Using m_proxy As Prospectus = New Prospectus(Common.ConnectionKey)
            m_ListOfProspectus = New List(Of tblProspectu)(m_proxy.GetProspectusByContactID(m_OwnerTypeId))
        End Using

        ' The remove tool starts disabled when the contact has no records.
        If m_ListOfProspectus.Count < 1 Then
            tbProspectus.Tools("RemoveProspectusItem").SharedProps.Enabled = False
        Else
            tbProspectus.Tools("RemoveProspectusItem").SharedProps.Enabled = True
        End If

        ComboLookup.LookupActivity(cbxActivity)
        ComboLookup.LookupActivityRate(cbxActivityRate, "P", True)
        ComboLookup.LookupBillingType(cbxBillingType)
        ComboLookup.LookupProvisionType(Me.cbxProvisionType)
        ComboLookup.LookupTeacher(cbxTeacher, True)

        ListOfProspectus = m_ListOfProspectus
        bsProspectus.DataSource = ListOfProspectus
        dgProspectus.DataSource = bsProspectus.DataSource

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Dock = DockStyle.Fill

    End Sub

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)

        'This should call into the Prospectus Ribbon merge to build the tabs
        'and fill out the Tab
        CoreFunctions.MergeRibbon("Prospectus_", RibbonTab, tbProspectus, 0)

    End Sub


    Public Sub ProspectusModified(ByVal sender As Object, ByVal e As EventArgs)

        RaiseEvent Modified(sender, e)

    End Sub

    ''' <summary>
    ''' Returns True for keys this control owns, even when the dialog is cancelled, and False so the
    ''' caller can route other clicks elsewhere.
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean

        Select Case e.Tool.Key
            Case "Prospectus_NewProspectusItem"

                Dim frmProspectus As frmProspectus = New frmProspectus

                m_tblProspectus = New tblProspectu
                m_tblProspectus.ContactID = m_OwnerTypeId

                frmProspectus.Display(m_OwnerTypeId, m_tblProspectus)

                Dim results As DialogResult
                results = frmProspectus.ShowDialog()

                If results <> DialogResult.OK Then
                    Return True
                End If

                ListOfProspectus.Add(m_tblProspectus)
                ' After a removal the grid list is a separate copy, so a new record must also go
                ' into the full list or it would never be saved.
                If ListOfProspectus IsNot m_ListOfProspectus Then
                    m_ListOfProspectus.Add(m_tblProspectus)
                End If
                dgProspectus.DataBind()
                tbProspectus.Tools("RemoveProspectusItem").SharedProps.Enabled = True
                ProspectusModified(Me, e)
                ProspectusAdded = True

            Case "Prospectus_EditProspectusItem"
                EditProspectusItem()

                RibbonToolClick = True
            Case "Prospectus_RemoveProspectusItem"
                Dim prospectusTemp As tblProspectu

                If Not dgProspectus.ActiveRow Is Nothing Then
                    prospectusTemp = dgProspectus.ActiveRow.ListObject

                    ' The record stays in the full list, only marked, so UpdateOk can still send
                    ' the deletion.
                    prospectusTemp.MarkAllAsDeleted()

                    ProspectusModified(Me, e)

                End If
                'remember if there are no more items on the list we need to disable the remove menu item
                'it appears we already run this code somewhere
                If m_ListOfProspectus.FindAll(Function(p) p.ChangeTracker.State <> ObjectState.Deleted).Count < 1 Then
                    tbProspectus.Tools("RemoveProspectusItem").SharedProps.Enabled = False
                Else
                    tbProspectus.Tools("RemoveProspectusItem").SharedProps.Enabled = True
                End If

                'this is stupid but we have to refresh the bindingsource after a remove
                Dim cTemp As List(Of tblProspectu)
                cTemp = New List(Of tblProspectu)
                For Each item As tblProspectu In m_ListOfProspectus
                    ' Parses as (State = Deleted) = False, so only records not marked deleted are
                    ' kept for the grid.
                    If item.ChangeTracker.State = ObjectState.Deleted = False Then
                        cTemp.Add(item)
                    End If
                Next
                ListOfProspectus = cTemp
                bsProspectus.DataSource = ListOfProspectus
                dgProspectus.DataSource = bsProspectus
            Case Else
                Return False
        End Select

        Return True
    End Function

    Private Sub EditProspectusItem()

        'Edit
        If Not dgProspectus.ActiveRow Is Nothing Then

            Dim frmProspectus As New frmProspectus
            Dim prospectusTemp As tblProspectu

            prospectusTemp = dgProspectus.ActiveRow.ListObject
            frmProspectus.Display(m_OwnerTypeId, prospectusTemp)

            If frmProspectus.ShowDialog() <> DialogResult.OK Then
                Return
            End If
            ProspectusModified(Me, New EventArgs)

            prospectusTemp.MarkAsModified()
            dgProspectus.DataBind()

        End If

    End Sub

#Region "Update Contact"


    Public Function UpdateOk() As Boolean

        ' Pushes pending grid cell edits into the bound records before saving.
        dgProspectus.UpdateData()

        ' Proxy errors reach the caller unchanged; True means every record was sent.
        Try
            If Not m_ListOfProspectus Is Nothing Then

                Dim context As New UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)

                Using proxyProspectus As Prospectus = New Prospectus(Common.ConnectionKey)

                    ' Records marked deleted are sent too, although the grid no longer shows them.
                    For Each prospectusTemp As tblProspectu In m_ListOfProspectus
                        proxyProspectus.UpdateProspectu(context, prospectusTemp)
                    Next

                End Using

                ProspectusAdded = False
            End If

        Catch ex As Exception
            Throw
        End Try

        Return True

    End Function
#End Region

    ''' <summary>
    ''' Double-clicking a row opens the same edit dialog as the ribbon edit tool.
    ''' </summary>
    Private Sub dgProspectus_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgProspectus.DoubleClickRow
        EditProspectusItem()
    End Sub
End Class
