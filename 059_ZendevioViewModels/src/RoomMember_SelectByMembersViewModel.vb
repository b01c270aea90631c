' Wraps one RoomMember_SelectByMembersModel row as a bindable list item and exposes its Room key
' with a label, visibility flag and tooltip for the view. Each item is created by its parent
' collection, which it may join on construction, and it reads the parent's updateable and
' container view models through that collection. Setting Room pushes the change into the model,
' then flags the model, this item and, when attached, the parent collection as modified.
Imports Tortenix.Core.DataEnums
Imports Zendevio.Models
Imports System.ServiceModel
Imports Zendevio.DataProxy
Imports Zendevio.Models.Messages
Imports Tortenix.Core
Imports Tortenix.Core.Shared
Imports Tortenix.Core.ViewModels
Public Class RoomMember_SelectByMembersViewModel
Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

#Region "Common Initialisations"


    Public ReadOnly Property ParentCollection As RoomMember_SelectByMembersViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    Public Property ItemModel As Zendevio.Models.RoomMember_SelectByMembersModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Zendevio.Models.RoomMember_SelectByMembersModel)
            ItemModelBase = value
        End Set
    End Property

#Region "Constructors"

    ''' <summary>
    ''' Outside design mode the parent is stored and, when Attach is True, the item adds itself to
    ''' the parent's VmList. InitialiseViewModel runs last, after ItemTypeDsc is set.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As RoomMember_SelectByMembersViewModelCollection, _
                            ByVal Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            ' If Design mode then viewmodel created directly (not by collection VM)
            ' so parent is unknown and so not added directly
            ' But i a root in a C-H-S relation, will have 
            ' the parent collection hard set in the constructor
            ParentListCollection = ParentCollection   ' This is a property and sets the public property

            ' Detach from collection therefore is a detached insert (i.e. This is a new (client) record 
            Attached = Attach
            ' A detached item keeps its parent reference but stays out of VmList.
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ItemTypeDsc = "RoomMember_SelectByMemberss"

        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Builds a fresh instance for the designer. The constructor skips the parent wiring in design
    ''' mode, so the collection passed here never receives the item.
    ''' </summary>
    Public Shared ReadOnly Property RoomMember_SelectByMembersViewModel_DesignMode As RoomMember_SelectByMembersViewModel
        Get
        ' Create ViewModel and its base Model
            Dim TestVM As New RoomMember_SelectByMembersViewModel(
                New RoomMember_SelectByMembersViewModelCollection, True)
            Dim ItemModel As New RoomMember_SelectByMembersModel
            TestVM.ItemModelBase = ItemModel

            Return TestVM
        End Get
    End Property

#End Region

#End Region


    
    ' 1 (uniqueidentifier [PK]) [Complex Type]
    <Tortenix.Core.VSEditor("tblRoomMember", "Room")>
    Public Property Room As Guid
        Get
            ' In design mode a fixed Guid is returned and the model is never read.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel Is Nothing Then
                ' With no model this yields the Guid type's default value instead of throwing.
                Return Nothing
            End If
            Return ItemModel.Room
        End Get
        Set(value As Guid)
            ' With no model the assignment is silently dropped.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue updates the model, so
                ' PropertyModified receives the previous Room.
                Dim LastValue As Guid = ItemModel.Room
        
                ' Interface prop defined in Modelbase
                If ChangePropertyValue(ItemModel.Room, value, "Room") Then
                    ' 1 (uniqueidentifier [PK]) [Complex Type]
                    RaisePropertyChanged("Room")
                End If
                ' These flags are set on every assignment, even when ChangePropertyValue reports
                ' no change.
                ItemModel.MarkAsModified()
                ' Only attached items mark the parent collection as modified.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Room", LastValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Room_Label As String
        Get
            Dim Lbl As String = ""
            ' A user-defined label takes precedence over the language lookup.
            If UserGetLabelDsc("Room", Lbl) Then Return Lbl

            Return ZendevioLanguage.GetLanguageString("Room", "Room")
        End Get
    End Property

    Public ReadOnly Property Room_Visible As Boolean
        Get
            ' None hides the field, while True and Permission both show it; Permission returns
            ' True whether or not the view is editable.
            Select Case UserCodeCheckVisibility("Room")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.None
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Permission
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewMode.Editable Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    ' Cannot happen
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Room_ToolTip As String
        Get
            Dim TT As String = UserDefinedToolTip("Room")
            ' An empty user-defined tooltip falls back to the default prompt.
            If TT = "" Then TT = "Enter Room"
            Return TT
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing when no parent collection is set, as in design mode.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Same guard as ParentUpdateableViewModel: Nothing when no parent collection is set.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
	
End Class
