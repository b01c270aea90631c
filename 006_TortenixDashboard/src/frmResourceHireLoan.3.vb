Imports Tortenix.Dashboard.ComboLookup
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Tortenix.Core
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject
Imports Tortenix.Insight
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions
Partial Public Class frmResourceHireLoan
    Inherits Tortenix.Dashboard.frmInputBase

    Public Overloads Sub Display(ByVal HireType As String, ByVal IsHire As Boolean, ByVal tblResource As tblResource, ByVal ResourcesMadeNonAvailableInMemoryList As List(Of Guid))

        m_ResourcesMadeNonAvailableInMemoryList = ResourcesMadeNonAvailableInMemoryList
        tblResourceHireLoan = New tblResourceHireLoan
        tblResourceHireLoan.HireType = HireType
        tblResourceHireLoan.IsHire = IsHire
        IsNewHire = True

        ' A resource still in the Added state has not been saved. The method stops here, but
        ' tblResourceHireLoan has already been replaced and IsNewHire set to True.
        If tblResource.ChangeTracker.State = ObjectState.Added Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please save this resource before attempting to create a hire.", "Resource")
            Exit Sub
        End If

        Dim tblResourceHireLoanRequirement As New tblResourceHireLoanRequirement
        tblResourceHireLoanRequirement.ResourceType = tblResource.ResourceType
        tblResourceHireLoan.tblResourceHireLoanRequirements.Add(tblResourceHireLoanRequirement)

        Dim tblResourceHireLoanAssignment As tblResourceHireLoanAssignment = New tblResourceHireLoanAssignment
        ' This matches the default set on dtpProvided, so the record and the screen agree.
        tblResourceHireLoanAssignment.DateProvided = Today

        'Set ResourceID, RefID and SerialNo
        tblResourceHireLoanAssignment.ResourceID = tblResource.ResourceID
        tblResourceHireLoanAssignment.RefID = tblResource.RefID
        tblResourceHireLoanAssignment.SerialNo = tblResource.SerialNo
        tblResourceHireLoanAssignment.HireType = HireType

        Using datalookup As New ResourceType(Common.ConnectionKey)
            Dim tblResourceType As tblResourceType = datalookup.GetResourceType(tblResource.ResourceType)
            tblResourceHireLoanAssignment.ResourceTypeDsc = tblResourceType.ResourceTypeDsc
        End Using

        ' The requirement defaults to the resource's own type.
        cbxRequirementResourceType.Value = tblResource.ResourceType
        chkRequirementResourceType.Checked = True

        tblResourceHireLoanRequirement.tblResourceHireLoanAssignments.Add(tblResourceHireLoanAssignment)
        ' The caller passes this list in, so the resource's ID is added to the caller's own list.
        ' The Contains check keeps each ID in it only once.
        If Not ResourcesMadeNonAvailableInMemoryList.Contains(tblResourceHireLoanAssignment.ResourceID) Then
            ResourcesMadeNonAvailableInMemoryList.Add(tblResourceHireLoanAssignment.ResourceID)
        End If
        setToolVisibility("New", False)
        RefreshSingleOrMultiResource()
        LayoutForm()
        SetDisplayTitle(HireType, IsHire)
        ' The same shared list is passed on, so the requirement control sees this resource as
        ' taken.
        TortenixResourceRequirement1.Display(tblResourceHireLoan, IsNewHire, m_ResourcesMadeNonAvailableInMemoryList)
        ' NewHireDisplaySetup branches on this value. With "R", a pupil loan gets the pupil
        ' search, a pupil hire gets the pupil-and-payer search, an "X" hire matches no card type,
        ' and the teacher lock below is skipped.
        m_RecordCardType = "R"

        Me.Show() ' need this show() here for below setup method to work

        ' Pending window messages, including user input, are handled here, before the setup works
        ' on the visible controls.
        Application.DoEvents()

        NewHireDisplaySetup(HireType, IsHire)

        ' check if for either the hirer/payer a VAT calculation is required
        CheckVATForMiravanCustomer(IsHire, HireType, tblResourceHireLoan.ContactID)

        ' The hire exists only in memory, so it is marked as a change that still needs saving.
        Modified = True
    End Sub

    ''' <summary>
    ''' A new hire or loan opened from the menu, with no record card behind it: the hirer, pupil,
    ''' payer and resource are all chosen on the form.
    ''' </summary>
    Public Overloads Sub Display(ByVal HireType As String, ByVal IsHire As Boolean)
        StandAlone = True
        Display(HireType, IsHire, Guid.Empty, New List(Of Guid), "")
    End Sub

    ''' <summary>
    ''' A new hire or loan opened from a record card. ContactID is the card's contact: the pupil on
    ''' a pupil card ("P"), the payer on a debtor card ("D"), else the hirer. For an "X" hire from a
    ''' pupil card ContactID is empty and PupilID names the pupil. The form is shown here; the
    ''' caller reads the hire back when the form closes.
    ''' </summary>
    Public Overloads Sub Display(ByVal HireType As String, ByVal IsHire As Boolean, ByVal ContactID As Guid, ByVal ResourcesMadeNonAvailableInMemoryList As List(Of Guid), ByVal RecordCardType As String, Optional ByVal PupilID As Guid = Nothing)

        m_ResourcesMadeNonAvailableInMemoryList = ResourcesMadeNonAvailableInMemoryList
        m_RecordCardType = RecordCardType
        m_ContactID = ContactID
        tblResourceHireLoan = New tblResourceHireLoan
        tblResourceHireLoan.HireType = HireType
        tblResourceHireLoan.IsHire = IsHire
        IsNewHire = True

        ' A new hire starts with one requirement, for the single resource the form assigns.
        tblResourceHireLoan.tblResourceHireLoanRequirements.Add(New tblResourceHireLoanRequirement)

        setToolVisibility("New", False)
        RefreshSingleOrMultiResource()
        LayoutForm()
        SetDisplayTitle(HireType, IsHire)
        TortenixResourceRequirement1.Display(tblResourceHireLoan, IsNewHire, m_ResourcesMadeNonAvailableInMemoryList)

        ' The card's pupil is the hire's pupil; NewHireDisplaySetup reads it to find the school of
        ' a pupil's school hire.
        If RecordCardType = "P" Then
            Dim CardPupilID As Guid = If(PupilID = Guid.Empty, ContactID, PupilID)
            Using datalookup As New Pupil(Common.ConnectionKey)
                Searchfrm_SearchComplete(datalookup.GetSinglePupilLookup(CardPupilID), Nothing)
            End Using
        End If

        Me.Show() ' need this show() here for below setup method to work

        Application.DoEvents()

        NewHireDisplaySetup(HireType, IsHire)

        ' The card's contact is the hirer, or the teacher on a teacher card.
        Select Case RecordCardType
            Case "S", "C", "G"
                tblResourceHireLoan.ContactID = ContactID
                cbxHirer.Value = ContactID
                cbxHirer.Enabled = False
            Case "T"
                tblResourceHireLoan.TeacherID = ContactID
                cbxTeacher.Value = ContactID
                If HireType = "T" Then
                    tblResourceHireLoan.ContactID = ContactID
                    cbxHirer.Value = ContactID
                    cbxHirer.Enabled = False
                End If
        End Select

        ' check if for either the hirer/payer a VAT calculation is required
        CheckVATForMiravanCustomer(IsHire, HireType, tblResourceHireLoan.ContactID)

        ' The hire exists only in memory, so it is marked as a change that still needs saving.
        Modified = True
    End Sub

    ''' <summary>
    ''' An existing hire or loan, given as a copy the caller keeps. The caller shows the form and,
    ''' when HasChanges is set, takes the copy in place of its original.
    ''' </summary>
    Public Overloads Sub Display(ByVal tblResourceHireLoan As tblResourceHireLoan, ByVal ResourcesMadeNonAvailableInMemoryList As List(Of Guid), ByVal RecordCardType As String)

        m_ResourcesMadeNonAvailableInMemoryList = ResourcesMadeNonAvailableInMemoryList
        m_RecordCardType = RecordCardType
        Me.tblResourceHireLoan = tblResourceHireLoan
        m_ContactID = tblResourceHireLoan.ContactID
        IsNewHire = False

        setToolVisibility("New", False)
        RefreshSingleOrMultiResource()
        LayoutForm()
        SetDisplayTitle(tblResourceHireLoan.HireType, tblResourceHireLoan.IsHire)
        TortenixResourceRequirement1.Display(tblResourceHireLoan, IsNewHire, m_ResourcesMadeNonAvailableInMemoryList)

        With tblResourceHireLoan
            dtpAgreementStarts.Value = .DateOfAgreement
            chkAgreementPrinted.Checked = .DatePrintHireAgreement.HasValue
            dtpPrintedAgreement.Value = .DatePrintHireAgreement
            chkAgreementSigned.Checked = .DateSignedHireAgreement.HasValue
            dtpSignedAgreement.Value = .DateSignedHireAgreement
            chkAgreementEndDate.Checked = .DateHireAgreementEnds.HasValue
            dtpAgreementEndDate.Value = .DateHireAgreementEnds
            txtHireLoanNotes.Text = .HireNotes
            cbxBillingType.Value = .BillingType
            chkTeacher.Checked = .TeacherID.HasValue
            cbxTeacher.Value = .TeacherID

            Select Case .HireType
                Case "S", "C", "G", "T"
                    cbxHirer.Value = .ContactID
                Case "X"
                    cbxHirer.Value = .ContactID
                    cbxHirer.Enabled = False
            End Select
            If .PupilID.HasValue Then
                Using datalookup As New Pupil(Common.ConnectionKey)
                    Dim PupilLKItem As dtoPupilLookup = datalookup.GetSinglePupilLookup(.PupilID.Value)
                    m_PupilID = .PupilID.Value
                    txtPupilSearch.Text = PupilLKItem.FirstName & " " & PupilLKItem.LastName & vbNewLine &
                        PupilLKItem.AddressLine1 & vbNewLine & PupilLKItem.AddressLine2 & vbNewLine & PupilLKItem.Town & vbNewLine & PupilLKItem.County & vbNewLine & PupilLKItem.PostCode
                End Using
            End If
            If .Debtor.HasValue Then
                Using dataLookup As New Contact(Common.ConnectionKey)
                    Dim tblContact As tblContact = dataLookup.GetContact(.Debtor.Value)
                    SetPayerText(tblContact.NameAndAddress, tblContact.Name)
                End Using
            End If
        End With

        If m_RecordCardType = "T" Then
            chkTeacher.Enabled = False
            cbxTeacher.Enabled = False
        End If

        CheckVATForMiravanCustomer(tblResourceHireLoan.IsHire, tblResourceHireLoan.HireType, tblResourceHireLoan.ContactID)

        ' Filling the controls is no change of the user's.
        HasChanges = False
        Modified = False
    End Sub

    ''' <summary>
    ''' Shows the parts of the form the hire type asks for: pupil for "P" and "X", payer for a pupil
    ''' hire, the hirer list for the other types, and the charge details for hires only. Loads the
    ''' lists the form's combos choose from.
    ''' </summary>
    Private Sub LayoutForm()
        Dim HireType As String = tblResourceHireLoan.HireType
        Dim IsHire As Boolean = tblResourceHireLoan.IsHire

        ' The group that NewHireDisplaySetup hides for a pupil's hire.
        m_ContainerToolbarsManager = tbResourceHireLoan
        If Not m_ContainerToolbarsManager.Ribbon.Tabs("Home").Groups.Exists("HireLoan_MultipleResources") Then
            m_ContainerToolbarsManager.Ribbon.Tabs("Home").Groups.Add(New Infragistics.Win.UltraWinToolbars.RibbonGroup("HireLoan_MultipleResources", "Multiple Resources"))
        End If

        If Not m_Initialised Then
            LookupBillingType(cbxBillingType)
            LookupActivityRate(cbxActivityRate, "H", False)
            LookupRemission(cbxRemission)
            LookupResourceType(cbxRequirementResourceType, False)
            LookupTeacher(cbxTeacher)
            m_Initialised = True
        End If

        Select Case HireType
            Case "P"
                gbxPupilDetails.Visible = True
                btnSelectPupil.Visible = True
                gbxPayerDetails.Visible = IsHire
                btnSelectPayer.Visible = IsHire
                pnlHirer.Visible = False
            Case "X"
                gbxPupilDetails.Visible = True
                btnSelectPupil.Visible = True
                gbxPayerDetails.Visible = False
                btnSelectPayer.Visible = False
                pnlHirer.Visible = True
                lblHirer.Text = "School:"
                LookupSchool(cbxHirer, False)
            Case Else
                gbxPupilDetails.Visible = False
                btnSelectPupil.Visible = False
                gbxPayerDetails.Visible = False
                btnSelectPayer.Visible = False
                pnlHirer.Visible = True
                Select Case HireType
                    Case "S"
                        lblHirer.Text = "School:"
                        LookupSchool(cbxHirer, False)
                    Case "C"
                        lblHirer.Text = "Centre:"
                        LookupCentre(cbxHirer)
                    Case "G"
                        lblHirer.Text = "Group:"
                        LookupGroup(cbxHirer)
                    Case "T"
                        lblHirer.Text = "Teacher:"
                        LookupTeacher(cbxHirer)
                End Select
        End Select

        ' Billing type, charge and remission apply to hires only.
        gbxHireDetails.Visible = IsHire
        cbxRemission.Visible = chkRemission.Checked
        cbxTeacher.Enabled = chkTeacher.Checked

        DoSingleOrMultiResourceLayout()
    End Sub

    ''' <summary>
    ''' A hire of more than one resource, or of more than one requirement, is edited in the
    ''' requirement grids; a hire of one resource in the single-resource fields, which are filled
    ''' here from its one assignment.
    ''' </summary>
    Private Sub RefreshSingleOrMultiResource()
        Dim Requirements = tblResourceHireLoan.tblResourceHireLoanRequirements
        IsMultiResourceHire = Requirements.Count > 1 OrElse Requirements.Any(Function(O) O.Quantity > 1 OrElse O.tblResourceHireLoanAssignments.Count > 1)

        If IsMultiResourceHire Then Exit Sub

        Dim Requirement As tblResourceHireLoanRequirement = Requirements.FirstOrDefault
        Dim Assignment As tblResourceHireLoanAssignment = Nothing
        If Requirement IsNot Nothing Then
            Assignment = Requirement.tblResourceHireLoanAssignments.FirstOrDefault
            cbxActivityRate.Value = Requirement.ActivityRate
            If Requirement.ResourceType.HasValue Then
                cbxRequirementResourceType.Value = Requirement.ResourceType
                chkRequirementResourceType.Checked = True
            End If
        End If

        If Assignment Is Nothing Then
            txtResourceType.Text = ""
            txtResourceRefID.Text = ""
            txtResourceSerialNo.Text = ""
        Else
            txtResourceType.Text = Assignment.ResourceTypeDsc
            txtResourceRefID.Text = Assignment.RefID
            txtResourceSerialNo.Text = Assignment.SerialNo
            dtpProvided.Value = Assignment.DateProvided
            chkReturnDue.Checked = Assignment.DateReturnDue.HasValue
            dtpReturnDue.Value = Assignment.DateReturnDue
            chkDateReturned.Checked = Assignment.DateReturned.HasValue
            dtpDateReturned.Value = Assignment.DateReturned
        End If
    End Sub

    ''' <summary>
    ''' Shows the requirement grids for a multiple-resource hire, the single-resource fields
    ''' otherwise.
    ''' </summary>
    Private Sub DoSingleOrMultiResourceLayout()
        TortenixResourceRequirement1.IsMultiResourceHire = m_IsMultiResourceHire
        TortenixResourceRequirement1.Visible = m_IsMultiResourceHire
        pnlResourceDetails.Visible = Not m_IsMultiResourceHire
        chkRequirementResourceType.Visible = Not m_IsMultiResourceHire
        cbxRequirementResourceType.Visible = Not m_IsMultiResourceHire
        ' The charge of a multiple-resource hire is set per requirement in the grid.
        lblActivityRate.Visible = Not m_IsMultiResourceHire
        cbxActivityRate.Visible = Not m_IsMultiResourceHire
        lblLastReturnDueLabel.Visible = m_IsMultiResourceHire
        lblLastReturnDue.Visible = m_IsMultiResourceHire
    End Sub

    ''' <summary>
    ''' Names the screen after the hirer and whether it is a hire or a loan, e.g. "Pupil Hire",
    ''' "School Loan for Pupil".
    ''' </summary>
    Private Sub SetDisplayTitle(ByVal HireType As String, ByVal IsHire As Boolean)
        Dim HireOrLoan As String = If(IsHire, "Hire", "Loan")
        Select Case HireType
            Case "P"
                Text = "Pupil " & HireOrLoan
            Case "S"
                Text = "School " & HireOrLoan
            Case "X"
                Text = "School " & HireOrLoan & " for Pupil"
            Case "C"
                Text = "Centre " & HireOrLoan
            Case "G"
                Text = "Group " & HireOrLoan
            Case "T"
                Text = "Teacher " & HireOrLoan
            Case Else
                Text = "Resource Hire / Loan"
        End Select
        lblHireType.Text = Text
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' The VAT box is offered for hires only, and only where the finance parameters name a VAT
    ''' code to charge; loans carry no charge.
    ''' </summary>
    Private Sub CheckVATForMiravanCustomer(ByVal IsHire As Boolean, ByVal HireType As String, ByVal ContactID As Guid)
        m_chkVATVisible = IsHire AndAlso ParameterFinance.tblParameterFinance(Common.ConnectionKey).VATCode.HasValue
        chkVAT.Visible = m_chkVATVisible
    End Sub

    Private Sub TortenixResourceRequirement1_LastReturnDueTextChanged(ByVal LastReturnDueText As String) Handles TortenixResourceRequirement1.LastReturnDueTextChanged
        lblLastReturnDue.Text = LastReturnDueText
    End Sub

    Private Sub TortenixResourceRequirement1_Modified() Handles TortenixResourceRequirement1.Modified
        HasChanges = True
        Modified = True
    End Sub

    Private Sub tbResourceHireLoan_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbResourceHireLoan.ToolClick
        Select Case e.Tool.Key
            Case "SelectPupil"
                btnSelectPupil_Click(sender, EventArgs.Empty)
            Case "SelectPayer"
                btnSelectPayer_Click(sender, EventArgs.Empty)
        End Select
    End Sub

    ''' <summary>
    ''' This picks the hirer or payer lookup for the hire type: P, S, X, C, G or T. Any other type
    ''' only gets the default dates.
    ''' </summary>
    Private Sub NewHireDisplaySetup(ByVal HireType As String, ByVal IsHire As Boolean)

        Dim Searchfrm As New frmSearch()

        ' A new search form and handler are created on every call.
        AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete

        Select Case HireType

            'Pupil
            Case "P"

                ' Pupil hires and pupil-and-school hires hide the multiple-resources ribbon group.
                m_ContainerToolbarsManager.Ribbon.Tabs("Home").Groups("HireLoan_MultipleResources").Visible = False

                If m_RecordCardType = "D" Then
                    Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)

                    'Only populate the payer if this is a new hire
                    Dim tblContact As New tblContact
                    Using dataLookup As New Contact(Common.ConnectionKey)
                        tblContact = dataLookup.GetContact(m_ContactID)
                    End Using

                    ' An existing hire keeps its stored payer.
                    If (IsNewHire) Then
                        SetPayerText(tblContact.NameAndAddress, tblContact.Name)
                        tblResourceHireLoan.Debtor = tblContact.ContactID
                    End If

                ElseIf Not IsHire And m_RecordCardType <> "P" Then
                    Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)

                ElseIf m_RecordCardType = "P" And IsHire Then
                    Dim Pupil As Tortenix.DataObject.dtoPupilLookup
                    Using datalookup As New Pupil(Common.ConnectionKey)
                        Pupil = datalookup.GetSinglePupilLookup(m_ContactID)
                        Searchfrm.Display(frmSearch.SearchType.PupilPayer, Pupil, False)
                    End Using

                ElseIf m_RecordCardType <> "P" Then
                    Searchfrm.Display(frmSearch.SearchType.PupilAndPupilPayer, False, False)
                End If

                CheckVATForMiravanCustomer(IsHire, "P", tblResourceHireLoan.ContactID)

                'School
            Case "S"
                LookupSchool(cbxHirer, False)

            Case "X"

                m_ContainerToolbarsManager.Ribbon.Tabs("Home").Groups("HireLoan_MultipleResources").Visible = False

                LookupSchool(cbxHirer, False)
                Select Case m_RecordCardType

                    Case ""
                        Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)

                    Case "P"
                        Using dataLookup As New Pupil(Common.ConnectionKey)
                            ' With no contact chosen yet, there is no pupil to find a school from.
                            If tblResourceHireLoan.ContactID <> Guid.Empty Then
                                cbxHirer.Value = dataLookup.GetPupilSchoolByPupil(tblResourceHireLoan.ContactID).SchoolID
                            End If
                        End Using
                    Case "S"
                        'if we go from school to pupilandschool, we only need to set school to not enabled.
                        cbxHirer.Enabled = False
                        ' A new hire leaves the school for the user to pick. An existing hire
                        ' shows the school of its pupil.
                        If Not IsNewHire AndAlso tblResourceHireLoan.PupilID.HasValue Then
                            Using dataLookup As New Pupil(Common.ConnectionKey)
                                cbxHirer.Value = dataLookup.GetPupilSchoolByPupil(tblResourceHireLoan.PupilID.Value).SchoolID
                            End Using
                        End If
                End Select

                'Centre
            Case "C"
                LookupCentre(cbxHirer)

                'Group
            Case "G"
                LookupGroup(cbxHirer)

                'Teacher
            Case "T"
                LookupTeacher(cbxTeacher)

        End Select

        If m_RecordCardType = "T" Then
            chkTeacher.Checked = True
            chkTeacher.Enabled = False
            cbxTeacher.Enabled = False
        End If

        ' The agreement start and provided dates default to today. The return and agreement dates
        ' start empty.
        dtpAgreementStarts.Value = Now.Date
        dtpProvided.Value = Today
        dtpReturnDue.Value = Nothing
        dtpDateReturned.Value = Nothing
        dtpAgreementEndDate.Value = Nothing
        dtpSignedAgreement.Value = Nothing
        dtpAgreementEndDate.Value = Nothing
    End Sub

End Class
