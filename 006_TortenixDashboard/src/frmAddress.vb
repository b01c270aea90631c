''' <summary>
''' Collects an address and reports the result to its host through two events rather than a return
''' value. A text change in any of the six fields sets one shared change flag. OK raises Modified if
''' that flag is set and Cancel otherwise, while the Cancel button always raises Cancel. UseCountry
''' shows or hides the country row and moves the post code row and form height to match.
''' </summary>
Public Class frmAddress
    Inherits Tortenix.CoreV4.frmBase

    Public Event Modified(sender As Object, e As System.EventArgs)
    Public Event Cancel(sender As Object, e As System.EventArgs)

    Public Sub New()
        Me.InitializeComponent()
        ' Text set by code after this point also fires TextChanged, so a host that pre-fills the
        ' fields must reset AddressChanged afterwards or OK will report Modified.
        AddHandler cbxAddressLine1.TextChanged, AddressOf Me.AddressChangedEvent
        AddHandler cbxAddressLine2.TextChanged, AddressOf Me.AddressChangedEvent
        AddHandler cbxTown.TextChanged, AddressOf Me.AddressChangedEvent
        AddHandler txtCounty.TextChanged, AddressOf Me.AddressChangedEvent
        AddHandler txtCountry.TextChanged, AddressOf Me.AddressChangedEvent
        AddHandler txtPostCode.TextChanged, AddressOf Me.AddressChangedEvent
    End Sub


    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "Address"
    End Sub

    Private Sub btmOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btmOK.Click
        If Me.AddressChanged = True Then
            RaiseEvent Modified(Me, New System.EventArgs)
        Else
            RaiseEvent Cancel(Me, New System.EventArgs)
        End If
    End Sub

    Private Sub btmCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btmCancel.Click
        RaiseEvent Cancel(Me, New System.EventArgs)
    End Sub

    Private m_AddressChanged As Boolean

    Public Property AddressChanged As Boolean
        Get
            Return m_AddressChanged
        End Get
        Set(ByVal value As Boolean)
            m_AddressChanged = value
        End Set
    End Property


    Public WriteOnly Property UseCountry As Boolean
        Set(value As Boolean)
            ' Hiding the country row moves the post code row up 24 pixels (168 to 144) and shrinks
            ' the form by 23 pixels (231 to 208).
            Select Case value
                Case True
                    Me.lblCountry.Visible = True
                    Me.txtCountry.Visible = True
                    Me.lblPostCode.Top = 168
                    Me.txtPostCode.Top = 168
                    Me.Height = 231
                Case False
                    Me.lblCountry.Visible = False
                    Me.txtCountry.Visible = False
                    Me.lblPostCode.Top = 144
                    Me.txtPostCode.Top = 144
                    Me.Height = 208
            End Select


        End Set
    End Property
    Private Sub AddressChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        m_AddressChanged = True
        Dim i = 1
    End Sub
End Class
