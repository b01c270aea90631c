' A user control for viewing and editing a contact list's members. Display loads every member of
' one list into a private master list and hands the grid's binding source a filtered copy that
' hides rows marked deleted. AddMember and RemoveMember change the master list, rebuild that copy
' and raise Modified. UpdateContactListMembers then saves every master-list entry under the
' function key stored by Display, so Display must run first.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Partial Public Class TortenixContactListMembers
    Inherits System.Windows.Forms.UserControl
    Private ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Public Event Modified() 'Raised when the member list changes.
    ''' <summary>
    ''' The master list keeps members marked deleted, so the save still sends them; the grid sees
    ''' only a filtered copy.
    ''' </summary>
    Dim m_tblContactListMemberlist As New List(Of tblContactListMember)
    Dim tblContactList As New tblContactList
    Dim m_FunctionKey As String
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Public Sub BuildRibbon(RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        CoreV4.CoreFunctions.MergeRibbon("ContactList_", RibbonTab, tbManager, 0)
    End Sub

    Public Sub Display(ByVal FunctionKey As String, ByVal ContactListID As Guid)
        m_FunctionKey = FunctionKey


        Using ctx As ContactList = New ContactList(CoreV4.Common.ConnectionKey)

            m_tblContactListMemberlist = ctx.GetContactListMember(ContactListID)
        End Using
        ' ToList makes a new list, so rows added through the grid never reach the master list and
        ' are not saved.
        bsContactListMember.DataSource = m_tblContactListMemberlist.Where(Function(item) item.ChangeTracker.State <> ObjectState.Deleted).ToList
    End Sub

    Public Function UpdateContactListMembers() As Boolean
        ' Commits pending in-cell grid edits to the bound records before they are saved.
        dgContactListMembers.UpdateData()
        Try
            Dim ctx As UpdateContext
            ctx = New UpdateContext(CoreV4.Common.CurrenttblUser.UserID, m_FunctionKey)

            Using uctx = New ContactList(CoreV4.Common.ConnectionKey)
                ' Members marked deleted are sent too; any exception stops the loop and returns
                ' False.
                For Each Member In m_tblContactListMemberlist
                    uctx.UpdateContactListMember(ctx, Member)
                Next

            End Using
            Return True
        Catch ex As Exception
            CoreV4.CoreFunctions.ShowErrorMessage("There was a problem with saving the Contact List Members.", "Update Error")
            Return False
        End Try
    End Function

    Public Sub AddMember(ByVal tblContactListMemberNew As tblContactListMember)
        Dim Exists As Boolean = False

        For Each ContactListMember As tblContactListMember In m_tblContactListMemberlist
            ' Matching is by ContactID across the whole master list, so a contact marked deleted
            ' still counts and cannot be re-added.
            If ContactListMember.ContactID = tblContactListMemberNew.ContactID Then
                Exists = True
                Exit For
            End If
        Next

        If Exists Then
            CoreV4.CoreFunctions.ShowErrorMessage("This contact alread exists in the list.", "Add Contact Error")
        Else
            m_tblContactListMemberlist.Add(tblContactListMemberNew)
            bsContactListMember.DataSource = m_tblContactListMemberlist.Where(Function(item) item.ChangeTracker.State <> ObjectState.Deleted).ToList
            dgContactListMembers.Refresh()
            RaiseEvent Modified()
        End If

    End Sub

    Public Sub RemoveMember()

        ' With no active row nothing changes and Modified is not raised.
        If dgContactListMembers.ActiveRow IsNot Nothing Then

            Dim SelectedContactContactListMember As tblContactListMember = CType(dgContactListMembers.ActiveRow.ListObject, tblContactListMember)
            ' Marking rather than removing keeps the record in the master list for the save, while
            ' the rebuilt filter drops it from the grid.
            SelectedContactContactListMember.MarkAsDeleted()

            bsContactListMember.DataSource = m_tblContactListMemberlist.Where(Function(item) item.ChangeTracker.State <> ObjectState.Deleted).ToList
            dgContactListMembers.Refresh()
            RaiseEvent Modified()
        End If


    End Sub

End Class
