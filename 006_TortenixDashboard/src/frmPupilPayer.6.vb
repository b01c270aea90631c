' Assigns, opens or clears three contact slots (primary, secondary, third) on the payer's debtor
' record. Each slot's editor buttons open the existing contact for editing or, if the slot is
' empty, open a contact search. Each form reports back through a slot-specific handler, and every
' handler calls UpdateDebtorWithContact with a slot number from 1 to 3. That method rejects a
' contact already held in another slot, stores the ID, attaches the loaded contact and refreshes
' the display. Clearing a slot skips that method and sets Modified directly.
Imports Tortenix.DataObject.Models
Imports Infragistics.Win
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmPupilPayer
  Inherits frmRecordCardBase


#Region "Variable Declatations"
#End Region

  Private Sub txtPrimaryContact_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtPrimaryContact.EditorButtonClick
    Select Case e.Button.Key
      Case "Edit"
        Dim frmPayer As frmCRMContact
        ' With a contact in the slot, Edit opens it in the contact form; with an empty slot the
        ' same button opens a contact search, so one button covers both editing and picking.
        If Not tblDebtor.PrimaryContactID Is Nothing Then
          frmPayer = New frmCRMContact
          ' The handler is tied to this slot, so a save from the contact form writes back only to
          ' the primary slot.
          AddHandler frmPayer.DebtorContactSave, AddressOf Debtorfrm_PrimaryContactUpdated
          frmPayer.Display(formDisplayType.Edit, CType(tblDebtor.PrimaryContactID, Guid), "")
        Else
          Dim frmSearch As New frmSearch
          AddHandler frmSearch.ContactSearchCompleted, AddressOf Searchfrm_ContactSearchCompletePrimaryContact
          frmSearch.Display(frmSearch.SearchType.Contact, tblDebtor, False)
        End If

      Case "Delete"
        ' Clearing needs no duplicate check, so it does not go through UpdateDebtorWithContact; it
        ' flags the change and refreshes the display itself.
        tblDebtor.PrimaryContactID = Nothing
        Modified = True
        DisplayContactNameAndButton()
    End Select
  End Sub

  Private Sub txtSecondaryContact_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtSecondaryContact.EditorButtonClick
    Select Case e.Button.Key
      Case "Edit"
        Dim frmPayer As frmCRMContact
        ' Same flow as the primary slot, routed to the secondary-slot handlers.
        If Not tblDebtor.SecondaryContactID Is Nothing Then
          frmPayer = New frmCRMContact
          AddHandler frmPayer.DebtorContactSave, AddressOf Debtorfrm_SecondaryContactUpdated
          frmPayer.Display(formDisplayType.Edit, CType(tblDebtor.SecondaryContactID, Guid), "")
        Else
          Dim frmSearch As New frmSearch
          AddHandler frmSearch.ContactSearchCompleted, AddressOf Searchfrm_ContactSearchCompleteSecondaryContact
          frmSearch.Display(frmSearch.SearchType.Contact, tblDebtor, False)
        End If

      Case "Delete"
        tblDebtor.SecondaryContactID = Nothing
        Modified = True
        DisplayContactNameAndButton()
    End Select
  End Sub

  Private Sub txtThirdContact_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtThirdContact.EditorButtonClick
    Select Case e.Button.Key
      Case "Edit"
        Dim frmPayer As frmCRMContact
        ' Same flow as the primary slot, routed to the third-slot handlers.
        If Not tblDebtor.ThirdContactID Is Nothing Then
          frmPayer = New frmCRMContact
          AddHandler frmPayer.DebtorContactSave, AddressOf Debtorfrm_ThirdContactUpdated
          frmPayer.Display(formDisplayType.Edit, CType(tblDebtor.ThirdContactID, Guid), "")
        Else
          Dim frmSearch As New frmSearch
          AddHandler frmSearch.ContactSearchCompleted, AddressOf Searchfrm_ContactSearchCompleteThirdContact
          frmSearch.Display(frmSearch.SearchType.Contact, tblDebtor, False)
        End If

      Case "Delete"
        tblDebtor.ThirdContactID = Nothing
        Modified = True
        DisplayContactNameAndButton()
    End Select
  End Sub

  ''' <summary>
  ''' A search result is a new choice for the slot, so the form is flagged as modified once the
  ''' assignment call returns.
  ''' </summary>
  Private Sub Searchfrm_ContactSearchCompletePrimaryContact(ContactLKObject As dtoContactLookup)
    UpdateDebtorWithContact(ContactLKObject.ID.Value, 1)
    Modified = True
  End Sub

  Private Sub Searchfrm_ContactSearchCompleteSecondaryContact(ContactLKObject As dtoContactLookup)
    UpdateDebtorWithContact(ContactLKObject.ID.Value, 2)
    Modified = True
  End Sub

  Private Sub Searchfrm_ContactSearchCompleteThirdContact(ContactLKObject As dtoContactLookup)
    UpdateDebtorWithContact(ContactLKObject.ID.Value, 3)
    Modified = True
  End Sub


  ''' <summary>
  ''' Runs after the contact form saves and re-attaches the saved contact to the slot; unlike the
  ''' search handlers, it leaves Modified unchanged.
  ''' </summary>
  Private Sub Debtorfrm_PrimaryContactUpdated(tblContact As tblContact)
    UpdateDebtorWithContact(tblContact.ContactID, 1)
  End Sub

  Private Sub Debtorfrm_SecondaryContactUpdated(tblContact As tblContact)
    UpdateDebtorWithContact(tblContact.ContactID, 2)
  End Sub

  Private Sub Debtorfrm_ThirdContactUpdated(tblContact As tblContact)
    UpdateDebtorWithContact(tblContact.ContactID, 3)
  End Sub

  ''' <summary>
  ''' ContactNo selects the slot: 1 primary, 2 secondary, 3 third. Any other number changes nothing
  ''' but still refreshes the display.
  ''' </summary>
  Private Sub UpdateDebtorWithContact(ContactID As Guid, ContactNo As Integer)
    ' For a Guid, Nothing is Guid.Empty, so an empty ID skips assignment and only refreshes the
    ' display.
    If ContactID <> Nothing Then
      Using BL As New Contact(Common.ConnectionKey)

        Select Case ContactNo
          Case 1    'primary contact
            ' An empty slot never counts as a clash. Example: secondary empty and third = B;
            ' assigning B as primary passes the first test, fails the second, and shows the
            ' message.
            If (ContactID <> tblDebtor.SecondaryContactID OrElse tblDebtor.SecondaryContactID Is Nothing) AndAlso
              (ContactID <> tblDebtor.ThirdContactID OrElse tblDebtor.ThirdContactID Is Nothing) Then

              ' The ID is set while tracking is still on. The loaded contact is attached only
              ' between the paired Stop/StartTrackingAll calls, and the two objects resume
              ' tracking in reverse order.
              tblDebtor.PrimaryContactID = ContactID
              tblDebtor.StopTrackingAll
              Dim obj As tblContact = BL.GetContact(ContactID)
              obj.StopTrackingAll
              tblDebtor.tblContactByPrimaryContactID = obj
              obj.StartTrackingAll
              tblDebtor.StartTrackingAll
            Else
              CoreFunctions.ShowMessage("Primary Contact can not be the same as either Secondary Contact or Third Contact", "Debtor Contacts")
              ' Leaving here keeps the slot unchanged and skips the display refresh; the Using
              ' block still disposes BL.
              Exit Sub
            End If
          Case 2    'Secondary contact
            If (ContactID <> tblDebtor.PrimaryContactID OrElse tblDebtor.PrimaryContactID Is Nothing) AndAlso
              (ContactID <> tblDebtor.ThirdContactID OrElse tblDebtor.ThirdContactID Is Nothing) Then

              tblDebtor.SecondaryContactID = ContactID
              tblDebtor.StopTrackingAll
              Dim obj As tblContact = BL.GetContact(ContactID)
              obj.StopTrackingAll
              tblDebtor.tblContactBySecondaryContactID = obj
              obj.StartTrackingAll
              tblDebtor.StartTrackingAll
            Else
              CoreFunctions.ShowMessage("Secondary Contact can not be the same as either Primary Contact or Third Contact", "Debtor Contacts")
              Exit Sub
            End If
          Case 3    'Third contact
            If (ContactID <> tblDebtor.PrimaryContactID OrElse tblDebtor.PrimaryContactID Is Nothing) AndAlso
              (ContactID <> tblDebtor.SecondaryContactID OrElse tblDebtor.SecondaryContactID Is Nothing) Then

              tblDebtor.ThirdContactID = ContactID
              tblDebtor.StopTrackingAll
              Dim obj As tblContact = BL.GetContact(ContactID)
              obj.StopTrackingAll
              tblDebtor.tblContactByThirdContactID = obj
              obj.StartTrackingAll
              tblDebtor.StartTrackingAll
            Else
              CoreFunctions.ShowMessage("Third Contact can not be the same as either Primary Contact or Secondary Contact", "Debtor Contacts")
              Exit Sub
            End If
        End Select
      End Using

    End If
    ' Reached after a successful assignment or an empty ID, so the shown names and buttons follow
    ' the current slot IDs.
    DisplayContactNameAndButton()
  End Sub

#Region " Delegates "

  ''' <summary>
  ''' The first delegate passes the debtor record, and dShowPopupMenu passes a key string; the rest
  ''' take no arguments.
  ''' </summary>
  Protected Friend Delegate Sub PayerChangeCompleteEventHandler(ByVal tblDebtor As tblDebtor)

  Public Delegate Sub UpdateContactEventHandler()

  Private Delegate Sub dModifiedCallBack()

  Private Delegate Sub dRequestRefresh()

  Private Delegate Sub dRequestSaveCallBack()

  Private Delegate Sub dShowPopupMenu(ByVal Key As String)

#End Region

End Class
