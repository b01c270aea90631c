''' <summary>
''' Shows a string inside a rectangle chosen by the caller, on a pale green background, with a font
''' size worked out from the rectangle's size when constructed.
''' </summary>
Public Class TextUIElement
    Inherits Infragistics.Win.EditorWithTextDisplayTextUIElement
    Private m_appearance As Infragistics.Win.AppearanceData
    Public Property appearance As Infragistics.Win.AppearanceData
        Get
            Return m_appearance
        End Get
        Set(value As Infragistics.Win.AppearanceData)
            m_appearance = value

        End Set
    End Property


    Private m_FontSize As Int16

    Public Sub New(ByVal parent As Infragistics.Win.UIElement, ByVal Text As String, ByVal Rect As Drawing.Rectangle)
        MyBase.New(parent, Text)
        ' Boxes taller than 20 and wider than 400, or taller than 32 and wider than 100, get size
        ' 8; all others get 6, e.g. 300x30 fails both tests and gets 6.
        If Rect.Height > 20 And Rect.Width > 400 Then
            m_FontSize = 8
        ElseIf Rect.Height > 32 And Rect.Width > 100 Then
            m_FontSize = 8
        Else
            m_FontSize = 6
        End If

        ' The parameter is used for sizing before it is assigned, so the size follows the
        ' rectangle as given.
        Me.Rect = Rect


    End Sub


    Protected Overrides Sub InitAppearance(ByRef appearance As Infragistics.Win.AppearanceData, ByRef requestedProps As Infragistics.Win.AppearancePropFlags)
        MyBase.InitAppearance(appearance, requestedProps)
        appearance.BackColor = Color.PaleGreen
    End Sub

End Class
