Imports Infragistics.Win
Imports Infragistics.Win.UltraWinSchedule
Imports Tortenix.DataObject.Models

''' <summary>
''' Reads what the diary's element filters need from an appointment element: the session it stands
''' for and the task result recorded on it (looked up in the task result rows the diary was given).
''' </summary>
Friend Module DiaryFilterShared

    Friend Function GetDiaryAppointment(element As UIElement) As DiaryAppointment
        Dim aptElement = TryCast(element, AppointmentUIElementBase)
        If aptElement Is Nothing OrElse aptElement.Appointment Is Nothing Then Return Nothing
        Return TryCast(aptElement.Appointment.BindingListObject, DiaryAppointment)
    End Function

    ''' <summary>The task result of the session: the teacher's own in teacher mode, else the venue's.</summary>
    Friend Function GetTaskResultID(diaryAppointment As DiaryAppointment) As Guid?
        If diaryAppointment.tblDiaryUser IsNot Nothing AndAlso diaryAppointment.tblDiaryUser.TaskResult.HasValue Then
            Return diaryAppointment.tblDiaryUser.TaskResult
        End If
        Return diaryAppointment.tblDiaryVenue.TaskResult
    End Function

    ''' <summary>The task result's description, from the row the table holds for it; Nothing when none is recorded.</summary>
    Friend Function GetTaskResultText(htTaskResultRow As Hashtable, diaryAppointment As DiaryAppointment) As String
        Dim taskResult = GetTaskResultID(diaryAppointment)
        If Not taskResult.HasValue OrElse htTaskResultRow Is Nothing OrElse Not htTaskResultRow.ContainsKey(taskResult.Value) Then Return Nothing
        Dim row = htTaskResultRow(taskResult.Value)
        If TypeOf row Is tblTaskResult Then Return DirectCast(row, tblTaskResult).TaskResultDsc
        If TypeOf row Is DataRow Then Return CStr(DirectCast(row, DataRow)("TaskResultDsc"))
        Return If(row Is Nothing, Nothing, row.ToString())
    End Function

    ''' <summary>The colour the session's task result is shown in, or Empty when it has none.</summary>
    Friend Function GetTaskResultColour(diaryAppointment As DiaryAppointment) As Color
        Dim tblTaskResult = If(diaryAppointment.tblDiaryUser IsNot Nothing AndAlso diaryAppointment.tblDiaryUser.tblTaskResult IsNot Nothing,
                               diaryAppointment.tblDiaryUser.tblTaskResult, diaryAppointment.tblDiaryVenue.tblTaskResult)
        If tblTaskResult Is Nothing OrElse String.IsNullOrEmpty(tblTaskResult.ColourHex) Then Return Color.Empty
        Try
            Return ColorTranslator.FromHtml(If(tblTaskResult.ColourHex.StartsWith("#"), tblTaskResult.ColourHex, "#" & tblTaskResult.ColourHex))
        Catch ex As Exception
            Return Color.Empty
        End Try
    End Function

    ''' <summary>Adds a line with the task result's description under the appointment's own text.</summary>
    Friend Sub AddTaskResultElement(parent As UIElement, htTaskResultRow As Hashtable)
        Dim diaryAppointment = GetDiaryAppointment(parent)
        If diaryAppointment Is Nothing Then Return
        Dim text = GetTaskResultText(htTaskResultRow, diaryAppointment)
        If String.IsNullOrEmpty(text) Then Return
        Dim element As New EditorWithTextDisplayTextUIElement(parent, text)
        element.Rect = New Rectangle(parent.Rect.Right - Math.Min(150, parent.Rect.Width \ 2), parent.Rect.Y, Math.Min(150, parent.Rect.Width \ 2), parent.Rect.Height)
        parent.ChildElements.Add(element)
    End Sub

    ''' <summary>Draws an appointment's back colour in its task result's colour.</summary>
    Friend Function DrawTaskResultBackColor(drawPhase As DrawPhase, ByRef drawParams As UIElementDrawParams) As Boolean
        Dim diaryAppointment = GetDiaryAppointment(drawParams.Element)
        If diaryAppointment Is Nothing OrElse DirectCast(drawParams.Element, AppointmentUIElementBase).Selected Then Return False
        Dim colour = GetTaskResultColour(diaryAppointment)
        If colour.IsEmpty Then Return False
        Dim appearance = drawParams.AppearanceData
        appearance.BackColor = colour
        drawParams.AppearanceData = appearance
        ' False leaves the drawing of the back colour to the view, now in the task result's colour.
        Return False
    End Function

End Module

''' <summary>
''' Day view: each session shows its task result, and the breaks and travel time of its teachers as
''' bands at their time within the session.
''' </summary>
Public Class DayCreationFilter
    Implements IUIElementCreationFilter

    Private ReadOnly m_htTaskResultRow As Hashtable

    Public Sub New(htTaskResultRow As Hashtable)
        m_htTaskResultRow = htTaskResultRow
    End Sub

    Public Function BeforeCreateChildElements(parent As UIElement) As Boolean Implements IUIElementCreationFilter.BeforeCreateChildElements
        Return False
    End Function

    Public Sub AfterCreateChildElements(parent As UIElement) Implements IUIElementCreationFilter.AfterCreateChildElements
        Dim aptElement = TryCast(parent, Infragistics.Win.UltraWinSchedule.DayView.AppointmentUIElement)
        If aptElement Is Nothing Then Return
        Dim diaryAppointment = GetDiaryAppointment(aptElement)
        If diaryAppointment Is Nothing Then Return

        Dim sessionStart = diaryAppointment.StartDateTime
        Dim sessionMinutes = Math.Max(1, (diaryAppointment.EndDateTime - sessionStart).TotalMinutes)
        Dim pixelsPerMinute = aptElement.Rect.Height / sessionMinutes

        For Each tblDiaryTeacherActivity In diaryAppointment.tblDiaryVenue.tblDiaryTeacherActivities
            ' Travel comes before the session starts, so its band sits at the top.
            If tblDiaryTeacherActivity.TravelTime > 0 Then
                Dim height = CInt(Math.Min(aptElement.Rect.Height, Math.Max(2, tblDiaryTeacherActivity.TravelTime * pixelsPerMinute)))
                aptElement.ChildElements.Add(New TravelUIElement(aptElement, aptElement, aptElement.Rect.Y, height))
            End If
            For Each tblBreak In tblDiaryTeacherActivity.tblDiaryTeacherActivityBreaks
                Dim offset = (tblBreak.BreakTime - sessionStart).TotalMinutes
                If offset < 0 OrElse offset >= sessionMinutes Then Continue For
                Dim height = CInt(Math.Max(2, tblBreak.BreakDuration * pixelsPerMinute))
                Dim top = aptElement.Rect.Y + CInt(offset * pixelsPerMinute)
                aptElement.ChildElements.Add(New BreakUIElement(aptElement, aptElement, top, Math.Min(height, aptElement.Rect.Bottom - top)))
            Next
        Next

        AddTaskResultElement(aptElement, m_htTaskResultRow)
    End Sub

End Class

''' <summary>Day view: a session is drawn in its task result's colour.</summary>
Public Class DayDrawFilter
    Implements IUIElementDrawFilter

    Public Function GetPhasesToFilter(ByRef drawParams As UIElementDrawParams) As DrawPhase Implements IUIElementDrawFilter.GetPhasesToFilter
        If TypeOf drawParams.Element Is Infragistics.Win.UltraWinSchedule.DayView.AppointmentUIElement Then Return DrawPhase.BeforeDrawBackColor
        Return DrawPhase.None
    End Function

    Public Function DrawElement(drawPhase As DrawPhase, ByRef drawParams As UIElementDrawParams) As Boolean Implements IUIElementDrawFilter.DrawElement
        Return DrawTaskResultBackColor(drawPhase, drawParams)
    End Function

End Class

''' <summary>Week view: each session shows its task result.</summary>
Public Class WeekCreationFilter
    Implements IUIElementCreationFilter

    Private ReadOnly m_htTaskResultRow As Hashtable

    Public Sub New(htTaskResultRow As Hashtable)
        m_htTaskResultRow = htTaskResultRow
    End Sub

    Public Function BeforeCreateChildElements(parent As UIElement) As Boolean Implements IUIElementCreationFilter.BeforeCreateChildElements
        Return False
    End Function

    Public Sub AfterCreateChildElements(parent As UIElement) Implements IUIElementCreationFilter.AfterCreateChildElements
        AddTaskResultElement(parent, m_htTaskResultRow)
    End Sub

End Class

''' <summary>Week view: a session is drawn in its task result's colour.</summary>
Public Class WeekDrawFilter
    Implements IUIElementDrawFilter

    Public Function GetPhasesToFilter(ByRef drawParams As UIElementDrawParams) As DrawPhase Implements IUIElementDrawFilter.GetPhasesToFilter
        If TypeOf drawParams.Element Is AppointmentUIElementBase Then Return DrawPhase.BeforeDrawBackColor
        Return DrawPhase.None
    End Function

    Public Function DrawElement(drawPhase As DrawPhase, ByRef drawParams As UIElementDrawParams) As Boolean Implements IUIElementDrawFilter.DrawElement
        Return DrawTaskResultBackColor(drawPhase, drawParams)
    End Function

End Class

''' <summary>Month view: each session shows its task result.</summary>
Public Class MonthCreationFilter
    Implements IUIElementCreationFilter

    Private ReadOnly m_htTaskResultRow As Hashtable

    Public Sub New(htTaskResultRow As Hashtable)
        m_htTaskResultRow = htTaskResultRow
    End Sub

    Public Function BeforeCreateChildElements(parent As UIElement) As Boolean Implements IUIElementCreationFilter.BeforeCreateChildElements
        Return False
    End Function

    Public Sub AfterCreateChildElements(parent As UIElement) Implements IUIElementCreationFilter.AfterCreateChildElements
        AddTaskResultElement(parent, m_htTaskResultRow)
    End Sub

End Class

''' <summary>Month view: a session is drawn in its task result's colour.</summary>
Public Class MonthDrawFilter
    Implements IUIElementDrawFilter

    Public Function GetPhasesToFilter(ByRef drawParams As UIElementDrawParams) As DrawPhase Implements IUIElementDrawFilter.GetPhasesToFilter
        If TypeOf drawParams.Element Is AppointmentUIElementBase Then Return DrawPhase.BeforeDrawBackColor
        Return DrawPhase.None
    End Function

    Public Function DrawElement(drawPhase As DrawPhase, ByRef drawParams As UIElementDrawParams) As Boolean Implements IUIElementDrawFilter.DrawElement
        Return DrawTaskResultBackColor(drawPhase, drawParams)
    End Function

End Class
