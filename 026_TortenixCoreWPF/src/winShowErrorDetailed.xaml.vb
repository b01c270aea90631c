' Shows an IErrorContext in detail in a modal, topmost window, with its message, stack trace and
' additional information. Three boolean fields track whether each collapsible section is open.
' Clicking a section's bar flips its flag and starts the matching Show or Hide storyboard from the
' window resources. When the context has an inner context, btnInner opens a new instance of this
' window for it, so nested contexts can be walked one level at a time.
Imports System.Windows
Imports System.Windows.Media.Animation
Imports System.Windows.Input

Public Class winShowErrorDetailed

    Inherits WindowBase


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Each flag is True while its section is expanded. They start False, so the first click plays
    ''' the Show storyboard.
    ''' </summary>
    Private m_ShowStackTrace As Boolean = False
    Private m_ShowInnerErrorContext As Boolean = False
    Private m_ShowAdditionalInfo As Boolean = False

    Public Sub Display(ByVal Title As String, ByVal ErrorContext As IErrorContext)

        Topmost = True
        txtTitle.Text = Title
        txtMessage.Text = ErrorContext.Message
        ' A null stack trace leaves txtStackTrace with whatever text it already holds.
        If ErrorContext.StackTrace IsNot Nothing Then txtStackTrace.Text = ErrorContext.StackTrace
        txtAdditionalInfo.Text = ErrorContext.AdditionalInformation
        If ErrorContext.InnerErrorContext Is Nothing Then
            ' Hidden rather than Collapsed, so the button keeps its layout space.
            btnInner.Visibility = Visibility.Hidden
        Else
            InnerErrorContext = ErrorContext.InnerErrorContext
        End If
        ShowDialog()

    End Sub

#Region "Storyboards"


#Region "Additional Info"

    Private Sub AdditionalInfoBar_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)

        If m_ShowAdditionalInfo = False Then
            m_ShowAdditionalInfo = True
            ' Storyboards are looked up by key in Resources on every click. Handled stops the
            ' click from routing further up.
            CType(Resources("ShowAdditionalInfo"), Storyboard).Begin()
            e.Handled = True
        ElseIf m_ShowAdditionalInfo = True Then
            m_ShowAdditionalInfo = False
            CType(Resources("HideAdditionalInfo"), Storyboard).Begin()
            e.Handled = True
        End If

    End Sub

#End Region

#Region "Stack Trace"

    Private Sub stackTraceBar_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)

        If m_ShowStackTrace = False Then
            m_ShowStackTrace = True
            CType(Resources("ShowStackTrace"), Storyboard).Begin()
            e.Handled = True
        ElseIf m_ShowStackTrace = True Then
            m_ShowStackTrace = False
            CType(Resources("HideStackTrace"), Storyboard).Begin()
            e.Handled = True
        End If

    End Sub

#End Region

#Region "Inner Error Context"

    Private Sub InnerErrorContextBar_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)

        If m_ShowInnerErrorContext = False Then
            m_ShowInnerErrorContext = True
            CType(Resources("ShowInnerErrorContext"), Storyboard).Begin()
            e.Handled = True
        ElseIf m_ShowInnerErrorContext = True Then
            m_ShowInnerErrorContext = False
            CType(Resources("HideInnerErrorContext"), Storyboard).Begin()
            e.Handled = True
        End If

    End Sub

#End Region

#End Region

#Region "Button Click"

    Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs) Handles btnOK.Click

        Close()

    End Sub

    Private Sub btnCopy_Click(sender As Object, e As RoutedEventArgs) Handles btnCopy.Click

        Clipboard.SetText(txtMessage.Text)

    End Sub

    Private InnerErrorContext As IErrorContext

    ''' <summary>
    ''' The child window also calls ShowDialog, so this window stays open underneath and waits until
    ''' the inner view is closed.
    ''' </summary>
    Private Sub btnInner_Click(sender As Object, e As RoutedEventArgs) Handles btnInner.Click

        Dim win As New winShowErrorDetailed With {.WindowStartupLocation = WindowStartupLocation.Manual, .Left = Me.Left, .Top = Me.Top}
        win.Display(txtTitle.Text, InnerErrorContext)

    End Sub

#End Region

End Class
