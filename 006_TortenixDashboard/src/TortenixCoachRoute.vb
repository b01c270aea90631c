''' <summary>
''' A user control for optionally picking a coach route and one of its stops. A checkbox shows or
''' hides the two combos, and both properties return a value only while it is ticked. On Load the
''' combos are filled first and the handlers attached after, so the initial fill raises no change
''' events. Changing the route reloads the stop list and selects its first stop. FormDataChanged is
''' raised when the checkbox toggles or when a listed stop is chosen.
''' </summary>
Public Class TortenixCoachRoute
    Inherits UserControl

    Public Event FormDataChanged(sender As Object, e As EventArgs)

    ''' <summary>
    ''' An unticked box yields Nothing even if the combo still holds a value.
    ''' </summary>
    Public ReadOnly Property CoachRoute As Guid?
        Get
            If chkCoachRoute.Checked Then
                Return cbxCoachRoute.Value
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property CoachRouteStop As Guid?
        Get
            If chkCoachRoute.Checked Then
                Return cbxCoachRouteStop.Value
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Sub New()
        InitializeComponent()

    End Sub

    Private Sub addHandlers()
        AddHandler chkCoachRoute.CheckedChanged, AddressOf chkCoachRoute_CheckedChanged
        AddHandler cbxCoachRoute.ValueChanged, AddressOf cbxCoachRoute_ValueChanged
        AddHandler cbxCoachRouteStop.ValueChanged, AddressOf cbxCoachRouteStop_ValueChanged
    End Sub

    Public Sub Display()
        Display(Nothing, Nothing)
    End Sub
    Public Sub Display(CoachRoute As Guid?, CoachRouteStop As Guid?)


        ' No value
        If CoachRoute Is Nothing Or CoachRoute = Guid.Empty Then
            chkCoachRoute.Checked = False
            cbxCoachRoute.Visible = False
            cbxCoachRouteStop.Visible = False
        Else
            chkCoachRoute.Checked = True

            cbxCoachRoute.Value = CoachRoute
            cbxCoachRouteStop.Value = CoachRouteStop

        End If

    End Sub

    Private Sub chkCoachRoute_CheckedChanged(sender As Object, e As EventArgs)

        Call modified()
        If chkCoachRoute.Checked Then
            cbxCoachRoute.Visible = True
            cbxCoachRouteStop.Visible = True
        Else
            cbxCoachRoute.Visible = False
            cbxCoachRouteStop.Visible = False
        End If

    End Sub

    Private Sub cbxCoachRoute_ValueChanged(sender As Object, e As EventArgs)


        If cbxCoachRoute.IsItemInList Then
            ComboLookup.LookupCoachRouteStop(cbxCoachRouteStop, cbxCoachRoute.Value, True)
            ' Picking row 0 here fires the stop's ValueChanged, so a route change reaches
            ' FormDataChanged through that handler.
            If cbxCoachRouteStop.Rows.Count > 0 Then cbxCoachRouteStop.SelectedRow = cbxCoachRouteStop.Rows(0)
        End If


    End Sub
    Private Sub modified()

        RaiseEvent FormDataChanged(Me, New EventArgs)

    End Sub

    Private Sub cbxCoachRouteStop_ValueChanged(sender As Object, e As EventArgs)


        ' Only stops that are in the list count as a change.
        If cbxCoachRouteStop.IsItemInList Then

            Call modified()

        End If

    End Sub

    Private Sub TortenixCoachRoute_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If Not DesignMode Then

            ComboLookup.LookupCoachRoute(cbxCoachRoute)
            ComboLookup.LookupCoachRouteStop(cbxCoachRouteStop, cbxCoachRoute.Value)

            Call addHandlers()

        End If

    End Sub

End Class
