Namespace Tortenix.Core.ViewModels.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class IconStrings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Tortenix.Core.ViewModels.IconStrings", GetType(IconStrings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property About() As String
            Get
                Return ResourceManager.GetString("About", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Accept() As String
            Get
                Return ResourceManager.GetString("Accept", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property AddRecord() As String
            Get
                Return ResourceManager.GetString("AddRecord", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property AlignCenter() As String
            Get
                Return ResourceManager.GetString("AlignCenter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property AlignLeft() As String
            Get
                Return ResourceManager.GetString("AlignLeft", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property AlignRight() As String
            Get
                Return ResourceManager.GetString("AlignRight", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property APIKey() As String
            Get
                Return ResourceManager.GetString("APIKey", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Archive() As String
            Get
                Return ResourceManager.GetString("Archive", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Assistance() As String
            Get
                Return ResourceManager.GetString("Assistance", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Attachment() As String
            Get
                Return ResourceManager.GetString("Attachment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Authorise() As String
            Get
                Return ResourceManager.GetString("Authorise", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property BackScreen() As String
            Get
                Return ResourceManager.GetString("BackScreen", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property BackToStart() As String
            Get
                Return ResourceManager.GetString("BackToStart", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Backward() As String
            Get
                Return ResourceManager.GetString("Backward", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Bold() As String
            Get
                Return ResourceManager.GetString("Bold", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ChangeSignin() As String
            Get
                Return ResourceManager.GetString("ChangeSignin", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Clear() As String
            Get
                Return ResourceManager.GetString("Clear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property CloseWindow() As String
            Get
                Return ResourceManager.GetString("CloseWindow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property CollapseWindow() As String
            Get
                Return ResourceManager.GetString("CollapseWindow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Commit() As String
            Get
                Return ResourceManager.GetString("Commit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Copy() As String
            Get
                Return ResourceManager.GetString("Copy", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Cut() As String
            Get
                Return ResourceManager.GetString("Cut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property DashboardItem() As String
            Get
                Return ResourceManager.GetString("DashboardItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Database() As String
            Get
                Return ResourceManager.GetString("Database", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property DecreaseIndent() As String
            Get
                Return ResourceManager.GetString("DecreaseIndent", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property DeleteRecord() As String
            Get
                Return ResourceManager.GetString("DeleteRecord", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property DisableLiveAccess() As String
            Get
                Return ResourceManager.GetString("DisableLiveAccess", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property DisableRecord() As String
            Get
                Return ResourceManager.GetString("DisableRecord", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property DisplayReport() As String
            Get
                Return ResourceManager.GetString("DisplayReport", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Doubleline() As String
            Get
                Return ResourceManager.GetString("Doubleline", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property DownArrow() As String
            Get
                Return ResourceManager.GetString("DownArrow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property EditRecord() As String
            Get
                Return ResourceManager.GetString("EditRecord", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property EnableLiveAccess() As String
            Get
                Return ResourceManager.GetString("EnableLiveAccess", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property EnableRecord() As String
            Get
                Return ResourceManager.GetString("EnableRecord", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ExitWindow() As String
            Get
                Return ResourceManager.GetString("ExitWindow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ExpandWindow() As String
            Get
                Return ResourceManager.GetString("ExpandWindow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FileOpen() As String
            Get
                Return ResourceManager.GetString("FileOpen", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FilterOff() As String
            Get
                Return ResourceManager.GetString("FilterOff", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FilterOn() As String
            Get
                Return ResourceManager.GetString("FilterOn", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FontGrow() As String
            Get
                Return ResourceManager.GetString("FontGrow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FontShrink() As String
            Get
                Return ResourceManager.GetString("FontShrink", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Forward() As String
            Get
                Return ResourceManager.GetString("Forward", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ForwardToEnd() As String
            Get
                Return ResourceManager.GetString("ForwardToEnd", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Hamburger() As String
            Get
                Return ResourceManager.GetString("Hamburger", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Help() As String
            Get
                Return ResourceManager.GetString("Help", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Hold() As String
            Get
                Return ResourceManager.GetString("Hold", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Home() As String
            Get
                Return ResourceManager.GetString("Home", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property HTML() As String
            Get
                Return ResourceManager.GetString("HTML", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Image() As String
            Get
                Return ResourceManager.GetString("Image", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ImageIcon() As String
            Get
                Return ResourceManager.GetString("ImageIcon", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ImageProperties() As String
            Get
                Return ResourceManager.GetString("ImageProperties", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property IncreaseIndent() As String
            Get
                Return ResourceManager.GetString("IncreaseIndent", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Internet() As String
            Get
                Return ResourceManager.GetString("Internet", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Italic() As String
            Get
                Return ResourceManager.GetString("Italic", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ItemAdd() As String
            Get
                Return ResourceManager.GetString("ItemAdd", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ItemDelete() As String
            Get
                Return ResourceManager.GetString("ItemDelete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Justify() As String
            Get
                Return ResourceManager.GetString("Justify", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property KnowledgeBase() As String
            Get
                Return ResourceManager.GetString("KnowledgeBase", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property LeftArrow() As String
            Get
                Return ResourceManager.GetString("LeftArrow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property LogIn() As String
            Get
                Return ResourceManager.GetString("LogIn", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property LogOut() As String
            Get
                Return ResourceManager.GetString("LogOut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Menu() As String
            Get
                Return ResourceManager.GetString("Menu", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Messaging() As String
            Get
                Return ResourceManager.GetString("Messaging", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Notification() As String
            Get
                Return ResourceManager.GetString("Notification", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property OnOff() As String
            Get
                Return ResourceManager.GetString("OnOff", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Password() As String
            Get
                Return ResourceManager.GetString("Password", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Paste() As String
            Get
                Return ResourceManager.GetString("Paste", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PDFIcon() As String
            Get
                Return ResourceManager.GetString("PDFIcon", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Popout() As String
            Get
                Return ResourceManager.GetString("Popout", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Post() As String
            Get
                Return ResourceManager.GetString("Post", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Print() As String
            Get
                Return ResourceManager.GetString("Print", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Query() As String
            Get
                Return ResourceManager.GetString("Query", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Redo() As String
            Get
                Return ResourceManager.GetString("Redo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Reject() As String
            Get
                Return ResourceManager.GetString("Reject", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Release() As String
            Get
                Return ResourceManager.GetString("Release", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ReplaceItem() As String
            Get
                Return ResourceManager.GetString("ReplaceItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ResetPassword() As String
            Get
                Return ResourceManager.GetString("ResetPassword", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property RestoreRecord() As String
            Get
                Return ResourceManager.GetString("RestoreRecord", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property RightArrow() As String
            Get
                Return ResourceManager.GetString("RightArrow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SaveAndCloseRecord() As String
            Get
                Return ResourceManager.GetString("SaveAndCloseRecord", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SaveRecord() As String
            Get
                Return ResourceManager.GetString("SaveRecord", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Search() As String
            Get
                Return ResourceManager.GetString("Search", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SecureMessage() As String
            Get
                Return ResourceManager.GetString("SecureMessage", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SelectCheckBox() As String
            Get
                Return ResourceManager.GetString("SelectCheckBox", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Send() As String
            Get
                Return ResourceManager.GetString("Send", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SendMail() As String
            Get
                Return ResourceManager.GetString("SendMail", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SendSMS() As String
            Get
                Return ResourceManager.GetString("SendSMS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Shop() As String
            Get
                Return ResourceManager.GetString("Shop", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SignIn() As String
            Get
                Return ResourceManager.GetString("SignIn", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Singleline() As String
            Get
                Return ResourceManager.GetString("Singleline", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SoftwareUpdate() As String
            Get
                Return ResourceManager.GetString("SoftwareUpdate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Star() As String
            Get
                Return ResourceManager.GetString("Star", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Start() As String
            Get
                Return ResourceManager.GetString("Start", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property TableColumnAdd() As String
            Get
                Return ResourceManager.GetString("TableColumnAdd", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property TableColumnDelete() As String
            Get
                Return ResourceManager.GetString("TableColumnDelete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property TableDelete() As String
            Get
                Return ResourceManager.GetString("TableDelete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property TableRowAdd() As String
            Get
                Return ResourceManager.GetString("TableRowAdd", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property TableRowDelete() As String
            Get
                Return ResourceManager.GetString("TableRowDelete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property TextIcon() As String
            Get
                Return ResourceManager.GetString("TextIcon", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Toggle() As String
            Get
                Return ResourceManager.GetString("Toggle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Underline() As String
            Get
                Return ResourceManager.GetString("Underline", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Undo() As String
            Get
                Return ResourceManager.GetString("Undo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UndoRecord() As String
            Get
                Return ResourceManager.GetString("UndoRecord", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UpArrow() As String
            Get
                Return ResourceManager.GetString("UpArrow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UserTask() As String
            Get
                Return ResourceManager.GetString("UserTask", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property VideoIcon() As String
            Get
                Return ResourceManager.GetString("VideoIcon", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ViewDetails() As String
            Get
                Return ResourceManager.GetString("ViewDetails", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ViewRecord() As String
            Get
                Return ResourceManager.GetString("ViewRecord", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property YouTubeIcon() As String
            Get
                Return ResourceManager.GetString("YouTubeIcon", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
