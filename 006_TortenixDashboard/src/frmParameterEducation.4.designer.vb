Partial Class frmParameterEducation
    Inherits Tortenix.Dashboard.frmSingleBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "School Secondary Contact Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "School Secondary Contact Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "School Primary Contact Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 1 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 4 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 1 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 2 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 3 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 3 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 2 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 4 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Waiting Lists", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Allocated Hours Text", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Allocated Hours Text", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Assume Attendance and Lesson Delivery", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParameterEducation))
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Allow Maximum Provision Session Setting", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use 'Status' on the schedule.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Courses", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Teacher Admission Letters", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Subjects", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enables a field on a provision of tuition to record the number of pupils that will be attending the provision. This for use when the details of the pupils are not known or are not important.", Infragistics.Win.ToolTipImage.Default, "Use Provision Pupil Count", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use 'Status' on the schedule.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Complex Provisions", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Resources", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Subsidies", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Remissions", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Activity Groups", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Sponsors", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Subscriptions", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Activity Classifications", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Coach Routes", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Teacher Contracts", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Payscales", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Genres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Ethnic Groups", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Applications", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Waiting Lists", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Shuffle Forward skipped Biweekly Sessions", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem20 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem21 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem22 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Allow Duplicate Pupils", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Travel Mileage", Infragistics.Win.DefaultableBoolean.[Default])
        '
        'lblOrganisationPrimaryContact
        '
        Me.lblOrganisationPrimaryContact.Size = New System.Drawing.Size(230, 16)
        Me.lblOrganisationPrimaryContact.TabIndex = 0
        Me.lblOrganisationPrimaryContact.Text = "Organisation Primary Contact Description"
        '
        'gbxSchoolContacts
        '
        Me.gbxSchoolContacts.BackColor = System.Drawing.Color.Transparent
        Me.gbxSchoolContacts.Controls.Add(Me.txtSchoolThirdContact)
        Me.gbxSchoolContacts.Controls.Add(Me.lblSchoolThirdContact)
        Me.gbxSchoolContacts.Controls.Add(Me.txtSchoolSecondaryContact)
        Me.gbxSchoolContacts.Controls.Add(Me.lblSchoolSecondaryContact)
        Me.gbxSchoolContacts.Controls.Add(Me.txtSchoolPrimaryContact)
        Me.gbxSchoolContacts.Controls.Add(Me.lblSchoolPrimaryContact)
        Me.gbxSchoolContacts.Location = New System.Drawing.Point(565, 186)
        Me.gbxSchoolContacts.Name = "gbxSchoolContacts"
        Me.gbxSchoolContacts.Size = New System.Drawing.Size(286, 154)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbxSchoolContacts, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbxSchoolContacts.TabIndex = 60
        Me.gbxSchoolContacts.TabStop = False
        Me.gbxSchoolContacts.Text = "School Contacts"
        '
        'txtSchoolThirdContact
        '
        Me.txtSchoolThirdContact.Location = New System.Drawing.Point(14, 123)
        Me.txtSchoolThirdContact.MaxLength = 50
        Me.txtSchoolThirdContact.Name = "txtSchoolThirdContact"
        Me.txtSchoolThirdContact.Size = New System.Drawing.Size(169, 21)
        Me.txtSchoolThirdContact.TabIndex = 5
        UltraToolTipInfo5.ToolTipTextFormatted = "Type the description of the Secondary<br/>Contact for Schools"
        UltraToolTipInfo5.ToolTipTitle = "School Secondary Contact Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchoolThirdContact, UltraToolTipInfo5)
        '
        'lblSchoolThirdContact
        '
        Me.lblSchoolThirdContact.Location = New System.Drawing.Point(14, 107)
        Me.lblSchoolThirdContact.Name = "lblSchoolThirdContact"
        Me.lblSchoolThirdContact.Size = New System.Drawing.Size(205, 16)
        Me.lblSchoolThirdContact.TabIndex = 4
        Me.lblSchoolThirdContact.Text = "School Third Contact Description"
        '
        'txtSchoolSecondaryContact
        '
        Me.txtSchoolSecondaryContact.Location = New System.Drawing.Point(14, 80)
        Me.txtSchoolSecondaryContact.MaxLength = 50
        Me.txtSchoolSecondaryContact.Name = "txtSchoolSecondaryContact"
        Me.txtSchoolSecondaryContact.Size = New System.Drawing.Size(169, 21)
        Me.txtSchoolSecondaryContact.TabIndex = 3
        UltraToolTipInfo6.ToolTipTextFormatted = "Type the description of the Secondary<br/>Contact for Schools"
        UltraToolTipInfo6.ToolTipTitle = "School Secondary Contact Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchoolSecondaryContact, UltraToolTipInfo6)
        '
        'lblSchoolSecondaryContact
        '
        Me.lblSchoolSecondaryContact.Location = New System.Drawing.Point(14, 64)
        Me.lblSchoolSecondaryContact.Name = "lblSchoolSecondaryContact"
        Me.lblSchoolSecondaryContact.Size = New System.Drawing.Size(205, 16)
        Me.lblSchoolSecondaryContact.TabIndex = 2
        Me.lblSchoolSecondaryContact.Text = "School Secondary Contact Description"
        '
        'txtSchoolPrimaryContact
        '
        Me.txtSchoolPrimaryContact.Location = New System.Drawing.Point(14, 36)
        Me.txtSchoolPrimaryContact.MaxLength = 50
        Me.txtSchoolPrimaryContact.Name = "txtSchoolPrimaryContact"
        Me.txtSchoolPrimaryContact.Size = New System.Drawing.Size(169, 21)
        Me.txtSchoolPrimaryContact.TabIndex = 1
        UltraToolTipInfo7.ToolTipTextFormatted = "Type the description of the Primary<br/>Contact for Schools<br/>"
        UltraToolTipInfo7.ToolTipTitle = "School Primary Contact Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchoolPrimaryContact, UltraToolTipInfo7)
        '
        'lblSchoolPrimaryContact
        '
        Me.lblSchoolPrimaryContact.Location = New System.Drawing.Point(14, 20)
        Me.lblSchoolPrimaryContact.Name = "lblSchoolPrimaryContact"
        Me.lblSchoolPrimaryContact.Size = New System.Drawing.Size(197, 16)
        Me.lblSchoolPrimaryContact.TabIndex = 0
        Me.lblSchoolPrimaryContact.Text = "School Primary Contact Description"
        '
        'gbxPupilConcentDates
        '
        Me.gbxPupilConcentDates.BackColor = System.Drawing.Color.Transparent
        Me.gbxPupilConcentDates.Controls.Add(Me.txtConsentDate1Dsc)
        Me.gbxPupilConcentDates.Controls.Add(Me.txtConsentDate4Dsc)
        Me.gbxPupilConcentDates.Controls.Add(Me.UltraLabel1)
        Me.gbxPupilConcentDates.Controls.Add(Me.UltraLabel2)
        Me.gbxPupilConcentDates.Controls.Add(Me.txtConsentDate3Dsc)
        Me.gbxPupilConcentDates.Controls.Add(Me.UltraLabel3)
        Me.gbxPupilConcentDates.Controls.Add(Me.txtConsentDate2Dsc)
        Me.gbxPupilConcentDates.Controls.Add(Me.UltraLabel4)
        Me.gbxPupilConcentDates.Location = New System.Drawing.Point(565, 0)
        Me.gbxPupilConcentDates.Name = "gbxPupilConcentDates"
        Me.gbxPupilConcentDates.Size = New System.Drawing.Size(286, 186)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbxPupilConcentDates, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbxPupilConcentDates.TabIndex = 58
        Me.gbxPupilConcentDates.TabStop = False
        Me.gbxPupilConcentDates.Text = "Pupil Consent Dates"
        '
        'txtConsentDate1Dsc
        '
        Me.txtConsentDate1Dsc.Location = New System.Drawing.Point(14, 36)
        Me.txtConsentDate1Dsc.MaxLength = 20
        Me.txtConsentDate1Dsc.Name = "txtConsentDate1Dsc"
        Me.txtConsentDate1Dsc.Size = New System.Drawing.Size(169, 21)
        Me.txtConsentDate1Dsc.TabIndex = 50
        UltraToolTipInfo8.ToolTipTextFormatted = "Type a description for <br/>the first consent date <br/>box on a pupil record."
        UltraToolTipInfo8.ToolTipTitle = "Consent Date 1 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtConsentDate1Dsc, UltraToolTipInfo8)
        '
        'txtConsentDate4Dsc
        '
        Me.txtConsentDate4Dsc.Location = New System.Drawing.Point(14, 161)
        Me.txtConsentDate4Dsc.MaxLength = 20
        Me.txtConsentDate4Dsc.Name = "txtConsentDate4Dsc"
        Me.txtConsentDate4Dsc.Size = New System.Drawing.Size(171, 21)
        Me.txtConsentDate4Dsc.TabIndex = 53
        UltraToolTipInfo9.ToolTipTextFormatted = "Type a description for <br/>the fourth consent date <br/>box on a pupil record."
        UltraToolTipInfo9.ToolTipTitle = "Consent Date 4 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtConsentDate4Dsc, UltraToolTipInfo9)
        '
        'UltraLabel1
        '
        Appearance28.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance28
        Me.UltraLabel1.Location = New System.Drawing.Point(14, 20)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(107, 16)
        Me.UltraLabel1.TabIndex = 46
        Me.UltraLabel1.Text = "Date 1 Description"
        UltraToolTipInfo10.ToolTipTextFormatted = "Type a description for <br/>the first consent date <br/>box on a pupil record."
        UltraToolTipInfo10.ToolTipTitle = "Consent Date 1 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo10)
        '
        'UltraLabel2
        '
        Appearance29.TextHAlignAsString = "Left"
        Me.UltraLabel2.Appearance = Appearance29
        Me.UltraLabel2.Location = New System.Drawing.Point(14, 63)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(107, 16)
        Me.UltraLabel2.TabIndex = 47
        Me.UltraLabel2.Text = "Date 2 Description"
        UltraToolTipInfo11.ToolTipTextFormatted = "Type a description for <br/>the second consent date <br/>box on a pupil record."
        UltraToolTipInfo11.ToolTipTitle = "Consent Date 2 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo11)
        '
        'txtConsentDate3Dsc
        '
        Me.txtConsentDate3Dsc.Location = New System.Drawing.Point(14, 119)
        Me.txtConsentDate3Dsc.MaxLength = 20
        Me.txtConsentDate3Dsc.Name = "txtConsentDate3Dsc"
        Me.txtConsentDate3Dsc.Size = New System.Drawing.Size(171, 21)
        Me.txtConsentDate3Dsc.TabIndex = 52
        UltraToolTipInfo12.ToolTipTextFormatted = "Type a description for <br/>the third consent date <br/>box on a pupil record."
        UltraToolTipInfo12.ToolTipTitle = "Consent Date 3 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtConsentDate3Dsc, UltraToolTipInfo12)
        '
        'UltraLabel3
        '
        Appearance30.TextHAlignAsString = "Left"
        Me.UltraLabel3.Appearance = Appearance30
        Me.UltraLabel3.Location = New System.Drawing.Point(14, 105)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(116, 16)
        Me.UltraLabel3.TabIndex = 48
        Me.UltraLabel3.Text = "Date 3 Description"
        UltraToolTipInfo13.ToolTipTextFormatted = "Type a description for <br/>the third consent date <br/>box on a pupil record."
        UltraToolTipInfo13.ToolTipTitle = "Consent Date 3 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel3, UltraToolTipInfo13)
        '
        'txtConsentDate2Dsc
        '
        Me.txtConsentDate2Dsc.Location = New System.Drawing.Point(14, 79)
        Me.txtConsentDate2Dsc.MaxLength = 20
        Me.txtConsentDate2Dsc.Name = "txtConsentDate2Dsc"
        Me.txtConsentDate2Dsc.Size = New System.Drawing.Size(169, 21)
        Me.txtConsentDate2Dsc.TabIndex = 51
        UltraToolTipInfo14.ToolTipTextFormatted = "Type a description for <br/>the second consent date <br/>box on a pupil record."
        UltraToolTipInfo14.ToolTipTitle = "Consent Date 2 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtConsentDate2Dsc, UltraToolTipInfo14)
        '
        'UltraLabel4
        '
        Appearance31.TextHAlignAsString = "Left"
        Me.UltraLabel4.Appearance = Appearance31
        Me.UltraLabel4.Location = New System.Drawing.Point(14, 146)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(116, 16)
        Me.UltraLabel4.TabIndex = 49
        Me.UltraLabel4.Text = "Date 4 Description"
        UltraToolTipInfo15.ToolTipTextFormatted = "Type a description for <br/>the fourth consent date <br/>box on a pupil record."
        UltraToolTipInfo15.ToolTipTitle = "Consent Date 4 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel4, UltraToolTipInfo15)
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkReplaceResourceWithAnyResourceType)
        Me.GroupBox1.Controls.Add(Me.txtFSMText)
        Me.GroupBox1.Controls.Add(Me.UltraLabel10)
        Me.GroupBox1.Controls.Add(Me.chkAssumeAttendanceAndLessonDelivery)
        Me.GroupBox1.Controls.Add(Me.chkHighlightPupilWIthDebtOnSchedule)
        Me.GroupBox1.Controls.Add(Me.chkUseDebtorSummary)
        Me.GroupBox1.Controls.Add(Me.chkLockScheduleAfterBilling)
        Me.GroupBox1.Controls.Add(Me.chkUseCourses)
        Me.GroupBox1.Controls.Add(Me.chkUseTeacherAdmissionLetters)
        Me.GroupBox1.Controls.Add(Me.chkUseSubjects)
        Me.GroupBox1.Controls.Add(Me.chkUseProvisionPupilCount)
        Me.GroupBox1.Controls.Add(Me.chkUseScheduleStatus)
        Me.GroupBox1.Controls.Add(Me.chkUseComplexProvisions)
        Me.GroupBox1.Controls.Add(Me.chkUseResouces)
        Me.GroupBox1.Controls.Add(Me.chkUseSubsidies)
        Me.GroupBox1.Controls.Add(Me.chkUseRemissions)
        Me.GroupBox1.Controls.Add(Me.chkUseActivityGroups)
        Me.GroupBox1.Controls.Add(Me.chkUseSponsors)
        Me.GroupBox1.Controls.Add(Me.chkUseSubscriptions)
        Me.GroupBox1.Controls.Add(Me.chkUseActivityClassifications)
        Me.GroupBox1.Controls.Add(Me.chkUseCoachRoutes)
        Me.GroupBox1.Controls.Add(Me.chkUseTeacherContracts)
        Me.GroupBox1.Controls.Add(Me.chkUsePayscales)
        Me.GroupBox1.Controls.Add(Me.chkUseGenres)
        Me.GroupBox1.Controls.Add(Me.chkUseEthnicGroups)
        Me.GroupBox1.Controls.Add(Me.chkUseApplications)
        Me.GroupBox1.Controls.Add(Me.chkUseWaitingList)
        Me.GroupBox1.Controls.Add(Me.chkShuffleForwardSkippedBiweekly)
        Me.GroupBox1.Controls.Add(Me.UltraLabel9)
        Me.GroupBox1.Controls.Add(Me.cboAcademicYearStart)
        Me.GroupBox1.Controls.Add(Me.chkAllowDuplicatePupilTuition)
        Me.GroupBox1.Controls.Add(Me.chkScheduleUseTravelMileage)
        Me.GroupBox1.Controls.Add(Me.chkScheduleUseTravel)
        Me.GroupBox1.Controls.Add(Me.chkScheduleUseBreaks)
        Me.GroupBox1.Controls.Add(Me.chkUseResourceLocation)
        Me.GroupBox1.Controls.Add(Me.chkUseProvisionMaxSessions)
        Me.GroupBox1.Controls.Add(Me.chkUseArea)
        Me.GroupBox1.Controls.Add(Me.txtAllocHoursText)
        Me.GroupBox1.Controls.Add(Me.chkUseDepartment)
        Me.GroupBox1.Controls.Add(Me.lblUseAllocHours)
        Me.GroupBox1.Controls.Add(Me.chkUseFaculty)
        Me.GroupBox1.Controls.Add(Me.chkUseAllocHours)
        Me.GroupBox1.Controls.Add(Me.chkUseFunding)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(546, 490)
        Me.InboxControlStyler1.SetStyleSettings(Me.GroupBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.GroupBox1.TabIndex = 57
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'chkReplaceResourceWithAnyResourceType
        '
        Me.chkReplaceResourceWithAnyResourceType.BackColor = System.Drawing.Color.Transparent
        Me.chkReplaceResourceWithAnyResourceType.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkReplaceResourceWithAnyResourceType.Location = New System.Drawing.Point(273, 386)
        Me.chkReplaceResourceWithAnyResourceType.Name = "chkReplaceResourceWithAnyResourceType"
        Me.chkReplaceResourceWithAnyResourceType.Size = New System.Drawing.Size(256, 20)
        Me.chkReplaceResourceWithAnyResourceType.TabIndex = 75
        Me.chkReplaceResourceWithAnyResourceType.Text = "Replace Resource with any Resource Type"
        UltraToolTipInfo16.ToolTipTextFormatted = "Tick the box to use Waiting Lists."
        UltraToolTipInfo16.ToolTipTitle = "Use Waiting Lists"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkReplaceResourceWithAnyResourceType, UltraToolTipInfo16)
        '
        'txtFSMText
        '
        Me.txtFSMText.Location = New System.Drawing.Point(335, 464)
        Me.txtFSMText.Name = "txtFSMText"
        Me.txtFSMText.Size = New System.Drawing.Size(188, 21)
        Me.txtFSMText.TabIndex = 73
        UltraToolTipInfo17.ToolTipTextFormatted = "Type a different name for<br/> 'Free School Meals' if you like."
        UltraToolTipInfo17.ToolTipTitle = "Allocated Hours Text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFSMText, UltraToolTipInfo17)
        '
        'UltraLabel10
        '
        Appearance32.TextHAlignAsString = "Left"
        Me.UltraLabel10.Appearance = Appearance32
        Me.UltraLabel10.Location = New System.Drawing.Point(170, 467)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(154, 23)
        Me.UltraLabel10.TabIndex = 74
        Me.UltraLabel10.Text = "Pupil Free School Meals Text"
        UltraToolTipInfo18.ToolTipTextFormatted = "Type a different name for<br/> 'Allocated Hours' if you like."
        UltraToolTipInfo18.ToolTipTitle = "Allocated Hours Text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel10, UltraToolTipInfo18)
        '
        'chkAssumeAttendanceAndLessonDelivery
        '
        Me.chkAssumeAttendanceAndLessonDelivery.Location = New System.Drawing.Point(23, 66)
        Me.chkAssumeAttendanceAndLessonDelivery.Name = "chkAssumeAttendanceAndLessonDelivery"
        Me.chkAssumeAttendanceAndLessonDelivery.Size = New System.Drawing.Size(236, 20)
        Me.chkAssumeAttendanceAndLessonDelivery.TabIndex = 72
        Me.chkAssumeAttendanceAndLessonDelivery.Text = "Assume Attendance and Lesson Delivery"
        UltraToolTipInfo19.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo18.ToolTipTextFormatted")
        UltraToolTipInfo19.ToolTipTitle = "Assume Attendance and Lesson Delivery"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAssumeAttendanceAndLessonDelivery, UltraToolTipInfo19)
        '
        'chkHighlightPupilWIthDebtOnSchedule
        '
        Me.chkHighlightPupilWIthDebtOnSchedule.Location = New System.Drawing.Point(23, 91)
        Me.chkHighlightPupilWIthDebtOnSchedule.Name = "chkHighlightPupilWIthDebtOnSchedule"
        Me.chkHighlightPupilWIthDebtOnSchedule.Size = New System.Drawing.Size(236, 20)
        Me.chkHighlightPupilWIthDebtOnSchedule.TabIndex = 71
        Me.chkHighlightPupilWIthDebtOnSchedule.Text = "Highlight pupils with debt on schedule"
        UltraToolTipInfo20.ToolTipTextFormatted = "Tick to highlight pupils with debt on schedule"
        UltraToolTipInfo20.ToolTipTitle = "Allow Maximum Provision Session Setting"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkHighlightPupilWIthDebtOnSchedule, UltraToolTipInfo20)
        '
        'chkUseDebtorSummary
        '
        Me.chkUseDebtorSummary.Location = New System.Drawing.Point(23, 368)
        Me.chkUseDebtorSummary.Name = "chkUseDebtorSummary"
        Me.chkUseDebtorSummary.Size = New System.Drawing.Size(244, 20)
        Me.chkUseDebtorSummary.TabIndex = 70
        Me.chkUseDebtorSummary.Text = "Use Debtor Summary"
        UltraToolTipInfo21.ToolTipTextFormatted = "Tick to use debtor summaries"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseDebtorSummary, UltraToolTipInfo21)
        '
        'chkLockScheduleAfterBilling
        '
        Me.chkLockScheduleAfterBilling.BackColor = System.Drawing.Color.Transparent
        Me.chkLockScheduleAfterBilling.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkLockScheduleAfterBilling.Location = New System.Drawing.Point(23, 115)
        Me.chkLockScheduleAfterBilling.Name = "chkLockScheduleAfterBilling"
        Me.chkLockScheduleAfterBilling.Size = New System.Drawing.Size(244, 20)
        Me.chkLockScheduleAfterBilling.TabIndex = 69
        Me.chkLockScheduleAfterBilling.Text = "Lock Schedule And Tuition After Billing"
        UltraToolTipInfo22.ToolTipTextFormatted = "Tick to lock schedule and tuition after billing has taken place"
        UltraToolTipInfo22.ToolTipTitle = "Use 'Status' on the schedule."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkLockScheduleAfterBilling, UltraToolTipInfo22)
        '
        'chkUseCourses
        '
        Me.chkUseCourses.Location = New System.Drawing.Point(23, 346)
        Me.chkUseCourses.Name = "chkUseCourses"
        Me.chkUseCourses.Size = New System.Drawing.Size(156, 20)
        Me.chkUseCourses.TabIndex = 68
        Me.chkUseCourses.Text = "Use Courses"
        UltraToolTipInfo23.ToolTipTextFormatted = "Tick the box to use Courses."
        UltraToolTipInfo23.ToolTipTitle = "Use Courses"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseCourses, UltraToolTipInfo23)
        '
        'chkUseTeacherAdmissionLetters
        '
        Me.chkUseTeacherAdmissionLetters.Location = New System.Drawing.Point(273, 281)
        Me.chkUseTeacherAdmissionLetters.Name = "chkUseTeacherAdmissionLetters"
        Me.chkUseTeacherAdmissionLetters.Size = New System.Drawing.Size(256, 20)
        Me.chkUseTeacherAdmissionLetters.TabIndex = 67
        Me.chkUseTeacherAdmissionLetters.Text = "Use Teacher Admission Letters"
        UltraToolTipInfo24.ToolTipTextFormatted = "Tick to allow the use Teacher<br/>Admisision Letters. These are&edsp;<br/>letter t" & _
    "han get sent to the&edsp;<br/>teacher to determine a childs<br/>suitability for the l" & _
    "esson."
        UltraToolTipInfo24.ToolTipTitle = "Use Teacher Admission Letters"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseTeacherAdmissionLetters, UltraToolTipInfo24)
        '
        'chkUseSubjects
        '
        Me.chkUseSubjects.Location = New System.Drawing.Point(273, 215)
        Me.chkUseSubjects.Name = "chkUseSubjects"
        Me.chkUseSubjects.Size = New System.Drawing.Size(156, 20)
        Me.chkUseSubjects.TabIndex = 17
        Me.chkUseSubjects.Text = "Use Subjects"
        UltraToolTipInfo25.ToolTipTextFormatted = "Tick the box to use Subjects. These<br/>are for describing the actual thing<br/>th" & _
    "at a pupil is learning. E.g. Violin.<br/>"
        UltraToolTipInfo25.ToolTipTitle = "Use Subjects"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseSubjects, UltraToolTipInfo25)
        '
        'chkUseProvisionPupilCount
        '
        Me.chkUseProvisionPupilCount.BackColor = System.Drawing.Color.Transparent
        Me.chkUseProvisionPupilCount.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseProvisionPupilCount.Location = New System.Drawing.Point(273, 66)
        Me.chkUseProvisionPupilCount.Name = "chkUseProvisionPupilCount"
        Me.chkUseProvisionPupilCount.Size = New System.Drawing.Size(244, 20)
        Me.chkUseProvisionPupilCount.TabIndex = 66
        Me.chkUseProvisionPupilCount.Text = "Use Provision Pupil Count"
        UltraToolTipInfo26.ToolTipText = "Enables a field on a provision of tuition to record the number of pupils that wil" & _
    "l be attending the provision. This for use when the details of the pupils are not" & _
    " known or are not important."
        UltraToolTipInfo26.ToolTipTitle = "Use Provision Pupil Count"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseProvisionPupilCount, UltraToolTipInfo26)
        '
        'chkUseScheduleStatus
        '
        Me.chkUseScheduleStatus.BackColor = System.Drawing.Color.Transparent
        Me.chkUseScheduleStatus.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseScheduleStatus.Location = New System.Drawing.Point(273, 190)
        Me.chkUseScheduleStatus.Name = "chkUseScheduleStatus"
        Me.chkUseScheduleStatus.Size = New System.Drawing.Size(195, 20)
        Me.chkUseScheduleStatus.TabIndex = 18
        Me.chkUseScheduleStatus.Text = "Use 'Status' on the schedule"
        UltraToolTipInfo27.ToolTipTextFormatted = "Tick the box to use Status<br/>on the schedule.&edsp;"
        UltraToolTipInfo27.ToolTipTitle = "Use 'Status' on the schedule."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseScheduleStatus, UltraToolTipInfo27)
        '
        'chkUseComplexProvisions
        '
        Me.chkUseComplexProvisions.BackColor = System.Drawing.Color.Transparent
        Me.chkUseComplexProvisions.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseComplexProvisions.Location = New System.Drawing.Point(273, 41)
        Me.chkUseComplexProvisions.Name = "chkUseComplexProvisions"
        Me.chkUseComplexProvisions.Size = New System.Drawing.Size(244, 20)
        Me.chkUseComplexProvisions.TabIndex = 65
        Me.chkUseComplexProvisions.Text = "Use Provision Types"
        UltraToolTipInfo28.ToolTipTextFormatted = "Tick the box to use complex<br/>provisions. This allows the user<br/>to define mor" & _
    "e than one&edsp;<br/>provision type. E.g. Academic&edsp;<br/>Terms / Events / Summer<br/>S" & _
    "chool<br/>"
        UltraToolTipInfo28.ToolTipTitle = "Use Complex Provisions"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseComplexProvisions, UltraToolTipInfo28)
        '
        'chkUseResouces
        '
        Me.chkUseResouces.Location = New System.Drawing.Point(273, 115)
        Me.chkUseResouces.Name = "chkUseResouces"
        Me.chkUseResouces.Size = New System.Drawing.Size(166, 20)
        Me.chkUseResouces.TabIndex = 12
        Me.chkUseResouces.Text = "Use Resources"
        UltraToolTipInfo29.ToolTipTextFormatted = "Tick the box if you want to<br/>use Resources."
        UltraToolTipInfo29.ToolTipTitle = "Use Resources"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseResouces, UltraToolTipInfo29)
        '
        'chkUseSubsidies
        '
        Me.chkUseSubsidies.Location = New System.Drawing.Point(273, 238)
        Me.chkUseSubsidies.Name = "chkUseSubsidies"
        Me.chkUseSubsidies.Size = New System.Drawing.Size(195, 20)
        Me.chkUseSubsidies.TabIndex = 20
        Me.chkUseSubsidies.Text = "Use Subsidies"
        UltraToolTipInfo30.ToolTipTextFormatted = "Tick the box to use Subsidies. These<br/>are for when a pupils tuition is subsidi" & _
    "sed<br/>by the pupils school."
        UltraToolTipInfo30.ToolTipTitle = "Use Subsidies"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseSubsidies, UltraToolTipInfo30)
        '
        'chkUseRemissions
        '
        Me.chkUseRemissions.Location = New System.Drawing.Point(273, 91)
        Me.chkUseRemissions.Name = "chkUseRemissions"
        Me.chkUseRemissions.Size = New System.Drawing.Size(195, 20)
        Me.chkUseRemissions.TabIndex = 15
        Me.chkUseRemissions.Text = "Use Remissions"
        UltraToolTipInfo31.ToolTipTextFormatted = "Tick the box to use Remissions. These<br/>are discounts off the calculated charge." & _
    "<br/>"
        UltraToolTipInfo31.ToolTipTitle = "Use Remissions"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseRemissions, UltraToolTipInfo31)
        '
        'chkUseActivityGroups
        '
        Me.chkUseActivityGroups.Location = New System.Drawing.Point(23, 189)
        Me.chkUseActivityGroups.Name = "chkUseActivityGroups"
        Me.chkUseActivityGroups.Size = New System.Drawing.Size(195, 20)
        Me.chkUseActivityGroups.TabIndex = 2
        Me.chkUseActivityGroups.Text = "Use Activity Group"
        UltraToolTipInfo32.ToolTipTextFormatted = "Tick the box to use Activity Groups. These<br/>are used to group sets of activiti" & _
    "es together<br/>into a logical order."
        UltraToolTipInfo32.ToolTipTitle = "Use Activity Groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseActivityGroups, UltraToolTipInfo32)
        '
        'chkUseSponsors
        '
        Me.chkUseSponsors.Location = New System.Drawing.Point(273, 165)
        Me.chkUseSponsors.Name = "chkUseSponsors"
        Me.chkUseSponsors.Size = New System.Drawing.Size(195, 20)
        Me.chkUseSponsors.TabIndex = 19
        Me.chkUseSponsors.Text = "Use Sponsors"
        UltraToolTipInfo33.ToolTipTextFormatted = "Tick the box to use Sponsors."
        UltraToolTipInfo33.ToolTipTitle = "Use Sponsors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseSponsors, UltraToolTipInfo33)
        '
        'chkUseSubscriptions
        '
        Me.chkUseSubscriptions.BackColor = System.Drawing.Color.Transparent
        Me.chkUseSubscriptions.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseSubscriptions.Location = New System.Drawing.Point(273, 260)
        Me.chkUseSubscriptions.Name = "chkUseSubscriptions"
        Me.chkUseSubscriptions.Size = New System.Drawing.Size(146, 20)
        Me.chkUseSubscriptions.TabIndex = 21
        Me.chkUseSubscriptions.Text = "Use Subscriptions"
        UltraToolTipInfo34.ToolTipTextFormatted = "Tick the box to use subscriptions.<br/>These are 'package' deals for a<br/>pupil to" & _
    " have say an instrument hire<br/>and a lesson all payed by the same&edsp;<br/>thing.<br/>"
        UltraToolTipInfo34.ToolTipTitle = "Use Subscriptions"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseSubscriptions, UltraToolTipInfo34)
        '
        'chkUseActivityClassifications
        '
        Me.chkUseActivityClassifications.Location = New System.Drawing.Point(23, 166)
        Me.chkUseActivityClassifications.Name = "chkUseActivityClassifications"
        Me.chkUseActivityClassifications.Size = New System.Drawing.Size(195, 20)
        Me.chkUseActivityClassifications.TabIndex = 1
        Me.chkUseActivityClassifications.Text = "Use Activity Classifications"
        UltraToolTipInfo35.ToolTipTextFormatted = "Tick the box to use Activity Classifications. These<br/>are used to define the maj" & _
    "or areas of your <br/>business. E.g. Music, Drama, or Dance."
        UltraToolTipInfo35.ToolTipTitle = "Use Activity Classifications"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseActivityClassifications, UltraToolTipInfo35)
        '
        'chkUseCoachRoutes
        '
        Me.chkUseCoachRoutes.Location = New System.Drawing.Point(23, 326)
        Me.chkUseCoachRoutes.Name = "chkUseCoachRoutes"
        Me.chkUseCoachRoutes.Size = New System.Drawing.Size(195, 20)
        Me.chkUseCoachRoutes.TabIndex = 8
        Me.chkUseCoachRoutes.Text = "Use Coach Routes"
        UltraToolTipInfo36.ToolTipTextFormatted = "Tick the box to use Coach Routes. "
        UltraToolTipInfo36.ToolTipTitle = "Use Coach Routes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseCoachRoutes, UltraToolTipInfo36)
        '
        'chkUseTeacherContracts
        '
        Me.chkUseTeacherContracts.Location = New System.Drawing.Point(273, 304)
        Me.chkUseTeacherContracts.Name = "chkUseTeacherContracts"
        Me.chkUseTeacherContracts.Size = New System.Drawing.Size(195, 20)
        Me.chkUseTeacherContracts.TabIndex = 23
        Me.chkUseTeacherContracts.Text = "Use Teacher Contracts"
        UltraToolTipInfo37.ToolTipTextFormatted = "Tick the box to use Teacher Contracts."
        UltraToolTipInfo37.ToolTipTitle = "Use Teacher Contracts"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseTeacherContracts, UltraToolTipInfo37)
        '
        'chkUsePayscales
        '
        Me.chkUsePayscales.Location = New System.Drawing.Point(273, 19)
        Me.chkUsePayscales.Name = "chkUsePayscales"
        Me.chkUsePayscales.Size = New System.Drawing.Size(195, 20)
        Me.chkUsePayscales.TabIndex = 14
        Me.chkUsePayscales.Text = "Use Payscales"
        UltraToolTipInfo38.ToolTipTextFormatted = "Tick the box to use Teacher Payscales.&edsp;<br/>"
        UltraToolTipInfo38.ToolTipTitle = "Use Payscales"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUsePayscales, UltraToolTipInfo38)
        '
        'chkUseGenres
        '
        Me.chkUseGenres.Location = New System.Drawing.Point(23, 462)
        Me.chkUseGenres.Name = "chkUseGenres"
        Me.chkUseGenres.Size = New System.Drawing.Size(134, 20)
        Me.chkUseGenres.TabIndex = 11
        Me.chkUseGenres.Text = "Use Genres"
        UltraToolTipInfo39.ToolTipTextFormatted = "Tick the box to use Genres. "
        UltraToolTipInfo39.ToolTipTitle = "Use Genres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseGenres, UltraToolTipInfo39)
        '
        'chkUseEthnicGroups
        '
        Me.chkUseEthnicGroups.Location = New System.Drawing.Point(23, 410)
        Me.chkUseEthnicGroups.Name = "chkUseEthnicGroups"
        Me.chkUseEthnicGroups.Size = New System.Drawing.Size(195, 20)
        Me.chkUseEthnicGroups.TabIndex = 9
        Me.chkUseEthnicGroups.Text = "Use Ethnic Groups"
        UltraToolTipInfo40.ToolTipTextFormatted = "Tick the box to use Ethnic Groups."
        UltraToolTipInfo40.ToolTipTitle = "Use Ethnic Groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseEthnicGroups, UltraToolTipInfo40)
        '
        'chkUseApplications
        '
        Me.chkUseApplications.BackColor = System.Drawing.Color.Transparent
        Me.chkUseApplications.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseApplications.Location = New System.Drawing.Point(23, 235)
        Me.chkUseApplications.Name = "chkUseApplications"
        Me.chkUseApplications.Size = New System.Drawing.Size(195, 20)
        Me.chkUseApplications.TabIndex = 3
        Me.chkUseApplications.Text = "Use Applications"
        UltraToolTipInfo41.ToolTipTextFormatted = "Tick the box to allow Applications<br/>to be entered. These assume a&edsp;<br/> place" & _
    " is available for the pupil and<br/>that the pupils tuition can start.<br/>"
        UltraToolTipInfo41.ToolTipTitle = "Use Applications"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseApplications, UltraToolTipInfo41)
        '
        'chkUseWaitingList
        '
        Me.chkUseWaitingList.BackColor = System.Drawing.Color.Transparent
        Me.chkUseWaitingList.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseWaitingList.Location = New System.Drawing.Point(273, 366)
        Me.chkUseWaitingList.Name = "chkUseWaitingList"
        Me.chkUseWaitingList.Size = New System.Drawing.Size(244, 20)
        Me.chkUseWaitingList.TabIndex = 27
        Me.chkUseWaitingList.Text = "Use Waiting Lists"
        UltraToolTipInfo42.ToolTipTextFormatted = "Tick the box to use Waiting Lists."
        UltraToolTipInfo42.ToolTipTitle = "Use Waiting Lists"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseWaitingList, UltraToolTipInfo42)
        '
        'chkShuffleForwardSkippedBiweekly
        '
        Me.chkShuffleForwardSkippedBiweekly.BackColor = System.Drawing.Color.Transparent
        Me.chkShuffleForwardSkippedBiweekly.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkShuffleForwardSkippedBiweekly.Location = New System.Drawing.Point(23, 140)
        Me.chkShuffleForwardSkippedBiweekly.Name = "chkShuffleForwardSkippedBiweekly"
        Me.chkShuffleForwardSkippedBiweekly.Size = New System.Drawing.Size(249, 20)
        Me.chkShuffleForwardSkippedBiweekly.TabIndex = 29
        Me.chkShuffleForwardSkippedBiweekly.Text = "Shuffle Forward Skipped Biweekly Sessions"
        UltraToolTipInfo43.ToolTipTextFormatted = "Tick the box to shuffle biweekly sessions <br/>forward one week if that lesson wo" & _
    "uld've <br/>been skipped because of say, half term."
        UltraToolTipInfo43.ToolTipTitle = "Shuffle Forward skipped Biweekly Sessions"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkShuffleForwardSkippedBiweekly, UltraToolTipInfo43)
        '
        'UltraLabel9
        '
        Appearance33.TextHAlignAsString = "Left"
        Me.UltraLabel9.Appearance = Appearance33
        Me.UltraLabel9.Location = New System.Drawing.Point(273, 409)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(156, 19)
        Me.UltraLabel9.TabIndex = 64
        Me.UltraLabel9.Text = "First Month of Academic Year:"
        '
        'cboAcademicYearStart
        '
        Me.cboAcademicYearStart.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Me.cboAcademicYearStart.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        ValueListItem11.DataValue = CType(1, Byte)
        ValueListItem11.DisplayText = "Jan"
        ValueListItem12.DataValue = CType(2, Byte)
        ValueListItem12.DisplayText = "Feb"
        ValueListItem13.DataValue = CType(3, Byte)
        ValueListItem13.DisplayText = "Mar"
        ValueListItem14.DataValue = CType(4, Byte)
        ValueListItem14.DisplayText = "Apr"
        ValueListItem15.DataValue = CType(5, Byte)
        ValueListItem15.DisplayText = "May"
        ValueListItem16.DataValue = CType(6, Byte)
        ValueListItem16.DisplayText = "Jun"
        ValueListItem17.DataValue = CType(7, Byte)
        ValueListItem17.DisplayText = "Jul"
        ValueListItem18.DataValue = CType(8, Byte)
        ValueListItem18.DisplayText = "Aug"
        ValueListItem19.DataValue = CType(9, Byte)
        ValueListItem19.DisplayText = "Sep"
        ValueListItem20.DataValue = CType(10, Byte)
        ValueListItem20.DisplayText = "Oct"
        ValueListItem21.DataValue = CType(11, Byte)
        ValueListItem21.DisplayText = "Nov"
        ValueListItem22.DataValue = CType(12, Byte)
        ValueListItem22.DisplayText = "Dec"
        Me.cboAcademicYearStart.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem11, ValueListItem12, ValueListItem13, ValueListItem14, ValueListItem15, ValueListItem16, ValueListItem17, ValueListItem18, ValueListItem19, ValueListItem20, ValueListItem21, ValueListItem22})
        Me.cboAcademicYearStart.Location = New System.Drawing.Point(436, 406)
        Me.cboAcademicYearStart.Name = "cboAcademicYearStart"
        Me.cboAcademicYearStart.Size = New System.Drawing.Size(87, 21)
        Me.cboAcademicYearStart.TabIndex = 31
        UltraToolTipInfo44.ToolTipTextFormatted = "Select the relevant first month of the academic year.<br/>This is the month from " & _
    "which the year will start and <br/>is applied across the whole system.<br/>"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cboAcademicYearStart, UltraToolTipInfo44)
        '
        'chkAllowDuplicatePupilTuition
        '
        Me.chkAllowDuplicatePupilTuition.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowDuplicatePupilTuition.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAllowDuplicatePupilTuition.Location = New System.Drawing.Point(23, 22)
        Me.chkAllowDuplicatePupilTuition.Name = "chkAllowDuplicatePupilTuition"
        Me.chkAllowDuplicatePupilTuition.Size = New System.Drawing.Size(134, 14)
        Me.chkAllowDuplicatePupilTuition.TabIndex = 28
        Me.chkAllowDuplicatePupilTuition.Text = "Allow Duplicate Pupil Tuition"
        UltraToolTipInfo45.ToolTipTextFormatted = "Tick the box to allow the same<br/>Pupil to be added to a lesson&edsp;<br/>more than" & _
    " once<br/>"
        UltraToolTipInfo45.ToolTipTitle = "Allow Duplicate Pupils"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAllowDuplicatePupilTuition, UltraToolTipInfo45)
        '
        'chkScheduleUseTravelMileage
        '
        Me.chkScheduleUseTravelMileage.BackColor = System.Drawing.Color.Transparent
        Me.chkScheduleUseTravelMileage.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkScheduleUseTravelMileage.Location = New System.Drawing.Point(273, 325)
        Me.chkScheduleUseTravelMileage.Name = "chkScheduleUseTravelMileage"
        Me.chkScheduleUseTravelMileage.Size = New System.Drawing.Size(244, 20)
        Me.chkScheduleUseTravelMileage.TabIndex = 24
        Me.chkScheduleUseTravelMileage.Text = "Use Travel Mileage in Teacher Schedule"
        UltraToolTipInfo46.ToolTipTextFormatted = "Tick the box to include a column<br/>to specify the millage a teacher <br/>is allowed" & _
    " to claim for an activity<br/>"
        UltraToolTipInfo46.ToolTipTitle = "Use Travel Mileage"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkScheduleUseTravelMileage, UltraToolTipInfo46)
        '
        'chkScheduleUseTravel
        '
        Me.chkScheduleUseTravel.BackColor = System.Drawing.Color.Transparent
        Me.chkScheduleUseTravel.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkScheduleUseTravel.Location = New System.Drawing.Point(273, 347)
        Me.chkScheduleUseTravel.Name = "chkScheduleUseTravel"
        Me.chkScheduleUseTravel.Size = New System.Drawing.Size(244, 17)
        Me.chkScheduleUseTravel.TabIndex = 25
    End Sub

End Class
