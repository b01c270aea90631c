' A user control that lists the contacts linked to a parent contact and lets the user add, remove
' and edit them from ribbon tools. BuildRibbon must run first, because FormatGridDisplayList uses
' the toolbar manager it captures. Display then loads the parent's association records and starts
' change tracking on them. Adds and removals change that in-memory list, and FormatGridDisplayList
' rebuilds the grid from the associations not marked deleted. Each change raises Modified, and
' UpdateOk passes every association in the list to the Contact data proxy.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject.DataProxy
Imports Tortenix.CoreV4

Public Class TortenixContactList
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Holds the loaded associations, new ones and those marked deleted. The grid is rebuilt from
    ''' this list, and UpdateOk saves it.
    ''' </summary>
    Private m_ListOfContactAssociations As New List(Of tblContactAssociation)
    ''' <summary>
    ''' Rebuilt from scratch on every FormatGridDisplayList call, so it only ever mirrors the
    ''' non-deleted associations.
    ''' </summary>
    Private DisplayList As New List(Of tblContact)
    Private m_tblContact As New tblContact
    Private m_ParentContactID As Guid = Nothing
    ''' <summary>
    ''' Contacts that may not be added to the list. When a value is Nothing, the nullable comparison
    ''' in the search handler is not true, so nothing is blocked.
    ''' </summary>
    Private m_SchoolPrimaryContactID As Guid? = Nothing
    Private m_SchoolSecondaryContactID As Guid? = Nothing
    Private m_FunctionKey As String
    Friend WithEvents m_frmContact As frmCRMContact
    Friend WithEvents m_frmSearch As frmSearch
    ''' <summary>
    ''' Captured in BuildRibbon and used to enable or disable the remove and edit tools.
    ''' </summary>
    Private ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

#Region "Events"
    Public Event Modified()
#End Region

#Region "Enumerators"
    Public Enum SearchType
        Pupil
        PupilPayer
        PupilAndPupilPayer
        Parent
        Contact
    End Enum
#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        ' The "Contacts_" prefix given here is the prefix of the keys that RibbonToolClick
        ' matches.
        CoreFunctions.MergeRibbon("Contacts_", RibbonTab, tbContacts, 0)

    End Sub

    Public Sub Display(ByVal FunctionKey As String, ContactID As Guid, SchoolPrimaryContactID As Guid?, SchoolSecondaryContactID As Guid?)

        m_FunctionKey = FunctionKey
        m_ParentContactID = ContactID
        m_SchoolPrimaryContactID = SchoolPrimaryContactID
        m_SchoolSecondaryContactID = SchoolSecondaryContactID

        ComboLookup.LookupJobRole(Me.cbxJobRole)
        Using oData As New Contact(Common.ConnectionKey)
            m_ListOfContactAssociations = oData.GetContactAssociationsForParentContactRecord(m_ParentContactID)
        End Using

        For Each oContactAssociation As tblContactAssociation In m_ListOfContactAssociations
            ' Tracking has to start before any edit so that later MarkAsDeleted calls and field
            ' changes are recorded for UpdateOk to persist.
            oContactAssociation.StartTrackingAll()
        Next

        FormatGridDisplayList()

    End Sub
    ''' <summary>
    ''' Returns True when the tool key belongs to this control and False otherwise, so the caller
    ''' can route other tools elsewhere.
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean

        Select Case e.Tool.Key
            Case "Contacts_AddContact"
                Dim Searchfrm As New frmSearch
                ' The chosen contact arrives later through ContactSearchCompleted, handled by
                ' Searchfrm_ContactSearchComplete.
                AddHandler Searchfrm.ContactSearchCompleted, AddressOf Searchfrm_ContactSearchComplete
                Searchfrm.Display(frmSearch.SearchType.Contact, False, False)
                Return (True)


            Case "Contacts_RemoveContact"
                If Not dgContacts.ActiveRow Is Nothing Then
                    Dim removedtblContact As tblContact = dgContacts.ActiveRow.ListObject
                    If Not removedtblContact Is Nothing Then
                        For Each oContactAssociation As tblContactAssociation In m_ListOfContactAssociations
                            ' Only the first matching association is marked deleted. It stays in
                            ' the list so that saving can persist the deletion, while
                            ' FormatGridDisplayList hides it.
                            If oContactAssociation.ChildContactID = removedtblContact.ContactID Then
                                oContactAssociation.MarkAsDeleted()
                                TortenixContactListModified()
                                Exit For
                            End If
                        Next
                    End If
                End If
                FormatGridDisplayList()
                dgContacts.DataBind()
                Return (True)

            Case "Contacts_EditContact"
                If Not dgContacts.ActiveRow Is Nothing Then
                    m_frmContact = New frmCRMContact
                    Dim SelectedContact As tblContact = dgContacts.ActiveRow.ListObject
                    ' When this form raises SchoolContactSave, the grid is refreshed through the
                    ' SchoolContactSave handler below.
                    m_frmContact.Populate(CoreV4.formDisplayType.Editable, SelectedContact)
                End If
                Return (True)
        End Select

        Return (False)

    End Function
    Public Sub FormatGridDisplayList()

        DisplayList.Clear()
        For Each oContactAssociation As tblContactAssociation In Me.m_ListOfContactAssociations
            ' For example, three associations with one marked deleted produce two grid rows.
            If oContactAssociation.ChangeTracker.State <> ObjectState.Deleted Then
                Me.DisplayList.Add(oContactAssociation.tblContactByChildContactID)
            End If
        Next
        bsContacts.DataSource = Me.DisplayList
        dgContacts.DataSource = bsContacts.DataSource

        ' With an empty list there is no row to act on, so both row tools are disabled.
        If Me.DisplayList.Count < 1 Then
            ContainerToolBarManager.Tools("Contacts_RemoveContact").SharedProps.Enabled = False
            ContainerToolBarManager.Tools("Contacts_EditContact").SharedProps.Enabled = False
        Else
            ContainerToolBarManager.Tools("Contacts_RemoveContact").SharedProps.Enabled = True
            ContainerToolBarManager.Tools("Contacts_EditContact").SharedProps.Enabled = True
        End If
        dgContacts.DataBind()
    End Sub
    Public Sub SchoolContactSave(ByVal tblcontact As tblContact) Handles m_frmContact.SchoolContactSave
        FormatGridDisplayList()
    End Sub

    Public Sub TortenixContactListModified()
        RaiseEvent Modified()
    End Sub

    Public Function UpdateOk() As Boolean
        ' Commits any pending grid cell edit into the bound contact object before the associations
        ' are written.
        dgContacts.UpdateData()
        Try
            If Not m_ListOfContactAssociations Is Nothing Then
                Dim oContext As New UpdateContext(CoreV4.Common.CurrenttblUser.UserID, m_FunctionKey)
                Using oContact As New Contact(CoreV4.Common.ConnectionKey)
                    For Each oContactAssociation As tblContactAssociation In m_ListOfContactAssociations
                        oContact.UpdateContactAssociation(oContext, oContactAssociation)
                    Next
                End Using
            End If
        Catch ex As Exception
            ' The exception is rethrown unchanged, so the method returns True only after every
            ' association has been passed to the update.
            Throw
        End Try
        Return (True)
    End Function
    Private Sub dgContacts_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs)
        ' Builds the display Name from Title, FirstName and LastName, joined by single spaces.
        e.Row.Cells("Name").Value = e.Row.Cells("Title").Value + " " + e.Row.Cells("FirstName").Value + " " + e.Row.Cells("LastName").Value
    End Sub

    Private Sub Searchfrm_ContactSearchComplete(ContactLKObject As dtoContactLookup)
        Dim ContactAssociation As tblContactAssociation

        ' The school's primary and secondary contacts are rejected before the duplicate check is
        ' made.
        If ContactLKObject.ID = m_SchoolPrimaryContactID Then
            CoreFunctions.ShowMessage("The selected contact is the Primary Contact for the School.", "Contacts")
            Exit Sub
        End If

        If ContactLKObject.ID = m_SchoolSecondaryContactID Then
            CoreFunctions.ShowMessage("The selected contact is the Secondary Contact for the School.", "Contacts")
            Exit Sub
        End If

        ' The duplicate check also scans associations marked deleted. A contact removed in this
        ' session is therefore reported as already in the list.
        For Each oContactAssociation As tblContactAssociation In m_ListOfContactAssociations
            If oContactAssociation.ChildContactID = ContactLKObject.ID Then
                CoreFunctions.ShowMessage("The selected contact already exists in list.", "Contacts")
                Exit Sub
            End If
        Next

        ContactAssociation = New tblContactAssociation
        ' The lookup ID is nullable, and its Value is read directly here.
        ContactAssociation.ChildContactID = ContactLKObject.ID.Value
        ContactAssociation.ParentContactID = m_ParentContactID
        Using oData As New Contact(CoreV4.Common.ConnectionKey)
            ' The full contact record is loaded now so that the grid can show the new row before
            ' anything is saved.
            ContactAssociation.tblContactByChildContactID = oData.GetContact(ContactLKObject.ID.Value)
        End Using

        m_ListOfContactAssociations.Add(ContactAssociation)
        FormatGridDisplayList()
        ' Modified is raised only after the grid is rebuilt, so listeners see the updated list.
        TortenixContactListModified()

    End Sub

    Private Sub dgContacts_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgContacts.DoubleClickRow
        m_frmContact = New frmCRMContact
        ' Edits the row made active by the double click, opening the same editable form as the
        ' edit tool.
        Dim Contact As tblContact = dgContacts.ActiveRow.ListObject
        m_frmContact.Populate(CoreV4.formDisplayType.Editable, Contact)

    End Sub
End Class
