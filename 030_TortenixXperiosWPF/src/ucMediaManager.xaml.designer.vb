Option Strict On
Option Explicit On

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation
Imports System.Windows.Shapes

Partial Class ucMediaManager
    
    '''<summary>
    '''ParentControl Name Field
    '''</summary>
    Friend WithEvents ParentControl As Global.Tortenix.Xperios.WPF.ucMediaManager
    
    '''<summary>
    '''LayoutRootGrid Name Field
    '''</summary>
    Friend WithEvents LayoutRootGrid As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''MediaImage Name Field
    '''</summary>
    Friend WithEvents MediaImage As Global.System.Windows.Controls.Image
    
    '''<summary>
    '''MediaCanvas Name Field
    '''</summary>
    Friend WithEvents MediaCanvas As Global.System.Windows.Controls.Canvas
    
    '''<summary>
    '''CropRect Name Field
    '''</summary>
    Friend WithEvents CropRect As Global.System.Windows.Shapes.Rectangle
End Class
