' Manages the relationship and role parts of the contact record card. It loads the current
' contact's child contacts through contact associations into a grid. It splits the roles the
' contact holds from those it can still take, and opens related contact, role, opportunity and
' account cards. Each path that opens another contact or role card first checks Modified and, if
' the user agrees, runs UpdateData, ValidateData and UpdateOK in that order, stopping on the first
' failure. Role cards are kept in form fields and subscribed to UpdateContact, so a save in one
' re-populates this card, and FormClosing detaches those subscriptions. Every method that reads
' m_tblContact needs it loaded first, because each one uses its ContactID or role flags.
Imports System.Windows.Forms
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject.Enums
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.Core.GlobalModule
Imports Tortenix.Core
Imports Zendevio.Models
Imports Tortenix.IDataAccess

Partial Public Class frmCRMContact
    Inherits frmRecordCardBase

    ''' <summary>
    ''' The four public delegate types share one signature, taking the affected tblContact, so one
    ''' handler method can fit any of them.
    ''' </summary>
    Public Delegate Sub ContactChangedEventHandler(ByVal tblContact As tblContact)
    Public Delegate Sub ContactCreatedEventHandler(ByVal tblContact As tblContact)
    Public Delegate Sub DebtorContactSaveEventHandler(ByVal tblContact As tblContact)
    Public Delegate Sub SchoolContactSaveEventHandler(ByVal tblContact As tblContact)
    Private Delegate Sub dShowPopupMenu(ByVal Key As String)

    ''' <summary>
    ''' Reads the associations whose parent is m_tblContact.ContactID, takes the child contact
    ''' object from each, and binds that list to the child grid.
    ''' </summary>
    Private Sub GetChildContacts()

        Dim listContactAssoc As New List(Of tblContactAssociation)
        ' Using disposes the connection once the query returns, including when it throws, so the
        ' loop below works only on the returned list.
        Using conContact As New Contact(Tortenix.CoreV4.Common.ConnectionKey)
            listContactAssoc = conContact.GetContactAssociationsForParentContactRecord(m_tblContact.ContactID)
        End Using ' conContact

        Dim listChildContacts As New List(Of tblContact)

        For Each tblContactAssoc As tblContactAssociation In listContactAssoc
            listChildContacts.Add(tblContactAssoc.tblContactByChildContactID)
        Next

        bsChildContacts.DataSource = listChildContacts

        ' With no children the grid is hidden and left unbound. Otherwise it is bound and every
        ' row is formatted, so three associations give three rows, each with its Name cell filled.
        If bsChildContacts.Count = 0 Then
            dgChildContacts.Visible = False
        Else
            dgChildContacts.Visible = True
            dgChildContacts.DataSource = bsChildContacts
            ' GetFilteredInNonGroupByRows skips group-by header rows and rows hidden by a filter,
            ' so only data rows the user can see get a Name value.
            For Each uRow As UltraGridRow In dgChildContacts.Rows.GetFilteredInNonGroupByRows()
                FormatRelatedContactRow(uRow)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Fills the row's Name cell from the bound contact. For an individual, Title, FirstName and
    ''' LastName are joined by single spaces, so T, F and L give "T F L". For any other contact,
    ''' ContactName is used.
    ''' </summary>
    Private Sub FormatRelatedContactRow(ByVal row As UltraGridRow)
        Dim tblContact As tblContact = row.ListObject

        If tblContact.Individual Then
            row.Cells("Name").Value = tblContact.Title + " " + tblContact.FirstName + " " + tblContact.LastName
        Else
            row.Cells("Name").Value = tblContact.ContactName

        End If
        ' Modified is cleared after the cell write, so filling display text leaves the card in an
        ' unedited state.
        Modified = False
    End Sub

    ''' <summary>
    ''' Sorts each possible role into the held list, shown read-only in the roles grid, or into the
    ''' convert list, offered in the combo after a "(Select)" entry. Individuals are checked for
    ''' Debtor, Pupil, Teacher and User, organisations for Centre, Debtor and School. For example,
    ''' an individual that is only a Debtor gives roles ["Debtor"] and convert list ["(Select)",
    ''' "Pupil", "Teacher", "User"].
    ''' </summary>
    Private Sub GetContactCategories()
        ' Reset m_listContactCategories
        m_listContactCategories = New List(Of String)
        ' Both lists are replaced rather than cleared, so calling this again after a role change
        ' rebuilds them from the current flags.
        m_listConvertTo = New List(Of String)
        m_listConvertTo.Add("(Select)")

        If m_tblContact.Individual Then

            If m_tblContact.isDebtor Then
                m_listContactCategories.Add("Debtor")
            Else
                m_listConvertTo.Add("Debtor")
            End If

            If m_tblContact.isPupil Then
                m_listContactCategories.Add("Pupil")
            Else
                m_listConvertTo.Add("Pupil")
            End If

            If m_tblContact.isTeacher Then
                m_listContactCategories.Add("Teacher")
            Else
                m_listConvertTo.Add("Teacher")
            End If

            If m_tblContact.isUser Then
                m_listContactCategories.Add("User")
            Else
                m_listConvertTo.Add("User")
            End If
        Else
            If m_tblContact.isCentre Then
                m_listContactCategories.Add("Centre")
            Else
                m_listConvertTo.Add("Centre")
            End If
            If m_tblContact.isDebtor Then
                m_listContactCategories.Add("Debtor")
            Else
                m_listConvertTo.Add("Debtor")
            End If
            If m_tblContact.isSchool Then
                m_listContactCategories.Add("School")
            Else
                m_listConvertTo.Add("School")
            End If
        End If
        ' A contact with no role flag set shows the single row "Contact", so the roles grid always
        ' has at least one row.
        If m_listContactCategories.Count = 0 Then
            m_listContactCategories.Add("Contact")
        End If

        bsContactCategories.DataSource = m_listContactCategories
        dgContactCategories.DataSource = bsContactCategories

        ' Caption and activation are set after the grid is bound to the list. NoEdit keeps the
        ' role rows read-only, since roles are added through cbxConvert and btnAddRole instead.
        dgContactCategories.DisplayLayout.Bands(0).Columns(0).Header.Caption = "Contact Roles"

        dgContactCategories.DisplayLayout.Bands(0).Columns(0).CellActivation = Activation.NoEdit

        bsConvertTo.DataSource = m_listConvertTo
        cbxConvert.DataSource = bsConvertTo

        ' The convert list has one string column, so its header row is hidden and only the role
        ' names show.
        cbxConvert.DisplayLayout.Bands(0).ColHeadersVisible = False

    End Sub

    ''' <summary>
    ''' Opens the contact under the active parent row in a new contact card, once any pending edits
    ''' are saved.
    ''' </summary>
    Private Sub dgParentContact_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs)
        '  Declarations
        Dim tblContact As tblContact
        Dim frmCRMContact As frmCRMContact
        Dim bSave As Boolean

        ' Declining the prompt, a non-empty message from ValidateData, or UpdateOK returning False
        ' each end the handler before any card opens.
        If Modified = True Then
            bSave = CoreV4.CoreFunctions.Question("You need to save the Contact before you can view the Parent Contact Record Card. Would you like to save?", "Contact")
            If bSave = True Then
                ' The order is UpdateData, then ValidateData, then UpdateOK. Modified is cleared
                ' only after UpdateOK returns True.
                UpdateData()
                Dim strError As String = ValidateData()
                If Not String.IsNullOrEmpty(strError) Then
                    CoreV4.CoreFunctions.ShowErrorMessage(strError, "Contact")
                    Exit Sub
                End If
                If UpdateOK() = False Then Exit Sub
                Modified = False
            Else
                Exit Sub
            End If
        End If

        ' ActiveRow is read after the save step, so the row active when the user double-clicked
        ' decides which contact opens.
        tblContact = dgParentContacts.ActiveRow.ListObject

        frmCRMContact = New frmCRMContact
        frmCRMContact.Display(tblContact.ContactID)

    End Sub

    ''' <summary>
    ''' Same save gate as the parent handler, then opens the active child row's contact in a new
    ''' contact card by its ContactID.
    ''' </summary>
    Private Sub dgChildContacts_DoubleClickRow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgChildContacts.DoubleClickRow
        '  Declarations
        Dim tblContact As tblContact
        Dim frmCRMContact As frmCRMContact
        Dim bSave As Boolean

        If Modified = True Then
            bSave = CoreV4.CoreFunctions.Question("You need to save the Contact before you can view the Child Contact Record Card. Would you like to save?", "Contact")
            If bSave = True Then
                UpdateData()
                Dim strError As String = ValidateData()
                If Not String.IsNullOrEmpty(strError) Then
                    CoreV4.CoreFunctions.ShowErrorMessage(strError, "Contact")
                    Exit Sub
                End If
                If UpdateOK() = False Then Exit Sub
                Modified = False
            Else
                Exit Sub
            End If
        End If

        tblContact = dgChildContacts.ActiveRow.ListObject

        frmCRMContact = New frmCRMContact
        frmCRMContact.Display(tblContact.ContactID)

    End Sub

    ''' <summary>
    ''' Opens the card for the double-clicked role, always passing this contact's ID, so each role
    ''' card works on the same contact record.
    ''' </summary>
    Private Sub dgContactCategories_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs)
        '  Declarations
        Dim sContactCategory As String
        Dim bSave As Boolean

        ' The grid is bound to a List(Of String), so ListObject is the role name itself, such as
        ' "Debtor".
        sContactCategory = dgContactCategories.ActiveRow.ListObject

        '  Save first if contact in edit mode
        If Modified = True Then
            bSave = CoreV4.CoreFunctions.Question("You need to save the Contact before you can view the " & sContactCategory & "'s Record Card. Would you like to save?", "Contact")
            If bSave = True Then
                UpdateData()
                Dim strError As String = ValidateData()
                If Not String.IsNullOrEmpty(strError) Then
                    CoreV4.CoreFunctions.ShowErrorMessage(strError, "Contact")
                    Exit Sub
                End If
                If UpdateOK() = False Then Exit Sub
                Modified = False
            Else
                Exit Sub
            End If
        End If

        ' Each case creates the card, stores it in its field and subscribes UpdateContact before
        ' Display, so a save in that card refreshes this one. The placeholder row "Contact"
        ' matches no case and opens nothing.
        Select Case sContactCategory
            Case "Bank"
                frmBank = New frmBank
                AddHandler frmBank.UpdateContact, AddressOf UpdateContact
                frmBank.Display(m_tblContact.ContactID)

            Case "Centre"
                frmCentre = New frmCentre
                AddHandler frmCentre.UpdateContact, AddressOf UpdateContact
                frmCentre.Display(m_tblContact.ContactID)

            Case "Creditor"
                frmCreditor = New frmCreditor
                AddHandler frmCreditor.UpdateContact, AddressOf UpdateContact
                frmCreditor.Display(m_tblContact.ContactID)

            Case "Debtor"
                ' The Debtor card's constructor gets the Individual flag, so the same card type
                ' serves both person and organisation debtors.
                frmPupilPayer = New frmPupilPayer(m_tblContact.Individual)
                AddHandler frmPupilPayer.UpdateContact, AddressOf UpdateContact
                frmPupilPayer.Display(m_tblContact.ContactID)

            Case "Employee"
                frmEmployee = New frmEmployee
                AddHandler frmEmployee.UpdateContact, AddressOf UpdateContact
                frmEmployee.Display(m_tblContact.ContactID)

            Case "NTC"
                frmNTC = New frmNTC
                AddHandler frmNTC.UpdateContact, AddressOf UpdateContact
                frmNTC.Display(m_tblContact.ContactID)

            Case "NTD"
                frmNTD = New frmNTD
                AddHandler frmNTD.UpdateContact, AddressOf UpdateContact
                frmNTD.Display(m_tblContact.ContactID)

            Case "Pupil"
                frmPupil = New frmPupil
                AddHandler frmPupil.UpdateContact, AddressOf UpdateContact
                frmPupil.Display(m_tblContact.ContactID)

            Case "School"
                frmSchool = New frmSchool
                AddHandler frmSchool.UpdateContact, AddressOf UpdateContact
                frmSchool.Display(m_tblContact.ContactID)

            Case "Teacher"
                frmTeacher = New frmTeacher
                AddHandler frmTeacher.UpdateContact, AddressOf UpdateContact
                frmTeacher.Display(m_tblContact.ContactID)

            Case "User"
                frmUser = New frmUser
                AddHandler frmUser.UpdateContact, AddressOf UpdateContact
                frmUser.Display(m_tblContact.ContactID)

            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Handles the role cards' UpdateContact event. It reloads the contact by its ID in the current
    ''' display mode, redraws the controls, and clears Modified because the shown data now matches
    ''' what was just loaded.
    ''' </summary>
    Private Sub UpdateContact()
        '  Repopulate if subfunction contact saves
        If IsDisposed Then Exit Sub

        ' CurDisplayType is passed back so the reload keeps whichever mode the card was opened in.
        Populate(CurDisplayType, m_tblContact.ContactID)
        DisplayData()
        Modified = False

    End Sub

    ''' <summary>
    ''' Detaches UpdateContact from each role-card field that is set, so those cards stop calling
    ''' back into this closing card. Each field holds only the most recently opened card of its
    ''' role, and UpdateContact also returns at once when this card is disposed.
    ''' </summary>
    Private Sub frmContact_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '  Remove the handlers to the different respective child contacts which are in-line with this contact
        If frmBank IsNot Nothing Then
            RemoveHandler frmBank.UpdateContact, AddressOf UpdateContact
        End If
        If frmCentre IsNot Nothing Then
            RemoveHandler frmCentre.UpdateContact, AddressOf UpdateContact
        End If
        If frmCreditor IsNot Nothing Then
            RemoveHandler frmCreditor.UpdateContact, AddressOf UpdateContact
        End If
        If frmPupilPayer IsNot Nothing Then
            RemoveHandler frmPupilPayer.UpdateContact, AddressOf UpdateContact
        End If
        If frmEmployee IsNot Nothing Then
            RemoveHandler frmEmployee.UpdateContact, AddressOf UpdateContact
        End If
        If frmNTC IsNot Nothing Then
            RemoveHandler frmNTC.UpdateContact, AddressOf UpdateContact
        End If
        If frmNTD IsNot Nothing Then
            RemoveHandler frmNTD.UpdateContact, AddressOf UpdateContact
        End If
        If frmPupil IsNot Nothing Then
            RemoveHandler frmPupil.UpdateContact, AddressOf UpdateContact
        End If
        If frmSchool IsNot Nothing Then
            RemoveHandler frmSchool.UpdateContact, AddressOf UpdateContact
        End If
        If frmTeacher IsNot Nothing Then
            RemoveHandler frmTeacher.UpdateContact, AddressOf UpdateContact
        End If
        If frmUser IsNot Nothing Then
            RemoveHandler frmUser.UpdateContact, AddressOf UpdateContact
        End If

    End Sub

    ''' <summary>
    ''' Form setup goes through InitialiseFunction when the form first loads.
    ''' </summary>
    Private Sub frmContact_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' Takes the role chosen in cbxConvert and opens that role's card for this contact. It uses the
    ''' same save gate and dispatch as the roles grid, and the "(Select)" entry matches no case, so
    ''' it opens nothing.
    ''' </summary>
    Private Sub btnAddRole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRole.Click

        Dim sContactCategory As String = cbxConvert.Value
        Dim bSave As Boolean

        '  Save first if contact in edit mode
        If Modified = True Then
            ' The prompt names the chosen role, so picking "Pupil" asks about the Pupil's Record
            ' Card.
            bSave = CoreV4.CoreFunctions.Question("You need to save the Contact before you can view the " & sContactCategory & "'s Record Card. Would you like to save?", "Contact")
            If bSave = True Then
                UpdateData()
                Dim strError As String = ValidateData()
                If Not String.IsNullOrEmpty(strError) Then
                    CoreV4.CoreFunctions.ShowErrorMessage(strError, "Contact")
                    Exit Sub
                End If
                If UpdateOK() = False Then Exit Sub
                Modified = False
            Else
                Exit Sub
            End If
        End If

        Select Case sContactCategory
            Case "Bank"
                frmBank = New frmBank
                AddHandler frmBank.UpdateContact, AddressOf UpdateContact
                frmBank.Display(m_tblContact.ContactID)

            Case "Centre"
                frmCentre = New frmCentre
                AddHandler frmCentre.UpdateContact, AddressOf UpdateContact
                frmCentre.Display(m_tblContact.ContactID)

            Case "Creditor"
                frmCreditor = New frmCreditor
                AddHandler frmCreditor.UpdateContact, AddressOf UpdateContact
                frmCreditor.Display(m_tblContact.ContactID)

            Case "Debtor"
                frmPupilPayer = New frmPupilPayer(m_tblContact.Individual)
                AddHandler frmPupilPayer.UpdateContact, AddressOf UpdateContact
                frmPupilPayer.Display(m_tblContact.ContactID)

            Case "Employee"
                frmEmployee = New frmEmployee
                AddHandler frmEmployee.UpdateContact, AddressOf UpdateContact
                frmEmployee.Display(m_tblContact.ContactID)

            Case "NTC"
                frmNTC = New frmNTC
                AddHandler frmNTC.UpdateContact, AddressOf UpdateContact
                frmNTC.Display(m_tblContact.ContactID)

            Case "NTD"
                frmNTD = New frmNTD
                AddHandler frmNTD.UpdateContact, AddressOf UpdateContact
                frmNTD.Display(m_tblContact.ContactID)

            Case "Pupil"
                frmPupil = New frmPupil
                AddHandler frmPupil.UpdateContact, AddressOf UpdateContact
                frmPupil.Display(m_tblContact.ContactID)

            Case "School"
                frmSchool = New frmSchool
                AddHandler frmSchool.UpdateContact, AddressOf UpdateContact
                frmSchool.Display(m_tblContact.ContactID)

            Case "Teacher"
                frmTeacher = New frmTeacher
                AddHandler frmTeacher.UpdateContact, AddressOf UpdateContact
                frmTeacher.Display(m_tblContact.ContactID)

            Case "User"
                frmUser = New frmUser
                AddHandler frmUser.UpdateContact, AddressOf UpdateContact
                frmUser.Display(m_tblContact.ContactID)

            Case Else

        End Select

    End Sub

    Private Sub TortenixName1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub dgChildContacts_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgChildContacts.DoubleClickRow

    End Sub

    ''' <summary>
    ''' The job role combo is shown only while chkJobRole is ticked and is hidden again when it is
    ''' cleared.
    ''' </summary>
    Private Sub chkJobRole_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJobRole.CheckedChanged

        cbxJobRole.Visible = chkJobRole.Checked

    End Sub

    ''' <summary>
    ''' Opens a new opportunity card for the key held in the double-clicked row's Opportunity cell.
    ''' </summary>
    Private Sub dgOpportunity_DoubleClickRow(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgOpportunity.DoubleClickRow

        Dim opt As New tblOpportunity
        Using con As New Opportunity(Common.ConnectionKey)

            opt = con.GetOpportunity(e.Row.Cells("Opportunity").Value)

        End Using ' con

        Dim frmOpportunity As New frmOpportunity
        frmOpportunity.Display(e.Row.Cells("Opportunity").Value)

    End Sub

    ''' <summary>
    ''' Opens the contact under the active parent row in an account card. The card is populated in
    ''' Display mode from the row's contact object rather than from an ID, and is kept in
    ''' m_frmAccount.
    ''' </summary>
    Private Sub dgParentContacts_DoubleClickRow(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgParentContacts.DoubleClickRow

        '  Declarations
        Dim tblContact As tblContact
        m_frmAccount = New frmCRMAccount

        tblContact = dgParentContacts.ActiveRow.ListObject

        m_frmAccount.Populate(formDisplayType.Display, tblContact)
    End Sub


End Class
