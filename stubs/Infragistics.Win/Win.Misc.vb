' Stand-in for Infragistics.Win.Misc of the commercial WinForms control library (UltraLabel,
' UltraButton, UltraGroupBox, UltraPanel), which can't be had: Windows Forms' own Label, Button,
' GroupBox and Panel with the library's extra properties.

Namespace Infragistics.Win.Misc

    Public Class UltraLabel
        Inherits Label
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private m_Appearance As Appearance
        Public Property Appearance As Appearance
            Get
                If m_Appearance Is Nothing Then m_Appearance = New Appearance()
                Return m_Appearance
            End Get
            Set(value As Appearance)
                m_Appearance = value
                If value IsNot Nothing Then value.ApplyTo(Me)
            End Set
        End Property
        Public Property BackColorInternal As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property
        Public Property UseAppStyling As Boolean = True
        Public Property BorderStyleOuter As UIElementBorderStyle
        Public Property WrapText As Boolean = True
    End Class


    Public Class UltraButton
        Inherits Button
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private m_Appearance As Appearance
        Public Property Appearance As Appearance
            Get
                If m_Appearance Is Nothing Then m_Appearance = New Appearance()
                Return m_Appearance
            End Get
            Set(value As Appearance)
                m_Appearance = value
                If value IsNot Nothing Then value.ApplyTo(Me)
            End Set
        End Property
        Public Property BackColorInternal As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property
        Public Property UseAppStyling As Boolean = True
        Private m_UseFlatMode As DefaultableBoolean
        Public Property UseFlatMode As DefaultableBoolean
            Get
                Return m_UseFlatMode
            End Get
            Set(value As DefaultableBoolean)
                m_UseFlatMode = value
                FlatStyle = If(value = DefaultableBoolean.True, FlatStyle.Flat, FlatStyle.Standard)
            End Set
        End Property
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property ShowFocusRect As Boolean = True
        Public Property ShowOutline As Boolean = True
        Public Property ImageSize As Size = New Size(16, 16)
        ''' <summary>Space around the button's content, as width and height.</summary>
        Public Shadows Property Padding As Size
            Get
                Return New Size(MyBase.Padding.Left, MyBase.Padding.Top)
            End Get
            Set(value As Size)
                MyBase.Padding = New Padding(value.Width, value.Height, value.Width, value.Height)
            End Set
        End Property
    End Class

    Public Enum GroupBoxViewStyle
        [Default] = 0
        Office2000
        Office2003
        Office2007
        XP
        VisualStudio2005
        Rectangular
    End Enum

    Public Enum GroupBoxHeaderPosition
        [Default] = 0
        TopInsideBorder
        TopOnBorder
        TopOutsideBorder
    End Enum

    Public Class UltraGroupBox
        Inherits GroupBox
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private m_Appearance As Appearance
        Public Property Appearance As Appearance
            Get
                If m_Appearance Is Nothing Then m_Appearance = New Appearance()
                Return m_Appearance
            End Get
            Set(value As Appearance)
                m_Appearance = value
                If value IsNot Nothing Then value.ApplyTo(Me)
            End Set
        End Property
        Public Property HeaderAppearance As Appearance
        Public Property ContentAreaAppearance As Appearance
        Public Property ViewStyle As GroupBoxViewStyle
        Public Property HeaderPosition As GroupBoxHeaderPosition
        Public Property BorderStyle As UIElementBorderStyle
        Public Property UseAppStyling As Boolean = True
    End Class

    ''' <summary>A panel whose children sit in its ClientArea.</summary>
    Public Class UltraPanel
        Inherits Panel
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Sub New()
            m_ClientArea = New Panel() With {.Dock = DockStyle.Fill}
            Controls.Add(m_ClientArea)
        End Sub
        Private ReadOnly m_ClientArea As Panel
        Public ReadOnly Property ClientArea As Panel
            Get
                Return m_ClientArea
            End Get
        End Property
        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean = True
    End Class

End Namespace
