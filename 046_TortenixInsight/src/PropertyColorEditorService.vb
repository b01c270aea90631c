Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Runtime.InteropServices
Imports System.Windows.Forms


''' <summary>
''' Editor service that hosts a dropdown control in its own form. It places the form beside
''' ownerRect and blocks until the control is hidden.
''' </summary>
Class PropertyColorEditorService
    Implements IWindowsFormsEditorService, IServiceProvider

    Dim _ColorPickerCtl As Control
    Dim _ownerRect As Rectangle
    Dim _DropDownHolder As PropertyDropDownHostForm
    Dim _Canceled As Boolean

    ''' <summary>
    ''' ownerRect is in screen coordinates; all positioning is measured from it.
    ''' </summary>
    Sub New(ownerRect As Rectangle)
        Me._ownerRect = ownerRect
    End Sub

    ''' <summary>
    ''' Valid only after DropDownControl returns; each call resets it to False first.
    ''' </summary>
    Public ReadOnly Property Canceled() As Boolean
        Get
            Return _Canceled
        End Get
    End Property

    Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
        If _DropDownHolder IsNot Nothing Then
            _DropDownHolder.CloseDropDown()
        End If
    End Sub

    Public Sub DropDownControl(ByVal control As Control) Implements IWindowsFormsEditorService.DropDownControl

        If Debugger.IsAttached Then Debugger.Break()

        _Canceled = False

        '' Create a drop down holder control.
        ''  DropHold is used to host the control.
        _DropDownHolder = New PropertyDropDownHostForm()

        '' Set the location and size on the screen
        _DropDownHolder.Bounds = control.Bounds

        '' Add contorl to drop donw hold.
        _DropDownHolder.SetControl(control)

        '' maintain the control in question.
        _ColorPickerCtl = control

        '' set the dock to fll.
        control.Dock = DockStyle.Fill

        '' position the drop down on the screen
        PositionDropDownHolder()

        '' Show the control.
        _DropDownHolder.Show()

        '' perform the modal loop
        DoModalLoop()

        '' see if we got canceled or accepted
        _Canceled = _DropDownHolder.Canceled

        '' cleanup as best we can.
        _DropDownHolder.Dispose()
        ' Clearing the holder makes a later CloseDropDown do nothing.
        _DropDownHolder = Nothing

    End Sub

    ''' <summary>
    ''' Only dropdown-style editors work through this service; modal dialogs throw.
    ''' </summary>
    Public Function ShowDialog(ByVal dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
        Throw New NotSupportedException()
    End Function

    ''' <summary>
    ''' Supplies only itself as IWindowsFormsEditorService; every other service request gets
    ''' Nothing.
    ''' </summary>
    Public Function GetService(ByVal serviceType As Type) As Object Implements System.IServiceProvider.GetService
        If serviceType.Equals(GetType(IWindowsFormsEditorService)) Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    <DllImport("User32", SetLastError:=True)>
    Private Shared Function MsgWaitForMultipleObjects(ByVal nCount As Integer, ByVal pHandles As IntPtr, ByVal bWaitAll As Short, ByVal dwMilliseconds As Integer, ByVal dwWakeMask As Integer) As Integer
    End Function

    ''' <summary>
    ''' Runs until the hosted control's Visible becomes False. If it never hides, DropDownControl
    ''' never returns.
    ''' </summary>
    Private Sub DoModalLoop()
        While (_ColorPickerCtl.Visible)
            Application.DoEvents()
            ' Waits up to 5 ms unless input arrives, so the loop does not spin at full CPU between
            ' DoEvents calls.
            MsgWaitForMultipleObjects(1, IntPtr.Zero, 1, 5, 255)
        End While
    End Sub


    Private Sub PositionDropDownHolder()

        If Debugger.IsAttached Then Debugger.Break()

        ' Right-aligns the holder with the owner. Owner X 100 and width 300 with a 200-wide holder
        ' gives X 200.
        Dim pointDropDownLocation As New Point(_ownerRect.X + _ownerRect.Width - _DropDownHolder.Width, _ownerRect.Y)

        ' Bounds start at 0, so the combined area always includes the origin even if no screen
        ' covers it.
        Dim _virtualMinX As Integer = 0
        Dim _virtualMaxX As Integer = 0
        Dim _virtualMinY As Integer = 0
        Dim _virtualMaxY As Integer = 0

        For Each sc As Screen In Screen.AllScreens
            If (sc.WorkingArea.X < _virtualMinX) Then

                _virtualMinX = sc.WorkingArea.X
            End If
            If (sc.WorkingArea.Right > _virtualMaxX) Then

                _virtualMaxX = sc.WorkingArea.Right
            End If

            If (sc.WorkingArea.Y < _virtualMinY) Then

                _virtualMinY = sc.WorkingArea.Y
            End If
            If (sc.WorkingArea.Bottom > _virtualMaxY) Then

                _virtualMaxY = sc.WorkingArea.Bottom
            End If
        Next

        ' Clamps into the union of all working areas. A left overflow is corrected without
        ' checking the right edge again.
        If pointDropDownLocation.X < _virtualMinX Then
            pointDropDownLocation.X = _virtualMinX
        ElseIf pointDropDownLocation.X + _DropDownHolder.Width > _virtualMaxX Then
            pointDropDownLocation.X = _virtualMaxX - _DropDownHolder.Width
        End If


        ' Flips above when it won't fit below. Owner Y 900, owner height 150, holder 150, max 1040:
        ' 1200 > 1040, so Y becomes 750; otherwise Y moves down by the owner height.
        If pointDropDownLocation.Y + _ownerRect.Height + _DropDownHolder.Height > _virtualMaxY Then
            pointDropDownLocation.Offset(0, -_DropDownHolder.Height)
        Else
            pointDropDownLocation.Offset(0, _ownerRect.Height)
        End If

        '' lastly, set the drop down location.
        _DropDownHolder.Location = pointDropDownLocation

    End Sub



End Class
