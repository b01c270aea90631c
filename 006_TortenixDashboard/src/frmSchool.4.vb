' Manages a school record card's contact slots and its lazily filled sub-panels.
' UpdateSchoolWithContact puts a chosen contact into the primary, secondary or third slot of
' tblSchool and rejects a contact already held by another slot. It attaches the fetched contact
' entity while change tracking is paused, then refreshes the contact display. showAppointment and
' showPosition each fill their panel at most once, guarded by displayed flags. The other handlers
' mark the form modified, keep focus on an invalid e-mail field, and show the invoice group only
' while its checkbox is ticked.
Imports Tortenix.CoreV4
Imports Tortenix.IDataAccess.DataProxy
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy

Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.Misc
Imports Infragistics.Win

Imports Zendevio
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob

Partial Public Class frmSchool
    Inherits frmRecordCardBase

#Region "School Contacts"

    Public Delegate Sub UpdateContactEventHandler()

    ''' <summary>
    ''' ContactNo picks the slot: 1 is primary, 2 is secondary and 3 is third. Any other number
    ''' assigns nothing but still refreshes the display, and an empty ContactID also goes straight
    ''' to the refresh. Example: ContactNo 2 with the same Guid as PrimaryContactID shows the
    ''' secondary-contact message and exits before the refresh, leaving every slot unchanged.
    ''' </summary>
    Private Sub UpdateSchoolWithContact(ByVal ContactID As Guid, ByVal ContactNo As Integer)
        If ContactID <> Guid.Empty Then
            Using c As New Contact(CoreV4.Common.ConnectionKey)
                Select Case ContactNo
                    Case 1 'Primary Contact
                        ' When another slot is empty, its Is Nothing test lets the check pass, so
                        ' only a slot holding this same ID blocks the assignment.
                        If (ContactID <> tblSchool.SecondaryContactID OrElse tblSchool.SecondaryContactID Is Nothing) AndAlso (ContactID <> tblSchool.ThirdContactID OrElse tblSchool.ThirdContactID Is Nothing) Then ' Not the same as the other contacts
                            ' The ID is set while tracking is still on; only the
                            ' navigation-property assignment below happens with tracking paused.
                            tblSchool.PrimaryContactID = ContactID
                            ' Both the school and the fetched contact stop tracking before the
                            ' contact is attached, and both resume tracking afterwards.
                            tblSchool.StopTrackingAll()
                            Dim contact2 = c.GetContact(ContactID)
                            contact2.StopTrackingAll()
                            tblSchool.tblContactByPrimaryContactID = contact2
                            contact2.StartTrackingAll()
                            tblSchool.StartTrackingAll()
                        Else
                            CoreFunctions.ShowMessage("Primary Contact can not be the same as either Secondary Contact or Third Contact", "School Contacts")
                            ' Exiting here skips DisplayContactNameAndButton, so the contact
                            ' display is not refreshed after a rejected choice.
                            Exit Sub
                        End If
                    ' Same pattern as the primary slot, checked against the primary and third
                    ' slots.
                    Case 2 'Secondary Contact
                        If (ContactID <> tblSchool.PrimaryContactID OrElse tblSchool.PrimaryContactID Is Nothing) AndAlso (ContactID <> tblSchool.ThirdContactID OrElse tblSchool.ThirdContactID Is Nothing) Then ' Not the same as the other contacts
                            tblSchool.SecondaryContactID = ContactID
                            tblSchool.StopTrackingAll()
                            Dim contact2 = c.GetContact(ContactID)
                            contact2.StopTrackingAll()
                            tblSchool.tblContactBySecondaryContactID = contact2
                            contact2.StartTrackingAll()
                            tblSchool.StartTrackingAll()
                        Else
                            CoreFunctions.ShowMessage("Secondary Contact can not be the same as either Primary Contact or Third Contact", "School Contacts")
                            Exit Sub
                        End If
                    Case 3 'Third Contact
                        If (ContactID <> tblSchool.PrimaryContactID OrElse tblSchool.PrimaryContactID Is Nothing) AndAlso (ContactID <> tblSchool.SecondaryContactID OrElse tblSchool.SecondaryContactID Is Nothing) Then ' Not the same as the other contacts
                            tblSchool.ThirdContactID = ContactID
                            tblSchool.StopTrackingAll()
                            Dim contact2 = c.GetContact(ContactID)
                            contact2.StopTrackingAll()
                            tblSchool.tblContactByThirdContactID = contact2
                            contact2.StartTrackingAll()
                            tblSchool.StartTrackingAll()
                        Else
                            CoreFunctions.ShowMessage("Third Contact can not be the same as either Primary Contact or Secondary Contact", "School Contacts")
                            Exit Sub
                        End If
                End Select
            End Using
        End If
        ' Reached after a successful assignment, an empty ID or an unmatched ContactNo.
        DisplayContactNameAndButton()
    End Sub

    ''' <summary>
    ''' Any change reported by the contact list marks the whole record card as modified.
    ''' </summary>
    Private Sub TortenixContactList1_Modified() Handles TortenixContactList1.Modified
        Modified = True
    End Sub
#End Region


#Region "Declarations"

    Public Enum SearchType As Integer
        Pupil = 0
        PupilPayer = 1
        PupilAndPupilPayer = 2
        Parent = 3
        Contact = 4
    End Enum

    Private Delegate Sub dModifiedCallBack()
    Private Delegate Sub dRequestSaveCallBack()
    Private Delegate Sub dShowPopupMenu(ByVal Key As String)

#End Region

#Region "Form Level Procedures"

    ''' <summary>
    ''' AppointmentDisplayed makes this a one-time load: while the flag stays set, later calls
    ''' return without touching the panel.
    ''' </summary>
    Private Sub showAppointment()
        If TortenixGovAppointment1 Is Nothing Then Exit Sub
        If AppointmentDisplayed Then Exit Sub
        TortenixGovAppointment1.DisplaySchools(tblSchool.SchoolID)
        AppointmentDisplayed = True
    End Sub

    ''' <summary>
    ''' Same once-only pattern as showAppointment, keyed by PositionDisplayed.
    ''' </summary>
    Private Sub showPosition()
        If TortenixGovPosition1 Is Nothing Then Exit Sub
        If PositionDisplayed Then Exit Sub
        TortenixGovPosition1.Display(tblSchool.SchoolID)
        PositionDisplayed = True
    End Sub

    ''' <summary>
    ''' Setting Cancel keeps focus in the e-mail box until ValidEmailCheck accepts its text.
    ''' </summary>
    Private Sub txtEmail_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEmailAddress.Validating
        If Not CoreFunctions.ValidEmailCheck(txtEmailAddress.Text) Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The invoice group box follows the checkbox, so separate invoice details are visible only
    ''' while it is checked.
    ''' </summary>
    Private Sub chkUseDifferentInvoiceDetails_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseDifferentInvoiceDetails.CheckedChanged
        gbxInvoice.Visible = chkUseDifferentInvoiceDetails.Checked
    End Sub
#End Region


End Class
