' A Windows Forms control that shows and edits which contact lists one contact belongs to. Display
' loads the contact's lists, fetches one member record per list into m_tblContactListMembers and
' binds that list to the grid. AddMember and RemoveMember change that shared in-memory list,
' rebind the grid through Binding, which hides deleted rows, and raise Modified.
' UpdateContactLists later walks the same list and saves changed rows, stopping if a duplicate is
' found. Display must run first, because it sets the contact ID and function key that the other
' calls use.
Imports Tortenix.CoreV4
Imports PWCommon = Tortenix.CoreV4

Public Class TortenixContactListMembership

#Region "Public Events"
    Public Event Modified()
#End Region

#Region "Private Members"

    Private ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

    Private m_tblContactLists As New List(Of DataObject.Models.tblContactList)
    Private m_tblContactListMembers As New List(Of DataObject.Models.tblContactListMember)
    Dim m_ContactId As System.Guid
    Dim tblContactList As New DataObject.Models.tblContactList
    Dim m_FunctionKey As String

#Region "Setup Functions"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Build and Merge Toolbar UI   
    ''' </summary>
    ''' <param name="RibbonTab"></param>
    ''' <remarks></remarks>
    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)

        ' The host ribbon's toolbars manager is kept in a field.
        ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager

        Dim Prefix As String = "ContactLists_"
        Dim DockWindowPosition As Integer = 0

        ' This control's own tbManager is merged into the host tab under the "ContactLists_"
        ' prefix, with dock position 0.
        CoreFunctions.MergeRibbon(Prefix, RibbonTab, tbManager, DockWindowPosition)


    End Sub

#End Region

    Public Sub Display(FunctionKey As String, ByVal ContactID As System.Guid)

        ' The function key goes into the UpdateContext built on save, and the contact ID is
        ' stamped on rows that AddMember creates.
        m_FunctionKey = FunctionKey
        m_ContactId = ContactID

        Using da As New Contact(PWCommon.Common.ConnectionKey)
            'Get all the Contact Lists
            m_tblContactLists = da.GetContactLists(m_ContactId)
        End Using

        ' The existing list is cleared and refilled rather than replaced, so repeated Display
        ' calls do not pile up rows.
        m_tblContactListMembers.Clear()

        'Get the Members of this LIst
        Using da As New ContactList(PWCommon.Common.ConnectionKey)
            For Each TempContactList In m_tblContactLists
                ' Each list gets one member fetch, so three lists add three entries in the same
                ' order.
                m_tblContactListMembers.Add(da.GetContactListMemberByContactList(m_ContactId, TempContactList.ContactListID))
            Next
        End Using

        Me.bsContactListMembership.DataSource = m_tblContactListMembers
        Me.dgContactList.DataSource = Me.bsContactListMembership.DataSource
        Me.dgContactList.DataBind()

    End Sub

    Public Function UpdateContactLists(tblContactListMembers As List(Of DataObject.Models.tblContactListMember)) As Boolean
        dgContactLists.UpdateData()

        Try
            ' One context, carrying the current user ID and the function key, is shared by every
            ' row saved in this loop.
            Dim oContext As New DataObject.UpdateContext(PWCommon.Common.CurrenttblUser.UserID, m_FunctionKey)
            For Each row In m_tblContactListMembers

                Dim cnt As Integer = 0

                ' Unchanged rows are neither checked nor saved.
                If row.HasChanges Then

                    If row.ChangeTracker.State = DataObject.Models.ObjectState.Deleted Then
                        cnt = 1
                    Else
                        ' A row that is not deleted counts the rows for the same list that are not deleted.
                        ' With another live row for that list, cnt is 2 and the save stops with
                        ' the duplicate message.
                        For Each r In m_tblContactListMembers
                            If row.ContactListID = r.ContactListID Then
                                If r.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted Then
                                    cnt = cnt + 1
                                End If
                            End If
                        Next

                    End If

                    ' Deleted rows always reach this with cnt = 1 and are
                    ' saved.
                    If cnt = 0 OrElse cnt = 1 Then

                        Using da As New ContactList(PWCommon.Common.ConnectionKey)
                            da.UpdateContactListMember(oContext, row)
                        End Using

                    Else
                        ' Rows saved earlier in this loop stay saved when a later row stops the
                        ' save.
                        CoreFunctions.ShowErrorMessage("This person is a duplicate member of a Contact List", "Contact List")
                        Return False

                    End If
                End If
            Next
            PopulateMenuComboBox()

            Return True
        Catch ex As Exception
            ' Any exception ends the loop with a general message, and rows already saved are kept.
            CoreFunctions.ShowErrorMessage("There was a problem with saving the Contact List Members.", "Update Error")
            Return False
        End Try
    End Function

    Private Function Binding()

        ' Only this filtered copy is bound; m_tblContactListMembers keeps its deleted rows so that
        ' UpdateContactLists can still save the deletions.
        Dim lst = (From l In m_tblContactListMembers Where l.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted).ToList
        Me.bsContactListMembership.DataSource = lst
        Return lst
    End Function

    Public Function AddMember()
        Dim bErrored As Boolean = False

        For Each row In m_tblContactListMembers
            ' Only rows that are not deleted count, so a list whose row was removed can be added
            ' again.
            If row.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted AndAlso row.ContactListID = cbxContactListList.Value Then
                CoreFunctions.ShowErrorMessage("This person is aleady a member of a this Contact List", "Contact List")
                bErrored = True
                Exit For
            End If
        Next

        ' When nothing is selected in the combo, no row is added, but the grid is still rebound
        ' below.
        If Not bErrored AndAlso Me.cbxContactListList.Value IsNot Nothing Then

            Dim row As New DataObject.Models.tblContactListMember
            With row
                .ContactListID = Me.cbxContactListList.Value
                .ContactID = m_ContactId
            End With
            m_tblContactListMembers.Add(row)
            RaiseEvent Modified()

        End If
        ' The grid is rebound and the filtered list returned whether or not a row was added.
        Dim lst = Binding()
        dgContactList.Refresh()
        PopulateMenuComboBox()
        Return lst

    End Function

    Public Sub RemoveMember()
        With dgContactList
            If .ActiveRow IsNot Nothing Then
                Dim row As DataObject.Models.tblContactListMember = .ActiveRow.ListObject
                ' Tracking is started before the row is marked, so that the Deleted state is
                ' recorded; the row stays in the shared list.
                row.StartTrackingAll
                row.MarkAsDeleted
                Binding()

                ' The grid is pointed at the binding source, which Binding has just set to the
                ' filtered list.
                dgContactList.DataSource = bsContactListMembership
                dgContactList.Refresh()
                PopulateMenuComboBox()
                RaiseEvent Modified()
            End If
        End With
    End Sub
#End Region

#Region "Events"

    Private Sub TortenixContactListMembership_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The lookup is skipped while the control is shown in the designer.
        If Not Me.DesignMode Then
            PopulateMenuComboBox()
        End If
    End Sub

#End Region

#Region "Private Functions"

    Private Sub PopulateMenuComboBox()
        ' The combo is refilled from the contact list lookup after each load, add, remove or save.
        ComboLookup.LookupContactList(Me.cbxContactListList)
    End Sub

#End Region
End Class
