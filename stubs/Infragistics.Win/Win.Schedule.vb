' Stand-in for the schedule controls of the commercial WinForms control library
' (Infragistics.Win.UltraWinSchedule: the calendar info and look components, the day, week and month
' views, the multi-month view, the calendar combo and the schedule print document), for the element
' filters (Infragistics.Win.IUIElementDrawFilter, IUIElementCreationFilter) and for the print
' preview dialog's Printing event (Infragistics.Win.Printing), which can't be had. Plain controls on
' Windows Forms' own: the calendar info reads its appointments from the bound list through the
' member names it is given, the views list the appointments of their visible days a line each and
' find the appointment or day under a point, the print document prints the appointments of its date
' range a line each. Only the members the V4 dashboard's diary and calendar screens call.

Imports System.ComponentModel
Imports System.Drawing.Printing

Namespace Infragistics.Win

    Public Enum DrawPhase
        None = 0
        BeforeDrawElement = 1
        AfterDrawElement = 2
        BeforeDrawBackColor = 4
        AfterDrawBackColor = 8
        BeforeDrawForeground = 16
        AfterDrawForeground = 32
        BeforeDrawBorders = 64
        AfterDrawBorders = 128
    End Enum

    ''' <summary>What a draw filter is handed: the element being drawn, the surface and its resolved look.</summary>
    Public Class UIElementDrawParams
        Public Sub New(element As UIElement, graphics As Graphics)
            Me.Element = element
            Me.Graphics = graphics
            Me.AppearanceData = element.ResolveAppearance()
        End Sub
        Public ReadOnly Property Element As UIElement
        Public ReadOnly Property Graphics As Graphics
        Public Property AppearanceData As AppearanceData
    End Class

    ''' <summary>Lets a control's owner draw some of its elements itself.</summary>
    Public Interface IUIElementDrawFilter
        Function GetPhasesToFilter(ByRef drawParams As UIElementDrawParams) As DrawPhase
        Function DrawElement(drawPhase As DrawPhase, ByRef drawParams As UIElementDrawParams) As Boolean
    End Interface

    ''' <summary>Lets a control's owner add or change the child elements of an element once they are made.</summary>
    Public Interface IUIElementCreationFilter
        Sub AfterCreateChildElements(parent As UIElement)
        Function BeforeCreateChildElements(parent As UIElement) As Boolean
    End Interface

    Partial Public Class Appearance
        Public Sub ResetBackColor()
            BackColor = Color.Empty
        End Sub
    End Class

    Partial Public Class FontData
        Public Sub ResetBold()
            Bold = DefaultableBoolean.Default
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.Printing

    Public Class PrintingEventArgs
        Inherits CancelEventArgs
    End Class

    Partial Public Class UltraPrintPreviewDialog
        ''' <summary>Raised when the user asks to print from the preview; cancelling it prints nothing.</summary>
        Public Event Printing As EventHandler(Of PrintingEventArgs)

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            ' The preview's own print button prints at once; it is swapped for one that asks first.
            For Each ctl As Control In Controls
                Dim strip = TryCast(ctl, ToolStrip)
                If strip Is Nothing OrElse strip.Items.Count = 0 OrElse strip.Items.ContainsKey("igPrint") Then Continue For
                Dim builtIn = strip.Items(0)
                builtIn.Visible = False
                Dim printButton As New ToolStripButton(builtIn.Text, builtIn.Image) With {.Name = "igPrint", .DisplayStyle = builtIn.DisplayStyle, .ToolTipText = builtIn.ToolTipText}
                AddHandler printButton.Click, Sub() PrintFromPreview()
                strip.Items.Insert(0, printButton)
                Exit For
            Next
        End Sub

        Private Sub PrintFromPreview()
            Dim args As New PrintingEventArgs()
            RaiseEvent Printing(Me, args)
            If Not args.Cancel AndAlso Document IsNot Nothing Then Document.Print()
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinSchedule

    Public Enum SelectType
        None = 0
        [Single]
        Extended
        SingleAutoDrag
        ExtendedAutoDrag
        ExtendedSingle
        Week
    End Enum

    Public Enum TimeDisplayStyleEnum
        [Default] = 0
        Clock
        Time
    End Enum

    Public Enum OwnerDisplayStyle
        [Default] = 0
        Merged
        Separate
    End Enum

    Public Enum DayViewGroupingStyle
        [Default] = 0
        OwnerWithinDate
        DateWithinOwner
    End Enum

    Public Enum SchedulePrintStyle
        Day = 0
        Week
        Month
        Detail
    End Enum

    Public Enum SchedulePrintRange
        VisibleDays = 0
        SelectedDays
        AllDays
    End Enum

    ''' <summary>One calendar day.</summary>
    Public Class Day
        Public Sub New(day As Date)
            Me.Date = day.Date
        End Sub
        Public ReadOnly Property [Date] As Date
    End Class

    ''' <summary>One calendar month.</summary>
    Public Class Month
        Public Sub New(month As Integer, year As Integer)
            Me.Month = month
            Me.Year = year
        End Sub
        Public ReadOnly Property Month As Integer
        Public ReadOnly Property Year As Integer
        Public ReadOnly Property FirstDay As Day
            Get
                Return New Day(New Date(Year, Month, 1))
            End Get
        End Property
    End Class

    ''' <summary>A run of days from FirstDay to LastDay, both included.</summary>
    Public Class DateRange
        Public Sub New(firstDay As Date, lastDay As Date)
            Me.FirstDay = New Day(If(firstDay <= lastDay, firstDay, lastDay))
            Me.LastDay = New Day(If(firstDay <= lastDay, lastDay, firstDay))
        End Sub
        Public ReadOnly Property FirstDay As Day
        Public ReadOnly Property LastDay As Day
    End Class

    Public Class SelectedDateRanges
        Inherits List(Of DateRange)
        Public Overloads Sub Add(firstDay As Date, lastDay As Date)
            MyBase.Add(New DateRange(firstDay, lastDay))
        End Sub
    End Class

    ''' <summary>A person or room whose appointments a view can show apart from the others.</summary>
    Public Class Owner
        Public Sub New(key As String, name As String)
            Me.Key = key
            Me.Name = name
        End Sub
        Public ReadOnly Property Key As String
        Public Property Name As String
        Public Property Visible As Boolean = True
    End Class

    Public Class OwnersCollection
        Inherits List(Of Owner)
        Public Overloads Function Add(key As String, name As String) As Owner
            Dim o As New Owner(key, name)
            MyBase.Add(o)
            Return o
        End Function
        Default Public Overloads ReadOnly Property Item(key As String) As Owner
            Get
                Return Me.FirstOrDefault(Function(o) o.Key = key)
            End Get
        End Property
    End Class

    ''' <summary>One appointment, read from a row of the bound list; changes of its times go back to the row.</summary>
    Public Class Appointment
        Private ReadOnly m_Bindings As AppointmentsDataBinding
        Private m_StartDateTime As Date
        Private m_EndDateTime As Date

        Public Sub New(startDateTime As Date, endDateTime As Date)
            m_StartDateTime = startDateTime
            m_EndDateTime = endDateTime
        End Sub

        Friend Sub New(bindings As AppointmentsDataBinding, row As Object)
            m_Bindings = bindings
            BindingListObject = row
            m_StartDateTime = CDate(If(bindings.ReadMember(row, bindings.StartDateTimeMember), Date.MinValue))
            m_EndDateTime = CDate(If(bindings.ReadMember(row, bindings.EndDateTimeMember), m_StartDateTime))
            Subject = CStr(If(bindings.ReadMember(row, bindings.SubjectMember), ""))
            DataKey = bindings.ReadMember(row, bindings.DataKeyMember)
            Dim ownerKey = bindings.ReadMember(row, bindings.OwnerKeyMember)
            Me.OwnerKey = If(ownerKey Is Nothing, Nothing, ownerKey.ToString())
            Dim allDay = bindings.ReadMember(row, bindings.AllDayEventMember)
            AllDayEvent = allDay IsNot Nothing AndAlso CBool(allDay)
        End Sub

        Public ReadOnly Property BindingListObject As Object
        Public Property DataKey As Object
        Public Property Subject As String
        Public Property OwnerKey As String
        Public Property AllDayEvent As Boolean

        Public Property StartDateTime As Date
            Get
                Return m_StartDateTime
            End Get
            Set(value As Date)
                m_StartDateTime = value
                If m_Bindings IsNot Nothing Then m_Bindings.WriteMember(BindingListObject, m_Bindings.StartDateTimeMember, value)
            End Set
        End Property

        Public Property EndDateTime As Date
            Get
                Return m_EndDateTime
            End Get
            Set(value As Date)
                m_EndDateTime = value
                If m_Bindings IsNot Nothing Then m_Bindings.WriteMember(BindingListObject, m_Bindings.EndDateTimeMember, value)
            End Set
        End Property

        ''' <summary>True when the appointment covers any part of the day.</summary>
        Public Function IsOnDay(day As Date) As Boolean
            Dim dayStart = day.Date
            Dim dayEnd = dayStart.AddDays(1)
            Return StartDateTime < dayEnd AndAlso (EndDateTime > dayStart OrElse StartDateTime >= dayStart)
        End Function
    End Class

    ''' <summary>
    ''' Which members of the bound rows hold each appointment field; the appointments are read afresh
    ''' whenever the data source changes or RefreshData is called.
    ''' </summary>
    Public Class AppointmentsDataBinding
        Private m_DataSource As Object
        Friend Event DataChanged As EventHandler

        Public Property StartDateTimeMember As String
        Public Property EndDateTimeMember As String
        Public Property OriginalStartDateTimeMember As String
        Public Property SubjectMember As String
        Public Property OwnerKeyMember As String
        Public Property DataKeyMember As String
        Public Property AllDayEventMember As String
        Public Property DataMember As String
        Public Property BindingContextControl As Control

        Public Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(value As Object)
                m_DataSource = value
                RefreshData()
            End Set
        End Property

        ''' <summary>Reads the appointments from the data source again.</summary>
        Public Sub RefreshData()
            RaiseEvent DataChanged(Me, EventArgs.Empty)
        End Sub

        Friend Function ReadRows() As IEnumerable(Of Object)
            If m_DataSource Is Nothing Then Return New List(Of Object)
            Dim list = ListBindingHelper.GetList(m_DataSource, If(DataMember, ""))
            Dim rows = TryCast(list, IEnumerable)
            If rows Is Nothing Then Return New List(Of Object)
            Return rows.Cast(Of Object)().ToList()
        End Function

        Friend Function ReadMember(row As Object, member As String) As Object
            If row Is Nothing OrElse String.IsNullOrEmpty(member) Then Return Nothing
            Dim prop = TypeDescriptor.GetProperties(row).Find(member, True)
            If prop Is Nothing Then Return Nothing
            Dim value = prop.GetValue(row)
            If value Is DBNull.Value Then Return Nothing
            Return value
        End Function

        Friend Sub WriteMember(row As Object, member As String, value As Object)
            If row Is Nothing OrElse String.IsNullOrEmpty(member) Then Return
            Dim prop = TypeDescriptor.GetProperties(row).Find(member, True)
            If prop IsNot Nothing AndAlso Not prop.IsReadOnly Then prop.SetValue(row, value)
        End Sub
    End Class

    Public Class OwnersDataBinding
        Public Property BindingContextControl As Control
        Public Property DataSource As Object
        Public Property DataMember As String
    End Class

    Public Class DisplayAppointmentDialogEventArgs
        Inherits CancelEventArgs
        Public Sub New(appointment As Appointment, isExistingAppointment As Boolean)
            Me.Appointment = appointment
            Me.IsExistingAppointment = isExistingAppointment
        End Sub
        Public ReadOnly Property Appointment As Appointment
        Public ReadOnly Property IsExistingAppointment As Boolean
    End Class

    Public Class AppointmentEventArgs
        Inherits EventArgs
        Public Sub New(appointment As Appointment)
            Me.Appointment = appointment
        End Sub
        Public ReadOnly Property Appointment As Appointment
    End Class

    Public Class AppointmentResizedEventArgs
        Inherits AppointmentEventArgs
        Public Sub New(appointment As Appointment)
            MyBase.New(appointment)
        End Sub
    End Class

    Public Class AppointmentsDragDropEventArgs
        Inherits EventArgs
        Public Sub New(appointments As IList(Of Appointment), initialOwner As Owner, newOwner As Owner)
            Me.Appointments = appointments
            Me.InitialOwner = initialOwner
            Me.NewOwner = newOwner
        End Sub
        Public ReadOnly Property Appointments As IList(Of Appointment)
        Public ReadOnly Property InitialOwner As Owner
        Public ReadOnly Property NewOwner As Owner
    End Class

    ''' <summary>
    ''' The calendar that the views share: its date limits, owners, selected days and appointments
    ''' (read from DataBindingsForAppointments), and the selected appointments.
    ''' </summary>
    Public Class UltraCalendarInfo
        Inherits Component
        Private m_Appointments As New List(Of Appointment)

        Public Sub New()
            AddHandler DataBindingsForAppointments.DataChanged, AddressOf ReloadAppointments
        End Sub
        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property MinDate As Date = Date.MinValue
        Public Property MaxDate As Date = Date.MaxValue
        Public Property AlternateSelectTypeDay As SelectType
        Public Property SelectTypeDay As SelectType
        Public Property SelectTypeActivity As SelectType
        Public Property AppointmentActionsEnabled As Boolean = True
        Public Property MaxSelectedDays As Integer
        Public Property MaxAlternateSelectedDays As Integer
        Public ReadOnly Property DataBindingsForAppointments As New AppointmentsDataBinding()
        Public ReadOnly Property DataBindingsForOwners As New OwnersDataBinding()
        Public ReadOnly Property Owners As New OwnersCollection()
        Public ReadOnly Property SelectedDateRanges As New SelectedDateRanges()
        Public ReadOnly Property SelectedAppointments As New List(Of Appointment)

        Public Event BeforeDisplayAppointmentDialog As EventHandler(Of DisplayAppointmentDialogEventArgs)
        Public Event AfterSelectedAppointmentsChange As EventHandler
        Friend Event AppointmentsChanged As EventHandler

        Public ReadOnly Property Appointments As IList(Of Appointment)
            Get
                Return m_Appointments
            End Get
        End Property

        Public Function GetMonth(month As Integer, year As Integer) As Month
            Return New Month(month, year)
        End Function

        ''' <summary>The appointments of the day whose owner is shown (or that have none).</summary>
        Public Function GetAppointmentsForDay(day As Date) As List(Of Appointment)
            Return m_Appointments.Where(Function(a) a.IsOnDay(day) AndAlso IsOwnerVisible(a.OwnerKey)).OrderBy(Function(a) a.StartDateTime).ToList()
        End Function

        Private Function IsOwnerVisible(key As String) As Boolean
            If String.IsNullOrEmpty(key) Then
                Dim unassigned = Owners("{unassigned_owner}")
                Return unassigned Is Nothing OrElse unassigned.Visible
            End If
            Dim owner = Owners(key)
            Return owner Is Nothing OrElse owner.Visible
        End Function

        Private Sub ReloadAppointments(sender As Object, e As EventArgs)
            ' Selected appointments stay selected when their row is still bound.
            Dim selectedRows = SelectedAppointments.Select(Function(a) a.BindingListObject).ToList()
            m_Appointments = DataBindingsForAppointments.ReadRows().Select(Function(r) New Appointment(DataBindingsForAppointments, r)).ToList()
            Dim stillSelected = m_Appointments.Where(Function(a) selectedRows.Contains(a.BindingListObject)).ToList()
            Dim selectionChanged = stillSelected.Count <> SelectedAppointments.Count
            SelectedAppointments.Clear()
            SelectedAppointments.AddRange(stillSelected)
            RaiseEvent AppointmentsChanged(Me, EventArgs.Empty)
            If selectionChanged Then RaiseEvent AfterSelectedAppointmentsChange(Me, EventArgs.Empty)
        End Sub

        Friend Sub SelectAppointment(appointment As Appointment)
            SelectedAppointments.Clear()
            If appointment IsNot Nothing Then SelectedAppointments.Add(appointment)
            RaiseEvent AfterSelectedAppointmentsChange(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Raises BeforeDisplayAppointmentDialog; the stand-in has no dialog of its own to show after it.</summary>
        Friend Sub DisplayAppointmentDialog(appointment As Appointment)
            RaiseEvent BeforeDisplayAppointmentDialog(Me, New DisplayAppointmentDialogEventArgs(appointment, appointment IsNot Nothing))
        End Sub

        Friend Sub SelectDays(firstDay As Date, lastDay As Date)
            SelectedDateRanges.Clear()
            SelectedDateRanges.Add(firstDay, lastDay)
        End Sub
    End Class

    Public Class DayLook
        Public ReadOnly Property Appearance As New Infragistics.Win.Appearance()
    End Class

    ''' <summary>The look the views share: the appointments' appearance and each day's own look.</summary>
    Public Class UltraCalendarLook
        Inherits Component
        Private ReadOnly m_DayLooks As New Dictionary(Of Date, DayLook)

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property AppointmentAppearance As Infragistics.Win.Appearance

        ''' <summary>The day's look; Nothing when it has none and create is False.</summary>
        Public Function GetDayLook(day As Date, create As Boolean) As DayLook
            Dim look As DayLook = Nothing
            If Not m_DayLooks.TryGetValue(day.Date, look) AndAlso create Then
                look = New DayLook()
                m_DayLooks(day.Date) = look
            End If
            Return look
        End Function

        ''' <summary>Drops every day's own look.</summary>
        Public Sub Reset()
            m_DayLooks.Clear()
        End Sub
    End Class

    ''' <summary>
    ''' What the day, week and month views share: the calendar they show, a line for each appointment
    ''' of their visible days under a heading for each day, selection by click and opening by double
    ''' click, and dragging an appointment onto another day.
    ''' </summary>
    Public MustInherit Class ScheduleViewBase
        Inherits Control
        Implements ISupportInitialize

        Private m_CalendarInfo As UltraCalendarInfo
        Private m_FirstVisibleDay As Date = Date.Today
        Private m_UpdateLevel As Integer
        Private m_DragAppointment As Appointment
        Private ReadOnly m_Lines As New List(Of KeyValuePair(Of Rectangle, Object))

        Public Sub New()
            DoubleBuffered = True
            BackColor = SystemColors.Window
        End Sub

        Public Property CalendarLook As UltraCalendarLook
        Public Property ShowClickToAddIndicator As DefaultableBoolean
        Public Property TimeDisplayStyle As TimeDisplayStyleEnum
        Public Property AppointmentEndTimeVisible As Boolean
        Public Property MaximumOwnersInView As Integer
        Public Property OwnerDisplayStyle As OwnerDisplayStyle
        Public Property ShowOwnerHeader As DefaultableBoolean
        Public Property CreationFilter As IUIElementCreationFilter
        Public Property DrawFilter As IUIElementDrawFilter

        Public Event AppointmentsDragDrop As EventHandler(Of AppointmentsDragDropEventArgs)

        Public Property CalendarInfo As UltraCalendarInfo
            Get
                Return m_CalendarInfo
            End Get
            Set(value As UltraCalendarInfo)
                If m_CalendarInfo IsNot Nothing Then RemoveHandler m_CalendarInfo.AppointmentsChanged, AddressOf OnCalendarChanged
                m_CalendarInfo = value
                If m_CalendarInfo IsNot Nothing Then AddHandler m_CalendarInfo.AppointmentsChanged, AddressOf OnCalendarChanged
                Invalidate()
            End Set
        End Property

        Public Property FirstVisibleDay As Date
            Get
                Return m_FirstVisibleDay
            End Get
            Set(value As Date)
                m_FirstVisibleDay = value.Date
                Invalidate()
            End Set
        End Property

        ''' <summary>How many days the view shows from FirstVisibleDay.</summary>
        Protected MustOverride ReadOnly Property VisibleDayCount As Integer

        Public ReadOnly Property VisibleDays As List(Of Day)
            Get
                Return Enumerable.Range(0, VisibleDayCount).Select(Function(i) New Day(m_FirstVisibleDay.AddDays(i))).ToList()
            End Get
        End Property

        Public Sub BeginUpdate()
            m_UpdateLevel += 1
        End Sub

        Public Sub EndUpdate()
            If m_UpdateLevel > 0 Then m_UpdateLevel -= 1
            If m_UpdateLevel = 0 Then Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub

        Private Sub OnCalendarChanged(sender As Object, e As EventArgs)
            Invalidate()
        End Sub

        ''' <summary>The appointment drawn under the point, or Nothing.</summary>
        Public Function GetAppointmentFromPoint(point As Point) As Appointment
            Return TryCast(HitTest(point), Appointment)
        End Function

        Public Function GetAppointmentFromPoint(x As Integer, y As Integer) As Appointment
            Return GetAppointmentFromPoint(New Point(x, y))
        End Function

        ''' <summary>The day whose heading or appointments are drawn under the point, or Nothing.</summary>
        Public Function GetDayFromPoint(x As Integer, y As Integer) As Day
            Dim hit = HitTest(New Point(x, y))
            If TypeOf hit Is Day Then Return DirectCast(hit, Day)
            Dim apt = TryCast(hit, Appointment)
            If apt IsNot Nothing Then Return New Day(apt.StartDateTime)
            Return Nothing
        End Function

        Private Function HitTest(point As Point) As Object
            For Each line In m_Lines
                If line.Key.Contains(point) Then Return line.Value
            Next
            Return Nothing
        End Function

        Protected Function FormatTime(value As Date) As String
            Return value.ToString("HH:mm")
        End Function

        ''' <summary>The element an appointment is drawn as in this view.</summary>
        Protected Overridable Function CreateAppointmentElement(parent As UIElement, apt As Appointment) As AppointmentUIElementBase
            Return New AppointmentUIElementBase(parent, apt)
        End Function

        ''' <summary>How tall an appointment is drawn; a line in all views but the day view.</summary>
        Protected Overridable Function AppointmentHeight(apt As Appointment, lineHeight As Integer) As Integer
            Return lineHeight
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            m_Lines.Clear()
            If m_UpdateLevel > 0 Then Return
            Dim lineHeight = Font.Height + 4
            Dim y = 0
            Dim root As New UIElement(Nothing) With {.Rect = ClientRectangle}
            Using bold As New Font(Font, FontStyle.Bold)
                For Each day In VisibleDays
                    Dim headRect As New Rectangle(0, y, Width, lineHeight)
                    Dim look = If(CalendarLook Is Nothing, Nothing, CalendarLook.GetDayLook(day.Date, False))
                    If look IsNot Nothing AndAlso Not look.Appearance.BackColor.IsEmpty Then
                        Using b As New SolidBrush(look.Appearance.BackColor)
                            e.Graphics.FillRectangle(b, headRect)
                        End Using
                    End If
                    TextRenderer.DrawText(e.Graphics, day.Date.ToLongDateString(), bold, headRect, If(look IsNot Nothing AndAlso Not look.Appearance.ForeColor.IsEmpty, look.Appearance.ForeColor, ForeColor), TextFormatFlags.Left)
                    m_Lines.Add(New KeyValuePair(Of Rectangle, Object)(headRect, day))
                    y += lineHeight
                    If CalendarInfo Is Nothing Then Continue For
                    For Each apt In CalendarInfo.GetAppointmentsForDay(day.Date)
                        Dim element = CreateAppointmentElement(root, apt)
                        element.Rect = New Rectangle(12, y, Width - 12, AppointmentHeight(apt, lineHeight))
                        element.Selected = CalendarInfo.SelectedAppointments.Contains(apt)
                        element.AppointmentAppearance = If(CalendarLook Is Nothing, Nothing, CalendarLook.AppointmentAppearance)
                        Dim text = FormatTime(apt.StartDateTime) & If(AppointmentEndTimeVisible OrElse TypeOf Me Is UltraDayView, "-" & FormatTime(apt.EndDateTime), "") & "  " & apt.Subject
                        If ShowOwnerHeader = DefaultableBoolean.True AndAlso Not String.IsNullOrEmpty(apt.OwnerKey) AndAlso CalendarInfo.Owners(apt.OwnerKey) IsNot Nothing Then
                            text &= "  (" & CalendarInfo.Owners(apt.OwnerKey).Name & ")"
                        End If
                        element.Text = text
                        element.ForeColor = If(element.Selected, SystemColors.HighlightText, ForeColor)
                        element.Font = Font
                        root.ChildElements.Add(element)
                        If CreationFilter Is Nothing OrElse Not CreationFilter.BeforeCreateChildElements(element) Then
                            If CreationFilter IsNot Nothing Then CreationFilter.AfterCreateChildElements(element)
                        End If
                        DrawElement(e.Graphics, element)
                        m_Lines.Add(New KeyValuePair(Of Rectangle, Object)(element.Rect, apt))
                        y += element.Rect.Height
                    Next
                Next
            End Using
        End Sub

        ''' <summary>Draws an element and its children, letting the draw filter take over the phases it asks for.</summary>
        Private Sub DrawElement(g As Graphics, element As UIElement)
            Dim drawParams As New UIElementDrawParams(element, g)
            Dim phases = If(DrawFilter Is Nothing, DrawPhase.None, DrawFilter.GetPhasesToFilter(drawParams))
            If (phases And DrawPhase.BeforeDrawElement) <> 0 AndAlso DrawFilter.DrawElement(DrawPhase.BeforeDrawElement, drawParams) Then Return
            Dim backDrawn = (phases And DrawPhase.BeforeDrawBackColor) <> 0 AndAlso DrawFilter.DrawElement(DrawPhase.BeforeDrawBackColor, drawParams)
            If Not backDrawn AndAlso Not drawParams.AppearanceData.BackColor.IsEmpty Then
                Using b As New SolidBrush(drawParams.AppearanceData.BackColor)
                    g.FillRectangle(b, element.Rect)
                End Using
            End If
            If (phases And DrawPhase.AfterDrawBackColor) <> 0 Then DrawFilter.DrawElement(DrawPhase.AfterDrawBackColor, drawParams)
            Dim apt = TryCast(element, AppointmentUIElementBase)
            If apt IsNot Nothing AndAlso Not ((phases And DrawPhase.BeforeDrawForeground) <> 0 AndAlso DrawFilter.DrawElement(DrawPhase.BeforeDrawForeground, drawParams)) Then
                TextRenderer.DrawText(g, apt.Text, apt.Font, apt.Rect, If(drawParams.AppearanceData.ForeColor.IsEmpty, apt.ForeColor, drawParams.AppearanceData.ForeColor), TextFormatFlags.Left)
            End If
            For Each child In element.ChildElements
                DrawElement(g, child)
            Next
            If (phases And DrawPhase.AfterDrawElement) <> 0 Then DrawFilter.DrawElement(DrawPhase.AfterDrawElement, drawParams)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If CalendarInfo Is Nothing Then Return
            Dim hit = HitTest(e.Location)
            Dim apt = TryCast(hit, Appointment)
            If apt IsNot Nothing Then
                CalendarInfo.SelectAppointment(apt)
                m_DragAppointment = If(CalendarInfo.AppointmentActionsEnabled, apt, Nothing)
            ElseIf TypeOf hit Is Day Then
                CalendarInfo.SelectDays(DirectCast(hit, Day).Date, DirectCast(hit, Day).Date)
                If CalendarInfo.SelectedAppointments.Count > 0 Then CalendarInfo.SelectAppointment(Nothing)
            End If
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            ' A drop on another day moves the appointment there, keeping its time of day and length.
            Dim apt = m_DragAppointment
            m_DragAppointment = Nothing
            If apt IsNot Nothing Then
                Dim target = GetDayFromPoint(e.X, e.Y)
                If target IsNot Nothing AndAlso target.Date <> apt.StartDateTime.Date Then
                    Dim shift = target.Date - apt.StartDateTime.Date
                    apt.StartDateTime = apt.StartDateTime.Add(shift)
                    apt.EndDateTime = apt.EndDateTime.Add(shift)
                    Dim owner = If(String.IsNullOrEmpty(apt.OwnerKey), Nothing, CalendarInfo.Owners(apt.OwnerKey))
                    RaiseEvent AppointmentsDragDrop(Me, New AppointmentsDragDropEventArgs(New List(Of Appointment) From {apt}, owner, owner))
                End If
            End If
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            If CalendarInfo Is Nothing Then Return
            CalendarInfo.DisplayAppointmentDialog(GetAppointmentFromPoint(e.Location))
        End Sub

        ''' <summary>Gives the appointment new times, as a resize on the view does.</summary>
        Protected Sub ResizeAppointment(apt As Appointment, startDateTime As Date, endDateTime As Date)
            apt.StartDateTime = startDateTime
            apt.EndDateTime = endDateTime
            Invalidate()
        End Sub
    End Class

    Public Class UltraDayView
        Inherits ScheduleViewBase
        Public Property GroupingStyle As DayViewGroupingStyle
        Protected Overrides Function CreateAppointmentElement(parent As UIElement, apt As Appointment) As AppointmentUIElementBase
            Return New DayView.AppointmentUIElement(parent, apt)
        End Function
        ''' <summary>The day view draws an appointment as tall as its length: one pixel for each minute, at least a line.</summary>
        Protected Overrides Function AppointmentHeight(apt As Appointment, lineHeight As Integer) As Integer
            Return Math.Max(lineHeight, CInt((apt.EndDateTime - apt.StartDateTime).TotalMinutes))
        End Function
        Public Event AfterAppointmentResized As EventHandler(Of AppointmentEventArgs)
        Protected Overrides ReadOnly Property VisibleDayCount As Integer
            Get
                Return 1
            End Get
        End Property
        ''' <summary>Gives the appointment new times and raises AfterAppointmentResized.</summary>
        Public Sub ResizeAppointmentTo(apt As Appointment, startDateTime As Date, endDateTime As Date)
            ResizeAppointment(apt, startDateTime, endDateTime)
            RaiseEvent AfterAppointmentResized(Me, New AppointmentEventArgs(apt))
        End Sub
    End Class

    Public Class UltraWeekView
        Inherits ScheduleViewBase
        Public Event AppointmentResized As EventHandler(Of AppointmentResizedEventArgs)
        Protected Overrides ReadOnly Property VisibleDayCount As Integer
            Get
                Return 7
            End Get
        End Property
        ''' <summary>Gives the appointment new times and raises AppointmentResized.</summary>
        Public Sub ResizeAppointmentTo(apt As Appointment, startDateTime As Date, endDateTime As Date)
            ResizeAppointment(apt, startDateTime, endDateTime)
            RaiseEvent AppointmentResized(Me, New AppointmentResizedEventArgs(apt))
        End Sub
    End Class

    Public Class UltraMonthViewSingle
        Inherits ScheduleViewBase
        Public Property VisibleWeeks As Integer = 6
        Protected Overrides ReadOnly Property VisibleDayCount As Integer
            Get
                Return 7 * Math.Max(VisibleWeeks, 1)
            End Get
        End Property
    End Class

    ''' <summary>Several months side by side; MonthDimensions gives how many (columns by rows).</summary>
    Public Class UltraMonthViewMulti
        Inherits ScheduleViewBase
        Public Property MonthDimensions As New Size(1, 1)
        Public Property FirstMonth As Month
            Get
                Return New Month(FirstVisibleDay.Month, FirstVisibleDay.Year)
            End Get
            Set(value As Month)
                If value IsNot Nothing Then FirstVisibleDay = value.FirstDay.Date
            End Set
        End Property
        Protected Overrides ReadOnly Property VisibleDayCount As Integer
            Get
                Dim months = Math.Max(MonthDimensions.Width * MonthDimensions.Height, 1)
                Return CInt((FirstVisibleDay.AddMonths(months) - FirstVisibleDay).TotalDays)
            End Get
        End Property
    End Class

    ''' <summary>Prints the appointments of the days from StartDate to EndDate, a line each under each day's heading.</summary>
    Public Class UltraSchedulePrintDocument
        Inherits PrintDocument
        Private m_NextDay As Date

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property CalendarInfo As UltraCalendarInfo
        Public Property CalendarLook As UltraCalendarLook
        Public Property TemplateDayView As UltraDayView
        Public Property TemplateWeekView As UltraWeekView
        Public Property TemplateMonthViewSingle As UltraMonthViewSingle
        Public Property PrintStyle As SchedulePrintStyle
        Public Property PrintRange As SchedulePrintRange
        Public Property StartDate As Date
        Public Property EndDate As Date

        Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            m_NextDay = StartDate.Date
        End Sub

        Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            If CalendarInfo Is Nothing Then Return
            Using font As New Font(FontFamily.GenericSansSerif, 9), bold As New Font(FontFamily.GenericSansSerif, 9, FontStyle.Bold)
                Dim lineHeight = font.GetHeight(e.Graphics) + 2
                Dim y As Single = e.MarginBounds.Top
                While m_NextDay <= EndDate.Date
                    Dim apts = CalendarInfo.GetAppointmentsForDay(m_NextDay)
                    If y + lineHeight * (1 + If(PrintStyle = SchedulePrintStyle.Detail, apts.Count, Math.Min(apts.Count, 1))) > e.MarginBounds.Bottom AndAlso y > e.MarginBounds.Top Then Exit While
                    e.Graphics.DrawString(m_NextDay.ToLongDateString(), bold, Brushes.Black, e.MarginBounds.Left, y)
                    y += lineHeight
                    For Each apt In apts
                        If y + lineHeight > e.MarginBounds.Bottom Then Exit For
                        e.Graphics.DrawString(apt.StartDateTime.ToString("HH:mm") & "-" & apt.EndDateTime.ToString("HH:mm") & "  " & apt.Subject, font, Brushes.Black, e.MarginBounds.Left + 20, y)
                        y += lineHeight
                    Next
                    m_NextDay = m_NextDay.AddDays(1)
                End While
            End Using
            e.HasMorePages = m_NextDay <= EndDate.Date
        End Sub
    End Class

    ''' <summary>The element a view draws one appointment as: its appointment, text and look.</summary>
    Public Class AppointmentUIElementBase
        Inherits UIElement
        Public Sub New(parent As UIElement, appointment As Appointment)
            MyBase.New(parent, appointment)
            Me.Appointment = appointment
        End Sub
        Public ReadOnly Property Appointment As Appointment
        Public Property Text As String
        Public Property Font As Font
        Public Property ForeColor As Color
        Public Property Selected As Boolean
        Public Property AppointmentAppearance As Infragistics.Win.Appearance
        Protected Overrides Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)
            MyBase.InitAppearance(appearance, requestedProps)
            If Selected Then
                appearance.BackColor = SystemColors.Highlight
            ElseIf AppointmentAppearance IsNot Nothing Then
                appearance.BackColor = AppointmentAppearance.BackColor
            End If
        End Sub
    End Class

    ''' <summary>A date box with a drop-down calendar.</summary>
    Public Class UltraCalendarCombo
        Inherits DateTimePicker
        Implements ISupportInitialize

        Public ReadOnly Property DateButtons As New List(Of CalendarCombo.DateButton)
        Public Property NonAutoSizeHeight As Integer

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinSchedule.CalendarCombo

    ''' <summary>A button on the drop-down calendar that picks a date (today by default).</summary>
    Public Class DateButton
        Public Property Caption As String
        Public Property [Date] As Date = Date.Today
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinSchedule.DayView

    ''' <summary>The element the day view draws one appointment as.</summary>
    Public Class AppointmentUIElement
        Inherits AppointmentUIElementBase
        Public Sub New(parent As Infragistics.Win.UIElement, appointment As Appointment)
            MyBase.New(parent, appointment)
        End Sub
    End Class

End Namespace
