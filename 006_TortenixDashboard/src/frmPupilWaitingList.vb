' Lets a user record a pupil's application for tuition on a centre or school waiting list, held in
' one tblPupilWaitingList record owned by the form. After construction, NewApplication fills the
' lookups for the customer type, creates a fresh record, resets the controls through
' DisplayApplication, opens a pupil-and-payer search whose result arrives in SearchCompleted, and
' only then attaches the change-tracking handlers. Saving runs ValidEntry, then UpdateData to copy
' the controls into the record. In stand-alone mode the record is saved directly; otherwise it is
' passed to listeners through WaitingListModified and the form closes.
Imports Tortenix.CoreV4.Enums
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix
Imports Tortenix.DataObject
Imports Tortenix.DataProxy
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports System.Text
Imports Infragistics.Win

Public Class frmPupilWaitingList

    Inherits frmInputBase


#Region " Private Class Declarations "

    ''' <summary>
    ''' Declared with DataRow parameters, while SearchCompleted takes lookup objects instead.
    ''' </summary>
    Private Delegate Sub dSearchComplete(ByVal PupilLKRow As System.Data.DataRow, ByVal PupilPayerLKRow As System.Data.DataRow)

    ''' <summary>
    ''' The numbers match the values of the optPaymentType option set; ValidEntry tests the same
    ''' values as the literals 1 (Cheque) and 5 (OnAccount).
    ''' </summary>
    Private Enum PaymentType
        Cash = 0
        Cheque = 1
        OnAccount = 5
    End Enum
#End Region

    ''' <summary>
    ''' Raised only by UpdateOK when the form is not in stand-alone mode, carrying the edited record
    ''' so the subscriber can store it.
    ''' </summary>
    Public Event WaitingListModified(tblPupilWaitingList As tblPupilWaitingList)

#Region " Private Class Declarations "

    ''' <summary>
    ''' "C" selects centre behaviour; any other value, including the empty default, is treated as a
    ''' school.
    ''' </summary>
    Private m_CustomerType As String = ""
    Private tblPupilWaitingList As tblPupilWaitingList
    ''' <summary>
    ''' Set only when NewApplication finds no record yet, and never cleared afterwards, so it
    ''' decides how UpdateOK saves.
    ''' </summary>
    Private StandAloneMode As Boolean

#End Region
    ''' <summary>
    ''' Picks the function key from the customer type, so a value other than "C" gets the school
    ''' key.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()

        If m_CustomerType = "C" Then
            m_FunctionKey = "EnterCentrePupilWaitingList"
        Else
            m_FunctionKey = "EnterSchoolPupilWaitingList"
        End If

    End Sub

    ''' <summary>
    ''' Fills every lookup that does not depend on the customer type and shows the form at once; the
    ''' activity and customer combos stay empty until NewApplication runs.
    ''' </summary>
    Public Sub New(ByVal CustomerType As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        m_CustomerType = CustomerType

        'Populating the remission search by remission reference or remission name
        ComboLookup.LookupRemission(cbxRemission)

        'Populating the subsidy search by subsidy reference or subsidy name
        ComboLookup.LookupSubsidy(cbxSubsidy)

        ComboLookup.LookupSubject(cbxSubject)

        ComboLookup.LookupTeacher(cbxTeacher)

        ComboLookup.LookupActivityRate(cbxActivityRate, "P", False)

        ComboLookup.LookupBillingType(Me.cbxBillingType)

        ComboLookup.LookupResourceGroup(Me.cbxResourceGroup)

        ComboLookup.LookupAssessment(Me.cbxAssessment)

        Me.Show()

    End Sub

    Public Sub Display(tblPupilWaitingList As tblPupilWaitingList)

        ' not to be implemented

    End Sub

    Private isNewApplication As Boolean = False
    ''' <summary>
    ''' Entry point after construction, and also the path ClearForm uses to start over.
    ''' </summary>
    Public Sub NewApplication()

        isNewApplication = True

        If tblPupilWaitingList Is Nothing Then

            StandAloneMode = True

            If m_CustomerType = "C" Then

                ComboLookup.LookupActivity(cbxActivity, "T")
                Me.lblCustomer.Text = "Centre:"
                Me.Text = "Enter Waiting List for Centre Tuition"
                ComboLookup.LookupCentre(cbxCustomer)
                Me.chkSubsidy.Visible = False

            Else

                ComboLookup.LookupActivity(cbxActivity, "T")
                Me.lblCustomer.Text = "School:"
                Me.Text = "Enter Waiting List for School Tuition"
                ComboLookup.LookupSchool(cbxCustomer)
                ' DisplayApplication runs later and sets this visibility again from the
                ' UseSubsidies parameter, so that setting wins over this one.
                Me.chkSubsidy.Visible = True

            End If

        End If

        InitialiseFunction()

        ' A fresh record replaces any earlier one, so values left from a previous application are
        ' not carried over.
        tblPupilWaitingList = New tblPupilWaitingList
        ' Runs before AddHandlers so that filling the controls on the first call does not raise
        ' FormDataChanged.
        DisplayApplication()

        Dim Search As New frmSearch
        AddHandler Search.SearchCompleted, AddressOf SearchCompleted
        ' The search reports back through SearchCompleted, which fills in the pupil and payer on
        ' the new record.
        Search.Display(frmSearch.SearchType.PupilAndPupilPayer, False, False)

        ' AddHandlers guards itself, so the repeat call made through ClearForm does not attach the
        ' handlers a second time.
        AddHandlers()

    End Sub


    ''' <summary>
    ''' Resets the controls, and then either copies the combo values into a new record or loads an
    ''' existing record into the controls.
    ''' </summary>
    Private Sub DisplayApplication()

        optHire.CheckedIndex = 2

        Me.txtPayerName.Visible = True
        Me.txtPayerAddress.Visible = True

        Me.chkRemission.Visible = True
        Me.cbxRemission.Visible = False

        Me.cbxSubsidy.Visible = False

        dtStartDate.Value = Now().Date

        If isNewApplication = True Then

            ' For a new application the record takes whatever the combos currently show, so fields
            ' the user never touches still get a value before UpdateData runs.
            With tblPupilWaitingList
                .ActivityRate = cbxActivityRate.Value
                .Activity = cbxActivity.Value
                .ContactID = cbxCustomer.Value
                .Subject = cbxSubject.Value
            End With
            Me.txtPupilName.Text = ""
            Me.txtPupilAddress.Text = ""
            Me.txtPayerName.Text = ""
            Me.txtPayerAddress.Text = ""
        Else

            ' Comparing with Nothing treats an unset ID as missing, and in that case no database
            ' lookup is made.
            If tblPupilWaitingList.PupilID <> Nothing Then
                Using PupilData As New Pupil(CoreV4.Common.ConnectionKey)
                    Dim tblLifePupil As tblPupil
                    tblLifePupil = PupilData.GetPupil(tblPupilWaitingList.PupilID)
                    If Not tblLifePupil Is Nothing Then

                        With tblLifePupil.tblContact
                            ' All five address parts are joined with no filtering, so empty parts
                            ' leave blank lines; SearchCompleted skips empty parts instead.
                            Me.txtPupilAddress.Text = .AddressLine1 & vbNewLine & _
                                  .AddressLine2 & vbNewLine & _
                                  .Town & vbNewLine & _
                                  .County & vbNewLine & _
                                  .PostCode

                            Me.txtPupilName.Text = tblLifePupil.tblContact.FirstName & " " & tblLifePupil.tblContact.LastName
                        End With
                    Else
                        Me.txtPupilAddress.Text = ""
                    End If
                End Using

            Else
                Me.txtPupilAddress.Text = ""
            End If

            Dim Life As tblDebtor
            If tblPupilWaitingList.Debtor <> Nothing Then
                Using Debtor As New Debtor(CoreV4.Common.ConnectionKey)
                    Life = Debtor.GetDebtor(tblPupilWaitingList.Debtor)
                End Using
                If Not Life Is Nothing Then
                    Me.txtPayerName.Text = Life.tblContactByDebtor.Title & " " & Life.tblContactByDebtor.FirstName _
                      & " " & Life.tblContactByDebtor.LastName

                    Me.txtPayerAddress.Text = Life.tblContactByDebtor.AddressLine1 & vbNewLine & _
                          Life.tblContactByDebtor.AddressLine2 & vbNewLine & _
                          Life.tblContactByDebtor.Town & vbNewLine & _
                          Life.tblContactByDebtor.County & vbNewLine & _
                          Life.tblContactByDebtor.PostCode

                Else
                    Me.txtPayerName.Text = ""
                    Me.txtPayerAddress.Text = ""
                End If

            Else
                Me.txtPayerName.Text = ""
                Me.txtPayerAddress.Text = ""
            End If

            cbxCustomer.Value = tblPupilWaitingList.ContactID
            cbxActivity.Value = tblPupilWaitingList.Activity
            cbxActivityRate.Value = tblPupilWaitingList.ActivityRate

            ' The date picker's check box stands for "start date known"; UpdateData reads it back
            ' to set StartDate or clear it.
            If tblPupilWaitingList.StartDate.HasValue Then
                dtStartDate.Checked = True
                dtStartDate.Value = tblPupilWaitingList.StartDate.Value
            Else
                dtStartDate.Checked = False
            End If

            optHire.Value = tblPupilWaitingList.ResourceSource

            Me.txtNotes.Text = tblPupilWaitingList.Notes

        End If

        ' Each optional link (remission, assessment, subsidy) uses the same pattern: its check box
        ' reflects whether the record holds a value, and the paired CheckedChanged handler shows
        ' or hides the combo.
        If tblPupilWaitingList.Remission Is Nothing Then
            chkRemission.Checked = False
        Else
            chkRemission.Checked = True
            cbxRemission.Value = tblPupilWaitingList.Remission
        End If

        If tblPupilWaitingList.Assessment Is Nothing Then
            chkAssessment.Checked = False
        Else
            chkAssessment.Checked = True
            cbxAssessment.Value = tblPupilWaitingList.Assessment
        End If

        If tblPupilWaitingList.Subsidy Is Nothing Then
            chkSubsidy.Checked = False
        Else
            chkSubsidy.Checked = True
            cbxSubsidy.Value = tblPupilWaitingList.Subsidy
        End If

        ' The three education parameters decide whether subjects, subsidies and remissions are
        ' offered at all; turning a feature off hides both its check box and its combo.
        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseSubjects = True Then
            Me.lblSubject.Visible = True
            Me.cbxSubject.Visible = True
        Else
            Me.lblSubject.Visible = False
            Me.cbxSubject.Visible = False
        End If

        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseSubsidies = True Then
            Me.chkSubsidy.Visible = True
        Else
            Me.chkSubsidy.Visible = False
            Me.cbxSubsidy.Visible = False
        End If

        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseRemissions = True Then
            Me.chkRemission.Visible = True
        Else
            Me.chkRemission.Visible = False
            Me.cbxRemission.Visible = False
        End If

        ' Filling the controls may have raised FormDataChanged through handlers that are already
        ' attached, so the flag is cleared last to leave a freshly displayed form unmodified.
        Modified = False

    End Sub

    Private handlersAdded As Boolean = False
    ''' <summary>
    ''' Attaches the change-tracking handlers once per form instance; handlersAdded stops repeated
    ''' NewApplication calls from adding duplicates that would fire several times.
    ''' </summary>
    Private Sub AddHandlers()

        If Not handlersAdded = True Then

            AddHandler dtApplicationDate.ValueChanged, AddressOf FormDataChanged
            AddHandler cbxActivityRate.ValueChanged, AddressOf FormDataChanged
            AddHandler Me.txtPayerName.TextChanged, AddressOf FormDataChanged
            AddHandler cbxCustomer.ValueChanged, AddressOf FormDataChanged
            AddHandler cbxActivity.ValueChanged, AddressOf FormDataChanged
            ' cbxActivity_ValueChanged is also bound with a Handles clause, so after this line it
            ' is attached twice.
            AddHandler cbxActivity.ValueChanged, AddressOf Me.cbxActivity_ValueChanged
            AddHandler chkRemission.CheckedChanged, AddressOf FormDataChanged
            AddHandler chkAssessment.CheckedChanged, AddressOf FormDataChanged
            AddHandler dtStartDate.CheckedChanged, AddressOf FormDataChanged
            AddHandler dtStartDate.ValueChanged, AddressOf FormDataChanged
            ' Validating is wired to the same handler, so leaving the start date field also marks
            ' the form modified.
            AddHandler dtStartDate.Validating, AddressOf FormDataChanged
            AddHandler optPaymentType.ValueChanged, AddressOf optPaymentType_ValueChanged
            AddHandler cbxRemission.ValueChanged, AddressOf FormDataChanged
            AddHandler cbxAssessment.ValueChanged, AddressOf FormDataChanged
            AddHandler cbxSubsidy.ValueChanged, AddressOf FormDataChanged
            AddHandler chkSubsidy.CheckedChanged, AddressOf FormDataChanged

            handlersAdded = True

        End If

    End Sub

    Private Sub chkInstrumentGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkResourceGroup.CheckedChanged

        If chkResourceGroup.Checked = True Then
            cbxResourceGroup.Visible = True
        Else
            cbxResourceGroup.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Shows only the inputs that fit the chosen payment: cheque needs a number and an amount, cash
    ''' needs an amount, and on account needs neither.
    ''' </summary>
    Private Sub optPaymentType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Select Case CType(optPaymentType.Value, PaymentType)
            Case PaymentType.Cash
                txtChequeNo.Visible = False
                lblTotalPaid.Visible = True
                txtTotalPaid.Visible = True
            Case PaymentType.Cheque
                txtChequeNo.Visible = True
                ' The cheque number is cleared each time Cheque is chosen, so ValidEntry makes the
                ' user enter it again.
                txtChequeNo.Text = ""
                lblTotalPaid.Visible = True
                txtTotalPaid.Visible = True
            Case PaymentType.OnAccount
                txtChequeNo.Visible = False
                lblTotalPaid.Visible = False
                ' On account forces the paid amount to zero, so a value entered under cash or
                ' cheque is not saved with an on-account application.
                txtTotalPaid.Value = 0
                txtTotalPaid.Visible = False
        End Select

        Me.Modified = True

    End Sub

    ''' <summary>
    ''' Opens a payer-only search with no handler attached, so its result does not reach this form.
    ''' </summary>
    Private Sub btnPayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPayer.Click

        Dim Search As New frmSearch
        Search.Display(frmSearch.SearchType.PupilPayer, False, False)

    End Sub

    ''' <summary>
    ''' Shared handler that marks the form as having unsaved changes whenever any tracked control
    ''' changes.
    ''' </summary>
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Modified = True

    End Sub


    Private Sub chkTeacher_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged

        If chkTeacher.Checked = True Then
            cbxTeacher.Visible = True
        Else
            cbxTeacher.Visible = False
        End If

    End Sub

    Private Sub chkAssessment_CheckedChanged(sender As Object, e As EventArgs) Handles chkAssessment.CheckedChanged

        If chkAssessment.Checked = True Then
            cbxAssessment.Visible = True
        Else
            cbxAssessment.Visible = False
        End If

    End Sub

    Private Sub chkRemission_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkRemission.CheckedChanged

        If chkRemission.Checked = True Then
            cbxRemission.Visible = True
        Else
            cbxRemission.Visible = False
        End If

    End Sub

    Private Sub chkSubsidy_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSubsidy.CheckedChanged

        If chkSubsidy.Checked = True Then
            cbxSubsidy.Visible = True
        Else
            cbxSubsidy.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Runs only for a value that exists in the list, so typing in a partial activity name does not
    ''' cause a lookup.
    ''' </summary>
    Private Sub cbxActivity_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxActivity.ValueChanged

        If cbxActivity.IsItemInList Then

            Dim ActivityRecord As tblActivity
            Using RetActivity As New Activity(CoreV4.Common.ConnectionKey)
                ActivityRecord = RetActivity.GetActivity(cbxActivity.Value)
            End Using

            ' The subject is replaced only when the activity has a default, otherwise the user's
            ' choice is kept.
            If ActivityRecord.DefaultSubject.HasValue Then
                cbxSubject.Value = ActivityRecord.DefaultSubject
            End If

        End If

    End Sub



    ''' <summary>
    ''' Reports failure as False rather than throwing, so a failure in the lookups or in opening the
    ''' search is swallowed.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean

        Try
            NewApplication()
            Return True
        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ValidEntry must pass before anything is copied, so an invalid form leaves the record
    ''' unchanged.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean

        If ValidEntry() Then

            UpdateData()

            Try

                ' In stand-alone mode the form saves the record itself; otherwise it hands the
                ' record to the WaitingListModified subscriber and closes.
                If StandAloneMode Then

                    Using PupilWaitingList As New PupilWaitingList(CoreV4.Common.ConnectionKey)
                        PupilWaitingList.UpdatePupilWaiting(UpdateContext, tblPupilWaitingList)

                    End Using
                    Me.Modified = False
                Else
                    ' The flag is cleared before raising the event and closing, so the form is not
                    ' flagged as changed when it closes.
                    Me.Modified = False


                    RaiseEvent WaitingListModified(tblPupilWaitingList)

                    Me.Close()

                End If

                Return True

            Catch ex As Exception

                ' Any failure while saving or handling the event is shown to the user and reported
                ' as False, and the form stays open.
                CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
                Return False

            End Try

        Else

            Return False

        End If

    End Function

    ''' <summary>
    ''' Copies every input into the form's record; the local variable refers to the same object as
    ''' the field, so the assignments change the record the form holds.
    ''' </summary>
    Public Overrides Sub UpdateData()

        Dim tblPupilWaitingList As tblPupilWaitingList

        tblPupilWaitingList = Me.tblPupilWaitingList

        If dtStartDate.Checked Then
            tblPupilWaitingList.StartDate = dtStartDate.Value.Date
        Else
            tblPupilWaitingList.StartDate = Nothing
        End If


        tblPupilWaitingList.ApplicationDate = dtApplicationDate.Value.Date
        tblPupilWaitingList.ContactID = cbxCustomer.Value
        tblPupilWaitingList.ActivityRate = cbxActivityRate.Value

        ' For each optional link the value is taken only when its check box is ticked; otherwise
        ' the field is set to Nothing, so a stale value in a hidden combo is never saved.
        If chkTeacher.Checked Then
            tblPupilWaitingList.TeacherID = cbxTeacher.Value
        Else
            tblPupilWaitingList.TeacherID = Nothing
        End If


        If chkRemission.Checked Then
            tblPupilWaitingList.Remission = cbxRemission.Value
        Else
            tblPupilWaitingList.Remission = Nothing
        End If


        If chkAssessment.Checked Then
            tblPupilWaitingList.Assessment = cbxAssessment.Value
        Else
            tblPupilWaitingList.Assessment = Nothing
        End If

        If chkSubsidy.Checked Then
            tblPupilWaitingList.Subsidy = cbxSubsidy.Value
        Else
            tblPupilWaitingList.Subsidy = Nothing
        End If

        tblPupilWaitingList.Activity = cbxActivity.Value
        tblPupilWaitingList.ResourceSource = optHire.Value

        tblPupilWaitingList.Subject = cbxSubject.Value
        tblPupilWaitingList.Notes = txtNotes.Text
        ' The payment type is stored as the option value, that is 0, 1 or 5 as in the PaymentType
        ' enum.
        tblPupilWaitingList.PaymentType = optPaymentType.Value
        tblPupilWaitingList.ChequeNo = txtChequeNo.Text

        tblPupilWaitingList.PaymentNotes = txtPaymentNotes.Text
        tblPupilWaitingList.PaidWithApplication = txtTotalPaid.Value
        tblPupilWaitingList.BillingType = cbxBillingType.Value

    End Sub

    ''' <summary>
    ''' Called by the search form; either item may be Nothing, and only the side that was returned
    ''' is updated, so the pupil can be chosen without changing the payer and the other way round.
    ''' </summary>
    Private Sub SearchCompleted(ByVal PupilLKItem As dtoPupilLookup, ByVal PupilPayerLKItem As dtoDebtorLookup)

        If Not PupilLKItem Is Nothing Then
            tblPupilWaitingList.PupilID = PupilLKItem.ID.Value

            txtPupilName.Text = PupilLKItem.FirstName & " " & PupilLKItem.LastName

            Dim LineText As New StringBuilder

            ' Empty address parts are skipped and each kept part ends with a newline; for example,
            ' with only AddressLine1 and PostCode filled the text is two lines, each followed by a
            ' line break.
            If Not PupilLKItem.AddressLine1 = "" Then
                LineText.Append(PupilLKItem.AddressLine1 & vbNewLine)
            End If
            If Not PupilLKItem.AddressLine2 = "" Then
                LineText.Append(PupilLKItem.AddressLine2 & vbNewLine)
            End If
            If Not PupilLKItem.Town = "" Then
                LineText.Append(PupilLKItem.Town & vbNewLine)
            End If
            If Not PupilLKItem.County = "" Then
                LineText.Append(PupilLKItem.County & vbNewLine)
            End If
            If Not PupilLKItem.PostCode = "" Then
                LineText.Append(PupilLKItem.PostCode & vbNewLine)
            End If

            txtPupilAddress.Text = LineText.ToString()

        End If

        If Not PupilPayerLKItem Is Nothing Then
            tblPupilWaitingList.Debtor = PupilPayerLKItem.ID.Value
            txtPayerName.Text = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName

            Dim LineText As New StringBuilder

            If Not PupilPayerLKItem.AddressLine1 = "" Then
                LineText.Append(PupilPayerLKItem.AddressLine1 & vbNewLine)
            End If
            If Not PupilPayerLKItem.AddressLine2 = "" Then
                LineText.Append(PupilPayerLKItem.AddressLine2 & vbNewLine)
            End If
            If Not PupilPayerLKItem.Town = "" Then
                LineText.Append(PupilPayerLKItem.Town & vbNewLine)
            End If
            If Not PupilPayerLKItem.County = "" Then
                LineText.Append(PupilPayerLKItem.County & vbNewLine)
            End If
            If Not PupilPayerLKItem.PostCode = "" Then
                LineText.Append(PupilPayerLKItem.PostCode & vbNewLine)
            End If

            txtPayerAddress.Text = LineText.ToString()

        End If
        ' Set even when both items are Nothing, so cancelling the search still marks the form as
        ' changed.
        Me.Modified = True

    End Sub

    ''' <summary>
    ''' Checks run in order and the first failure shows its message and returns False, so the user
    ''' fixes one problem at a time.
    ''' </summary>
    Private Function ValidEntry() As Boolean

        ' Only a warning: it does not return, so an application already linked to a lesson can
        ' still be saved after the message.
        If tblPupilWaitingList.PupilTuitionID.HasValue Then

            CoreV4.CoreFunctions.ShowErrorMessage("Note this application has already been added to a lesson - if you have changed anything that " & _
                                      "relates to the lesson you must also alter the " & _
                                      "details within the lesson", "Amending Application")

        End If

        If cbxCustomer.Value Is Nothing Then

            ' The message wording follows the category of the contact on the record, not the
            ' customer type the form was built for.
            If Me.tblPupilWaitingList.tblContact.ContactCategory = CoreV4.ContactCategoryEnum.School Then
                CoreV4.CoreFunctions.ShowErrorMessage("You must select the School", "Verify Entry")
            Else
                CoreV4.CoreFunctions.ShowErrorMessage("You must select the Music Centre", "Verify Entry")
            End If

            Return False

        ElseIf cbxActivityRate.Value Is Nothing Then

            CoreV4.CoreFunctions.ShowErrorMessage("You must select the charge for the Tuition", "Verify Entry")
            Return False

        ElseIf cbxSubject.Value Is Nothing Then

            CoreV4.CoreFunctions.ShowErrorMessage("You must select the Subject for the Pupil", "Verify Entry")
            Return False

        ElseIf (chkRemission.Checked = True And cbxRemission.Value Is Nothing) Then

            CoreV4.CoreFunctions.ShowErrorMessage("You have ticked the tuition remission box and must therefore select the Remission", "Verify Entry")
            Return False

        ElseIf (chkSubsidy.Checked = True And cbxSubsidy.Value Is Nothing) Then

            CoreV4.CoreFunctions.ShowErrorMessage("You have ticked the tuition subsidy box and must therefore select the Subsidy", "Verify Entry")
            Return False

        ElseIf CInt(optPaymentType.Value) = 1 AndAlso txtChequeNo.Text = "" Then

            CoreV4.CoreFunctions.ShowErrorMessage("You must specify a Cheque No in order to continue", "Payer Details")
            Return False

        ElseIf CInt(optPaymentType.Value) = 1 AndAlso Not txtChequeNo.Text = "" AndAlso txtTotalPaid.Value = Nothing Then

            CoreV4.CoreFunctions.ShowErrorMessage("Please enter the paid amount for the cheque", "Total Paid")
            Return False

        ElseIf Not CInt(optPaymentType.Value) = 5 AndAlso txtTotalPaid.Value = Nothing Then

            CoreV4.CoreFunctions.ShowErrorMessage("You have selected a payment type other than OnAccount but not entered a Paid Amount", "Verify Details")
            Return False

        Else

            Return True

        End If

    End Function

End Class
