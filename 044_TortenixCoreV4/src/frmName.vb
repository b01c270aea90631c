' Edits a person's title and name in a dialog that reports back through events rather than a
' return value. The constructor sends text changes from all four inputs, and value changes from
' the title combo, to one handler that sets a dirty flag. It also fills the title list. OK raises
' Modified only when that flag is set and Cancel otherwise, so callers must handle both events.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid

Public Class frmName : Inherits frmBase


#Region ""

    Public Event Modified(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event Cancel(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Starts False and the handler only ever sets it True, so it stays True unless a caller resets
    ''' it through NameChanged.
    ''' </summary>
    Private m_NameChanged As Boolean

#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        AddHandler cbxTitle.TextChanged, AddressOf NameChangedEvent
        AddHandler txtFirstName.TextChanged, AddressOf NameChangedEvent
        AddHandler txtMiddleName.TextChanged, AddressOf NameChangedEvent
        AddHandler txtLastName.TextChanged, AddressOf NameChangedEvent

        ' The combo feeds the flag through two events; a double firing does no harm because the
        ' handler only sets True.
        AddHandler cbxTitle.ValueChanged, AddressOf NameChangedEvent


        'Set title options
        Dim TitleList As New List(Of String)
        TitleList.Add("Mrs")
        TitleList.Add("Mr")
        TitleList.Add("Mr & Mrs")
        TitleList.Add("Miss")
        TitleList.Add("Ms")
        TitleList.Add("Mx")
        TitleList.Add("Dr")
        TitleList.Add("Rev")
        TitleList.Add("Prof")
        TitleList.Add("Sr")


        ComboLookupBase.LookupGeneric(Me.cbxTitle, TitleList)

    End Sub

#End Region

#Region " New / Listeners "

    Public Property NameChanged() As Boolean
        Get
            Return m_NameChanged
        End Get
        Set(ByVal Value As Boolean)
            m_NameChanged = Value
        End Set
    End Property

#End Region

#Region " Interface "

    Private Sub btmOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btmOK.Click
        ' Pressing OK without any edits is reported as a Cancel.
        If NameChanged = True Then
            RaiseEvent Modified(Me, New System.EventArgs)
        Else
            RaiseEvent Cancel(Me, New System.EventArgs)
        End If
    End Sub

    Private Sub btmCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btmCancel.Click
        RaiseEvent Cancel(Me, New System.EventArgs)
    End Sub

    Public WriteOnly Property UseTitle() As Boolean
        Set(ByVal value As Boolean)

            Const Yes As Boolean = True
            Const No As Boolean = False

            Select Case value

                Case Yes
                    lblTitle.Visible = True
                    cbxTitle.Visible = True

                    ' With the title row shown, the panel sits at 78 and the form is 207 high.
                    ' Hidden, they are 48 and 176, so the layout closes a 30-pixel gap.
                    pnlName.Top = 78
                    Me.Height = 207

                Case No
                    lblTitle.Visible = False
                    cbxTitle.Visible = False

                    pnlName.Top = 48
                    Me.Height = 176

            End Select

        End Set
    End Property

#End Region

#Region " Behaviour "

    Private Sub NameChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        m_NameChanged = True
    End Sub

#End Region


End Class
