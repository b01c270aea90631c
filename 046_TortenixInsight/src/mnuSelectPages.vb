''' <summary>
''' A drop-down grid for choosing a page layout of up to four pages across by four down. Each of the
''' sixteen picture-box cells in the grid is named after its position. Moving the mouse over a cell
''' stores that cell's column and row in PagesAcross and PagesDown. It also shades every cell inside
''' the rectangle from the top-left cell to the hovered one, and shows the choice in a label.
''' Clicking any cell raises PagesSelected, whose subscribers read the two public fields to learn
''' the chosen layout.
''' </summary>
Public Class mnuSelectPages
    ''' <summary>
    ''' The event carries no sizes, so handlers must read PagesAcross and PagesDown, which hold the
    ''' last cell hovered before the click.
    ''' </summary>
    Public Event PagesSelected(ByVal Sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Both counts start at 1, so a click with no prior hover reports a one-by-one layout.
    ''' </summary>
    Public PagesAcross As Byte = 1
    Public PagesDown As Byte = 1


    ''' <summary>
    ''' InitializeComponent must run before the AddHandler calls, because the sixteen cells exist
    ''' only after it has created them.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        ' All sixteen cells share one move handler, which tells them apart by the sender's Name.
        AddHandler Page1X1.MouseMove, AddressOf Page_MouseMove
        AddHandler Page2X1.MouseMove, AddressOf Page_MouseMove
        AddHandler Page3X1.MouseMove, AddressOf Page_MouseMove
        AddHandler Page4X1.MouseMove, AddressOf Page_MouseMove
        AddHandler Page1X2.MouseMove, AddressOf Page_MouseMove
        AddHandler Page2X2.MouseMove, AddressOf Page_MouseMove
        AddHandler Page3X2.MouseMove, AddressOf Page_MouseMove
        AddHandler Page4X2.MouseMove, AddressOf Page_MouseMove
        AddHandler Page1X3.MouseMove, AddressOf Page_MouseMove
        AddHandler Page2X3.MouseMove, AddressOf Page_MouseMove
        AddHandler Page3X3.MouseMove, AddressOf Page_MouseMove
        AddHandler Page4X3.MouseMove, AddressOf Page_MouseMove
        AddHandler Page1X4.MouseMove, AddressOf Page_MouseMove
        AddHandler Page2X4.MouseMove, AddressOf Page_MouseMove
        AddHandler Page3X4.MouseMove, AddressOf Page_MouseMove
        AddHandler Page4X4.MouseMove, AddressOf Page_MouseMove

        ' All cells also share one click handler, which does not look at which cell was clicked
        ' and relies on the values set by the preceding hover.
        AddHandler Page1X1.Click, AddressOf Page_Click
        AddHandler Page2X1.Click, AddressOf Page_Click
        AddHandler Page3X1.Click, AddressOf Page_Click
        AddHandler Page4X1.Click, AddressOf Page_Click
        AddHandler Page1X2.Click, AddressOf Page_Click
        AddHandler Page2X2.Click, AddressOf Page_Click
        AddHandler Page3X2.Click, AddressOf Page_Click
        AddHandler Page4X2.Click, AddressOf Page_Click
        AddHandler Page1X3.Click, AddressOf Page_Click
        AddHandler Page2X3.Click, AddressOf Page_Click
        AddHandler Page3X3.Click, AddressOf Page_Click
        AddHandler Page4X3.Click, AddressOf Page_Click
        AddHandler Page1X4.Click, AddressOf Page_Click
        AddHandler Page2X4.Click, AddressOf Page_Click
        AddHandler Page3X4.Click, AddressOf Page_Click
        AddHandler Page4X4.Click, AddressOf Page_Click

    End Sub

    ''' <summary>
    ''' In each cell name, the digit after "Page" is the column and the digit after "X" is the row.
    ''' Hovering Page3X2, for example, sets 3 across and 2 down.
    ''' </summary>
    Private Sub Page_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim cName As String = DirectCast(sender, PictureBox).Name

        Select Case cName
            Case "Page1X1"
                PagesAcross = 1
                PagesDown = 1
            Case "Page2X1"
                PagesAcross = 2
                PagesDown = 1
            Case "Page3X1"
                PagesAcross = 3
                PagesDown = 1
            Case "Page4X1"
                PagesAcross = 4
                PagesDown = 1
            Case "Page1X2"
                PagesAcross = 1
                PagesDown = 2
            Case "Page2X2"
                PagesAcross = 2
                PagesDown = 2
            Case "Page3X2"
                PagesAcross = 3
                PagesDown = 2
            Case "Page4X2"
                PagesAcross = 4
                PagesDown = 2
            Case "Page1X3"
                PagesAcross = 1
                PagesDown = 3
            Case "Page2X3"
                PagesAcross = 2
                PagesDown = 3
            Case "Page3X3"
                PagesAcross = 3
                PagesDown = 3
            Case "Page4X3"
                PagesAcross = 4
                PagesDown = 3
            Case "Page1X4"
                PagesAcross = 1
                PagesDown = 4
            Case "Page2X4"
                PagesAcross = 2
                PagesDown = 4
            Case "Page3X4"
                PagesAcross = 3
                PagesDown = 4
            Case "Page4X4"
                PagesAcross = 4
                PagesDown = 4
        End Select

        ' The same name decoding is applied to every cell to find its own column and row, which
        ' are then compared with the current selection.
        Dim iX As Byte = 0
        Dim iY As Byte = 0

        ' Only the direct child controls of this grid are scanned, and anything that is not a
        ' PictureBox, such as the label, is skipped.
        For Each ctlControl As Control In Controls
            If TypeOf (ctlControl) Is PictureBox Then
                Select Case DirectCast(ctlControl, PictureBox).Name
                    Case "Page1X1"
                        iX = 1
                        iY = 1
                    Case "Page2X1"
                        iX = 2
                        iY = 1
                    Case "Page3X1"
                        iX = 3
                        iY = 1
                    Case "Page4X1"
                        iX = 4
                        iY = 1
                    Case "Page1X2"
                        iX = 1
                        iY = 2
                    Case "Page2X2"
                        iX = 2
                        iY = 2
                    Case "Page3X2"
                        iX = 3
                        iY = 2
                    Case "Page4X2"
                        iX = 4
                        iY = 2
                    Case "Page1X3"
                        iX = 1
                        iY = 3
                    Case "Page2X3"
                        iX = 2
                        iY = 3
                    Case "Page3X3"
                        iX = 3
                        iY = 3
                    Case "Page4X3"
                        iX = 4
                        iY = 3
                    Case "Page1X4"
                        iX = 1
                        iY = 4
                    Case "Page2X4"
                        iX = 2
                        iY = 4
                    Case "Page3X4"
                        iX = 3
                        iY = 4
                    Case "Page4X4"
                        iX = 4
                        iY = 4
                End Select
                ' With a 3 X 2 selection, Page2X2 passes (2 <= 3 and 2 <= 2) and turns dark blue,
                ' while Page4X1 fails (4 > 3) and becomes transparent.
                If iX <= PagesAcross AndAlso iY <= PagesDown Then
                    DirectCast(ctlControl, PictureBox).BackColor = Color.DarkBlue
                Else
                    DirectCast(ctlControl, PictureBox).BackColor = Color.Transparent
                End If
            End If
        Next

        ' For the 3 X 2 case this shows "Pages 3 X 2".
        lblSelection.Text = "Pages " & PagesAcross & " X " & PagesDown

    End Sub

    ''' <summary>
    ''' The sender passed on is this grid rather than the clicked picture box, and the click's event
    ''' args are forwarded unchanged.
    ''' </summary>
    Private Sub Page_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent PagesSelected(Me, e)
    End Sub

End Class
