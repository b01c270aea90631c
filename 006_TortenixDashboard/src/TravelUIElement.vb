''' <summary>
''' Draws a pale green band inside a day-view appointment. The constructor links it to its
''' appointment element and places it from that element's rectangle, a caller-given vertical
''' position and a height. InitAppearance sets the fill colour at paint time.
''' </summary>
Public Class TravelUIElement
    Inherits Infragistics.Win.UIElement

    Private m_MasterAppointmentUIElement As Infragistics.Win.UltraWinSchedule.DayView.AppointmentUIElement
    Public Property MasterAppointmentUIElement As Infragistics.Win.UltraWinSchedule.DayView.AppointmentUIElement
        Get
            Return m_MasterAppointmentUIElement
        End Get
        Set(value As Infragistics.Win.UltraWinSchedule.DayView.AppointmentUIElement)
            m_MasterAppointmentUIElement = value
        End Set
    End Property
    Public Sub New(ByVal Parent As Infragistics.Win.UIElement, ByVal MasterAppointmentUIElement As Infragistics.Win.UltraWinSchedule.DayView.AppointmentUIElement, ByVal VOffset As Integer, ByVal Height As Integer)
        MyBase.New(Parent)
        Me.MasterAppointmentUIElement = MasterAppointmentUIElement
        ' The band is inset 5 pixels from the left so that its right edge matches the
        ' appointment's; e.g. X=40 and Width=120 give X=45 and Width=115. Y is taken from VOffset,
        ' not from the appointment.
        Me.Rect = New Drawing.Rectangle(MasterAppointmentUIElement.Rect.X + 5, VOffset, MasterAppointmentUIElement.Rect.Width - 5, Height)
    End Sub

    Protected Overrides Sub InitAppearance(ByRef appearance As Infragistics.Win.AppearanceData, ByRef requestedProps As Infragistics.Win.AppearancePropFlags)
        MyBase.InitAppearance(appearance, requestedProps)
        ' Only the back colour is replaced after the base appearance is resolved.
        appearance.BackColor = Color.PaleGreen
    End Sub


End Class
