''' <summary>
''' Draws a tomato-coloured band inside a day-view appointment. The constructor links the band to
''' the appointment element it belongs to and places it from that element's rectangle plus a
''' vertical position and height given by the caller. InitAppearance then supplies the fill colour
''' when the band is painted.
''' </summary>
Public Class BreakUIElement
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
        ' The band is inset 5 pixels from the appointment's left edge so that both right edges
        ' line up; e.g. appointment X=100 and Width=80 give X=105 and Width=75. VOffset is used as
        ' Y as it stands, not added to the appointment's Y.
        Me.Rect = New Drawing.Rectangle(MasterAppointmentUIElement.Rect.X + 5, VOffset, MasterAppointmentUIElement.Rect.Width - 5, Height)
    End Sub

    Protected Overrides Sub InitAppearance(ByRef appearance As Infragistics.Win.AppearanceData, ByRef requestedProps As Infragistics.Win.AppearancePropFlags)
        MyBase.InitAppearance(appearance, requestedProps)
        ' The base appearance is resolved first, so only the back colour is overridden.
        appearance.BackColor = Color.Tomato
    End Sub

End Class
