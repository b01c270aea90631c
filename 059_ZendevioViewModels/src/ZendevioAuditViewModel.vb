' Each field property reads from and writes into the audit model held in ItemModelBase, and every
' setter runs the same bookkeeping: it records the old value, raises change notifications only
' when the value really changes, and then flags the model, the item and, if attached, the parent
' collection as modified. The companion _Label, _Visible, _ToolTip and _Formatted properties first
' ask the base class's user-code hooks and fall back to built-in defaults only when a hook
' supplies nothing. The constructor must run first: it wires the parent collection and the model,
' optionally adds the item to the collection's VmList, and then initialises the view model and its
' toolbar. GetItemAsync replaces the held model with one fetched through the proxy and refreshes
' every binding. SaveDataAsync sends the model back between two user-code hooks. In design mode,
' getters return fixed placeholder values so a designer can render without data.
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports System.Threading
Imports Zendevio.DataProxy
Imports Tortenix.Core


''' <summary>
''' View model for one audit log entry. It wraps a ZendevioAuditModel held in ItemModelBase and
''' exposes each field with a label, tooltip, visibility and, where needed, formatted text. It loads
''' and saves the entry through ZendevioAuditProxy.
''' </summary>
Public Class ZendevioAuditViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' The list is rebuilt and re-sorted on every read, and SelectedZendevioAuditType reads it each
    ''' time it is evaluated.
    ''' </summary>
    Public ReadOnly Property ZendevioAuditTypeEnums As IEnumerable(Of KeyValuePair(Of ZendevioAuditModel.ZendevioAuditTypeEnum, String))
        Get
            ' GetEnumList yields one key/value pair per enum member, with the display text as
            ' Value; ordering by Value sorts the pick list alphabetically by that text rather than
            ' by the numeric enum key.
            Dim alEnums = CoreFunctions.GetEnumList(Of ZendevioAuditModel.ZendevioAuditTypeEnum)
            Return alEnums.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Bridges a pick list bound to ZendevioAuditTypeEnums and the Integer? ZendevioAuditType, so a
    ''' combo box can bind to a whole pair while the model keeps only the number.
    ''' </summary>
    Public Property SelectedZendevioAuditType As KeyValuePair(Of ZendevioAuditModel.ZendevioAuditTypeEnum, String)
        Get
            ' ZendevioAuditType is Integer?, so when it is Nothing the comparison yields Nothing,
            ' which the filter treats as False. No entry then matches, and FirstOrDefault returns
            ' a default pair whose Value is Nothing.
            Return (Me.ZendevioAuditTypeEnums.Where(Function(x) CInt(x.Key) = Me.ZendevioAuditType)).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of ZendevioAuditModel.ZendevioAuditTypeEnum, String))
            ' Assigning through the ZendevioAuditType property, not the model, makes the full
            ' modified bookkeeping run; the notifications raised are those of that setter, for
            ' ZendevioAuditType and its formatted text.
            Me.ZendevioAuditType = CInt(value.Key)
        End Set
    End Property

    Public ReadOnly Property ParentCollection As ZendevioAuditViewModelCollection
        Get
            ' A Nothing ParentListCollection passes through as Nothing, but a parent list of any
            ' other collection type makes CType throw InvalidCastException.
            Return CType(Me.ParentListCollection, ZendevioAuditViewModelCollection)
        End Get
    End Property

    Public Property ItemModel As ZendevioAuditModel
        Get
            ' CType returns Nothing while no model is held; this is what every field getter checks
            ' before it reads the model.
            Return CType(Me.ItemModelBase, ZendevioAuditModel)
        End Get
        Set(value As ZendevioAuditModel)
            ' Assigning the model here raises no notification and sets no Modified flag;
            ' GetItemAsync raises a refresh of all properties itself after it assigns a loaded
            ' model.
            Me.ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property AuditDetailsXML_Formatted As String
        Get
            Dim str As String = ""
            ' A user-code hook may supply the display text; the XML is pretty-printed by
            ' FormatXMLContent only when the hook returns False.
            If Not MyBase.UserGetFormattedValue("AuditDetailsXML", str) Then
                str = Tortenix.Core.CoreFunctions.FormatXMLContent(Me.AuditDetailsXML)
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the AuditDetailsXML column of tblZendevioAudit and gives
    ''' the editor a MaxLength of 10000; the setter stores any non-Nothing string it receives.
    ''' </summary>
    <VSEditor("tblZendevioAudit", "AuditDetailsXML", MaxLength:=10000)>
    Public Property AuditDetailsXML As String
        Get
            ' In design mode a fixed placeholder is shown so the designer has text to lay out, and
            ' the model is never touched.
            If Bootstrapper.IsDesignMode Then Return "(AuditDetailsXML Value)"
            ' With no model loaded the field reads as Nothing, which the _Visible check below
            ' treats like an empty string.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.AuditDetailsXML
        End Get
        Set(value As String)
            ' Nothing is ignored rather than stored, so a binding can clear the field only by
            ' assigning an empty string.
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Return
            ' The value is captured before ChangePropertyValue runs, so PropertyModified below
            ' receives the value as it was before this assignment.
            Dim oldValue As String = Me.ItemModel.AuditDetailsXML
            ' Notifications go out only when ChangePropertyValue returns True for this assignment.
            If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.AuditDetailsXML, value, NameOf(Me.AuditDetailsXML)) Then
                MyBase.RaisePropertyChanged(NameOf(Me.AuditDetailsXML))
                ' AuditDetailsXML_Formatted is derived from this field, so bound views of the
                ' formatted text must be told to re-read it as well.
                MyBase.RaisePropertyChanged(NameOf(Me.AuditDetailsXML_Formatted))
            End If
            ' This and the following flags run on every non-Nothing assignment, even when
            ' ChangePropertyValue found nothing to change.
            Me.ItemModel.MarkAsModified()
            ' Only an item attached to its collection passes the change up; a detached item marks
            ' just itself.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            MyBase.PropertyModified(Of String)(NameOf(Me.AuditDetailsXML), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditDetailsXML_Label As String
        Get
            Dim str As String = ""
            ' A user-supplied label wins; otherwise the language table is asked for key
            ' "AuditDetailsXML", with "Audit Details XML" as the default text.
            If Not MyBase.UserGetLabelDsc("AuditDetailsXML", str) Then
                str = ZendevioLanguage.GetLanguageString("AuditDetailsXML", "Audit Details XML")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property AuditDetailsXML_Visible As Boolean
        Get
            ' Hidden and Visible are final; VisibleWhenPopulated defers to the view mode and the
            ' field's content; any other result hides the field.
            Select Case MyBase.UserCodeCheckVisibility("AuditDetailsXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    ' Only in TestModeView does an empty value hide the field; in every other view
                    ' mode VisibleWhenPopulated shows it.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.TestModeView
                            ' In Visual Basic, comparing a Nothing string with "" yields True, so
                            ' both an unloaded model and an empty value hide the field here.
                            If Me.AuditDetailsXML = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditDetailsXML_ToolTip As String
        Get
            ' An empty or Nothing user tooltip both compare equal to "" and fall back to the
            ' built-in "Enter ..." text.
            Dim str As String = MyBase.UserDefinedToolTip("AuditDetailsXML")
            If str = "" Then
                str = "Enter AuditDetailsXML"
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Bound to the IP4Address column with an editor MaxLength of 20; the getter and setter follow
    ''' the same pattern as AuditDetailsXML, without a formatted companion.
    ''' </summary>
    <VSEditor("tblZendevioAudit", "IP4Address", MaxLength:=20)>
    Public Property IP4Address As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(IP4Address Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.IP4Address
        End Get
        Set(value As String)
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Return
            Dim oldValue As String = Me.ItemModel.IP4Address
            If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.IP4Address, value, NameOf(Me.IP4Address)) Then
                ' No formatted counterpart exists for this field, so only its own name is
                ' announced.
                MyBase.RaisePropertyChanged(NameOf(Me.IP4Address))
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            MyBase.PropertyModified(Of String)(NameOf(Me.IP4Address), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property IP4Address_Label As String
        Get
            Dim str As String = ""
            ' The language key and the default text are both "IP4Address", so an untranslated
            ' label shows the raw column name.
            If Not MyBase.UserGetLabelDsc("IP4Address", str) Then
                str = ZendevioLanguage.GetLanguageString("IP4Address", "IP4Address")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property IP4Address_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("IP4Address")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.TestModeView
                            ' Nothing and "" both count as empty here and hide the field in
                            ' TestModeView.
                            If Me.IP4Address = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IP4Address_ToolTip As String
        Get
            Dim str As String = MyBase.UserDefinedToolTip("IP4Address")
            If str = "" Then
                str = "Enter IP4Address"
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Bound to the IP6Address column with an editor MaxLength of 50; it uses the same read, write
    ''' and modified-flag pattern as IP4Address.
    ''' </summary>
    <VSEditor("tblZendevioAudit", "IP6Address", MaxLength:=50)>
    Public Property IP6Address As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(IP6Address Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.IP6Address
        End Get
        Set(value As String)
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Return
            Dim oldValue As String = Me.ItemModel.IP6Address
            If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.IP6Address, value, NameOf(Me.IP6Address)) Then
                MyBase.RaisePropertyChanged(NameOf(Me.IP6Address))
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The generic type argument matches the field's type, so the old value reaches
            ' PropertyModified as a String.
            MyBase.PropertyModified(Of String)(NameOf(Me.IP6Address), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property IP6Address_Label As String
        Get
            Dim str As String = ""
            If Not MyBase.UserGetLabelDsc("IP6Address", str) Then
                str = ZendevioLanguage.GetLanguageString("IP6Address", "IP6Address")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property IP6Address_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("IP6Address")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.TestModeView
                            If Me.IP6Address = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IP6Address_ToolTip As String
        Get
            Dim str As String = MyBase.UserDefinedToolTip("IP6Address")
            If str = "" Then
                str = "Enter IP6Address"
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Bound to the PlatformManufacturer column with an editor MaxLength of 100.
    ''' </summary>
    <VSEditor("tblZendevioAudit", "PlatformManufacturer", MaxLength:=100)>
    Public Property PlatformManufacturer As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PlatformManufacturer Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.PlatformManufacturer
        End Get
        Set(value As String)
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Return
            Dim oldValue As String = Me.ItemModel.PlatformManufacturer
            If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.PlatformManufacturer, value, NameOf(Me.PlatformManufacturer)) Then
                MyBase.RaisePropertyChanged(NameOf(Me.PlatformManufacturer))
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            MyBase.PropertyModified(Of String)(NameOf(Me.PlatformManufacturer), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PlatformManufacturer_Label As String
        Get
            Dim str As String = ""
            If Not MyBase.UserGetLabelDsc("PlatformManufacturer", str) Then
                ' The default label text inserts a space between the words, unlike the IP address
                ' labels, which fall back to the raw key.
                str = ZendevioLanguage.GetLanguageString("PlatformManufacturer", "Platform Manufacturer")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PlatformManufacturer_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PlatformManufacturer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.TestModeView
                            If Me.PlatformManufacturer = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PlatformManufacturer_ToolTip As String
        Get
            Dim str As String = MyBase.UserDefinedToolTip("PlatformManufacturer")
            If str = "" Then
                str = "Enter PlatformManufacturer"
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Bound to the PlatformName column with an editor MaxLength of 100.
    ''' </summary>
    <VSEditor("tblZendevioAudit", "PlatformName", MaxLength:=100)>
    Public Property PlatformName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PlatformName Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.PlatformName
        End Get
        Set(value As String)
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Return
            Dim oldValue As String = Me.ItemModel.PlatformName
            If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.PlatformName, value, NameOf(Me.PlatformName)) Then
                MyBase.RaisePropertyChanged(NameOf(Me.PlatformName))
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            MyBase.PropertyModified(Of String)(NameOf(Me.PlatformName), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PlatformName_Label As String
        Get
            Dim str As String = ""
            If Not MyBase.UserGetLabelDsc("PlatformName", str) Then
                str = ZendevioLanguage.GetLanguageString("PlatformName", "Platform Name")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PlatformName_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PlatformName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.TestModeView
                            If Me.PlatformName = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PlatformName_ToolTip As String
        Get
            Dim str As String = MyBase.UserDefinedToolTip("PlatformName")
            If str = "" Then
                str = "Enter PlatformName"
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Bound to the PlatformOS column with the largest editor MaxLength of the platform fields,
    ''' 200.
    ''' </summary>
    <VSEditor("tblZendevioAudit", "PlatformOS", MaxLength:=200)>
    Public Property PlatformOS As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PlatformOS Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.PlatformOS
        End Get
        Set(value As String)
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Return
            Dim oldValue As String = Me.ItemModel.PlatformOS
            If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.PlatformOS, value, NameOf(Me.PlatformOS)) Then
                MyBase.RaisePropertyChanged(NameOf(Me.PlatformOS))
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            MyBase.PropertyModified(Of String)(NameOf(Me.PlatformOS), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PlatformOS_Label As String
        Get
            Dim str As String = ""
            If Not MyBase.UserGetLabelDsc("PlatformOS", str) Then
                str = ZendevioLanguage.GetLanguageString("PlatformOS", "Platform OS")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PlatformOS_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PlatformOS")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.TestModeView
                            If Me.PlatformOS = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PlatformOS_ToolTip As String
        Get
            Dim str As String = MyBase.UserDefinedToolTip("PlatformOS")
            If str = "" Then
                str = "Enter PlatformOS"
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Bound to the PlatformProduct column with an editor MaxLength of 50.
    ''' </summary>
    <VSEditor("tblZendevioAudit", "PlatformProduct", MaxLength:=50)>
    Public Property PlatformProduct As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PlatformProduct Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.PlatformProduct
        End Get
        Set(value As String)
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Return
            Dim oldValue As String = Me.ItemModel.PlatformProduct
            If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.PlatformProduct, value, NameOf(Me.PlatformProduct)) Then
                MyBase.RaisePropertyChanged(NameOf(Me.PlatformProduct))
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            MyBase.PropertyModified(Of String)(NameOf(Me.PlatformProduct), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PlatformProduct_Label As String
        Get
            Dim str As String = ""
            If Not MyBase.UserGetLabelDsc("PlatformProduct", str) Then
                str = ZendevioLanguage.GetLanguageString("PlatformProduct", "Platform Product")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PlatformProduct_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PlatformProduct")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.TestModeView
                            If Me.PlatformProduct = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PlatformProduct_ToolTip As String
        Get
            Dim str As String = MyBase.UserDefinedToolTip("PlatformProduct")
            If str = "" Then
                str = "Enter PlatformProduct"
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Bound to the PlatformVersion column with an editor MaxLength of 50.
    ''' </summary>
    <VSEditor("tblZendevioAudit", "PlatformVersion", MaxLength:=50)>
    Public Property PlatformVersion As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PlatformVersion Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.PlatformVersion
        End Get
        Set(value As String)
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Return
            Dim oldValue As String = Me.ItemModel.PlatformVersion
            If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.PlatformVersion, value, NameOf(Me.PlatformVersion)) Then
                MyBase.RaisePropertyChanged(NameOf(Me.PlatformVersion))
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            MyBase.PropertyModified(Of String)(NameOf(Me.PlatformVersion), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PlatformVersion_Label As String
        Get
            Dim str As String = ""
            If Not MyBase.UserGetLabelDsc("PlatformVersion", str) Then
                str = ZendevioLanguage.GetLanguageString("PlatformVersion", "Platform Version")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PlatformVersion_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PlatformVersion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.TestModeView
                            If Me.PlatformVersion = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PlatformVersion_ToolTip As String
        Get
            Dim str As String = MyBase.UserDefinedToolTip("PlatformVersion")
            If str = "" Then
                str = "Enter PlatformVersion"
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' The Guid key of the audit row; GetItemAsync without an ID reloads by this value.
    ''' </summary>
    <VSEditor("tblZendevioAudit", "ZendevioAudit")>
    Public Property ZendevioAudit As Guid
        Get
            ' Design mode returns a fixed parsed Guid so the designer has a value to show.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.ZendevioAudit
        End Get
        Set(value As Guid)
            ' Guid is a value type and cannot be Nothing, so only a missing model stops the
            ' assignment; every Guid passed in reaches the model.
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue As Guid = Me.ItemModel.ZendevioAudit
            If MyBase.ChangePropertyValue(Of Guid)(Me.ItemModel.ZendevioAudit, value, NameOf(Me.ZendevioAudit)) Then
                MyBase.RaisePropertyChanged(NameOf(Me.ZendevioAudit))
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            MyBase.PropertyModified(Of Guid)(NameOf(Me.ZendevioAudit), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioAudit_Label As String
        Get
            Dim str As String = ""
            If Not MyBase.UserGetLabelDsc("ZendevioAudit", str) Then
                str = ZendevioLanguage.GetLanguageString("ZendevioAudit", "Zendevio Audit")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ZendevioAudit_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ZendevioAudit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    ' Both view-mode branches return True, so for this key VisibleWhenPopulated
                    ' always shows the field, with no emptiness test.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.TestModeView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioAudit_ToolTip As String
        Get
            Dim str As String = MyBase.UserDefinedToolTip("ZendevioAudit")
            If str = "" Then
                str = "Enter ZendevioAudit"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ZendevioAuditDateStamp_Formatted As String
        Get
            Dim str As String = ""
            If Not MyBase.UserGetFormattedValue("ZendevioAuditDateStamp", str) Then
                ' The "dd-MMM-yy" pattern gives a two-digit day, the month abbreviation of the
                ' current UI culture and a two-digit year, joined by hyphens; with no model loaded
                ' it formats the default Date.
                str = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ZendevioAuditDateStamp)
            End If
            Return str
        End Get
    End Property

    <VSEditor("tblZendevioAudit", "ZendevioAuditDateStamp")>
    Public Property ZendevioAuditDateStamp As Date
        Get
            ' CDate parses the placeholder text so design mode shows a fixed date instead of the
            ' default one.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing converted to Date is the default Date value, the same value the _Visible
            ' check below compares against.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.ZendevioAuditDateStamp
        End Get
        Set(value As Date)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue As Date = Me.ItemModel.ZendevioAuditDateStamp
            If MyBase.ChangePropertyValue(Of Date)(Me.ItemModel.ZendevioAuditDateStamp, value, NameOf(Me.ZendevioAuditDateStamp)) Then
                MyBase.RaisePropertyChanged(NameOf(Me.ZendevioAuditDateStamp))
                ' The formatted date text depends on this value, so its binding is refreshed
                ' together with the raw date.
                MyBase.RaisePropertyChanged(NameOf(Me.ZendevioAuditDateStamp_Formatted))
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The pre-change date captured above is what PropertyModified receives.
            MyBase.PropertyModified(Of Date)(NameOf(Me.ZendevioAuditDateStamp), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioAuditDateStamp_Label As String
        Get
            Dim str As String = ""
            If Not MyBase.UserGetLabelDsc("ZendevioAuditDateStamp", str) Then
                str = ZendevioLanguage.GetLanguageString("ZendevioAuditDateStamp", "Zendevio Audit Date Stamp")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ZendevioAuditDateStamp_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ZendevioAuditDateStamp")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.TestModeView
                            ' A date equal to the default Date, as returned while no model is
                            ' held, counts as unpopulated and hides the field in TestModeView.
                            If Me.ZendevioAuditDateStamp = Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioAuditDateStamp_ToolTip As String
        Get
            Dim str As String = MyBase.UserDefinedToolTip("ZendevioAuditDateStamp")
            If str = "" Then
                str = "Enter ZendevioAuditDateStamp"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ZendevioAuditType_Formatted As String
        Get
            Dim str As String = ""
            If Not MyBase.UserGetFormattedValue("ZendevioAuditType", str) Then
                ' Each named case compares the Integer? against an enum member; a Nothing type
                ' matches no case, and any value outside the four listed members, Unknown
                ' included, falls through to the empty string.
                Select Case Me.ZendevioAuditType
                    Case ZendevioAuditModel.ZendevioAuditTypeEnum.AccountCreated
                        str = "Account Created"
                    Case ZendevioAuditModel.ZendevioAuditTypeEnum.Login
                        str = "Login"
                    Case ZendevioAuditModel.ZendevioAuditTypeEnum.Deleted
                        str = "Deleted"
                    Case ZendevioAuditModel.ZendevioAuditTypeEnum.Modified
                        str = "Modified"
                    Case Else
                        str = ""
                End Select
            End If
            Return str
        End Get
    End Property

    <VSEditor("tblZendevioAudit", "ZendevioAuditType")>
    Public Property ZendevioAuditType As Integer?
        Get
            ' Design mode shows the AccountCreated member so the designer renders a real type.
            If Bootstrapper.IsDesignMode Then Return ZendevioAuditModel.ZendevioAuditTypeEnum.AccountCreated
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.ZendevioAuditType
        End Get
        Set(value As Integer?)
            ' Unlike the Guid and Date fields, the type can be Nothing, and a Nothing value is
            ' ignored the way Nothing strings are.
            If Not value.HasValue OrElse Me.ItemModel Is Nothing Then Return
            Dim oldValue As Integer? = Me.ItemModel.ZendevioAuditType
            ' The unwrapped Integer is what gets written, so the model never receives Nothing
            ' through this setter.
            If MyBase.ChangePropertyValue(Of Integer)(Me.ItemModel.ZendevioAuditType, value.Value, NameOf(Me.ZendevioAuditType)) Then
                MyBase.RaisePropertyChanged(NameOf(Me.ZendevioAuditType))
                ' ZendevioAuditType_Formatted maps this number to text, so its binding is
                ' refreshed with it.
                MyBase.RaisePropertyChanged(NameOf(Me.ZendevioAuditType_Formatted))
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The old value is passed as Integer?, so PropertyModified receives Nothing when the
            ' model had no type before.
            MyBase.PropertyModified(Of Integer?)(NameOf(Me.ZendevioAuditType), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioAuditType_Label As String
        Get
            Dim str As String = ""
            If Not MyBase.UserGetLabelDsc("ZendevioAuditType", str) Then
                str = ZendevioLanguage.GetLanguageString("ZendevioAuditType", "Zendevio Audit Type")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ZendevioAuditType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ZendevioAuditType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.TestModeView
                            ' When ZendevioAuditType is Nothing the comparison yields Nothing,
                            ' which If treats as False, so an unset type stays visible. Only an
                            ' explicit Unknown hides it.
                            If Me.ZendevioAuditType = ZendevioAuditModel.ZendevioAuditTypeEnum.Unknown Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioAuditType_AccountCreated_Visible As Boolean
        Get
            ' Each type option has its own visibility key, "ZendevioAuditType_" plus the member
            ' name, so user code can hide single options; here VisibleWhenPopulated always shows
            ' the option, whatever the view mode.
            Select Case MyBase.UserCodeCheckVisibility("ZendevioAuditType_AccountCreated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioAuditType_Login_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ZendevioAuditType_Login")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioAuditType_Deleted_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ZendevioAuditType_Deleted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioAuditType_Modified_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ZendevioAuditType_Modified")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioAuditType_ToolTip As String
        Get
            Dim str As String = MyBase.UserDefinedToolTip("ZendevioAuditType")
            If str = "" Then
                str = "Enter ZendevioAuditType"
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' The second Guid field of the row, with the same pattern as ZendevioAudit: no Nothing check
    ''' in the setter and always visible under VisibleWhenPopulated.
    ''' </summary>
    <VSEditor("tblZendevioAudit", "ZendevioID")>
    Public Property ZendevioID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.ZendevioID
        End Get
        Set(value As Guid)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue As Guid = Me.ItemModel.ZendevioID
            If MyBase.ChangePropertyValue(Of Guid)(Me.ItemModel.ZendevioID, value, NameOf(Me.ZendevioID)) Then
                MyBase.RaisePropertyChanged(NameOf(Me.ZendevioID))
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            MyBase.PropertyModified(Of Guid)(NameOf(Me.ZendevioID), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim str As String = ""
            If Not MyBase.UserGetLabelDsc("ZendevioID", str) Then
                str = ZendevioLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.TestModeView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioID_ToolTip As String
        Get
            Dim str As String = MyBase.UserDefinedToolTip("ZendevioID")
            If str = "" Then
                str = "Enter ZendevioID"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            ' The null-conditional operator yields Nothing for an item with no parent collection
            ' instead of throwing.
            Return Me.ParentCollection?.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            ' Like ParentUpdateableViewModel, this resolves through the parent collection and is
            ' Nothing when there is none.
            Return Me.ParentCollection?.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' A caller passing Attach as True must also pass a non-Nothing ParentCollection, since the
    ''' item then adds itself to that collection's VmList.
    ''' </summary>
    Public Sub New(ParentCollection As ZendevioAuditViewModelCollection, Attach As Boolean, ItemModel As Tortenix.Xperios.Core.IBaseModel, Optional LKViewModel As Tortenix.Core.ViewModels.ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        ' The parent and the model are stored before any attach or initialise step, because
        ' ParentCollection and ItemModel read them.
        Me.ParentListCollection = ParentCollection
        MyBase.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching also decides whether later property changes set the parent collection's
        ' Modified flag.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "ZendevioAudits"
        ' InitialiseViewModel and DefineMenuToolBar run last, after the model, the parent and the
        ' flags are in place.
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property ZendevioAuditViewModel_DesignMode As ZendevioAuditViewModel
        Get
            ' Each read builds a fresh attached item in a new empty collection; the model is
            ' Nothing during construction and then replaced by a new empty ZendevioAuditModel.
            Dim ret As New ZendevioAuditViewModel(New ZendevioAuditViewModelCollection, True, Nothing, Nothing, True)
            Dim itm As New ZendevioAuditModel
            ret.ItemModelBase = itm
            Return ret
        End Get
    End Property

    Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' A held model means nothing needs fetching, so an already completed new reply is returned
        ' without calling the server.
        If Me.ItemModel IsNot Nothing Then Return Task.FromResult(New ServerReplyContext)
        ' Loads with an IncludeDependantsMask of 0, using the key that ZendevioAudit returns while
        ' no model is held.
        Return Me.GetItemAsync(0)
    End Function

    ''' <summary>
    ''' Callers that hold only the view model can reload it this way; the mask is passed through
    ''' unchanged.
    ''' </summary>
    Public Overrides Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Reloads by the item's current ZendevioAudit key.
        Return GetItemAsync(Me.ZendevioAudit, IncludeDependantsMask)
    End Function


    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored first so that UpdateRequiredAsync and the load hooks below can see
        ' which dependants were requested.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync returns False, a new empty reply is returned and the held model
        ' stays as it was.
        If Await Me.UpdateRequiredAsync() = False Then Return New ServerReplyContext
        ' Lookups are loaded here only for a standalone item; an item inside a collection does not
        ' load them in this method.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Call Me.BeforeGetItem()
        ' UseMaster is passed to the proxy for this read; SaveDataAsync passes it the same way.
        Dim sp As New ZendevioAuditProxy(Me.UseMaster)
        Dim ret As ServerModelReplyContext(Of ZendevioAuditModel) = Await sp.GetZendevioAuditAsync(ID)
        If ret.Success Then
            ' A successful call with no model is turned into a failed reply whose error text holds
            ' the requested ID, so callers see "not found" and not an empty success.
            If ret.Model Is Nothing Then
                ret.ResultInformation = ""
                ret.Success = False
                ret.ErrorContext = New ErrorContext($"ZendevioAudit with ID {ID} not found", "", "")
                Return ret.ToServerReplyContext
            End If
            ' The model is replaced only on success; a failed reply leaves the previous model and
            ' the Modified flag unchanged.
            Me.ItemModel = ret.Model
            ' The replies of LoadLinkedTablesAsync and AfterGetItemAsync are kept in rx but not
            ' checked; the reply returned is always the proxy's.
            Dim rx As ServerReplyContext = Await Me.LoadLinkedTablesAsync
            rx = Await Me.AfterGetItemAsync()
            ' An empty property name tells INotifyPropertyChanged listeners that every property
            ' may have changed, which refreshes all field bindings for the new model at once.
            MyBase.RaisePropertyChanged("")
            ' Modified is cleared last, so a freshly loaded item starts unmodified; assigning
            ' ItemModel itself does not set the flag.
            MyBase.Modified = False
        End If

        ' The model reply is reduced to a plain ServerReplyContext, so callers get the success
        ' flag and error context but not the model.
        Return ret.ToServerReplyContext
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Returns an empty reply at once; this item has no linked tables to fetch.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' The override used by GetItemAsync likewise completes at once with an empty reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' The user-code hook runs before anything is sent and can stop the save by returning a
        ' failed reply.
        Dim ret As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync
        If ret.Success Then
            Dim sp As New ZendevioAuditProxy(Me.UseMaster)
            ' The whole held model is sent, whichever fields were changed.
            ret = Await sp.UpdateZendevioAuditAsync(Me.ItemModel)
            If ret.Success Then
                ' The after-update hook runs only once the server has accepted the update.
                ret = Await Me.AfterUpdateUserCodeAsync
                If ret.Success Then
                    ' Modified is cleared only when the hook, the update and the after-update hook
                    ' all succeed; on any failure it stays set so the item still counts as
                    ' unsaved.
                    MyBase.Modified = False
                End If
            End If
        End If
        ' The reply returned comes from the first stage that failed, or from the after-update hook
        ' when all succeed.
        Return ret
    End Function


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' No lookup data exists for this item, so the flag is set and True returned at once;
        ' GetItemAsync then stores that same True again.
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
