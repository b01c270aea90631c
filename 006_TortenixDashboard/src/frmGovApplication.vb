Imports Tortenix.Core
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject

''' <summary>
''' Form to create and Edit a Governor Application
''' </summary>
Public Class frmGovApplication
    Inherits frmEditBase

    ''' <summary>
    ''' Raised from ApplyChanges with the updated application, just before the form closes.
    ''' </summary>
    Public Event ChangesBeingApplied(ByVal sender As Object, ByVal e As GovApplication_EventArgs)
    Private m_tblGovApplication As Tortenix.DataObject.Models.tblGovApplication


    ''' <summary>
    ''' Set the function key to be used for security
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        ' Key the base form uses for this dialog's security check.
        m_FunctionKey = "GovApplication"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Add Handlers"

    ''' <summary>
    ''' Called only after Display, so loading a record into the controls does not mark the form as
    ''' modified.
    ''' </summary>
    Private Sub AddHandlers()

        AddHandler txtNotes.TextChanged, AddressOf FormDataChanged
        AddHandler chkChildOfSchoolAge.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkDateReferred.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkSchool.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkSchoolReferred.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkSchoolType.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkSupportingInformation.CheckedChanged, AddressOf FormDataChanged
        AddHandler cbxSchool.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxSchoolReferred.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxSchoolType.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpReferredDate.ValueChanged, AddressOf FormDataChanged

    End Sub

#End Region

#Region "Handlers"

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Modified = True
    End Sub

    Private Sub TotalAmountValueChanged()
        MyBase.Modified = True

    End Sub
#End Region

    Private Sub DoLookups()

        If Not Me.DesignMode Then

            Call ComboLookup.LookupSchoolType(cbxSchoolType)
            Call ComboLookup.LookupSchool(cbxSchool)
            Call ComboLookup.LookupSchool(cbxSchoolReferred)

        End If
        ' Loading the lists must not leave the form flagged as changed.
        MyBase.Modified = False
    End Sub

#Region "Display"

    ''' <summary>
    ''' Each optional field maps Nothing to an unticked box with its editor hidden. SchoolType is
    ''' set first because changing it reloads the school lists filtered by type, so the school
    ''' values are set against the filtered lists.
    ''' </summary>
    Private Sub Display()

        With m_tblGovApplication


            If .SchoolType Is Nothing Then
                chkSchoolType.Checked = False
                cbxSchoolType.Visible = False
            Else
                chkSchoolType.Checked = True
                cbxSchoolType.Visible = True
                cbxSchoolType.Value = .SchoolType
            End If

            If .SchoolID Is Nothing Then
                chkSchool.Checked = False
                cbxSchool.Visible = False
            Else
                chkSchool.Checked = True
                cbxSchool.Visible = True
                cbxSchool.Value = .SchoolID
            End If

            If .ReferredToSchoolID Is Nothing Then
                chkSchoolReferred.Checked = False
                cbxSchoolReferred.Visible = False
            Else
                chkSchoolReferred.Checked = True
                cbxSchoolReferred.Visible = True
                cbxSchoolReferred.Value = .ReferredToSchoolID
            End If

            If .ReferredDate Is Nothing Then
                chkDateReferred.Checked = False
                dtpReferredDate.Visible = False
            Else
                chkDateReferred.Checked = True
                dtpReferredDate.Visible = True
                dtpReferredDate.Value = .ReferredDate
            End If
            chkChildOfSchoolAge.Checked = .ChildOfSchoolAge
            chkSupportingInformation.Checked = .SupportingInformation


            txtNotes.Text = .Notes


        End With

    End Sub

#End Region

    ''' <summary>
    ''' Add a new Governor application for a specified Governor
    ''' </summary>
    ''' <param name="Governor">The GovernorID </param>
    Public Sub AddApplication(ByVal Governor As Guid)

        ' Lists are loaded before Display so the combo values can be matched against them.
        DoLookups()

        'create a new Governor application object
        m_tblGovApplication = New tblGovApplication

        'Initialise the object
        m_tblGovApplication.GovernorID = Governor
        m_tblGovApplication.ChildOfSchoolAge = False
        m_tblGovApplication.SupportingInformation = False
        ' The referral date defaults to today, so the date box starts ticked for a new
        ' application.
        m_tblGovApplication.ReferredDate = DateTime.Today

        ' Display the default values
        Display()

        ' Add the form handlers
        AddHandlers()

    End Sub

    ''' <summary>
    ''' Edit an existing Governor application
    ''' </summary>
    ''' <param name="tblGovApplication">the object to be edited</param>
    Public Sub EditApplication(ByRef tblGovApplication As tblGovApplication)

        ' Lists are loaded before Display so the combo values can be matched against them.
        DoLookups()

        'assign the passed by reference object to the object being edited
        m_tblGovApplication = tblGovApplication

        ' Display the data on the form
        Display()

        ' Add the handlers to the form
        AddHandlers()

        ' Reset the modified flag
        MyBase.Modified = False

        ' Display the form
        ShowDialog()

    End Sub

    Public Overrides Sub ApplyChanges()

        MyBase.ApplyChanges()

        ' An unticked box stores Nothing whatever its hidden editor still holds.
        With m_tblGovApplication
            If chkSchoolType.Checked = False Then
                .SchoolType = Nothing
            Else
                .SchoolType = cbxSchoolType.Value
            End If
            If chkSchool.Checked = False Then
                .SchoolID = Nothing
            Else
                .SchoolID = cbxSchool.Value
            End If

            If chkSchoolReferred.Checked = False Then
                .ReferredToSchoolID = Nothing
            Else
                .ReferredToSchoolID = cbxSchoolReferred.Value

            End If

            If chkDateReferred.Checked = False Then
                .ReferredDate = Nothing
            Else
                .ReferredDate = dtpReferredDate.Value
            End If


            .ChildOfSchoolAge = chkChildOfSchoolAge.Checked
            .SupportingInformation = chkSupportingInformation.Checked

            .Notes = txtNotes.Text

        End With

        ' Raised after every field is written, so handlers see the final values.
        RaiseEvent ChangesBeingApplied(Me, New GovApplication_EventArgs(m_tblGovApplication))

        ' Cleared before Close so the form no longer counts as having unsaved changes.
        Modified = False

        'Close the form
        Close()


    End Sub

    ''' <summary>
    ''' Ticking the type box, or unticking it once a type is chosen, reloads the school lists so
    ''' they follow the current type.
    ''' </summary>
    Private Sub chkSchoolType_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchoolType.CheckedChanged
        Me.cbxSchoolType.Visible = chkSchoolType.Checked
        If chkSchoolType.Checked = True OrElse cbxSchoolType.Value IsNot Nothing Then
            RefreshSchools()
        End If

    End Sub

    Private Sub chkSchool_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchool.CheckedChanged
        Me.cbxSchool.Visible = chkSchool.Checked
    End Sub

    Private Sub chkSchoolReferred_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchoolReferred.CheckedChanged
        Me.cbxSchoolReferred.Visible = chkSchoolReferred.Checked
    End Sub

    Private Sub chkDateReferred_CheckedChanged(sender As Object, e As EventArgs) Handles chkDateReferred.CheckedChanged
        Me.dtpReferredDate.Visible = chkDateReferred.Checked
    End Sub

    Private Sub cbxSchoolType_ValueChanged(sender As Object, e As EventArgs) Handles cbxSchoolType.ValueChanged
        RefreshSchools()
    End Sub

    Private Sub RefreshSchools()

        ' A type filter is applied only when the type box is ticked and a school type value is
        ' present. Otherwise the full school lists are loaded. Hidden combos are left unchanged.
        If Me.chkSchoolType.Checked AndAlso cbxSchoolType.Value IsNot Nothing Then

            If cbxSchool.Visible Then
                ComboLookup.LookupSchool(Me.cbxSchool, cbxSchoolType.Value)
            End If

            If cbxSchoolReferred.Visible Then
                ComboLookup.LookupSchool(Me.cbxSchoolReferred, cbxSchoolType.Value)
            End If

        Else
            If cbxSchool.Visible Then
                ComboLookup.LookupSchool(Me.cbxSchool)
            End If

            If cbxSchoolReferred.Visible Then
                ComboLookup.LookupSchool(Me.cbxSchoolReferred)
            End If
        End If

    End Sub
End Class
