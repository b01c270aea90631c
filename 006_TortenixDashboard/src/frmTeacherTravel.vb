' Builds a teacher travel report for a date range: it reads diary activities per teacher and day,
' appends a closing leg for the route type chosen, and asks the route service for each leg's
' distance and duration. StartProcess resets state and calls Calculation, which loads the requests
' and starts bwBingMaps. DoWork fills in each activity and the day summaries, and
' RunWorkerCompleted shows the totals and any errors. CalculationRequests, RouteCache, RouteList
' and the running totals are shared between the form thread and the worker. Any input change while
' the worker runs cancels it, and a close request during a run is deferred until the worker
' finishes.
Imports Infragistics.Win.UltraWinCalcManager
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataProxy
Imports Tortenix.Manager.DataProxy
Imports Tortenix.Manager.DataObject.TortenixBing
Imports Infragistics.Win.UltraWinToolbars

Public Class frmTeacherTravel
    Inherits frmProcessBase

    ''' <summary>
    ''' Route results kept for the life of the form and never cleared between runs, keyed as
    ''' "fromPostcode/toPostcode". The key is direction-sensitive, so A to B and B to A are fetched
    ''' and cached separately.
    ''' </summary>
    Private RouteCache As Dictionary(Of String, BingResponse)
    ''' <summary>
    ''' Route results for the map view, keyed by each activity's DiaryUserID. StartProcess recreates
    ''' it for every run, and it is locked because the worker writes to it while the grid's cell
    ''' button reads it.
    ''' </summary>
    Private RouteList As Dictionary(Of Guid, BingResponse)
    ''' <summary>
    ''' Run-wide totals built up on the worker and shown by RunWorkerCompleted: distance in miles
    ''' and time in whole minutes.
    ''' </summary>
    Private GrandTotalDistance As Double = 0
    Private GrandTotalTime As Integer = 0
    ''' <summary>
    ''' Set when an input changes while the worker is busy, so the completion handler leaves the
    ''' totals blank and does not rebind the grid to results from the old inputs.
    ''' </summary>
    Private RefreshRequired As Boolean = False
    ''' <summary>
    ''' Route option copied from optRoute in StartProcess so the worker reads a plain field rather
    ''' than the control. 4 skips the start and closing legs; 0 and 1 start from the home postcode;
    ''' other values start from the travel base.
    ''' </summary>
    Private RouteType As Integer = 0

    ''' <summary>
    ''' One request per teacher, each holding day summaries that hold the travel rows. It is filled
    ''' by Calculation, updated by the worker, bound to the grid and read by the Excel export.
    ''' </summary>
    Private CalculationRequests As List(Of dtoTeacherTravelRequest)
    ''' <summary>
    ''' True from the moment the worker is started until RunWorkerCompleted runs. FormClosing checks
    ''' it to block closing during a run.
    ''' </summary>
    Private isProcessing As Boolean = False
    ''' <summary>
    ''' Checked by both Calculation and the worker loops so they stop early. RunWorkerCompleted then
    ''' closes the form.
    ''' </summary>
    Private AbortRequested As Boolean = False

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "TeacherTravel"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        RouteCache = New Dictionary(Of String, BingResponse)

        'Load the teacher
        ComboLookup.LookupTeacher(cbxTeacher)

        ' Both dates start at today. Changing the from-date afterwards moves the to-date to seven
        ' days later.
        dtpFromDate.Value = Now.Date
        dtpToDate.Value = Now.Date

        lblDistance.Text = ""
        lblTime.Text = ""

        ShowProgressBar = True

        ' The teacher picker stays hidden until chkTeacher is ticked. StartProcess only reads the
        ' picker when that box is checked.
        cbxTeacher.Visible = False

        CalculationRequests = New List(Of dtoTeacherTravelRequest)

    End Sub

    ''' <summary>
    ''' The close is cancelled whenever a run is in progress, even when the user answers Yes. A Yes
    ''' only sets AbortRequested, and RunWorkerCompleted calls Close again once the worker stops,
    ''' when isProcessing is already False.
    ''' </summary>
    Private Sub frmTeacherTravel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If isProcessing = True Then
            Dim Response As DialogResult = Tortenix.CoreV4.CoreFunctions.Prompt("Travel Details are currently being processed - Would you like to Abort the process and close the form", "Close Teacher Travel", MessageBoxButtons.YesNo)
            If Response = Windows.Forms.DialogResult.Yes Then
                AbortRequested = True
            End If
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' After the base initialisation, a Home ribbon tab is added and the tools prefixed "Travel_"
    ''' are merged into it from tbTravel.
    ''' </summary>
    Private Sub frmTeacherTravel_Load(sender As Object, e As EventArgs) Handles Me.Load

        InitialiseFunction()

        Dim Tab As Infragistics.Win.UltraWinToolbars.RibbonTab
        Tab = AddRibbonTab("Home", "Home", True)
        CoreFunctions.MergeRibbon("Travel_", Tab, tbTravel, 0)

    End Sub

#Region " Input Change Events "

    ''' <summary>
    ''' While the worker runs, this only requests cancellation. Otherwise it clears the totals and
    ''' pushes the to-date forward.
    ''' </summary>
    Private Sub dtpFromDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpFromDate.ValueChanged
        If bwBingMaps.IsBusy Then
            bwBingMaps.CancelAsync()
            RefreshRequired = True
        Else
            lblDistance.Text = ""
            lblTime.Text = ""
            ' Setting the to-date fires dtpToDate_ValueChanged, which clears the labels again. For
            ' example, a from-date of the 3rd gives a to-date of the 10th.
            dtpToDate.Value = DateAdd(DateInterval.Day, 7, dtpFromDate.Value)
        End If
    End Sub

    Private Sub dtpToDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpToDate.ValueChanged

        If bwBingMaps.IsBusy Then
            bwBingMaps.CancelAsync()
            RefreshRequired = True
        Else
            lblDistance.Text = ""
            lblTime.Text = ""
        End If

    End Sub

    Private Sub chkTeacher_ValueChanged(sender As Object, e As EventArgs) Handles chkTeacher.CheckedChanged
        If bwBingMaps.IsBusy Then
            bwBingMaps.CancelAsync()
            RefreshRequired = True
        Else
            ' The picker's visibility only follows the checkbox when no run is active. A change
            ' made during a run cancels the worker but leaves the picker as it was.
            cbxTeacher.Visible = chkTeacher.Checked
            lblDistance.Text = ""
            lblTime.Text = ""
        End If
    End Sub

    Private Sub cbxTeacher_ValueChanged(sender As Object, e As EventArgs) Handles cbxTeacher.ValueChanged
        ' Typed text that matches no list entry is ignored, so a cancel is triggered only by a
        ' real selection.
        If Me.cbxTeacher.IsItemInList Then
            If bwBingMaps.IsBusy Then
                bwBingMaps.CancelAsync()
                RefreshRequired = True
            Else
                lblDistance.Text = ""
                lblTime.Text = ""
            End If
        End If
    End Sub

    Private Sub optRoute_ValueChanged(sender As Object, e As EventArgs) Handles optRoute.ValueChanged
        If bwBingMaps.IsBusy Then
            bwBingMaps.CancelAsync()
            RefreshRequired = True
        Else
            lblDistance.Text = ""
            lblTime.Text = ""
        End If
    End Sub

#End Region

    Public Overrides Function ToolBarClick(e As ToolClickEventArgs) As Boolean
        '--------------------------------------------------------------------------------------
        ' OVERRIDES: ToolBarClick
        ' PURPOSE:   This function is overrideable and passes the toolbar key through when it 
        '            is clicked for this form instance.  
        ' RETURNS:   True if successful, False otherwise.
        '--------------------------------------------------------------------------------------

        Dim strKey As String = e.Tool.Key

        ' Only "Travel_SaveToExcel" is handled here; any other key falls through and returns
        ' False.
        Select Case strKey
            Case "Travel_SaveToExcel"
                Dim NewWorkbook As Infragistics.Documents.Excel.Workbook = New Infragistics.Documents.Excel.Workbook
                NewWorkbook.Worksheets.Add("TeacherTravel")
                Dim Worksheet As Infragistics.Documents.Excel.Worksheet = NewWorkbook.Worksheets(0)

                Dim Index As Integer = 0
                Dim Headers As New List(Of String)
                Headers.Add("Name")
                Headers.Add("Date")
                Headers.Add("Day")
                Headers.Add("Summary")
                Headers.Add("Start Time")
                Headers.Add("End Time")
                Headers.Add("Duration")
                Headers.Add("ToVenue")
                Headers.Add("FromVenue")
                Headers.Add("Activity")
                Headers.Add("From")
                Headers.Add("To")
                Headers.Add("Distance")
                Headers.Add("Travel Time")

                For Each Header As String In Headers
                    Worksheet.Rows(0).Cells(Index).Value = Header
                    Index = Index + 1
                Next

                ' Data rows start below the header row. Each travel row becomes one sheet row,
                ' nested teacher, then day, then activity.
                Index = 1
                For Each Teacher As dtoTeacherTravelRequest In CalculationRequests

                    For Each TeacherSummary As dtoTeacherTravelSummary In Teacher.TeacherTravelSummaryList
                        ' A summary is only exported when its TeacherID matches its request, and a
                        ' travel row only when both its teacher and its diary date match its
                        ' summary.
                        If Teacher.TeacherID = TeacherSummary.TeacherID Then

                            For Each TeacherTravel As dtoTeacherTravel In TeacherSummary.TeacherTravelList
                                If TeacherSummary.TeacherID = TeacherTravel.TeacherID AndAlso TeacherSummary.DiaryDate.Date = TeacherTravel.DiaryDate.Date Then
                                    Worksheet.Rows(Index).Cells(0).Value = Teacher.DisplayName
                                    Worksheet.Rows(Index).Cells(1).Value = TeacherSummary.DiaryDate.Date.ToShortDateString
                                    Worksheet.Rows(Index).Cells(2).Value = TeacherSummary.DiaryDay
                                    Worksheet.Rows(Index).Cells(3).Value = TeacherSummary.Summary
                                    Worksheet.Rows(Index).Cells(4).Value = TeacherTravel.StartTime.ToShortTimeString
                                    Worksheet.Rows(Index).Cells(5).Value = TeacherTravel.EndTime.ToShortTimeString
                                    Worksheet.Rows(Index).Cells(6).Value = TeacherTravel.TeacherDuration.ToString
                                    Worksheet.Rows(Index).Cells(7).Value = TeacherTravel.ToName
                                    Worksheet.Rows(Index).Cells(8).Value = TeacherTravel.FromName
                                    Worksheet.Rows(Index).Cells(9).Value = TeacherTravel.ActivityPlanDsc
                                    ' The From cell is written only when a from-postcode is set,
                                    ' so a first leg without one leaves that cell empty.
                                    If TeacherTravel.FromPostCode <> Nothing Then Worksheet.Rows(Index).Cells(10).Value = TeacherTravel.FromPostCode
                                    Worksheet.Rows(Index).Cells(11).Value = TeacherTravel.ToPostCode
                                    Worksheet.Rows(Index).Cells(12).Value = TeacherTravel.TravelDistance.ToString
                                    Worksheet.Rows(Index).Cells(13).Value = TeacherTravel.TravelTime.ToString

                                    Index = Index + 1

                                End If
                            Next

                        End If
                    Next

                Next

                ' The workbook is built in memory before the dialog opens, so cancelling the
                ' dialog throws the work away and writes nothing.
                If Me.SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    NewWorkbook.Save(Me.SaveFileDialog1.FileName)
                End If

                ' True is returned once the key is handled, whether or not a file was saved.
                Return True
        End Select

        Return False
    End Function
    ''' <summary>
    ''' Refuses to start while the worker is busy. The message tells the user whether a cancel is
    ''' still completing or a run is still going.
    ''' </summary>
    Public Overrides Function StartProcess() As Boolean

        'Is it already busy?
        If bwBingMaps.IsBusy Then
            If bwBingMaps.CancellationPending Then
                CoreFunctions.ShowErrorMessage("Cancelling the calculation in progress, please wait", "Teacher Travel")
            Else
                CoreFunctions.ShowErrorMessage("A calculation is in progress, please wait", "Teacher Travel")
            End If
            Return False
        End If

        ' Results from the last run are cleared and the grid is rebound before anything is read,
        ' so stale rows never show beside the new ones.
        CalculationRequests.Clear()
        Me.bsTeacherTravel.Clear()
        dgTeacherTravel.DataBind()

        RouteList = New Dictionary(Of Guid, BingResponse)
        StatusText = "Reading Diary"
        StartCircle()

        ' The totals are reset here because the worker only adds to them.
        Me.GrandTotalDistance = 0
        Me.GrandTotalTime = 0

        'Get the options chosen
        Me.RouteType = CInt(optRoute.Value)

        'Get the list of plans for the user
        Using Customer As New TortenixCustomer()
            ' Without the licence flag nothing is calculated and no worker is started, so
            ' isProcessing stays False. The method still returns True.
            If CoreV4.Common.CurrentCustomer.TeacherTravelLicence Then
                Dim ListGuids As New List(Of Guid)
                ' A ticked checkbox sends one teacher GUID. An unticked one sends an empty list,
                ' which Calculation turns into a request for every teacher.
                If chkTeacher.Checked = True Then ListGuids.Add(CType(cbxTeacher.Value, Guid))
                Calculation(ListGuids)
            Else
                CoreFunctions.ShowErrorMessage("This function is for Teacher Travel licensed customers only, please contact Tortenix to learn more", "Teacher Travel")
            End If
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Loads the diary rows for the date range, adds a closing leg to each day that has activities
    ''' (unless the route option is 4), binds the results to the grid, sizes the progress bar and
    ''' starts the worker. The worker is started even when no rows were found.
    ''' </summary>
    Public Sub Calculation(listTeacher As List(Of Guid))

        Dim missingCounter As Integer = 0 'This gets the count of all the missing details

        ' StartProcess has already cleared this list; it is cleared again so a direct call to this
        ' method also starts empty.
        CalculationRequests.Clear()
        Using TeacherData As New Teacher(Common.ConnectionKey)
            If listTeacher.Count = 1 Then 'This probably wouldn't work properly if it has more than one guid
                CalculationRequests.AddRange(TeacherData.GetTeacherTravel(CType(listTeacher(0), Guid), dtpFromDate.Value, dtpToDate.Value))
            Else
                CalculationRequests.AddRange(TeacherData.GetTeacherTravel(Nothing, dtpFromDate.Value, dtpToDate.Value))
            End If
        End Using

        ' Sorted with dtoTeacherTravelRequest's own comparer before binding. The worker reorders
        ' by OrderbyName separately.
        CalculationRequests.Sort()

        ' With no rows, the busy indicator is stopped here. The worker still starts and does
        ' nothing, and its completion handler shows zero totals.
        If CalculationRequests.Count = 0 Then
            StatusText = "Process complete"
            StopCircle()
        Else
            StatusText = "Calculating Distances and Times - Please wait....."
            ' The loops work on snapshot copies of the request and summary lists, while rows are
            ' added to each summary's own TeacherTravelList.
            For Each TeacherRequest As dtoTeacherTravelRequest In CalculationRequests.ToList
                For Each TeacherSummary As dtoTeacherTravelSummary In TeacherRequest.TeacherTravelSummaryList.ToList

                    TeacherSummary.Summary = "Calculating Distances and Times - Please wait....."

                    Dim FirstRow As dtoTeacherTravel = Nothing
                    Dim LastRow As dtoTeacherTravel = Nothing

                    ' Days with no activities get no closing leg and keep the "Calculating"
                    ' summary until the worker overwrites it.
                    If TeacherSummary.TeacherTravelList.Count > 0 Then

                        For Each TeacherTravel As dtoTeacherTravel In TeacherSummary.TeacherTravelList

                            If FirstRow IsNot Nothing Then
                                TeacherTravel.FromName = FirstRow.ToName
                                TeacherTravel.FromPostCode = FirstRow.ToPostCode
                            End If

                            'Actually need ot find the first one, not the first one in the list
                            If FirstRow Is Nothing OrElse FirstRow.StartTime < TeacherTravel.StartTime Then
                                FirstRow = TeacherTravel
                            End If

                            If LastRow Is Nothing OrElse LastRow.StartTime > TeacherTravel.StartTime Then
                                LastRow = TeacherTravel
                            End If

                        Next


                        ' The added row is the closing leg of the day: home for options 0 and 3,
                        ' the travel base otherwise. Its From fields are set here but the worker
                        ' resets them from the sorted order for every row it reaches.
                        If Me.optRoute.Value <> 4 Then 'Not School to School
                            Dim addRow As New dtoTeacherTravel

                            With addRow
                                .ActivityPlanDsc = ""
                                ' A new GUID gives the synthetic row its own RouteList key, so its
                                ' map and grid row do not collide with a real activity.
                                .DiaryUserID = System.Guid.NewGuid 'Needs a differnet ID so it appears in the grid
                                .EndTime = "23:59"
                                ' Adding one day and taking off one minute puts the start at 23:59
                                ' on the diary date. RunWorkerCompleted-side logic in DoWork later
                                ' moves it to the previous activity's end time once a route is
                                ' found.
                                .StartDate = TeacherSummary.DiaryDate.Date.AddDays(1).AddMinutes(-1)
                                .StartTime = TeacherSummary.DiaryDate.Date.AddDays(1).AddMinutes(-1)
                                .TeacherDuration = 0
                                .TeacherID = TeacherSummary.TeacherID
                                .TravelDistance = 0
                                .TravelTime = 0

                                If Me.optRoute.Value = 0 Or Me.optRoute.Value = 3 Then
                                    .ToPostCode = TeacherRequest.PostCode
                                    .ToName = "To Home"
                                    .FromName = ""
                                    .FromPostCode = LastRow.ToPostCode
                                Else
                                    .ToPostCode = TeacherRequest.TravelBase
                                    .ToName = "To Travel Base"
                                    .FromName = ""
                                    .FromPostCode = LastRow.ToPostCode
                                End If

                                .DiaryDate = TeacherSummary.DiaryDate
                            End With
                            ' Counts the synthetic legs added. The count is not read anywhere
                            ' later in the method.
                            missingCounter = missingCounter + 1
                            TeacherSummary.TeacherTravelList.Add(addRow)
                        End If

                    End If

                Next
            Next

            'Check if abort has been requested
            If AbortRequested = True Then
                ' Returning here skips binding and leaves isProcessing False, so an abort during
                ' loading starts no worker.
                Exit Sub
            End If

            Me.bsTeacherTravel.DataSource = CalculationRequests
            ' The progress maximum counts every travel row across all teachers and days, synthetic
            ' legs included. This matches the worker, which reports one step per row it processes.
            Me.ProgressMaximum = CalculationRequests.SelectMany(Function(O) O.TeacherTravelSummaryList).SelectMany(Function(O) O.TeacherTravelList).Count
            Me.ProgressValue = 0
            ' DoEvents lets the grid paint the newly bound rows before the worker starts.
            System.Windows.Forms.Application.DoEvents()

        End If

        ' Set before RunWorkerAsync so FormClosing blocks a close from the moment the worker can
        ' run.
        isProcessing = True
        bwBingMaps.RunWorkerAsync(listTeacher)

    End Sub

    Private Sub DisplayErrorMessage(ErrorMessage As String)
        CoreFunctions.ShowErrorMessage(ErrorMessage, "Teacher Travel")
    End Sub

    ''' <summary>
    ''' Runs on a worker thread. For each teacher (by OrderbyName) and each day, it walks the day's
    ''' activities in sorted order, with each activity's leg starting from the previous activity's
    ''' postcode. It fetches or reuses a route, converts it to miles and minutes, and adds the
    ''' result to both the day and the run totals. Problems are written to the activity's Status,
    ''' and teacher-level problems are also collected for e.Result.
    ''' </summary>
    Private Sub bwBingMaps_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwBingMaps.DoWork

        ' The teacher list is passed in but the loops below read CalculationRequests directly.
        Dim listMembers As List(Of Guid) = e.Argument
        Dim ErrorsFound As Boolean = False
        Dim listErrors As New List(Of String)

        Dim ProgressCounter As Integer = 0

        For Each TeacherRequest As dtoTeacherTravelRequest In CalculationRequests.OrderBy(Function(O) O.OrderbyName).ToList
            'Exit loop if abort requested.
            If AbortRequested Then
                Exit For
            End If
            'Work out for each day
            For Each TeacherSummary As dtoTeacherTravelSummary In TeacherRequest.TeacherTravelSummaryList
                'Exit loop if abort requested.
                If AbortRequested Then
                    Exit For
                End If
                ' LastStartTime counts the activities handled so far today, and 0 marks the first
                ' one. The Last* values carry the previous stop forward so the next leg starts
                ' where the previous one ended.
                Dim LastStartTime As Integer = 0
                Dim LastToPostCode As String = ""
                Dim LastToName As String = ""
                Dim LastToEndTime As DateTime
                Dim LastToActivity As dtoTeacherTravel = Nothing

                Dim TotalDistance As Double = 0
                Dim TotalTime As Integer = 0

                ' This is the same list object, not a copy, so Sort reorders TeacherTravelList in
                ' place and the grid shows the sorted order. The sort uses dtoTeacherTravel's
                ' default comparer and runs on the form's thread, where the grid reads the list.
                Dim SortedList As List(Of dtoTeacherTravel) = TeacherSummary.TeacherTravelList
                Me.Invoke(Sub() SortedList.Sort())
                For Each MemberActivity As dtoTeacherTravel In SortedList

                    'Exit Loop if abort requested
                    If AbortRequested OrElse bwBingMaps.CancellationPending Then
                        Exit For
                    End If

                    ' Counts rows across the whole run to match ProgressMaximum. It is sent as a
                    ' raw count rather than a percentage.
                    ProgressCounter = ProgressCounter + 1
                    MemberActivity.FromName = ""
                    MemberActivity.FromPostCode = ""
                    MemberActivity.Status = ""

                    ' Only the first activity of a day needs a start point from the teacher
                    ' record. Every later activity starts from the previous activity's
                    ' destination.
                    If LastStartTime = 0 Then 'This is the first Activity
                        If Me.RouteType <> 4 Then 'Not School to School

                            ' Options 0 and 1 start from the home postcode, and 2 and 3 start from
                            ' the travel base.
                            If Me.RouteType = 0 OrElse Me.RouteType = 1 Then 'Home to ...
                                If TeacherRequest.PostCode = "" Then
                                    listErrors.Add(String.Format("Teacher: {0} does not have a postcode entered.", TeacherRequest.DisplayName))
                                    MemberActivity.Status = String.Format("Teacher: {0} does not have a postcode entered.", TeacherRequest.DisplayName)
                                    ErrorsFound = True
                                    ' A missing start postcode ends this day's loop: the remaining
                                    ' activities get no route, and the day summary shows whatever
                                    ' was totalled (zero here).
                                    Exit For
                                Else
                                    LastToPostCode = TeacherRequest.PostCode
                                    LastToName = "From Home"
                                End If
                            Else
                                If TeacherRequest.TravelBase = "" Then
                                    listErrors.Add(String.Format("Teacher: {0} does not have a travel base entered", TeacherRequest.DisplayName))
                                    MemberActivity.Status = String.Format("Teacher: {0} does not have a travel base entered", TeacherRequest.DisplayName)
                                    ErrorsFound = True
                                    Exit For
                                Else
                                    LastToPostCode = TeacherRequest.TravelBase
                                    LastToName = "From Travel Base"
                                End If
                            End If
                        End If
                    End If


                    Dim responseRoute As BingResponse = Nothing

                    ' With option 4 the first activity has no incoming leg, so it is skipped. Its
                    ' destination still becomes the start of the next leg.
                    If LastStartTime <> 0 Or Me.RouteType <> 4 Then

                        ' A blank postcode at either end marks the row as failed and leaves
                        ' responseRoute Nothing, so the row gets zero distance and time below.
                        If LastToPostCode = "" OrElse MemberActivity.ToPostCode = "" Then
                            MemberActivity.Status = "Travel Calculation Failed: Missing postcode."
                            ErrorsFound = True
                        Else
                            ' A cache hit reuses an earlier response for the same ordered pair and
                            ' makes no service call.
                            If RouteCache.ContainsKey(LastToPostCode & "/" & MemberActivity.ToPostCode) Then
                                'Avoid unessesary bing calls
                                responseRoute = RouteCache(LastToPostCode & "/" & MemberActivity.ToPostCode)
                            Else
                                Try
                                    Using TortenixBing As New TortenixBingProxy
                                        responseRoute = TortenixBing.GetRouteDetails(LastToPostCode, MemberActivity.ToPostCode)
                                    End Using
                                Catch ex As Exception
                                    MemberActivity.Status = String.Format("Travel Calculation Failed: {0}.", ex.Message)
                                    ErrorsFound = True
                                End Try
                                ' After a service exception, nothing is cached and the row keeps
                                ' the exception message in Status.
                                If ErrorsFound = False Then RouteCache.Add(LastToPostCode & "/" & MemberActivity.ToPostCode, responseRoute)
                            End If
                        End If

                        ' The From fields are set even when no route was found, so the grid still
                        ' shows where the leg started.
                        MemberActivity.FromPostCode = LastToPostCode
                        MemberActivity.FromName = LastToName

                        If responseRoute IsNot Nothing Then
                            ' The route distance is in kilometres and is converted to miles here;
                            ' for example 10 km gives 6.21 miles. The duration is in seconds,
                            ' divided by 60 and implicitly converted when added to an Integer
                            ' total; for example 900 s adds 15 minutes.
                            GrandTotalDistance += CType(responseRoute.ResourceSets(0).Resources(0), Route).TravelDistance * 0.621371192
                            GrandTotalTime += CType(responseRoute.ResourceSets(0).Resources(0), Route).TravelDuration / 60
                            TotalDistance += CType(responseRoute.ResourceSets(0).Resources(0), Route).TravelDistance * 0.621371192
                            TotalTime += CType(responseRoute.ResourceSets(0).Resources(0), Route).TravelDuration / 60

                            MemberActivity.TravelDistance = Math.Round(CType(responseRoute.ResourceSets(0).Resources(0), Route).TravelDistance * 0.621371192, 2)
                            ' The row stores rounded values. For example 16.09 km becomes 10.00
                            ' miles, and 910 s becomes 15.17 then 15 minutes.
                            MemberActivity.TravelTime = CType(CType(responseRoute.ResourceSets(0).Resources(0), Route).TravelDuration / 60, Integer)

                            ' The lock is shared with dgTeacherTravel_ClickCellButton, which reads
                            ' RouteList on the form thread.
                            SyncLock RouteList
                                RouteList.Add(MemberActivity.DiaryUserID, responseRoute)  'This is for the map but doesn't work as it might need to be the full list
                            End SyncLock
                            MemberActivity.Status = "Calculated."

                            ' A closing leg that has a previous activity is moved from its 23:59
                            ' placeholder to the previous activity's end time, so it shows when
                            ' the teacher actually set off.
                            If MemberActivity.ToName = "To Home" OrElse MemberActivity.ToName = "To Travel Base" Then
                                If LastToActivity IsNot Nothing Then
                                    MemberActivity.StartTime = LastToEndTime
                                    MemberActivity.EndTime = LastToEndTime
                                End If
                            End If
                        Else
                            MemberActivity.TravelDistance = 0
                            MemberActivity.TravelTime = 0
                            ' An earlier, more specific failure message (missing postcode or
                            ' exception text) is kept. Only a row without one gets the generic
                            ' text.
                            If MemberActivity.Status = "" Then
                                MemberActivity.Status = "Travel Calculation Failed"
                            End If
                        End If

                    End If

                    ' These values are updated even when no route was found, so the next leg still
                    ' starts from this row's destination.
                    LastStartTime = LastStartTime + 1
                    LastToPostCode = MemberActivity.ToPostCode
                    LastToName = MemberActivity.ToName
                    LastToEndTime = MemberActivity.EndTime
                    LastToActivity = MemberActivity

                    'Clean up the blank fields
                    If MemberActivity.FromName = Nothing Then MemberActivity.FromName = ""
                    If MemberActivity.FromPostCode = Nothing Then MemberActivity.FromPostCode = ""
                    If MemberActivity.Status = Nothing Then MemberActivity.Status = ""

                    ' The report is raised to the form thread, where ProgressChanged copies the
                    ' count into ProgressValue.
                    bwBingMaps.ReportProgress(ProgressCounter)
                Next

                'Set up the summary date
                TeacherSummary.Summary = Math.Round(TotalDistance, 2) & " Miles "
                ' Minutes are split into whole hours using integer division; for example 135
                ' minutes gives "2Hrs 15 Minutes", and 45 gives "45 Minutes".
                If TotalTime < 60 Then
                    TeacherSummary.Summary = TeacherSummary.Summary & TotalTime & " Minutes"
                Else
                    TeacherSummary.Summary = TeacherSummary.Summary & CStr(TotalTime \ 60) & "Hrs " & CStr(TotalTime - (TotalTime \ 60) * 60) & " Minutes"
                End If


            Next

        Next

        ' Each teacher-level message is returned only once, even when it was raised on several
        ' days.
        e.Result = listErrors.Distinct.ToList
        ' Cancellation is only reported if it is still pending when all loops finish.
        ' RunWorkerCompleted then takes its cleared-out branch.
        If bwBingMaps.CancellationPending Then e.Cancel = True

    End Sub

    ''' <summary>
    ''' e.ProgressPercentage holds the running row count from DoWork, not a percentage, and it
    ''' matches ProgressMaximum.
    ''' </summary>
    Private Sub bwBingMaps_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwBingMaps.ProgressChanged
        Me.ProgressValue = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Runs on the form thread once the worker stops, and always ends by clearing isProcessing and
    ''' RefreshRequired so new runs and closes are allowed.
    ''' </summary>
    Private Sub bwBingMaps_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwBingMaps.RunWorkerCompleted

        ' A cancelled run discards all results and blanks the totals. e.Result is not read here,
        ' because BackgroundWorker throws when Result is read after a cancellation.
        If e.Cancelled Then
            StopCircle()
            CalculationRequests.Clear()
            Me.lblDistance.Text = ""
            Me.lblTime.Text = ""
            Me.dgTeacherTravel.DataBind()
        Else
            'Display the totals
            Dim ListErrors As List(Of String)

            ' The same hours and minutes split as the day summary; for example a GrandTotalTime of
            ' 61 shows "1Hrs 1 Minutes".
            Me.lblDistance.Text = Math.Round(Me.GrandTotalDistance, 2) & " Miles"
            If Me.GrandTotalTime < 60 Then
                Me.lblTime.Text = Me.GrandTotalTime & " Minutes"
            Else
                Me.lblTime.Text = CStr(Me.GrandTotalTime \ 60) & "Hrs " & CStr(Me.GrandTotalTime - (Me.GrandTotalTime \ 60) * 60) & " Minutes"
            End If


            StatusText = "Process complete"
            StopCircle()

            ' When inputs changed mid-run, the totals are blanked and the grid is not rebound, so
            ' the results on screen no longer claim to match the current inputs.
            If RefreshRequired = True Then
                lblDistance.Text = ""
                lblTime.Text = ""
            Else
                dgTeacherTravel.DataBind()
            End If

            'Get the list of errors
            If e.Error IsNot Nothing Then ListErrors = New List(Of String) From {e.Error.Message} Else ListErrors = CType(e.Result, List(Of String))
            ' e.Error is checked first because reading e.Result after the worker threw raises an
            ' exception. All collected messages are shown together in one dialog.
            If ListErrors.Count <> 0 Then
                Dim message As New System.Text.StringBuilder
                For Each row As String In ListErrors
                    message.AppendLine(row)
                Next
                CoreFunctions.ShowErrorMessage(message.ToString, "Teacher Travel")
            End If

        End If

        isProcessing = False
        RefreshRequired = False
        ' A Yes answer in FormClosing is carried out here. isProcessing is already False, so this
        ' close goes through.
        If AbortRequested = True Then
            Me.Close()
        End If

    End Sub


    ''' <summary>
    ''' A button in the TravelDistance column opens a map of that row's route. The row's list object
    ''' is assumed to be a dtoTeacherTravel.
    ''' </summary>
    Private Sub dgTeacherTravel_ClickCellButton(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgTeacherTravel.ClickCellButton

        Select Case e.Cell.Column.Key

            Case "TravelDistance"
                Dim TeacherTravel As dtoTeacherTravel = e.Cell.Row.ListObject
                'Check that the route exists
                Dim SelectedRoute As BingResponse = Nothing
                ' Rows with no stored route (first leg under option 4, failed calls or rows not
                ' yet reached) show a message instead of a map.
                SyncLock RouteList
                    RouteList.TryGetValue(TeacherTravel.DiaryUserID, SelectedRoute)
                End SyncLock
                If SelectedRoute IsNot Nothing Then
                    Dim fbm As New frmDisplayBingMap
                    fbm.Display(TeacherTravel, SelectedRoute)
                Else
                    CoreFunctions.ShowMessage("No Route Details Available", "No Route Details")
                End If
        End Select

    End Sub
End Class
