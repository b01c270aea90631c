' Sets up and loads a pupil record card. The constructor fills the lookup combos, builds one
' ribbon tab per sub-panel, and hides features that the education parameters for the current
' connection switch off. Populate loads a pupil by ID, or starts a new one, and falls back to the
' contact with the same ID when no pupil row exists. It then clears the per-tab loaded flags and
' fills only the sub-panel on the selected tab, works out the current school and calls
' DisplayData. tblPupil is the record shared by all of these steps, and ValidateData passes it on
' to the Pupil class for checking.
Imports Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

Partial Public Class frmPupil
    Inherits frmRecordCardBase


#Region "Properties"
    Private WithEvents frmChangeAddress As frmChangeAddress
    Private WithEvents frmExternalPupilLookup As frmExternalPupilLookup
    Private WithEvents Searchfrm As frmSearch
    Private WithEvents frmParent As frmParent
    Private CurRow As Integer = -1
    Private CurTuition As Integer = 0
    Private Parent1Removed As Boolean = False
    Private Parent2Removed As Boolean = False

#End Region

    ''' <summary>
    ''' Supplies the same "Pupil" key that the constructor also assigns directly.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Pupil"
    End Sub


#Region "New Form Functions"

#Region "Base Functions"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The key is set before anything else uses it, and Populate later passes it to the
        ' sub-panels' Display calls.
        m_FunctionKey = "Pupil"
        ' Registers communication and extract menu items, using a template made from the first and
        ' last names and the communication info for tblPupil.
        DefineCommunicationAndExtractMenuItems("{FirstName} {LastName}", "Pupils", Common.PluginDefinition.GetCommunicationInfo("tblPupil"))
        ' Layout is suspended while the combos fill. The Finally block resumes it even if a lookup
        ' throws, and the Catch rethrows the error unchanged so the caller still sees it.
        TabDetail.SuspendLayout()
        Try

            ComboLookup.LookupFunding(cbxFunding)
            ComboLookup.LookupEthnicGroup(cbxEthnicGroup, False)
            ComboLookup.LookupSchool(cbxSchool)
            ComboLookup.LookupActivity(cbxActivity)
            ComboLookup.LookupRelationshipType(cbxParent1RelationshipType, True)
            ComboLookup.LookupRelationshipType(cbxParent2RelationshipType, True)

        Catch ex As Exception
            Throw
        Finally
            TabDetail.ResumeLayout()
        End Try

        ' Resizes the school combo only after its lookup has been loaded.
        cbxSchool.Size = New Size(400, 200)
        AddHandlers()

        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseFunding = False Then
            ' Funding is turned off - hide funding items.
            lblFunding.Visible = False
            cbxFunding.Visible = False
        End If

        Dim t As Infragistics.Win.UltraWinToolbars.RibbonTab
        ' BeginUpdate and EndUpdate bracket all the ribbon changes, and the Finally block still
        ' calls EndUpdate if any BuildRibbon throws.
        tbRecordCardBaseToolBarManager.BeginUpdate()
        Try


            ' The School tab is built by merging the tbSchools toolbar under the "School_" prefix.
            ' The other tabs let each sub-panel build its own ribbon, and only this call passes
            ' True as the third argument.
            t = AddRibbonTab("School", "School", True)
            CoreFunctions.MergeToolbar("School_", t, tbSchools)

            t = AddRibbonTab("Tuition", "Tuition", False)
            TortenixPupilTuition1.BuildRibbon(t)

            t = AddRibbonTab("Events", "Events", False)
            TortenixEvents1.BuildRibbon(t)

            t = AddRibbonTab("Application", "Applications", False)
            TortenixPupilApplication1.BuildRibbon(t)

            t = AddRibbonTab("WaitingList", "Waiting Lists", False)
            TortenixPupilWaitingList2.BuildRibbon(t)

            t = AddRibbonTab("Correspondence", "Correspondence", False)
            TortenixCorrespondence1.BuildRibbon(t)

            t = AddRibbonTab("Notes", "Notes", False)
            txtNotes.BuildRibbon("Notes_", t, New dShowPopupMenu(AddressOf ShowPopupMenu))

            t = AddRibbonTab("Groups", "Group", False)
            TortenixPupilGroup2.BuildRibbon(t)

            t = AddRibbonTab("Subscriptions", "Subscription", False)
            TortenixPupilSubscription2.BuildRibbon(t)

            t = AddRibbonTab("Exams", "Exams", False)
            TortenixExam1.BuildRibbon(t)

            t = AddRibbonTab("Reports", "Reports", False)
            TortenixPupilReport1.BuildRibbon(t)

            t = AddRibbonTab("HireLoan", "Hire Details", False)
            TortenixResourceHireLoan1.BuildRibbon(t, "P")

        Catch exp As Exception
            Throw
        Finally
            tbRecordCardBaseToolBarManager.EndUpdate()

        End Try

        ' With an external pupil database, the name box uses external lookup. The
        ' redirect-internal option clears DNS1, UID1 and PWD1 instead of copying the external DSN,
        ' user and password. VEW1 takes the external view in both cases.
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).ExternalPupilDatabase = True Then
            Me.txtPupilName.UseExternalLookup = True
            If ParameterEducation.tblParameterEducation(Common.ConnectionKey).ExternalPupilDOBRequired Then
                Me.txtPupilName.PupilDOBRequiredForExternalLookup = True
            End If
            If ParameterEducation.tblParameterEducation(Common.ConnectionKey).ExternalPupilRedirectInternal Then
                Me.DNS1 = ""
                Me.UID1 = ""
                Me.PWD1 = ""
            Else
                Me.DNS1 = ParameterEducation.tblParameterEducation(Common.ConnectionKey).ExternalPupilDSN
                Me.UID1 = ParameterEducation.tblParameterEducation(Common.ConnectionKey).ExternalPupilUID
                Me.PWD1 = ParameterEducation.tblParameterEducation(Common.ConnectionKey).ExternalPupilPWD
            End If
            Me.VEW1 = ParameterEducation.tblParameterEducation(Common.ConnectionKey).ExternalPupilView
        End If

        With ParameterEducation.tblParameterEducation(Common.ConnectionKey)
            ' The group box is shown when at least one of the four descriptions is non-empty. For
            ' example, if only ConsentDate4Dsc is set, the first test is false and the second is
            ' true, so the group shows with only the fourth date visible. When all four are empty,
            ' GroupBox1 is hidden.
            If Not (.ConsentDate1Dsc = "" AndAlso .ConsentDate2Dsc = "" AndAlso .ConsentDate3Dsc = "") OrElse .ConsentDate4Dsc <> "" Then
                If .ConsentDate1Dsc <> "" Then
                    Me.lblConsentDate1.Text = .ConsentDate1Dsc
                    ' Each consent date that stays visible starts at today's date.
                    Me.dtpConsentDate1.Value = Now.Date
                Else
                    Me.lblConsentDate1.Hide()
                    Me.dtpConsentDate1.Hide()
                End If
                If .ConsentDate2Dsc <> "" Then
                    Me.lblConsentDate2.Text = .ConsentDate2Dsc
                    Me.dtpConsentDate2.Value = Now.Date
                Else
                    Me.lblConsentDate2.Hide()
                    Me.dtpConsentDate2.Hide()
                End If
                If .ConsentDate3Dsc <> "" Then
                    Me.lblConsentDate3.Text = .ConsentDate3Dsc
                    Me.dtpConsentDate3.Value = Now.Date
                Else
                    Me.lblConsentDate3.Hide()
                    Me.dtpConsentDate3.Hide()
                End If
                If .ConsentDate4Dsc <> "" Then
                    Me.lblConsentDate4.Text = .ConsentDate4Dsc
                    Me.dtpConsentDate4.Value = Now.Date
                Else
                    Me.lblConsentDate4.Hide()
                    Me.dtpConsentDate4.Hide()
                End If
            Else
                Me.GroupBox1.Hide()
            End If

            If Not .UseSubscriptions Then
                TabControl1.Tabs("Subscriptions").Visible = False
            End If
            If Not .UseResources Then
                TabControl1.Tabs("HireLoan").Visible = False
            End If
            ' The free school meals caption is replaced only when a custom text is configured.
            If .FSMText <> "" Then chkFreeSchoolMeals.Text = .FSMText
        End With

        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseEthnicGroups = False Then
            chkEthnicGroup.Visible = False
            cbxEthnicGroup.Visible = False
            btnEMS.Visible = False
        End If
        ' The print item gets its report parameters through the getReportParameters delegate.
        AddPrintMenuItem("PrintPupilTimetable", "Print Pupil Timetable", "Print Pupil Timetable", "Print", New dgetReportParameters(AddressOf getReportParameters), True)

        Me.ActiveControl = txtPupilName

    End Sub

    ''' <summary>
    ''' Prefills a record for insert from outside data. It writes into tblPupil.tblContact, so both
    ''' must already exist, as they do after Populate with an empty ID. DOB is assigned only when it
    ''' is not Nothing, which for a Date is its default value. Setting Modified last makes the form
    ''' treat the prefilled values as unsaved changes.
    ''' </summary>
    Public Overloads Sub Create(FirstName As String, LastName As String, DOB As Date, UPN As String)
        CurDisplayType = formDisplayType.Insert

        With tblPupil.tblContact
            .FirstName = FirstName
            .LastName = LastName

            If DOB <> Nothing Then .DOB = DOB
        End With

        With Me.tblPupil

            .UPID = UPN
        End With
        Me.DisplayData()
        Modified = True

    End Sub
    ''' <summary>
    ''' Loads the pupil for ID into the card and returns the record's PupilID. On any error it shows
    ''' a message and returns Guid.Empty, the Function's default value.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid
        Try

            Dim SW As New Stopwatch
            Dim SW1 As New Stopwatch

            SW.Start()
            ' Store Display type for later use
            CurDisplayType = DisplayType



            ' An empty ID starts a new individual pupil, and the name box gets the Padlock
            ' setting. Existing records get Lock instead.
            If ID = Guid.Empty Then
                tblPupil = New tblPupil
                tblPupil.tblContact.Individual = True

                Exists = False
                ConvertFromContact = False
                PadlockExtender1.SetEnablePadlock(txtPupilName, EnableType.Padlock)
            Else
                Try
                    SyncLookupView(ID)

                    Using ptbl As New Pupil(Common.ConnectionKey)
                        tblPupil = ptbl.GetPupil(ID)
                    End Using
                    ' When no pupil row exists, a new tblPupil is created and flagged as a
                    ' conversion from a contact. Its contact is then loaded below using the same
                    ' ID.
                    If tblPupil Is Nothing Then
                        tblPupil = New tblPupil
                        ConvertFromContact = True
                    Else
                        ConvertFromContact = False
                    End If

                    If tblPupil.tblContact Is Nothing Then
                        Using CTBL As New Contact(Common.ConnectionKey)
                            ' Tracking is stopped on both objects before the loaded contact is
                            ' attached and restarted afterwards, so the attachment itself happens
                            ' while change tracking is off.
                            tblPupil.StopTrackingAll()

                            Dim c As tblContact = CTBL.GetContact(ID)
                            c.StopTrackingAll()
                            tblPupil.tblContact = c
                            tblPupil.StartTrackingAll()
                        End Using
                    End If

                    PadlockExtender1.SetEnablePadlock(txtPupilName, EnableType.Lock)

                    Exists = True

                Catch ex As Exception
                    CoreFunctions.ShowErrorMessage(ex.Message, "Pupils")
                    ' Any failure while loading shows the message and leaves Populate here, so the
                    ' caller gets Guid.Empty.
                    Exit Function
                End Try
            End If

            If tblPupil Is Nothing Then
                tblPupil = New tblPupil
                tblPupil.tblContact.Individual = True

                Exists = False
                ConvertFromContact = False
            End If

            ' The return value is the record's PupilID, which can differ from the ID passed in
            ' when a new tblPupil was created for a contact.
            ID = tblPupil.PupilID
            m_PupilID = ID


            RecordCardDTO = tblPupil
            ' Every loaded flag is cleared, so no sub-panel is treated as already holding this
            ' pupil's data. Only the panel on the currently selected tab is filled below and
            ' marked as loaded.
            TuitionLoaded = False
            EventsLoaded = False
            ApplicationsLoaded = False
            SubscriptionsLoaded = False
            WaitingListLoaded = False
            GroupsLoaded = False
            ResourceHiresLoaded = False
            ExamsLoaded = False
            PupilPayersLoaded = False
            CorrespondenceLoaded = False
            ReportsLoaded = False
            If Me.TabControl1.Tabs("Tuition").Selected Then
                ' Tuition receives the whole tblPupil, while the other panels receive only the ID.
                TortenixPupilTuition1.Display(m_FunctionKey, tblPupil, New dModifiedCallBack(AddressOf ModifiedCallBack), New dShowPopupMenu(AddressOf ShowPopupMenu))
                TuitionLoaded = True
            End If

            If Me.TabControl1.Tabs("Events").Selected Then
                TortenixEvents1.DisplayForPupil(m_FunctionKey, ID, New dModifiedCallBack(AddressOf ModifiedCallBack), New dShowPopupMenu(AddressOf ShowPopupMenu))
                EventsLoaded = True
            End If

            If Me.TabControl1.Tabs("Application").Selected Then
                TortenixPupilApplication1.Display(m_FunctionKey, ID, New dModifiedCallBack(AddressOf ModifiedCallBack))
                ApplicationsLoaded = True
            End If
            If Me.TabControl1.Tabs("Subscriptions").Selected Then
                TortenixPupilSubscription2.Display(ID, New dShowPopupMenu(AddressOf ShowPopupMenu))
                SubscriptionsLoaded = True
            End If
            If Me.TabControl1.Tabs("WaitingList").Selected Then
                TortenixPupilWaitingList2.Display(m_FunctionKey, ID, New dModifiedCallBack(AddressOf ModifiedCallBack))
                WaitingListLoaded = True
            End If
            If Me.TabControl1.Tabs("Groups").Selected Then
                TortenixPupilGroup2.Display(ID, New dShowPopupMenu(AddressOf ShowPopupMenu))
                GroupsLoaded = True
            End If
            If Me.TabControl1.Tabs("HireLoan").Selected Then showHireDetails()

            If Me.TabControl1.Tabs("Exams").Selected Then
                TortenixExam1.Display(m_FunctionKey, ID, New dModifiedCallBack(AddressOf ModifiedCallBack), New dShowPopupMenu(AddressOf ShowPopupMenu))
                ExamsLoaded = True
            End If
            If Me.TabControl1.Tabs("pupilpayers").Selected Then
                TortenixPupilPayerList2.Display(ID)
                PupilPayersLoaded = True
            End If
            If Me.TabControl1.Tabs("Correspondence").Selected Then
                TortenixCorrespondence1.Display(m_FunctionKey, ID, New dShowPopupMenu(AddressOf ShowPopupMenu))
                CorrespondenceLoaded = True
            End If
            If Me.TabControl1.Tabs("Reports").Selected Then
                TortenixPupilReport1.Display(m_FunctionKey, ID, New dModifiedCallBack(AddressOf ModifiedCallBack), New dShowPopupMenu(AddressOf ShowPopupMenu))
                ReportsLoaded = True
            End If

            ' Picks the non-deleted school link with the latest start date that is on or before
            ' today. With links starting last year, this year and next month, the one from this
            ' year wins. On equal start dates the strict comparison keeps the first one found.
            ' validSch starts as a new record rather than Nothing, so if no link qualifies, its
            ' SchoolID is what the next test checks.
            Dim validSch As New tblPupilSchool
            For Each sch As tblPupilSchool In tblPupil.tblPupilSchools
                If sch.ChangeTracker.State <> ObjectState.Deleted AndAlso (validSch Is Nothing OrElse validSch.StartDate < sch.StartDate) AndAlso sch.StartDate <= Now.Date Then
                    validSch = sch
                End If
            Next

            SW1.Start()
            SW1.Stop()



            If validSch.SchoolID = Guid.Empty Then
                lblCurrentSchool.Visible = False
            Else
                ' Finds the combo row whose ID cell matches and shows the text from its second
                ' cell. If no row matches, the label is left as it was.
                For Each v As UltraGridRow In cbxSchool.Rows
                    Dim PupilSchoolID As Guid = v.Cells("ID").Value
                    If PupilSchoolID = validSch.SchoolID Then
                        lblCurrentSchool.Text = String.Format("Attending : {0}", v.Cells(1).Value)
                        lblCurrentSchool.Visible = True
                        Exit For
                    End If
                Next
            End If

            ' Runs after the school label is set, once tblPupil and all the flags are ready.
            DisplayData()

            SW.Stop()


            ' Timings are written only to debug output.
            Debug.WriteLine(String.Format("Loading a pupils data takes {0}ms", SW.ElapsedMilliseconds))
            Debug.WriteLine(String.Format("Loading a pupils reports takes {0}ms", SW1.ElapsedMilliseconds))

            Return ID


        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Populate")
        End Try



    End Function



#End Region

#Region "pupil parent functions"
    ''' <summary>
    ''' Passed to the sub-panels as dModifiedCallBack, so that edits made inside them mark this card
    ''' as modified.
    ''' </summary>
    Private Sub ModifiedCallBack()
        Modified = True
    End Sub
    ''' <summary>
    ''' Unlike the other change handlers, this also records that the address changed.
    ''' </summary>
    Private Sub PupilAddressChanged(sender As Object, e As EventArgs)
        AddressChanged = True
        Modified = True
    End Sub

    Private Sub FormDataChanged()
        Modified = True

    End Sub

#End Region

#End Region

#Region "Data Entry Routines"

    ''' <summary>
    ''' Hands the record and the states of the ethnic group and adult checkboxes to
    ''' Pupil.ValidatePupil, and returns the message it produces. The Pupil instance is disposed
    ''' once the call returns.
    ''' </summary>
    Public Overrides Function ValidateData() As String

        Using pTBL As New Pupil(Common.ConnectionKey)
            Dim msg As String = pTBL.ValidatePupil(tblPupil, chkEthnicGroup.Checked, chkAdult.Checked)
            Return msg
        End Using

    End Function

#End Region


End Class
