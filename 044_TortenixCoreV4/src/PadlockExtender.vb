' Windows Forms extender that adds EnablePadlock and PadlockMargin to TextBox, UltraTextEditor and
' TortenixName controls. It draws a closed or open padlock image just right of each control on the
' control's parent, and toggles the control's Enabled state when that image is clicked.
' Per-control state lives in a Hashtable that maps each control to a Padlock record. The first
' time a control is set, its parent gets Paint and MouseClick handlers, either at once or when
' ParentChanged fires, and a list keeps each parent from being hooked twice. Both handlers scan
' every registered control and act only on those whose parent raised the event, skipping Hidden
' padlocks.
Imports System.ComponentModel
<ProvideProperty("EnablePadlock", GetType(Component))> _
<ProvideProperty("PadlockMargin", GetType(Component))> _
Public Class PadlockExtender
    Inherits Component
    Implements IExtenderProvider

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Maps each extended component to its Padlock record. Components never passed to
    ''' SetEnablePadlock have no entry, so the getters return defaults for them.
    ''' </summary>
    Private ListOfExtendedControls As New Hashtable
    ''' <summary>
    ''' Parents that already carry the Paint and MouseClick handlers. Controls sharing a parent
    ''' reuse that one subscription.
    ''' </summary>
    Private ListOfExtendedParents As New List(Of Control)
    Private m_containerControl As ContainerControl = Nothing
    Private WithEvents p As Control

    <System.Diagnostics.DebuggerNonUserCode()> _
    Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    Public Property ContainerControl As ContainerControl
        Get
            Return m_containerControl
        End Get
        Set(ByVal value As ContainerControl)
            m_containerControl = value
        End Set
    End Property

    ''' <summary>
    ''' When the component is sited on a designer surface, the root component is captured as
    ''' ContainerControl. Painting falls back to that control when an extended control has no
    ''' parent.
    ''' </summary>
    Public Overrides Property Site As System.ComponentModel.ISite
        Get
            Return MyBase.Site
        End Get
        Set(ByVal value As System.ComponentModel.ISite)
            MyBase.Site = value

            If value Is Nothing Then Return
            'this code is to get hold of a reference to the containing document's root control
            Dim dh As System.ComponentModel.Design.IDesignerHost
            dh = TryCast(value.GetService(GetType(System.ComponentModel.Design.IDesignerHost)), System.ComponentModel.Design.IDesignerHost)
            ' Without an IDesignerHost service, ContainerControl keeps whatever value it already
            ' had.
            If dh IsNot Nothing Then
                Dim rootControl As IComponent
                rootControl = dh.RootComponent
                If TypeOf rootControl Is ContainerControl Then
                    Me.ContainerControl = TryCast(rootControl, ContainerControl)
                End If
            End If

        End Set
    End Property
    Public Function CanExtend(extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
        If TypeOf extendee Is TextBox OrElse _
              TypeOf extendee Is Infragistics.Win.UltraWinEditors.UltraTextEditor OrElse _
              TypeOf extendee Is TortenixName Then
            Return True
        Else
            Return False
        End If
    End Function

    <Description("Enable Padlock function."), Category("Padlock")> _
    Function GetEnablePadlock(ByVal Ctrl As Component) As EnableType
        ' Unregistered controls report Hidden, so no padlock is drawn for them.
        Dim retVal As EnableType = EnableType.Hidden

        If ListOfExtendedControls.Contains(Ctrl) Then
            retVal = CType(ListOfExtendedControls(Ctrl), Padlock).EnableType
        End If

        Return retVal
    End Function

    <Description("Padlock Margin"), Category("Padlock")> _
    Function GetPadlockMargin(ByVal Ctrl As Component) As Integer
        ' This default of 2 matches the margin given to new Padlock records in SetEnablePadlock.
        Dim retVal As Integer = 2 ' default

        If ListOfExtendedControls.Contains(Ctrl) Then
            retVal = CType(ListOfExtendedControls(Ctrl), Padlock).Margin
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Registers the control with its padlock state. Its parent is hooked for painting and clicks
    ''' once the control has one; a locked padlock disables the control and an open one enables it.
    ''' </summary>
    Sub SetEnablePadlock(ByVal ctrl As Component, ByVal value As EnableType)
        Dim r As Padlock
        If ListOfExtendedControls.Contains(ctrl) Then
            r = CType(ListOfExtendedControls(ctrl), Padlock)
        Else
            ' SetPadlockMargin only updates existing entries, so a margin takes effect only after
            ' EnablePadlock has been set once for that control.
            r = New Padlock With {.Margin = 2}
            ListOfExtendedControls.Add(ctrl, r)
            Dim c As Control = TryCast(ctrl, Control)
            If c IsNot Nothing Then
                ' While a form is still being built, the control may not have a parent yet.
                ' Hooking is deferred until ParentChanged supplies one.
                If c.Parent Is Nothing Then
                    AddHandler c.ParentChanged, AddressOf Ctrl_ParentChanged
                ElseIf Not ListOfExtendedParents.Contains(c.Parent) Then
                    AddHandler c.Parent.Paint, AddressOf CtrlParentPaint
                    AddHandler c.Parent.MouseClick, AddressOf Ctrl_MouseClick
                    ListOfExtendedParents.Add(c.Parent)
                End If
            End If
        End If
        r.EnableType = value
        Dim ctl As Control = TryCast(ctrl, Control)
        If ctl IsNot Nothing Then
            ' Hidden leaves the control's Enabled state as it was.
            If value = EnableType.Locked Then
                ctl.Enabled = False
            ElseIf value = EnableType.Open Then
                ctl.Enabled = True
            End If
            ' Forces the parent to repaint so the padlock image reflects the new state.
            If ctl.Parent IsNot Nothing Then ctl.Parent.Invalidate()
        End If
    End Sub

    Sub SetPadlockMargin(ByVal ctrl As Component, ByVal value As Integer)
        If ListOfExtendedControls.Contains(ctrl) Then
            Dim r As Padlock = CType(ListOfExtendedControls(ctrl), Padlock)
            r.Margin = value
            If CType(ctrl, Control).Parent IsNot Nothing Then
                CType(ctrl, Control).Parent.Invalidate()
            End If
        End If
    End Sub

    Private Sub CtrlParentPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        If ListOfExtendedControls Is Nothing Then Return
        ' Runs on every paint of any hooked parent and walks all registered controls. Only
        ' controls whose parent raised this paint are drawn.
        For Each item As Component In ListOfExtendedControls.Keys
            Dim c As Control = CType(item, Control)
            If c.Parent Is sender Then
                Dim r As Padlock = CType(ListOfExtendedControls(c), Padlock)
                If r.EnableType = EnableType.Hidden Then Continue For

                Dim gx As Graphics
                If c.Parent IsNot Nothing Then
                    ' Draws through a new Graphics obtained from the parent rather than
                    ' e.Graphics, and it is disposed in the Finally block.
                    gx = c.Parent.CreateGraphics
                Else
                    If Not ResolveDesignMode(c) Then Return
                    gx = ContainerControl.CreateGraphics
                End If

                ' For example, a control at Left 10, Width 100, Top 5 with margin 2 gets its icon
                ' drawn at (112, 3). Either coordinate below 1 is clamped to 1.
                Dim x As Integer = c.Left + c.Width + r.Margin
                If x < 1 Then x = 1

                Dim y As Integer = c.Top - 2
                If y < 1 Then y = 1

                Dim p As New Point(x, y)

                Try
                    If r.EnableType = EnableType.Locked Then
                        gx.DrawImage(My.Resources.PadlockClosed24, p)
                    Else
                        gx.DrawImage(My.Resources.PadlockOpen24, p)
                    End If
                Catch ex As Exception
                Finally
                    gx.Dispose()
                End Try

            End If
        Next

    End Sub

    ''' <summary>
    ''' Reads the non-public DesignMode property by reflection for the control and each ancestor. It
    ''' returns True if any of them reports design mode.
    ''' </summary>
    Private Function ResolveDesignMode(ByVal control As Control) As Boolean
        Dim designModeProp As Reflection.PropertyInfo = control.GetType.GetProperty("DesignMode", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Dim designMode As Boolean = CBool(designModeProp.GetValue(control, Nothing))
        If control.Parent IsNot Nothing Then
            designMode = designMode Or ResolveDesignMode(control.Parent)
        End If
        Return designMode
    End Function
    ''' <summary>
    ''' Hooks the new parent once, then unsubscribes itself, so later parent changes are not hooked
    ''' by this handler.
    ''' </summary>
    Private Sub Ctrl_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If ListOfExtendedParents.Contains(CType(sender, Control).Parent) = False Then
            AddHandler CType(sender, Control).Parent.Paint, AddressOf CtrlParentPaint
            AddHandler CType(sender, Control).Parent.MouseClick, AddressOf Ctrl_MouseClick
            ListOfExtendedParents.Add(CType(sender, Control).Parent)
        End If
        RemoveHandler CType(sender, Control).ParentChanged, AddressOf Ctrl_ParentChanged
    End Sub

    Private Sub Ctrl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If ListOfExtendedControls Is Nothing Then Return
        For Each item As Component In ListOfExtendedControls.Keys
            Dim c As Control = CType(item, Control)
            If c.Parent Is sender Then
                Dim r As Padlock = CType(ListOfExtendedControls(c), Padlock)
                If r.EnableType = EnableType.Hidden Then Continue For
                ' The hit area is 23×23, anchored at the control's top rather than two pixels
                ' above it. Using the same example as painting, clicks with x from 112 to 134 and
                ' y from 5 to 27 hit the padlock.
                Dim cRec As New Rectangle(New Point(c.Left + c.Width + r.Margin, c.Top), New Size(23, 23))
                If cRec.Contains(e.X, e.Y) Then
                    ' A click swaps Locked and Open, repaints the parent and sets Enabled to match
                    ' the new state.
                    If r.EnableType = EnableType.Locked Then
                        r.EnableType = EnableType.Open
                        c.Parent.Invalidate()
                        c.Enabled = True
                    Else
                        r.EnableType = EnableType.Locked
                        c.Parent.Invalidate()
                        c.Enabled = False
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Per-control state stored as the value in ListOfExtendedControls.
    ''' </summary>
    Friend Class Padlock
        Friend Property EnableType As EnableType
        Friend Property Margin As Integer
    End Class
End Class
