''' <summary>
''' Pairs a check box (chk1) with a date picker (dtp1) so that a date can be left empty. Checking
''' the box shows the picker and takes its date as Value, and unchecking hides it and sets Value to
''' Nothing (DateTime.MinValue). Setting Value to a real date pushes it into the picker and checks
''' the box, while Nothing unchecks it. A check box change raises CheckedChanged and then
''' ValueChanged, and a picker change raises ValueChanged. The constructor runs InitializeComponent
''' before setting Value to now, because the setter needs both controls.
''' </summary>
Public Class TortenixDatePicker

#Region "Events / Properties"
    Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

    Dim m_Checked As Boolean

    Public Property Checked() As Boolean
        Get
            Return m_Checked
        End Get
        Set(ByVal value As Boolean)
            m_Checked = value
            If m_Checked Then
                dtp1.Visible = True
            Else
                dtp1.Visible = False
            End If
            chk1.Checked = value
        End Set
    End Property

    Dim m_Value As DateTime
    Public Property Value() As DateTime
        Get
            Return m_Value
        End Get
        Set(ByVal value As DateTime)
            If value <> Nothing Then dtp1.Value = value
            m_Value = value

            If value = Nothing Then
                chk1.Checked = False
            Else
                chk1.Checked = True
            End If
        End Set
    End Property
#End Region

    Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Value = DateTime.Now
    End Sub

    Private Sub dtp1_AfterEnterEditMode(sender As Object, e As EventArgs)
        Me.Checked = True
    End Sub

    Private Sub chk1_CheckStateChanged(sender As Object, e As System.EventArgs) Handles chk1.CheckStateChanged
        m_Checked = chk1.Checked
        If chk1.Checked Then
            dtp1.Visible = True
            m_Value = dtp1.Value
        Else
            dtp1.Visible = False
            m_Value = Nothing
        End If

        RaiseEvent CheckedChanged(sender, e)
        RaiseEvent ValueChanged(sender, e)
    End Sub

    Private Sub dtp1_ValueChanged(sender As Object, e As EventArgs) Handles dtp1.ValueChanged
        m_Value = dtp1.Value
        RaiseEvent ValueChanged(sender, e)
    End Sub
End Class
