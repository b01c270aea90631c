' An editing form for one prospectus record. Display stores the passed tblProspectu and
' DisplayData copies its fields into the controls; UpdateData writes the controls back into that
' same object. Each input control wired in New sets Modified through FormDataChanged, and
' DisplayData, ClearForm and a successful UpdateOK reset it to False. Charges 2 to 4 and the
' teacher are each gated by a checkbox that shows or hides its combo, and an unchecked box is
' saved as Nothing. UpdateOK rejects an empty description or a repeated charge before returning
' OK.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Public Class frmProspectus
    Inherits frmSingleBase

#Region " Form Constructors"

    Protected Overrides Sub SetFunctionKey()
        ' Sets the function key held by the base form, which InitialiseFunction works with when
        ' the form loads.
        m_FunctionKey = "Prospectus"
    End Sub

#End Region

#Region " Class Variables "

    ''' <summary>
    ''' Set only by Display, so Display must run before DisplayData or UpdateData, which both use
    ''' it.
    ''' </summary>
    Private m_tblProspectus As tblProspectu

#End Region

#Region " Properties "


#End Region

#Region " Form Constructors"

    Sub New()
        InitializeComponent()
        ' These handlers also fire when DisplayData or ClearForm set controls in code, so both of
        ' those methods clear Modified as their last step.
        AddHandler txtProspectusDsc.TextChanged, AddressOf FormDataChanged
        AddHandler txtNotes.TextChanged, AddressOf FormDataChanged
        AddHandler dtpAvailableFrom.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxActivity.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxActivityRate1.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxActivityRate2.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxActivityRate3.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxActivityRate4.ValueChanged, AddressOf FormDataChanged
        AddHandler chkActivityRate2.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkActivityRate3.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkActivityRate4.CheckedChanged, AddressOf FormDataChanged
        AddHandler cbxBillingType.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxProvisionType.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxTeacher.ValueChanged, AddressOf FormDataChanged
        AddHandler chkTeacher.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkActive.CheckedChanged, AddressOf FormDataChanged

        Me.ActiveControl = txtProspectusDsc


        ' ClearForm, DisplayData and the checkbox handlers all select Rows(0) of these combos, so
        ' the lookups must fill them here, before any of those methods run.
        ComboLookup.LookupActivity(cbxActivity, "T")
        ComboLookup.LookupBillingType(cbxBillingType)
        ComboLookup.LookupActivityRate(cbxActivityRate1, "P", False)
        ComboLookup.LookupActivityRate(cbxActivityRate2, "P", False)
        ComboLookup.LookupActivityRate(cbxActivityRate3, "P", False)
        ComboLookup.LookupActivityRate(cbxActivityRate4, "P", False)
        ComboLookup.LookupProvisionType(cbxProvisionType)
        ComboLookup.LookupTeacher(cbxTeacher, True)
    End Sub

#End Region

#Region " Public Functions "

    'Passes information from the dashboard for display
    Public Sub Display(ownertypeid As System.Guid,
                        ByRef tblProspectu As Tortenix.DataObject.Models.tblProspectu)

        m_tblProspectus = tblProspectu
        DisplayData()

    End Sub

    ''' <summary>
    ''' Shared handler for every input control registered in New.
    ''' </summary>
    Private Sub FormDataChanged(sender As Object, e As EventArgs)
        Me.Modified = True
    End Sub

#End Region

#Region " Form Function Overrides "

    ''' <summary>
    ''' Resets every control to its default: the first row of each combo, the optional charges and
    ''' teacher unchecked, Active checked, and today's date. The function always returns False.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean

        cbxActivity.SelectedRow = cbxActivity.Rows(0)
        cbxBillingType.SelectedRow = cbxBillingType.Rows(0)
        cbxActivityRate1.SelectedRow = cbxActivityRate1.Rows(0)
        cbxActivityRate2.SelectedRow = cbxActivityRate2.Rows(0)
        cbxActivityRate3.SelectedRow = cbxActivityRate3.Rows(0)
        cbxActivityRate4.SelectedRow = cbxActivityRate4.Rows(0)
        cbxProvisionType.SelectedRow = cbxProvisionType.Rows(0)
        cbxTeacher.SelectedRow = cbxTeacher.Rows(0)
        chkTeacher.Checked = False
        chkActivityRate2.Checked = False
        chkActivityRate3.Checked = False
        chkActivityRate4.Checked = False
        chkActive.Checked = True
        dtpAvailableFrom.DateTime = Now
        ' Runs after the activity row is selected, so the description starts as that activity's
        ' text.
        txtProspectusDsc.Text = cbxActivity.Text
        txtNotes.Text = ""
        ' Cleared last, because each assignment above has already set Modified through
        ' FormDataChanged.
        Me.Modified = False
        Return False

    End Function

    ''' <summary>
    ''' A charge is compared only with earlier slots whose boxes are checked. For example, with
    ''' charge 2 unchecked, charge 3 may equal the hidden value in combo 2. With charge 2 checked
    ''' and equal to charge 1, the save is refused.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        If txtProspectusDsc.Text = "" Then
            CoreFunctions.ShowErrorMessage("Please enter the Prospectus description", "Prospectus")
            Return False
        End If

        If chkActivityRate2.Checked AndAlso (cbxActivityRate2.Value = cbxActivityRate1.Value) Then
            CoreFunctions.ShowErrorMessage("Charge 2 cannot be the same as Charge 1.", "Prospectus")
            Return False
        End If

        If chkActivityRate3.Checked AndAlso
                ((cbxActivityRate3.Value = cbxActivityRate1.Value) OrElse
                (chkActivityRate2.Checked AndAlso (cbxActivityRate3.Value = cbxActivityRate2.Value))) Then
            CoreFunctions.ShowErrorMessage("Charge 3 cannot be the same as Charge 1 or 2.", "Prospectus")
            Return False
        End If

        If chkActivityRate4.Checked AndAlso
                (((cbxActivityRate4.Value = cbxActivityRate1.Value) OrElse (chkActivityRate2.Checked AndAlso (cbxActivityRate4.Value = cbxActivityRate2.Value))) OrElse
                (chkActivityRate3.Checked AndAlso (cbxActivityRate4.Value = cbxActivityRate3.Value))) Then
            CoreFunctions.ShowErrorMessage("Charge 4 cannot be the same as Charge 1, 2 or 3.", "Prospectus")
            Return False
        End If

        ' Set only after every check passes, so a failed check leaves the dialog open.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Modified = False
        Return True
    End Function

    Private Sub DisplayData()

        cbxActivity.Value = m_tblProspectus.Activity
        chkActive.CheckedValue = m_tblProspectus.Active
        ' A record with no activity falls back to the first listed activity.
        If m_tblProspectus.Activity = Nothing AndAlso cbxActivity.Rows.Count > 0 Then
            cbxActivity.SelectedRow = cbxActivity.Rows(0)
        End If
        ' Comes after the activity is set, so the record's own description replaces the text that
        ' cbxActivity_ValueChanged copied from the activity.
        txtProspectusDsc.Text = m_tblProspectus.ProspectusDsc
        txtNotes.Text = m_tblProspectus.Notes
        cbxActivityRate1.Value = m_tblProspectus.ActivityRate1
        ' Checking the box first matters. The CheckedChanged handler selects Rows(0), so the
        ' stored value must be assigned afterwards. Visible is also set directly because the
        ' handler does not fire if the box was already checked.
        If m_tblProspectus.ActivityRate2.HasValue = False Then
            chkActivityRate2.Checked = False
            cbxActivityRate2.SelectedRow = cbxActivityRate2.Rows(0)
        Else
            chkActivityRate2.Checked = True
            cbxActivityRate2.Visible = True
            cbxActivityRate2.Value = m_tblProspectus.ActivityRate2
        End If
        If m_tblProspectus.ActivityRate3.HasValue = False Then
            chkActivityRate3.Checked = False
            cbxActivityRate3.SelectedRow = cbxActivityRate3.Rows(0)
        Else
            chkActivityRate3.Checked = True
            cbxActivityRate3.Visible = True
            cbxActivityRate3.Value = m_tblProspectus.ActivityRate3
        End If
        If m_tblProspectus.ActivityRate4.HasValue = False Then
            chkActivityRate4.Checked = False
            cbxActivityRate4.SelectedRow = cbxActivityRate4.Rows(0)
        Else
            chkActivityRate4.Checked = True
            cbxActivityRate4.Visible = True
            cbxActivityRate4.Value = m_tblProspectus.ActivityRate4
        End If

        ' Charge 1 has no checkbox. When the record holds none, the first rate row is shown.
        If m_tblProspectus.ActivityRate1 = Nothing AndAlso cbxActivityRate1.Rows.Count > 0 Then
            cbxActivityRate1.SelectedRow = cbxActivityRate1.Rows(0)
        End If

        dtpAvailableFrom.Value = m_tblProspectus.AvailableFrom
        ' When the record has no billing type or provision type, the first row of that combo is
        ' shown.
        If m_tblProspectus.BillingType = Nothing Then
            cbxBillingType.SelectedRow = cbxBillingType.Rows(0)
        Else
            cbxBillingType.Value = m_tblProspectus.BillingType
        End If
        If m_tblProspectus.ProvisionType = Nothing Then
            cbxProvisionType.SelectedRow = cbxProvisionType.Rows(0)
        Else
            cbxProvisionType.Value = m_tblProspectus.ProvisionType
        End If

        ' Teacher follows the same pattern: unchecked and the first row when there is no value,
        ' otherwise the record's teacher with the combo shown.
        If m_tblProspectus.Teacher.HasValue = False Then
            cbxTeacher.SelectedRow = cbxTeacher.Rows(0)
            chkTeacher.Checked = False
        Else
            cbxTeacher.Value = m_tblProspectus.Teacher
            chkTeacher.Checked = True
            cbxTeacher.Visible = True
        End If

        ' Loading the controls above fired FormDataChanged, so a freshly displayed record starts
        ' unmodified.
        Me.Modified = False

    End Sub

    ''' <summary>
    ''' Each optional charge and the teacher is saved as Nothing when its box is unchecked, whatever
    ''' its hidden combo still holds. The other fields are copied straight from their controls.
    ''' </summary>
    Public Overloads Overrides Sub UpdateData()

        m_tblProspectus.ProspectusDsc = txtProspectusDsc.Text
        m_tblProspectus.BillingType = cbxBillingType.Value
        m_tblProspectus.Notes = txtNotes.Text
        m_tblProspectus.Activity = cbxActivity.Value
        m_tblProspectus.ActivityRate1 = cbxActivityRate1.Value
        m_tblProspectus.ProvisionType = cbxProvisionType.Value
        If chkTeacher.Checked Then
            m_tblProspectus.Teacher = cbxTeacher.Value
        Else
            m_tblProspectus.Teacher = Nothing
        End If
        If chkActivityRate2.Checked = True Then
            m_tblProspectus.ActivityRate2 = cbxActivityRate2.Value
        Else
            m_tblProspectus.ActivityRate2 = Nothing
        End If
        If chkActivityRate3.Checked Then
            m_tblProspectus.ActivityRate3 = cbxActivityRate3.Value
        Else
            m_tblProspectus.ActivityRate3 = Nothing
        End If
        If chkActivityRate4.Checked Then
            m_tblProspectus.ActivityRate4 = cbxActivityRate4.Value
        Else
            m_tblProspectus.ActivityRate4 = Nothing
        End If
        m_tblProspectus.AvailableFrom = dtpAvailableFrom.Value
        m_tblProspectus.Active = chkActive.CheckedValue

    End Sub

#End Region

#Region " Form Event Handlers "

    Private Sub frm_Load(ByVal sender As System.Object,
               ByVal e As System.EventArgs) Handles Me.Load

        ' Base-form setup, run on Load after the constructor has filled the combos.
        InitialiseFunction()

    End Sub

    ''' <summary>
    ''' Ticking the box resets the combo to its first row, so unticking and re-ticking discards the
    ''' earlier choice. Unticking only hides the combo.
    ''' </summary>
    Private Sub chkActivityRate2_CheckedChanged(sender As Object, e As EventArgs) Handles chkActivityRate2.CheckedChanged
        cbxActivityRate2.Visible = chkActivityRate2.Checked
        If chkActivityRate2.Checked Then
            cbxActivityRate2.SelectedRow = cbxActivityRate2.Rows(0)
        End If
    End Sub

    Private Sub chkActivityRate3_CheckedChanged(sender As Object, e As EventArgs) Handles chkActivityRate3.CheckedChanged
        cbxActivityRate3.Visible = chkActivityRate3.Checked
        If chkActivityRate3.Checked Then
            cbxActivityRate3.SelectedRow = cbxActivityRate3.Rows(0)
        End If
    End Sub

    Private Sub chkActivityRate4_CheckedChanged(sender As Object, e As EventArgs) Handles chkActivityRate4.CheckedChanged
        cbxActivityRate4.Visible = chkActivityRate4.Checked
        If chkActivityRate4.Checked Then
            cbxActivityRate4.SelectedRow = cbxActivityRate4.Rows(0)
        End If
    End Sub

    ''' <summary>
    ''' Only a value found in the list copies its text into the description. Picking an activity
    ''' therefore replaces any description typed before it.
    ''' </summary>
    Private Sub cbxActivity_ValueChanged(sender As Object, e As EventArgs) Handles cbxActivity.ValueChanged
        If cbxActivity.IsItemInList Then
            txtProspectusDsc.Text = cbxActivity.Text
        End If
    End Sub

    ''' <summary>
    ''' Only toggles visibility. UpdateData decides by the checkbox whether the teacher is saved.
    ''' </summary>
    Private Sub chxTeacher_CheckedChanged(sender As Object, e As EventArgs) Handles chkTeacher.CheckedChanged
        cbxTeacher.Visible = chkTeacher.Checked
    End Sub

#End Region

End Class
