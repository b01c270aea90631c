''' <summary>
''' A dialog that creates or edits one event delegate record by pairing a pupil with a paying debtor
''' for a given event schedule. The caller opens it through one of two Display overloads. The Guid
''' overload starts a fresh tracked record and launches a combined pupil-and-payer search. The
''' record overload reloads the stored pupil and debtor details from the database. Search results
''' and database lookups both fill the same private pupil and payer fields and the name and address
''' text boxes. UpdateOK copies those fields onto the record and raises RowModified so the caller
''' can act on it.
''' </summary>
Public Class frmEventDelegate
    Inherits frmInputBase

    Public Enum SearchType
        Pupil = 0
        PupilPayer = 1
        PupilAndPupilPayer = 2
    End Enum
    ''' <summary>
    ''' Raised only by UpdateOK, after validation passes, with the same object held in
    ''' m_tblEventDelegate, so listeners see the pupil and payer values already copied onto it.
    ''' </summary>
    Protected Friend Event RowModified(ByVal tblEventDelegate As Tortenix.DataObject.Models.tblEventDelegate)

    ''' <summary>
    ''' The record being edited; the Guid Display overload and ClearForm replace it with a new
    ''' tracked instance, while the record overload takes the caller's object as given.
    ''' </summary>
    Private m_tblEventDelegate As Tortenix.DataObject.Models.tblEventDelegate
    ''' <summary>
    ''' Remembered so ClearForm can stamp the same schedule onto each replacement record.
    ''' </summary>
    Private m_EventScheduleID As Guid
    ''' <summary>
    ''' Guid.Empty means no pupil has been chosen, and UpdateOK refuses to save in that case.
    ''' </summary>
    Private m_PupilId As Guid
    Private m_PupilFirstName As String
    Private m_PupilLastName As String
    ''' <summary>
    ''' Nothing and Guid.Empty both count as no payer, because UpdateOK tests GetValueOrDefault.
    ''' </summary>
    Private m_Debtor As Nullable(Of Guid)
    ''' <summary>
    ''' Holds the payer name in display form: an organisation's contact name, or title, first and
    ''' last name joined by spaces for an individual.
    ''' </summary>
    Private m_PayerName As String
    Private WithEvents Searchfrm As frmSearch

    Private Delegate Sub dSearchComplete(ByVal PupilLKItem As Tortenix.DataObject.dtoPupilLookup, ByVal PupilPayerLKItem As Tortenix.DataObject.dtoDebtorLookup)

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EventDelegate"
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FormDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

    Public Overloads Sub Display(ByVal EventScheduleID As Guid)
        m_EventScheduleID = EventScheduleID

        m_tblEventDelegate = New Tortenix.DataObject.Models.tblEventDelegate
        m_tblEventDelegate.StartTrackingAll()
        m_tblEventDelegate.EventSchedule = m_EventScheduleID
        SetFormLayout()
        Modified = False

        ' Launches a pupil-and-payer search so a new delegate starts with a selection; its
        ' SearchCompleted handler fills both halves of the form.
        Dim Searchfrm As New frmSearch
        AddHandler Searchfrm.SearchCompleted, AddressOf Me.Searchfrm_SearchComplete
        Searchfrm.Display(frmSearch.SearchType.PupilAndPupilPayer, True, False)
        ' ShowDialog blocks the caller until this form closes.
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Populates the form from the stored ContactID and Payer rather than from any cached names on
    ''' the record.
    ''' </summary>
    Public Overloads Sub Display(ByVal tblEventDelegate As Tortenix.DataObject.Models.tblEventDelegate)
        m_EventScheduleID = tblEventDelegate.EventSchedule
        m_tblEventDelegate = tblEventDelegate
        SetFormLayout()
        DisplayPupilAndPayerDetails()
        ' DisplayPupilAndPayerDetails ends by setting Modified to True, so this reset must come
        ' after it or an untouched edit would look changed.
        Modified = False
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Resets every selection field and text box, builds a fresh tracked record on the remembered
    ''' schedule, and reopens the combined search. Any exception in these steps makes it return
    ''' False.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean
        Try
            m_PupilId = Guid.Empty
            m_PupilFirstName = ""
            m_PupilLastName = ""
            txtPupilName.Text = ""
            txtPupilAddress.Text = ""
            m_Debtor = Nothing
            m_PayerName = ""
            txtPayerName.Text = ""
            txtPayerAddress.Text = ""

            m_tblEventDelegate = New Tortenix.DataObject.Models.tblEventDelegate
            m_tblEventDelegate.StartTrackingAll()
            m_tblEventDelegate.EventSchedule = m_EventScheduleID
            Modified = False

            Dim Searchfrm As New frmSearch
            AddHandler Searchfrm.SearchCompleted, AddressOf Me.Searchfrm_SearchComplete
            Searchfrm.Display(frmSearch.SearchType.PupilAndPupilPayer, False, False)

            Return True

        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Example: a pupil is chosen but m_Debtor is Nothing, so GetValueOrDefault gives Guid.Empty.
    ''' The debtor message is shown, False is returned, and the record is left untouched.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        If m_PupilId = Guid.Empty Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select the pupil", "Event Delegate")
            Return False
        ElseIf m_Debtor.GetValueOrDefault() = Guid.Empty Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select the debtor", "Event Delegate")
            Return False
        Else
            m_tblEventDelegate.ContactID = m_PupilId
            ' The stored pupil name is first and last name joined by one space.
            m_tblEventDelegate.PupilName = m_PupilFirstName & " " & m_PupilLastName
            ' Reading Value cannot meet Nothing here, because Nothing would have failed the debtor
            ' check above.
            m_tblEventDelegate.Payer = m_Debtor.Value
            m_tblEventDelegate.DebtorName = m_PayerName
            RaiseEvent RowModified(m_tblEventDelegate)
            ' Cleared only after the event, so listeners run while the form still counts as
            ' modified.
            Modified = False
            Return True
        End If
    End Function

    ''' <summary>
    ''' Loads the pupil by ContactID and the debtor by Payer, each through its own short-lived
    ''' connection. A Nothing result leaves that half of the form as it was.
    ''' </summary>
    Private Sub DisplayPupilAndPayerDetails()
        Dim PupilDetails As New DataObject.Models.tblPupil

        Using Pupil As New Pupil(CoreV4.Common.ConnectionKey)
            PupilDetails = Pupil.GetPupilWithContact(m_tblEventDelegate.ContactID)
        End Using
        If Not PupilDetails Is Nothing Then
            m_PupilId = PupilDetails.PupilId
            m_PupilFirstName = PupilDetails.tblContact.FirstName
            m_PupilLastName = PupilDetails.tblContact.LastName
            txtPupilName.Text = PupilDetails.tblContact.FirstName & " " & PupilDetails.tblContact.LastName

            ' Empty parts are skipped and each kept part is followed by CRLF. For example, only
            ' Town and PostCode set gives two lines plus a trailing line break.
            Dim PupilAddress As New System.Text.StringBuilder
            If PupilDetails.tblContact.AddressLine1 <> "" Then PupilAddress.Append(PupilDetails.tblContact.AddressLine1 & vbCrLf)
            If PupilDetails.tblContact.AddressLine2 <> "" Then PupilAddress.Append(PupilDetails.tblContact.AddressLine2 & vbCrLf)
            If PupilDetails.tblContact.Town <> "" Then PupilAddress.Append(PupilDetails.tblContact.Town & vbCrLf)
            If PupilDetails.tblContact.County <> "" Then PupilAddress.Append(PupilDetails.tblContact.County & vbCrLf)
            If PupilDetails.tblContact.PostCode <> "" Then PupilAddress.Append(PupilDetails.tblContact.PostCode & vbCrLf)
            txtPupilAddress.Text = PupilAddress.ToString
        End If

        Dim PayerDetails As New DataObject.Models.tblDebtor
        Using Debtor As New Debtor(CoreV4.Common.ConnectionKey)
            PayerDetails = Debtor.GetDebtorWithContact(m_tblEventDelegate.Payer)
        End Using
        If Not PayerDetails Is Nothing Then
            m_Debtor = PayerDetails.Debtor
            ' The Individual flag picks the name form: organisations use ContactName, and
            ' individuals use title, first and last name.
            If Not PayerDetails.tblContactByDebtor.Individual Then
                m_PayerName = PayerDetails.tblContactByDebtor.ContactName
            Else
                m_PayerName = PayerDetails.tblContactByDebtor.Title & " " & PayerDetails.tblContactByDebtor.FirstName & " " & PayerDetails.tblContactByDebtor.LastName
            End If
            txtPayerName.Text = m_PayerName

            Dim PayerAddress As New System.Text.StringBuilder
            If PayerDetails.tblContactByDebtor.AddressLine1 <> "" Then PayerAddress.Append(PayerDetails.tblContactByDebtor.AddressLine1 & vbCrLf)
            If PayerDetails.tblContactByDebtor.AddressLine2 <> "" Then PayerAddress.Append(PayerDetails.tblContactByDebtor.AddressLine2 & vbCrLf)
            If PayerDetails.tblContactByDebtor.Town <> "" Then PayerAddress.Append(PayerDetails.tblContactByDebtor.Town & vbCrLf)
            If PayerDetails.tblContactByDebtor.County <> "" Then PayerAddress.Append(PayerDetails.tblContactByDebtor.County & vbCrLf)
            If PayerDetails.tblContactByDebtor.PostCode <> "" Then PayerAddress.Append(PayerDetails.tblContactByDebtor.PostCode & vbCrLf)
            txtPayerAddress.Text = PayerAddress.ToString
        End If
        ' Set to True whether or not either lookup found anything; the record Display overload
        ' resets it afterwards.
        Modified = True
    End Sub

    ''' <summary>
    ''' Opens a payer-only search. Results still arrive through the shared handler, which applies
    ''' only the arguments that are not Nothing.
    ''' </summary>
    Private Sub btnFindPayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPayer.Click
        Searchfrm = New frmSearch
        AddHandler Searchfrm.SearchCompleted, AddressOf Me.Searchfrm_SearchComplete
        Searchfrm.Display(frmSearch.SearchType.PupilPayer, True, False)
    End Sub

    Private Sub btnFindPupil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPupil.Click
        Searchfrm = New frmSearch
        AddHandler Searchfrm.SearchCompleted, AddressOf Me.Searchfrm_SearchComplete
        Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)
    End Sub

    ''' <summary>
    ''' Shared by every search. Each argument that is not Nothing overwrites its own half of the
    ''' form, so a payer-only search keeps the pupil already chosen.
    ''' </summary>
    Private Sub Searchfrm_SearchComplete(ByVal PupilLKItem As DataObject.dtoPupilLookup, ByVal PupilPayerLKItem As DataObject.dtoDebtorLookup)
        If Not PupilLKItem Is Nothing Then
            ' Requires the lookup's nullable ID to hold a value.
            m_PupilId = PupilLKItem.ID.Value
            m_PupilFirstName = PupilLKItem.FirstName
            m_PupilLastName = PupilLKItem.LastName
            txtPupilName.Text = PupilLKItem.FirstName & " " & PupilLKItem.LastName

            Dim PupilAddress As New System.Text.StringBuilder
            If PupilLKItem.AddressLine1 <> "" Then PupilAddress.Append(PupilLKItem.AddressLine1 & vbCrLf)
            If PupilLKItem.AddressLine2 <> "" Then PupilAddress.Append(PupilLKItem.AddressLine2 & vbCrLf)
            If PupilLKItem.Town <> "" Then PupilAddress.Append(PupilLKItem.Town & vbCrLf)
            If PupilLKItem.County <> "" Then PupilAddress.Append(PupilLKItem.County & vbCrLf)
            If PupilLKItem.PostCode <> "" Then PupilAddress.Append(PupilLKItem.PostCode & vbCrLf)
            txtPupilAddress.Text = PupilAddress.ToString
        End If

        If Not PupilPayerLKItem Is Nothing Then
            ' Whatever ID the lookup carries is stored as-is and checked later by UpdateOK.
            m_Debtor = PupilPayerLKItem.ID
            If Not PupilPayerLKItem.Individual Then
                m_PayerName = PupilPayerLKItem.ContactName
            Else
                m_PayerName = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName
            End If
            txtPayerName.Text = m_PayerName

            Dim PayerAddress As New System.Text.StringBuilder
            If PupilPayerLKItem.AddressLine1 <> "" Then PayerAddress.Append(PupilPayerLKItem.AddressLine1 & vbCrLf)
            If PupilPayerLKItem.AddressLine2 <> "" Then PayerAddress.Append(PupilPayerLKItem.AddressLine2 & vbCrLf)
            If PupilPayerLKItem.Town <> "" Then PayerAddress.Append(PupilPayerLKItem.Town & vbCrLf)
            If PupilPayerLKItem.County <> "" Then PayerAddress.Append(PupilPayerLKItem.County & vbCrLf)
            If PupilPayerLKItem.PostCode <> "" Then PayerAddress.Append(PupilPayerLKItem.PostCode & vbCrLf)
            txtPayerAddress.Text = PayerAddress.ToString
        End If
        ' Marks the form modified even when both arguments were Nothing.
        Modified = True
    End Sub

    ''' <summary>
    ''' Shows the payer panel and clears Modified; both Display overloads call it before filling any
    ''' data.
    ''' </summary>
    Private Sub SetFormLayout()
        pnlPayer.Visible = True
        Modified = False
    End Sub

    Private Sub chkDirectDebit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
End Class
