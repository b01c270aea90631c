' Wraps a MessageModel for data binding as one item of a MessageViewModelCollection, exposing its
' five fields (Message, MessageText, Room, ZendevioID, TimeSent), each with label, visibility and
' tooltip properties. Each setter writes through to the model, raises PropertyChanged when
' ChangePropertyValue reports a change, and flags the model, the item and, when attached, the
' parent collection as modified. The constructor links the item to its collection before
' initialising it. GetItemAsync fetches the model by ID through DataProxy.MessageProxy, runs the
' before and after hooks and refreshes every binding, while SaveDataAsync sends the model back
' through the same proxy between the update hooks.
Option Strict Off
Option Explicit On

Imports Tortenix
Imports Tortenix.Core
Imports Zendevio.Models
Imports Tortenix.Core.ViewModels

''' <summary>
''' Item view model for one message; all field data lives in the shadowed ItemModel, so every field
''' property returns its default value until a model is assigned or loaded.
''' </summary>
Public Class MessageViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

    ''' <summary>
    ''' Reference to the containing ViewModelcollection
    ''' </summary>
    Public ReadOnly Property ParentCollection As MessageViewModelCollection
        Get
            ' DirectCast throws if ParentListCollection holds some other collection type; a
            ' Nothing parent passes through as Nothing, which the Parent* properties below check
            ' for.
            Return DirectCast(Me.ParentListCollection, MessageViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' The Model Class which holds the Model Values
    ''' </summary>
    Public Shadows Property ItemModel As MessageModel
        Get
            ' Stores into the base ItemModelBase so base-class code and this typed view share one
            ' model; reading throws if the base holds a model of another type.
            Return DirectCast(ItemModelBase, MessageModel)
        End Get
        Set(value As MessageModel)
            ItemModelBase = value
        End Set
    End Property

#Region " Message Section "
    ''' <summary>
    ''' Setter pattern, shared by all five fields: ChangePropertyValue decides whether
    ''' PropertyChanged fires, but the model, the item and (if attached) the parent collection are
    ''' flagged modified even when the same value is assigned again.
    ''' </summary>
    <VSEditor("tblMessage", "Message")>
    Public Property Message As Guid
        Get
            ' Design mode returns before ItemModel is touched, so a designer can render the
            ' property without a loaded model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Message
        End Get
        Set(value As Guid)
            If Not ItemModel Is Nothing Then
                ' Despite its name, bModified holds the old field value, captured before the
                ' change so PropertyModified receives the previous value.
                Dim bModified = ItemModel.Message
                If ChangePropertyValue(Of Guid)(ItemModel.Message, value, "Message") Then
                    RaisePropertyChanged("Message")
                End If
                ItemModel.MarkAsModified()
                ' Only attached items touch ParentCollection; for an unattached item the
                ' collection's Modified flag is left alone.
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Message", bModified, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Message_Label As String
        Get
            Dim sLabel As String = ""
            ' UserGetLabelDsc fills sLabel and returns True when a custom label exists; otherwise
            ' the label comes from ZendevioLanguage using the field name as key and a readable
            ' caption.
            If UserGetLabelDsc("Message", sLabel) = False Then Return ZendevioLanguage.GetLanguageString("Message", "Message")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Message_Visible As Boolean
        Get
            ' UserCodeCheckVisibility can force the field hidden or shown; UseDefault shows it in
            ' every ViewMode, and any other result falls through to the final Return False.
            Select Case UserCodeCheckVisibility("Message")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Message_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("Message")
            ' VB treats Nothing as equal to "", so either a Nothing or an empty user tooltip gets
            ' the default "Enter ..." text.
            If sToolTip = "" Then sToolTip = "Enter Message"
            Return sToolTip
        End Get
    End Property

#End Region

#Region " MessageText Section "
    ''' <summary>
    ''' The attribute records column MessageText of tblMessage with MaxLength 4000; the setter below
    ''' does not check the length itself.
    ''' </summary>
    <VSEditor("tblMessage", "MessageText", MaxLength:=4000)>
    Public Property MessageText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MessageText Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.MessageText
        End Get
        Set(value As String)
            ' Unlike the other setters, this one also ignores a Nothing value, so assigning
            ' Nothing leaves the text and all modified flags unchanged.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                Dim bModified = ItemModel.MessageText
                If ChangePropertyValue(Of String)(ItemModel.MessageText, value, "MessageText") Then
                    RaisePropertyChanged("MessageText")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("MessageText", bModified, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MessageText_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("MessageText", sLabel) = False Then Return ZendevioLanguage.GetLanguageString("MessageText", "Message Text")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property MessageText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageText")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case Else
                            ' In Create mode the text is checked against "", but both branches
                            ' return True, as does every other view mode, so UseDefault always
                            ' shows this field.
                            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                                ' VB string comparison treats Nothing as equal to "", so a new
                                ' message with no text shows this field whether the text is
                                ' Nothing or empty.
                                If MessageText = "" Then
                                    Return True
                                Else
                                    Return True
                                End If
                            Else
                                Return True
                            End If
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property MessageText_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("MessageText")
            If sToolTip = "" Then sToolTip = "Enter MessageText"
            Return sToolTip
        End Get
    End Property

#End Region

#Region " Room Section "
    <VSEditor("tblMessage", "Room")>
    Public Property Room As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Room
        End Get
        Set(value As Guid)

            ' Same write-through pattern as Message: old value captured, change notified only on a
            ' real change, modified flags set regardless.
            If Not ItemModel Is Nothing Then
                Dim bModified = ItemModel.Room
                If ChangePropertyValue(Of Guid)(ItemModel.Room, value, "Room") Then
                    RaisePropertyChanged("Room")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Room", bModified, True)
            End If

        End Set
    End Property

    Public ReadOnly Property Room_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Room", sLabel) = False Then Return ZendevioLanguage.GetLanguageString("Room", "Room")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Room_Visible As Boolean
        Get
            ' Visibility follows the same three-way rule as the other fields; UseDefault shows
            ' Room in every view mode.
            Select Case UserCodeCheckVisibility("Room")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Room_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("Room")
            If sToolTip = "" Then sToolTip = "Enter Room"
            Return sToolTip
        End Get
    End Property

#End Region

#Region " ZendevioID Section "
    <VSEditor("tblMessage", "ZendevioID")>
    Public Property ZendevioID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ZendevioID
        End Get
        Set(value As Guid)

            ' Same write-through pattern; the old ZendevioID is passed to PropertyModified after
            ' the new one is stored.
            If Not ItemModel Is Nothing Then
                Dim bModified = ItemModel.ZendevioID
                If ChangePropertyValue(Of Guid)(ItemModel.ZendevioID, value, "ZendevioID") Then
                    RaisePropertyChanged("ZendevioID")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ZendevioID", bModified, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ZendevioID", sLabel) = False Then Return ZendevioLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ZendevioID_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("ZendevioID")
            If sToolTip = "" Then sToolTip = "Enter ZendevioID"
            Return sToolTip
        End Get
    End Property

#End Region

#Region " TimeSent Section "
    <VSEditor("tblMessage", "TimeSent")>
    Public Property TimeSent As DateTimeOffset
        Get
            If Bootstrapper.IsDesignMode Then
                ' Returning Nothing from a DateTimeOffset property yields the structure's default
                ' value, not a null.
                Return Nothing
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TimeSent
        End Get
        Set(value As DateTimeOffset)

            ' Same write-through pattern; PropertyModified receives the previous DateTimeOffset
            ' captured before the change.
            If Not ItemModel Is Nothing Then
                Dim bModified = ItemModel.TimeSent
                If ChangePropertyValue(Of DateTimeOffset)(ItemModel.TimeSent, value, "TimeSent") Then
                    RaisePropertyChanged("TimeSent")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("TimeSent", bModified, True)
            End If

        End Set
    End Property

    Public ReadOnly Property TimeSent_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("TimeSent", sLabel) = False Then Return ZendevioLanguage.GetLanguageString("TimeSent", "Time Sent")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TimeSent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TimeSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TimeSent_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("TimeSent")
            If sToolTip = "" Then sToolTip = "Enter TimeSent"
            Return sToolTip
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Both Parent* properties delegate to the collection and return Nothing for an item created
    ''' without one.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Order matters: ParentListCollection must be set before the Attach branch, because
    ''' ParentCollection reads it to reach VmList, and InitialiseViewModel and DefineMenuToolBar run
    ''' last so they see the model, lookup view model and flags already in place.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As MessageViewModelCollection, Attach As Boolean, ByVal ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        Me.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then
            ' Attaching both adds the item to the collection's list and makes later setters mark
            ' the collection as modified.
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "Messages"
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property MessageViewModel_DesignMode As MessageViewModel
        Get
            ' The item is built with Attach True, so it is added to the VmList of the new
            ' collection; InitialiseViewModel therefore runs with no model, and the empty
            ' MessageModel is assigned only afterwards.
            Dim vm As New MessageViewModel(New MessageViewModelCollection, True, Nothing, Nothing, True)
            Dim Model As New MessageModel
            vm.ItemModelBase = Model
            Return vm
        End Get
    End Property

    ''' <summary>
    ''' Fetches from the server only when no model is held yet; otherwise it returns a fresh
    ''' ServerReplyContext without a round trip.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then Return Await GetItemAsync()
        Return New ServerReplyContext()
    End Function

    Public Overloads Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
        ' Uses the Message property as the ID; with no model loaded that getter returns its
        ' Nothing default, so the fetch is made with that value.
        Return Await GetItemAsync(Me.Message, IncludeDependantsMask)
    End Function

    Public Overloads Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = Nothing) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        ' The mask is stored before the early exit so later hooks read the value of this call even
        ' when no reload happens.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync says no reload is needed, the current model is kept and an
        ' empty reply is returned.
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext
        End If

        ' Lookups are loaded here only for a standalone item; an item inside a collection skips
        ' this step.
        If Me.ParentCollection Is Nothing Then Me.LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()

        ' Create the response object
        Dim srItem As ServerModelReplyContext(Of MessageModel) = Await New DataProxy.MessageProxy(Me.UseMaster).GetMessageAsync(ID)
        ' A failed proxy call is returned as is, before the model or hooks are touched, so the
        ' previous model stays in place.
        If srItem.Success = False Then Return srItem.ToServerReplyContext()

        ' A successful call that returns no model is turned into a failure with a not-found error
        ' naming the ID.
        If srItem.Model Is Nothing Then
            srItem.ResultInformation = ""
            srItem.Success = False
            srItem.ErrorContext = New ErrorContext($"Message with ID {ID} not found", "", "")
            Return srItem.ToServerReplyContext()
        End If

        Me.ItemModel = srItem.Model

        ' The replies from LoadLinkedTablesAsync and AfterGetItemAsync are not inspected; the
        ' method returns the fetch result whatever they report.
        Dim LoadLinkedTablesContext = Await LoadLinkedTablesAsync()
        Dim AfterContext = Await AfterGetItemAsync()

        ' Finally raise all the property change events to force an update to all controls bound to the dataset.
        Me.RaisePropertyChanged("")
        ' Cleared last so that a freshly loaded item counts as unmodified, whatever the hooks did
        ' before.
        Modified = False

        Return srItem.ToServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Nothing is linked to a message, so this completes at once with an empty reply.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' No linked tables are loaded for a message; GetItemAsync still calls this between
        ' assigning the model and AfterGetItemAsync.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' The before-update hook can veto the save; its failed reply is returned and the proxy is
        ' never called.
        Dim srBefore = Await BeforeUpdateUserCodeAsync()
        If Not srBefore.Success Then Return srBefore

        Dim srUpdate = Await New DataProxy.MessageProxy(Me.UseMaster).UpdateMessageAsync(Me.ItemModel)
        If srUpdate.Success Then
            Dim srAfter = Await AfterUpdateUserCodeAsync()
            ' Modified is cleared only when both the update and the after-update hook succeed, and
            ' the caller receives the hook's reply rather than the proxy's.
            If srAfter.Success Then Modified = False
            Return srAfter
        End If
        Return srUpdate
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' No lookups exist for a message, so the flag is set and True is returned at once;
        ' GetItemAsync assigns this same result to LookupsLoaded again.
        Me.LookupsLoaded = True

        Return Await Task.FromResult(True)
    End Function

End Class
