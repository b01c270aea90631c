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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Tortenix.Insight.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property About16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("About16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AddImage32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AddImage32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Alpha16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Alpha16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AttachmentAdd32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AttachmentAdd32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AttachmentAddClipboard32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AttachmentAddClipboard32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AttachmentDelete32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AttachmentDelete32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ChartOptions16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ChartOptions16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ChartOptions32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ChartOptions32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CheckBox16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CheckBox16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CheckSpelling32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CheckSpelling32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Close16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Close32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CodeSnippet() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CodeSnippet", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ComboBox16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ComboBox16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Copy16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Copy16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Copy32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Copy32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cut16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Cut16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cut32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Cut32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Database() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Database", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delete16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delete16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Formula() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Formula", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Grouping16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Grouping16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ImageFile32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ImageFile32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Labels16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Labels16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LocalField() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LocalField", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MultiplePagesSelect16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MultiplePagesSelect16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NewWorkspace32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NewWorkspace32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Next32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Next32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Numeric16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Numeric16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Open16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Open16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Open32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Open32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OverdueLetter16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OverdueLetter16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Paste16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Paste16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Paste32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Paste32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Previous32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Previous32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Print16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Print16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PrintUnscheduledRequirements16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PrintUnscheduledRequirements16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Publish32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Publish32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RadioButton16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RadioButton16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Redo16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Redo16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Redo32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Redo32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RegisterKey16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RegisterKey16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Splash() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Splash", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SummaryField() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SummaryField", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TextBox16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TextBox16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TextField16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TextField16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TextFile32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TextFile32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TextLable16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TextLable16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tick32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Tick32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Undo16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Undo16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Undo32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Undo32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Workspace16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Workspace16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pdf32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pdf32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property summary() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("summary", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
