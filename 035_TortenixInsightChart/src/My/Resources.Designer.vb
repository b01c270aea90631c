'------------------------------------------------------------------------------
' The project's My.Resources: typed access to the images of My/Resources.resx (the images
' themselves did not come with the source, so the resource file is empty and each returns Nothing).
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Tortenix.Insight.Chart.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property ChartOptions16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ChartOptions16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Close32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CreateChart32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CreateChart32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Double16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Double16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Integer16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Integer16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Next32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Next32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Previous32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Previous32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tick32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Tick32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
