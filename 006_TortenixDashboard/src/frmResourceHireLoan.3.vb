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
