' Shows and hides a help popup next to a control. Each Window lazily gets one winHelpPopout, kept
' in its WindowExtension.HelpPopupWindowProperty value and reused later, whose HelpPopupViewModel
' data context drives visibility through DisplayState and content through HelpText. The popup is
' placed relative to the control, follows the window through LocationChanged and hides when the
' control loses focus. The first DisplayHelpPopup marks the window Tag with "HelpShowing", which
' HideHelpPopup checks before hiding.
Imports System.Runtime.CompilerServices
Imports System.Windows

Public Class HelpDisplay
    Public Shared Sub DisplayHelpPopup(ParentControl As Object)
        Try
            ' Anything that is not a Control is ignored, and the surrounding Try swallows any
            ' exception, for instance a DataContext that does not implement IHelpPopup.
            If TypeOf ParentControl Is Controls.Control Then
                Dim _ParentControlConv As Controls.Control = CType(ParentControl, Controls.Control)
                Dim _ParentWindow As Window = WPFHelper.FindAncestorOrSelf(Of Window)(_ParentControlConv)
                If _ParentWindow IsNot Nothing Then
                    Dim _HelpWindow As winHelpPopout = _ParentWindow.GetValue(WindowExtension.HelpPopupWindowProperty)
                    Dim _Model As ViewModels.HelpPopupViewModel
                    ' First call for this window: create the popup, store it on the window so
                    ' later calls reuse it, and make the window its owner.
                    If _HelpWindow Is Nothing Then
                        _HelpWindow = New winHelpPopout
                        _ParentWindow.SetValue(WindowExtension.HelpPopupWindowProperty, _HelpWindow)
                        _HelpWindow.Owner = _ParentWindow
                        _Model = New ViewModels.HelpPopupViewModel
                        _HelpWindow.DataContext = _Model
                    Else
                        _Model = CType(_HelpWindow.DataContext, ViewModels.HelpPopupViewModel)
                    End If
                    ' Setting DisplayState False here and True after Show hands the model a
                    ' False-to-True change on every call, even when the popup is already up.
                    _Model.DisplayState = False
                    If ParentControl Is _ParentWindow Then
                        ' When the window itself asked for help, the popup starts 75 units in from
                        ' the window's width; Left 100 and ActualWidth 800 put it at 825.
                        _HelpWindow.Left = _ParentWindow.Left + _ParentControlConv.ActualWidth - 75
                        _HelpWindow.Top = _ParentWindow.Top
                        _Model.HelpText = CType(_ParentControlConv.DataContext, ViewModels.IHelpPopup).GetHelpText(_ParentControlConv.Name)
                        _Model.DisplayLocation = ViewModels.HelpPopupViewModel.DisplayLocationEnum.MIDDLE
                        AddHandler _ParentWindow.LocationChanged, Sub()
                                                                      ' After a move the popup is centred instead, using
                                                                      ' integer division: an 800-wide window gives Left +
                                                                      ' 350.
                                                                      _HelpWindow.Left = _ParentWindow.Left + (_ParentControlConv.ActualWidth - 100) \ 2
                                                                      _HelpWindow.Top = _ParentWindow.Top + (_ParentControlConv.ActualHeight - 100) \ 2
                                                                  End Sub
                    Else
                        ' Top-left corner of the control in window coordinates, captured once; the
                        ' popup opens at the control's right edge and the move handler reuses this
                        ' offset.
                        Dim _ControlLocation As Point = _ParentControlConv.TransformToAncestor(_ParentWindow).Transform(New Point(0, 0))
                        _Model.HelpText = CType(_ParentControlConv.DataContext, ViewModels.IHelpPopup).GetHelpText(_ParentControlConv.Name)
                        _HelpWindow.Left = _ParentWindow.GetWindowLeft + _ControlLocation.X + _ParentControlConv.ActualWidth
                        _HelpWindow.Top = _ParentWindow.GetWindowTop + _ControlLocation.Y
                        AddHandler _ParentWindow.LocationChanged, Sub()
                                                                      _HelpWindow.Left = _ParentWindow.Left + _ControlLocation.X + _ParentControlConv.ActualWidth
                                                                      _HelpWindow.Top = _ParentWindow.Top + _ControlLocation.Y
                                                                  End Sub
                    End If

                    ' Marker read by HideHelpPopup; the LostFocus handler below clears it.
                    _ParentWindow.Tag = "HelpShowing"
                    AddHandler _ParentControlConv.LostFocus, Sub()
                                                                 _Model.DisplayState = False
                                                                 _ParentWindow.Tag = ""
                                                             End Sub
                    _HelpWindow.DataContext = _Model
                    _HelpWindow.Show()
                    _Model.DisplayState = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Unlike the overload above, this one has no Try, never sets the Tag marker, shows Msg as
    ''' given, and offsets the popup 15 right and 25 down from the control's top-left.
    ''' </summary>
    Public Shared Sub DisplayHelpPopup(HelpControl As Controls.Control, Msg As String)
        Dim _ParentWindow As Window = WPFHelper.FindAncestorOrSelf(Of Window)(HelpControl)
        If _ParentWindow IsNot Nothing Then
            Dim _HelpWindow As winHelpPopout = _ParentWindow.GetValue(WindowExtension.HelpPopupWindowProperty)
            Dim _Model As ViewModels.HelpPopupViewModel
            If _HelpWindow Is Nothing Then
                _HelpWindow = New winHelpPopout
                _ParentWindow.SetValue(WindowExtension.HelpPopupWindowProperty, _HelpWindow)
                _HelpWindow.Owner = _ParentWindow
                _Model = New ViewModels.HelpPopupViewModel
                _HelpWindow.DataContext = _Model
            Else
                _Model = CType(_HelpWindow.DataContext, ViewModels.HelpPopupViewModel)
            End If
            _Model.DisplayState = False
            _Model.HelpText = Msg
            Dim _ControlLocation As Point = HelpControl.TransformToAncestor(_ParentWindow).Transform(New Point(0, 0))
            If _ParentWindow.WindowState = WindowState.Maximized Then
                ' For a maximized window, pick the primary-width screen slot it sits in and use
                ' that slot's left edge; the +50 keeps a Left just below a boundary in its slot.
                ' With VirtualScreenLeft 0 and width 1920, Left -8 gives slot 0, and Left 1912
                ' gives (1962 \ 1920) * 1920 = 1920.
                Dim _NewLeft As Integer = SystemParameters.VirtualScreenLeft + ((_ParentWindow.Left + 50 - SystemParameters.VirtualScreenLeft) \ SystemParameters.PrimaryScreenWidth) * SystemParameters.PrimaryScreenWidth ' not always working for left hand side.
                _HelpWindow.Left = _NewLeft + _ControlLocation.X + 15
                _HelpWindow.Top = SystemParameters.VirtualScreenTop + _ControlLocation.Y + 25
            Else
                _HelpWindow.Left = _ParentWindow.Left + _ControlLocation.X + 15
                _HelpWindow.Top = _ParentWindow.Top + _ControlLocation.Y + 25
            End If
            ' Moves use the window's Left and Top plus the captured offset, without the
            ' maximized-screen adjustment.
            AddHandler _ParentWindow.LocationChanged, Sub()
                                                          _HelpWindow.Left = _ParentWindow.Left + _ControlLocation.X + 15
                                                          _HelpWindow.Top = _ParentWindow.Top + _ControlLocation.Y + 25
                                                      End Sub
            AddHandler HelpControl.LostFocus, Sub()
                                                  _Model.DisplayState = False
                                              End Sub


            _HelpWindow.Show()
            _Model.DisplayState = True
        End If
    End Sub


    Public Shared Sub HideHelpPopup(ParentControl As Object)
        Try
            If TypeOf ParentControl Is Controls.Control Then
                Dim _ParentControlConv As Controls.Control = CType(ParentControl, Controls.Control)
                Dim _ParentWindow As Window = WPFHelper.FindAncestorOrSelf(Of Window)(_ParentControlConv)
                If _ParentWindow IsNot Nothing Then
                    ' Only the single-argument DisplayHelpPopup sets this marker, so a popup shown
                    ' with a message is not hidden here.
                    If _ParentWindow.Tag = "HelpShowing" Then
                        Dim _HelpWindow As winHelpPopout = _ParentWindow.GetValue(WindowExtension.HelpPopupWindowProperty)
                        If _HelpWindow IsNot Nothing Then
                            Dim _Model As ViewModels.HelpPopupViewModel = _HelpWindow.DataContext
                            _Model.DisplayState = False
                        End If
                        _ParentWindow.Tag = ""
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
