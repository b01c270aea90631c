' Drives a multi-tab setup wizard whose toolbar tools Next, Previous, Finish and Quit move between
' tabs, check each tab's input, save, and close the dialog. The load handler sets defaults,
' pre-fills customer details and builds the update context from the function key set by
' SetFunctionKey. The tool-click handler checks input per tab before moving on, then resets which
' buttons are enabled so Finish can only be pressed on the last tab.
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4

Partial Public Class frmDatabaseSetupWizard
    Inherits Tortenix.CoreV4.frmBase

    Protected Overrides Sub SetFunctionKey()
        ' This key is passed to the UpdateContext built at the end of the load handler.
        m_FunctionKey = "InitialSettings"
    End Sub

#Region " Form Events "

    Private Sub frmInitialSettings_Load(sender As Object, e As System.EventArgs)
        lblWelcome.Text = "Welcome to Tortenix " & Common.Product.ModuleName & "."

        ' These are only starting values, and the user can change them.
        cboAcademicYearStart.Value = 9
        txtNumberOfTerms.Value = 3

        Me.Icon = StyleManager.Icon()

        Dim Titles As New List(Of String)
        Titles.Add("Mrs")
        Titles.Add("Mr")
        Titles.Add("Miss")
        Dim mgr As StyleManager
        With cbxTitle
            ' The display and value members are cleared before rebinding so that settings from an
            ' earlier binding don't apply to the plain string list.
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = Titles
            .DataBind()
            ' Keeps the drop-down column at least 150 wide: a 120-wide combo gets a 150 column,
            ' and a 200-wide one gets 200.
            .DisplayLayout.Bands(0).Columns(0).Width = IIf(cbxTitle.Width < 150, 150, cbxTitle.Width)
        End With

        ' The wizard opens on the first tab, so it can neither finish nor go back yet.
        tbManager.Tools.Item("Finish").SharedProps.Enabled = False
        tbManager.Tools.Item("Previous").SharedProps.Enabled = False

        mgr = New StyleManager
        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu

        ' For the Dance and Schools products, the third notes tab (index 2) is selected and the
        ' teacher, dance and drama options start unticked.
        Select Case Common.Product.ProductID
            Case TortenixProductID.Dance, TortenixProductID.Schools
                tcNotes.Tabs(2).Selected = True
                chkTeacher.Checked = False
                chkDance.Checked = False
                chkDrama.Checked = False
        End Select

        Me.txtBusinessName.Text = Common.CurrentCustomer.CustomerName
        Me.txtEMailAddress.Text = Common.CurrentCustomer.EmailAddress

        UpdateContext = New Tortenix.DataObject.UpdateContext(Nothing, m_FunctionKey)
    End Sub

    Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "Next"
                ' Tab 0 has no checks. Any failed check exits the handler, so the tab stays the
                ' same and the button states below are not refreshed.
                Select Case TabControl.SelectedTab.Index
                    Case 1
                        If Me.txtBusinessName.Text = "" Then
                            MessageBox.Show("Please Ensure you Enter a Business Name")
                            Exit Sub
                        End If
                        If Me.txtEMailAddress.Text = "" Then
                            MessageBox.Show("Please Ensure you Enter an Email Address")
                            Exit Sub
                        End If
                        If txtLastName.Text = "" Then
                            MessageBox.Show("Please Ensure you Enter your Last Name")
                            Exit Sub
                        End If
                        ' The address fails if either the first address line or the town is blank.
                        If txtAddressLine1.Text = "" Or txtTown.Text = "" Then
                            MessageBox.Show("Please Ensure you Enter your Address")
                            Exit Sub
                        End If
                        If txtTelNo.Text = "" Then
                            MessageBox.Show("Please Ensure you Enter your Telephone Number")
                            Exit Sub
                        End If
                    Case 2
                        ' Ongoing or school terms is only required when the first provision-type
                        ' tab is selected.
                        If tcProvisionType.Tabs(0).Selected Then
                            If Not chkOngoing.Checked And Not chkSchoolTerms.Checked Then
                                MessageBox.Show("Please Tick at least one of these options")
                                Exit Sub
                            End If
                        End If
                    Case 3
                        If txtActivity1.Text = "" AndAlso txtActivity2.Text = "" AndAlso txtActivity3.Text = "" AndAlso txtActivity4.Text = "" Then
                            MessageBox.Show("Please Enter at least one Lesson Activity Name")
                            Exit Sub
                        End If
                    Case 4
                        If Not chkChargePupils.Checked And Not chkChargeSchools.Checked Then
                            MessageBox.Show("Please Tick at least one of these options")
                            Exit Sub
                        End If

                End Select

                ' Moves forward one tab, but never past the last one.
                If TabControl.SelectedTab.Index < TabControl.Tabs.Count - 1 Then
                    TabControl.Tabs(TabControl.SelectedTab.Index + 1).Selected = True
                End If
            Case "Previous"
                If TabControl.SelectedTab.Index > 0 Then
                    TabControl.Tabs(TabControl.SelectedTab.Index - 1).Selected = True
                End If
            Case "Finish"
                ' The dialog closes with OK only if SaveData reports success. Otherwise the wizard
                ' stays open on the same tab.
                If Me.SaveData Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            Case "Quit"
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select

        ' Runs after every tool that doesn't exit early, so the button states always match the tab
        ' now selected.
        If TabControl.SelectedTab.Index = 0 Then
            tbManager.Tools("Previous").SharedProps.Enabled = False
        Else
            tbManager.Tools("Previous").SharedProps.Enabled = True
        End If

        ' With five tabs, moving from index 3 to index 4 disables Next and enables Finish.
        If TabControl.SelectedTab.Index = TabControl.Tabs.Count - 1 Then
            tbManager.Tools("Next").SharedProps.Enabled = False
            tbManager.Tools("Finish").SharedProps.Enabled = True
        Else
            tbManager.Tools("Next").SharedProps.Enabled = True
            tbManager.Tools("Finish").SharedProps.Enabled = False
        End If
    End Sub

#End Region
End Class
