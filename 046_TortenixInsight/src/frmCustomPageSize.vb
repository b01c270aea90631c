' Dialog that holds a custom page size in centimetres in two inputs and converts it to and from
' pixels at 96 dpi through two properties. Both buttons only close the form.
Imports Tortenix.CoreV4

Public Class frmCustomPageSize
    Inherits frmBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "InsightCustomPageSize"
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' Nothing is stored on OK; the sizes live only in the two inputs, which the properties
        ' read and write directly.
        Me.Close()
    End Sub

    Public Property GetPageWidth() As Integer
        Get
            ' Centimetres to pixels at 96 dpi, rounded to a whole pixel: 21.59 cm gives 816.
            Return (txtPageWidth.Value * 96) / 2.54
        End Get
        Set(ByVal value As Integer)
            ' Pixels back to centimetres, so 816 shows as 21.59.
            txtPageWidth.Value = value / 96 * 2.54
        End Set
    End Property

    Public Property GetPageHeight() As Integer
        Get
            ' Same conversion as the width: 29.7 cm gives 1122.52, stored as 1123 pixels.
            Return (txtPageHeight.Value * 96) / 2.54
        End Get
        Set(ByVal value As Integer)
            ' 1123 pixels converts back to about 29.71 cm, so a round trip can drift slightly.
            txtPageHeight.Value = value / 96 * 2.54
        End Set
    End Property
End Class
