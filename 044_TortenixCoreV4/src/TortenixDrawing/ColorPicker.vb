' Keeps one Color in sync across a hex text box, a named-color combo, four byte combos for alpha,
' red, green and blue, a swatch panel and a color dialog. The Value setter is the hub: it detaches
' the editor handlers, writes the new color into every editor, reattaches them and raises
' ValueChanged. Each editor handler parses its own input and assigns Value, so any edit comes back
' through the setter to refresh the others. The swatch click opens the dialog and assigns its
' result the same way.
Imports System.Drawing.Drawing2D

Namespace TortenixDrawing
Public Class ColorPicker

    Event ValueChanged(sender As Object, e As ColorPickerChangedEventArgs)

    Private ChangeSource As Object
    Private m_value As Color
    Public Property Value As Color
        Get
            Return m_value
        End Get
        Set(value As Color)
            ' Detaching first means filling the editors below does not fire their handlers, which
            ' would otherwise assign Value again from inside this setter.
            RemoveHandlers()
            m_value = value
            Me.txtColorHex.Text = ColorToHexString(value).ToUpper
            cboColor.Color = value
            ' The known color names are scanned in enum order. The first whose R, G and B match
            ' sets the combo text, and alpha is ignored. If no name matches, this loop leaves
            ' cboColor.Text as it was.
            Dim Colors() As String = System.Enum.GetNames(GetType(KnownColor))
            Dim i As Integer = 0
            While i < Colors.Length
                Dim colorName As String = Colors(i)
                Dim klrValue As KnownColor = CInt(System.Enum.Parse(GetType(KnownColor), colorName))
                Dim kColor As Color = Color.FromKnownColor(klrValue)
                If kColor.R = value.R And kColor.G = value.G And kColor.B = value.B Then
                    Me.cboColor.Text = colorName
                    Exit While
                End If
                i += 1
            End While

            ' Each byte becomes two uppercase hex digits, the same form as the ColorRange entries.
            ' For example, 10 becomes "0A".
            cboA.Text = value.A.ToString("x2").ToUpper
            cboB.Text = value.B.ToString("x2").ToUpper
            cboR.Text = value.R.ToString("x2").ToUpper
            cboG.Text = value.G.ToString("x2").ToUpper
            Me.pnlColorSwatch.BackColor = value

            AddHandlers()
            ' The event is raised on every assignment, even when the color equals the previous
            ' one.
            RaiseEvent ValueChanged(Me, New ColorPickerChangedEventArgs(value))
        End Set
    End Property


    Public Sub New()
        Me.InitializeComponent()

        ' Holds 256 entries, "00" through "FF". The same array serves as the data source for all
        ' four byte combos.
        Dim ColorRange(255) As String
        For i = 0 To 255
            ColorRange(i) = i.ToString("x2").ToUpper
        Next
        Me.cboA.DataSource = ColorRange
        Me.cboA.DisplayLayout.Bands(0).Columns(0).Width = 30
        Me.cboA.DisplayLayout.Bands(0).ColHeadersVisible = False
        Me.cboA.LimitToList = True

        Me.cboB.DataSource = ColorRange
        Me.cboB.DisplayLayout.Bands(0).Columns(0).Width = 30
        Me.cboB.DisplayLayout.Bands(0).ColHeadersVisible = False
        Me.cboB.LimitToList = True

        Me.cboG.DataSource = ColorRange
        Me.cboG.DisplayLayout.Bands(0).Columns(0).Width = 30
        Me.cboG.DisplayLayout.Bands(0).ColHeadersVisible = False
        Me.cboG.LimitToList = True

        Me.cboR.DataSource = ColorRange
        Me.cboR.DisplayLayout.Bands(0).Columns(0).Width = 30
        Me.cboR.DisplayLayout.Bands(0).ColHeadersVisible = False
        Me.cboR.LimitToList = True
    End Sub

    Private Sub txtColorHex_ValueChanged(sender As Object, e As System.EventArgs)
        ' Nine characters are '#' plus AARRGGBB. For example, "#FF336699" parses to a negative
        ' Integer, which FromArgb takes bit for bit. Non-hex text is ignored.
        If txtColorHex.Text.Length = 9 Then
            Dim Number As Integer = 0
            If Integer.TryParse(Me.txtColorHex.Text.Substring(1, Me.txtColorHex.Text.Length - 1), Globalization.NumberStyles.HexNumber, Globalization.NumberFormatInfo.CurrentInfo, Number) Then
                Me.Value = Color.FromArgb(Number)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The digits come out lowercase. For example, A=255, R=51, G=102, B=153 gives "#ff336699",
    ''' which the setter uppercases before display.
    ''' </summary>
    Private Function ColorToHexString(ByVal oColor As System.Drawing.Color) As String
        Return String.Format("#{0}{1}{2}{3}", oColor.A.ToString("x2"), oColor.R.ToString("x2"), oColor.G.ToString("x2"), oColor.B.ToString("x2"))
    End Function

    Private Sub cboColor_ValueChanged(sender As Object, e As System.EventArgs)
        ' A Nothing selection assigns the default Color, whose four components are all zero.
        Me.Value = If(Me.cboColor.Value Is Nothing, Nothing, CType(Me.cboColor.Value, Color))
    End Sub

    Private Sub cboARGB_ValueChanged(sender As Object, e As System.EventArgs)
        ' All four combos are read, so changing any one byte rebuilds the whole color. FromArgb
        ' takes the values in alpha, red, green, blue order. Integer.Parse throws if a combo holds
        ' text that is not hex.
        Me.Value = Color.FromArgb(Integer.Parse(cboA.Text, Globalization.NumberStyles.HexNumber),
                                  Integer.Parse(cboR.Text, Globalization.NumberStyles.HexNumber),
                                  Integer.Parse(cboG.Text, Globalization.NumberStyles.HexNumber),
                                  Integer.Parse(cboB.Text, Globalization.NumberStyles.HexNumber))
    End Sub


    ''' <summary>
    ''' Attaches the same six handlers that RemoveHandlers detaches. The setter calls the two as a
    ''' pair around its updates.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler Me.cboColor.ValueChanged, AddressOf cboColor_ValueChanged
        AddHandler Me.cboA.ValueChanged, AddressOf cboARGB_ValueChanged
        AddHandler Me.cboR.ValueChanged, AddressOf cboARGB_ValueChanged
        AddHandler Me.cboG.ValueChanged, AddressOf cboARGB_ValueChanged
        AddHandler Me.cboB.ValueChanged, AddressOf cboARGB_ValueChanged
        AddHandler Me.txtColorHex.ValueChanged, AddressOf txtColorHex_ValueChanged
    End Sub

    Private Sub RemoveHandlers()
        RemoveHandler Me.cboColor.ValueChanged, AddressOf cboColor_ValueChanged
        RemoveHandler Me.cboA.ValueChanged, AddressOf cboARGB_ValueChanged
        RemoveHandler Me.cboR.ValueChanged, AddressOf cboARGB_ValueChanged
        RemoveHandler Me.cboG.ValueChanged, AddressOf cboARGB_ValueChanged
        RemoveHandler Me.cboB.ValueChanged, AddressOf cboARGB_ValueChanged
        RemoveHandler Me.txtColorHex.ValueChanged, AddressOf txtColorHex_ValueChanged

    End Sub

    Private Sub pnlColorSwatch_Click(sender As Object, e As System.EventArgs) Handles pnlColorSwatch.Click
        ' The dialog opens on the current color. Afterwards Value is set from the dialog's Color,
        ' which goes through the setter and updates every editor.
        Me.diagColor.Color = Me.Value
        Me.diagColor.ShowDialog()
        Me.Value = Me.diagColor.Color
    End Sub


    Private Sub pnlColorSwatch_Paint(sender As Object, e As PaintEventArgs) Handles pnlColorSwatch.Paint
        ' Draws a small filled triangle pointing down in the bottom-right corner, 8 pixels wide
        ' and 6 tall. For a 50 by 20 panel, its points are (38,11), (46,11) and (42,17).
        Dim p As New List(Of Point)
        p.Add(New Point(pnlColorSwatch.Width - 12, pnlColorSwatch.Height - 9))
        p.Add(New Point(pnlColorSwatch.Width - 4, pnlColorSwatch.Height - 9))
        p.Add(New Point(pnlColorSwatch.Width - 8, pnlColorSwatch.Height - 3))

        e.Graphics.FillPolygon(Brushes.DarkBlue, p.ToArray)
    End Sub

End Class

End Namespace
