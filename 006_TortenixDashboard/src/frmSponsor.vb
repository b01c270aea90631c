' A record card form that edits one sponsor. Populate loads or creates the tblSponsor model and
' DisplayData pushes it into the controls. UpdateData copies the controls back into the model, and
' UpdateOK saves it after bringing the base form's lookup row into step. The sponsor type is held
' as "P" or "V", and only the amount box for that type is shown. A payer search sets the linked
' debtor and its display name.
Imports Infragistics.Win.UltraWinEditors
Imports System.Windows.Forms
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class frmSponsor
    Inherits frmRecordCardBase
    ''' <summary>
    ''' The model that every method reads and writes; it is replaced on each Populate.
    ''' </summary>
    Private tblSponsor As Tortenix.DataObject.Models.tblSponsor

    Private Delegate Sub dSearchFrmSearchComplete(PupilLkRow As dtoPupilLookup, PupilPayerLKRow As dtoDebtorLookup)

    Private Enum SearchType
        Pupil = 0
        PupilPayer = 1
        PupilAndPupilPayer = 2
    End Enum

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "Sponsor"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        DefineCommunicationAndExtractMenuItems("{SponsorDsc}", "Sponsors", Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblSponsor"))

        AddHandlers()

        ActiveControl = txtSponsorDsc

    End Sub

    Public Overrides Function Populate(DisplayType As Tortenix.CoreV4.formDisplayType, ID As System.Guid) As Guid

        Me.CurDisplayType = DisplayType

        ' Guid.Empty means a new record: a blank model, Exists set to False and the padlock in Add
        ' mode.
        If ID = Guid.Empty Then
            tblSponsor = New Tortenix.DataObject.Models.tblSponsor
            MyBase.Exists = False
            'Make the padlock to add
            PadlockExtender1.SetEnablePadlock(txtSponsorDsc, CoreV4.EnableType.Add)
        Else
            Try
                SyncLookupView(ID)
                Using f As New Sponsor(Tortenix.CoreV4.Common.ConnectionKey)
                    tblSponsor = f.GetSponsor(ID)
                End Using

                MyBase.Exists = True
                'Make padlock to Edit
                PadlockExtender1.SetEnablePadlock(txtSponsorDsc, CoreV4.EnableType.Edit)
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(ex.Message, "Sponsors")
                Exit Function
            End Try
        End If
        ' A lookup that returns Nothing falls back to a blank new record rather than displaying
        ' Nothing.
        If tblSponsor Is Nothing Then
            tblSponsor = New Tortenix.DataObject.Models.tblSponsor
            MyBase.Exists = False
        End If
        MyBase.RecordCardDTO = tblSponsor
        ID = tblSponsor.Sponsor

        DisplayData()

        Return ID

    End Function

    Private Sub FormDataChanged(sender As Object, e As System.EventArgs)
        MyBase.Modified = True
    End Sub

    Public Overrides Function ValidateData() As String
        Using f As New Sponsor(Tortenix.CoreV4.Common.ConnectionKey)
            Return f.ValidateSponsor(tblSponsor)
        End Using
    End Function

    Public Overrides Function UpdateOK() As Boolean
        Try
            ' The lookup row is kept in step only in data display mode and only for a record that
            ' is not deleted. An existing record updates LKbm's current row, while a new one adds
            ' a row to LKView.
            If CurDisplayType = CoreV4.formDisplayType.dataDisplay Then
                If tblSponsor.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted Then


                    Dim SponsorLookupRow As dtoSponsorLookup
                    If MyBase.Exists Then
                        SponsorLookupRow = DirectCast(LKbm.Current, dtoSponsorLookup)
                    Else
                        SponsorLookupRow = New dtoSponsorLookup
                        LKView.Add(SponsorLookupRow)
                    End If
                    SponsorLookupRow.ID = tblSponsor.Sponsor
                    SponsorLookupRow.SponsorDsc = tblSponsor.SponsorDsc
                    ' The position is stepped forward, back and then restored to its saved value,
                    ' so the user stays on the same row. At the last row the forward step cannot
                    ' move, so from 4 of 0–4 it goes 4, 3, then back to 4.
                    Dim LKpos As Integer = LKbm.Position
                    LKbm.Position += 1
                    LKbm.Position -= 1
                    LKbm.Position = LKpos

                End If
            End If

            ' The save runs whatever the display type. Any exception is reported and False is
            ' returned, leaving Modified set.
            Using f As New Sponsor(Tortenix.CoreV4.Common.ConnectionKey)
                f.UpdateSponsor(UpdateContext, tblSponsor)
            End Using

            MyBase.Modified = False

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Private Sub DisplayData()
        txtSponsorDsc.Text = tblSponsor.SponsorDsc
        txtDebtorName.Text = tblSponsor.DebtorName
        ' Only "P" and "V" set a radio button and an amount; any other type leaves both untouched.
        Select Case tblSponsor.SponsorType
            Case "P"
                rdoPercentage.Checked = True
                txtConsistentTypePercentage.Value = tblSponsor.Amount
            Case "V"
                rdoValue.Checked = True
                txtConsistentTypeValue.Value = tblSponsor.Amount
        End Select
        ' Filling the controls fires the change handlers that set Modified, so it is cleared last
        ' to mark the loaded record as unchanged.
        MyBase.Modified = False


    End Sub

    Public Overrides Sub UpdateData()
        tblSponsor.SponsorDsc = txtSponsorDsc.Text
        ' If neither button is checked, type and amount keep their old values. DebtorName is not
        ' written here because the search handler writes it directly.
        If rdoPercentage.Checked = True Then
            tblSponsor.SponsorType = "P"
            tblSponsor.Amount = txtConsistentTypePercentage.Value
        End If
        If rdoValue.Checked = True Then
            tblSponsor.SponsorType = "V"
            tblSponsor.Amount = txtConsistentTypeValue.Value
        End If

    End Sub

    Private Sub rdoValue_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoValue.CheckedChanged
        ' Only the button becoming checked acts, so the visible amount box always matches the
        ' selected type.
        If rdoValue.Checked = True Then
            txtConsistentTypePercentage.Visible = False
            txtConsistentTypeValue.Visible = True
        End If

    End Sub

    Private Sub rdoPercentage_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoPercentage.CheckedChanged
        If rdoPercentage.Checked = True Then
            txtConsistentTypePercentage.Visible = True
            txtConsistentTypeValue.Visible = False
        End If
    End Sub

    Private Sub frmSponsor_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub
    Private Sub AddHandlers()

        ' The debtor name box is not hooked here, so the search handler sets Modified itself.
        AddHandler txtSponsorDsc.TextChanged, AddressOf FormDataChanged
        AddHandler txtConsistentTypeValue.ValueChanged, AddressOf FormDataChanged
        AddHandler txtConsistentTypePercentage.ValueChanged, AddressOf FormDataChanged
        AddHandler rdoPercentage.CheckedChanged, AddressOf FormDataChanged
        AddHandler rdoValue.CheckedChanged, AddressOf FormDataChanged
    End Sub

    Private Sub btnDebtor_Click(sender As Object, e As EventArgs) Handles btnDebtor.Click

        ' A new search form is created on each click, with the completion handler attached before
        ' Display runs in PupilPayer mode.
        Dim sfrm As New frmSearch

        AddHandler sfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete

        sfrm.Display(frmSearch.SearchType.PupilPayer, False, False)

    End Sub

    Private Sub Searchfrm_SearchComplete(PupilLkRow As dtoPupilLookup, PupilPayerLKRow As dtoDebtorLookup)
        ' A Nothing payer row leaves the sponsor and Modified unchanged.
        If PupilPayerLKRow Is Nothing = False Then
            tblSponsor.Debtor = PupilPayerLKRow.ID.Value
            ' An individual's name is the title, first and last names joined by single spaces,
            ' e.g. "T" "F" "L" gives "T F L". Other payers use ContactName.
            If PupilPayerLKRow.Individual = True Then
                tblSponsor.DebtorName = PupilPayerLKRow.ContactTitle & " " & PupilPayerLKRow.ContactFirstName & " " & PupilPayerLKRow.ContactLastName
                txtDebtorName.Text = PupilPayerLKRow.ContactTitle & " " & PupilPayerLKRow.ContactFirstName & " " & PupilPayerLKRow.ContactLastName
            Else
                tblSponsor.DebtorName = PupilPayerLKRow.ContactName
                txtDebtorName.Text = PupilPayerLKRow.ContactName
            End If

            Modified = True
        End If
    End Sub

End Class
