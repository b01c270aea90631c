' Runs a modal dialog that creates or edits one event group booking: a contact, a school, a pupil
' count, notes and a free school meals flag. One Display overload starts a new record for an event
' schedule, and the other loads an existing record and its contact. Either way the handlers that
' set Modified are attached only after the controls are filled, so loading does not mark the form
' as changed. A contact comes from an existing record or from a frmSearch lookup. UpdateOK copies
' the control values back into the held record and raises RowModified with it.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports System.Text

Public Class frmEventGroupBooking

#Region "Declarations"

    ''' <summary>
    ''' The record being edited, shared by both Display overloads, ClearForm and UpdateOK;
    ''' StartTrackingAll is called on each one before the form writes to it.
    ''' </summary>
    Private m_tblGroupBooking As tblEventGroupBooking
    ''' <summary>
    ''' Set only by the new-booking Display overload, and reused by ClearForm to stamp the next
    ''' fresh record.
    ''' </summary>
    Private m_EventScheduleID As Guid
    Private m_MaxPupils As Integer
    ''' <summary>
    ''' Guid.Empty means no contact has been chosen yet, which UpdateOK refuses.
    ''' </summary>
    Private m_ContactID As Guid
    Private m_ContactName As String

    Private WithEvents Searchfrm As frmSearch

#End Region

#Region "Events"

    Protected Friend Event RowModified(ByVal tblEventGroupBooking As tblEventGroupBooking)

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Modified = True
    End Sub

#End Region

#Region "Constructor"

    Public Sub New()
        Me.InitializeComponent()
        ComboLookup.LookupSchool(Me.cbxSchool)
        Dim FSMText As String = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).FSMText
        ' The configured label is used unless it is an empty string, in which case a fixed caption
        ' is shown.
        If FSMText <> "" Then
            Me.chkFSM.Text = FSMText
        Else
            Me.chkFSM.Text = "Free School Meals"
        End If
    End Sub

#End Region

#Region "Display"

    Private Sub AddHandlers()
        AddHandler Me.cbxSchool.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.nudNoOfPupils.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.txtNotes.TextChanged, AddressOf FormDataChanged
        AddHandler Me.chkFSM.CheckedChanged, AddressOf FormDataChanged
    End Sub

    Public Overloads Sub Display(ByVal EventScheduleID As Guid, ByVal MaxPupils As Integer)
        Me.m_EventScheduleID = EventScheduleID
        ' A new booking is tied to its schedule here; the existing-record overload keeps whatever
        ' schedule the record already holds.
        Me.m_tblGroupBooking = New tblEventGroupBooking
        Me.m_tblGroupBooking.StartTrackingAll()
        Me.m_tblGroupBooking.EventSchedule = Me.m_EventScheduleID

        Me.m_MaxPupils = MaxPupils
        ' The spinner cannot exceed the event's capacity, and UpdateOK checks the same limit
        ' again.
        Me.nudNoOfPupils.Maximum = Me.m_MaxPupils

        Me.SetFormLayout()
        Me.AddHandlers()

        Me.Modified = False
        Me.ShowDialog()
    End Sub

    Public Overloads Sub Display(ByVal tblEventGroupBooking As tblEventGroupBooking, ByVal MaxPupils As Integer)

        Me.m_tblGroupBooking = tblEventGroupBooking
        Me.m_tblGroupBooking.StartTrackingAll()
        Me.m_MaxPupils = MaxPupils
        Me.nudNoOfPupils.Maximum = Me.m_MaxPupils

        Me.cbxSchool.Value = Me.m_tblGroupBooking.SchoolID
        Me.nudNoOfPupils.Value = Me.m_tblGroupBooking.NoOfPupils
        Me.txtNotes.Text = Me.m_tblGroupBooking.Notes
        Me.chkFSM.Checked = Me.m_tblGroupBooking.FSM

        Me.DisplayContact(Me.m_tblGroupBooking.ContactID)

        Me.SetFormLayout()
        Me.AddHandlers()

        Me.Modified = False
        Me.ShowDialog()
    End Sub

    Private Sub DisplayContact(ByVal ContactID As Guid)
        Using ContactObj As New Contact(CoreV4.Common.ConnectionKey)
            Dim tblContact As tblContact = ContactObj.GetContact(ContactID)
            Me.m_ContactID = tblContact.ContactID
            ' The name joins title, first and last name with single spaces, e.g. "Dr", "A", "B"
            ' gives "Dr A B".
            Me.m_ContactName = tblContact.Title & " " & tblContact.FirstName & " " & tblContact.LastName
            Me.txtContactName.Text = Me.m_ContactName

            Dim AddressText As New System.Text.StringBuilder
            If tblContact.AddressLine1 <> "" Then
                AddressText.Append(tblContact.AddressLine1 & vbNewLine)
            End If
            If tblContact.AddressLine2 <> "" Then
                AddressText.Append(tblContact.AddressLine2 & vbNewLine)
            End If
            If tblContact.Town <> "" Then
                AddressText.Append(tblContact.Town & vbNewLine)
            End If
            If tblContact.County <> "" Then
                AddressText.Append(tblContact.County & vbNewLine)
            End If
            If tblContact.PostCode <> "" Then
                AddressText.Append(tblContact.PostCode & vbNewLine)
            End If
            Me.txtContactAddress.Text = AddressText.ToString
        End Using

    End Sub

#End Region

#Region "Clear Form"

    ''' <summary>
    ''' Clears the contact and starts a fresh record for the same schedule. The school, pupil count,
    ''' notes and FSM controls keep their values. Any exception gives False.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean
        Try

            Me.m_ContactID = Nothing
            Me.m_ContactName = ""
            Me.txtContactName.Text = ""
            Me.txtContactAddress.Text = ""
            Me.m_tblGroupBooking = New tblEventGroupBooking
            Me.m_tblGroupBooking.StartTrackingAll()
            Me.m_tblGroupBooking.EventSchedule = Me.m_EventScheduleID

            Me.Modified = False
            Return True
        Catch
            Return False
        End Try
    End Function


#End Region

#Region "Apply Changes"

    Public Overrides Function UpdateOK() As Boolean
        If Me.m_ContactID = Guid.Empty Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select the contact", "Event Group Booking")
            Return False
        End If

        ' For example, with m_MaxPupils = 25 a value of 26 stops the save, and the message reports
        ' 25 spaces.
        If Me.nudNoOfPupils.Value > Me.m_MaxPupils Then
            CoreV4.CoreFunctions.ShowErrorMessage(String.Format("You have exceeded the number of spaces in this event. The number of spaces is {0}", Me.m_MaxPupils), "Event Group Booking")
            Return False
        End If

        ' The record changes only when validation passes, so a rejected save leaves the held
        ' record unchanged.
        Me.m_tblGroupBooking.ContactID = Me.m_ContactID
        Me.m_tblGroupBooking.SchoolID = Me.cbxSchool.Value
        Me.m_tblGroupBooking.SchoolName = Me.cbxSchool.Text
        Me.m_tblGroupBooking.ContactName = Me.m_ContactName
        Me.m_tblGroupBooking.NoOfPupils = Me.nudNoOfPupils.Value
        Me.m_tblGroupBooking.Notes = Me.txtNotes.Text
        Me.m_tblGroupBooking.FSM = Me.chkFSM.Checked


        ' Listeners get the same object this form holds, not a copy made here.
        RaiseEvent RowModified(Me.m_tblGroupBooking)
        Me.Modified = False
        Return True
    End Function

#End Region

#Region "Find Contact"

    Private Sub btnFindContact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFindContact.Click
        ' Each click creates a new search form. Its completion handler is wired here by
        ' AddHandler, not by a Handles clause.
        Me.Searchfrm = New frmSearch
        AddHandler Me.Searchfrm.ContactSearchCompleted, AddressOf Me.Searchfrm_SearchComplete
        Me.Searchfrm.Display(frmSearch.SearchType.Contact, False, False)
    End Sub

    ''' <summary>
    ''' Fills the contact fields the same way DisplayContact does, taking them from the lookup item.
    ''' </summary>
    Private Sub Searchfrm_SearchComplete(ByVal ContactLKItem As dtoContactLookup)
        If Not ContactLKItem Is Nothing Then
            Me.m_ContactID = ContactLKItem.ID.Value
            Me.m_ContactName = ContactLKItem.Title & " " & ContactLKItem.FirstName & " " & ContactLKItem.LastName
            Me.txtContactName.Text = Me.m_ContactName
            Dim AddressText As New System.Text.StringBuilder
            If ContactLKItem.AddressLine1 <> "" Then
                AddressText.Append(ContactLKItem.AddressLine1 & vbNewLine)
            End If
            If ContactLKItem.AddressLine2 <> "" Then
                AddressText.Append(ContactLKItem.AddressLine2 & vbNewLine)
            End If
            If ContactLKItem.Town <> "" Then
                AddressText.Append(ContactLKItem.Town & vbNewLine)
            End If
            If ContactLKItem.County <> "" Then
                AddressText.Append(ContactLKItem.County & vbNewLine)
            End If
            If ContactLKItem.Postcode <> "" Then
                AddressText.Append(ContactLKItem.Postcode & vbNewLine)
            End If
            Me.txtContactAddress.Text = AddressText.ToString
        End If
        ' Modified becomes True even when the search returns Nothing and the contact stays
        ' unchanged.
        Me.Modified = True
    End Sub

#End Region

#Region "Tidy Up"

    Private Sub SetFormLayout()
        Me.Modified = False
    End Sub

#End Region

    Protected Overrides Sub SetFunctionKey()
        ' The fixed key for this form, stored in m_FunctionKey.
        Me.m_FunctionKey = "EventGroupBooking"
    End Sub

End Class
