' A modal dialog that looks up pupils by name and date of birth or by UPID, shows the matches and
' returns the chosen pupil to the caller through events. Each Display overload sets the mode, lays
' out the panels, fills in the search fields, runs the search and only then calls ShowDialog.
' External matches bind to dgPupilsExternal. In TuitionBatch mode, internal matches also bind to
' dgPupilsInternal. Double-clicking a row, or creating a new pupil through frmPupil, raises
' ExternalPupilSelected or InternalPupilSelected and then closes the form. FormatGrid hides and
' reorders the external columns by the header names held in the education parameters.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject


Public Class frmExternalPupilLookup
    Inherits frmReadOnlyBase

    ''' <summary>
    ''' Carries the raw DataRow behind the double-clicked external grid row, not a tblPupil.
    ''' </summary>
    Public Event ExternalPupilSelected(ByVal dr As DataRow)
    ''' <summary>
    ''' Raised in two cases: when an internal row is double-clicked in TuitionBatch mode, and when
    ''' frmPupil reports a newly created pupil.
    ''' </summary>
    Public Event InternalPupilSelected(ByVal tblPupil As tblPupil)

    ''' <summary>
    ''' setLayout, both searches and the internal double-click branch on this value. Only
    ''' TuitionBatch turns on the internal lookup, internal selection and the New buttons.
    ''' </summary>
    Public Enum displayMode
        ExternalLookup
        PupilReview
        TuitionBatch
    End Enum

    ''' <summary>
    ''' Created by SetPupilTuitionProperties and shown in pgPupils. It stays Nothing until that
    ''' method is called.
    ''' </summary>
    Private m_PupilProperties As PupilPropertyBag.PupilPropertyBag
    ''' <summary>
    ''' Every Display overload overwrites this before setLayout runs.
    ''' </summary>
    Private m_DisplayMode As displayMode = displayMode.ExternalLookup

    ''' <summary>
    ''' Each search and each FormatGrid call reads the parameters again, so the DOB and
    ''' external-database switches take effect per search.
    ''' </summary>
    Private ParameterEducation As New ParameterEducation(CoreV4.Common.ConnectionKey)

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ExternalPupilLookup"
    End Sub

    ''' <summary>
    ''' Convenience overload that defaults the mode to ExternalLookup.
    ''' </summary>
    Public Overloads Sub Display(ByVal tblPupil As tblPupil, ByVal FirstName As String, ByVal LastName As String, ByVal PupilDOB As Date)

        Display(tblPupil, FirstName, LastName, PupilDOB, displayMode.ExternalLookup)

    End Sub

    Public Overloads Sub Display(ByVal tblPupil As tblPupil, ByVal UPID As String)

        Display(tblPupil, UPID, displayMode.ExternalLookup)

    End Sub

    Public Overloads Sub Display(ByVal tblPupil As tblPupil, ByVal FirstName As String, ByVal LastName As String, ByVal PupilDOB As Date, ByVal dm As displayMode)

        ' When DOB is required, the picker is shown and preset. dtpDOB.Visible is later used by
        ' the New buttons to decide whether to pass a DOB.
        If (ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).ExternalPupilDOBRequired = True) Then

            lblDob.Visible = True
            dtpDOB.Visible = True

            dtpDOB.Value = PupilDOB
        End If

        ' Must be set before setLayout and doSearch, because both read it.
        m_DisplayMode = dm

        setLayout()

        txtLastName.Text = LastName
        txtFirstName.Text = FirstName


        'Go and do the search
        doSearch()

        ' Blocks the caller until a selection or a new pupil closes the form, so the selection
        ' events fire while Display is still running.
        MyBase.ShowDialog()

    End Sub


    ''' <summary>
    ''' Setting optSearchType to "U" fires optSearchType_ValueChanged, which selects the UPID tab.
    ''' The search is skipped for an empty UPID, which avoids doSearchUPID's error message before
    ''' the dialog appears.
    ''' </summary>
    Public Overloads Sub Display(ByVal tblPupil As tblPupil, ByVal UPID As String, ByVal dm As displayMode)

        txtUPID.Text = UPID
        optSearchType.Value = "U"

        m_DisplayMode = dm

        setLayout()

        If (UPID <> "") Then
            doSearchUPID()
        End If

        MyBase.ShowDialog()


    End Sub

    ''' <summary>
    ''' Each call replaces the property bag with a fresh one loaded from these values.
    ''' </summary>
    Public Sub SetPupilTuitionProperties(ByVal UPN As String, ByVal FirstName As String, _
        ByVal LastName As String, ByVal DOB As String, ByVal ActivityPlanDsc As String, _
        ByVal venueDsc As String)

        'Prepare and refresh the pupil properties
        m_PupilProperties = New PupilPropertyBag.PupilPropertyBag

        m_PupilProperties.LoadProperties(UPN, FirstName, LastName, DOB, ActivityPlanDsc, venueDsc)
        pgPupils.SelectedObject = m_PupilProperties


    End Sub

    ''' <summary>
    ''' Only sets properties, so it expects each form instance to be set up once per mode.
    ''' </summary>
    Private Sub setLayout()

        Select Case m_DisplayMode
            Case displayMode.ExternalLookup
                ' Panel1 of splitResults holds the internal results, and the searches collapse or
                ' expand it depending on whether internal rows were found.
                splitProperties.Panel2Collapsed = True
                splitResults.Panel1Collapsed = True
            Case displayMode.PupilReview
                splitProperties.Panel2Collapsed = False
                splitResults.Panel1Collapsed = False
            Case displayMode.TuitionBatch
                splitProperties.Panel2Collapsed = False
                splitResults.Panel1Collapsed = False

                btnNew1.Visible = True
                btnNew2.Visible = True

                dgPupilsInternal.Text = "Ensemble Database - To select a pupil double click the pupil's row"
                dgPupilsExternal.Text = "External Source - To select a pupil double click the pupil's row (the pupil will be imported into the Ensemble database)"

        End Select

    End Sub

    Private Sub doSearch()

        Try

            Dim DataSetExternal As DataSet
            Dim DataSetLocal As DataSet
            Dim PupilDOB As Date = Date.MinValue

            ' An unset Date equals Nothing, so this check catches a picker still holding the
            ' default Date.
            If (ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).ExternalPupilDOBRequired = True) Then

                If dtpDOB.Value = Nothing Then

                    CoreFunctions.ShowErrorMessage("You must enter the pupil's date of birth.", "External lookup")
                    Exit Sub
                Else
                    ' .Date drops the time part, so 14:30 on a day becomes midnight of that day.
                    PupilDOB = dtpDOB.Value.date
                End If


            End If


            ' One Pupil object serves both lookups and is disposed at End Using.
            Using Pupil As New Pupil(CoreV4.Common.ConnectionKey)

                If (m_DisplayMode = displayMode.TuitionBatch) Then
                    DataSetLocal = New DataSet
                    ' The fourth argument is the UPID, left empty for a name search.
                    Pupil.DoInternalPupilLookup(txtFirstName.Text, txtLastName.Text, PupilDOB, "", DataSetLocal)

                    dgPupilsInternal.DataSource = DataSetLocal

                    ' With zero rows, the internal grid is unbound and its panel collapsed.
                    ' Otherwise PupilId is hidden after binding, because the internal double-click
                    ' handler still reads it.
                    If (DataSetLocal.Tables(0).Rows.Count <> 0) Then
                        dgPupilsInternal.DataSource = DataSetLocal
                        dgPupilsInternal.DataBind()

                        splitResults.Panel1Collapsed = False

                        dgPupilsInternal.DisplayLayout.Bands(0).Columns("PupilId").Hidden = True
                    Else
                        dgPupilsInternal.DataSource = Nothing

                        splitResults.Panel1Collapsed = True
                    End If

                End If

                ' When the external database is off, only the panel is collapsed, and
                ' dgPupilsExternal keeps whatever it was bound to before.
                If (ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).ExternalPupilDatabase = True) Then
                    DataSetExternal = New DataSet
                    Pupil.DoExternalPupilLookup(CoreV4.Common.CurrenttblUser.DomainLoginID, _
                                                txtFirstName.Text, txtLastName.Text, PupilDOB, "", "", "", DataSetExternal)

                    dgPupilsExternal.DataSource = DataSetExternal
                    dgPupilsExternal.DataBind()

                Else
                    splitResults.Panel2Collapsed = True
                End If

            End Using


            FormatGrid()

        Catch ex As System.Exception
            ' Failures in either lookup, in binding, or in FormatGrid (such as a configured header
            ' missing from the results) end here, and the dialog stays usable.
            MsgBox(String.Format("Pupil Lookup failed : {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Unlike doSearch, no DOB check is made. The external DataSet is created up front and bound
    ''' even when the external database is off, so the grid is cleared rather than its panel
    ''' collapsed.
    ''' </summary>
    Private Sub doSearchUPID()

        Try
            Dim DataSetExternal As New DataSet
            Dim DataSetLocal As DataSet
            Dim PupilDOB As Date = Date.MinValue


            If txtUPID.Text = "" Then
                CoreFunctions.ShowErrorMessage("You must enter the pupil's UPID.", "External lookup")
                Exit Sub
            End If


            Using Pupil As New Pupil(CoreV4.Common.ConnectionKey)

                If (m_DisplayMode = displayMode.TuitionBatch) Then
                    DataSetLocal = New DataSet
                    ' Nothing here passes the default Date as the DOB. Only the UPID filters the
                    ' search.
                    Pupil.DoInternalPupilLookup("", "", Nothing, txtUPID.Text, DataSetLocal)

                    If (DataSetLocal.Tables(0).Rows.Count <> 0) Then
                        dgPupilsInternal.DataSource = DataSetLocal
                        dgPupilsInternal.DataBind()

                        splitResults.Panel1Collapsed = False
                        dgPupilsInternal.DisplayLayout.Bands(0).Columns("PupilId").Hidden = True
                    Else
                        dgPupilsInternal.DataSource = Nothing
                        splitResults.Panel1Collapsed = True
                    End If
                End If

                If (ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).ExternalPupilDatabase = True) Then
                    Pupil.DoExternalPupilLookup(CoreV4.Common.CurrenttblUser.DomainLoginID, _
                                                "", "", Date.MinValue, txtUPID.Text, "", "", DataSetExternal)
                End If

            End Using

            ' Bound after the Using block, because the lookup has already filled DataSetExternal.
            dgPupilsExternal.DataSource = DataSetExternal
            dgPupilsExternal.DataBind()


            FormatGrid()

        Catch ex As System.Exception
            MsgBox(String.Format("Pupil Lookup failed : {0}", ex.Message))

        End Try

    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Me.doSearch()

    End Sub

    Private Sub btnSearchUPID_Click(sender As Object, e As EventArgs) Handles btnSearchUPID.Click

        Me.doSearchUPID()

    End Sub

    ''' <summary>
    ''' Despite its name, this handles only the external grid. ListObject of a DataSet-bound row is
    ''' a DataRowView, and .row is read late-bound to get the DataRow.
    ''' </summary>
    Private Sub dgPupils_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgPupilsExternal.DoubleClickRow
        'Raise Event 

        If e.Row Is Nothing = False Then

            RaiseEvent ExternalPupilSelected(e.Row.ListObject.row)

            ' Closing the form ends the ShowDialog call in Display.
            Me.Close()
        End If

    End Sub

    Private Sub optSearchType_ValueChanged(sender As Object, e As EventArgs) Handles optSearchType.ValueChanged

        ' "D" selects the DOB tab, and any other value selects the UPID tab.
        If (optSearchType.Value = "D") Then
            Me.tcSearchType.SelectedTab = tcSearchType.Tabs.Item("DOB")
        Else
            Me.tcSearchType.SelectedTab = tcSearchType.Tabs.Item("UPID")
        End If

    End Sub


    ''' <summary>
    ''' Only TuitionBatch acts on an internal double-click. The other modes ignore it and leave the
    ''' form open.
    ''' </summary>
    Private Sub dgPupilsInternal_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgPupilsInternal.DoubleClickRow

        If e.Row Is Nothing = False Then

            Select Case m_DisplayMode
                Case displayMode.ExternalLookup
                    Exit Select
                Case displayMode.PupilReview
                    Exit Select
                Case displayMode.TuitionBatch

                    Dim dtPupilDOB As DateTime = Date.MinValue

                    ' A DBNull DOB leaves dtPupilDOB at Date.MinValue.
                    If (e.Row.Cells("DOB").Value Is DBNull.Value = False) Then
                        dtPupilDOB = e.Row.Cells("DOB").Value
                    End If

                    Dim tblPupil As tblPupil
                    Using pupilProxy As New Pupil(Common.ConnectionKey)

                        ' PupilId comes from the column that the searches hide but keep in the
                        ' band.
                        tblPupil = pupilProxy.GetPupilWithContact(e.Row.Cells("PupilId").Value)
                    End Using

                    ' Parent 1's contact is fetched separately and attached through
                    ' tblParentByParent1ContactID before the pupil is handed out.
                    If tblPupil.Parent1ContactID.HasValue Then
                        Using contactProxy As New Contact(Common.ConnectionKey)
                            tblPupil.tblParentByParent1ContactID.tblContact = contactProxy.GetContact(tblPupil.Parent1ContactID.Value)
                        End Using
                    End If

                    RaiseEvent InternalPupilSelected(tblPupil)

                    Me.Close()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Shared by both New buttons. frmPupil is opened empty and then given the current search text;
    ''' the DOB is passed only when the picker is visible, that is when the parameters require one.
    ''' </summary>
    Private Sub btnNew1_Click(sender As Object, e As EventArgs) Handles btnNew1.Click, btnNew2.Click
        ' Create new pupil 

        Dim frmPupil As New frmPupil

        ' Routes frmPupil's result through PupilCreated, so a created pupil reaches the caller
        ' like a selected internal one.
        AddHandler frmPupil.PupilCreated, AddressOf PupilCreated
        frmPupil.Display(Nothing)

        If dtpDOB.Visible Then
            frmPupil.Create(txtFirstName.Text, txtLastName.Text, dtpDOB.Value, txtUPID.Text)
        Else
            frmPupil.Create(txtFirstName.Text, txtLastName.Text, Nothing, txtUPID.Text)
        End If


    End Sub

    Private Sub PupilCreated(ByVal tblPupil As tblPupil)
        ' Use the tblPupil for the Tuition batch

        RaiseEvent InternalPupilSelected(tblPupil)

        ' Closes this dialog as well, ending Display's ShowDialog.
        Me.Close()


    End Sub

    ''' <summary>
    ''' Each EP parameter holds a header name in the external grid's first band. Blank names are
    ''' skipped by HideColumn and MoveColumn.
    ''' </summary>
    Private Sub FormatGrid()

        Dim ParameterEducation As tblParameterEducation = Dashboard.ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey)

        HideColumn(ParameterEducation.EPCountry)
        HideColumn(ParameterEducation.EPCurrentSchoolStartDate)
        HideColumn(ParameterEducation.EPEthnicGroup)
        HideColumn(ParameterEducation.EPFreeSchoolMeals)
        HideColumn(ParameterEducation.EPLookedAfterChild)
        HideColumn(ParameterEducation.EPParentBusinessTelNo)
        HideColumn(ParameterEducation.EPParentEmailAddress)
        HideColumn(ParameterEducation.EPParentFirstName)
        HideColumn(ParameterEducation.EPParentHomeTelNo)
        HideColumn(ParameterEducation.EPParentLastName)
        HideColumn(ParameterEducation.EPParentMiddleName)
        HideColumn(ParameterEducation.EPParentMobileTelNo)
        HideColumn(ParameterEducation.EPParentTitle)
        HideColumn(ParameterEducation.EPSEN)
        HideColumn(ParameterEducation.EPTown)


        ' i counts only the columns actually moved. For example, with EPMiddleName blank, UPN goes
        ' to 0, FirstName to 1, LastName to 2 and DOB to 3.
        Dim i = 0
        MoveColumn(ParameterEducation.EPUPN, i)
        MoveColumn(ParameterEducation.EPFirstName, i)
        MoveColumn(ParameterEducation.EPMiddleName, i)
        MoveColumn(ParameterEducation.EPLastName, i)
        MoveColumn(ParameterEducation.EPDOB, i)
        MoveColumn(ParameterEducation.EPGender, i)
        MoveColumn(ParameterEducation.EPAddressLine1, i)
        MoveColumn(ParameterEducation.EPAddressLine2, i)
        MoveColumn(ParameterEducation.EPPostCode, i)
        MoveColumn(ParameterEducation.EPCounty, i)
        MoveColumn(ParameterEducation.EPCurrentSchoolDFENo, i)

    End Sub

    ''' <summary>
    ''' A non-blank name that is not in the band throws, and doSearch's or doSearchUPID's handler
    ''' reports it.
    ''' </summary>
    Private Sub HideColumn(ColumnHeader As String)
        If (ColumnHeader <> "") Then
            dgPupilsExternal.DisplayLayout.Bands(0).Columns(ColumnHeader).Hidden = True
        End If

    End Sub

    ''' <summary>
    ''' i is ByRef so the caller's counter advances only when a column is placed, which keeps the
    ''' positions contiguous.
    ''' </summary>
    Private Sub MoveColumn(ColumnHeader As String, ByRef i As Integer)
        If (ColumnHeader <> "") Then
            dgPupilsExternal.DisplayLayout.Bands(0).Columns(ColumnHeader).Header.VisiblePosition = i
            i = i + 1
        End If
    End Sub
End Class
