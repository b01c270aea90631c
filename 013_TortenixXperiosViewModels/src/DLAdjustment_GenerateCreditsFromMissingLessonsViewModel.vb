' Exposes the rows of the GenerateCreditsFromMissingLessons reply from DLAdjustmentProxy as a
' bindable list of item view models. GetItemsAsync fetches the reply and passes it to
' LoadListAsync, which clears VmList and builds one item per model; each item adds itself to
' VmList in its own constructor. Each item wraps one
' DLAdjustment_GenerateCreditsFromMissingLessonsModel through ItemModel and exposes
' ContactActivity, ErrorMessage and ErrorNumber, each with label, visibility and tooltip
' companions. Setters write through to the model, then flag the model, the item and (when
' attached) the parent collection as modified, so the collection and its items share that modified
' state.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Public Class DLAdjustment_GenerateCreditsFromMissingLessonsViewModelCollection : Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of DLAdjustment_GenerateCreditsFromMissingLessonsViewModel)


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Use this overload for a top-level list owned only by a container; the parent updateable and
    ''' parent view models are explicitly cleared and the list is not a dependency view model.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted it falls back to ParentUpdateableViewModel, so both parent
    ''' references end up pointing at the same object.
    ''' </summary>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' The new item is created attached, so its constructor has already appended it to VmList
    ''' before the model is assigned through the With block.
    ''' </summary>
    Public Overloads Function Add(ByVal DLAdjustment_GenerateCreditsFromMissingLessonsModel As DLAdjustment_GenerateCreditsFromMissingLessonsModel) As DLAdjustment_GenerateCreditsFromMissingLessonsViewModel
        Return New DLAdjustment_GenerateCreditsFromMissingLessonsViewModel(Me, True) With {.ItemModel = DLAdjustment_GenerateCreditsFromMissingLessonsModel}
    End Function

    ''' <summary>
    ''' The reply is returned as well as loaded, so callers can inspect Success or the raw model
    ''' list after the list has been rebuilt.
    ''' </summary>
    Public Async Function GetItemsAsync() As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of DLAdjustment_GenerateCreditsFromMissingLessonsModel))
        Dim Reply = Await New DLAdjustmentProxy(Me.UseMaster, False).GenerateCreditsFromMissingLessonsAsync()
        Await LoadListAsync(Reply)
        Return Reply
    End Function

    ''' <summary>
    ''' On a failed reply the existing VmList is left untouched, but RefreshCollectionList still
    ''' runs, so the current record is reset to the first item either way.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of DLAdjustment_GenerateCreditsFromMissingLessonsModel)) As Task
        If ServerReply.Success Then
            Me.VmList.Clear()
            For Each BaseItemModel In ServerReply.ModelList
                ' The new item is not stored here because the attached constructor already adds it
                ' to VmList; each item's InitialiseDataloadAsync is awaited in turn, so items load
                ' one after another in reply order.
                Await New DLAdjustment_GenerateCreditsFromMissingLessonsViewModel(Me, True) With {.ItemModel = BaseItemModel}.InitialiseDataloadAsync()
            Next
            ' Raised once after the loop rather than per item, so bindings see the rebuilt list as
            ' a single change.
            Me.RaisePropertyChanged("VmList")
        End If
        Me.RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.First)
    End Function

End Class


Public Class DLAdjustment_GenerateCreditsFromMissingLessonsViewModel : Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

    Public ReadOnly Property ParentCollection As DLAdjustment_GenerateCreditsFromMissingLessonsViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Stored in the base class's ItemModelBase, so this typed property and the base class read and
    ''' write the same model instance.
    ''' </summary>
    Public Property ItemModel As DLAdjustment_GenerateCreditsFromMissingLessonsModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As DLAdjustment_GenerateCreditsFromMissingLessonsModel)
            Me.ItemModelBase = value
        End Set
    End Property

    <Tortenix.Core.VSEditor("", "ContactActivity")>
    Public Property ContactActivity As Guid?
        Get
            ' Design mode returns a fixed sample value; outside it, a missing ItemModel or an
            ' unset model value both yield a null Guid?.
            If Bootstrapper.IsDesignMode Then
                Return New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ContactActivity.HasValue Then
                    Return New Guid?(Me.ItemModel.ContactActivity)
                Else
                    Return New Guid?()
                End If
            Else
                Return New Guid?()
            End If
        End Get
        Set(value As Guid?)
            ' Assignments are ignored while no ItemModel is set; ChangePropertyValue decides
            ' whether notifications are raised, but the model, the item and an attached collection
            ' are marked modified on every assignment, even when the value is unchanged.
            If Me.ItemModel IsNot Nothing Then
                Dim OrigVal As Guid? = Me.ItemModel.ContactActivity
                If Me.ChangePropertyValue(ItemModel.ContactActivity, value, "ContactActivity") Then
                    RaisePropertyChanged("ContactActivity")
                    RaisePropertyChanged("ContactActivity_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' OrigVal was read before ChangePropertyValue ran, so PropertyModified receives
                ' the value held before this assignment.
                PropertyModified("ContactActivity", OrigVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactActivity_Label As String
        Get
            Dim lblString As String = ""
            ' When UserGetLabelDsc does not return True, the label comes from the language lookup
            ' keyed "ContactActivity" with the text "Contact Activity" also passed.
            If UserGetLabelDsc("ContactActivity", lblString) <> True Then
                lblString = Xperios.ViewModels.XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
            End If
            Return lblString
        End Get
    End Property

    ''' <summary>
    ''' Reports whether ContactActivity holds a value; unchecking clears the value through the
    ''' ContactActivity setter, while checking leaves the value as it is.
    ''' </summary>
    Public Property ContactActivity_IsChecked As Boolean
        Get
            Return Me.ContactActivity.HasValue
        End Get
        Set(value As Boolean)
            Dim cVal As Boolean = Me.ContactActivity.HasValue
            If value = False Then
                ' Going through the property setter rather than the model means clearing also
                ' marks the model, item and collection modified and raises ContactActivity change
                ' events.
                Me.ContactActivity = Nothing
            End If
            RaisePropertyChanged("ContactActivity_IsChecked")
            RaisePropertyChanged("ContactActivity_Visible")
            PropertyModified("ContactActivity_IsChecked", cVal, True)
        End Set
    End Property

    Public ReadOnly Property ContactActivity_Visible As Boolean
        Get
            ' Under ShowIfHasValue the field is hidden only in View mode with no value; in any
            ' other mode it stays visible so the value can be entered, and any setting not matched
            ' below hides it.
            Select Case Me.UserCodeCheckVisibility("ContactActivity")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowIfHasValue
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.ContactActivity Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactActivity_ToolTip As String
        Get
            ' VB string equality treats Nothing as equal to "", so a Nothing tooltip is returned
            ' as "" and bindings always receive a string.
            Dim tipString As String = UserDefinedToolTip("ContactActivity")
            If tipString = "" Then
                Return ""
            Else
                Return tipString
            End If
        End Get
    End Property


    <Tortenix.Core.VSEditor("", "ErrorMessage", MaxLength:=4000)>
    Public Property ErrorMessage As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ErrorMessage Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ErrorMessage
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely, so the model's ErrorMessage can be replaced
            ' by another string but never cleared to null through this property.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim OrigVal As String = Me.ItemModel.ErrorMessage
                    If Me.ChangePropertyValue(ItemModel.ErrorMessage, value, "ErrorMessage") Then
                        RaisePropertyChanged("ErrorMessage")
                        RaisePropertyChanged("ErrorMessage_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("ErrorMessage", OrigVal, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ErrorMessage_Label As String
        Get
            Dim lblString As String = ""
            If UserGetLabelDsc("ErrorMessage", lblString) <> True Then
                lblString = Xperios.ViewModels.XperiosLanguage.GetLanguageString("ErrorMessage", "Error Message")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property ErrorMessage_Visible As Boolean
        Get
            ' Follows the same visibility rules as ContactActivity_Visible.
            Select Case Me.UserCodeCheckVisibility("ErrorMessage")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowIfHasValue
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because Nothing compares equal to "" in VB, both a null and an empty
                        ' message hide the field in View mode; for example "Timeout" shows it and
                        ' "" hides it.
                        If Me.ErrorMessage = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ErrorMessage_ToolTip As String
        Get
            Dim tipString As String = UserDefinedToolTip("ErrorMessage")
            If tipString = "" Then
                Return ""
            Else
                Return tipString
            End If
        End Get
    End Property


    <Tortenix.Core.VSEditor("", "ErrorNumber")>
    Public Property ErrorNumber As Integer?
        Get
            ' Design mode yields the sample value 1; otherwise a missing ItemModel or unset model
            ' value yields an empty Integer?.
            If Bootstrapper.IsDesignMode Then
                Return New Integer?(1)
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ErrorNumber.HasValue Then
                    Return New Integer?(Me.ItemModel.ErrorNumber)
                Else
                    Return New Integer?()
                End If

            Else
                Return New Integer?()
            End If
        End Get
        Set(value As Integer?)
            ' Same write-through and modified-flag sequence as the ContactActivity setter.
            If Me.ItemModel IsNot Nothing Then
                Dim OrigVal As Integer? = Me.ItemModel.ErrorNumber
                If Me.ChangePropertyValue(ItemModel.ErrorNumber, value, "ErrorNumber") Then
                    RaisePropertyChanged("ErrorNumber")
                    RaisePropertyChanged("ErrorNumber_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ErrorNumber", OrigVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ErrorNumber_Label As String
        Get
            Dim lblString As String = ""
            If UserGetLabelDsc("ErrorNumber", lblString) <> True Then
                lblString = Xperios.ViewModels.XperiosLanguage.GetLanguageString("ErrorNumber", "Error Number")
            End If
            Return lblString
        End Get
    End Property

    ''' <summary>
    ''' The getter reports whether ErrorNumber holds a value; the setter ignores the value passed in
    ''' and only raises change events and records the previous HasValue state.
    ''' </summary>
    Public Property ErrorNumber_IsChecked As Boolean
        Get
            Return Me.ErrorNumber.HasValue
        End Get
        Set(value As Boolean)
            Dim cVal As Boolean = Me.ErrorNumber.HasValue
            RaisePropertyChanged("ErrorNumber_IsChecked")
            RaisePropertyChanged("ErrorNumber_Visible")
            PropertyModified("ErrorNumber_IsChecked", cVal, True)
        End Set
    End Property

    Public ReadOnly Property ErrorNumber_Visible As Boolean
        Get
            ' Same visibility rules as the other fields except for how "has value" is tested in
            ' View mode; for example ErrorNumber 0 hides the field and 5 shows it.
            Select Case Me.UserCodeCheckVisibility("ErrorNumber")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowIfHasValue
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' A null or zero ErrorNumber hides the field.
                        If Me.ErrorNumber.GetValueOrDefault() = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ErrorNumber_ToolTip As String
        Get
            Dim tipString As String = UserDefinedToolTip("ErrorNumber")
            If tipString = "" Then
                Return ""
            Else
                Return tipString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolved through the parent collection on each read, so an item with no parent collection,
    ''' such as one built in design mode, reports Nothing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolved the same way as ParentUpdateableViewModel, returning Nothing when there is no
    ''' parent collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property


    ''' <summary>
    ''' In design mode no parent is stored and the item is neither attached nor added to any list;
    ''' the type description and InitialiseViewModel run in both cases, before any ItemModel is
    ''' assigned.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As DLAdjustment_GenerateCreditsFromMissingLessonsViewModelCollection, ByVal Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Only attached items join VmList, and only attached items propagate their Modified
            ' flag to the collection in the property setters.
            If Attach = True Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        Me.ItemTypeDsc = "DLAdjustment_GenerateCreditsFromMissingLessonss"
        Me.InitialiseViewModel()
    End Sub



End Class
