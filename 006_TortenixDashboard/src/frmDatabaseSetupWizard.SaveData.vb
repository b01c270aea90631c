Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Partial Public Class frmDatabaseSetupWizard

    ''' <summary>
    ''' Sets the new database up from the wizard's pages: the business's details, the start of its
    ''' academic year and whether it hires instruments, its provision types (school terms with the
    ''' periods shown, and ongoing lessons), its subjects, its lesson activities, the pupil and
    ''' school charges (each an activity rate charged by time, session or provision at the fee
    ''' given) and its logos. Returns False, with the message shown, when a save fails, so the user
    ''' can try again.
    ''' </summary>
    Private Function SaveData() As Boolean
        Try
            Dim ConnectionKey = Common.ConnectionKey

            Using Configuration As New ConfigurationManager(ConnectionKey)
                Dim dtoConfiguration = Configuration.GetConfiguration()
                dtoConfiguration.BusinessName = txtBusinessName.Text
                dtoConfiguration.AddressLine1 = txtAddressLine1.Text
                dtoConfiguration.AddressLine2 = txtAddressLine2.Text
                dtoConfiguration.Town = txtTown.Text
                dtoConfiguration.County = txtCounty.Text
                dtoConfiguration.Country = txtCountry.Text
                dtoConfiguration.PostCode = txtPostCode.Text
                dtoConfiguration.TelNo = txtTelNo.Text
                dtoConfiguration.EmailAddress = txtEMailAddress.Text
                Configuration.UpdateConfiguration(dtoConfiguration)
            End Using

            Dim tblParameterEducation = ParameterEducation.tblParameterEducation(ConnectionKey)
            tblParameterEducation.StartAcademicYearMonth = CByte(cboAcademicYearStart.Value)
            tblParameterEducation.UseResources = chkInstruments.Checked
            Using oParameterEducation As New ParameterEducation(ConnectionKey)
                oParameterEducation.UpdateParameterEducation(UpdateContext, tblParameterEducation)
            End Using
            ParameterEducation.Refresh(ConnectionKey)

            ' The first provision type tab offers both kinds; the second one or the other.
            Dim UseSchoolTerms As Boolean = If(tcProvisionType.Tabs(0).Selected, chkSchoolTerms.Checked, rdoSchoolTerms.Checked)
            Dim UseOngoing As Boolean = If(tcProvisionType.Tabs(0).Selected, chkOngoing.Checked, rdoOngoing.Checked)
            Using oProvisionType As New ProvisionType(ConnectionKey)
                If UseSchoolTerms AndAlso m_tblProvisionType IsNot Nothing Then
                    dgProvisionPeriods.UpdateData()
                    oProvisionType.UpdateProvisionType(UpdateContext, m_tblProvisionType)
                End If
                If UseOngoing Then
                    Dim tblOngoing As New tblProvisionType
                    tblOngoing.ProvisionTypeDsc = "Ongoing"
                    oProvisionType.GetNewAnnualProvisionPeriods(tblOngoing)
                    oProvisionType.UpdateProvisionType(UpdateContext, tblOngoing)
                End If
            End Using

            Using oSubject As New Subject(ConnectionKey)
                For Each Subject In {chkMusic, chkDance, chkDrama}.Where(Function(O) O.Checked)
                    oSubject.UpdateSubject(UpdateContext, New tblSubject With {.SubjectDsc = Subject.Text})
                Next
            End Using

            Dim LedgerCodeID As Guid
            Using oLedgerCode As New LedgerCode(ConnectionKey)
                Dim LedgerCodes = oLedgerCode.LedgerCodeLookup(False)
                ' As the imports do: the default ledger code, else the first.
                Dim DefaultCode = LedgerCodes.FirstOrDefault(Function(O) O.LedgerCodeDsc = "Default Ledger Code")
                LedgerCodeID = If(DefaultCode, LedgerCodes.First).ID.Value
            End Using

            Dim ActivityGroupID As Guid
            Using oActivityGroup As New ActivityGroup(ConnectionKey)
                ActivityGroupID = oActivityGroup.ActivityGroupLookup(False).First.ID.Value
            End Using
            Using oActivity As New Activity(ConnectionKey)
                For Each ActivityDsc In {txtActivity1.Text, txtActivity2.Text, txtActivity3.Text, txtActivity4.Text}.Where(Function(O) O <> "")
                    oActivity.UpdateActivity(New tblActivity With {.ActivityDsc = ActivityDsc, .ActivityGroup = ActivityGroupID, .LedgerCodeID = LedgerCodeID}, UpdateContext)
                Next
            End Using

            If chkChargePupils.Checked OrElse chkChargeSchools.Checked Then
                Dim FundingID As Guid
                Using oFunding As New Funding(ConnectionKey)
                    FundingID = oFunding.FundingLookup(False)(0).ID.Value
                End Using
                Using oActivityRate As New ActivityRate(ConnectionKey)
                    If chkChargePupils.Checked Then oActivityRate.UpdateActivityRate(UpdateContext, NewActivityRate("Pupil Charge", "P", CStr(optPupilCharge.Value), CDec(txtPupilFee.Text), LedgerCodeID, FundingID))
                    If chkChargeSchools.Checked Then oActivityRate.UpdateActivityRate(UpdateContext, NewActivityRate("School Charge", "T", CStr(optSchoolCharge.Value), CDec(txtSchoolFee.Text), LedgerCodeID, FundingID))
                End Using
            End If

            Dim tblParameterPortal = ParameterPortal.tblParameterPortal(ConnectionKey)
            tblParameterPortal.HeaderLogo = ImageBytes(pbxHeaderLogo.Image)
            tblParameterPortal.FooterLogo = ImageBytes(pbxFooterLogo.Image)
            Using oParameterPortal As New ParameterPortal(ConnectionKey)
                oParameterPortal.UpdateParameterPortal(UpdateContext, tblParameterPortal)
            End Using
            ParameterPortal.Refresh(ConnectionKey)

            DataIsSaved = True
            Return True
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Database Setup")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A charge for ChargeFor ("P" each pupil, "T" the teacher at a school), by ChargeType ("H" an
    ''' hour, "S" a session, "P" the provision), at Fee from today, without banding or discounts.
    ''' </summary>
    Private Shared Function NewActivityRate(ByVal ActivityRateDsc As String, ByVal ChargeFor As String, ByVal ChargeType As String, ByVal Fee As Decimal, ByVal LedgerCodeID As Guid, ByVal FundingID As Guid) As tblActivityRate
        Dim tblActivityRate As New tblActivityRate
        With tblActivityRate
            .ActivityRateDsc = ActivityRateDsc
            .ActivityRateType = ChargeFor
            .ChargeType = ChargeType
            .MultiActivityDiscountType = "N"
            .BandType = "N"
            .LedgerCodeID = LedgerCodeID
        End With
        tblActivityRate.tblActivityRateCharges.Add(New tblActivityRateCharge With {.ActivityRate = tblActivityRate.ActivityRate, .EffectiveDate = Today, .Funding = FundingID, .Band1Charge = Fee})
        Return tblActivityRate
    End Function

    Private Shared Function ImageBytes(ByVal Picture As Image) As Byte()
        If Picture Is Nothing Then Return Nothing
        Using Stream As New IO.MemoryStream
            Picture.Save(Stream, Drawing.Imaging.ImageFormat.Png)
            Return Stream.ToArray()
        End Using
    End Function

End Class
