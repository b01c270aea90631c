' Edits WPF SolidColorBrush values from a property grid's drop-down. EditValue turns the brush
' into a System.Drawing color and runs a PropertyEditorColor through a PropertyColorEditorService
' placed at the grid's on-screen bounds. It then turns the chosen color back into a brush by its
' name with BrushConverter. PaintValue draws the brush color as a swatch next to the value.
Imports System.Drawing.Design
Imports Tortenix.CoreV4

<System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public Class PropertyColorEditorDropDown
    Inherits UITypeEditor
    Public Overrides Function GetEditStyle(context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.DropDown

    End Function
    Public Overrides Function EditValue(context As System.ComponentModel.ITypeDescriptorContext, provider As System.IServiceProvider, value As Object) As Object

        ' Only an exact SolidColorBrush is edited; a value of any other type comes back untouched.
        If value.GetType Is GetType(System.Windows.Media.SolidColorBrush) Then

            Dim ctrl = New PropertyEditorColor()
            ' Reflection reads the provider's AccessibilityObject and then its Bounds, and the
            ' service uses that rectangle to place the drop-down.
            Dim objAccessible = provider.[GetType]().GetProperty("AccessibilityObject").GetGetMethod().Invoke(provider, Nothing)
            Dim boundsInfo = objAccessible.[GetType]().GetProperty("Bounds")
            Dim x = boundsInfo.GetValue(objAccessible, Nothing)
            Dim bounds As Drawing.Rectangle = x
            Dim svc As New PropertyColorEditorService(bounds)
            Dim valueBrush = CType(value, System.Windows.Media.SolidColorBrush)
            Dim color1 = System.Drawing.Color.FromArgb(valueBrush.Color.A, valueBrush.Color.R, valueBrush.Color.G, valueBrush.Color.B)
            Dim Y = ctrl.EditValue(svc, color1)
            Dim newcolor As Drawing.Color = Y

            ' An unchanged color returns the original brush object, so no new value is produced.
            If newcolor = color1 Then Return value

            Dim c = New System.Windows.Media.BrushConverter
            Try
                ' The conversion goes through Color.Name, so only colors whose name BrushConverter
                ' can parse succeed; any other color lands in the Catch, which shows a message and
                ' keeps the old brush.
                Return c.ConvertFromString(newcolor.Name)
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage("This property only supports web colours", "Select Colour")
                Return value
            End Try
        Else : Return value
        End If

    End Function

    Public Overrides Sub PaintValue(ByVal e As System.Drawing.Design.PaintValueEventArgs)
        If e.Value IsNot Nothing AndAlso e.Value.[GetType]() Is GetType(System.Windows.Media.SolidColorBrush) Then
            Dim brush As System.Windows.Media.SolidColorBrush = CType(e.Value, System.Windows.Media.SolidColorBrush)
            Dim c As Drawing.Color = Drawing.Color.FromArgb(brush.Color.A, brush.Color.R, brush.Color.G, brush.Color.B)
            Using swatchBrush As New SolidBrush(c)
                e.Graphics.FillRectangle(swatchBrush, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Returning True makes the grid call PaintValue to draw the swatch.
    ''' </summary>
    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class
