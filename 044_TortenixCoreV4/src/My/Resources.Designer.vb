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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Tortenix.CoreV4.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property About32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("About32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AlignCenter16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AlignCenter16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AlignJustify16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AlignJustify16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AlignLeft16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AlignLeft16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AlignRight16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AlignRight16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AllocateSlip32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AllocateSlip32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Allowance32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Allowance32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Area16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Area16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bold16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Bold16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bold32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Bold32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BookClosed() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BookClosed", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BookOpen() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BookOpen", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bullets16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Bullets16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Call32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Call32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CaptureAndEmail16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CaptureAndEmail16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CaptureAndEmail32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CaptureAndEmail32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CaptureAndPrint16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CaptureAndPrint16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CaptureAndPrint32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CaptureAndPrint32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CaptureAndSave16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CaptureAndSave16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CaptureAndSave32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CaptureAndSave32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ChapterClosed() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ChapterClosed", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ChapterOpen() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ChapterOpen", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ClearFormatting16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ClearFormatting16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ClearFormatting32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ClearFormatting32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Close32", resourceCulture), Global.System.Drawing.Bitmap)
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

        Friend ReadOnly Property DecreaseIndent16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DecreaseIndent16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Email32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Email32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EmailForward32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EmailForward32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property File() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("File", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FontColour16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FontColour16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FontColour32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FontColour32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FormatFont_16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FormatFont_16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GettingStarted16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GettingStarted16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Hold32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Hold32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ImageAdd16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ImageAdd16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ImageAdd32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ImageAdd32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Italic16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Italic16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Italic32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Italic32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Logo32Ensemble() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Logo32Ensemble", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MailBlind32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MailBlind32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MailCopy32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MailCopy32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OrderedList161() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OrderedList161", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PadlockClosed24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PadlockClosed24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PadlockOpen24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PadlockOpen24", resourceCulture), Global.System.Drawing.Bitmap)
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

        Friend ReadOnly Property Pen() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pen", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PinIn() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PinIn", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PinOut() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PinOut", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Preferences32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Preferences32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Print() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Print", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Print32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Print32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property QuestionMark32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("QuestionMark32", resourceCulture), Global.System.Drawing.Bitmap)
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

        Friend ReadOnly Property Refresh16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Refresh16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Refresh32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Refresh32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Remission32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Remission32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Retrieve32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Retrieve32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SaveAndClose32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SaveAndClose32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SectionClosed() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SectionClosed", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SectionOpen() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SectionOpen", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Selection16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Selection16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Selection32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Selection32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ShuffleBack32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ShuffleBack32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ShuffleForward32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ShuffleForward32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SpellCheck16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SpellCheck16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SpellCheck32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SpellCheck32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SubTopicClosed() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SubTopicClosed", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SubTopicOpen() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SubTopicOpen", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SupportTicket32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SupportTicket32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Teacher16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Teacher16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tick32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Tick32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TopicClosed() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TopicClosed", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TopicOpen() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TopicOpen", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Underline16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Underline16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Underline32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Underline32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Undo161() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Undo161", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Undo32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Undo32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UserFields32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UserFields32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Word16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Word16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Word32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Word32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WordAdd32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WordAdd32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WordAddFromTemplate32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WordAddFromTemplate32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WordEdit32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WordEdit32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property next_d_vista() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("next_d_vista", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property next_vista() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("next_vista", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pdf32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pdf32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property prev_d_vista() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("prev_d_vista", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property prev_vista() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("prev_vista", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
