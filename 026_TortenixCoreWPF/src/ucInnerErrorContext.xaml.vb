' Shows and hides three collapsible sections of an error display (stack trace, inner error context
' and method name) by starting show or hide storyboards from the control's resources. Each bar's
' click handler first closes any other section that is open and then toggles its own, so after any
' click at most one section is open. The three Boolean fields record which sections are shown and
' decide which storyboard runs next.
Imports System.Windows.Controls
Imports System.Windows.Media.Animation


Partial Public Class ucInnerErrorContext

  ''' <summary>
  ''' These flags must match what the storyboards last displayed, because each toggle reads its flag
  ''' to pick show or hide.
  ''' </summary>
  Dim m_ShowStackTrace As Boolean = False
  Dim m_ShowInnerErrorContext As Boolean = False
  Dim m_ShowMethodName As Boolean = False

  ''' <summary>
  ''' Toggles the stack trace after closing the other open sections, so clicking an open stack trace
  ''' bar leaves every section closed.
  ''' </summary>
  Private Sub fieldMappingsBar_MouseLeftButtonDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

    If m_ShowInnerErrorContext = True Then
      SetInnerErrorContext()
    End If
    If m_ShowMethodName = True Then
      SetMethodName()
    End If
    SetStackTrace()
    ' Marking the click handled keeps it from bubbling further up the element tree.
    e.Handled = True
  End Sub

  Private Sub InnerErrorContextBar_MouseLeftButtonDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
    If m_ShowStackTrace = True Then
      SetStackTrace()
    End If
    If m_ShowMethodName = True Then
      SetMethodName()
    End If
    SetInnerErrorContext()
    e.Handled = True
  End Sub

  Private Sub MethodNameBar_MouseLeftButtonDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
    If m_ShowStackTrace = True Then
      SetStackTrace()
    End If
    If m_ShowInnerErrorContext = True Then
      SetInnerErrorContext()
    End If
    SetMethodName()
    e.Handled = True
  End Sub

  ''' <summary>
  ''' The flag flips before the storyboard starts, so it holds the target state even while the
  ''' animation is still running.
  ''' </summary>
  Private Sub SetMethodName()
    If m_ShowMethodName = False Then
      m_ShowMethodName = True
      Dim sb As Storyboard = Me.Resources("ShowMethodName")
      sb.Begin()
    ElseIf m_ShowMethodName = True Then
      m_ShowMethodName = False
      Dim sb As Storyboard = Me.Resources("HideMethodName")
      sb.Begin()
    End If
  End Sub

  ''' <summary>
  ''' Same show/hide toggle as SetMethodName, for the stack trace section.
  ''' </summary>
  Private Sub SetStackTrace()
    If m_ShowStackTrace = False Then
      m_ShowStackTrace = True
      Dim sb As Storyboard = Me.Resources("ShowStackTrace")
      sb.Begin()
    ElseIf m_ShowStackTrace = True Then
      m_ShowStackTrace = False
      Dim sb As Storyboard = Me.Resources("HideStackTrace")
      sb.Begin()
    End If
  End Sub

  ''' <summary>
  ''' Same show/hide toggle, for the inner error context section.
  ''' </summary>
  Private Sub SetInnerErrorContext()
    If m_ShowInnerErrorContext = False Then
      m_ShowInnerErrorContext = True
      Dim sb As Storyboard = Me.Resources("ShowInnerErrorContext")
      sb.Begin()
    ElseIf m_ShowInnerErrorContext = True Then
      m_ShowInnerErrorContext = False
      Dim sb As Storyboard = Me.Resources("HideInnerErrorContext")
      sb.Begin()
    End If
  End Sub


End Class
