''' <summary>
''' An Infragistics image element that also keeps its own Visible flag, set when constructed and
''' changeable later through the property.
''' </summary>
Public Class StatusUIElement
    Inherits Infragistics.Win.ImageUIElement
    Private _Visible As Boolean
    Public Property Visible() As Boolean
        Get
            Return Me._Visible
        End Get
        Set(ByVal value As Boolean)
            Me._Visible = value
        End Set
    End Property
    Public Sub New(ByVal parent As Infragistics.Win.UIElement, ByVal Image As Image, ByVal Visible As Boolean)
        MyBase.New(parent, Image)
        Me.Visible = Visible
    End Sub 'New 
End Class
