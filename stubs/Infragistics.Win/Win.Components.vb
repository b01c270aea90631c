' Stand-in for the form, styling, tooltip and spell checking components of the commercial WinForms
' control library (Infragistics.Win.UltraWinForm, AppStyling.Runtime, UltraWinToolTip,
' UltraWinSpellChecker), which can't be had. Plain components: the form manager keeps its settings,
' the styler keeps each control's settings, the tooltip manager shows texts through Windows Forms'
' ToolTip, and the spell checker keeps its settings (it has no dictionary, so it finds no errors).

Namespace Infragistics.Win.UltraWinForm

    Public Enum DockedPosition
        Top = 0
        Bottom
        Left
        Right
    End Enum

    Public Class FormStyleSettings
        Public Property CaptionAreaActiveAppearance As New Appearance()
        Public Property CaptionAreaAppearance As New Appearance()
        Public Property FormDisplayStyle As Infragistics.Win.UltraWinToolbars.FormDisplayStyle
        Public Property IsGlassSupported As Boolean
        Public Property Style As Integer
    End Class

    Public Class UltraFormManager
        Inherits Component
        Implements ISupportInitialize
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Property Form As Form
        Public ReadOnly Property FormStyleSettings As New FormStyleSettings()
        Public Property UseAppStyling As Boolean = True
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraFormDockArea
        Inherits Control
        ' The designers give the dock areas a transparent back colour, as the library's own allow.
        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        End Sub
        Public Property FormManager As UltraFormManager
        Public Property DockedPosition As DockedPosition
    End Class

End Namespace

Namespace Infragistics.Win.AppStyling.Runtime

    Public Class InboxControlStyleSettings
        Public Sub New(hasStyle As DefaultableBoolean)
            Me.HasStyle = hasStyle
        End Sub
        Public Sub New(styleSetName As String)
            Me.New(styleSetName, DefaultableBoolean.Default)
        End Sub
        Public Sub New(styleSetName As String, hasStyle As DefaultableBoolean)
            Me.StyleSetName = styleSetName
            Me.HasStyle = hasStyle
        End Sub
        Public Property HasStyle As DefaultableBoolean
        Public Property StyleSetName As String
    End Class

    ''' <summary>Keeps the style settings of Windows Forms' own controls.</summary>
    Public Class InboxControlStyler
        Inherits Component
        Implements ISupportInitialize
        Private ReadOnly m_Settings As New Dictionary(Of Control, InboxControlStyleSettings)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Sub SetStyleSettings(control As Control, settings As InboxControlStyleSettings)
            m_Settings(control) = settings
        End Sub
        Public Function GetStyleSettings(control As Control) As InboxControlStyleSettings
            Dim s As InboxControlStyleSettings = Nothing
            If Not m_Settings.TryGetValue(control, s) Then
                s = New InboxControlStyleSettings(DefaultableBoolean.Default)
                m_Settings(control) = s
            End If
            Return s
        End Function
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinToolTip

    Public Class UltraToolTipInfo
        Public Sub New()
        End Sub
        Public Sub New(toolTipText As String, toolTipImage As ToolTipImage, toolTipTitle As String, enabled As DefaultableBoolean)
            Me.ToolTipText = toolTipText
            Me.ToolTipImage = toolTipImage
            Me.ToolTipTitle = toolTipTitle
            Me.Enabled = enabled
        End Sub
        Public Property ToolTipText As String
        Public Property ToolTipTitle As String
        Public Property ToolTipImage As ToolTipImage
        Public Property Enabled As DefaultableBoolean
        Public Property Appearance As New Appearance()
    End Class

    ''' <summary>Shows tooltips through Windows Forms' ToolTip.</summary>
    Public Class UltraToolTipManager
        Inherits Component
        Private ReadOnly m_ToolTip As New ToolTip()
        Private ReadOnly m_Infos As New Dictionary(Of Control, UltraToolTipInfo)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Property Appearance As New Appearance()
        Public Property ToolTipTitleAppearance As New Appearance()
        Public Property ContainingControl As ContainerControl
        Public Property DisplayStyle As ToolTipDisplayStyle
        Public Property ToolTipImage As ToolTipImage
        Public Property UseAppStyling As Boolean = True
        Public Property AutoPopDelay As Integer
            Get
                Return m_ToolTip.AutoPopDelay
            End Get
            Set(value As Integer)
                m_ToolTip.AutoPopDelay = value
            End Set
        End Property
        Public Property InitialDelay As Integer
            Get
                Return m_ToolTip.InitialDelay
            End Get
            Set(value As Integer)
                m_ToolTip.InitialDelay = value
            End Set
        End Property
        Public Sub SetUltraToolTip(control As Control, info As UltraToolTipInfo)
            m_Infos(control) = info
            m_ToolTip.SetToolTip(control, If(info Is Nothing OrElse info.Enabled = DefaultableBoolean.False, Nothing, info.ToolTipText))
        End Sub
        Public Function GetUltraToolTip(control As Control) As UltraToolTipInfo
            Dim info As UltraToolTipInfo = Nothing
            If Not m_Infos.TryGetValue(control, info) Then
                info = New UltraToolTipInfo()
                m_Infos(control) = info
            End If
            Return info
        End Function
        Public Sub ShowToolTip(control As Control)
            Dim info = GetUltraToolTip(control)
            m_ToolTip.Show(info.ToolTipText, control)
        End Sub
        Public Sub HideToolTip()
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinSpellChecker

    Public Enum SpellCheckingMode
        AsYouType = 0
        Manual
        AllAtOnce
        AllControlsOnForm
        AutoIncremental
        AutoSuggest
        Dialog
        Disabled
        OnDemand
        OnRequest
        OptionsDialog
        PerForm
    End Enum

    Public Class SpellCheckerSettings
        Public Sub New()
        End Sub
        Public Sub New(spellCheckingEnabled As Boolean)
            Me.SpellCheckingEnabled = spellCheckingEnabled
        End Sub
        Public Property SpellCheckingEnabled As Boolean = True
    End Class

    Public Class WordCorrectedEventArgs
        Inherits EventArgs
        Public Sub New(control As Object, originalWord As String, newWord As String)
            Me.Control = control
            Me.OriginalWord = originalWord
            Me.NewWord = newWord
        End Sub
        Public ReadOnly Property Control As Object
        Public ReadOnly Property OriginalWord As String
        Public ReadOnly Property NewWord As String
    End Class

    ''' <summary>Keeps the spell checking settings; it has no dictionary, so a check finds nothing to correct.</summary>
    Public Class UltraSpellChecker
        Inherits Component
        Implements ISupportInitialize
        Private ReadOnly m_Settings As New Dictionary(Of Control, SpellCheckerSettings)
        Public Event WordCorrected As EventHandler(Of WordCorrectedEventArgs)
        Public Event SpellCheckComplete As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Property ContainingControl As ContainerControl
        Public Property Mode As SpellCheckingMode
        Public Property UseAppStyling As Boolean = True
        Public Sub SetSpellCheckerSettings(control As Control, settings As SpellCheckerSettings)
            m_Settings(control) = settings
        End Sub
        Public Function GetSpellCheckerSettings(control As Control) As SpellCheckerSettings
            Dim s As SpellCheckerSettings = Nothing
            If Not m_Settings.TryGetValue(control, s) Then
                s = New SpellCheckerSettings()
                m_Settings(control) = s
            End If
            Return s
        End Function
        Public Sub ShowSpellCheckDialog(owner As IWin32Window, control As Object)
            RaiseEvent SpellCheckComplete(Me, EventArgs.Empty)
        End Sub
        Public Sub ShowSpellCheckDialog(control As Object)
            ShowSpellCheckDialog(ContainingControl, control)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
