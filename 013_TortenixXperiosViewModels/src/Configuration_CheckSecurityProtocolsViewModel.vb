''' <summary>
''' Wraps one row of a security-protocol check for data binding, exposing a nullable GUID Result and
''' a text Status that are read from and written through the item model. Each setter writes the
''' value into the model, raises change notifications, and marks the item, the model and, when
''' attached, the parent collection as modified. The _Label, _Visible, _ToolTip and _IsChecked
''' properties build display text and visibility from user overrides, language strings and the
''' current view mode. The collection creates the items: each one joins the collection's list in its
''' constructor, and the model is assigned afterwards.
''' </summary>
Public Class Configuration_CheckSecurityProtocolsViewModel
    Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

    Public ReadOnly Property ParentCollection() As Tortenix.Xperios.ViewModels.Configuration_CheckSecurityProtocolsViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' ItemModel is stored in the base ItemModelBase slot, so until a model is assigned every data
    ''' property returns Nothing.
    ''' </summary>
    Public Property ItemModel() As Tortenix.Xperios.Models.Configuration_CheckSecurityProtocolsModel
        Get
            Return ItemModelBase
        End Get
        Set(Value As Tortenix.Xperios.Models.Configuration_CheckSecurityProtocolsModel)
            ItemModelBase = Value
        End Set
    End Property

#Region "DatabaseColumnFields"

    REM Length: 36, Nullable
    <Tortenix.Core.VSEditor("", "Result")> Property Result() As System.Nullable(Of System.Guid)
        Get
            ' In design mode a fixed GUID is returned, so the designer shows a value without any
            ' model.
            If (Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode) Then
                Return New System.Nullable(Of System.Guid)(System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ElseIf (Not ItemModel Is Nothing) Then
                If (ItemModel.Result.HasValue) Then
                    Return ItemModel.Result
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' With no model the assignment is silently dropped. The old value is captured before
            ' ChangePropertyValue writes to the model, so PropertyModified can report it.
            If (Not ItemModel Is Nothing) Then
                Dim OldValue As System.Nullable(Of System.Guid) = ItemModel.Result
                Dim ValueChanged As Boolean = Me.ChangePropertyValue(ItemModel.Result, value, NameOf(Result))
                If (ValueChanged = True) Then
                    RaisePropertyChanged(NameOf(Result))
                    ' Result_Visible depends on whether Result has a value, so its notification is
                    ' raised along with Result's.
                    RaisePropertyChanged(NameOf(Result) & "_Visible")
                End If
                ' The modified flags are set on every assignment, even when ChangePropertyValue
                ' reports no change, so writing the same value again still marks the row dirty.
                ' ParentCollection is touched only when Attached, since a detached item may have
                ' no collection.
                ItemModel.MarkAsModified()
                If (Attached = True) Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of System.Nullable(Of System.Guid))(NameOf(Result), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Result_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' A user-defined label takes priority; otherwise the language string keyed "Result" is
            ' used, with "Result" as its fallback.
            Dim IsCustom As Boolean = UserGetLabelDsc(NameOf(Result), LabelDsc)
            If (IsCustom = False) Then LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Result", "Result")
            Return LabelDsc
        End Get
    End Property

    Property Result_IsChecked() As Boolean
        Get
            Return Me.Result.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Me.Result.HasValue
            ' Setting False clears Result through its own setter, which raises the modification
            ' events. Setting True leaves Result unchanged, so with Result empty the getter still
            ' returns False afterwards.
            If (value = False) Then Me.Result = Nothing
            RaisePropertyChanged(NameOf(Result_IsChecked))
            RaisePropertyChanged(NameOf(Result) & "_Visible")
            PropertyModified(Of Boolean)(NameOf(Result_IsChecked), OldValue, True)
        End Set
    End Property

    ReadOnly Property Result_Visible() As Boolean
        Get
            ' User code can force Hidden or Visible. Under Automatic, ViewMode 0 hides the field
            ' while Result has no value, because Is Nothing on a Nullable tests HasValue, and
            ' every other view mode shows it. Any other enum value hides it.
            Select Case UserCodeCheckVisibility(NameOf(Result))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If (ViewMode = 0) Then
                        If (Result Is Nothing) Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Result_ToolTip() As String
        Get
            Dim _ToolTip As String = Me.UserDefinedToolTip(NameOf(Result))
            If (_ToolTip = "") Then _ToolTip = ""
            Return _ToolTip
        End Get
    End Property

    REM Length: 13, Nullable
    <Tortenix.Core.VSEditor("", "Status", MaxLength:=13)> Property Status() As String
        Get
            If (Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode) Then
                Return "(Status Value)"
            ElseIf (Not ItemModel Is Nothing) Then
                Return ItemModel.Status
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so Status cannot be set to Nothing through this
            ' property, though an empty string is accepted. Unlike Result, no _Visible
            ' notification is raised here.
            If (Not value Is Nothing) Then
                If (Not ItemModel Is Nothing) Then
                    Dim OldValue As String = ItemModel.Status
                    Dim ValueChanged As Boolean = Me.ChangePropertyValue(ItemModel.Status, value, NameOf(Status))
                    If (ValueChanged = True) Then
                        RaisePropertyChanged(NameOf(Status))
                    End If
                    ItemModel.MarkAsModified()
                    If (Attached = True) Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified(Of String)(NameOf(Status), OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label() As String
        Get
            Dim LabelDsc As String = ""
            Dim IsCustom As Boolean = UserGetLabelDsc(NameOf(Status), LabelDsc)
            If (IsCustom = False) Then LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Status", "Status")
            Return LabelDsc
        End Get
    End Property

    ReadOnly Property Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Status))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If (ViewMode = 0) Then
                        ' In VB string equality Nothing equals "", so in ViewMode 0 both a null
                        ' and an empty Status are hidden.
                        If (Status = "") Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip() As String
        Get
            Dim _ToolTip As String = Me.UserDefinedToolTip(NameOf(Status))
            If (_ToolTip = "") Then _ToolTip = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Status_ToolTip", "")
            Return _ToolTip
        End Get
    End Property

#End Region

    Public ReadOnly Property ParentUpdateableViewModel() As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            If (ParentCollection Is Nothing) Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel() As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            If (ParentCollection Is Nothing) Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    Public Sub New(ParentCollection As Tortenix.Xperios.ViewModels.Configuration_CheckSecurityProtocolsViewModelCollection, Attach As Boolean)
        ' In design mode no parent is stored and the item joins no list. Otherwise Attach True
        ' appends the item to VmList at once, and InitialiseViewModel below runs before any
        ' caller's With block assigns ItemModel.
        If (Not (Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode)) Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If (Attach = True) Then Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "Configuration_CheckSecurityProtocolss"
        InitialiseViewModel()
    End Sub

    Public Shared ReadOnly Property Configuration_CheckSecurityProtocolsViewModel_DesignMode As Tortenix.Xperios.ViewModels.Configuration_CheckSecurityProtocolsViewModel
        Get
            ' Builds a self-contained instance for designers: a fresh empty collection, the item
            ' attached to it, and a new empty model set straight into ItemModelBase.
            Dim _ViewModel As New Tortenix.Xperios.ViewModels.Configuration_CheckSecurityProtocolsViewModel(New Tortenix.Xperios.ViewModels.Configuration_CheckSecurityProtocolsViewModelCollection, True)
            Dim _ItemModel As New Tortenix.Xperios.Models.Configuration_CheckSecurityProtocolsModel
            _ViewModel.ItemModelBase = _ItemModel
            Return _ViewModel
        End Get
    End Property

End Class
